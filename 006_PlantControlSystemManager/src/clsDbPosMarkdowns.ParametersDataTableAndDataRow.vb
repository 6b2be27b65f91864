' Builds named, typed SQL parameters for the POS markdown columns and defines a typed DataTable
' and DataRow pair for holding those records in memory. The table creates five non-null columns in
' a fixed order: ID, name, type, amount and enabled. Every row it creates is a clsDrPosMarkdowns,
' which keeps a reference to its table so its properties can reach the cached column objects.
' Clone and deserialization rebuild the columns through the base class and then call InitVars to
' rebind those cached fields by name. The table's row-change overrides re-raise each base
' notification as a typed event carrying the row and its action.
Partial Friend NotInheritable Class clsDbPosMarkdowns

#Region "   Parameters"

	''' <summary>
	''' Each Param function returns a new parameter whose name and SqlDbType are set explicitly, so
	''' a parameter object is never shared between commands.
	''' </summary>
	Friend Shared Function ParamPOSMarkdownID(ByVal intPOSMarkdownID As Integer) As SqlClient.SqlParameter
		Dim sParam As New SqlClient.SqlParameter
		sParam.ParameterName = "@POSMarkdownID"
		sParam.SqlDbType = SqlDbType.Int
		sParam.Value = intPOSMarkdownID
		Return sParam
	End Function

	''' <summary>
	''' Size is not set, so for NVarChar the parameter size is inferred from the length of the value
	''' passed.
	''' </summary>
	Friend Shared Function ParamPOSMarkdownName(ByVal strPOSMarkdownName As String) As SqlClient.SqlParameter
		Dim sParam As New SqlClient.SqlParameter
		sParam.ParameterName = "@POSMarkdownName"
		sParam.SqlDbType = SqlDbType.NVarChar
        sParam.Value = strPOSMarkdownName
		Return sParam
	End Function

    Friend Shared Function LikeParamPOSMarkdownName(ByVal strPOSMarkdownName As String) As SqlClient.SqlParameter
        Dim sParam As New SqlClient.SqlParameter
        sParam.ParameterName = "@POSMarkdownName"
        sParam.SqlDbType = SqlDbType.NVarChar
        ' Wraps the name in % so it matches any part of the name, and turns each literal %, _ or [
        ' into [%], [_] or [[] so it is not read as a wildcard. For example, "10%" becomes
        ' "%10[%]%". An empty name gives "%%", which matches every name. Passing Nothing throws a
        ' NullReferenceException because Replace is called on it.
        sParam.Value = "%" & EscapeLikeWildcards(strPOSMarkdownName) & "%"
        Return sParam
    End Function

    Friend Shared Function ParamPOSMarkdownType(ByVal intPOSMarkdownType As Integer) As SqlClient.SqlParameter
        Dim sParam As New SqlClient.SqlParameter
        sParam.ParameterName = "@POSMarkdownType"
        sParam.SqlDbType = SqlDbType.Int
        sParam.Value = intPOSMarkdownType
        Return sParam
    End Function

    ''' <summary>
    ''' Precision and Scale are left unset, so they are taken from the Decimal value passed rather
    ''' than fixed by this parameter.
    ''' </summary>
    Friend Shared Function ParamPOSMarkdownAmount(ByVal decPOSMarkdownAmount As Decimal) As SqlClient.SqlParameter
        Dim sParam As New SqlClient.SqlParameter
        sParam.ParameterName = "@POSMarkdownAmount"
        sParam.SqlDbType = SqlDbType.Decimal
        sParam.Value = decPOSMarkdownAmount
        Return sParam
    End Function

    ''' <summary>
    ''' A Boolean value is sent as Bit: True as 1, False as 0.
    ''' </summary>
    Friend Shared Function ParamPOSMarkdownEnabled(ByVal blnPOSMarkdownEnabled As Boolean) As SqlClient.SqlParameter
        Dim sParam As New SqlClient.SqlParameter
        sParam.ParameterName = "@POSMarkdownEnabled"
        sParam.SqlDbType = SqlDbType.Bit
        sParam.Value = blnPOSMarkdownEnabled
        Return sParam
    End Function

#End Region

#Region "   Row Handling"

    ''' <summary>
    ''' Typed table for markdown rows; the column properties return the DataColumn objects cached in
    ''' the fields below.
    ''' </summary>
    Friend Class clsDtPosMarkdowns
        Inherits TypedTableBase(Of clsDrPosMarkdowns)

        ''' <summary>
        ''' These fields are filled by InitClass for a new table or by InitVars after cloning or
        ''' deserializing; until one of those runs they are Nothing.
        ''' </summary>
        Private m_dcPOSMarkdownID As DataColumn
        Private m_dcPOSMarkdownName As DataColumn
        Private m_dcPOSMarkdownType As DataColumn
        Private m_dcPOSMarkdownAmount As DataColumn
        Private m_dcPOSMarkdownEnabled As DataColumn

        ''' <summary>
        ''' Raised from the row-change overrides below, each one after the base class has handled
        ''' the same notification.
        ''' </summary>
        Public Event PosMarkdownsRowChanging As PosMarkdownsRowChangeEventHandler
        Public Event PosMarkdownsRowChanged As PosMarkdownsRowChangeEventHandler
        Public Event PosMarkdownsRowDeleting As PosMarkdownsRowChangeEventHandler
        Public Event PosMarkdownsRowDeleted As PosMarkdownsRowChangeEventHandler

        ''' <summary>
        ''' Sets the table name, then builds the columns inside BeginInit and EndInit.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "PosMarkdowns"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' CaseSensitive, Locale and Namespace are copied only when they differ from the source
        ''' table's DataSet, so a matching setting keeps inheriting from whichever DataSet holds
        ''' this table. table.DataSet must not be Nothing. No columns are created here and InitVars
        ''' is not called, so the column properties stay Nothing.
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
        ''' The base constructor restores the serialized columns; InitVars then points the cached
        ''' fields at them.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property POSMarkdownIDColumn() As DataColumn
            Get
                Return Me.m_dcPOSMarkdownID
            End Get
        End Property

        Public ReadOnly Property POSMarkdownNameColumn() As DataColumn
            Get
                Return Me.m_dcPOSMarkdownName
            End Get
        End Property

        Public ReadOnly Property POSMarkdownTypeColumn() As DataColumn
            Get
                Return Me.m_dcPOSMarkdownType
            End Get
        End Property

        Public ReadOnly Property POSMarkdownAmountColumn() As DataColumn
            Get
                Return Me.m_dcPOSMarkdownAmount
            End Get
        End Property

        Public ReadOnly Property POSMarkdownEnabledColumn() As DataColumn
            Get
                Return Me.m_dcPOSMarkdownEnabled
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' CType cannot fail for rows added through this table, because NewRowFromBuilder creates
        ''' every row as clsDrPosMarkdowns.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrPosMarkdowns
            Get
                Return CType(Me.Rows(index), clsDrPosMarkdowns)
            End Get
        End Property

        ''' <summary>
        ''' The row should come from NewPosMarkdownsRow on this table; DataRowCollection.Add throws
        ''' if the row already belongs to a table.
        ''' </summary>
        Public Overloads Sub AddPosMarkdownsRow(ByVal row As clsDrPosMarkdowns)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddPosMarkdownsRow(ByVal POSMarkdownID As Integer, ByVal POSMarkdownName As String, ByVal POSMarkdownType As Integer, ByVal POSMarkdownAmount As Decimal, ByVal POSMarkdownEnabled As Boolean) As clsDrPosMarkdowns
            Dim rowPosMarkdownsRow As clsDrPosMarkdowns = CType(Me.NewRow, clsDrPosMarkdowns)
            ' The value order must match the column order set in InitClass. For example, (3,
            ' "Staff", 1, 5.00D, True) fills ID, name, type, amount and enabled in that order.
            Dim columnValuesArray() As Object = New Object() {POSMarkdownID, POSMarkdownName, POSMarkdownType, POSMarkdownAmount, POSMarkdownEnabled}
            rowPosMarkdownsRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowPosMarkdownsRow)
            Return rowPosMarkdownsRow
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a new instance from CreateInstance; InitVars then
        ''' binds the clone's fields to its own columns and not to this table's.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtPosMarkdowns = CType(MyBase.Clone, clsDtPosMarkdowns)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtPosMarkdowns
        End Function

        ''' <summary>
        ''' Looks up each column by its field-name constant; a name that is not present leaves that
        ''' field Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcPOSMarkdownID = MyBase.Columns(FieldNamePOSMarkdownID)
            Me.m_dcPOSMarkdownName = MyBase.Columns(FieldNamePOSMarkdownName)
            Me.m_dcPOSMarkdownType = MyBase.Columns(FieldNamePOSMarkdownType)
            Me.m_dcPOSMarkdownAmount = MyBase.Columns(FieldNamePOSMarkdownAmount)
            Me.m_dcPOSMarkdownEnabled = MyBase.Columns(FieldNamePOSMarkdownEnabled)
        End Sub

        ''' <summary>
        ''' Every column has AllowDBNull set to False, so adding a row with any value left unset
        ''' throws NoNullAllowedException.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcPOSMarkdownID = New DataColumn(FieldNamePOSMarkdownID, GetType(Integer), Nothing, System.Data.MappingType.Element)
            Me.m_dcPOSMarkdownID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcPOSMarkdownID)
            Me.m_dcPOSMarkdownName = New DataColumn(FieldNamePOSMarkdownName, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcPOSMarkdownName.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcPOSMarkdownName)
            Me.m_dcPOSMarkdownType = New DataColumn(FieldNamePOSMarkdownType, GetType(Integer), Nothing, System.Data.MappingType.Element)
            Me.m_dcPOSMarkdownType.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcPOSMarkdownType)
            Me.m_dcPOSMarkdownAmount = New DataColumn(FieldNamePOSMarkdownAmount, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcPOSMarkdownAmount.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcPOSMarkdownAmount)
            Me.m_dcPOSMarkdownEnabled = New DataColumn(FieldNamePOSMarkdownEnabled, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcPOSMarkdownEnabled.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcPOSMarkdownEnabled)
        End Sub

        ''' <summary>
        ''' The row is created with this table's schema but is not yet added to it; its property
        ''' getters throw InvalidCastException until values are set, because unset columns hold
        ''' DBNull.
        ''' </summary>
        Public Function NewPosMarkdownsRow() As clsDrPosMarkdowns
            Return CType(Me.NewRow, clsDrPosMarkdowns)
        End Function

        ''' <summary>
        ''' Overriding this makes NewRow and every other row creation on this table produce
        ''' clsDrPosMarkdowns.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrPosMarkdowns(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrPosMarkdowns)
        End Function

        ''' <summary>
        ''' The typed event wraps the same row and action that the base notification received.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent PosMarkdownsRowChanged(Me, New clsDtPosMarkdownsRowChangeEventArgs(CType(e.Row, clsDrPosMarkdowns), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent PosMarkdownsRowChanging(Me, New clsDtPosMarkdownsRowChangeEventArgs(CType(e.Row, clsDrPosMarkdowns), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent PosMarkdownsRowDeleted(Me, New clsDtPosMarkdownsRowChangeEventArgs(CType(e.Row, clsDrPosMarkdowns), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent PosMarkdownsRowDeleting(Me, New clsDtPosMarkdownsRowChangeEventArgs(CType(e.Row, clsDrPosMarkdowns), e.Action))
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection instead of marking it Deleted, so no
        ''' deleted row is left in the table.
        ''' </summary>
        Public Sub RemovePosMarkdownsRow(ByVal row As clsDrPosMarkdowns)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub PosMarkdownsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPosMarkdownsRowChangeEventArgs)

    End Class

    '**************************************************************************
    '   Name:           clsDrPosMarkdowns
    '**************************************************************************
    Friend Class clsDrPosMarkdowns
        Inherits DataRow

        ''' <summary>
        ''' Cached when the row is built so each property can reach its column without casting Table
        ''' on every access.
        ''' </summary>
        Private m_dtPosMarkdowns As clsDtPosMarkdowns

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtPosMarkdowns = CType(Me.Table, clsDtPosMarkdowns)
        End Sub

        Public Property POSMarkdownID() As Integer
            Get
                ' Each getter casts the stored value, so a value that is still DBNull throws
                ' InvalidCastException rather than returning a default.
                Return CType(Me(Me.m_dtPosMarkdowns.POSMarkdownIDColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPosMarkdowns.POSMarkdownIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Each setter assigns through the row indexer, so the table's Changing and Changed
        ''' notifications, and the typed events above, fire for it.
        ''' </summary>
        Public Property POSMarkdownName() As String
            Get
                Return CType(Me(Me.m_dtPosMarkdowns.POSMarkdownNameColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtPosMarkdowns.POSMarkdownNameColumn) = value
            End Set
        End Property

        Public Property POSMarkdownType() As Integer
            Get
                Return CType(Me(Me.m_dtPosMarkdowns.POSMarkdownTypeColumn), Integer)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtPosMarkdowns.POSMarkdownTypeColumn) = value
            End Set
        End Property

        Public Property POSMarkdownAmount() As Decimal
            Get
                Return CType(Me(Me.m_dtPosMarkdowns.POSMarkdownAmountColumn), Decimal)
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPosMarkdowns.POSMarkdownAmountColumn) = value
            End Set
        End Property

        Public Property POSMarkdownEnabled() As Boolean
            Get
                Return CType(Me(Me.m_dtPosMarkdowns.POSMarkdownEnabledColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtPosMarkdowns.POSMarkdownEnabledColumn) = value
            End Set
        End Property

    End Class

    '**************************************************************************
    '   Name:           clsDtPosMarkdownsRowChangeEventArgs
    '**************************************************************************
    Friend Class clsDtPosMarkdownsRowChangeEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Set once in the constructor and exposed only through read-only properties.
        ''' </summary>
        Private eventRow As clsDrPosMarkdowns
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrPosMarkdowns, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrPosMarkdowns
            Get
                Return eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property
    End Class

#End Region


End Class
