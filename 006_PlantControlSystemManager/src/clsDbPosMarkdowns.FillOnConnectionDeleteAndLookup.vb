' Reads, deletes and filters rows of the PosMarkdowns table. The Fill, FillSort, FillLike and
' FillLikeSort overloads run a SELECT through a SqlDataAdapter into the "PosMarkdowns" table of a
' caller's DataSet. The Delete overloads run a DELETE. The two Lookup functions filter an already
' loaded clsDtPosMarkdowns in memory and never touch the database. Every ParamArray overload turns
' each SqlParameter name into a column condition, so the names must match column names. All
' methods share one error policy: ThreadAbortException passes through unchanged, and any other
' failure is wrapped in an ApplicationException naming the method and the table.
Imports System.Threading

Partial Friend NotInheritable Class clsDbPosMarkdowns

  ''' <summary>
  ''' Rerieves a record from the PosMarkdowns table.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
    ByVal intPOSMarkdownID As Integer)
    ' Runs on the caller's connection with no transaction. SqlDataAdapter.Fill opens a closed
    ' connection itself and closes it again afterwards, so the connection may be passed open or
    ' closed. If the connection has a pending local transaction, SqlCommand refuses to run without
    ' it, so use the transaction overload in that case.
    Try
      Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID"
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 30
        ' The ID is sent as a typed parameter. An ID that does not exist adds no rows and raises
        ' no error.
        cmdToExecute.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)
        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          ' Rows go into the DataSet table named "PosMarkdowns", which is created on first use.
          ' Repeated calls add to the rows already there; if that table defines a primary key,
          ' rows with a matching key are refreshed instead.
          sdaDataAdapter.Fill(dsDataSet, "PosMarkdowns")
        End Using
      End Using
    Catch ex As ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not presented as a data error by the wrapper
      ' below.
      Throw
    Catch ex As Exception
      ' Any other failure, such as a connection, timeout or SQL error, becomes an
      ' ApplicationException with the original kept as InnerException, so callers only need to
      ' catch one type.
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Rerieves a record from the PosMarkdowns table.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
    ByVal intPOSMarkdownID As Integer)
    ' Runs the same single-key SELECT as the ID-based Fill, with an ORDER BY clause built by
    ' OrderByTerm from strOrderBy. Connection handling and error wrapping are the same.
    Try
      ' The order text is inserted verbatim and must be a valid ORDER BY list, e.g.
      ' "[POSMarkdownName] DESC".
      Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID ORDER BY " & OrderByTerm(strOrderBy)
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)
        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          sdaDataAdapter.Fill(dsDataSet, "PosMarkdowns")
        End Using
      End Using
    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Rerieves all records from the PosMarkdowns table.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction)
    ' Loads every row, with no WHERE clause, on the caller's connection and transaction.
    ' stTransaction must belong to scConnection, or be Nothing when no transaction is pending.
    Try
      Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          sdaDataAdapter.Fill(dsDataSet, "PosMarkdowns")
        End Using
      End Using
    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Rerieves all records from the PosMarkdowns table.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction)
    Try
      ' Whole table, ordered by whatever OrderByTerm returns for strOrderBy.
      Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns] ORDER BY " & OrderByTerm(strOrderBy)
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          sdaDataAdapter.Fill(dsDataSet, "PosMarkdowns")
        End Using
      End Using
    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Rerieves records from the PosMarkdowns table.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, ParamArray ByVal aspParams As SqlClient.SqlParameter())
    ' Builds the WHERE clause from the parameters themselves, so each parameter name serves both
    ' as the SQL placeholder and as the column name.
    Try
      Dim aspParam As SqlClient.SqlParameter
      Dim lstComponents As New List(Of String)
      Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"
      For Each aspParam In aspParams
        ' The leading '@' is required because the same text becomes the placeholder and, once
        ' stripped, the column name. A single bad name aborts the whole call before any SQL runs.
        If aspParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If
        ' For example, a parameter named "@POSMarkdownEnabled" yields "[POSMarkdownEnabled] =
        ' @POSMarkdownEnabled". Trim removes '@' from both ends of the name.
        lstComponents.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next
      ' Conditions are joined with AND; for example, two parameters give "WHERE [POSMarkdownType]
      ' = @POSMarkdownType AND [POSMarkdownEnabled] = @POSMarkdownEnabled". With no parameters no
      ' WHERE is added, and every row is loaded.
      If lstComponents.Count > 0 Then strSQL &= " WHERE " & Join(lstComponents.ToArray, " AND ")
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        ' The caller's own SqlParameter objects are attached to the command. A SqlParameter
        ' already held by another command's collection cannot be added, so pass parameters that
        ' are not attached elsewhere.
        cmdToExecute.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          sdaDataAdapter.Fill(dsDataSet, "PosMarkdowns")
        End Using
      End Using
    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Rerieves records from the PosMarkdowns table.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, ParamArray ByVal aspParams As SqlClient.SqlParameter())
    ' Uses the same filter construction as the ParamArray Fill, then appends ORDER BY.
    Try
      Dim aspParam As SqlClient.SqlParameter
      Dim lstComponents As New List(Of String)
      Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"
      For Each aspParam In aspParams
        If aspParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If
        lstComponents.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next
      If lstComponents.Count > 0 Then strSQL &= " WHERE " & Join(lstComponents.ToArray, " AND ")
      ' ORDER BY is appended only after the optional WHERE, because SQL requires it to follow the
      ' WHERE clause.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          sdaDataAdapter.Fill(dsDataSet, "PosMarkdowns")
        End Using
      End Using
    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Rerieves records from the PosMarkdowns table.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, ParamArray ByVal aspParams As SqlClient.SqlParameter())
    ' Works like the ParamArray Fill, except that string-valued parameters are matched with LIKE,
    ' so the caller can pass wildcards in the value.
    Try
      Dim aspParam As SqlClient.SqlParameter
      Dim lstComponents As New List(Of String)
      Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"
      For Each aspParam In aspParams
        If aspParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If
        ' Only values whose runtime type is String use LIKE. For example, "Summer%" matches names
        ' that begin with Summer, while a value without % or _ matches much like an equality test.
        ' Numbers, dates and Booleans keep '='.
        If TypeOf (aspParam.Value) Is String Then
          lstComponents.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
        Else
          lstComponents.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next
      If lstComponents.Count > 0 Then strSQL &= " WHERE " & Join(lstComponents.ToArray, " AND ")
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          sdaDataAdapter.Fill(dsDataSet, "PosMarkdowns")
        End Using
      End Using
    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Rerieves records from the PosMarkdowns table.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, ParamArray ByVal aspParams As SqlClient.SqlParameter())
    ' Combines the LIKE filter of FillLike with the ORDER BY of FillSort, in that order.
    Try
      Dim aspParam As SqlClient.SqlParameter
      Dim lstComponents As New List(Of String)
      Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"
      For Each aspParam In aspParams
        If aspParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If
        If TypeOf (aspParam.Value) Is String Then
          lstComponents.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
        Else
          lstComponents.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        End If
      Next
      If lstComponents.Count > 0 Then strSQL &= " WHERE " & Join(lstComponents.ToArray, " AND ")
      ' The ORDER BY clause follows the optional WHERE, as in FillSort.
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)
        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          sdaDataAdapter.Fill(dsDataSet, "PosMarkdowns")
        End Using
      End Using
    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Rerieves a record from the PosMarkdowns table by its primary key.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, ByVal intPOSMarkdownID As Integer)
    ' Primary-key lookup on the caller's connection inside stTransaction, so it can read rows that
    ' the same transaction has changed but not yet committed.
    Try
      Dim strSQL As String = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID"
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)
        Using sdaDataAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
          sdaDataAdapter.Fill(dsDataSet, "PosMarkdowns")
        End Using
      End Using
    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes a record from the PosMarkdowns table by its primary key.
  ''' </summary>
  Friend Shared Sub Delete(ByVal intPOSMarkdownID As Integer)
    ' Self-contained delete: it opens its own connection from Connection.PcsConnectionString, so
    ' it cannot join a caller's transaction and takes effect as soon as it runs.
    Try
      Dim strSQL As String = "DELETE FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID"

      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)
          ' The affected-row count is discarded, so deleting an ID that does not exist completes
          ' without error.
          cmdToExecute.ExecuteNonQuery()
        End Using
        ' Closed explicitly before End Using; disposing the connection would close it anyway.
        cnConnection.Close()
      End Using
    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Delete: Error deleting data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes records from the PosMarkdowns table.
  ''' </summary>
  Friend Shared Sub Delete(ParamArray ByVal aspParams As SqlClient.SqlParameter())
    ' Opens its own connection, then builds the same AND-joined equality filter as the ParamArray
    ' Fill.
    Try
      Dim aspParam As SqlClient.SqlParameter
      Dim lstComponents As New List(Of String)
      Dim strSQL As String = "DELETE FROM [PosMarkdowns]"
      Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnConnection.Open()
        ' Names are validated after the connection is opened, so a bad name still costs one
        ' connection open before the ApplicationException is raised.
        For Each aspParam In aspParams
          If aspParam.ParameterName.StartsWith("@") = False Then
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
          End If
          lstComponents.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
        Next
        ' With no parameters no WHERE is added, and the DELETE removes every row in PosMarkdowns.
        If lstComponents.Count > 0 Then strSQL &= " WHERE " & Join(lstComponents.ToArray, " AND ")
        Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddRange(aspParams)
          cmdToExecute.ExecuteNonQuery()
        End Using
        cnConnection.Close()
      End Using
    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Delete: Error deleting data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes a record from the PosMarkdowns table by its primary key.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
    ByVal intPOSMarkdownID As Integer)
    ' Uses the caller's connection, which must already be open because ExecuteNonQuery does not
    ' open it. The caller also remains responsible for closing it.
    Try
      Dim strSQL As String = "DELETE FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID"
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)
        cmdToExecute.ExecuteNonQuery()
      End Using
    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Delete: Error deleting data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes records from the PosMarkdowns table.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
    ParamArray ByVal aspParams As SqlClient.SqlParameter())
    ' ParamArray delete on the caller's open connection. As in the self-connecting overload,
    ' passing no parameters removes every row.
    Try
      Dim aspParam As SqlClient.SqlParameter
      Dim lstComponents As New List(Of String)
      Dim strSQL As String = "DELETE FROM [PosMarkdowns]"
      For Each aspParam In aspParams
        If aspParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If
        lstComponents.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next
      If lstComponents.Count > 0 Then strSQL &= " WHERE " & Join(lstComponents.ToArray, " AND ")
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)
        cmdToExecute.ExecuteNonQuery()
      End Using
    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Delete: Error deleting data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes a record from the PosMarkdowns table by its primary key.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, ByVal intPOSMarkdownID As Integer)
    ' Runs inside stTransaction, so the delete is undone if the caller rolls that transaction
    ' back, and becomes permanent only on commit.
    Try
      Dim strSQL As String = "DELETE FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID"
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)
        cmdToExecute.ExecuteNonQuery()
      End Using
    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Delete: Error deleting data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes records from the PosMarkdowns table.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, ParamArray ByVal aspParams As SqlClient.SqlParameter())
    ' ParamArray delete within the caller's transaction. Filter construction is identical to the
    ' other ParamArray overloads, including the no-parameter case that deletes every row.
    Try
      Dim aspParam As SqlClient.SqlParameter
      Dim lstComponents As New List(Of String)
      Dim strSQL As String = "DELETE FROM [PosMarkdowns]"
      For Each aspParam In aspParams
        If aspParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If
        lstComponents.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
      Next
      If lstComponents.Count > 0 Then strSQL &= " WHERE " & Join(lstComponents.ToArray, " AND ")
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)
        cmdToExecute.ExecuteNonQuery()
      End Using
    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Delete: Error deleting data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Searches an already loaded clsDtPosMarkdowns in memory and returns the first matching row, or
  ''' Nothing if none matches. Each parameter becomes one term of a DataTable.Select filter, so the
  ''' name after '@' must be a column of dtTable. The runtime type of the value decides how its
  ''' literal is written.
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPosMarkdowns, ParamArray ByVal aspParams() As SqlClient.SqlParameter) As clsDrPosMarkdowns
    Dim lstComponents As New List(Of String)
    Try
      For Each aspParam As SqlClient.SqlParameter In aspParams
        If aspParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If
        ' String is tested before IsNumeric so that numeric-looking text such as "10" stays a
        ' quoted string. Embedded quotes are doubled, so Staff's becomes 'Staff''s' and cannot end
        ' the literal early.
        If TypeOf (aspParam.Value) Is String Then
          lstComponents.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, String).Replace("'", "''") & "'")
        ElseIf TypeOf (aspParam.Value) Is Boolean Then
          ' CStr of a Boolean yields True or False, which the filter syntax accepts as literals.
          lstComponents.Add(aspParam.ParameterName.Substring(1) & " = " & CStr(CBool(aspParam.Value)))
        ElseIf TypeOf (aspParam.Value) Is Date Then
          ' Dates are written between # delimiters in month/day/year order using the invariant
          ' culture, so the machine's local date format cannot change how the filter is parsed.
          lstComponents.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
        ElseIf IsNumeric(aspParam.Value) Then
          ' The invariant number format keeps the decimal separator a period; for example, 12.5
          ' stays 12.5 rather than becoming 12,5 under a comma-decimal culture.
          lstComponents.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
        ElseIf TypeOf (aspParam.Value) Is Guid Then
          ' A Guid is written as quoted text.
          lstComponents.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString & "'")
        Else
          ' Any other type, DBNull included, is rejected. A Nothing value also ends in an
          ' ApplicationException, raised through the outer Catch.
          Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
        End If
      Next
      ' Terms are joined with AND. With no parameters the filter is empty, Select returns every
      ' row, and the first of those is returned. The cast requires dtTable to produce arrays of
      ' clsDrPosMarkdowns rows.
      Dim adrFound() As clsDrPosMarkdowns = DirectCast(dtTable.Select(String.Join(" AND ", lstComponents.ToArray)), clsDrPosMarkdowns())
      If (adrFound Is Nothing) OrElse (adrFound.Length = 0) Then
        Return Nothing
      End If
      ' When several rows match, only the first in Select's result order is returned and the rest
      ' are ignored.
      Return adrFound(0)
    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.LookupDataRowFromTable: Error filtering data in table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Builds its filter exactly as LookupDataRowFromTable does, but copies every match into a new
  ''' clsDtPosMarkdowns instead of returning a single row.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPosMarkdowns, ParamArray ByVal aspParams() As SqlClient.SqlParameter) As clsDtPosMarkdowns
    Dim lstComponents As New List(Of String)
    Try
      Dim adrFound() As clsDrPosMarkdowns
      Dim dtResult As New clsDtPosMarkdowns
      For Each aspParam As SqlClient.SqlParameter In aspParams
        If aspParam.ParameterName.StartsWith("@") = False Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
        End If
        If TypeOf (aspParam.Value) Is String Then
          lstComponents.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, String).Replace("'", "''") & "'")
        ElseIf TypeOf (aspParam.Value) Is Boolean Then
          lstComponents.Add(aspParam.ParameterName.Substring(1) & " = " & CStr(CBool(aspParam.Value)))
        ElseIf TypeOf (aspParam.Value) Is Date Then
          lstComponents.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
        ElseIf IsNumeric(aspParam.Value) Then
          lstComponents.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
        ElseIf TypeOf (aspParam.Value) Is Guid Then
          lstComponents.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString & "'")
        Else
          Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
        End If
      Next
      adrFound = DirectCast(dtTable.Select(String.Join(" AND ", lstComponents.ToArray)), clsDrPosMarkdowns())
      If Not (adrFound Is Nothing) Then
        Dim adrTarget As clsDrPosMarkdowns
        For Each adrTarget In adrFound
          ' ImportRow copies each row's values and row state into dtResult and leaves dtTable
          ' unchanged, so edits to the result do not affect the source. No matches give an empty
          ' table, not Nothing.
          dtResult.ImportRow(adrTarget)
        Next
      End If
      Return dtResult
    Catch ex As ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.LookupDataTableFromTable: Error filtering data in table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Function

End Class
