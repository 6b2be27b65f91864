Imports PlantControlSystemManager.clsRalbetoDbCreditLines
Imports System.Data

Partial Friend NotInheritable Class clsRalbetoDbCreditLines

#Region " Methods (SELECT)"

    ''' <summary>
    ''' Fill a clsRalbetoDtCreditLines object with records found in the database.
    ''' </summary>
    ''' <remarks>
    ''' Sort the DataTable by an expression.
    ''' <example>
    '''   ' Order the list alphabetically
    '''   GetDataTableSort([<see cref="clsRalbetoDbCreditLines.cOrderByColumnNameAsc">clsRalbetoDbCreditLines.cOrderByColumnNameAsc</see>], scConnection, aspParams)
    ''' 
    '''   ' Order the list with the most recent at the top of the list
    '''   GetDataTableSort([<see cref="clsRalbetoDbCreditLines.cOrderByColumnNameDesc">clsRalbetoDbCreditLines.cOrderByColumnNameDesc</see>], scConnection, aspParams)
    ''' </example>
    ''' </remarks>
    ''' <param name="strOrderBy"><para>
    ''' A string name or comma-delimited list of names to sort the DataTable.</para>
    ''' </param>
    ''' <param name="scConnection"><para>
    ''' A fully-initialized SqlConnection object to use leveraged when communicating with the database.</para>
    ''' </param>
    ''' <param name="aspParams"><para>
    ''' @CreditID (Integer)</para><para>
    ''' @ProductID (Integer)</para>
    ''' </param>
    ''' <returns><para>
    ''' A clsRalbetoDtCreditLines containing a row for each record found in the database.</para>
    ''' </returns>
    ''' <exception cref="System.ApplicationException">
    ''' An exception is thrown if any Exception occurs while communicating
    ''' with the database.  The actual exception is contained within the 
    ''' new exception.
    ''' </exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCreditLines
        ' ThreadAbortException is rethrown unchanged so an abort is not reported as a data
        ' error. Every other exception is wrapped in a new ApplicationException with the
        ' original kept as InnerException. This includes the ApplicationExceptions raised
        ' inside this block.
        Try
            ' Add each parameter to a WHERE clause
            Dim astrWhereClause As New List(Of String)
            ' The column list is fixed. WHERE is appended before ORDER BY because SQL requires
            ' ORDER BY to come last.
            Dim strSelect As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            Dim infParam As SqlClient.SqlParameter
            ' An empty ParamArray adds no WHERE clause, and every row of CreditLines is
            ' returned. A Nothing array makes For Each throw, and that also reaches the caller
            ' wrapped. These same SqlParameter objects are later added to this command's
            ' collection. A SqlParameter can belong to only one collection at a time, so pass
            ' fresh instances on each call.
            For Each infParam In aspParams
                ' This check runs before any SQL is sent. The ApplicationException it throws
                ' is caught by the general handler below and wrapped again, so callers find
                ' this message in the InnerException.
                If infParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & infParam.ParameterName)
                ' The parameter name doubles as the column name. Trim strips every "@" at
                ' either end, so "@CreditID" becomes "[CreditID] = @CreditID". A name that is
                ' not a CreditLines column fails at the server and reaches the caller wrapped.
                ' Example: @CreditID = 7 and @ProductID = 3 give "... WHERE [CreditID] =
                ' @CreditID AND [ProductID] = @ProductID", in the order the parameters were
                ' passed.
                astrWhereClause.Add("[" & infParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & infParam.ParameterName)
            Next

            ' build the WHERE clause if needed
            If astrWhereClause.Count > 0 Then strSelect &= " WHERE " & Strings.Join(astrWhereClause.ToArray, " AND ")

            ' Sort the DataTable
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' Validation runs before the text is appended, so a rejected expression never
            ' reaches the server. The sort is inserted as text because column names cannot be
            ' passed as SQL parameters.
            strSelect &= " ORDER BY " & strOrderBy

            ' Put together the command object
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)

                ' Set the timeout period
                scCommand.CommandTimeout = 15

                ' Add each parameter
                scCommand.Parameters.AddRange(aspParams)

                ' Retreive records from database, with values
                ' to substitute for parameters
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new data table
                    GetDataTableSort = New clsRalbetoDtCreditLines

                    ' Fill the DataTable retreived from the database
                    sdaAdapter.Fill(GetDataTableSort)

                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            ' Ignore this error
            Throw
        Catch exError As Exception

            ' Throw a new exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & exError.Message, exError)
        End Try
    End Function


    ''' <summary>
    ''' Fill a clsRalbetoDtCreditLines object with records found in the database.
    ''' </summary>
    ''' <remarks>
    ''' Uses a parameterized query to query data.
    ''' <code>
    ''' SqlClient.SqlParameter("@CreditID", intCreditID)
    ''' SqlClient.SqlParameter("@ProductID", intProductID)
    '''</code>
    ''' </remarks>
    ''' <param name="scConnection"><para>
    ''' A fully-initialized SqlConnection object to use leveraged when communicating with the database.</para>
    ''' </param>
    ''' <param name="aspParams"><para>
    ''' @CreditID (Integer)</para><para>
    ''' @ProductID (Integer)</para>
    ''' </param>
    ''' <returns><para>
    ''' A clsRalbetoDtCreditLines containing a row for each record found in the database.</para>
    ''' </returns>
    ''' <exception cref="System.ApplicationException">
    ''' An exception is thrown if any Exception occurs while communicating
    ''' with the database.  The actual exception is contained within the 
    ''' new exception.
    ''' </exception>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCreditLines
        ' Errors are wrapped as in the other overloads. The wrapper message uses the same
        ' "GetDataTable" prefix as the table overloads.
        Try
            ' Add each parameter to a WHERE clause
            Dim astrWhereClause As New List(Of String)
            Dim strSelect As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            Dim infParam As SqlClient.SqlParameter
            ' With no parameters the query has no filter and returns the whole table. Each
            ' parameter adds one condition, joined with AND.
            For Each infParam In aspParams
                ' A name without "@" would also produce a column name that still carries the
                ' name unchanged, so it is rejected up front.
                If infParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & infParam.ParameterName)

                ' Only a String value switches this test to LIKE, so the caller picks the
                ' match type for each parameter. Pass "12%" to match a pattern, or an Integer
                ' to match exactly. A string with no % or _ still goes through LIKE. A DBNull
                ' value is not a String and falls to "=", which matches no row while
                ' ANSI_NULLS is on.
                If TypeOf infParam.Value Is String Then

                    ' Wildcards are neither added nor escaped here, so % and _ inside the
                    ' value act as pattern characters and the caller must supply them.
                    ' Example: @CreditID = "12%" gives "[CreditID] LIKE @CreditID".
                    astrWhereClause.Add("[" & infParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & infParam.ParameterName)

                Else

                    ' Non-string values, including Integer ids, compare with "=". For
                    ' @ProductID = 3 this gives "[ProductID] = @ProductID".
                    astrWhereClause.Add("[" & infParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & infParam.ParameterName)

                End If

            Next

            ' build the WHERE clause if needed
            If astrWhereClause.Count > 0 Then strSelect &= " WHERE " & Strings.Join(astrWhereClause.ToArray, " AND ")

            ' Put together the command object
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)

                ' Set the timeout period
                scCommand.CommandTimeout = 15

                ' Add each parameter
                scCommand.Parameters.AddRange(aspParams)

                ' Retreive records from database, with values
                ' to substitute for parameters
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new data table
                    GetDataTableLike = New clsRalbetoDtCreditLines

                    ' Fill the DataTable retreived from the database
                    sdaAdapter.Fill(GetDataTableLike)

                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            ' Ignore this error
            Throw
        Catch exError As Exception

            ' Throw a new exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & exError.Message, exError)
        End Try
    End Function


    ''' <summary>
    ''' Fill a clsRalbetoDtCreditLines object with records found in the database.
    ''' </summary>
    ''' <remarks>
    ''' Uses a parameterized query to query data.  Sort the Data.
    ''' <code>
    ''' SqlClient.SqlParameter("@CreditID", intCreditID)
    ''' SqlClient.SqlParameter("@ProductID", intProductID)
    '''</code>
    '''<example>
    '''  ' Order the list alphabetically
    '''  GetDataTableLikeSort([<see cref="clsRalbetoDbCreditLines.cOrderByColumnNameAsc">clsRalbetoDbCreditLines.cOrderByColumnNameAsc</see>], scConnection, aspParams)
    ''' 
    '''  ' Order the list with the most recent at the top of the list
    '''  GetDataTableLikeSort([<see cref="clsRalbetoDbCreditLines.cOrderByColumnNameDesc">clsRalbetoDbCreditLines.cOrderByColumnNameDesc</see>], scConnection, aspParams)
    ''' </example>
    ''' </remarks>
    ''' <param name="strOrderBy"><para>
    ''' A string name or comma-delimited list of names to sort the DataTable.</para>
    ''' </param>
    ''' <param name="scConnection"><para>
    ''' A fully-initialized SqlConnection object to use leveraged when communicating with the database.</para>
    ''' </param>
    ''' <param name="aspParams"><para>
    ''' @CreditID (Integer)</para><para>
    ''' @ProductID (Integer)</para>
    ''' </param>
    ''' <returns><para>
    ''' A clsRalbetoDtCreditLines containing a row for each record found in the database.</para>
    ''' </returns>
    ''' <exception cref="System.ApplicationException">
    ''' An exception is thrown if any Exception occurs while communicating
    ''' with the database.  The actual exception is contained within the 
    ''' new exception.
    ''' </exception>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCreditLines
        Try
            ' Add each parameter to a WHERE clause
            Dim astrWhereClause As New List(Of String)
            ' Same text as the other overloads. The filter and then the sort are appended to
            ' it in that order.
            Dim strSelect As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            Dim infParam As SqlClient.SqlParameter
            For Each infParam In aspParams
                If infParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & infParam.ParameterName)

                ' A String value gives LIKE, and any other value gives "=". DBNull falls to
                ' "=" and matches nothing while ANSI_NULLS is on.
                If TypeOf infParam.Value Is String Then

                    ' The caller supplies any % or _ wildcards. Example: @ProductID = "4%"
                    ' gives "[ProductID] LIKE @ProductID".
                    astrWhereClause.Add("[" & infParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & infParam.ParameterName)

                Else

                    ' Integer ids and other non-string values keep exact matching.
                    astrWhereClause.Add("[" & infParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & infParam.ParameterName)

                End If

            Next

            ' build the WHERE clause if needed
            If astrWhereClause.Count > 0 Then strSelect &= " WHERE " & Strings.Join(astrWhereClause.ToArray, " AND ")

            ' Sort the DataTable
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' Appended only after IsSafeOrderBy accepts the text. A rejected expression is
            ' rethrown wrapped by the general handler.
            strSelect &= " ORDER BY " & strOrderBy

            ' Put together the command object
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)

                ' Set the timeout period
                scCommand.CommandTimeout = 15

                ' Add each parameter
                scCommand.Parameters.AddRange(aspParams)

                ' Retreive records from database, with values
                ' to substitute for parameters
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new data table
                    GetDataTableLikeSort = New clsRalbetoDtCreditLines

                    ' Fill the DataTable retreived from the database
                    sdaAdapter.Fill(GetDataTableLikeSort)

                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            ' Ignore this error
            Throw
        Catch exError As Exception

            ' Throw a new exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & exError.Message, exError)
        End Try
    End Function


    ''' <summary>
    ''' Fill a DataTable with records found in the table, CreditLines.
    ''' </summary>
    ''' <param name="scConnection"><para>
    ''' A fully-initialized SqlConnection object to use leveraged when communicating with the database.</para>
    ''' </param>
    ''' <param name="intCreditLineID"><para>
    ''' Contains the identity of the table record to retrieve.</para>
    ''' </param>
    ''' <returns><para>
    ''' A populated clsRalbetoDtCreditLines object containing the set of records retrieved from the database.</para>
    ''' </returns>
    ''' <exception cref="System.ApplicationException">
    ''' An exception is thrown if any Exception occurs while communicating
    ''' with the database.  The actual exception is contained within the 
    ''' new exception.
    ''' </exception>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intCreditLineID As Integer) _
        As clsRalbetoDtCreditLines
        ' The id is the only filter and is sent as a parameter. An unknown id yields an empty
        ' table, not an error.
        Try

            ' Put together the command object
            Dim strSelect As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] WHERE [CreditLineID] = @CreditLineID"
            ' The adapter opens a closed connection for Fill and closes it afterwards. An
            ' already open connection is left open. The 15-second timeout is half the
            ' SqlCommand default of 30. A slower query raises a SqlException, which is wrapped
            ' below.
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)

                ' Set the timeout period
                scCommand.CommandTimeout = 15

                ' Add each parameter
                scCommand.Parameters.AddWithValue("@CreditLineID", intCreditLineID)

                ' Retreive records from database, with values
                ' to substitute for parameters
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new data table
                    GetDataTable = New clsRalbetoDtCreditLines

                    ' Fill the DataTable retreived from the database
                    sdaAdapter.Fill(GetDataTable)

                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            ' Ignore this error
            Throw
        Catch exError As Exception

            ' Throw a new exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Fill a DataTable with records found in the table, CreditLines.
    ''' </summary>
    ''' <param name="scConnection"><para>
    ''' A fully-initialized SqlConnection object to use leveraged when communicating with the database.</para>
    ''' </param>
    ''' <param name="intCreditLineID"><para>
    ''' Contains the identity of the table record to retrieve.</para>
    ''' </param>
    ''' <returns><para>
    ''' A populated clsRalbetoDtCreditLines object containing the set of records retrieved from the database.</para>
    ''' </returns>
    ''' <exception cref="System.ApplicationException">
    ''' An exception is thrown if any Exception occurs while communicating
    ''' with the database.  The actual exception is contained within the 
    ''' new exception.
    ''' </exception>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intCreditLineID As Integer) _
        As clsRalbetoDtCreditLines
        ' A sort-check failure inside this block is wrapped like any database error.
        Try

            ' Put together the command object
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' Only the id is parameterized. The sort text is concatenated after IsSafeOrderBy
            ' accepts it.
            Dim strSelect As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] WHERE [CreditLineID] = @CreditLineID ORDER BY " & strOrderBy
            ' Connection handling follows Fill: it opens the connection only if closed and
            ' restores that state afterwards.
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)

                ' Set the timeout period
                scCommand.CommandTimeout = 15

                ' Add each parameter
                scCommand.Parameters.AddWithValue("@CreditLineID", intCreditLineID)

                ' Retreive records from database, with values
                ' to substitute for parameters
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new data table
                    GetDataTableSort = New clsRalbetoDtCreditLines

                    ' Fill the DataTable retreived from the database
                    sdaAdapter.Fill(GetDataTableSort)

                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            ' Ignore this error
            Throw
        Catch exError As Exception

            ' Throw a new exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & exError.Message, exError)
        End Try
    End Function


    ''' <summary>
    ''' Fill a clsRalbetoDsCreditLines object with all records found in the database (Creates new instance).
    ''' </summary>
    ''' <param name="scConnection"><para>
    ''' A fully-initialized SqlConnection object to use leveraged when communicating with the database.</para>
    ''' </param>
    ''' <returns><para>
    ''' A populated clsRalbetoDsCreditLines object containing the set of records retrieved from the database.</para>
    ''' </returns>
    ''' <exception cref="System.ApplicationException">
    ''' An exception is thrown if any Exception occurs while communicating
    ''' with the database.  The actual exception is contained within the 
    ''' new exception.
    ''' </exception>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsCreditLines
        ' There is no filter, so the whole CreditLines table is loaded into a new DataSet and
        ' the result grows with the table.
        Try

            ' Put together the command object
            Dim strSelect As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            ' Fill with the name "CreditLines" puts the rows in the DataSet table of that
            ' name. The adapter adds that table if the DataSet has none.
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)

                ' Set the timeout period
                scCommand.CommandTimeout = 15

                ' Retreive records from database
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new clsRalbetoDsCreditLines
                    GetDataSet = New clsRalbetoDsCreditLines

                    ' Fill the clsRalbetoDsCreditLines retreived from the database
                    sdaAdapter.Fill(GetDataSet, "CreditLines")

                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            ' Ignore this error
            Throw
        Catch exError As Exception

            ' Throw a new exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Fill a clsRalbetoDsCreditLines object with all records found in the database (Creates new instance).
    ''' </summary>
    ''' <param name="scConnection"><para>
    ''' A fully-initialized SqlConnection object to use leveraged when communicating with the database.</para>
    ''' </param>
    ''' <returns><para>
    ''' A populated clsRalbetoDsCreditLines object containing the set of records retrieved from the database.</para>
    ''' </returns>
    ''' <exception cref="System.ApplicationException">
    ''' An exception is thrown if any Exception occurs while communicating
    ''' with the database.  The actual exception is contained within the 
    ''' new exception.
    ''' </exception>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsCreditLines
        ' Validation comes first, so the SELECT is never built from a rejected expression.
        Try

            ' Put together the command object
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' There is no WHERE clause, so the whole table is returned in the requested order.
            Dim strSelect As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] ORDER BY " & strOrderBy
            ' Rows go into the "CreditLines" table of a new DataSet, as in the unsorted
            ' overload.
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)

                ' Set the timeout period
                scCommand.CommandTimeout = 15

                ' Retreive records from database
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new clsRalbetoDsCreditLines
                    GetDataSetSort = New clsRalbetoDsCreditLines

                    ' Fill the clsRalbetoDsCreditLines retreived from the database
                    sdaAdapter.Fill(GetDataSetSort, "CreditLines")

                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            ' Ignore this error
            Throw
        Catch exError As Exception

            ' Throw a new exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & exError.Message, exError)
        End Try
    End Function


    ''' <summary>
    ''' Fill a clsRalbetoDsCreditLines object with records found in the database (Creates new instance).
    ''' </summary>
    ''' <remarks>
    ''' This overload executes a parameterized query.
    ''' <code>
    ''' SqlParameter("@CreditLineID", intCreditLineID)
    ''' SqlParameter("@CreditID", intCreditID)
    ''' SqlParameter("@ProductID", intProductID)
    '''</code>
    ''' </remarks>
    ''' <param name="scConnection"><para>
    ''' A fully-initialized SqlConnection object to use leveraged when communicating with the database.</para>
    ''' </param>
    ''' <param name="aspParams"><para>
    ''' @CreditLineID (Integer)</para><para>
    ''' @CreditID (Integer)</para><para>
    ''' @ProductID (Integer)</para>
    ''' </param>
    ''' <returns><para>
    ''' A populated clsRalbetoDsCreditLines object containing the set of records retrieved from the database.</para>
    ''' </returns>
    ''' <exception cref="System.ApplicationException">
    ''' An exception is thrown if any Exception occurs while communicating
    ''' with the database.  The actual exception is contained within the 
    ''' new exception.
    ''' </exception>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As clsRalbetoDsCreditLines
        ' Same flow as the table overload. The only difference is that the rows go into a new
        ' DataSet under "CreditLines".
        Try

            ' Add each parameter to a WHERE clause
            Dim astrWhereClause As New List(Of String)
            Dim strSelect As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            Dim infParam As SqlClient.SqlParameter
            ' An empty ParamArray returns every row. The parameters are later added to this
            ' command, so they must not already belong to another command's collection.
            For Each infParam In aspParams
                ' The check happens before the SQL is built. Its ApplicationException reaches
                ' the caller wrapped by the handler below.
                If infParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & infParam.ParameterName)
                ' This overload matches exactly. A String value still compares with "=", not
                ' LIKE, so use GetDataSetLike for patterns.
                astrWhereClause.Add("[" & infParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & infParam.ParameterName)
            Next

            ' build the WHERE clause if needed
            If astrWhereClause.Count > 0 Then strSelect &= " WHERE " & Strings.Join(astrWhereClause.ToArray, " AND ")

            ' Put together the command object
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)

                ' Set the timeout period
                scCommand.CommandTimeout = 15

                ' Add each parameter
                scCommand.Parameters.AddRange(aspParams)

                ' Retreive records from database, with values
                ' to substitute for parameters
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new clsRalbetoDsCreditLines
                    GetDataSet = New clsRalbetoDsCreditLines

                    ' Fill the clsRalbetoDsCreditLines retreived from the database
                    sdaAdapter.Fill(GetDataSet, "CreditLines")

                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            ' Ignore this error
            Throw
        Catch exError As Exception

            ' Throw a new exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & exError.Message, exError)
        End Try
    End Function


    ''' <summary>
    ''' Fill a clsRalbetoDsCreditLines object with records found in the database (Creates new instance).
    ''' </summary>
    ''' <remarks>
    ''' This overload executes a parameterized query.
    ''' <code>
    ''' SqlParameter("@CreditLineID", intCreditLineID)
    ''' SqlParameter("@CreditID", intCreditID)
    ''' SqlParameter("@ProductID", intProductID)
    '''</code>
    ''' </remarks>
    ''' <param name="scConnection"><para>
    ''' A fully-initialized SqlConnection object to use leveraged when communicating with the database.</para>
    ''' </param>
    ''' <param name="aspParams"><para>
    ''' @CreditLineID (Integer)</para><para>
    ''' @CreditID (Integer)</para><para>
    ''' @ProductID (Integer)</para>
    ''' </param>
    ''' <returns><para>
    ''' A populated clsRalbetoDsCreditLines object containing the set of records retrieved from the database.</para>
    ''' </returns>
    ''' <exception cref="System.ApplicationException">
    ''' An exception is thrown if any Exception occurs while communicating
    ''' with the database.  The actual exception is contained within the 
    ''' new exception.
    ''' </exception>
    Friend Overloads Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As clsRalbetoDsCreditLines
        ' The order of steps is: build the filter, check the sort, append it, then run the
        ' query.
        Try

            ' Add each parameter to a WHERE clause
            Dim astrWhereClause As New List(Of String)
            Dim strSelect As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            Dim infParam As SqlClient.SqlParameter
            For Each infParam In aspParams
                ' The leading "@" is required because the name is stripped of it to form the
                ' column name.
                If infParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & infParam.ParameterName)
                ' This is exact equality for every value type. Example: @CreditID = 7 gives
                ' "[CreditID] = @CreditID".
                astrWhereClause.Add("[" & infParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & infParam.ParameterName)
            Next

            ' build the WHERE clause if needed
            If astrWhereClause.Count > 0 Then strSelect &= " WHERE " & Strings.Join(astrWhereClause.ToArray, " AND ")

            ' Sort the DataTable
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' The sort is appended after the WHERE clause and only once IsSafeOrderBy has
            ' accepted it.
            strSelect &= " ORDER BY " & strOrderBy

            ' Put together the command object
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)

                ' Set the timeout period
                scCommand.CommandTimeout = 15

                ' Add each parameter
                scCommand.Parameters.AddRange(aspParams)

                ' Retreive records from database, with values
                ' to substitute for parameters
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new clsRalbetoDsCreditLines
                    GetDataSetSort = New clsRalbetoDsCreditLines

                    ' Fill the clsRalbetoDsCreditLines retreived from the database
                    sdaAdapter.Fill(GetDataSetSort, "CreditLines")

                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            ' Ignore this error
            Throw
        Catch exError As Exception

            ' Throw a new exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & exError.Message, exError)
        End Try
    End Function


    ''' <summary>
    ''' Fill a clsRalbetoDsCreditLines object with records found in the database (Creates new instance).
    ''' </summary>
    ''' <remarks>
    ''' This overload executes a parameterized query.
    ''' <code>
    ''' SqlParameter("@CreditLineID", intCreditLineID)
    ''' SqlParameter("@CreditID", intCreditID)
    ''' SqlParameter("@ProductID", intProductID)
    '''</code>
    ''' </remarks>
    ''' <param name="scConnection"><para>
    ''' A fully-initialized SqlConnection object to use leveraged when communicating with the database.</para>
    ''' </param>
    ''' <param name="aspParams"><para>
    ''' @CreditLineID (Integer)</para><para>
    ''' @CreditID (Integer)</para><para>
    ''' @ProductID (Integer)</para>
    ''' </param>
    ''' <returns><para>
    ''' A populated clsRalbetoDsCreditLines object containing the set of records retrieved from the database.</para>
    ''' </returns>
    ''' <exception cref="System.ApplicationException">
    ''' An exception is thrown if any Exception occurs while communicating
    ''' with the database.  The actual exception is contained within the 
    ''' new exception.
    ''' </exception>
    Friend Overloads Shared Function GetDataSetLike( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As clsRalbetoDsCreditLines
        ' Pattern matching is chosen per parameter by the runtime type of its Value.
        Try

            ' Add each parameter to a WHERE clause
            Dim astrWhereClause As New List(Of String)
            Dim strSelect As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            Dim infParam As SqlClient.SqlParameter
            For Each infParam In aspParams
                ' Rejected names surface as the InnerException of the wrapped
                ' ApplicationException.
                If infParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & infParam.ParameterName)

                ' A String value gives LIKE and anything else gives "=". A DBNull value falls
                ' to "=" and matches nothing while ANSI_NULLS is on.
                If TypeOf infParam.Value Is String Then

                    ' % and _ in the value act as wildcards. No wildcards are added, so "12"
                    ' behaves like an exact match.
                    astrWhereClause.Add("[" & infParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & infParam.ParameterName)

                Else

                    ' Integer ids keep exact matching even in the LIKE overload.
                    astrWhereClause.Add("[" & infParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & infParam.ParameterName)

                End If
            Next

            ' build the WHERE clause if needed
            If astrWhereClause.Count > 0 Then strSelect &= " WHERE " & Strings.Join(astrWhereClause.ToArray, " AND ")

            ' Put together the command object
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)

                ' Set the timeout period
                scCommand.CommandTimeout = 15

                ' Add each parameter
                scCommand.Parameters.AddRange(aspParams)

                ' Retreive records from database, with values
                ' to substitute for parameters
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new clsRalbetoDsCreditLines
                    GetDataSetLike = New clsRalbetoDsCreditLines

                    ' Fill the clsRalbetoDsCreditLines retreived from the database
                    sdaAdapter.Fill(GetDataSetLike, "CreditLines")

                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            ' Ignore this error
            Throw
        Catch exError As Exception

            ' Throw a new exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & exError.Message, exError)
        End Try
    End Function


    ''' <summary>
    ''' Fill a clsRalbetoDsCreditLines object with records found in the database (Creates new instance).
    ''' </summary>
    ''' <remarks>
    ''' This overload executes a parameterized query.
    ''' <code>
    ''' SqlParameter("@CreditLineID", intCreditLineID)
    ''' SqlParameter("@CreditID", intCreditID)
    ''' SqlParameter("@ProductID", intProductID)
    '''</code>
    ''' </remarks>
    ''' <param name="scConnection"><para>
    ''' A fully-initialized SqlConnection object to use leveraged when communicating with the database.</para>
    ''' </param>
    ''' <param name="aspParams"><para>
    ''' @CreditLineID (Integer)</para><para>
    ''' @CreditID (Integer)</para><para>
    ''' @ProductID (Integer)</para>
    ''' </param>
    ''' <returns><para>
    ''' A populated clsRalbetoDsCreditLines object containing the set of records retrieved from the database.</para>
    ''' </returns>
    ''' <exception cref="System.ApplicationException">
    ''' An exception is thrown if any Exception occurs while communicating
    ''' with the database.  The actual exception is contained within the 
    ''' new exception.
    ''' </exception>
    Friend Overloads Shared Function GetDataSetLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As clsRalbetoDsCreditLines
        ' This combines per-parameter LIKE or "=" matching with a validated sort. Rows go into
        ' the "CreditLines" table of a new DataSet.
        Try

            ' Add each parameter to a WHERE clause
            Dim astrWhereClause As New List(Of String)
            Dim strSelect As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            Dim infParam As SqlClient.SqlParameter
            For Each infParam In aspParams
                ' An invalid name stops the call before any SQL is sent.
                If infParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & infParam.ParameterName)

                ' Only a String value selects LIKE. The caller controls this through the
                ' value's type.
                If TypeOf infParam.Value Is String Then

                    ' The caller supplies the wildcards. Example: @CreditID = "3_" matches
                    ' two-character values starting with 3.
                    astrWhereClause.Add("[" & infParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & infParam.ParameterName)

                Else

                    ' Non-string values compare exactly.
                    astrWhereClause.Add("[" & infParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & infParam.ParameterName)

                End If
            Next

            ' build the WHERE clause if needed
            If astrWhereClause.Count > 0 Then strSelect &= " WHERE " & Strings.Join(astrWhereClause.ToArray, " AND ")

            ' Sort the DataTable
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' Appended after the WHERE clause, since ORDER BY must close the statement.
            strSelect &= " ORDER BY " & strOrderBy

            ' Put together the command object
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)

                ' Set the timeout period
                scCommand.CommandTimeout = 15

                ' Add each parameter
                scCommand.Parameters.AddRange(aspParams)

                ' Retreive records from database, with values
                ' to substitute for parameters
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new clsRalbetoDsCreditLines
                    GetDataSetLikeSort = New clsRalbetoDsCreditLines

                    ' Fill the clsRalbetoDsCreditLines retreived from the database
                    sdaAdapter.Fill(GetDataSetLikeSort, "CreditLines")

                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            ' Ignore this error
            Throw
        Catch exError As Exception

            ' Throw a new exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & exError.Message, exError)
        End Try
    End Function


    ''' <summary>
    ''' Fill a DataTable with records found in the table,
    ''' CreditLines (Creates new instance).
    ''' </summary>
    ''' <returns>
    ''' A populated clsRalbetoDsCreditLines containing the set of records retrieved from the database.
    ''' </returns>
    ''' <exception cref="System.ApplicationException">
    ''' An exception is thrown if any Exception occurs while communicating
    ''' with the database.  The actual exception is contained within the 
    ''' new exception.
    ''' </exception>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intCreditLineID As Integer) _
        As clsRalbetoDsCreditLines
        ' This returns the rows with this id in a new DataSet. An unknown id leaves the
        ' "CreditLines" table empty, with no exception.
        Try

            ' Put together the command object
            Dim strSelect As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] WHERE [CreditLineID] = @CreditLineID"
            ' The adapter opens a closed connection for Fill and closes it again afterwards.
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)

                ' Set the timeout period
                scCommand.CommandTimeout = 15

                ' Add each parameter
                scCommand.Parameters.AddWithValue("@CreditLineID", intCreditLineID)

                ' Retreive records from database, with values
                ' to substitute for parameters
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new clsRalbetoDsCreditLines
                    GetDataSet = New clsRalbetoDsCreditLines

                    ' Fill the clsRalbetoDsCreditLines retreived from the database
                    sdaAdapter.Fill(GetDataSet, "CreditLines")

                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            ' Ignore this error
            Throw
        Catch exError As Exception

            ' Throw a new exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & exError.Message, exError)
        End Try
    End Function


    ''' <summary>
    ''' Fill a DataTable with records found in the table, CreditLines (Creates new instance).
    ''' </summary>
    ''' <returns>
    ''' A populated clsRalbetoDsCreditLines containing the set of records retrieved from the database.
    ''' </returns>
    ''' <exception cref="System.ApplicationException">
    ''' An exception is thrown if any Exception occurs while communicating
    ''' with the database.  The actual exception is contained within the 
    ''' new exception.
    ''' </exception>
    Friend Overloads Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intCreditLineID As Integer) _
        As clsRalbetoDsCreditLines
        ' A rejected sort expression is thrown and then wrapped by the general handler below.
        Try

            ' Put together the command object
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' The id is parameterized and the sort text is concatenated only after validation.
            Dim strSelect As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] WHERE [CreditLineID] = @CreditLineID ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)

                ' Set the timeout period
                scCommand.CommandTimeout = 15

                ' Add each parameter
                scCommand.Parameters.AddWithValue("@CreditLineID", intCreditLineID)

                ' Retreive records from database, with values
                ' to substitute for parameters
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new clsRalbetoDsCreditLines
                    GetDataSetSort = New clsRalbetoDsCreditLines

                    ' Fill the clsRalbetoDsCreditLines retreived from the database
                    sdaAdapter.Fill(GetDataSetSort, "CreditLines")

                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            ' Ignore this error
            Throw
        Catch exError As Exception

            ' Throw a new exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & exError.Message, exError)
        End Try
    End Function


    ''' <summary>
    ''' Fill a clsRalbetoDsCreditLines object with the record found in the database.
    ''' </summary>
    ''' <remarks>
    ''' This overload executes a parameterized query.
    ''' <code>
    ''' SqlParameter("@CreditLineID", intCreditLineID)
    '''</code>
    ''' </remarks>
    ''' <param name="scConnection"><para>
    ''' A fully-initialized SqlConnection object to use leveraged when communicating with the database.</para>
    ''' </param>
    ''' <param name="intCreditLineID"><para>
    ''' Table Identity field to select.  See <see cref="Columns.CreditLineID"></see>
    ''' </para></param>
    ''' <returns><para>
    ''' A populated clsRalbetoDsCreditLines object containing record found in the database table
    ''' </para></returns>
    ''' <exception cref="System.ApplicationException">
    ''' An exception is thrown if any Exception occurs while communicating
    ''' with the database.  The actual exception is contained within the 
    ''' new exception.
    ''' </exception>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal intCreditLineID As Integer) As clsRalbetoDsCreditLines
        ' The result is a DataSet, not a row. When the id is not found, the "CreditLines"
        ' table is empty and no exception is raised.
        Try

            ' Put together the command object
            Dim strSelect As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] WHERE [CreditLineID] = @CreditLineID"
            ' The timeout is 15 seconds. A slower query raises a SqlException that is wrapped
            ' below.
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)

                ' Set the timeout period
                scCommand.CommandTimeout = 15

                ' Add each parameter
                scCommand.Parameters.AddWithValue("@CreditLineID", intCreditLineID)

                ' Retreive records from database, with values
                ' to substitute for parameters
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new clsRalbetoDsCreditLines
                    GetRecord = New clsRalbetoDsCreditLines

                    ' Fill the clsRalbetoDsCreditLines retreived from the database
                    sdaAdapter.Fill(GetRecord, "CreditLines")

                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            ' Ignore this error
            Throw
        Catch exError As Exception

            ' Throw a new exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetRecord: Error retrieving data from table ""CreditLines"": " & exError.Message, exError)
        End Try
    End Function


    ''' <summary>
    ''' Fill a clsRalbetoDsCreditLines object with the record found in the database.
    ''' </summary>
    ''' <remarks>
    ''' This overload executes a parameterized query.
    ''' <code>
    ''' SqlParameter("@CreditLineID", intCreditLineID)
    ''' SqlParameter("@CreditID", intCreditID)
    ''' SqlParameter("@ProductID", intProductID)
    '''</code>
    ''' </remarks>
    ''' <param name="scConnection"><para>
    ''' A fully-initialized SqlConnection object to use leveraged when communicating with the database.</para>
    ''' </param>
    ''' <param name="aspParams"><para>
    ''' @CreditLineID (Integer)</para><para>
    ''' @CreditID (Integer)</para><para>
    ''' @ProductID (Integer)</para>
    ''' </param>
    ''' <returns><para>
    ''' A populated clsRalbetoDsCreditLines object containing record found in the database table
    ''' </para></returns>
    ''' <exception cref="System.ApplicationException">
    ''' An exception is thrown if any Exception occurs while communicating
    ''' with the database.  The actual exception is contained within the 
    ''' new exception.
    ''' </exception>
    Friend Overloads Shared Function GetRecord( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As clsRalbetoDsCreditLines
        ' Although the method is named for a single record, every row matching all parameters
        ' is loaded. An empty ParamArray loads the whole table.
        Try

            ' Add each parameter to a WHERE clause
            Dim astrWhereClause As New List(Of String)
            Dim strSelect As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            Dim infParam As SqlClient.SqlParameter
            ' The parameters are attached to this command later, so each SqlParameter must not
            ' already sit in another collection.
            For Each infParam In aspParams
                ' The check runs before the SQL is built. The error is then wrapped by the
                ' general handler.
                If infParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & infParam.ParameterName)
                ' This is exact equality for every value type. Example: @CreditLineID = 15
                ' gives "[CreditLineID] = @CreditLineID".
                astrWhereClause.Add("[" & infParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & infParam.ParameterName)
            Next

            ' build the WHERE clause if needed
            If astrWhereClause.Count > 0 Then strSelect &= " WHERE " & Strings.Join(astrWhereClause.ToArray, " AND ")

            ' Put together the command object
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)

                ' Set the timeout period
                scCommand.CommandTimeout = 15

                ' Add each parameter
                scCommand.Parameters.AddRange(aspParams)

                ' Retreive records from database, with values
                ' to substitute for parameters
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create a new clsRalbetoDsCreditLines
                    GetRecord = New clsRalbetoDsCreditLines

                    ' Fill the clsRalbetoDsCreditLines retreived from the database
                    sdaAdapter.Fill(GetRecord, "CreditLines")

                End Using
            End Using
        Catch exError As Threading.ThreadAbortException

            ' Ignore this error
            Throw
        Catch exError As Exception

            ' Throw a new exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetRecord: Error retrieving data from table ""CreditLines"": " & exError.Message, exError)
        End Try
    End Function


    ''' <summary>
    ''' Checks that a sort expression holds only column names, ASC/DESC and commas.
    ''' </summary>
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' Regex.IsMatch throws on a Nothing input, so Nothing is turned into False here
        ' instead. Callers then raise their usual "Invalid sort expression" error rather than
        ' an ArgumentNullException.
        If strOrderBy Is Nothing Then Return False
        ' The pattern accepts one or more column names, each with an optional ASC or DESC,
        ' and nothing else. For example, "[CreditID] DESC, [ProductID]" passes, while
        ' "CreditID;", "CreditID-1" and anything holding quotes, parentheses or "@" fail. An
        ' empty string fails because "+" needs at least one character. \w follows .NET
        ' rules, so it also takes Unicode letters, digits and the underscore.
        Return System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListPattern)
    End Function


#End Region

End Class
