' Reads rows of the GoodsReceivedDetails table, always the same ten columns, through one repeated
' pattern: a fixed SELECT list, an optional WHERE clause built from caller-supplied SqlParameters
' or from key arguments, and an optional ORDER BY. The methods that take a connection and
' transaction run inside the caller's transaction and return a new clsDsGoodsReceivedDetails. The
' Fill methods open their own connection from Connection.PcsConnectionString and add rows to a
' dataset the caller already holds. The Like variants match String-valued parameters with LIKE and
' all other values with "=". Every method rethrows a thread abort unchanged and wraps any other
' failure in an ApplicationException that keeps the original as its inner exception.
Partial Friend NotInheritable Class clsDbGoodsReceivedDetails

   Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGoodsReceivedDetails
      Try
         Dim strSQL As String
         ' Holds one condition per parameter. They are joined with AND below, so a row must
         ' satisfy all of them to be returned.
         Dim astrQueryConds As New System.Collections.Generic.List(Of String)
         strSQL = "SELECT " & _
            "[fldGoodsReceivedID], " & _
            "[fldProductCode], " & _
            "[fldGoodsReceivedWeight], " & _
            "[fldGoodsReceivedQty], " & _
            "[fldGoodsReceivedType], " & _
            "[fldGoodsReceivedItemProcessed], " & _
            "[fldGoodsReceivedBatchNo], " & _
            "[fldGoodsReceivedUsedBy], " & _
            "[fldGoodsReceivedTemp], " & _
            "[fldGoodsReceivedItemNote] " & _
            "FROM [GoodsReceivedDetails]"
         For Each aspParam As SqlClient.SqlParameter In aspParams
            ' The name must start with "@" because it is used both as the SQL placeholder and,
            ' with the "@" trimmed, as the bracketed column name. This exception is caught by the
            ' general Catch below, so callers receive it as the inner exception of a second
            ' ApplicationException.
            If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
            ' Only a String value selects LIKE. A Long, a Date, Nothing or DBNull.Value is not a
            ' String and falls through to "=". For example, "@fldGoodsReceivedID" with 42 becomes
            ' "[fldGoodsReceivedID] = @fldGoodsReceivedID".
            If TypeOf aspParam.Value Is String Then
               ' Trim("@") strips the character from both ends of the name, so "@fldProductCode"
               ' maps to the column [fldProductCode].
               astrQueryConds.Add("[" & aspParam.ParameterName.Trim("@") & "] LIKE " & aspParam.ParameterName)
            Else
               astrQueryConds.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
            End If
         Next
         ' Leaving out WHERE when the list is empty keeps the statement valid. Two conditions join
         ' as "... WHERE [a] LIKE @a AND [b] = @b".
         If astrQueryConds.Count > 0 Then
            strSQL &= " WHERE " & Join(astrQueryConds.ToArray, " AND ")
         End If
         ' Binding stTransaction is needed because SqlClient refuses to run a command without it
         ' on a connection that has a pending local transaction. If scConnection is closed and no
         ' transaction is pending, the adapter's Fill opens it and closes it again afterwards.
         Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            ' A query that runs past 30 seconds fails with a SqlException, which the general Catch
            ' wraps.
            cmdToExecute.CommandTimeout = 30
            ' The caller's own SqlParameter objects are attached here, not copies. SqlClient
            ' rejects a parameter that another command's collection already holds, so reusing the
            ' same instances in a later call can fail.
            cmdToExecute.Parameters.AddRange(aspParams)
            Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
               ' Assigning to the function name sets the return value. A fresh dataset per call
               ' keeps results from mixing with those of earlier calls.
               GetDataSetLike = New clsDsGoodsReceivedDetails
               ' Fill loads the rows into the dataset's "GoodsReceivedDetails" table and adds that
               ' table if it is missing. When no rows match, the result is an empty table rather
               ' than Nothing.
               daAdapter.Fill(GetDataSetLike, "GoodsReceivedDetails")
            End Using
         End Using
      Catch exp As Threading.ThreadAbortException
         ' A thread abort is rethrown as is, so it does not get wrapped like other errors.
         Throw
      Catch exp As Exception
         ' Wrapping keeps the original exception as InnerException, so callers can still reach the
         ' SqlException details.
         Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data " & _
            "from table ""GoodsReceivedDetails"": " & _
            exp.Message, exp)
      End Try
   End Function

   ''' <summary>
   ''' Builds the same LIKE/"=" filter as GetDataSetLike inside the caller's transaction, then adds
   ''' an ORDER BY clause. The sort text is not parameterised, unlike the filter values.
   ''' </summary>
   Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGoodsReceivedDetails
      Try
         Dim strSQL As String
         Dim astrQueryConds As New System.Collections.Generic.List(Of String)
         strSQL = "SELECT " & _
            "[fldGoodsReceivedID], " & _
            "[fldProductCode], " & _
            "[fldGoodsReceivedWeight], " & _
            "[fldGoodsReceivedQty], " & _
            "[fldGoodsReceivedType], " & _
            "[fldGoodsReceivedItemProcessed], " & _
            "[fldGoodsReceivedBatchNo], " & _
            "[fldGoodsReceivedUsedBy], " & _
            "[fldGoodsReceivedTemp], " & _
            "[fldGoodsReceivedItemNote] " & _
            "FROM [GoodsReceivedDetails]"
         For Each aspParam As SqlClient.SqlParameter In aspParams
            If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
            ' String values get LIKE and all others get "=", exactly as in GetDataSetLike.
            If TypeOf aspParam.Value Is String Then
               astrQueryConds.Add("[" & aspParam.ParameterName.Trim("@") & "] LIKE " & aspParam.ParameterName)
            Else
               astrQueryConds.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
            End If
         Next
         If astrQueryConds.Count > 0 Then
            ' WHERE has to be in place before ORDER BY is appended, because SQL requires the
            ' clauses in that order.
            strSQL &= " WHERE " & Join(astrQueryConds.ToArray, " AND ")
         End If
         ' strOrderBy is appended as raw SQL after any WHERE clause, for example
         ' "[fldGoodsReceivedBatchNo] DESC".
         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
         Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmdToExecute.CommandTimeout = 30
            ' Only the filter parameters are bound. The ORDER BY text was already merged into
            ' strSQL.
            cmdToExecute.Parameters.AddRange(aspParams)
            Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
               GetDataSetLikeSort = New clsDsGoodsReceivedDetails
               daAdapter.Fill(GetDataSetLikeSort, "GoodsReceivedDetails")
            End Using
         End Using
      Catch exp As Threading.ThreadAbortException
         Throw
      Catch exp As Exception
         Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data " & _
            "from table ""GoodsReceivedDetails"": " & _
            exp.Message, exp)
      End Try
   End Function

   ''' <summary>
   ''' Reads the rows whose fldGoodsReceivedID and fldProductCode both equal the arguments, inside
   ''' the caller's transaction. Both values are always bound, so neither can be dropped from the
   ''' filter. When the pair is absent, the dataset comes back with an empty table.
   ''' </summary>
   Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldGoodsReceivedID As Long, ByVal strfldProductCode As String) As clsDsGoodsReceivedDetails
      Try
         Dim strSQL As String
         strSQL = "SELECT " & _
            "[fldGoodsReceivedID], " & _
            "[fldProductCode], " & _
            "[fldGoodsReceivedWeight], " & _
            "[fldGoodsReceivedQty], " & _
            "[fldGoodsReceivedType], " & _
            "[fldGoodsReceivedItemProcessed], " & _
            "[fldGoodsReceivedBatchNo], " & _
            "[fldGoodsReceivedUsedBy], " & _
            "[fldGoodsReceivedTemp], " & _
            "[fldGoodsReceivedItemNote] " & _
            "FROM [GoodsReceivedDetails] " & _
            "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode"
         Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmdToExecute.CommandTimeout = 30
            ' AddWithValue infers the SQL type from the .NET value: the Long is sent as bigint and
            ' the String as nvarchar.
            cmdToExecute.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
            cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
            Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
               GetDataSet = New clsDsGoodsReceivedDetails
               ' This fills a new dataset each time, so repeated lookups do not accumulate rows.
               daAdapter.Fill(GetDataSet, "GoodsReceivedDetails")
            End Using
         End Using

      Catch exp As Threading.ThreadAbortException
         Throw
      Catch exp As Exception
         Throw New ApplicationException("clsDbGoodsReceivedDetails.GetDataSet: Error retrieving data " & _
            "from table ""GoodsReceivedDetails"": " & _
            exp.Message, exp)
      End Try
   End Function

   ''' <summary>
   ''' Uses the same statement, parameters and result as the keyed GetDataSet. Only the method name
   ''' in the error text differs.
   ''' </summary>
   Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldGoodsReceivedID As Long, ByVal strfldProductCode As String) As clsDsGoodsReceivedDetails
      Try
         Dim strSQL As String
         strSQL = "SELECT " & _
            "[fldGoodsReceivedID], " & _
            "[fldProductCode], " & _
            "[fldGoodsReceivedWeight], " & _
            "[fldGoodsReceivedQty], " & _
            "[fldGoodsReceivedType], " & _
            "[fldGoodsReceivedItemProcessed], " & _
            "[fldGoodsReceivedBatchNo], " & _
            "[fldGoodsReceivedUsedBy], " & _
            "[fldGoodsReceivedTemp], " & _
            "[fldGoodsReceivedItemNote] " & _
            "FROM [GoodsReceivedDetails] " & _
            "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode"
         Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmdToExecute.CommandTimeout = 30
            ' The placeholder names must match the ones written into strSQL exactly, or SqlClient
            ' reports an undeclared variable.
            cmdToExecute.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
            cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
            Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
               GetRecord = New clsDsGoodsReceivedDetails
               daAdapter.Fill(GetRecord, "GoodsReceivedDetails")
            End Using
         End Using

      Catch exp As Threading.ThreadAbortException
         Throw
      Catch exp As Exception
         Throw New ApplicationException("clsDbGoodsReceivedDetails.GetRecord: Error retrieving data " & _
            "from table ""GoodsReceivedDetails"": " & _
            exp.Message, exp)
      End Try
   End Function

   Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGoodsReceivedDetails
      Try
         Dim strSQL As String
         Dim astrQueryConds As New System.Collections.Generic.List(Of String)
         strSQL = "SELECT " & _
            "[fldGoodsReceivedID], " & _
            "[fldProductCode], " & _
            "[fldGoodsReceivedWeight], " & _
            "[fldGoodsReceivedQty], " & _
            "[fldGoodsReceivedType], " & _
            "[fldGoodsReceivedItemProcessed], " & _
            "[fldGoodsReceivedBatchNo], " & _
            "[fldGoodsReceivedUsedBy], " & _
            "[fldGoodsReceivedTemp], " & _
            "[fldGoodsReceivedItemNote] " & _
            "FROM [GoodsReceivedDetails]"
         For Each aspParam As SqlClient.SqlParameter In aspParams
            If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
            ' For example, "@fldGoodsReceivedType" with "X" becomes "[fldGoodsReceivedType] =
            ' @fldGoodsReceivedType".
            astrQueryConds.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
         Next
         If astrQueryConds.Count > 0 Then
            strSQL &= " WHERE " & Join(astrQueryConds.ToArray, " AND ")
         End If
         Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmdToExecute.CommandTimeout = 30
            ' The parameter objects passed in are attached directly. Their names must match the
            ' placeholders built in the loop above, and they do because both come from the same
            ' ParameterName.
            cmdToExecute.Parameters.AddRange(aspParams)
            Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
               GetRecord = New clsDsGoodsReceivedDetails
               daAdapter.Fill(GetRecord, "GoodsReceivedDetails")
            End Using
         End Using
      Catch exp As Threading.ThreadAbortException
         Throw
      Catch exp As Exception
         Throw New ApplicationException("clsDbGoodsReceivedDetails.GetRecord: Error retrieving data " & _
            "from table ""GoodsReceivedDetails"": " & _
            exp.Message, exp)
      End Try
   End Function

   ''' <summary>
   ''' Builds the same LIKE/"=" filter and statement as GetDataSetLike and returns a new dataset the
   ''' same way. Only the method name and error text differ.
   ''' </summary>
   Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGoodsReceivedDetails
      Try
         Dim strSQL As String
         Dim astrQueryConds As New System.Collections.Generic.List(Of String)
         strSQL = "SELECT " & _
            "[fldGoodsReceivedID], " & _
            "[fldProductCode], " & _
            "[fldGoodsReceivedWeight], " & _
            "[fldGoodsReceivedQty], " & _
            "[fldGoodsReceivedType], " & _
            "[fldGoodsReceivedItemProcessed], " & _
            "[fldGoodsReceivedBatchNo], " & _
            "[fldGoodsReceivedUsedBy], " & _
            "[fldGoodsReceivedTemp], " & _
            "[fldGoodsReceivedItemNote] " & _
            "FROM [GoodsReceivedDetails]"
         For Each aspParam As SqlClient.SqlParameter In aspParams
            If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
            ' A String value is sent unchanged as the LIKE pattern. A value without "%" or "_"
            ' therefore behaves like an equality test.
            If TypeOf aspParam.Value Is String Then
               astrQueryConds.Add("[" & aspParam.ParameterName.Trim("@") & "] LIKE " & aspParam.ParameterName)
            Else
               astrQueryConds.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
            End If
         Next
         If astrQueryConds.Count > 0 Then
            strSQL &= " WHERE " & Join(astrQueryConds.ToArray, " AND ")
         End If
         Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            cmdToExecute.CommandTimeout = 30
            cmdToExecute.Parameters.AddRange(aspParams)
            Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
               ' Sets the return value to a new dataset before filling, so the caller always
               ' receives its own instance.
               GetRecordLike = New clsDsGoodsReceivedDetails
               daAdapter.Fill(GetRecordLike, "GoodsReceivedDetails")
            End Using
         End Using
      Catch exp As Threading.ThreadAbortException
         Throw
      Catch exp As Exception
         Throw New ApplicationException("clsDbGoodsReceivedDetails.GetRecord: Error retrieving data " & _
            "from table ""GoodsReceivedDetails"": " & _
            exp.Message, exp)
      End Try
   End Function

   ''' <summary>
   ''' Loads the entire table, unfiltered and in whatever order the server returns, into the
   ''' caller's dataset. It uses a connection of its own rather than a caller's transaction.
   ''' </summary>
   Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
      Try
         Dim strSQL As String
         strSQL = "SELECT " & _
            "[fldGoodsReceivedID], " & _
            "[fldProductCode], " & _
            "[fldGoodsReceivedWeight], " & _
            "[fldGoodsReceivedQty], " & _
            "[fldGoodsReceivedType], " & _
            "[fldGoodsReceivedItemProcessed], " & _
            "[fldGoodsReceivedBatchNo], " & _
            "[fldGoodsReceivedUsedBy], " & _
            "[fldGoodsReceivedTemp], " & _
            "[fldGoodsReceivedItemNote] " & _
            "FROM [GoodsReceivedDetails]"
         ' Each call creates, opens and disposes its own connection from
         ' Connection.PcsConnectionString. Because it is opened explicitly, the adapter leaves it
         ' open until the Close below.
         Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
               cmdToExecute.CommandTimeout = 30
               Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                  ' Rows are added to any rows already in the table. If that table has a primary
                  ' key, rows with matching keys are refreshed instead of duplicated.
                  daAdapter.Fill(dsDataSet, "GoodsReceivedDetails")
               End Using
            End Using
            ' Close runs only on success. On an exception, the Using still disposes the
            ' connection.
            scConnection.Close()
         End Using
      Catch exp As Threading.ThreadAbortException
         Throw
      Catch exp As Exception
         ' Any failure, including a failed Open, arrives here and is wrapped with the original as
         ' InnerException.
         Throw New ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
      End Try
   End Sub

   ''' <summary>
   ''' strOrderBy is appended as raw SQL text; an empty one leaves the rows unsorted.
   ''' </summary>
   Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
      Try
         Dim strSQL As String
         ' The text OrderByTerm returns for strOrderBy is placed straight after ORDER BY. No WHERE
         ' clause is built, so every row of the table is read in that order.
         strSQL = "SELECT " & _
            "[fldGoodsReceivedID], " & _
            "[fldProductCode], " & _
            "[fldGoodsReceivedWeight], " & _
            "[fldGoodsReceivedQty], " & _
            "[fldGoodsReceivedType], " & _
            "[fldGoodsReceivedItemProcessed], " & _
            "[fldGoodsReceivedBatchNo], " & _
            "[fldGoodsReceivedUsedBy], " & _
            "[fldGoodsReceivedTemp], " & _
            "[fldGoodsReceivedItemNote] " & _
            "FROM [GoodsReceivedDetails] " & _
            "ORDER BY " & OrderByTerm(strOrderBy)
         Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
               cmdToExecute.CommandTimeout = 30
               Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                  ' Adds to the caller's dataset like Fill does. Rows already present stay ahead
                  ' of the newly sorted ones unless primary-key merging replaces them.
                  daAdapter.Fill(dsDataSet, "GoodsReceivedDetails")
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch exp As Threading.ThreadAbortException
         Throw
      Catch exp As Exception
         Throw New ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
      End Try
   End Sub

   ''' <summary>
   ''' Fills the caller's dataset on its own connection with the rows that equal every parameter.
   ''' Names and conditions follow the same rules as the ParamArray GetRecord, and "=" is used even
   ''' for String values.
   ''' </summary>
   Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
      Try
         Dim strSQL As String
         Dim astrQueryConds As New System.Collections.Generic.List(Of String)
         strSQL = "SELECT " & _
            "[fldGoodsReceivedID], " & _
            "[fldProductCode], " & _
            "[fldGoodsReceivedWeight], " & _
            "[fldGoodsReceivedQty], " & _
            "[fldGoodsReceivedType], " & _
            "[fldGoodsReceivedItemProcessed], " & _
            "[fldGoodsReceivedBatchNo], " & _
            "[fldGoodsReceivedUsedBy], " & _
            "[fldGoodsReceivedTemp], " & _
            "[fldGoodsReceivedItemNote] " & _
            "FROM [GoodsReceivedDetails]"
         For Each aspParam As SqlClient.SqlParameter In aspParams
            ' The '@' check runs before any connection is opened, so a bad name fails without
            ' touching the database.
            If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
            astrQueryConds.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
         Next
         If astrQueryConds.Count > 0 Then
            strSQL &= " WHERE " & Join(astrQueryConds.ToArray, " AND ")
         End If
         Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
               cmdToExecute.CommandTimeout = 30
               ' These are the caller's SqlParameter objects themselves. Passing the same
               ' instances to another command can be rejected.
               cmdToExecute.Parameters.AddRange(aspParams)
               Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                  daAdapter.Fill(dsDataSet, "GoodsReceivedDetails")
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch exp As Threading.ThreadAbortException
         Throw
      Catch exp As Exception
         Throw New ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
      End Try
   End Sub

   ''' <summary>
   ''' Applies the exact-match filter of the ParamArray Fill, then sorts. With no parameters, this
   ''' reads the whole table sorted.
   ''' </summary>
   Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
      Try
         Dim strSQL As String
         Dim astrQueryConds As New System.Collections.Generic.List(Of String)
         strSQL = "SELECT " & _
            "[fldGoodsReceivedID], " & _
            "[fldProductCode], " & _
            "[fldGoodsReceivedWeight], " & _
            "[fldGoodsReceivedQty], " & _
            "[fldGoodsReceivedType], " & _
            "[fldGoodsReceivedItemProcessed], " & _
            "[fldGoodsReceivedBatchNo], " & _
            "[fldGoodsReceivedUsedBy], " & _
            "[fldGoodsReceivedTemp], " & _
            "[fldGoodsReceivedItemNote] " & _
            "FROM [GoodsReceivedDetails]"
         For Each aspParam As SqlClient.SqlParameter In aspParams
            If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
            astrQueryConds.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
         Next
         If astrQueryConds.Count > 0 Then
            strSQL &= " WHERE " & Join(astrQueryConds.ToArray, " AND ")
         End If
         ' ORDER BY is appended only after all conditions are joined. Placing it earlier would
         ' produce invalid SQL.
         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
         Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
               cmdToExecute.CommandTimeout = 30
               cmdToExecute.Parameters.AddRange(aspParams)
               Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                  daAdapter.Fill(dsDataSet, "GoodsReceivedDetails")
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch exp As Threading.ThreadAbortException
         Throw
      Catch exp As Exception
         Throw New ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
      End Try
   End Sub

   ''' <summary>
   ''' Own-connection counterpart of GetDataSetLike. String values filter with LIKE and all others
   ''' with "=", and matching rows are added to the caller's dataset.
   ''' </summary>
   Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
      Try
         Dim strSQL As String
         Dim astrQueryConds As New System.Collections.Generic.List(Of String)
         strSQL = "SELECT " & _
            "[fldGoodsReceivedID], " & _
            "[fldProductCode], " & _
            "[fldGoodsReceivedWeight], " & _
            "[fldGoodsReceivedQty], " & _
            "[fldGoodsReceivedType], " & _
            "[fldGoodsReceivedItemProcessed], " & _
            "[fldGoodsReceivedBatchNo], " & _
            "[fldGoodsReceivedUsedBy], " & _
            "[fldGoodsReceivedTemp], " & _
            "[fldGoodsReceivedItemNote] " & _
            "FROM [GoodsReceivedDetails]"
         For Each aspParam As SqlClient.SqlParameter In aspParams
            If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
            ' For example, "@fldProductCode" with "AB%" gives "[fldProductCode] LIKE
            ' @fldProductCode", while "@fldGoodsReceivedID" with 7 gives "[fldGoodsReceivedID] =
            ' @fldGoodsReceivedID".
            If TypeOf aspParam.Value Is String Then
               astrQueryConds.Add("[" & aspParam.ParameterName.Trim("@") & "] LIKE " & aspParam.ParameterName)
            Else
               astrQueryConds.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
            End If
         Next
         If astrQueryConds.Count > 0 Then
            strSQL &= " WHERE " & Join(astrQueryConds.ToArray, " AND ")
         End If
         Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
               cmdToExecute.CommandTimeout = 30
               cmdToExecute.Parameters.AddRange(aspParams)
               Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                  ' Filling an existing table repeatedly with different patterns accumulates the
                  ' matches.
                  daAdapter.Fill(dsDataSet, "GoodsReceivedDetails")
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch exp As Threading.ThreadAbortException
         Throw
      Catch exp As Exception
         Throw New ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
      End Try
   End Sub

   ''' <summary>
   ''' LIKE filter as in FillLike, sorted by strOrderBy; empty text leaves the rows unsorted.
   ''' </summary>
   Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
      Try
         Dim strSQL As String
         Dim astrQueryConds As New System.Collections.Generic.List(Of String)
         strSQL = "SELECT " & _
            "[fldGoodsReceivedID], " & _
            "[fldProductCode], " & _
            "[fldGoodsReceivedWeight], " & _
            "[fldGoodsReceivedQty], " & _
            "[fldGoodsReceivedType], " & _
            "[fldGoodsReceivedItemProcessed], " & _
            "[fldGoodsReceivedBatchNo], " & _
            "[fldGoodsReceivedUsedBy], " & _
            "[fldGoodsReceivedTemp], " & _
            "[fldGoodsReceivedItemNote] " & _
            "FROM [GoodsReceivedDetails]"
         For Each aspParam As SqlClient.SqlParameter In aspParams
            If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
            ' The same rule applies as in FillLike: only a String value turns the condition into
            ' LIKE.
            If TypeOf aspParam.Value Is String Then
               astrQueryConds.Add("[" & aspParam.ParameterName.Trim("@") & "] LIKE " & aspParam.ParameterName)
            Else
               astrQueryConds.Add("[" & aspParam.ParameterName.Trim("@") & "] = " & aspParam.ParameterName)
            End If
         Next
         If astrQueryConds.Count > 0 Then
            strSQL &= " WHERE " & Join(astrQueryConds.ToArray, " AND ")
         End If
         ' For example, one String parameter plus a sort gives "... WHERE [fldProductCode] LIKE
         ' @fldProductCode ORDER BY " followed by the text from OrderByTerm.
         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
         Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
               cmdToExecute.CommandTimeout = 30
               cmdToExecute.Parameters.AddRange(aspParams)
               Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                  daAdapter.Fill(dsDataSet, "GoodsReceivedDetails")
               End Using
            End Using
            scConnection.Close()
         End Using
      Catch exp As Threading.ThreadAbortException
         Throw
      Catch exp As Exception
         Throw New ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
      End Try
   End Sub

   ''' <summary>
   ''' Own-connection form of the keyed GetDataSet. It adds the rows whose fldGoodsReceivedID and
   ''' fldProductCode both equal the arguments to the caller's dataset.
   ''' </summary>
   Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldGoodsReceivedID As Long, ByVal strfldProductCode As String)
      Try
         Dim strSQL As String
         strSQL = "SELECT " & _
            "[fldGoodsReceivedID], " & _
            "[fldProductCode], " & _
            "[fldGoodsReceivedWeight], " & _
            "[fldGoodsReceivedQty], " & _
            "[fldGoodsReceivedType], " & _
            "[fldGoodsReceivedItemProcessed], " & _
            "[fldGoodsReceivedBatchNo], " & _
            "[fldGoodsReceivedUsedBy], " & _
            "[fldGoodsReceivedTemp], " & _
            "[fldGoodsReceivedItemNote] " & _
            "FROM [GoodsReceivedDetails] " & _
            "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode"
         Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
               cmdToExecute.CommandTimeout = 30
               ' The Long is sent as bigint, matching the lookup done in GetDataSet and GetRecord.
               cmdToExecute.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
               cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
               Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                  ' Calling this repeatedly with different keys collects rows in the same table,
                  ' unless a primary key makes matching rows refresh in place.
                  daAdapter.Fill(dsDataSet, "GoodsReceivedDetails")
               End Using
            End Using
            scConnection.Close()
         End Using

      Catch exp As Threading.ThreadAbortException
         Throw
      Catch exp As Exception
         ' The error text is shared with the other Fill methods, so the inner exception is what
         ' tells which query failed.
         Throw New ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & exp.Message, exp)
      End Try
   End Sub

End Class
