' Holds a producer list as an in-memory typed table and builds SQL parameters that match it by
' attache code. clsDtPCSList owns sixteen columns. For a new table, InitClass creates them in a
' fixed order. After cloning or deserialization, InitVars binds the column fields to the columns
' by name. Its row factory makes each row a clsDrPCSList, and each row reads and writes its cells
' through the column fields of its typed table, so those fields must be bound before any row is
' used. The two shared functions return an exact-match parameter and a contains-match parameter,
' both under one parameter name.
Partial Class clsDbPCSList

    ''' <summary>
    ''' Builds the exact-match parameter. A Nothing argument is sent as SQL NULL, and any other
    ''' string is passed through unchanged as NVarChar.
    ''' </summary>
    Friend Shared Function ParamfldProducerAttacheCode(ByVal strfldProducerAttacheCode As String) As SqlClient.SqlParameter
        Dim prmParam As New SqlClient.SqlParameter
        prmParam.ParameterName = "@fldProducerAttacheCode"
        prmParam.SqlDbType = SqlDbType.NVarChar
        ' A null Value on a SqlParameter means the parameter was not supplied, not SQL NULL, so
        ' DBNull.Value is stored explicitly. The test is a reference check against Nothing only.
        If strfldProducerAttacheCode Is Nothing Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = strfldProducerAttacheCode
        End If
        Return prmParam
    End Function

    Friend Shared Function LikeParamfldProducerAttacheCode(ByVal strfldProducerAttacheCode As String) As SqlClient.SqlParameter
        Dim prmParam As New SqlClient.SqlParameter
        prmParam.ParameterName = "@fldProducerAttacheCode"
        prmParam.SqlDbType = SqlDbType.NVarChar
        ' Whatever EscapeLikeWildcards returns is placed between two percent wildcards, so a LIKE
        ' comparison matches it at any position. For input AB returned unchanged, the value is
        ' %AB%, which matches XABY as well as AB.
        prmParam.Value = "%" & _
                         EscapeLikeWildcards(strfldProducerAttacheCode) & _
                         "%"
        Return prmParam
    End Function



    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Friend Class clsDtPCSList
        Inherits Global.System.Data.TypedTableBase(Of clsDrPCSList)

        ''' <summary>
        ''' One field per column. InitClass fills these fields for a newly built table, and InitVars
        ''' binds them by name. Every typed accessor in the table and its rows reads the columns
        ''' through them, so a field left Nothing makes the row accessors throw when they index the
        ''' row with it.
        ''' </summary>
        Private m_dcfldProducerID As Global.System.Data.DataColumn

        Private m_dcfldProducerCode As Global.System.Data.DataColumn

        Private m_dcfldProducerName As Global.System.Data.DataColumn

        Private m_dcfldProducerAddress As Global.System.Data.DataColumn

        Private m_dcfldProducerCity As Global.System.Data.DataColumn

        Private m_dcfldProducerState As Global.System.Data.DataColumn

        Private m_dcfldProcucerPostcode As Global.System.Data.DataColumn

        Private m_dcfldProducerTel As Global.System.Data.DataColumn

        Private m_dcfldProducerFax As Global.System.Data.DataColumn

        Private m_dcfldPRoducerEmail As Global.System.Data.DataColumn

        Private m_dcfldProducerWeb As Global.System.Data.DataColumn

        Private m_dcfldProducerContact1 As Global.System.Data.DataColumn

        Private m_dcfldProducerContact2 As Global.System.Data.DataColumn

        Private m_dcfldProducerActive As Global.System.Data.DataColumn

        Private m_dcfldProducerABN As Global.System.Data.DataColumn

        Private m_dcfldProducerAttacheCode As Global.System.Data.DataColumn

        ''' <summary>
        ''' Builds an empty table with all sixteen columns. The table name is set first, and the
        ''' columns are added between BeginInit and EndInit, so the table is in its initialising
        ''' state while its schema is built.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "PCSList"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an existing table without copying its columns or rows.
        ''' InitClass is not called here, so the column fields stay Nothing until InitVars runs
        ''' against columns that exist by then. The table passed in must belong to a DataSet,
        ''' because each comparison reads table.DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are set only when the source table differs from
            ' its DataSet. Otherwise they are left to follow the DataSet that this table later
            ' joins, as DataTable does for settings that were never set explicitly.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their culture names through ToString, not by reference, so
            ' two equal cultures held as separate objects count as the same.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are copied without any comparison, because they are not
            ' inherited from a DataSet.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Serialization constructor. The base restores the schema and data, and then InitVars
        ''' binds the column fields to the restored columns by name. Without that call, every typed
        ''' accessor would see Nothing.
        ''' </summary>
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' These read-only accessors expose the bound column objects, to be used as keys into a row
        ''' or to inspect column settings. Each returns whatever InitClass or InitVars last stored
        ''' in its field.
        ''' </summary>
        Public ReadOnly Property fldProducerIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldProducerID
            End Get
        End Property

        Public ReadOnly Property fldProducerCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldProducerCode
            End Get
        End Property

        Public ReadOnly Property fldProducerNameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldProducerName
            End Get
        End Property

        Public ReadOnly Property fldProducerAddressColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldProducerAddress
            End Get
        End Property

        Public ReadOnly Property fldProducerCityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldProducerCity
            End Get
        End Property

        Public ReadOnly Property fldProducerStateColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldProducerState
            End Get
        End Property

        Public ReadOnly Property fldProcucerPostcodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldProcucerPostcode
            End Get
        End Property

        Public ReadOnly Property fldProducerTelColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldProducerTel
            End Get
        End Property

        Public ReadOnly Property fldProducerFaxColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldProducerFax
            End Get
        End Property

        Public ReadOnly Property fldPRoducerEmailColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldPRoducerEmail
            End Get
        End Property

        Public ReadOnly Property fldProducerWebColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldProducerWeb
            End Get
        End Property

        Public ReadOnly Property fldProducerContact1Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldProducerContact1
            End Get
        End Property

        Public ReadOnly Property fldProducerContact2Column() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldProducerContact2
            End Get
        End Property

        Public ReadOnly Property fldProducerActiveColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldProducerActive
            End Get
        End Property

        Public ReadOnly Property fldProducerABNColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldProducerABN
            End Get
        End Property

        Public ReadOnly Property fldProducerAttacheCodeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcfldProducerAttacheCode
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public ReadOnly Property Count() As Integer
            Get
                ' Counts every row in the collection, including rows marked Deleted that have not
                ' yet been accepted.
                Return Me.Rows.Count
            End Get
        End Property

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrPCSList
            Get
                ' The cast holds for rows made by NewRowFromBuilder, which produces clsDrPCSList.
                ' An index outside 0 to Count - 1 raises the row collection's own exception.
                Return CType(Me.Rows(index), clsDrPCSList)
            End Get
        End Property

        ''' <summary>
        ''' Typed counterparts of the base row events. The On* overrides below raise them after the
        ''' base handlers have run.
        ''' </summary>
        Public Event PCSListRowChanging As PCSListRowChangeEventHandler

        Public Event PCSListRowChanged As PCSListRowChangeEventHandler

        Public Event PCSListRowDeleting As PCSListRowChangeEventHandler

        Public Event PCSListRowDeleted As PCSListRowChangeEventHandler

        ''' <summary>
        ''' Adds a row created by this table, for example through NewPCSListRow. The row collection
        ''' rejects a row that already belongs to a table.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Sub AddPCSListRow(ByVal row As clsDrPCSList)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates, fills and adds a row in one call. ID and Active are typed Double and Boolean,
        ''' so this overload cannot leave either of them as DBNull, which also meets the non-null
        ''' rule on fldProducerActive.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overloads Function AddPCSListRow(ByVal fldProducerID As Double, ByVal fldProducerCode As String, ByVal fldProducerName As String, ByVal fldProducerAddress As String, ByVal fldProducerCity As String, ByVal fldProducerState As String, ByVal fldProcucerPostcode As String, ByVal fldProducerTel As String, ByVal fldProducerFax As String, ByVal fldPRoducerEmail As String, ByVal fldProducerWeb As String, ByVal fldProducerContact1 As String, ByVal fldProducerContact2 As String, ByVal fldProducerActive As Boolean, ByVal fldProducerABN As String, ByVal fldProducerAttacheCode As String) As clsDrPCSList
            Dim rowclsDrPCSList As clsDrPCSList = CType(Me.NewRow, clsDrPCSList)
            ' ItemArray assigns by position, so this array must follow the column order in
            ' InitClass. The first value goes to fldProducerID, the fourteenth to
            ' fldProducerActive and the sixteenth to fldProducerAttacheCode. Reordering the
            ' columns or the parameters puts values into the wrong columns.
            Dim columnValuesArray() As Object = New Object() {fldProducerID, fldProducerCode, fldProducerName, fldProducerAddress, fldProducerCity, fldProducerState, fldProcucerPostcode, fldProducerTel, fldProducerFax, fldPRoducerEmail, fldProducerWeb, fldProducerContact1, fldProducerContact2, fldProducerActive, fldProducerABN, fldProducerAttacheCode}
            ' Values are set while the row is still detached, so the row enters Rows already
            ' filled and the row events fire only for the add.
            rowclsDrPCSList.ItemArray = columnValuesArray
            Me.Rows.Add(rowclsDrPCSList)
            Return rowclsDrPCSList
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            ' The base clone builds the new instance through CreateInstance and copies the schema
            ' into it.
            Dim cln As clsDtPCSList = CType(MyBase.Clone, clsDtPCSList)
            ' Binds the clone's column fields to the columns it actually holds, so the typed
            ' accessors on the clone and its rows use the clone's own columns.
            cln.InitVars()
            Return cln
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            ' Lets base operations such as Clone produce a clsDtPCSList instead of a plain
            ' DataTable.
            Return New clsDtPCSList
        End Function

        ''' <summary>
        ''' Looks up each column by its field-name constant and stores it in the matching field. A
        ''' name with no matching column yields Nothing, so this works only after the columns exist,
        ''' as they do after base cloning or deserialization.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Friend Sub InitVars()
            Me.m_dcfldProducerID = MyBase.Columns(FieldNamefldProducerID)
            Me.m_dcfldProducerCode = MyBase.Columns(FieldNamefldProducerCode)
            Me.m_dcfldProducerName = MyBase.Columns(FieldNamefldProducerName)
            Me.m_dcfldProducerAddress = MyBase.Columns(FieldNamefldProducerAddress)
            Me.m_dcfldProducerCity = MyBase.Columns(FieldNamefldProducerCity)
            Me.m_dcfldProducerState = MyBase.Columns(FieldNamefldProducerState)
            Me.m_dcfldProcucerPostcode = MyBase.Columns(FieldNamefldProcucerPostcode)
            Me.m_dcfldProducerTel = MyBase.Columns(FieldNamefldProducerTel)
            Me.m_dcfldProducerFax = MyBase.Columns(FieldNamefldProducerFax)
            Me.m_dcfldPRoducerEmail = MyBase.Columns(FieldNamefldPRoducerEmail)
            Me.m_dcfldProducerWeb = MyBase.Columns(FieldNamefldProducerWeb)
            Me.m_dcfldProducerContact1 = MyBase.Columns(FieldNamefldProducerContact1)
            Me.m_dcfldProducerContact2 = MyBase.Columns(FieldNamefldProducerContact2)
            Me.m_dcfldProducerActive = MyBase.Columns(FieldNamefldProducerActive)
            Me.m_dcfldProducerABN = MyBase.Columns(FieldNamefldProducerABN)
            Me.m_dcfldProducerAttacheCode = MyBase.Columns(FieldNamefldProducerAttacheCode)
        End Sub

        ''' <summary>
        ''' Creates the columns in the fixed order that AddPCSListRow relies on. fldProducerID holds
        ''' a Double, fldProducerActive a Boolean, and the rest strings. No default values are
        ''' given, so each cell of a new row starts as DBNull.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Private Sub InitClass()
            Me.m_dcfldProducerID = New Global.System.Data.DataColumn(FieldNamefldProducerID, GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProducerID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldProducerID)
            Me.m_dcfldProducerCode = New Global.System.Data.DataColumn(FieldNamefldProducerCode, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProducerCode.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldProducerCode)
            Me.m_dcfldProducerName = New Global.System.Data.DataColumn(FieldNamefldProducerName, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProducerName.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldProducerName)
            Me.m_dcfldProducerAddress = New Global.System.Data.DataColumn(FieldNamefldProducerAddress, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProducerAddress.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldProducerAddress)
            Me.m_dcfldProducerCity = New Global.System.Data.DataColumn(FieldNamefldProducerCity, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProducerCity.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldProducerCity)
            Me.m_dcfldProducerState = New Global.System.Data.DataColumn(FieldNamefldProducerState, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProducerState.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldProducerState)
            Me.m_dcfldProcucerPostcode = New Global.System.Data.DataColumn(FieldNamefldProcucerPostcode, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProcucerPostcode.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldProcucerPostcode)
            Me.m_dcfldProducerTel = New Global.System.Data.DataColumn(FieldNamefldProducerTel, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProducerTel.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldProducerTel)
            Me.m_dcfldProducerFax = New Global.System.Data.DataColumn(FieldNamefldProducerFax, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProducerFax.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldProducerFax)
            Me.m_dcfldPRoducerEmail = New Global.System.Data.DataColumn(FieldNamefldPRoducerEmail, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldPRoducerEmail.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldPRoducerEmail)
            Me.m_dcfldProducerWeb = New Global.System.Data.DataColumn(FieldNamefldProducerWeb, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProducerWeb.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldProducerWeb)
            Me.m_dcfldProducerContact1 = New Global.System.Data.DataColumn(FieldNamefldProducerContact1, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProducerContact1.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldProducerContact1)
            Me.m_dcfldProducerContact2 = New Global.System.Data.DataColumn(FieldNamefldProducerContact2, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProducerContact2.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldProducerContact2)
            Me.m_dcfldProducerActive = New Global.System.Data.DataColumn(FieldNamefldProducerActive, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            ' fldProducerActive is the only column that refuses DBNull. Because it starts as
            ' DBNull with no default, a row must receive a Boolean here before it is added to the
            ' table.
            Me.m_dcfldProducerActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldProducerActive)
            Me.m_dcfldProducerABN = New Global.System.Data.DataColumn(FieldNamefldProducerABN, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProducerABN.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldProducerABN)
            Me.m_dcfldProducerAttacheCode = New Global.System.Data.DataColumn(FieldNamefldProducerAttacheCode, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldProducerAttacheCode.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcfldProducerAttacheCode)
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Function NewPCSListRow() As clsDrPCSList
            ' Returns a detached row with this table's schema. The row is not in Rows until it is
            ' passed to AddPCSListRow.
            Return CType(Me.NewRow, clsDrPCSList)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            ' Rows created through NewRow come from here, which is what makes the casts to
            ' clsDrPCSList in Item, NewPCSListRow and the event overrides hold.
            Return New clsDrPCSList(builder)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Function GetRowType() As Global.System.Type
            ' Tells the base table which row class this table produces.
            Return GetType(clsDrPCSList)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Calls the base first so the ordinary DataTable RowChanged event fires. The typed
            ' event is raised afterwards, so plain handlers always run before typed ones.
            MyBase.OnRowChanged(e)
            ' PCSListRowChangedEvent is the delegate field that VB declares for the
            ' PCSListRowChanged event. It is Nothing while no handler is attached, and then no
            ' event-args object is built.
            If (Not (Me.PCSListRowChangedEvent) Is Nothing) Then
                RaiseEvent PCSListRowChanged(Me, New clsDtPCSListRowChangeEventArgs(CType(e.Row, clsDrPCSList), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.PCSListRowChangingEvent) Is Nothing) Then
                ' Same order as OnRowChanged. The typed event carries the row cast to clsDrPCSList
                ' and the unchanged action from the base arguments.
                RaiseEvent PCSListRowChanging(Me, New clsDtPCSListRowChangeEventArgs(CType(e.Row, clsDrPCSList), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.PCSListRowDeletedEvent) Is Nothing) Then
                ' Raised after the base deletion handlers, in the same base-then-typed order, with
                ' the row as it stands after deletion.
                RaiseEvent PCSListRowDeleted(Me, New clsDtPCSListRowChangeEventArgs(CType(e.Row, clsDrPCSList), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Raised before the row is marked Deleted, so handlers can still read its current
            ' values here.
            MyBase.OnRowDeleting(e)
            If (Not (Me.PCSListRowDeletingEvent) Is Nothing) Then
                RaiseEvent PCSListRowDeleting(Me, New clsDtPCSListRowChangeEventArgs(CType(e.Row, clsDrPCSList), e.Action))
            End If
        End Sub

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
        Public Sub RemovePCSListRow(ByVal row As clsDrPCSList)
            ' Rows.Remove drops the row outright instead of marking it Deleted, so no pending
            ' delete remains for a later update to send to the database.
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Signature shared by all four typed row events. e carries the affected typed row and the
        ''' action the base reported.
        ''' </summary>
        Public Delegate Sub PCSListRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPCSListRowChangeEventArgs)

    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Friend Class clsDrPCSList
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' The owning typed table, captured once at construction, so that each accessor reaches the
        ''' column objects through it without casting Table again.
        ''' </summary>
        Private m_dtPCSList As clsDbPCSList.clsDtPCSList

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The cast expects the builder's table to be a clsDtPCSList, as it is when the row
            ' comes from that table's NewRowFromBuilder.
            Me.m_dtPCSList = CType(Me.Table, clsDbPCSList.clsDtPCSList)
        End Sub

        Public Property fldProducerID() As Double
            Get
                Try
                    ' When the cell holds DBNull, this cast throws InvalidCastException. The
                    ' exception is rethrown as StrongTypingException with the original as its
                    ' inner exception.
                    Return CType(Me(Me.m_dtPCSList.fldProducerIDColumn), Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldProducerID' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Double)
                ' The setter takes a Double, so it cannot empty the cell; SetfldProducerIDNull
                ' does that. For example, after SetfldProducerIDNull, IsfldProducerIDNull returns
                ' True and reading fldProducerID throws.
                Me(Me.m_dtPCSList.fldProducerIDColumn) = value
            End Set
        End Property

        Public Function IsfldProducerIDNull() As Boolean
            ' Tests the cell for DBNull without casting it, so this check is safe to call before
            ' reading the property.
            Return Me.IsNull(Me.m_dtPCSList.fldProducerIDColumn)
        End Function

        Public Sub SetfldProducerIDNull()
            ' Convert.DBNull is the same value as DBNull.Value. Assigning it empties the cell,
            ' which this column allows.
            Me(Me.m_dtPCSList.fldProducerIDColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Follows the same read, check and clear pattern as fldProducerID, for a string column. An
        ''' empty cell throws StrongTypingException on read, so test IsfldProducerCodeNull first.
        ''' </summary>
        Public Property fldProducerCode() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPCSList.fldProducerCodeColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldProducerCode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtPCSList.fldProducerCodeColumn) = value
            End Set
        End Property

        Public Function IsfldProducerCodeNull() As Boolean
            Return Me.IsNull(Me.m_dtPCSList.fldProducerCodeColumn)
        End Function

        ''' <summary>
        ''' Empties the code cell. A later read of fldProducerCode then throws until a string is
        ''' written back.
        ''' </summary>
        Public Sub SetfldProducerCodeNull()
            Me(Me.m_dtPCSList.fldProducerCodeColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' An empty name cell throws on read. Test IsfldProducerNameNull before using the value.
        ''' </summary>
        Public Property fldProducerName() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPCSList.fldProducerNameColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldProducerName' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtPCSList.fldProducerNameColumn) = value
            End Set
        End Property

        Public Function IsfldProducerNameNull() As Boolean
            Return Me.IsNull(Me.m_dtPCSList.fldProducerNameColumn)
        End Function

        Public Sub SetfldProducerNameNull()
            Me(Me.m_dtPCSList.fldProducerNameColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Uses the same cast-and-rethrow read as the other string columns.
        ''' IsfldProducerAddressNull tells whether reading is safe.
        ''' </summary>
        Public Property fldProducerAddress() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPCSList.fldProducerAddressColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldProducerAddress' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtPCSList.fldProducerAddressColumn) = value
            End Set
        End Property

        Public Function IsfldProducerAddressNull() As Boolean
            Return Me.IsNull(Me.m_dtPCSList.fldProducerAddressColumn)
        End Function

        Public Sub SetfldProducerAddressNull()
            Me(Me.m_dtPCSList.fldProducerAddressColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' City follows the same pattern. After SetfldProducerCityNull, reading this property
        ''' throws StrongTypingException.
        ''' </summary>
        Public Property fldProducerCity() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPCSList.fldProducerCityColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldProducerCity' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtPCSList.fldProducerCityColumn) = value
            End Set
        End Property

        Public Function IsfldProducerCityNull() As Boolean
            Return Me.IsNull(Me.m_dtPCSList.fldProducerCityColumn)
        End Function

        Public Sub SetfldProducerCityNull()
            Me(Me.m_dtPCSList.fldProducerCityColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' State follows the same read, check and clear pattern, guarded by IsfldProducerStateNull.
        ''' </summary>
        Public Property fldProducerState() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPCSList.fldProducerStateColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldProducerState' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtPCSList.fldProducerStateColumn) = value
            End Set
        End Property

        Public Function IsfldProducerStateNull() As Boolean
            Return Me.IsNull(Me.m_dtPCSList.fldProducerStateColumn)
        End Function

        Public Sub SetfldProducerStateNull()
            Me(Me.m_dtPCSList.fldProducerStateColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' The postcode is kept as a string, so any leading zeros in the text are preserved. An
        ''' empty cell still throws on read.
        ''' </summary>
        Public Property fldProcucerPostcode() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPCSList.fldProcucerPostcodeColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldProcucerPostcode' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtPCSList.fldProcucerPostcodeColumn) = value
            End Set
        End Property

        Public Function IsfldProcucerPostcodeNull() As Boolean
            Return Me.IsNull(Me.m_dtPCSList.fldProcucerPostcodeColumn)
        End Function

        Public Sub SetfldProcucerPostcodeNull()
            Me(Me.m_dtPCSList.fldProcucerPostcodeColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Telephone follows the same pattern. Check IsfldProducerTelNull before reading.
        ''' </summary>
        Public Property fldProducerTel() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPCSList.fldProducerTelColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldProducerTel' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtPCSList.fldProducerTelColumn) = value
            End Set
        End Property

        Public Function IsfldProducerTelNull() As Boolean
            Return Me.IsNull(Me.m_dtPCSList.fldProducerTelColumn)
        End Function

        Public Sub SetfldProducerTelNull()
            Me(Me.m_dtPCSList.fldProducerTelColumn) = Global.System.Convert.DBNull
        End Sub

        ''' <summary>
        ''' Fax follows the same pattern. The getter throws when the cell holds DBNull.
        ''' </summary>
        Public Property fldProducerFax() As String
            Get
                Try
                    Return CType(Me(Me.m_dtPCSList.fldProducerFaxColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'fldProducerFax' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtPCSList.fldProducerFaxColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Returns True for a new row until a fax value is written, because the column has no
        ''' default value.
        ''' </summary>
        Public Function IsfldProducerFaxNull() As Boolean
            Return Me.IsNull(Me.m_dtPCSList.fldProducerFaxColumn)
        End Function

    End Class

End Class
