Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Threading
Imports System.Globalization
Imports Infragistics.Win.UltraWinGrid

Partial Friend NotInheritable Class clsRalbetoDbSpecials

  ' Methods
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

    ' Loads every row of [Specials], with no filter or order. Rows go into the dataset table named
    ' "Specials", which the adapter creates if it is missing. Calling this twice without clearing
    ' adds the rows again, unless the table has a primary key.
    Dim strSelect As String

    Try

      ' SQL statement and SQL command
      strSelect = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
        "FROM [Specials]"
      ' stTransaction may be Nothing. When the connection has a pending transaction, SqlCommand
      ' requires it here, or the command fails.
      Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
        ' The timeout is in seconds. A query that runs longer raises an exception, which is
        ' wrapped below.
        cmdCommand.CommandTimeout = 15

        ' dataset adapter to fill the dataset
        Using adpAdapter As New SqlDataAdapter(cmdCommand)
          ' Fill opens scConnection if it is closed and closes it again afterwards. A connection
          ' that is already open is left open.
          adpAdapter.Fill(dsDataSet, "Specials")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException

      ' This exception might occur if the transaction has issues. Needs to bubble up
      Throw

    Catch ex As Exception

      ' Return the error to the calling procedure
      Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
        "Error retrieving data from table ""Specials"": " & ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Same load as Fill, but sorted. strOrderBy is placed after ORDER BY exactly as given, so it
  ''' must be a valid list such as "[SpecialStartDate] DESC". Empty text leaves the rows
  ''' unsorted.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

    Dim strSelect As String

    Try

      ' SQL statement and SQL command
      strSelect = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
        "FROM [Specials] " & _
        "ORDER BY " & OrderByTerm(strOrderBy)
      Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        ' dataset adapter to fill the dataset
        Using adpAdapter As New SqlDataAdapter(cmdCommand)
          adpAdapter.Fill(dsDataSet, "Specials")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException

      ' This exception might occur if the transaction has issues. Needs to bubble up
      Throw

    Catch ex As Exception

      ' Return the error to the calling procedure
      Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
        "Error retrieving data from table ""Specials"": " & ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Adds one equality per parameter, joined with AND, taking the column name from the parameter
  ''' name. An empty array adds no WHERE clause and loads every row.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

    Dim strSelect As String
    Dim aList As List(Of String)
    Dim spParam As SqlParameter

    Try

      ' SQL statement and SQL command
      aList = New List(Of String)
      strSelect = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
        "FROM [Specials]"
      For Each spParam In aspParams
        ' The leading '@' is required because the name serves both as the SQL variable and, with
        ' the '@' removed, as the column name.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' For example, "@SpecialActive" becomes "[SpecialActive] = @SpecialActive". Only the
        ' parameter name goes into the SQL text, never the value.
        aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
      Next
      If aList.Count > 0 Then strSelect &= " WHERE " & Join(aList.ToArray(), " AND ")
      Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        ' Add parameters
        cmdCommand.Parameters.AddRange(aspParams)

        ' dataset adapter to fill the dataset
        Using adpAdapter As New SqlDataAdapter(cmdCommand)
          adpAdapter.Fill(dsDataSet, "Specials")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException

      ' This exception might occur if the transaction has issues. Needs to bubble up
      Throw

    Catch ex As Exception

      ' Return the error to the calling procedure
      Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
        "Error retrieving data from table ""Specials"": " & ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Combines the parameter filter of Fill with the sort of FillSort.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

    Dim strSelect As String
    Dim aList As List(Of String)
    Dim spParam As SqlParameter

    Try

      ' SQL statement and SQL command
      aList = New List(Of String)
      strSelect = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
        "FROM [Specials]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
      Next
      If aList.Count > 0 Then strSelect &= " WHERE " & Join(aList.ToArray(), " AND ")
      ' ORDER BY must follow the WHERE clause, so it is appended last.
      strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        ' Add parameters
        cmdCommand.Parameters.AddRange(aspParams)

        ' dataset adapter to fill the dataset
        Using adpAdapter As New SqlDataAdapter(cmdCommand)
          adpAdapter.Fill(dsDataSet, "Specials")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException

      ' This exception might occur if the transaction has issues. Needs to bubble up
      Throw

    Catch ex As Exception

      ' Return the error to the calling procedure
      Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
        "Error retrieving data from table ""Specials"": " & ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Works like the filtered Fill, but string values are matched with LIKE, so '%' and '_' inside
  ''' them act as wildcards. Values of other types still use '='. Use LikeParamSpecialDescription
  ''' for a contains match.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

    Dim strSelect As String
    Dim aList As List(Of String)
    Dim spParam As SqlParameter

    Try

      ' SQL statement and SQL command
      aList = New List(Of String)
      strSelect = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
        "FROM [Specials]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The branch depends on the runtime type of the value, not on SqlDbType. A value of
        ' Nothing or DBNull takes the '=' branch.
        If TypeOf (spParam.Value) Is String Then
          aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
        Else
          aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
        End If
      Next
      If aList.Count > 0 Then strSelect &= " WHERE " & Join(aList.ToArray(), " AND ")
      Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        ' Add parameters
        cmdCommand.Parameters.AddRange(aspParams)

        ' dataset adapter to fill the dataset
        Using adpAdapter As New SqlDataAdapter(cmdCommand)
          adpAdapter.Fill(dsDataSet, "Specials")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException

      ' This exception might occur if the transaction has issues. Needs to bubble up
      Throw

    Catch ex As Exception

      ' Return the error to the calling procedure
      Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
        "Error retrieving data from table ""Specials"": " & ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' This is FillLike with strOrderBy appended after the WHERE clause.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

    Dim strSelect As String
    Dim aList As List(Of String)
    Dim spParam As SqlParameter

    Try

      ' SQL statement and SQL command
      aList = New List(Of String)
      strSelect = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
        "FROM [Specials]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf (spParam.Value) Is String Then
          aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
        Else
          aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
        End If
      Next
      If aList.Count > 0 Then strSelect &= " WHERE " & Join(aList.ToArray(), " AND ")
      strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)
      Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        ' Add parameters
        cmdCommand.Parameters.AddRange(aspParams)

        ' dataset adapter to fill the dataset
        Using adpAdapter As New SqlDataAdapter(cmdCommand)
          adpAdapter.Fill(dsDataSet, "Specials")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException

      ' This exception might occur if the transaction has issues. Needs to bubble up
      Throw

    Catch ex As Exception

      ' Return the error to the calling procedure
      Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
        "Error retrieving data from table ""Specials"": " & ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Loads only the row with this ID. If none matches, nothing is added to the table.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpecialID As Integer)

    Dim strSelect As String

    Try

      ' SQL statement and SQL command
      strSelect = "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
        "FROM [Specials] " & _
        "WHERE [SpecialID] = @SpecialID"
      Using cmdCommand As New SqlCommand(strSelect, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        ' Parameters
        cmdCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)

        ' dataset adapter to fill the dataset
        Using adpAdapter As New SqlDataAdapter(cmdCommand)
          adpAdapter.Fill(dsDataSet, "Specials")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException

      ' This exception might occur if the transaction has issues. Needs to bubble up
      Throw

    Catch ex As Exception

      ' Return the error to the calling procedure
      Throw New ApplicationException("clsRalbetoDbSpecials.Fill: " & _
        "Error retrieving data from table ""Specials"": " & ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Uses its own connection from modGlobals.Connection.RalbetoConnectionString. The delete commits at
  ''' once and is not part of any transaction the caller holds. If the caller has the row locked in
  ''' an open transaction, this waits and can fail after the 15 second timeout. A missing ID deletes
  ''' nothing and raises no error.
  ''' </summary>
  Friend Shared Sub Delete(ByVal intSpecialID As Integer)

    Dim strDelete As String

    Try

      ' SQL statement and SQL command
      strDelete = "DELETE FROM [Specials] WHERE [SpecialID] = @SpecialID"
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        Using cmdCommand As New SqlCommand(strDelete, scConnection)
          cmdCommand.CommandTimeout = 15

          ' Parameters
          cmdCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)

          ' Execute the query
          cmdCommand.ExecuteNonQuery()
        End Using

        ' Close the database connection
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException

      ' This exception might occur if the transaction has issues. Needs to bubble up
      Throw

    Catch ex As Exception

      ' Return the error to the calling procedure
      Throw New ApplicationException("clsRalbetoDbSpecials.Delete: " & _
         "Error deleting data from table ""Specials"": " & ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' An empty parameter array adds no WHERE clause, so every row in [Specials] is deleted. The
  ''' connection is opened before the names are checked, and Using still closes it if a name is
  ''' rejected.
  ''' </summary>
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

    Dim strDelete As String
    Dim spParam As SqlParameter
    Dim aList As List(Of String)

    Try

      ' SQL statement and SQL command
      aList = New List(Of String)
      strDelete = "DELETE FROM [Specials]"
      Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
        scConnection.Open()
        For Each spParam In aspParams
          If Not spParam.ParameterName.StartsWith("@") Then
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          End If
          aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
        Next
        If aList.Count > 0 Then strDelete &= " WHERE " & Join(aList.ToArray(), " AND ")
        Using cmdCommand As New SqlCommand(strDelete, scConnection)
          cmdCommand.CommandTimeout = 15

          ' Add parameters
          cmdCommand.Parameters.AddRange(aspParams)

          ' Execute the query
          cmdCommand.ExecuteNonQuery()
        End Using

        ' Close the database connection
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException

      ' This exception might occur if the transaction has issues. Needs to bubble up
      Throw

    Catch ex As Exception

      ' Return the error to the calling procedure
      Throw New ApplicationException("clsRalbetoDbSpecials.Delete: " & _
         "Error deleting data from table ""Specials"": " & ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' scConnection must already be open, because ExecuteNonQuery does not open it. No transaction is
  ''' set, so this fails if the connection has a pending transaction. Use the overload that takes
  ''' stTransaction in that case.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intSpecialID As Integer)

    Dim strDelete As String

    Try

      ' SQL statement and SQL command
      strDelete = "DELETE FROM [Specials] WHERE [SpecialID] = @SpecialID"
      Using cmdCommand As New SqlCommand(strDelete, scConnection)
        cmdCommand.CommandTimeout = 15

        ' Parameters
        cmdCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)

        ' Execute the query
        cmdCommand.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException

      ' This exception might occur if the transaction has issues. Needs to bubble up
      Throw

    Catch ex As Exception

      ' Return the error to the calling procedure
      Throw New ApplicationException("clsRalbetoDbSpecials.Delete: " & _
         "Error deleting data from table ""Specials"": " & ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' The rules of the overload above apply. An empty array deletes every row. scConnection must
  ''' already be open.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

    Dim strDelete As String
    Dim spParam As SqlParameter
    Dim aList As List(Of String)

    Try

      ' SQL statement and SQL command
      aList = New List(Of String)
      strDelete = "DELETE FROM [Specials]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
      Next
      If aList.Count > 0 Then strDelete &= " WHERE " & Join(aList.ToArray(), " AND ")
      Using cmdCommand As New SqlCommand(strDelete, scConnection)
        cmdCommand.CommandTimeout = 15

        ' Add parameters
        cmdCommand.Parameters.AddRange(aspParams)

        ' Execute the query
        cmdCommand.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException

      ' This exception might occur if the transaction has issues. Needs to bubble up
      Throw

    Catch ex As Exception

      ' Return the error to the calling procedure
      Throw New ApplicationException("clsRalbetoDbSpecials.Delete: " & _
         "Error deleting data from table ""Specials"": " & ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Runs inside stTransaction, so the delete is kept or undone only when the caller commits or
  ''' rolls back.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intSpecialID As Integer)

    Dim strDelete As String

    Try

      ' SQL statement and SQL command
      strDelete = "DELETE FROM [Specials] WHERE [SpecialID] = @SpecialID"
      Using cmdCommand As New SqlCommand(strDelete, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        ' Parameters
        cmdCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)

        ' Execute the query
        cmdCommand.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException

      ' This exception might occur if the transaction has issues. Needs to bubble up
      Throw

    Catch ex As Exception

      ' Return the error to the calling procedure
      Throw New ApplicationException("clsRalbetoDbSpecials.Delete: " & _
         "Error deleting data from table ""Specials"": " & ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' This delete runs inside stTransaction. An empty array deletes every row, but a rollback by the
  ''' caller still undoes it.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

    Dim strDelete As String
    Dim spParam As SqlParameter
    Dim aList As List(Of String)

    Try

      ' SQL statement and SQL command
      aList = New List(Of String)
      strDelete = "DELETE FROM [Specials]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
      Next
      If aList.Count > 0 Then strDelete &= " WHERE " & Join(aList.ToArray(), " AND ")
      Using cmdCommand As New SqlCommand(strDelete, scConnection, stTransaction)
        cmdCommand.CommandTimeout = 15

        ' Add parameters
        cmdCommand.Parameters.AddRange(aspParams)

        ' Execute the query
        cmdCommand.ExecuteNonQuery()
      End Using

    Catch ex As Threading.ThreadAbortException

      ' This exception might occur if the transaction has issues. Needs to bubble up
      Throw

    Catch ex As Exception

      ' Return the error to the calling procedure
      Throw New ApplicationException("clsRalbetoDbSpecials.Delete: " & _
         "Error deleting data from table ""Specials"": " & ex.Message, ex)

    End Try

  End Sub

  ''' <summary>
  ''' Searches only the rows already in dtTable and never touches the database. Each parameter
  ''' becomes one comparison in a DataTable.Select expression, joined with AND. Only the first match
  ''' is returned, or Nothing when none match. An empty array matches every row, so the first row is
  ''' returned.
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtSpecials, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpecials

    Dim aList As New List(Of String)
    Dim spParam As SqlParameter
    Dim draRows() As clsRalbetoDrSpecials

    ' Strings are tested before IsNumeric because IsNumeric also accepts numeric text such as
    ' "12", which must stay a quoted string comparison. Quotes in strings are doubled, so it's
    ' becomes 'it''s'. Numbers use the invariant culture, so 2.5 is written with '.' even where
    ' the user's culture uses ','. A DBNull value reaches the last branch and throws, so rows
    ' cannot be matched on null.
    Try

      ' Construct a filter expression
      For Each spParam In aspParams

        ' Ensure parameter name starts with "@" sign
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Add to list, based on data type
        If TypeOf (spParam.Value) Is String Then

          ' Treat strings exactly
          aList.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")

        ElseIf TypeOf (spParam.Value) Is Boolean Then

          ' Concatenating a Boolean gives "True" or "False", which the filter expression reads as
          ' a Boolean literal.
          aList.Add(spParam.ParameterName.Substring(1) & " = " & CType(spParam.Value, Boolean))

        ElseIf TypeOf (spParam.Value) Is DateTime Then

          ' Format dates with the invariant culture, to be culture independant
          aList.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

        ElseIf IsNumeric(spParam.Value) Then

          ' Compare numbers as numbers, to be culture independant
          aList.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

        ElseIf TypeOf (spParam.Value) Is Guid Then

          ' No need to modify quotes
          aList.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")

        Else

          ' These data types are not handled
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")

        End If

      Next

      ' Apply the filter
      draRows = dtTable.Select(String.Join(" AND ", aList.ToArray()))

      ' Did we get a result
      If draRows Is Nothing OrElse draRows.Length = 0 Then

        ' No rows found
        Return Nothing
      Else

        ' Return the row found
        Return draRows(0)
      End If

    Catch ex As Threading.ThreadAbortException

      ' This exception might occur if the transaction has issues. Needs to bubble up
      Throw

    Catch ex As Exception

      ' Return the error to the calling procedure
      Throw New ApplicationException("clsRalbetoDbSpecials.LookupDataRowFromTable: " & _
        "Error filtering data in table ""Specials"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' Same filter rules as LookupDataRowFromTable, but every match is copied into a new
  ''' clsRalbetoDtSpecials. An empty array copies every row, and no match gives an empty table.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtSpecials, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSpecials

    Dim aList As New List(Of String)
    Dim spParam As SqlParameter
    Dim draRows() As clsRalbetoDrSpecials
    Dim dtReturn As clsRalbetoDtSpecials
    Dim dr As clsRalbetoDrSpecials

    Try

      ' New table with all properties
      dtReturn = New clsRalbetoDtSpecials

      ' Construct a filter expression
      For Each spParam In aspParams

        ' Ensure parameter name starts with "@" sign
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Add to list, based on data type
        If TypeOf (spParam.Value) Is String Then

          ' Treat strings exactly
          aList.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")

        ElseIf TypeOf (spParam.Value) Is Boolean Then

          aList.Add(spParam.ParameterName.Substring(1) & " = " & CType(spParam.Value, Boolean))

        ElseIf TypeOf (spParam.Value) Is DateTime Then

          ' Format dates with the invariant culture, to be culture independant
          aList.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

        ElseIf IsNumeric(spParam.Value) Then

          ' Compare numbers as numbers, to be culture independant
          aList.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))

        ElseIf TypeOf (spParam.Value) Is Guid Then

          ' No need to modify quotes
          aList.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")

        Else

          ' These data types are not handled
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")

        End If

      Next

      ' Apply the filter
      draRows = dtTable.Select(String.Join(" AND ", aList.ToArray()))

      ' Did we get a result
      If Not draRows Is Nothing Then

        ' Add to return table
        For Each dr In draRows
          ' ImportRow copies values and row state into dtReturn, matching by column name. The rows
          ' in dtTable stay where they are, and edits to the copies do not reach dtTable.
          dtReturn.ImportRow(dr)
        Next
      End If

      ' Return the results
      Return dtReturn

    Catch ex As Threading.ThreadAbortException

      ' This exception might occur if the transaction has issues. Needs to bubble up
      Throw

    Catch ex As Exception

      ' Return the error to the calling procedure
      Throw New ApplicationException("clsRalbetoDbSpecials.LookupDataTableFromTable: " & _
        "Error filtering data in table ""Specials"": " & ex.Message, ex)

    End Try

  End Function

  ''' <summary>
  ''' The Param functions set SqlDbType explicitly instead of inferring it from the value. Each call
  ''' returns a new object, which can be used in one command only.
  ''' </summary>
  Friend Shared Function ParamSpecialID(ByVal intSpecialID As Integer) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@SpecialID", .SqlDbType = SqlDbType.Int, .Value = intSpecialID}
  End Function

  ''' <summary>
  ''' No Size is set for VarChar, so the size is taken from the length of the value.
  ''' </summary>
  Friend Shared Function ParamSpecialDescription(ByVal strSpecialDescription As String) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@SpecialDescription", .SqlDbType = SqlDbType.VarChar, .Value = strSpecialDescription}
  End Function

  ''' <summary>
  ''' For a contains match with FillLike, "10%" becomes "%10[%]%", where "[%]" matches a literal
  ''' percent sign. strSpecialDescription must not be Nothing, because Replace is called on it.
  ''' </summary>
  Friend Shared Function LikeParamSpecialDescription(ByVal strSpecialDescription As String) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@SpecialDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strSpecialDescription) & "%"}
  End Function

  ''' <summary>
  ''' SQL DateTime cannot hold Date.MinValue, so an unset Date fails when the command runs. Values
  ''' are also rounded to SQL DateTime precision.
  ''' </summary>
  Friend Shared Function ParamSpecialStartDate(ByVal dtSpecialStartDate As Date) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@SpecialStartDate", .SqlDbType = SqlDbType.DateTime, .Value = dtSpecialStartDate}
  End Function

  Friend Shared Function ParamSpecialEndDate(ByVal dtSpecialEndDate As Date) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@SpecialEndDate", .SqlDbType = SqlDbType.DateTime, .Value = dtSpecialEndDate}
  End Function

  ''' <summary>
  ''' Bit sends True as 1 and False as 0.
  ''' </summary>
  Friend Shared Function ParamSpecialActive(ByVal blnSpecialActive As Boolean) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@SpecialActive", .SqlDbType = SqlDbType.Bit, .Value = blnSpecialActive}
  End Function

  Friend Shared Function ParamSpecialAllLevels(ByVal blnSpecialAllLevels As Boolean) As SqlParameter
    Return New SqlParameter With {.ParameterName = "@SpecialAllLevels", .SqlDbType = SqlDbType.Bit, .Value = blnSpecialAllLevels}
  End Function

End Class
