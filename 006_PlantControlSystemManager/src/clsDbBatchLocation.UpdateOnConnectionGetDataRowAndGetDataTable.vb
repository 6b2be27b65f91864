' Reads and updates the BatchLocation table through ADO.NET SqlClient, returning rows and tables
' of the typed clsDrBatchLocation and clsDtBatchLocation classes. The Update overloads run on a
' connection supplied by the caller, and optionally on the caller's transaction. Every read opens
' and closes its own connection from modGlobals.Connection.PcsConnectionString. Several methods
' turn caller-supplied SqlParameter objects into SQL text: each name, minus its leading '@',
' becomes a column in a SET or WHERE clause, and the same objects are then bound as the values.
' All methods set a 30-second command timeout, rethrow ThreadAbortException unchanged and wrap
' other errors in ApplicationException with a method-prefixed message.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchLocation

    'Constants for each field in the BatchLocation table

#Region "Public Methods"

    ''' <summary>
    ''' Updates the row whose fldBatchLocationID matches, setting one column per parameter, where
    ''' each parameter's name without the '@' is the column name. Runs on the caller's connection
    ''' without a transaction, so the connection must already be open, and it is left open
    ''' afterwards.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal lngfldBatchLocationID As Long, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim lstrSET As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' Every parameter must start with '@' because its name serves as both the column
                ' name and the placeholder. The check throws inside the Try, so the general Catch
                ' below wraps it with the method prefix.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For example '@fldBatchLocationActive' yields "[fldBatchLocationActive] =
                ' @fldBatchLocationActive". With no parameters the list stays empty, the SET
                ' clause is blank and ExecuteNonQuery raises a SQL error, which the Catch wraps.
                lstrSET.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add BatchLocation
            strSQL = "UPDATE [BatchLocation] SET " & String.Join(", ", lstrSET.ToArray) & " WHERE [fldBatchLocationID] = @fldBatchLocationID"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds and applies to this one statement; every command in
                ' this class sets the same value.
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = lngfldBatchLocationID
                ' The key is bound above as BigInt, and the caller's parameters are attached as
                ' given, so their own types and values are what reach the server.
                scCommand.Parameters.AddRange(aspParams)
                ' The affected-row count is discarded, so an ID that matches no row completes
                ' without any error.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' An abort passes through as ThreadAbortException instead of being turned into an
            ' ApplicationException. The general Catch after it handles every other failure.
            Throw
        Catch e As Exception
            ' The wrapper's message carries the method prefix and the original message, and the
            ' original exception is kept as InnerException for callers that need the SQL error
            ' details.
            Throw New ApplicationException("clsDbBatchLocation.Update: Error updating record in table ""BatchLocation"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Fixed update of both non-key columns inside the caller's transaction. Passing stTransaction
    ''' to the command enlists it, which SqlClient requires when the connection has a pending local
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal stTransaction As SqlClient.SqlTransaction, _
                            ByVal lngfldBatchLocationID As Long, _
                            ByVal strfldBatchLocationDescription As String, _
                            ByVal blnfldBatchLocationActive As Boolean)
        Dim strSQL As String

        Try
            ' Add BatchLocation
            strSQL = "UPDATE [BatchLocation] SET [fldBatchLocationDescription] = @fldBatchLocationDescription, " & _
                        "[fldBatchLocationActive] = @fldBatchLocationActive WHERE [fldBatchLocationID] = @fldBatchLocationID"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = lngfldBatchLocationID
                scCommand.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = strfldBatchLocationDescription
                ' Description is bound as VarChar and the active flag as Bit. The WHERE clause
                ' uses the key only, so this overload never changes fldBatchLocationID.
                scCommand.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = blnfldBatchLocationActive
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchLocation.Update: Error updating record in table ""BatchLocation"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Same statement as the previous overload, but the three values are read from a typed row
    ''' through the class's field-name constants. Whatever the row holds, including DBNull, is sent
    ''' as the parameter value.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrBatchLocation)
        Dim strSQL As String

        Try
            ' Add BatchLocation
            strSQL = "UPDATE [BatchLocation] SET [fldBatchLocationDescription] = @fldBatchLocationDescription, " & _
                        "[fldBatchLocationActive] = @fldBatchLocationActive WHERE [fldBatchLocationID] = @fldBatchLocationID"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The row's ID only selects the target row, so editing the key in drRow would
                ' update the row with the new ID rather than rename the old one.
                scCommand.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchLocationID)
                scCommand.Parameters.Add("@fldBatchLocationDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchLocationDescription)
                scCommand.Parameters.Add("@fldBatchLocationActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchLocationActive)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchLocation.Update: Error updating record in table ""BatchLocation"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional counterpart of the first overload. It builds the same SET list from parameter
    ''' names, and the command is enlisted in stTransaction so the change commits or rolls back with
    ''' the caller's other work.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal stTransaction As SqlClient.SqlTransaction, _
                            ByVal lngfldBatchLocationID As Long, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim lstrSET As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same rule as the first overload: '@fldBatchLocationDescription' becomes
                ' "[fldBatchLocationDescription] = @fldBatchLocationDescription", and an empty
                ' parameter list leaves the SET clause blank so the statement fails.
                lstrSET.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Add BatchLocation
            strSQL = "UPDATE [BatchLocation] SET " & String.Join(", ", lstrSET.ToArray) & " WHERE [fldBatchLocationID] = @fldBatchLocationID"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldBatchLocationID", SqlDbType.BigInt).Value = lngfldBatchLocationID
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchLocation.Update: Error updating record in table ""BatchLocation"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. Without ORDER
    ''' BY the server decides which row comes first, so repeated calls need not return the same row.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrBatchLocation
        Dim strSQL As String
        Dim clsReturn As clsDrBatchLocation = Nothing

        Try
            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                        "FROM [BatchLocation]"

            ' Each read opens its own connection from the global connection string, so reads never
            ' take part in a transaction a caller passed to Update.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Create the DataAdapter & DataTable.
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtBatchLocation
                            ' Fill loads every row the query returns into the typed table, but
                            ' only the first is kept below, so the rest are read and discarded.
                            daAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' Rows(0) is assigned to the typed row variable and survives the
                                ' table's Using block, because it is returned to the caller.
                                clsReturn = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' If an exception skips this Close, the enclosing Using still disposes and closes
                ' the connection.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataRow: Error retrieving data from table ""BatchLocation"": " & e.Message, e)
        End Try

        ' Nothing means no row was found; failures never reach this Return because every Catch
        ' rethrows.
        Return clsReturn
    End Function

    ''' <summary>
    ''' Returns the first row matching all given parameters. Each parameter is compared with '=' and
    ''' the conditions are joined by AND. With no parameters no WHERE clause is added, so it behaves
    ''' like the parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams As SqlParameter()) As clsDrBatchLocation
        Dim clsReturn As clsDrBatchLocation = Nothing
        Dim strSQL As String
        Dim lstrWHERE As New List(Of String)

        Try
            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                        "FROM [BatchLocation]"

            ' Add WHERE clause to SQL if criteria has been passed into function
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends, so '@fldBatchLocationID' becomes the column
                ' [fldBatchLocationID]. The full parameter name is reused as the placeholder.
                lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstrWHERE.Count > 0 Then
                ' Two parameters give, for example, "WHERE [fldBatchLocationActive] =
                ' @fldBatchLocationActive AND [fldBatchLocationDescription] =
                ' @fldBatchLocationDescription". The WHERE keyword is added only when at least one
                ' condition exists.
                strSQL &= " WHERE " & Join(lstrWHERE.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The same parameter objects that named the columns now supply the values, so
                    ' every placeholder in the WHERE text has a matching bound parameter.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create the DataAdapter & DataTable.
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtBatchLocation
                            daAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' As in the other row lookups, only the first matching row is
                                ' returned, and Nothing when the filter matches nothing.
                                clsReturn = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataRow: Error retrieving data from table ""BatchLocation"": " & e.Message, e)
        End Try

        Return clsReturn
    End Function

    ''' <summary>
    ''' Same lookup as the equality version, except that String-valued parameters are compared with
    ''' LIKE. The caller therefore puts any wildcards into the value, and a value without wildcards
    ''' matches as an exact comparison would.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams As SqlParameter()) As clsDrBatchLocation
        Dim clsReturn As clsDrBatchLocation = Nothing
        Dim strSQL As String
        Dim lstrWHERE As New List(Of String)

        Try
            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                        "FROM [BatchLocation]"

            ' Add WHERE clause to SQL if criteria has been passed into function
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Check if value is a string that needs to use a wildcard comparison
                If TypeOf spParam.Value Is String Then
                    ' Example: '@fldBatchLocationDescription' with value "Silo%" gives
                    ' "[fldBatchLocationDescription] LIKE @fldBatchLocationDescription", which
                    ' matches descriptions that begin with "Silo".
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Values that are not String, such as a Boolean for fldBatchLocationActive or
                    ' a Long ID, keep the '=' comparison. The choice depends on the runtime type
                    ' of Value, not on the parameter's SqlDbType.
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrWHERE.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWHERE.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create the DataAdapter & DataTable.
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtBatchLocation
                            daAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                clsReturn = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataRow: Error retrieving data from table ""BatchLocation"": " & e.Message, e)
        End Try

        Return clsReturn
    End Function

    ''' <summary>
    ''' Key lookup. Returns Nothing when no row has the ID and the first returned row if several do.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngfldBatchLocationID As Long) As clsDrBatchLocation
        Dim strSQL As String
        Dim clsReturn As clsDrBatchLocation = Nothing

        Try
            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                        "FROM [BatchLocation] WHERE [fldBatchLocationID] = @fldBatchLocationID"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers BigInt from the Long argument, matching the explicit
                    ' BigInt binding used by the Update overloads.
                    scCommand.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

                    ' Create the DataAdapter & DataTable.
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtBatchLocation
                            daAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                clsReturn = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataRow: Error retrieving data from table ""BatchLocation"": " & e.Message, e)
        End Try

        Return clsReturn
    End Function

    ''' <summary>
    ''' Returns every row of the table in whatever order the server sends them. An empty table
    ''' yields an empty table object, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtBatchLocation
        Dim strSQL As String
        Dim dtReturn As clsDtBatchLocation

        Try
            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                        "FROM [BatchLocation]"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Create the DataAdapter & DataTable.
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The typed table is created inside the adapter block but is deliberately
                        ' left undisposed, because it is returned and the caller then owns it.
                        dtReturn = New clsDtBatchLocation
                        daAdapter.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & e.Message, e)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns every row sorted by strOrderBy. The text is inserted into the SQL rather than bound
    ''' as a parameter, because SQL parameters cannot name columns; the pattern check below is
    ''' therefore the only gate on it.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtBatchLocation
        Dim strSQL As String
        Dim dtReturn As clsDtBatchLocation

        Try
            ' Only column names, brackets, commas and sort keywords are allowed in the ORDER BY clause
            If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(\[[\w ]+\]|\w+)(\.(\[[\w ]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w ]+\]|\w+)(\.(\[[\w ]+\]|\w+))*(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' The check above throws inside this Try, so the Catch below wraps it and callers see
            ' it with the method prefix. The pattern allows a comma-separated list of column names,
            ' plain, bracketed or dotted, each optionally followed by ASC or DESC. "fldBatchLocationDescription DESC, [fldBatchLocationID]"
            ' passes, while text with quotes, semicolons, hyphens or parentheses is rejected.
            ' Nothing is rejected. An empty string is rejected too, so strOrderBy must name at
            ' least one column.
            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                        "FROM [BatchLocation] ORDER BY " & strOrderBy

            ' Validation happens before this point, so a rejected or Nothing strOrderBy throws
            ' without a connection ever being opened.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Create the DataAdapter & DataTable.
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtReturn = New clsDtBatchLocation
                        daAdapter.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & e.Message, e)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns all rows matching every parameter by equality, with the conditions joined by AND.
    ''' With no parameters the WHERE clause is omitted and the whole table comes back.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams As SqlParameter()) As clsDtBatchLocation
        Dim dtReturn As clsDtBatchLocation
        Dim strSQL As String
        Dim lstrWHERE As New List(Of String)

        Try
            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                        "FROM [BatchLocation]"

            ' Add WHERE clause to SQL if criteria has been passed into function
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Column name and placeholder are derived exactly as in the single-row lookup, so
                ' '@fldBatchLocationActive' filters on [fldBatchLocationActive].
                lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstrWHERE.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWHERE.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create the DataAdapter & DataTable.
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtReturn = New clsDtBatchLocation
                        ' Zero matches still return an empty typed table, so callers can iterate
                        ' Rows without a Nothing check.
                        daAdapter.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & e.Message, e)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Combines the equality filter with a validated sort. The WHERE clause is built first and
    ''' ORDER BY is appended after it, which is the order SQL requires.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDtBatchLocation
        Dim dtReturn As clsDtBatchLocation
        Dim strSQL As String
        Dim lstrWHERE As New List(Of String)

        Try
            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                        "FROM [BatchLocation]"

            ' Add WHERE clause to SQL if criteria has been passed into function
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstrWHERE.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWHERE.ToArray, " AND ")
            End If
            ' Only column names, brackets, commas and sort keywords are allowed in the ORDER BY clause
            If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(\[[\w ]+\]|\w+)(\.(\[[\w ]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w ]+\]|\w+)(\.(\[[\w ]+\]|\w+))*(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' The sort text is checked by the same pattern as in the unfiltered sort overload,
            ' after the WHERE text but before any connection is opened. A Nothing or invalid
            ' strOrderBy therefore throws without touching the database.
            strSQL &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Only the filter parameters are bound; the ORDER BY text carries no
                    ' placeholders.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create the DataAdapter & DataTable.
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtReturn = New clsDtBatchLocation
                        daAdapter.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & e.Message, e)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns all rows matching every parameter, comparing String values with LIKE and all other
    ''' values with '='. The conditions are joined by AND, and the whole table is returned when no
    ''' parameters are given.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams As SqlParameter()) As clsDtBatchLocation
        Dim dtReturn As clsDtBatchLocation
        Dim strSQL As String
        Dim lstrWHERE As New List(Of String)

        Try
            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                        "FROM [BatchLocation]"

            ' Add WHERE clause to SQL if criteria has been passed into function
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Check if value is a string that needs to use a wildcard comparison
                If TypeOf spParam.Value Is String Then
                    ' A value such as "%Bay%" on '@fldBatchLocationDescription' returns every
                    ' location whose description contains "Bay".
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrWHERE.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWHERE.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create the DataAdapter & DataTable.
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtReturn = New clsDtBatchLocation
                        daAdapter.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & e.Message, e)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Filtered LIKE search with a validated sort. The WHERE text follows the same
    ''' String-versus-other rule as GetDataTableLike, and the ORDER BY text passes the same pattern
    ''' check before it is appended.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDtBatchLocation
        Dim dtReturn As clsDtBatchLocation
        Dim strSQL As String
        Dim lstrWHERE As New List(Of String)

        Try
            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                        "FROM [BatchLocation]"

            ' Add WHERE clause to SQL if criteria has been passed into function
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Check if value is a string that needs to use a wildcard comparison
                If TypeOf spParam.Value Is String Then
                    ' String values get LIKE, so wildcard characters inside the value take effect.
                    ' Other types fall through to the '=' branch below.
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWHERE.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrWHERE.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWHERE.ToArray, " AND ")
            End If
            ' Only column names, brackets, commas and sort keywords are allowed in the ORDER BY clause
            If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(\[[\w ]+\]|\w+)(\.(\[[\w ]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w ]+\]|\w+)(\.(\[[\w ]+\]|\w+))*(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' Appended only after the check above has accepted strOrderBy, so the SQL always ends
            ' with a pattern-approved column list.
            strSQL &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    ' Create the DataAdapter & DataTable.
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtReturn = New clsDtBatchLocation
                        daAdapter.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & e.Message, e)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Table form of the key lookup. It returns every row whose ID equals lngfldBatchLocationID,
    ''' and an empty table when none matches.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngfldBatchLocationID As Long) As clsDtBatchLocation
        Dim strSQL As String
        Dim dtReturn As clsDtBatchLocation

        Try
            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] " & _
                        "FROM [BatchLocation] WHERE [fldBatchLocationID] = @fldBatchLocationID"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The ID is the only bound parameter; AddWithValue infers BigInt from the
                    ' Long.
                    scCommand.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)

                    ' Create the DataAdapter & DataTable.
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtReturn = New clsDtBatchLocation
                        daAdapter.Fill(dtReturn)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchLocation.GetDataTable: Error retrieving data from table ""BatchLocation"": " & e.Message, e)
        End Try

        ' Callers receive an empty table rather than Nothing when the ID is not found.
        Return dtReturn
    End Function

#End Region

End Class
