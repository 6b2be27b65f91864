' Reads rows of the BatchDetails table into either a typed table (clsDtBatchDetails) or a typed
' data set (clsDsBatchDetails), selected by ID, by caller-supplied column filters, or unfiltered.
' Every reader builds one SELECT of the same thirteen columns, opens its own connection from
' modGlobals.Connection.PcsConnectionString, fills a new result through a SqlDataAdapter and
' releases the connection before returning. Calls share no state beyond the read-only sort
' whitelist. The filter overloads turn each SqlParameter's name into a column and AND the
' conditions together; the Like variants compare string values with LIKE instead of =. The Sort
' variants first pass the caller's ORDER BY text through CheckOrderBy and then append it through
' OrderByTerm, and every reader except on thread abort reports failure as an ApplicationException
' wrapping the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchDetails

    ''' <summary>
    ''' Whitelist for CheckOrderBy, holding the same thirteen columns every SELECT below returns. It
    ''' is compared without brackets and ignoring case, so a sort may name any returned column but
    ''' no other text. A column added to the SELECTs must also be added here before callers can sort
    ''' on it.
    ''' </summary>
    Private Shared ReadOnly astrSortColumns() As String = {"fldBatchDetailsID", "fldBatchDetailsDate", "fldKillNumber", "fldSizeID", "fldBatchDetailsWeight", "fldBatchID", "fldBatchDetailsPrice", "fldBatchDetailsKillFee", "fldBatchDetailsBoningFee", "fldBatchDetailsHideRabate", "fldBatchDetailsOffalCharge", "BatchDetailsStatus", "BatchDetailsHotWgt"}

    ''' <summary>
    ''' Removes one pair of enclosing square brackets, so "[fldSizeID]" compares equal to
    ''' "fldSizeID". A name of two characters or fewer (such as "[]") and a name bracketed on one
    ''' side only come back unchanged. Brackets inside the name are left alone.
    ''' </summary>
    Private Shared Function StripBrackets(strName As String) As String
        If strName.Length > 2 AndAlso strName.StartsWith("[") AndAlso strName.EndsWith("]") Then Return strName.Substring(1, strName.Length - 2)
        Return strName
    End Function

    ''' <summary>
    ''' Runs inside each caller's Try, so the ApplicationException it throws reaches the caller
    ''' wrapped in a second ApplicationException. Nothing returns, without a check, a term that
    ''' leaves the rows unsorted. An empty string splits to one empty item with zero parts and
    ''' throws.
    ''' </summary>
    Private Shared Function CheckOrderBy(strOrderBy As String) As String
        ' Accept only a list of this table's columns, each optionally followed by ASC or DESC
        If strOrderBy Is Nothing Then Return "(SELECT NULL)"
        ' Each comma-separated term is checked on its own, and one bad term rejects the whole
        ' expression. A trailing or doubled comma ("fldSizeID,") yields an empty term with zero
        ' parts, which fails the next test.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Splitting on tabs and line breaks as well as spaces lets "fldKillNumber" & vbCrLf &
            ' "DESC" still count as two parts. Runs of whitespace do not create empty parts.
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' A term is one part, or two parts where the second is ASC or DESC in any case.
            ' "fldKillNumber desc" passes, while "fldKillNumber UP" and "fldKillNumber DESC NULLS"
            ' (three parts) fail.
            Dim blnValid As Boolean = astrParts.Length = 1 OrElse (astrParts.Length = 2 AndAlso (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)))
            If blnValid Then
                Dim strColumn As String = astrParts(0)
                ' Only the text after the last dot is taken as the column, and everything before
                ' it must name this table.
                Dim intDot As Integer = strColumn.LastIndexOf("."c)
                If intDot >= 0 Then
                    ' The qualifier must be BatchDetails, bracketed or not.
                    ' "[BatchDetails].[fldSizeID]" gives the prefix "BatchDetails" and the column
                    ' "fldSizeID", which passes. "dbo.BatchDetails.fldSizeID" leaves the prefix
                    ' "dbo.BatchDetails" and is rejected.
                    blnValid = String.Equals(StripBrackets(strColumn.Substring(0, intDot)), "BatchDetails", StringComparison.OrdinalIgnoreCase)
                    strColumn = strColumn.Substring(intDot + 1)
                End If
                strColumn = StripBrackets(strColumn)
                ' AndAlso keeps a failed qualifier test from being overridden by a column that
                ' happens to be on the whitelist.
                blnValid = blnValid AndAlso Array.Exists(astrSortColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            End If
            ' The message carries the whole expression, not just the failing term. The caller's
            ' Try wraps this exception again.
            If Not blnValid Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        Next
        ' The input is returned unchanged, with no normalising of case or brackets. The readers
        ' below discard this value and depend only on the exception to stop a bad sort.
        Return strOrderBy
    End Function

    ''' <summary>
    ''' Returns a clsDtBatchDetails holding the rows that match every supplied parameter. String
    ''' values are matched with LIKE and all other values with =. With no parameters, the WHERE
    ''' clause is omitted and the whole table is returned.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsDtBatchDetails

        Try
            ' Build SQL Select statement including Parameters
            Dim strSQL As String
            Dim aspParameter As SqlParameter

            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

            For Each aspParameter In aspParams
                ' The '@' is required because the same name serves both as the SQL placeholder
                ' and, with '@' removed, as the column name. The throw happens inside the Try, so
                ' it reaches the caller wrapped in the ApplicationException below.
                If Not aspParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                ' A String value selects LIKE, so the caller supplies any wildcards. For example,
                ' @fldKillNumber = "12%" gives [fldKillNumber] LIKE @fldKillNumber and matches
                ' values starting with 12. A Nothing or DBNull value is not a String, so it takes
                ' the = branch.
                If TypeOf aspParameter.Value Is String Then
                    ' Trim strips '@' from both ends of the name, so "@fldSizeID" becomes the
                    ' column [fldSizeID].
                    strWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
                Else
                    strWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
                End If
            Next

            ' Clauses are joined with AND in parameter order. Two parameters give " WHERE
            ' [fldKillNumber] LIKE @fldKillNumber AND [fldSizeID] = @fldSizeID".
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

            ' A fresh connection is opened per call and disposed at End Using, so nothing stays
            ' open between reads.
            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                ' Build SQL Command Including CommandText, Connection, and CommandTimeout
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    ' The query gets 30 seconds; a timeout surfaces as a SqlException, wrapped
                    ' below. The caller's own SqlParameter objects are then attached. ADO.NET lets
                    ' a parameter belong to only one command's collection, so callers should pass
                    ' new instances rather than ones already added to another command.
                    sqlCmd.CommandTimeout = 30
                    ' Load Parameters
                    sqlCmd.Parameters.AddRange(aspParams)
                    ' Build Data Adapter
                    Using sqlDa As New SqlDataAdapter(sqlCmd)
                        ' Build Data Set
                        GetDataTableLike = New clsDtBatchDetails
                        ' Load Data Set Using the Data Adapter Fill Method
                        sqlDa.Fill(GetDataTableLike)
                    End Using
                End Using
                ' End Using also closes and disposes the connection, so it is released even when
                ' Fill throws and this line is skipped.
                sqlConn.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so the general handler below does not wrap it.
            Throw
        Catch e As Exception
            ' The original exception is kept as InnerException. The "GetDataTable" prefix in the
            ' message is shared by all four table readers, so the stack trace is what tells them
            ' apart.
            Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " & e.Message, e)
        End Try

    End Function

    ''' <summary>
    ''' Same filtering as GetDataTableLike, with the rows ordered by the caller's expression.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDtBatchDetails

        Try
            ' The sort text is validated before any SQL is built or a connection is opened, so a
            ' rejected expression costs no database round trip. Its ApplicationException arrives
            ' wrapped by the Catch below.
            CheckOrderBy(strOrderBy)
            ' Build SQL Select statement including Parameters
            Dim strSQL As String
            Dim aspParameter As SqlParameter

            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

            For Each aspParameter In aspParams
                If Not aspParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                If TypeOf aspParameter.Value Is String Then
                    strWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
                Else
                    strWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            ' ORDER BY always follows the WHERE clause, if there is one. It is present even with
            ' no parameters, so an unfiltered call still returns the whole table sorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                ' Build SQL Command Including CommandText, Connection, and CommandTimeout
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' Load Parameters
                    sqlCmd.Parameters.AddRange(aspParams)
                    ' Build Data Adapter
                    Using sqlDa As New SqlDataAdapter(sqlCmd)
                        ' Build Data Set
                        GetDataTableLikeSort = New clsDtBatchDetails
                        ' Load Data Set Using the Data Adapter Fill Method
                        sqlDa.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " & e.Message, e)
        End Try

    End Function

    ''' <summary>
    ''' Returns the rows whose fldBatchDetailsID equals the given value. The table is empty, not
    ''' Nothing, when none match.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngfldBatchDetailsID As Long) As clsDtBatchDetails

        Try
            ' Build SQL Select statement including Parameters
            Dim strSQL As String

            ' The ID is bound as a parameter, not concatenated into the text. AddWithValue with a
            ' Long types it as a SQL bigint.
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                ' Build SQL Command Including CommandText, Connection, and CommandTimeout
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' Load Parameters
                    sqlCmd.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)
                    ' Build Data Adapter
                    Using sqlDa As New SqlDataAdapter(sqlCmd)
                        ' Build Data Set
                        GetDataTable = New clsDtBatchDetails
                        ' Load Data Set Using the Data Adapter Fill Method
                        sqlDa.Fill(GetDataTable)
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " & e.Message, e)
        End Try

    End Function

    ''' <summary>
    ''' Reads by ID like GetDataTable, then applies the caller's sort to the rows returned.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ByVal lngfldBatchDetailsID As Long) As clsDtBatchDetails

        Try
            ' The check runs before the statement string is built, because that string embeds the
            ' sort text directly.
            CheckOrderBy(strOrderBy)
            ' Build SQL Select statement including Parameters
            Dim strSQL As String

            ' The WHERE clause is fixed to the ID column, and ORDER BY is always appended after
            ' it.
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                ' Build SQL Command Including CommandText, Connection, and CommandTimeout
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' Load Parameters
                    sqlCmd.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)
                    ' Build Data Adapter
                    Using sqlDa As New SqlDataAdapter(sqlCmd)
                        ' Build Data Set
                        GetDataTableSort = New clsDtBatchDetails
                        ' Load Data Set Using the Data Adapter Fill Method
                        sqlDa.Fill(GetDataTableSort)
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataTable: Error retrieving data from table ""BatchDetails"": " & e.Message, e)
        End Try

    End Function

    ''' <summary>
    ''' Loads the whole table, unsorted, into a new clsDsBatchDetails. Fill(..., "BatchDetails")
    ''' puts the rows into the data set's table mapped to that name. In Visual Basic, a call with no
    ''' arguments binds to this overload rather than to the ParamArray one.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsBatchDetails
        Try
            ' Build SQL Select statement including Parameters
            Dim strSQL As String

            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

            ' Unlike the filtered readers, no parameters are added, because the statement has
            ' none.
            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                ' Build SQL Command Including CommandText, Connection, and CommandTimeout
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' Build Data Adapter
                    Using sqlDa As New SqlDataAdapter(sqlCmd)
                        ' Build Data Set
                        GetDataSet = New clsDsBatchDetails
                        ' Load Data Set Using the Data Adapter Fill Method
                        sqlDa.Fill(GetDataSet, "BatchDetails")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataSet: Error retrieving data from table ""BatchDetails"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Whole table in a data set, sorted by the caller's expression. A call passing only a string
    ''' binds here rather than to the ParamArray overload below.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDsBatchDetails
        Try
            ' Passing Nothing skips the check and leaves the rows unsorted.
            CheckOrderBy(strOrderBy)
            ' Build SQL Select statement including Parameters
            Dim strSQL As String

            ' There is no WHERE clause, so ORDER BY follows FROM directly.
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                ' Build SQL Command Including CommandText, Connection, and CommandTimeout
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' Build Data Adapter
                    Using sqlDa As New SqlDataAdapter(sqlCmd)
                        ' Build Data Set
                        GetDataSetSort = New clsDsBatchDetails
                        ' Load Data Set Using the Data Adapter Fill Method
                        sqlDa.Fill(GetDataSetSort, "BatchDetails")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataSet: Error retrieving data from table ""BatchDetails"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Data-set counterpart of the filter readers, except that every value, strings included, is
    ''' compared with =. Wildcard characters in a string are therefore matched literally here; use
    ''' GetDataSetLike for pattern matching.
    ''' </summary>
    Friend Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDsBatchDetails

        Try
            ' Build SQL Select statement including Parameters
            Dim strSQL As String
            Dim aspParameter As SqlParameter

            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

            For Each aspParameter In aspParams
                ' The '@' check and its wrapping behave as in GetDataTableLike.
                If Not aspParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                ' Every condition uses =, whatever the value's type. @fldKillNumber = "12%"
                ' matches only the exact text "12%".
                strWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName & "")
            Next

            ' No parameters means no WHERE clause, which returns the same rows as GetDataSet().
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                ' Build SQL Command Including CommandText, Connection, and CommandTimeout
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' Load Parameters
                    sqlCmd.Parameters.AddRange(aspParams)
                    ' Build Data Adapter
                    Using sqlDa As New SqlDataAdapter(sqlCmd)
                        ' Build Data Set
                        GetDataSet = New clsDsBatchDetails
                        ' Load Data Set Using the Data Adapter Fill Method
                        sqlDa.Fill(GetDataSet, "BatchDetails")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataSet: Error retrieving data from table ""BatchDetails"": " & e.Message, e)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match filtering as in the ParamArray GetDataSet, with the caller's sort applied
    ''' afterwards.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsBatchDetails

        Try
            ' The check runs before the parameter loop, so a bad sort is reported even if a
            ' parameter name would also have been rejected.
            CheckOrderBy(strOrderBy)
            ' Build SQL Select statement including Parameters
            Dim strSQL As String
            Dim aspParameter As SqlParameter

            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

            For Each aspParameter In aspParams
                If Not aspParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                ' Again = for every type, unlike GetDataSetLikeSort.
                strWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName & "")
            Next

            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            ' The ORDER BY is appended after the optional WHERE clause, so a sort with no filter
            ' still applies.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                ' Build SQL Command Including CommandText, Connection, and CommandTimeout
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' Load Parameters
                    sqlCmd.Parameters.AddRange(aspParams)
                    ' Build Data Adapter
                    Using sqlDa As New SqlDataAdapter(sqlCmd)
                        ' Build Data Set
                        GetDataSetSort = New clsDsBatchDetails
                        ' Load Data Set Using the Data Adapter Fill Method
                        sqlDa.Fill(GetDataSetSort, "BatchDetails")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataSet: Error retrieving data from table ""BatchDetails"": " & e.Message, e)
        End Try

    End Function

    ''' <summary>
    ''' Data-set form of GetDataTableLike. String values use LIKE, other values use =, and the
    ''' conditions are joined with AND.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlParameter) As clsDsBatchDetails

        Try
            ' Build SQL Select statement including Parameters
            Dim strSQL As String
            Dim aspParameter As SqlParameter

            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

            For Each aspParameter In aspParams
                If Not aspParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                ' The choice of operator depends on the runtime type of Value, not on the
                ' parameter's SqlDbType. A number passed as the string "7" is therefore compared
                ' with LIKE.
                If TypeOf aspParameter.Value Is String Then
                    strWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
                Else
                    strWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
                End If
            Next

            ' With no parameters, every row is returned.
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                ' Build SQL Command Including CommandText, Connection, and CommandTimeout
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' Load Parameters
                    sqlCmd.Parameters.AddRange(aspParams)
                    ' Build Data Adapter
                    Using sqlDa As New SqlDataAdapter(sqlCmd)
                        ' Build Data Set
                        GetDataSetLike = New clsDsBatchDetails
                        ' Load Data Set Using the Data Adapter Fill Method
                        sqlDa.Fill(GetDataSetLike, "BatchDetails")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataSet: Error retrieving data from table ""BatchDetails"": " & e.Message, e)
        End Try

    End Function

    ''' <summary>
    ''' Data-set form of GetDataTableLikeSort: LIKE for strings, = otherwise, then the caller's
    ''' sort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsBatchDetails

        Try
            ' The validation runs first, inside the Try, so a rejected expression reaches the
            ' caller wrapped.
            CheckOrderBy(strOrderBy)
            ' Build SQL Select statement including Parameters
            Dim strSQL As String
            Dim aspParameter As SqlParameter

            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

            For Each aspParameter In aspParams
                If Not aspParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
                If TypeOf aspParameter.Value Is String Then
                    strWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
                Else
                    strWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
                End If
            Next

            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")
            ' The ORDER BY is appended after the optional WHERE clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                ' Build SQL Command Including CommandText, Connection, and CommandTimeout
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' Load Parameters
                    sqlCmd.Parameters.AddRange(aspParams)
                    ' Build Data Adapter
                    Using sqlDa As New SqlDataAdapter(sqlCmd)
                        ' Build Data Set
                        GetDataSetLikeSort = New clsDsBatchDetails
                        ' Load Data Set Using the Data Adapter Fill Method
                        sqlDa.Fill(GetDataSetLikeSort, "BatchDetails")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataSet: Error retrieving data from table ""BatchDetails"": " & e.Message, e)
        End Try

    End Function

    ''' <summary>
    ''' Rows with the given fldBatchDetailsID, loaded into a new data set under the table name
    ''' BatchDetails. No match gives a data set whose table is empty.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngfldBatchDetailsID As Long) As clsDsBatchDetails

        Try
            ' Build SQL Select statement including Parameters
            Dim strSQL As String

            ' The statement and the bigint parameter are the same as in GetDataTable(Long); only
            ' the fill target differs.
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                ' Build SQL Command Including CommandText, Connection, and CommandTimeout
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' Load Parameters
                    sqlCmd.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)
                    ' Build Data Adapter
                    Using sqlDa As New SqlDataAdapter(sqlCmd)
                        ' Build Data Set
                        GetDataSet = New clsDsBatchDetails
                        ' Load Data Set Using the Data Adapter Fill Method
                        sqlDa.Fill(GetDataSet, "BatchDetails")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataSet: Error retrieving data from table ""BatchDetails"": " & e.Message, e)
        End Try

    End Function
    ''' <summary>
    ''' ID lookup into a data set with the caller's sort. A Long second argument binds here rather
    ''' than to the ParamArray SqlParameter overload.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, ByVal lngfldBatchDetailsID As Long) As clsDsBatchDetails

        Try
            ' The sort is validated before the statement is assembled.
            CheckOrderBy(strOrderBy)
            ' Build SQL Select statement including Parameters
            Dim strSQL As String

            ' The WHERE clause is fixed to the ID, and ORDER BY is always appended after it.
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                ' Build SQL Command Including CommandText, Connection, and CommandTimeout
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' Load Parameters
                    sqlCmd.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)
                    ' Build Data Adapter
                    Using sqlDa As New SqlDataAdapter(sqlCmd)
                        ' Build Data Set
                        GetDataSetSort = New clsDsBatchDetails
                        ' Load Data Set Using the Data Adapter Fill Method
                        sqlDa.Fill(GetDataSetSort, "BatchDetails")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchDetails.GetDataSet: Error retrieving data from table ""BatchDetails"": " & e.Message, e)
        End Try

    End Function
    ''' <summary>
    ''' Runs the same query as GetDataSet(Long) and fills the same kind of data set. The two differ
    ''' only in the "GetRecord" label on the wrapped error message.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal lngfldBatchDetailsID As Long) As clsDsBatchDetails

        Try
            ' Build SQL Select statement including Parameters
            Dim strSQL As String

            ' The ID is filtered through a bound bigint parameter.
            strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"

            Using sqlConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConn.Open()
                ' Build SQL Command Including CommandText, Connection, and CommandTimeout
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' Load Parameters
                    sqlCmd.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)
                    ' Build Data Adapter
                    Using sqlDa As New SqlDataAdapter(sqlCmd)
                        ' Build Data Set
                        GetRecord = New clsDsBatchDetails
                        ' Load Data Set Using the Data Adapter Fill Method
                        sqlDa.Fill(GetRecord, "BatchDetails")
                    End Using
                End Using
                sqlConn.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            ' The original error is kept as InnerException, so the database message survives the
            ' wrapping.
            Throw New ApplicationException("clsDbBatchDetails.GetRecord: Error retrieving data from table ""BatchDetails"": " & e.Message, e)
        End Try

    End Function

End Class
