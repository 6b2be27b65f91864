Option Strict On
Option Explicit On


Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSystemIssues


  ''' <summary>
  ''' Initialise an SQL INSERT statement
  ''' </summary>
  ''' <param name="scConnection">A connection to use for the insert</param>
  ''' <param name="stTransaction">A transaction to use for the insert, can be null</param>
  ''' <param name="lngfldSystemIssuesID">Parameter value for the insert query for field: fldSystemIssuesID</param>
  ''' <param name="dtfldSystemIssuesDate">Parameter value for the insert query for field: fldSystemIssuesDate</param>
  ''' <param name="strfldSystemIssuesRaisedBy">Parameter value for the insert query for field: fldSystemIssuesRaisedBy</param>
  ''' <param name="strfldSystemIssuesDescription">Parameter value for the insert query for field: fldSystemIssuesDescription</param>
  ''' <param name="lngfldSystemIssuesStateID">Parameter value for the insert query for field: fldSystemIssuesStateID</param>
  ''' <param name="strfldSystemIssuesComments">Parameter value for the insert query for field: fldSystemIssuesComments</param>
  ''' <param name="intfldSystemIssuesPriority">Parameter value for the insert query for field: fldSystemIssuesPriority</param>
  ''' <param name="dtfldSystemIssuesCompleteDate">Parameter value for the insert query for field: fldSystemIssuesCompleteDate</param>
  Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDate As Date, ByVal strfldSystemIssuesRaisedBy As String, ByVal strfldSystemIssuesDescription As String, ByVal lngfldSystemIssuesStateID As Long, ByVal strfldSystemIssuesComments As String, ByVal intfldSystemIssuesPriority As Int32, ByVal dtfldSystemIssuesCompleteDate As Date)
    ' The caller owns the connection: it must already be open, and it is left open. The ID is
    ' written explicitly, so if the key column is an identity column this insert fails unless
    ' IDENTITY_INSERT is on for the table in this session.
    Try

      Const strSQL As String = "INSERT INTO [SystemIssues] ([fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate]) VALUES (@fldSystemIssuesID, @fldSystemIssuesDate, @fldSystemIssuesRaisedBy, @fldSystemIssuesDescription, @fldSystemIssuesStateID, @fldSystemIssuesComments, @fldSystemIssuesPriority, @fldSystemIssuesCompleteDate)"
      ' When the connection has a pending transaction, SqlClient rejects any command not enlisted
      ' in it. Pass that transaction here; Nothing is valid only when none is open.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        ' The timeout is in seconds. A slower statement raises a SqlException, which the catch
        ' below wraps.
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID
        ' SQL datetime starts at 1753-01-01, so an unset Date (Nothing, year 1) is out of range
        ' and the insert fails. Stored times are rounded to steps of about 3.33 ms. Because Date
        ' is not nullable here, the completion date cannot be written as NULL through this
        ' overload.
        scCommand.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDate
        ' A parameter whose Value is Nothing is not sent at all, so a Nothing string makes the
        ' server report a missing parameter. To write NULL, use a row overload holding DBNull.
        ' VarChar sends non-Unicode text, so characters outside the column's code page are not
        ' kept as typed.
        scCommand.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = strfldSystemIssuesRaisedBy
        scCommand.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = strfldSystemIssuesDescription
        scCommand.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
        scCommand.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = strfldSystemIssuesComments
        scCommand.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = intfldSystemIssuesPriority
        scCommand.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = dtfldSystemIssuesCompleteDate
        scCommand.ExecuteNonQuery()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      ' Rethrown unchanged so that a thread abort is not presented as an ApplicationException.
      Throw

    Catch exExcep As Exception
      ' Every other failure, including timeouts and constraint violations, becomes an
      ' ApplicationException. The SqlException and its error number are only reachable through
      ' InnerException.
      Throw New ApplicationException("clsDbSystemIssues.Insert: " & _
        "Error inserting record to table ""SystemIssues"": " & _
        exExcep.Message, exExcep)
    End Try
  End Sub

  ''' <summary>
  ''' Initialise an SQL INSERT statement
  ''' </summary>
  ''' <param name="scConnection">A connection to use for the insert</param>
  ''' <param name="stTransaction">A transaction to use for the insert, can be null</param>
  ''' <param name="drRow">The DataRow to insert</param>
  Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrSystemIssues)
    ' The key is generated by the server and written back into drRow, so on return the row carries
    ' the new ID. Column values are passed as stored, so a DBNull in the row is written as NULL.
    Try

      ' The ID column is left out so the server supplies it; the other columns must already be set
      ' in drRow.
      Const strSQL As String = "INSERT INTO [SystemIssues] ([fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate]) VALUES (@fldSystemIssuesDate, @fldSystemIssuesRaisedBy, @fldSystemIssuesDescription, @fldSystemIssuesStateID, @fldSystemIssuesComments, @fldSystemIssuesPriority, @fldSystemIssuesCompleteDate)"
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSystemIssuesDate)
        scCommand.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesRaisedBy)
        scCommand.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesDescription)
        scCommand.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = drRow(FieldNamefldSystemIssuesStateID)
        scCommand.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesComments)
        scCommand.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = drRow(FieldNamefldSystemIssuesPriority)
        scCommand.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSystemIssuesCompleteDate)
        scCommand.ExecuteNonQuery()
      End Using
      ' @@Identity is the last identity value created on this session in any table, including by
      ' triggers. It must therefore run on the same connection, straight after the insert, and in
      ' the same transaction.
      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        ' ExecuteScalar returns the identity as a decimal, and the row column converts it on
        ' assignment. If no identity value was generated in the session, DBNull is stored instead.
        drRow(FieldNamefldSystemIssuesID) = scCommand.ExecuteScalar()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw

    Catch exExcep As Exception
      Throw New ApplicationException("clsDbSystemIssues.InsertAutoKeys: " & _
        "Error inserting record to table ""SystemIssues"": " & _
        exExcep.Message, exExcep)
    End Try
  End Sub

  ''' <summary>
  ''' Initialise an SQL INSERT statement
  ''' </summary>
  ''' <param name="scConnection">A connection to use for the insert</param>
  ''' <param name="stTransaction">A transaction to use for the insert, can be null</param>
  ''' <param name="drRow">The DataRow to insert</param>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrSystemIssues)
    ' Unlike InsertAutoKeys, the ID is taken from drRow and must be set before the call. The
    ' caller owns the connection, which must be open and stays open.
    Try

      Const strSQL As String = "INSERT INTO [SystemIssues] ([fldSystemIssuesID], [fldSystemIssuesDate], [fldSystemIssuesRaisedBy], [fldSystemIssuesDescription], [fldSystemIssuesStateID], [fldSystemIssuesComments], [fldSystemIssuesPriority], [fldSystemIssuesCompleteDate]) VALUES (@fldSystemIssuesID, @fldSystemIssuesDate, @fldSystemIssuesRaisedBy, @fldSystemIssuesDescription, @fldSystemIssuesStateID, @fldSystemIssuesComments, @fldSystemIssuesPriority, @fldSystemIssuesCompleteDate)"
      ' A DBNull ID in drRow is sent as NULL, and the insert then fails if the column does not
      ' accept NULL.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = drRow(FieldNamefldSystemIssuesID)
        scCommand.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSystemIssuesDate)
        scCommand.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesRaisedBy)
        scCommand.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesDescription)
        scCommand.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = drRow(FieldNamefldSystemIssuesStateID)
        scCommand.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesComments)
        scCommand.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = drRow(FieldNamefldSystemIssuesPriority)
        scCommand.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSystemIssuesCompleteDate)
        scCommand.ExecuteNonQuery()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw

    Catch exExcep As Exception
      Throw New ApplicationException("clsDbSystemIssues.Insert: " & _
        "Error inserting record to table ""SystemIssues"": " & _
        exExcep.Message, exExcep)
    End Try
  End Sub

  ''' <summary>
  ''' Initialise an SQL UPDATE statement
  ''' </summary>
  ''' <param name="lngfldSystemIssuesID">Parameter value for the update key for field: fldSystemIssuesID</param>
  ''' <param name="dtfldSystemIssuesDate">Parameter value for the update query for field: fldSystemIssuesDate</param>
  ''' <param name="strfldSystemIssuesRaisedBy">Parameter value for the update query for field: fldSystemIssuesRaisedBy</param>
  ''' <param name="strfldSystemIssuesDescription">Parameter value for the update query for field: fldSystemIssuesDescription</param>
  ''' <param name="lngfldSystemIssuesStateID">Parameter value for the update query for field: fldSystemIssuesStateID</param>
  ''' <param name="strfldSystemIssuesComments">Parameter value for the update query for field: fldSystemIssuesComments</param>
  ''' <param name="intfldSystemIssuesPriority">Parameter value for the update query for field: fldSystemIssuesPriority</param>
  ''' <param name="dtfldSystemIssuesCompleteDate">Parameter value for the update query for field: fldSystemIssuesCompleteDate</param>
  Friend Shared Sub Update(ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDate As Date, ByVal strfldSystemIssuesRaisedBy As String, ByVal strfldSystemIssuesDescription As String, ByVal lngfldSystemIssuesStateID As Long, ByVal strfldSystemIssuesComments As String, ByVal intfldSystemIssuesPriority As Int32, ByVal dtfldSystemIssuesCompleteDate As Date)
    ' This overload opens its own connection from modGlobals.Connection.PcsConnectionString. The
    ' update therefore commits on its own and cannot take part in a caller's transaction. An ID
    ' that matches no row updates nothing and raises no error, because the affected count from
    ' ExecuteNonQuery is ignored.
    Try

      ' Every column except the key is overwritten, so all arguments must carry current values,
      ' not only the changed ones.
      Const strSQL As String = "UPDATE [SystemIssues] SET [fldSystemIssuesDate] = @fldSystemIssuesDate, [fldSystemIssuesRaisedBy] = @fldSystemIssuesRaisedBy, [fldSystemIssuesDescription] = @fldSystemIssuesDescription, [fldSystemIssuesStateID] = @fldSystemIssuesStateID, [fldSystemIssuesComments] = @fldSystemIssuesComments, [fldSystemIssuesPriority] = @fldSystemIssuesPriority, [fldSystemIssuesCompleteDate] = @fldSystemIssuesCompleteDate WHERE [fldSystemIssuesID] = @fldSystemIssuesID"
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID
          scCommand.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDate
          scCommand.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = strfldSystemIssuesRaisedBy
          scCommand.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = strfldSystemIssuesDescription
          scCommand.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
          scCommand.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = strfldSystemIssuesComments
          scCommand.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = intfldSystemIssuesPriority
          scCommand.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = dtfldSystemIssuesCompleteDate
          scCommand.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw

    Catch exExcep As Exception
      Throw New ApplicationException("clsDbSystemIssues.Update: " & _
        "Error updating record in table ""SystemIssues"": " & _
        exExcep.Message, exExcep)
    End Try
  End Sub

  ''' <summary>
  ''' Initialise an SQL UPDATE statement
  ''' </summary>
  ''' <param name="drRow">The DataRow to update</param>
  Friend Shared Sub Update(ByVal drRow As clsDrSystemIssues)
    ' Works like the argument-based overload above, but values come from drRow as stored. DBNull
    ' is written as NULL, and a row whose ID is DBNull matches no row.
    Try

      Const strSQL As String = "UPDATE [SystemIssues] SET [fldSystemIssuesDate] = @fldSystemIssuesDate, [fldSystemIssuesRaisedBy] = @fldSystemIssuesRaisedBy, [fldSystemIssuesDescription] = @fldSystemIssuesDescription, [fldSystemIssuesStateID] = @fldSystemIssuesStateID, [fldSystemIssuesComments] = @fldSystemIssuesComments, [fldSystemIssuesPriority] = @fldSystemIssuesPriority, [fldSystemIssuesCompleteDate] = @fldSystemIssuesCompleteDate WHERE [fldSystemIssuesID] = @fldSystemIssuesID"
      ' This overload also runs on its own connection, so it commits independently of any caller
      ' transaction.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = drRow(FieldNamefldSystemIssuesID)
          scCommand.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSystemIssuesDate)
          scCommand.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesRaisedBy)
          scCommand.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesDescription)
          scCommand.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = drRow(FieldNamefldSystemIssuesStateID)
          scCommand.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesComments)
          scCommand.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = drRow(FieldNamefldSystemIssuesPriority)
          scCommand.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSystemIssuesCompleteDate)
          scCommand.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw

    Catch exExcep As Exception
      Throw New ApplicationException("clsDbSystemIssues.Update: " & _
        "Error updating record in table ""SystemIssues"": " & _
        exExcep.Message, exExcep)
    End Try
  End Sub

  ''' <summary>
  ''' Initialise an SQL UPDATE statement
  ''' </summary>
  ''' <param name="lngfldSystemIssuesID">Parameter value for the update key for field: fldSystemIssuesID</param>
  ''' <param name="aspParams">A list of SqlParameter objects to update</param>
  ''' <remarks>The SqlParameter object's ParameterName defines the field to update.
  ''' (e.g. aspParams.Add(New SqlParameter("@fldSystemIssuesID", argValue)))</remarks>
  Friend Shared Sub Update(ByVal lngfldSystemIssuesID As Long, ByVal ParamArray aspParams() As SqlParameter)

    ' Only the named columns are changed. Each ParameterName, minus its leading '@', is put into
    ' the SQL text as a column name, so it must match a SystemIssues column exactly. For example,
    ' "@fldSystemIssuesPriority" gives "[fldSystemIssuesPriority] = @fldSystemIssuesPriority".
    Dim strSQL As String
    Dim aryParamList As New List(Of String)
    Try
      ' With no parameters the SET list is empty, the statement is invalid and the call fails. A
      ' parameter named @fldSystemIssuesID collides with the key parameter added below under the
      ' same name.
      For Each spParam As SqlParameter In aspParams
        'Ensure the parameter name starts with a leading '@', just in case somebody has forgotten...
        If (Not spParam.ParameterName.StartsWith("@")) Then
          ' This throw is inside the Try, so the general catch wraps it in a second
          ' ApplicationException and this message ends up after the outer prefix.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aryParamList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next spParam
      strSQL = "UPDATE [SystemIssues] SET " & String.Join(", ", aryParamList.ToArray) & " WHERE [fldSystemIssuesID] = @fldSystemIssuesID"
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using scCommand As New SqlCommand(strSQL, scConnection)
          scCommand.CommandTimeout = 30
          scCommand.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID
          ' An SqlParameter can belong to only one collection, and these stay in this command's
          ' collection after the call. The same objects cannot be passed to a second call, so
          ' create new ones each time.
          scCommand.Parameters.AddRange(aspParams)
          scCommand.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw

    Catch exExcep As Exception
      Throw New ApplicationException("clsDbSystemIssues.Update: " & _
        "Error updating record in table ""SystemIssues"": " & _
        exExcep.Message, exExcep)
    End Try
  End Sub


  ''' <summary>
  ''' Initialise an SQL UPDATE statement
  ''' </summary>
  ''' <param name="scConnection">A connection to use for the update</param>
  ''' <param name="lngfldSystemIssuesID">Parameter value for the update key for field: fldSystemIssuesID</param>
  ''' <param name="dtfldSystemIssuesDate">Parameter value for the update query for field: fldSystemIssuesDate</param>
  ''' <param name="strfldSystemIssuesRaisedBy">Parameter value for the update query for field: fldSystemIssuesRaisedBy</param>
  ''' <param name="strfldSystemIssuesDescription">Parameter value for the update query for field: fldSystemIssuesDescription</param>
  ''' <param name="lngfldSystemIssuesStateID">Parameter value for the update query for field: fldSystemIssuesStateID</param>
  ''' <param name="strfldSystemIssuesComments">Parameter value for the update query for field: fldSystemIssuesComments</param>
  ''' <param name="intfldSystemIssuesPriority">Parameter value for the update query for field: fldSystemIssuesPriority</param>
  ''' <param name="dtfldSystemIssuesCompleteDate">Parameter value for the update query for field: fldSystemIssuesCompleteDate</param>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDate As Date, ByVal strfldSystemIssuesRaisedBy As String, ByVal strfldSystemIssuesDescription As String, ByVal lngfldSystemIssuesStateID As Long, ByVal strfldSystemIssuesComments As String, ByVal intfldSystemIssuesPriority As Int32, ByVal dtfldSystemIssuesCompleteDate As Date)
    ' Uses the caller's connection, which must already be open and is left open. No transaction is
    ' given to the command, so this fails if one is pending on the connection; use the overload
    ' that takes a transaction instead.
    Try

      Const strSQL As String = "UPDATE [SystemIssues] SET [fldSystemIssuesDate] = @fldSystemIssuesDate, [fldSystemIssuesRaisedBy] = @fldSystemIssuesRaisedBy, [fldSystemIssuesDescription] = @fldSystemIssuesDescription, [fldSystemIssuesStateID] = @fldSystemIssuesStateID, [fldSystemIssuesComments] = @fldSystemIssuesComments, [fldSystemIssuesPriority] = @fldSystemIssuesPriority, [fldSystemIssuesCompleteDate] = @fldSystemIssuesCompleteDate WHERE [fldSystemIssuesID] = @fldSystemIssuesID"
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID
        scCommand.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDate
        scCommand.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = strfldSystemIssuesRaisedBy
        scCommand.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = strfldSystemIssuesDescription
        scCommand.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
        scCommand.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = strfldSystemIssuesComments
        scCommand.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = intfldSystemIssuesPriority
        scCommand.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = dtfldSystemIssuesCompleteDate
        scCommand.ExecuteNonQuery()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw

    Catch exExcep As Exception
      Throw New ApplicationException("clsDbSystemIssues.Update: " & _
        "Error updating record in table ""SystemIssues"": " & _
        exExcep.Message, exExcep)
    End Try
  End Sub

  ''' <summary>
  ''' Initialise an SQL UPDATE statement
  ''' </summary>
  ''' <param name="scConnection">A connection to use for the update</param>
  ''' <param name="drRow">The DataRow to update</param>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrSystemIssues)
    ' Row-based form of the overload above; the same connection and transaction rules apply, and
    ' DBNull values in drRow are written as NULL.
    Try

      Const strSQL As String = "UPDATE [SystemIssues] SET [fldSystemIssuesDate] = @fldSystemIssuesDate, [fldSystemIssuesRaisedBy] = @fldSystemIssuesRaisedBy, [fldSystemIssuesDescription] = @fldSystemIssuesDescription, [fldSystemIssuesStateID] = @fldSystemIssuesStateID, [fldSystemIssuesComments] = @fldSystemIssuesComments, [fldSystemIssuesPriority] = @fldSystemIssuesPriority, [fldSystemIssuesCompleteDate] = @fldSystemIssuesCompleteDate WHERE [fldSystemIssuesID] = @fldSystemIssuesID"
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = drRow(FieldNamefldSystemIssuesID)
        scCommand.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSystemIssuesDate)
        scCommand.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesRaisedBy)
        scCommand.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesDescription)
        scCommand.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = drRow(FieldNamefldSystemIssuesStateID)
        scCommand.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesComments)
        scCommand.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = drRow(FieldNamefldSystemIssuesPriority)
        scCommand.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSystemIssuesCompleteDate)
        scCommand.ExecuteNonQuery()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw

    Catch exExcep As Exception
      Throw New ApplicationException("clsDbSystemIssues.Update: " & _
        "Error updating record in table ""SystemIssues"": " & _
        exExcep.Message, exExcep)
    End Try
  End Sub

  ''' <summary>
  ''' Initialise an SQL UPDATE statement
  ''' </summary>
  ''' <param name="scConnection">A connection to use for the update</param>
  ''' <param name="lngfldSystemIssuesID">Parameter value for the update key for field: fldSystemIssuesID</param>
  ''' <param name="aspParams">A list of SqlParameter objects to update</param>
  ''' <remarks>The SqlParameter object's ParameterName defines the field to update.
  ''' (e.g. aspParams.Add(New SqlParameter("@fldSystemIssuesID", argValue)))</remarks>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldSystemIssuesID As Long, ByVal ParamArray aspParams() As SqlParameter)

    Dim strSQL As String
    Dim aryParamList As New List(Of String)
    ' Follows the same column-name rules as the dynamic overload that opens its own connection.
    ' Here the caller's connection must be open and must have no pending transaction.
    Try
      For Each spParam As SqlParameter In aspParams
        'Ensure the parameter name starts with a leading '@', just in case somebody has forgotten...
        If (Not spParam.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        aryParamList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next spParam
      ' With two parameters the text becomes "UPDATE [SystemIssues] SET [a] = @a, [b] = @b WHERE
      ' [fldSystemIssuesID] = @fldSystemIssuesID".
      strSQL = "UPDATE [SystemIssues] SET " & String.Join(", ", aryParamList.ToArray) & " WHERE [fldSystemIssuesID] = @fldSystemIssuesID"
      Using scCommand As New SqlCommand(strSQL, scConnection)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID
        scCommand.Parameters.AddRange(aspParams)
        scCommand.ExecuteNonQuery()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw

    Catch exExcep As Exception
      Throw New ApplicationException("clsDbSystemIssues.Update: " & _
        "Error updating record in table ""SystemIssues"": " & _
        exExcep.Message, exExcep)
    End Try
  End Sub


  ''' <summary>
  ''' Initialise an SQL UPDATE statement
  ''' </summary>
  ''' <param name="scConnection">A connection to use for the update</param>
  ''' <param name="stTransaction">A transaction to use for the update, can be null</param>
  ''' <param name="lngfldSystemIssuesID">Parameter value for the update key for field: fldSystemIssuesID</param>
  ''' <param name="dtfldSystemIssuesDate">Parameter value for the update query for field: fldSystemIssuesDate</param>
  ''' <param name="strfldSystemIssuesRaisedBy">Parameter value for the update query for field: fldSystemIssuesRaisedBy</param>
  ''' <param name="strfldSystemIssuesDescription">Parameter value for the update query for field: fldSystemIssuesDescription</param>
  ''' <param name="lngfldSystemIssuesStateID">Parameter value for the update query for field: fldSystemIssuesStateID</param>
  ''' <param name="strfldSystemIssuesComments">Parameter value for the update query for field: fldSystemIssuesComments</param>
  ''' <param name="intfldSystemIssuesPriority">Parameter value for the update query for field: fldSystemIssuesPriority</param>
  ''' <param name="dtfldSystemIssuesCompleteDate">Parameter value for the update query for field: fldSystemIssuesCompleteDate</param>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSystemIssuesID As Long, ByVal dtfldSystemIssuesDate As Date, ByVal strfldSystemIssuesRaisedBy As String, ByVal strfldSystemIssuesDescription As String, ByVal lngfldSystemIssuesStateID As Long, ByVal strfldSystemIssuesComments As String, ByVal intfldSystemIssuesPriority As Int32, ByVal dtfldSystemIssuesCompleteDate As Date)
    ' Use this overload when the connection has a pending transaction. The update then commits or
    ' rolls back with that transaction, and the connection stays open for the caller.
    Try

      Const strSQL As String = "UPDATE [SystemIssues] SET [fldSystemIssuesDate] = @fldSystemIssuesDate, [fldSystemIssuesRaisedBy] = @fldSystemIssuesRaisedBy, [fldSystemIssuesDescription] = @fldSystemIssuesDescription, [fldSystemIssuesStateID] = @fldSystemIssuesStateID, [fldSystemIssuesComments] = @fldSystemIssuesComments, [fldSystemIssuesPriority] = @fldSystemIssuesPriority, [fldSystemIssuesCompleteDate] = @fldSystemIssuesCompleteDate WHERE [fldSystemIssuesID] = @fldSystemIssuesID"
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        scCommand.CommandTimeout = 30
        scCommand.Parameters.Add("@fldSystemIssuesID", SqlDbType.BigInt).Value = lngfldSystemIssuesID
        scCommand.Parameters.Add("@fldSystemIssuesDate", SqlDbType.DateTime).Value = dtfldSystemIssuesDate
        scCommand.Parameters.Add("@fldSystemIssuesRaisedBy", SqlDbType.VarChar).Value = strfldSystemIssuesRaisedBy
        scCommand.Parameters.Add("@fldSystemIssuesDescription", SqlDbType.VarChar).Value = strfldSystemIssuesDescription
        scCommand.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
        scCommand.Parameters.Add("@fldSystemIssuesComments", SqlDbType.VarChar).Value = strfldSystemIssuesComments
        scCommand.Parameters.Add("@fldSystemIssuesPriority", SqlDbType.Int).Value = intfldSystemIssuesPriority
        scCommand.Parameters.Add("@fldSystemIssuesCompleteDate", SqlDbType.DateTime).Value = dtfldSystemIssuesCompleteDate
        scCommand.ExecuteNonQuery()
      End Using

    Catch exThreadAbort As Threading.ThreadAbortException
      Throw

    Catch exExcep As Exception
      Throw New ApplicationException("clsDbSystemIssues.Update: " & _
        "Error updating record in table ""SystemIssues"": " & _
        exExcep.Message, exExcep)
    End Try
  End Sub

End Class
