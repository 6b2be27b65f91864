' Reads and deletes rows of the CaterCareProcessedFile table through SqlClient, and finds a single
' row in a typed table that is already loaded. Each Fill variant loads rows into a DataTable named
' CaterCareProcessedFile inside the caller's DataSet, selecting by ProcessedFileID, the whole
' table, or a WHERE clause built from SqlParameter names. The Sort variants append an ORDER BY
' clause only after CheckOrderBy has checked it against the five column names. Delete variants
' either open their own connection from Connection.RalbetoConnectionString or run on a connection
' the caller supplies, optionally inside its transaction. Failures other than a thread abort are
' rethrown as ApplicationException, with a class and method prefix and the original error kept as
' the inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbCaterCareProcessedFile

  ''' <summary>
  ''' Loads the row with the given ProcessedFileID, so at most the rows sharing that key are
  ''' returned. The command has no transaction, so this overload cannot be used on a connection that
  ''' has a pending SqlTransaction; SqlClient rejects such a command.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet,
                         ByVal scConnection As SqlConnection,
                         ByVal intProcessedFileID As Integer)
    Try

      Const strSql As String = "SELECT " &
          "[ProcessedFileID], " &
          "[FileType], " &
          "[Supplier], " &
          "[Identifier], " &
          "[Disposition] " &
        "FROM [CaterCareProcessedFile] " &
        "WHERE [ProcessedFileID] = @ProcessedFileID"

      ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, and leaves
      ' an already open connection open, so the caller may pass either.
      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
        ' Gives the query 15 seconds before SqlClient aborts it with a timeout error, which the
        ' catch below wraps.
        scCommand.CommandTimeout = 15
        ' The ID goes in as a parameter rather than being concatenated into the SQL text.
        scCommand.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
        Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
          ' Rows are added to any existing table of this name in the DataSet, or a new table is
          ' created, so repeated calls accumulate rows instead of replacing them.
          daAdapter.Fill(dsDataSet, "CaterCareProcessedFile")
        End Using
      End Using

    Catch excError As Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged so callers see the abort itself and not a wrapped
      ' ApplicationException.
      Throw
    Catch excError As Exception
      ' Wraps every other error, keeping the original as the inner exception so the SQL error
      ' details stay available.
      Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: " &
                                     "Error retrieving data from table ""CaterCareProcessedFile"": " &
                                     excError.Message, excError)
    End Try
  End Sub

  ''' <summary>
  ''' Same selection as the ID-based Fill, but sorted by a caller-supplied ORDER BY list such as
  ''' "Supplier DESC, FileType".
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet,
                             ByVal strOrderBy As String,
                             ByVal scConnection As SqlConnection,
                             ByVal intProcessedFileID As Integer)
    Try

      Const strSqlPattern As String = "SELECT " &
          "[ProcessedFileID], " &
          "[FileType], " &
          "[Supplier], " &
          "[Identifier], " &
          "[Disposition] " &
        "FROM [CaterCareProcessedFile] " &
        "WHERE [ProcessedFileID] = @ProcessedFileID " &
        "ORDER BY "
      ' The sort text cannot be passed as a parameter, so it is concatenated only after
      ' CheckOrderBy accepts every term; a rejected term throws before any command is built.
      Dim strSql As String = strSqlPattern & CheckOrderBy(strOrderBy)

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
        Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
          daAdapter.Fill(dsDataSet, "CaterCareProcessedFile")
        End Using
      End Using

    Catch excError As Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: " &
                                     "Error retrieving data from table ""CaterCareProcessedFile"": " &
                                     excError.Message, excError)
    End Try
  End Sub

  ''' <summary>
  ''' Loads every row of the table, with the command enlisted in the given transaction.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet,
                         ByVal scConnection As SqlConnection,
                         ByVal stTransaction As SqlTransaction)
    Try

      Const strSql As String = "SELECT " &
          "[ProcessedFileID], " &
          "[FileType], " &
          "[Supplier], " &
          "[Identifier], " &
          "[Disposition] " &
        "FROM [CaterCareProcessedFile]"

      ' When the connection has a pending transaction, SqlClient requires the command to carry
      ' that same transaction, which is why it is passed here.
      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
          daAdapter.Fill(dsDataSet, "CaterCareProcessedFile")
        End Using
      End Using

    Catch excError As Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: " &
                                     "Error retrieving data from table ""CaterCareProcessedFile"": " &
                                     excError.Message, excError)
    End Try
  End Sub

  ''' <summary>
  ''' Whole-table load in the caller's transaction, sorted by a validated ORDER BY list.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet,
                             ByVal strOrderBy As String,
                             ByVal scConnection As SqlConnection,
                             ByVal stTransaction As SqlTransaction)
    Try

      Const strSqlPattern As String = "SELECT " &
          "[ProcessedFileID], " &
          "[FileType], " &
          "[Supplier], " &
          "[Identifier], " &
          "[Disposition] " &
        "FROM [CaterCareProcessedFile] " &
        "ORDER BY "
      Dim strSql As String = strSqlPattern & CheckOrderBy(strOrderBy)

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
          daAdapter.Fill(dsDataSet, "CaterCareProcessedFile")
        End Using
      End Using

    Catch excError As Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: " &
                                     "Error retrieving data from table ""CaterCareProcessedFile"": " &
                                     excError.Message, excError)
    End Try
  End Sub

#Region "Fill by multiple parameters"

  Friend Shared Sub Fill(ByVal dsDataSet As DataSet,
                         ByVal scConnection As SqlConnection,
                         ByVal stTransaction As SqlTransaction,
                         ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try

      ' Collects the individual "[Column] = @Column" tests before they are joined.
      Dim strSqlWhere As New List(Of String)

      Const strSqlPattern As String = "SELECT " &
          "[ProcessedFileID], " &
          "[FileType], " &
          "[Supplier], " &
          "[Identifier], " &
          "[Disposition] " &
        "FROM [CaterCareProcessedFile]"
      Dim strSql As String = strSqlPattern
      For Each spParam As SqlParameter In aspParams
        ' The parameter name does double duty as both placeholder and column name, so it must
        ' start with '@' for the SQL placeholder to match it.
        If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' Trim removes '@' from both ends of the name, and the result is wrapped in brackets as
        ' the column name.
        strSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      ' Join puts " AND " only between terms, so a single parameter produces one test with no
      ' dangling operator.
      If strSqlWhere.Count > 0 Then strSql &= " WHERE " & Join(strSqlWhere.ToArray, " AND ")

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        ' The same parameter objects that named the columns now supply the values, so names and
        ' placeholders match by construction.
        scCommand.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
          daAdapter.Fill(dsDataSet, "CaterCareProcessedFile")
        End Using
      End Using

    Catch excError As Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: " &
                                     "Error retrieving data from table ""CaterCareProcessedFile"": " &
                                     excError.Message, excError)
    End Try
  End Sub

  ''' <summary>
  ''' Combines the parameter-built WHERE clause with a validated ORDER BY list.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet,
                             ByVal strOrderBy As String,
                             ByVal scConnection As SqlConnection,
                             ByVal stTransaction As SqlTransaction,
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try

      Dim strSqlWhere As New List(Of String)

      Const strSqlPattern As String = "SELECT " &
          "[ProcessedFileID], " &
          "[FileType], " &
          "[Supplier], " &
          "[Identifier], " &
          "[Disposition] " &
        "FROM [CaterCareProcessedFile]"
      Dim strSql As String = strSqlPattern
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        strSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If strSqlWhere.Count > 0 Then strSql &= " WHERE " & Join(strSqlWhere.ToArray, " AND ")
      ' ORDER BY is appended after the optional WHERE clause, as SQL syntax requires; reversing
      ' the two would produce invalid SQL.
      strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
          daAdapter.Fill(dsDataSet, "CaterCareProcessedFile")
        End Using
      End Using

    Catch excError As Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: " &
                                     "Error retrieving data from table ""CaterCareProcessedFile"": " &
                                     excError.Message, excError)
    End Try
  End Sub

  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet,
                             ByVal scConnection As SqlConnection,
                             ByVal stTransaction As SqlTransaction,
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try

      Dim strSqlWhere As New List(Of String)

      Const strSqlPattern As String = "SELECT " &
          "[ProcessedFileID], " &
          "[FileType], " &
          "[Supplier], " &
          "[Identifier], " &
          "[Disposition] " &
        "FROM [CaterCareProcessedFile]"
      Dim strSql As String = strSqlPattern
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The choice depends on the runtime type of Value. A number or date still gets an exact
        ' "=" test, because LIKE only makes sense for text patterns.
        If TypeOf spParam.Value Is String Then
          strSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          strSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If strSqlWhere.Count > 0 Then strSql &= " WHERE " & Join(strSqlWhere.ToArray, " AND ")

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
          daAdapter.Fill(dsDataSet, "CaterCareProcessedFile")
        End Using
      End Using

    Catch excError As Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: " &
                                     "Error retrieving data from table ""CaterCareProcessedFile"": " &
                                     excError.Message, excError)
    End Try
  End Sub

  ''' <summary>
  ''' Parameter-built LIKE/equality filter plus a validated ORDER BY list, in the caller's
  ''' transaction.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet,
                                 ByVal strOrderBy As String,
                                 ByVal scConnection As SqlConnection,
                                 ByVal stTransaction As SqlTransaction,
                                 ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try

      Dim strSqlWhere As New List(Of String)

      Const strSqlPattern As String = "SELECT " &
          "[ProcessedFileID], " &
          "[FileType], " &
          "[Supplier], " &
          "[Identifier], " &
          "[Disposition] " &
        "FROM [CaterCareProcessedFile]"
      Dim strSql As String = strSqlPattern
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          strSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          strSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If strSqlWhere.Count > 0 Then strSql &= " WHERE " & Join(strSqlWhere.ToArray, " AND ")
      ' The sort terms are validated after the WHERE clause is built, so a bad parameter name is
      ' reported before a bad sort term.
      strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
          daAdapter.Fill(dsDataSet, "CaterCareProcessedFile")
        End Using
      End Using

    Catch excError As Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: " &
                                     "Error retrieving data from table ""CaterCareProcessedFile"": " &
                                     excError.Message, excError)
    End Try
  End Sub

#End Region

#Region "Fill foreign keys"

  ''' <summary>
  ''' Loads the row with the given ProcessedFileID using a command enlisted in the caller's
  ''' transaction, for use on a connection that has one pending.
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet,
                         ByVal scConnection As SqlConnection,
                         ByVal stTransaction As SqlTransaction,
                         ByVal intProcessedFileID As Integer)
    Try

      Const strSqlPattern As String = "SELECT " &
          "[ProcessedFileID], " &
          "[FileType], " &
          "[Supplier], " &
          "[Identifier], " &
          "[Disposition] " &
        "FROM [CaterCareProcessedFile] " &
        "WHERE [ProcessedFileID] = @ProcessedFileID"
      Dim strSql As String = strSqlPattern

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
        Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
          daAdapter.Fill(dsDataSet, "CaterCareProcessedFile")
        End Using
      End Using

    Catch excError As Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: " &
                                     "Error retrieving data from table ""CaterCareProcessedFile"": " &
                                     excError.Message, excError)
    End Try
  End Sub

#End Region

  ''' <summary>
  ''' Deletes the row with the given ProcessedFileID on a connection of its own, opened here and
  ''' released when the Using block ends.
  ''' </summary>
  Friend Shared Sub Delete(ByVal intProcessedFileID As Integer)
    Try

      Const strSql As String = "DELETE FROM [CaterCareProcessedFile] " &
        "WHERE [ProcessedFileID] = @ProcessedFileID"

      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        ' ExecuteNonQuery, unlike the adapter's Fill, needs an already open connection.
        scConnection.Open()
        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
          ' The affected-row count is discarded, so deleting an ID that does not exist completes
          ' without error.
          scCommand.ExecuteNonQuery()
        End Using
        ' Close is explicit, and disposal by the Using block also releases the connection if an
        ' exception skips this line.
        scConnection.Close()
      End Using

    Catch excError As Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Delete: " &
                                     "Error deleting data from table ""CaterCareProcessedFile"": " &
                                     excError.Message, excError)
    End Try
  End Sub

#Region "Delete by multiple parameters"

  ''' <summary>
  ''' Deletes on its own connection all rows matching every parameter, each name minus '@' being the
  ''' column. With no parameters, no WHERE clause is added and every row in the table is deleted.
  ''' </summary>
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try

      Dim strSqlWhere As New List(Of String)

      Const strSqlPattern As String = "DELETE " &
        "FROM [CaterCareProcessedFile]"
      Dim strSql As String = strSqlPattern

      Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        ' A bad parameter name throws after the connection is opened, but before any SQL runs; the
        ' Using block still disposes the connection.
        For Each spParam As SqlParameter In aspParams
          If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          strSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        Next
        ' With two parameters, for example, this produces "DELETE FROM [CaterCareProcessedFile]
        ' WHERE [A] = @A AND [B] = @B".
        If strSqlWhere.Count > 0 Then strSql &= " WHERE " & Join(strSqlWhere.ToArray, " AND ")

        Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
          scCommand.CommandTimeout = 15
          scCommand.Parameters.AddRange(aspParams)
          scCommand.ExecuteNonQuery()
        End Using

        scConnection.Close()
      End Using

    Catch excError As Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Delete: " &
                                     "Error deleting data from table ""CaterCareProcessedFile"": " &
                                     excError.Message, excError)
    End Try
  End Sub

#End Region

  ''' <summary>
  ''' Deletes by ID on a connection the caller must already have opened; the connection is left
  ''' open, and the command carries no transaction.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection,
                           ByVal intProcessedFileID As Integer)
    Try

      Const strSql As String = "DELETE FROM [CaterCareProcessedFile] " &
        "WHERE [ProcessedFileID] = @ProcessedFileID"

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
        scCommand.ExecuteNonQuery()
      End Using

    Catch excError As Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Delete: " &
                                     "Error deleting data from table ""CaterCareProcessedFile"": " &
                                     excError.Message, excError)
    End Try
  End Sub

#Region "Delete by multiple parameters"

  ''' <summary>
  ''' Parameter-built delete on the caller's open connection. As in the other multi-parameter
  ''' deletes, an empty parameter list removes every row.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection,
                           ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try

      Dim strSqlWhere As New List(Of String)

      Const strSqlPattern As String = "DELETE FROM [CaterCareProcessedFile]"
      Dim strSql As String = strSqlPattern

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        strSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If strSqlWhere.Count > 0 Then strSql &= " WHERE " & Join(strSqlWhere.ToArray, " AND ")

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using

    Catch excError As Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Delete: " &
                                   "Error deleting data from table ""CaterCareProcessedFile"": " &
                                   excError.Message, excError)
    End Try
  End Sub

#End Region

  ''' <summary>
  ''' Deletes by ID inside the caller's transaction, so the removal becomes permanent only if the
  ''' caller commits it.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection,
                           ByVal stTransaction As SqlTransaction,
                           ByVal intProcessedFileID As Integer)
    Try

      Const strSql As String = "DELETE FROM [CaterCareProcessedFile] " &
        "WHERE [ProcessedFileID] = @ProcessedFileID"

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
        scCommand.ExecuteNonQuery()
      End Using

    Catch excError As Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Delete: " &
                                     "Error deleting data from table ""CaterCareProcessedFile"": " &
                                     excError.Message, excError)
    End Try
  End Sub

#Region "Delete by multiple parameters"

  ''' <summary>
  ''' Parameter-built delete enlisted in the caller's transaction. The WHERE clause is built exactly
  ''' as in the Fill overloads.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection,
                           ByVal stTransaction As SqlTransaction,
                           ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try

      Dim strSqlWhere As New List(Of String)

      Const strSqlPattern As String = "DELETE FROM [CaterCareProcessedFile]"
      Dim strSql As String = strSqlPattern

      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        strSqlWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If strSqlWhere.Count > 0 Then strSql &= " WHERE " & Join(strSqlWhere.ToArray, " AND ")

      Using scCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
        scCommand.CommandTimeout = 15
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using

    Catch excError As Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Delete: " &
                                     "Error deleting data from table ""CaterCareProcessedFile"": " &
                                     excError.Message, excError)
    End Try
  End Sub

#End Region

#Region "Other methods"

  ''' <summary>
  ''' Searches rows already in memory with DataTable.Select instead of querying the server, and
  ''' returns the first match or Nothing. Each parameter's name minus '@' is the column, and its
  ''' value becomes a literal in the filter expression.
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile,
                                                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile
    ' Holds one "Column = literal" term per parameter. The terms are joined with AND for
    ' DataTable.Select.
    Dim strCriteria As New List(Of String)
    Try

      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' String is tested before IsNumeric, so a numeric-looking string such as "12" stays a
        ' quoted text literal instead of becoming a number.
        If TypeOf spParam.Value Is String Then
          ' Doubling single quotes keeps the value inside the literal; for example, O'Neil becomes
          ' 'O''Neil'.
          strCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          ' Concatenating the Boolean yields True or False, which the DataTable expression syntax
          ' accepts as literals.
          strCriteria.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
        ElseIf TypeOf spParam.Value Is Date Then
          ' DataTable expressions take dates between # signs, and the invariant format with seven
          ' fraction digits keeps the full precision whatever the current culture. For example, 5
          ' March 2020 14:07 becomes #03/05/2020 14:07:00.0000000#.
          strCriteria.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          ' The invariant number format makes the decimal separator a point, so 2.5 stays "2.5"
          ' even under a culture that would write "2,5".
          strCriteria.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is System.Guid Then
          ' A Guid is written as its quoted string form, which the DataTable filter converts for
          ' comparison with a Guid column.
          strCriteria.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
        Else
          ' Any other value type cannot be written as a filter literal here, so the lookup stops
          ' instead of dropping the condition.
          Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next

      ' With no parameters, the joined filter is empty and Select returns every row, so the first
      ' row of the table is returned.
      Dim adrResults() As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile = dtTable.Select(String.Join(" AND ", strCriteria.ToArray))

      ' Only the first match is returned, even when several rows satisfy the criteria.
      If adrResults Is Nothing OrElse adrResults.Length = 0 Then
        Return Nothing
      Else
        Return adrResults(0)
      End If
    Catch excError As Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.LookupDataRowFromTable: " &
                                     "Error filtering data in table ""CaterCareProcessedFile"": " &
                                     excError.Message, excError)
    End Try
  End Function

  ''' <summary>
  ''' Checks each comma-separated sort term against the five column names, with optional brackets
  ''' and ASC or DESC. If every term passes, the text is returned unchanged. For example, "
  ''' [Supplier] desc , FileType" passes, because matching ignores case and surrounding spaces.
  ''' </summary>
  Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
    ' Split on commas only. An empty term, such as one from a trailing comma, does not name a
    ' column and fails the pattern.
    For Each strTerm As String In Split(strOrderBy, ",")
      ' The anchors ^ and $ require the whole term to match, so any extra text, such as a second
      ' word or another clause, is rejected.
      If Not Regex.IsMatch(strTerm, "^\s*\[?(ProcessedFileID|FileType|Supplier|Identifier|Disposition)\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
        Throw New ApplicationException("Invalid sort order: " & strOrderBy)
      End If
    Next
    ' The original string is returned, not a rebuilt one, so callers get exactly the spacing and
    ' case they passed in.
    Return strOrderBy
  End Function

#End Region

End Class
