' Reads rows of the DeliveryDetails table into typed data sets, typed data tables or single typed
' rows, either on a bare connection or inside a transaction the caller already holds. Every method
' selects the same seven columns. Some methods filter on the DeliveryID and OrderID pair, and
' others build a WHERE clause from caller-supplied SqlParameters whose names also serve as column
' names. The Sort variants append an ORDER BY built by CheckOrderBy, and the Like variants compare
' string values with LIKE. Every failure except a thread abort reaches the caller as an
' ApplicationException that wraps the original.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbDeliveryDetails

#Region "Methods - Get data set"

#Region "Sorting and limiting"

    ''' <summary>
    ''' Returns a data set filtered by any mix of caller-supplied parameters and sorted by
    ''' strOrderBy. Each parameter name, minus its '@', is used as the column name. A parameter
    ''' whose Value is a String is matched with LIKE, so '%' and '_' in the value act as wildcards,
    ''' and any other value is matched with =.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryDetails
        Try
            ' Build the SQL command
            Dim lstParts As New List(Of String)
            ' Each method repeats this seven-column list in its own SQL text, so a schema change
            ' has to be made in every method of the class.
            Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], " & _
                "[DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
            ' A parameter's name becomes part of the SQL text and its value stays bound, so only
            ' the names need checking before they are spliced in.
            For Each spParam As SqlParameter In aspParams
                ' This test runs inside the Try, so its ApplicationException reaches the caller
                ' wrapped in a second ApplicationException with the outer message prefix.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & spParam.ParameterName)
                ' Rejects names that do not match ^@\w+$, such as '@Order ID' or '@X];DROP'. This
                ' keeps the bracketed column name below from closing early or carrying extra SQL.
                CheckParameterName(spParam.ParameterName)
                ' Only the runtime type of Value is tested, so a numeric value of 5 yields '=',
                ' while the string "5" yields 'LIKE' and is compared as a pattern.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends, but CheckParameterName has already limited
                    ' the name to one leading '@'. For example, '@DeliveryInstructions' becomes
                    ' '[DeliveryInstructions] LIKE @DeliveryInstructions'.
                    lstParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters no WHERE clause is added, so every row is read. With '@OrderID'=5
            ' and '@DeliveryInstructions'="Rear%", the clause becomes ' WHERE [OrderID] = @OrderID
            ' AND [DeliveryInstructions] LIKE @DeliveryInstructions'.
            If lstParts.Count > 0 Then strSQL &= " WHERE " & Join(lstParts.ToArray, " AND ")
            ' The ORDER BY is appended after the WHERE clause, as SQL requires. The sort text goes
            ' through CheckOrderBy rather than being joined to the SQL directly.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' Timeout is in seconds. A query that runs longer raises a SqlException, which the
                ' Catch below wraps.
                cmdToExecute.CommandTimeout = 15
                ' The caller's own parameter objects are added to this command. A SqlParameter can
                ' belong to only one parameter collection, so the same instances cannot be passed
                ' to a later call.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Fill a data table with records from database
                Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsRecords As New clsRalbetoDsDeliveryDetails
                    ' Fill opens the connection when it is closed and returns it to closed
                    ' afterwards, so the caller may pass either an open or a closed connection.
                    ' Rows go into the data set's table named DeliveryDetails.
                    adpFill.Fill(dsRecords, "DeliveryDetails")
                    ' The result is assigned through the function name. Any exception skips this
                    ' assignment and leaves through the Catch blocks, so a data set is returned
                    ' only after a successful Fill.
                    GetDataSetLikeSort = dsRecords
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not turned into an ApplicationException by
            ' the general handler below.
            Throw
        Catch Ex As Exception
            ' The original exception is kept as InnerException, and its message is added to the
            ' text, so SQL errors stay visible to the caller.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: Error retrieving data from table " & """DeliveryDetails"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set holding the rows that match both DeliveryID and OrderID. No row count is
    ''' enforced, so the table may hold zero, one or several rows.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intDeliveryID As Integer, ByVal intOrderID As Integer) As clsRalbetoDsDeliveryDetails
        Try
            Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], " & _
                "[DeliveryDetailsID], [Updated] FROM [DeliveryDetails] WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 15
                ' AddWithValue infers an Int parameter type from the Integer argument. The two
                ' values are bound, never spliced into the SQL text.
                cmdToExecute.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                cmdToExecute.Parameters.AddWithValue("@OrderID", intOrderID)

                ' Fill a data table with records from database
                Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsRecords As New clsRalbetoDsDeliveryDetails
                    adpFill.Fill(dsRecords, "DeliveryDetails")
                    GetDataSet = dsRecords
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: Error retrieving data from table " & """DeliveryDetails"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Same filter as GetDataSet, with an ORDER BY from CheckOrderBy appended directly after the
    ''' fixed WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intDeliveryID As Integer, ByVal intOrderID As Integer) As clsRalbetoDsDeliveryDetails
        Try
            Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], " & _
                "[DeliveryDetailsID], [Updated] FROM [DeliveryDetails] WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID ORDER BY " & CheckOrderBy(strOrderBy)
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                cmdToExecute.Parameters.AddWithValue("@OrderID", intOrderID)

                ' Fill a data table with records from database
                Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsRecords As New clsRalbetoDsDeliveryDetails
                    adpFill.Fill(dsRecords, "DeliveryDetails")
                    GetDataSetSort = dsRecords
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataSet: Error retrieving data from table " & """DeliveryDetails"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Runs the same DeliveryID and OrderID query as GetDataSet and returns the whole data set. A
    ''' caller that expects one record has to check the row count itself, because an empty table is
    ''' returned when nothing matches.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intDeliveryID As Integer, ByVal intOrderID As Integer) As clsRalbetoDsDeliveryDetails
        Try
            Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], " & _
                "[DeliveryDetailsID], [Updated] FROM [DeliveryDetails] WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                cmdToExecute.Parameters.AddWithValue("@OrderID", intOrderID)

                ' Fill a data table with records from database
                Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsRecords As New clsRalbetoDsDeliveryDetails
                    adpFill.Fill(dsRecords, "DeliveryDetails")
                    GetRecord = dsRecords
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetRecord: Error retrieving data from table " & """DeliveryDetails"": " & Ex.Message, Ex)
        End Try
    End Function
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryDetails
        Try
            ' Build the SQL command
            Dim lstParts As New List(Of String)
            Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], " & _
                "[DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & spParam.ParameterName)
                CheckParameterName(spParam.ParameterName)
                ' For example, '@OrderID' with value 7 produces '[OrderID] = @OrderID'.
                lstParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause, and every row of the table is returned.
            If lstParts.Count > 0 Then strSQL &= " WHERE " & Join(lstParts.ToArray, " AND ")

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Fill a data table with records from database
                Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsRecords As New clsRalbetoDsDeliveryDetails
                    adpFill.Fill(dsRecords, "DeliveryDetails")
                    GetRecord = dsRecords
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetRecord: Error retrieving data from table " & """DeliveryDetails"": " & Ex.Message, Ex)
        End Try
    End Function
    ''' <summary>
    ''' Same LIKE-or-equals filter as GetDataSetLikeSort, without the ORDER BY, so row order is
    ''' whatever the server returns.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeliveryDetails
        Try
            ' Build the SQL command
            Dim lstParts As New List(Of String)
            Dim strSQL As String = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], " & _
                "[DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & "Parameter: " & spParam.ParameterName)
                CheckParameterName(spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' A string value without wildcards, such as "Urgent", still matches only the
                    ' exact text under LIKE, apart from trailing spaces, which LIKE treats as
                    ' significant and = ignores.
                    lstParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParts.Count > 0 Then strSQL &= " WHERE " & Join(lstParts.ToArray, " AND ")

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Fill a data table with records from database
                Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dsRecords As New clsRalbetoDsDeliveryDetails
                    adpFill.Fill(dsRecords, "DeliveryDetails")
                    GetRecordLike = dsRecords
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetRecord: Error retrieving data from table " & """DeliveryDetails"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region

#Region "Methods - Get data row"

    ''' <summary>
    ''' Returns the first row of an unfiltered, unsorted read, or Nothing when the table is empty.
    ''' Without ORDER BY, SQL does not define which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) As clsRalbetoDbDeliveryDetails.clsRalbetoDrDeliveryDetails
    ' Stays Nothing unless a row is found, which is how callers tell "no record" from a result.
    Dim drfrDataRow As clsRalbetoDbDeliveryDetails.clsRalbetoDrDeliveryDetails = Nothing

        Try
            Dim strSQL As String = _
                "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], " & _
                    "[DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"

            ' Passing the transaction lets this read run on a connection that has a pending local
            ' transaction. SqlCommand refuses to execute on such a connection unless its
            ' Transaction is set to that transaction.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15

                ' Fill a data table with records from database
                Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Using dtDetails As New clsRalbetoDtDeliveryDetails
                        ' Filling the typed table directly lets its rows be cast to
                        ' clsRalbetoDrDeliveryDetails below.
                        adpFill.Fill(dtDetails)

                        ' Only the first row is taken, so any further rows that were read are
                        ' ignored.
                        If dtDetails.Rows.Count > 0 Then
                            ' The cast succeeds because the typed table creates
                            ' clsRalbetoDrDeliveryDetails rows when it is filled.
                            drfrDataRow = DirectCast(dtDetails.Rows(0), clsRalbetoDrDeliveryDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryDetails.GetDataRow: Error retrieving data from table " & _
                """DeliveryDetails"": " & Ex.Message, Ex)
        End Try

        ' The return follows the Try block, so the result is Nothing when no row was read, and a
        ' failure never reaches this line.
        Return drfrDataRow
    End Function
    ''' <summary>
    ''' Transactional read filtered by equality on every supplied parameter. Returns the first
    ''' matching row, or Nothing when nothing matches or no row exists.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDbDeliveryDetails.clsRalbetoDrDeliveryDetails
    Dim drfrDataRow As clsRalbetoDbDeliveryDetails.clsRalbetoDrDeliveryDetails = Nothing

        Try
            ' Build the SQL command
            Dim strSQL As String = _
                "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], " & _
                    "[DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
            Dim lstParts As New List(Of String)
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                CheckParameterName(spParam.ParameterName)
                ' Each value is compared with =, so a string such as "Rear%" must match exactly;
                ' the Like variant below is the one that treats it as a pattern.
                lstParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters this reads the whole table and returns its first row, as the
            ' parameterless overload does.
            If lstParts.Count > 0 Then strSQL &= " WHERE " & Join(lstParts.ToArray, " AND ")

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15
                ' The transaction was set on the command above, so the query and its bound
                ' parameters run inside the caller's transaction.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Fill a data table with records from database
                Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Using dtDetails As New clsRalbetoDtDeliveryDetails
                        adpFill.Fill(dtDetails)

                        If dtDetails.Rows.Count > 0 Then
                            drfrDataRow = DirectCast(dtDetails.Rows(0), clsRalbetoDrDeliveryDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryDetails.GetDataRow: Error retrieving data from table " & _
                """DeliveryDetails"": " & Ex.Message, Ex)
        End Try

        Return drfrDataRow
    End Function
    ''' <summary>
    ''' Transactional first-row read that uses LIKE for string-valued parameters and = for all
    ''' others, as GetDataSetLikeSort does.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDbDeliveryDetails.clsRalbetoDrDeliveryDetails
    Dim drfrDataRow As clsRalbetoDbDeliveryDetails.clsRalbetoDrDeliveryDetails = Nothing

        Try
            ' Build the SQL command
            Dim strSQL As String = _
                "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], " & _
                    "[DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
            Dim lstParts As New List(Of String)
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                CheckParameterName(spParam.ParameterName)
                ' For example, '@OrderID'=3 and '@DeliveryInstructions'="%gate%" produce
                ' '[OrderID] = @OrderID AND [DeliveryInstructions] LIKE @DeliveryInstructions'.
                If TypeOf spParam.Value Is String Then
                    lstParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParts.Count > 0 Then strSQL &= " WHERE " & Join(lstParts.ToArray, " AND ")

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Fill a data table with records from database
                Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Using dtDetails As New clsRalbetoDtDeliveryDetails
                        adpFill.Fill(dtDetails)

                        If dtDetails.Rows.Count > 0 Then
                            ' When several rows match a LIKE pattern, the one returned depends on
                            ' server order, because no ORDER BY is added.
                            drfrDataRow = DirectCast(dtDetails.Rows(0), clsRalbetoDrDeliveryDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryDetails.GetDataRow: Error retrieving data from table " & _
                """DeliveryDetails"": " & Ex.Message, Ex)
        End Try

        Return drfrDataRow
    End Function
    ''' <summary>
    ''' Transactional read of the row keyed by DeliveryID and OrderID, returning the first match or
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intDeliveryID As Integer, _
        ByVal intOrderID As Integer) As clsRalbetoDbDeliveryDetails.clsRalbetoDrDeliveryDetails
    Dim drfrDataRow As clsRalbetoDbDeliveryDetails.clsRalbetoDrDeliveryDetails = Nothing

        Try
            Dim strSQL As String = _
                "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], " & _
                    "[DeliveryDetailsID], [Updated] FROM [DeliveryDetails] WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15
                ' The values are bound as parameters, so they are never spliced into the SQL text.
                cmdToExecute.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                cmdToExecute.Parameters.AddWithValue("@OrderID", intOrderID)

                ' Fill a data table with records from database
                Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Using dtDetails As New clsRalbetoDtDeliveryDetails
                        adpFill.Fill(dtDetails)

                        If dtDetails.Rows.Count > 0 Then
                            drfrDataRow = DirectCast(dtDetails.Rows(0), clsRalbetoDrDeliveryDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryDetails.GetDataRow: Error retrieving data from table " & _
                """DeliveryDetails"": " & Ex.Message, Ex)
        End Try

        Return drfrDataRow
    End Function

#End Region

#Region "Methods - Get data table"

#Region "Sorting and limiting"

    ''' <summary>
    ''' Returns every row of DeliveryDetails as a typed table, read within the caller's transaction.
    ''' An empty table is returned when no rows exist.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) As clsRalbetoDtDeliveryDetails
        Try
            Dim strSQL As String = _
                "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], " & _
                    "[DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15

                ' Fill a data table with records from database
                Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dtRecords As New clsRalbetoDtDeliveryDetails
                    ' Fill adds rows to the new typed table directly; no data set is involved
                    ' here.
                    adpFill.Fill(dtRecords)
                    ' Unlike the row methods, the table is not disposed here; it is handed to the
                    ' caller, who owns it from this point.
                    GetDataTable = dtRecords
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table " & _
                """DeliveryDetails"": " & Ex.Message, Ex)
        End Try
    End Function
    ''' <summary>
    ''' Whole-table transactional read with an ORDER BY from CheckOrderBy. Like the other methods,
    ''' it does not check that the transaction belongs to the connection; SqlCommand raises that
    ''' error when the query runs.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) As clsRalbetoDtDeliveryDetails
        Try
            Dim strSQL As String = _
                "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], " & _
                    "[DeliveryDetailsID], [Updated] FROM [DeliveryDetails] ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15

                ' Fill a data table with records from database
                Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dtRecords As New clsRalbetoDtDeliveryDetails
                    adpFill.Fill(dtRecords)
                    GetDataTableSort = dtRecords
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table " & _
                """DeliveryDetails"": " & Ex.Message, Ex)
        End Try
    End Function
    ''' <summary>
    ''' Transactional table read filtered by equality on each supplied parameter. An empty parameter
    ''' list returns all rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtDeliveryDetails
        Try
            ' Build the SQL command
            Dim strSQL As String = _
                "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], " & _
                    "[DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
            Dim lstParts As New List(Of String)
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                CheckParameterName(spParam.ParameterName)
                ' Each clause uses the parameter's own name on both sides, so a name that is not a
                ' real column fails when the query runs, and that error is wrapped below.
                lstParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next
            If lstParts.Count > 0 Then strSQL &= " WHERE " & Join(lstParts.ToArray, " AND ")

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Fill a data table with records from database
                Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dtRecords As New clsRalbetoDtDeliveryDetails
                    adpFill.Fill(dtRecords)
                    GetDataTable = dtRecords
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table " & _
                """DeliveryDetails"": " & Ex.Message, Ex)
        End Try
    End Function
    ''' <summary>
    ''' Combines the equality filter with sorting. The WHERE clause has to be built before ORDER BY
    ''' is appended, because SQL requires that order.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtDeliveryDetails
        Try
            ' Build the SQL command
            Dim strSQL As String = _
                "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], " & _
                    "[DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
            Dim lstParts As New List(Of String)
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                CheckParameterName(spParam.ParameterName)
                lstParts.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
            Next
            If lstParts.Count > 0 Then strSQL &= " WHERE " & Join(lstParts.ToArray, " AND ")
            ' The ORDER BY is added even when there is no WHERE clause, giving 'FROM
            ' [DeliveryDetails] ORDER BY ...'.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15
                ' As in the other parameter methods, these parameter objects become attached to
                ' this command and cannot be reused in another call.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Fill a data table with records from database
                Using adpFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dtRecords As New clsRalbetoDtDeliveryDetails
                    adpFill.Fill(dtRecords)
                    GetDataTableSort = dtRecords
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table " & _
                """DeliveryDetails"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region

#End Region

#Region "Methods - Validation"

    ' Parameter names are used as column names, so only plain names are allowed
    Private Shared Sub CheckParameterName(ByVal strParameterName As String)
        ' The pattern needs '@' followed by one or more letters, digits or underscores, for
        ' example '@Delivery_ID'. Spaces, brackets, dots and an empty name after '@' are all
        ' rejected. \w also accepts non-ASCII letters.
        If Not Regex.IsMatch(strParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. " & _
            "Parameter: " & strParameterName)
    End Sub

#End Region

End Class
