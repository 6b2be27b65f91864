Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbSystemIssuesState

  ''' <summary>Fills DataSet table "SystemIssuesState" with a list of all the system issue states ordered by the specified column.</summary>
  ''' <param name="dsDataSet">Holds the "SystemIssuesState" data table that has been filled with a list of all the system issue states</param>
  ''' <param name="strOrderBy">Specifies the sort order and must be one of the fields returned</param>
  ''' <param name="aspParams">Specifies the condition that the returned rows must match.</param>
  ''' <remarks>Date: 13 February, 2004</remarks>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim aspParameter As SqlParameter
      Dim lstrQueryWhere As New List(Of String)
      Dim strSQLString As String
      'Build query string
      strSQLString = _
        "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] " & _
        "FROM [SystemIssuesState]"
      For Each aspParameter In aspParams
        ' The check runs before anything is sent, so one bad name stops the whole call.
        If Not aspParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
        End If
        ' The parameter name without its '@' becomes the column name, so it must name a column of
        ' SystemIssuesState. Trim drops every leading and trailing '@', e.g.
        ' "@fldSystemIssuesStateActive" gives "[fldSystemIssuesStateActive] =
        ' @fldSystemIssuesStateActive".
        lstrQueryWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
      Next
      ' With no parameters no WHERE clause is added and all rows are returned.
      If lstrQueryWhere.Count > 0 Then strSQLString &= " WHERE " & Join(lstrQueryWhere.ToArray, " AND ")
      ' Only column names, each with an optional ASC or DESC, may appear. For example,
      ' "[fldSystemIssuesStateDescription] DESC, fldSystemIssuesStateID" passes, while a quote,
      ' semicolon or dash is rejected. The text goes into the SQL as written, so it must name
      ' columns the SELECT returns.
      If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
      strSQLString &= " ORDER BY " & OrderByTerm(strOrderBy)
      'Setup SQL Transaction
      Using cmdSelect As New SqlClient.SqlCommand(strSQLString, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
          ' Rows are appended to the "SystemIssuesState" table, which is created if missing.
          ' Nothing clears it first. If the connection is closed, Fill opens it and closes it
          ' again afterwards.
          daAdapter.Fill(dsDataSet, "SystemIssuesState")
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      ' Rethrown as is so a thread abort is not wrapped in ApplicationException like other errors.
      Throw
    Catch Excep As Exception
      ' The original exception is kept as InnerException and its message is also copied into this
      ' one.
      Throw New ApplicationException( _
          "clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " & Excep.Message, Excep)
    End Try
  End Sub

  ''' <summary>Fills DataSet table "SystemIssuesState" with a list of all the system issue states that match the search criteria.</summary>
  ''' <param name="dsDataSet">Holds the "SystemIssuesState" data table that has been filled with a list of all the system issue states</param>
  ''' <param name="aspParams">Specifies the condition that the returned rows must match.</param>
  ''' <remarks>Date: 13 February, 2004</remarks>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim aspParameter As SqlParameter
      Dim lstrQueryWhere As New List(Of String)
      Dim strSQLString As String
      'Build query string
      strSQLString = _
        "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] " & _
        "FROM [SystemIssuesState]"
      For Each aspParameter In aspParams
        If Not aspParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
        End If
        ' Any String value is compared with LIKE and every other type with =. A value from
        ' ParamfldSystemIssuesStateDescription carries no added wildcards, so it acts as an
        ' equality test unless the text itself holds pattern characters.
        If TypeOf aspParameter.Value Is String Then
          lstrQueryWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
        Else
          lstrQueryWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
        End If
      Next
      ' With no parameters no WHERE clause is added and all rows are returned.
      If lstrQueryWhere.Count > 0 Then strSQLString &= " WHERE " & Join(lstrQueryWhere.ToArray, " AND ")
      'Setup SQL Transaction
      Using cmdSelect As New SqlClient.SqlCommand(strSQLString, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
          daAdapter.Fill(dsDataSet, "SystemIssuesState")
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch Excep As Exception
      Throw New ApplicationException( _
          "clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " & Excep.Message, Excep)
    End Try
  End Sub

  ''' <summary>Fills DataSet table "SystemIssuesState" with a list of all the system issue states ordered by the specified column that match the search criteria.</summary>
  ''' <param name="dsDataSet">Holds the "SystemIssuesState" data table that has been filled with a list of all the system issue states</param>
  ''' <param name="strOrderBy">Specifies the sort order and must be one of the fields returned</param>
  ''' <param name="aspParams">Specifies the condition that the returned rows must match.</param>
  ''' <remarks>Date: 13 February, 2004</remarks>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim aspParameter As SqlParameter
      Dim lstrQueryWhere As New List(Of String)
      Dim strSQLString As String
      'Build query string
      strSQLString = _
        "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] " & _
        "FROM [SystemIssuesState]"
      For Each aspParameter In aspParams
        If Not aspParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
        End If
        ' Any String value is compared with LIKE and every other type with =, as in FillLike.
        If TypeOf aspParameter.Value Is String Then
          lstrQueryWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
        Else
          lstrQueryWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
        End If
      Next
      If lstrQueryWhere.Count > 0 Then strSQLString &= " WHERE " & Join(lstrQueryWhere.ToArray, " AND ")
      ' Same sort-order character check as FillSort; the text is placed in the SQL as written.
      If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
      strSQLString &= " ORDER BY " & OrderByTerm(strOrderBy)
      'Setup SQL Transaction
      Using cmdSelect As New SqlClient.SqlCommand(strSQLString, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
          daAdapter.Fill(dsDataSet, "SystemIssuesState")
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch Excep As Exception
      Throw New ApplicationException( _
          "clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " & Excep.Message, Excep)
    End Try
  End Sub

  ''' <summary>Fills DataSet table "SystemIssuesState" with zero or one system issue state.</summary>
  ''' <param name="dsDataSet">Holds the "SystemIssuesState" data table that has been filled with zero or one system issue state</param>
  ''' <param name="lngfldSystemIssuesStateID">Specifies the ID Number of the system issue state to load data from.</param>
  ''' <remarks>Date: 13 February, 2004</remarks>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldSystemIssuesStateID As Long)
    Try
      Dim strSQLString As String
      'Build query string
      strSQLString = _
        "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] " & _
        "FROM [SystemIssuesState] " & _
        "WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"
      'Setup SQL Transaction
      Using cmdSelect As New SqlClient.SqlCommand(strSQLString, scConnection, stTransaction)
        cmdSelect.CommandTimeout = 30
        cmdSelect.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
        Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
          ' Matching rows are added to those already in the table; the table is not cleared first.
          daAdapter.Fill(dsDataSet, "SystemIssuesState")
        End Using
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch Excep As Exception
      Throw New ApplicationException( _
          "clsDbSystemIssuesState.Fill: Error retrieving data from table ""SystemIssuesState"": " & Excep.Message, Excep)
    End Try
  End Sub

  ''' <summary>Remove a system issue state from the database based on the value of the primary key(s)</summary>
  ''' <param name="lngfldSystemIssuesStateID">Specifies the ID Number of the system issue state to delete.</param>
  ''' <remarks>Date: 13 February, 2004</remarks>
  Friend Shared Sub Delete(ByVal lngfldSystemIssuesStateID As Long)
    Try
      Dim strSQLString As String
      'Build query string
      strSQLString = _
        "DELETE FROM [SystemIssuesState] " & _
        "WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"
      'Setup SQL Transaction
      Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        ' A new connection is used here, so this delete is outside any caller transaction and
        ' stands even if that transaction rolls back.
        scConnection.Open()
        Using cmdDelete As New SqlClient.SqlCommand(strSQLString, scConnection)
          cmdDelete.CommandTimeout = 30
          cmdDelete.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
          ' When no row has the given ID nothing is deleted and no error is raised, since the
          ' affected-row count is not checked.
          cmdDelete.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch Excep As Exception
      Throw New ApplicationException( _
          "clsDbSystemIssuesState.Delete: Error deleting data from table ""SystemIssuesState"": " & Excep.Message, Excep)
    End Try
  End Sub

  ''' <summary>
  ''' Delete Multiple records from "SystemIssuesState" table based on the search criteria.
  ''' </summary>
  ''' <param name="aspParams">Specifies the condition that the rows to be deleted must match.</param>
  ''' <remarks>
  ''' Creation: 01 February 2015
  ''' </remarks>
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim aspParameter As SqlParameter
      Dim lstrQueryWhere As New List(Of String)
      Dim strSQLString As String
      'Build query string
      strSQLString =
        "DELETE FROM [SystemIssuesState]"
      ' The connection is opened before the parameter names are checked. A bad name still throws
      ' inside Using, so the connection is disposed. This overload works outside any caller
      ' transaction, so its delete stands even if that transaction rolls back.
      Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()
        For Each aspParameter In aspParams
          If Not aspParameter.ParameterName.StartsWith("@") Then
            Throw New ApplicationException(
              "Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
          End If
          lstrQueryWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
        Next
        ' With no parameters no WHERE clause is added and every row of SystemIssuesState is
        ' deleted.
        If lstrQueryWhere.Count > 0 Then strSQLString &= " WHERE " & Join(lstrQueryWhere.ToArray, " AND ")
        Using cmdDelete As New SqlClient.SqlCommand(strSQLString, scConnection)
          ' 30 seconds, the SqlCommand default. A longer statement fails with a timeout
          ' SqlException, which is wrapped below.
          cmdDelete.CommandTimeout = 30
          ' The parameter objects join this command's collection. A SqlParameter already held by
          ' another collection cannot be added, so each call needs freshly built parameters.
          cmdDelete.Parameters.AddRange(aspParams)
          cmdDelete.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch Excep As Exception
      Throw New ApplicationException(
          "clsDbSystemIssuesState.Delete: Error deleting data from table ""SystemIssuesState"": " & Excep.Message, Excep)
    End Try
  End Sub

  ''' <summary>Remove a system issue state from the database based on the value of the primary key(s)</summary>
  ''' <param name="scConnection">SQL Connection to be used</param>
  ''' <param name="lngfldSystemIssuesStateID">Specifies the ID Number of the system issue state to delete.</param>
  ''' <remarks>Date: 13 February, 2004</remarks>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldSystemIssuesStateID As Long)
    Try
      Dim strSQLString As String
      'Build query string
      strSQLString = _
        "DELETE FROM [SystemIssuesState] " & _
        "WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"
      'Setup SQL Transaction
      Using cmdDelete As New SqlClient.SqlCommand(strSQLString, scConnection)
        cmdDelete.CommandTimeout = 30
        cmdDelete.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
        ' The command carries no transaction, so scConnection must have no pending local
        ' transaction, or SqlClient throws InvalidOperationException. Use the overload taking
        ' stTransaction in that case. A missing row is not an error, since the affected-row count
        ' is not checked.
        cmdDelete.ExecuteNonQuery()
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch Excep As Exception
      Throw New ApplicationException( _
          "clsDbSystemIssuesState.Delete: Error deleting data from table ""SystemIssuesState"": " & Excep.Message, Excep)
    End Try
  End Sub

  ''' <summary>
  ''' Delete Multiple records from "SystemIssuesState" table based on the search criteria.
  ''' </summary>
  ''' <param name="scConnection">SQL Connection to be used.</param>
  ''' <param name="aspParams">Specifies the condition that the rows to be deleted must match.</param>
  ''' <remarks>
  ''' Creation: 01 February 2015
  ''' </remarks>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim aspParameter As SqlParameter
      Dim lstrQueryWhere As New List(Of String)
      Dim strSQLString As String
      'Build query string
      strSQLString =
        "DELETE FROM [SystemIssuesState]"
      For Each aspParameter In aspParams
        If Not aspParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException(
            "Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
        End If
        lstrQueryWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
      Next
      ' With no parameters no WHERE clause is added and every row of SystemIssuesState is deleted.
      If lstrQueryWhere.Count > 0 Then strSQLString &= " WHERE " & Join(lstrQueryWhere.ToArray, " AND ")
      'Setup SQL Transaction
      Using cmdDelete As New SqlClient.SqlCommand(strSQLString, scConnection)
        cmdDelete.CommandTimeout = 30
        ' The parameter objects join this command's collection, so the same SqlParameter instances
        ' cannot be passed to another command afterwards.
        cmdDelete.Parameters.AddRange(aspParams)
        ' The command carries no transaction, so scConnection must have no pending local
        ' transaction. The overload taking stTransaction covers that case.
        cmdDelete.ExecuteNonQuery()
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch Excep As Exception
      Throw New ApplicationException(
          "clsDbSystemIssuesState.Delete: Error deleting data from table ""SystemIssuesState"": " & Excep.Message, Excep)
    End Try
  End Sub

  ''' <summary>Remove a system issue state from the database based on the value of the primary key(s)</summary>
  ''' <param name="scConnection">SQL Connection</param>
  ''' <param name="stTransaction">SQL Transaction</param>
  ''' <param name="lngfldSystemIssuesStateID">Specifies the ID Number of the system issue state to delete.</param>
  ''' <remarks>Date: 31 August, 2005</remarks>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldSystemIssuesStateID As Long)
    Try
      Dim strSQLString As String
      'Build query string
      strSQLString = _
        "DELETE FROM [SystemIssuesState] " & _
        "WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"
      'Setup SQL Transaction
      Using cmdDelete As New SqlClient.SqlCommand(strSQLString, scConnection, stTransaction)
        cmdDelete.CommandTimeout = 30
        cmdDelete.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
        ' When no row has the given ID nothing is deleted and no error is raised.
        cmdDelete.ExecuteNonQuery()
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch Excep As Exception
      Throw New ApplicationException( _
          "clsDbSystemIssuesState.Delete: Error deleting data from table ""SystemIssuesState"": " & Excep.Message, Excep)
    End Try
  End Sub

  ''' <summary>
  ''' Delete Multiple records from "SystemIssuesState" table based on the search criteria.
  ''' </summary>
  ''' <param name="scConnection">SQL Connection</param>
  ''' <param name="stTransaction">SQL Transaction</param>
  ''' <param name="aspParams">Specifies the condition that the rows to be deleted must match.</param>
  ''' <remarks>
  ''' Creation: 01 February 2015
  ''' </remarks>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim aspParameter As SqlParameter
      Dim lstrQueryWhere As New List(Of String)
      Dim strSQLString As String
      'Build query string
      strSQLString =
        "DELETE FROM [SystemIssuesState]"
      For Each aspParameter In aspParams
        If Not aspParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException(
            "Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
        End If
        lstrQueryWhere.Add("[" & aspParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
      Next
      ' With no parameters no WHERE clause is added and every row of SystemIssuesState is deleted.
      If lstrQueryWhere.Count > 0 Then strSQLString &= " WHERE " & Join(lstrQueryWhere.ToArray, " AND ")
      'Setup SQL Transaction
      Using cmdDelete As New SqlClient.SqlCommand(strSQLString, scConnection, stTransaction)
        cmdDelete.CommandTimeout = 30
        ' The parameter objects join this command's collection, so the same SqlParameter instances
        ' cannot be passed to another command afterwards.
        cmdDelete.Parameters.AddRange(aspParams)
        cmdDelete.ExecuteNonQuery()
      End Using
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch Excep As Exception
      Throw New ApplicationException(
          "clsDbSystemIssuesState.Delete: Error deleting data from table ""SystemIssuesState"": " & Excep.Message, Excep)
    End Try
  End Sub

  ''' <summary>Find a row in "SystemIssuesState" table that matches the specified condition.</summary>
  ''' <param name="aspParams">Specifies the condition for the row to be retrieved. This can be one or ore primary key fields.</param>
  ''' <remarks>Date: 13 February, 2004</remarks>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtSystemIssuesState, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSystemIssuesState
    Dim aspParameter As SqlParameter
    Dim lalstrQuery As New List(Of String)
    Dim ladrResults() As clsDrSystemIssuesState
    Try
      For Each aspParameter In aspParams
        If Not aspParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
        End If
        If TypeOf aspParameter.Value Is String Then
          ' Single quotes are doubled for the DataTable.Select expression, e.g. O'Neil becomes
          ' 'O''Neil'. The name minus its '@' is used as the column name without brackets.
          lalstrQuery.Add(aspParameter.ParameterName.Substring(1) & " = '" & CType(aspParameter.Value, String).Replace("'", "''") & "'")
        ElseIf TypeOf aspParameter.Value Is Boolean Then
          ' Boolean.ToString gives True or False, which the expression syntax reads as boolean
          ' literals.
          lalstrQuery.Add(aspParameter.ParameterName.Substring(1) & " = " & CType(aspParameter.Value, Boolean).ToString)
        ElseIf TypeOf aspParameter.Value Is Date Then
          lalstrQuery.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParameter.Value))
        ElseIf IsNumeric(aspParameter.Value) Then
          ' The invariant format keeps '.' as the decimal separator whatever the current culture,
          ' e.g. 1.5 rather than 1,5. Strings never reach here, as the first test catches them.
          lalstrQuery.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParameter.ParameterName.Substring(1) & " = {0}", aspParameter.Value))
        ElseIf TypeOf aspParameter.Value Is Guid Then
          ' The Guid is written as quoted text in its standard hyphenated form.
          lalstrQuery.Add(aspParameter.ParameterName.Substring(1) & " = '" & aspParameter.Value.ToString & "'")
        Else
          ' Any other type, including a DBNull value, stops the lookup here.
          Throw New ApplicationException( _
            "Cannot select by data type '" & aspParameter.Value.GetType().ToString() & "' on field [" & aspParameter.ParameterName.Substring(1) & "]")
        End If
      Next
      ' Every condition must hold. With no parameters the filter is empty and Select returns all
      ' rows.
      ladrResults = CType(dtTable.Select(String.Join(" AND ", lalstrQuery.ToArray)), clsDrSystemIssuesState())
      If ladrResults Is Nothing OrElse ladrResults.Length = 0 Then Return Nothing
      ' Only the first match is returned; Nothing means no row matched.
      Return ladrResults(0)
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch Excep As Exception
      Throw New ApplicationException( _
          "clsDbSystemIssuesState.LookupDataRowFromTable: Error filtering data in table ""SystemIssuesState"": " & Excep.Message, Excep)
    End Try
  End Function

  ''' <summary>Find all row in "SystemIssuesState" table that matches the specified condition.</summary>
  ''' <param name="aspParams">Specifies the condition for the rows to be retrieved.</param>
  ''' <remarks>Date: 03 November, 2004</remarks>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtSystemIssuesState, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSystemIssuesState
    Dim aspParameter As SqlParameter
    Dim lalstrQuery As New List(Of String)
    Dim ladrResults() As clsDrSystemIssuesState, lRow As clsDrSystemIssuesState, lDataTable As clsDtSystemIssuesState
    Try
      ' The result is a new table separate from dtTable. It is empty when nothing matches and is
      ' never Nothing.
      lDataTable = New clsDtSystemIssuesState
      For Each aspParameter In aspParams
        If Not aspParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
            "Parameter name missing leading '@'. Parameter: " & aspParameter.ParameterName)
        End If
        If TypeOf aspParameter.Value Is String Then
          lalstrQuery.Add(aspParameter.ParameterName.Substring(1) & " = '" & CType(aspParameter.Value, String).Replace("'", "''") & "'")
        ElseIf TypeOf aspParameter.Value Is Boolean Then
          lalstrQuery.Add(aspParameter.ParameterName.Substring(1) & " = " & CType(aspParameter.Value, Boolean).ToString)
        ElseIf TypeOf aspParameter.Value Is Date Then
          lalstrQuery.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParameter.Value))
        ElseIf IsNumeric(aspParameter.Value) Then
          lalstrQuery.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParameter.ParameterName.Substring(1) & " = {0}", aspParameter.Value))
        ElseIf TypeOf aspParameter.Value Is Guid Then
          lalstrQuery.Add(aspParameter.ParameterName.Substring(1) & " = '" & aspParameter.Value.ToString & "'")
        Else
          Throw New ApplicationException( _
            "Cannot select by data type '" & aspParameter.Value.GetType().ToString() & "' on field [" & aspParameter.ParameterName.Substring(1) & "]")
        End If
      Next
      ladrResults = CType(dtTable.Select(String.Join(" AND ", lalstrQuery.ToArray)), clsDrSystemIssuesState())
      If Not ladrResults Is Nothing Then
        For Each lRow In ladrResults
          ' ImportRow copies values and RowState, so edits to the returned rows do not touch
          ' dtTable.
          lDataTable.ImportRow(lRow)
        Next
      End If
    Catch exThread As Threading.ThreadAbortException
      Throw
    Catch Excep As Exception
      Throw New ApplicationException( _
          "clsDbSystemIssuesState.LookupDataTableFromTable: Error filtering data in table ""SystemIssuesState"": " & Excep.Message, Excep)
    End Try
    Return lDataTable
  End Function

#Region " SqlParameter Constructors "

  ''' <summary>Create a new SqlParameter for the field fldSystemIssuesStateID</summary>
  ''' <param name="lngfldSystemIssuesStateID">Value to assign to the SqlParameter</param>
  ''' <returns>SqlParameter with the value assigned.</returns>
  ''' <remarks>Date: 13 February, 2004</remarks>
  Friend Shared Function ParamfldSystemIssuesStateID(ByVal lngfldSystemIssuesStateID As Long) As SqlClient.SqlParameter
    Dim aParam As System.Data.SqlClient.SqlParameter
    aParam = New System.Data.SqlClient.SqlParameter
    aParam.ParameterName = "@fldSystemIssuesStateID"
    aParam.SqlDbType = System.Data.SqlDbType.BigInt
    aParam.Value = lngfldSystemIssuesStateID
    Return aParam
  End Function

''' <summary>Create a new SqlParameter for the field fldSystemIssuesStateDescription.</summary>
  ''' <param name="strfldSystemIssuesStateDescription">Value to assign to the SqlParameter</param>
  ''' <returns>SqlParameter with the value assigned.</returns>
  ''' <remarks>Creation: April 22, 2015</remarks>
  Friend Shared Function ParamfldSystemIssuesStateDescription(ByVal strfldSystemIssuesStateDescription As String) As SqlClient.SqlParameter
    Dim aParam As System.Data.SqlClient.SqlParameter
    aParam = New System.Data.SqlClient.SqlParameter
    aParam.ParameterName = "@fldSystemIssuesStateDescription"
    aParam.SqlDbType = System.Data.SqlDbType.VarChar
    aParam.Value = strfldSystemIssuesStateDescription
    Return aParam
  End Function

  ''' <summary>Create a new SqlParameter for the field fldSystemIssuesStateDescription.</summary>
  ''' <param name="strfldSystemIssuesStateDescription">Value to assign to the SqlParameter</param>
  ''' <returns>SqlParameter with the value assigned.</returns>
  ''' <remarks>Creation: April 22, 2015</remarks>
  Friend Shared Function LikeParamfldSystemIssuesStateDescription(ByVal strfldSystemIssuesStateDescription As String) As SqlClient.SqlParameter
    Dim aParam As System.Data.SqlClient.SqlParameter
    aParam = New System.Data.SqlClient.SqlParameter
    aParam.ParameterName = "@fldSystemIssuesStateDescription"
    aParam.SqlDbType = System.Data.SqlDbType.VarChar
    ' The pattern matches the text anywhere in the field. Each '%' is wrapped in brackets so it is
    ' taken literally, e.g. "50%" becomes "%50[%]%". The argument must not be Nothing, since
    ' Replace is called on it.
    aParam.Value = "%" & EscapeLikeWildcards(strfldSystemIssuesStateDescription) & "%"
    Return aParam
  End Function

  ''' <summary>Create a new SqlParameter for the field fldSystemIssuesStateActive.</summary>
  ''' <param name="blnfldSystemIssuesStateActive">Value to assign to the SqlParameter</param>
  ''' <returns>SqlParameter with the value assigned.</returns>
  ''' <remarks>Date: 13 February, 2004</remarks>
  Friend Shared Function ParamfldSystemIssuesStateActive(ByVal blnfldSystemIssuesStateActive As Boolean) As SqlClient.SqlParameter
    Dim aParam As System.Data.SqlClient.SqlParameter
    aParam = New System.Data.SqlClient.SqlParameter
    aParam.ParameterName = "@fldSystemIssuesStateActive"
    aParam.SqlDbType = System.Data.SqlDbType.Bit
    aParam.Value = blnfldSystemIssuesStateActive
    Return aParam
  End Function

#End Region

  ''' <summary>Class that represents the table "SystemIssuesState"</summary>
  ''' <remarks>Date: 13 February, 2004</remarks>
  Friend Partial Class clsDtSystemIssuesState : Inherits TypedTableBase(Of clsDrSystemIssuesState)

#Region " Declarations "

    Private m_dcfldSystemIssuesStateID As DataColumn
    ''' <summary>Represents the column "fldSystemIssuesStateID"</summary>
    ''' <remarks>Date: 13 February, 2004</remarks>
    Public ReadOnly Property fldSystemIssuesStateIDColumn() As DataColumn
      Get
        Return m_dcfldSystemIssuesStateID
      End Get
    End Property

    Private m_dcfldSystemIssuesStateDescription As DataColumn
    ''' <summary>Represents the column "fldSystemIssuesStateDescription"</summary>
    Public ReadOnly Property fldSystemIssuesStateDescriptionColumn As DataColumn
      Get
        Return m_dcfldSystemIssuesStateDescription
      End Get
    End Property

    Private m_dcfldSystemIssuesStateActive As DataColumn
    ''' <summary>Represents the column "fldSystemIssuesStateActive"</summary>
    ''' <remarks>Date: 13 February, 2004</remarks>
    Public ReadOnly Property fldSystemIssuesStateActiveColumn() As DataColumn
      Get
        Return m_dcfldSystemIssuesStateActive
      End Get
    End Property

    Public Event SystemIssuesStateRowChanging As SystemIssuesStateRowChangeEventHandler

#End Region

#Region " Constructors "

    ''' <summary>Constructor for class clsDtSystemIssuesState</summary>
    ''' <remarks>Date: 13 February, 2004</remarks>
    Public Sub New()
      MyBase.New()
      Me.TableName = "SystemIssuesState"
      Me.BeginInit()
      Me.InitClass()
      Me.EndInit()
    End Sub

    ''' <summary>Constructor for class clsDtSystemIssuesState</summary>
    ''' <remarks>Date: 13 February, 2004</remarks>
    Friend Sub New(ByVal table As DataTable)
      MyBase.New()
      Me.TableName = table.TableName
      ' Settings are copied only where they differ from the source DataSet's, so values left alone
      ' keep following whichever DataSet this table joins. table must belong to a DataSet, since
      ' table.DataSet is read here.
      If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
        Me.CaseSensitive = table.CaseSensitive
      End If
      If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
        Me.Locale = table.Locale
      End If
      If (table.Namespace <> table.DataSet.Namespace) Then
        Me.Namespace = table.Namespace
      End If
      Me.Prefix = table.Prefix
      ' Only table settings are copied here, no columns or rows.
      Me.MinimumCapacity = table.MinimumCapacity
    End Sub

    ''' <summary>Constructor for class clsDtSystemIssuesState</summary>
    ''' <remarks>Date: 13 February, 2004</remarks>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' MyBase.New restores the table from the serialized data first, so InitVars runs against the
      ' restored columns.
      MyBase.New(info, context)
      Me.InitVars()
    End Sub

#End Region

#Region " Properties and Events "

    ''' <summary>Gets the number of objects in the collection.</summary>
    ''' <remarks>Date: 13 February, 2004</remarks>
    Public ReadOnly Property Count() As Integer
      Get
        ' Rows.Count includes rows marked Deleted until AcceptChanges removes them.
        Return Me.Rows.Count
      End Get
    End Property

    ''' <summary>Return the Object associated with index value.</summary>
    ''' <remarks>Date: 13 February, 2004</remarks>
    Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrSystemIssuesState
      Get
        ' An index outside 0 to Count - 1 throws IndexOutOfRangeException.
        Return CType(Me.Rows(index), clsDrSystemIssuesState)
      End Get
    End Property

#End Region

  End Class

End Class
