Partial Friend NotInheritable Class clsRalbetoDbDeliveryEventItems

    ''' <summary>
    ''' Updates a record using values specified as parameters. Each parameter name must match the actual database field name and must have a leading '@'. If the value is not compatible with the database data type then an exception will be thrown. If one of the parameters is not recognised then an exception will be thrown.
    ''' </summary>
    ''' <param name="scConnection">Database connection object.</param>
    ''' <param name="intDeliveryEventItemID">Value for column 'DeliveryEventItemID'.</param>
    ''' <param name="aspParams">Parameters holding the values to set. Cannot be NULL.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intDeliveryEventItemID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Declare variables
        Dim strParamName As String
        ' One SET entry is built per parameter, from the parameter's own name. The connection must
        ' already be open; it is neither opened nor closed here. No transaction is attached, so
        ' execution fails if a local transaction is pending on the connection. With no parameters
        ' the SET list is empty and the statement does not parse.
        Dim strSql As String
        ' With parameters @DeliveryEventID and @ItemIdentifier the statement becomes "UPDATE
        ' [DeliveryEventItems] SET [DeliveryEventID] = @DeliveryEventID, [ItemIdentifier] =
        ' @ItemIdentifier WHERE [DeliveryEventItemID] = @DeliveryEventItemID". A name that is not
        ' a column of the table fails on the server.
        Dim aszUpdates As New List(Of String)

        ' Setup the command
        Try

            ' Loop through the array, validating the parameter name and building the SQL
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Get the parameter name
                strParamName = spParam.ParameterName

                ' Check that the caller has supplied the leading special character
                If Not strParamName.StartsWith("@") Then
                    ' Throw exception
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Add to the list
                aszUpdates.Add("[" & strParamName.TrimStart("@"c) & "] = " & strParamName)

            Next

            ' Build the sql
            strSql = "UPDATE [DeliveryEventItems] SET " & String.Join(", ", aszUpdates.ToArray()) & " WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

            ' Create the command
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set command properties
                scmCommand.CommandTimeout = 15

                ' Add command parameters
                scmCommand.Parameters.Add("@DeliveryEventItemID", SqlDbType.Int).Value = intDeliveryEventItemID
                ' The caller's parameters are added after the key parameter. A parameter object
                ' can belong to only one command's collection, and it stays attached after that
                ' command is disposed, so the same instances cannot be passed to a later call. A
                ' caller parameter named @DeliveryEventItemID duplicates the key parameter, and
                ' the server rejects the batch.
                scmCommand.Parameters.AddRange(aspParams)

                ' Execute command
                scmCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' ThreadAbortException is rethrown as it is, so it keeps its type instead of being
            ' wrapped. The runtime would raise it again at the end of the catch in any case.
            Throw

        Catch ex As Exception

            ' Every other failure reaches the caller as ApplicationException, with the original
            ' kept as InnerException. This includes the name check above and the server's
            ' rejection of an unknown column or an incompatible value.
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Update: Error updating record in table ""DeliveryEventItems"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates the table using specified values.
    ''' </summary>
    ''' <param name="scConnection">Database connection object.</param>
    ''' <param name="stTransaction">Transaction object or null if transactions are not being used.</param>
    ''' <param name="intDeliveryEventItemID">Value for column 'DeliveryEventItemID'.</param>
    ''' <param name="intDeliveryEventID">Value for column 'DeliveryEventID'.</param>
    ''' <param name="strItemIdentifier">Value for column 'ItemIdentifier'.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intDeliveryEventItemID As Integer, ByVal intDeliveryEventID As Integer, ByVal strItemIdentifier As String)

        ' Declare variables
        Dim strSql As String

        ' Setup the command
        Try

            ' Build the sql
            strSql = "UPDATE [DeliveryEventItems] SET [DeliveryEventID] = @DeliveryEventID, [ItemIdentifier] = @ItemIdentifier WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

            ' Create the command
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set command properties
                scmCommand.CommandTimeout = 15

                ' Add command parameters
                scmCommand.Parameters.Add("@DeliveryEventItemID", SqlDbType.Int).Value = intDeliveryEventItemID
                ' The key selects the record. If no record has the key, nothing is updated and no
                ' error is raised, because the affected row count is discarded.
                scmCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = intDeliveryEventID
                ' VarChar without a size lets SqlClient size the parameter from the value. A
                ' Nothing string leaves the value unset, and SqlClient does not send unset values,
                ' so the server reports @ItemIdentifier as not supplied. This overload therefore
                ' cannot write NULL.
                scmCommand.Parameters.Add("@ItemIdentifier", SqlDbType.VarChar).Value = strItemIdentifier

                ' Execute command
                scmCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Update: Error updating record in table ""DeliveryEventItems"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates the table using specified values.
    ''' </summary>
    ''' <param name="scConnection">Database connection object.</param>
    ''' <param name="stTransaction">Transaction object or null if transactions are not being used.</param>
    ''' <param name="drRow">Data row containing values to be updated.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems)

        ' Declare variables
        Dim strSql As String

        ' Setup the command
        Try

            ' Build the sql
            strSql = "UPDATE [DeliveryEventItems] SET [DeliveryEventID] = @DeliveryEventID, [ItemIdentifier] = @ItemIdentifier WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

            ' Create the command
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set command properties
                scmCommand.CommandTimeout = 15

                ' Add command parameters
                scmCommand.Parameters.Add("@DeliveryEventItemID", SqlDbType.Int).Value = drRow(clsRalbetoDbDeliveryEventItems.FieldNameDeliveryEventItemID)
                ' Values are read from the row as Object, and a DBNull column value is sent as SQL
                ' NULL. The key is also read from the row, so changing DeliveryEventItemID in the
                ' row points the update at a different record.
                scmCommand.Parameters.Add("@DeliveryEventID", SqlDbType.Int).Value = drRow(clsRalbetoDbDeliveryEventItems.FieldNameDeliveryEventID)
                scmCommand.Parameters.Add("@ItemIdentifier", SqlDbType.VarChar).Value = drRow(clsRalbetoDbDeliveryEventItems.FieldNameItemIdentifier)

                ' Execute command
                scmCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Update: Error updating record in table ""DeliveryEventItems"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record using values specified as parameters. Each parameter name must match the actual database field name and must have a leading '@'. If the value is not compatible with the database data type then an exception will be thrown. If one of the parameters is not recognised then an exception will be thrown.
    ''' </summary>
    ''' <param name="scConnection">Database connection object.</param>
    ''' <param name="stTransaction">Transaction object or null if transactions are not being used.</param>
    ''' <param name="intDeliveryEventItemID">Value for column 'DeliveryEventItemID'.</param>
    ''' <param name="aspParams">Parameters holding the values to set. Cannot be NULL.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intDeliveryEventItemID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Declare variables
        Dim strParamName As String
        ' stTransaction may be Nothing only when no local transaction is pending on scConnection.
        ' A transaction that belongs to a different connection makes execution fail.
        Dim strSql As String
        ' The parameter names are checked before the command is built, so a name without a leading
        ' '@' fails without a round trip to the server. An empty parameter list gives an empty SET
        ' list, which the server rejects.
        Dim aszUpdates As New List(Of String)

        ' Setup the command
        Try

            ' Loop through the array, validating the parameter name and building the SQL
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Get the parameter name
                strParamName = spParam.ParameterName

                ' Check that the caller has supplied the leading special character
                If Not strParamName.StartsWith("@") Then
                    ' Throw exception
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Add to the list
                aszUpdates.Add("[" & strParamName.TrimStart("@"c) & "] = " & strParamName)

            Next

            ' Build the sql
            strSql = "UPDATE [DeliveryEventItems] SET " & String.Join(", ", aszUpdates.ToArray()) & " WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

            ' Create the command
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set command properties
                scmCommand.CommandTimeout = 15

                ' Add command parameters
                scmCommand.Parameters.Add("@DeliveryEventItemID", SqlDbType.Int).Value = intDeliveryEventItemID
                ' The same rules apply here: parameters used once cannot be reused, and a caller
                ' parameter named @DeliveryEventItemID clashes with the key parameter added just
                ' above.
                scmCommand.Parameters.AddRange(aspParams)

                ' Execute command
                scmCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Update: Error updating record in table ""DeliveryEventItems"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Gets a strongly typed data row from the database.
    ''' </summary>
    ''' <remarks>The values are returned in the following column order: [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier]</remarks>
    Friend Shared Function GetDataRow() As clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems

        ' Declare variables
        Dim strSql As String
        ' This query has no filter and no ORDER BY, so which record comes back as the first row is
        ' not fixed. An empty table returns Nothing. The method opens its own connection, so it
        ' runs outside any transaction the caller holds on another connection.
        Dim drRow As clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems = Nothing

        ' Retrieve the data
        Try

            ' Build the sql
            strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

            ' Create the connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create the command
                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                    ' Set command properties
                    scmCommand.CommandTimeout = 15

                    ' Create the data adapter and table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                        ' Use a table so we can return a single row
                        Using dtTable As New clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems()

                            ' Fill the table
                            sdaAdapter.Fill(dtTable)

                            ' Check number of rows
                            If dtTable.Rows.Count > 0 Then

                                ' Get the row
                                drRow = CType(dtTable.Rows(0), clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems)

                            End If

                        End Using

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' A failure in opening the connection, in the query, or in the name check is wrapped
            ' as ApplicationException, and the original is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataRow: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)

        End Try

        ' Return the row
        Return drRow

    End Function

    ''' <summary>
    ''' Gets a strongly typed data row from the database using the specified parameters.
    ''' </summary>
    ''' <param name="aspParams">Parameters to identify the records to retrieve. Cannot be NULL.</param>
    ''' <remarks>The values are returned in the following column order: [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier]</remarks>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems

        ' Declare variables
        Dim strParamName As String
        ' This is an exact-match filter. Each parameter name without its '@' is the column it
        ' tests, and the conditions are joined with AND. A DBNull value gives "= NULL", which
        ' matches no row under SQL Server's default ANSI_NULLS setting.
        Dim strSql As String
        ' Only the first matching row is kept. Nothing is returned when no row matches.
        Dim drRow As clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems = Nothing
        Dim aszArguments As New List(Of String)

        ' Retrieve the data
        Try

            ' Build the sql
            strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"
            ' Calling with no arguments gives an empty array, not Nothing. In that case no
            ' condition is built and the first row of the whole table is returned.
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Get the parameter name
                strParamName = spParam.ParameterName

                ' Check that the caller has supplied the leading special character
                If Not strParamName.StartsWith("@") Then
                    ' Throw exception
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Add to the list
                aszArguments.Add("[" & strParamName.Trim("@"c) & "] = " & strParamName)

            Next

            ' Add the where clause
            If aszArguments.Count > 0 Then
                ' For @DeliveryEventID and @ItemIdentifier this appends " WHERE [DeliveryEventID]
                ' = @DeliveryEventID AND [ItemIdentifier] = @ItemIdentifier". Without parameters
                ' the WHERE is left out entirely, because a bare WHERE would not parse.
                strSql &= " WHERE " & Join(aszArguments.ToArray(), " AND ")
            End If

            ' Create the connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create the command
                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                    ' Set command properties
                    scmCommand.CommandTimeout = 15

                    ' Add parameter
                    scmCommand.Parameters.AddRange(aspParams)

                    ' Create the data adapter and table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                        ' Use a table so we can return a single row
                        Using dtTable As New clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems()

                            ' Fill the table
                            sdaAdapter.Fill(dtTable)

                            ' Check number of rows
                            If dtTable.Rows.Count > 0 Then

                                ' Get the row
                                drRow = CType(dtTable.Rows(0), clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems)

                            End If

                        End Using

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataRow: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)

        End Try

        ' Return the row
        Return drRow

    End Function

    ''' <summary>
    ''' Gets a strongly typed data row from the database using the specified parameters.
    ''' </summary>
    ''' <param name="aspParams">Parameters to identify the records to retrieve. SQL 'LIKE' syntax can be used and the parameters can be NULL.</param>
    ''' <remarks>The values are returned in the following column order: [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier]</remarks>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems

        ' Declare variables
        Dim strParamName As String
        ' Only values typed as String are compared with LIKE. Numbers, DBNull and Nothing values
        ' keep '=', so NULL still matches no row.
        Dim strSql As String
        ' As with the exact-match overload, only the first matching row is returned, or Nothing
        ' when no row matches.
        Dim drRow As clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems = Nothing
        Dim aszArguments As New List(Of String)

        ' Retrieve the data
        Try

            ' Build the sql
            strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"
            ' The caller supplies any '%' or '_' wildcards inside the string value. For example,
            ' "AB%" matches identifiers starting with AB. A string without wildcards acts as an
            ' equality test.
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Get the parameter name
                strParamName = spParam.ParameterName

                ' Check that the caller has supplied the leading special character
                If Not strParamName.StartsWith("@") Then
                    ' Throw exception
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Check whether this is a string
                If TypeOf spParam.Value Is String Then
                    ' Add to the list
                    aszArguments.Add("[" & strParamName.Trim("@"c) & "] LIKE " & strParamName)
                Else
                    ' Add to the list
                    aszArguments.Add("[" & strParamName.Trim("@"c) & "] = " & strParamName)
                End If

            Next

            ' Add the where clause
            If aszArguments.Count > 0 Then
                ' A mixed call such as @DeliveryEventID = 5 and @ItemIdentifier = "AB%" appends "
                ' WHERE [DeliveryEventID] = @DeliveryEventID AND [ItemIdentifier] LIKE
                ' @ItemIdentifier".
                strSql &= " WHERE " & Join(aszArguments.ToArray(), " AND ")
            End If

            ' Create the connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create the command
                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                    ' Set command properties
                    scmCommand.CommandTimeout = 15

                    ' Add parameter
                    scmCommand.Parameters.AddRange(aspParams)

                    ' Create the data adapter and table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                        ' Use a table so we can return a single row
                        Using dtTable As New clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems()

                            ' Fill the table
                            sdaAdapter.Fill(dtTable)

                            ' Check number of rows
                            If dtTable.Rows.Count > 0 Then

                                ' Get the row
                                drRow = CType(dtTable.Rows(0), clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems)

                            End If

                        End Using

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataRow: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)

        End Try

        ' Return the row
        Return drRow

    End Function

    ''' <summary>
    ''' Gets the strongly typed data row from the database using the primary key value.
    ''' </summary>
    ''' <param name="intDeliveryEventItemID">Value for column 'DeliveryEventItemID'.</param>
    ''' <remarks>The values are returned in the following column order: [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier]</remarks>
    Friend Shared Function GetDataRow(ByVal intDeliveryEventItemID As Integer) As clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems

        ' Declare variables
        Dim strSql As String
        ' AddWithValue infers Int from the Integer argument. When no record has the key, Nothing
        ' is returned rather than an exception.
        Dim drRow As clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems = Nothing

        ' Retrieve the data
        Try

            ' Build the sql
            strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

            ' Create the connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create the command
                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                    ' Set command properties
                    scmCommand.CommandTimeout = 15

                    ' Add parameter
                    scmCommand.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)

                    ' Create the data adapter and table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                        ' Use a table so we can return a single row
                        Using dtTable As New clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems()

                            ' Fill the table
                            sdaAdapter.Fill(dtTable)

                            ' Check number of rows
                            If dtTable.Rows.Count > 0 Then

                                ' Get the row
                                drRow = CType(dtTable.Rows(0), clsRalbetoDbDeliveryEventItems.clsRalbetoDrDeliveryEventItems)

                            End If

                        End Using

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataRow: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)

        End Try

        ' Return the row
        Return drRow

    End Function

    ''' <summary>
    ''' Gets a strongly typed table from the database.
    ''' </summary>
    ''' <remarks>The values are returned in the following column order: [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier]</remarks>
    Friend Shared Function GetDataTable() As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems

        ' Declare variables
        Dim strSql As String
        ' The table is created here and not disposed, so the caller owns it. An empty result gives
        ' an empty table, never Nothing. When a failure occurs an exception is thrown, so a table
        ' that was never assigned is never returned.
        Dim dtTable As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems

        ' Retrieve the data
        Try

            ' Build the sql
            strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

            ' Create the connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create the command
                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                    ' Set command properties
                    scmCommand.CommandTimeout = 15

                    ' Create the data adapter and table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                        ' Create table
                        dtTable = New clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems()

                        ' Fill the table
                        sdaAdapter.Fill(dtTable)

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)

        End Try

        ' Return the table
        Return dtTable

    End Function

    ''' <summary>
    ''' Gets a strongly typed table from the database.
    ''' </summary>
    ''' <param name="strOrderBy">SQL order by clause.</param>
    ''' <remarks>The values are returned in the following column order: [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier]</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems

        ' Declare variables
        Dim strSql As String
        ' strOrderBy is placed after ORDER BY exactly as written, so it must be a valid SQL order
        ' list such as "[ItemIdentifier] DESC".
        Dim dtTable As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems

        ' Retrieve the data
        Try

            ' Build the sql
            strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create the command
                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                    ' Set command properties
                    scmCommand.CommandTimeout = 15

                    ' Create the data adapter and table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                        ' Create table
                        dtTable = New clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems()

                        ' Fill the table
                        sdaAdapter.Fill(dtTable)

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)

        End Try

        ' Return the table
        Return dtTable

    End Function

    ''' <summary>
    ''' Gets a strongly typed table from the database.
    ''' </summary>
    ''' <param name="aspParams">Parameters to identify the records to retrieve. Cannot be NULL.</param>
    ''' <remarks>The values are returned in the following column order: [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier]</remarks>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems

        ' Declare variables
        Dim strParamName As String
        ' Conditions use '=' joined with AND, as in the exact-match row lookup. No parameters
        ' returns every row. The returned table belongs to the caller.
        Dim strSql As String
        Dim dtTable As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems
        Dim aszArguments As New List(Of String)

        ' Retrieve the data
        Try

            ' Build the sql
            strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Get the parameter name
                strParamName = spParam.ParameterName

                ' Check that the caller has supplied the leading special character
                If Not strParamName.StartsWith("@") Then
                    ' Throw exception
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Add to the list
                aszArguments.Add("[" & strParamName.Trim("@"c) & "] = " & strParamName)

            Next

            ' Add the where clause
            If aszArguments.Count > 0 Then
                ' For @DeliveryEventID = 5 this reads "... FROM [DeliveryEventItems] WHERE
                ' [DeliveryEventID] = @DeliveryEventID", returning all items of that delivery
                ' event.
                strSql &= " WHERE " & Join(aszArguments.ToArray(), " AND ")
            End If

            ' Create the connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create the command
                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                    ' Set command properties
                    scmCommand.CommandTimeout = 15

                    ' Add parameter
                    scmCommand.Parameters.AddRange(aspParams)

                    ' Create the data adapter and table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                        ' Create table
                        dtTable = New clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems()

                        ' Fill the table
                        sdaAdapter.Fill(dtTable)

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)

        End Try

        ' Return the table
        Return dtTable

    End Function

    ''' <summary>
    ''' Gets a strongly typed table from the database. The 'strOrderBy' parameter can be used to provide a sort order.
    ''' </summary>
    ''' <param name="strOrderBy">SQL order by clause.</param>
    ''' <param name="aspParams">Parameters to identify the records to retrieve. Cannot be NULL.</param>
    ''' <remarks>The values are returned in the following column order: [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier]</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems

        ' Declare variables
        Dim strParamName As String
        ' This combines the exact-match filter with a caller-supplied sort. The order text is
        ' inserted as written, so it must be a valid order list.
        Dim strSql As String
        Dim dtTable As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems
        Dim aszArguments As New List(Of String)

        ' Retrieve the data
        Try

            ' Build the sql
            strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Get the parameter name
                strParamName = spParam.ParameterName

                ' Check that the caller has supplied the leading special character
                If Not strParamName.StartsWith("@") Then
                    ' Throw exception
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Add to the list
                aszArguments.Add("[" & strParamName.Trim("@"c) & "] = " & strParamName)

            Next

            ' Add the where clause
            If aszArguments.Count > 0 Then
                strSql &= " WHERE " & Join(aszArguments.ToArray(), " AND ")
            End If
            ' ORDER BY has to come after the optional WHERE, because SQL Server requires the
            ' clauses in that order. It is appended even when no filter was added.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create the command
                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                    ' Set command properties
                    scmCommand.CommandTimeout = 15

                    ' Add parameter
                    scmCommand.Parameters.AddRange(aspParams)

                    ' Create the data adapter and table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                        ' Create table
                        dtTable = New clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems()

                        ' Fill the table
                        sdaAdapter.Fill(dtTable)

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)

        End Try

        ' Return the table
        Return dtTable

    End Function

    ''' <summary>
    ''' Gets a strongly typed table from the database.
    ''' </summary>
    ''' <param name="aspParams">Parameters to identify the records to retrieve. SQL 'LIKE' syntax can be used and the parameters can be NULL.</param>
    ''' <remarks>The values are returned in the following column order: [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier]</remarks>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems

        ' Declare variables
        Dim strParamName As String
        ' String values use LIKE and all other values use '='. No parameters returns every row. An
        ' empty result gives an empty table, not Nothing.
        Dim strSql As String
        Dim dtTable As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems
        Dim aszArguments As New List(Of String)

        ' Retrieve the data
        Try

            ' Build the sql
            strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Get the parameter name
                strParamName = spParam.ParameterName

                ' Check that the caller has supplied the leading special character
                If Not strParamName.StartsWith("@") Then
                    ' Throw exception
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Check whether this is a string
                If TypeOf spParam.Value Is String Then
                    ' Add to the list
                    aszArguments.Add("[" & strParamName.Trim("@"c) & "] LIKE " & strParamName)
                Else
                    ' Add to the list
                    aszArguments.Add("[" & strParamName.Trim("@"c) & "] = " & strParamName)
                End If

            Next

            ' Add the where clause
            If aszArguments.Count > 0 Then
                ' The conditions are joined with AND, so every pattern and every value must match
                ' for a row to be included.
                strSql &= " WHERE " & Join(aszArguments.ToArray(), " AND ")
            End If

            ' Create the connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create the command
                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                    ' Set command properties
                    scmCommand.CommandTimeout = 15

                    ' Add parameter
                    scmCommand.Parameters.AddRange(aspParams)

                    ' Create the data adapter and table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                        ' Create table
                        dtTable = New clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems()

                        ' Fill the table
                        sdaAdapter.Fill(dtTable)

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)

        End Try

        ' Return the table
        Return dtTable

    End Function

    ''' <summary>
    ''' Gets a strongly typed table from the database.
    ''' </summary>
    ''' <param name="strOrderBy">SQL order by clause.</param>
    ''' <param name="aspParams">Parameters to identify the records to retrieve. SQL 'LIKE' syntax can be used and the parameters can be NULL.</param>
    ''' <remarks>The values are returned in the following column order: [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier]</remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems

        ' Declare variables
        Dim strParamName As String
        ' This combines the LIKE filter with a sort.
        Dim strSql As String
        Dim dtTable As clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems
        Dim aszArguments As New List(Of String)

        ' Retrieve the data
        Try

            ' Build the sql
            strSql = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Get the parameter name
                strParamName = spParam.ParameterName

                ' Check that the caller has supplied the leading special character
                If Not strParamName.StartsWith("@") Then
                    ' Throw exception
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Check whether this is a string
                If TypeOf spParam.Value Is String Then
                    ' Add to the list
                    aszArguments.Add("[" & strParamName.Trim("@"c) & "] LIKE " & strParamName)
                Else
                    ' Add to the list
                    aszArguments.Add("[" & strParamName.Trim("@"c) & "] = " & strParamName)
                End If

            Next

            ' Add the where clause
            If aszArguments.Count > 0 Then
                strSql &= " WHERE " & Join(aszArguments.ToArray(), " AND ")
            End If
            ' The sort is appended after the WHERE, for example " WHERE [ItemIdentifier] LIKE
            ' @ItemIdentifier ORDER BY [ItemIdentifier]".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the connection
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection
                scConnection.Open()

                ' Create the command
                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)

                    ' Set command properties
                    scmCommand.CommandTimeout = 15

                    ' Add parameter
                    scmCommand.Parameters.AddRange(aspParams)

                    ' Create the data adapter and table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)

                        ' Create table
                        dtTable = New clsRalbetoDbDeliveryEventItems.clsRalbetoDtDeliveryEventItems()

                        ' Fill the table
                        sdaAdapter.Fill(dtTable)

                    End Using

                End Using

                ' Close connection
                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)

        End Try

        ' Return the table
        Return dtTable

    End Function

End Class
