' Builds SqlParameter objects for processor fields and defines a typed DataTable and DataRow pair
' that hold processor records in memory. Each string field gets an exact-match parameter and a
' LIKE parameter under the same parameter name, so the SQL text decides which one is bound. The
' table creates its fifteen columns in InitClass and keeps references to them in private fields.
' The row class reads and writes values through those references via the table it caches when it
' is built. InitVars must rerun whenever columns come from somewhere other than InitClass, such as
' deserialization or cloning, or the column fields stay Nothing.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbProcessor

#Region "Params"


    Friend Shared Function LikeParamfldProcessorState(ByVal strfldProcessorState As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorState", .SqlDbType = SqlDbType.VarChar, .Value = ("%" & EscapeLikeWildcards(strfldProcessorState) & "%")}
    End Function
    Friend Shared Function ParamfldProcessorPostcode(ByVal strfldProcessorPostcode As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorPostcode", .SqlDbType = SqlDbType.VarChar, .Value = strfldProcessorPostcode}
    End Function

    ''' <summary>
    ''' LIKE form of the postcode parameter; the value sent is never the raw input but the escaped
    ''' text between two % signs.
    ''' </summary>
    Friend Shared Function LikeParamfldProcessorPostcode(ByVal strfldProcessorPostcode As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorPostcode", .SqlDbType = SqlDbType.VarChar, .Value = ("%" & EscapeLikeWildcards(strfldProcessorPostcode) & "%")}
    End Function
    ''' <summary>
    ''' Tel, Fax, Email, Web, ABN, Contact1 and Contact2 follow the same pairing as postcode: the
    ''' Param form sends the string unchanged as VarChar, and the LikeParam form sends the wrapped
    ''' pattern under the identical name.
    ''' </summary>
    Friend Shared Function ParamfldProcessorTel(ByVal strfldProcessorTel As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorTel", .SqlDbType = SqlDbType.VarChar, .Value = strfldProcessorTel}
    End Function

    Friend Shared Function LikeParamfldProcessorTel(ByVal strfldProcessorTel As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorTel", .SqlDbType = SqlDbType.VarChar, .Value = ("%" & EscapeLikeWildcards(strfldProcessorTel) & "%")}
    End Function
    Friend Shared Function ParamfldProcessorFax(ByVal strfldProcessorFax As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorFax", .SqlDbType = SqlDbType.VarChar, .Value = strfldProcessorFax}
    End Function

    Friend Shared Function LikeParamfldProcessorFax(ByVal strfldProcessorFax As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorFax", .SqlDbType = SqlDbType.VarChar, .Value = ("%" & EscapeLikeWildcards(strfldProcessorFax) & "%")}
    End Function
    Friend Shared Function ParamfldProcessorEmail(ByVal strfldProcessorEmail As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorEmail", .SqlDbType = SqlDbType.VarChar, .Value = strfldProcessorEmail}
    End Function

    Friend Shared Function LikeParamfldProcessorEmail(ByVal strfldProcessorEmail As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorEmail", .SqlDbType = SqlDbType.VarChar, .Value = ("%" & EscapeLikeWildcards(strfldProcessorEmail) & "%")}
    End Function
    Friend Shared Function ParamfldProcessorWeb(ByVal strfldProcessorWeb As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorWeb", .SqlDbType = SqlDbType.VarChar, .Value = strfldProcessorWeb}
    End Function

    Friend Shared Function LikeParamfldProcessorWeb(ByVal strfldProcessorWeb As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorWeb", .SqlDbType = SqlDbType.VarChar, .Value = ("%" & EscapeLikeWildcards(strfldProcessorWeb) & "%")}
    End Function
    Friend Shared Function ParamfldProcessorABN(ByVal strfldProcessorABN As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorABN", .SqlDbType = SqlDbType.VarChar, .Value = strfldProcessorABN}
    End Function

    Friend Shared Function LikeParamfldProcessorABN(ByVal strfldProcessorABN As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorABN", .SqlDbType = SqlDbType.VarChar, .Value = ("%" & EscapeLikeWildcards(strfldProcessorABN) & "%")}
    End Function
    Friend Shared Function ParamfldProcessorContact1(ByVal strfldProcessorContact1 As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorContact1", .SqlDbType = SqlDbType.VarChar, .Value = strfldProcessorContact1}
    End Function

    Friend Shared Function LikeParamfldProcessorContact1(ByVal strfldProcessorContact1 As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorContact1", .SqlDbType = SqlDbType.VarChar, .Value = ("%" & EscapeLikeWildcards(strfldProcessorContact1) & "%")}
    End Function
    Friend Shared Function ParamfldProcessorContact2(ByVal strfldProcessorContact2 As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorContact2", .SqlDbType = SqlDbType.VarChar, .Value = strfldProcessorContact2}
    End Function

    Friend Shared Function LikeParamfldProcessorContact2(ByVal strfldProcessorContact2 As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorContact2", .SqlDbType = SqlDbType.VarChar, .Value = ("%" & EscapeLikeWildcards(strfldProcessorContact2) & "%")}
    End Function
    ''' <summary>
    ''' Unlike the string fields, Active has only an exact form, typed as Bit, so True and False are
    ''' sent as 1 and 0.
    ''' </summary>
    Friend Shared Function ParamfldProcessorActive(ByVal blnfldProcessorActive As Boolean) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@fldProcessorActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldProcessorActive}
    End Function

#End Region


#Region "Typed DataTable"

    ''' <summary>
    ''' Represents the strongly named DataTable class.
    ''' </summary>
    Friend Class clsDtProcessor
        Inherits TypedTableBase(Of clsDrProcessor)

        ''' <summary>
        ''' Column references are filled by InitClass on normal construction, or by InitVars after
        ''' deserialization or Clone. The typed properties below and the row class reach columns
        ''' only through these fields.
        ''' </summary>
        Private m_dcfldProcessorID As DataColumn
        Private m_dcfldProcessorCode As DataColumn
        Private m_dcfldProcessorName As DataColumn
        Private m_dcfldProcessorAddress As DataColumn
        Private m_dcfldProcessorCity As DataColumn
        Private m_dcfldProcessorState As DataColumn
        Private m_dcfldProcessorPostcode As DataColumn
        Private m_dcfldProcessorTel As DataColumn
        Private m_dcfldProcessorFax As DataColumn
        Private m_dcfldProcessorEmail As DataColumn
        Private m_dcfldProcessorWeb As DataColumn
        Private m_dcfldProcessorABN As DataColumn
        Private m_dcfldProcessorContact1 As DataColumn
        Private m_dcfldProcessorContact2 As DataColumn
        Private m_dcfldProcessorActive As DataColumn

        ''' <summary>
        ''' BeginInit and EndInit bracket column creation so the table treats InitClass as one
        ''' initialization step. TableName is set first, so the table is named Processor before any
        ''' column exists.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            TableName = "Processor"
            BeginInit()
            InitClass()
            EndInit()
        End Sub

        ''' <summary>
        ''' Copies naming and capacity settings from an existing table, taking CaseSensitive, Locale
        ''' and Namespace only when they differ from the owning DataSet's values. The table argument
        ''' must belong to a DataSet, since each comparison reads table.DataSet. No columns are
        ''' created here and InitVars is not called, so the column fields stay Nothing until columns
        ''' are added and InitVars runs.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then CaseSensitive = table.CaseSensitive
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then Locale = table.Locale
            If (table.Namespace <> table.DataSet.Namespace) Then Me.Namespace = table.Namespace
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores columns and rows from the serialized data. InitVars then
        ''' rebinds the column fields by name, because InitClass does not run on this path.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        Public ReadOnly Property fldProcessorIDColumn() As DataColumn
            Get
                Return m_dcfldProcessorID
            End Get
        End Property

        Public ReadOnly Property fldProcessorCodeColumn() As DataColumn
            Get
                Return m_dcfldProcessorCode
            End Get
        End Property

        Public ReadOnly Property fldProcessorNameColumn() As DataColumn
            Get
                Return m_dcfldProcessorName
            End Get
        End Property

        Public ReadOnly Property fldProcessorAddressColumn() As DataColumn
            Get
                Return m_dcfldProcessorAddress
            End Get
        End Property

        Public ReadOnly Property fldProcessorCityColumn() As DataColumn
            Get
                Return m_dcfldProcessorCity
            End Get
        End Property

        Public ReadOnly Property fldProcessorStateColumn() As DataColumn
            Get
                Return m_dcfldProcessorState
            End Get
        End Property

        Public ReadOnly Property fldProcessorPostcodeColumn() As DataColumn
            Get
                Return m_dcfldProcessorPostcode
            End Get
        End Property

        Public ReadOnly Property fldProcessorTelColumn() As DataColumn
            Get
                Return m_dcfldProcessorTel
            End Get
        End Property

        Public ReadOnly Property fldProcessorFaxColumn() As DataColumn
            Get
                Return m_dcfldProcessorFax
            End Get
        End Property

        Public ReadOnly Property fldProcessorEmailColumn() As DataColumn
            Get
                Return m_dcfldProcessorEmail
            End Get
        End Property

        Public ReadOnly Property fldProcessorWebColumn() As DataColumn
            Get
                Return m_dcfldProcessorWeb
            End Get
        End Property

        Public ReadOnly Property fldProcessorABNColumn() As DataColumn
            Get
                Return m_dcfldProcessorABN
            End Get
        End Property

        Public ReadOnly Property fldProcessorContact1Column() As DataColumn
            Get
                Return m_dcfldProcessorContact1
            End Get
        End Property

        Public ReadOnly Property fldProcessorContact2Column() As DataColumn
            Get
                Return m_dcfldProcessorContact2
            End Get
        End Property

        Public ReadOnly Property fldProcessorActiveColumn() As DataColumn
            Get
                Return m_dcfldProcessorActive
            End Get
        End Property

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted that have not yet been
        ''' accepted, so it can exceed the number of rows a filtered view shows.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at the given position. The cast succeeds because NewRowFromBuilder makes
        ''' each row of this table a clsDrProcessor, and an index outside 0 to Count - 1 throws from
        ''' Rows.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrProcessor
            Get
                Return CType(Rows(index), clsDrProcessor)
            End Get
        End Property

        ''' <summary>
        ''' The four typed events mirror the base row events and are raised from the OnRow overrides
        ''' below, with the row already cast.
        ''' </summary>
        Public Event ProcessorRowChanging As ProcessorRowChangeEventHandler

        Public Event ProcessorRowChanged As ProcessorRowChangeEventHandler

        Public Event ProcessorRowDeleting As ProcessorRowChangeEventHandler

        Public Event ProcessorRowDeleted As ProcessorRowChangeEventHandler

        ''' <summary>
        ''' Adds a row made by NewProcessorRow. Because every column has AllowDBNull set to False,
        ''' the add is rejected if any of the fifteen columns still holds DBNull.
        ''' </summary>
        Public Overloads Sub AddProcessorRow(ByVal row As clsDrProcessor)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds and adds a full row in one call. The values are placed by position through
        ''' ItemArray, so their order must match the order InitClass adds columns: ID at index 0,
        ''' Code at 1, through Active at 14. Reordering columns in InitClass without changing this
        ''' array would put values into the wrong columns or fail type conversion.
        ''' </summary>
        Public Overloads Function AddProcessorRow(ByVal fldProcessorID As Long, ByVal fldProcessorCode As String, ByVal fldProcessorName As String, ByVal fldProcessorAddress As String, ByVal fldProcessorCity As String, ByVal fldProcessorState As String, ByVal fldProcessorPostcode As String, ByVal fldProcessorTel As String, ByVal fldProcessorFax As String, ByVal fldProcessorEmail As String, ByVal fldProcessorWeb As String, ByVal fldProcessorABN As String, ByVal fldProcessorContact1 As String, ByVal fldProcessorContact2 As String, ByVal fldProcessorActive As Boolean) As clsDrProcessor
            Dim rowclsDrProcessor As clsDrProcessor = CType(NewRow, clsDrProcessor)
            Dim columnValuesArray() As Object = New Object() {fldProcessorID, fldProcessorCode, fldProcessorName, fldProcessorAddress, fldProcessorCity, fldProcessorState, fldProcessorPostcode, fldProcessorTel, fldProcessorFax, fldProcessorEmail, fldProcessorWeb, fldProcessorABN, fldProcessorContact1, fldProcessorContact2, fldProcessorActive}
            rowclsDrProcessor.ItemArray = columnValuesArray
            Rows.Add(rowclsDrProcessor)
            Return rowclsDrProcessor
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a table obtained from CreateInstance. InitVars
        ''' then points the clone's column fields at the clone's own columns, so the copy's typed
        ''' accessors do not reach into this table.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtProcessor = CType(MyBase.Clone, clsDtProcessor)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets base operations that create a table of the same kind, such as Clone, produce a
        ''' clsDtProcessor rather than a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtProcessor
        End Function

        ''' <summary>
        ''' Looks up each column by the same FieldName constant InitClass used, so both paths bind
        ''' the same names. A name missing from Columns leaves that field Nothing, and any accessor
        ''' using it would then fail.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldProcessorID = Me.Columns(FieldNamefldProcessorID)
            m_dcfldProcessorCode = Me.Columns(FieldNamefldProcessorCode)
            m_dcfldProcessorName = Me.Columns(FieldNamefldProcessorName)
            m_dcfldProcessorAddress = Me.Columns(FieldNamefldProcessorAddress)
            m_dcfldProcessorCity = Me.Columns(FieldNamefldProcessorCity)
            m_dcfldProcessorState = Me.Columns(FieldNamefldProcessorState)
            m_dcfldProcessorPostcode = Me.Columns(FieldNamefldProcessorPostcode)
            m_dcfldProcessorTel = Me.Columns(FieldNamefldProcessorTel)
            m_dcfldProcessorFax = Me.Columns(FieldNamefldProcessorFax)
            m_dcfldProcessorEmail = Me.Columns(FieldNamefldProcessorEmail)
            m_dcfldProcessorWeb = Me.Columns(FieldNamefldProcessorWeb)
            m_dcfldProcessorABN = Me.Columns(FieldNamefldProcessorABN)
            m_dcfldProcessorContact1 = Me.Columns(FieldNamefldProcessorContact1)
            m_dcfldProcessorContact2 = Me.Columns(FieldNamefldProcessorContact2)
            m_dcfldProcessorActive = Me.Columns(FieldNamefldProcessorActive)
        End Sub

        ''' <summary>
        ''' Creates the fifteen columns in the fixed order that AddProcessorRow relies on. ID is
        ''' Long, Active is Boolean and the rest are String, and all disallow DBNull, so a row needs
        ''' a value in every column before it can be added.
        ''' </summary>
        Private Sub InitClass()
            m_dcfldProcessorID = New DataColumn(FieldNamefldProcessorID, GetType(Long), Nothing, System.Data.MappingType.Element)
            m_dcfldProcessorID.AllowDBNull = False
            Columns.Add(m_dcfldProcessorID)
            m_dcfldProcessorCode = New DataColumn(FieldNamefldProcessorCode, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldProcessorCode.AllowDBNull = False
            Columns.Add(m_dcfldProcessorCode)
            m_dcfldProcessorName = New DataColumn(FieldNamefldProcessorName, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldProcessorName.AllowDBNull = False
            Columns.Add(m_dcfldProcessorName)
            m_dcfldProcessorAddress = New DataColumn(FieldNamefldProcessorAddress, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldProcessorAddress.AllowDBNull = False
            Columns.Add(m_dcfldProcessorAddress)
            m_dcfldProcessorCity = New DataColumn(FieldNamefldProcessorCity, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldProcessorCity.AllowDBNull = False
            Columns.Add(m_dcfldProcessorCity)
            m_dcfldProcessorState = New DataColumn(FieldNamefldProcessorState, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldProcessorState.AllowDBNull = False
            Columns.Add(m_dcfldProcessorState)
            m_dcfldProcessorPostcode = New DataColumn(FieldNamefldProcessorPostcode, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldProcessorPostcode.AllowDBNull = False
            Columns.Add(m_dcfldProcessorPostcode)
            m_dcfldProcessorTel = New DataColumn(FieldNamefldProcessorTel, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldProcessorTel.AllowDBNull = False
            Columns.Add(m_dcfldProcessorTel)
            m_dcfldProcessorFax = New DataColumn(FieldNamefldProcessorFax, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldProcessorFax.AllowDBNull = False
            Columns.Add(m_dcfldProcessorFax)
            m_dcfldProcessorEmail = New DataColumn(FieldNamefldProcessorEmail, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldProcessorEmail.AllowDBNull = False
            Columns.Add(m_dcfldProcessorEmail)
            m_dcfldProcessorWeb = New DataColumn(FieldNamefldProcessorWeb, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldProcessorWeb.AllowDBNull = False
            Columns.Add(m_dcfldProcessorWeb)
            m_dcfldProcessorABN = New DataColumn(FieldNamefldProcessorABN, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldProcessorABN.AllowDBNull = False
            Columns.Add(m_dcfldProcessorABN)
            m_dcfldProcessorContact1 = New DataColumn(FieldNamefldProcessorContact1, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldProcessorContact1.AllowDBNull = False
            Columns.Add(m_dcfldProcessorContact1)
            m_dcfldProcessorContact2 = New DataColumn(FieldNamefldProcessorContact2, GetType(String), Nothing, System.Data.MappingType.Element)
            m_dcfldProcessorContact2.AllowDBNull = False
            Columns.Add(m_dcfldProcessorContact2)
            m_dcfldProcessorActive = New DataColumn(FieldNamefldProcessorActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            m_dcfldProcessorActive.AllowDBNull = False
            Columns.Add(m_dcfldProcessorActive)
        End Sub

        ''' <summary>
        ''' Returns a detached row with this table's schema that must be filled and then passed to
        ''' AddProcessorRow. Reading a typed property before it is set throws, because the column
        ''' still holds DBNull.
        ''' </summary>
        Public Function NewProcessorRow() As clsDrProcessor
            Return CType(NewRow, clsDrProcessor)
        End Function

        ''' <summary>
        ''' Called by the base table whenever it creates a row, which is what makes every row here a
        ''' clsDrProcessor.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrProcessor(builder)
        End Function

        ''' <summary>
        ''' Tells the base table which row type it holds; it must stay in step with
        ''' NewRowFromBuilder.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrProcessor)
        End Function

        ''' <summary>
        ''' The base handler runs first, so plain RowChanged subscribers are notified before
        ''' ProcessorRowChanged. The typed event is raised only when a handler is attached and
        ''' carries the same action as the base event.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Not (ProcessorRowChangedEvent Is Nothing) Then
                RaiseEvent ProcessorRowChanged(Me, New clsDtProcessorRowChangeEventArgs(CType(e.Row, clsDrProcessor), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern before a change is applied: base RowChanging subscribers see the row first,
        ''' then ProcessorRowChanging handlers.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not (ProcessorRowChangingEvent Is Nothing) Then
                RaiseEvent ProcessorRowChanging(Me, New clsDtProcessorRowChangeEventArgs(CType(e.Row, clsDrProcessor), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after a delete; the row passed on is in the Deleted state, so reading its current
        ''' values through the typed properties throws.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not (ProcessorRowDeletedEvent Is Nothing) Then
                RaiseEvent ProcessorRowDeleted(Me, New clsDtProcessorRowChangeEventArgs(CType(e.Row, clsDrProcessor), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before a delete, after base RowDeleting subscribers, while the row's values can
        ''' still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not (ProcessorRowDeletingEvent Is Nothing) Then
                RaiseEvent ProcessorRowDeleting(Me, New clsDtProcessorRowChangeEventArgs(CType(e.Row, clsDrProcessor), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Removes the row from Rows outright rather than marking it Deleted, so no pending delete
        ''' is left for a later update to send.
        ''' </summary>
        Public Sub RemoveProcessorRow(ByVal row As clsDrProcessor)
            Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Delegate signature shared by all four typed events. The args type carries the row as
        ''' clsDrProcessor together with the DataRowAction.
        ''' </summary>
        Public Delegate Sub ProcessorRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtProcessorRowChangeEventArgs)
    End Class


#End Region

#Region "Typed DataRow"

    ''' <summary>
    ''' Represents strongly named DataRow class.
    ''' </summary>
    Partial Friend Class clsDrProcessor
        Inherits DataRow

        ''' <summary>
        ''' Caches the owning table as clsDtProcessor once, so each property reaches its column
        ''' through the table's fields without a cast per access. The cast assumes the row was built
        ''' by clsDtProcessor, which NewRowFromBuilder ensures.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            m_dtProcessor = CType(Me.Table, clsDtProcessor)
        End Sub

        ''' <summary>
        ''' Each property reads and writes through the cached table's column reference. Getters cast
        ''' with CType, so a column holding DBNull throws InvalidCastException rather than returning
        ''' Nothing or 0.
        ''' </summary>
        Public Property fldProcessorID() As Long
            Get
                Return CType(Me(Me.m_dtProcessor.fldProcessorIDColumn), Long)
            End Get
            Set(ByVal Value As Long)
                Me(Me.m_dtProcessor.fldProcessorIDColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' Setters write through the row indexer. On an attached row, each assignment outside
        ''' BeginEdit raises the table's row-change events and, through the overrides above,
        ''' ProcessorRowChanging and ProcessorRowChanged.
        ''' </summary>
        Public Property fldProcessorCode() As String
            Get
                Return CType(Me(Me.m_dtProcessor.fldProcessorCodeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtProcessor.fldProcessorCodeColumn) = Value
            End Set
        End Property

        Public Property fldProcessorName() As String
            Get
                Return CType(Me(Me.m_dtProcessor.fldProcessorNameColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtProcessor.fldProcessorNameColumn) = Value
            End Set
        End Property

        Public Property fldProcessorAddress() As String
            Get
                Return CType(Me(Me.m_dtProcessor.fldProcessorAddressColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtProcessor.fldProcessorAddressColumn) = Value
            End Set
        End Property

        Public Property fldProcessorCity() As String
            Get
                Return CType(Me(Me.m_dtProcessor.fldProcessorCityColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtProcessor.fldProcessorCityColumn) = Value
            End Set
        End Property

        Public Property fldProcessorState() As String
            Get
                Return CType(Me(Me.m_dtProcessor.fldProcessorStateColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtProcessor.fldProcessorStateColumn) = Value
            End Set
        End Property

        Public Property fldProcessorPostcode() As String
            Get
                Return CType(Me(Me.m_dtProcessor.fldProcessorPostcodeColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtProcessor.fldProcessorPostcodeColumn) = Value
            End Set
        End Property

        Public Property fldProcessorTel() As String
            Get
                Return CType(Me(Me.m_dtProcessor.fldProcessorTelColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtProcessor.fldProcessorTelColumn) = Value
            End Set
        End Property

        Public Property fldProcessorFax() As String
            Get
                Return CType(Me(Me.m_dtProcessor.fldProcessorFaxColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtProcessor.fldProcessorFaxColumn) = Value
            End Set
        End Property

        Public Property fldProcessorEmail() As String
            Get
                Return CType(Me(Me.m_dtProcessor.fldProcessorEmailColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtProcessor.fldProcessorEmailColumn) = Value
            End Set
        End Property

        Public Property fldProcessorWeb() As String
            Get
                Return CType(Me(Me.m_dtProcessor.fldProcessorWebColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtProcessor.fldProcessorWebColumn) = Value
            End Set
        End Property

        ''' <summary>
        ''' ABN follows the same read and write path as the other string columns; the value is
        ''' stored as the text the caller supplies.
        ''' </summary>
        Public Property fldProcessorABN() As String
            Get
                Return CType(Me(Me.m_dtProcessor.fldProcessorABNColumn), String)
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtProcessor.fldProcessorABNColumn) = Value
            End Set
        End Property

    End Class

#End Region

End Class
