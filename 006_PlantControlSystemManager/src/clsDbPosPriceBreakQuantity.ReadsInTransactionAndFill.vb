' Reads rows of the PosPriceBreakQuantity table, always the same five columns, and returns them as
' a typed clsDtPosPriceBreakQuantity table or a typed clsDsPosPriceBreakQuantity set. Most
' functions run on the caller's connection and transaction. The filtered variants build a WHERE
' clause from the names of the SqlParameter objects passed in. The "Like" variants match String
' values with LIKE and other values with "=". The "Sort" variants add an ORDER BY clause that has
' first passed CheckedPriceBreakQuantityOrderBy. Fill and FillSort instead open their own
' connection, with no transaction, and add rows to a DataSet the caller supplies. Any failure
' except a thread abort reaches the caller as an ApplicationException that holds the original
' exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosPriceBreakQuantity

#Region "Methods"

    ''' <summary>
    ''' Get all records from the table (with filters)
    ''' </summary>
    ''' <param name="strOrderBy">SQL "ORDER BY" clause</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction</param>
    ''' <param name="aspParams">Comma separated list of filter parameters</param>
    ''' <returns>clsDtPosPriceBreakQuantity</returns>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, _
                                                scConnection As SqlClient.SqlConnection, _
                                                stTransaction As SqlClient.SqlTransaction, _
                                                ParamArray aspParams() As SqlParameter) _
                                                As clsDtPosPriceBreakQuantity
        Dim strSQL As String
        ' Holds one condition per parameter, in the order the parameters were passed. They are
        ' joined with AND, so a row must meet every condition to be returned.
        Dim lstWhere As New List(Of String)
        ' Assigned only inside the adapter block. The Return below is reached only when no
        ' exception was thrown, so an unassigned value is never returned.
        Dim dtPosPriceBreakQuantity As clsDtPosPriceBreakQuantity

        ' The parameter-name check and the sort check also run inside this Try. Their exceptions
        ' therefore reach the general Catch and come out wrapped in an ApplicationException, with
        ' the original as InnerException.
        Try
            ' Build SQL
            strSQL = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst]," & _
                    " [Active]" & _
                    " FROM [PosPriceBreakQuantity]"

            ' Build filters (if any)
            For Each spParam As SqlParameter In aspParams
                ' The column name is taken from the parameter name, so each name must be "@"
                ' followed by a column of this table. For example, "@BreakQuantity" filters on
                ' [BreakQuantity]. A name without the prefix is rejected before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' Only a String value is matched with LIKE, so the caller puts any wildcards
                    ' into the value itself, for example "%" or "_". Trim removes every leading
                    ' and trailing '@' to get the bracketed column name.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " LIKE " & spParam.ParameterName)
                Else
                    ' Every value that is not a String gets an exact match, for example a Guid
                    ' passed as "@PriceBreakID" gives "[PriceBreakID] = @PriceBreakID". DBNull and
                    ' Nothing take this branch as well.
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the list stays empty and no WHERE is added, so the whole table is
            ' read. Two parameters give "WHERE [PriceBreakID] = @PriceBreakID AND [Active] =
            ' @Active". The ORDER BY is appended after this, so a rejected sort clause fails
            ' before any command exists.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " + Join(lstWhere.ToArray, " AND ")

            ' Add sort
            strSQL += " ORDER BY " & CheckedPriceBreakQuantityOrderBy(strOrderBy)

            ' Build SqlCommand and fill parameter values
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds. A timeout raises a SqlException, which the general Catch below
                ' wraps.
                scmdSelect.CommandTimeout = 30
                ' Binds the same parameter objects whose names produced the WHERE text, so every
                ' placeholder gets its value. A SqlParameter can sit in only one command's
                ' collection at a time, so callers must pass new parameter objects on each call.
                scmdSelect.Parameters.AddRange(aspParams)

                ' Build DataAdapter and Fill DataTable
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    ' A new typed table is made on every call. Fill matches result columns to the
                    ' table's columns by name.
                    dtPosPriceBreakQuantity = New clsDtPosPriceBreakQuantity
                    ' Fill opens a closed connection and closes it again afterwards, but leaves an
                    ' open connection open. When a transaction is passed, the connection must
                    ' already be open and the transaction must belong to scConnection. No matching
                    ' rows gives an empty table, not Nothing.
                    sdaAdapter.Fill(dtPosPriceBreakQuantity)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Rethrown unchanged so that an abort is not turned into an ApplicationException.
            Throw

        Catch ex As Exception
            ' The message prefix is fixed text. Callers that need the server's error details
            ' should read InnerException.
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data" & _
                                           " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)

        End Try

        ' Reached only after a successful Fill.
        Return dtPosPriceBreakQuantity
    End Function

    ''' <summary>
    ''' Get the records with the given PriceBreakQuantityID from the table
    ''' </summary>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction</param>
    ''' <param name="guidPriceBreakQuantityID">PriceBreakQuantityID - Uniqueidentifier</param>
    ''' <returns>clsDtPosPriceBreakQuantity</returns>
    Friend Shared Function GetDataTable(scConnection As SqlConnection, _
                                        stTransaction As SqlTransaction, _
                                        guidPriceBreakQuantityID As Guid _
                                        ) As clsDtPosPriceBreakQuantity
        Dim strSQL As String
        Dim dtPosPriceBreakQuantity As clsDtPosPriceBreakQuantity

        ' Same shape as the filtered variants, but the only filter is the fixed key column, so no
        ' name checks or WHERE building are needed.
        Try
            ' Build SQL
            strSQL = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst]," & _
                    " [Active]" & _
                    " FROM [PosPriceBreakQuantity]" & _
                    " WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

            ' Build SqlCommand object and Fill parameters
            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                ' AddWithValue infers the uniqueidentifier SQL type from the Guid argument, so no
                ' explicit type is set.
                scmdSelect.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)

                ' Build DataAdapter and Fill DataTable
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dtPosPriceBreakQuantity = New clsDtPosPriceBreakQuantity
                    ' If no row has this ID, the table comes back empty rather than Nothing.
                    sdaAdapter.Fill(dtPosPriceBreakQuantity)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data" & _
                                           " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)

        End Try

        Return dtPosPriceBreakQuantity
    End Function

    ''' <summary>
    ''' Get the records with the given PriceBreakQuantityID from the table
    ''' </summary>
    ''' <param name="strOrderBy">SQL Sort by clause</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction</param>
    ''' <param name="guidPriceBreakQuantityID">PriceBreakQuantityID - Uniqueidentifier</param>
    ''' <returns>clsDtPosPriceBreakQuantity</returns>
    Friend Shared Function GetDataTableSort(strOrderBy As String, _
                                            scConnection As SqlConnection, _
                                            stTransaction As SqlTransaction, _
                                            guidPriceBreakQuantityID As Guid _
                                            ) As clsDtPosPriceBreakQuantity
        Dim strSQL As String
        Dim dtPosPriceBreakQuantity As clsDtPosPriceBreakQuantity

        ' The ORDER BY is checked while the string is built. An invalid clause throws here, before
        ' the command is created, and is then wrapped by the Catch below.
        Try
            ' Build SQL
            strSQL = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst]," & _
                    " [Active]" & _
                    " FROM [PosPriceBreakQuantity]" & _
                    " WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID" & _
                    " ORDER BY " & CheckedPriceBreakQuantityOrderBy(strOrderBy)

            ' Build SqlCommand object and Fill parameters
            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                ' The sort applies only to the rows that share this one PriceBreakQuantityID.
                scmdSelect.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)

                ' Build DataAdapter and Fill DataTable
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dtPosPriceBreakQuantity = New clsDtPosPriceBreakQuantity
                    ' The rows land in a new typed table, so nothing from earlier calls is mixed
                    ' in.
                    sdaAdapter.Fill(dtPosPriceBreakQuantity)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The same wrapping as the other readers: the caller sees an ApplicationException, and
            ' the SqlException or ArgumentException is its InnerException.
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataTable: Error retrieving data" & _
                                           " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)

        End Try

        Return dtPosPriceBreakQuantity
    End Function

    ''' <summary>
    ''' Get all records from the table
    ''' </summary>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction</param>
    ''' <returns>clsDsPosPriceBreakQuantity</returns>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, _
                                      stTransaction As SqlTransaction) _
                                      As clsDsPosPriceBreakQuantity
        Dim strSQL As String
        Dim dsPosPriceBreakQuantity As clsDsPosPriceBreakQuantity

        ' No WHERE clause is added, so every row of the table is read in whatever order the server
        ' returns them.
        Try
            ' Build SQL
            strSQL = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst]," & _
                    " [Active]" & _
                    " FROM [PosPriceBreakQuantity]"

            ' Build SqlCommand object
            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The command is bound to the caller's connection and transaction, unlike Fill,
                ' which opens its own connection.
                scmdSelect.CommandTimeout = 30

                ' Build DataAdapter and Fill DataSet
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dsPosPriceBreakQuantity = New clsDsPosPriceBreakQuantity
                    ' Rows go into the DataSet table named "PosPriceBreakQuantity". If the typed
                    ' set had no table by that name, the adapter would create one from the result
                    ' columns.
                    sdaAdapter.Fill(dsPosPriceBreakQuantity, _
                                    "PosPriceBreakQuantity")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data" & _
                                           " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)

        End Try

        ' The returned set is new on every call, so callers may modify it freely without affecting
        ' other results.
        Return dsPosPriceBreakQuantity
    End Function

    ''' <summary>
    ''' Get all records from the table
    ''' </summary>
    ''' <param name="strOrderBy">SQL ORDER BY clause</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction</param>
    ''' <returns>clsDsPosPriceBreakQuantity</returns>
    Friend Shared Function GetDataSetSort(strOrderBy As String, _
                                           scConnection As SqlConnection, _
                                           stTransaction As SqlTransaction) _
                                           As clsDsPosPriceBreakQuantity
        Dim strSQL As String
        Dim dsPosPriceBreakQuantity As clsDsPosPriceBreakQuantity

        ' This is the same full-table read as GetDataSet, with only the checked ORDER BY added.
        Try
            ' Build SQL
            strSQL = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst]," & _
                    " [Active]" & _
                    " FROM [PosPriceBreakQuantity]" & _
                    " ORDER BY " & CheckedPriceBreakQuantityOrderBy(strOrderBy)

            ' Build SqlCommand object
            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout covers both running the query and reading the rows during Fill.
                scmdSelect.CommandTimeout = 30

                ' Build DataAdapter and Fill DataSet
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dsPosPriceBreakQuantity = New clsDsPosPriceBreakQuantity
                    ' Rows are added in the order set by the ORDER BY clause.
                    sdaAdapter.Fill(dsPosPriceBreakQuantity, _
                                    "PosPriceBreakQuantity")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data" & _
                                           " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)

        End Try

        Return dsPosPriceBreakQuantity
    End Function

    ''' <summary>
    ''' Get all records from the table (with filters)
    ''' </summary>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction</param>
    ''' <param name="aspParams">Comma separated list of filter parameters</param>
    ''' <returns>clsDsPosPriceBreakQuantity</returns>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, _
                                      stTransaction As SqlClient.SqlTransaction, _
                                      ParamArray aspParams() As SqlParameter) _
                                      As clsDsPosPriceBreakQuantity
        Dim strSQL As String
        Dim lstWhere As New List(Of String)
        Dim dsPosPriceBreakQuantity As clsDsPosPriceBreakQuantity

        ' Parameter names are validated one at a time, so the first bad name stops the loop and
        ' nothing is executed.
        Try
            ' Build SQL
            strSQL = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst]," & _
                    " [Active]" & _
                    " FROM [PosPriceBreakQuantity]"

            ' Build filters (if any)
            For Each spParam As SqlParameter In aspParams
                ' For example "PriceBreakID" without the prefix throws, while "@PriceBreakID"
                ' becomes the condition "[PriceBreakID] = @PriceBreakID".
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Unlike the Like variants, every value here is compared with "=", Strings
                ' included. A "%" inside a String value is therefore matched as a literal
                ' character, not as a wildcard.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " = " & spParam.ParameterName)
            Next
            ' No parameters means no WHERE clause, so the result is the same as calling the
            ' unfiltered GetDataSet.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " + Join(lstWhere.ToArray, " AND ")

            ' Build SqlCommand and fill parameter values
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                ' Parameters are bound after the SQL text is complete, and their names match the
                ' placeholders written by the loop.
                scmdSelect.Parameters.AddRange(aspParams)

                ' Build DataAdapter and Fill DataSet
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dsPosPriceBreakQuantity = New clsDsPosPriceBreakQuantity
                    ' The filtered rows go into the table named "PosPriceBreakQuantity". An empty
                    ' match still returns the set, with an empty table.
                    sdaAdapter.Fill(dsPosPriceBreakQuantity, _
                                    "PosPriceBreakQuantity")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data" & _
                      " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)

        End Try

        Return dsPosPriceBreakQuantity
    End Function

    ''' <summary>
    ''' Get all records from the table (with filters)
    ''' </summary>
    ''' <param name="strOrderBy">SQL "ORDER BY" clause</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction</param>
    ''' <param name="aspParams">Comma separated list of filter parameters</param>
    ''' <returns>clsDsPosPriceBreakQuantity</returns>
    Friend Shared Function GetDataSetSort(strOrderBy As String, _
                                          scConnection As SqlClient.SqlConnection, _
                                          stTransaction As SqlClient.SqlTransaction, _
                                          ParamArray aspParams() As SqlParameter) _
                                          As clsDsPosPriceBreakQuantity
        Dim strSQL As String
        Dim lstWhere As New List(Of String)
        Dim dsPosPriceBreakQuantity As clsDsPosPriceBreakQuantity

        ' Filters and sort together: WHERE is built first, and ORDER BY is appended after it.
        Try
            ' Build SQL
            strSQL = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst]," & _
                    " [Active]" & _
                    " FROM [PosPriceBreakQuantity]"

            ' Build filters (if any)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Exact matching for every value type, as in GetDataSet with parameters.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " = " & spParam.ParameterName)
            Next
            ' For example, one parameter "@Active" with the sort "BreakQuantity" gives "... WHERE
            ' [Active] = @Active ORDER BY" followed by the checked sort term.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " + Join(lstWhere.ToArray, " AND ")

            ' Add sort
            strSQL += " ORDER BY " & CheckedPriceBreakQuantityOrderBy(strOrderBy)

            ' Build SqlCommand and fill parameter values
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                ' The parameter objects become owned by this command's collection, so they cannot
                ' be reused in another command.
                scmdSelect.Parameters.AddRange(aspParams)

                ' Build DataAdapter and Fill DataSet
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dsPosPriceBreakQuantity = New clsDsPosPriceBreakQuantity
                    ' The sort order from the SQL decides the order of the rows added to the
                    ' table.
                    sdaAdapter.Fill(dsPosPriceBreakQuantity, _
                                    "PosPriceBreakQuantity")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data" & _
                      " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)

        End Try

        Return dsPosPriceBreakQuantity
    End Function

    ''' <summary>
    ''' Get all records from the table (with filters)
    ''' </summary>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction</param>
    ''' <param name="aspParams">Comma separated list of filter parameters</param>
    ''' <returns>clsDsPosPriceBreakQuantity</returns>
    Friend Shared Function GetDataSetLike(scConnection As SqlClient.SqlConnection, _
                                          stTransaction As SqlClient.SqlTransaction, _
                                          ParamArray aspParams() As SqlParameter) _
                                          As clsDsPosPriceBreakQuantity
        Dim strSQL As String
        Dim lstWhere As New List(Of String)
        Dim dsPosPriceBreakQuantity As clsDsPosPriceBreakQuantity

        ' The same LIKE-or-equal filter building as GetDataTableLikeSort, but the result is a
        ' typed DataSet and there is no sort.
        Try
            ' Build SQL
            strSQL = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst]," & _
                    " [Active]" & _
                    " FROM [PosPriceBreakQuantity]"

            ' Build filters (if any)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice is made per parameter on the runtime type of Value. A single call can
                ' therefore mix LIKE conditions for Strings with "=" conditions for other values.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " = " & spParam.ParameterName)
                End If
            Next
            ' All conditions are joined with AND, so LIKE conditions narrow the result together
            ' with the exact matches, never widen it.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " + Join(lstWhere.ToArray, " AND ")

            ' Build SqlCommand and fill parameter values
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                ' A String parameter used with LIKE keeps whatever wildcards its value holds. The
                ' server applies them, not this code.
                scmdSelect.Parameters.AddRange(aspParams)

                ' Build DataAdapter and Fill DataSet
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dsPosPriceBreakQuantity = New clsDsPosPriceBreakQuantity
                    sdaAdapter.Fill(dsPosPriceBreakQuantity, _
                                    "PosPriceBreakQuantity")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data" & _
                      " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)

        End Try

        Return dsPosPriceBreakQuantity
    End Function

    ''' <summary>
    ''' Get all records from the table (with filters)
    ''' </summary>
    ''' <param name="strOrderBy">SQL "ORDER BY" clause</param>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction</param>
    ''' <param name="aspParams">Comma separated list of filter parameters</param>
    ''' <returns>clsDsPosPriceBreakQuantity</returns>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, _
                                          scConnection As SqlClient.SqlConnection, _
                                          stTransaction As SqlClient.SqlTransaction, _
                                          ParamArray aspParams() As SqlParameter) _
                                          As clsDsPosPriceBreakQuantity
        Dim strSQL As String
        Dim lstWhere As New List(Of String)
        Dim dsPosPriceBreakQuantity As clsDsPosPriceBreakQuantity

        ' This combines the LIKE-or-equal filters with a checked sort and returns a DataSet.
        Try
            ' Build SQL
            strSQL = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst]," & _
                    " [Active]" & _
                    " FROM [PosPriceBreakQuantity]"

            ' Build filters (if any)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same rule as in GetDataSetLike: only a String value produces LIKE.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " = " & spParam.ParameterName)
                End If
            Next
            ' With no filters this reduces to a full-table read sorted by the clause.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " + Join(lstWhere.ToArray, " AND ")

            ' Add sort
            strSQL += " ORDER BY " & CheckedPriceBreakQuantityOrderBy(strOrderBy)

            ' Build SqlCommand and fill parameter values
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                ' The parameters are attached only after the sort check has passed. A rejected
                ' clause therefore leaves the parameter objects free for another command.
                scmdSelect.Parameters.AddRange(aspParams)

                ' Build DataAdapter and Fill DataSet
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dsPosPriceBreakQuantity = New clsDsPosPriceBreakQuantity
                    ' The rows arrive in the checked sort order.
                    sdaAdapter.Fill(dsPosPriceBreakQuantity, _
                                    "PosPriceBreakQuantity")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data" & _
                      " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)

        End Try

        Return dsPosPriceBreakQuantity
    End Function

    ''' <summary>
    ''' Get the records with the given PriceBreakQuantityID from the table
    ''' </summary>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction</param>
    ''' <param name="guidPriceBreakQuantityID">PriceBreakQuantityID - Uniqueidentifier</param>
    ''' <returns>clsDsPosPriceBreakQuantity</returns>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, _
                                      stTransaction As SqlTransaction, _
                                      guidPriceBreakQuantityID As Guid _
                                      ) As clsDsPosPriceBreakQuantity
        Dim strSQL As String
        Dim dsPosPriceBreakQuantity As clsDsPosPriceBreakQuantity

        ' The same fixed key filter as GetDataTable, but the result is returned as a typed
        ' DataSet.
        Try
            ' Build SQL
            strSQL = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst]," & _
                    " [Active]" & _
                    " FROM [PosPriceBreakQuantity]" & _
                    " WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

            ' Build SqlCommand object and Fill parameters
            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                ' Only this one parameter is bound, so the WHERE text and its parameters cannot
                ' disagree.
                scmdSelect.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)

                ' Build DataAdapter and Fill DataSet
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dsPosPriceBreakQuantity = New clsDsPosPriceBreakQuantity
                    ' No matching row gives an empty "PosPriceBreakQuantity" table inside the set.
                    sdaAdapter.Fill(dsPosPriceBreakQuantity, _
                                    "PosPriceBreakQuantity")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetDataSet: Error retrieving data" & _
                                           " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)

        End Try

        Return dsPosPriceBreakQuantity
    End Function

    ''' <summary>
    ''' Get a single record from the table
    ''' </summary>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction</param>
    ''' <param name="guidPriceBreakQuantityID">PriceBreakQuantityID - Uniqueidentifier</param>
    ''' <returns>clsDsPosPriceBreakQuantity DataSet</returns>
    Friend Shared Function GetRecord(scConnection As SqlConnection, _
                                     stTransaction As SqlTransaction, _
                                     guidPriceBreakQuantityID As Guid) _
                                     As clsDsPosPriceBreakQuantity
        Dim strSQL As String
        Dim dsPosPriceBreakQuantity As clsDsPosPriceBreakQuantity

        ' The query is the same as GetDataSet with a Guid. Nothing here limits the result to one
        ' row, so every row whose ID matches is returned.
        Try
            ' Build SQL
            strSQL = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst]," & _
                    " [Active]" & _
                    " FROM [PosPriceBreakQuantity]" & _
                    " WHERE [PriceBreakQuantityID] = @PriceBreakQuantityID"

            ' Build SqlCommand object and Fill parameters
            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                ' The ID is passed as a parameter, never concatenated into the SQL text.
                scmdSelect.Parameters.AddWithValue("@PriceBreakQuantityID", guidPriceBreakQuantityID)

                ' Build DataAdapter and Fill DataSet
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dsPosPriceBreakQuantity = New clsDsPosPriceBreakQuantity
                    ' The caller decides how to treat zero rows. The set itself is always returned
                    ' when the query succeeds.
                    sdaAdapter.Fill(dsPosPriceBreakQuantity, _
                                    "PosPriceBreakQuantity")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetRecord: Error retrieving data" & _
                                           " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)

        End Try

        Return dsPosPriceBreakQuantity
    End Function

    ''' <summary>
    ''' Get single record in the table (with filters)
    ''' </summary>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction</param>
    ''' <param name="aspParams">Comma separated list of filter parameters</param>
    ''' <returns>clsDsPosPriceBreakQuantity</returns>
    Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection, _
                                     stTransaction As SqlClient.SqlTransaction, _
                                     ParamArray aspParams() As SqlParameter) _
                                     As clsDsPosPriceBreakQuantity
        Dim strSQL As String
        Dim lstWhere As New List(Of String)
        Dim dsPosPriceBreakQuantity As clsDsPosPriceBreakQuantity

        ' Despite the name, this applies exact filters exactly like GetDataSet with parameters. It
        ' returns every matching row, not just the first.
        Try
            ' Build SQL
            strSQL = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst]," & _
                    " [Active]" & _
                    " FROM [PosPriceBreakQuantity]"

            ' Build filters (if any)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Every value is compared with "=", Strings included.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " = " & spParam.ParameterName)
            Next
            ' Called with no parameters, it reads the whole table, the same as an unfiltered read.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " + Join(lstWhere.ToArray, " AND ")

            ' Build SqlCommand and fill parameter values
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                ' The caller's parameter objects are moved into this command's collection.
                scmdSelect.Parameters.AddRange(aspParams)

                ' Build DataAdapter and Fill DataSet
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dsPosPriceBreakQuantity = New clsDsPosPriceBreakQuantity
                    sdaAdapter.Fill(dsPosPriceBreakQuantity, _
                                    "PosPriceBreakQuantity")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetRecord: Error retrieving data" & _
                                           " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)

        End Try

        Return dsPosPriceBreakQuantity
    End Function

    ''' <summary>
    ''' Get single record in the table (with like filters)
    ''' </summary>
    ''' <param name="scConnection">SQL Connection</param>
    ''' <param name="stTransaction">SQL Transaction</param>
    ''' <param name="aspParams">Comma separated list of filter parameters</param>
    ''' <returns>clsDsPosPriceBreakQuantity</returns>
    Friend Shared Function GetRecordLike(scConnection As SqlClient.SqlConnection, _
                                         stTransaction As SqlClient.SqlTransaction, _
                                         ParamArray aspParams() As SqlParameter) _
                                         As clsDsPosPriceBreakQuantity
        Dim strSQL As String
        Dim lstWhere As New List(Of String)
        Dim dsPosPriceBreakQuantity As clsDsPosPriceBreakQuantity

        ' This applies the LIKE-or-equal filters and returns every matching row. No single-row
        ' limit is applied.
        Try
            ' Build SQL
            strSQL = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst]," & _
                    " [Active]" & _
                    " FROM [PosPriceBreakQuantity]"

            ' Build filters (if any)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value such as "%" on any parameter makes that condition match any
                ' non-null value of its column.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & " = " & spParam.ParameterName)
                End If
            Next
            ' The conditions are joined with AND, in the order the parameters were passed.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " + Join(lstWhere.ToArray, " AND ")

            ' Build SqlCommand and fill parameter values
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                ' Binding happens only after all name checks have passed.
                scmdSelect.Parameters.AddRange(aspParams)

                ' Build DataAdapter and Fill DataSet
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dsPosPriceBreakQuantity = New clsDsPosPriceBreakQuantity
                    sdaAdapter.Fill(dsPosPriceBreakQuantity, _
                                    "PosPriceBreakQuantity")
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.GetRecord: Error retrieving data" & _
                                           " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)

        End Try

        Return dsPosPriceBreakQuantity
    End Function

    ''' <summary>
    ''' Add Records to the DataSet
    ''' </summary>
    ''' <param name="dsDataSet">clsDsPosPriceBreakQuantity DataSet</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Dim strSQL As String
        ' The Sub returns nothing. Its only effect is the rows added to dsDataSet, and it throws
        ' the wrapped exception on failure.
        Try
            ' Build the SQL
            strSQL = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst]," & _
                    " [Active]" & _
                    " FROM [PosPriceBreakQuantity]"

            ' Build Connection, Command and DataAdapter objects
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' Opens its own connection from Connection.PcsConnectionString with no
                ' transaction. The read therefore runs outside any transaction the caller may hold
                ' on another connection.
                scnConnection.Open()
                ' No transaction argument is given, which matches the connection just opened
                ' without one.
                Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        ' Rows are added to whatever the "PosPriceBreakQuantity" table already
                        ' holds. Repeated calls add the rows again, unless the table has a primary
                        ' key, in which case Fill refreshes rows with matching keys instead of
                        ' adding duplicates.
                        sdaAdapter.Fill(dsDataSet, _
                                        "PosPriceBreakQuantity")
                    End Using
                End Using
                ' Returns the connection before leaving the block. The Using still disposes it if
                ' an exception skips this line.
                scnConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Connection failures, such as a bad connection string or an unreachable server, are
            ' wrapped here the same way as query errors.
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data" & _
                    " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Add Records to the DataSet
    ''' </summary>
    ''' <param name="dsDataSet">clsDsPosPriceBreakQuantity DataSet</param>
    ''' <param name="strOrderBy">SQL Sort by clause</param>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String)
        Dim strSQL As String
        ' The sort clause is checked before any connection is opened, so a rejected clause never
        ' opens a connection.
        Try
            ' Build the SQL
            strSQL = "SELECT [PriceBreakQuantityID], [PriceBreakID], [BreakQuantity], [PriceEachIncGst]," & _
                    " [Active]" & _
                    " FROM [PosPriceBreakQuantity]" & _
                    " ORDER BY " & CheckedPriceBreakQuantityOrderBy(strOrderBy)

            ' Build Connection, Command and DataAdapter objects
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' Like Fill, this uses its own connection and no transaction.
                scnConnection.Open()
                Using scmdCommand As New SqlClient.SqlCommand(strSQL, scnConnection)
                    scmdCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                        ' Rows are appended in sort order. Rows already in the table keep their
                        ' place ahead of the new ones.
                        sdaAdapter.Fill(dsDataSet, _
                                        "PosPriceBreakQuantity")
                    End Using
                End Using
                ' Explicit close on the success path; disposal covers the failure path.
                scnConnection.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' ArgumentException from the sort check is wrapped here as well, so callers see an
            ' ApplicationException for a bad clause.
            Throw New ApplicationException("clsDbPosPriceBreakQuantity.Fill: Error retrieving data" & _
                    " from table ""PosPriceBreakQuantity"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Check that a sort clause holds only column names, commas and sort directions
    ''' </summary>
    ''' <param name="strOrderBy">SQL Sort by clause</param>
    ''' <returns>The unchanged sort clause, or (SELECT NULL) for Nothing</returns>
    Private Shared Function CheckedPriceBreakQuantityOrderBy(strOrderBy As String) As String
        ' A Nothing sort clause is not checked and leaves the rows unsorted; only a non-Nothing
        ' string goes through the character test below.
        If strOrderBy Is Nothing Then Return "(SELECT NULL)"
        ' An empty string has no characters, so it passes this loop and goes straight to the
        ' pattern test.
        For Each chrChar As Char In strOrderBy
            ' Allows letters, digits, white space and the characters , . _ [ ]. For example,
            ' "BreakQuantity DESC, [PriceEachIncGst] ASC" passes. "BreakQuantity;" fails on ';',
            ' and "Active-1" fails on '-'. Parentheses fail too, so "(SELECT NULL)" is produced
            ' only by the Nothing branch above.
            If Not (Char.IsLetterOrDigit(chrChar) OrElse Char.IsWhiteSpace(chrChar) OrElse ",._[]".IndexOf(chrChar) >= 0) Then
                ' Names the first bad character found. The loop stops at that character.
                Throw New ArgumentException("Invalid character in ORDER BY clause: " & chrChar)
            End If
        Next
        ' The clause must also be a comma-separated list of column names, each optionally
        ' followed by ASC or DESC, so no further word can follow a name.
        If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Reached only by clauses that passed the character test. Both failures are
            ' ArgumentException, which the callers' Try blocks turn into ApplicationException.
            Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' Callers place this value directly after " ORDER BY " without further checks.
        Return OrderByTerm(strOrderBy)
    End Function

#End Region

End Class
