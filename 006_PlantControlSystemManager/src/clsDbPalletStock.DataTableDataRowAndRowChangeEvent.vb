' Defines a typed table and typed row for pallet stock records, nested inside clsDbPalletStock. A
' table built with the parameterless constructor creates its fourteen columns in InitClass. A
' table built by clone or deserialization instead re-binds its cached column fields to existing
' columns through InitVars. Each row is created through NewRowFromBuilder as a clsDrPalletStock,
' which keeps a reference to its table and reads and writes values through that table's cached
' columns. The base DataTable row events are re-raised as typed events, and every nullable column
' has an Is...Null / Set...Null pair on the row.
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend NotInheritable Class clsDbPalletStock

#Region "Partial Types"

    #Region "clsDtPalletStock Partial Type"

    ''' <summary>
    ''' Strongly typed pallet stock table. Its column fields are filled either by InitClass, which
    ''' creates the columns, or by InitVars, which finds existing columns by name; every column
    ''' accessor and every row property depends on one of them having run.
    ''' </summary>
    Friend Class clsDtPalletStock

        Inherits TypedTableBase(Of clsDrPalletStock)

        ''' <summary>
        ''' Cached column references, so the rows' typed properties index by DataColumn and not by
        ''' name. They are Nothing until InitClass or InitVars assigns them.
        ''' </summary>
        Private m_dcfldPalletStockID As System.Data.DataColumn
        Private m_dcfldPalletStockDateTime As System.Data.DataColumn
        Private m_dcfldPalletStockProductCode As System.Data.DataColumn
        Private m_dcfldPalletStockProductDescription As System.Data.DataColumn
        Private m_dcfldPalletStockQuantity As System.Data.DataColumn
        Private m_dcfldPalletStockWeight As System.Data.DataColumn
        Private m_dcfldPalletStockUsedBy As System.Data.DataColumn
        Private m_dcfldPalletStockBatchNo As System.Data.DataColumn
        Private m_dcfldPalletStockState As System.Data.DataColumn
        Private m_dcfldPalletStockCompleted As System.Data.DataColumn
        Private m_dcfldPalletLocationID As System.Data.DataColumn
        Private m_dcfldPalletStockBayCode As System.Data.DataColumn
        Private m_dcfldOperatorCode As System.Data.DataColumn
        Private m_dcfldPalletStockNote As System.Data.DataColumn

        ''' <summary>
        ''' Builds an empty table named "PalletStock" with the full schema. InitClass runs between
        ''' BeginInit and EndInit, so the columns are added as one initialization batch.
        ''' </summary>
        Public Sub New()

            MyBase.New()
            MyBase.TableName = "PalletStock"
            BeginInit()
            InitClass()
            EndInit()

        End Sub

        ''' <summary>
        ''' Copies table-level settings from another table without adding any columns, so the column
        ''' fields stay Nothing until InitVars runs against columns that exist. CaseSensitive,
        ''' Locale and Namespace are set only when they differ from the source's DataSet, so values
        ''' the table would inherit from a DataSet are not fixed here. The source must belong to a
        ''' DataSet, because table.DataSet is dereferenced.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)

            MyBase.New()
            MyBase.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then MyBase.CaseSensitive = table.CaseSensitive
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then MyBase.Locale = table.Locale
            If (table.Namespace <> table.DataSet.Namespace) Then MyBase.Namespace = table.Namespace
            MyBase.Prefix = table.Prefix
            MyBase.MinimumCapacity = table.MinimumCapacity

        End Sub

        ''' <summary>
        ''' Deserialization path: the base constructor restores the columns from the serialized
        ''' data, and InitVars then re-attaches the cached fields to them by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)
            InitVars()

        End Sub

        Public ReadOnly Property fldPalletStockIDColumn() As System.Data.DataColumn
            Get
                Return m_dcfldPalletStockID
            End Get
        End Property

        Public ReadOnly Property fldPalletStockDateTimeColumn() As System.Data.DataColumn
            Get
                Return m_dcfldPalletStockDateTime
            End Get
        End Property

        Public ReadOnly Property fldPalletStockProductCodeColumn() As System.Data.DataColumn
            Get
                Return m_dcfldPalletStockProductCode
            End Get
        End Property

        Public ReadOnly Property fldPalletStockProductDescriptionColumn() As System.Data.DataColumn
            Get
                Return m_dcfldPalletStockProductDescription
            End Get
        End Property

        Public ReadOnly Property fldPalletStockQuantityColumn() As System.Data.DataColumn
            Get
                Return m_dcfldPalletStockQuantity
            End Get
        End Property

        Public ReadOnly Property fldPalletStockWeightColumn() As System.Data.DataColumn
            Get
                Return m_dcfldPalletStockWeight
            End Get
        End Property

        Public ReadOnly Property fldPalletStockUsedByColumn() As System.Data.DataColumn
            Get
                Return m_dcfldPalletStockUsedBy
            End Get
        End Property

        Public ReadOnly Property fldPalletStockBatchNoColumn() As System.Data.DataColumn
            Get
                Return m_dcfldPalletStockBatchNo
            End Get
        End Property

        Public ReadOnly Property fldPalletStockStateColumn() As System.Data.DataColumn
            Get
                Return m_dcfldPalletStockState
            End Get
        End Property

        Public ReadOnly Property fldPalletStockCompletedColumn() As System.Data.DataColumn
            Get
                Return m_dcfldPalletStockCompleted
            End Get
        End Property

        Public ReadOnly Property fldPalletLocationIDColumn() As System.Data.DataColumn
            Get
                Return m_dcfldPalletLocationID
            End Get
        End Property

        Public ReadOnly Property fldPalletStockBayCodeColumn() As System.Data.DataColumn
            Get
                Return m_dcfldPalletStockBayCode
            End Get
        End Property

        Public ReadOnly Property fldOperatorCodeColumn() As System.Data.DataColumn
            Get
                Return m_dcfldOperatorCode
            End Get
        End Property

        Public ReadOnly Property fldPalletStockNoteColumn() As System.Data.DataColumn
            Get
                Return m_dcfldPalletStockNote
            End Get
        End Property

        ''' <summary>
        ''' Number of rows in Rows, including rows marked Deleted that have not yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Typed indexer over Rows. The cast holds because NewRowFromBuilder creates every row as
        ''' clsDrPalletStock; an index outside 0 to Count - 1 throws from the Rows collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrPalletStock
            Get
                Return CType(Me.Rows(index), clsDrPalletStock)
            End Get
        End Property

        ''' <summary>
        ''' Typed row events. The OnRow... overrides below raise them after the base DataTable
        ''' events, and only when at least one handler is attached.
        ''' </summary>
        Public Event PalletStockRowChanging As PalletStockRowChangeEventHandler

        Public Event PalletStockRowChanged As PalletStockRowChangeEventHandler

        Public Event PalletStockRowDeleting As PalletStockRowChangeEventHandler

        Public Event PalletStockRowDeleted As PalletStockRowChangeEventHandler

        ''' <summary>
        ''' Adds a row that was created by this table, normally through NewPalletStockRow.
        ''' Non-nullable columns that are still DBNull make the add fail with a constraint
        ''' exception.
        ''' </summary>
        Public Overloads Sub AddPalletStockRow(ByVal row As clsDrPalletStock)

            Me.Rows.Add(row)

        End Sub

        ''' <summary>
        ''' Builds, fills and adds a row in one call, and returns the row that was added.
        ''' </summary>
        Public Overloads Function AddPalletStockRow(ByVal fldPalletStockID As Long, ByVal fldPalletStockDateTime As Date, ByVal fldPalletStockProductCode As String, ByVal fldPalletStockProductDescription As String, ByVal fldPalletStockQuantity As Decimal, ByVal fldPalletStockWeight As Decimal, ByVal fldPalletStockUsedBy As Date, ByVal fldPalletStockBatchNo As String, ByVal fldPalletStockState As Boolean, ByVal fldPalletStockCompleted As Boolean, ByVal fldPalletLocationID As Long, ByVal fldPalletStockBayCode As String, ByVal fldOperatorCode As Short, ByVal fldPalletStockNote As String) As clsDrPalletStock

            Dim clsDrPalletStockRow As clsDrPalletStock = CType(Me.NewRow, clsDrPalletStock)
            ' Values are positional and must follow the column order in InitClass, because
            ' ItemArray assigns by index. For example, fldOperatorCode is the thirteenth value,
            ' index 12, and lands in the Int16 column. Completed and LocationID are passed as
            ' Boolean and Long, so this overload cannot leave those nullable columns DBNull.
            Dim columnValuesArray() As Object = New Object() {fldPalletStockID, fldPalletStockDateTime, fldPalletStockProductCode, fldPalletStockProductDescription, fldPalletStockQuantity, fldPalletStockWeight, fldPalletStockUsedBy, fldPalletStockBatchNo, fldPalletStockState, fldPalletStockCompleted, fldPalletLocationID, fldPalletStockBayCode, fldOperatorCode, fldPalletStockNote}

            clsDrPalletStockRow.ItemArray = columnValuesArray
            Me.Rows.Add(clsDrPalletStockRow)

            Return clsDrPalletStockRow

        End Function

        ''' <summary>
        ''' The base Clone copies the schema into an instance made by CreateInstance. InitVars then
        ''' re-reads the column fields from the clone's own Columns collection, so the clone's
        ''' accessors refer to the clone's columns and not to the source's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable

            Dim clsDtPalletStock As clsDtPalletStock = CType(MyBase.Clone, clsDtPalletStock)

            clsDtPalletStock.InitVars()

            Return clsDtPalletStock

        End Function

        ''' <summary>
        ''' The base class calls this when it needs a fresh table, for example in Clone. Returning
        ''' the typed class is what makes the cast in Clone succeed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable

            Return New clsDtPalletStock()

        End Function

        ''' <summary>
        ''' Looks up each column by its field name in the existing Columns collection. A name that
        ''' is not present returns Nothing, and that column's accessor and row property then fail
        ''' when they are used.
        ''' </summary>
        Friend Sub InitVars()

            m_dcfldPalletStockID = MyBase.Columns(FieldNamefldPalletStockID)
            m_dcfldPalletStockDateTime = MyBase.Columns(FieldNamefldPalletStockDateTime)
            m_dcfldPalletStockProductCode = MyBase.Columns(FieldNamefldPalletStockProductCode)
            m_dcfldPalletStockProductDescription = MyBase.Columns(FieldNamefldPalletStockProductDescription)
            m_dcfldPalletStockQuantity = MyBase.Columns(FieldNamefldPalletStockQuantity)
            m_dcfldPalletStockWeight = MyBase.Columns(FieldNamefldPalletStockWeight)
            m_dcfldPalletStockUsedBy = MyBase.Columns(FieldNamefldPalletStockUsedBy)
            m_dcfldPalletStockBatchNo = MyBase.Columns(FieldNamefldPalletStockBatchNo)
            m_dcfldPalletStockState = MyBase.Columns(FieldNamefldPalletStockState)
            m_dcfldPalletStockCompleted = MyBase.Columns(FieldNamefldPalletStockCompleted)
            m_dcfldPalletLocationID = MyBase.Columns(FieldNamefldPalletLocationID)
            m_dcfldPalletStockBayCode = MyBase.Columns(FieldNamefldPalletStockBayCode)
            m_dcfldOperatorCode = MyBase.Columns(FieldNamefldOperatorCode)
            m_dcfldPalletStockNote = MyBase.Columns(FieldNamefldPalletStockNote)

        End Sub

        ''' <summary>
        ''' Creates the columns in the order that ItemArray and AddPalletStockRow rely on. The ID,
        ''' DateTime, ProductCode, Quantity, Weight, UsedBy, State and OperatorCode columns reject
        ''' DBNull. ProductDescription, BatchNo, Completed, LocationID, BayCode and Note accept it,
        ''' and these are exactly the six columns with Is...Null helpers on the row.
        ''' </summary>
        Private Sub InitClass()

            ' No DefaultValue is set on any column, so a new row starts with DBNull in every
            ' column, and all eight non-nullable columns must be assigned before the row is added.
            m_dcfldPalletStockID = New System.Data.DataColumn(FieldNamefldPalletStockID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcfldPalletStockID.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPalletStockID)

            m_dcfldPalletStockDateTime = New System.Data.DataColumn(FieldNamefldPalletStockDateTime, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            m_dcfldPalletStockDateTime.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPalletStockDateTime)

            m_dcfldPalletStockProductCode = New System.Data.DataColumn(FieldNamefldPalletStockProductCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldPalletStockProductCode.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPalletStockProductCode)

            m_dcfldPalletStockProductDescription = New System.Data.DataColumn(FieldNamefldPalletStockProductDescription, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldPalletStockProductDescription.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPalletStockProductDescription)

            m_dcfldPalletStockQuantity = New System.Data.DataColumn(FieldNamefldPalletStockQuantity, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPalletStockQuantity.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPalletStockQuantity)

            m_dcfldPalletStockWeight = New System.Data.DataColumn(FieldNamefldPalletStockWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPalletStockWeight.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPalletStockWeight)

            m_dcfldPalletStockUsedBy = New System.Data.DataColumn(FieldNamefldPalletStockUsedBy, GetType(System.DateTime), Nothing, System.Data.MappingType.Element)
            m_dcfldPalletStockUsedBy.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPalletStockUsedBy)

            m_dcfldPalletStockBatchNo = New System.Data.DataColumn(FieldNamefldPalletStockBatchNo, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldPalletStockBatchNo.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPalletStockBatchNo)

            m_dcfldPalletStockState = New System.Data.DataColumn(FieldNamefldPalletStockState, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldPalletStockState.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPalletStockState)

            m_dcfldPalletStockCompleted = New System.Data.DataColumn(FieldNamefldPalletStockCompleted, GetType(System.Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldPalletStockCompleted.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPalletStockCompleted)

            m_dcfldPalletLocationID = New System.Data.DataColumn(FieldNamefldPalletLocationID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
            m_dcfldPalletLocationID.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPalletLocationID)

            m_dcfldPalletStockBayCode = New System.Data.DataColumn(FieldNamefldPalletStockBayCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldPalletStockBayCode.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPalletStockBayCode)

            m_dcfldOperatorCode = New System.Data.DataColumn(FieldNamefldOperatorCode, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
            m_dcfldOperatorCode.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldOperatorCode)

            m_dcfldPalletStockNote = New System.Data.DataColumn(FieldNamefldPalletStockNote, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldPalletStockNote.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPalletStockNote)

        End Sub

        ''' <summary>
        ''' Returns a detached typed row with the table's schema. It is not in Rows until
        ''' AddPalletStockRow is called.
        ''' </summary>
        Public Function NewPalletStockRow() As clsDrPalletStock

            Return CType(Me.NewRow, clsDrPalletStock)

        End Function

        ''' <summary>
        ''' Called by NewRow, so every row this table creates is a clsDrPalletStock. The casts in
        ''' Item, NewPalletStockRow and the event overrides depend on this.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow

            Return New clsDrPalletStock(builder)

        End Function

        ''' <summary>
        ''' Reports the typed row class to the base table as the type of its rows.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type

            Return GetType(clsDrPalletStock)

        End Function

        ''' <summary>
        ''' The base handler runs first, so ordinary RowChanged subscribers see the change before
        ''' the typed subscribers. The check on the event's backing delegate avoids allocating event
        ''' args when nothing is subscribed.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowChanged(e)

            If PalletStockRowChangedEvent IsNot Nothing Then

                RaiseEvent PalletStockRowChanged(Me, New clsDtPalletStockRowChangeEventArgs(CType(e.Row, clsDrPalletStock), e.Action))

            End If

        End Sub

        ''' <summary>
        ''' Raised before a change is committed. An exception thrown by a handler propagates out of
        ''' the add or assignment that triggered it.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowChanging(e)

            If PalletStockRowChangingEvent IsNot Nothing Then

                RaiseEvent PalletStockRowChanging(Me, New clsDtPalletStockRowChangeEventArgs(CType(e.Row, clsDrPalletStock), e.Action))

            End If

        End Sub

        ''' <summary>
        ''' The row in e has already been marked Deleted, so handlers that read its current column
        ''' values through the typed properties get DeletedRowInaccessibleException.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowDeleted(e)

            If PalletStockRowDeletedEvent IsNot Nothing Then

                RaiseEvent PalletStockRowDeleted(Me, New clsDtPalletStockRowChangeEventArgs(CType(e.Row, clsDrPalletStock), e.Action))

            End If

        End Sub

        ''' <summary>
        ''' Raised before the row is marked Deleted, so handlers can still read its values.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)

            MyBase.OnRowDeleting(e)

            If PalletStockRowDeletingEvent IsNot Nothing Then

                RaiseEvent PalletStockRowDeleting(Me, New clsDtPalletStockRowChangeEventArgs(CType(e.Row, clsDrPalletStock), e.Action))

            End If

        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection at once instead of marking it Deleted,
        ''' so a later adapter update sees no pending delete for it.
        ''' </summary>
        Public Sub RemovePalletStockRow(ByVal row As clsDrPalletStock)

            Me.Rows.Remove(row)

        End Sub

        ''' <summary>
        ''' Handler signature shared by the four typed row events.
        ''' </summary>
        Public Delegate Sub PalletStockRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPalletStockRowChangeEventArgs)

    End Class

#End Region

#Region "clsDrPalletStock Partial Type"

    ''' <summary>
    ''' Typed row. Every property reads or writes the underlying DataRow indexer through the column
    ''' objects cached on its table.
    ''' </summary>
    Friend Class clsDrPalletStock

        Inherits DataRow

        ''' <summary>
        ''' Owning table, cached once in the constructor so each property access skips casting
        ''' Me.Table.
        ''' </summary>
        Private m_dtPalletStock As clsDtPalletStock

        ''' <summary>
        ''' Called only from NewRowFromBuilder. The builder fixes Me.Table, so the cast always sees
        ''' a clsDtPalletStock here.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)

            MyBase.New(rb)

            m_dtPalletStock = CType(Me.Table, clsDtPalletStock)

        End Sub

        Public Property fldPalletStockID() As Long

            Get
                ' No DBNull guard, because the column rejects null once the row is in the table.
                ' On a new row that has not been filled in, the CType throws InvalidCastException
                ' directly.
                Return CType(Me(m_dtPalletStock.fldPalletStockIDColumn), Long)
            End Get

            Set(ByVal value As Long)
                ' Assigning to a row that is already in the table and not in an edit block raises
                ' RowChanging and RowChanged, and through them the typed events, with action
                ' Change.
                Me(m_dtPalletStock.fldPalletStockIDColumn) = value
            End Set

        End Property

        Public Property fldPalletStockDateTime() As Date

            Get
                Return CType(Me(m_dtPalletStock.fldPalletStockDateTimeColumn), Date)
            End Get

            Set(ByVal value As Date)
                Me(m_dtPalletStock.fldPalletStockDateTimeColumn) = value
            End Set

        End Property

        Public Property fldPalletStockProductCode() As String

            Get
                Return CType(Me(m_dtPalletStock.fldPalletStockProductCodeColumn), String)
            End Get

            Set(ByVal value As String)
                Me(m_dtPalletStock.fldPalletStockProductCodeColumn) = value
            End Set

        End Property

        Public Property fldPalletStockProductDescription() As String

            Get

                ' Casting DBNull to String throws InvalidCastException, which is rethrown as
                ' StrongTypingException with the original as the inner exception. Callers should
                ' test IsfldPalletStockProductDescriptionNull first.
                Try

                    Return CType(Me(m_dtPalletStock.fldPalletStockProductDescriptionColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("The value for column 'fldPalletStockProductDescription' in table 'dtDataTable' is DBNull.", e)

                End Try

            End Get

            Set(ByVal value As String)
                Me(m_dtPalletStock.fldPalletStockProductDescriptionColumn) = value
            End Set

        End Property

        ''' <summary>
        ''' True when the column currently holds DBNull. Check this before using the getter to avoid
        ''' the StrongTypingException.
        ''' </summary>
        Public Function IsfldPalletStockProductDescriptionNull() As Boolean

            Return IsNull(m_dtPalletStock.fldPalletStockProductDescriptionColumn)

        End Function

        Public Sub SetfldPalletStockProductDescriptionNull()

            ' Stores DBNull, which this column permits, so the getter throws until a string is
            ' assigned again.
            Me(m_dtPalletStock.fldPalletStockProductDescriptionColumn) = System.Convert.DBNull

        End Sub

        Public Property fldPalletStockQuantity() As Decimal

            Get
                ' Quantity rejects DBNull in the table, so this cast has no guard, unlike the
                ' nullable columns.
                Return CType(Me(m_dtPalletStock.fldPalletStockQuantityColumn), Decimal)
            End Get

            Set(ByVal value As Decimal)
                Me(m_dtPalletStock.fldPalletStockQuantityColumn) = value
            End Set

        End Property

        Public Property fldPalletStockWeight() As Decimal

            Get
                ' Same rule as Quantity: a non-null Decimal column read without a guard.
                Return CType(Me(m_dtPalletStock.fldPalletStockWeightColumn), Decimal)
            End Get

            Set(ByVal value As Decimal)
                Me(m_dtPalletStock.fldPalletStockWeightColumn) = value
            End Set

        End Property

        Public Property fldPalletStockUsedBy() As Date

            Get
                ' Non-null DateTime column, cast without a DBNull guard.
                Return CType(Me(m_dtPalletStock.fldPalletStockUsedByColumn), Date)
            End Get

            Set(ByVal value As Date)
                Me(m_dtPalletStock.fldPalletStockUsedByColumn) = value
            End Set

        End Property

        Public Property fldPalletStockBatchNo() As String

            Get

                ' Same conversion as ProductDescription. A DBNull batch number surfaces as
                ' StrongTypingException.
                Try

                    Return CType(Me(m_dtPalletStock.fldPalletStockBatchNoColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("The value for column 'fldPalletStockBatchNo' in table 'dtDataTable' is DBNull.", e)

                End Try

            End Get

            Set(ByVal value As String)
                Me(m_dtPalletStock.fldPalletStockBatchNoColumn) = value
            End Set

        End Property

        Public Function IsfldPalletStockBatchNoNull() As Boolean

            Return IsNull(m_dtPalletStock.fldPalletStockBatchNoColumn)

        End Function

        Public Sub SetfldPalletStockBatchNoNull()

            Me(m_dtPalletStock.fldPalletStockBatchNoColumn) = System.Convert.DBNull

        End Sub

        Public Property fldPalletStockState() As Boolean

            Get
                ' State is a non-null Boolean, while Completed below is nullable; only Completed
                ' has the Is/Set null helpers.
                Return CType(Me(m_dtPalletStock.fldPalletStockStateColumn), Boolean)
            End Get

            Set(ByVal value As Boolean)
                Me(m_dtPalletStock.fldPalletStockStateColumn) = value
            End Set

        End Property

        Public Property fldPalletStockCompleted() As Boolean

            Get

                ' A Boolean property cannot return null, so a DBNull value can only be reported
                ' through the exception. Use IsfldPalletStockCompletedNull to tell "not set" apart
                ' from False.
                Try

                    Return CType(Me(m_dtPalletStock.fldPalletStockCompletedColumn), Boolean)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("The value for column 'fldPalletStockCompleted' in table 'dtDataTable' is DBNull.", e)

                End Try

            End Get

            Set(ByVal value As Boolean)
                Me(m_dtPalletStock.fldPalletStockCompletedColumn) = value
            End Set

        End Property

        ''' <summary>
        ''' The only way to detect an unset completion flag, since the getter has no null value to
        ''' return.
        ''' </summary>
        Public Function IsfldPalletStockCompletedNull() As Boolean

            Return IsNull(m_dtPalletStock.fldPalletStockCompletedColumn)

        End Function

        Public Sub SetfldPalletStockCompletedNull()

            Me(m_dtPalletStock.fldPalletStockCompletedColumn) = System.Convert.DBNull

        End Sub

        Public Property fldPalletLocationID() As Long

            Get

                ' A Long cannot hold DBNull, so an unassigned location is reported as
                ' StrongTypingException. Test IsfldPalletLocationIDNull before reading.
                Try

                    Return CType(Me(m_dtPalletStock.fldPalletLocationIDColumn), Long)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("The value for column 'fldPalletLocationID' in table 'dtDataTable' is DBNull.", e)

                End Try

            End Get

            Set(ByVal value As Long)
                Me(m_dtPalletStock.fldPalletLocationIDColumn) = value
            End Set

        End Property

        Public Function IsfldPalletLocationIDNull() As Boolean

            Return IsNull(m_dtPalletStock.fldPalletLocationIDColumn)

        End Function

        Public Sub SetfldPalletLocationIDNull()

            ' Clears the location to DBNull. AddPalletStockRow cannot do this, because it always
            ' passes a Long.
            Me(m_dtPalletStock.fldPalletLocationIDColumn) = System.Convert.DBNull

        End Sub

        Public Property fldPalletStockBayCode() As String

            Get

                ' Same DBNull-to-StrongTypingException conversion as the other nullable String
                ' columns.
                Try

                    Return CType(Me(m_dtPalletStock.fldPalletStockBayCodeColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("The value for column 'fldPalletStockBayCode' in table 'dtDataTable' is DBNull.", e)

                End Try

            End Get

            Set(ByVal value As String)
                Me(m_dtPalletStock.fldPalletStockBayCodeColumn) = value
            End Set

        End Property

        Public Function IsfldPalletStockBayCodeNull() As Boolean

            Return IsNull(m_dtPalletStock.fldPalletStockBayCodeColumn)

        End Function

        Public Sub SetfldPalletStockBayCodeNull()

            Me(m_dtPalletStock.fldPalletStockBayCodeColumn) = System.Convert.DBNull

        End Sub

        Public Property fldOperatorCode() As Short

            Get
                ' Non-null Int16 column. The Short property type matches the column type, so no
                ' widening or narrowing happens here.
                Return CType(Me(m_dtPalletStock.fldOperatorCodeColumn), Short)
            End Get

            Set(ByVal value As Short)
                Me(m_dtPalletStock.fldOperatorCodeColumn) = value
            End Set

        End Property

        Public Property fldPalletStockNote() As String

            Get

                ' Same DBNull-to-StrongTypingException conversion for the free-text note.
                Try

                    Return CType(Me(m_dtPalletStock.fldPalletStockNoteColumn), String)

                Catch e As InvalidCastException

                    Throw New StrongTypingException("The value for column 'fldPalletStockNote' in table 'dtDataTable' is DBNull.", e)

                End Try

            End Get

            Set(ByVal value As String)
                Me(m_dtPalletStock.fldPalletStockNoteColumn) = value
            End Set

        End Property

        ''' <summary>
        ''' True when no note is stored. The getter throws in that case instead of returning
        ''' Nothing.
        ''' </summary>
        Public Function IsfldPalletStockNoteNull() As Boolean

            Return IsNull(m_dtPalletStock.fldPalletStockNoteColumn)

        End Function

        Public Sub SetfldPalletStockNoteNull()

            Me(m_dtPalletStock.fldPalletStockNoteColumn) = System.Convert.DBNull

        End Sub

    End Class

#End Region

#Region "clsDtPalletStockRowChangeEventArgs Partial Type"

    Partial Friend Class clsDtPalletStockRowChangeEventArgs

        Inherits EventArgs

        ''' <summary>
        ''' Row and action that the OnRow... overrides pass to the typed event handlers when they
        ''' construct these args.
        ''' </summary>
        Private eventRow As clsDrPalletStock
        Private eventAction As DataRowAction

    End Class

#End Region

#End Region

End Class
