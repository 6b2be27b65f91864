' Loads rows of the MSAMuscle table into a caller's DataSet, always into the DataTable named
' "MSAMuscle" and always with the same column list. The overloads differ only in how the query is
' narrowed and run: by a single code value, by caller-supplied SqlParameters turned into equality
' or LIKE conditions, or not at all; and on a connection they open themselves, on a caller's
' connection, or on a caller's connection inside a transaction. Every Sort variant passes its
' ORDER BY text through CheckOrderBy before appending it, while filter values always travel as
' command parameters. Each method wraps any failure except a thread abort in an
' ApplicationException that keeps the original as its inner exception.
Partial Friend NotInheritable Class clsDbMSAMuscle
    ''' <summary>
    ''' Accepts only a comma-separated list of sort keys, each a bare or bracketed name, optionally
    ''' qualified by one dotted prefix and optionally followed by ASC or DESC. Names are \w
    ''' characters only, so a bracketed name containing a space or a hyphen is rejected. Any
    ''' character outside these forms fails the match, such as a semicolon, a parenthesis or a
    ''' comment marker. For example, "fldMSAMuscleIndex DESC, [MSAMuscle].[fldMSAMuscleCode]"
    ''' matches, but "fldMSAMuscleIndex; SELECT 1" does not.
    ''' </summary>
    Private Const strOrderByPattern As String = "^\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?)*\s*$"

    ''' <summary>
    ''' Returns the text to place after "ORDER BY". It either passes a clause that fits
    ''' strOrderByPattern through unchanged, substitutes a neutral expression, or throws. Callers
    ''' always append " ORDER BY " before calling it, so it must never return an empty string.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' An ORDER BY keyword with nothing after it is invalid T-SQL. "(SELECT NULL)" is a
        ' constant sort key: the query stays valid, but the row order is left to the server. A
        ' string of only spaces is not empty and so goes on to the pattern check, where it fails
        ' because at least one name is required.
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
        ' The match is case-insensitive, so "asc" and "Desc" pass as well. On a mismatch the
        ' exception is raised inside the caller's Try block, so callers receive it wrapped in a
        ' second ApplicationException whose message contains this one.
        If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, strOrderByPattern, Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        Return strOrderBy
    End Function

    ''' <summary>
    ''' Opens and closes its own connection from Connection.PcsConnectionString and loads only the
    ''' rows whose fldMSAMuscleCode equals the given value. No row matching leaves the table empty,
    ''' or leaves it as it was if it already held rows. The result is not an error in either case.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal strfldMSAMuscleCode As String)
        Try
            Dim strSelectCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"

            ' The Using blocks dispose the command, the adapter and the connection even when Open
            ' or Fill throws. The explicit Close is therefore not the only thing that releases the
            ' connection.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSelectCommandText, scConnection)
                    scCommand.CommandTimeout = 30

                    ' The code is sent as a parameter and never spliced into the SQL text. Quotes
                    ' or wildcard characters in it are therefore compared literally by the =
                    ' condition.
                    scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' SqlDataAdapter.Fill adds rows to an existing "MSAMuscle" table rather
                        ' than replacing it. Calling these methods twice on the same DataSet
                        ' therefore accumulates rows, unless the table has a primary key, in which
                        ' case matching rows are refreshed.
                        sdaDataAdapter.Fill(dsDataSet, "MSAMuscle")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names the table and repeats the inner message, and ex is kept as
            ' InnerException. Every overload in this class uses this same "clsDbMSAMuscle.Fill"
            ' prefix, Sort variants included.
            Throw New ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table """ & "MSAMuscle" & """: " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal strfldMSAMuscleCode As String)
        Try
            ' CheckOrderBy runs while the SQL string is built, before any connection is opened. A
            ' rejected clause therefore fails without a trip to the server.
            Dim strSelectCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSelectCommandText, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "MSAMuscle")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table """ & "MSAMuscle" & """: " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Reads the whole table through a connection the caller owns. This method neither opens nor
    ''' disposes that connection. SqlDataAdapter.Fill opens a closed connection and closes it again
    ''' afterwards, and leaves an open one open. The connection must not have a pending transaction;
    ''' the transaction overloads below cover that case.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
        Try
            Dim strSelectCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"

            Using scCommand As New SqlClient.SqlCommand(strSelectCommandText, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "MSAMuscle")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table """ & "MSAMuscle" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the whole table on the caller's connection, sorted by the checked clause. Null or
    ''' empty strOrderBy gives "ORDER BY (SELECT NULL)", which leaves the order to the server.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
        Try
            Dim strSelectCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSelectCommandText, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "MSAMuscle")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table """ & "MSAMuscle" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one equality condition per parameter, taking the column name from the parameter name.
    ''' All conditions are joined with AND, so a row must match every given value. The caller must
    ''' name each parameter after a real MSAMuscle column; otherwise the server rejects the query
    ''' and the error arrives wrapped.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSelectCommandText As String
            Dim lstrWhereClauses As New List(Of String)
            Dim sqlParameterField As SqlClient.SqlParameter

            strSelectCommandText = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"

            ' A name without the leading '@' would appear bare in the SQL and would not bind to
            ' the parameter, so it is rejected before any query is built.
            For Each sqlParameterField In aspParams
                If Not sqlParameterField.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameterField.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name. The parameter "@fldMSAMuscleSEX"
                ' therefore produces "[fldMSAMuscleSEX] = @fldMSAMuscleSEX", and the value itself
                ' is bound separately by AddRange.
                lstrWhereClauses.Add("[" & sqlParameterField.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParameterField.ParameterName)
            Next

            ' With no parameters the list stays empty and the WHERE clause is omitted entirely, so
            ' the call returns every row of the table.
            If lstrWhereClauses.Count > 0 Then
                strSelectCommandText &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSelectCommandText, scConnection)
                scCommand.CommandTimeout = 30

                ' The caller's own SqlParameter objects are attached to this command, not copies
                ' of them, so their names must match the text built above exactly.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "MSAMuscle")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table """ & "MSAMuscle" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same AND-joined equality filter as the parameter-based Fill, then appends the
    ''' checked ORDER BY. With no parameters it returns all rows, sorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSelectCommandText As String
            Dim lstrWhereClauses As New List(Of String)
            Dim sqlParameterField As SqlClient.SqlParameter

            strSelectCommandText = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"

            For Each sqlParameterField In aspParams
                If Not sqlParameterField.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameterField.ParameterName)
                End If
                lstrWhereClauses.Add("[" & sqlParameterField.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParameterField.ParameterName)
            Next

            If lstrWhereClauses.Count > 0 Then
                strSelectCommandText &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If

            ' ORDER BY must come after the WHERE clause, so it is appended only once the
            ' conditions are in place. For example, "@fldMSAMuscleCode" with "fldMSAMuscleIndex"
            ' gives "... WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode ORDER BY fldMSAMuscleIndex".
            strSelectCommandText &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSelectCommandText, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "MSAMuscle")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table """ & "MSAMuscle" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Like the parameter-based Fill, except that string values are matched with LIKE. Wildcards in
    ''' the value therefore act as patterns, and the caller supplies them.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSelectCommandText As String
            Dim lstrWhereClauses As New List(Of String)
            Dim sqlParameterField As SqlClient.SqlParameter

            strSelectCommandText = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"

            For Each sqlParameterField In aspParams
                If Not sqlParameterField.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameterField.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on SqlDbType. A string
                ' "AB%" gives "[col] LIKE @col" and matches values that begin with AB, while an
                ' Integer 5 gives "[col] = @col". DBNull.Value is not a String and so takes the =
                ' branch, which under the default ANSI_NULLS setting matches no row.
                If TypeOf sqlParameterField.Value Is String Then
                    lstrWhereClauses.Add("[" & sqlParameterField.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParameterField.ParameterName)
                Else
                    lstrWhereClauses.Add("[" & sqlParameterField.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParameterField.ParameterName)
                End If
            Next

            If lstrWhereClauses.Count > 0 Then
                strSelectCommandText &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSelectCommandText, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "MSAMuscle")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table """ & "MSAMuscle" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the LIKE-or-equality filter of FillLike with a checked ORDER BY. Conditions are
    ''' still AND-joined, and with no parameters it returns every row, sorted.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSelectCommandText As String
            Dim lstrWhereClauses As New List(Of String)
            Dim sqlParameterField As SqlClient.SqlParameter

            strSelectCommandText = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"

            For Each sqlParameterField In aspParams
                If Not sqlParameterField.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameterField.ParameterName)
                End If
                If TypeOf sqlParameterField.Value Is String Then
                    lstrWhereClauses.Add("[" & sqlParameterField.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParameterField.ParameterName)
                Else
                    lstrWhereClauses.Add("[" & sqlParameterField.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParameterField.ParameterName)
                End If
            Next

            If lstrWhereClauses.Count > 0 Then
                strSelectCommandText &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If

            ' Appended last, after the WHERE clause, as T-SQL requires. An invalid clause throws
            ' from CheckOrderBy before the command is created, so the caller's parameters are
            ' never attached to a command.
            strSelectCommandText &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSelectCommandText, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "MSAMuscle")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table """ & "MSAMuscle" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same code lookup as the first Fill, but on the caller's connection. The connection
    ''' is not opened, closed or disposed here beyond what SqlDataAdapter.Fill does for a closed
    ''' connection.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldMSAMuscleCode As String)
        Try
            Dim strSelectCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"

            Using scCommand As New SqlClient.SqlCommand(strSelectCommandText, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "MSAMuscle")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table """ & "MSAMuscle" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters by code on the caller's connection and sorts by the checked clause. An empty
    ''' strOrderBy still produces a valid query through the "(SELECT NULL)" substitute.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldMSAMuscleCode As String)
        Try
            Dim strSelectCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSelectCommandText, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "MSAMuscle")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table """ & "MSAMuscle" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole table on a connection that has an open local transaction. SqlClient refuses
    ''' to run a command on such a connection unless the command carries that transaction, which is
    ''' why these overloads take one.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            Dim strSelectCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle]"

            ' The transaction is passed to the command constructor, so the read sees that
            ' transaction's uncommitted changes. The transaction must belong to scConnection.
            Using scCommand As New SqlClient.SqlCommand(strSelectCommandText, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "MSAMuscle")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table """ & "MSAMuscle" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole table sorted, within the caller's transaction. It follows the same ORDER BY
    ''' rules as the other Sort variants, including the "(SELECT NULL)" substitute for a null or
    ''' empty clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            Dim strSelectCommandText As String = "SELECT [fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK] FROM [MSAMuscle] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSelectCommandText, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "MSAMuscle")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMuscle.Fill: Error retrieving data from table """ & "MSAMuscle" & """: " & ex.Message, ex)
        End Try
    End Sub
End Class
