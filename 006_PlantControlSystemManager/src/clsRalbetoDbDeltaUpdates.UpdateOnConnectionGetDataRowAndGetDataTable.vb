Partial Friend NotInheritable Class clsRalbetoDbDeltaUpdates

    ''' <summary>Update a record from the table "DeltaUpdates" </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="drRow">DataRow containing the information to be updated</param>
    ''' <exception cref="ApplicationException">Thrown when an error occurs updating the record</exception>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, drRow As clsRalbetoDrDeltaUpdates)
        Const THIS_METHOD_NAME As String = "clsRalbetoDbDeltaUpdates.Update"
        'SQL command text to update a record from the table "DeltaUpdates"
        Const SQL_COMMAND_TEXT As String = _
            "UPDATE [DeltaUpdates] " & _
            "SET [UpdatedTable] = @UpdatedTable, " & _
            "[PrimaryKey] = @PrimaryKey, " & _
            "[Operation] = @Operation " & _
            "WHERE [DeltaID] = @DeltaID"
        Try
            ' The connection is used as passed and is not opened here, so it must already be open.
            ' Opening or closing it stays with the caller.
            Using scmdUpdate As New SqlClient.SqlCommand(SQL_COMMAND_TEXT, scConnection)
                ' Fifteen seconds is the limit for the statement. A timeout raises a SqlException,
                ' which the generic Catch wraps like any other error.
                scmdUpdate.CommandTimeout = 15
                'set the command parameters
                scmdUpdate.Parameters.Add("@DeltaID", SqlDbType.Int).Value = drRow.Item(FieldNameDeltaID)
                ' No size is set on the VarChar parameter, so SqlClient infers it from the length
                ' of the value.
                scmdUpdate.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = drRow.Item(FieldNameUpdatedTable)
                scmdUpdate.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = drRow.Item(FieldNamePrimaryKey)
                scmdUpdate.Parameters.Add("@Operation", SqlDbType.Int).Value = drRow.Item(FieldNameOperation)
                ' The row count from ExecuteNonQuery is discarded. An unknown DeltaID updates
                ' nothing and does not raise an error.
                scmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the method name and the original message. The
            ' original exception stays available as InnerException.
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Update a record from the table "DeltaUpdates" </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <remarks>Parameter names must match field names, e.g. pass a SqlParameter whose name is "@DeltaID" to update the DeltaID field </remarks>
    ''' <exception cref="ApplicationException">Thrown when an error occurs updating the record</exception>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, intDeltaID As Integer, ParamArray aspParams() As SqlClient.SqlParameter)
        Const THIS_METHOD_NAME As String = "clsRalbetoDbDeltaUpdates.Update"
        'SQL command text to update a record from the table "DeltaUpdates"
        Dim SQL_COMMAND_TEXT As String
        Dim asUpdate As New List(Of String)
        Try
            'create an array of "field=value" items
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' A name without the leading "@" is rejected before any SQL is built. The
                ' exception is thrown inside the Try, so the generic Catch below wraps it again
                ' and the caller gets an ApplicationException whose InnerException holds this one.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The parameter name, minus its "@", becomes the column name. For example, a
                ' parameter "@Operation" yields "[Operation] = @Operation", so only names of real
                ' columns produce a valid statement.
                asUpdate.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the text becomes "SET  WHERE ...". SQL Server rejects that, and
            ' it surfaces as an ApplicationException rather than a silent no-op.
            SQL_COMMAND_TEXT = "UPDATE [DeltaUpdates] " & _
                "SET " & String.Join(", ", asUpdate.ToArray) & " " & _
                "WHERE [DeltaID] = @DeltaID"
            Using scmdUpdate As New SqlClient.SqlCommand(SQL_COMMAND_TEXT, scConnection)
                scmdUpdate.CommandTimeout = 15
                'set the command parameters
                scmdUpdate.Parameters.Add("@DeltaID", SqlDbType.Int).Value = intDeltaID
                ' The caller's parameter objects are attached as they are, so their SqlDbType,
                ' size and value come from the caller. Here only @DeltaID is created by this
                ' method.
                scmdUpdate.Parameters.AddRange(aspParams)
                scmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Update a record from the table "DeltaUpdates" </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object</param>
    ''' <param name="intDeltaID">Value for the DeltaID field</param>
    ''' <param name="strUpdatedTable">Value for the UpdatedTable field</param>
    ''' <param name="intPrimaryKey">Value for the PrimaryKey field</param>
    ''' <param name="intOperation">Value for the Operation field</param>
    ''' <exception cref="ApplicationException">Thrown when an error occurs updating the record</exception>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, intDeltaID As Integer, strUpdatedTable As String, intPrimaryKey As Integer, intOperation As Integer)
        Const THIS_METHOD_NAME As String = "clsRalbetoDbDeltaUpdates.Update"
        'SQL command text to update a record from the table "DeltaUpdates"
        Const SQL_COMMAND_TEXT As String = _
            "UPDATE [DeltaUpdates] " & _
            "SET [UpdatedTable] = @UpdatedTable, " & _
            "[PrimaryKey] = @PrimaryKey, " & _
            "[Operation] = @Operation " & _
            "WHERE [DeltaID] = @DeltaID"
        Try
            ' The command is enlisted in the caller's transaction. SqlClient refuses to run a
            ' command on a connection that has a pending local transaction unless the command
            ' carries that transaction. Commit and rollback stay with the caller.
            Using scmdUpdate As New SqlClient.SqlCommand(SQL_COMMAND_TEXT, scConnection, stTransaction)
                scmdUpdate.CommandTimeout = 15
                'set the command parameters
                scmdUpdate.Parameters.Add("@DeltaID", SqlDbType.Int).Value = intDeltaID
                scmdUpdate.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = strUpdatedTable
                scmdUpdate.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = intPrimaryKey
                scmdUpdate.Parameters.Add("@Operation", SqlDbType.Int).Value = intOperation
                scmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Update a record from the table "DeltaUpdates" </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object</param>
    ''' <param name="drRow">DataRow containing the information to be updated</param>
    ''' <exception cref="ApplicationException">Thrown when an error occurs updating the record</exception>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, drRow As clsRalbetoDrDeltaUpdates)
        Const THIS_METHOD_NAME As String = "clsRalbetoDbDeltaUpdates.Update"
        'SQL command text to update a record from the table "DeltaUpdates"
        Const SQL_COMMAND_TEXT As String = _
            "UPDATE [DeltaUpdates] " & _
            "SET [UpdatedTable] = @UpdatedTable, " & _
            "[PrimaryKey] = @PrimaryKey, " & _
            "[Operation] = @Operation " & _
            "WHERE [DeltaID] = @DeltaID"
        Try
            Using scmdUpdate As New SqlClient.SqlCommand(SQL_COMMAND_TEXT, scConnection, stTransaction)
                scmdUpdate.CommandTimeout = 15
                'set the command parameters
                scmdUpdate.Parameters.Add("@DeltaID", SqlDbType.Int).Value = drRow.Item(FieldNameDeltaID)
                scmdUpdate.Parameters.Add("@UpdatedTable", SqlDbType.VarChar).Value = drRow.Item(FieldNameUpdatedTable)
                scmdUpdate.Parameters.Add("@PrimaryKey", SqlDbType.Int).Value = drRow.Item(FieldNamePrimaryKey)
                scmdUpdate.Parameters.Add("@Operation", SqlDbType.Int).Value = drRow.Item(FieldNameOperation)
                scmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Update a record from the table "DeltaUpdates" </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object</param>
    ''' <remarks>Parameter names must match field names, e.g. pass a SqlParameter whose name is "@DeltaID" to update the DeltaID field </remarks>
    ''' <exception cref="ApplicationException">Thrown when an error occurs updating the record</exception>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, intDeltaID As Integer, ParamArray aspParams() As SqlClient.SqlParameter)
        Const THIS_METHOD_NAME As String = "clsRalbetoDbDeltaUpdates.Update"
        'SQL command text to update a record from the table "DeltaUpdates"
        Dim SQL_COMMAND_TEXT As String
        Dim asUpdate As New List(Of String)
        Try
            'create an array of "field=value" items
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asUpdate.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            SQL_COMMAND_TEXT = "UPDATE [DeltaUpdates] " & _
                "SET " & String.Join(", ", asUpdate.ToArray) & " " & _
                "WHERE [DeltaID] = @DeltaID"
            Using scmdUpdate As New SqlClient.SqlCommand(SQL_COMMAND_TEXT, scConnection, stTransaction)
                scmdUpdate.CommandTimeout = 15
                'set the command parameters
                scmdUpdate.Parameters.Add("@DeltaID", SqlDbType.Int).Value = intDeltaID
                scmdUpdate.Parameters.AddRange(aspParams)
                scmdUpdate.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Get a record from the table "DeltaUpdates"
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrDeltaUpdates
        ' With no filter this returns an arbitrary first row of the table, or Nothing if the table
        ' is empty.
        Const THIS_METHOD_NAME As String = "clsRalbetoDbDeltaUpdates.GetDataRow"
        Dim drReturnRow As clsRalbetoDrDeltaUpdates = Nothing
        Try
            'SQL statement to get the data
            Const SQL_SELECT_COMMAND_TEXT As String = _
            "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
            "FROM [DeltaUpdates]"
            'get the table
            Using scnConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' The read methods open and close their own connection from
                ' Connection.RalbetoConnectionString. The Update methods instead use the connection
                ' the caller passes in and leave it as they found it.
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(SQL_SELECT_COMMAND_TEXT, scnConnection)
                    scmdSelect.CommandTimeout = 15
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
                        Using dtTable As New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drReturnRow = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
        Return drReturnRow
    End Function

    ''' <summary>
    ''' Get a record from the table "DeltaUpdates"
    ''' </summary>
    ''' <param name="aspParams">List of SqlParameter objects.</param>
    ''' <remarks>Parameter names must match field names, e.g. pass a SqlParameter whose name is "@DeltaID" to return only the record with that field value.</remarks>
    Friend Shared Function GetDataRow(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrDeltaUpdates
        Const THIS_METHOD_NAME As String = "clsRalbetoDbDeltaUpdates.GetDataRow"
        Dim drReturnRow As clsRalbetoDrDeltaUpdates = Nothing
        Try
            Dim asWhere As New List(Of String)
            'SQL statement to get the data
            Dim SQL_SELECT_COMMAND_TEXT As String = _
            "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
            "FROM [DeltaUpdates]"
            'make the WHERE criteria
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter becomes one equality test, and the tests are joined with AND. For
                ' example, "@UpdatedTable" and "@Operation" give "WHERE [UpdatedTable] =
                ' @UpdatedTable AND [Operation] = @Operation".
                asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            'if we have a WHERE, add it to the SQL statement
            If asWhere.Count > 0 Then
                SQL_SELECT_COMMAND_TEXT &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If
            'get the table
            Using scnConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(SQL_SELECT_COMMAND_TEXT, scnConnection)
                    scmdSelect.CommandTimeout = 15
                    ' The parameters are attached after the text is built, so each name used in
                    ' the text must be one of these objects.
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
                        Using dtTable As New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
                            sdaAdapter.Fill(dtTable)
                            ' Zero matches leave the result as Nothing, so callers must test for
                            ' Nothing. With several matches only the first is kept, and without
                            ' ORDER BY the server does not guarantee which row comes first.
                            If dtTable.Rows.Count > 0 Then
                                drReturnRow = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
        Return drReturnRow
    End Function

    ''' <summary>
    ''' Get a record from the table "DeltaUpdates"
    ''' </summary>
    ''' <param name="aspParams">List of SqlParameter objects.</param>
    ''' <remarks>Parameter names must match field names, e.g. pass a SqlParameter whose name is "@DeltaID" to return only the record with that field value.</remarks>
    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrDeltaUpdates
        Const THIS_METHOD_NAME As String = "clsRalbetoDbDeltaUpdates.GetDataRow"
        Dim drReturnRow As clsRalbetoDrDeltaUpdates = Nothing
        Try
            Dim asWhere As New List(Of String)
            'SQL statement to get the data
            Dim SQL_SELECT_COMMAND_TEXT As String = _
            "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
            "FROM [DeltaUpdates]"
            'make the WHERE criteria
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values are compared with LIKE, so "%" and "_" in them act as
                ' wildcards and the caller supplies the pattern. For example, "@UpdatedTable" =
                ' "Tank%" matches every table name starting with "Tank". All other values use
                ' exact "=".
                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A DBNull value takes this branch and compares with "=". Under SQL Server's
                    ' default ANSI_NULLS setting that matches no rows, so NULL columns cannot be
                    ' selected this way.
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            'if we have a WHERE, add it to the SQL statement
            If asWhere.Count > 0 Then
                SQL_SELECT_COMMAND_TEXT &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If
            'get the table
            Using scnConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(SQL_SELECT_COMMAND_TEXT, scnConnection)
                    scmdSelect.CommandTimeout = 15
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
                        Using dtTable As New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drReturnRow = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
        Return drReturnRow
    End Function

    ''' <summary>
    ''' Get a record from the table "DeltaUpdates"
    ''' </summary>
    ''' <param name="intDeltaID">DeltaID of the record</param>
    Friend Shared Function GetDataRow(intDeltaID As Integer) As clsRalbetoDrDeltaUpdates
        Const THIS_METHOD_NAME As String = "clsRalbetoDbDeltaUpdates.GetDataRow"
        Dim drReturnRow As clsRalbetoDrDeltaUpdates = Nothing
        Try
            'SQL statement to get the data
            Const SQL_SELECT_COMMAND_TEXT As String = _
            "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
            "FROM [DeltaUpdates] " & _
            "WHERE [DeltaID] = @DeltaID"
            'get the table
            Using scnConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(SQL_SELECT_COMMAND_TEXT, scnConnection)
                    scmdSelect.CommandTimeout = 15
                    ' AddWithValue with an Integer infers SqlDbType.Int, matching the typed
                    ' parameters used elsewhere for DeltaID.
                    scmdSelect.Parameters.AddWithValue("@DeltaID", intDeltaID)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
                        Using dtTable As New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
                            sdaAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                drReturnRow = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
        Return drReturnRow
    End Function

    ''' <summary>
    ''' Get a table of records from the table "DeltaUpdates"
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtDeltaUpdates
        Const THIS_METHOD_NAME As String = "clsRalbetoDbDeltaUpdates.GetDataTable"
        ' The table is only assigned after the query runs, and every failure throws. So a normal
        ' return always gives a table, which is empty, not Nothing, when there are no rows.
        Dim dtTable As clsRalbetoDtDeltaUpdates = Nothing
        Try
            'SQL statement to get the data
            Const SQL_SELECT_COMMAND_TEXT As String = _
            "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
            "FROM [DeltaUpdates]"
            'get the table
            Using scnConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(SQL_SELECT_COMMAND_TEXT, scnConnection)
                    scmdSelect.CommandTimeout = 15
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
                        ' The table is created outside any Using because it is returned. From here
                        ' on the caller owns it.
                        dtTable = New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ''' <summary>
    ''' Get a table of records from the table "DeltaUpdates"
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String) As clsRalbetoDtDeltaUpdates
        Const THIS_METHOD_NAME As String = "clsRalbetoDbDeltaUpdates.GetDataTable"
        Dim dtTable As clsRalbetoDtDeltaUpdates = Nothing
        Try
            'SQL statement to get the data
            Dim SQL_SELECT_COMMAND_TEXT As String = _
            "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
            "FROM [DeltaUpdates] ORDER BY " & CheckedOrderBy(strOrderBy)

            'get the table
            Using scnConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(SQL_SELECT_COMMAND_TEXT, scnConnection)
                    scmdSelect.CommandTimeout = 15
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
                        dtTable = New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ''' <summary>
    ''' Get a table of records from the table "DeltaUpdates"
    ''' </summary>
    ''' <param name="aspParams">List of SqlParameter objects.</param>
    ''' <remarks>Parameter names must match field names, e.g. pass a SqlParameter whose name is "@DeltaID" to return only the record with that field value.</remarks>
    Friend Shared Function GetDataTable(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtDeltaUpdates
        Const THIS_METHOD_NAME As String = "clsRalbetoDbDeltaUpdates.GetDataTable"
        Dim dtTable As clsRalbetoDtDeltaUpdates = Nothing
        Try
            Dim asWhere As New List(Of String)
            'SQL statement to get the data
            Dim SQL_SELECT_COMMAND_TEXT As String = _
            "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
            "FROM [DeltaUpdates]"
            'make the WHERE criteria
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter adds an exact "=" test, joined with AND. With no parameters the
                ' whole table is returned.
                asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            'if we have a WHERE, add it to the SQL statement
            If asWhere.Count > 0 Then
                SQL_SELECT_COMMAND_TEXT &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If
            'get the table
            Using scnConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(SQL_SELECT_COMMAND_TEXT, scnConnection)
                    scmdSelect.CommandTimeout = 15
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
                        dtTable = New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ''' <summary>
    ''' Get a table of records from the table "DeltaUpdates"
    ''' </summary>
    ''' <param name="strOrderBy">Sort order</param>
    ''' <param name="aspParams">List of SqlParameter objects.</param>
    ''' <remarks>Parameter names must match field names, e.g. pass a SqlParameter whose name is "@DeltaID" to return only the record with that field value.</remarks>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtDeltaUpdates
        Const THIS_METHOD_NAME As String = "clsRalbetoDbDeltaUpdates.GetDataTable"
        Dim dtTable As clsRalbetoDtDeltaUpdates = Nothing
        Try
            Dim asWhere As New List(Of String)
            'SQL statement to get the data
            Dim SQL_SELECT_COMMAND_TEXT As String = _
            "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
            "FROM [DeltaUpdates]"
            'make the WHERE criteria
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            'if we have a WHERE, add it to the SQL statement
            If asWhere.Count > 0 Then
                SQL_SELECT_COMMAND_TEXT &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If
            'add the ORDER BY
            SQL_SELECT_COMMAND_TEXT &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            'get the table
            Using scnConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(SQL_SELECT_COMMAND_TEXT, scnConnection)
                    scmdSelect.CommandTimeout = 15
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
                        dtTable = New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ''' <summary>
    ''' Get a table of records from the table "DeltaUpdates"
    ''' </summary>
    ''' <param name="aspParams">List of SqlParameter objects.</param>
    ''' <remarks>Parameter names must match field names, e.g. pass a SqlParameter whose name is "@DeltaID" to return only the record with that field value.</remarks>
    Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtDeltaUpdates
        Const THIS_METHOD_NAME As String = "clsRalbetoDbDeltaUpdates.GetDataTable"
        Dim dtTable As clsRalbetoDtDeltaUpdates = Nothing
        Try
            Dim asWhere As New List(Of String)
            'SQL statement to get the data
            Dim SQL_SELECT_COMMAND_TEXT As String = _
            "SELECT " & _
                "[DeltaID], " & _
                "[UpdatedTable], " & _
                "[PrimaryKey], " & _
                "[Operation] " & _
            "FROM [DeltaUpdates]"
            'make the WHERE criteria
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' This is the same LIKE-for-strings rule as GetDataRowLike, but every matching row
                ' is returned instead of only the first.
                If TypeOf spParam.Value Is String Then
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            'if we have a WHERE, add it to the SQL statement
            If asWhere.Count > 0 Then
                SQL_SELECT_COMMAND_TEXT &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If
            'get the table
            Using scnConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scnConnection.Open()
                Using scmdSelect As New SqlClient.SqlCommand(SQL_SELECT_COMMAND_TEXT, scnConnection)
                    scmdSelect.CommandTimeout = 15
                    scmdSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
                        dtTable = New clsRalbetoDbDeltaUpdates.clsRalbetoDtDeltaUpdates
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                scnConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""DeltaUpdates"": " & ex.Message, ex)
        End Try
        Return dtTable
    End Function

    ''' <summary>
    ''' Returns the sort order when it only names fields of the table, each optionally followed by ASC or DESC
    ''' </summary>
    Private Shared Function CheckedOrderBy(strOrderBy As String) As String
        ' Allowed sort fields are the same four column constants the SELECT lists. A sort on any
        ' other column is refused even if the table has it.
        Dim asFields() As String = {FieldNameDeltaID, FieldNameUpdatedTable, FieldNamePrimaryKey, FieldNameOperation}
        ' Each comma-separated part is checked on its own. For example, "PrimaryKey DESC,
        ' [DeltaID]" passes as two parts: "PrimaryKey DESC" with a field and a direction, and
        ' "[DeltaID]" with a bracketed field only.
        For Each strPart As String In Split(strOrderBy, ",")
            ' Splitting on spaces with RemoveEmptyEntries lets repeated spaces through. A tab is
            ' not a separator, so "DeltaID<tab>DESC" stays one word and is refused.
            Dim asWords() As String = Trim(strPart).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' A part must be one or two words. Empty text, an empty part such as in
            ' "DeltaID,,Operation", and three-word parts such as "Operation ASC X" all throw.
            If asWords.Length = 0 OrElse asWords.Length > 2 _
                OrElse Not asFields.Contains(asWords(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase) _
                OrElse (asWords.Length = 2 AndAlso Not {"ASC", "DESC"}.Contains(asWords(1).ToUpperInvariant())) Then
                ' This is thrown inside the caller's Try, before any connection is opened, so a
                ' bad sort order costs no database round trip and reaches the caller wrapped in an
                ' ApplicationException.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The input is returned unchanged, not rebuilt, so any brackets and the letter case the
        ' caller used go into the ORDER BY as written.
        Return strOrderBy
    End Function

End Class
