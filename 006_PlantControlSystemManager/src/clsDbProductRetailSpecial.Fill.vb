' Loads rows of the ProductRetailSpecial table into a caller's DataSet, always into a DataTable of
' that same name. The overloads differ in three ways: whether they filter, whether they sort, and
' whether they open their own connection or use one the caller passes in. Filtered overloads turn
' each SqlParameter into a WHERE condition whose column is the parameter name without its '@', and
' join the conditions with AND; the Like variants use LIKE instead of = when a value is a String.
' Sort variants pass the caller's text through SafeOrderBy before appending it as the ORDER BY
' clause. Every overload selects the same thirteen columns, uses a 30 second command timeout, and
' wraps any failure other than a thread abort in an ApplicationException that keeps the original
' as InnerException.
Partial Friend NotInheritable Class clsDbProductRetailSpecial

    ''' <summary>
    ''' Only column names, each with an optional ASC or DESC, pass. A sort such as
    ''' "[fldProductCode], fldProductRetailSpecialPrice DESC" is accepted. Quotes, semicolons,
    ''' parentheses and dashes are rejected. Nothing skips the check and leaves the rows unsorted.
    ''' </summary>
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' Every caller invokes this inside its Try block, so the ArgumentException raised here is
        ' caught by that caller's general Catch and reaches the user as an ApplicationException,
        ' before any connection is opened.
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If
        ' Each Sort overload puts the returned text directly after " ORDER BY ", so whatever
        ' OrderByTerm returns becomes part of the SQL exactly as written.
        Return OrderByTerm(strOrderBy)
    End Function

    ''' <summary>
    ''' Loads every row of the table with no filter, sorted by strOrderBy, over a connection that
    ''' this method opens and disposes itself.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            ' SafeOrderBy runs while the string is being built, so an invalid sort fails here,
            ' before the connection is created.
            Dim strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] ORDER BY " & SafeOrderBy(strOrderBy)

            ' The connection string comes from modGlobals.Connection.PcsConnectionString. The
            ' Using block disposes the connection even when Fill throws, so no connection is left
            ' open on failure.
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                    ' CommandTimeout is counted in seconds. A query that runs past 30 seconds
                    ' raises a SqlException, which the general Catch below wraps.
                    scCommand.CommandTimeout = 30
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Fill adds the rows to the DataSet table named ProductRetailSpecial and
                        ' creates that table on first use. Calling again with the same DataSet
                        ' appends more rows, unless the table has a primary key; in that case rows
                        ' with matching keys are refreshed instead.
                        sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            ' Any other failure, such as a rejected sort, a failed Open or a timeout, is rethrown
            ' as ApplicationException. The message holds the table name and the original text, and
            ' the original exception is kept as InnerException.
            Throw New ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim aryFilter As New List(Of String)
            Dim strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            For Each spParam In aspParams
                ' The name serves both as the SQL placeholder and as the source of the column
                ' name. A name without '@' is therefore refused before any SQL runs, and the
                ' general Catch rewraps the exception.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name to form the bracketed column. The
                ' untrimmed name stays in the text as the placeholder, and the parameter's value
                ' is bound to it.
                aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' An empty parameter list leaves aryFilter empty. The WHERE keyword is then left out
            ' entirely, because a bare WHERE would be invalid SQL.
            If aryFilter.Count > 0 Then
                ' Conditions are joined with AND. Two parameters such as @fldProductCode and
                ' @fldProductRetailSpecialActive therefore select only the rows that match both.
                strSql &= " WHERE " & Join(aryFilter.ToArray, " AND ")
            End If

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to this command and
                    ' supply the values for the placeholders built above. For that reason, each
                    ' parameter needs a matching column.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Rows go into the same ProductRetailSpecial DataTable as in every other
                        ' overload, so filtered and unfiltered loads into one DataSet share a
                        ' table.
                        sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same equality filtering as the parameter-only Fill, then adds an ORDER BY taken
    ''' from SafeOrderBy, over its own connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim aryFilter As New List(Of String)
            Dim strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aryFilter.Count > 0 Then
                strSql &= " WHERE " & Join(aryFilter.ToArray, " AND ")
            End If
            ' ORDER BY is appended after the optional WHERE, as SQL requires. With no parameters,
            ' the query is just the SELECT followed by ORDER BY.
            strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The parameters are added after the SQL text is complete. Only the
                    ' placeholders are matched by name, so the order in which the parameters were
                    ' passed does not affect binding.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim aryFilter As New List(Of String)
            Dim strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test looks at the runtime type of Value. A Long, Date, Boolean, DBNull or
                ' Nothing value falls through to the = branch, so only text columns get pattern
                ' matching.
                If TypeOf spParam.Value Is String Then
                    ' The pattern is sent as a bound parameter, not pasted into the SQL. Its % and
                    ' _ characters are interpreted by the server's LIKE, not by this code.
                    aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aryFilter.Count > 0 Then
                strSql &= " WHERE " & Join(aryFilter.ToArray, " AND ")
            End If

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Combines FillLike's choice between LIKE and = with a SafeOrderBy sort, over a connection
    ''' this method owns.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim aryFilter As New List(Of String)
            Dim strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aryFilter.Count > 0 Then
                strSql &= " WHERE " & Join(aryFilter.ToArray, " AND ")
            End If
            ' The sort is checked only after the parameter loop. If both the parameter names and
            ' the sort are bad, the missing-'@' error is the one reported.
            strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows for one product code and company ID. The WHERE text is fixed here, so no
    ''' caller-supplied names enter the SQL; only the two values are bound.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long)
        Try
            Dim strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the .NET value. The String is sent as
                    ' nvarchar and the Long as bigint. A Nothing product code becomes a parameter
                    ' with no value, which the command rejects, and the Catch then wraps that
                    ' failure.
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Performs the same two-key lookup as the Fill above, with the key values bound the same way,
    ''' and adds an ORDER BY from SafeOrderBy at the end of the fixed WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long)
        Try
            ' The SafeOrderBy result follows the fixed WHERE text directly, so any rejection
            ' happens before the connection is created.
            Dim strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID ORDER BY " & SafeOrderBy(strOrderBy)

            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the whole table over a connection that the caller owns. Nothing here opens, closes or
    ''' disposes it, so its lifetime stays entirely with the caller.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
        Try
            Dim strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            ' Only the command and the adapter are disposed by these Using blocks. The caller's
            ' connection object survives for further calls.
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' SqlDataAdapter.Fill opens a closed connection and closes it again
                    ' afterwards, and it leaves an already open connection open. The caller's
                    ' connection is therefore returned in the state it was passed in.
                    sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Sorted version of the caller-connection load. Like its sibling, it leaves the connection's
    ''' state and disposal to the caller.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
        Try
            Dim strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] ORDER BY " & SafeOrderBy(strOrderBy)

            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' On an error, the exception leaves through the Catch, but the caller's
                    ' connection is not touched. If it was open, it is still open when the
                    ' ApplicationException arrives.
                    sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the equality filter from the parameter-only Fill, but over the caller's connection.
    ''' Parameter naming, the '@' check and the AND joining work exactly as they do there.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim aryFilter As New List(Of String)
            Dim strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aryFilter.Count > 0 Then
                strSql &= " WHERE " & Join(aryFilter.ToArray, " AND ")
            End If

            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameters are bound just as in the overload that owns its connection; only
                ' the connection handling differs.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Filtered and sorted load over the caller's connection. The WHERE clause is built first, then
    ''' ORDER BY, then the command runs on scConnection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim aryFilter As New List(Of String)
            Dim strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aryFilter.Count > 0 Then
                strSql &= " WHERE " & Join(aryFilter.ToArray, " AND ")
            End If
            ' The clause order is the same as in the connection-owning FillSort: select, optional
            ' WHERE, then ORDER BY.
            strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Applies FillLike's rule on the caller's connection: String values are matched with LIKE and
    ''' all other values with =, and every condition is joined with AND.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim aryFilter As New List(Of String)
            Dim strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice is made per parameter. A single call can mix a LIKE test on a text
                ' column with an = test on a numeric column.
                If TypeOf spParam.Value Is String Then
                    aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aryFilter.Count > 0 Then
                strSql &= " WHERE " & Join(aryFilter.ToArray, " AND ")
            End If

            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the LIKE-or-= filtering plus a SafeOrderBy sort on the caller's connection, which is
    ''' neither opened nor disposed here.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim aryFilter As New List(Of String)
            Dim strSql As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aryFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aryFilter.Count > 0 Then
                strSql &= " WHERE " & Join(aryFilter.ToArray, " AND ")
            End If
            ' Building the clause is complete at this point. Nothing is sent to the server until
            ' the adapter's Fill below runs.
            strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            ' Like every overload here, the method rewraps the failure with the same message
            ' prefix and keeps the original exception as InnerException for diagnosis.
            Throw New ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & exc.Message, exc)
        End Try
    End Sub

End Class
