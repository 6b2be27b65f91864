Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDeliveryDetails

    ''' <summary>
    ''' Loads the rows that match all given parameters by equality into dsDataSet, inside
    ''' stTransaction when one is given. If the connection is closed, the adapter opens it and
    ''' closes it again.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSql As String                        ' Holds the SQL query.
            Dim ilstParams As List(Of String)           ' Holds the list of parameter comparisons (filters) for the WHERE clause.

            ' Create a new list to store the query filters.
            ilstParams = New List(Of String)

            ' Set up the basic SELECT query.
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"

            ' Check for any parameters and them to the filter list.
            For Each spParam As SqlParameter In aspParams
                ' The name serves as both placeholder and column name, so it must start with "@".
                ' The error raised here is wrapped again by the catch below.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' "@OrderID" becomes "[OrderID] = @OrderID", so every parameter name must be a
                ' column name of DeliveryDetails. Trim removes "@" from both ends of the name.
                ilstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Check if any filters are present, and if so, add them to the SQL query.
            If ilstParams.Count > 0 Then
                ' Terms are joined with AND, so a row must match every parameter. With no
                ' parameters, all rows are loaded.
                strSql &= " WHERE " & Join(ilstParams.ToArray(), " AND ")
            End If

            ' Create the SqlCommand to run the query with.
            Using scmd As New SqlCommand(strSql, scConnection, stTransaction)
                ' The timeout is in seconds.
                scmd.CommandTimeout = 15                        ' Set the command timeout.
                ' After AddRange each parameter object belongs to this command's collection, so
                ' passing the same instance to another call raises an error.
                scmd.Parameters.AddRange(aspParams)             ' Add all the parameters from the parameter array.

                ' Create a data adapter to run the command and get the resulting DataSet.
                Using sdaAdapter As New SqlDataAdapter(scmd)
                    ' Rows are added to the DataSet table named "DeliveryDetails", which is
                    ' created if absent. Existing rows stay, and when a primary key is set, rows
                    ' with the same key are refreshed rather than duplicated.
                    sdaAdapter.Fill(dsDataSet, "DeliveryDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown unwrapped, so an abort is not turned into an ApplicationException.
            Throw
        Catch ex As Exception
            ' The inner exception keeps the original error and its stack trace.
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Works like Fill with parameters, with the rows sorted by strOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSql As String                        ' Holds the SQL query.
            Dim ilstParams As List(Of String)           ' Holds the list of parameter comparisons (filters) for the WHERE clause.

            ' Create a new list to store the query filters.
            ilstParams = New List(Of String)


            ' Set up the basic SELECT query.
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"

            ' Check for any parameters and them to the filter list.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ilstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Check if any filters are present, and if so, add them to the SQL query.
            If ilstParams.Count > 0 Then
                strSql &= " WHERE " & Join(ilstParams.ToArray(), " AND ")
            End If

            ' strOrderBy goes into the SQL text as it is, not as a parameter, so it must be a
            ' valid ORDER BY list such as "[DeliveryPriority] DESC".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the SqlCommand to run the query with.
            Using scmd As New SqlCommand(strSql, scConnection, stTransaction)
                scmd.CommandTimeout = 15                        ' Set the command timeout.
                scmd.Parameters.AddRange(aspParams)             ' Add all the parameters from the parameter array.

                ' Create a data adapter to run the command and get the resulting DataSet.
                Using sdaAdapter As New SqlDataAdapter(scmd)
                    sdaAdapter.Fill(dsDataSet, "DeliveryDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Works like Fill, but text values are matched with LIKE, so the caller supplies the
    ''' wildcards, for example through LikeParamDeliveryInstructions.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSql As String                        ' Holds the SQL query.
            Dim ilstParams As List(Of String)           ' Holds the list of parameter comparisons (filters) for the WHERE clause.

            ' Create a new list to store the query filters.
            ilstParams = New List(Of String)

            ' Set up the basic SELECT query.
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"

            ' Check for any parameters and them to the filter list.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only the runtime type of Value decides the operator. A string with no wildcard
                ' still goes through LIKE.
                If TypeOf spParam.Value Is String Then
                    ilstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ilstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Check if any filters are present, and if so, add them to the SQL query.
            If ilstParams.Count > 0 Then
                strSql &= " WHERE " & Join(ilstParams.ToArray(), " AND ")
            End If

            ' Create the SqlCommand to run the query with.
            Using scmd As New SqlCommand(strSql, scConnection, stTransaction)
                scmd.CommandTimeout = 15                        ' Set the command timeout.
                scmd.Parameters.AddRange(aspParams)             ' Add all the parameters from the parameter array.

                ' Create a data adapter to run the command and get the resulting DataSet.
                Using sdaAdapter As New SqlDataAdapter(scmd)
                    sdaAdapter.Fill(dsDataSet, "DeliveryDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Works like FillLike, with the rows sorted by strOrderBy, which follows the same rules as in
    ''' FillSort.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSql As String                        ' Holds the SQL query.
            Dim ilstParams As List(Of String)           ' Holds the list of parameter comparisons (filters) for the WHERE clause.

            ' Create a new list to store the query filters.
            ilstParams = New List(Of String)

            ' Set up the basic SELECT query.
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"

            ' Check for any parameters and them to the filter list.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ilstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ilstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Check if any filters are present, and if so, add them to the SQL query.
            If ilstParams.Count > 0 Then
                strSql &= " WHERE " & Join(ilstParams.ToArray(), " AND ")
            End If

            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the SqlCommand to run the query with.
            Using scmd As New SqlCommand(strSql, scConnection, stTransaction)
                scmd.CommandTimeout = 15                        ' Set the command timeout.
                scmd.Parameters.AddRange(aspParams)             ' Add all the parameters from the parameter array.

                ' Create a data adapter to run the command and get the resulting DataSet.
                Using sdaAdapter As New SqlDataAdapter(scmd)
                    sdaAdapter.Fill(dsDataSet, "DeliveryDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the rows with this DeliveryID and OrderID pair into dsDataSet, inside stTransaction
    ''' when one is given.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryID As Int32, ByVal intOrderID As Int32)

        Try

            Dim strSql As String        ' Holds the query.
            Const strDefaultSort As String = ""

            ' Sets the SQL query.
            strSql = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]" _
                     & " WHERE" _
                     & " [DeliveryID] = @DeliveryID AND" _
                     & " [OrderID] = @OrderID" _
                     & strDefaultSort

            ' Creates a new SQLCommand object to access the database.
            Using scmd As New SqlCommand(strSql, scConnection, stTransaction)
                scmd.CommandTimeout = 15

                ' Sets the query parameters.
                scmd.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                scmd.Parameters.AddWithValue("@OrderID", intOrderID)

                ' Create a data adapter to run the command and get the resulting DataSet.
                Using sdaAdapter As New SqlDataAdapter(scmd)
                    sdaAdapter.Fill(dsDataSet, "DeliveryDetails")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Fill: Error retrieving data from table ""DeliveryDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes by DeliveryID and OrderID on a new connection from the global connection string, so
    ''' it is not part of any caller transaction. No matching row is not an error, because the
    ''' affected row count is ignored.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intDeliveryID As Int32, ByVal intOrderID As Int32)

        Try

            Dim strSql As String        ' Holds the query.

            ' Sets the SQL query.
            strSql = "DELETE FROM [DeliveryDetails]" _
                     & " WHERE" _
                     & " [DeliveryID] = @DeliveryID AND" _
                     & " [OrderID] = @OrderID"

            Using sdbConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                sdbConnection.Open()
                ' Creates a new SQLCommand object to access the database.
                Using scmdCommand As New SqlCommand(strSql, sdbConnection)
                    scmdCommand.CommandTimeout = 15

                    ' Sets the query parameters.
                    scmdCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                    scmdCommand.Parameters.AddWithValue("@OrderID", intOrderID)

                    scmdCommand.ExecuteNonQuery()
                End Using

                sdbConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Delete: Error deleting data from table ""DeliveryDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the rows that match every given parameter. It uses its own connection, so the delete
    ''' commits on its own, apart from any caller transaction. An empty parameter list deletes the
    ''' whole table.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSql As String                        ' Holds the SQL query.
            Dim ilstParams As List(Of String)           ' Holds the list of parameter comparisons (filters) for the WHERE clause.

            ' Create a new list to store the query filters.
            ilstParams = New List(Of String)

            ' Set up the basic DELETE query.
            strSql = "DELETE FROM [DeliveryDetails]"

            ' Create the SqlCommand to run the query with.
            Using sdbConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' The connection is opened before the parameter names are checked. A bad name
                ' throws with the connection open, and the Using block still closes it.
                sdbConnection.Open()

                ' Check for any parameters and them to the filter list.
                For Each spParam As SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    ilstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next

                ' Check if any filters are present, and if so, add them to the SQL query.
                If ilstParams.Count > 0 Then
                    ' With no parameters this statement has no WHERE clause, and the delete
                    ' removes every row in the table.
                    strSql &= " WHERE " & Join(ilstParams.ToArray(), " AND ")
                End If

                Using scmd As New SqlCommand(strSql, sdbConnection)
                    scmd.CommandTimeout = 15                        ' Set the command timeout.
                    scmd.Parameters.AddRange(aspParams)             ' Add all the parameters from the parameter array.

                    scmd.ExecuteNonQuery()
                End Using

                sdbConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Delete: Error deleting data from table ""DeliveryDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open. No transaction is attached, so
    ''' if the connection has a pending transaction, SqlClient refuses to run the command.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intDeliveryID As Int32, ByVal intOrderID As Int32)

        Try

            Dim strSql As String        ' Holds the query.

            ' Sets the SQL query.
            strSql = "DELETE FROM [DeliveryDetails]" _
                     & " WHERE" _
                     & " [DeliveryID] = @DeliveryID AND" _
                     & " [OrderID] = @OrderID"

            ' Creates a new SQLCommand object to access the database.
            Using scmdCommand As New SqlCommand(strSql, scConnection)
                scmdCommand.CommandTimeout = 15

                ' Sets the query parameters.
                scmdCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                scmdCommand.Parameters.AddWithValue("@OrderID", intOrderID)

                scmdCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Delete: Error deleting data from table ""DeliveryDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the rows that match every parameter on the caller's connection, which must already
    ''' be open. With no parameters, every row in the table is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSql As String                        ' Holds the SQL query.
            Dim ilstParams As List(Of String)           ' Holds the list of parameter comparisons (filters) for the WHERE clause.

            ' Create a new list to store the query filters.
            ilstParams = New List(Of String)

            ' Set up the basic DELETE query.
            strSql = "DELETE FROM [DeliveryDetails]"

            ' Check for any parameters and them to the filter list.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ilstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Check if any filters are present, and if so, add them to the SQL query.
            If ilstParams.Count > 0 Then
                strSql &= " WHERE " & Join(ilstParams.ToArray(), " AND ")
            End If

            ' Create the SqlCommand to run the query with.
            Using scmd As New SqlCommand(strSql, scConnection)
                scmd.CommandTimeout = 15                        ' Set the command timeout.
                scmd.Parameters.AddRange(aspParams)             ' Add all the parameters from the parameter array.

                scmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Delete: Error deleting data from table ""DeliveryDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes by key inside stTransaction, so the delete is undone if the caller rolls that
    ''' transaction back.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeliveryID As Int32, ByVal intOrderID As Int32)

        Try

            Dim strSql As String        ' Holds the query.

            ' Sets the SQL query.
            strSql = "DELETE FROM [DeliveryDetails]" _
                     & " WHERE" _
                     & " [DeliveryID] = @DeliveryID AND" _
                     & " [OrderID] = @OrderID"

            ' Creates a new SQLCommand object to access the database.
            Using scmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15

                ' Sets the query parameters.
                scmdCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
                scmdCommand.Parameters.AddWithValue("@OrderID", intOrderID)

                scmdCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Delete: Error deleting data from table ""DeliveryDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the rows that match every parameter inside stTransaction. With no parameters, every
    ''' row in the table is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

        Try

            Dim strSql As String                        ' Holds the SQL query.
            Dim ilstParams As List(Of String)           ' Holds the list of parameter comparisons (filters) for the WHERE clause.

            ' Create a new list to store the query filters.
            ilstParams = New List(Of String)

            ' Set up the basic DELETE query.
            strSql = "DELETE FROM [DeliveryDetails]"

            ' Check for any parameters and them to the filter list.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ilstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Check if any filters are present, and if so, add them to the SQL query.
            If ilstParams.Count > 0 Then
                strSql &= " WHERE " & Join(ilstParams.ToArray(), " AND ")
            End If

            ' Create the SqlCommand to run the query with.
            Using scmd As New SqlCommand(strSql, scConnection, stTransaction)
                scmd.CommandTimeout = 15                        ' Set the command timeout.
                scmd.Parameters.AddRange(aspParams)             ' Add all the parameters from the parameter array.

                scmd.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Delete: Error deleting data from table ""DeliveryDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Searches the rows already loaded in dtTable, not the database. Each parameter becomes a
    ''' "Column = value" term, where the column is the parameter name without its "@". Returns
    ''' Nothing when no row matches. With no parameters it returns the first row of the table.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtDeliveryDetails, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrDeliveryDetails
        ' Create a new list of where clauses.
        Dim ilstClauses As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The String test must come before IsNumeric, because IsNumeric is also true for
                ' text such as "42". That text is then matched as quoted text, not as a number.
                If TypeOf (spParam.Value) Is String Then
                    ' Single quotes are doubled for the DataTable.Select expression, so O'Brien
                    ' becomes DeliveryInstructions = 'O''Brien'.
                    ilstClauses.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (spParam.Value) Is Boolean Then
                    ilstClauses.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf (spParam.Value) Is Date Then
                    ' Invariant formatting keeps the date literal in month/day/year order, so it
                    ' does not follow the current culture's order.
                    ilstClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Invariant number formatting writes a decimal point, so 2.5 stays 2.5 and
                    ' does not become 2,5 under cultures that use a comma.
                    ilstClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf (spParam.Value) Is Guid Then
                    ilstClauses.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other value type is rejected. A Nothing value also fails here, because
                    ' GetType cannot be called on it, and it ends as the wrapped error below.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Execute the query.
            Dim arows() As clsRalbetoDrDeliveryDetails = CType(dtTable.Select(String.Join(" AND ", ilstClauses.ToArray())), clsRalbetoDrDeliveryDetails())

            ' Check that a record was returned.
            If arows Is Nothing OrElse arows.Length = 0 Then
                Return Nothing      ' A record does not exist, so return nothing.
            End If

            ' When several rows match, only the first one in the Select result is returned.
            Return arows(0)     ' Return the first and only record.

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.LookupDataRowFromTable: Error filtering data in table ""DeliveryDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same filter as LookupDataRowFromTable, but copies every matching row into a new
    ''' table. When nothing matches it returns an empty table, never Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtDeliveryDetails, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtDeliveryDetails
        ' Create a new list of where clauses.
        Dim ilstClauses As New List(Of String)
        Dim spParam As SqlParameter
        Dim arows() As clsRalbetoDrDeliveryDetails
        Dim rowReturnRow As clsRalbetoDrDeliveryDetails
        Dim dtReturnTable As clsRalbetoDtDeliveryDetails

        Try
            dtReturnTable = New clsRalbetoDtDeliveryDetails

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    ilstClauses.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (spParam.Value) Is Boolean Then
                    ilstClauses.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf (spParam.Value) Is Date Then
                    ilstClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ilstClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf (spParam.Value) Is Guid Then
                    ilstClauses.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' Execute the query.
            arows = CType(dtTable.Select(String.Join(" AND ", ilstClauses.ToArray())), clsRalbetoDbDeliveryDetails.clsRalbetoDrDeliveryDetails())

            ' Run through the resulting rows and import them into the return table.
            If Not arows Is Nothing Then
                For Each rowReturnRow In arows
                    ' ImportRow copies the row with its values and row state. The source rows stay
                    ' in dtTable, and changes to the copies do not reach it.
                    dtReturnTable.ImportRow(rowReturnRow)
                Next
            End If

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.LookupDataTableFromTable: Error filtering data in table ""DeliveryDetails"": " & ex.Message, ex)
        End Try

        Return dtReturnTable

    End Function

    Friend Shared Function ParamDeliveryID(ByVal intDeliveryID As Int32) As SqlParameter
        Dim spParam As New SqlParameter()

        spParam.ParameterName = "@DeliveryID"
        spParam.SqlDbType = SqlDbType.Int
        spParam.Value = intDeliveryID

        Return spParam
    End Function

    Friend Shared Function ParamOrderID(ByVal intOrderID As Int32) As SqlParameter
        Dim spParam As New SqlParameter()

        spParam.ParameterName = "@OrderID"
        spParam.SqlDbType = SqlDbType.Int
        spParam.Value = intOrderID

        Return spParam
    End Function

    Friend Shared Function ParamDeliveryPriority(ByVal shtDeliveryPriority As Int16) As SqlParameter
        Dim spParam As New SqlParameter()

        spParam.ParameterName = "@DeliveryPriority"
        spParam.SqlDbType = SqlDbType.SmallInt
        spParam.Value = shtDeliveryPriority

        Return spParam
    End Function

    ''' <summary>
    ''' No Size is set, so the size is taken from the value.
    ''' </summary>
    Friend Shared Function ParamDeliveryInstructions(ByVal strDeliveryInstructions As String) As SqlParameter
        Dim spParam As New SqlParameter()

        spParam.ParameterName = "@DeliveryInstructions"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = strDeliveryInstructions

        Return spParam
    End Function

    ''' <summary>
    ''' Wraps the text in "%" for a contains match and escapes a literal "%" as "[%]", so "50%"
    ''' becomes "%50[%]%". Underscores and opening brackets in the text are escaped the same
    ''' way. A Nothing argument fails on Replace.
    ''' </summary>
    Friend Shared Function LikeParamDeliveryInstructions(ByVal strDeliveryInstructions As String) As SqlParameter
        Dim spParam As New SqlParameter()

        spParam.ParameterName = "@DeliveryInstructions"
        spParam.SqlDbType = SqlDbType.VarChar
        spParam.Value = "%" & EscapeLikeWildcards(strDeliveryInstructions) & "%"

        Return spParam
    End Function

    Friend Shared Function ParamUploaded(ByVal blnUploaded As Boolean) As SqlParameter
        Dim spParam As New SqlParameter()

        spParam.ParameterName = "@Uploaded"
        spParam.SqlDbType = SqlDbType.Bit
        spParam.Value = blnUploaded

        Return spParam
    End Function

    Friend Shared Function ParamDeliveryDetailsID(ByVal intDeliveryDetailsID As Int32) As SqlParameter
        Dim spParam As New SqlParameter()

        spParam.ParameterName = "@DeliveryDetailsID"
        spParam.SqlDbType = SqlDbType.Int
        spParam.Value = intDeliveryDetailsID

        Return spParam
    End Function

    Friend Shared Function ParamUpdated(ByVal blnUpdated As Boolean) As SqlParameter
        Dim spParam As New SqlParameter()

        spParam.ParameterName = "@Updated"
        spParam.SqlDbType = SqlDbType.Bit
        spParam.Value = blnUpdated

        Return spParam
    End Function

    Partial Friend Class clsRalbetoDtDeliveryDetails
        Inherits TypedTableBase(Of clsRalbetoDrDeliveryDetails)

#Region " Class Member Declarations "
#End Region

        ''' <summary>
        ''' The table name matches the name passed to SqlDataAdapter.Fill above, so an instance of
        ''' this table in the DataSet receives the loaded rows. InitClass runs between BeginInit and
        ''' EndInit.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "DeliveryDetails"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

    End Class

End Class
