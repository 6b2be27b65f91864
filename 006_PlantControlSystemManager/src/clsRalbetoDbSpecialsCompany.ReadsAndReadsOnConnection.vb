Option Explicit On


Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsRalbetoDbSpecialsCompany

    '------------------------------------------------------------------------------------------
    '   GetDataSet(...)
    '
    '   This function returns a DataSet that contains the result set returned by the
    '   SELECT statement that restricts the search using the SpecialID and 
    '   CompanyID field values.
    '
    '------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal intSpecialID As Integer _
                                      , ByVal intCompanyID As Integer _
                                      ) As clsRalbetoDsSpecialsCompany

        ' This method owns its connection: it opens it itself, and End Using releases it even when
        ' Fill throws. Both key columns are filtered, so only rows with this exact SpecialID and
        ' CompanyID pair come back.
        Try
            Dim strSelect As String
            strSelect = "SELECT " _
                & "[SpecialID]" _
                & ", [CompanyID]" _
                & " FROM [SpecialsCompany]" _
                & " WHERE [SpecialID] = @SpecialID" _
                & " AND [CompanyID] = @CompanyID"

            ' Get a connection.
            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection.
                sqlConnection.Open()

                ' Set up the command object used to execute the SELECT statement
                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)

                    ' Set the command timeout
                    sqlCommand.CommandTimeout = 15

                    ' Set up the parameters collection
                    With sqlCommand.Parameters
                        ' AddWithValue infers SqlDbType.Int from the Integer arguments, so both
                        ' comparisons are integer to integer.
                        .AddWithValue("@SpecialID", intSpecialID)
                        .AddWithValue("@CompanyID", intCompanyID)
                    End With

                    ' Set up the data adapter.
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        ' Create the RalbetoDsSpecialsCompany DataSet and use the data adapter
                        ' to fill it with data.
                        GetDataSet = New clsRalbetoDsSpecialsCompany
                        ' GetDataSet is created before Fill, so no match yields an empty DataSet
                        ' rather than Nothing. Rows go into the DataSet table named
                        ' "SpecialsCompany", and Fill adds a table of that name if none exists. A
                        ' query running past the 15-second CommandTimeout fails here with a
                        ' SqlException.
                        sqlDataAdapter.Fill(GetDataSet, "SpecialsCompany")

                    End Using
                End Using

                ' End the connection
                sqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' This gets thrown when closing tabs - just rethrow
            Throw

        Catch ex As Exception
            ' Every failure, whether connecting, timing out or a SQL error, reaches the caller as
            ' ApplicationException. It carries the method prefix, and the original exception is
            ' kept as InnerException. ThreadAbortException is caught above this one and rethrown
            ' unwrapped. Visual Basic uses the first matching Catch, so that clause must stay
            ' above Catch ex As Exception.
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

    End Function


    '------------------------------------------------------------------------------------------
    '   GetDataSetSort(...)
    '
    '   This function returns a DataSet that contains the result set returned by the
    '   SELECT statement that restricts the search using the SpecialID and 
    '   CompanyID field values.
    '
    '------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
                                          , ByVal intSpecialID As Integer _
                                          , ByVal intCompanyID As Integer _
                                          ) As clsRalbetoDsSpecialsCompany

        ' Same key filter as GetDataSet, plus a caller-supplied sort. Column names cannot be
        ' passed as parameter values, so strOrderBy is pasted into the SQL text. The pattern check
        ' below is the only thing in this method that limits what that text may contain.
        Try
            ' Only allow column names, brackets, commas and sort keywords in the ORDER BY clause
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
                ' Reached when strOrderBy holds anything other than column names, each with an
                ' optional ASC or DESC. For example, "[CompanyID] DESC, SpecialID" passes, while
                ' a semicolon, quote, dash or parenthesis fails. Nothing is treated as empty
                ' text, so it passes the pattern. The throw is caught by the general Catch
                ' below, so the caller sees "clsRalbetoDbSpecialsCompany.GetDataSet: Error
                ' retrieving data from table "SpecialsCompany": Invalid ORDER BY clause: ...".
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            Dim strSelect As String
            ' The WHERE clause fixes both key columns, so the sort only orders rows that share
            ' this SpecialID and CompanyID.
            strSelect = "SELECT " _
                & "[SpecialID]" _
                & ", [CompanyID]" _
                & " FROM [SpecialsCompany]" _
                & " WHERE [SpecialID] = @SpecialID" _
                & " AND [CompanyID] = @CompanyID" _
                & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Get a connection.
            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection.
                sqlConnection.Open()

                ' Set up the command object used to execute the SELECT statement
                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)

                    ' Set the command timeout
                    sqlCommand.CommandTimeout = 15

                    ' Set up the parameters collection
                    With sqlCommand.Parameters
                        .AddWithValue("@SpecialID", intSpecialID)
                        .AddWithValue("@CompanyID", intCompanyID)
                    End With

                    ' Set up the data adapter.
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        ' Create the RalbetoDsSpecialsCompany DataSet and use the data adapter
                        ' to fill it with data.
                        GetDataSetSort = New clsRalbetoDsSpecialsCompany
                        ' A column in strOrderBy that does not exist passes the pattern check but
                        ' fails here as a SqlException, which is wrapped below.
                        sqlDataAdapter.Fill(GetDataSetSort, "SpecialsCompany")

                    End Using
                End Using

                ' End the connection
                sqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' This gets thrown when closing tabs - just rethrow
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

    End Function


    '------------------------------------------------------------------------------------------
    '   GetRecord(...)
    '   Overload 1
    '
    '   This function returns a DataSet containing the record of the SpecialsCompany
    '   table having the unique key field values passed as arguments.
    '
    '------------------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal intSpecialID As Integer _
                                     , ByVal intCompanyID As Integer _
                                     ) As clsRalbetoDsSpecialsCompany

        ' Runs the same statement as GetDataSet. When no row has this SpecialID and CompanyID, the
        ' returned DataSet is empty, not Nothing.
        Try
            Dim strSelect As String
            strSelect = "SELECT " _
                & "[SpecialID]" _
                & ", [CompanyID]" _
                & " FROM [SpecialsCompany]" _
                & " WHERE [SpecialID] = @SpecialID" _
                & " AND [CompanyID] = @CompanyID"

            ' Get a connection.
            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection.
                sqlConnection.Open()

                ' Set up the command object used to execute the SELECT statement
                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)

                    ' Set the command timeout
                    sqlCommand.CommandTimeout = 15

                    ' Set up the parameters collection
                    With sqlCommand.Parameters
                        .AddWithValue("@SpecialID", intSpecialID)
                        .AddWithValue("@CompanyID", intCompanyID)
                    End With

                    ' Set up the data adapter
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        ' Create the clsRalbetoDsSpecialsCompany DataSet and use the data adapter
                        ' to fill it with data.
                        GetRecord = New clsRalbetoDsSpecialsCompany
                        ' The DataSet table name must stay "SpecialsCompany" to match the other
                        ' fill methods in this class.
                        sqlDataAdapter.Fill(GetRecord, "SpecialsCompany")

                    End Using
                End Using

                ' End the connection.
                sqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' This gets thrown when closing tabs - just rethrow
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetRecord: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

    End Function


    '------------------------------------------------------------------------------------------
    '   GetRecord(...)
    '   Overload 2
    '
    '   This function returns a DataSet containing the record of the SpecialsCompany
    '   table having the field values passed in the aspParams array.
    '
    '------------------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecialsCompany

        ' Each SqlParameter both filters and names its column, so a parameter's name must match a
        ' column of SpecialsCompany. The same parameter objects are then added to the command. A
        ' SqlParameter can belong to only one parameter collection, so AddRange throws if an
        ' object is already held by another command. Build new parameter objects for each call.
        Try
            Dim strSelect As String
            Dim listParams As New List(Of String)

            ' SELECT
            strSelect = "SELECT " _
                & "[SpecialID]" _
                & ", [CompanyID]" _
                & " FROM [SpecialsCompany]"

            ' WHERE
            For Each p As SqlParameter In aspParams
                ' Runs for every parameter before any SQL is sent. A Nothing entry in aspParams
                ' fails here as well, and that failure is wrapped by the catch below.
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' Trim removes every leading and trailing '@', so "@CompanyID" gives "[CompanyID]
                ' = @CompanyID". If the stripped name is not a column of the table, SQL Server
                ' rejects the statement and the error comes back wrapped. A DBNull value compared
                ' with '=' matches no row under the default ANSI_NULLS setting.
                listParams.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next
            ' With an empty aspParams no WHERE clause is added, and every row of SpecialsCompany
            ' is returned.
            If listParams.Count > 0 Then
                ' With "@SpecialID" and "@CompanyID" this appends " WHERE [SpecialID] = @SpecialID
                ' AND [CompanyID] = @CompanyID". Filters are always combined with AND.
                strSelect &= " WHERE " & Join(listParams.ToArray, " AND ")
            End If

            ' Get a connection.
            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection.
                sqlConnection.Open()

                ' Set up the command object used to execute the SELECT statement
                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)

                    ' Set the command timeout
                    sqlCommand.CommandTimeout = 15

                    ' Set up the parameters
                    sqlCommand.Parameters.AddRange(aspParams)

                    ' Set up the data adapter
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        ' Create the clsRalbetoDsSpecialsCompany DataSet and use the data adapter
                        ' to fill it with data.
                        GetRecord = New clsRalbetoDsSpecialsCompany
                        sqlDataAdapter.Fill(GetRecord, "SpecialsCompany")

                    End Using
                End Using

                ' End the connection.
                sqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' This gets thrown when closing tabs - just rethrow
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetRecord: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

    End Function


    '------------------------------------------------------------------------------------------
    '   GetRecordLike(...)
    '   Overload 2
    '
    '   This function returns a DataSet containing the record of the SpecialsCompany
    '   table having the field values passed in the aspParams array using
    '   LIKE in place of '=='.
    '
    '------------------------------------------------------------------------------------------
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecialsCompany

        ' LIKE variant of GetRecord overload 2. Each parameter still names its column, and filters
        ' are joined with AND. The operator is decided per parameter, so one call can mix LIKE and
        ' '=' conditions.
        Try
            Dim strSelect As String
            Dim listParams As New List(Of String)

            ' SELECT
            strSelect = "SELECT " _
                & "[SpecialID]" _
                & ", [CompanyID]" _
                & " FROM [SpecialsCompany]"

            ' WHERE
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' The operator is chosen by the runtime type of Value, not by SqlDbType. Only
                ' String values get LIKE; Integer, DBNull and Nothing keep '='. Wildcards are
                ' never added here, so the caller must supply them. For example, "@CompanyID" with
                ' Value "12%" becomes "[CompanyID] LIKE @CompanyID" and matches values whose text
                ' starts with 12.
                If TypeOf (p.Value) Is String Then
                    listParams.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    listParams.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next
            ' No parameters means no WHERE clause, so the whole table is returned.
            If listParams.Count > 0 Then
                strSelect &= " WHERE " & Join(listParams.ToArray, " AND ")
            End If

            ' Get a connection.
            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection.
                sqlConnection.Open()

                ' Set up the command object used to execute the SELECT statement
                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)

                    ' Set the command timeout
                    sqlCommand.CommandTimeout = 15

                    ' Set up the parameters
                    sqlCommand.Parameters.AddRange(aspParams)

                    ' Set up the data adapter
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        ' Create the clsRalbetoDsSpecialsCompany DataSet and use the data adapter
                        ' to fill it with data.
                        GetRecordLike = New clsRalbetoDsSpecialsCompany
                        sqlDataAdapter.Fill(GetRecordLike, "SpecialsCompany")

                    End Using
                End Using

                ' End the connection.
                sqlConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' This gets thrown when closing tabs - just rethrow
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetRecord: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

    End Function


    '------------------------------------------------------------------------------------------
    '   GetDataRow(...)
    '   Overload 1
    '
    '   This function returns a populated clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany object containing
    '   the first record returned by the SELECT statement for all the fields in the 
    '   SpecialsCompany table. The SELECT statement is
    '   executed using the SqlConnection parameter passed to this function.
    '
    '------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany

        ' Set before the Try so that an empty result returns Nothing. Callers must test for
        ' Nothing before reading the row.
        GetDataRow = Nothing

        ' The caller owns scConnection, and this method never opens or closes it. Fill opens a
        ' closed connection and closes it again afterwards, and leaves an already open connection
        ' open.
        Try
            Dim strSelect As String
            ' There is no WHERE or ORDER BY, so the whole table is read just to return one row.
            ' SQL Server decides which row comes first.
            strSelect = "SELECT " _
                & "[SpecialID]" _
                & ", [CompanyID]" _
                & " FROM [SpecialsCompany]"

            ' Set up the command object used to execute the SELECT statement
            Using sqlCommand As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout
                sqlCommand.CommandTimeout = 15

                ' Set up the data adapter
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' Create the clsRalbetoDtSpecialsCompany DataTable and use the data adapter
                    ' to fill it with data.
                    Using tblSpecialsCompany As New clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

                        sqlDataAdapter.Fill(tblSpecialsCompany)

                        ' return the first DataRow in the DataTable IF it was populated
                        If tblSpecialsCompany.Rows.Count > 0 Then
                            ' Only the first row is returned; any further rows are not.
                            GetDataRow = CType(tblSpecialsCompany.Rows(0), Global.PlantControlSystemManager.clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany)
                        End If

                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This gets thrown when closing tabs - just rethrow
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataRow: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

    End Function


    '------------------------------------------------------------------------------------------
    '   GetDataRow(...)
    '   Overload 2
    '
    '   This function returns a populated clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany object containing
    '   the first record returned by the SELECT statement for all the fields in the 
    '   SpecialsCompany table for the aspParams array. The SELECT 
    '   statement is executed using the SqlConnection parameter passed to 
    '   this function.
    '
    '------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany

        ' Stays Nothing when no row matches the filters.
        GetDataRow = Nothing

        ' Builds the WHERE clause the same way as GetRecord overload 2 but runs on the caller's
        ' connection. No ORDER BY is applied, so with several matches the returned row is not
        ' fixed. Each parameter name without its '@' must be a column of SpecialsCompany.
        Try
            Dim strSelect As String
            Dim listParams As New List(Of String)

            ' SELECT
            strSelect = "SELECT " _
                & "[SpecialID]" _
                & ", [CompanyID]" _
                & " FROM [SpecialsCompany]"

            ' WHERE
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' "@SpecialID" gives "[SpecialID] = @SpecialID". An empty aspParams reads the
                ' whole table.
                listParams.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next
            If listParams.Count > 0 Then
                strSelect &= " WHERE " & Join(listParams.ToArray, " AND ")
            End If

            ' Set up the command object used to execute the SELECT statement
            Using sqlCommand As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout
                sqlCommand.CommandTimeout = 15

                ' Set up the parameters
                sqlCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' Create the clsRalbetoDtSpecialsCompany DataTable and use the data adapter
                    ' to fill it with data.
                    Using tblSpecialsCompany As New clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

                        sqlDataAdapter.Fill(tblSpecialsCompany)

                        ' return the first DataRow in the DataTable IF it was populated
                        If tblSpecialsCompany.Rows.Count > 0 Then
                            ' The first matching row only. An empty result leaves the Nothing set
                            ' above.
                            GetDataRow = CType(tblSpecialsCompany.Rows(0), Global.PlantControlSystemManager.clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany)
                        End If

                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This gets thrown when closing tabs - just rethrow
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataRow: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

    End Function


    '------------------------------------------------------------------------------------------
    '   GetDataRowLike(...)
    '   Overload 2
    '
    '   This function returns a populated clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany object containing
    '   the first record returned by the SELECT statement for all the fields in the 
    '   SpecialsCompany table for the aspParams array using LIKE in place
    '   of '=='. The SELECT statement is executed using the SqlConnection 
    '   parameter passed to this function.
    '
    '------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany

        ' Stays Nothing when nothing matches.
        GetDataRowLike = Nothing

        ' String values are compared with LIKE and all other values with '=', as in GetRecordLike.
        ' The caller supplies any % or _ wildcards. Only the first match is returned, in no
        ' defined order.
        Try
            Dim strSelect As String
            Dim listParams As New List(Of String)

            ' SELECT
            strSelect = "SELECT " _
                & "[SpecialID]" _
                & ", [CompanyID]" _
                & " FROM [SpecialsCompany]"

            ' WHERE
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' For example, Value "5%" on "@SpecialID" gives "[SpecialID] LIKE @SpecialID". The
                ' Integer 5 would give "[SpecialID] = @SpecialID".
                If TypeOf (p.Value) Is String Then
                    listParams.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    listParams.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next
            If listParams.Count > 0 Then
                strSelect &= " WHERE " & Join(listParams.ToArray, " AND ")
            End If

            ' Set up the command object used to execute the SELECT statement
            Using sqlCommand As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout
                sqlCommand.CommandTimeout = 15

                ' Set up the parameters
                sqlCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' Create the clsRalbetoDtSpecialsCompany DataTable and use the data adapter
                    ' to fill it with data.
                    Using tblSpecialsCompany As New clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

                        sqlDataAdapter.Fill(tblSpecialsCompany)

                        ' return the first DataRow in the DataTable IF it was populated
                        If tblSpecialsCompany.Rows.Count > 0 Then
                            ' Nothing is returned when the table stays empty.
                            GetDataRowLike = CType(tblSpecialsCompany.Rows(0), Global.PlantControlSystemManager.clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany)
                        End If

                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This gets thrown when closing tabs - just rethrow
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataRow: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

    End Function


    '------------------------------------------------------------------------------------------
    '   GetDataRow(...)
    '   Overload 3
    '
    '   This function returns a populated clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany object containing
    '   the first record returned by the SELECT statement for all the fields in the 
    '   SpecialsCompany table having the field values passed as arguments.
    '
    '------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection _
                                      , ByVal intSpecialID As Integer _
                                      , ByVal intCompanyID As Integer _
                                      ) As clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany

        ' Stays Nothing when the pair is not found.
        GetDataRow = Nothing

        ' Key lookup on the caller's connection, which is left open or closed as it was passed in.
        Try

            Dim strSelect As String
            strSelect = "SELECT " _
                & "[SpecialID]" _
                & ", [CompanyID]" _
                & " FROM [SpecialsCompany]" _
                & " WHERE [SpecialID] = @SpecialID" _
                & " AND [CompanyID] = @CompanyID"

            ' Set up the command object used to execute the SELECT statement
            Using sqlCommand As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout
                sqlCommand.CommandTimeout = 15

                ' Set up the parameters collection
                With sqlCommand.Parameters
                    ' Both values are integers, so this is an exact match on the SpecialID and
                    ' CompanyID pair.
                    .AddWithValue("@SpecialID", intSpecialID)
                    .AddWithValue("@CompanyID", intCompanyID)
                End With

                ' Set up the data adapter
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' Create the clsRalbetoDtSpecialsCompany DataTable and use the data adapter
                    ' to fill it with data.
                    Using tblSpecialsCompany As New clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

                        sqlDataAdapter.Fill(tblSpecialsCompany)

                        ' return the first DataRow in the DataTable IF it was populated
                        If tblSpecialsCompany.Rows.Count > 0 Then
                            ' Only the first row is returned, even if the table holds more than
                            ' one row with this pair.
                            GetDataRow = CType(tblSpecialsCompany.Rows(0), Global.PlantControlSystemManager.clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany)
                        End If

                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This gets thrown when closing tabs - just rethrow
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataRow: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

    End Function


    '------------------------------------------------------------------------------------------
    '   GetDataTable(...)
    '   Overload 1
    '
    '   This function returns a populated clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany object that 
    '   contains the result set returned by the SELECT statement for all the 
    '   fields in the SpecialsCompany table.The SELECT statement is executed 
    '   using the SqlConnection parameter passed to this function.
    '
    '------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        ' Reads every row with no filter or order on the caller's connection. An empty table
        ' returns an empty typed table, not Nothing.
        Try
            Dim strSelect As String
            strSelect = "SELECT " _
                & "[SpecialID]" _
                & ", [CompanyID]" _
                & " FROM [SpecialsCompany]"

            ' Set up the command object used to execute the SELECT statement
            Using sqlCommand As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout
                sqlCommand.CommandTimeout = 15

                ' Set up the data adapter.
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' Create the clsRalbetoDtSpecialsCompany DataTable and use the data adapter
                    ' to fill it with data.
                    GetDataTable = New clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany
                    ' Fill opens a closed scConnection for the call and closes it again, and
                    ' leaves an open one as it was.
                    sqlDataAdapter.Fill(GetDataTable)

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This gets thrown when closing tabs - just rethrow
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

    End Function

    '------------------------------------------------------------------------------------------
    '   GetDataTableSort(...)
    '   Overload 1
    '
    '   This function returns a populated clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany object that 
    '   contains the result set returned by the SELECT statement for all the 
    '   fields in the SpecialsCompany table.The SELECT statement is executed 
    '   using the SqlConnection parameter passed to this function.
    '
    '------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        ' Whole table with a caller-supplied sort. The pattern check runs before any command
        ' exists, so a rejected strOrderBy never reaches the server.
        Try
            ' Only allow column names, brackets, commas and sort keywords in the ORDER BY clause
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
                ' The general Catch below wraps this throw, so the message reads
                ' "clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table
                ' "SpecialsCompany": Invalid ORDER BY clause: ...".
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            Dim strSelect As String
            ' For example, "[CompanyID], [SpecialID] DESC" gives "SELECT [SpecialID], [CompanyID]
            ' FROM [SpecialsCompany] ORDER BY [CompanyID], [SpecialID] DESC".
            strSelect = "SELECT " _
                & "[SpecialID]" _
                & ", [CompanyID]" _
                & " FROM [SpecialsCompany]" _
                & " ORDER BY " & OrderByTerm(strOrderBy)

            ' Set up the command object used to execute the SELECT statement
            Using sqlCommand As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout
                sqlCommand.CommandTimeout = 15

                ' Set up the data adapter.
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' Create the clsRalbetoDtSpecialsCompany DataTable and use the data adapter
                    ' to fill it with data.
                    GetDataTableSort = New clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany
                    sqlDataAdapter.Fill(GetDataTableSort)

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This gets thrown when closing tabs - just rethrow
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

    End Function


    '------------------------------------------------------------------------------------------
    '   GetDataTable(...)
    '   Overload 2
    '
    '   This function returns a populated clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany object that 
    '   contains the result set returned by the SELECT statement for all the 
    '   fields in the SpecialsCompany table using the values in the aspParams array..
    '   The SELECT statement is executed using the SqlConnection parameter 
    '   passed to this function.
    '
    '------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection _
                                        , ByVal ParamArray aspParams() As SqlParameter _
                                        ) As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        ' Exact-match filter built from the parameter names and run on the caller's connection.
        ' Empty aspParams returns the whole table.
        Try
            Dim strSelect As String
            Dim listParams As New List(Of String)

            ' SELECT
            strSelect = "SELECT " _
                & "[SpecialID]" _
                & ", [CompanyID]" _
                & " FROM [SpecialsCompany]"

            ' WHERE
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' The name without its '@' is used as the column. For example, "@CompanyID" gives
                ' "[CompanyID] = @CompanyID".
                listParams.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next
            If listParams.Count > 0 Then
                strSelect &= " WHERE " & Join(listParams.ToArray, " AND ")
            End If

            ' Set up the command object used to execute the SELECT statement
            Using sqlCommand As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout
                sqlCommand.CommandTimeout = 15

                ' Set up the parameters
                sqlCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' Create the clsRalbetoDtSpecialsCompany DataTable and use the data adapter
                    ' to fill it with data.
                    GetDataTable = New clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany
                    ' Returns an empty typed table when nothing matches.
                    sqlDataAdapter.Fill(GetDataTable)

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This gets thrown when closing tabs - just rethrow
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

    End Function


    '------------------------------------------------------------------------------------------
    '   GetDataTableSort(...)
    '   Overload 2
    '
    '   This function returns a populated clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany object that 
    '   contains the result set returned by the SELECT statement for all the 
    '   fields in the SpecialsCompany table using the values in the aspParams array..
    '   The SELECT statement is executed using the SqlConnection parameter 
    '   passed to this function.
    '
    '------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
                                            , ByVal scConnection As SqlConnection _
                                            , ByVal ParamArray aspParams() As SqlParameter _
                                            ) As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        ' Exact-match filter plus a caller-supplied sort. The WHERE clause is built first and
        ' ORDER BY is appended last, because SQL requires that order.
        Try
            Dim strSelect As String
            Dim listParams As New List(Of String)

            ' SELECT
            strSelect = "SELECT " _
                & "[SpecialID]" _
                & ", [CompanyID]" _
                & " FROM [SpecialsCompany]"

            ' WHERE
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                listParams.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next
            If listParams.Count > 0 Then
                ' With no parameters this step is skipped, and the sort applies to the whole
                ' table.
                strSelect &= " WHERE " & Join(listParams.ToArray, " AND ")
            End If

            ' Only allow column names, brackets, commas and sort keywords in the ORDER BY clause
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
                ' Checked after the WHERE clause is built but before the command is created, so a
                ' rejected strOrderBy sends nothing to the server. Nothing is treated as empty
                ' text, so it passes the pattern.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' ORDER_BY
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Set up the command object used to execute the SELECT statement
            Using sqlCommand As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout
                sqlCommand.CommandTimeout = 15

                ' Set up the parameters
                sqlCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' Create the clsRalbetoDtSpecialsCompany DataTable and use the data adapter
                    ' to fill it with data.
                    GetDataTableSort = New clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany
                    sqlDataAdapter.Fill(GetDataTableSort)

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This gets thrown when closing tabs - just rethrow
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

    End Function


    '------------------------------------------------------------------------------------------
    '   GetDataTableLike(...)
    '   Overload 2
    '
    '   This function returns a populated clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany object that 
    '   contains the result set returned by the SELECT statement for all the 
    '   fields in the SpecialsCompany table using the values in the aspParams array
    '   and the LIKE operator in place of '=='.
    '   The SELECT statement is executed using the SqlConnection parameter 
    '   passed to this function.
    '
    '------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection _
                                            , ByVal ParamArray aspParams() As SqlParameter _
                                            ) As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        ' LIKE variant of GetDataTable overload 2. String values use LIKE and other values use
        ' '=', and all conditions are joined with AND.
        Try
            Dim strSelect As String
            Dim listParams As New List(Of String)

            ' SELECT
            strSelect = "SELECT " _
                & "[SpecialID]" _
                & ", [CompanyID]" _
                & " FROM [SpecialsCompany]"

            ' WHERE
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' Only the runtime type of Value decides the operator. Wildcards must already be
                ' in the string, because none are added here.
                If TypeOf (p.Value) Is String Then
                    listParams.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    listParams.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next
            If listParams.Count > 0 Then
                strSelect &= " WHERE " & Join(listParams.ToArray, " AND ")
            End If

            ' Set up the command object used to execute the SELECT statement
            Using sqlCommand As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout
                sqlCommand.CommandTimeout = 15

                ' Set up the parameters
                sqlCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' Create the clsRalbetoDtSpecialsCompany DataTable and use the data adapter
                    ' to fill it with data.
                    GetDataTableLike = New clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany
                    sqlDataAdapter.Fill(GetDataTableLike)

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This gets thrown when closing tabs - just rethrow
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

    End Function


    '------------------------------------------------------------------------------------------
    '   GetDataTableLikeSort(...)
    '   Overload 2
    '
    '   This function returns a populated clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany object that 
    '   contains the result set returned by the SELECT statement for all the 
    '   fields in the SpecialsCompany table using the values in the aspParams array
    '   and the LIKE operator in place of '=='.
    '   The SELECT statement is executed using the SqlConnection parameter 
    '   passed to this function.
    '
    '------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String _
                                                , ByVal scConnection As SqlConnection _
                                                , ByVal ParamArray aspParams() As SqlParameter _
                                                ) As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        ' Combines the LIKE filter of GetDataTableLike with the sort check of GetDataTableSort.
        ' The order is WHERE, then the pattern check, then ORDER BY.
        Try
            Dim strSelect As String
            Dim listParams As New List(Of String)

            ' SELECT
            strSelect = "SELECT " _
                & "[SpecialID]" _
                & ", [CompanyID]" _
                & " FROM [SpecialsCompany]"

            ' WHERE
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If
                ' For example, "@CompanyID" with Value "3_" gives "[CompanyID] LIKE @CompanyID"; a
                ' non-string value gives '='.
                If TypeOf (p.Value) Is String Then
                    listParams.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    listParams.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next
            If listParams.Count > 0 Then
                strSelect &= " WHERE " & Join(listParams.ToArray, " AND ")
            End If

            ' Only allow column names, brackets, commas and sort keywords in the ORDER BY clause
            If Not Regex.IsMatch(If(strOrderBy, ""), SortListOrBlankPattern) Then
                ' Reached for anything other than column names, each with an optional ASC or
                ' DESC. It is wrapped below with the GetDataTable prefix.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' ORDER_BY
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Set up the command object used to execute the SELECT statement
            Using sqlCommand As New SqlCommand(strSelect, scConnection)

                ' Set the command timeout
                sqlCommand.CommandTimeout = 15

                ' Set up the parameters
                sqlCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' Create the clsRalbetoDtSpecialsCompany DataTable and use the data adapter
                    ' to fill it with data.
                    GetDataTableLikeSort = New clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany
                    ' Mixed conditions run in a single statement. For example, " WHERE [SpecialID]
                    ' = @SpecialID AND [CompanyID] LIKE @CompanyID ORDER BY ..."
                    sqlDataAdapter.Fill(GetDataTableLikeSort)

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This gets thrown when closing tabs - just rethrow
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

    End Function

End Class
