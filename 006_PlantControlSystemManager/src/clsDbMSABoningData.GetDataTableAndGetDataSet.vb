' Reads rows of the MSABoningData table into either the typed table clsDtMSABoningData or the
' typed data set clsDsMSABoningData, and every query selects the same eleven columns. Filters come
' in three forms: a fixed match on group ID, muscle code and hang type; a list of SqlParameter
' objects whose names, without the '@', become column names joined with AND; and "Like" forms
' where string values use LIKE instead of =. "Sort" forms pass the caller's text through
' CheckMSABoningDataOrderBy and append it last. Each method opens its own connection from
' Connection.PcsConnectionString and shares no state with the others. Every failure except a
' thread abort comes back as an ApplicationException that wraps the cause.
Option Strict On
Option Explicit On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSABoningData
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSABoningData
    Try
      Dim lobjDataTable As clsDtMSABoningData
      'Sql query
      Dim lstrSQL As String
      'SqlParameter
      Dim lspParam As SqlParameter
      'Where clause
      Dim lstrWhere As New List(Of String)
      'Create SQL Query
      lstrSQL = "SELECT " & _
      "[fldMSABoningGroupID], " & _
      "[fldMSAMuscleCode], " & _
      "[fldMSAMuscleHangType], " & _
      "[fldMSABoningDataMuscleGRL], " & _
      "[fldMSABoningDataMuscleRST], " & _
      "[fldMSABoningDataMuscleSFR], " & _
      "[fldMSABoningDataMuscleTSL], " & _
      "[fldMSABoningDataMuscleSC], " & _
      "[fldMSABoningDataMuscleCN], " & _
      "[fldMSABoningDataMuscleSSB], " & _
      "[fldMSABoningDataMuscleYAK] " & _
      "FROM [MSABoningData]"
      'Build WHERE clause
      For Each lspParam In aspParams
        'Check for leading '@'
        If Not lspParam.ParameterName.StartsWith("@") Then
          ' This is thrown inside the Try, so the catch at the end wraps it. The caller then sees
          ' it as the inner exception of an ApplicationException. The check runs before any
          ' connection is opened.
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
        End If
        ' Trim removes '@' from both ends of the name, and the rest is used as the column name in
        ' brackets. The name is not checked against the table's columns, so an unknown column
        ' fails only when the query runs, and that SqlException is wrapped below.
        lstrWhere.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
      Next lspParam
      If lstrWhere.Count > 0 Then
        ' When no parameters are given, the list stays empty, no WHERE is added and every row of
        ' the table is read.
        lstrSQL = lstrSQL & " WHERE " & Join(lstrWhere.ToArray(), " AND ")
      End If
      ' ORDER BY has to follow the WHERE text. An invalid sort throws here, before the connection
      ' is opened, and is wrapped by the catch below.
      lstrSQL = lstrSQL & " ORDER BY " & CheckMSABoningDataOrderBy(strOrderBy)
      'Execute Query
      Using lcnnConnection As New SqlConnection(Connection.PcsConnectionString)
        ' The connection lives only for this call; nothing is pooled or kept by this class between
        ' calls.
        lcnnConnection.Open()
        Using lcmdCommand As New SqlCommand(lstrSQL, lcnnConnection)
          ' The timeout is in seconds. A query that runs longer raises a SqlException, which
          ' reaches the caller wrapped in an ApplicationException.
          lcmdCommand.CommandTimeout = 30
          ' The same parameter objects whose names built the WHERE text are attached here, so
          ' every placeholder in the SQL has a matching parameter.
          lcmdCommand.Parameters.AddRange(aspParams)
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            lobjDataTable = New clsDtMSABoningData
            ' If no row matches, the table stays empty; the method returns an empty table, not
            ' Nothing.
            ldadAdapter.Fill(lobjDataTable)
          End Using
        End Using
        ' Closes the connection on the normal path. If an exception skips this line, disposal at
        ' End Using still releases the connection.
        lcnnConnection.Close()
      End Using
      Return lobjDataTable
    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort is rethrown as it is, so it is not turned into an ApplicationException like
      ' the other errors.
      Throw
    Catch ex As Exception
      ' Keeps the original exception as InnerException and adds its message to the text. Callers
      ' therefore catch one exception type for parameter-name, sort, SQL and timeout errors alike.
      Throw New ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Builds the same filter as the parameter-list forms but without ORDER BY, so rows come back in
  ''' whatever order the server gives.
  ''' </summary>
  Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtMSABoningData
    Try
      Dim lobjDataTable As clsDtMSABoningData
      'Sql query
      Dim lstrSQL As String
      'SqlParameter
      Dim lspParam As SqlParameter
      'Where clause
      Dim lstrWhere As New List(Of String)
      'Create SQL Query
      lstrSQL = "SELECT " & _
      "[fldMSABoningGroupID], " & _
      "[fldMSAMuscleCode], " & _
      "[fldMSAMuscleHangType], " & _
      "[fldMSABoningDataMuscleGRL], " & _
      "[fldMSABoningDataMuscleRST], " & _
      "[fldMSABoningDataMuscleSFR], " & _
      "[fldMSABoningDataMuscleTSL], " & _
      "[fldMSABoningDataMuscleSC], " & _
      "[fldMSABoningDataMuscleCN], " & _
      "[fldMSABoningDataMuscleSSB], " & _
      "[fldMSABoningDataMuscleYAK] " & _
      "FROM [MSABoningData]"
      'Build WHERE clause
      For Each lspParam In aspParams
        'Check for leading '@'
        If Not lspParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
        End If
        ' The type of the parameter's Value picks the operator. A string value such as "A%" on
        ' @fldMSAMuscleCode gives "[fldMSAMuscleCode] LIKE @fldMSAMuscleCode", so any % or _
        ' inside the value works as a wildcard. Without wildcards, LIKE compares much like =.
        If TypeOf (lspParam.Value) Is String Then
          lstrWhere.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lspParam.ParameterName)
        Else
          ' An Integer value, a value of Nothing or DBNull.Value is not a String, so it takes this
          ' equality branch.
          lstrWhere.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
        End If
      Next lspParam
      If lstrWhere.Count > 0 Then
        ' Conditions are joined with AND, so each added parameter narrows the result further.
        lstrSQL = lstrSQL & " WHERE " & Join(lstrWhere.ToArray(), " AND ")
      End If
      'Execute Query
      Using lcnnConnection As New SqlConnection(Connection.PcsConnectionString)
        lcnnConnection.Open()
        Using lcmdCommand As New SqlCommand(lstrSQL, lcnnConnection)
          lcmdCommand.CommandTimeout = 30
          ' The values reach the server as parameters; only the column names and the operators are
          ' written into the SQL text.
          lcmdCommand.Parameters.AddRange(aspParams)
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            lobjDataTable = New clsDtMSABoningData
            ldadAdapter.Fill(lobjDataTable)
          End Using
        End Using
        lcnnConnection.Close()
      End Using
      Return lobjDataTable
    Catch ex As System.Threading.ThreadAbortException
      ' Lets a thread abort through unchanged, as the other methods do.
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Combines the LIKE-or-equals filter of GetDataTableLike with the checked ORDER BY of the Sort
  ''' forms. The sort text is checked before the connection opens.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSABoningData
    Try
      Dim lobjDataTable As clsDtMSABoningData
      'Sql query
      Dim lstrSQL As String
      'SqlParameter
      Dim lspParam As SqlParameter
      'Where clause
      Dim lstrWhere As New List(Of String)
      'Create SQL Query
      lstrSQL = "SELECT " & _
      "[fldMSABoningGroupID], " & _
      "[fldMSAMuscleCode], " & _
      "[fldMSAMuscleHangType], " & _
      "[fldMSABoningDataMuscleGRL], " & _
      "[fldMSABoningDataMuscleRST], " & _
      "[fldMSABoningDataMuscleSFR], " & _
      "[fldMSABoningDataMuscleTSL], " & _
      "[fldMSABoningDataMuscleSC], " & _
      "[fldMSABoningDataMuscleCN], " & _
      "[fldMSABoningDataMuscleSSB], " & _
      "[fldMSABoningDataMuscleYAK] " & _
      "FROM [MSABoningData]"
      'Build WHERE clause
      For Each lspParam In aspParams
        'Check for leading '@'
        If Not lspParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
        End If
        ' Only the value decides between LIKE and =. A group ID passed as the string "3" would
        ' therefore be compared with LIKE, and the server converts the types.
        If TypeOf (lspParam.Value) Is String Then
          lstrWhere.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lspParam.ParameterName)
        Else
          lstrWhere.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
        End If
      Next lspParam
      If lstrWhere.Count > 0 Then
        lstrSQL = lstrSQL & " WHERE " & Join(lstrWhere.ToArray(), " AND ")
      End If
      ' The validated sort is appended after the optional WHERE, as in GetDataTableSort.
      lstrSQL = lstrSQL & " ORDER BY " & CheckMSABoningDataOrderBy(strOrderBy)
      'Execute Query
      Using lcnnConnection As New SqlConnection(Connection.PcsConnectionString)
        lcnnConnection.Open()
        Using lcmdCommand As New SqlCommand(lstrSQL, lcnnConnection)
          lcmdCommand.CommandTimeout = 30
          lcmdCommand.Parameters.AddRange(aspParams)
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            lobjDataTable = New clsDtMSABoningData
            ldadAdapter.Fill(lobjDataTable)
          End Using
        End Using
        lcnnConnection.Close()
      End Using
      Return lobjDataTable
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Matches all three key columns exactly, using fixed placeholder names instead of caller-built
  ''' parameters. The result holds every row that has all three values and is empty when there is
  ''' none.
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String) As clsDtMSABoningData
    Try
      Dim lobjDataTable As clsDtMSABoningData
      'Sql query
      Dim lstrSQL As String
      'Create SQL Query
      lstrSQL = "SELECT " & _
      "[fldMSABoningGroupID], " & _
      "[fldMSAMuscleCode], " & _
      "[fldMSAMuscleHangType], " & _
      "[fldMSABoningDataMuscleGRL], " & _
      "[fldMSABoningDataMuscleRST], " & _
      "[fldMSABoningDataMuscleSFR], " & _
      "[fldMSABoningDataMuscleTSL], " & _
      "[fldMSABoningDataMuscleSC], " & _
      "[fldMSABoningDataMuscleCN], " & _
      "[fldMSABoningDataMuscleSSB], " & _
      "[fldMSABoningDataMuscleYAK] " & _
      "FROM [MSABoningData] " & _
      "WHERE " & _
      "[fldMSABoningGroupID] = @fldMSABoningGroupID AND " & _
      "[fldMSAMuscleCode] = @fldMSAMuscleCode AND " & _
      "[fldMSAMuscleHangType] = @fldMSAMuscleHangType"
      'Execute Query
      Using lcnnConnection As New SqlConnection(Connection.PcsConnectionString)
        lcnnConnection.Open()
        Using lcmdCommand As New SqlCommand(lstrSQL, lcnnConnection)
          lcmdCommand.CommandTimeout = 30
          ' AddWithValue takes the SQL type from the .NET type, so the Integer is sent as int and
          ' the two strings as nvarchar.
          lcmdCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
          lcmdCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
          lcmdCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            lobjDataTable = New clsDtMSABoningData
            ' The typed table is filled directly, so its columns are matched to the eleven
            ' selected columns by name.
            ldadAdapter.Fill(lobjDataTable)
          End Using
        End Using
        lcnnConnection.Close()
      End Using
      Return lobjDataTable
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Same fixed three-key match as GetDataTable, with the checked sort written straight into the
  ''' SQL string. An invalid sort therefore throws while the string is still being built, before any
  ''' connection exists.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String) As clsDtMSABoningData
    Try
      Dim lobjDataTable As clsDtMSABoningData
      'Sql query
      Dim lstrSQL As String
      'Create SQL Query
      lstrSQL = "SELECT " & _
      "[fldMSABoningGroupID], " & _
      "[fldMSAMuscleCode], " & _
      "[fldMSAMuscleHangType], " & _
      "[fldMSABoningDataMuscleGRL], " & _
      "[fldMSABoningDataMuscleRST], " & _
      "[fldMSABoningDataMuscleSFR], " & _
      "[fldMSABoningDataMuscleTSL], " & _
      "[fldMSABoningDataMuscleSC], " & _
      "[fldMSABoningDataMuscleCN], " & _
      "[fldMSABoningDataMuscleSSB], " & _
      "[fldMSABoningDataMuscleYAK] " & _
      "FROM [MSABoningData] " & _
      "WHERE " & _
      "[fldMSABoningGroupID] = @fldMSABoningGroupID AND " & _
      "[fldMSAMuscleCode] = @fldMSAMuscleCode AND " & _
      "[fldMSAMuscleHangType] = @fldMSAMuscleHangType ORDER BY " & CheckMSABoningDataOrderBy(strOrderBy)
      'Execute Query
      Using lcnnConnection As New SqlConnection(Connection.PcsConnectionString)
        lcnnConnection.Open()
        Using lcmdCommand As New SqlCommand(lstrSQL, lcnnConnection)
          ' Uses the same 30-second limit as the other queries.
          lcmdCommand.CommandTimeout = 30
          lcmdCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
          lcmdCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
          lcmdCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            lobjDataTable = New clsDtMSABoningData
            ldadAdapter.Fill(lobjDataTable)
          End Using
        End Using
        lcnnConnection.Close()
      End Using
      Return lobjDataTable
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Reads the whole table without a filter or sort. The rows go into the data set's table named
  ''' "MSABoningData".
  ''' </summary>
  Friend Shared Function GetDataSet() As clsDsMSABoningData
    Try
      Dim lobjDataSet As clsDsMSABoningData
      'Sql query
      Dim lstrSQL As String
      'Create SQL Query
      lstrSQL = "SELECT " & _
      "[fldMSABoningGroupID], " & _
      "[fldMSAMuscleCode], " & _
      "[fldMSAMuscleHangType], " & _
      "[fldMSABoningDataMuscleGRL], " & _
      "[fldMSABoningDataMuscleRST], " & _
      "[fldMSABoningDataMuscleSFR], " & _
      "[fldMSABoningDataMuscleTSL], " & _
      "[fldMSABoningDataMuscleSC], " & _
      "[fldMSABoningDataMuscleCN], " & _
      "[fldMSABoningDataMuscleSSB], " & _
      "[fldMSABoningDataMuscleYAK] " & _
      "FROM [MSABoningData]"
      'Execute Query
      Using lcnnConnection As New SqlConnection(Connection.PcsConnectionString)
        lcnnConnection.Open()
        Using lcmdCommand As New SqlCommand(lstrSQL, lcnnConnection)
          lcmdCommand.CommandTimeout = 30
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            lobjDataSet = New clsDsMSABoningData
            ' Fill puts the rows into the data set's table named "MSABoningData" and creates that
            ' table if the data set does not already have it.
            ldadAdapter.Fill(lobjDataSet, "MSABoningData")
          End Using
        End Using
        lcnnConnection.Close()
      End Using
      Return lobjDataSet
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Whole-table read like GetDataSet, ordered by the checked sort. An empty or null sort gives the
  ''' ORDER BY (SELECT NULL) form, so the order is not fixed.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsMSABoningData
    Try
      Dim lobjDataSet As clsDsMSABoningData
      'Sql query
      Dim lstrSQL As String
      'Create SQL Query
      lstrSQL = "SELECT " & _
      "[fldMSABoningGroupID], " & _
      "[fldMSAMuscleCode], " & _
      "[fldMSAMuscleHangType], " & _
      "[fldMSABoningDataMuscleGRL], " & _
      "[fldMSABoningDataMuscleRST], " & _
      "[fldMSABoningDataMuscleSFR], " & _
      "[fldMSABoningDataMuscleTSL], " & _
      "[fldMSABoningDataMuscleSC], " & _
      "[fldMSABoningDataMuscleCN], " & _
      "[fldMSABoningDataMuscleSSB], " & _
      "[fldMSABoningDataMuscleYAK] " & _
      "FROM [MSABoningData]" & _
      " ORDER BY " & CheckMSABoningDataOrderBy(strOrderBy)
      'Execute Query
      Using lcnnConnection As New SqlConnection(Connection.PcsConnectionString)
        lcnnConnection.Open()
        Using lcmdCommand As New SqlCommand(lstrSQL, lcnnConnection)
          lcmdCommand.CommandTimeout = 30
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            lobjDataSet = New clsDsMSABoningData
            ' The table name passed here must match the one the other GetDataSet forms use, so
            ' callers can look up the rows under one name.
            ldadAdapter.Fill(lobjDataSet, "MSABoningData")
          End Using
        End Using
        lcnnConnection.Close()
      End Using
      Return lobjDataSet
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' The data-set counterpart of the parameter-list equality filter. An empty parameter list reads
  ''' every row.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoningData
    Try
      Dim lobjDataSet As clsDsMSABoningData
      'Sql query
      Dim lstrSQL As String
      'SqlParameter
      Dim lspParam As SqlParameter
      'Where clause
      Dim lstrWhere As New List(Of String)
      'Create SQL Query
      lstrSQL = "SELECT " & _
      "[fldMSABoningGroupID], " & _
      "[fldMSAMuscleCode], " & _
      "[fldMSAMuscleHangType], " & _
      "[fldMSABoningDataMuscleGRL], " & _
      "[fldMSABoningDataMuscleRST], " & _
      "[fldMSABoningDataMuscleSFR], " & _
      "[fldMSABoningDataMuscleTSL], " & _
      "[fldMSABoningDataMuscleSC], " & _
      "[fldMSABoningDataMuscleCN], " & _
      "[fldMSABoningDataMuscleSSB], " & _
      "[fldMSABoningDataMuscleYAK] " & _
      "FROM [MSABoningData]"
      'Build WHERE clause
      For Each lspParam In aspParams
        'Check for leading '@'
        If Not lspParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
        End If
        ' Each condition pairs the column name with its own parameter name, so passing the same
        ' parameter twice gives a repeated condition and a duplicate parameter.
        lstrWhere.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
      Next lspParam
      If lstrWhere.Count > 0 Then
        lstrSQL = lstrSQL & " WHERE " & Join(lstrWhere.ToArray(), " AND ")
      End If
      'Execute Query
      Using lcnnConnection As New SqlConnection(Connection.PcsConnectionString)
        lcnnConnection.Open()
        Using lcmdCommand As New SqlCommand(lstrSQL, lcnnConnection)
          lcmdCommand.CommandTimeout = 30
          ' The parameters are added only after the WHERE text is complete, so every placeholder
          ' in the text has a parameter of the same name.
          lcmdCommand.Parameters.AddRange(aspParams)
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            lobjDataSet = New clsDsMSABoningData
            ldadAdapter.Fill(lobjDataSet, "MSABoningData")
          End Using
        End Using
        lcnnConnection.Close()
      End Using
      Return lobjDataSet
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Equality filter and checked sort, giving a data set. The steps run in order: name check,
  ''' WHERE, ORDER BY, then execution.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoningData
    Try
      Dim lobjDataSet As clsDsMSABoningData
      'Sql query
      Dim lstrSQL As String
      'SqlParameter
      Dim lspParam As SqlParameter
      'Where clause
      Dim lstrWhere As New List(Of String)
      'Create SQL Query
      lstrSQL = "SELECT " & _
      "[fldMSABoningGroupID], " & _
      "[fldMSAMuscleCode], " & _
      "[fldMSAMuscleHangType], " & _
      "[fldMSABoningDataMuscleGRL], " & _
      "[fldMSABoningDataMuscleRST], " & _
      "[fldMSABoningDataMuscleSFR], " & _
      "[fldMSABoningDataMuscleTSL], " & _
      "[fldMSABoningDataMuscleSC], " & _
      "[fldMSABoningDataMuscleCN], " & _
      "[fldMSABoningDataMuscleSSB], " & _
      "[fldMSABoningDataMuscleYAK] " & _
      "FROM [MSABoningData]"
      'Build WHERE clause
      For Each lspParam In aspParams
        'Check for leading '@'
        If Not lspParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
        End If
        lstrWhere.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
      Next lspParam
      If lstrWhere.Count > 0 Then
        lstrSQL = lstrSQL & " WHERE " & Join(lstrWhere.ToArray(), " AND ")
      End If
      ' Appended after the WHERE so the statement stays valid SQL whether or not any filter was
      ' added.
      lstrSQL = lstrSQL & " ORDER BY " & CheckMSABoningDataOrderBy(strOrderBy)
      'Execute Query
      Using lcnnConnection As New SqlConnection(Connection.PcsConnectionString)
        lcnnConnection.Open()
        Using lcmdCommand As New SqlCommand(lstrSQL, lcnnConnection)
          lcmdCommand.CommandTimeout = 30
          lcmdCommand.Parameters.AddRange(aspParams)
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            lobjDataSet = New clsDsMSABoningData
            ldadAdapter.Fill(lobjDataSet, "MSABoningData")
          End Using
        End Using
        lcnnConnection.Close()
      End Using
      Return lobjDataSet
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Data-set form of GetDataTableLike: string values use LIKE, all other values use =, and no
  ''' order is applied.
  ''' </summary>
  Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoningData
    Try
      Dim lobjDataSet As clsDsMSABoningData
      'Sql query
      Dim lstrSQL As String
      'SqlParameter
      Dim lspParam As SqlParameter
      'Where clause
      Dim lstrWhere As New List(Of String)
      'Create SQL Query
      lstrSQL = "SELECT " & _
      "[fldMSABoningGroupID], " & _
      "[fldMSAMuscleCode], " & _
      "[fldMSAMuscleHangType], " & _
      "[fldMSABoningDataMuscleGRL], " & _
      "[fldMSABoningDataMuscleRST], " & _
      "[fldMSABoningDataMuscleSFR], " & _
      "[fldMSABoningDataMuscleTSL], " & _
      "[fldMSABoningDataMuscleSC], " & _
      "[fldMSABoningDataMuscleCN], " & _
      "[fldMSABoningDataMuscleSSB], " & _
      "[fldMSABoningDataMuscleYAK] " & _
      "FROM [MSABoningData]"
      'Build WHERE clause
      For Each lspParam In aspParams
        'Check for leading '@'
        If Not lspParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
        End If
        ' The same operator choice by value type as in GetDataTableLike; a caller needs to include
        ' % in a string value to get a partial match.
        If TypeOf (lspParam.Value) Is String Then
          lstrWhere.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lspParam.ParameterName)
        Else
          lstrWhere.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
        End If
      Next lspParam
      If lstrWhere.Count > 0 Then
        lstrSQL = lstrSQL & " WHERE " & Join(lstrWhere.ToArray(), " AND ")
      End If
      'Execute Query
      Using lcnnConnection As New SqlConnection(Connection.PcsConnectionString)
        lcnnConnection.Open()
        Using lcmdCommand As New SqlCommand(lstrSQL, lcnnConnection)
          lcmdCommand.CommandTimeout = 30
          lcmdCommand.Parameters.AddRange(aspParams)
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            lobjDataSet = New clsDsMSABoningData
            ldadAdapter.Fill(lobjDataSet, "MSABoningData")
          End Using
        End Using
        lcnnConnection.Close()
      End Using
      Return lobjDataSet
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Data-set form of GetDataTableLikeSort: it combines the LIKE-or-equals filter with the checked
  ''' sort.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoningData
    Try
      Dim lobjDataSet As clsDsMSABoningData
      'Sql query
      Dim lstrSQL As String
      'SqlParameter
      Dim lspParam As SqlParameter
      'Where clause
      Dim lstrWhere As New List(Of String)
      'Create SQL Query
      lstrSQL = "SELECT " & _
      "[fldMSABoningGroupID], " & _
      "[fldMSAMuscleCode], " & _
      "[fldMSAMuscleHangType], " & _
      "[fldMSABoningDataMuscleGRL], " & _
      "[fldMSABoningDataMuscleRST], " & _
      "[fldMSABoningDataMuscleSFR], " & _
      "[fldMSABoningDataMuscleTSL], " & _
      "[fldMSABoningDataMuscleSC], " & _
      "[fldMSABoningDataMuscleCN], " & _
      "[fldMSABoningDataMuscleSSB], " & _
      "[fldMSABoningDataMuscleYAK] " & _
      "FROM [MSABoningData]"
      'Build WHERE clause
      For Each lspParam In aspParams
        'Check for leading '@'
        If Not lspParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
        End If
        If TypeOf (lspParam.Value) Is String Then
          lstrWhere.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lspParam.ParameterName)
        Else
          lstrWhere.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
        End If
      Next lspParam
      If lstrWhere.Count > 0 Then
        lstrSQL = lstrSQL & " WHERE " & Join(lstrWhere.ToArray(), " AND ")
      End If
      ' The checked sort follows the LIKE and equality conditions. An invalid sort is rejected
      ' before the connection opens.
      lstrSQL = lstrSQL & " ORDER BY " & CheckMSABoningDataOrderBy(strOrderBy)
      'Execute Query
      Using lcnnConnection As New SqlConnection(Connection.PcsConnectionString)
        lcnnConnection.Open()
        Using lcmdCommand As New SqlCommand(lstrSQL, lcnnConnection)
          lcmdCommand.CommandTimeout = 30
          lcmdCommand.Parameters.AddRange(aspParams)
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            lobjDataSet = New clsDsMSABoningData
            ldadAdapter.Fill(lobjDataSet, "MSABoningData")
          End Using
        End Using
        lcnnConnection.Close()
      End Using
      Return lobjDataSet
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Data-set form of the fixed three-key match. The three arguments are always sent as parameters,
  ''' so a null muscle code or hang type is passed to the server as it is.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String) As clsDsMSABoningData
    Try
      Dim lobjDataSet As clsDsMSABoningData
      'Sql query
      Dim lstrSQL As String
      'Create SQL Query
      lstrSQL = "SELECT " & _
      "[fldMSABoningGroupID], " & _
      "[fldMSAMuscleCode], " & _
      "[fldMSAMuscleHangType], " & _
      "[fldMSABoningDataMuscleGRL], " & _
      "[fldMSABoningDataMuscleRST], " & _
      "[fldMSABoningDataMuscleSFR], " & _
      "[fldMSABoningDataMuscleTSL], " & _
      "[fldMSABoningDataMuscleSC], " & _
      "[fldMSABoningDataMuscleCN], " & _
      "[fldMSABoningDataMuscleSSB], " & _
      "[fldMSABoningDataMuscleYAK] " & _
      "FROM [MSABoningData] " & _
      "WHERE " & _
      "[fldMSABoningGroupID] = @fldMSABoningGroupID AND " & _
      "[fldMSAMuscleCode] = @fldMSAMuscleCode AND " & _
      "[fldMSAMuscleHangType] = @fldMSAMuscleHangType"
      'Execute Query
      Using lcnnConnection As New SqlConnection(Connection.PcsConnectionString)
        lcnnConnection.Open()
        Using lcmdCommand As New SqlCommand(lstrSQL, lcnnConnection)
          lcmdCommand.CommandTimeout = 30
          lcmdCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
          lcmdCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
          lcmdCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
          Using ldadAdapter As New SqlDataAdapter(lcmdCommand)
            lobjDataSet = New clsDsMSABoningData
            ' The rows land under "MSABoningData", like the other data-set forms.
            ldadAdapter.Fill(lobjDataSet, "MSABoningData")
          End Using
        End Using
        lcnnConnection.Close()
      End Using
      Return lobjDataSet
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & ex.Message, ex)
    End Try
  End Function

  'Accept only columns of table "MSABoningData", each optionally followed by ASC or DESC
  Private Shared Function CheckMSABoningDataOrderBy(ByVal strOrderBy As String) As String
    ' Each term is one of the eleven selected columns. The optional brackets are matched one side
    ' at a time, and the optional ASC or DESC needs at least one space before it.
    Const lstrTerm As String = "\s*\[?(fldMSABoningGroupID|fldMSAMuscleCode|fldMSAMuscleHangType|fldMSABoningDataMuscle(GRL|RST|SFR|TSL|SC|CN|SSB|YAK))\]?(\s+(ASC|DESC))?\s*"
    ' The pattern is anchored at both ends and repeats the term after each comma.
    ' "fldMSAMuscleCode DESC, [fldMSABoningGroupID]" passes, while a trailing comma, a function
    ' call or any extra text fails. Matching ignores case, so "fldmsamusclecode asc" also
    ' passes. A null or empty string gives "(SELECT NULL)", which leaves the rows in no set order.
    If String.IsNullOrEmpty(strOrderBy) Then
      ' This keeps ORDER BY valid when no sort is given, so callers can pass an empty string.
      Return "(SELECT NULL)"
    End If
    ' For example, "fldMSAMuscleCode;DROP" fails because the ";" is not in any term, and
    ' "fldMSAMuscleCode DESC," fails because a comma must be followed by another term.
    If Regex.IsMatch(strOrderBy, "^" & lstrTerm & "(," & lstrTerm & ")*$", RegexOptions.IgnoreCase) Then
      ' The caller's text is returned unchanged, keeping its original spacing and case, and goes
      ' straight into the SQL.
      Return strOrderBy
    End If
    ' The calling Get method catches this and wraps it in an ApplicationException, so callers see
    ' this message inside that exception's text.
    Throw New ArgumentException("Invalid sort order: " & strOrderBy)
  End Function

End Class
