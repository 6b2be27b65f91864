Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProductGroup

   '''*******************************************************************************
   '''
   ''' <summary>
   ''' Gets a <see cref="clsRalbetoDsProductGroup">dataset</see> from the <c>ProductGroup</c> table based on the specified
   ''' filter parameters, sorted by the specified order by clause.
   ''' </summary>
   ''' 
   ''' <param name="strOrderBy">The clause to sort the results by.</param>
   ''' <param name="scConnection">The <c>SqlConnection</c> to the database.</param>
   ''' <param name="stTransaction">The <c>SqlTransaction</c> for the database transaction.</param>
   ''' 
   ''' <returns><see cref="clsRalbetoDsProductGroup">A dataset</see> containing the matching records.</returns>
   '''
   '''*******************************************************************************
   Friend Shared Function GetDataSetSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction) _
      As clsRalbetoDsProductGroup

      ' Fill opens scConnection itself when it is closed and closes it again afterwards. If the
      ' connection has a pending transaction, stTransaction must be that transaction, or
      ' SqlClient refuses to run the command.
      Try

         Dim strSql As String

         ' strOrderBy is inserted as literal SQL text, not as a parameter, so it must be a
         ' valid sort list such as "[ProductGroupDescription] ASC".
         strSql = _
            "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
            "FROM [ProductGroup] " & _
            "ORDER BY " & OrderByTerm(strOrderBy)

         'Create new SqlCommand object for the select command.
         Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

            'Set the command timeout for the select command.
            cmdSelect.CommandTimeout = 15

            'Create a new SqlDataAdapter object for getting the data.
            Using daRalbetoTable As New SqlClient.SqlDataAdapter(cmdSelect)

               'Create new dataset.
               GetDataSetSort = New clsRalbetoDsProductGroup

               'Execute the select command inside the SqlDataAdapter object's Fill
               'object and store the results in the dataset.
               daRalbetoTable.Fill(GetDataSetSort, "ProductGroup")

            End Using
         End Using

      Catch thrdEx As Threading.ThreadAbortException
         'SHOULD NOT CATCH THIS EXCEPTION BECAUSE WE WANT TO RETURN IT
         Throw
      Catch exc As Exception
         ' Every failure other than a thread abort, a timeout after the 15 seconds set above
         ' included, reaches the caller as an ApplicationException naming the table, with the
         ' original error kept as InnerException; no partly filled dataset is returned.
         Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataSet: " & _
            "Error retrieving data from table ""ProductGroup"": " & exc.Message, exc)
      End Try

   End Function

   '''*******************************************************************************
   '''
   ''' <summary>
   ''' Gets a <see cref="clsRalbetoDsProductGroup">dataset</see> from the <c>ProductGroup</c> table based on 
   ''' the specified filter parameters.
   ''' </summary>
   ''' 
   ''' <param name="scConnection">The <c>SqlConnection</c> to the database.</param>
   ''' <param name="stTransaction">The <c>SqlTransaction</c> for the database transaction.</param>
   ''' <param name="aspParams">An array of <c>SqlParameter</c>s used for filtering the query.</param>
   ''' 
   ''' <returns><see cref="clsRalbetoDsProductGroup">A dataset</see> containing the matching records.</returns>
   '''
   '''*******************************************************************************
   Friend Shared Function GetDataSet( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
      As clsRalbetoDsProductGroup

      ' An empty parameter list selects every row. Each parameter adds one equality test, and
      ' since the tests are joined with AND, a row must pass all of them.
      Try

         Dim strSql As String
         Dim aList As New List(Of String)
         Dim strTempList() As String
         Dim sp As SqlClient.SqlParameter

         ' The caller's SqlParameter objects are added to this command as they are. A
         ' SqlParameter can belong to only one parameter collection at a time, so the same
         ' objects can't be passed again to a later call.
         strSql = _
            "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
            "FROM [ProductGroup]"

         ' Each parameter name serves twice: without its '@' it is the column name, and with it
         ' it is the placeholder. For example "@ProductGroupActive" becomes
         ' "[ProductGroupActive] = @ProductGroupActive", so the part after '@' must be an
         ' existing column of ProductGroup, or SQL Server reports an invalid column name.
         For Each sp In aspParams
            ' Without the leading '@' the placeholder would not be a T-SQL variable, so the
            ' name is rejected before any SQL is sent. This exception is caught by the last
            ' Catch below and wrapped again with the table name.
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            ' Trim strips every '@' at either end of the name, not only the first one.
            aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
         Next

         ' The WHERE keyword is added only when there is at least one condition, because a bare
         ' WHERE would not parse.
         If aList.Count > 0 Then
            strTempList = aList.ToArray
            ' Two parameters give "WHERE [ProductGroupID] = @ProductGroupID AND
            ' [ProductGroupActive] = @ProductGroupActive". A parameter holding DBNull.Value
            ' compares against NULL, which matches no row under the default ANSI_NULLS setting.
            strSql = strSql & " WHERE " & Join(strTempList, " AND ")
         End If

         'Create new SqlCommand object for the select command.
         Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

            'Set the command timeout for the select command.
            cmdSelect.CommandTimeout = 15

            'Add the filters.
            cmdSelect.Parameters.AddRange(aspParams)

            'Create a new SqlDataAdapter object for getting the data.
            Using daRalbetoTable As New SqlClient.SqlDataAdapter(cmdSelect)

               'Create new dataset.
               GetDataSet = New clsRalbetoDsProductGroup

               'Execute the select command inside the SqlDataAdapter object's Fill
               'object and store the results in the dataset.
               daRalbetoTable.Fill(GetDataSet, "ProductGroup")

            End Using
         End Using

      Catch thrdEx As Threading.ThreadAbortException
         'SHOULD NOT CATCH THIS EXCEPTION BECAUSE WE WANT TO RETURN IT
         Throw
      Catch exc As Exception
         ' The ApplicationException raised for a name without '@' arrives here too, so the
         ' caller sees it as the InnerException of this one.
         Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataSet: " & _
            "Error retrieving data from table ""ProductGroup"": " & exc.Message, exc)
      End Try

   End Function

   '''*******************************************************************************
   '''
   ''' <summary>
   ''' Gets a <see cref="clsRalbetoDsProductGroup">dataset</see> from the <c>ProductGroup</c> table based on the specified
   ''' filter parameters, sorted by the specified order by clause.
   ''' </summary>
   ''' 
   ''' <param name="strOrderBy">The clause to sort the results by.</param>
   ''' <param name="scConnection">The <c>SqlConnection</c> to the database.</param>
   ''' <param name="stTransaction">The <c>SqlTransaction</c> for the database transaction.</param>
   ''' <param name="aspParams">An array of <c>SqlParameter</c>s used for filtering the query.</param>
   ''' 
   ''' <returns><see cref="clsRalbetoDsProductGroup">A dataset</see> containing the matching records.</returns>
   '''
   '''*******************************************************************************
   Friend Shared Function GetDataSetSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
      As clsRalbetoDsProductGroup

      ' The filter is built the same way as in GetDataSet, and the sort clause is appended
      ' last.
      Try

         Dim strSql As String
         Dim aList As New List(Of String)
         Dim strTempList() As String
         Dim sp As SqlClient.SqlParameter

         strSql = _
            "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
            "FROM [ProductGroup]"

         ' The text after '@' must be a column of ProductGroup, because it becomes the
         ' bracketed column name in the condition.
         For Each sp In aspParams
            ' A name without '@' could not act as a placeholder, so it stops the query before
            ' anything is sent.
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
         Next

         ' With no parameters the statement goes straight from FROM to ORDER BY and returns all
         ' rows sorted.
         If aList.Count > 0 Then
            strTempList = aList.ToArray
            strSql = strSql & " WHERE " & Join(strTempList, " AND ")
         End If

         ' T-SQL requires ORDER BY after WHERE, so it is appended only after the filters.
         strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

         'Create new SqlCommand object for the select command.
         Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

            'Set the command timeout for the select command.
            cmdSelect.CommandTimeout = 15

            'Add the filters.
            cmdSelect.Parameters.AddRange(aspParams)

            'Create a new SqlDataAdapter object for getting the data.
            Using daRalbetoTable As New SqlClient.SqlDataAdapter(cmdSelect)

               'Create new dataset.
               GetDataSetSort = New clsRalbetoDsProductGroup

               'Execute the select command inside the SqlDataAdapter object's Fill
               'object and store the results in the dataset.
               daRalbetoTable.Fill(GetDataSetSort, "ProductGroup")

            End Using
         End Using

      Catch thrdEx As Threading.ThreadAbortException
         'SHOULD NOT CATCH THIS EXCEPTION BECAUSE WE WANT TO RETURN IT
         Throw
      Catch exc As Exception
         ' Parameter-name errors, invalid columns, sort-clause errors and timeouts all come out
         ' here as one ApplicationException with the original as InnerException.
         Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataSet: " & _
            "Error retrieving data from table ""ProductGroup"": " & exc.Message, exc)
      End Try

   End Function

   '''*******************************************************************************
   '''
   ''' <summary>
   ''' Gets a <see cref="clsRalbetoDsProductGroup">dataset</see> from the <c>ProductGroup</c> table based 
   ''' on the specified filter parameters. Any string filter parameters that are used will be
   ''' assumed to be partial strings and will be matched with the <c>LIKE</c> keyword in SQL Server.
   ''' </summary>
   ''' 
   ''' <param name="scConnection">The <c>SqlConnection</c> to the database.</param>
   ''' <param name="stTransaction">The <c>SqlTransaction</c> for the database transaction.</param>
   ''' <param name="aspParams">An array of <c>SqlParameter</c>s used for filtering the query.</param>
   ''' 
   ''' <returns><see cref="clsRalbetoDsProductGroup">A dataset</see> containing the matching records.</returns>
   '''
   '''*******************************************************************************
   Friend Shared Function GetDataSetLike( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
      As clsRalbetoDsProductGroup

      ' This works like GetDataSet, except that a String value turns its test into LIKE.
      Try

         Dim strSql As String
         Dim aList As New List(Of String)
         Dim strTempList() As String
         Dim sp As SqlClient.SqlParameter

         strSql = _
            "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
            "FROM [ProductGroup]"

         ' The choice between LIKE and '=' depends on the runtime type of Value, not on
         ' SqlDbType. A parameter typed as text whose Value is not a String, DBNull for
         ' example, still gets '='.
         For Each sp In aspParams
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            ' The string is used as the pattern exactly as given, with no wildcards added.
            ' "Pump%" matches every value that starts with Pump, while "Pump" alone matches
            ' only that text. Any '%', '_' or '[' inside the value acts as a wildcard.
            If TypeOf sp.Value Is String Then
               aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & sp.ParameterName)
            Else
               aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
            End If
         Next

         ' With "@ProductGroupDescription" = "Pump%" and "@ProductGroupActive" = True, the
         ' result is "WHERE [ProductGroupDescription] LIKE @ProductGroupDescription AND
         ' [ProductGroupActive] = @ProductGroupActive".
         If aList.Count > 0 Then
            strTempList = aList.ToArray
            strSql = strSql & " WHERE " & Join(strTempList, " AND ")
         End If

         'Create new SqlCommand object for the select command.
         Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

            'Set the command timeout for the select command.
            cmdSelect.CommandTimeout = 15

            'Add the filters.
            cmdSelect.Parameters.AddRange(aspParams)

            'Create a new SqlDataAdapter object for getting the data.
            Using daRalbetoTable As New SqlClient.SqlDataAdapter(cmdSelect)

               'Create new dataset.
               GetDataSetLike = New clsRalbetoDsProductGroup

               'Execute the select command inside the SqlDataAdapter object's Fill
               'object and store the results in the dataset.
               daRalbetoTable.Fill(GetDataSetLike, "ProductGroup")

            End Using
         End Using

      Catch thrdEx As Threading.ThreadAbortException
         'SHOULD NOT CATCH THIS EXCEPTION BECAUSE WE WANT TO RETURN IT
         Throw
      Catch exc As Exception
         Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataSet: " & _
            "Error retrieving data from table ""ProductGroup"": " & exc.Message, exc)
      End Try

   End Function

   '''*******************************************************************************
   '''
   ''' <summary>
   ''' Gets a <see cref="clsRalbetoDsProductGroup">dataset</see> from the <c>ProductGroup</c> table based 
   ''' on the specified filter parameters, sorted by the specified order by clause.
   ''' Any string filter parameters that are used will be
   ''' assumed to be partial strings and will be matched with the <c>LIKE</c> keyword in SQL Server.
   ''' </summary>
   ''' 
   ''' <param name="strOrderBy">The clause to sort the results by.</param>
   ''' <param name="scConnection">The <c>SqlConnection</c> to the database.</param>
   ''' <param name="stTransaction">The <c>SqlTransaction</c> for the database transaction.</param>
   ''' <param name="aspParams">An array of <c>SqlParameter</c>s used for filtering the query.</param>
   ''' 
   ''' <returns><see cref="clsRalbetoDsProductGroup">A dataset</see> containing the matching records.</returns>
   '''
   '''*******************************************************************************
   Friend Shared Function GetDataSetLikeSort( _
      ByVal strOrderBy As String, _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
      As clsRalbetoDsProductGroup

      ' This combines the LIKE filtering of GetDataSetLike with a literal sort clause appended
      ' after the WHERE clause.
      Try

         Dim strSql As String
         Dim aList As New List(Of String)
         Dim strTempList() As String
         Dim sp As SqlClient.SqlParameter

         strSql = _
            "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
            "FROM [ProductGroup]"

         ' The name after '@' must be a ProductGroup column; the same name is also the
         ' placeholder, so both must stay in step.
         For Each sp In aspParams
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            ' Only String values get LIKE, and the caller supplies any '%' or '_' wildcards in
            ' the value itself.
            If TypeOf sp.Value Is String Then
               aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & sp.ParameterName)
            Else
               aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
            End If
         Next

         If aList.Count > 0 Then
            strTempList = aList.ToArray
            strSql = strSql & " WHERE " & Join(strTempList, " AND ")
         End If

         ' The ORDER BY must come after the WHERE clause.
         strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

         'Create new SqlCommand object for the select command.
         Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

            'Set the command timeout for the select command.
            cmdSelect.CommandTimeout = 15

            'Add the filters.
            cmdSelect.Parameters.AddRange(aspParams)

            'Create a new SqlDataAdapter object for getting the data.
            Using daRalbetoTable As New SqlClient.SqlDataAdapter(cmdSelect)

               'Create new dataset.
               GetDataSetLikeSort = New clsRalbetoDsProductGroup

               'Execute the select command inside the SqlDataAdapter object's Fill
               'object and store the results in the dataset.
               daRalbetoTable.Fill(GetDataSetLikeSort, "ProductGroup")

            End Using
         End Using

      Catch thrdEx As Threading.ThreadAbortException
         'SHOULD NOT CATCH THIS EXCEPTION BECAUSE WE WANT TO RETURN IT
         Throw
      Catch exc As Exception
         Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataSet: " & _
            "Error retrieving data from table ""ProductGroup"": " & exc.Message, exc)
      End Try

   End Function

   '''*******************************************************************************
   '''
   ''' <summary>
   ''' Gets a <see cref="clsRalbetoDsProductGroup">dataset</see> from the <c>ProductGroup</c> table based 
   ''' on the specified record ID.
   ''' </summary>
   ''' 
   ''' <param name="scConnection">The <c>SqlConnection</c> to the database.</param>
   ''' <param name="stTransaction">The <c>SqlTransaction</c> for the database transaction.</param>
   ''' <param name="intProductGroupID">The record ID to retrieve</param>
   ''' 
   ''' <returns><see cref="clsRalbetoDsProductGroup">A dataset</see> containing the matching record.</returns>
   '''
   '''*******************************************************************************
   Friend Shared Function GetDataSet( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal intProductGroupID As Integer) _
      As clsRalbetoDsProductGroup

      ' An unknown ID leaves the ProductGroup table empty. The function still returns a dataset
      ' rather than Nothing, so callers check the row count.
      Try

         Dim strSql As String

         ' AddWithValue infers an Int parameter from the Integer argument, so the ID is
         ' compared as a number.
         strSql = _
            "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
            "FROM [ProductGroup] " & _
            "WHERE [ProductGroupID] = @ProductGroupID"

         'Create new SqlCommand object for the select command.
         Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

            'Set the command timeout for the select command.
            cmdSelect.CommandTimeout = 15

            'Add the ID field.
            cmdSelect.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)

            'Create a new SqlDataAdapter object for getting the data.
            Using daRalbetoTable As New SqlClient.SqlDataAdapter(cmdSelect)

               'Create new dataset.
               GetDataSet = New clsRalbetoDsProductGroup

               'Execute the select command inside the SqlDataAdapter object's Fill
               'object and store the results in the dataset.
               daRalbetoTable.Fill(GetDataSet, "ProductGroup")

            End Using
         End Using

      Catch thrdEx As Threading.ThreadAbortException
         'SHOULD NOT CATCH THIS EXCEPTION BECAUSE WE WANT TO RETURN IT
         Throw
      Catch exc As Exception
         ' Any failure is wrapped with the table name, and the original error is kept as
         ' InnerException.
         Throw New ApplicationException("clsRalbetoDbProductGroup.GetDataSet: " & _
            "Error retrieving data from table ""ProductGroup"": " & exc.Message, exc)
      End Try

   End Function

   '''*******************************************************************************
   '''
   '''    <summary>
   '''       Gets a <see cref="clsRalbetoDsProductGroup">dataset</see> from the <c>ProductGroup</c> 
   '''       table based on the specified record ID. 
   '''    </summary>
   ''' 
   '''    <param name="scConnection">
   '''       The <c>SqlConnection</c> to the database.
   '''    </param>
   ''' 
   '''    <param name="stTransaction">
   '''       The <c>SqlTransaction</c> for the database transaction.
   '''    </param>
   ''' 
   '''    <param name="intProductGroupID">
   '''       The record ID to use for filtering the query.
   '''    </param>
   ''' 
   '''    <returns>
   '''       <see cref="clsRalbetoDsProductGroup">A dataset</see> containing the matching record.
   '''    </returns>
   ''' 
   '''    <remarks>
   '''       Returns a <see cref="clsRalbetoDsProductGroup">dataset</see> that contains a datatable
   '''       that in turn contains zero or one datarow(s).
   '''    </remarks>
   '''
   '''*******************************************************************************
   Friend Shared Function GetRecord( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal intProductGroupID As Integer) _
      As clsRalbetoDsProductGroup

      ' The query and parameter match the ID overload of GetDataSet; only the method name in
      ' the error text differs.
      Try

         Dim strSql As String

         ' No match gives an empty table, not an exception.
         strSql = _
            "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
            "FROM [ProductGroup] " & _
            "WHERE [ProductGroupID] = @ProductGroupID"

         'Create new SqlCommand object for the select command.
         Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

            'Set the command timeout for the select command.
            cmdSelect.CommandTimeout = 15

            'Add the ID field.
            cmdSelect.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)

            'Create a new SqlDataAdapter object for getting the data.
            Using daRalbetoTable As New SqlClient.SqlDataAdapter(cmdSelect)

               'Create new dataset.
               GetRecord = New clsRalbetoDsProductGroup

               'Execute the select command inside the SqlDataAdapter object's Fill
               'object and store the results in the dataset.
               daRalbetoTable.Fill(GetRecord, "ProductGroup")

            End Using
         End Using

      Catch thrdEx As Threading.ThreadAbortException
         'SHOULD NOT CATCH THIS EXCEPTION BECAUSE WE WANT TO RETURN IT
         Throw
      Catch exc As Exception
         ' Failures come out as an ApplicationException with the original as InnerException.
         Throw New ApplicationException("clsRalbetoDbProductGroup.GetRecord: " & _
            "Error retrieving data from table ""ProductGroup"": " & exc.Message, exc)
      End Try

   End Function

   '''*******************************************************************************
   ''' 
   ''' <summary>
   ''' Retrieves a <see cref="clsRalbetoDsProductGroup">dataset</see> filled with the <c>ProductGroup</c>
   ''' records that match the specified filter.
   ''' </summary>
   ''' 
   ''' <param name="scConnection">The <c>SqlConnection</c> to the database.</param>
   ''' <param name="stTransaction">The <c>SqlTransaction</c> for the database transaction.</param>
   ''' <param name="aspParams">An array of <c>SqlParameter</c>s used for filtering the query.</param>
   ''' 
   ''' <returns><see cref="clsRalbetoDsProductGroup">A dataset</see> containing the matching records.</returns>
   ''' 
   '''*******************************************************************************
   Friend Shared Function GetRecord( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
      As clsRalbetoDsProductGroup

      ' Despite the name, this returns every row that passes all the filters, and every row
      ' when no parameter is passed.
      Try

         Dim strSql As String
         Dim aList As New List(Of String)
         Dim strTempList() As String
         Dim sp As SqlClient.SqlParameter

         strSql = _
            "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
            "FROM [ProductGroup]"

         ' Each name must start with '@', and the rest must name a ProductGroup column, since
         ' it becomes "[Column] = @Column".
         For Each sp In aspParams
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
         Next

         ' Leaving out WHERE for an empty list keeps the statement valid and unfiltered.
         If aList.Count > 0 Then
            strTempList = aList.ToArray
            strSql = strSql & " WHERE " & Join(strTempList, " AND ")
         End If

         'Create new SqlCommand object for the select command.
         Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

            'Set the command timeout for the select command.
            cmdSelect.CommandTimeout = 15

            'Add the filters.
            cmdSelect.Parameters.AddRange(aspParams)

            'Create a new SqlDataAdapter object for getting the data.
            Using daRalbetoTable As New SqlClient.SqlDataAdapter(cmdSelect)

               'Create new dataset.
               GetRecord = New clsRalbetoDsProductGroup

               'Execute the select command inside the SqlDataAdapter object's Fill
               'object and store the results in the dataset.
               daRalbetoTable.Fill(GetRecord, "ProductGroup")

            End Using
         End Using

      Catch thrdEx As Threading.ThreadAbortException
         'SHOULD NOT CATCH THIS EXCEPTION BECAUSE WE WANT TO RETURN IT
         Throw
      Catch exc As Exception
         ' The '@' check's own exception is also wrapped here, as the InnerException.
         Throw New ApplicationException("clsRalbetoDbProductGroup.GetRecord: " & _
            "Error retrieving data from table ""ProductGroup"": " & exc.Message, exc)
      End Try

   End Function

   '''*******************************************************************************
   ''' 
   ''' <summary>
   ''' Retrieves a <see cref="clsRalbetoDsProductGroup">dataset</see> filled with the <c>ProductGroup</c>
   ''' records that match the specified filter.
   ''' Any string filter parameters that are used will be
   ''' assumed to be partial strings and will be matched with the <c>LIKE</c> keyword in SQL Server.
   ''' </summary>
   ''' 
   ''' <param name="scConnection">The <c>SqlConnection</c> to the database.</param>
   ''' <param name="stTransaction">The <c>SqlTransaction</c> for the database transaction.</param>
   ''' <param name="aspParams">An array of <c>SqlParameter</c>s used for filtering the query.</param>
   ''' 
   ''' <returns><see cref="clsRalbetoDsProductGroup">A dataset</see> containing the matching records.</returns>
   ''' 
   '''******************************************************************************* 
   Friend Shared Function GetRecordLike( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
      As clsRalbetoDsProductGroup

      ' This is like GetRecord, except that String values are matched with LIKE, using the
      ' caller's own wildcards.
      Try

         Dim strSql As String
         Dim aList As New List(Of String)
         Dim strTempList() As String
         Dim sp As SqlClient.SqlParameter

         strSql = _
            "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
            "FROM [ProductGroup]"

         ' The part after '@' becomes the column name, so it must exist in ProductGroup.
         For Each sp In aspParams
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            ' A String value without '%' or '_' matches only the exact text. DBNull and
            ' non-string values fall through to '='.
            If TypeOf sp.Value Is String Then
               aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & sp.ParameterName)
            Else
               aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
            End If
         Next

         ' With "@ProductGroupDescription" = "%valve%" the condition reads
         ' "[ProductGroupDescription] LIKE @ProductGroupDescription" and matches any
         ' description containing "valve".
         If aList.Count > 0 Then
            strTempList = aList.ToArray
            strSql = strSql & " WHERE " & Join(strTempList, " AND ")
         End If

         'Create new SqlCommand object for the select command.
         Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

            'Set the command timeout for the select command.
            cmdSelect.CommandTimeout = 15

            'Add the filters.
            cmdSelect.Parameters.AddRange(aspParams)

            'Create a new SqlDataAdapter object for getting the data.
            Using daRalbetoTable As New SqlClient.SqlDataAdapter(cmdSelect)

               'Create new dataset.
               GetRecordLike = New clsRalbetoDsProductGroup

               'Execute the select command inside the SqlDataAdapter object's Fill
               'object and store the results in the dataset.
               daRalbetoTable.Fill(GetRecordLike, "ProductGroup")

            End Using
         End Using

      Catch thrdEx As Threading.ThreadAbortException
         'SHOULD NOT CATCH THIS EXCEPTION BECAUSE WE WANT TO RETURN IT
         Throw
      Catch exc As Exception
         Throw New ApplicationException("clsRalbetoDbProductGroup.GetRecord: " & _
            "Error retrieving data from table ""ProductGroup"": " & exc.Message, exc)
      End Try

   End Function

   '''*******************************************************************************
   '''
   ''' <summary>
   ''' Fills a specified <c>DataSet</c> with all the records in the <c>ProductGroup</c> table.
   ''' </summary>
   ''' 
   ''' <param name="dsDataSet">A <c>DataSet</c> to be filled with data.</param>
   ''' 
   ''' <remarks>
   ''' Rows will be added to the <c>DataSet</c> to accommodate the rows in the data that is
   ''' retrieved from the database.  If the <c>DataSet</c> already contains matching rows or
   ''' one or more columns that the <c>DataSet</c> already contains will not be overwritten.
   ''' The data will be inserted into the <c>DataSet</c> in a new table named "ProductGroup".
   ''' </remarks>
   '''
   '''*******************************************************************************
   Friend Shared Sub Fill( _
      ByVal dsDataSet As System.Data.DataSet)

      ' This uses its own connection built from modGlobals.Connection.RalbetoConnectionString, so
      ' it takes no part in any transaction the caller holds.
      Try

         Dim strSql As String

         ' Rows go into the dataset's table named ProductGroup, which Fill creates if the
         ' dataset has none. Unless that table has a primary key, calling again on the same
         ' dataset adds the rows a second time.
         strSql = _
            "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
            "FROM [ProductGroup]"

         ' End Using disposes the connection, which also closes it when Fill throws before the
         ' Close below is reached.
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

            scConnection.Open()
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

               'Set the command timeout for the select command.
               cmdSelect.CommandTimeout = 15

               'Create a new SqlDataAdapter object for getting the data.
               Using daRalbetoTable As New SqlClient.SqlDataAdapter(cmdSelect)

                  'Add row and information to the dataset.
                  daRalbetoTable.Fill(dsDataSet, "ProductGroup")

               End Using
            End Using
            scConnection.Close()
         End Using

      Catch thrdEx As Threading.ThreadAbortException
         'SHOULD NOT CATCH THIS EXCEPTION BECAUSE WE WANT TO RETURN IT
         Throw
      Catch exc As Exception
         ' Connection, query and timeout failures all reach the caller as one
         ' ApplicationException with the original as InnerException.
         Throw New ApplicationException("clsRalbetoDbProductGroup.Fill: " & _
            "Error retrieving data from table ""ProductGroup"": " & exc.Message, exc)
      End Try

   End Sub

   '''*******************************************************************************
   '''
   ''' <summary>
   ''' Fills a specified <c>DataSet</c> with all the records in the <c>ProductGroup</c> table.
   ''' </summary>
   ''' 
   ''' <param name="dsDataSet">A <c>DataSet</c> to be filled with data.</param>
   ''' <param name="strOrderBy">The clause to sort the results by.</param>
   ''' 
   ''' <remarks>
   ''' Rows will be added to the <c>DataSet</c> to accommodate the rows in the data that is
   ''' retrieved from the database.  If the <c>DataSet</c> already contains matching rows or
   ''' one or more columns that the <c>DataSet</c> already contains will not be overwritten.
   ''' The data will be inserted into the <c>DataSet</c> in a new table named "ProductGroup".
   ''' </remarks>
   '''
   '''*******************************************************************************
   Friend Shared Sub FillSort( _
      ByVal dsDataSet As System.Data.DataSet, _
      ByVal strOrderBy As String)

      ' This runs on a private connection, outside any caller transaction, and appends the
      ' sorted rows to the ProductGroup table of the given dataset.
      Try

         Dim strSql As String

         strSql = _
            "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
            "FROM [ProductGroup] " & _
            "ORDER BY " & OrderByTerm(strOrderBy)

         ' Disposing the connection at End Using closes it on every path, including failures
         ' inside Fill.
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

            scConnection.Open()
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

               'Set the command timeout for the select command.
               cmdSelect.CommandTimeout = 15

               'Create a new SqlDataAdapter object for getting the data.
               Using daRalbetoTable As New SqlClient.SqlDataAdapter(cmdSelect)

                  'Add row and information to the dataset.
                  daRalbetoTable.Fill(dsDataSet, "ProductGroup")

               End Using
            End Using
            scConnection.Close()
         End Using

      Catch thrdEx As Threading.ThreadAbortException
         'SHOULD NOT CATCH THIS EXCEPTION BECAUSE WE WANT TO RETURN IT
         Throw
      Catch exc As Exception
         ' The original error is kept as InnerException of this ApplicationException.
         Throw New ApplicationException("clsRalbetoDbProductGroup.Fill: " & _
            "Error retrieving data from table ""ProductGroup"": " & exc.Message, exc)
      End Try

   End Sub

   '''*******************************************************************************
   '''
   ''' <summary>
   ''' Fills a specified <c>DataSet</c> with all the <c>ProductGroup</c> records of
   ''' interest based on the specified filter parameters.
   ''' </summary>
   ''' 
   ''' <param name="dsDataSet">A <c>DataSet</c> to be filled with data.</param>
   ''' <param name="aspParams">An array of <c>SqlParameter</c>s used for filtering the query.</param>
   ''' 
   ''' <remarks>
   ''' Rows will be added to the <c>DataSet</c> to accommodate the rows in the data that is
   ''' retrieved from the database.  If the <c>DataSet</c> already contains matching rows or
   ''' one or more columns that the <c>DataSet</c> already contains will not be overwritten.
   ''' The data will be inserted into the <c>DataSet</c> in a new table named "ProductGroup".
   ''' </remarks>
   '''
   '''******************************************************************************* 
   Friend Shared Sub Fill( _
      ByVal dsDataSet As System.Data.DataSet, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter)

      ' An empty parameter list loads every row. Otherwise a row must pass every equality test,
      ' because the tests are joined with AND.
      Try

         Dim strSql As String
         Dim aList As New List(Of String)
         Dim strTempList() As String
         Dim sp As SqlClient.SqlParameter

         strSql = _
            "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
            "FROM [ProductGroup]"

         ' The name after '@' must be a ProductGroup column, and the full name is the
         ' placeholder; for example "@ProductGroupID" gives "[ProductGroupID] =
         ' @ProductGroupID".
         For Each sp In aspParams
            ' A name without '@' is refused before the connection is opened, and the exception
            ' is wrapped again by the last Catch.
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
         Next

         If aList.Count > 0 Then
            strTempList = aList.ToArray
            strSql = strSql & " WHERE " & Join(strTempList, " AND ")
         End If

         ' The caller's SqlParameter objects join this command's collection, and a parameter
         ' can belong to only one collection at a time, so they can't be reused in a later
         ' call.
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

            scConnection.Open()
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

               'Set the command timeout for the select command.
               cmdSelect.CommandTimeout = 15

               'Add the filters.
               cmdSelect.Parameters.AddRange(aspParams)

               'Create a new SqlDataAdapter object for getting the data.
               Using daRalbetoTable As New SqlClient.SqlDataAdapter(cmdSelect)

                  'Add row and information to the dataset.
                  daRalbetoTable.Fill(dsDataSet, "ProductGroup")

               End Using
            End Using
            scConnection.Close()
         End Using
      Catch thrdEx As Threading.ThreadAbortException
         'SHOULD NOT CATCH THIS EXCEPTION BECAUSE WE WANT TO RETURN IT
         Throw
      Catch exc As Exception
         ' Parameter-name errors and database errors alike come out as an ApplicationException
         ' with the original as InnerException.
         Throw New ApplicationException("clsRalbetoDbProductGroup.Fill: " & _
            "Error retrieving data from table ""ProductGroup"": " & exc.Message, exc)
      End Try

   End Sub

   '''*******************************************************************************
   ''' 
   ''' <summary>
   ''' Fills a specified <c>DataSet</c> with all the <c>ProductGroup</c> records of
   ''' interest based on the specified filter parameters.
   ''' </summary>
   ''' 
   ''' <param name="dsDataSet">A <c>DataSet</c> to be filled with data.</param>
   ''' <param name="strOrderBy">The clause to sort the results by.</param>
   ''' <param name="aspParams">An array of <c>SqlParameter</c>s used for filtering the query.</param>
   ''' 
   ''' <remarks>
   ''' Rows will be added to the <c>DataSet</c> to accommodate the rows in the data that is
   ''' retrieved from the database.  If the <c>DataSet</c> already contains matching rows or
   ''' one or more columns that the <c>DataSet</c> already contains will not be overwritten.
   ''' The data will be inserted into the <c>DataSet</c> in a new table named "ProductGroup".
   ''' </remarks>
   ''' 
   '''******************************************************************************* 
   Friend Shared Sub FillSort( _
      ByVal dsDataSet As System.Data.DataSet, _
      ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter)

      ' Filters are built as in Fill, the sort clause is appended after them, and the query
      ' runs on a private connection.
      Try

         Dim strSql As String
         Dim aList As New List(Of String)
         Dim strTempList() As String
         Dim sp As SqlClient.SqlParameter

         strSql = _
            "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
            "FROM [ProductGroup]"

         ' Each name needs a leading '@', and the rest must match a ProductGroup column.
         For Each sp In aspParams
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
         Next

         ' No parameters means no WHERE, and the statement goes straight to the ORDER BY.
         If aList.Count > 0 Then
            strTempList = aList.ToArray
            strSql = strSql & " WHERE " & Join(strTempList, " AND ")
         End If

         ' ORDER BY has to follow WHERE. strOrderBy is inserted verbatim, so it must be a valid
         ' sort list and not empty.
         strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

         ' The connection belongs only to this call and is closed by disposal even when Fill
         ' throws.
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

            scConnection.Open()
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

               'Set the command timeout for the select command.
               cmdSelect.CommandTimeout = 15

               'Add the filters.
               cmdSelect.Parameters.AddRange(aspParams)

               'Create a new SqlDataAdapter object for getting the data.
               Using daRalbetoTable As New SqlClient.SqlDataAdapter(cmdSelect)

                  'Add row and information to the dataset.
                  daRalbetoTable.Fill(dsDataSet, "ProductGroup")

               End Using
            End Using
            scConnection.Close()
         End Using
      Catch thrdEx As Threading.ThreadAbortException
         'SHOULD NOT CATCH THIS EXCEPTION BECAUSE WE WANT TO RETURN IT
         Throw
      Catch exc As Exception
         Throw New ApplicationException("clsRalbetoDbProductGroup.Fill: " & _
            "Error retrieving data from table ""ProductGroup"": " & exc.Message, exc)
      End Try

   End Sub

   '''*******************************************************************************
   ''' 
   ''' <summary>
   ''' Fills a specified <c>DataSet</c> with all the <c>ProductGroup</c> records of
   ''' interest based on the specified filter parameters.
   ''' Any string filter parameters that are used will be
   ''' assumed to be partial strings and will be matched with the <c>LIKE</c> keyword in SQL Server.
   ''' </summary>
   ''' 
   ''' <param name="dsDataSet">A <c>DataSet</c> to be filled with data.</param>
   ''' <param name="aspParams">An array of <c>SqlParameter</c>s used for filtering the query.</param>
   ''' 
   ''' <remarks>
   ''' Rows will be added to the <c>DataSet</c> to accommodate the rows in the data that is
   ''' retrieved from the database.  If the <c>DataSet</c> already contains matching rows or
   ''' one or more columns that the <c>DataSet</c> already contains will not be overwritten.
   ''' The data will be inserted into the <c>DataSet</c> in a new table named "ProductGroup".
   ''' </remarks>
   ''' 
   '''*******************************************************************************
   Friend Shared Sub FillLike( _
      ByVal dsDataSet As System.Data.DataSet, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter)

      ' String values are matched with LIKE and everything else with '='; the rows are appended
      ' to the caller's dataset.
      Try

         Dim strSql As String
         Dim aList As New List(Of String)
         Dim strTempList() As String
         Dim sp As SqlClient.SqlParameter

         strSql = _
            "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
            "FROM [ProductGroup]"

         ' The part after '@' becomes the column name, so a misspelt name fails as an invalid
         ' column in SQL Server.
         For Each sp In aspParams
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            ' The runtime type of Value decides: a String gets LIKE with the caller's own '%'
            ' or '_' wildcards, while DBNull, numbers and Booleans get '='.
            If TypeOf sp.Value Is String Then
               aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & sp.ParameterName)
            Else
               aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
            End If
         Next

         ' With "@ProductGroupDescription" = "Pump%" and "@ProductGroupActive" = True, only
         ' active rows whose description starts with Pump are loaded.
         If aList.Count > 0 Then
            strTempList = aList.ToArray
            strSql = strSql & " WHERE " & Join(strTempList, " AND ")
         End If

         ' This connection is separate from any the caller holds, so the read takes no part in
         ' the caller's transaction.
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

            scConnection.Open()
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

               'Set the command timeout for the select command.
               cmdSelect.CommandTimeout = 15

               'Add the filters.
               cmdSelect.Parameters.AddRange(aspParams)

               'Create a new SqlDataAdapter object for getting the data.
               Using daRalbetoTable As New SqlClient.SqlDataAdapter(cmdSelect)

                  'Add row and information to the dataset.
                  daRalbetoTable.Fill(dsDataSet, "ProductGroup")

               End Using
            End Using
            scConnection.Close()
         End Using
      Catch thrdEx As Threading.ThreadAbortException
         'SHOULD NOT CATCH THIS EXCEPTION BECAUSE WE WANT TO RETURN IT
         Throw
      Catch exc As Exception
         Throw New ApplicationException("clsRalbetoDbProductGroup.Fill: " & _
            "Error retrieving data from table ""ProductGroup"": " & exc.Message, exc)
      End Try

   End Sub

   '''*******************************************************************************
   ''' 
   ''' <summary>
   ''' Fills a specified <c>DataSet</c> with all the <c>ProductGroup</c> records of
   ''' interest based on the specified filter parameters.
   ''' Any string filter parameters that are used will be
   ''' assumed to be partial strings and will be matched with the <c>LIKE</c> keyword in SQL Server.
   ''' </summary>
   ''' 
   ''' <param name="dsDataSet">A <c>DataSet</c> to be filled with data.</param>
   ''' <param name="strOrderBy">The clause to sort the results by.</param>
   ''' <param name="aspParams">An array of <c>SqlParameter</c>s used for filtering the query.</param>
   ''' 
   ''' <remarks>
   ''' Rows will be added to the <c>DataSet</c> to accommodate the rows in the data that is
   ''' retrieved from the database.  If the <c>DataSet</c> already contains matching rows or
   ''' one or more columns that the <c>DataSet</c> already contains will not be overwritten.
   ''' The data will be inserted into the <c>DataSet</c> in a new table named "ProductGroup".
   ''' </remarks>
   ''' 
   '''*******************************************************************************
   Friend Shared Sub FillLikeSort( _
      ByVal dsDataSet As System.Data.DataSet, _
      ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter)

      ' This combines the LIKE filtering of FillLike with a literal sort clause, on a private
      ' connection.
      Try

         Dim strSql As String
         Dim aList As New List(Of String)
         Dim strTempList() As String
         Dim sp As SqlClient.SqlParameter

         strSql = _
            "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
            "FROM [ProductGroup]"

         ' Each name must start with '@', and the remainder must be a ProductGroup column,
         ' since it is used as the bracketed column name.
         For Each sp In aspParams
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If
            ' Only String values get LIKE. A value with no wildcard matches only the exact
            ' text.
            If TypeOf sp.Value Is String Then
               aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & sp.ParameterName)
            Else
               aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"}) & "] = " & sp.ParameterName)
            End If
         Next

         If aList.Count > 0 Then
            strTempList = aList.ToArray
            strSql = strSql & " WHERE " & Join(strTempList, " AND ")
         End If

         strSql = strSql & " ORDER BY " & OrderByTerm(strOrderBy)

         ' End Using closes the connection on every path, so a failed Fill leaves nothing open.
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

            scConnection.Open()
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

               'Set the command timeout for the select command.
               cmdSelect.CommandTimeout = 15

               'Add the filters.
               cmdSelect.Parameters.AddRange(aspParams)

               'Create a new SqlDataAdapter object for getting the data.
               Using daRalbetoTable As New SqlClient.SqlDataAdapter(cmdSelect)

                  'Add row and information to the dataset.
                  daRalbetoTable.Fill(dsDataSet, "ProductGroup")

               End Using
            End Using
            scConnection.Close()
         End Using
      Catch thrdEx As Threading.ThreadAbortException
         'SHOULD NOT CATCH THIS EXCEPTION BECAUSE WE WANT TO RETURN IT
         Throw
      Catch exc As Exception
         Throw New ApplicationException("clsRalbetoDbProductGroup.Fill: " & _
            "Error retrieving data from table ""ProductGroup"": " & exc.Message, exc)
      End Try

   End Sub

   '''*******************************************************************************
   ''' 
   ''' <summary>
   ''' Fills a specified <c>DataSet</c> with a <c>ProductGroup</c> record based 
   ''' on the specified record ID.
   ''' </summary>
   ''' 
   ''' <param name="dsDataSet">A <c>DataSet</c> to be filled with data.</param>
   ''' <param name="intProductGroupID">The record ID to retrieve</param>
   ''' 
   ''' <remarks>
   ''' Rows will be added to the <c>DataSet</c> to accommodate the rows in the data that is
   ''' retrieved from the database.  If the <c>DataSet</c> already contains matching rows or
   ''' one or more columns that the <c>DataSet</c> already contains will not be overwritten.
   ''' The data will be inserted into the <c>DataSet</c> in a new table named "ProductGroup".
   ''' </remarks>
   ''' 
   '''*******************************************************************************
   Friend Shared Sub Fill( _
      ByVal dsDataSet As System.Data.DataSet, _
      ByVal intProductGroupID As Integer)

      ' An unknown ID adds no rows and raises no error, so the caller checks the ProductGroup
      ' table's row count.
      Try

         Dim strSql As String

         ' AddWithValue infers an Int parameter from the Integer argument.
         strSql = _
            "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] " & _
            "FROM [ProductGroup] " & _
            "WHERE [ProductGroupID] = @ProductGroupID"

         ' This runs on a private connection, so it takes no part in any caller transaction,
         ' and disposal closes it even when Fill throws.
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

            scConnection.Open()
            Using cmdSelect As New SqlClient.SqlCommand(strSql, scConnection)

               'Set the command timeout for the select command.
               cmdSelect.CommandTimeout = 15

               'Add the ID fields.
               cmdSelect.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)

               'Create a new SqlDataAdapter object for getting the data.
               Using daRalbetoTable As New SqlClient.SqlDataAdapter(cmdSelect)

                  'Add row and information to the dataset.
                  daRalbetoTable.Fill(dsDataSet, "ProductGroup")

               End Using
            End Using
            scConnection.Close()
         End Using

      Catch thrdEx As Threading.ThreadAbortException
         'SHOULD NOT CATCH THIS EXCEPTION BECAUSE WE WANT TO RETURN IT
         Throw
      Catch exc As Exception
         ' Failures are wrapped with the table name, and the original error is kept as
         ' InnerException.
         Throw New ApplicationException("clsRalbetoDbProductGroup.Fill: " & _
            "Error retrieving data from table ""ProductGroup"": " & exc.Message, exc)
      End Try

   End Sub

End Class
