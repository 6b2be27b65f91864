Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

#Region " GetDataRow "

    ''' <summary>
    ''' Returns the first row of an unfiltered, unsorted read of the whole table, or Nothing when
    ''' the table is empty. With no ORDER BY the server decides which row comes first, so callers
    ''' should not depend on getting a particular row when several exist. The whole table is read
    ''' into memory to obtain that one row.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrSpotlessProcessedOrders

        ' Stays Nothing unless the fill yields at least one row; that is how callers tell "no
        ' data" apart from a failure, since failures throw instead.
        Dim drSpotlessProcessedOrders As clsRalbetoDrSpotlessProcessedOrders = Nothing

        Try

            ' The column list fixes what Fill loads into the typed table; a column that exists in
            ' the database but is not listed here is never read.
            Dim strSql As String = _
                "SELECT " & _
                    "[SpotlessID], " & _
                    "[PayloadID], " & _
                    "[OrderID], " & _
                    "[BuyerOrderID], " & _
                    "[SpotlessOrderID], " & _
                    "[From_SpotlessBranchID], " & _
                    "[From_SupplierCustNo], " & _
                    "[From_MincomAxis], " & _
                    "[To_SpotlessSAPSupplierID], " & _
                    "[To_SpotlessSupplierID], " & _
                    "[To_MincomAxis], " & _
                    "[Sender_SpotlessBranchID], " & _
                    "[Sender_MincomAxisTPID], " & _
                    "[Sender_UserAgent], " & _
                    "[Created] " & _
                "FROM [SpotlessProcessedOrders]"

            ' The Using block disposes the connection even when Open, Fill or the row conversion
            ' throws, so a failure does not leave the connection open.
            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    ' CommandTimeout is in seconds; a query running longer than 15 seconds raises
                    ' a SqlException, which the catch below wraps into an ApplicationException.
                    sqlCommand.CommandTimeout = 15

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        Using dtSpotlessProcessedOrders As New clsRalbetoDtSpotlessProcessedOrders
                            ' Because the connection is already open, Fill leaves it open
                            ' afterwards for the explicit Close below, after loading every
                            ' returned row into the typed table.
                            sqlDataAdapter.Fill(dtSpotlessProcessedOrders)

                            If dtSpotlessProcessedOrders.Rows.Count > 0 Then

                                ' Rows(0) is a plain DataRow that is converted to the typed row
                                ' class on assignment; if that conversion fails, the
                                ' InvalidCastException is wrapped by the catch below. The row
                                ' keeps its reference to the filled table, so its values stay
                                ' readable after the table's Using block ends.
                                drSpotlessProcessedOrders = dtSpotlessProcessedOrders.Rows(0)

                            End If
                        End Using
                    End Using
                End Using

                ' Close returns the connection to the pool on the normal path; when an exception
                ' skips this line, End Using performs the close instead.
                sqlConnection.Close()
            End Using

        Catch tx As Threading.ThreadAbortException

            ' A ThreadAbortException is rethrown with a bare Throw so its type and stack stay
            ' intact instead of being wrapped by the general handler below.
            Throw

        Catch ex As Exception

            ' The message names the method and table and appends the original message; the
            ' original exception stays reachable as InnerException for the full SqlException
            ' details.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)

        End Try

        ' Reached only on success, so Nothing here means the query ran and found no rows.
        Return drSpotlessProcessedOrders

    End Function

    ''' <summary>
    ''' Returns the first row matching every supplied parameter, with each parameter name doubling
    ''' as the column it filters on. With no parameters it behaves like the unfiltered GetDataRow
    ''' above. As no ORDER BY is added, the server chooses among several matching rows.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpotlessProcessedOrders

        Dim drSpotlessProcessedOrders As clsRalbetoDrSpotlessProcessedOrders = Nothing

        Try

            ' Collects one "[column] = @name" condition per parameter; the conditions are joined
            ' with AND further down.
            Dim lstWhere As New List(Of String)
            Dim strSql As String = _
                "SELECT " & _
                    "[SpotlessID], " & _
                    "[PayloadID], " & _
                    "[OrderID], " & _
                    "[BuyerOrderID], " & _
                    "[SpotlessOrderID], " & _
                    "[From_SpotlessBranchID], " & _
                    "[From_SupplierCustNo], " & _
                    "[From_MincomAxis], " & _
                    "[To_SpotlessSAPSupplierID], " & _
                    "[To_SpotlessSupplierID], " & _
                    "[To_MincomAxis], " & _
                    "[Sender_SpotlessBranchID], " & _
                    "[Sender_MincomAxisTPID], " & _
                    "[Sender_UserAgent], " & _
                    "[Created] " & _
                  "FROM [SpotlessProcessedOrders]"
            Dim sp As SqlParameter

            For Each sp In aspParams
                ' The pattern on the next line also covers this case, but this check gives a
                ' clearer message when only the '@' is missing. A Nothing entry in the array fails
                ' here with a NullReferenceException, which the catch below wraps.
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Parameter names are pasted into the SQL text as column names, so only '@'
                ' followed by one or more word characters is accepted. "@OrderID" passes, while
                ' "@Order ID", "@@x" or "@x]" are rejected before any SQL is sent.
                If Not Regex.IsMatch(sp.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & sp.ParameterName)
                ' Trim strips the '@' to get the column name, so "@OrderID" becomes "[OrderID] =
                ' @OrderID". The parameter name must therefore equal a column of the table, or the
                ' server rejects the query with an invalid column name.
                lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15
                    ' The caller's own SqlParameter objects are attached to this command. A
                    ' SqlParameter can belong to only one parameter collection at a time, so
                    ' callers need new parameter objects for each call rather than ones already
                    ' added to another command.
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        Using dtSpotlessProcessedOrders As New clsRalbetoDtSpotlessProcessedOrders
                            sqlDataAdapter.Fill(dtSpotlessProcessedOrders)

                            ' A DBNull value compared with = matches no rows under the default
                            ' ANSI_NULLS setting, so a null filter returns Nothing rather than the
                            ' rows whose column is NULL.
                            If dtSpotlessProcessedOrders.Rows.Count > 0 Then

                                drSpotlessProcessedOrders = dtSpotlessProcessedOrders.Rows(0)

                            End If
                        End Using
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch tx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)

        End Try

        Return drSpotlessProcessedOrders

    End Function

    ''' <summary>
    ''' Works like the parameterised GetDataRow, except that string-valued parameters are matched
    ''' with LIKE so the caller can supply wildcards; parameters holding any other value type still
    ''' use equality.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpotlessProcessedOrders

        Dim drSpotlessProcessedOrders As clsRalbetoDrSpotlessProcessedOrders = Nothing

        Try

            Dim lstWhere As New List(Of String)
            Dim strSql As String = _
                "SELECT " & _
                    "[SpotlessID], " & _
                    "[PayloadID], " & _
                    "[OrderID], " & _
                    "[BuyerOrderID], " & _
                    "[SpotlessOrderID], " & _
                    "[From_SpotlessBranchID], " & _
                    "[From_SupplierCustNo], " & _
                    "[From_MincomAxis], " & _
                    "[To_SpotlessSAPSupplierID], " & _
                    "[To_SpotlessSupplierID], " & _
                    "[To_MincomAxis], " & _
                    "[Sender_SpotlessBranchID], " & _
                    "[Sender_MincomAxisTPID], " & _
                    "[Sender_UserAgent], " & _
                    "[Created] " & _
                  "FROM [SpotlessProcessedOrders]"
            Dim sp As SqlParameter

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If Not Regex.IsMatch(sp.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & sp.ParameterName)
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A VarChar parameter whose Value is DBNull gets "=", while any String
                ' value gets LIKE.
                If TypeOf sp.Value Is String Then
                    ' The value is the pattern, so "@OrderID" with value "AB%" gives "[OrderID]
                    ' LIKE @OrderID" and matches order IDs starting with AB. A literal % or _
                    ' inside the value still acts as a wildcard, and a string with neither behaves
                    ' much like equality.
                    lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    ' Numbers, dates, Guids and other non-string values are compared exactly, as
                    ' in the non-LIKE methods.
                    lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        Using dtSpotlessProcessedOrders As New clsRalbetoDtSpotlessProcessedOrders
                            sqlDataAdapter.Fill(dtSpotlessProcessedOrders)

                            If dtSpotlessProcessedOrders.Rows.Count > 0 Then

                                ' The first row is taken even when the pattern matches several,
                                ' and which row comes first is left to the server.
                                drSpotlessProcessedOrders = dtSpotlessProcessedOrders.Rows(0)

                            End If
                        End Using
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch tx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)

        End Try

        Return drSpotlessProcessedOrders

    End Function

    Friend Shared Function GetDataRow(ByVal guidSpotlessOrderID As Guid) As clsRalbetoDrSpotlessProcessedOrders

        Dim drSpotlessProcessedOrders As clsRalbetoDrSpotlessProcessedOrders = Nothing

        Try

            Dim strSql As String = _
                "SELECT " & _
                    "[SpotlessID], " & _
                    "[PayloadID], " & _
                    "[OrderID], " & _
                    "[BuyerOrderID], " & _
                    "[SpotlessOrderID], " & _
                    "[From_SpotlessBranchID], " & _
                    "[From_SupplierCustNo], " & _
                    "[From_MincomAxis], " & _
                    "[To_SpotlessSAPSupplierID], " & _
                    "[To_SpotlessSupplierID], " & _
                    "[To_MincomAxis], " & _
                    "[Sender_SpotlessBranchID], " & _
                    "[Sender_MincomAxisTPID], " & _
                    "[Sender_UserAgent], " & _
                    "[Created] " & _
                  "FROM [SpotlessProcessedOrders] " & _
                  "WHERE [SpotlessOrderID] = @SpotlessOrderID"

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15
                    ' AddWithValue infers a uniqueidentifier parameter from the Guid argument; its
                    ' name must match the placeholder in the fixed WHERE text above.
                    sqlCommand.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        Using dtSpotlessProcessedOrders As New clsRalbetoDtSpotlessProcessedOrders
                            sqlDataAdapter.Fill(dtSpotlessProcessedOrders)

                            If dtSpotlessProcessedOrders.Rows.Count > 0 Then

                                drSpotlessProcessedOrders = dtSpotlessProcessedOrders.Rows(0)

                            End If
                        End Using
                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch tx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)

        End Try

        Return drSpotlessProcessedOrders

    End Function

#End Region

#Region " GetDataTable "

    ''' <summary>
    ''' Returns every row of the table in a new typed table, in the order the server sends them.
    ''' Zero rows give an empty table, not Nothing. The caller owns the returned table and is
    ''' responsible for disposing it.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtSpotlessProcessedOrders

        Dim dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        Try

            Dim strSql As String = _
                "SELECT " & _
                    "[SpotlessID], " & _
                    "[PayloadID], " & _
                    "[OrderID], " & _
                    "[BuyerOrderID], " & _
                    "[SpotlessOrderID], " & _
                    "[From_SpotlessBranchID], " & _
                    "[From_SupplierCustNo], " & _
                    "[From_MincomAxis], " & _
                    "[To_SpotlessSAPSupplierID], " & _
                    "[To_SpotlessSupplierID], " & _
                    "[To_MincomAxis], " & _
                    "[Sender_SpotlessBranchID], " & _
                    "[Sender_MincomAxisTPID], " & _
                    "[Sender_UserAgent], " & _
                    "[Created] " & _
                  "FROM [SpotlessProcessedOrders]"

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        ' Unlike in the GetDataRow methods, the table is created outside a Using
                        ' block because it is the return value; disposing it here would hand the
                        ' caller a disposed table.
                        dtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                        sqlDataAdapter.Fill(dtSpotlessProcessedOrders)

                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch tx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)

        End Try

        ' The variable is assigned only inside the Try, but every path that skips that assignment
        ' ends in a throw, so this line always returns a filled table.
        Return dtSpotlessProcessedOrders

    End Function

    ''' <summary>
    ''' Returns all rows sorted by the caller's ORDER BY text, which is validated against
    ''' SortListPattern before it is concatenated into the query.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtSpotlessProcessedOrders

        Dim dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        Try

            ' The sort text is pasted into the SQL, so only column names, each with an
            ' optional ASC or DESC, are allowed. "[Created] DESC, OrderID" passes; quotes,
            ' semicolons, dashes and parentheses are rejected. An empty string fails the
            ' pattern, and Nothing makes IsMatch throw. Both end up wrapped in the
            ' ApplicationException below.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

            ' The validated text is appended verbatim, so a well-formed but unknown column name
            ' gets past the check and fails on the server, arriving as the wrapped
            ' ApplicationException.
            Dim strSql As String = _
                "SELECT " & _
                    "[SpotlessID], " & _
                    "[PayloadID], " & _
                    "[OrderID], " & _
                    "[BuyerOrderID], " & _
                    "[SpotlessOrderID], " & _
                    "[From_SpotlessBranchID], " & _
                    "[From_SupplierCustNo], " & _
                    "[From_MincomAxis], " & _
                    "[To_SpotlessSAPSupplierID], " & _
                    "[To_SpotlessSupplierID], " & _
                    "[To_MincomAxis], " & _
                    "[Sender_SpotlessBranchID], " & _
                    "[Sender_MincomAxisTPID], " & _
                    "[Sender_UserAgent], " & _
                    "[Created] " & _
                  "FROM [SpotlessProcessedOrders] " & _
                  "ORDER BY " & strOrderBy

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        dtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                        sqlDataAdapter.Fill(dtSpotlessProcessedOrders)

                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch tx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)

        End Try

        Return dtSpotlessProcessedOrders

    End Function

    ''' <summary>
    ''' Table-returning counterpart of the parameterised GetDataRow: every row matching all supplied
    ''' parameters joined with AND, or the whole table when no parameters are given.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrders

        Dim dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        Try

            Dim lstWhere As New List(Of String)
            Dim strSql As String = _
                "SELECT " & _
                    "[SpotlessID], " & _
                    "[PayloadID], " & _
                    "[OrderID], " & _
                    "[BuyerOrderID], " & _
                    "[SpotlessOrderID], " & _
                    "[From_SpotlessBranchID], " & _
                    "[From_SupplierCustNo], " & _
                    "[From_MincomAxis], " & _
                    "[To_SpotlessSAPSupplierID], " & _
                    "[To_SpotlessSupplierID], " & _
                    "[To_MincomAxis], " & _
                    "[Sender_SpotlessBranchID], " & _
                    "[Sender_MincomAxisTPID], " & _
                    "[Sender_UserAgent], " & _
                    "[Created] " & _
                  "FROM [SpotlessProcessedOrders]"
            Dim sp As SqlParameter

            ' Each name is checked before its condition is added, so a single bad name stops the
            ' call before a connection is opened.
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If Not Regex.IsMatch(sp.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & sp.ParameterName)
                lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15
                    ' As in the row version, these SqlParameter objects join this command's
                    ' collection and cannot be passed again to another call.
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        dtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                        sqlDataAdapter.Fill(dtSpotlessProcessedOrders)

                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch tx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)

        End Try

        Return dtSpotlessProcessedOrders

    End Function

    ''' <summary>
    ''' Combines the equality filter of the parameterised GetDataTable with a validated ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrders

        Dim dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        Try

            Dim lstWhere As New List(Of String)
            Dim strSql As String = _
                "SELECT " & _
                    "[SpotlessID], " & _
                    "[PayloadID], " & _
                    "[OrderID], " & _
                    "[BuyerOrderID], " & _
                    "[SpotlessOrderID], " & _
                    "[From_SpotlessBranchID], " & _
                    "[From_SupplierCustNo], " & _
                    "[From_MincomAxis], " & _
                    "[To_SpotlessSAPSupplierID], " & _
                    "[To_SpotlessSupplierID], " & _
                    "[To_MincomAxis], " & _
                    "[Sender_SpotlessBranchID], " & _
                    "[Sender_MincomAxisTPID], " & _
                    "[Sender_UserAgent], " & _
                    "[Created] " & _
                  "FROM [SpotlessProcessedOrders]"
            Dim sp As SqlParameter

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If Not Regex.IsMatch(sp.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & sp.ParameterName)
                lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            ' SQL requires WHERE before ORDER BY, so the filter is appended first and the sort
            ' last.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Validation comes after the filter is built but still before any connection is
            ' opened, so a bad sort text and a bad parameter name both fail without touching the
            ' database.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' With "@OrderID" and sort "[Created] DESC" the text ends "WHERE [OrderID] = @OrderID
            ' ORDER BY [Created] DESC".
            strSql &= " ORDER BY " & strOrderBy

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        dtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                        sqlDataAdapter.Fill(dtSpotlessProcessedOrders)

                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch tx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)

        End Try

        Return dtSpotlessProcessedOrders

    End Function

    ''' <summary>
    ''' Table-returning counterpart of GetDataRowLike: string values act as LIKE patterns, other
    ''' values must match exactly, and every condition must hold.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrders

        Dim dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        Try

            Dim lstWhere As New List(Of String)
            Dim strSql As String = _
                "SELECT " & _
                    "[SpotlessID], " & _
                    "[PayloadID], " & _
                    "[OrderID], " & _
                    "[BuyerOrderID], " & _
                    "[SpotlessOrderID], " & _
                    "[From_SpotlessBranchID], " & _
                    "[From_SupplierCustNo], " & _
                    "[From_MincomAxis], " & _
                    "[To_SpotlessSAPSupplierID], " & _
                    "[To_SpotlessSupplierID], " & _
                    "[To_MincomAxis], " & _
                    "[Sender_SpotlessBranchID], " & _
                    "[Sender_MincomAxisTPID], " & _
                    "[Sender_UserAgent], " & _
                    "[Created] " & _
                  "FROM [SpotlessProcessedOrders]"
            Dim sp As SqlParameter

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If Not Regex.IsMatch(sp.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & sp.ParameterName)
                ' "@OrderID" = "A%" together with "@Created" holding a DateTime gives "WHERE
                ' [OrderID] LIKE @OrderID AND [Created] = @Created".
                If TypeOf sp.Value Is String Then
                    lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        dtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                        ' An empty result is an empty table, never Nothing.
                        sqlDataAdapter.Fill(dtSpotlessProcessedOrders)

                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch tx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)

        End Try

        Return dtSpotlessProcessedOrders

    End Function

    ''' <summary>
    ''' Applies the same filtering as GetDataTableLike and appends the validated sort after the
    ''' WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpotlessProcessedOrders

        Dim dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        Try

            Dim lstWhere As New List(Of String)
            Dim strSql As String = _
                "SELECT " & _
                    "[SpotlessID], " & _
                    "[PayloadID], " & _
                    "[OrderID], " & _
                    "[BuyerOrderID], " & _
                    "[SpotlessOrderID], " & _
                    "[From_SpotlessBranchID], " & _
                    "[From_SupplierCustNo], " & _
                    "[From_MincomAxis], " & _
                    "[To_SpotlessSAPSupplierID], " & _
                    "[To_SpotlessSupplierID], " & _
                    "[To_MincomAxis], " & _
                    "[Sender_SpotlessBranchID], " & _
                    "[Sender_MincomAxisTPID], " & _
                    "[Sender_UserAgent], " & _
                    "[Created] " & _
                  "FROM [SpotlessProcessedOrders]"
            Dim sp As SqlParameter

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                If Not Regex.IsMatch(sp.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & sp.ParameterName)
                If TypeOf sp.Value Is String Then
                    lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' The sort applies only to the rows the filter kept. With sort "OrderID" and
            ' "@OrderID" = "A%", the order IDs starting with A come back in ascending order, since
            ' ORDER BY defaults to ascending.
            strSql &= " ORDER BY " & strOrderBy

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        dtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                        sqlDataAdapter.Fill(dtSpotlessProcessedOrders)

                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch tx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)

        End Try

        Return dtSpotlessProcessedOrders

    End Function

    Friend Shared Function GetDataTable(ByVal guidSpotlessOrderID As Guid) As clsRalbetoDtSpotlessProcessedOrders

        Dim dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        Try

            Dim strSql As String = _
                "SELECT " & _
                    "[SpotlessID], " & _
                    "[PayloadID], " & _
                    "[OrderID], " & _
                    "[BuyerOrderID], " & _
                    "[SpotlessOrderID], " & _
                    "[From_SpotlessBranchID], " & _
                    "[From_SupplierCustNo], " & _
                    "[From_MincomAxis], " & _
                    "[To_SpotlessSAPSupplierID], " & _
                    "[To_SpotlessSupplierID], " & _
                    "[To_MincomAxis], " & _
                    "[Sender_SpotlessBranchID], " & _
                    "[Sender_MincomAxisTPID], " & _
                    "[Sender_UserAgent], " & _
                    "[Created] " & _
                  "FROM [SpotlessProcessedOrders] " & _
                  "WHERE [SpotlessOrderID] = @SpotlessOrderID"

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15
                    ' The parameter name here and the placeholder in the WHERE text above must be
                    ' changed together, or the server reports an undeclared variable.
                    sqlCommand.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        dtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                        sqlDataAdapter.Fill(dtSpotlessProcessedOrders)

                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch tx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)

        End Try

        Return dtSpotlessProcessedOrders

    End Function

    ''' <summary>
    ''' Applies the same Guid filter as GetDataTable(Guid), with a validated ORDER BY. A Guid as the
    ''' second argument selects this overload, while SqlParameter arguments select the ParamArray
    ''' overload.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidSpotlessOrderID As Guid) As clsRalbetoDtSpotlessProcessedOrders

        Dim dtSpotlessProcessedOrders As clsRalbetoDtSpotlessProcessedOrders

        Try

            ' Checked before the SQL is built, so a rejected sort text never reaches the
            ' connection.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

            Dim strSql As String = _
                "SELECT " & _
                    "[SpotlessID], " & _
                    "[PayloadID], " & _
                    "[OrderID], " & _
                    "[BuyerOrderID], " & _
                    "[SpotlessOrderID], " & _
                    "[From_SpotlessBranchID], " & _
                    "[From_SupplierCustNo], " & _
                    "[From_MincomAxis], " & _
                    "[To_SpotlessSAPSupplierID], " & _
                    "[To_SpotlessSupplierID], " & _
                    "[To_MincomAxis], " & _
                    "[Sender_SpotlessBranchID], " & _
                    "[Sender_MincomAxisTPID], " & _
                    "[Sender_UserAgent], " & _
                    "[Created] " & _
                  "FROM [SpotlessProcessedOrders] " & _
                  "WHERE [SpotlessOrderID] = @SpotlessOrderID " & _
                  "ORDER BY " & strOrderBy

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSql, sqlConnection)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)

                        dtSpotlessProcessedOrders = New clsRalbetoDtSpotlessProcessedOrders
                        sqlDataAdapter.Fill(dtSpotlessProcessedOrders)

                    End Using
                End Using

                sqlConnection.Close()
            End Using

        Catch tx As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)

        End Try

        Return dtSpotlessProcessedOrders

    End Function

#End Region

End Class
