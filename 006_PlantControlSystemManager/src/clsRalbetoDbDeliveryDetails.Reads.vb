' Reads rows of the DeliveryDetails table into typed ADO.NET containers: a typed DataTable, a
' typed DataSet or a single typed row. Each method builds a SELECT over the same seven columns. It
' may add a WHERE clause, either the fixed DeliveryID/OrderID pair or one built from caller
' SqlParameters by equality or LIKE, and may add an ORDER BY from CheckOrderBy. It then runs the
' query through a SqlDataAdapter with a 15-second timeout. The GetDataRow overloads run on a
' connection the caller owns; every other method opens and disposes its own from the Connection
' class's connection string. Any failure other than ThreadAbortException is rethrown as an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbDeliveryDetails

#Region " Methods: GetDataTable "

    ''' <summary>
    ''' GetDataTable: Returns a record set in a Data Table from the table or view: DeliveryDetails
    ''' </summary>
    ''' <returns>Table: clsRalbetoDtDeliveryDetails</returns>
    Friend Shared Function GetDataTable(ByVal intDeliveryID As Int32, ByVal intOrderID As Int32) As clsRalbetoDtDeliveryDetails

        ' Looks up the rows matching one DeliveryID and OrderID pair and returns them in a new
        ' typed DataTable. When nothing matches, the table comes back empty, not Nothing, so
        ' callers test Rows.Count rather than comparing with Nothing.
        Try
            ' Both key values reach the server as parameters, so this text is the same on every
            ' call. The column list is identical in every query of this class, so each method
            ' fills the same typed columns.
            Dim strSql As String = "SELECT " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryPriority], " & _
                "[DeliveryInstructions], " & _
                "[Uploaded], " & _
                "[DeliveryDetailsID], " & _
                "[Updated] " & _
                "FROM [DeliveryDetails] " & _
                "WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

            ' The Using block disposes the connection on every exit, including when Fill throws
            ' and the catch below rethrows.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                ' Opening here means an unreachable server or a bad connection string fails at
                ' this step, and that failure is wrapped by the general catch like any query
                ' error.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    ' Each execution may run for fifteen seconds. A longer query raises a
                    ' SqlException, which the general catch turns into an ApplicationException.
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.Int from the Int32 argument, so the
                    ' placeholder names here must match those written in the WHERE text exactly.
                    scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                    scCommand.Parameters.AddWithValue("@OrderID", intOrderID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        ' Assigning to the function name sets the return value. A new typed table
                        ' is created on each call, so no two callers share a result.
                        GetDataTable = New clsRalbetoDtDeliveryDetails()
                        ' Fill adds each returned row to the typed table, matching columns by
                        ' name; with no match it adds nothing and the table stays empty.
                        sdaAdapter.Fill(GetDataTable)

                    End Using

                End Using

                ' Close runs only on the success path; End Using still releases the connection
                ' when an exception leaves the block early.
                scConnection.Close()

            End Using

        Catch Ex As Threading.ThreadAbortException

            ' ThreadAbortException is rethrown unchanged so a thread abort is not reported as a
            ' data error. This catch must stay above the general Exception catch, which would
            ' otherwise take it first.
            Throw

        Catch Ex As Exception

            ' Wraps any other failure, such as a connection, timeout or SQL error, with the table
            ' name in the message, and passes the original as InnerException so its stack trace
            ' survives.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table ""DeliveryDetails"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' GetDataTableSort: Returns a sorted record set in a Data Table from the table or view: DeliveryDetails
    ''' </summary>
    ''' <returns>Table: clsRalbetoDtDeliveryDetails</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intDeliveryID As Int32, ByVal intOrderID As Int32) As clsRalbetoDtDeliveryDetails

        ' Performs the same key lookup as GetDataTable, but the rows arrive ordered by whatever
        ' CheckOrderBy returns for strOrderBy.
        Try
            ' The ORDER BY text is concatenated into the statement rather than bound as a
            ' parameter, because SQL Server does not accept column names as parameters. Whatever
            ' CheckOrderBy returns becomes part of the SQL text as it stands.
            Dim strSql As String = "SELECT " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryPriority], " & _
                "[DeliveryInstructions], " & _
                "[Uploaded], " & _
                "[DeliveryDetailsID], " & _
                "[Updated] " & _
                "FROM [DeliveryDetails] " & _
                "WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                    scCommand.Parameters.AddWithValue("@OrderID", intOrderID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetDataTableSort = New clsRalbetoDtDeliveryDetails()
                        ' Fill adds rows in the sequence the server returns them, so the typed
                        ' table's row order reflects the ORDER BY.
                        sdaAdapter.Fill(GetDataTableSort)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch Ex As Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table ""DeliveryDetails"": " & Ex.Message, Ex)

        End Try

    End Function

#End Region

#Region " Methods: GetDataSet "

#Region " Select All "

    ''' <summary>
    ''' GetDataSet: Returns a record set in a Data Set from the table or view: DeliveryDetails
    ''' </summary>
    ''' <returns>Table: clsRalbetoDsDeliveryDetails</returns>
    Friend Shared Function GetDataSet() As clsRalbetoDsDeliveryDetails

        ' Returns every row of DeliveryDetails, unfiltered and unsorted, in a new typed DataSet.
        Try
            Dim strSql As String = "SELECT " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryPriority], " & _
                "[DeliveryInstructions], " & _
                "[Uploaded], " & _
                "[DeliveryDetailsID], " & _
                "[Updated] " & _
                "FROM [DeliveryDetails]"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetDataSet = New clsRalbetoDsDeliveryDetails()
                        ' The name "DeliveryDetails" maps the result onto the DataSet table of
                        ' that name. If the typed DataSet had no such table, Fill would create a
                        ' plain one under that name.
                        sdaAdapter.Fill(GetDataSet, "DeliveryDetails")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch Ex As Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: Error retrieving data from table ""DeliveryDetails"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' GetDataSetSort: Returns a sorted record set in a Data Set from the table or view: DeliveryDetails
    ''' </summary>
    ''' <returns>Table: clsRalbetoDsDeliveryDetails</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsDeliveryDetails

        ' Returns all rows ordered by the CheckOrderBy result. With no WHERE, the ORDER BY follows
        ' FROM directly.
        Try
            Dim strSql As String = "SELECT " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryPriority], " & _
                "[DeliveryInstructions], " & _
                "[Uploaded], " & _
                "[DeliveryDetailsID], " & _
                "[Updated] " & _
                "FROM [DeliveryDetails] ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetDataSetSort = New clsRalbetoDsDeliveryDetails()
                        ' Rows go into the DataSet's DeliveryDetails table in server order, as
                        ' sorted by the ORDER BY.
                        sdaAdapter.Fill(GetDataSetSort, "DeliveryDetails")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch Ex As Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: Error retrieving data from table ""DeliveryDetails"": " & Ex.Message, Ex)

        End Try

    End Function

#End Region

#Region " Select with Parameter(s) "

    ''' <summary>
    ''' GetDataSet: Returns a record set in a Data Set from the table or view: DeliveryDetails
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects used to filter.</param>
    ''' <returns>Table: clsRalbetoDsDeliveryDetails</returns>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryDetails

        ' Builds the WHERE clause from the caller's parameters. Each parameter name, stripped of
        ' its @, is used as a column name and compared for equality, and all conditions are joined
        ' with AND.
        Try

            ' Build list of query parameters
            Dim lstParams As New List(Of String), strSql As String

            ' Build SQL Select statement including parameters
            strSql = "SELECT " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryPriority], " & _
                "[DeliveryInstructions], " & _
                "[Uploaded], " & _
                "[DeliveryDetailsID], " & _
                "[Updated] " & _
                "FROM [DeliveryDetails]"

            ' Add parameters to SQL Select statement
            For Each spParam As SqlParameter In aspParams
                ' The leading @ is required because the same name serves both as the placeholder
                ' in the SQL and, once trimmed, as the column name; a name without it is refused
                ' before any connection is opened.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips @ from both ends, so @OrderID gives [OrderID] = @OrderID. The name
                ' must match a DeliveryDetails column or the server reports an invalid column. A
                ' value of DBNull.Value yields a comparison with NULL, which matches no row under
                ' default ANSI_NULLS.
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Example: parameters @DeliveryID = 5 and @OrderID = 12 produce WHERE [DeliveryID] =
            ' @DeliveryID AND [OrderID] = @OrderID. Calling with no parameters leaves the WHERE
            ' off and returns every row.
            If lstParams.Count > 0 Then strSql += " WHERE " & Join(lstParams.ToArray(), " AND ")

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    ' AddRange attaches the caller's own SqlParameter objects. A SqlParameter may
                    ' belong to only one command's collection, and disposing the command does not
                    ' detach it. Passing the same objects to a second call therefore raises an
                    ' ArgumentException, which the catch below wraps, so each call needs new
                    ' parameter objects.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetDataSet = New clsRalbetoDsDeliveryDetails()
                        ' With no matching row, the DeliveryDetails table of the returned DataSet
                        ' is empty rather than missing.
                        sdaAdapter.Fill(GetDataSet, "DeliveryDetails")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch Ex As Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: Error retrieving data from table ""DeliveryDetails"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' GetDataSetSort: Returns a sorted record set in a Data Set from the table or view: DeliveryDetails
    ''' </summary>
    ''' <param name="strOrderBy">Column name(s) to sort by.</param>
    ''' <param name="aspParams">Array of SqlParameter objects used to filter.</param>
    ''' <returns>Table: clsRalbetoDsDeliveryDetails</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryDetails

        ' Runs the same filtered query as the parameter overload of GetDataSet, then sorts the
        ' result with the CheckOrderBy text.
        Try

            ' Build list of query parameters
            Dim lstParams As New List(Of String), strSql As String

            ' Build SQL Select statement including parameters
            strSql = "SELECT " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryPriority], " & _
                "[DeliveryInstructions], " & _
                "[Uploaded], " & _
                "[DeliveryDetailsID], " & _
                "[Updated] " & _
                "FROM [DeliveryDetails]"

            ' Add parameters to SQL Select statement
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE must be appended before the ORDER BY that follows it; the other order is
            ' not valid SQL.
            If lstParams.Count > 0 Then strSql += " WHERE " & Join(lstParams.ToArray(), " AND ")

            ' Add sort parameter to SQL Select statement
            strSql += " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    ' The same one-collection rule for parameter objects applies here as in the
                    ' unsorted overload.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetDataSetSort = New clsRalbetoDsDeliveryDetails()
                        sdaAdapter.Fill(GetDataSetSort, "DeliveryDetails")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch Ex As Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: Error retrieving data from table ""DeliveryDetails"": " & Ex.Message, Ex)

        End Try

    End Function


#End Region

#Region " Select with Parameter(s) for LIKE "

    ''' <summary>
    ''' GetDataSet: Returns a record set in a Data Set from the table or view: DeliveryDetails
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects used to filter.</param>
    ''' <returns>Table: clsRalbetoDsDeliveryDetails</returns>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryDetails

        ' Works like the parameter overload of GetDataSet, except that string-valued parameters
        ' are matched with LIKE so callers can pass SQL wildcards; all other values still use
        ' equality.
        Try

            ' Build list of query parameters
            Dim lstParams As New List(Of String), strSql As String

            ' Build SQL Select statement including parameters
            strSql = "SELECT " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryPriority], " & _
                "[DeliveryInstructions], " & _
                "[Uploaded], " & _
                "[DeliveryDetailsID], " & _
                "[Updated] " & _
                "FROM [DeliveryDetails]"

            ' Add parameters to SQL Select statement
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice rests on the runtime type of Value. A String gives LIKE; anything
                ' else, including a boxed number, DBNull.Value or Nothing, gives =.
                If TypeOf (spParam.Value) Is String Then
                    ' The caller supplies any wildcards. A value of AB% matches entries starting
                    ' with AB, a value without % or _ behaves as an equality test, and any % or _
                    ' inside the value act as wildcards.
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Example: @DeliveryInstructions = "%gate%" and @OrderID = 12 give WHERE
            ' [DeliveryInstructions] LIKE @DeliveryInstructions AND [OrderID] = @OrderID.
            If lstParams.Count > 0 Then strSql += " WHERE " & Join(lstParams.ToArray(), " AND ")

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    ' The parameter values are bound exactly as given; nothing here adds or
                    ' escapes wildcard characters.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetDataSetLike = New clsRalbetoDsDeliveryDetails()
                        sdaAdapter.Fill(GetDataSetLike, "DeliveryDetails")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch Ex As Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: Error retrieving data from table ""DeliveryDetails"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' GetDataSetLikeSort: Returns a sorted record set in a Data Set from the table or view: DeliveryDetails
    ''' </summary>
    ''' <param name="strOrderBy">Column name(s) to sort by.</param>
    ''' <param name="aspParams">Array of SqlParameter objects used to filter.</param>
    ''' <returns>Table: clsRalbetoDsDeliveryDetails</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryDetails

        ' Combines the LIKE filtering rules of GetDataSetLike with an ORDER BY taken from
        ' CheckOrderBy.
        Try

            ' Build list of query parameters
            Dim lstParams As New List(Of String), strSql As String

            ' Build SQL Select statement including parameters
            strSql = "SELECT " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryPriority], " & _
                "[DeliveryInstructions], " & _
                "[Uploaded], " & _
                "[DeliveryDetailsID], " & _
                "[Updated] " & _
                "FROM [DeliveryDetails]"

            ' Add parameters to SQL Select statement
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetDataSetLike, only a String value selects LIKE, so a numeric key passed
                ' here still filters by equality.
                If TypeOf (spParam.Value) Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' No parameters means no WHERE, so the method then returns the whole table sorted.
            If lstParams.Count > 0 Then strSql += " WHERE " & Join(lstParams.ToArray(), " AND ")

            ' Add sort parameter to SQL Select statement
            strSql += " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetDataSetLikeSort = New clsRalbetoDsDeliveryDetails()
                        sdaAdapter.Fill(GetDataSetLikeSort, "DeliveryDetails")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch Ex As Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: Error retrieving data from table ""DeliveryDetails"": " & Ex.Message, Ex)

        End Try

    End Function

#End Region

#Region " Select by Primary Key(s) "

    ''' <summary>
    ''' GetDataSet: Returns a record set in a Data Set from the table or view: DeliveryDetails
    ''' </summary>
    ''' <returns>Table: clsRalbetoDsDeliveryDetails</returns>
    Friend Shared Function GetDataSet(ByVal intDeliveryID As Int32, ByVal intOrderID As Int32) As clsRalbetoDsDeliveryDetails

        ' Runs the same key lookup as GetDataTable, but the rows land in the DeliveryDetails table
        ' of a new typed DataSet.
        Try
            Dim strSql As String = "SELECT " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryPriority], " & _
                "[DeliveryInstructions], " & _
                "[Uploaded], " & _
                "[DeliveryDetailsID], " & _
                "[Updated] " & _
                "FROM [DeliveryDetails] " & _
                "WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                    scCommand.Parameters.AddWithValue("@OrderID", intOrderID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetDataSet = New clsRalbetoDsDeliveryDetails()
                        sdaAdapter.Fill(GetDataSet, "DeliveryDetails")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch Ex As Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: Error retrieving data from table ""DeliveryDetails"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' GetDataSetSort: Returns a sorted record set in a Data Set from the table or view: DeliveryDetails
    ''' </summary>
    ''' <returns>Table: clsRalbetoDsDeliveryDetails</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intDeliveryID As Int32, ByVal intOrderID As Int32) As clsRalbetoDsDeliveryDetails

        ' Performs the key lookup into a DataSet with the CheckOrderBy result as ORDER BY. Both
        ' key columns are fixed, so the sort only affects order when several rows share the pair.
        Try
            Dim strSql As String = "SELECT " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryPriority], " & _
                "[DeliveryInstructions], " & _
                "[Uploaded], " & _
                "[DeliveryDetailsID], " & _
                "[Updated] " & _
                "FROM [DeliveryDetails] " & _
                "WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID ORDER BY " & CheckOrderBy(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                    scCommand.Parameters.AddWithValue("@OrderID", intOrderID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetDataSetSort = New clsRalbetoDsDeliveryDetails()
                        sdaAdapter.Fill(GetDataSetSort, "DeliveryDetails")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch Ex As Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: Error retrieving data from table ""DeliveryDetails"": " & Ex.Message, Ex)

        End Try

    End Function

#End Region

#End Region

#Region " Methods: GetRecord "

#Region " Select by Primary Key(s) "

    ''' <summary>
    ''' GetRecord: Returns a record set in a Data Set from the table or view: DeliveryDetails
    ''' </summary>
    ''' <returns>Table: clsRalbetoDsDeliveryDetails</returns>
    Friend Shared Function GetRecord(ByVal intDeliveryID As Int32, ByVal intOrderID As Int32) As clsRalbetoDsDeliveryDetails

        ' Runs the same key query as the key overload of GetDataSet and returns a typed DataSet.
        ' It yields every matching row, or an empty table, so callers must check the row count
        ' instead of assuming a single record.
        Try
            Dim strSql As String = "SELECT " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryPriority], " & _
                "[DeliveryInstructions], " & _
                "[Uploaded], " & _
                "[DeliveryDetailsID], " & _
                "[Updated] " & _
                "FROM [DeliveryDetails] " & _
                "WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                    scCommand.Parameters.AddWithValue("@OrderID", intOrderID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetRecord = New clsRalbetoDsDeliveryDetails()
                        ' The DataSet's DeliveryDetails table receives however many rows match the
                        ' pair, possibly none.
                        sdaAdapter.Fill(GetRecord, "DeliveryDetails")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch Ex As Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetRecord: Error retrieving data from table ""DeliveryDetails"": " & Ex.Message, Ex)

        End Try

    End Function

#End Region

#Region " Select with Parameter(s) "

    ''' <summary>
    ''' GetRecord: Returns a record set in a Data Set from the table or view: DeliveryDetails
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects used to filter.</param>
    ''' <returns>Table: clsRalbetoDsDeliveryDetails</returns>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryDetails

        ' The SQL here is identical to that of the parameter overload of GetDataSet; the result is
        ' a typed DataSet holding zero or more rows.
        Try

            ' Build list of query parameters
            Dim lstParams As New List(Of String), strSql As String

            ' Build SQL Select statement including parameters
            strSql = "SELECT " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryPriority], " & _
                "[DeliveryInstructions], " & _
                "[Uploaded], " & _
                "[DeliveryDetailsID], " & _
                "[Updated] " & _
                "FROM [DeliveryDetails]"

            ' Add parameters to SQL Select statement
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality only: a string value with % here is compared literally, unlike in
                ' GetRecordLike.
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstParams.Count > 0 Then strSql += " WHERE " & Join(lstParams.ToArray(), " AND ")

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetRecord = New clsRalbetoDsDeliveryDetails()
                        sdaAdapter.Fill(GetRecord, "DeliveryDetails")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch Ex As Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetRecord: Error retrieving data from table ""DeliveryDetails"": " & Ex.Message, Ex)

        End Try

    End Function

#End Region

#Region " Select with Parameter(s) for LIKE "

    ''' <summary>
    ''' GetRecord: Returns a record set in a Data Set from the table or view: DeliveryDetails
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameter objects used to filter.</param>
    ''' <returns>Table: clsRalbetoDsDeliveryDetails</returns>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryDetails

        ' This LIKE-aware counterpart of GetRecord uses the same string-versus-other rule as
        ' GetDataSetLike.
        Try

            ' Build list of query parameters
            Dim lstParams As New List(Of String), strSql As String

            ' Build SQL Select statement including parameters
            strSql = "SELECT " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryPriority], " & _
                "[DeliveryInstructions], " & _
                "[Uploaded], " & _
                "[DeliveryDetailsID], " & _
                "[Updated] " & _
                "FROM [DeliveryDetails]"

            ' Add parameters to SQL Select statement
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Type decides the operator, so a numeric value passed as a String would be
                ' compared with LIKE, not =.
                If TypeOf (spParam.Value) Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then strSql += " WHERE " & Join(lstParams.ToArray(), " AND ")

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)

                        GetRecordLike = New clsRalbetoDsDeliveryDetails()
                        sdaAdapter.Fill(GetRecordLike, "DeliveryDetails")

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch Ex As Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetRecord: Error retrieving data from table ""DeliveryDetails"": " & Ex.Message, Ex)

        End Try

    End Function

#End Region

#End Region

#Region " Methods: GetDataRow "

    ''' <summary>
    ''' GetDataRow: Returns the first data row from the table or view: DeliveryDetails
    ''' </summary>
    ''' <param name="scConnection">Instance of a Sql Connection object.</param>
    ''' <returns>Row: clsRalbetoDrDeliveryDetails</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrDeliveryDetails

        ' The row variable starts as Nothing, so the method returns Nothing when the query finds
        ' no row.
        Dim drRow As clsRalbetoDrDeliveryDetails = Nothing
        Try

            ' Reads the whole table but keeps only the first row returned. With no ORDER BY, which
            ' row comes first is left to the server.
            Dim strSql As String = "SELECT " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryPriority], " & _
                "[DeliveryInstructions], " & _
                "[Uploaded], " & _
                "[DeliveryDetailsID], " & _
                "[Updated] " & _
                "FROM [DeliveryDetails]"

            ' The command runs on the caller's connection, which this method never disposes; the
            ' caller owns its lifetime.
            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dt As New clsRalbetoDtDeliveryDetails()

                        ' If the connection is closed, Fill opens it and closes it again
                        ' afterwards; if it is already open, Fill leaves it open. Either way the
                        ' connection's state is the same after the call as before.
                        sdaAdapter.Fill(dt)
                        ' The CType relies on the typed table creating rows of the typed row
                        ' class; any extra rows are dropped with the temporary table.
                        If dt.Rows.Count > 0 Then drRow = CType(dt.Rows(0), clsRalbetoDrDeliveryDetails)

                    End Using

                End Using

            End Using

        Catch Ex As Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataRow: Error retrieving data from table ""DeliveryDetails"": " & Ex.Message, Ex)

        End Try

        ' Returns Nothing when the query found no row, otherwise the first row in server order.
        Return drRow

    End Function

    ''' <summary>
    ''' GetDataRow: Returns the first matching data row from the table or view: DeliveryDetails
    ''' </summary>
    ''' <param name="scConnection">Instance of a Sql Connection object.</param>
    ''' <param name="aspParams">Array of SqlParameter objects used to filter.</param>
    ''' <returns>Row: clsRalbetoDrDeliveryDetails</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrDeliveryDetails

        Dim drRow As clsRalbetoDrDeliveryDetails = Nothing
        ' Uses the same WHERE construction as the parameter overload of GetDataSet, executed on
        ' the caller's connection; only the first matching row is kept.
        Try

            ' Build list of query parameters
            Dim lstParams As New List(Of String), strSql As String

            ' Build SQL Select statement including parameters
            strSql = "SELECT " & _
                "[DeliveryID], " & _
                "[OrderID], " & _
                "[DeliveryPriority], " & _
                "[DeliveryInstructions], " & _
                "[Uploaded], " & _
                "[DeliveryDetailsID], " & _
                "[Updated] " & _
                "FROM [DeliveryDetails]"

            ' Add parameters to SQL Select statement
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' The check runs before the command touches the connection, so a bad name
                    ' costs no round trip.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstParams.Count > 0 Then strSql += " WHERE " & Join(lstParams.ToArray(), " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 15
                ' These parameter objects join this command's collection, so calling again with
                ' the same objects fails, and the outer catch wraps that error.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dt As New clsRalbetoDtDeliveryDetails()

                        sdaAdapter.Fill(dt)
                        ' More than one matching row is not treated as an error; only the first
                        ' row is kept and the rest are discarded.
                        If dt.Rows.Count > 0 Then drRow = CType(dt.Rows(0), clsRalbetoDrDeliveryDetails)

                    End Using

                End Using

            End Using

        Catch Ex As Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataRow: Error retrieving data from table ""DeliveryDetails"": " & Ex.Message, Ex)

        End Try

        ' Returns Nothing when no row matches the filter, so callers must test for Nothing before
        ' reading any column.
        Return drRow

    End Function

#End Region

#Region " Methods: Helpers "

#End Region

End Class
