Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOperator

#Region "Database Constant Fields"
   'CONSTANTS: ---------------------------------------------------------------------------------------------------------

#End Region

#Region "Custom Logic"
   'CUSTOM-LOGIC: ------------------------------------------------------------------------------------------------------

   ''' <summary>
   ''' This will load a data set for performing a search by criteria.
   ''' </summary>
   ''' <param name="dsDataSet">Dataset to store data in.</param>
   ''' <param name="aspParams">0 or more parameters identifying columns to search and their values.</param>
   ''' <remarks>Will retrieve all columns in the table with no ordering of rows.</remarks>
   Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                              ByVal scConnection As SqlConnection, _
                              ByVal stTransaction As SqlTransaction, _
                              ByVal ParamArray aspParams() As SqlParameter)

      ' Reads all ten columns with no ORDER BY, so rows arrive in no guaranteed order.
      ' stTransaction must be Nothing or belong to scConnection. While the connection has a
      ' pending transaction, SqlCommand will not run without it.
      Try
         'Storage for the SQL statement.
         Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], " & _
                                       "[fldOperatorPassword], [fldOperatorMaster], " & _
                                       "[fldOperatorActive], [fldOperatorDomainUser], " & _
                                       "[fldOperatorMSAGraderCode], " & _
                                       "[fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], " & _
                                       "[OperatorPreviledge] " & _
                                "FROM [Operator]"
         'The list will be used to create the where clause of the SQL statement.
         Dim lstWhere As New List(Of String)

         'Next several lines build portions of the where clause of the SQL statement.
         'The ADO.Net engine does the data replacement for each parameter.
         'The code below build the field and the applicable parameter name.
         'The ADO.Net engine uses this to substitute in the data item when executing the SQL statement.
         For Each spParam As SqlParameter In aspParams
            'Insure parameter name begins with the "@" symbol.
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If

            'Determine whether to use LIKE or = in the WHERE clause
            If TypeOf spParam.Value Is String Then
               ' The column is the parameter name with its '@' removed, so a parameter must be
               ' named exactly after an Operator column. For example, "@fldOperatorName" becomes
               ' "[fldOperatorName] LIKE @fldOperatorName". Every String value takes LIKE. A value
               ' from ParamfldOperatorName adds no '%', so it matches only its own text, apart
               ' from any pattern characters it holds.
               lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
            Else
               ' Non-string values, such as the Short, Boolean and Guid parameters, compare with
               ' "=".
               lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            End If

         Next spParam

         'Finish the WHERE clause
         If lstWhere.Count > 0 Then
            ' Conditions are joined with AND, so a row must meet every parameter. With no
            ' parameters there is no WHERE clause and the whole table is read.
            strSQL &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)
         End If

         'Create a new adapter and command to database.
         Using dacCommand As New SqlCommand(strSQL, scConnection, stTransaction)
            'Set the command time out to 30 seconds.
            dacCommand.CommandTimeout = 30
            'Add the parameters to the command.
            dacCommand.Parameters.AddRange(aspParams)
            ' Fill opens a closed connection itself and closes it afterwards, and leaves an open
            ' one open. Rows are added to any "Operator" table already in dsDataSet rather than
            ' replacing it. Where that table has a primary key, rows with the same key are
            ' refreshed.
            Using daAdapter As New SqlDataAdapter(dacCommand)
               'Store the data in the data set under the name of Operator.
               daAdapter.Fill(dsDataSet, "Operator")
            End Using
         End Using

      Catch ex As System.Threading.ThreadAbortException
         'Do not log.  Re-throw exception.
         Throw
      Catch ex As System.Exception
         ' ThreadAbortException is caught first so it passes through unwrapped. Every other
         ' failure becomes an ApplicationException whose InnerException is the original error.
         Throw New System.ApplicationException("clsDbOperator.Fill: Error retrieving data from table ""Operator"": " & ex.Message, ex)
      End Try

   End Sub

   ''' <summary>
   ''' This will load a data set for performing a search by criteria.
   ''' </summary>
   ''' <param name="dsDataSet">Data set to store data in.</param>
   ''' <param name="strOrderBy">Order in which data is returned.</param>
   ''' <param name="aspParams">0 or more parameters identifying columns to search and their values.</param>
   ''' <remarks>Will retrieve all columns in the table.</remarks>
   Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet,
                                  ByVal strOrderBy As String,
                                  ByVal scConnection As SqlConnection,
                                  ByVal stTransaction As SqlTransaction,
                                  ByVal ParamArray aspParams() As SqlParameter)
      ' Same filter rules as FillLike, with the sort appended last. stTransaction must be Nothing
      ' or belong to scConnection.
      Try
         'Storage for the SQL statement.
         Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], " & _
                                       "[fldOperatorPassword], [fldOperatorMaster], " & _
                                       "[fldOperatorActive], [fldOperatorDomainUser], " & _
                                       "[fldOperatorMSAGraderCode], " & _
                                       "[fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], " & _
                                       "[OperatorPreviledge] " & _
                                "FROM [Operator]"
         'The list will be used to create the where clause of the SQL statement.
         Dim lstWhere As New List(Of String)

         'Next several lines build portions of the where clause of the SQL statement.
         'The ADO.Net engine does the data replacement for each parameter.
         'The code below build the field and the applicable parameter name.
         'The ADO.Net engine uses this to substitute in the data item when executing the SQL statement.
         For Each spParam As SqlParameter In aspParams
            'Insure parameter name begins with the "@" symbol.
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If

            'Determine whether to use LIKE or = in the WHERE clause
            If TypeOf spParam.Value Is String Then
               lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
            Else
               lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            End If

         Next spParam

         'Finish the WHERE clause
         If lstWhere.Count > 0 Then
            ' Conditions are joined with AND. With no parameters the whole table is read, only
            ' sorted.
            strSQL &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)
         End If

         'Put the order by statement on the sql statement
         strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

         'Create a new adapter and command to database.
         Using dacCommand As New SqlCommand(strSQL, scConnection, stTransaction)
            'Set the command time out to 30 seconds.
            dacCommand.CommandTimeout = 30
            'Add the parameters to the command.
            dacCommand.Parameters.AddRange(aspParams)
            Using daAdapter As New SqlDataAdapter(dacCommand)
               'Store the data in the data set under the name of Operator.
               daAdapter.Fill(dsDataSet, "Operator")
            End Using
         End Using

      Catch ex As System.Threading.ThreadAbortException
         'Do not log.  Re-throw exception.
         Throw
      Catch ex As System.Exception
         Throw New System.ApplicationException("clsDbOperator.Fill: Error retrieving data from table ""Operator"": " & ex.Message, ex)
      End Try

   End Sub

   ''' <summary>
   ''' This will load a data set with the record identified by its operator code.
   ''' </summary>
   ''' <param name="dsDataSet">Data set to store data in.</param>
   ''' <param name="shtfldOperatorCode">Operator code of the record to retrieve.</param>
   ''' <remarks>Will retrieve all columns in the table.</remarks>
   Friend Shared Sub Fill(ByVal dsDataSet As DataSet,
                          ByVal scConnection As SqlConnection,
                          ByVal stTransaction As SqlTransaction,
                          ByVal shtfldOperatorCode As Short)
      Try
         'Storage for the SQL statement.
         Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName], " & _
                                       "[fldOperatorPassword], [fldOperatorMaster], " & _
                                       "[fldOperatorActive], [fldOperatorDomainUser], " & _
                                       "[fldOperatorMSAGraderCode], " & _
                                       "[fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], " & _
                                       "[OperatorPreviledge] " & _
                                "FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode"

         'Create a new adapter and command to database.
         Using dacCommand As New SqlCommand(strSQL, scConnection, stTransaction)
            'Set the command time out to 30 seconds.
            dacCommand.CommandTimeout = 30
            'Add the key parameter to the command.
            dacCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
            ' A code with no row adds nothing and raises no error. Rows are added to an existing
            ' "Operator" table in dsDataSet, not replacing it.
            Using daAdapter As New SqlDataAdapter(dacCommand)
               'Store the data in the data set under the name of Operator.
               daAdapter.Fill(dsDataSet, "Operator")
            End Using
         End Using

      Catch ex As System.Threading.ThreadAbortException
         'Do not log.  Re-throw exception.
         Throw
      Catch ex As System.Exception
         Throw New System.ApplicationException("clsDbOperator.Fill: Error retrieving data from table ""Operator"": " & ex.Message, ex)
      End Try

   End Sub

   ''' <summary>
   ''' This will delete the record identified by its operator code from the Operator table.
   ''' </summary>
   ''' <param name="shtfldOperatorCode">Operator code of the record to delete.</param>
   ''' <remarks>Connects to its own database connection.</remarks>
   Friend Overloads Shared Sub Delete(ByVal shtfldOperatorCode As Short)
      ' Opens its own connection, so the delete takes effect outside any transaction the caller
      ' holds.
      Try

         'Storage for the SQL statement.
         Dim strSQL As String = "DELETE FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode"

         'Create a new connection and command to database.
         Using dbConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            dbConnection.Open()
            Using dacCommand As New SqlCommand(strSQL, dbConnection)
               'Set the command time out to 30 seconds.
               dacCommand.CommandTimeout = 30
               'Add the key parameter to the command.
               dacCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
               ' The affected row count is discarded, so a code that matches no row is not an
               ' error.
               dacCommand.ExecuteNonQuery()
            End Using
            dbConnection.Close()
         End Using

      Catch ex As System.Threading.ThreadAbortException
         'Do not log.  Re-throw exception.
         Throw
      Catch ex As System.Exception
         Throw New System.ApplicationException("clsDbOperator.Delete: Error deleting data from table ""Operator"": " & ex.Message, ex)
      End Try

   End Sub

   ''' <summary>
   ''' This will delete records from the Operator table.
   ''' </summary>
   ''' <param name="aspParams">Specifies how many and which records will be affected.</param>
   ''' <remarks>All records matching the parameters will be deleted.</remarks>
   Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
      Try

         ' With no parameters the statement stays "DELETE FROM [Operator]" and removes every row
         ' in the table. Each parameter narrows it with one more AND condition.
         Dim strSQL As String = "DELETE FROM [Operator]"
         Dim lstWhere As New List(Of String)

         'Create a new connection to database.
         Using dbConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            dbConnection.Open()

            'Next several lines build the where clause of the SQL statement.
            'The ADO.Net engine does the data replacement for each parameter.
            'The code below build the field and the appropriate parameter name.
            'The ADO.Net engine uses this to substitute in the data item when executing the SQL statement.
            For Each spParam As SqlParameter In aspParams
               'Insure parameter name begins with the "@" symbol.
               If Not spParam.ParameterName.StartsWith("@") Then
                  Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
               End If

               ' Delete always compares with "=", even for string values. A value from a LikeParam
               ' builder is therefore matched as literal text, '%' characters included, unlike in
               ' FillLike.
               lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' When aspParams is empty this block is skipped, so the whole table is deleted.
            If lstWhere.Count > 0 Then
               strSQL &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)
            End If

            'Create a new command to database.
            Using dacCommand As New SqlCommand(strSQL, dbConnection)

               'Set the command time out to 30 seconds.
               dacCommand.CommandTimeout = 30
               'Add the parameters to the command.
               dacCommand.Parameters.AddRange(aspParams)
               dacCommand.ExecuteNonQuery()
            End Using
            dbConnection.Close()
         End Using

      Catch ex As System.Threading.ThreadAbortException
         'Do not log.  Re-throw exception.
         Throw
      Catch ex As System.Exception
         Throw New System.ApplicationException("clsDbOperator.Delete: Error deleting data from table ""Operator"": " & ex.Message, ex)
      End Try

   End Sub

   ''' <summary>
   ''' This will delete the record identified by its operator code from the Operator table.
   ''' </summary>
   ''' <param name="shtfldOperatorCode">Operator code of the record to delete.</param>
   ''' <remarks>Uses the connection supplied by the caller.</remarks>
   Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal shtfldOperatorCode As Short)
      ' The caller's connection must already be open, since ExecuteNonQuery does not open it. No
      ' transaction is passed, so this cannot run on a connection with a pending transaction.
      Try

         'Storage for the SQL statement.
         Dim strSQL As String = "DELETE FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode"

         'Create a new command to database.
         Using dacCommand As New SqlCommand(strSQL, scConnection)
            'Set the command time out to 30 seconds.
            dacCommand.CommandTimeout = 30
            'Add the key parameter to the command.
            dacCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
            ' A code that matches no row deletes nothing and raises no error.
            dacCommand.ExecuteNonQuery()
         End Using

      Catch ex As System.Threading.ThreadAbortException
         'Do not log.  Re-throw exception.
         Throw
      Catch ex As System.Exception
         Throw New System.ApplicationException("clsDbOperator.Delete: Error deleting data from table ""Operator"": " & ex.Message, ex)
      End Try

   End Sub

   ''' <summary>
   ''' This will delete records from the Operator table.
   ''' </summary>
   ''' <param name="aspParams">Specifies how many and which records will be affected.</param>
   ''' <remarks>All records matching the parameters will be deleted.</remarks>
   Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
      Try

         'Storage for the SQL statement.
         Dim strSQL As String = "DELETE FROM [Operator]"
         'The list will be used to create the where clause of the SQL statement.
         Dim lstWhere As New List(Of String)

         'Next several lines build the where clause of the SQL statement.
         'The ADO.Net engine does the data replacement for each parameter.
         'The code below build the field and the appropriate parameter name.
         'The ADO.Net engine uses this to substitute in the data item when executing the SQL statement.
         For Each spParam As SqlParameter In aspParams
            'Insure parameter name begins with the "@" symbol.
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If

            ' Every parameter compares with "=", so a LikeParam value is taken literally here, '%'
            ' characters included.
            lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
         Next spParam

         'Finish the WHERE clause
         If lstWhere.Count > 0 Then
            ' When aspParams is empty this block is skipped, so every row reachable through
            ' scConnection is deleted.
            strSQL &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)
         End If

         'Create a new command to database.
         Using dacCommand As New SqlCommand(strSQL, scConnection)
            'Set the command time out to 30 seconds.
            dacCommand.CommandTimeout = 30
            'Add the parameters to the command.
            dacCommand.Parameters.AddRange(aspParams)
            dacCommand.ExecuteNonQuery()
         End Using

      Catch ex As System.Threading.ThreadAbortException
         'Do not log.  Re-throw exception.
         Throw
      Catch ex As System.Exception
         Throw New System.ApplicationException("clsDbOperator.Delete: Error deleting data from table ""Operator"": " & ex.Message, ex)
      End Try

   End Sub

   ''' <summary>
   ''' This will delete the record identified by its operator code from the Operator table.
   ''' </summary>
   ''' <param name="shtfldOperatorCode">Operator code of the record to delete.</param>
   ''' <remarks>Uses the connection and transaction supplied by the caller.</remarks>
   Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal shtfldOperatorCode As Short)
      ' scConnection must be open and stTransaction must belong to it. The delete is undone if the
      ' caller rolls that transaction back.
      Try

         'Storage for the SQL statement.
         Dim strSQL As String = "DELETE FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode"

         'Create a new command to database.
         Using dacCommand As New SqlCommand(strSQL, scConnection, stTransaction)
            'Set the command time out to 30 seconds.
            dacCommand.CommandTimeout = 30
            'Add the key parameter to the command.
            dacCommand.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
            dacCommand.ExecuteNonQuery()
         End Using

      Catch ex As System.Threading.ThreadAbortException
         'Do not log.  Re-throw exception.
         Throw
      Catch ex As System.Exception
         Throw New System.ApplicationException("clsDbOperator.Delete: Error deleting data from table ""Operator"": " & ex.Message, ex)
      End Try

   End Sub

   ''' <summary>
   ''' This will delete records from the Operator table.
   ''' </summary>
   ''' <param name="aspParams">Specifies how many and which records will be affected.</param>
   ''' <remarks>All records matching the parameters will be deleted.</remarks>
   Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
      Try

         'Storage for the SQL statement.
         Dim strSQL As String = "DELETE FROM [Operator]"
         'The list will be used to create the where clause of the SQL statement.
         Dim lstWhere As New List(Of String)

         'Next several lines build the where clause of the SQL statement.
         'The ADO.Net engine does the data replacement for each parameter.
         'The code below build the field and the appropriate parameter name.
         'The ADO.Net engine uses this to substitute in the data item when executing the SQL statement.
         For Each spParam As SqlParameter In aspParams
            'Insure parameter name begins with the "@" symbol.
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If

            ' Every parameter compares with "=", so a LikeParam value is taken literally here, '%'
            ' characters included.
            lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
         Next spParam

         'Finish the WHERE clause
         If lstWhere.Count > 0 Then
            ' When aspParams is empty this block is skipped, so the whole table is deleted inside
            ' the caller's transaction.
            strSQL &= " WHERE " & String.Join(" AND ", lstWhere.ToArray)
         End If

         'Create a new command to database.
         Using dacCommand As New SqlCommand(strSQL, scConnection, stTransaction)
            'Set the command time out to 30 seconds.
            dacCommand.CommandTimeout = 30
            'Add the parameters to the command.
            dacCommand.Parameters.AddRange(aspParams)
            dacCommand.ExecuteNonQuery()
         End Using

      Catch ex As System.Threading.ThreadAbortException
         'Do not log.  Re-throw exception.
         Throw
      Catch ex As System.Exception
         Throw New System.ApplicationException("clsDbOperator.Delete: Error deleting data from table ""Operator"": " & ex.Message, ex)
      End Try

   End Sub

   ''' <summary>
   ''' Will query for specific data rows in the table based upon the parameters.
   ''' </summary>
   ''' <param name="dtTable">Table to query.</param>
   ''' <param name="aspParams">Contains zero or more parameters each identifying a field and the value for that field.</param>
   ''' <returns>A matching row or Nothing if no matching data row found.</returns>
   ''' <remarks>This table is not connected to a particular database.</remarks>
   Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbOperator.clsDtOperator, ByVal ParamArray aspParams() As SqlParameter) As clsDbOperator.clsDrOperator
      Dim lstWhere As New List(Of String)
      Dim adrFound() As clsDbOperator.clsDrOperator

      Try
         'Here each of the parameters are used to build a column name and value to select on.
         'A column name is stripped from the parameter name by removing the leading "@".
         For Each spParam As SqlParameter In aspParams
            'Insure parameter name begins with the "@" symbol.
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            'A string field value must be  delimited by single quotes.
            If TypeOf spParam.Value Is String Then
               ' This builds a DataTable.Select expression, not SQL. The column name is not
               ' bracketed and the value is written in as literal text. Strings are tested before
               ' IsNumeric so numeric-looking text such as "12" stays quoted. Doubling single
               ' quotes keeps ab'c one literal: fldOperatorName = 'ab''c'.
               lstWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
               'Boolean values do not require any delimiters.
            ElseIf TypeOf spParam.Value Is Boolean Then
               ' Boolean.ToString gives "True" or "False", which the expression parser reads as
               ' boolean literals.
               lstWhere.Add(spParam.ParameterName.Substring(1) & " = " & CType(spParam.Value, Boolean).ToString)
               'Date fields must be delimited by pound signs.
            ElseIf TypeOf spParam.Value Is Date Then
               ' The invariant format keeps the date text the same whatever the user's regional
               ' settings are.
               lstWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
               'Other numeric values do not require any delimiters.
            ElseIf IsNumeric(spParam.Value) Then
               ' The invariant number format keeps '.' as the decimal separator. Without it, a
               ' culture using ',' would write 1.5 as "1,5" and break the expression.
               lstWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
            ElseIf TypeOf spParam.Value Is Guid Then
               lstWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
            Else
               ' DBNull, which the parameter builders store for Nothing, lands here, so these
               ' lookups cannot match a null field. A Value of Nothing fails on GetType here and
               ' is wrapped below.
               Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
            End If
         Next spParam

         'Select matching data rows.
         adrFound = CType(dtTable.Select(String.Join(" AND ", lstWhere.ToArray)), clsDbOperator.clsDrOperator())

         'If no matching data rows, report such.
         If (adrFound Is Nothing) OrElse (adrFound.Length = 0) Then
            ' Returning Nothing rather than throwing is how callers learn that no row matched.
            Return Nothing
         Else
            ' With no parameters the filter is empty and every row matches, so the first row of
            ' the table is returned. With several matches only the first row Select returns is
            ' used.
            Return adrFound(0)
         End If

      Catch ex As System.Threading.ThreadAbortException
         'Do not log.  Re-throw exception.
         Throw
      Catch ex As System.Exception
         Throw New System.ApplicationException("clsDbOperator.LookupDataRowFromTable: Error filtering data in table ""Operator"": " & ex.Message, ex)
      End Try
   End Function

   ''' <summary>
   ''' Will query for this specific data rows in the table based upon criteria.
   ''' </summary>
   ''' <param name="dtTable">Table to query.</param>
   ''' <param name="aspParams">Zero or more parameters each identifying a field and the value for that field.</param>
   ''' <returns>This data table is returned with only rows matching the selection criterias.</returns>
   ''' <remarks>Any matching rows are imported into the new data table.</remarks>
   Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDbOperator.clsDtOperator, ByVal ParamArray aspParams() As SqlParameter) As clsDbOperator.clsDtOperator
      Dim lstWhere As New List(Of String)
      Dim adrFound() As clsDbOperator.clsDrOperator
      Dim dtResults As clsDbOperator.clsDtOperator

      Try

         'Create the new data table to load with selected rows from the parent data table.
         dtResults = New clsDbOperator.clsDtOperator

         'Here each of the parameters are used to build a column name and value to select on.
         'A column name is stripped from the parameter name by removing the leading "@".
         For Each spParam As SqlParameter In aspParams
            'Insure parameter name begins with the "@" symbol.
            If Not spParam.ParameterName.StartsWith("@") Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If


            'A string field value must be  delimited by single quotes.
            If TypeOf spParam.Value Is String Then
               ' Same quoting as LookupDataRowFromTable: quotes doubled, string tested before
               ' IsNumeric.
               lstWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
            ElseIf TypeOf spParam.Value Is Boolean Then
               lstWhere.Add(spParam.ParameterName.Substring(1) & " = " & CType(spParam.Value, Boolean).ToString)
               'Date fields must be delimited by pound signs.
            ElseIf TypeOf spParam.Value Is Date Then
               lstWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
               'Other numeric values do not require any delimiters.
            ElseIf IsNumeric(spParam.Value) Then
               lstWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
            ElseIf TypeOf spParam.Value Is Guid Then
               lstWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
            Else
               ' DBNull values land here too, so a null field cannot be matched.
               Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
            End If
         Next spParam

         'Select matching data rows.
         adrFound = CType(dtTable.Select(String.Join(" AND ", lstWhere.ToArray)), clsDbOperator.clsDrOperator())

         'If matching data rows, copy them from parent table to the new table.
         If adrFound IsNot Nothing Then
            For Each drFound As clsDbOperator.clsDrOperator In adrFound
               ' ImportRow copies current and original values and the RowState into dtResults,
               ' leaving the source table untouched. With no parameters every row is copied.
               dtResults.ImportRow(drFound)
            Next drFound
         End If

         ' When nothing matches, the result is an empty table, never Nothing.
         Return dtResults

      Catch ex As System.Threading.ThreadAbortException
         'Do not log.  Re-throw exception.
         Throw
      Catch ex As System.Exception
         Throw New System.ApplicationException("clsDbOperator.LookupDataTableFromTable: Error filtering data in table ""Operator"": " & ex.Message, ex)
      End Try
   End Function

#End Region

#Region "Create Parameters"
   'CREATE-PARAMETERS: -------------------------------------------------------------------------------------------------

   ''' <summary>
   ''' Creates a new parameter for the fldOperatorCode field.
   ''' </summary>
   ''' <param name="shtfldOperatorCode">Value for parameter.</param>
   ''' <returns>SqlParameter  guaranteed to be properly configured.</returns>
   Friend Shared Function ParamfldOperatorCode(ByVal shtfldOperatorCode As Short) As SqlParameter
      ' The name is "@" plus the column name, which FillLike and Delete strip back to the column.
      ' Changing either breaks the generated WHERE clause.
      Return New SqlParameter() With {.ParameterName = "@" & FieldNamefldOperatorCode, .SqlDbType = SqlDbType.SmallInt, .Value = shtfldOperatorCode}
   End Function

   ''' <summary>
   ''' Creates a new parameter for the fldOperatorName field.
   ''' </summary>
   ''' <param name="strfldOperatorName">Value for parameter.</param>
   ''' <returns>SqlParameter  guaranteed to be properly configured.</returns>
   Friend Shared Function ParamfldOperatorName(ByVal strfldOperatorName As String) As SqlParameter
      Return New SqlParameter() With {.ParameterName = "@" & FieldNamefldOperatorName, .SqlDbType = SqlDbType.VarChar, .Value = strfldOperatorName}
   End Function

   ''' <summary>
   ''' Creates a new parameter for the fldOperatorName "like" field.
   ''' </summary>
   ''' <param name="strfldOperatorName">Value for parameter.</param>
   ''' <returns>SqlParameter  guaranteed to be properly configured.</returns>
   Friend Shared Function LikeParamfldOperatorName(ByVal strfldOperatorName As String) As SqlParameter
      ' Wraps the text in '%' so it matches anywhere in the column, and brackets each '%' in the
      ' input so it matches a literal percent: "50%" becomes "%50[%]%". '_' and '[' are bracketed
      ' the same way. A Nothing argument fails at Replace.
      Return New SqlParameter() With {.ParameterName = "@" & FieldNamefldOperatorName, .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldOperatorName) & "%"}
   End Function

   ''' <summary>
   ''' Creates a new parameter for the fldOperatorPassword field.
   ''' </summary>
   ''' <param name="strfldOperatorPassword">Value for parameter.</param>
   ''' <returns>SqlParameter  guaranteed to be properly configured.</returns>
   Friend Shared Function ParamfldOperatorPassword(ByVal strfldOperatorPassword As String) As SqlParameter
      Dim spParam As New SqlParameter

      spParam.ParameterName = "@fldOperatorPassword"
      spParam.SqlDbType = SqlDbType.VarChar
      ' Nothing is stored as DBNull.Value because SqlClient treats a parameter whose Value is
      ' Nothing as not supplied rather than as NULL.
      If strfldOperatorPassword Is Nothing Then
         spParam.Value = System.DBNull.Value
      Else
         spParam.Value = strfldOperatorPassword
      End If

      Return spParam
   End Function

   ''' <summary>
   ''' Creates a new parameter for the fldOperatorPassword "like" field.
   ''' </summary>
   ''' <param name="strfldOperatorPassword">Value for parameter.</param>
   ''' <returns>SqlParameter  guaranteed to be properly configured.</returns>
   Friend Shared Function LikeParamfldOperatorPassword(ByVal strfldOperatorPassword As String) As SqlParameter
      ' Same pattern rules as LikeParamfldOperatorName; Nothing fails at Replace.
      Return New SqlParameter() With {.ParameterName = "@fldOperatorPassword", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldOperatorPassword) & "%"}
   End Function

   ''' <summary>
   ''' Creates a new parameter for the fldOperatorMaster field.
   ''' </summary>
   ''' <param name="blnfldOperatorMaster">Value for parameter.</param>
   ''' <returns>SqlParameter  guaranteed to be properly configured.</returns>
   Friend Shared Function ParamfldOperatorMaster(ByVal blnfldOperatorMaster As Boolean) As SqlParameter
      Return New SqlParameter() With {.ParameterName = "@fldOperatorMaster", .SqlDbType = SqlDbType.Bit, .Value = blnfldOperatorMaster}
   End Function

   ''' <summary>
   ''' Creates a new parameter for the fldOperatorActive field.
   ''' </summary>
   ''' <param name="blnfldOperatorActive">Value for parameter.</param>
   ''' <returns>SqlParameter  guaranteed to be properly configured.</returns>
   Friend Shared Function ParamfldOperatorActive(ByVal blnfldOperatorActive As Boolean) As SqlParameter
      Return New SqlParameter() With {.ParameterName = "@fldOperatorActive", .SqlDbType = SqlDbType.Bit, .Value = blnfldOperatorActive}
   End Function

   ''' <summary>
   ''' Creates a new parameter for the fldOperatorDomainUser field.
   ''' </summary>
   ''' <param name="strfldOperatorDomainUser">Value for parameter.</param>
   ''' <returns>SqlParameter  guaranteed to be properly configured.</returns>
   Friend Shared Function ParamfldOperatorDomainUser(ByVal strfldOperatorDomainUser As String) As SqlParameter
      Dim spParam As New SqlParameter

      spParam.ParameterName = "@fldOperatorDomainUser"
      spParam.SqlDbType = SqlDbType.VarChar
      ' Nothing becomes DBNull.Value so the parameter is sent as NULL rather than treated as
      ' missing.
      If strfldOperatorDomainUser Is Nothing Then
         spParam.Value = System.DBNull.Value
      Else
         spParam.Value = strfldOperatorDomainUser
      End If

      Return spParam
   End Function

   ''' <summary>
   ''' Creates a new parameter for the fldOperatorDomainUser "like" field.
   ''' </summary>
   ''' <param name="strfldOperatorDomainUser">Value for parameter.</param>
   ''' <returns>SqlParameter  guaranteed to be properly configured.</returns>
   Friend Shared Function LikeParamfldOperatorDomainUser(ByVal strfldOperatorDomainUser As String) As SqlParameter
      ' Same pattern rules as LikeParamfldOperatorName; Nothing fails at Replace.
      Return New SqlParameter() With {.ParameterName = "@fldOperatorDomainUser", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldOperatorDomainUser) & "%"}
   End Function

   ''' <summary>
   ''' Creates a new parameter for the fldOperatorMSAGraderCode field.
   ''' </summary>
   ''' <param name="strfldOperatorMSAGraderCode">Value for parameter.</param>
   ''' <returns>SqlParameter  guaranteed to be properly configured.</returns>
   Friend Shared Function ParamfldOperatorMSAGraderCode(ByVal strfldOperatorMSAGraderCode As String) As SqlParameter
      Dim spParam As New SqlParameter

      spParam.ParameterName = "@fldOperatorMSAGraderCode"
      spParam.SqlDbType = SqlDbType.VarChar
      ' Nothing becomes DBNull.Value so the parameter is sent as NULL rather than treated as
      ' missing.
      If strfldOperatorMSAGraderCode Is Nothing Then
         spParam.Value = System.DBNull.Value
      Else
         spParam.Value = strfldOperatorMSAGraderCode
      End If

      Return spParam
   End Function

   ''' <summary>
   ''' Creates a new parameter for the fldOperatorMSAGraderCode "like" field.
   ''' </summary>
   ''' <param name="strfldOperatorMSAGraderCode">Value for parameter.</param>
   ''' <returns>SqlParameter  guaranteed to be properly configured.</returns>
   Friend Shared Function LikeParamfldOperatorMSAGraderCode(ByVal strfldOperatorMSAGraderCode As String) As SqlParameter
      ' Same pattern rules as LikeParamfldOperatorName; Nothing fails at Replace.
      Return New SqlParameter() With {.ParameterName = "@fldOperatorMSAGraderCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldOperatorMSAGraderCode) & "%"}
   End Function

   ''' <summary>
   ''' Creates a new parameter for the fldOperatorDomainIdentifier field.
   ''' </summary>
   ''' <param name="strfldOperatorDomainIdentifier">Value for parameter.</param>
   ''' <returns>SqlParameter  guaranteed to be properly configured.</returns>
   Friend Shared Function ParamfldOperatorDomainIdentifier(ByVal strfldOperatorDomainIdentifier As String) As SqlParameter
      Dim spParam As New SqlParameter

      spParam.ParameterName = "@fldOperatorDomainIdentifier"
      spParam.SqlDbType = SqlDbType.VarChar
      ' Nothing becomes DBNull.Value so the parameter is sent as NULL rather than treated as
      ' missing.
      If strfldOperatorDomainIdentifier Is Nothing Then
         spParam.Value = System.DBNull.Value
      Else
         spParam.Value = strfldOperatorDomainIdentifier
      End If

      Return spParam
   End Function

   ''' <summary>
   ''' Creates a new parameter for the fldOperatorDomainIdentifier "like" field.
   ''' </summary>
   ''' <param name="strfldOperatorDomainIdentifier">Value for parameter.</param>
   ''' <returns>SqlParameter  guaranteed to be properly configured.</returns>
   Friend Shared Function LikeParamfldOperatorDomainIdentifier(ByVal strfldOperatorDomainIdentifier As String) As SqlParameter
      ' Same pattern rules as LikeParamfldOperatorName; Nothing fails at Replace.
      Return New SqlParameter() With {.ParameterName = "@fldOperatorDomainIdentifier", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldOperatorDomainIdentifier) & "%"}
   End Function

   ''' <summary>
   ''' Creates a new parameter for the fldOperatorTimeoutMinutes field.
   ''' </summary>
   ''' <param name="intfldOperatorTimeoutMinutes">Value for parameter.</param>
   ''' <returns>SqlParameter  guaranteed to be properly configured.</returns>
   Friend Shared Function ParamfldOperatorTimeoutMinutes(ByVal intfldOperatorTimeoutMinutes As System.Nullable(Of Integer)) As SqlParameter
      Dim spParam As New SqlParameter

      spParam.ParameterName = "@fldOperatorTimeoutMinutes"
      spParam.SqlDbType = SqlDbType.Int
      ' An empty Nullable becomes DBNull.Value so the parameter is sent as NULL rather than
      ' treated as missing.
      If intfldOperatorTimeoutMinutes.HasValue Then
         spParam.Value = intfldOperatorTimeoutMinutes
      Else
         spParam.Value = System.DBNull.Value
      End If

      Return spParam
   End Function

   ''' <summary>
   ''' Creates a new parameter for the OperatorPreviledge field.
   ''' </summary>
   ''' <param name="guidOperatorPreviledge">Value for parameter.</param>
   ''' <returns>SqlParameter  guaranteed to be properly configured.</returns>
   Friend Shared Function ParamOperatorPreviledge(ByVal guidOperatorPreviledge As System.Nullable(Of Guid)) As SqlParameter
      Dim spParam As New SqlParameter

      spParam.ParameterName = "@OperatorPreviledge"
      spParam.SqlDbType = SqlDbType.UniqueIdentifier
      ' An empty Nullable becomes DBNull.Value so the parameter is sent as NULL rather than
      ' treated as missing.
      If guidOperatorPreviledge.HasValue Then
         spParam.Value = guidOperatorPreviledge
      Else
         spParam.Value = System.DBNull.Value
      End If

      Return spParam
   End Function

#End Region

#Region "Lookup/Dictionary Support"
   'LOOKUP-DICTIONARY: -------------------------------------------------------------------------------------------------

   ''' <summary>
   ''' Gets data if the selection value equals the fldOperatorName column in the Operator table.
   ''' </summary>
   ''' <param name="strOperatorCode">Value to match.</param>
   ''' <returns>Resolved value.</returns>
   ''' <remarks>Connects to its own database connection.</remarks>
   Friend Shared Function ResolveOperator(ByVal strOperatorCode As String) As String

      ' This method and GetOperatorDictionary have no Try block, so connection and SQL errors
      ' reach the caller unwrapped, unlike the methods above.
      Dim strResolved As String = ""

      'Storage for the SQL statement.
      Dim strSQL As String = "SELECT [fldOperatorName] FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode"
      'Create a new connection and command to database.
      Using dbConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
         dbConnection.Open()
         Using sdcCommand As New SqlCommand(strSQL, dbConnection)
            ' The code arrives here as a String, unlike the Short used by the other methods, and
            ' AddWithValue types the parameter from it.
            sdcCommand.Parameters.AddWithValue("@fldOperatorCode", strOperatorCode)
            Dim objLookup As Object = sdcCommand.ExecuteScalar
            ' ExecuteScalar gives Nothing when no row matches and DBNull when the name is null.
            ' Both leave the empty string, so "" means either case.
            If (Not objLookup Is Nothing) AndAlso (Not TypeOf objLookup Is System.DBNull) Then strResolved = CType(objLookup, String)
         End Using
         dbConnection.Close()
      End Using

      Return strResolved

   End Function

   ''' <summary>
   ''' Gets data from the Operator table configured to populate a data dictionary or cache.
   ''' </summary>
   ''' <returns>Resulting dictionary, each element of which consists of a pairing of the fldOperatorCode 
   ''' field for the key and the fldOperatorName field for the value.</returns>
   ''' <remarks>Connects to its own database connection.</remarks>
   Friend Shared Function GetOperatorDictionary() As Dictionary(Of Integer, String)

      'Declare dictionary to load.
      Dim dicLoad As New Dictionary(Of Integer, String)

      'Storage for the SQL statement.
      Dim strSQL As String = "SELECT [fldOperatorCode], [fldOperatorName] FROM [Operator]"

      'Create a new connection and command to database.
      Using dbConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
         dbConnection.Open()
         Using sdcCommand As New SqlCommand(strSQL, dbConnection)
            ' CType, not DirectCast, converts each code to Integer, so narrower integer column
            ' values also convert. Dictionary.Add throws on a repeated code, and a null
            ' fldOperatorName fails the String conversion. Either one aborts the whole load.
            Dim sdrReader As SqlDataReader = sdcCommand.ExecuteReader
            'Extract values from each data reader record.
            'Key Column(s): fldOperatorCode
            'Value Column(s): fldOperatorName
            Do While sdrReader.Read
               'Add new item to the dictionary.
               dicLoad.Add(CType(sdrReader.Item(clsDbOperator.FieldNamefldOperatorCode), Integer), CType(sdrReader.Item(clsDbOperator.FieldNamefldOperatorName), String))
            Loop
            sdrReader.Close()
            sdrReader = Nothing
         End Using
         dbConnection.Close()
      End Using

      'Return data to the caller.
      Return dicLoad

   End Function

#End Region

End Class
