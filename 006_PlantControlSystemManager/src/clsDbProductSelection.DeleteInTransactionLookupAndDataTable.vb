' Deletes ProductSelection rows inside a transaction the caller supplies, filters rows that are
' already loaded into memory, and defines the typed table, row and event-argument classes that
' hold those rows. The Param helpers build named, typed SqlParameter objects. The same objects can
' drive either the parameterised DELETE, where each parameter name becomes a column name in the
' WHERE clause, or the in-memory lookups, where each value is written into a DataTable.Select
' filter expression. Every parameter name must therefore be '@' followed by the exact column name.
' Errors other than thread aborts are rethrown as ApplicationException, with the method name and
' the original exception kept as the inner exception.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbProductSelection

#Region "Delete Methods"


    ''' <summary>
    ''' Removes the rows that match both the index and the code. The command joins the caller's
    ''' connection and transaction, so commit or rollback is left to the caller. No result is
    ''' returned, and no error is raised when nothing matched.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldProductSelectionIndex As Integer, ByVal strfldProductSelectionCode As String)

        Try
            Dim strSQL As String = "DELETE FROM [ProductSelection] WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

            Using sqlComm As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds. When it runs out, the command fails and the failure
                ' is wrapped like any other error.
                sqlComm.CommandTimeout = 30

                ' [fldProductSelectionIndex] (Type:System.Int32)
                sqlComm.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)

                ' [fldProductSelectionCode] (Type:System.String)
                sqlComm.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)

                ' The affected-row count is discarded, so deleting a row that does not exist
                ' completes silently.
                sqlComm.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrown as is, so the abort reaches the caller with its own type and is not wrapped
            ' in an ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, which lets the SQL error number
            ' and stack survive the wrapping.
            Throw New ApplicationException("clsDbProductSelection.Delete: Error deleting data from table ""ProductSelection"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strSQL = "DELETE FROM [ProductSelection]"

            ' Build our where clause
            For Each spParam In aspParams
                ' The column name is taken from the parameter name, so a name without '@' is
                ' rejected before any SQL is sent.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends, so "@fldProductSelectionIndex" becomes the
                ' bracketed column [fldProductSelectionIndex].
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters there is no WHERE clause, and the statement deletes every row of
            ' the table within the transaction.
            If strWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using sqlComm As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30
                ' These are the caller's own SqlParameter objects. A SqlParameter can belong to
                ' only one command's collection, so each call needs freshly built parameters.
                sqlComm.Parameters.AddRange(aspParams)
                sqlComm.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSelection.Delete: Error deleting data from table ""ProductSelection"": " & ex.Message, ex)
        End Try
    End Sub


#End Region

#Region "Filter Methods"

    ''' <summary>
    ''' Searches an in-memory typed table, not the database. It returns the first matching row, or
    ''' Nothing when no row matches. Equality conditions on the given parameters are joined with
    ''' AND.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtProductSelection, ByVal ParamArray aspParams() As SqlParameter) As clsDrProductSelection
        Dim strFilters As New List(Of String)
        Dim drSelectedRows() As clsDrProductSelection
        Try

            ' Build our select statement
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values are quoted, and each embedded quote is doubled for the Select
                ' expression syntax. For example, "O'Neil" becomes fldProductSelectionCode =
                ' 'O''Neil'.
                If TypeOf spParam.Value Is String Then
                    strFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr of a Boolean gives True or False, which the filter syntax accepts as
                    ' literals.
                    strFilters.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    ' Dates are written between # marks with invariant separators, so the filter
                    ' parses the same way under any current culture. Seven fraction digits keep
                    ' the full tick precision, so the match is exact.
                    strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Numbers are formatted with the invariant culture so the decimal separator is
                    ' always '.'. For example, index 5 gives fldProductSelectionIndex = 5.
                    strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is System.Guid Then
                    strFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    ' Any other value type ends here, including DBNull. The exception is then
                    ' wrapped by the outer Catch.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' With no parameters the filter string is empty, and Select then returns every row.
            drSelectedRows = dtTable.Select(String.Join(" AND ", strFilters.ToArray))

            ' Were any rows returned?
            If drSelectedRows Is Nothing OrElse drSelectedRows.Length = 0 Then
                Return Nothing
            End If

            ' Return 1st row
            Return drSelectedRows(0)
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSelection.LookupDataRowFromTable: Error filtering data in table ""ProductSelection"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like LookupDataRowFromTable, but it copies every matching row into a new typed table, which
    ''' is the function's return variable. When nothing matches, an empty table comes back rather
    ''' than Nothing. The source table is left unchanged.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtProductSelection, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductSelection
        Dim strFilters As New List(Of String)
        Dim drSelectedRows() As clsDrProductSelection
        Try
            LookupDataTableFromTable = New clsDtProductSelection

            ' Build our select statement
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    strFilters.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is System.Guid Then
                    strFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            drSelectedRows = dtTable.Select(String.Join(" AND ", strFilters.ToArray))
            If drSelectedRows IsNot Nothing Then
                For Each drDataRow As clsDrProductSelection In drSelectedRows
                    ' ImportRow copies the row's values and state into the result table, so later
                    ' edits to the result do not touch dtTable.
                    LookupDataTableFromTable.ImportRow(drDataRow)
                Next
            End If
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductSelection.LookupDataTableFromTable: Error filtering data in table ""ProductSelection"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Field Definition Methods"

    ''' <summary>
    ''' The SqlDbType is set explicitly instead of being inferred from the value. The name must
    ''' match the column name because Delete and the lookups derive the column from it.
    ''' </summary>
    Friend Shared Function ParamfldProductSelectionIndex(ByVal intfldProductSelectionIndex As Integer) As SqlParameter

        Dim spParam As New SqlParameter()
        spParam.ParameterName = "@fldProductSelectionIndex"
        spParam.SqlDbType = SqlDbType.Int
        spParam.Value = intfldProductSelectionIndex

        Return spParam
    End Function

    ''' <summary>
    ''' Binds as VarChar (non-Unicode) under the name the Delete and lookup methods map to
    ''' [fldProductSelectionCode].
    ''' </summary>
    Friend Shared Function ParamfldProductSelectionCode(ByVal strfldProductSelectionCode As String) As SqlParameter

        Dim spParam As New SqlParameter()
        spParam.ParameterName = "@fldProductSelectionCode"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strfldProductSelectionCode

        Return spParam
    End Function

    ''' <summary>
    ''' Builds a contains pattern. The Delete and lookup methods here compare with '=', so this
    ''' value only works where a LIKE comparison uses the parameter.
    ''' </summary>
    Friend Shared Function LikeParamfldProductSelectionCode(ByVal strfldProductSelectionCode As String) As SqlParameter

        Dim spParam As New SqlParameter()
        spParam.ParameterName = "@fldProductSelectionCode"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Each %, _ or [ is bracketed so it matches literally, and the value is wrapped in % for
        ' a contains match. For example, "50%" becomes "%50[%]%".
        spParam.Value = "%" & EscapeLikeWildcards(strfldProductSelectionCode) & "%"

        Return spParam
    End Function

    Friend Shared Function ParamfldProductSelectionDescription(ByVal strfldProductSelectionDescription As String) As SqlParameter

        Dim spParam As New SqlParameter()
        spParam.ParameterName = "@fldProductSelectionDescription"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strfldProductSelectionDescription

        Return spParam
    End Function

    ''' <summary>
    ''' Same contains pattern as LikeParamfldProductSelectionCode, applied to the description
    ''' column.
    ''' </summary>
    Friend Shared Function LikeParamfldProductSelectionDescription(ByVal strfldProductSelectionDescription As String) As SqlParameter

        Dim spParam As New SqlParameter()
        spParam.ParameterName = "@fldProductSelectionDescription"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = "%" & EscapeLikeWildcards(strfldProductSelectionDescription) & "%"

        Return spParam
    End Function

#End Region

#Region "Datatable Declaration"

    ''' <summary>
    ''' Typed DataTable whose three columns are created in a fixed order: index, code, description.
    ''' The column fields are cached so row properties can index by DataColumn without a name
    ''' lookup.
    ''' </summary>
    Friend Class clsDtProductSelection
        Inherits TypedTableBase(Of clsDrProductSelection)

        Private m_dcfldProductSelectionIndex As DataColumn
        Private m_dcfldProductSelectionCode As DataColumn
        Private m_dcfldProductSelectionDescription As DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "ProductSelection"
            ' BeginInit and EndInit bracket column creation, so the table is complete before it is
            ' used.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings from another table, not its columns or rows.
        ''' CaseSensitive, Locale and Namespace are copied only when they differ from the owning
        ''' DataSet's values.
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

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The base class restores the columns from the stream. InitVars then re-binds the
            ' cached column fields to those restored columns.
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property fldProductSelectionIndexColumn() As DataColumn
            Get
                Return Me.m_dcfldProductSelectionIndex
            End Get
        End Property

        Public ReadOnly Property fldProductSelectionCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldProductSelectionCode
            End Get
        End Property

        Public ReadOnly Property fldProductSelectionDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcfldProductSelectionDescription
            End Get
        End Property

        ''' <summary>
        ''' Rows.Count includes rows marked Deleted until AcceptChanges removes them.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrProductSelection
            Get
                ' The cast succeeds because NewRowFromBuilder makes every row of this table a
                ' clsDrProductSelection.
                Return CType(Me.Rows(index), clsDrProductSelection)
            End Get
        End Property

        Public Event ProductSelectionRowChanging As ProductSelectionRowChangeEventHandler
        Public Event ProductSelectionRowChanged As ProductSelectionRowChangeEventHandler
        Public Event ProductSelectionRowDeleting As ProductSelectionRowChangeEventHandler
        Public Event ProductSelectionRowDeleted As ProductSelectionRowChangeEventHandler

        Public Overloads Sub AddProductSelectionRow(ByVal row As clsDrProductSelection)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddProductSelectionRow(ByVal fldProductSelectionIndex As Integer, ByVal fldProductSelectionCode As String, ByVal fldProductSelectionDescription As String) As clsDrProductSelection
            Dim clsDrProductSelectionRow As clsDrProductSelection = CType(Me.NewRow, clsDrProductSelection)
            ' The array order must match the column order set in InitClass, or values land in the
            ' wrong columns and the type checks fail.
            Dim columnValuesArray() As Object = New Object() {fldProductSelectionIndex, fldProductSelectionCode, fldProductSelectionDescription}
            clsDrProductSelectionRow.ItemArray = columnValuesArray
            Me.Rows.Add(clsDrProductSelectionRow)
            Return clsDrProductSelectionRow
        End Function

        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtProductSelection = CType(MyBase.Clone, clsDtProductSelection)
            ' The clone has its own columns. InitVars points the cached fields at them, so rows of
            ' the clone do not read the source table's columns.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base DataTable calls this when it needs a new table of the same kind, which keeps
        ''' clones typed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtProductSelection
        End Function

        ''' <summary>
        ''' Looks the columns up by name in an existing column collection, as used after cloning or
        ''' deserialisation.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcfldProductSelectionIndex = Me.Columns(FieldNamefldProductSelectionIndex)
            Me.m_dcfldProductSelectionCode = Me.Columns(FieldNamefldProductSelectionCode)
            Me.m_dcfldProductSelectionDescription = Me.Columns(FieldNamefldProductSelectionDescription)
        End Sub

        Private Sub InitClass()
            Me.m_dcfldProductSelectionIndex = New DataColumn(FieldNamefldProductSelectionIndex, GetType(System.Int32), Nothing, MappingType.Element)
            ' None of the three columns accepts DBNull, so a row is rejected when added if any
            ' value is missing. The typed getters rely on this.
            Me.m_dcfldProductSelectionIndex.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductSelectionIndex)
            Me.m_dcfldProductSelectionCode = New DataColumn(FieldNamefldProductSelectionCode, GetType(System.String), Nothing, MappingType.Element)
            Me.m_dcfldProductSelectionCode.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductSelectionCode)
            Me.m_dcfldProductSelectionDescription = New DataColumn(FieldNamefldProductSelectionDescription, GetType(System.String), Nothing, MappingType.Element)
            Me.m_dcfldProductSelectionDescription.AllowDBNull = False
            Me.Columns.Add(Me.m_dcfldProductSelectionDescription)
        End Sub

        Public Function NewProductSelectionRow() As clsDrProductSelection
            Return CType(Me.NewRow, clsDrProductSelection)
        End Function

        ''' <summary>
        ''' The base table calls this for every new row, so all rows are clsDrProductSelection.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrProductSelection(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrProductSelection)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            ' The base handling runs first. The typed event is raised only when a handler is
            ' attached, and it wraps the row and action in the typed argument class.
            MyBase.OnRowChanged(e)
            If (Not (Me.ProductSelectionRowChangedEvent) Is Nothing) Then
                RaiseEvent ProductSelectionRowChanged(Me, New clsDtProductSelectionRowChangeEventArgs(CType(e.Row, clsDrProductSelection), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.ProductSelectionRowChangingEvent) Is Nothing) Then
                RaiseEvent ProductSelectionRowChanging(Me, New clsDtProductSelectionRowChangeEventArgs(CType(e.Row, clsDrProductSelection), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' By this point the row is Deleted, so a handler that reads its current values through the
        ''' typed properties gets an exception.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.ProductSelectionRowDeletedEvent) Is Nothing) Then
                RaiseEvent ProductSelectionRowDeleted(Me, New clsDtProductSelectionRowChangeEventArgs(CType(e.Row, clsDrProductSelection), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.ProductSelectionRowDeletingEvent) Is Nothing) Then
                RaiseEvent ProductSelectionRowDeleting(Me, New clsDtProductSelectionRowChangeEventArgs(CType(e.Row, clsDrProductSelection), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row outright instead of marking it Deleted, so no delete is
        ''' recorded for it.
        ''' </summary>
        Public Sub RemoveProductSelectionRow(ByVal row As clsDrProductSelection)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub ProductSelectionRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtProductSelectionRowChangeEventArgs)

    End Class

#End Region

#Region "Datarow Declaration"

    ''' <summary>
    ''' Typed row whose properties read and write through the owning table's cached DataColumn
    ''' objects.
    ''' </summary>
    Friend Class clsDrProductSelection
        Inherits DataRow

        Private m_dtProductSelection As clsDtProductSelection

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The owning table is cached once at construction. A row always belongs to the table
            ' whose builder created it.
            Me.m_dtProductSelection = CType(Me.Table, clsDtProductSelection)
        End Sub

        Public Property fldProductSelectionIndex() As Integer
            Get
                ' CType on DBNull would fail here. The column's AllowDBNull = False keeps stored
                ' values non-null.
                Return CType(Me(Me.m_dtProductSelection.fldProductSelectionIndexColumn), System.Int32)
            End Get
            Set(ByVal value As Integer)
                Me(Me.m_dtProductSelection.fldProductSelectionIndexColumn) = value
            End Set
        End Property

        Public Property fldProductSelectionCode() As String
            Get
                Return CType(Me(Me.m_dtProductSelection.fldProductSelectionCodeColumn), System.String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtProductSelection.fldProductSelectionCodeColumn) = value
            End Set
        End Property

        Public Property fldProductSelectionDescription() As String
            Get
                Return CType(Me(Me.m_dtProductSelection.fldProductSelectionDescriptionColumn), System.String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtProductSelection.fldProductSelectionDescriptionColumn) = value
            End Set
        End Property

    End Class

#End Region

#Region "Event Argument Declaration"

    ''' <summary>
    ''' Immutable carrier for the row and action passed to the typed ProductSelection row events.
    ''' </summary>
    Friend Class clsDtProductSelectionRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrProductSelection
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrProductSelection, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrProductSelection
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

#End Region

End Class
