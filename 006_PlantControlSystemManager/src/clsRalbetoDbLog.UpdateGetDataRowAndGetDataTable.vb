' Reads and rewrites rows of the [Log] table through SqlClient, returning results as the typed
' clsRalbetoDtLog table or as one clsRalbetoDrLog row. Every method builds its SQL text, binds
' values as SqlParameter objects and runs the command with a 15-second timeout. Every method also
' wraps any failure except a thread abort in an ApplicationException that names the method and the
' table. Overloads without a connection argument open and close their own connection from
' Connection.RalbetoConnectionString. Those that take a SqlConnection leave opening, closing and
' any transaction to the caller. The ParamArray overloads turn each parameter name into a
' bracketed column name, so a parameter named "@X" targets column [X].
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbLog

    ''' <summary>
    ''' Opens its own connection, so the update runs and commits on its own, outside any caller
    ''' transaction. Only the columns named by aspParams are written, and the row is chosen by
    ''' lngfldLogID, which is bound separately as BigInt.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldLogID As Long, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSqlCommand As String
        Dim asParamUpdate As New List(Of String)

        Try
            ' Every name is checked before the statement is built, so one bad name stops the whole
            ' update before any connection opens.
            For Each spParam As SqlParameter In aspParams
                ' This check throws inside the Try, so the caller receives it wrapped with the
                ' "clsRalbetoDbLog.Update:" prefix, like any database error.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TrimStart removes only leading '@' characters, so "@fldLogDescription" yields
                ' "[fldLogDescription] = @fldLogDescription". The column name comes from the
                ' parameter name itself, so the name must match a real [Log] column or the server
                ' rejects the statement.
                asParamUpdate.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Example: with parameters @fldLogTypeID and @fldLogDescription the text becomes
            ' "UPDATE [Log] SET [fldLogTypeID] = @fldLogTypeID, [fldLogDescription] =
            ' @fldLogDescription WHERE [fldLogID] = @fldLogID". Values never enter the text; they
            ' travel only in the parameters added below.
            strSqlCommand = "UPDATE [Log] " & _
                            "SET " & String.Join(", ", asParamUpdate.ToArray) & " " & _
                            "WHERE [fldLogID] = @fldLogID"

            Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdUpdate As New SqlCommand(strSqlCommand, cnRalbeto)
                    cmdUpdate.CommandTimeout = 15
                    ' The key parameter is added here and not by the caller, so aspParams should
                    ' hold only the columns to change.
                    cmdUpdate.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
                    ' AddRange puts the caller's own SqlParameter objects into this command's
                    ' collection. A SqlParameter can belong to only one collection, so each call
                    ' needs freshly created parameter objects.
                    cmdUpdate.Parameters.AddRange(aspParams)
                    cmdUpdate.ExecuteNonQuery()
                End Using
                cnRalbeto.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log or change this exception
            Throw

        Catch ex As Exception
            ' The ThreadAbortException clause must stay above this one, because a general
            ' Exception catch would otherwise wrap the abort. The original ex is kept as
            ' InnerException, so the server error and its stack stay reachable below the added
            ' prefix.
            Throw New ApplicationException("clsRalbetoDbLog.Update: " & _
                        "Error updating record in table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open because ExecuteNonQuery does not
    ''' open it. All four data columns are overwritten, matched by lngfldLogID. A key with no row
    ''' changes nothing and raises no error, since the affected-row count from ExecuteNonQuery is
    ''' discarded.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                ByVal lngfldLogID As Long, _
                ByVal dtfldLogDateTime As DateTime, _
                ByVal intfldLogTypeID As Integer, _
                ByVal strfldLogDescription As String, _
                ByVal intEmployeeID As Integer)
        Dim strSqlCommand As String

        Try
            strSqlCommand = "UPDATE [Log] " & _
                            "SET [fldLogDateTime] = @fldLogDateTime, [fldLogTypeID] = @fldLogTypeID, [fldLogDescription] = @fldLogDescription, [EmployeeID] = @EmployeeID " & _
                            "WHERE [fldLogID] = @fldLogID"
            ' Only the command is in a Using block here: the caller owns the connection, and
            ' disposing the command leaves the connection open for further work.
            Using cmdUpdate As New SqlCommand(strSqlCommand, scConnection)
                cmdUpdate.CommandTimeout = 15
                cmdUpdate.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
                cmdUpdate.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
                cmdUpdate.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                cmdUpdate.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = strfldLogDescription
                cmdUpdate.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Do not log or change this exception
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Update: " & _
                        "Error updating record in table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same update as the typed-value overload, but each value is read from drRow through the
    ''' class's FieldName constants. drRow.Item returns the current version of each value, and a
    ''' column holding DBNull is written to the database as SQL NULL.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                    ByVal drRow As clsRalbetoDrLog)
        Dim strSqlCommand As String

        Try
            strSqlCommand = "UPDATE [Log] " & _
                            "SET [fldLogDateTime] = @fldLogDateTime, [fldLogTypeID] = @fldLogTypeID, [fldLogDescription] = @fldLogDescription, [EmployeeID] = @EmployeeID " & _
                            "WHERE [fldLogID] = @fldLogID"
            Using cmdUpdate As New SqlCommand(strSqlCommand, scConnection)
                cmdUpdate.CommandTimeout = 15
                ' The key comes from the row as well, so changing fldLogID in drRow before the
                ' call redirects the update to a different record.
                cmdUpdate.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldLogID)
                cmdUpdate.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldLogDateTime)
                cmdUpdate.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = drRow.Item(FieldNamefldLogTypeID)
                cmdUpdate.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLogDescription)
                cmdUpdate.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow.Item(FieldNameEmployeeID)
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Do not log or change this exception
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Update: " & _
                        "Error updating record in table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the caller-owned connection of the fixed overloads with the column list built from
    ''' aspParams; nothing is opened or closed here.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal lngfldLogID As Long, _
                             ByVal ParamArray aspParams() As SqlParameter)
        Dim strSqlCommand As String
        Dim asParamUpdate As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                ' The check runs before any command exists, so a bad name leaves the caller's
                ' connection without any statement run on it.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asParamUpdate.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            strSqlCommand = "UPDATE [Log] " & _
                            "SET " & String.Join(", ", asParamUpdate.ToArray) & " " & _
                            "WHERE [fldLogID] = @fldLogID"

            Using cmdUpdate As New SqlCommand(strSqlCommand, scConnection)
                cmdUpdate.CommandTimeout = 15
                cmdUpdate.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
                cmdUpdate.Parameters.AddRange(aspParams)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log or change this exception
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Update: " & _
                        "Error updating record in table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enlists the command in stTransaction, so the update becomes permanent only when the caller
    ''' commits and is undone on rollback. SqlClient requires the command's transaction to be the
    ''' one pending on scConnection; a transaction from another connection is rejected when the
    ''' command runs.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal lngfldLogID As Long, _
                ByVal dtfldLogDateTime As DateTime, _
                ByVal intfldLogTypeID As Integer, _
                ByVal strfldLogDescription As String, _
                ByVal intEmployeeID As Integer)
        Dim strSqlCommand As String

        Try
            strSqlCommand = "UPDATE [Log] " & _
                            "SET [fldLogDateTime] = @fldLogDateTime, [fldLogTypeID] = @fldLogTypeID, [fldLogDescription] = @fldLogDescription, [EmployeeID] = @EmployeeID " & _
                            "WHERE [fldLogID] = @fldLogID"
            Using cmdUpdate As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 15
                cmdUpdate.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
                cmdUpdate.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
                cmdUpdate.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                cmdUpdate.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = strfldLogDescription
                cmdUpdate.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Do not log or change this exception
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Update: " & _
                        "Error updating record in table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the row overload: values come from drRow, and the write is held in
    ''' stTransaction until the caller commits or rolls back.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal drRow As clsRalbetoDrLog)
        Dim strSqlCommand As String

        Try
            strSqlCommand = "UPDATE [Log] " & _
                            "SET [fldLogDateTime] = @fldLogDateTime, [fldLogTypeID] = @fldLogTypeID, [fldLogDescription] = @fldLogDescription, [EmployeeID] = @EmployeeID " & _
                            "WHERE [fldLogID] = @fldLogID"
            Using cmdUpdate As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 15
                cmdUpdate.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldLogID)
                cmdUpdate.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldLogDateTime)
                cmdUpdate.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = drRow.Item(FieldNamefldLogTypeID)
                cmdUpdate.Parameters.Add("@fldLogDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLogDescription)
                cmdUpdate.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow.Item(FieldNameEmployeeID)
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Do not log or change this exception
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Update: " & _
                        "Error updating record in table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the dynamic-column update: only the columns in aspParams change,
    ''' inside stTransaction on the caller's already open connection.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                            ByVal lngfldLogID As Long, _
                            ByVal ParamArray aspParams() As SqlParameter)
        Dim strSqlCommand As String
        Dim asParamUpdate As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asParamUpdate.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            strSqlCommand = "UPDATE [Log] " & _
                            "SET " & String.Join(", ", asParamUpdate.ToArray) & " " & _
                            "WHERE [fldLogID] = @fldLogID"

            Using cmdUpdate As New SqlCommand(strSqlCommand, scConnection, stTransaction)
                cmdUpdate.CommandTimeout = 15
                cmdUpdate.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
                cmdUpdate.Parameters.AddRange(aspParams)
                cmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Do not log or change this exception
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.Update: " & _
                        "Error updating record in table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole [Log] table and returns its first row, or Nothing when the table is empty.
    ''' With no ORDER BY the server decides which row comes first, so the result is not tied to any
    ''' key or date.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrLog
        Dim drData As clsRalbetoDrLog = Nothing
        Dim strSqlCommand As String

        Try
            strSqlCommand = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], " & _
                            "[fldLogDescription], [EmployeeID] FROM [Log]"

            Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdSelect As New SqlCommand(strSqlCommand, cnRalbeto)
                    cmdSelect.CommandTimeout = 15
                    Using adData As New SqlDataAdapter(cmdSelect)
                        ' Fill maps result columns to the typed table's columns by name, so the
                        ' SELECT list and the clsRalbetoDtLog column names must stay in step.
                        Using dtData As New clsRalbetoDtLog
                            adData.Fill(dtData)
                            ' Rows after the first are ignored, and drData stays Nothing when Fill
                            ' returned no rows.
                            If dtData.Rows.Count > 0 Then
                                drData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnRalbeto.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log or change this exception
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataRow: " & _
                        "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

        Return (drData)
    End Function

    ''' <summary>
    ''' Filters by equality on every column named in aspParams, joined with AND, and returns the
    ''' first matching row or Nothing. With no parameters it behaves like GetDataRow() and returns
    ''' some row of the whole table.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrLog
        Dim drData As clsRalbetoDrLog = Nothing
        Dim strSqlCommand As String
        Dim asWhere As New List(Of String)

        Try
            strSqlCommand = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], " & _
                            "[fldLogDescription], [EmployeeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends of the name, unlike the TrimStart used by the
                ' Update overloads; "@fldLogTypeID" still yields "[fldLogTypeID] = @fldLogTypeID".
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Example: parameters @fldLogTypeID and @EmployeeID append " WHERE [fldLogTypeID] =
            ' @fldLogTypeID AND [EmployeeID] = @EmployeeID". A parameter whose Value is DBNull is
            ' compared with "=", which under the default ANSI_NULLS setting matches no NULL
            ' column, so that filter returns no rows.
            If asWhere.Count > 0 Then strSqlCommand &= " WHERE " & Join(asWhere.ToArray, " AND ")

            Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdSelect As New SqlCommand(strSqlCommand, cnRalbeto)
                    cmdSelect.CommandTimeout = 15
                    ' The parameters are bound after the text is finished, so the names in the
                    ' WHERE clause and in the collection match one for one.
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adData As New SqlDataAdapter(cmdSelect)
                        Using dtData As New clsRalbetoDtLog
                            adData.Fill(dtData)
                            If dtData.Rows.Count > 0 Then
                                drData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnRalbeto.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log or change this exception
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataRow: " & _
                        "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

        Return (drData)
    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrLog
        Dim drData As clsRalbetoDrLog = Nothing
        Dim strSqlCommand As String
        Dim asWhere As New List(Of String)

        Try
            strSqlCommand = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], " & _
                            "[fldLogDescription], [EmployeeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on its SqlDbType. A string
                ' without '%' or '_' makes LIKE act as an exact match, while numbers, dates and
                ' DBNull fall through to "=".
                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then strSqlCommand &= " WHERE " & Join(asWhere.ToArray, " AND ")

            Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdSelect As New SqlCommand(strSqlCommand, cnRalbeto)
                    cmdSelect.CommandTimeout = 15
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adData As New SqlDataAdapter(cmdSelect)
                        Using dtData As New clsRalbetoDtLog
                            adData.Fill(dtData)
                            If dtData.Rows.Count > 0 Then
                                drData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnRalbeto.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log or change this exception
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataRow: " & _
                        "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

        Return (drData)
    End Function

    ''' <summary>
    ''' Looks up one record by its key and returns it, or Nothing when no row has that fldLogID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngfldLogID As Long) As clsRalbetoDrLog
        Dim drData As clsRalbetoDrLog = Nothing
        Dim strSqlCommand As String

        Try
            strSqlCommand = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], " & _
                            "[fldLogDescription], [EmployeeID] " & _
                            "FROM [Log] WHERE [fldLogID] = @fldLogID"

            Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdSelect As New SqlCommand(strSqlCommand, cnRalbeto)
                    cmdSelect.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Long argument, which maps to
                    ' BigInt, matching the explicit BigInt used by the Update overloads.
                    cmdSelect.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                    Using adData As New SqlDataAdapter(cmdSelect)
                        Using dtData As New clsRalbetoDtLog
                            adData.Fill(dtData)
                            If dtData.Rows.Count > 0 Then
                                drData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnRalbeto.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log or change this exception
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataRow: " & _
                        "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

        Return (drData)
    End Function

    ''' <summary>
    ''' Returns every [Log] row in a new clsRalbetoDtLog; an empty source gives an empty table, not
    ''' Nothing. Unlike in GetDataRow, the table sits outside any Using block, because it outlives
    ''' the method and the caller owns it.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtLog
        Dim dtData As clsRalbetoDtLog
        Dim strSqlCommand As String

        Try
            strSqlCommand = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], " & _
                            "[fldLogDescription], [EmployeeID] FROM [Log]"

            Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdSelect As New SqlCommand(strSqlCommand, cnRalbeto)
                    cmdSelect.CommandTimeout = 15
                    Using adData As New SqlDataAdapter(cmdSelect)
                        ' On any failure the Catch throws before Return, so a partly filled table
                        ' is never handed back.
                        dtData = New clsRalbetoDtLog
                        adData.Fill(dtData)
                    End Using
                End Using
                cnRalbeto.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log or change this exception
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: " & _
                        "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

        Return (dtData)
    End Function

    ''' <summary>
    ''' Returns every row sorted by strOrderBy. A Nothing argument skips the pattern check and is
    ''' passed to OrderByTerm unchanged, and whatever OrderByTerm returns follows ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtLog
        Dim dtData As clsRalbetoDtLog
        Dim strSqlCommand As String

        Try
            ' The sort text goes into the SQL as written, because ORDER BY cannot take a
            ' parameter. The pattern admits only a comma-separated list of column names, each
            ' optionally followed by ASC or DESC. For example, "[fldLogDateTime] DESC, [fldLogID]"
            ' passes, while anything containing quotes, semicolons, hyphens or further words throws.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' The pattern check above must run before this concatenation, because the sort text
            ' reaches the command text through OrderByTerm and not as a parameter.
            strSqlCommand = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], " & _
                            "[fldLogDescription], [EmployeeID] FROM [Log] ORDER BY " & OrderByTerm(strOrderBy)

            Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdSelect As New SqlCommand(strSqlCommand, cnRalbeto)
                    cmdSelect.CommandTimeout = 15
                    Using adData As New SqlDataAdapter(cmdSelect)
                        dtData = New clsRalbetoDtLog
                        adData.Fill(dtData)
                    End Using
                End Using
                cnRalbeto.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log or change this exception
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: " & _
                        "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

        Return (dtData)
    End Function

    ''' <summary>
    ''' Returns all rows that match every equality in aspParams, joined with AND; with no parameters
    ''' it returns the whole table like GetDataTable(). When nothing matches, the result is an empty
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtLog
        Dim dtData As clsRalbetoDtLog
        Dim strSqlCommand As String
        Dim asWhere As New List(Of String)

        Try
            strSqlCommand = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], " & _
                            "[fldLogDescription], [EmployeeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asWhere.Count > 0 Then strSqlCommand &= " WHERE " & Join(asWhere.ToArray, " AND ")

            Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdSelect As New SqlCommand(strSqlCommand, cnRalbeto)
                    cmdSelect.CommandTimeout = 15
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adData As New SqlDataAdapter(cmdSelect)
                        dtData = New clsRalbetoDtLog
                        adData.Fill(dtData)
                    End Using
                End Using
                cnRalbeto.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log or change this exception
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: " & _
                        "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

        Return (dtData)
    End Function

    ''' <summary>
    ''' Combines the equality filter of GetDataTable(aspParams) with the checked sort of
    ''' GetDataTableSort(strOrderBy). The WHERE clause is built first and ORDER BY is appended after
    ''' it, the only order SQL accepts.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtLog
        Dim dtData As clsRalbetoDtLog
        Dim strSqlCommand As String
        Dim asWhere As New List(Of String)

        Try
            strSqlCommand = "SELECT [fldLogID], [fldLogDateTime], [fldLogTypeID], " & _
                            "[fldLogDescription], [EmployeeID] FROM [Log]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                asWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asWhere.Count > 0 Then strSqlCommand &= " WHERE " & Join(asWhere.ToArray, " AND ")
            ' The sort text is checked before any connection opens, so an invalid sort costs no
            ' database round trip. The same pattern and OrderByTerm apply as in the
            ' single-argument overload.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' Example: strOrderBy "[fldLogDateTime] DESC" with parameter @EmployeeID gives "...
            ' FROM [Log] WHERE [EmployeeID] = @EmployeeID ORDER BY " followed by OrderByTerm's
            ' result for that text.
            strSqlCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdSelect As New SqlCommand(strSqlCommand, cnRalbeto)
                    cmdSelect.CommandTimeout = 15
                    cmdSelect.Parameters.AddRange(aspParams)
                    Using adData As New SqlDataAdapter(cmdSelect)
                        dtData = New clsRalbetoDtLog
                        adData.Fill(dtData)
                    End Using
                End Using
                cnRalbeto.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log or change this exception
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLog.GetDataTable: " & _
                        "Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

        Return (dtData)
    End Function

End Class
