Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosMarkdowns

#Region " Public Methods "

  ''' <summary>
  ''' Retrieves data from the underlying PosMarkdowns table using the passed in parameters to filter the records.
  ''' </summary>
  ''' <param name="scConnection">SQL Connection to the database</param>
  ''' <param name="stTransaction">SQL Transaction or Nothing if not required</param>
  ''' <param name="aspParams">Parameters for filtering the returned records</param>
  ''' <returns>DataSet containing relevant data</returns>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                              ByVal ParamArray aspParams() As SqlParameter) As clsDsPosMarkdowns
    ' The supplied connection and transaction are used exactly as given. When the connection has a
    ' pending transaction, SqlCommand refuses to run unless that same transaction is passed, so
    ' Nothing only works outside a transaction. A closed connection is opened by the adapter for
    ' this fill and closed again afterwards.
    Try
      Dim strSQL As String
      Dim aryFields As New List(Of String)

      strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

      Dim spParam As SqlParameter
      For Each spParam In aspParams
        ' The parameter name doubles as the column name, so it must be "@" followed by an existing
        ' PosMarkdowns column; any other name fails here or as an invalid column on the server.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Trim strips every "@" at either end, so "@POSMarkdownName" becomes "[POSMarkdownName] =
        ' @POSMarkdownName". Only the name enters the SQL text; the value travels separately as a
        ' parameter.
        aryFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      ' Filters are joined with AND, so a row must match every parameter. An empty parameter list
      ' adds no WHERE clause and returns the whole table.
      If aryFields.Count > 0 Then strSQL &= " WHERE " & Join(aryFields.ToArray, " AND ")

      Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        ' Thirty seconds is the SqlCommand default; a longer query raises a timeout SqlException,
        ' which the handler below wraps like any other error.
        cmdToExecute.CommandTimeout = 30
        ' A SqlParameter can belong to only one command's collection at a time, so the same
        ' parameter objects cannot be handed to a second call after this one.
        cmdToExecute.Parameters.AddRange(aspParams)

        Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
          ' The result is created just before filling; if the query fails, the wrapped exception
          ' is thrown instead and no DataSet reaches the caller.
          GetRecord = New clsDsPosMarkdowns
          ' Rows load into a table named "PosMarkdowns"; every method in this class uses that same
          ' name, and callers read the results from it.
          daAdapter.Fill(GetRecord, "PosMarkdowns")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' Rethrown unwrapped so that an aborting thread surfaces as the abort itself rather than as
      ' an ApplicationException.
      Throw
    Catch ex As Exception
      ' Every other failure is wrapped with the table name in the message; the original exception
      ' stays available as InnerException.
      Throw New ApplicationException("clsDbPosMarkdowns.GetRecord: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Function
  ''' <summary>
  ''' Retrieves data from the underlying PosMarkdowns table using the passed in parameters, which support wildcards, to filter the records.
  ''' </summary>
  ''' <param name="scConnection">SQL Connection to the database</param>
  ''' <param name="stTransaction">SQL Transaction or Nothing if not required</param>
  ''' <param name="aspParams">Parameters (supports wildcards) for filtering the returned records</param>
  ''' <returns>DataSet containing relevant data</returns>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                              ByVal ParamArray aspParams() As SqlParameter) As clsDsPosMarkdowns
    ' Same connection and transaction rules as GetRecord; only the comparison chosen for string
    ' values differs.
    Try
      Dim strSQL As String
      Dim aryFields As New List(Of String)

      strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Only a value whose runtime type is String is compared with LIKE, and the caller supplies
        ' the wildcards, so "Staff%" matches any name starting with "Staff". Numbers, booleans,
        ' dates and DBNull fall through to an exact comparison. A string without wildcards behaves
        ' as an equality test.
        If TypeOf spParam.Value Is String Then
          aryFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          aryFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      If aryFields.Count > 0 Then strSQL &= " WHERE " & Join(aryFields.ToArray, " AND ")

      Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)

        Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
          GetRecordLike = New clsDsPosMarkdowns
          daAdapter.Fill(GetRecordLike, "PosMarkdowns")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.GetRecord: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Retrieves all data from the underlying PosMarkdowns table.
  ''' </summary>
  ''' <param name="dsDataSet">Previously declared DataSet that will be filled with data from the table</param>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
    ' Opens and disposes its own connection from Connection.PcsConnectionString, so it can never
    ' take part in a caller's transaction.
    Try
      Dim strSQL As String

      strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

      Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 30

          Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            ' If the target table has a primary key, rows with matching keys are refreshed in
            ' place; otherwise every call appends, so filling the same DataSet twice duplicates
            ' rows.
            daAdapter.Fill(dsDataSet, "PosMarkdowns")
          End Using
        End Using
        ' The Using block also closes and disposes the connection when the fill throws, so the
        ' error path never leaves it open.
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Retrieves all data from the underlying PosMarkdowns table.
  ''' </summary>
  ''' <param name="dsDataSet">Previously declared DataSet that will be filled with data from the table</param>
  ''' <param name="strOrderBy">Field to sort by</param>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
    Try
      Dim strSQL As String

      ' The sort expression is concatenated into the SQL text, because ORDER BY columns cannot be
      ' supplied as parameters; SafeOrderBy is the only check it gets before execution.
      strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns] ORDER BY " & SafeOrderBy(strOrderBy)

      Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 30

          Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            daAdapter.Fill(dsDataSet, "PosMarkdowns")
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves data from the underlying PosMarkdowns table using the passed in parameters to filter the records.
  ''' </summary>
  ''' <param name="dsDataSet">Previously declared DataSet that will be filled with data from the table</param>
  ''' <param name="aspParams">Array of Parameters for filtering the returned records</param>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
    ' Same parameter naming rule as GetRecord, but with its own connection, so no transaction can
    ' be supplied here.
    Try
      Dim strSQL As String
      Dim aryFields As New List(Of String)

      strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

      Dim spParam As SqlParameter
      For Each spParam In aspParams
        ' Throws before any connection is opened, so a badly named parameter costs no round trip
        ' to the server.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aryFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      If aryFields.Count > 0 Then strSQL &= " WHERE " & Join(aryFields.ToArray, " AND ")

      Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddRange(aspParams)

          Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            daAdapter.Fill(dsDataSet, "PosMarkdowns")
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Retrieves data from the underlying PosMarkdowns table using the passed in parameters to filter the records.
  ''' </summary>
  ''' <param name="dsDataSet">Previously declared DataSet that will be filled with data from the table</param>
  ''' <param name="strOrderBy">Field to sort by</param>
  ''' <param name="aspParams">Array of Parameters for filtering the returned records</param>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim aryFields As New List(Of String)

      strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aryFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      If aryFields.Count > 0 Then strSQL &= " WHERE " & Join(aryFields.ToArray, " AND ")
      ' ORDER BY has to follow WHERE, so it is appended only after the filter clause is complete.
      strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

      Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddRange(aspParams)

          Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            daAdapter.Fill(dsDataSet, "PosMarkdowns")
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves data (supports wildcards) from the underlying PosMarkdowns table using the passed in parameters to filter the records.
  ''' </summary>
  ''' <param name="dsDataSet">Previously declared DataSet that will be filled with data from the table</param>
  ''' <param name="aspParams">Array of Parameters (supports wildcards) for filtering the returned records</param>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim aryFields As New List(Of String)

      strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Same split as GetRecordLike: String values use LIKE with caller-supplied wildcards, and
        ' all other values use an exact comparison.
        If TypeOf spParam.Value Is String Then
          aryFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          aryFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      If aryFields.Count > 0 Then strSQL &= " WHERE " & Join(aryFields.ToArray, " AND ")

      Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddRange(aspParams)

          Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            daAdapter.Fill(dsDataSet, "PosMarkdowns")
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Retrieves data (supports wildcards) from the underlying PosMarkdowns table using the passed in parameters to filter the records.
  ''' </summary>
  ''' <param name="dsDataSet">Previously declared DataSet that will be filled with data from the table</param>
  ''' <param name="strOrderBy">Field to sort by</param>
  ''' <param name="aspParams">Array of Parameters (supports wildcards) for filtering the returned records</param>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim aryFields As New List(Of String)

      strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' String values use LIKE and every other value type uses "=", exactly as in FillLike.
        If TypeOf spParam.Value Is String Then
          aryFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          aryFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      If aryFields.Count > 0 Then strSQL &= " WHERE " & Join(aryFields.ToArray, " AND ")
      ' Appended after the WHERE clause, so the filter and the sort combine in the one statement.
      strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

      Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddRange(aspParams)

          Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            daAdapter.Fill(dsDataSet, "PosMarkdowns")
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves data from the underlying PosMarkdowns table using the passed in parameters to filter the records.
  ''' </summary>
  ''' <param name="dsDataSet">Previously declared DataSet that will be filled with data from the table</param>
  ''' <param name="intPOSMarkdownID">Filters the returned records by 'POSMarkdownID = intPOSMarkdownID'.</param>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intPOSMarkdownID As Integer)
    Try
      Dim strSQL As String

      ' The ID is bound as a parameter, and AddWithValue infers SqlDbType.Int from the Integer
      ' argument.
      strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID"

      Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)

          Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            daAdapter.Fill(dsDataSet, "PosMarkdowns")
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Retrieves data from the underlying PosMarkdowns table using the passed in parameters to filter the records.
  ''' </summary>
  ''' <param name="dsDataSet">Previously declared DataSet that will be filled with data from the table</param>
  ''' <param name="strOrderBy">Field to sort by</param>
  ''' <param name="intPOSMarkdownID">Filters the returned records by 'POSMarkdownID = intPOSMarkdownID'.</param>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intPOSMarkdownID As Integer)
    Try
      Dim strSQL As String

      ' The filter is fixed to one ID, so at most the rows with that key come back; sorting only
      ' matters if POSMarkdownID is not unique in the table.
      strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns] WHERE [POSMarkdownID] = @POSMarkdownID ORDER BY " & SafeOrderBy(strOrderBy)

      Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
        scConnection.Open()

        Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
          cmdToExecute.CommandTimeout = 30
          cmdToExecute.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)

          Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
            daAdapter.Fill(dsDataSet, "PosMarkdowns")
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves all data from the underlying PosMarkdowns table using the passed in SqlConnection.
  ''' </summary>
  ''' <param name="dsDataSet">Previously declared DataSet that will be filled with data from the table</param>
  ''' <param name="scConnection">SQL Connection to the database</param>
  ''' <remarks>This method will leave the connection to the database open; it is up to the developer to close the connection</remarks>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
    ' Runs on the caller's connection without a transaction, so it throws if a transaction is
    ' pending on that connection. The adapter leaves the connection as it found it: an open
    ' connection stays open, a closed one is opened and closed again.
    Try
      Dim strSQL As String

      strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

      Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 30

        Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
          daAdapter.Fill(dsDataSet, "PosMarkdowns")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Retrieves all data from the underlying PosMarkdowns table using the passed in SqlConnection.
  ''' </summary>
  ''' <param name="dsDataSet">Previously declared DataSet that will be filled with data from the table</param>
  ''' <param name="strOrderBy">Field to sort by</param>
  ''' <param name="scConnection">SQL Connection to the database</param>
  ''' <remarks>This method will leave the connection to the database open; it is up to the developer to close the connection</remarks>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
    ' Same connection rules as the unsorted overload above; the sort text is checked by
    ' SafeOrderBy before it reaches the server.
    Try
      Dim strSQL As String

      strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns] ORDER BY " & SafeOrderBy(strOrderBy)

      Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 30

        Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
          daAdapter.Fill(dsDataSet, "PosMarkdowns")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves data from the underlying PosMarkdowns table using the passed in parameters to filter the records
  ''' and the passed in SqlConnection.
  ''' </summary>
  ''' <param name="dsDataSet">Previously declared DataSet that will be filled with data from the table</param>
  ''' <param name="scConnection">SQL Connection to the database</param>
  ''' <param name="aspParams">Array of Parameters for filtering the returned records</param>
  ''' <remarks>This method will leave the connection to the database open; it is up to the developer to close the connection</remarks>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
                         ByVal ParamArray aspParams() As SqlParameter)
    ' Uses the caller's connection without a transaction and leaves it in the state it was found,
    ' as the other connection overloads do.
    Try
      Dim strSQL As String
      Dim aryFields As New List(Of String)

      strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aryFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      If aryFields.Count > 0 Then strSQL &= " WHERE " & Join(aryFields.ToArray, " AND ")

      Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)

        Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
          daAdapter.Fill(dsDataSet, "PosMarkdowns")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Retrieves data from the underlying PosMarkdowns table using the passed in parameters to filter the records
  ''' and the passed in SqlConnection.
  ''' </summary>
  ''' <param name="dsDataSet">Previously declared DataSet that will be filled with data from the table</param>
  ''' <param name="strOrderBy">Field to sort by</param>
  ''' <param name="scConnection">SQL Connection to the database</param>
  ''' <param name="aspParams">Array of Parameters for filtering the returned records</param>
  ''' <remarks>This method will leave the connection to the database open; it is up to the developer to close the connection</remarks>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                         ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim strSQL As String
      Dim aryFields As New List(Of String)

      ' The base query is built first so that WHERE and then ORDER BY can be appended in that
      ' order.
      strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aryFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      If aryFields.Count > 0 Then strSQL &= " WHERE " & Join(aryFields.ToArray, " AND ")
      strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

      Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)

        Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
          daAdapter.Fill(dsDataSet, "PosMarkdowns")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Retrieves data (supports wildcards) from the underlying PosMarkdowns table using the passed in parameters to filter the records
  ''' and the passed in SqlConnection.
  ''' </summary>
  ''' <param name="dsDataSet">Previously declared DataSet that will be filled with data from the table</param>
  ''' <param name="scConnection">SQL Connection to the database</param>
  ''' <param name="aspParams">Array of Parameters (supports wildcards) for filtering the returned records</param>
  ''' <remarks>This method will leave the connection to the database open; it is up to the developer to close the connection</remarks>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
                         ByVal ParamArray aspParams() As SqlParameter)
    ' Combines the wildcard rule of GetRecordLike with the caller's connection; no transaction is
    ' attached to the command.
    Try
      Dim strSQL As String
      Dim aryFields As New List(Of String)

      strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          aryFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          aryFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      If aryFields.Count > 0 Then strSQL &= " WHERE " & Join(aryFields.ToArray, " AND ")

      Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)

        Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
          daAdapter.Fill(dsDataSet, "PosMarkdowns")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Retrieves data (supports wildcards) from the underlying PosMarkdowns table using the passed in parameters to filter the records
  ''' and the passed in SqlConnection.
  ''' </summary>
  ''' <param name="dsDataSet">Previously declared DataSet that will be filled with data from the table</param>
  ''' <param name="strOrderBy">Field to sort by</param>
  ''' <param name="scConnection">SQL Connection to the database</param>
  ''' <param name="aspParams">Array of Parameters (supports wildcards) for filtering the returned records</param>
  ''' <remarks>This method will leave the connection to the database open; it is up to the developer to close the connection</remarks>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                         ByVal ParamArray aspParams() As SqlParameter)
    ' Wildcard filtering, sorting and the caller's connection together; the sort text is checked
    ' by SafeOrderBy after the filter clause is built.
    Try
      Dim strSQL As String
      Dim aryFields As New List(Of String)

      strSQL = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] FROM [PosMarkdowns]"

      Dim spParam As SqlParameter
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          aryFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          aryFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      If aryFields.Count > 0 Then strSQL &= " WHERE " & Join(aryFields.ToArray, " AND ")
      ' Appended last, after the WHERE clause, and only after SafeOrderBy accepts it.
      strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

      Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.AddRange(aspParams)

        Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
          daAdapter.Fill(dsDataSet, "PosMarkdowns")
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosMarkdowns.Fill: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

  ''' <summary>
  ''' Accepts only column names, brackets, commas, dots, spaces and sort directions in a sort expression.
  ''' </summary>
  Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
    ' The pattern admits only a comma-separated list of column names, each optionally followed by
    ' ASC or DESC, so "[POSMarkdownName] DESC, POSMarkdownID" passes while semicolons, quotes,
    ' dashes, parentheses and further words throw. An empty string matches the pattern, and
    ' Nothing skips the check entirely; both leave the rows unsorted.
    If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
      Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
    End If
    ' The text is returned exactly as given, with nothing quoted or rewritten, so it must already
    ' name real PosMarkdowns columns or the server rejects the query.
    Return OrderByTerm(strOrderBy)
  End Function

End Class
