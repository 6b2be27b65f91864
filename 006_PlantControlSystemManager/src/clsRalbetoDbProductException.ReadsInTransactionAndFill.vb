Imports Infragistics.Win.UltraWinGrid

Partial Friend NotInheritable Class clsRalbetoDbProductException

#Region " Code created by plugin... DO NOT EDIT (unless you know what you're doing) "


    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intProductID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDtProductException
        Try
            Dim strSQL As String = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] " & _
                                   "FROM [ProductException] " & _
                                   "WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID " & _
                                   "ORDER BY " & GetOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15  '' no wait mode

                scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                scCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtProductException As New clsRalbetoDtProductException
                    sdaAdapter.Fill(dtProductException)
                    Return dtProductException
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataTable: Error retrieving data from table ""ProductException"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Get all records from table "ProductException".
    ''' </summary>
    ''' <param name="scConnection">Open connection to database.</param>
    ''' <param name="stTransaction">Pending transaction to be used for fill operation or NULL if none.</param>
    ''' <remarks>
    ''' Remember to close the connection once you're done.
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsProductException
        Try
            Dim strSQL As String = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] " & _
                                   "FROM [ProductException]"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15  '' no wait mode

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsProductException As New clsRalbetoDsProductException
                    sdaAdapter.Fill(dsProductException, "ProductException")
                    Return dsProductException
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Get all records from table "ProductException".
    ''' </summary>
    ''' <param name="scConnection">Open connection to database.</param>
    ''' <param name="stTransaction">Pending transaction to be used for fill operation or NULL if none.</param>
    ''' <remarks>
    ''' Remember to close the connection once you're done.
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsProductException
        Try
            Dim strSQL As String = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] " & _
                                   "FROM [ProductException] " & _
                                   "ORDER BY " & GetOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15  '' no wait mode

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsProductException As New clsRalbetoDsProductException
                    sdaAdapter.Fill(dsProductException, "ProductException")
                    Return dsProductException
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Get selected record(s) from table "ProductException" based on WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">Open connection to database.</param>
    ''' <param name="stTransaction">Pending transaction to be used for fill operation or NULL if none.</param>
    ''' <param name="aspParams">Array of SqlParameter representing fields/values used to query the table from.</param>
    ''' <remarks>
    ''' Use ONLY column names of the "ProductException" table in the WHERE clause.
    ''' Remember to close the connection once you're done.
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductException
        Try
            Dim aWhere As New List(Of String)  '' used to build the WHERE clause
            Dim strSQL As String = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] " & _
                                   "FROM [ProductException]"
            '' it's possible for the WHERE clause to select based on NULL
            '' values, so instead of using the parameter array to build the
            '' clause we'll use the columns available as the key to make sure
            '' we get only those that were specified in the parameter array
            For Each spParam As SqlClient.SqlParameter In aspParams
                '' this should never happen, but if it does throw an
                '' exception... all column names should be valid
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                '' if all checks out then add it to the WHERE clause
                If TypeOf spParam.Value Is DBNull Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            '' check to see if we need to specify any WHERE conditions
            If aWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", aWhere.ToArray())

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15  '' no wait mode

                '' add the columns/value pairs that define the filters for
                '' the table we're retrieving data from
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsProductException As New clsRalbetoDsProductException
                    sdaAdapter.Fill(dsProductException, "ProductException")
                    Return dsProductException
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Get selected record(s) from table "ProductException" based on WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">Open connection to database.</param>
    ''' <param name="stTransaction">Pending transaction to be used for fill operation or NULL if none.</param>
    ''' <param name="aspParams">Array of SqlParameter representing fields/values used to query the table from.</param>
    ''' <remarks>
    ''' Use ONLY column names of the "ProductException" table in the WHERE clause.
    ''' Remember to close the connection once you're done.
    ''' </remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductException
        Try
            Dim aWhere As New List(Of String)  '' used to build the WHERE clause
            Dim strSQL As String = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] " & _
                                   "FROM [ProductException]"
            '' it's possible for the WHERE clause to select based on NULL
            '' values, so instead of using the parameter array to build the
            '' clause we'll use the columns available as the key to make sure
            '' we get only those that were specified in the parameter array
            For Each spParam As SqlClient.SqlParameter In aspParams
                '' this should never happen, but if it does throw an
                '' exception... all column names should be valid
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                '' if all checks out then add it to the WHERE clause
                If TypeOf spParam.Value Is DBNull Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            '' check to see if we need to specify any WHERE conditions
            If aWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", aWhere.ToArray())

            strSQL &= " ORDER BY " & GetOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15  '' no wait mode

                '' add the columns/value pairs that define the filters for
                '' the table we're retrieving data from
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsProductException As New clsRalbetoDsProductException
                    sdaAdapter.Fill(dsProductException, "ProductException")
                    Return dsProductException
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Get selected record(s) from table "ProductException" based on WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">Open connection to database.</param>
    ''' <param name="stTransaction">Pending transaction to be used for fill operation or NULL if none.</param>
    ''' <param name="aspParams">Array of SqlParameter representing fields/values used to query the table from.</param>
    ''' <remarks>
    ''' Use ONLY column names of the "ProductException" table in the WHERE clause.
    ''' Remember to close the connection once you're done.
    ''' </remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductException
        Try
            Dim aWhere As New List(Of String)  '' used to build the WHERE clause
            Dim strSQL As String = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] " & _
                                   "FROM [ProductException]"
            '' it's possible for the WHERE clause to select based on NULL
            '' values, so instead of using the parameter array to build the
            '' clause we'll use the columns available as the key to make sure
            '' we get only those that were specified in the parameter array
            For Each spParam As SqlClient.SqlParameter In aspParams
                '' this should never happen, but if it does throw an
                '' exception... all column names should be valid
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                '' if the parameter is a string then add the LIKE
                '' condition so we can query it using wild-card
                '' characters, otherwise simply match on the value
                If TypeOf spParam.Value Is String Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is DBNull Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            '' check to see if we need to specify any WHERE conditions
            If aWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", aWhere.ToArray())

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15  '' no wait mode

                '' add the columns/value pairs that define the filters for
                '' the table we're retrieving data from
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsProductException As New clsRalbetoDsProductException
                    sdaAdapter.Fill(dsProductException, "ProductException")
                    Return dsProductException
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Get selected record(s) from table "ProductException" based on WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">Open connection to database.</param>
    ''' <param name="stTransaction">Pending transaction to be used for fill operation or NULL if none.</param>
    ''' <param name="aspParams">Array of SqlParameter representing fields/values used to query the table from.</param>
    ''' <remarks>
    ''' Use ONLY column names of the "ProductException" table in the WHERE clause.
    ''' Remember to close the connection once you're done.
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductException
        Try
            Dim aWhere As New List(Of String)  '' used to build the WHERE clause
            Dim strSQL As String = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] " & _
                                   "FROM [ProductException]"
            '' it's possible for the WHERE clause to select based on NULL
            '' values, so instead of using the parameter array to build the
            '' clause we'll use the columns available as the key to make sure
            '' we get only those that were specified in the parameter array
            For Each spParam As SqlClient.SqlParameter In aspParams
                '' this should never happen, but if it does throw an
                '' exception... all column names should be valid
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                '' if the parameter is a string then add the LIKE
                '' condition so we can query it using wild-card
                '' characters, otherwise simply match on the value
                If TypeOf spParam.Value Is String Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is DBNull Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            '' check to see if we need to specify any WHERE conditions
            If aWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", aWhere.ToArray())

            strSQL &= " ORDER BY " & GetOrderBy(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15  '' no wait mode

                '' add the columns/value pairs that define the filters for
                '' the table we're retrieving data from
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsProductException As New clsRalbetoDsProductException
                    sdaAdapter.Fill(dsProductException, "ProductException")
                    Return dsProductException
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Get a unique record from table "ProductException" based on its primary key.
    ''' </summary>
    ''' <param name="scConnection">Open connection to database.</param>
    ''' <param name="stTransaction">Pending transaction to be used for fill operation or NULL if none.</param>
    ''' <remarks>
    ''' Remember to close the connection once you're done.
    ''' </remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intProductID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDsProductException
        Try
            Dim strSQL As String = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] " & _
                                   "FROM [ProductException] " & _
                                   "WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15  '' no wait mode

                scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                scCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsProductException As New clsRalbetoDsProductException
                    sdaAdapter.Fill(dsProductException, "ProductException")
                    Return dsProductException
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetDataSet: Error retrieving data from table ""ProductException"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Get a unique record from table "ProductException" based on its primary key.
    ''' </summary>
    ''' <param name="scConnection">Open connection to database.</param>
    ''' <param name="stTransaction">Pending transaction to be used for fill operation or NULL if none.</param>
    ''' <remarks>
    ''' Remember to close the connection once you're done.
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intProductID As Integer, ByVal intCompanyID As Integer) As clsRalbetoDsProductException
        Try
            Dim strSQL As String = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] " & _
                                   "FROM [ProductException] " & _
                                   "WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15  '' no wait mode

                scCommand.Parameters.AddWithValue("@ProductID", intProductID)
                scCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsProductException As New clsRalbetoDsProductException
                    sdaAdapter.Fill(dsProductException, "ProductException")
                    Return dsProductException
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetRecord: Error retrieving data from table ""ProductException"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Get a unique record from table "ProductException" based on one or more primary keys.
    ''' </summary>
    ''' <param name="scConnection">Open connection to database.</param>
    ''' <param name="stTransaction">Pending transaction to be used for fill operation or NULL if none.</param>
    ''' <remarks>
    ''' If multiple primary key columns exist then use them in the WHERE clause in the same
    ''' order as how they were defined in the table. Failure to do so will result in unexpected
    ''' values being selected and returned to the caller.
    ''' 
    ''' e.g. WHERE field1=@Field1 AND field2=@Field2 AND ...
    ''' 
    ''' Remember to close the connection once you're done.
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductException
        Try
            Dim aWhere As New List(Of String)  '' used to build the WHERE clause
            Dim strSQL As String = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] " & _
                                   "FROM [ProductException]"
            '' it's possible for the WHERE clause to select based on NULL
            '' values, so instead of using the parameter array to build the
            '' clause we'll use the columns available as the key to make sure
            '' we get only those that were specified in the parameter array
            For Each spParam As SqlClient.SqlParameter In aspParams
                '' this should never happen, but if it does throw an
                '' exception... all column names should be valid
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                '' if all checks out then add it to the WHERE clause
                If TypeOf spParam.Value Is DBNull Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            '' check to see if we need to specify any WHERE conditions
            If aWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", aWhere.ToArray())

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15  '' no wait mode

                '' add the columns/value pairs that define the filters for
                '' the table we're retrieving data from
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsProductException As New clsRalbetoDsProductException
                    sdaAdapter.Fill(dsProductException, "ProductException")
                    Return dsProductException
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetRecord: Error retrieving data from table ""ProductException"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Get a unique record from table "ProductException" based on one or more primary keys.
    ''' </summary>
    ''' <param name="scConnection">Open connection to database.</param>
    ''' <param name="stTransaction">Pending transaction to be used for fill operation or NULL if none.</param>
    ''' <remarks>
    ''' If multiple primary key columns exist then use them in the WHERE clause in the same
    ''' order as how they were defined in the table. Failure to do so will result in unexpected
    ''' values being selected and returned to the caller.
    ''' 
    ''' e.g. WHERE field1=@Field1 AND field2=@Field2 AND ...
    ''' 
    ''' Remember to close the connection once you're done.
    ''' </remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductException
        Try
            Dim aWhere As New List(Of String)  '' used to build the WHERE clause
            Dim strSQL As String = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] " & _
                                   "FROM [ProductException]"
            '' it's possible for the WHERE clause to select based on NULL
            '' values, so instead of using the parameter array to build the
            '' clause we'll use the columns available as the key to make sure
            '' we get only those that were specified in the parameter array
            For Each spParam As SqlClient.SqlParameter In aspParams
                '' this should never happen, but if it does throw an
                '' exception... all column names should be valid
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                '' if the parameter is a string then add the LIKE
                '' condition so we can query it using wild-card
                '' characters, otherwise simply match on the value
                If TypeOf spParam.Value Is String Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is DBNull Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            '' check to see if we need to specify any WHERE conditions
            If aWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", aWhere.ToArray())

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15  '' no wait mode

                '' add the columns/value pairs that define the filters for
                '' the table we're retrieving data from
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsProductException As New clsRalbetoDsProductException
                    sdaAdapter.Fill(dsProductException, "ProductException")
                    Return dsProductException
                End Using
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.GetRecord: Error retrieving data from table ""ProductException"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Fills the passed data set with data coming from the table "ProductException".
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <remarks>
    ''' The dataset is filled by doing the following:
    ''' Getting all records from the table.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSQL As String = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] " & _
                                   "FROM [ProductException]"
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                '' open database connection
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15  '' no wait mode

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "ProductException")
                    End Using
                End Using

                '' close the database connection
                scConnection.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the passed data set with data coming from the table "ProductException".
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <remarks>
    ''' The dataset is filled by doing the following:
    ''' Getting all records from the table.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim strSQL As String = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] " & _
                                   "FROM [ProductException] " & _
                                   "ORDER BY " & GetOrderBy(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                '' open database connection
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15  '' no wait mode

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "ProductException")
                    End Using
                End Using

                '' close the database connection
                scConnection.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the passed data set with data coming from the table "ProductException".
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="aspParams">Array of SqlParameter representing fields/values used to query the table from.</param>
    ''' <remarks>
    ''' The dataset is filled by doing the following:
    ''' Getting one or more records from the table based on the WHERE clause.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim aWhere As New List(Of String)  '' used to build the WHERE clause
            Dim strSQL As String = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] " & _
                                   "FROM [ProductException]"
            '' it's possible for the WHERE clause to select based on NULL
            '' values, so instead of using the parameter array to build the
            '' clause we'll use the columns available as the key to make sure
            '' we get only those that were specified in the parameter array
            For Each spParam As SqlClient.SqlParameter In aspParams
                '' this should never happen, but if it does throw an
                '' exception... all column names should be valid
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                '' if all checks out then add it to the WHERE clause
                If TypeOf spParam.Value Is DBNull Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            '' check to see if we need to specify any WHERE conditions
            If aWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", aWhere.ToArray())

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                '' open database connection
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15  '' no wait mode

                    '' add the columns/value pairs that define the filters for
                    '' the table we're retrieving data from
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "ProductException")
                    End Using
                End Using

                '' close the database connection
                scConnection.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the passed data set with data coming from the table "ProductException".
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="aspParams">Array of SqlParameter representing fields/values used to query the table from.</param>
    ''' <remarks>
    ''' The dataset is filled by doing the following:
    ''' Getting one or more records from the table based on the WHERE clause.
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim aWhere As New List(Of String)  '' used to build the WHERE clause
            Dim strSQL As String = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] " & _
                                   "FROM [ProductException]"
            '' it's possible for the WHERE clause to select based on NULL
            '' values, so instead of using the parameter array to build the
            '' clause we'll use the columns available as the key to make sure
            '' we get only those that were specified in the parameter array
            For Each spParam As SqlClient.SqlParameter In aspParams
                '' this should never happen, but if it does throw an
                '' exception... all column names should be valid
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                '' if all checks out then add it to the WHERE clause
                If TypeOf spParam.Value Is DBNull Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            '' check to see if we need to specify any WHERE conditions
            If aWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", aWhere.ToArray())

            strSQL &= " ORDER BY " & GetOrderBy(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                '' open database connection
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15  '' no wait mode

                    '' add the columns/value pairs that define the filters for
                    '' the table we're retrieving data from
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "ProductException")
                    End Using
                End Using

                '' close the database connection
                scConnection.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the passed data set with data coming from the table "ProductException".
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to be filled.</param>
    ''' <param name="aspParams">Array of SqlParameter representing fields/values used to query the table from.</param>
    ''' <remarks>
    ''' The dataset is filled by doing the following:
    ''' Getting one or more records from the table based on the WHERE clause (allows columns to be queried using LIKE condition).
    ''' </remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim aWhere As New List(Of String)  '' used to build the WHERE clause
            Dim strSQL As String = "SELECT [ProductID], [CompanyID], [ExceptionPrice], [ExceptionStartDate], [ExceptionEndDate], [ExceptionDateRequired], [ExceptionActive] " & _
                                   "FROM [ProductException]"
            '' it's possible for the WHERE clause to select based on NULL
            '' values, so instead of using the parameter array to build the
            '' clause we'll use the columns available as the key to make sure
            '' we get only those that were specified in the parameter array
            For Each spParam As SqlClient.SqlParameter In aspParams
                '' this should never happen, but if it does throw an
                '' exception... all column names should be valid
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                '' if the parameter is a string then add the LIKE
                '' condition so we can query it using wild-card
                '' characters, otherwise simply match on the value
                If TypeOf spParam.Value Is String Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is DBNull Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            '' check to see if we need to specify any WHERE conditions
            If aWhere.Count > 0 Then strSQL &= " WHERE " & String.Join(" AND ", aWhere.ToArray())

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                '' open database connection
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15  '' no wait mode

                    '' add the columns/value pairs that define the filters for
                    '' the table we're retrieving data from
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "ProductException")
                    End Using
                End Using

                '' close the database connection
                scConnection.Close()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Fill: Error retrieving data from table ""ProductException"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the ORDER BY list from column names of the "ProductException" table with an optional ASC/DESC each.
    ''' </summary>
    Private Shared Function GetOrderBy(ByVal strOrderBy As String) As String
        Dim astrColumns() As String = {"ProductID", "CompanyID", "ExceptionPrice", "ExceptionStartDate", "ExceptionEndDate", "ExceptionDateRequired", "ExceptionActive"}
        Dim aOrder As New List(Of String)
        For Each strTerm As String In strOrderBy.Split(","c)
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length = 0 OrElse astrParts.Length > 2 Then Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            Dim strColumn As String = astrParts(0)
            If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 1 Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
            Dim strMatch As String = Nothing
            For Each strName As String In astrColumns
                If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then strMatch = strName
            Next
            If strMatch Is Nothing Then Throw New ArgumentException("Invalid sort column: " & astrParts(0))
            Dim strDirection As String = String.Empty
            If astrParts.Length = 2 Then
                strDirection = astrParts(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then Throw New ArgumentException("Invalid sort direction: " & astrParts(1))
                strDirection = " " & strDirection
            End If
            aOrder.Add("[" & strMatch & "]" & strDirection)
        Next
        Return String.Join(", ", aOrder.ToArray())
    End Function

#End Region

End Class
