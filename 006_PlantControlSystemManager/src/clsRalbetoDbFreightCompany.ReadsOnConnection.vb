Partial Friend NotInheritable Class clsRalbetoDbFreightCompany

#Region " Methods "

#Region " GetDataRow "

    ''' <summary>
    ''' Returns a single row from the table as a clsRalbetoDrFreightCompany data row
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use for retrieval</param>
    ''' <param name="intFreightCompanyID">The value of the primary key</param>
    ''' <returns>A clsRalbetoDrFreightCompany object containing the data of the row, or Nothing</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal intFreightCompanyID As Integer) As clsRalbetoDrFreightCompany
        ' Starting at Nothing is what lets this overload report a missing key as Nothing,
        ' where the GetDataTable key overload returns an empty table.
        Dim drRecord As clsRalbetoDrFreightCompany = Nothing

        Try
            Const strCommand As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] WHERE [FreightCompanyID] = @FreightCompanyID"

            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                ' This is fifteen seconds rather than the ADO.NET default of thirty. A query
                ' that runs longer makes Fill raise a SqlException, which the general Catch
                ' rewraps.
                scCommand.CommandTimeout = 15

                ' AddWithValue infers SqlDbType.Int from the Integer argument, so the key is
                ' always sent as a parameter and never placed in the SQL text.
                scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New clsRalbetoDtFreightCompany
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards, and it leaves an already open connection open. No
                        ' Transaction is assigned to the command, so a connection with a
                        ' pending local transaction makes SqlClient throw here.
                        sdaAdapter.Fill(dtTable)

                        ' When no row matches, the table stays empty and drRecord keeps its
                        ' initial Nothing. When more than one row matches, only the first is
                        ' returned.
                        If (dtTable.Rows.Count > 0) Then
                            drRecord = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch thrEx As Threading.ThreadAbortException
            ' Rethrowing here keeps a thread abort out of the general Catch, so it reaches the
            ' caller as itself rather than wrapped in an ApplicationException.
            Throw
        Catch exc As Exception
            ' The original exception stays available as InnerException. Its message is also
            ' repeated after the method and table name so logs show the cause without
            ' unwrapping.
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataRow: Error retrieving data from table ""FreightCompany"": " + exc.Message, exc)
        End Try

        Return drRecord
    End Function

#End Region

#Region " GetDataTable "

#Region " ...with no arguments "

    ''' <summary>
    ''' Returns the full table of data.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use for retrieval</param>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDtFreightCompany
        ' No initial value is needed because every Catch ends in a throw, so Return is reached
        ' only after the assignment inside Try.
        Dim dtTable As clsRalbetoDtFreightCompany

        Try
            Const strCommand As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtTable = New clsRalbetoDtFreightCompany
                    ' The new table is returned without being disposed here, so the caller
                    ' owns it.
                    sdaAdapter.Fill(dtTable)
                End Using
            End Using
        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " + exc.Message, exc)
        End Try

        Return dtTable
    End Function

    ''' <summary>
    ''' Returns the full table of data.
    ''' </summary>
    ''' <param name="strOrderBy">The column and sort order, ex: [TableColumn] DESC</param>
    ''' <param name="scConnection">The SqlConnection to use for retrieval</param>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDtFreightCompany
        Dim dtTable As clsRalbetoDtFreightCompany

        Try
            ' strOrderBy is appended verbatim and must be a bare sort list without the ORDER
            ' BY keywords.
            Dim strCommand As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] ORDER BY " + OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtTable = New clsRalbetoDtFreightCompany
                    sdaAdapter.Fill(dtTable)
                End Using
            End Using
        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            ' This message names GetDataTable, so logs do not tell this overload apart from
            ' the unsorted one.
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " + exc.Message, exc)
        End Try

        Return dtTable
    End Function

#End Region

#Region " ...with WHERE clause built of Parameters "

    ''' <summary>
    ''' Executes a SELECT with a WHERE clause comprised of AND'd equality comparisons of the column and parameter value. 
    ''' ie: col1 = @col1 AND col2 = @col2
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use for retrieval</param>
    ''' <param name="aspParams">Param array of 1..* SqlParameter objects</param>
    ''' <returns>A clsRalbetoDtFreightCompany containing the resulting rows.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtFreightCompany
        Dim dtTable As clsRalbetoDtFreightCompany

        Try
            Dim strCommand As String
            Dim goParam As SqlClient.SqlParameter
            Dim alColumns As New List(Of String)

            strCommand = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"
            For Each goParam In aspParams
                ' Each name is pasted into the SQL text twice: once without its '@' as the
                ' column and once in full as the placeholder. A name without a leading '@'
                ' throws before the command is built, so the database is never contacted.
                ' Because this happens inside Try, the general Catch then wraps that message
                ' in a second ApplicationException.
                If (goParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + goParam.ParameterName)
                End If
                ' Trim removes every '@' at both ends of the name. For example,
                ' "@FreightCompanyActive" becomes "[FreightCompanyActive] =
                ' @FreightCompanyActive". The text after the '@' must exactly match a column
                ' of FreightCompany. Otherwise the server rejects the statement with an
                ' invalid column error, which is rewrapped below.
                alColumns.Add("[" + goParam.ParameterName.Trim("@"c) + "] = " + goParam.ParameterName)
            Next
            ' With an empty ParamArray no WHERE is added and every row of the table is
            ' returned. Passing Nothing in place of the array, or a Nothing element, raises a
            ' NullReferenceException in the loop, which is rewrapped.
            If (alColumns.Count > 0) Then
                ' The conditions are joined with AND, so each extra parameter narrows the
                ' result: "WHERE [A] = @A AND [B] = @B". The order of the parameters changes
                ' only the SQL text, not which rows come back.
                strCommand += " WHERE " + Join(alColumns.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15

                ' The caller's own SqlParameter objects are attached to this command and are
                ' not removed afterwards. ADO.NET lets a parameter belong to only one
                ' parameter collection at a time, so passing the same objects to a later call
                ' throws.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtTable = New clsRalbetoDtFreightCompany
                    sdaAdapter.Fill(dtTable)
                End Using
            End Using
        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " + exc.Message, exc)
        End Try

        Return dtTable
    End Function

    ''' <summary>
    ''' Executes a SELECT with a WHERE clause comprised of AND'd equality comparisons of the column and parameter value, and an ORDER BY clause.
    ''' ie: col1 = @col1 AND col2 = @col2
    ''' </summary>
    ''' <param name="strOrderBy">The column and sort order, ex: [TableColumn] DESC</param>
    ''' <param name="scConnection">The SqlConnection to use for retrieval</param>
    ''' <param name="aspParams">Param array of 1..* SqlParameter objects</param>
    ''' <returns>A clsRalbetoDtFreightCompany containing the resulting rows.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtFreightCompany
        Dim dtTable As clsRalbetoDtFreightCompany

        Try
            Dim strCommand As String
            Dim goParam As SqlClient.SqlParameter
            Dim alColumns As New List(Of String)

            strCommand = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"
            For Each goParam In aspParams
                ' The name check runs before any SQL is sent. A failure here is rewrapped by
                ' the general Catch like any other error.
                If (goParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + goParam.ParameterName)
                End If
                ' As in GetDataTable, the name minus '@' becomes the column, so it must match
                ' a FreightCompany column exactly.
                alColumns.Add("[" + goParam.ParameterName.Trim("@"c) + "] = " + goParam.ParameterName)
            Next
            If (alColumns.Count > 0) Then
                strCommand += " WHERE " + Join(alColumns.ToArray, " AND ")
            End If

            ' strOrderBy is appended verbatim after the WHERE clause. It must be a bare list
            ' such as "[FreightCompanyDescription] DESC", without the ORDER BY keywords. An
            ' empty value leaves the rows unsorted. A malformed value makes the server reject the
            ' whole statement, and that SqlException is rewrapped.
            strCommand += " ORDER BY " + OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15

                ' These parameter objects stay attached to this command's collection and
                ' cannot be added to another command unless they are removed first.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtTable = New clsRalbetoDtFreightCompany
                    sdaAdapter.Fill(dtTable)
                End Using
            End Using
        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " + exc.Message, exc)
        End Try

        Return dtTable
    End Function

#End Region

#Region " ...with WHERE LIKE clause built of Parameters "

    ''' <summary>
    ''' Executes a SELECT with a WHERE clause comprised of AND'd LIKE/Equality comparisons of the column and parameter value. 
    ''' A LIKE comparison will be used for SqlParameters with string values. 
    ''' A equality comparison will be used for all other types. 
    ''' ie: col1 LIKE @col1 AND col2 = @col2
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use for retrieval</param>
    ''' <param name="aspParams">Param array of 1..* SqlParameter objects</param>
    ''' <returns>A clsRalbetoDtFreightCompany containing the resulting rows.</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtFreightCompany
        Dim dtTable As clsRalbetoDtFreightCompany

        Try
            Dim strCommand As String
            Dim goParam As SqlClient.SqlParameter
            Dim alColumns As New List(Of String)

            strCommand = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"
            ' With no parameters the loop adds nothing, and the whole table is returned.
            For Each goParam In aspParams
                If (goParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + goParam.ParameterName)
                End If
                ' LIKE is chosen only when the runtime type of Value is String. Nothing,
                ' DBNull.Value, SqlString, numbers and dates all take the equality branch. The
                ' caller supplies the wildcards: "Nord%" matches every value beginning with
                ' "Nord". Any '%', '_' or '[' inside the string is read as a pattern
                ' character, not literal text.
                If (TypeOf goParam.Value Is String) Then
                    alColumns.Add("[" + goParam.ParameterName.Trim("@"c) + "] LIKE " + goParam.ParameterName)
                Else
                    ' Non-string values, including DBNull.Value and SqlString, are compared
                    ' with '='.
                    alColumns.Add("[" + goParam.ParameterName.Trim("@"c) + "] = " + goParam.ParameterName)
                End If
            Next
            If (alColumns.Count > 0) Then
                ' String and non-string conditions are joined with AND: "[A] LIKE @A AND [B] =
                ' @B".
                strCommand += " WHERE " + Join(alColumns.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15

                ' A String value is sent as text, so its wildcards are read by LIKE on the
                ' server, not by this code.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtTable = New clsRalbetoDtFreightCompany
                    sdaAdapter.Fill(dtTable)
                End Using
            End Using
        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " + exc.Message, exc)
        End Try

        Return dtTable
    End Function

    ''' <summary>
    ''' Executes a SELECT with a WHERE clause comprised of AND'd LIKE/Equality comparisons of the column and parameter value, and an ORDER BY clause. 
    ''' A LIKE comparison will be used for SqlParameters with string values. 
    ''' A equality comparison will be used for all other types. 
    ''' ie: col1 LIKE @col1 AND col2 = @col2
    ''' </summary>
    ''' <param name="strOrderBy">The column and sort order, ex: [TableColumn] DESC</param>
    ''' <param name="scConnection">The SqlConnection to use for retrieval</param>
    ''' <param name="aspParams">Param array of 1..* SqlParameter objects</param>
    ''' <returns>A clsRalbetoDtFreightCompany containing the resulting rows.</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtFreightCompany
        Dim dtTable As clsRalbetoDtFreightCompany

        Try
            Dim strCommand As String
            Dim goParam As SqlClient.SqlParameter
            Dim alColumns As New List(Of String)

            strCommand = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"
            For Each goParam In aspParams
                If (goParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + goParam.ParameterName)
                End If
                ' The same rule as GetDataTableLike applies: only a runtime String value gets
                ' LIKE, and the caller writes any wildcards into the value.
                If (TypeOf goParam.Value Is String) Then
                    alColumns.Add("[" + goParam.ParameterName.Trim("@"c) + "] LIKE " + goParam.ParameterName)
                Else
                    alColumns.Add("[" + goParam.ParameterName.Trim("@"c) + "] = " + goParam.ParameterName)
                End If
            Next
            If (alColumns.Count > 0) Then
                strCommand += " WHERE " + Join(alColumns.ToArray, " AND ")
            End If

            ' The sort text follows the WHERE clause verbatim and must be a valid column list
            ' without the ORDER BY keywords.
            strCommand += " ORDER BY " + OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15

                ' The caller's parameter objects become owned by this command's collection, so
                ' reusing them in another call throws.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtTable = New clsRalbetoDtFreightCompany
                    sdaAdapter.Fill(dtTable)
                End Using
            End Using
        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " + exc.Message, exc)
        End Try

        Return dtTable
    End Function

#End Region

#Region " ...by Table Keys "

    ''' <summary>
    ''' Gets a data table by primary key values.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use for retrieval</param>
    ''' <param name="intFreightCompanyID">The value of the FreightCompanyID primary key column.</param>
    ''' <returns>A clsRalbetoDtFreightCompany containing a single row if the record exists in the database. Otherwise, it is empty. Never returns null.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal intFreightCompanyID As Integer) As clsRalbetoDtFreightCompany
        Dim dtTable As clsRalbetoDtFreightCompany

        Try
            Const strCommand As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] WHERE [FreightCompanyID] = @FreightCompanyID"

            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15

                ' The key is sent as an Int parameter. A missing key leaves the returned table
                ' empty but never Nothing.
                scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtTable = New clsRalbetoDtFreightCompany
                    ' Unlike GetDataRow, callers test Rows.Count instead of checking for
                    ' Nothing.
                    sdaAdapter.Fill(dtTable)
                End Using
            End Using
        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " + exc.Message, exc)
        End Try

        Return dtTable
    End Function

    ''' <summary>
    ''' Gets a data table by primary key values.
    ''' </summary>
    ''' <param name="strOrderBy">The column and sort order, ex: [TableColumn] DESC</param>
    ''' <param name="scConnection">The SqlConnection to use for retrieval</param>
    ''' <param name="intFreightCompanyID">The value of the FreightCompanyID primary key column.</param>
    ''' <returns>A clsRalbetoDtFreightCompany containing a single row if the record exists in the database. Otherwise, it is empty. Never returns null.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal intFreightCompanyID As Integer) As clsRalbetoDtFreightCompany
        Dim dtTable As clsRalbetoDtFreightCompany

        Try
            ' Even when at most one row is expected, strOrderBy must still be valid SQL, or
            ' the whole query fails.
            Dim strCommand As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] WHERE [FreightCompanyID] = @FreightCompanyID ORDER BY " + OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtTable = New clsRalbetoDtFreightCompany
                    sdaAdapter.Fill(dtTable)
                End Using
            End Using
        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataTable: Error retrieving data from table ""FreightCompany"": " + exc.Message, exc)
        End Try

        Return dtTable
    End Function

#End Region

#End Region

#Region " GetDataSet "

#Region " ...with no arguments "

    ''' <summary>
    ''' Gets a complete data set.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use for retrieval</param>
    ''' <returns>A clsRalbetoDsFreightCompany containing the entire table.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsFreightCompany
        Dim dsDataSet As clsRalbetoDsFreightCompany

        Try
            ' Only these three columns are selected, so any other column defined in the data
            ' set's table stays at its default value.
            Const strCommand As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"

            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDataSet = New clsRalbetoDsFreightCompany
                    ' The second argument names the target table inside the data set, and it
                    ' must match the table defined by clsRalbetoDsFreightCompany. With the
                    ' adapter's default schema handling, a different name makes Fill add a
                    ' separate untyped table and leaves the typed one empty.
                    sdaAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using
        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " + exc.Message, exc)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Returns the full table of data.
    ''' </summary>
    ''' <param name="strOrderBy">The column and sort order, ex: [TableColumn] DESC</param>
    ''' <param name="scConnection">The SqlConnection to use for retrieval</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsFreightCompany
        Dim dsDataSet As clsRalbetoDsFreightCompany

        Try
            Dim strCommand As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] ORDER BY " + OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDataSet = New clsRalbetoDsFreightCompany
                    ' The table name must match the typed data set's table, or the rows land
                    ' in a new untyped table.
                    sdaAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using
        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " + exc.Message, exc)
        End Try

        Return dsDataSet
    End Function

#End Region

#Region " ...with WHERE clause built of Parameters "

    ''' <summary>
    ''' Executes a SELECT with a WHERE clause comprised of AND'd equality comparisons of the column and parameter value. 
    ''' ie: col1 = @col1 AND col2 = @col2
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use for retrieval</param>
    ''' <param name="aspParams">Param array of 1..* SqlParameter objects</param>
    ''' <returns>A clsRalbetoDsFreightCompany containing the resulting rows.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsFreightCompany
        Dim dsDataSet As clsRalbetoDsFreightCompany

        Try
            Dim strCommand As String
            Dim goParam As SqlClient.SqlParameter
            Dim alColumns As New List(Of String)

            strCommand = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"
            For Each goParam In aspParams
                If (goParam.ParameterName.StartsWith("@") = False) Then
                    ' The name check runs inside Try, so a missing '@' reaches the caller
                    ' wrapped twice in ApplicationException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + goParam.ParameterName)
                End If
                ' The name minus '@' is used as the column. For example, "@FreightCompanyID"
                ' yields "[FreightCompanyID] = @FreightCompanyID".
                alColumns.Add("[" + goParam.ParameterName.Trim("@"c) + "] = " + goParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause, and the data set receives every
            ' row.
            If (alColumns.Count > 0) Then
                strCommand += " WHERE " + Join(alColumns.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15

                ' The caller's parameter objects are attached here and stay attached, so they
                ' cannot be passed again to another command.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDataSet = New clsRalbetoDsFreightCompany
                    sdaAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using
        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " + exc.Message, exc)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Executes a SELECT with a WHERE clause comprised of AND'd equality comparisons of the column and parameter value. 
    ''' ie: col1 = @col1 AND col2 = @col2
    ''' </summary>
    ''' <param name="strOrderBy">The column and sort order, ex: [TableColumn] DESC</param>
    ''' <param name="scConnection">The SqlConnection to use for retrieval</param>
    ''' <param name="aspParams">Param array of 1..* SqlParameter objects</param>
    ''' <returns>A clsRalbetoDsFreightCompany containing the resulting rows.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsFreightCompany
        Dim dsDataSet As clsRalbetoDsFreightCompany

        Try
            Dim strCommand As String
            Dim goParam As SqlClient.SqlParameter
            Dim alColumns As New List(Of String)

            strCommand = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"
            For Each goParam In aspParams
                If (goParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + goParam.ParameterName)
                End If
                alColumns.Add("[" + goParam.ParameterName.Trim("@"c) + "] = " + goParam.ParameterName)
            Next
            If (alColumns.Count > 0) Then
                strCommand += " WHERE " + Join(alColumns.ToArray, " AND ")
            End If

            ' The sort text is appended as given.
            strCommand += " ORDER BY " + OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDataSet = New clsRalbetoDsFreightCompany
                    sdaAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using
        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " + exc.Message, exc)
        End Try

        Return dsDataSet
    End Function

#End Region

#Region " ...with WHERE LIKE clause built of Parameters "

    ''' <summary>
    ''' Executes a SELECT with a WHERE clause comprised of AND'd LIKE/Equality comparisons of the column and parameter value. 
    ''' A LIKE comparison will be used for SqlParameters with string values. 
    ''' A equality comparison will be used for all other types. 
    ''' ie: col1 LIKE @col1 AND col2 = @col2
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use for retrieval</param>
    ''' <param name="aspParams">Param array of 1..* SqlParameter objects</param>
    ''' <returns>A clsRalbetoDsFreightCompany containing the resulting rows.</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsFreightCompany
        Dim dsDataSet As clsRalbetoDsFreightCompany

        Try
            Dim strCommand As String
            Dim goParam As SqlClient.SqlParameter
            Dim alColumns As New List(Of String)

            strCommand = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"
            For Each goParam In aspParams
                If (goParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + goParam.ParameterName)
                End If
                ' Only runtime String values get LIKE. The caller adds '%' or '_', and without
                ' them the comparison matches only the given text.
                If (TypeOf goParam.Value Is String) Then
                    alColumns.Add("[" + goParam.ParameterName.Trim("@"c) + "] LIKE " + goParam.ParameterName)
                Else
                    alColumns.Add("[" + goParam.ParameterName.Trim("@"c) + "] = " + goParam.ParameterName)
                End If
            Next
            If (alColumns.Count > 0) Then
                strCommand += " WHERE " + Join(alColumns.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDataSet = New clsRalbetoDsFreightCompany
                    ' The rows go into the data set table named FreightCompany, which must
                    ' match the typed data set's own table.
                    sdaAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using
        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " + exc.Message, exc)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Executes a SELECT with a WHERE clause comprised of AND'd LIKE/Equality comparisons of the column and parameter value. 
    ''' A LIKE comparison will be used for SqlParameters with string values. 
    ''' A equality comparison will be used for all other types. 
    ''' ie: col1 LIKE @col1 AND col2 = @col2
    ''' </summary>
    ''' <param name="strOrderBy">The column and sort order, ex: [TableColumn] DESC</param>
    ''' <param name="scConnection">The SqlConnection to use for retrieval</param>
    ''' <param name="aspParams">Param array of 1..* SqlParameter objects</param>
    ''' <returns>A clsRalbetoDsFreightCompany containing the resulting rows.</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsFreightCompany
        Dim dsDataSet As clsRalbetoDsFreightCompany

        Try
            Dim strCommand As String
            Dim goParam As SqlClient.SqlParameter
            Dim alColumns As New List(Of String)

            strCommand = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany]"
            For Each goParam In aspParams
                If (goParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + goParam.ParameterName)
                End If
                ' Runtime String values use LIKE and all other types use '=', as in
                ' GetDataSetLike.
                If (TypeOf goParam.Value Is String) Then
                    alColumns.Add("[" + goParam.ParameterName.Trim("@"c) + "] LIKE " + goParam.ParameterName)
                Else
                    alColumns.Add("[" + goParam.ParameterName.Trim("@"c) + "] = " + goParam.ParameterName)
                End If
            Next
            If (alColumns.Count > 0) Then
                strCommand += " WHERE " + Join(alColumns.ToArray, " AND ")
            End If

            ' The sort text follows the WHERE clause verbatim, so it must be a bare column
            ' list.
            strCommand += " ORDER BY " + OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDataSet = New clsRalbetoDsFreightCompany
                    sdaAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using
        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " + exc.Message, exc)
        End Try

        Return dsDataSet
    End Function

#End Region

#Region " ...by Table Keys "

    ''' <summary>
    ''' Gets a data set by primary key values.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use for retrieval</param>
    ''' <param name="intFreightCompanyID">The value of the FreightCompanyID primary key column.</param>
    ''' <returns>A clsRalbetoDsFreightCompany containing a single row if the record exists in the database. Otherwise, it is empty. Never returns null.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal intFreightCompanyID As Integer) As clsRalbetoDsFreightCompany
        Dim dsDataSet As clsRalbetoDsFreightCompany

        Try
            Const strCommand As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] WHERE [FreightCompanyID] = @FreightCompanyID"

            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15

                ' The key goes in as an Int parameter. A missing key leaves the FreightCompany
                ' table of the data set empty, and the data set itself is still returned.
                scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDataSet = New clsRalbetoDsFreightCompany
                    sdaAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using
        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " + exc.Message, exc)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Gets a data set by primary key values.
    ''' </summary>
    ''' <param name="strOrderBy">The column and sort order, ex: [TableColumn] DESC</param>
    ''' <param name="scConnection">The SqlConnection to use for retrieval</param>
    ''' <param name="intFreightCompanyID">The value of the FreightCompanyID primary key column.</param>
    ''' <returns>A clsRalbetoDsFreightCompany containing a single row if the record exists in the database. Otherwise, it is empty. Never returns null.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal intFreightCompanyID As Integer) As clsRalbetoDsFreightCompany
        Dim dsDataSet As clsRalbetoDsFreightCompany

        Try
            ' The sort text must be valid even though the key filter is expected to return at
            ' most one row.
            Dim strCommand As String = "SELECT [FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive] FROM [FreightCompany] WHERE [FreightCompanyID] = @FreightCompanyID ORDER BY " + OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddWithValue("@FreightCompanyID", intFreightCompanyID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dsDataSet = New clsRalbetoDsFreightCompany
                    sdaAdapter.Fill(dsDataSet, "FreightCompany")
                End Using
            End Using
        Catch thrEx As Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsRalbetoDbFreightCompany.GetDataSet: Error retrieving data from table ""FreightCompany"": " + exc.Message, exc)
        End Try

        Return dsDataSet
    End Function

#End Region

#End Region

#End Region

End Class
