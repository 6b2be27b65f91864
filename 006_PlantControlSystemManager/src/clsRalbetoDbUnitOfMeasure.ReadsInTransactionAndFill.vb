' Reads rows of the UnitOfMeasure table and returns them as typed DataTable or DataSet objects,
' using the caller's connection and transaction, except Fill, which opens its own connection. The
' filtered overloads build a WHERE clause from the names of the SqlParameter objects passed in.
' Each name, minus its '@', becomes a bracketed column compared with "=", or with LIKE when a Like
' variant gets a String value. The clauses are joined with AND, and the parameters are attached to
' the command, so their values never appear in the SQL text. The Sort variants append
' caller-supplied ORDER BY text only after CheckOrderBy accepts it. Every method is Shared and
' keeps no state between calls, and every failure except ThreadAbortException is rethrown as an
' ApplicationException that names the method and table and keeps the original as its inner
' exception.
Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsRalbetoDbUnitOfMeasure

#Region " Private Functions "

    ''' <summary>
    ''' Accepts only a comma-separated list of sort keys, matched case-insensitively against the
    ''' whole string. Each key is a one- or two-part name, each part optionally in square brackets,
    ''' optionally followed by ASC or DESC. For example "UnitOfMeasureDescription DESC,
    ''' [UnitOfMeasureID]" passes, but "UnitOfMeasureID; SELECT 1" fails on the semicolon and the
    ''' extra words. Appending "" turns Nothing into an empty string so IsMatch gets a real string.
    ''' Because \w+ needs at least one character, both Nothing and "" are rejected.
    ''' </summary>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", _
                "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", _
                Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' Every caller runs this inside its Try, so the generic Catch there wraps this
            ' exception again, and the caller sees "Invalid sort order" nested inside an "Error
            ' retrieving data" message.
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
    End Sub

#End Region

#Region " Public Functions "

    ''' <summary>
    ''' Returns a new typed table holding the rows that match every parameter, combined with AND.
    ''' With no parameters there is no WHERE clause, so the whole table comes back. The transaction
    ''' must belong to scConnection, because SqlCommand rejects a transaction from another
    ''' connection.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlClient.SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtUnitOfMeasure
        Try

            Dim strSQL As String
            Dim spCurrent As SqlClient.SqlParameter
            Dim aiParams As New List(Of String)

            ' The same three-column list is repeated in every method of this file, so a column
            ' change to the table has to be made in each query separately.
            strSQL = "SELECT " & _
                     "[UnitOfMeasureID], " & _
                     "[UnitOfMeasureDescription], " & _
                     "[UnitOfMeasureActive] " & _
                     "FROM [UnitOfMeasure]"

            ' Example: "@UnitOfMeasureDescription" with the value "kg%" adds
            ' "[UnitOfMeasureDescription] LIKE @UnitOfMeasureDescription", and "@UnitOfMeasureID"
            ' with the value 3 adds "[UnitOfMeasureID] = @UnitOfMeasureID". The parameter name is
            ' written into the SQL text as the column, so it must match a column of the table.
            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                ElseIf TypeOf spCurrent.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so "@Col@" would also become
                    ' "[Col]".
                    aiParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    aiParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"}) & "] = " & spCurrent.ParameterName)
                End If
            Next spCurrent

            ' With an empty ParamArray no WHERE is appended, so no filter is applied.
            If aiParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aiParams.ToArray, " AND ")
            End If

            ' The command runs on the caller's connection inside the caller's transaction, so it
            ' sees uncommitted changes made earlier in that same transaction; the timeout is 15
            ' seconds.
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached, so their names must match
                ' the placeholders generated in the loop above.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataTableLike = New clsRalbetoDtUnitOfMeasure
                    ' A fresh typed table is created on each call, so the result holds only the
                    ' rows from this query.
                    sdaAdapter.Fill(GetDataTableLike)
                End Using

            End Using

        Catch excError As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is, so an aborting thread is not wrapped in an
            ' ApplicationException.
            Throw
        Catch excError As Exception
            ' All the DataTable methods use the prefix "GetDataTable" in this message, so the text
            ' alone does not tell which overload failed; the inner exception carries the original
            ' error.
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: " & _
                                           "Error retrieving data from table """ & _
                                           "UnitOfMeasure" & """: " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Same filtering as GetDataTableLike, followed by ORDER BY. The parameters are checked before
    ''' the sort text, so a name missing its '@' is reported before an invalid sort order.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtUnitOfMeasure
        Try

            Dim strSQL As String
            Dim spCurrent As SqlClient.SqlParameter
            Dim aiParams As New List(Of String)

            strSQL = "SELECT " & _
                     "[UnitOfMeasureID], " & _
                     "[UnitOfMeasureDescription], " & _
                     "[UnitOfMeasureActive] " & _
                     "FROM [UnitOfMeasure]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                ElseIf TypeOf spCurrent.Value Is String Then
                    aiParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    aiParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"}) & "] = " & spCurrent.ParameterName)
                End If
            Next spCurrent

            If aiParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aiParams.ToArray, " AND ")
            End If

            ' strOrderBy goes into the SQL text exactly as given, so it has to pass the pattern
            ' check before being appended. Nothing or an empty string throws here.
            CheckOrderBy(strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataTableLikeSort = New clsRalbetoDtUnitOfMeasure
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using

            End Using

        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: " & _
                                           "Error retrieving data from table """ & _
                                           "UnitOfMeasure" & """: " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Selects by UnitOfMeasureID. If no row has that ID, the returned table is empty rather than
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction, _
                                        ByVal intUnitOfMeasureID As System.Int32) As clsRalbetoDtUnitOfMeasure
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                     "[UnitOfMeasureID], " & _
                     "[UnitOfMeasureDescription], " & _
                     "[UnitOfMeasureActive] " & _
                     "FROM [UnitOfMeasure] " & _
                     "WHERE [UnitOfMeasureID] = @UnitOfMeasureID"

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' AddWithValue infers the parameter's SQL type from the Int32 argument.
                scmCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataTable = New clsRalbetoDtUnitOfMeasure
                    sdaAdapter.Fill(GetDataTable)
                End Using

            End Using

        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: " & _
                                           "Error retrieving data from table """ & _
                                           "UnitOfMeasure" & """: " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Like GetDataTable(Int32), but the sort text is validated before the query string is built,
    ''' so an invalid order throws before any database work.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlClient.SqlTransaction, _
                                            ByVal intUnitOfMeasureID As System.Int32) As clsRalbetoDtUnitOfMeasure
        Try
            Dim strSQL As String

            CheckOrderBy(strOrderBy)
            strSQL = "SELECT " & _
                     "[UnitOfMeasureID], " & _
                     "[UnitOfMeasureDescription], " & _
                     "[UnitOfMeasureActive] " & _
                     "FROM [UnitOfMeasure] " & _
                     "WHERE [UnitOfMeasureID] = @UnitOfMeasureID " & _
                     "ORDER BY " & strOrderBy

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataTableSort = New clsRalbetoDtUnitOfMeasure
                    sdaAdapter.Fill(GetDataTableSort)
                End Using

            End Using

        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataTable: " & _
                                           "Error retrieving data from table """ & _
                                           "UnitOfMeasure" & """: " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Loads every row with no filter into the "UnitOfMeasure" table of a new typed DataSet. A call
    ''' with only a connection and a transaction binds to this overload rather than the ParamArray
    ''' one, and both build the same query.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsUnitOfMeasure
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                     "[UnitOfMeasureID], " & _
                     "[UnitOfMeasureDescription], " & _
                     "[UnitOfMeasureActive] " & _
                     "FROM [UnitOfMeasure]"

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSet = New clsRalbetoDsUnitOfMeasure
                    ' The table name routes the result into the DataSet table called
                    ' "UnitOfMeasure". DataAdapter.Fill uses that table if the DataSet already has
                    ' it and creates it otherwise.
                    sdaAdapter.Fill(GetDataSet, "UnitOfMeasure")
                End Using

            End Using

        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: " & _
                                           "Error retrieving data from table """ & _
                                           "UnitOfMeasure" & """: " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Loads the whole table in the validated order. Nothing or an empty sort string throws before
    ''' a command is created.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsUnitOfMeasure
        Try
            Dim strSQL As String

            CheckOrderBy(strOrderBy)
            strSQL = "SELECT " & _
                     "[UnitOfMeasureID], " & _
                     "[UnitOfMeasureDescription], " & _
                     "[UnitOfMeasureActive] " & _
                     "FROM [UnitOfMeasure] " & _
                     "ORDER BY " & strOrderBy

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSetSort = New clsRalbetoDsUnitOfMeasure
                    sdaAdapter.Fill(GetDataSetSort, "UnitOfMeasure")
                End Using

            End Using

        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: " & _
                                           "Error retrieving data from table """ & _
                                           "UnitOfMeasure" & """: " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Unlike the Like variants, this overload always compares with "=", even for String values. A
    ''' description of "kg%" therefore matches only the literal text "kg%".
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsUnitOfMeasure
        Try

            Dim strSQL As String
            Dim spCurrent As SqlClient.SqlParameter
            Dim aiParams As New List(Of String)

            strSQL = "SELECT " & _
                     "[UnitOfMeasureID], " & _
                     "[UnitOfMeasureDescription], " & _
                     "[UnitOfMeasureActive] " & _
                     "FROM [UnitOfMeasure]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Example: the parameters "@UnitOfMeasureActive" and "@UnitOfMeasureID" give
                ' "WHERE [UnitOfMeasureActive] = @UnitOfMeasureActive AND [UnitOfMeasureID] =
                ' @UnitOfMeasureID".
                aiParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"}) & "] = " & spCurrent.ParameterName)
            Next spCurrent

            If aiParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aiParams.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSet = New clsRalbetoDsUnitOfMeasure
                    ' The rows go into a fresh DataSet, so nothing from an earlier call is merged
                    ' in.
                    sdaAdapter.Fill(GetDataSet, "UnitOfMeasure")
                End Using

            End Using

        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: " & _
                                           "Error retrieving data from table """ & _
                                           "UnitOfMeasure" & """: " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match filter, as in the ParamArray GetDataSet, followed by the validated ORDER BY. The
    ''' WHERE clause is finished before the sort text is checked.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal stTransaction As SqlClient.SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsUnitOfMeasure
        Try

            Dim strSQL As String
            Dim spCurrent As SqlClient.SqlParameter
            Dim aiParams As New List(Of String)

            strSQL = "SELECT " & _
                     "[UnitOfMeasureID], " & _
                     "[UnitOfMeasureDescription], " & _
                     "[UnitOfMeasureActive] " & _
                     "FROM [UnitOfMeasure]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                aiParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"}) & "] = " & spCurrent.ParameterName)
            Next spCurrent

            If aiParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aiParams.ToArray, " AND ")
            End If

            CheckOrderBy(strOrderBy)
            ' ORDER BY has to come after WHERE in the statement, which is why it is appended last.
            strSQL &= " ORDER BY " & strOrderBy

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSetSort = New clsRalbetoDsUnitOfMeasure
                    sdaAdapter.Fill(GetDataSetSort, "UnitOfMeasure")
                End Using

            End Using

        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: " & _
                                           "Error retrieving data from table """ & _
                                           "UnitOfMeasure" & """: " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' DataSet counterpart of GetDataTableLike: String values are compared with LIKE, all other
    ''' values with "=", and the results land in the "UnitOfMeasure" table of a new DataSet.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
                                          ByVal stTransaction As SqlClient.SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsUnitOfMeasure
        Try

            Dim strSQL As String
            Dim spCurrent As SqlClient.SqlParameter
            Dim aiParams As New List(Of String)

            strSQL = "SELECT " & _
                     "[UnitOfMeasureID], " & _
                     "[UnitOfMeasureDescription], " & _
                     "[UnitOfMeasureActive] " & _
                     "FROM [UnitOfMeasure]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                ElseIf TypeOf spCurrent.Value Is String Then
                    ' The caller supplies any % or _ wildcards inside the parameter value; nothing
                    ' here adds them.
                    aiParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    aiParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"}) & "] = " & spCurrent.ParameterName)
                End If
            Next spCurrent

            If aiParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aiParams.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSetLike = New clsRalbetoDsUnitOfMeasure
                    sdaAdapter.Fill(GetDataSetLike, "UnitOfMeasure")
                End Using

            End Using

        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: " & _
                                           "Error retrieving data from table """ & _
                                           "UnitOfMeasure" & """: " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Combines the Like filter with a validated ORDER BY and returns a new DataSet. With no
    ''' parameters it returns the whole table, sorted.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                              ByVal scConnection As SqlClient.SqlConnection, _
                                              ByVal stTransaction As SqlClient.SqlTransaction, _
                                              ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsUnitOfMeasure
        Try

            Dim strSQL As String
            Dim spCurrent As SqlClient.SqlParameter
            Dim aiParams As New List(Of String)

            strSQL = "SELECT " & _
                     "[UnitOfMeasureID], " & _
                     "[UnitOfMeasureDescription], " & _
                     "[UnitOfMeasureActive] " & _
                     "FROM [UnitOfMeasure]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                ElseIf TypeOf spCurrent.Value Is String Then
                    aiParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    aiParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"}) & "] = " & spCurrent.ParameterName)
                End If
            Next spCurrent

            If aiParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aiParams.ToArray, " AND ")
            End If

            ' This validation runs after the parameter loop, so a parameter name error is reported
            ' first.
            CheckOrderBy(strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSetLikeSort = New clsRalbetoDsUnitOfMeasure
                    sdaAdapter.Fill(GetDataSetLikeSort, "UnitOfMeasure")
                End Using

            End Using

        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: " & _
                                           "Error retrieving data from table """ & _
                                           "UnitOfMeasure" & """: " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' An Int32 argument makes VB choose this overload over the ParamArray one, because an integer
    ''' does not convert to SqlParameter.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                      ByVal intUnitOfMeasureID As System.Int32) As clsRalbetoDsUnitOfMeasure
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                     "[UnitOfMeasureID], " & _
                     "[UnitOfMeasureDescription], " & _
                     "[UnitOfMeasureActive] " & _
                     "FROM [UnitOfMeasure] " & _
                     "WHERE [UnitOfMeasureID] = @UnitOfMeasureID"

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' The value always goes through the parameter and never into the SQL text.
                scmCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetDataSet = New clsRalbetoDsUnitOfMeasure
                    sdaAdapter.Fill(GetDataSet, "UnitOfMeasure")
                End Using

            End Using

        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetDataSet: " & _
                                           "Error retrieving data from table """ & _
                                           "UnitOfMeasure" & """: " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Builds the same query and returns the same DataSet type as GetDataSet(Int32). The DataSet
    ''' may hold zero rows, so callers must check the row count before reading a row.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal stTransaction As SqlClient.SqlTransaction, _
                                     ByVal intUnitOfMeasureID As System.Int32) As clsRalbetoDsUnitOfMeasure
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                     "[UnitOfMeasureID], " & _
                     "[UnitOfMeasureDescription], " & _
                     "[UnitOfMeasureActive] " & _
                     "FROM [UnitOfMeasure] " & _
                     "WHERE [UnitOfMeasureID] = @UnitOfMeasureID"

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                ' The Int32 is bound as a parameter, matching the @UnitOfMeasureID placeholder in
                ' the text above.
                scmCommand.Parameters.AddWithValue("@UnitOfMeasureID", intUnitOfMeasureID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecord = New clsRalbetoDsUnitOfMeasure
                    sdaAdapter.Fill(GetRecord, "UnitOfMeasure")
                End Using

            End Using

        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetRecord: " & _
                                           "Error retrieving data from table """ & _
                                           "UnitOfMeasure" & """: " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match filter built from the parameter names. Nothing here limits the result to one
    ''' row, so every matching row is returned, and with no parameters that is the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal stTransaction As SqlClient.SqlTransaction, _
                                     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsUnitOfMeasure
        Try

            Dim strSQL As String
            Dim spCurrent As SqlClient.SqlParameter
            Dim aiParams As New List(Of String)

            strSQL = "SELECT " & _
                     "[UnitOfMeasureID], " & _
                     "[UnitOfMeasureDescription], " & _
                     "[UnitOfMeasureActive] " & _
                     "FROM [UnitOfMeasure]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' Every value is compared with "=" whatever its type, unlike GetRecordLike.
                aiParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"}) & "] = " & spCurrent.ParameterName)
            Next spCurrent

            If aiParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aiParams.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecord = New clsRalbetoDsUnitOfMeasure
                    sdaAdapter.Fill(GetRecord, "UnitOfMeasure")
                End Using

            End Using

        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetRecord: " & _
                                           "Error retrieving data from table """ & _
                                           "UnitOfMeasure" & """: " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Same as GetRecord with parameters, except that String values are matched with LIKE; several
    ''' rows can match.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                                         ByVal stTransaction As SqlClient.SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsUnitOfMeasure
        Try

            Dim strSQL As String
            Dim spCurrent As SqlClient.SqlParameter
            Dim aiParams As New List(Of String)

            strSQL = "SELECT " & _
                     "[UnitOfMeasureID], " & _
                     "[UnitOfMeasureDescription], " & _
                     "[UnitOfMeasureActive] " & _
                     "FROM [UnitOfMeasure]"

            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                ElseIf TypeOf spCurrent.Value Is String Then
                    ' A pattern such as "k%" can match many descriptions, so the DataSet may hold
                    ' more than one row.
                    aiParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    aiParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"}) & "] = " & spCurrent.ParameterName)
                End If
            Next spCurrent

            If aiParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aiParams.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    GetRecordLike = New clsRalbetoDsUnitOfMeasure
                    ' The result goes into the "UnitOfMeasure" table of a fresh DataSet, as in the
                    ' other DataSet methods.
                    sdaAdapter.Fill(GetRecordLike, "UnitOfMeasure")
                End Using

            End Using

        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.GetRecord: " & _
                                           "Error retrieving data from table """ & _
                                           "UnitOfMeasure" & """: " & excError.Message, excError)
        End Try

    End Function

    ''' <summary>
    ''' Opens its own connection from Connection.RalbetoConnectionString and runs with no
    ''' transaction, so it cannot see uncommitted changes made in a caller's transaction. Rows are
    ''' added to the caller's DataSet under "UnitOfMeasure". If that table has a primary key,
    ''' DataAdapter.Fill updates rows whose key already exists instead of duplicating them; without
    ''' a key, repeated calls append duplicate rows.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                     "[UnitOfMeasureID], " & _
                     "[UnitOfMeasureDescription], " & _
                     "[UnitOfMeasureActive] " & _
                     "FROM [UnitOfMeasure]"

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' The connection is opened here because it is created locally, unlike the other
                ' methods, which rely on the caller's connection.
                scConnection.Open()
                Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scmCommand.CommandTimeout = 15
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        ' The caller's DataSet is filled in place, so rows already in it are kept.
                        sdaAdapter.Fill(dsDataSet, "UnitOfMeasure")
                    End Using
                End Using
                ' When an exception occurs this line is skipped, but leaving the Using block still
                ' disposes the connection, which closes it.
                scConnection.Close()
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            ' Wrapped like the other methods, with the prefix "Fill" and the original error kept
            ' as the inner exception.
            Throw New ApplicationException("clsRalbetoDbUnitOfMeasure.Fill: " & _
                                           "Error retrieving data from table """ & _
                                           "UnitOfMeasure" & """: " & excError.Message, excError)
        End Try
    End Sub

#End Region

End Class
