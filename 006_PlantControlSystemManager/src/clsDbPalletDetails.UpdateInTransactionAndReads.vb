' Reads and updates rows of the PalletDetails table through SqlClient, returning results as
' clsDrPalletDetails rows, clsDtPalletDetails tables or clsDsPalletDetails datasets. Update runs
' on a connection and transaction the caller already holds, while every read opens its own
' connection from Connection.PcsConnectionString, runs one SELECT over the same four columns and
' closes it before returning. Filtered overloads turn each SqlParameter's name into a column
' reference, so "@fldX" filters or sets column [fldX], and the parameter objects themselves are
' attached to the command. The "Like" forms switch string-valued filters to LIKE, and the "Sort"
' forms append an ORDER BY term produced by OrderByTerm. Every method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException that keeps
' the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPalletDetails

    ' Provides Data Access Methods for the table "PalletDetails" in database "PCS"

    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long, ByVal ParamArray aspParams() As SqlParameter)

        ' Update sets the columns named by aspParams on the rows whose fldPalletID and
        ' fldTransactionID equal the two key arguments. It never opens, closes, commits or rolls
        ' back anything: scConnection must already be open and stTransaction must belong to it, so
        ' the change becomes permanent only when the caller commits.
        Dim strSQL As String
        Dim aslSets As New List(Of String)

        Try

            ' Add the field Updates to the List
            For Each spParam As SqlParameter In aspParams
                ' The "@" check runs before any SQL is built, so a name such as
                ' "fldPalletCartonSold" is rejected here instead of producing a column reference
                ' with no matching placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Each parameter yields one assignment whose column is its name without the "@".
                ' For example, "@fldPalletCartonSold" becomes "[fldPalletCartonSold] =
                ' @fldPalletCartonSold". The value stays in the parameter and never enters the SQL
                ' text.
                aslSets.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' Assignments are joined with commas in argument order, so two parameters give "SET
            ' [a] = @a, [b] = @b WHERE ...". With no parameters the SET list is empty, the
            ' statement is not valid SQL, and the server's error comes back through the wrapping
            ' catch below.
            strSQL = "UPDATE [PalletDetails] SET " & String.Join(", ", aslSets.ToArray) & " WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"

            ' Passing stTransaction enlists the command in the caller's transaction; SqlCommand
            ' requires this whenever its connection has a pending local transaction.
            Using scmdUpdate As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds. A longer wait raises a SqlException, which is wrapped by the
                ' general catch.
                scmdUpdate.CommandTimeout = 30

                ' The key parameters are added first, typed BigInt to match the Long arguments.
                ' The caller's parameters follow, so they must not reuse the names @fldPalletID or
                ' @fldTransactionID.
                scmdUpdate.Parameters.Add("@fldPalletID", SqlDbType.BigInt).Value = lngfldPalletID
                scmdUpdate.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
                ' AddRange attaches the caller's own SqlParameter objects. A SqlParameter can
                ' belong to only one SqlParameterCollection at a time.
                scmdUpdate.Parameters.AddRange(aspParams)
                ' The affected-row count from ExecuteNonQuery is discarded, so an update that
                ' matches no row completes without error.
                scmdUpdate.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException has its own catch so that it propagates unwrapped instead of
            ' being turned into an ApplicationException by the handler below.
            Throw
        Catch ex As Exception
            ' Everything else is rewrapped with the method name, including the
            ' ApplicationException from the "@" check, because that check also runs inside the
            ' Try.
            Throw New ApplicationException("clsDbPalletDetails.Update: Error updating record in table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the whole table and returns only its first row, or Nothing when the table is empty.
    ''' With no ORDER BY, the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrPalletDetails

        Dim drPalletDetails As clsDrPalletDetails = Nothing
        Dim strSQL As String

        Try

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' Each read opens a fresh connection and disposes it on exit, so reads run outside any
            ' transaction held by a caller of Update.
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmdSelect As New SqlCommand(strSQL, scnConnection)
                    scmdSelect.CommandTimeout = 30

                    Using sdaAdaptor As New SqlDataAdapter(scmdSelect)
                        Using dtPalletDetails As New clsDtPalletDetails

                            ' Fill loads every matching row into the typed table before the first
                            ' one is taken, so the whole result is transferred even though only
                            ' one row is returned.
                            sdaAdaptor.Fill(dtPalletDetails)

                            If dtPalletDetails.Rows.Count > 0 Then
                                ' The row reference outlives the table's Using block and is what
                                ' the method returns.
                                drPalletDetails = dtPalletDetails.Rows(0)
                            End If

                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataRow: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

        ' This is Nothing only when no row was read, because any failure has already thrown.
        Return drPalletDetails

    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrPalletDetails

        Dim drPalletDetails As clsDrPalletDetails = Nothing
        Dim strSQL As String
        Dim aslWheres As New List(Of String)

        Try

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' Add the Where Parameters to the Where Clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes the "@" to form the column name, while the parameter keeps its full
                ' name, so the placeholder in the SQL still binds to it.
                aslWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' With no parameters, no WHERE clause is added and this overload behaves like the
            ' parameterless GetDataRow.
            If aslWheres.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy every parameter. Values 12
                ' and 7 for "@fldPalletID" and "@fldTransactionID" give "WHERE [fldPalletID] =
                ' @fldPalletID AND [fldTransactionID] = @fldTransactionID".
                strSQL = strSQL & " WHERE " & Join(aslWheres.ToArray, " AND ")
            End If

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmdSelect As New SqlCommand(strSQL, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    ' The same SqlParameter objects that shaped the WHERE text are attached here,
                    ' so each placeholder has exactly one bound value.
                    scmdSelect.Parameters.AddRange(aspParams)

                    Using sdaAdaptor As New SqlDataAdapter(scmdSelect)
                        Using dtPalletDetails As New clsDtPalletDetails

                            sdaAdaptor.Fill(dtPalletDetails)

                            If dtPalletDetails.Rows.Count > 0 Then
                                drPalletDetails = dtPalletDetails.Rows(0)
                            End If

                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataRow: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

        Return drPalletDetails

    End Function

    ''' <summary>
    ''' Works like the filtered GetDataRow, except that a parameter whose Value is a String is
    ''' compared with LIKE, so the caller supplies any wildcards. Every other value, including
    ''' Nothing or DBNull, is compared with "=".
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrPalletDetails

        Dim drPalletDetails As clsDrPalletDetails = Nothing
        Dim strSQL As String
        Dim aslWheres As New List(Of String)

        Try

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' Add the Where Parameters to the Where Clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType, so a string stored in a numeric-typed parameter still gets LIKE.
                If TypeOf spParam.Value Is String Then
                    ' For example, "@fldX" with value "AB%" gives "[fldX] LIKE @fldX" and matches
                    ' values that begin with AB. A string without wildcards matches much as
                    ' equality would.
                    aslWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' For example, a Long value of 12 gives "[fldX] = @fldX".
                    aslWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If aslWheres.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslWheres.ToArray, " AND ")
            End If

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmdSelect As New SqlCommand(strSQL, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    ' These parameters are attached after the WHERE text is built, so each LIKE or
                    ' "=" placeholder binds to the value that chose its operator.
                    scmdSelect.Parameters.AddRange(aspParams)

                    Using sdaAdaptor As New SqlDataAdapter(scmdSelect)
                        Using dtPalletDetails As New clsDtPalletDetails

                            sdaAdaptor.Fill(dtPalletDetails)

                            If dtPalletDetails.Rows.Count > 0 Then
                                drPalletDetails = dtPalletDetails.Rows(0)
                            End If

                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataRow: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

        ' Returns the first row that passes every test, or Nothing.
        Return drPalletDetails

    End Function

    ''' <summary>
    ''' Key lookup: a row matches only when both fldPalletID and fldTransactionID equal the
    ''' arguments. The method returns the first such row, or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long) As clsDrPalletDetails

        Dim drPalletDetails As clsDrPalletDetails = Nothing
        Dim strSQL As String

        Try

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmdSelect As New SqlCommand(strSQL, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    ' AddWithValue infers BigInt from the Long argument, the same type Update sets
                    ' explicitly for these keys.
                    scmdSelect.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                    scmdSelect.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                    Using sdaAdaptor As New SqlDataAdapter(scmdSelect)
                        Using dtPalletDetails As New clsDtPalletDetails

                            sdaAdaptor.Fill(dtPalletDetails)

                            If dtPalletDetails.Rows.Count > 0 Then
                                drPalletDetails = dtPalletDetails.Rows(0)
                            End If

                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataRow: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

        Return drPalletDetails

    End Function

    ''' <summary>
    ''' Returns every row of the table. An empty table yields an empty clsDtPalletDetails rather
    ''' than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtPalletDetails

        Dim dtPalletDetails As clsDtPalletDetails
        Dim strSQL As String

        Try

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmdSelect As New SqlCommand(strSQL, scnConnection)
                    scmdSelect.CommandTimeout = 30

                    Using sdaAdaptor As New SqlDataAdapter(scmdSelect)
                        ' The table is created outside any Using block because it is the return
                        ' value and the caller takes ownership of it.
                        dtPalletDetails = New clsDtPalletDetails
                        sdaAdaptor.Fill(dtPalletDetails)
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

        ' This variable is always assigned when execution reaches here, because either Fill ran or
        ' an exception already left the method.
        Return dtPalletDetails

    End Function

    ''' <summary>
    ''' Returns the whole table, ordered by the server according to the term that OrderByTerm builds
    ''' from strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String) As clsDtPalletDetails

        Dim dtPalletDetails As clsDtPalletDetails
        Dim strSQL As String

        Try

            ' strOrderBy goes into the SQL text as given, not as a parameter. It must be a valid
            ' ORDER BY list, such as "[PalletDetailDatetime] DESC".
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails] ORDER BY " & OrderByTerm(strOrderBy)

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmdSelect As New SqlCommand(strSQL, scnConnection)
                    scmdSelect.CommandTimeout = 30

                    Using sdaAdaptor As New SqlDataAdapter(scmdSelect)
                        dtPalletDetails = New clsDtPalletDetails
                        sdaAdaptor.Fill(dtPalletDetails)
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

        Return dtPalletDetails

    End Function

    ''' <summary>
    ''' Applies the same per-parameter equality and AND rules as the filtered GetDataRow, but
    ''' returns every matching row. With no parameters, it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletDetails

        Dim dtPalletDetails As clsDtPalletDetails
        Dim strSQL As String
        Dim aslWheres As New List(Of String)

        Try

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' Add the Where Parameters to the Where Clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' One equality condition per parameter; the column name is the parameter name
                ' without its "@".
                aslWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            If aslWheres.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslWheres.ToArray, " AND ")
            End If

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmdSelect As New SqlCommand(strSQL, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    ' The parameters are bound here, after the WHERE text built from their names.
                    scmdSelect.Parameters.AddRange(aspParams)

                    Using sdaAdaptor As New SqlDataAdapter(scmdSelect)
                        dtPalletDetails = New clsDtPalletDetails
                        sdaAdaptor.Fill(dtPalletDetails)
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

        ' An empty table means no row matched; failures throw instead.
        Return dtPalletDetails

    End Function

    ''' <summary>
    ''' Combines the equality filters of GetDataTable with ordering. The WHERE clause is built from
    ''' aspParams first, and the sort term is appended afterwards.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletDetails

        Dim dtPalletDetails As clsDtPalletDetails
        Dim strSQL As String
        Dim aslWheres As New List(Of String)

        Try

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' Add the Where Parameters to the Where Clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aslWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            If aslWheres.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslWheres.ToArray, " AND ")
            End If

            ' ORDER BY is appended after the optional WHERE clause, as SQL requires. With no
            ' parameters, the result is the whole table, sorted.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmdSelect As New SqlCommand(strSQL, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    ' Binding happens after both clauses are built; the ORDER BY term takes no
                    ' parameters here.
                    scmdSelect.Parameters.AddRange(aspParams)

                    Using sdaAdaptor As New SqlDataAdapter(scmdSelect)
                        dtPalletDetails = New clsDtPalletDetails
                        sdaAdaptor.Fill(dtPalletDetails)
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

        Return dtPalletDetails

    End Function

    ''' <summary>
    ''' Returns every row that passes the mixed filters, using LIKE for string values and "=" for
    ''' other values, as in GetDataRowLike. With no parameters, it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletDetails

        Dim dtPalletDetails As clsDtPalletDetails
        Dim strSQL As String
        Dim aslWheres As New List(Of String)

        Try

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' Add the Where Parameters to the Where Clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' A string value is treated as a pattern, so a value containing % or _ widens
                    ' the match.
                    aslWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aslWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If aslWheres.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslWheres.ToArray, " AND ")
            End If

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmdSelect As New SqlCommand(strSQL, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    ' The bound values are the same objects whose runtime types chose LIKE or "="
                    ' above.
                    scmdSelect.Parameters.AddRange(aspParams)

                    Using sdaAdaptor As New SqlDataAdapter(scmdSelect)
                        dtPalletDetails = New clsDtPalletDetails
                        sdaAdaptor.Fill(dtPalletDetails)
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

        Return dtPalletDetails

    End Function

    ''' <summary>
    ''' Applies GetDataTableLike's filtering and then sorts the result: LIKE for strings, "=" for
    ''' other values, the conditions joined with AND, followed by ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletDetails

        Dim dtPalletDetails As clsDtPalletDetails
        Dim strSQL As String
        Dim aslWheres As New List(Of String)

        Try

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            ' Add the Where Parameters to the Where Clause
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The same runtime-type test as in GetDataTableLike decides between LIKE and "=".
                If TypeOf spParam.Value Is String Then
                    aslWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aslWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            If aslWheres.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslWheres.ToArray, " AND ")
            End If

            ' The sort term is appended after the WHERE clause, so it orders only the filtered
            ' rows.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmdSelect As New SqlCommand(strSQL, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    scmdSelect.Parameters.AddRange(aspParams)

                    Using sdaAdaptor As New SqlDataAdapter(scmdSelect)
                        dtPalletDetails = New clsDtPalletDetails
                        sdaAdaptor.Fill(dtPalletDetails)
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

        Return dtPalletDetails

    End Function

    ''' <summary>
    ''' Key read that returns every row matching both keys as a table, which is empty when none
    ''' match.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal lngfldPalletID As Long, _
            ByVal lngfldTransactionID As Long) As clsDtPalletDetails

        Dim dtPalletDetails As clsDtPalletDetails
        Dim strSQL As String

        Try

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmdSelect As New SqlCommand(strSQL, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    ' Both key parameters are bound as BigInt, inferred from the Long arguments.
                    scmdSelect.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                    scmdSelect.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                    Using sdaAdaptor As New SqlDataAdapter(scmdSelect)
                        dtPalletDetails = New clsDtPalletDetails
                        sdaAdaptor.Fill(dtPalletDetails)
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

        Return dtPalletDetails

    End Function

    ''' <summary>
    ''' Same key filter as the GetDataTable key overload, with the rows ordered by the term that
    ''' OrderByTerm builds.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal lngfldPalletID As Long, _
            ByVal lngfldTransactionID As Long) As clsDtPalletDetails

        Dim dtPalletDetails As clsDtPalletDetails
        Dim strSQL As String

        Try

            ' The sort term follows the fixed two-key WHERE clause.
            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails] WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID ORDER BY " & OrderByTerm(strOrderBy)

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmdSelect As New SqlCommand(strSQL, scnConnection)
                    scmdSelect.CommandTimeout = 30
                    scmdSelect.Parameters.AddWithValue("@fldPalletID", lngfldPalletID)
                    scmdSelect.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                    Using sdaAdaptor As New SqlDataAdapter(scmdSelect)
                        dtPalletDetails = New clsDtPalletDetails
                        sdaAdaptor.Fill(dtPalletDetails)
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataTable: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

        Return dtPalletDetails

    End Function

    ''' <summary>
    ''' Fill with the name "PalletDetails" loads the rows into the dataset table of that name,
    ''' creating the table if the dataset lacks one. All rows are returned, unsorted.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet() As clsDsPalletDetails

        Dim dsPalletDetails As clsDsPalletDetails
        Dim strSQL As String

        Try

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails]"

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmdSelect As New SqlCommand(strSQL, scnConnection)
                    scmdSelect.CommandTimeout = 30

                    Using sdaAdaptor As New SqlDataAdapter(scmdSelect)
                        dsPalletDetails = New clsDsPalletDetails
                        ' The table name passed here is the one callers use to reach the rows
                        ' through the dataset's Tables collection.
                        sdaAdaptor.Fill(dsPalletDetails, "PalletDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

        Return dsPalletDetails

    End Function

    ''' <summary>
    ''' Returns every row in the dataset's PalletDetails table, ordered by the term that OrderByTerm
    ''' builds from strOrderBy.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPalletDetails

        Dim dsPalletDetails As clsDsPalletDetails
        Dim strSQL As String

        Try

            strSQL = "SELECT [fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime] FROM [PalletDetails] ORDER BY " & OrderByTerm(strOrderBy)

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()

                Using scmdSelect As New SqlCommand(strSQL, scnConnection)
                    scmdSelect.CommandTimeout = 30

                    Using sdaAdaptor As New SqlDataAdapter(scmdSelect)
                        dsPalletDetails = New clsDsPalletDetails
                        ' Rows arrive already sorted, and Fill adds them to the table in that
                        ' order.
                        sdaAdaptor.Fill(dsPalletDetails, "PalletDetails")
                    End Using
                End Using
                scnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPalletDetails.GetDataSet: Error retrieving data from table ""PalletDetails"": " & ex.Message, ex)
        End Try

        ' This variable is always set when execution reaches here; otherwise the catch above has
        ' already thrown.
        Return dsPalletDetails

    End Function

End Class
