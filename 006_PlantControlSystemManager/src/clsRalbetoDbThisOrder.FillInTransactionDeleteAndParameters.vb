Partial Friend NotInheritable Class clsRalbetoDbThisOrder


    ''' <summary>
    ''' This method uses an ad-hoc SQL statement to fill the <paramref name="dsDataSet"/> DataSet from the database using supplied
    ''' LIKE parameters.
    ''' </summary>
    ''' <param name="dsDataSet">This is an initialised DataSet into which the data will be loaded. If the method completes successfully,
    ''' the table "ThisOrder" in the DataSet will contain the selected data</param>
    ''' <param name="scConnection">An open SQL connection to use for the query</param>
    ''' <param name="stTransaction">The Sql transaction to use for the select. Can be null for no transaction.</param>
    ''' <param name="aspParams">A list of SqlParameters. Each SqlParameter must have the ParameterName property set to the parameter name
    ''' as shown in the stored procedure, including the leading '@' character. The Value property of each SqlParameter will be used 
    ''' to filter The database on exact match; the value supplied must not be null.
    ''' If a String Value then you can use % chanracters as part of the Value to match substrings </param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                                         ByVal scConnection As SqlClient.SqlConnection, _
                                         ByVal stTransaction As SqlClient.SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim aliParamWhereList As New List(Of String)
            ' This list fixes the columns of the filled table; any column not named here is not
            ' loaded.
            strSQL = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"
            For Each spParam In aspParams

                ' The check runs before any SQL is built, so a bad name fails without a round
                ' trip. The same name serves as the placeholder and, with '@' removed, as the
                ' column name.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' If it's dodgy string parameter it's a LIKE operator not =
                If TypeOf spParam.Value Is String Then
                    ' String values are compared with LIKE, including those from the exact Param
                    ' builders, so % and _ inside them still act as wildcards. The column name is
                    ' the parameter name with '@' trimmed: "@bfcomment" gives "[bfcomment] LIKE
                    ' @bfcomment". The name must be a real ThisOrder column or the server rejects
                    ' the query.
                    aliParamWhereList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A DBNull value gives "[col] = NULL", which matches no row under the default
                    ' ANSI_NULLS setting. The Param builders produce DBNull when given Nothing.
                    aliParamWhereList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            ' Conditions are combined with AND. With no parameters there is no WHERE and every row
            ' is loaded.
            If aliParamWhereList.Count > 0 Then _
                strSQL &= " WHERE " & Join(aliParamWhereList.ToArray, " AND ")

            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Commands give up after 15 seconds instead of the SqlCommand default of 30.
                cmdTemp.CommandTimeout = 15
                ' A SqlParameter already held by another command's collection can't be added here,
                ' so build fresh parameters for each call rather than reusing them.
                cmdTemp.Parameters.AddRange(aspParams)
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Fill adds rows to the DataSet's "ThisOrder" table, creating it if absent.
                    ' Rows already in that table are not cleared first.
                    daTemp.Fill(dsDataSet, "ThisOrder")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so it is not wrapped in the
            ' ApplicationException below.
            Throw
        Catch ex As System.Exception
            ' Any other failure is wrapped with the table name, and the original is kept as
            ' InnerException. That includes an unknown column, a timeout or a closed connection.
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This method uses an ad-hoc SQL statement to fill the <paramref name="dsDataSet"/> DataSet from the database using supplied
    ''' LIKE parameters. The DataSet will have table "ThisOrder" sorted by the <paramref name="strOrderBy"/> parameter
    ''' </summary>
    ''' <param name="dsDataSet">This is an initialised DataSet into which the data will be loaded. If the method completes successfully,
    ''' the table "ThisOrder" in the DataSet will contain the selected data</param>
    ''' <param name="strOrderBy">The ORDER BY clause to use for the returned data rows. 
    ''' An ApplicationException is thrown if the ORDER BY clause references a column name not in the table.</param>
    ''' <param name="scConnection">An open SQL connection to use for the query</param>
    ''' <param name="stTransaction">The Sql transaction to use for the select. Can be null for no transaction.</param>
    ''' <param name="aspParams">A list of SqlParameters. Each SqlParameter must have the ParameterName property set to the parameter name
    ''' as shown in the stored procedure, including the leading '@' character. The Value property of each SqlParameter will be used 
    ''' to filter The database on exact match; the value supplied must not be null.
    ''' If a String Value then you can use % chanracters as part of the Value to match substrings </param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                             ByVal strOrderBy As String, _
                                             ByVal scConnection As SqlClient.SqlConnection, _
                                             ByVal stTransaction As SqlClient.SqlTransaction, _
                                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim aliParamWhereList As New List(Of String)
            strSQL = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"
            ' Same filter rules as FillLike: strings use LIKE, other values use =, all joined with
            ' AND.
            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then _
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' If it's dodgy string parameter it's a LIKE operator not =
                If TypeOf spParam.Value Is String Then
                    ' String values use LIKE, so % and _ in them act as wildcards; the column is
                    ' the parameter name without '@'.
                    aliParamWhereList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aliParamWhereList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            ' With no parameters every row is loaded, still in the requested order.
            If aliParamWhereList.Count > 0 Then _
                strSQL &= " WHERE " & Join(aliParamWhereList.ToArray, " AND ")

            ' Only column names with an optional ASC or DESC are allowed in the ORDER BY clause
            For Each strTerm As String In strOrderBy.Split(","c)
                ' Each comma-separated term must be one column name, optionally in brackets, with
                ' an optional ASC or DESC in any case. "bfqty DESC, [plucodes]" passes. "bfqty +
                ' 1", "dbo.bfqty", a trailing comma and an empty string fail. Names are not
                ' checked against the table here; an unknown one fails on the server and is
                ' wrapped by the catch below.
                If Not System.Text.RegularExpressions.Regex.IsMatch(strTerm, "^\s*\[?\w+\]?(\s+(ASC|DESC))?\s*$", _
                                                                    System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then _
                    Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            Next

            ' strOrderBy is appended as text, which is why each term is checked above. ORDER BY is
            ' always added, so a null or empty value always ends in an ApplicationException.
            strSQL &= " ORDER BY " & strOrderBy

            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddRange(aspParams)
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    daTemp.Fill(dsDataSet, "ThisOrder")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This method runs a SQL DELETE statement the database, deleting all rows in the table.
    ''' WARNING: You can cause irrecoverable data loss with this method. 
    ''' </summary>
    Friend Overloads Shared Sub Delete()
        Try
            Dim strSQL As String
            strSQL = "DELETE FROM [ThisOrder]"
            ' This overload opens its own connection, so the delete commits on its own and is not
            ' part of any transaction the caller holds. It can wait on locks held by such a
            ' transaction and then fail at the 15-second timeout.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdTemp.CommandTimeout = 15
                    cmdTemp.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.Delete: Error deleting data from table ""ThisOrder"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This method runs a SQL DELETE statement the database, deleting rows in the database according to 
    ''' the WHERE clause built from the <paramref name="aspParams"/> parameter list.
    ''' Each SqlParameter must have the ParameterName property set to the parameter name
    ''' as shown in the stored procedure, including the leading '@' character The Value property 
    ''' of each SqlParameter will be used to filter The database on exact match; the value supplied must not be null.
    ''' WARNING: You can cause irrecoverable data loss with this method. 
    ''' </summary>
    ''' <param name="aspParams">A list of SqlParameters.</param>
    ''' <remarks>This method always creates its own connection for the delete</remarks>
    Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim aliParamWhereList As New List(Of String)
            strSQL = "DELETE FROM [ThisOrder]"
            ' The name checks below run inside this Using, so the connection is still closed when
            ' one of them throws.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                For Each spParam In aspParams

                    If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                    ' Every value here is compared with =, strings included, unlike FillLike. A
                    ' value from a LikeParam builder therefore matches its % and [%] characters
                    ' literally, not as a pattern.
                    aliParamWhereList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next
                ' With no parameters no WHERE is added, so every row in the table is deleted, the
                ' same as the parameterless overload.
                If aliParamWhereList.Count > 0 Then _
                    strSQL &= " WHERE " & Join(aliParamWhereList.ToArray, " AND ")
                Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdTemp.CommandTimeout = 15
                    cmdTemp.Parameters.AddRange(aspParams)
                    cmdTemp.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.Delete: Error deleting data from table ""ThisOrder"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This method runs a SQL DELETE statement the database, deleting all rows in the table.
    ''' WARNING: You can cause irrecoverable data loss with this method. 
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection)
        Try
            Dim strSQL As String
            strSQL = "DELETE FROM [ThisOrder]"
            ' The connection must already be open. If it has a pending local transaction,
            ' SqlClient refuses a command that lacks it; use the overload that takes the
            ' transaction.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                cmdTemp.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.Delete: Error deleting data from table ""ThisOrder"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This method runs a SQL DELETE statement the database, deleting rows in the database according to 
    ''' the WHERE clause built from the <paramref name="aspParams"/> parameter list.
    ''' Each SqlParameter must have the ParameterName property set to the parameter name
    ''' as shown in the stored procedure, including the leading '@' character The Value property 
    ''' of each SqlParameter will be used to filter The database on exact match; the value supplied must not be null.
    ''' WARNING: You can cause irrecoverable data loss with this method. 
    ''' </summary>
    ''' <param name="aspParams">A list of SqlParameters.</param>
    ''' <param name="scConnection">An open SQL connection to use for the delete</param>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim aliParamWhereList As New List(Of String)
            strSQL = "DELETE FROM [ThisOrder]"
            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                aliParamWhereList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' An empty parameter list leaves out the WHERE clause, and the statement removes every
            ' row.
            If aliParamWhereList.Count > 0 Then _
                strSQL &= " WHERE " & Join(aliParamWhereList.ToArray, " AND ")
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddRange(aspParams)
                cmdTemp.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.Delete: Error deleting data from table ""ThisOrder"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This method runs a SQL DELETE statement the database, deleting all rows in the table.
    ''' WARNING: You can cause irrecoverable data loss with this method. 
    ''' </summary>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
                                       ByVal stTransaction As SqlClient.SqlTransaction)
        Try
            Dim strSQL As String
            strSQL = "DELETE FROM [ThisOrder]"
            ' The delete joins the caller's transaction and is undone if that transaction is
            ' rolled back.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 15
                cmdTemp.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.Delete: Error deleting data from table ""ThisOrder"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' This method runs a SQL DELETE statement the database, deleting rows in the database according to 
    ''' the WHERE clause built from the <paramref name="aspParams"/> parameter list.
    ''' Each SqlParameter must have the ParameterName property set to the parameter name
    ''' as shown in the stored procedure, including the leading '@' character The Value property 
    ''' of each SqlParameter will be used to filter The database on exact match; the value supplied must not be null.
    ''' WARNING: You can cause irrecoverable data loss with this method. 
    ''' </summary>
    ''' <param name="aspParams">A list of SqlParameters.</param>
    ''' <param name="scConnection">An open SQL connection to use for the delete</param>
    ''' <param name="stTransaction">The Sql transaction to use for the deletion</param>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
                                       ByVal stTransaction As SqlClient.SqlTransaction, _
                                       ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim aliParamWhereList As New List(Of String)
            strSQL = "DELETE FROM [ThisOrder]"
            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                aliParamWhereList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' An empty parameter list leaves out the WHERE clause, and the statement removes every
            ' row in the caller's transaction.
            If aliParamWhereList.Count > 0 Then _
                strSQL &= " WHERE " & Join(aliParamWhereList.ToArray, " AND ")
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 15
                cmdTemp.Parameters.AddRange(aspParams)
                cmdTemp.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.Delete: Error deleting data from table ""ThisOrder"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Search the table for the selected parameters and return a row. Only a single row record is returned - 
    ''' if multiple records exist then you get an arbitrary one.
    ''' </summary>
    ''' <param name="dtTable">The table to search. If this table is public and filled with data then you do not 
    ''' have to go to the database to find the record.</param>
    ''' <param name="aspParams">A list of SqlParameters. Each SqlParameter must have the ParameterName property set 
    ''' to the field name in the table, including the leading '@' character. The Value property 
    ''' of each SqlParameter will be used to filter The database on exact match; the value supplied must not be null.</param>
    ''' <returns>A data row, or null if no row matches the criteria.</returns>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder, _
                                                  ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbThisOrder.clsRalbetoDrThisOrder
        Dim alisParamFind As New List(Of String)
        Try
            Dim spParam As SqlClient.SqlParameter
            Dim adrTemp As clsRalbetoDbThisOrder.clsRalbetoDrThisOrder()
            For Each spParam In aspParams


                ' Check the parameter is OK


                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Select Case True takes the first matching branch. A numeric string such as "12"
                ' is therefore matched as text by the String branch before IsNumeric is reached.
                Select Case True
                    Case TypeOf spParam.Value Is String
                        ' These build a DataTable.Select filter expression, not SQL, so values are
                        ' written inline. Substring(1) drops only the first character. Single
                        ' quotes are doubled: "it's" becomes bfcomment = 'it''s'.
                        alisParamFind.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                    Case TypeOf spParam.Value Is Boolean
                        ' Concatenating the Boolean writes True or False, which the filter syntax
                        ' accepts as Boolean literals.
                        alisParamFind.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                    Case TypeOf spParam.Value Is DateTime
                        alisParamFind.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                                  spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", _
                                  spParam.Value))
                    Case IsNumeric(spParam.Value)
                        ' The invariant format keeps '.' as the decimal separator whatever the
                        ' thread culture, so 2.5 is written as "col = 2.5", not "col = 2,5".
                        alisParamFind.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                                  spParam.ParameterName.Substring(1) & " = {0}", _
                                  spParam.Value))
                    Case TypeOf spParam.Value Is Guid
                        ' A Guid is written as quoted text in its default hyphenated form.
                        alisParamFind.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                    Case Else
                        ' DBNull matches none of the branches above and lands here, so a lookup
                        ' can't match null fields. The Param builders give DBNull for a missing
                        ' value.
                        Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")

                End Select
            Next
            ' With no parameters the filter is an empty string, which Select treats as no filter,
            ' so the first row of the table is returned.
            adrTemp = DirectCast(dtTable.Select(String.Join(" AND ", alisParamFind.ToArray)), clsRalbetoDbThisOrder.clsRalbetoDrThisOrder())

            ' Only the first match is returned, and which one it is depends on the order Select
            ' returns rows in.
            If Not (adrTemp Is Nothing OrElse adrTemp.Length = 0) Then _
                Return adrTemp(0)
            Return Nothing
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.LookupDataRowFromTable: Error filtering data in table ""ThisOrder"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Search the table for the selected parameters and return a table of the results.
    ''' </summary>
    ''' <param name="dtTable">The table to search. If this table is public and filled with data then you do not 
    ''' have to go to the database to find the record.</param>
    ''' <param name="aspParams">A list of SqlParameters. Each SqlParameter must have the ParameterName property set 
    ''' to the field name in the table, including the leading '@' character. The Value property 
    ''' of each SqlParameter will be used to filter The database on exact match; the value supplied must not be null.</param>
    ''' <returns>A data table containing the selected rows.</returns>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder, _
                                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
        Dim alisParamFind As New List(Of String)
        Dim spParam As SqlClient.SqlParameter
        Dim adrTemp As clsRalbetoDbThisOrder.clsRalbetoDrThisOrder()
        Dim drFind As clsRalbetoDbThisOrder.clsRalbetoDrThisOrder
        Dim dtResult As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder

        Try
            ' Create results table with no data
            dtResult = New clsRalbetoDbThisOrder.clsRalbetoDtThisOrder

            For Each spParam In aspParams

                ' Check the parameter is OK
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Select Case True
                    Case TypeOf spParam.Value Is String
                        ' Same inline filter rules as LookupDataRowFromTable: strings are quoted
                        ' with doubled single quotes, and the first matching branch wins.
                        alisParamFind.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                    Case TypeOf spParam.Value Is Boolean
                        alisParamFind.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                    Case TypeOf spParam.Value Is DateTime
                        alisParamFind.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                                              spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", _
                                              spParam.Value))
                    Case IsNumeric(spParam.Value)
                        alisParamFind.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                                              spParam.ParameterName.Substring(1) & " = {0}", _
                                              spParam.Value))
                    Case TypeOf spParam.Value Is Guid
                        alisParamFind.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                    Case Else
                        ' DBNull values from the Param builders end up here, so null fields can't
                        ' be used as criteria.
                        Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End Select

            Next

            ' Find the results and merge into the table
            adrTemp = DirectCast(dtTable.Select(String.Join(" AND ", alisParamFind.ToArray)), clsRalbetoDbThisOrder.clsRalbetoDrThisOrder())
            If Not adrTemp Is Nothing Then
                For Each drFind In adrTemp
                    ' ImportRow copies values and row state into the new table, so edits to the
                    ' result leave dtTable unchanged. With no parameters every row is copied.
                    dtResult.ImportRow(drFind)
                Next
            End If

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbThisOrder.LookupDataTableFromTable: Error filtering data in table ""ThisOrder"": " & ex.Message, ex)
        End Try

        Return dtResult
    End Function

    ''' <summary>
    ''' This method returns a parameter for the bfqty column.
    ''' </summary>
    ''' <param name="intbfqty">The value for the parameter</param>
    Friend Shared Function Parambfqty(ByVal intbfqty As Integer?) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@bfqty"
            .SqlDbType = SqlDbType.Int

            If Not intbfqty.HasValue Then
                ' SqlClient treats a parameter whose Value is Nothing as not supplied and the
                ' query fails, so a missing value is sent as DBNull.
                .Value = System.DBNull.Value
            Else
                ' A filled Integer? is sent as a plain Int; any Integer value fits the Int
                ' parameter type.
                .Value = intbfqty
            End If

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' This method returns a parameter for the bfcomment column.
    ''' </summary>
    ''' <param name="strbfcomment">The value for the parameter</param>
    Friend Shared Function Parambfcomment(ByVal strbfcomment As String) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@bfcomment"
            .SqlDbType = SqlDbType.VarChar

            ' Only Nothing becomes DBNull; an empty string is sent as an empty string, which is
            ' not the same as NULL in a filter.
            If strbfcomment Is Nothing Then
                .Value = System.DBNull.Value
            Else
                .Value = strbfcomment
            End If

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' Return a parameter to filter data LIKE %Value% for the bfcomment column.
    ''' </summary>
    ''' <param name="strbfcomment">The value for the parameter</param>
    Friend Shared Function LikeParambfcomment(ByVal strbfcomment As String) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@bfcomment"
            .SqlDbType = SqlDbType.VarChar

            ' The value is wrapped in % for a contains-match, and literal % is escaped as [%]:
            ' "50%" becomes "%50[%]%". _ and [ are escaped the same way.
            ' Nothing is not accepted; Replace on it throws.
            .Value = "%" & EscapeLikeWildcards(strbfcomment) & "%"

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' This method returns a parameter for the bfhalfqty column.
    ''' </summary>
    ''' <param name="intbfhalfqty">The value for the parameter</param>
    Friend Shared Function Parambfhalfqty(ByVal intbfhalfqty As Integer?) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@bfhalfqty"
            .SqlDbType = SqlDbType.Int

            If Not intbfhalfqty.HasValue Then
                .Value = System.DBNull.Value
            Else
                .Value = intbfhalfqty
            End If

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' This method returns a parameter for the bfhalfcomment column.
    ''' </summary>
    ''' <param name="strbfhalfcomment">The value for the parameter</param>
    Friend Shared Function Parambfhalfcomment(ByVal strbfhalfcomment As String) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@bfhalfcomment"
            .SqlDbType = SqlDbType.VarChar

            If strbfhalfcomment Is Nothing Then
                .Value = System.DBNull.Value
            Else
                .Value = strbfhalfcomment
            End If

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' Return a parameter to filter data LIKE %Value% for the bfhalfcomment column.
    ''' </summary>
    ''' <param name="strbfhalfcomment">The value for the parameter</param>
    Friend Shared Function LikeParambfhalfcomment(ByVal strbfhalfcomment As String) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@bfhalfcomment"
            .SqlDbType = SqlDbType.VarChar

            ' Same wrapping and escaping as LikeParambfcomment; a Nothing argument throws.
            .Value = "%" & EscapeLikeWildcards(strbfhalfcomment) & "%"

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' This method returns a parameter for the tloinqty column.
    ''' </summary>
    ''' <param name="inttloinqty">The value for the parameter</param>
    Friend Shared Function Paramtloinqty(ByVal inttloinqty As Integer?) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@tloinqty"
            .SqlDbType = SqlDbType.Int

            If Not inttloinqty.HasValue Then
                .Value = System.DBNull.Value
            Else
                .Value = inttloinqty
            End If

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' This method returns a parameter for the tloincomment column.
    ''' </summary>
    ''' <param name="strtloincomment">The value for the parameter</param>
    Friend Shared Function Paramtloincomment(ByVal strtloincomment As String) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@tloincomment"
            .SqlDbType = SqlDbType.VarChar

            If strtloincomment Is Nothing Then
                .Value = System.DBNull.Value
            Else
                .Value = strtloincomment
            End If

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' Return a parameter to filter data LIKE %Value% for the tloincomment column.
    ''' </summary>
    ''' <param name="strtloincomment">The value for the parameter</param>
    Friend Shared Function LikeParamtloincomment(ByVal strtloincomment As String) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@tloincomment"
            .SqlDbType = SqlDbType.VarChar

            ' Same wrapping and escaping as LikeParambfcomment; a Nothing argument throws.
            .Value = "%" & EscapeLikeWildcards(strtloincomment) & "%"

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' This method returns a parameter for the tloinhalfqty column.
    ''' </summary>
    ''' <param name="inttloinhalfqty">The value for the parameter</param>
    Friend Shared Function Paramtloinhalfqty(ByVal inttloinhalfqty As Integer?) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@tloinhalfqty"
            .SqlDbType = SqlDbType.Int

            If Not inttloinhalfqty.HasValue Then
                .Value = System.DBNull.Value
            Else
                .Value = inttloinhalfqty
            End If

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' This method returns a parameter for the tloinhalfcomment column.
    ''' </summary>
    ''' <param name="strtloinhalfcomment">The value for the parameter</param>
    Friend Shared Function Paramtloinhalfcomment(ByVal strtloinhalfcomment As String) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@tloinhalfcomment"
            .SqlDbType = SqlDbType.VarChar

            If strtloinhalfcomment Is Nothing Then
                .Value = System.DBNull.Value
            Else
                .Value = strtloinhalfcomment
            End If

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' Return a parameter to filter data LIKE %Value% for the tloinhalfcomment column.
    ''' </summary>
    ''' <param name="strtloinhalfcomment">The value for the parameter</param>
    Friend Shared Function LikeParamtloinhalfcomment(ByVal strtloinhalfcomment As String) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@tloinhalfcomment"
            .SqlDbType = SqlDbType.VarChar

            .Value = "%" & EscapeLikeWildcards(strtloinhalfcomment) & "%"

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' This method returns a parameter for the dsqty column.
    ''' </summary>
    ''' <param name="intdsqty">The value for the parameter</param>
    Friend Shared Function Paramdsqty(ByVal intdsqty As Integer?) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@dsqty"
            .SqlDbType = SqlDbType.Int

            If Not intdsqty.HasValue Then
                .Value = System.DBNull.Value
            Else
                .Value = intdsqty
            End If

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' This method returns a parameter for the dscomment column.
    ''' </summary>
    ''' <param name="strdscomment">The value for the parameter</param>
    Friend Shared Function Paramdscomment(ByVal strdscomment As String) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@dscomment"
            .SqlDbType = SqlDbType.VarChar

            If strdscomment Is Nothing Then
                .Value = System.DBNull.Value
            Else
                .Value = strdscomment
            End If

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' Return a parameter to filter data LIKE %Value% for the dscomment column.
    ''' </summary>
    ''' <param name="strdscomment">The value for the parameter</param>
    Friend Shared Function LikeParamdscomment(ByVal strdscomment As String) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@dscomment"
            .SqlDbType = SqlDbType.VarChar

            ' Same wrapping and escaping as LikeParambfcomment; a Nothing argument throws.
            .Value = "%" & EscapeLikeWildcards(strdscomment) & "%"

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' This method returns a parameter for the dshalfqty column.
    ''' </summary>
    ''' <param name="intdshalfqty">The value for the parameter</param>
    Friend Shared Function Paramdshalfqty(ByVal intdshalfqty As Integer?) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@dshalfqty"
            .SqlDbType = SqlDbType.Int

            If Not intdshalfqty.HasValue Then
                .Value = System.DBNull.Value
            Else
                .Value = intdshalfqty
            End If

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' This method returns a parameter for the dshalfcomment column.
    ''' </summary>
    ''' <param name="strdshalfcomment">The value for the parameter</param>
    Friend Shared Function Paramdshalfcomment(ByVal strdshalfcomment As String) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@dshalfcomment"
            .SqlDbType = SqlDbType.VarChar

            If strdshalfcomment Is Nothing Then
                .Value = System.DBNull.Value
            Else
                .Value = strdshalfcomment
            End If

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' Return a parameter to filter data LIKE %Value% for the dshalfcomment column.
    ''' </summary>
    ''' <param name="strdshalfcomment">The value for the parameter</param>
    Friend Shared Function LikeParamdshalfcomment(ByVal strdshalfcomment As String) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@dshalfcomment"
            .SqlDbType = SqlDbType.VarChar

            .Value = "%" & EscapeLikeWildcards(strdshalfcomment) & "%"

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' This method returns a parameter for the wqty column.
    ''' </summary>
    ''' <param name="intwqty">The value for the parameter</param>
    Friend Shared Function Paramwqty(ByVal intwqty As Integer?) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@wqty"
            .SqlDbType = SqlDbType.Int

            If Not intwqty.HasValue Then
                .Value = System.DBNull.Value
            Else
                .Value = intwqty
            End If

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' This method returns a parameter for the wcomment column.
    ''' </summary>
    ''' <param name="strwcomment">The value for the parameter</param>
    Friend Shared Function Paramwcomment(ByVal strwcomment As String) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@wcomment"
            .SqlDbType = SqlDbType.VarChar

            If strwcomment Is Nothing Then
                .Value = System.DBNull.Value
            Else
                .Value = strwcomment
            End If

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' Return a parameter to filter data LIKE %Value% for the wcomment column.
    ''' </summary>
    ''' <param name="strwcomment">The value for the parameter</param>
    Friend Shared Function LikeParamwcomment(ByVal strwcomment As String) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@wcomment"
            .SqlDbType = SqlDbType.VarChar

            .Value = "%" & EscapeLikeWildcards(strwcomment) & "%"

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' This method returns a parameter for the whalfqty column.
    ''' </summary>
    ''' <param name="intwhalfqty">The value for the parameter</param>
    Friend Shared Function Paramwhalfqty(ByVal intwhalfqty As Integer?) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@whalfqty"
            .SqlDbType = SqlDbType.Int

            If Not intwhalfqty.HasValue Then
                .Value = System.DBNull.Value
            Else
                .Value = intwhalfqty
            End If

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' This method returns a parameter for the whalfcomment column.
    ''' </summary>
    ''' <param name="strwhalfcomment">The value for the parameter</param>
    Friend Shared Function Paramwhalfcomment(ByVal strwhalfcomment As String) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@whalfcomment"
            .SqlDbType = SqlDbType.VarChar

            If strwhalfcomment Is Nothing Then
                .Value = System.DBNull.Value
            Else
                .Value = strwhalfcomment
            End If

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' Return a parameter to filter data LIKE %Value% for the whalfcomment column.
    ''' </summary>
    ''' <param name="strwhalfcomment">The value for the parameter</param>
    Friend Shared Function LikeParamwhalfcomment(ByVal strwhalfcomment As String) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@whalfcomment"
            .SqlDbType = SqlDbType.VarChar

            .Value = "%" & EscapeLikeWildcards(strwhalfcomment) & "%"

        End With
        Return sprmParam
    End Function

    ''' <summary>
    ''' This method returns a parameter for the saqty column.
    ''' </summary>
    ''' <param name="intsaqty">The value for the parameter</param>
    Friend Shared Function Paramsaqty(ByVal intsaqty As Integer?) As SqlClient.SqlParameter
        Dim sprmParam As New SqlClient.SqlParameter
        With sprmParam
            .ParameterName = "@saqty"
            .SqlDbType = SqlDbType.Int

            If Not intsaqty.HasValue Then
                .Value = System.DBNull.Value
            Else
                .Value = intsaqty
            End If

        End With
        Return sprmParam
    End Function

End Class
