' Reads rows of the DeliveryItems table into either a clsDtDeliveryItems table or a
' clsDsDeliveryItems data set, always selecting the same eight columns. Each method builds its SQL
' text, opens its own connection from Connection.PcsConnectionString, runs one command with a 30
' second timeout and lets a SqlDataAdapter fill a fresh result object that it then returns.
' Filters come either from two fixed key arguments or from caller-supplied SqlParameter objects
' whose names double as column names. Sort text always passes through CheckedOrderBy before it is
' appended. Every failure except a thread abort is rethrown as an ApplicationException that wraps
' the original error.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbDeliveryItems
#Region " Data Retrieval "

    ''' <summary>
    ''' Guards the text that every sort method appends after ORDER BY, because that text is joined
    ''' into the SQL rather than sent as a parameter. It returns the input unchanged when every term
    ''' passes, and throws ArgumentException otherwise. All callers invoke it inside their Try
    ''' block, so a rejected sort reaches their caller as an ApplicationException whose inner
    ''' exception is this ArgumentException.
    ''' </summary>
    Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then
            ' The returned term must still be valid after ORDER BY. Callers always append ORDER
            ' BY, so an empty string would leave a dangling keyword.
            Return "(SELECT NULL)"
        End If
        ' Each comma-separated term is checked on its own. For example "fldKillNumber DESC, [ID]"
        ' splits into "fldKillNumber DESC" and " [ID]", and both pass. A trailing comma, as in
        ' "ID,", yields an empty last term that fails the pattern and throws. Text made only of
        ' spaces is not caught by IsNullOrEmpty, becomes a single blank term and also throws.
        For Each strTerm In strOrderBy.Split(","c)
            ' A term may have surrounding spaces, an optional one-part qualifier ending in a dot,
            ' one identifier that starts with a letter or underscore and may be bracketed, and an
            ' optional ASC or DESC. IgnoreCase lets "asc" or "Desc" through. Anything else, such
            ' as a semicolon, a function call or a second keyword, fails the match.
            If Not Regex.IsMatch(strTerm, "^\s*(\[?[A-Za-z_][A-Za-z0-9_]*\]?\.)?\[?[A-Za-z_][A-Za-z0-9_]*\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
                Throw New System.ArgumentException("Invalid sort expression: " & strOrderBy)
            End If
        Next
        ' The original string is returned rather than a rebuilt one, so the caller's spacing and
        ' bracket use go into the SQL exactly as written.
        Return strOrderBy
    End Function


    ''' <summary>
    ''' Returns every row of the table in the order given by strOrderBy. Passing Nothing or an empty
    ''' string returns all rows in whatever order the server produces.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtDeliveryItems
        Try
            Dim strSql As String
            ' CheckedOrderBy runs before the connection is created, so rejected sort text fails
            ' without any database round trip.
            strSql = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems] ORDER BY " & CheckedOrderBy(strOrderBy)
            Using clsConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                clsConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, clsConnection)
                    ' CommandTimeout is in seconds. A query that runs longer raises a
                    ' SqlException, which the general catch below wraps.
                    cmdSelect.CommandTimeout = 30
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        ' Fill Dataset.
                        GetDataTableSort = New clsDtDeliveryItems
                        ' The connection is already open, so the adapter uses it as it is instead
                        ' of opening its own. Rows are added to the new table, which becomes the
                        ' function's return value through its name.
                        adpAdapter.Fill(GetDataTableSort)
                    End Using  ' adpAdapter
                End Using  ' cmdSelect
                ' The explicit Close ends the session before the Using block disposes the
                ' connection. Disposal would also close it, so the Using still cleans up when an
                ' exception skips this line.
                clsConnection.Close()
            End Using  ' clsConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is copied into the
            ' new text so that logs showing only Message still carry the cause.
            Throw New System.ApplicationException("clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Builds an equality filter from the parameters. Each parameter name, without its "@", must be
    ''' a column of DeliveryItems, and all conditions must hold together.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtDeliveryItems
        Try
            Dim strSql As String
            Dim lstConditions As New List(Of String)
            strSql = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            ' Passing no parameters gives an empty array, so the loop adds nothing and the query
            ' returns every row. A Nothing element fails on ParameterName, and the outer catch
            ' wraps that failure.
            For Each spmParameter In aspParams
                ' The name is used twice, as column and as placeholder, so it must carry the "@"
                ' that SQL Server expects on placeholders. The check runs before the connection
                ' opens.
                If spmParameter.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParameter.ParameterName)
                End If
                ' Trim strips every "@" at either end. For example "@fldSide" becomes the
                ' condition "[fldSide] = @fldSide", and "@@x" would become "[x] = @@x".
                lstConditions.Add("[" & spmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmParameter.ParameterName)
            Next
            ' Conditions are joined with AND. For example two parameters named @fldDeliveryID and
            ' @fldSide give "WHERE [fldDeliveryID] = @fldDeliveryID AND [fldSide] = @fldSide".
            If lstConditions.Count > 0 Then
                strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            End If
            Using clsConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                clsConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, clsConnection)
                    cmdSelect.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached, so their names and
                    ' values are what the placeholders written above resolve to.
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        ' Fill Dataset.
                        GetDataTable = New clsDtDeliveryItems
                        adpAdapter.Fill(GetDataTable)
                    End Using  ' adpAdapter
                End Using  ' cmdSelect
                clsConnection.Close()
            End Using  ' clsConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Same filtering as the parameter form of GetDataTable, plus a sort.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtDeliveryItems
        Try
            Dim strSql As String
            Dim lstConditions As New List(Of String)
            strSql = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            For Each spmParameter In aspParams
                If spmParameter.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParameter.ParameterName)
                End If
                lstConditions.Add("[" & spmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmParameter.ParameterName)
            Next
            If lstConditions.Count > 0 Then
                strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            End If
            ' ORDER BY has to follow WHERE in SQL, so it is appended only after the conditions.
            ' For example, strOrderBy "fldKillNumber DESC" with one parameter @fldDeliveryID gives
            ' "... FROM [DeliveryItems] WHERE [fldDeliveryID] = @fldDeliveryID ORDER BY
            ' fldKillNumber DESC".
            strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using clsConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                clsConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, clsConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        ' Fill Dataset.
                        GetDataTableSort = New clsDtDeliveryItems
                        adpAdapter.Fill(GetDataTableSort)
                    End Using  ' adpAdapter
                End Using  ' cmdSelect
                clsConnection.Close()
            End Using  ' clsConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Like the parameter form of GetDataTable, except that parameters holding string values are
    ''' matched with LIKE instead of equality.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtDeliveryItems
        Try
            Dim strSql As String
            Dim lstConditions As New List(Of String)
            strSql = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            For Each spmParameter In aspParams
                If spmParameter.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParameter.ParameterName)
                End If
                ' The choice depends on the runtime type of Value. A value of Nothing or DBNull is
                ' not a String, so it falls through to the equality branch, as do numbers and
                ' dates.
                If TypeOf spmParameter.Value Is String Then
                    ' No wildcards are added here, so the caller puts them in the value. For
                    ' example @fldSide = "L%" matches values starting with L, while "L" alone
                    ' behaves like an equality test.
                    lstConditions.Add("[" & spmParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spmParameter.ParameterName)
                Else
                    lstConditions.Add("[" & spmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmParameter.ParameterName)
                End If
            Next
            If lstConditions.Count > 0 Then
                strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            End If
            Using clsConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                clsConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, clsConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        ' Fill Dataset.
                        GetDataTableLike = New clsDtDeliveryItems
                        adpAdapter.Fill(GetDataTableLike)
                    End Using  ' adpAdapter
                End Using  ' cmdSelect
                clsConnection.Close()
            End Using  ' clsConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Combines the LIKE-or-equality filter of GetDataTableLike with a validated sort.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtDeliveryItems
        Try
            Dim strSql As String
            Dim lstConditions As New List(Of String)
            strSql = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            For Each spmParameter In aspParams
                If spmParameter.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParameter.ParameterName)
                End If
                If TypeOf spmParameter.Value Is String Then
                    lstConditions.Add("[" & spmParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spmParameter.ParameterName)
                Else
                    lstConditions.Add("[" & spmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmParameter.ParameterName)
                End If
            Next
            If lstConditions.Count > 0 Then
                strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            End If
            ' The sort is appended after the WHERE clause, or directly after the FROM clause when
            ' no parameters were given.
            strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using clsConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                clsConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, clsConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        ' Fill Dataset.
                        GetDataTableLikeSort = New clsDtDeliveryItems
                        adpAdapter.Fill(GetDataTableLikeSort)
                    End Using  ' adpAdapter
                End Using  ' cmdSelect
                clsConnection.Close()
            End Using  ' clsConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Looks up rows by the pair fldDeliveryID and ID, both of which must match. The table comes
    ''' back empty when no row matches.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngfldDeliveryID As Long, ByVal intID As Integer) As clsDtDeliveryItems
        Try
            Dim strSql As String
            ' The SQL text is fixed, and the two values travel only as parameters.
            strSql = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems] WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID"
            Using clsConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                clsConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, clsConnection)
                    cmdSelect.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET type, so the Long is sent as
                    ' bigint and the Integer as int.
                    cmdSelect.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                    cmdSelect.Parameters.AddWithValue("@ID", intID)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        ' Fill Dataset.
                        GetDataTable = New clsDtDeliveryItems
                        adpAdapter.Fill(GetDataTable)
                    End Using  ' adpAdapter
                End Using  ' cmdSelect
                clsConnection.Close()
            End Using  ' clsConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Same key lookup as the two-argument GetDataTable, with the validated sort appended after the
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldDeliveryID As Long, ByVal intID As Integer) As clsDtDeliveryItems
        Try
            Dim strSql As String
            strSql = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems] WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID ORDER BY " & CheckedOrderBy(strOrderBy)
            Using clsConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                clsConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, clsConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                    cmdSelect.Parameters.AddWithValue("@ID", intID)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        ' Fill Dataset.
                        GetDataTableSort = New clsDtDeliveryItems
                        adpAdapter.Fill(GetDataTableSort)
                    End Using  ' adpAdapter
                End Using  ' cmdSelect
                clsConnection.Close()
            End Using  ' clsConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Returns every row of the table unsorted, inside a new clsDsDeliveryItems rather than a bare
    ''' table.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet() As clsDsDeliveryItems
        Try
            Dim strSql As String
            strSql = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            Using clsConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                clsConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, clsConnection)
                    cmdSelect.CommandTimeout = 30
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        ' Fill Dataset.
                        GetDataSet = New clsDsDeliveryItems
                        ' The table name routes the rows into the data set table called
                        ' "DeliveryItems". The adapter uses that table if the data set already has
                        ' one, and creates one with that name if not. Every data set method in
                        ' this class passes the same name.
                        adpAdapter.Fill(GetDataSet, "DeliveryItems")
                    End Using  ' adpAdapter
                End Using  ' cmdSelect
                clsConnection.Close()
            End Using  ' clsConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Data set counterpart of the one-argument GetDataTableSort, with the same handling of empty
    ''' sort text.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsDeliveryItems
        Try
            Dim strSql As String
            ' A rejected sort throws here, before the data set is created, so the caller gets no
            ' partial result.
            strSql = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems] ORDER BY " & CheckedOrderBy(strOrderBy)
            Using clsConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                clsConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, clsConnection)
                    cmdSelect.CommandTimeout = 30
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        ' Fill Dataset.
                        GetDataSetSort = New clsDsDeliveryItems
                        adpAdapter.Fill(GetDataSetSort, "DeliveryItems")
                    End Using  ' adpAdapter
                End Using  ' cmdSelect
                clsConnection.Close()
            End Using  ' clsConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try
    End Function


    Friend Overloads Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsDeliveryItems
        Try
            Dim strSql As String
            Dim lstConditions As New List(Of String)
            strSql = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            For Each spmParameter In aspParams
                If spmParameter.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParameter.ParameterName)
                End If
                lstConditions.Add("[" & spmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmParameter.ParameterName)
            Next
            If lstConditions.Count > 0 Then
                strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            End If
            Using clsConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                clsConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, clsConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        ' Fill Dataset.
                        GetDataSet = New clsDsDeliveryItems
                        ' A parameter name that is not a column makes the server reject the query.
                        ' The resulting SqlException is wrapped by the catch below, and no data
                        ' set is returned.
                        adpAdapter.Fill(GetDataSet, "DeliveryItems")
                    End Using  ' adpAdapter
                End Using  ' cmdSelect
                clsConnection.Close()
            End Using  ' clsConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Equality filter from the parameters followed by the validated sort, with results placed in
    ''' the "DeliveryItems" table of a new data set.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsDeliveryItems
        Try
            Dim strSql As String
            Dim lstConditions As New List(Of String)
            strSql = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            For Each spmParameter In aspParams
                If spmParameter.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParameter.ParameterName)
                End If
                lstConditions.Add("[" & spmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmParameter.ParameterName)
            Next
            If lstConditions.Count > 0 Then
                strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            End If
            ' For example strOrderBy "[ID] ASC" with no parameters produces "... FROM
            ' [DeliveryItems] ORDER BY [ID] ASC".
            strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using clsConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                clsConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, clsConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        ' Fill Dataset.
                        GetDataSetSort = New clsDsDeliveryItems
                        adpAdapter.Fill(GetDataSetSort, "DeliveryItems")
                    End Using  ' adpAdapter
                End Using  ' cmdSelect
                clsConnection.Close()
            End Using  ' clsConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Data set counterpart of GetDataTableLike. String values use LIKE with caller-supplied
    ''' wildcards, and all other values use equality.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsDeliveryItems
        Try
            Dim strSql As String
            Dim lstConditions As New List(Of String)
            strSql = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            For Each spmParameter In aspParams
                If spmParameter.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParameter.ParameterName)
                End If
                ' For example @fldSide = "R%" and @fldDeliveryID = 7 give "WHERE [fldSide] LIKE
                ' @fldSide AND [fldDeliveryID] = @fldDeliveryID".
                If TypeOf spmParameter.Value Is String Then
                    lstConditions.Add("[" & spmParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spmParameter.ParameterName)
                Else
                    lstConditions.Add("[" & spmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmParameter.ParameterName)
                End If
            Next
            If lstConditions.Count > 0 Then
                strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            End If
            Using clsConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                clsConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, clsConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        ' Fill Dataset.
                        GetDataSetLike = New clsDsDeliveryItems
                        adpAdapter.Fill(GetDataSetLike, "DeliveryItems")
                    End Using  ' adpAdapter
                End Using  ' cmdSelect
                clsConnection.Close()
            End Using  ' clsConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Data set counterpart of GetDataTableLikeSort. It filters by LIKE or equality per parameter,
    ''' then sorts by the checked strOrderBy.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsDeliveryItems
        Try
            Dim strSql As String
            Dim lstConditions As New List(Of String)
            strSql = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
            For Each spmParameter In aspParams
                If spmParameter.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spmParameter.ParameterName)
                End If
                If TypeOf spmParameter.Value Is String Then
                    lstConditions.Add("[" & spmParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spmParameter.ParameterName)
                Else
                    lstConditions.Add("[" & spmParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spmParameter.ParameterName)
                End If
            Next
            If lstConditions.Count > 0 Then
                strSql &= " WHERE " & Join(lstConditions.ToArray, " AND ")
            End If
            ' Sort validation happens after the filter loop here, so a bad parameter name is
            ' reported before a bad sort expression.
            strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using clsConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                clsConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, clsConnection)
                    cmdSelect.CommandTimeout = 30
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        ' Fill Dataset.
                        GetDataSetLikeSort = New clsDsDeliveryItems
                        adpAdapter.Fill(GetDataSetLikeSort, "DeliveryItems")
                    End Using  ' adpAdapter
                End Using  ' cmdSelect
                clsConnection.Close()
            End Using  ' clsConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Key lookup on fldDeliveryID and ID that returns its rows inside a new data set. The
    ''' "DeliveryItems" table is empty when nothing matches.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal lngfldDeliveryID As Long, ByVal intID As Integer) As clsDsDeliveryItems
        Try
            Dim strSql As String
            strSql = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems] WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID"
            Using clsConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                clsConnection.Open()
                Using cmdSelect As New SqlClient.SqlCommand(strSql, clsConnection)
                    cmdSelect.CommandTimeout = 30
                    ' The placeholder names must match the fixed SQL text above exactly, including
                    ' the "@".
                    cmdSelect.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)
                    cmdSelect.Parameters.AddWithValue("@ID", intID)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                        ' Fill Dataset.
                        GetDataSet = New clsDsDeliveryItems
                        adpAdapter.Fill(GetDataSet, "DeliveryItems")
                    End Using  ' adpAdapter
                End Using  ' cmdSelect
                clsConnection.Close()
            End Using  ' clsConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " & ex.Message, ex)
        End Try
    End Function

#End Region  ' Data Retrieval

End Class
