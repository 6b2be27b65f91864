' The code looks up LogType rows in memory, builds SqlParameters for the table's three columns,
' and defines the typed table, row and event-args classes for that table. Callers build parameters
' with the Param functions, and the two lookup functions turn each parameter name (minus its
' leading @) and value into a DataTable.Select filter. One lookup returns the first matching row
' or Nothing; the other copies every match into a new table. The typed table creates its columns
' on construction and binds its column fields again after cloning or deserialization, and each row
' reaches its columns through its owning table.
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbLogType

    ''' <summary>
    ''' Each parameter becomes one "column = literal" term, and the terms are joined with AND. For
    ''' example, ParamfldLogTypeID(5) and ParamfldLogTypeActive(True) give "fldLogTypeID = 5 AND
    ''' fldLogTypeActive = True". With no parameters the filter is an empty string, which Select
    ''' treats as matching every row.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtLogType, ByVal ParamArray aspParams() As SqlParameter) As clsDrLogType
        Dim lstFilter As New List(Of String)
        Try
            Dim spParam As SqlParameter
            Dim adrRows() As clsDrLogType
            For Each spParam In aspParams
                ' The column name is the parameter name with its first character cut off, so that
                ' first character must be the @.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String is tested before IsNumeric so that a string such as "42" stays a quoted
                ' string comparison. Single quotes are doubled so that O'Brien becomes 'O''Brien'
                ' inside the filter.
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr gives True or False, which the Select expression parser reads as a
                    ' boolean literal.
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    ' Dates are wrapped in # and formatted with the invariant culture, so month
                    ' and day order never follows the current culture. Seven fractional digits
                    ' keep the full tick precision for an exact match.
                    lstFilter.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", New Object() {spParam.Value}))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant number format keeps the decimal separator a dot, so 1.5 is
                    ' written as 1.5 and not 1,5.
                    lstFilter.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", New Object() {spParam.Value}))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' A Guid is compared as its quoted string form.
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any value type not handled above, DBNull included, ends here and the whole
                    ' lookup is rejected.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' The cast works because Select builds its result array using the row type that
            ' GetRowType reports.
            adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray)), clsDrLogType())
            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                Return Nothing
            End If
            Return adrRows(0)
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names the method and the table, and the original exception is kept as
            ' the inner exception.
            Throw New ApplicationException("clsDbLogType.LookupDataRowFromTable: Error filtering data in table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This builds the same filter as LookupDataRowFromTable, but it copies every match into a new
    ''' typed table and leaves the source table's rows untouched. Zero matches give an empty table.
    ''' No parameters give a copy of every row.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtLogType, ByVal ParamArray aspParams() As SqlParameter) As clsDtLogType
        Dim lstFilter As New List(Of String)
        Dim spParam As SqlParameter
        Dim adrRows() As clsDrLogType
        Dim drRow As clsDrLogType
        Dim dtResult As clsDtLogType
        Try
            ' The result table is created with its columns before filtering starts, so imported
            ' rows have a matching schema.
            dtResult = New clsDtLogType()
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    lstFilter.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", New Object() {spParam.Value}))
                ElseIf IsNumeric(spParam.Value) Then
                    lstFilter.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", New Object() {spParam.Value}))
                ElseIf TypeOf spParam.Value Is Guid Then
                    lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray)), clsDrLogType())
            If adrRows IsNot Nothing Then
                For Each drRow In adrRows
                    ' ImportRow copies the row's values and its row state into the result table,
                    ' not a reference to the source row.
                    dtResult.ImportRow(drRow)
                Next
            End If
        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLogType.LookupDataTableFromTable: Error filtering data in table ""LogType"": " & ex.Message, ex)
        End Try
        Return dtResult
    End Function

    ''' <summary>
    ''' The lookups rely on these factories: each parameter name, minus the @, must equal a column
    ''' name of the typed table. BigInt matches the Long column.
    ''' </summary>
    Friend Shared Function ParamfldLogTypeID(ByVal lngfldLogTypeID As Long) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldLogTypeID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldLogTypeID}
    End Function

    Friend Shared Function ParamfldLogTypeDescription(ByVal strfldLogTypeDescription As String) As SqlParameter
        ' The plain parameter, passed to the lookups, gives an exact string comparison. Its LIKE
        ' variant below gives a contains-match.
        Return New SqlParameter With {.ParameterName = "@fldLogTypeDescription", .SqlDbType = SqlDbType.VarChar, .Value = strfldLogTypeDescription}
    End Function

    Friend Shared Function LikeParamfldLogTypeDescription(ByVal strfldLogTypeDescription As String) As SqlParameter
        ' The % on each side turns the value into a contains-match for LIKE, and a literal %, _
        ' or [ is wrapped as [%], [_] or [[] so it matches itself, e.g. 50% becomes %50[%]%.
        Return New SqlParameter With {.ParameterName = "@fldLogTypeDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldLogTypeDescription) & "%"}
    End Function

    ''' <summary>
    ''' Bit matches the Boolean column. In a lookup the value becomes an unquoted True or False
    ''' term.
    ''' </summary>
    Friend Shared Function ParamfldLogTypeActive(ByVal blnfldLogTypeActive As Boolean) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldLogTypeActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldLogTypeActive}
    End Function

    ''' <summary>
    ''' The strongly typed LogType table. Its three column fields are filled by InitClass on
    ''' construction, and by InitVars after Clone or deserialization.
    ''' </summary>
    Friend Class clsDtLogType
        Inherits TypedTableBase(Of clsDrLogType)

        Private m_dcfldLogTypeID As DataColumn
        Private m_dcfldLogTypeDescription As DataColumn
        Private m_dcfldLogTypeActive As DataColumn

        Public Sub New()
            Me.TableName = "LogType"
            ' BeginInit and EndInit bracket the column setup so the table finishes initialising
            ' only once all columns exist.
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies the source table's name, prefix and capacity. Case sensitivity, locale and
        ''' namespace are copied only where the source table differs from its DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then Me.CaseSensitive = table.CaseSensitive
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then Me.Locale = table.Locale
            If (table.Namespace <> table.DataSet.Namespace) Then Me.Namespace = table.Namespace
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from the serialized data, and InitVars then
        ''' binds the column fields to them by name.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        Public ReadOnly Property fldLogTypeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldLogTypeID
            End Get
        End Property

        Public ReadOnly Property fldLogTypeDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcfldLogTypeDescription
            End Get
        End Property

        Public ReadOnly Property fldLogTypeActiveColumn() As DataColumn
            Get
                Return Me.m_dcfldLogTypeActive
            End Get
        End Property

        ''' <summary>
        ''' Rows.Count also counts rows marked Deleted that have not yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrLogType
            Get
                Return CType((Me.Rows(index)), clsDrLogType)
            End Get
        End Property

        Public Event LogTypeRowChanging As LogTypeRowChangeEventHandler
        Public Event LogTypeRowChanged As LogTypeRowChangeEventHandler
        Public Event LogTypeRowDeleting As LogTypeRowChangeEventHandler
        Public Event LogTypeRowDeleted As LogTypeRowChangeEventHandler

        Public Overloads Sub AddLogTypeRow(ByVal row As clsDrLogType)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The ItemArray values follow the column order set in InitClass: ID, then Description,
        ''' then Active.
        ''' </summary>
        Public Overloads Function AddLogTypeRow(ByVal fldLogTypeID As Int64, ByVal fldLogTypeDescription As String, ByVal fldLogTypeActive As Boolean) As clsDrLogType
            Dim rowLogTypeRow As clsDrLogType = CType((Me.NewRow), clsDrLogType)
            Dim columnValuesArray() As Object = New Object() {fldLogTypeID, fldLogTypeDescription, fldLogTypeActive}
            rowLogTypeRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowLogTypeRow)
            Return rowLogTypeRow
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a new instance from CreateInstance, but that
        ''' instance's column fields are not set, so InitVars binds them.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtLogType = CType((MyBase.Clone), clsDtLogType)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtLogType()
        End Function

        ''' <summary>
        ''' Columns are found by name. A name that is not present leaves its field as Nothing.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldLogTypeID = MyBase.Columns(FieldNamefldLogTypeID)
            Me.m_dcfldLogTypeDescription = MyBase.Columns(FieldNamefldLogTypeDescription)
            Me.m_dcfldLogTypeActive = MyBase.Columns(FieldNamefldLogTypeActive)
        End Sub

        ''' <summary>
        ''' All three columns reject DBNull, so every committed row has an ID, a description and an
        ''' active flag.
        ''' </summary>
        Private Sub InitClass()
            Me.m_dcfldLogTypeID = New DataColumn(FieldNamefldLogTypeID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcfldLogTypeID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldLogTypeID)
            Me.m_dcfldLogTypeDescription = New DataColumn(FieldNamefldLogTypeDescription, GetType(String), Nothing, MappingType.Element)
            Me.m_dcfldLogTypeDescription.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldLogTypeDescription)
            Me.m_dcfldLogTypeActive = New DataColumn(FieldNamefldLogTypeActive, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcfldLogTypeActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldLogTypeActive)
        End Sub

        Public Function NewLogTypeRow() As clsDrLogType
            Return CType((Me.NewRow), clsDrLogType)
        End Function

        ''' <summary>
        ''' The framework calls this for each new row, which is why NewRow and Select yield
        ''' clsDrLogType instances.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrLogType(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrLogType)
        End Function

        ''' <summary>
        ''' The base handler runs first. The typed event is raised only when its hidden backing
        ''' field shows a subscriber.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.LogTypeRowChangedEvent) Is Nothing) Then
                RaiseEvent LogTypeRowChanged(Me, New clsDtLogTypeRowChangeEventArgs(CType(e.Row, clsDrLogType), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Same pattern as OnRowChanged: the base handler runs, then a typed event is raised for
        ''' subscribers before the change is applied.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.LogTypeRowChangingEvent) Is Nothing) Then
                RaiseEvent LogTypeRowChanging(Me, New clsDtLogTypeRowChangeEventArgs(CType(e.Row, clsDrLogType), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after a row is deleted. The row passed is in the Deleted state.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.LogTypeRowDeletedEvent) Is Nothing) Then
                RaiseEvent LogTypeRowDeleted(Me, New clsDtLogTypeRowChangeEventArgs(CType(e.Row, clsDrLogType), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before deletion, while the row's values can still be read.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.LogTypeRowDeletingEvent) Is Nothing) Then
                RaiseEvent LogTypeRowDeleting(Me, New clsDtLogTypeRowChangeEventArgs(CType(e.Row, clsDrLogType), e.Action))
            End If
        End Sub

        Public Sub RemoveLogTypeRow(ByVal row As clsDrLogType)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub LogTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtLogTypeRowChangeEventArgs)

    End Class

    ''' <summary>
    ''' A typed row whose properties read and write through the column objects of the table that
    ''' created it.
    ''' </summary>
    Friend Class clsDrLogType
        Inherits DataRow

        Private m_dtLogType As clsDtLogType

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Caches the owning table when the row is built, so the property accessors need no
            ' lookup or cast on each access.
            Me.m_dtLogType = CType(Me.Table, clsDtLogType)
        End Sub

        Public Property fldLogTypeID() As Int64
            Get
                ' The value is cast straight to Int64, with no handling for DBNull.
                Return CType(Me(Me.m_dtLogType.fldLogTypeIDColumn), Int64)
            End Get
            Set(ByVal value As Int64)
                Me(Me.m_dtLogType.fldLogTypeIDColumn) = value
            End Set
        End Property

        Public Property fldLogTypeDescription() As String
            Get
                Return CType(Me(Me.m_dtLogType.fldLogTypeDescriptionColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtLogType.fldLogTypeDescriptionColumn) = value
            End Set
        End Property

        Public Property fldLogTypeActive() As Boolean
            Get
                Return CType(Me(Me.m_dtLogType.fldLogTypeActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtLogType.fldLogTypeActiveColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction to the table's typed row events. Both values are
    ''' fixed at construction.
    ''' </summary>
    Friend Class clsDtLogTypeRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrLogType
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrLogType, ByVal action As DataRowAction)
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrLogType
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
