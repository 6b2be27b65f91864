' Defines the typed in-memory PalletDetails table whose rows are clsDrPalletDetails objects, which
' the lookup methods of clsDbPalletDetails filter. InitClass creates the four columns and stores
' them in private fields. InitVars rebinds those fields by column name whenever the columns were
' built elsewhere, as after deserialization or cloning. The row-factory overrides make every row
' this table creates or selects a clsDrPalletDetails, which allows the DirectCasts in Item and
' NewPalletDetailsRow and the array cast after Select. Row change notifications from the base
' table are re-raised as typed events.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Partial Friend Class clsDbPalletDetails
    Partial Friend Class clsDtPalletDetails
        Inherits System.Data.TypedTableBase(Of clsDrPalletDetails)

        ''' <summary>
        ''' Cached column references, set by InitClass or InitVars and returned by the column
        ''' properties.
        ''' </summary>
        Private m_dcfldPalletID As DataColumn
        Private m_dcfldTransactionID As DataColumn
        Private m_dcfldPalletCartonSold As DataColumn
        Private m_dcPalletDetailDatetime As DataColumn

        ''' <summary>
        ''' Adds the columns between BeginInit and EndInit, so the table is marked as initializing
        ''' while its schema is built.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "PalletDetails"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from another table, not its columns or rows. The source
        ''' must belong to a DataSet, because that DataSet's settings are read, and each setting is
        ''' copied only where the table's value differs from the DataSet's.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from the serialized data, so InitVars looks
        ''' them up by name instead of creating new ones.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldPalletIDColumn() As DataColumn
            Get
                Return Me.m_dcfldPalletID
            End Get
        End Property

        Public ReadOnly Property fldTransactionIDColumn() As DataColumn
            Get
                Return Me.m_dcfldTransactionID
            End Get
        End Property

        Public ReadOnly Property fldPalletCartonSoldColumn() As DataColumn
            Get
                Return Me.m_dcfldPalletCartonSold
            End Get
        End Property

        Public ReadOnly Property PalletDetailDatetimeColumn() As DataColumn
            Get
                Return Me.m_dcPalletDetailDatetime
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Throws if the index is out of range or if the stored row is not a clsDrPalletDetails.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrPalletDetails
            Get
                Return DirectCast(Me.Rows(index), clsDrPalletDetails)
            End Get
        End Property

        Public Event PalletDetailsRowChanging As PalletDetailsRowChangeEventHandler

        Public Event PalletDetailsRowChanged As PalletDetailsRowChangeEventHandler

        Public Event PalletDetailsRowDeleting As PalletDetailsRowChangeEventHandler

        Public Event PalletDetailsRowDeleted As PalletDetailsRowChangeEventHandler

        Public Overloads Sub AddPalletDetailsRow(ByVal row As clsDrPalletDetails)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Values are assigned by position through ItemArray, so their order must match the column
        ''' order created in InitClass: pallet ID, transaction ID, carton sold flag, then datetime.
        ''' </summary>
        Public Overloads Function AddPalletDetailsRow(ByVal fldPalletID As Long, ByVal fldTransactionID As Long, ByVal fldPalletCartonSold As Boolean, ByVal PalletDetailDatetime As Date) As clsDrPalletDetails
            Dim rowPalletDetailsRow As clsDrPalletDetails = DirectCast(Me.NewRow, clsDrPalletDetails)
            Dim columnValuesArray() As Object = New Object() {fldPalletID, fldTransactionID, fldPalletCartonSold, PalletDetailDatetime}
            rowPalletDetailsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPalletDetailsRow)
            Return rowPalletDetailsRow
        End Function

        ''' <summary>
        ''' Base cloning builds the copy through CreateInstance and gives it its own columns, so
        ''' InitVars rebinds the clone's fields by name to those columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtPalletDetails = CType(MyBase.Clone, clsDtPalletDetails)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtPalletDetails
        End Function

        ''' <summary>
        ''' Depends on the FieldName constants matching the names used in InitClass; a name that is
        ''' not found leaves its field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldPalletID = Me.Columns(clsDbPalletDetails.FieldNamefldPalletID)
            Me.m_dcfldTransactionID = Me.Columns(clsDbPalletDetails.FieldNamefldTransactionID)
            Me.m_dcfldPalletCartonSold = Me.Columns(clsDbPalletDetails.FieldNamefldPalletCartonSold)
            Me.m_dcPalletDetailDatetime = Me.Columns(clsDbPalletDetails.FieldNamePalletDetailDatetime)
        End Sub

        Private Sub InitClass()
            ' The two ID columns are required Long values, while the carton sold flag and the
            ' datetime accept null, matching the nullable ParamXxx builders.
            Me.m_dcfldPalletID = New DataColumn(clsDbPalletDetails.FieldNamefldPalletID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcfldPalletID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldPalletID)
            Me.m_dcfldTransactionID = New DataColumn(clsDbPalletDetails.FieldNamefldTransactionID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcfldTransactionID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldTransactionID)
            Me.m_dcfldPalletCartonSold = New DataColumn(clsDbPalletDetails.FieldNamefldPalletCartonSold, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcfldPalletCartonSold.AllowDBNull = True
            Me.Columns.Add(Me.m_dcfldPalletCartonSold)
            Me.m_dcPalletDetailDatetime = New DataColumn(clsDbPalletDetails.FieldNamePalletDetailDatetime, GetType(DateTime), Nothing, MappingType.Element)
            Me.m_dcPalletDetailDatetime.AllowDBNull = True
            Me.Columns.Add(Me.m_dcPalletDetailDatetime)
        End Sub

        Public Function NewPalletDetailsRow() As clsDrPalletDetails
            Return DirectCast(Me.NewRow, clsDrPalletDetails)
        End Function

        ''' <summary>
        ''' Makes NewRow, and therefore NewPalletDetailsRow and AddPalletDetailsRow, produce
        ''' clsDrPalletDetails instances.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrPalletDetails(builder)
        End Function

        ''' <summary>
        ''' DataTable.Select creates its result array with this row type, which is why the lookup
        ''' methods can cast the returned DataRow() to clsDrPalletDetails().
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrPalletDetails)
        End Function

        ''' <summary>
        ''' The base handler runs first. The typed event is raised only when a handler is attached,
        ''' checked through the event's backing field, and it carries the row cast to
        ''' clsDrPalletDetails.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.PalletDetailsRowChangedEvent) Is Nothing) Then
                RaiseEvent PalletDetailsRowChanged(Me, New clsDtPalletDetailsRowChangeEventArgs(DirectCast(e.Row, clsDrPalletDetails), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PalletDetailsRowChangingEvent) Is Nothing) Then
                RaiseEvent PalletDetailsRowChanging(Me, New clsDtPalletDetailsRowChangeEventArgs(DirectCast(e.Row, clsDrPalletDetails), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PalletDetailsRowDeletedEvent) Is Nothing) Then
                RaiseEvent PalletDetailsRowDeleted(Me, New clsDtPalletDetailsRowChangeEventArgs(DirectCast(e.Row, clsDrPalletDetails), e.Action))
            End If
        End Sub

    End Class

End Class
