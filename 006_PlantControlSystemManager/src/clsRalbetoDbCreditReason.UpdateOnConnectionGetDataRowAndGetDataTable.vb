' Reads and updates rows of the CreditReason table with ADO.NET, returning them as the typed
' clsRalbetoDtCreditReason table or its first clsRalbetoDrCreditReason row. The Update overloads
' run on a connection, and optionally a transaction, that the caller supplies and keeps open.
' Every read opens and closes its own connection from
' modGlobals.Connection.RalbetoConnectionString. Filtered overloads turn each SqlParameter name
' into a column test, so a parameter named @X both names column [X] and carries its value. Sorted
' overloads pass their ORDER BY text through IsValidOrderBy first, and each Update and Get method
' wraps any failure except a thread abort in an ApplicationException naming the method and table.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsRalbetoDbCreditReason

    ' Update RALBETO Record
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intCreditReasonID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        ' Updates only the columns named by aspParams on the row whose ID equals
        ' intCreditReasonID, with no transaction. The caller must pass an open connection, because
        ' this method never opens or closes it.
        Try
            ' Declare variables
            Dim strSql As String
            ' Collects one "[Column] = @Column" assignment per parameter. Joined with ", ", these
            ' form the SET list.
            Dim strFields As New List(Of String)

            ' Check for missing parameter 
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' cannot serve as both the column name and the placeholder, so
                ' it is rejected. The throw is inside the Try, so the caller receives it wrapped
                ' again in the Update error message.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TrimStart removes only leading '@' characters, so @CreditReasonDescription
                ' yields "[CreditReasonDescription] = @CreditReasonDescription". With an empty
                ' aspParams the list stays empty and the SET clause has no assignments. The server
                ' then rejects the statement, and the caller receives the wrapped
                ' ApplicationException.
                strFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Create UPDATE command
            strSql = "UPDATE [CreditReason] " & _
                "SET " & String.Join(", ", strFields.ToArray) & " " & _
                "WHERE [" & FieldNameCreditReasonID & "] = @" & FieldNameCreditReasonID

            ' Create command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

                ' Create parameters
                scCommand.CommandTimeout = 15
                ' The key parameter is added before the caller's parameters and feeds the WHERE
                ' placeholder. The row count from ExecuteNonQuery is not read, so an ID with no
                ' matching row finishes without an error.
                scCommand.Parameters.Add("@" & FieldNameCreditReasonID, SqlDbType.Int).Value = intCreditReasonID
                scCommand.Parameters.AddRange(aspParams)

                ' Execute command
                scCommand.ExecuteNonQuery()

            End Using

        Catch eThreadAbort As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so the general handler below does not turn it into
            ' an ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other failure, including the '@' check above, is wrapped with the method and
            ' table named, and the original is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbCreditReason.Update: Error updating record in table ""CreditReason"": " & ex.Message, ex)
        End Try
    End Sub

    ' Update RALBETO Record
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCreditReasonID As Integer, ByVal strCreditReasonDescription As String, ByVal blnCreditReasonActive As Boolean)
        ' Overwrites both the description and the active flag of one row inside stTransaction. The
        ' transaction must belong to scConnection, and the caller owns both, so commit or rollback
        ' happens outside this method.
        Try
            ' Declare variables
            Dim strSql As String

            ' Create UPDATE command
            strSql = "UPDATE [CreditReason] " & _
                "SET [" & FieldNameCreditReasonDescription & "] = @" & FieldNameCreditReasonDescription & ", " & _
                "[" & FieldNameCreditReasonActive & "] = @" & FieldNameCreditReasonActive & " " & _
                "WHERE [" & FieldNameCreditReasonID & "] = @" & FieldNameCreditReasonID

            ' Create command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Create parameters
                scCommand.CommandTimeout = 15
                ' The ID selects the row, and the other two values are always written. A caller
                ' changing only one field must still pass the current value of the other.
                scCommand.Parameters.Add("@" & FieldNameCreditReasonID, SqlDbType.Int).Value = intCreditReasonID
                ' VarChar is set without a size, so SqlParameter infers the length from the string
                ' value supplied.
                scCommand.Parameters.Add("@" & FieldNameCreditReasonDescription, SqlDbType.VarChar).Value = strCreditReasonDescription
                ' The Boolean is sent as SQL bit, so True stores 1 and False stores 0.
                scCommand.Parameters.Add("@" & FieldNameCreditReasonActive, SqlDbType.Bit).Value = blnCreditReasonActive

                ' Execute command
                scCommand.ExecuteNonQuery()

            End Using

        Catch eThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Update: Error updating record in table ""CreditReason"": " & ex.Message, ex)
        End Try
    End Sub

    ' Update RALBETO Record
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrCreditReason)
        ' Runs the same statement as the value overload, but reads all three values from drRow by
        ' the field-name constants. The row's own ID column therefore picks the record that
        ' receives its description and active flag.
        Try
            ' Declare variables
            Dim strSql As String

            ' Create UPDATE command
            strSql = "UPDATE [CreditReason] " & _
                "SET [" & FieldNameCreditReasonDescription & "] = @" & FieldNameCreditReasonDescription & ", " & _
                "[" & FieldNameCreditReasonActive & "] = @" & FieldNameCreditReasonActive & " " & _
                "WHERE [" & FieldNameCreditReasonID & "] = @" & FieldNameCreditReasonID

            ' Create command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Create parameters
                scCommand.CommandTimeout = 15
                ' Values are passed as read from the row, with no conversion in this method, so
                ' the column contents must fit Int, VarChar and Bit.
                scCommand.Parameters.Add("@" & FieldNameCreditReasonID, SqlDbType.Int).Value = drRow(FieldNameCreditReasonID)
                scCommand.Parameters.Add("@" & FieldNameCreditReasonDescription, SqlDbType.VarChar).Value = drRow(FieldNameCreditReasonDescription)
                scCommand.Parameters.Add("@" & FieldNameCreditReasonActive, SqlDbType.Bit).Value = drRow(FieldNameCreditReasonActive)

                ' Execute command
                scCommand.ExecuteNonQuery()

            End Using

        Catch eThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Update: Error updating record in table ""CreditReason"": " & ex.Message, ex)
        End Try
    End Sub

    ' Update RALBETO Record
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCreditReasonID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        ' Transactional form of the column-list update. It builds the SET and WHERE clauses the
        ' same way, but enlists the command in stTransaction, which must belong to scConnection.
        Try
            ' Declare variables
            Dim strSql As String
            Dim strFields As New List(Of String)

            ' Check for missing parameter 
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only leading '@' is removed, so @CreditReasonActive gives "[CreditReasonActive]
                ' = @CreditReasonActive".
                strFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Create UPDATE command
            strSql = "UPDATE [CreditReason] " & _
                "SET " & String.Join(", ", strFields.ToArray) & " " & _
                "WHERE [" & FieldNameCreditReasonID & "] = @" & FieldNameCreditReasonID

            ' Create command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Create parameters
                scCommand.CommandTimeout = 15
                scCommand.Parameters.Add("@" & FieldNameCreditReasonID, SqlDbType.Int).Value = intCreditReasonID
                ' The caller's parameter objects are added as given, so their SqlDbType and Value
                ' decide how each SET value is sent.
                scCommand.Parameters.AddRange(aspParams)

                ' Execute command
                scCommand.ExecuteNonQuery()

            End Using

        Catch eThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.Update: Error updating record in table ""CreditReason"": " & ex.Message, ex)
        End Try
    End Sub

    ' Get RALBETO Data Row
    Friend Shared Function GetDataRow() As clsRalbetoDrCreditReason
        ' Starts as Nothing and stays Nothing when the query returns no rows, which lets the
        ' caller tell that no row exists. The query reads the whole table with no ORDER BY, so it
        ' does not fix which row comes first.
        Dim drRow As clsRalbetoDrCreditReason = Nothing
        Try
            ' Declare variables
            Dim strSql As String = "SELECT [" & FieldNameCreditReasonID & "], [" & FieldNameCreditReasonDescription & "], [" & FieldNameCreditReasonActive & "] " & _
                "FROM [CreditReason]"

            ' Open connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' This method owns the connection. The Using block disposes it even when Fill
                ' throws.
                scConnection.Open()

                ' Create command
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    ' CommandTimeout is in seconds. A query running longer raises an exception,
                    ' which the Catch below wraps.
                    scCommand.CommandTimeout = 15

                    ' Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As New clsRalbetoDtCreditReason
                            ' Fill loads the result into the typed table. The selected column
                            ' names are the same field-name constants the typed row is read by
                            ' later.
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' The first row is cast to the typed row class and kept after the
                                ' table's Using block ends. Any later rows are dropped.
                                drRow = CType(dtTable.Rows(0), clsRalbetoDrCreditReason)
                            End If
                        End Using
                    End Using

                End Using

                ' Close is called explicitly on success. On the error path, disposal at End Using
                ' closes the connection.
                scConnection.Close()
            End Using

        Catch eThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataRow: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)
        End Try
        ' Reached only when no exception occurred, since every Catch rethrows.
        Return drRow
    End Function

    ' Get RALBETO Data Row
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCreditReason
        ' Returns the first row that passes every parameter test, or Nothing when none match.
        Dim drRow As clsRalbetoDrCreditReason = Nothing
        Try
            ' Declare variables
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim strFields As New List(Of String)

            ' Create SELECT command
            strSql = "SELECT [" & FieldNameCreditReasonID & "], [" & FieldNameCreditReasonDescription & "], [" & FieldNameCreditReasonActive & "] " & _
                "FROM [CreditReason]"

            ' Check for missing parameter 
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' at both ends, so @CreditReasonID gives "[CreditReasonID] =
                ' @CreditReasonID".
                strFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strFields.Count > 0 Then
                ' Tests are joined with AND, so every parameter must match. For example,
                ' @CreditReasonActive and @CreditReasonID give "WHERE [CreditReasonActive] =
                ' @CreditReasonActive AND [CreditReasonID] = @CreditReasonID". With no parameters
                ' the WHERE is omitted and the first row of the whole table is returned.
                strSql = strSql & " WHERE " & Join(strFields.ToArray, " AND ")
            End If

            ' Open connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create command
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The same objects that named the columns supply the values, so each WHERE
                    ' placeholder is matched by the parameter that produced it.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As New clsRalbetoDtCreditReason
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsRalbetoDrCreditReason)
                            End If
                        End Using
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch eThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataRow: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)
        End Try
        Return drRow
    End Function

    ' Get RALBETO Data Row using LIKE for strings
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCreditReason
        ' Works like the parameter lookup above, except that string values are compared with LIKE.
        ' Returns the first matching row, or Nothing.
        Dim drRow As clsRalbetoDrCreditReason = Nothing
        Try
            ' Declare variables
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim strFields As New List(Of String)

            ' Create SELECT command
            strSql = "SELECT [" & FieldNameCreditReasonID & "], [" & FieldNameCreditReasonDescription & "], [" & FieldNameCreditReasonActive & "] " & _
                "FROM [CreditReason]"

            ' Check for missing parameter 
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value. A String becomes a LIKE test,
                ' and anything else, such as an Integer, Boolean or DBNull, becomes an equality
                ' test. No wildcards are added: "Dam%" matches descriptions starting with Dam,
                ' while "Damage" with no wildcard behaves like an equality test.
                If TypeOf spParam.Value Is String Then
                    strFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strFields.Count > 0 Then
                strSql = strSql & " WHERE " & Join(strFields.ToArray, " AND ")
            End If

            ' Open connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create command
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    ' Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As New clsRalbetoDtCreditReason
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsRalbetoDrCreditReason)
                            End If
                        End Using
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch eThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataRow: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)
        End Try
        Return drRow
    End Function

    ' Get RALBETO Data Row
    Friend Shared Function GetDataRow(ByVal intCreditReasonID As Integer) As clsRalbetoDrCreditReason
        ' Looks up by ID alone. The result is the first row returned, or Nothing when no row has
        ' that ID.
        Dim drRow As clsRalbetoDrCreditReason = Nothing
        Try
            ' Declare variables
            Dim strSql As String = "SELECT [" & FieldNameCreditReasonID & "], [" & FieldNameCreditReasonDescription & "], [" & FieldNameCreditReasonActive & "] " & _
                "FROM [CreditReason] " & _
                "WHERE [" & FieldNameCreditReasonID & "] = @" & FieldNameCreditReasonID

            ' Open connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create command
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer argument, giving an int
                    ' parameter for the WHERE placeholder.
                    scCommand.Parameters.AddWithValue("@" & FieldNameCreditReasonID, intCreditReasonID)

                    ' Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As New clsRalbetoDtCreditReason
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drRow = CType(dtTable.Rows(0), clsRalbetoDrCreditReason)
                            End If
                        End Using
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch eThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataRow: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)
        End Try
        Return drRow
    End Function

    ' Get RALBETO Data Table
    Friend Shared Function GetDataTable() As clsRalbetoDtCreditReason
        ' Returns every row of CreditReason in a new typed table. An empty table in the database
        ' gives a table with zero rows, not Nothing. The table is not disposed here, so the caller
        ' owns it.
        Dim dtTable As clsRalbetoDtCreditReason
        Try
            ' Declare variables
            Dim strSql As String = "SELECT [" & FieldNameCreditReasonID & "], [" & FieldNameCreditReasonDescription & "], [" & FieldNameCreditReasonActive & "] " & _
                "FROM [CreditReason]"

            ' Open connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create command
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    ' Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The table is created inside the adapter block but outlives it, because
                        ' it is the return value.
                        dtTable = New clsRalbetoDtCreditReason
                        sdaAdapter.Fill(dtTable)
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch eThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ' Get RALBETO Data Table sorted
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtCreditReason
        ' Returns all rows ordered by strOrderBy, which is checked before any SQL is built or any
        ' connection is opened.
        Dim dtTable As clsRalbetoDtCreditReason
        Try
            ' Check sort order
            If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' Declare variables
            Dim strSql As String = "SELECT [" & FieldNameCreditReasonID & "], [" & FieldNameCreditReasonDescription & "], [" & FieldNameCreditReasonActive & "] " & _
                "FROM [CreditReason] " & _
                "ORDER BY " & strOrderBy

            ' Open connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create command
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    ' Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtTable = New clsRalbetoDtCreditReason
                        sdaAdapter.Fill(dtTable)
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch eThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ' Get RALBETO Data Table
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCreditReason
        ' Returns all rows that meet every equality test built from aspParams. With no parameters
        ' the whole table is returned.
        Dim dtTable As clsRalbetoDtCreditReason
        Try
            ' Declare variables
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim strFields As New List(Of String)

            ' Create SELECT command
            strSql = "SELECT [" & FieldNameCreditReasonID & "], [" & FieldNameCreditReasonDescription & "], [" & FieldNameCreditReasonActive & "] " & _
                "FROM [CreditReason]"

            ' Check for missing parameter 
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Every parameter is tested with "=" whatever the type of its value, unlike the
                ' LIKE variants.
                strFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strFields.Count > 0 Then
                strSql = strSql & " WHERE " & Join(strFields.ToArray, " AND ")
            End If

            ' Open connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create command
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    ' Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtTable = New clsRalbetoDtCreditReason
                        sdaAdapter.Fill(dtTable)
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch eThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ' Get RALBETO Data Table sorted
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCreditReason
        ' Filters the same way as the parameter table lookup, then orders the result. The sort is
        ' appended last because ORDER BY must follow WHERE.
        Dim dtTable As clsRalbetoDtCreditReason
        Try
            ' Declare variables
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim strFields As New List(Of String)

            ' Create SELECT command
            strSql = "SELECT [" & FieldNameCreditReasonID & "], [" & FieldNameCreditReasonDescription & "], [" & FieldNameCreditReasonActive & "] " & _
                "FROM [CreditReason]"

            ' Check for missing parameter 
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If strFields.Count > 0 Then
                strSql = strSql & " WHERE " & Join(strFields.ToArray, " AND ")
            End If

            ' Check sort order
            If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' The check runs after the WHERE is built but before the connection opens, so a
            ' rejected sort order makes no database call. For example, "CreditReasonActive DESC,
            ' [CreditReasonDescription]" with @CreditReasonActive gives "... WHERE
            ' [CreditReasonActive] = @CreditReasonActive ORDER BY CreditReasonActive DESC,
            ' [CreditReasonDescription]".
            strSql = strSql & " ORDER BY " & strOrderBy

            ' Open connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create command
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    ' Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtTable = New clsRalbetoDtCreditReason
                        sdaAdapter.Fill(dtTable)
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch eThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ' Get RALBETO Data Table using LIKE for strings
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCreditReason
        ' Returns every row that passes all tests, using LIKE for string values and "=" for any
        ' other value.
        Dim dtTable As clsRalbetoDtCreditReason
        Try
            ' Declare variables
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim strFields As New List(Of String)

            ' Create SELECT command
            strSql = "SELECT [" & FieldNameCreditReasonID & "], [" & FieldNameCreditReasonDescription & "], [" & FieldNameCreditReasonActive & "] " & _
                "FROM [CreditReason]"

            ' Check for missing parameter 
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' A numeric string passed for an ID column still gets LIKE, because only the
                    ' type of Value decides, not the type of the column.
                    strFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strFields.Count > 0 Then
                strSql = strSql & " WHERE " & Join(strFields.ToArray, " AND ")
            End If

            ' Open connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create command
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    ' Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtTable = New clsRalbetoDtCreditReason
                        sdaAdapter.Fill(dtTable)
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch eThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ' Get RALBETO Data Table using LIKE for strings, sorted
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCreditReason
        ' Combines the LIKE filtering with a validated ORDER BY appended after the WHERE.
        Dim dtTable As clsRalbetoDtCreditReason
        Try
            ' Declare variables
            Dim strSql As String
            Dim spParam As SqlParameter
            Dim strFields As New List(Of String)

            ' Create SELECT command
            strSql = "SELECT [" & FieldNameCreditReasonID & "], [" & FieldNameCreditReasonDescription & "], [" & FieldNameCreditReasonActive & "] " & _
                "FROM [CreditReason]"

            ' Check for missing parameter 
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    strFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strFields.Count > 0 Then
                strSql = strSql & " WHERE " & Join(strFields.ToArray, " AND ")
            End If

            ' Check sort order
            If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' For example, "CreditReasonDescription" with @CreditReasonDescription = "A%" gives
            ' "... WHERE [CreditReasonDescription] LIKE @CreditReasonDescription ORDER BY
            ' CreditReasonDescription".
            strSql = strSql & " ORDER BY " & strOrderBy

            ' Open connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create command
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)

                    ' Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtTable = New clsRalbetoDtCreditReason
                        sdaAdapter.Fill(dtTable)
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch eThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ' Get RALBETO Data Table
    Friend Shared Function GetDataTable(ByVal intCreditReasonID As Integer) As clsRalbetoDtCreditReason
        ' Returns a typed table holding the rows with that ID. When none exist, the table has zero
        ' rows rather than being Nothing.
        Dim dtTable As clsRalbetoDtCreditReason
        Try
            ' Declare variables
            Dim strSql As String = "SELECT [" & FieldNameCreditReasonID & "], [" & FieldNameCreditReasonDescription & "], [" & FieldNameCreditReasonActive & "] " & _
                "FROM [CreditReason] " & _
                "WHERE [" & FieldNameCreditReasonID & "] = @" & FieldNameCreditReasonID

            ' Open connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Create command
                Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@" & FieldNameCreditReasonID, intCreditReasonID)

                    ' Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtTable = New clsRalbetoDtCreditReason
                        sdaAdapter.Fill(dtTable)
                    End Using

                End Using

                scConnection.Close()
            End Using

        Catch eThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditReason.GetDataTable: Error retrieving data from table ""CreditReason"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ' Check that a sort order only holds column names with ASC or DESC
    Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean
        ' Pattern for one sort item: a word, optionally in brackets, optionally followed by a dot
        ' and a second such word, then optionally whitespace and ASC or DESC. \w covers only
        ' letters, digits and underscore, so spaces inside brackets, parentheses, quotes and
        ' semicolons all fail.
        Const strColumn As String = "\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?"
        ' The anchors require the whole string to be items separated by commas, with whitespace
        ' allowed around them, and IgnoreCase accepts forms such as asc or Desc. Nothing and empty
        ' text return False, because an item needs at least one word character. For example,
        ' "[CreditReasonID] desc, CreditReasonDescription" returns True, while "CreditReasonID
        ' DESC;" returns False because of the trailing semicolon.
        Return strOrderBy IsNot Nothing AndAlso Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", RegexOptions.IgnoreCase)
    End Function

End Class
