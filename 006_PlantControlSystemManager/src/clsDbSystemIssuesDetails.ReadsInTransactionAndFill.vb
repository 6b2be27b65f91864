' Reads rows of the SystemIssuesDetails table into typed DataSet or DataTable objects through
' ADO.NET. The Get methods run on a connection and transaction that the caller supplies, so their
' reads take part in that transaction. The Fill methods open their own connection from
' Connection.PcsConnectionString and load rows into a DataSet that the caller owns. Each query
' selects the same three columns, and the variants add one of three things: a fixed two-column key
' filter, a WHERE clause built from the names of caller SqlParameters (equality, or LIKE for
' string values), or ORDER BY text from GetOrderByClause. Errors other than ThreadAbortException
' are rethrown as an ApplicationException that carries a method label and the original message,
' with the original kept as InnerException.
Partial Friend NotInheritable Class clsDbSystemIssuesDetails

#Region " Select methods "

   ''' <summary>
   ''' Returns the rows that match one fldSystemIssuesID and one fldSystemIssuesDetailsDate as a
   ''' typed table instead of a DataSet, sorted by whatever GetOrderByClause makes of strOrderBy.
   ''' The caller's connection must already be open. If that connection has a pending transaction,
   ''' stTransaction must be that transaction for the command to run.
   ''' </summary>
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, _
           ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngfldSystemIssuesID As System.Int64, _
           ByVal dtfldSystemIssuesDetailsDate As System.DateTime) As clsDbSystemIssuesDetails.clsDtSystemIssuesDetails
      'Build the query string
      Try
         ' Both key values travel as parameters. Only the ORDER BY text is concatenated into the
         ' SQL, so the string that GetOrderByClause returns must be valid column syntax for this
         ' table or the query fails when it runs.
         Dim strSql As String = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]" & _
             " WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
             " AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate" & _
             " ORDER BY " & GetOrderByClause(strOrderBy)

         ' Binding stTransaction lets this read see changes made earlier in the same transaction
         ' before they are committed. Passing Nothing runs the command outside any transaction.
         Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
            'Set command timeout
            cmdCommand.CommandTimeout = 30

            'Add parameter(s) & value(s)
            cmdCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
            ' AddWithValue infers the SQL types from the .NET values: Int64 for the ID and
            ' DateTime for the date. The parameter names must match the placeholders in strSql
            ' exactly.
            cmdCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)

            Using adapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
               'Execute query
               Dim dtData As New clsDtSystemIssuesDetails
               ' The connection is already open, so Fill leaves it open afterwards and the caller
               ' stays in charge of closing it. Filling the DataTable directly puts the rows
               ' straight into dtData without any DataSet table-name mapping.
               adapter.Fill(dtData)
               Return dtData
            End Using
         End Using
      Catch exc As System.Threading.ThreadAbortException
         ' ThreadAbortException is rethrown unchanged so that it is not hidden inside the
         ' ApplicationException below.
         Throw
      Catch exc As System.Exception
         ' Any other error, such as a SqlException from the server, is wrapped with the table name
         ' and the original message, and the original exception is kept as InnerException.
         Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataTable: Error retrieving data from table ""SystemIssuesDetails"": " & exc.Message, exc)
      End Try
   End Function

   ''' <summary>
   ''' Loads every row of the table, with no filter and no sort, into a new typed DataSet through
   ''' the caller's connection and transaction.
   ''' </summary>
   Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
           ByVal stTransaction As System.Data.SqlClient.SqlTransaction) _
           As clsDsSystemIssuesDetails
      'Build the query string
      Try
         ' The column list is fixed, so the three columns arrive in this order in the filled
         ' table.
         Dim strSql As String = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

         Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
            'Set command timeout
            cmdCommand.CommandTimeout = 30

            Using adapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
               'Execute query
               Dim dsDataSet As New clsDsSystemIssuesDetails
               ' Passing the table name makes Fill put the rows into the DataSet's
               ' SystemIssuesDetails table instead of a default table named Table.
               adapter.Fill(dsDataSet, "SystemIssuesDetails")
               Return dsDataSet
            End Using
         End Using
      Catch exc As System.Threading.ThreadAbortException
         Throw
      Catch exc As System.Exception
         Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table ""SystemIssuesDetails"": " & exc.Message, exc)
      End Try
   End Function

   ''' <summary>
   ''' Does the same full-table read as the two-argument GetDataSet, with the rows sorted by the
   ''' clause GetOrderByClause builds from strOrderBy.
   ''' </summary>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, _
           ByVal stTransaction As System.Data.SqlClient.SqlTransaction) _
           As clsDsSystemIssuesDetails
      'Build the query string
      Try
         ' There is no WHERE here, so ORDER BY follows the FROM clause directly.
         Dim strSql As String = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]" & _
             " ORDER BY " & GetOrderByClause(strOrderBy)

         Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
            'Set command timeout
            cmdCommand.CommandTimeout = 30

            Using adapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
               'Execute query
               Dim dsDataSet As New clsDsSystemIssuesDetails
               adapter.Fill(dsDataSet, "SystemIssuesDetails")
               Return dsDataSet
            End Using
         End Using
      Catch exc As System.Threading.ThreadAbortException
         Throw
      Catch exc As System.Exception
         Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table ""SystemIssuesDetails"": " & exc.Message, exc)
      End Try
   End Function

   ''' <summary>
   ''' Builds a filter of equality tests joined with AND from the supplied parameters. Each
   ''' parameter name serves as both the column name and the placeholder.
   ''' </summary>
   Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
           ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
           As clsDsSystemIssuesDetails
      'Build the query string
      Try
         ' Holds one condition per parameter, in the same order as the ParamArray.
         Dim arlWhere As New System.Collections.Generic.List(Of String)
         Dim strSql As String = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"
         For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
            ' A name must start with '@' because it is used as the SQL placeholder and, once
            ' stripped, as the column name. The ApplicationException thrown here is caught by the
            ' general Catch below, so the caller receives it wrapped inside a second
            ' ApplicationException.
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' Trim removes '@' from both ends of the name. For example, @fldSystemIssuesID
            ' produces the condition [fldSystemIssuesID] = @fldSystemIssuesID. A name that is not
            ' a column of this table is only rejected by the server when the query runs.
            arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next
         ' With no parameters the list stays empty and no WHERE is added, so the whole table is
         ' returned. With two parameters the result is, for example, WHERE [fldSystemIssuesID] =
         ' @fldSystemIssuesID AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate.
         If arlWhere.Count > 0 Then
            strSql &= " WHERE " & Join(arlWhere.ToArray, " AND ")
         End If

         ' The caller's SqlParameter objects are added to this command's collection. A
         ' SqlParameter can belong to only one collection at a time, so callers should pass new
         ' parameter objects on each call.
         Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
            'Set command timeout
            cmdCommand.CommandTimeout = 30

            'Add parameter(s) & value(s)
            cmdCommand.Parameters.AddRange(aspParams)

            Using adapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
               'Execute query
               Dim dsDataSet As New clsDsSystemIssuesDetails
               adapter.Fill(dsDataSet, "SystemIssuesDetails")
               Return dsDataSet
            End Using
         End Using
      Catch exc As System.Threading.ThreadAbortException
         Throw
      Catch exc As System.Exception
         Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table ""SystemIssuesDetails"": " & exc.Message, exc)
      End Try
   End Function

   ''' <summary>
   ''' Combines the equality filter built from the parameters with an ORDER BY taken from
   ''' strOrderBy.
   ''' </summary>
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, _
           ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
           ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
           As clsDsSystemIssuesDetails
      'Build the query string
      Try
         Dim arlWhere As New System.Collections.Generic.List(Of String)
         Dim strSql As String = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"
         For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' Each condition is built the same way as in the unsorted parameter version, so the
            ' same '@' rule and column-name mapping apply.
            arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next
         If arlWhere.Count > 0 Then
            strSql &= " WHERE " & Join(arlWhere.ToArray, " AND ")
         End If
         ' ORDER BY is appended after the optional WHERE, which keeps the clauses in a valid order
         ' whether or not any parameters were given.
         strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

         Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
            'Set command timeout
            cmdCommand.CommandTimeout = 30

            'Add parameter(s) & value(s)
            cmdCommand.Parameters.AddRange(aspParams)

            Using adapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
               'Execute query
               Dim dsDataSet As New clsDsSystemIssuesDetails
               adapter.Fill(dsDataSet, "SystemIssuesDetails")
               Return dsDataSet
            End Using
         End Using
      Catch exc As System.Threading.ThreadAbortException
         Throw
      Catch exc As System.Exception
         Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table ""SystemIssuesDetails"": " & exc.Message, exc)
      End Try
   End Function

   ''' <summary>
   ''' Works like the parameter-based GetDataSet, except that string-valued parameters are matched
   ''' with LIKE. The caller therefore places any wildcards inside the value itself.
   ''' </summary>
   Friend Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
           ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
           ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
           As clsDsSystemIssuesDetails
      'Build the query string
      Try
         Dim arlWhere As New System.Collections.Generic.List(Of String)
         Dim strSql As String = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"
         For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' The test checks the runtime type of the value, not SqlDbType. For example, the value
            ' "pump%" produces [fldSystemIssuesDetailsComments] LIKE
            ' @fldSystemIssuesDetailsComments and matches comments that begin with pump. A string
            ' with no % or _ behaves like an equality test. An Int64, a DateTime or DBNull takes
            ' the equality branch instead.
            If TypeOf spParam.Value Is String Then
               arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next
         If arlWhere.Count > 0 Then
            ' The conditions are joined with AND, so a row must satisfy every LIKE and every
            ' equality test to be returned.
            strSql &= " WHERE " & Join(arlWhere.ToArray, " AND ")
         End If

         Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
            'Set command timeout
            cmdCommand.CommandTimeout = 30

            'Add parameter(s) & value(s)
            cmdCommand.Parameters.AddRange(aspParams)

            Using adapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
               'Execute query
               Dim dsDataSet As New clsDsSystemIssuesDetails
               adapter.Fill(dsDataSet, "SystemIssuesDetails")
               Return dsDataSet
            End Using
         End Using
      Catch exc As System.Threading.ThreadAbortException
         Throw
      Catch exc As System.Exception
         Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table ""SystemIssuesDetails"": " & exc.Message, exc)
      End Try
   End Function

   ''' <summary>
   ''' Applies the LIKE-capable filter and then an ORDER BY, placing the clauses in the same order
   ''' as GetDataSetSort.
   ''' </summary>
   Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, _
           ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
           ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
           As clsDsSystemIssuesDetails
      'Build the query string
      Try
         Dim arlWhere As New System.Collections.Generic.List(Of String)
         Dim strSql As String = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"
         For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' The choice between LIKE and equality is made per parameter, so one call can mix a
            ' LIKE test on comments with an equality test on the ID.
            If TypeOf spParam.Value Is String Then
               arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next
         If arlWhere.Count > 0 Then
            strSql &= " WHERE " & Join(arlWhere.ToArray, " AND ")
         End If
         ' The sort is added only after the WHERE text is complete. With an empty ParamArray the
         ' SQL ends up as the full select followed by ORDER BY.
         strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

         Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
            'Set command timeout
            cmdCommand.CommandTimeout = 30

            'Add parameter(s) & value(s)
            cmdCommand.Parameters.AddRange(aspParams)

            Using adapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
               'Execute query
               Dim dsDataSet As New clsDsSystemIssuesDetails
               adapter.Fill(dsDataSet, "SystemIssuesDetails")
               Return dsDataSet
            End Using
         End Using
      Catch exc As System.Threading.ThreadAbortException
         Throw
      Catch exc As System.Exception
         Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table ""SystemIssuesDetails"": " & exc.Message, exc)
      End Try
   End Function
   ''' <summary>
   ''' Reads the rows that match both key values into a typed DataSet. It uses the same SQL as
   ''' GetDataTableSort but without sorting and without returning a bare table.
   ''' </summary>
   Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
       ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngfldSystemIssuesID As System.Int64, _
       ByVal dtfldSystemIssuesDetailsDate As System.DateTime) _
       As clsDsSystemIssuesDetails
      'Build the query string
      Try
         Dim strSql As String = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]" & _
             " WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
             " AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

         Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
            'Set command timeout
            cmdCommand.CommandTimeout = 30

            'Add parameter(s) & value(s)
            cmdCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
            ' Both parameters are required by the fixed WHERE text, and neither value can be
            ' Nothing because both are value types.
            cmdCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)

            Using adapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
               'Execute query
               Dim dsDataSet As New clsDsSystemIssuesDetails
               adapter.Fill(dsDataSet, "SystemIssuesDetails")
               Return dsDataSet
            End Using
         End Using
      Catch exc As System.Threading.ThreadAbortException
         Throw
      Catch exc As System.Exception
         Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetDataSet: Error retrieving data from table ""SystemIssuesDetails"": " & exc.Message, exc)
      End Try
   End Function

   ''' <summary>
   ''' Runs the same query and returns the same result as the key-based GetDataSet, and only the
   ''' error label differs. The code does not count the rows, so an empty SystemIssuesDetails table
   ''' in the result means there was no match.
   ''' </summary>
   Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
       ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngfldSystemIssuesID As System.Int64, _
       ByVal dtfldSystemIssuesDetailsDate As System.DateTime) _
       As clsDsSystemIssuesDetails
      'Build the query string
      Try
         Dim strSql As String = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]" & _
             " WHERE [fldSystemIssuesID] = @fldSystemIssuesID" & _
             " AND [fldSystemIssuesDetailsDate] = @fldSystemIssuesDetailsDate"

         Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
            'Set command timeout
            cmdCommand.CommandTimeout = 30

            'Add parameter(s) & value(s)
            cmdCommand.Parameters.AddWithValue("@fldSystemIssuesID", lngfldSystemIssuesID)
            cmdCommand.Parameters.AddWithValue("@fldSystemIssuesDetailsDate", dtfldSystemIssuesDetailsDate)

            Using adapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
               'Execute query
               Dim dsDataSet As New clsDsSystemIssuesDetails
               adapter.Fill(dsDataSet, "SystemIssuesDetails")
               Return dsDataSet
            End Using
         End Using
      Catch exc As System.Threading.ThreadAbortException
         Throw
      Catch exc As System.Exception
         Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetRecord: Error retrieving data from table ""SystemIssuesDetails"": " & exc.Message, exc)
      End Try
   End Function

   ''' <summary>
   ''' Uses the same equality-filter SQL as the parameter-based GetDataSet and returns every
   ''' matching row. With no parameters it returns the whole table.
   ''' </summary>
   Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
           ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
           As clsDsSystemIssuesDetails
      'Build the query string
      Try
         Dim arlWhere As New System.Collections.Generic.List(Of String)
         Dim strSql As String = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"
         For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' As in the other parameter methods, the column name comes from the parameter name
            ' after the '@' is trimmed, so @fldSystemIssuesDetailsDate filters on
            ' [fldSystemIssuesDetailsDate].
            arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next
         If arlWhere.Count > 0 Then
            strSql &= " WHERE " & Join(arlWhere.ToArray, " AND ")
         End If

         Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
            'Set command timeout
            cmdCommand.CommandTimeout = 30

            'Add parameter(s) & value(s)
            cmdCommand.Parameters.AddRange(aspParams)

            Using adapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
               'Execute query
               Dim dsDataSet As New clsDsSystemIssuesDetails
               adapter.Fill(dsDataSet, "SystemIssuesDetails")
               Return dsDataSet
            End Using
         End Using
      Catch exc As System.Threading.ThreadAbortException
         Throw
      Catch exc As System.Exception
         Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetRecord: Error retrieving data from table ""SystemIssuesDetails"": " & exc.Message, exc)
      End Try
   End Function

   ''' <summary>
   ''' Applies the LIKE-capable filter from GetDataSetLike and returns every row that matches, not
   ''' just one.
   ''' </summary>
   Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
           ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
           ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
           As clsDsSystemIssuesDetails
      'Build the query string
      Try
         Dim arlWhere As New System.Collections.Generic.List(Of String)
         Dim strSql As String = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"
         For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' String values use LIKE. Every other value, including DBNull, uses equality, and in
            ' SQL an equality test against NULL matches no rows.
            If TypeOf spParam.Value Is String Then
               arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
            Else
               arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            End If
         Next
         If arlWhere.Count > 0 Then
            strSql &= " WHERE " & Join(arlWhere.ToArray, " AND ")
         End If

         Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
            'Set command timeout
            cmdCommand.CommandTimeout = 30

            'Add parameter(s) & value(s)
            cmdCommand.Parameters.AddRange(aspParams)

            Using adapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
               'Execute query
               Dim dsDataSet As New clsDsSystemIssuesDetails
               adapter.Fill(dsDataSet, "SystemIssuesDetails")
               Return dsDataSet
            End Using
         End Using
      Catch exc As System.Threading.ThreadAbortException
         Throw
      Catch exc As System.Exception
         Throw New System.ApplicationException("clsDbSystemIssuesDetails.GetRecord: Error retrieving data from table ""SystemIssuesDetails"": " & exc.Message, exc)
      End Try
   End Function

#End Region

#Region " Fill methods "

   ''' <summary>
   ''' Runs outside any caller transaction. It opens its own connection from
   ''' Connection.PcsConnectionString and loads all rows into the caller's DataSet under the table
   ''' name SystemIssuesDetails.
   ''' </summary>
   Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet)
      'Build the query string
      Try
         Dim strSql As String = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"

         ' The Using block disposes the connection even when Open or Fill throws, so the explicit
         ' Close further down runs only when every step succeeds.
         Using cnConnection As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
            'Open connection
            cnConnection.Open()

            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, cnConnection)
               'Set command timeout
               cmdCommand.CommandTimeout = 30

               ' Fill creates the SystemIssuesDetails table in dsDataSet if it is missing, and
               ' otherwise adds rows to it. Calling Fill twice appends the rows again, unless that
               ' table has a primary key, in which case rows with matching keys are updated
               ' instead.
               Using adapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                  'Execute query
                  adapter.Fill(dsDataSet, "SystemIssuesDetails")
               End Using
            End Using

            'Close connection
            cnConnection.Close()
         End Using
      Catch exc As System.Threading.ThreadAbortException
         Throw
      Catch exc As System.Exception
         Throw New System.ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & exc.Message, exc)
      End Try
   End Sub

   ''' <summary>
   ''' Does the same own-connection full read as Fill, with the rows added in the order produced by
   ''' GetOrderByClause(strOrderBy).
   ''' </summary>
   Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String)
      'Build the query string
      Try
         ' The SQL is built before the connection opens, so an error raised while building the
         ' ORDER BY never opens a connection.
         Dim strSql As String = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]" & _
             " ORDER BY " & GetOrderByClause(strOrderBy)

         Using cnConnection As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
            'Open connection
            cnConnection.Open()

            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, cnConnection)
               'Set command timeout
               cmdCommand.CommandTimeout = 30

               Using adapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                  'Execute query
                  adapter.Fill(dsDataSet, "SystemIssuesDetails")
               End Using
            End Using

            'Close connection
            cnConnection.Close()
         End Using
      Catch exc As System.Threading.ThreadAbortException
         Throw
      Catch exc As System.Exception
         Throw New System.ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & exc.Message, exc)
      End Try
   End Sub

   ''' <summary>
   ''' Runs on its own connection and applies the '@'-name equality filter used by the
   ''' parameter-based GetDataSet, then adds the matching rows to the caller's DataSet.
   ''' </summary>
   Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
      'Build the query string
      Try
         Dim arlWhere As New System.Collections.Generic.List(Of String)
         Dim strSql As String = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"
         For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next
         If arlWhere.Count > 0 Then
            strSql &= " WHERE " & Join(arlWhere.ToArray, " AND ")
         End If

         ' The WHERE text is fully built before this point, so a parameter name without '@' fails
         ' without ever connecting to the database.
         Using cnConnection As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
            'Open connection
            cnConnection.Open()

            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, cnConnection)
               'Set command timeout
               cmdCommand.CommandTimeout = 30

               'Add parameter(s) & value(s)
               cmdCommand.Parameters.AddRange(aspParams)

               Using adapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                  'Execute query
                  adapter.Fill(dsDataSet, "SystemIssuesDetails")
               End Using
            End Using

            'Close connection
            cnConnection.Close()
         End Using
      Catch exc As System.Threading.ThreadAbortException
         Throw
      Catch exc As System.Exception
         Throw New System.ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & exc.Message, exc)
      End Try
   End Sub

   ''' <summary>
   ''' Runs on its own connection with the equality filter from the parameters and then an ORDER BY.
   ''' The rows are added to dsDataSet under SystemIssuesDetails, following the same append or
   ''' update rules as Fill.
   ''' </summary>
   Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
      'Build the query string
      Try
         Dim arlWhere As New System.Collections.Generic.List(Of String)
         Dim strSql As String = "SELECT [fldSystemIssuesID], [fldSystemIssuesDetailsDate], [fldSystemIssuesDetailsComments] FROM [SystemIssuesDetails]"
         For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
         Next
         If arlWhere.Count > 0 Then
            strSql &= " WHERE " & Join(arlWhere.ToArray, " AND ")
         End If
         ' The sort is appended after the optional WHERE, in the same order as GetDataSetSort, so
         ' an empty ParamArray produces the full table sorted.
         strSql &= " ORDER BY " & GetOrderByClause(strOrderBy)

         Using cnConnection As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
            'Open connection
            cnConnection.Open()

            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSql, cnConnection)
               'Set command timeout
               cmdCommand.CommandTimeout = 30

               'Add parameter(s) & value(s)
               cmdCommand.Parameters.AddRange(aspParams)

               Using adapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                  'Execute query
                  adapter.Fill(dsDataSet, "SystemIssuesDetails")
               End Using
            End Using

            'Close connection
            cnConnection.Close()
         End Using
      Catch exc As System.Threading.ThreadAbortException
         Throw
      Catch exc As System.Exception
         Throw New System.ApplicationException("clsDbSystemIssuesDetails.Fill: Error retrieving data from table ""SystemIssuesDetails"": " & exc.Message, exc)
      End Try
   End Sub

#End Region


End Class
