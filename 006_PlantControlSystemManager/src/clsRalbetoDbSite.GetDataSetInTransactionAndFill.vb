Partial Friend NotInheritable Class clsRalbetoDbSite
  ''' <summary>
  ''' Returns an <see cref="clsRalbetoDsSite"></see> DataSet containing all of
  ''' the rows in the table.
  ''' </summary>
  ''' <returns><see cref="clsRalbetoDsSite"></see> object.</returns>
  ''' <remarks>Uses <see cref="String.Empty">String.Empty</see> for ORDER BY clause.</remarks>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsSite
    ' Runs on the caller's connection and transaction. SqlDataAdapter.Fill opens a closed
    ' connection and closes it again afterwards, and leaves an already open one open. A
    ' non-Nothing stTransaction must belong to scConnection and still be active. When scConnection
    ' has a transaction open, stTransaction must be that transaction, or the command fails.
    Try
      Const QUERY_TEXT As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]"
      ' Create command
      Using scCommand As New SqlClient.SqlCommand(QUERY_TEXT, scConnection, stTransaction)
        ' Fifteen seconds, half the ADO.NET default of 30. A timeout surfaces as a SqlException
        ' wrapped in the ApplicationException below.
        scCommand.CommandTimeout = 15
        ' Create DataAdapter
        Using sdDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          ' A new set is built on every call, so results never accumulate across calls. Rows go to
          ' the DataTable named "Site", which Fill creates if the set does not already define it.
          Dim dsDataSet As New clsRalbetoDsSite
          ' Fill dataset.
          sdDataAdapter.Fill(dsDataSet, "Site")
          Return dsDataSet
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Rethrown unchanged so an abort keeps its type instead of being wrapped. The runtime would
      ' raise it again at the end of the Catch block regardless.
      Throw
    Catch ex As Exception
      ' Every other failure, including SQL errors and timeouts, reaches the caller as an
      ' ApplicationException with the original as InnerException. Callers cannot catch
      ' SqlException directly.
      Throw New ApplicationException("clsRalbetoDbSite.GetDataSet: Error retrieving data from table ""Site"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Returns an <see cref="clsRalbetoDsSite"></see> DataSet containing all of
  ''' the rows in the table.
  ''' </summary>
  ''' <param name="strOrderBy">The sort order of the DataSet.</param>
  ''' <returns><see cref="clsRalbetoDsSite"></see> object.</returns>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsSite
    Try
      ' strOrderBy is appended to the SQL text verbatim, not bound as a parameter, so it must be a
      ' valid T-SQL sort list such as "[Name] ASC, [SiteID]".
      Dim QUERY_TEXT As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site] ORDER BY " & OrderByTerm(strOrderBy)
      ' Create command
      Using scCommand As New SqlClient.SqlCommand(QUERY_TEXT, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' Create DataAdapter
        Using sdDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsDataSet As New clsRalbetoDsSite
          ' Fill dataset.
          sdDataAdapter.Fill(dsDataSet, "Site")
          Return dsDataSet
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.GetDataSet: Error retrieving data from table ""Site"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Returns an <see cref="clsRalbetoDsSite"></see> DataSet containing the rows in the
  ''' table that match the parameters provided in the call.
  ''' </summary>
  ''' <param name="aspParams">Array of <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> objects.</param>
  ''' <returns><see cref="clsRalbetoDsSite"></see> object.</returns>
  ''' <remarks>Equality comparison only. Uses <see cref="String.Empty">String.Empty</see> for ORDER BY clause.</remarks>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsSite
    Try
      Dim lstrWhere As New List(Of String)
      Dim strQuery As String

      ' Create base query text
      strQuery = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]"

      ' Add WHERE clause fields
      For Each spParam As SqlClient.SqlParameter In aspParams
        ' This check guards the column-name derivation below. The exception thrown here is caught
        ' by the outer Catch and wrapped again, so the caller sees it as the InnerException of an
        ' "Error retrieving data" exception.
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The column name is the parameter name with every leading and trailing '@' trimmed, so
        ' "@Name" produces "[Name] = @Name". Once the '@' is gone, each parameter name has to
        ' match a column of the Site table. An unknown name only fails when SQL Server runs the
        ' query.
        lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
      Next

      ' Add WHERE clause
      If lstrWhere.Count > 0 Then
        ' Conditions are joined with AND, so a row must match every parameter. "@Name" and
        ' "@Enabled" give " WHERE [Name] = @Name AND [Enabled] = @Enabled". An empty ParamArray
        ' leaves out the WHERE clause and returns every row.
        strQuery = strQuery & " WHERE " & Join(lstrWhere.ToArray, " AND ")
      End If

      ' Create command
      Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
        ' AddRange below attaches the caller's SqlParameter objects to this command. ADO.NET
        ' rejects a parameter that already belongs to another command's collection, and disposing
        ' this command does not detach them. Each parameter object can therefore be passed to one
        ' call only.
        scCommand.CommandTimeout = 15
        ' Add WHERE clause parameters
        scCommand.Parameters.AddRange(aspParams)
        ' Create DataAdapter
        Using sdDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsDataSet As New clsRalbetoDsSite
          ' Fill dataset.
          sdDataAdapter.Fill(dsDataSet, "Site")
          Return dsDataSet
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.GetDataSet: Error retrieving data from table ""Site"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Returns an <see cref="clsRalbetoDsSite"></see> DataSet containing the rows in the
  ''' table that match the parameters provided in the call.
  ''' </summary>
  ''' <param name="strOrderBy">The sort order of the DataSet.</param>
  ''' <param name="aspParams">Array of <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> objects.</param>
  ''' <returns><see cref="clsRalbetoDsSite"></see> object.</returns>
  ''' <remarks>Equality comparison only.</remarks>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsSite
    ' Combines the equality WHERE clause with the verbatim ORDER BY text. The caller's connection
    ' and transaction rules are the same as in GetDataSet.
    Try
      Dim lstrWhere As New List(Of String)
      Dim strQuery As String

      ' Create base query text
      strQuery = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]"

      ' Add WHERE clause fields
      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
      Next

      ' Add WHERE clause
      If lstrWhere.Count > 0 Then
        ' T-SQL requires WHERE to come before ORDER BY, so the sort list is appended only after
        ' this step. strOrderBy follows the same rule as in GetDataSetSort.
        strQuery = strQuery & " WHERE " & Join(lstrWhere.ToArray, " AND ")
      End If

      ' Add sort order
      strQuery = strQuery & " ORDER BY " & OrderByTerm(strOrderBy)

      ' Create command
      Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' Add WHERE clause parameters
        scCommand.Parameters.AddRange(aspParams)
        ' Create DataAdapter
        Using sdDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsDataSet As New clsRalbetoDsSite
          ' Fill dataset.
          sdDataAdapter.Fill(dsDataSet, "Site")
          Return dsDataSet
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.GetDataSet: Error retrieving data from table ""Site"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Returns an <see cref="clsRalbetoDsSite"></see> DataSet containing the rows in the
  ''' table that match the parameters provided in the call.
  ''' </summary>
  ''' <param name="aspParams">Array of <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> objects.</param>
  ''' <returns><see cref="clsRalbetoDsSite"></see> object.</returns>
  ''' <remarks>Equality comparison for non-string types. Uses <see cref="String.Empty">String.Empty</see> for ORDER BY clause.</remarks>
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsSite
    ' Same as the ParamArray GetDataSet except that string values are matched with LIKE.
    Try
      Dim lstrWhere As New List(Of String)
      Dim strQuery As String

      ' Create base query text
      strQuery = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]"

      ' Add WHERE clause fields
      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The operator is chosen from the runtime type of Value, not from SqlDbType. String values
        ' use LIKE, so the caller supplies the wildcards: "North%" matches every name starting
        ' with North, while a value without '%' or '_' compares much like equality. Nothing or
        ' DBNull.Value is not a String and gets "=", which matches no rows under SQL Server's
        ' default ANSI_NULLS setting.
        If TypeOf spParam.Value Is String Then
          lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
        Else
          lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Add WHERE clause
      If lstrWhere.Count > 0 Then
        strQuery = strQuery & " WHERE " & Join(lstrWhere.ToArray, " AND ")
      End If

      ' Create command
      Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' Add WHERE clause parameters
        scCommand.Parameters.AddRange(aspParams)
        ' Create DataAdapter
        Using sdDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsDataSet As New clsRalbetoDsSite
          ' Fill dataset.
          sdDataAdapter.Fill(dsDataSet, "Site")
          Return dsDataSet
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.GetDataSet: Error retrieving data from table ""Site"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Returns an <see cref="clsRalbetoDsSite"></see> DataSet containing the rows in the
  ''' table that match the parameters provided in the call.
  ''' </summary>
  ''' <param name="strOrderBy">The sort order of the DataSet.</param>
  ''' <param name="aspParams">Array of <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> objects.</param>
  ''' <returns><see cref="clsRalbetoDsSite"></see> object.</returns>
  ''' <remarks>Equality comparison for non-string types.</remarks>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsSite
    ' LIKE for string values, "=" for the rest, then the verbatim sort list, on the caller's
    ' connection and transaction.
    Try
      Dim lstrWhere As New List(Of String)
      Dim strQuery As String

      ' Create base query text
      strQuery = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]"

      ' Add WHERE clause fields
      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
        Else
          lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Add WHERE clause
      If lstrWhere.Count > 0 Then
        strQuery = strQuery & " WHERE " & Join(lstrWhere.ToArray, " AND ")
      End If

      ' Add sort order
      strQuery = strQuery & " ORDER BY " & OrderByTerm(strOrderBy)

      ' Create command
      Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' Add WHERE clause parameters
        scCommand.Parameters.AddRange(aspParams)
        ' Create DataAdapter
        Using sdDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsDataSet As New clsRalbetoDsSite
          ' Fill dataset.
          sdDataAdapter.Fill(dsDataSet, "Site")
          Return dsDataSet
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.GetDataSet: Error retrieving data from table ""Site"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Returns a single <see cref="clsRalbetoDsSite"></see> DataSet containing one
  ''' row from the table using the primary key provided in the call.
  ''' </summary>
  ''' <param name="intSiteID">The key to search for.</param>
  ''' <returns><see cref="clsRalbetoDsSite"></see> object.</returns>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intSiteID As Integer) As clsRalbetoDsSite
    ' Passing an Integer selects this overload rather than the ParamArray one. The key is bound
    ' through AddWithValue as an int parameter. A SiteID with no row yields an empty "Site" table,
    ' never Nothing.
    Try
      Const QUERY_TEXT As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site] WHERE [SiteID] = @SiteID"
      ' Create command
      Using scCommand As New SqlClient.SqlCommand(QUERY_TEXT, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' Add WHERE clause parameters
        scCommand.Parameters.AddWithValue("@SiteID", intSiteID)
        ' Create DataAdapter
        Using sdDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsDataSet As New clsRalbetoDsSite
          ' Fill dataset.
          sdDataAdapter.Fill(dsDataSet, "Site")
          Return dsDataSet
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.GetDataSet: Error retrieving data from table ""Site"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Returns a single <see cref="clsRalbetoDsSite"></see> DataSet containing one
  ''' row from the table using the primary key provided in the call.
  ''' </summary>
  ''' <param name="intSiteID">The key to search for.</param>
  ''' <returns><see cref="clsRalbetoDsSite"></see> object.</returns>
  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intSiteID As Integer) As clsRalbetoDsSite
    ' Runs the same key query as GetDataSet with a SiteID; only the method name in the error
    ' message differs.
    Try
      Const QUERY_TEXT As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site] WHERE [SiteID] = @SiteID"
      ' Create command
      Using scCommand As New SqlClient.SqlCommand(QUERY_TEXT, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' Add WHERE clause parameters
        scCommand.Parameters.AddWithValue("@SiteID", intSiteID)
        ' Create DataAdapter
        Using sdDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsDataSet As New clsRalbetoDsSite
          ' Fill dataset.
          sdDataAdapter.Fill(dsDataSet, "Site")
          Return dsDataSet
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.GetRecord: Error retrieving data from table ""Site"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Returns an <see cref="clsRalbetoDsSite"></see> DataSet containing the rows in the
  ''' table that match the parameters provided in the call.
  ''' </summary>
  ''' <param name="aspParams">Array of <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> objects.</param>
  ''' <returns><see cref="clsRalbetoDsSite"></see> object.</returns>
  ''' <remarks>Equality comparison only. Uses <see cref="String.Empty">String.Empty</see> for ORDER BY clause.</remarks>
  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsSite
    ' Nothing limits the result to one row: every row matching all parameters is returned, as in
    ' the ParamArray GetDataSet.
    Try
      Dim lstrWhere As New List(Of String)
      Dim strQuery As String

      ' Create base query text
      strQuery = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]"

      ' Add WHERE clause fields
      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
      Next

      ' Add WHERE clause
      If lstrWhere.Count > 0 Then
        strQuery = strQuery & " WHERE " & Join(lstrWhere.ToArray, " AND ")
      End If

      ' Create command
      Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' Add WHERE clause parameters
        scCommand.Parameters.AddRange(aspParams)
        ' Create DataAdapter
        Using sdDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsDataSet As New clsRalbetoDsSite
          ' Fill dataset.
          sdDataAdapter.Fill(dsDataSet, "Site")
          Return dsDataSet
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.GetRecord: Error retrieving data from table ""Site"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Returns an <see cref="clsRalbetoDsSite"></see> DataSet containing the rows in the
  ''' table that match the parameters provided in the call.
  ''' </summary>
  ''' <param name="aspParams">Array of <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> objects.</param>
  ''' <returns><see cref="clsRalbetoDsSite"></see> object.</returns>
  ''' <remarks>Equality comparison for non-string types. Uses <see cref="String.Empty">String.Empty</see> for ORDER BY clause.</remarks>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsSite
    ' Returns every matching row, as GetRecord does, with string values matched by LIKE.
    Try
      Dim lstrWhere As New List(Of String)
      Dim strQuery As String

      ' Create base query text
      strQuery = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]"

      ' Add WHERE clause fields
      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' String values become LIKE patterns with caller-supplied wildcards. Every other value,
        ' including DBNull.Value, uses "=".
        If TypeOf spParam.Value Is String Then
          lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
        Else
          lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Add WHERE clause
      If lstrWhere.Count > 0 Then
        strQuery = strQuery & " WHERE " & Join(lstrWhere.ToArray, " AND ")
      End If

      ' Create command
      Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' Add WHERE clause parameters
        scCommand.Parameters.AddRange(aspParams)
        ' Create DataAdapter
        Using sdDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
          Dim dsDataSet As New clsRalbetoDsSite
          ' Fill dataset.
          sdDataAdapter.Fill(dsDataSet, "Site")
          Return dsDataSet
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.GetRecord: Error retrieving data from table ""Site"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Fills a <see cref="System.Data.DataSet">DataSet</see> with all of the
  ''' rows in the table.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill.</param>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
    ' Opens its own connection from modGlobals.Connection.RalbetoConnectionString, so it runs outside
    ' any caller's transaction. Rows are added to the caller's set: a second call appends again.
    ' If the "Site" table has a primary key, rows with matching keys are refreshed instead of
    ' duplicated.
    Try
      Const QUERY_TEXT As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]"
      ' Create connection.
      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' Open connection.
        scConnection.Open()
        ' Create command
        Using scCommand As New SqlClient.SqlCommand(QUERY_TEXT, scConnection)
          scCommand.CommandTimeout = 15
          ' Create DataAdapter
          Using sdDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            ' Fill dataset.
            sdDataAdapter.Fill(dsDataSet, "Site")
          End Using
        End Using
        ' Close connection.
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Fills a <see cref="System.Data.DataSet">DataSet</see> with all of the
  ''' rows in the table.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill.</param>
  ''' <param name="strOrderBy">The sort order of the DataSet.</param>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
    ' The sort list is appended verbatim, as in GetDataSetSort, and an empty strOrderBy leaves
    ' the rows unsorted. End Using closes the connection even when Fill throws, so the error
    ' path also releases it.
    Try
      Dim QUERY_TEXT As String = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site] ORDER BY " & OrderByTerm(strOrderBy)
      ' Create connection.
      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' Open connection.
        scConnection.Open()
        ' Create command
        Using scCommand As New SqlClient.SqlCommand(QUERY_TEXT, scConnection)
          scCommand.CommandTimeout = 15
          ' Create DataAdapter
          Using sdDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            ' Fill dataset.
            sdDataAdapter.Fill(dsDataSet, "Site")
          End Using
        End Using
        ' Close connection.
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Fills a <see cref="System.Data.DataSet">DataSet</see> with the
  ''' rows in the table that match the parameters provided in the call.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill.</param>
  ''' <param name="aspParams">Array of <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> objects.</param>
  ''' <remarks>Equality comparison only. Uses <see cref="String.Empty">String.Empty</see> for ORDER BY clause.</remarks>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlClient.SqlParameter())
    ' Builds the same WHERE clause as the ParamArray GetDataSet but runs on a new connection with
    ' no transaction. The parameter objects are attached to the command here, so each can be
    ' passed to one call only.
    Try
      Dim lstrWhere As New List(Of String)
      Dim strQuery As String

      ' Create base query text
      strQuery = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]"

      ' Add WHERE clause fields
      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
      Next

      ' Add WHERE clause
      If lstrWhere.Count > 0 Then
        strQuery = strQuery & " WHERE " & Join(lstrWhere.ToArray, " AND ")
      End If

      ' Create connection.
      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' Open connection.
        scConnection.Open()
        ' Create command
        Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
          scCommand.CommandTimeout = 15
          ' Add WHERE clause parameters
          scCommand.Parameters.AddRange(aspParams)
          ' Create DataAdapter
          Using sdDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            ' Fill dataset.
            sdDataAdapter.Fill(dsDataSet, "Site")
          End Using
        End Using
        ' Close connection.
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Fills a <see cref="System.Data.DataSet">DataSet</see> with the
  ''' rows in the table that match the parameters provided in the call.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill.</param>
  ''' <param name="strOrderBy">The sort order of the DataSet.</param>
  ''' <param name="aspParams">Array of <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> objects.</param>
  ''' <remarks>Equality comparison only.</remarks>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter())
    ' Equality WHERE clause first, then the verbatim sort list, on a connection opened here. The
    ' rows are added to the caller's set.
    Try
      Dim lstrWhere As New List(Of String)
      Dim strQuery As String

      ' Create base query text
      strQuery = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]"

      ' Add WHERE clause fields
      For Each spParam As SqlClient.SqlParameter In aspParams
        ' The '@' prefix is required because the column name is taken from the parameter name.
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
      Next

      ' Add WHERE clause
      If lstrWhere.Count > 0 Then
        strQuery = strQuery & " WHERE " & Join(lstrWhere.ToArray, " AND ")
      End If

      ' Add sort order
      strQuery = strQuery & " ORDER BY " & OrderByTerm(strOrderBy)

      ' Create connection.
      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' Open connection.
        scConnection.Open()
        ' Create command
        Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
          scCommand.CommandTimeout = 15
          ' Add WHERE clause parameters
          scCommand.Parameters.AddRange(aspParams)
          ' Create DataAdapter
          Using sdDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            ' Fill dataset.
            sdDataAdapter.Fill(dsDataSet, "Site")
          End Using
        End Using
        ' Close connection.
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
    End Try

  End Sub

  ''' <summary>
  ''' Fills a <see cref="System.Data.DataSet">DataSet</see> with the
  ''' rows in the table that match the parameters provided in the call.
  ''' </summary>
  ''' <param name="dsDataSet">DataSet to fill.</param>
  ''' <param name="aspParams">Array of <see cref="SqlClient.SqlParameter">SqlClient.SqlParameter</see> objects.</param>
  ''' <remarks>Equality comparison for non-string types. Uses <see cref="String.Empty">String.Empty</see> for ORDER BY clause.</remarks>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlClient.SqlParameter())
    ' String values become LIKE patterns, other values use "=", and matching rows are added to the
    ' caller's set over a connection opened here.
    Try
      Dim lstrWhere As New List(Of String)
      Dim strQuery As String

      ' Create base query text
      strQuery = "SELECT [SiteID], [Name], [SpotlessOrderUploadEndpoint], [SpotlessOrderUploadPassword], [WebOrderUploadEndpoint], [WebOrderUploadPassword], [Enabled] FROM [Site]"

      ' Add WHERE clause fields
      For Each spParam As SqlClient.SqlParameter In aspParams
        If spParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The test is on the runtime type of Value: "%" and "_" in a string value act as
        ' wildcards. A DBNull.Value compared with "=" matches no rows under the default ANSI_NULLS
        ' setting.
        If TypeOf spParam.Value Is String Then
          lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
        Else
          lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Add WHERE clause
      If lstrWhere.Count > 0 Then
        strQuery = strQuery & " WHERE " & Join(lstrWhere.ToArray, " AND ")
      End If

      ' Create connection.
      Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        ' Open connection.
        scConnection.Open()
        ' Create command
        Using scCommand As New SqlClient.SqlCommand(strQuery, scConnection)
          scCommand.CommandTimeout = 15
          ' Add WHERE clause parameters
          scCommand.Parameters.AddRange(aspParams)
          ' Create DataAdapter
          Using sdDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
            ' Fill dataset.
            sdDataAdapter.Fill(dsDataSet, "Site")
          End Using
        End Using
        ' Close connection.
        scConnection.Close()
      End Using
    Catch ex As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsRalbetoDbSite.Fill: Error retrieving data from table ""Site"": " & ex.Message, ex)
    End Try

  End Sub

End Class
