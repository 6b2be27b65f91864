' Inserts and updates rows of the PosAdvert table in a SQL Server database using parameterised
' INSERT and UPDATE commands. Each method builds its SQL text, binds the six columns (or a subset
' the caller chooses) as typed parameters, runs ExecuteNonQuery and ignores the affected-row
' count. The overloads vary in two ways: values come either as separate arguments or from a
' clsDrPosAdvert row read through the field-name constants, and the command runs on a connection
' the method opens itself from Connection.PcsConnectionString, on the caller's connection, or on
' the caller's connection and SqlTransaction. Apart from a thread abort, every failure reaches the
' caller as an ApplicationException that wraps the original error.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosAdvert
  ''' <summary>
  ''' Column names paired with their SQL types. The row-based overloads index drRow with the name
  ''' constants, but the Parameters.Add calls use literal SqlDbType values that match the type
  ''' constants, so a change to a column's type has to be made in both places.
  ''' </summary>
  Public Const FieldNameAdvertGuid As String = "AdvertGuid"
  Public Const FieldTypeAdvertGuid As SqlDbType = SqlDbType.UniqueIdentifier

  Public Const FieldNameAdvertLength As String = "AdvertLength"
  ''' <summary>
  ''' AdvertLength is declared as a DateTime column, so the caller's DateTime is sent unchanged.
  ''' </summary>
  Public Const FieldTypeAdvertLength As SqlDbType = SqlDbType.DateTime

  Public Const FieldNameAdvertFrequency As String = "AdvertFrequency"
  ''' <summary>
  ''' Float is SQL float, which holds a .NET Double without conversion loss.
  ''' </summary>
  Public Const FieldTypeAdvertFrequency As SqlDbType = SqlDbType.Float

  Public Const FieldNameAdvertDisplayCount As String = "AdvertDisplayCount"
  Public Const FieldTypeAdvertDisplayCount As SqlDbType = SqlDbType.Int

  Public Const FieldNameAdvertFileName As String = "AdvertFileName"
  ''' <summary>
  ''' VarChar is non-Unicode text, and no parameter below sets a size, so SqlClient takes each
  ''' parameter's size from the value assigned to it.
  ''' </summary>
  Public Const FieldTypeAdvertFileName As SqlDbType = SqlDbType.VarChar

  Public Const FieldNameAdvertEnabled As String = "AdvertEnabled"
  ''' <summary>
  ''' Bit stores the Boolean as 1 for True and 0 for False.
  ''' </summary>
  Public Const FieldTypeAdvertEnabled As SqlDbType = SqlDbType.Bit

  'Insert row
  Friend Shared Sub Insert(ByVal guidAdvertGuid As System.Guid, ByVal dtAdvertLength As System.DateTime, ByVal dblAdvertFrequency As Double, ByVal intAdvertDisplayCount As Integer, ByVal strAdvertFileName As String, ByVal blnAdvertEnabled As Boolean)
    ' Opens and closes its own connection, so this insert commits by itself and cannot be rolled
    ' back together with other work. The connection and transaction overloads further down let a
    ' caller group it with other statements.
    Try
      Dim strSQL As String
      ' The column list and the VALUES list must stay in the same order because SQL pairs them by
      ' position. The parameters are matched by name, so the Add calls below may appear in any
      ' order as long as each name matches a placeholder.
      strSQL = "INSERT INTO [PosAdvert] (" & _
        "[AdvertGuid], " & _
        "[AdvertLength], " & _
        "[AdvertFrequency], " & _
        "[AdvertDisplayCount], " & _
        "[AdvertFileName], " & _
        "[AdvertEnabled]" & _
        ") VALUES (" & _
        "@AdvertGuid, " & _
        "@AdvertLength, " & _
        "@AdvertFrequency, " & _
        "@AdvertDisplayCount, " & _
        "@AdvertFileName, " & _
        "@AdvertEnabled" & ")"

      'Open connection.
      Using cnDb As New SqlConnection(Connection.PcsConnectionString)
        'Open connection.
        cnDb.Open()

        'Create insert command.
        Using cmdDb As New SqlCommand(strSQL, cnDb)
          ' The timeout is in seconds and equals the SqlCommand default. An insert that is blocked
          ' longer than this fails and is wrapped by the handler below.
          cmdDb.CommandTimeout = 30
          'Add parameters and set values.
          cmdDb.Parameters.Add("@AdvertGuid", SqlDbType.UniqueIdentifier).Value = guidAdvertGuid
          cmdDb.Parameters.Add("@AdvertLength", SqlDbType.DateTime).Value = dtAdvertLength
          cmdDb.Parameters.Add("@AdvertFrequency", SqlDbType.Float).Value = dblAdvertFrequency
          cmdDb.Parameters.Add("@AdvertDisplayCount", SqlDbType.Int).Value = intAdvertDisplayCount
          cmdDb.Parameters.Add("@AdvertFileName", SqlDbType.VarChar).Value = strAdvertFileName
          cmdDb.Parameters.Add("@AdvertEnabled", SqlDbType.Bit).Value = blnAdvertEnabled

          ' The returned row count is discarded. A server-side rejection, such as a constraint
          ' violation on a repeated AdvertGuid, arrives as a SqlException and is caught below.
          cmdDb.ExecuteNonQuery()
        End Using

        'Close connection.
        cnDb.Close()
      End Using
    Catch err As System.Threading.ThreadAbortException
      ' ThreadAbortException is rethrown unchanged so that the general handler below does not wrap
      ' it as an ordinary database error. The bare Throw keeps the original stack trace.
      Throw
    Catch ex As Exception
      ' The original exception is kept as InnerException and its message is appended to a prefix.
      ' For example, a timeout becomes "clsDbPosAdvert.Insert: Error inserting record to table
      ' "PosAdvert": " followed by the SqlClient text.
      Throw New ApplicationException("clsDbPosAdvert.Insert: Error inserting record to table ""PosAdvert"": " & ex.Message, ex)
    End Try
  End Sub

  'Insert row, including non-identity primary key
  Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbPosAdvert.clsDrPosAdvert)
    ' Runs the same insert as the argument overload, but every value, including the key, is read
    ' from drRow by column name through the row's default indexer. Whatever that indexer returns
    ' is bound as the parameter value.
    Try
      Dim strSQL As String
      strSQL = "INSERT INTO [PosAdvert] (" & _
        "[AdvertGuid], " & _
        "[AdvertLength], " & _
        "[AdvertFrequency], " & _
        "[AdvertDisplayCount], " & _
        "[AdvertFileName], " & _
        "[AdvertEnabled]" & _
        ") VALUES (" & _
        "@AdvertGuid, " & _
        "@AdvertLength, " & _
        "@AdvertFrequency, " & _
        "@AdvertDisplayCount, " & _
        "@AdvertFileName, " & _
        "@AdvertEnabled" & ")"

      'Open connection.
      Using cnDb As New SqlConnection(Connection.PcsConnectionString)
        'Open connection.
        cnDb.Open()

        'Create insert command.
        Using cmdDb As New SqlCommand(strSQL, cnDb)
          ' Seconds, as in every command in this class.
          cmdDb.CommandTimeout = 30
          'Add parameters and set values.
          cmdDb.Parameters.Add("@AdvertGuid", SqlDbType.UniqueIdentifier).Value = drRow(clsDbPosAdvert.FieldNameAdvertGuid)
          ' The indexer result is assigned as Object, so no type check happens here. SqlClient
          ' converts it to the declared SqlDbType when the command runs, and a value of the wrong
          ' kind fails at that point rather than at compile time.
          cmdDb.Parameters.Add("@AdvertLength", SqlDbType.DateTime).Value = drRow(clsDbPosAdvert.FieldNameAdvertLength)
          cmdDb.Parameters.Add("@AdvertFrequency", SqlDbType.Float).Value = drRow(clsDbPosAdvert.FieldNameAdvertFrequency)
          cmdDb.Parameters.Add("@AdvertDisplayCount", SqlDbType.Int).Value = drRow(clsDbPosAdvert.FieldNameAdvertDisplayCount)
          cmdDb.Parameters.Add("@AdvertFileName", SqlDbType.VarChar).Value = drRow(clsDbPosAdvert.FieldNameAdvertFileName)
          cmdDb.Parameters.Add("@AdvertEnabled", SqlDbType.Bit).Value = drRow(clsDbPosAdvert.FieldNameAdvertEnabled)

          ' Any exception from the conversion or from the server is wrapped by the handler below
          ' with the "Insert" prefix.
          cmdDb.ExecuteNonQuery()
        End Using

        'Close connection.
        cnDb.Close()
      End Using
    Catch err As System.Threading.ThreadAbortException
      ' Rethrown as is, for the same reason as in the first Insert.
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosAdvert.Insert: Error inserting record to table ""PosAdvert"": " & ex.Message, ex)
    End Try
  End Sub

  'Insert row using transaction scope
  Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
   ByVal guidAdvertGuid As System.Guid, ByVal dtAdvertLength As System.DateTime, ByVal dblAdvertFrequency As Double, ByVal intAdvertDisplayCount As Integer, ByVal strAdvertFileName As String, ByVal blnAdvertEnabled As Boolean)
    ' Uses the caller's connection without opening or closing it. The connection must already be
    ' open, or ExecuteNonQuery throws InvalidOperationException, and it stays open afterwards. No
    ' SqlTransaction is attached, so SqlClient refuses to run the command while a local
    ' transaction is pending on that connection.
    Try
      Dim strSQL As String
      ' The SQL text is the same as in the other inserts, so a change to the column list has to be
      ' repeated in each overload.
      strSQL = "INSERT INTO [PosAdvert] (" & _
        "[AdvertGuid], " & _
        "[AdvertLength], " & _
        "[AdvertFrequency], " & _
        "[AdvertDisplayCount], " & _
        "[AdvertFileName], " & _
        "[AdvertEnabled]" & _
        ") VALUES (" & _
        "@AdvertGuid, " & _
        "@AdvertLength, " & _
        "@AdvertFrequency, " & _
        "@AdvertDisplayCount, " & _
        "@AdvertFileName, " & _
        "@AdvertEnabled" & ")"

      'Create insert command.
      Using cmdDb As New SqlCommand(strSQL, scConnection)
        ' The timeout applies only to this command and leaves the caller's connection settings
        ' unchanged.
        cmdDb.CommandTimeout = 30
        'Add parameters and set values.
        cmdDb.Parameters.Add("@AdvertGuid", SqlDbType.UniqueIdentifier).Value = guidAdvertGuid
        cmdDb.Parameters.Add("@AdvertLength", SqlDbType.DateTime).Value = dtAdvertLength
        cmdDb.Parameters.Add("@AdvertFrequency", SqlDbType.Float).Value = dblAdvertFrequency
        cmdDb.Parameters.Add("@AdvertDisplayCount", SqlDbType.Int).Value = intAdvertDisplayCount
        cmdDb.Parameters.Add("@AdvertFileName", SqlDbType.VarChar).Value = strAdvertFileName
        cmdDb.Parameters.Add("@AdvertEnabled", SqlDbType.Bit).Value = blnAdvertEnabled

        ' Only the command is disposed when the Using block ends. The connection belongs to the
        ' caller.
        cmdDb.ExecuteNonQuery()
      End Using
    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The caller's connection stays open after a failure, so any cleanup of it is the caller's
      ' job.
      Throw New ApplicationException("clsDbPosAdvert.Insert: Error inserting record to table ""PosAdvert"": " & ex.Message, ex)
    End Try
  End Sub

  'Insert row using transaction scope, including non-identity primary key
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbPosAdvert.clsDrPosAdvert)
    ' Combines the caller's connection with a row source. The connection must already be open, and
    ' values are read from drRow by the field-name constants.
    Try
      Dim strSQL As String
      strSQL = "INSERT INTO [PosAdvert] (" & _
        "[AdvertGuid], " & _
        "[AdvertLength], " & _
        "[AdvertFrequency], " & _
        "[AdvertDisplayCount], " & _
        "[AdvertFileName], " & _
        "[AdvertEnabled]" & _
        ") VALUES (" & _
        "@AdvertGuid, " & _
        "@AdvertLength, " & _
        "@AdvertFrequency, " & _
        "@AdvertDisplayCount, " & _
        "@AdvertFileName, " & _
        "@AdvertEnabled" & ")"

      'Create insert command.
      Using cmdDb As New SqlCommand(strSQL, scConnection)
        ' Seconds.
        cmdDb.CommandTimeout = 30
        'Add parameters and set values.
        cmdDb.Parameters.Add("@AdvertGuid", SqlDbType.UniqueIdentifier).Value = drRow(clsDbPosAdvert.FieldNameAdvertGuid)
        ' Each value is bound as an untyped Object and converted to the declared type only when
        ' the command executes.
        cmdDb.Parameters.Add("@AdvertLength", SqlDbType.DateTime).Value = drRow(clsDbPosAdvert.FieldNameAdvertLength)
        cmdDb.Parameters.Add("@AdvertFrequency", SqlDbType.Float).Value = drRow(clsDbPosAdvert.FieldNameAdvertFrequency)
        cmdDb.Parameters.Add("@AdvertDisplayCount", SqlDbType.Int).Value = drRow(clsDbPosAdvert.FieldNameAdvertDisplayCount)
        cmdDb.Parameters.Add("@AdvertFileName", SqlDbType.VarChar).Value = drRow(clsDbPosAdvert.FieldNameAdvertFileName)
        cmdDb.Parameters.Add("@AdvertEnabled", SqlDbType.Bit).Value = drRow(clsDbPosAdvert.FieldNameAdvertEnabled)

        ' Runs on the caller's connection with no transaction attached.
        cmdDb.ExecuteNonQuery()
      End Using
    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The wrapped message uses the "Insert" prefix, as in the other insert overloads.
      Throw New ApplicationException("clsDbPosAdvert.Insert: Error inserting record to table ""PosAdvert"": " & ex.Message, ex)
    End Try
  End Sub

  'Insert row within the scope of a transaction
  Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
   ByVal guidAdvertGuid As System.Guid, ByVal dtAdvertLength As System.DateTime, ByVal dblAdvertFrequency As Double, ByVal intAdvertDisplayCount As Integer, ByVal strAdvertFileName As String, ByVal blnAdvertEnabled As Boolean)
    ' stTransaction must belong to scConnection, or SqlClient rejects the command. The inserted
    ' row becomes permanent only when the caller commits, and a rollback removes it.
    Try
      Dim strSQL As String
      ' The SQL text is the same as in the other inserts.
      strSQL = "INSERT INTO [PosAdvert] (" & _
        "[AdvertGuid], " & _
        "[AdvertLength], " & _
        "[AdvertFrequency], " & _
        "[AdvertDisplayCount], " & _
        "[AdvertFileName], " & _
        "[AdvertEnabled]" & _
        ") VALUES (" & _
        "@AdvertGuid, " & _
        "@AdvertLength, " & _
        "@AdvertFrequency, " & _
        "@AdvertDisplayCount, " & _
        "@AdvertFileName, " & _
        "@AdvertEnabled" & ")"

      'Create insert command.
      Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
        ' If a lock keeps the command waiting past this many seconds, it fails, and the caller
        ' decides whether to roll back.
        cmdDb.CommandTimeout = 30
        'Add parameters and set values.
        cmdDb.Parameters.Add("@AdvertGuid", SqlDbType.UniqueIdentifier).Value = guidAdvertGuid
        cmdDb.Parameters.Add("@AdvertLength", SqlDbType.DateTime).Value = dtAdvertLength
        cmdDb.Parameters.Add("@AdvertFrequency", SqlDbType.Float).Value = dblAdvertFrequency
        cmdDb.Parameters.Add("@AdvertDisplayCount", SqlDbType.Int).Value = intAdvertDisplayCount
        cmdDb.Parameters.Add("@AdvertFileName", SqlDbType.VarChar).Value = strAdvertFileName
        cmdDb.Parameters.Add("@AdvertEnabled", SqlDbType.Bit).Value = blnAdvertEnabled

        ' A failure here does not roll the transaction back. The caller gets the wrapped exception
        ' and still owns the transaction.
        cmdDb.ExecuteNonQuery()
      End Using
    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' After a failure the transaction object is left to the caller.
      Throw New ApplicationException("clsDbPosAdvert.Insert: Error inserting record to table ""PosAdvert"": " & ex.Message, ex)
    End Try
  End Sub

  'Insert row within the scope of a transaction, including non-identity primary key
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbPosAdvert.clsDrPosAdvert)
    ' Row-based insert inside the caller's transaction. Both the open connection and the
    ' transaction come from the caller, and neither is closed or committed here.
    Try
      Dim strSQL As String
      strSQL = "INSERT INTO [PosAdvert] (" & _
        "[AdvertGuid], " & _
        "[AdvertLength], " & _
        "[AdvertFrequency], " & _
        "[AdvertDisplayCount], " & _
        "[AdvertFileName], " & _
        "[AdvertEnabled]" & _
        ") VALUES (" & _
        "@AdvertGuid, " & _
        "@AdvertLength, " & _
        "@AdvertFrequency, " & _
        "@AdvertDisplayCount, " & _
        "@AdvertFileName, " & _
        "@AdvertEnabled" & ")"

      'Create insert command.
      Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Seconds.
        cmdDb.CommandTimeout = 30
        'Add parameters and set values.
        cmdDb.Parameters.Add("@AdvertGuid", SqlDbType.UniqueIdentifier).Value = drRow(clsDbPosAdvert.FieldNameAdvertGuid)
        ' Each value is taken from drRow by the shared name constants, so renaming a column means
        ' changing the constant and this SQL text together.
        cmdDb.Parameters.Add("@AdvertLength", SqlDbType.DateTime).Value = drRow(clsDbPosAdvert.FieldNameAdvertLength)
        cmdDb.Parameters.Add("@AdvertFrequency", SqlDbType.Float).Value = drRow(clsDbPosAdvert.FieldNameAdvertFrequency)
        cmdDb.Parameters.Add("@AdvertDisplayCount", SqlDbType.Int).Value = drRow(clsDbPosAdvert.FieldNameAdvertDisplayCount)
        cmdDb.Parameters.Add("@AdvertFileName", SqlDbType.VarChar).Value = drRow(clsDbPosAdvert.FieldNameAdvertFileName)
        cmdDb.Parameters.Add("@AdvertEnabled", SqlDbType.Bit).Value = drRow(clsDbPosAdvert.FieldNameAdvertEnabled)

        ' The insert stays uncommitted until the caller commits stTransaction.
        cmdDb.ExecuteNonQuery()
      End Using
    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Wrapping keeps the SqlException as InnerException for callers that need the server error
      ' number.
      Throw New ApplicationException("clsDbPosAdvert.Insert: Error inserting record to table ""PosAdvert"": " & ex.Message, ex)
    End Try
  End Sub

  'Update row
  Friend Shared Sub Update(ByVal guidAdvertGuid As System.Guid, ByVal dtAdvertLength As System.DateTime, ByVal dblAdvertFrequency As Double, ByVal intAdvertDisplayCount As Integer, ByVal strAdvertFileName As String, ByVal blnAdvertEnabled As Boolean)
    ' Updates by key. All five non-key columns of the row whose AdvertGuid matches are
    ' overwritten, and the key itself is never changed. If no row matches, ExecuteNonQuery affects
    ' 0 rows and the method returns normally, so a missing record is not reported.
    Try
      Dim strSQL As String
      ' AdvertGuid appears only in the WHERE clause, and each of the other columns is set from its
      ' parameter.
      strSQL = "UPDATE [PosAdvert] SET " & _
        "[AdvertLength] = @AdvertLength, " & _
        "[AdvertFrequency] = @AdvertFrequency, " & _
        "[AdvertDisplayCount] = @AdvertDisplayCount, " & _
        "[AdvertFileName] = @AdvertFileName, " & _
        "[AdvertEnabled] = @AdvertEnabled" & _
        " WHERE " & _
        "[AdvertGuid] = @AdvertGuid"

      'Open connection.
      Using cnDb As New SqlConnection(Connection.PcsConnectionString)
        'Open connection.
        cnDb.Open()

        'Create update command.
        Using cmdDb As New SqlCommand(strSQL, cnDb)
          ' Seconds.
          cmdDb.CommandTimeout = 30
          'Add parameters and set values.
          cmdDb.Parameters.Add("@AdvertGuid", SqlDbType.UniqueIdentifier).Value = guidAdvertGuid
          cmdDb.Parameters.Add("@AdvertLength", SqlDbType.DateTime).Value = dtAdvertLength
          cmdDb.Parameters.Add("@AdvertFrequency", SqlDbType.Float).Value = dblAdvertFrequency
          cmdDb.Parameters.Add("@AdvertDisplayCount", SqlDbType.Int).Value = intAdvertDisplayCount
          cmdDb.Parameters.Add("@AdvertFileName", SqlDbType.VarChar).Value = strAdvertFileName
          cmdDb.Parameters.Add("@AdvertEnabled", SqlDbType.Bit).Value = blnAdvertEnabled

          ' An AdvertGuid with no matching row affects 0 rows and does not raise an error.
          cmdDb.ExecuteNonQuery()
        End Using

        'Close connection.
        cnDb.Close()
      End Using
    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The update overloads use the "Update" prefix instead of "Insert".
      Throw New ApplicationException("clsDbPosAdvert.Update: Error updating record in table ""PosAdvert"": " & ex.Message, ex)
    End Try
  End Sub

  'Update row
  Friend Shared Sub Update(ByVal drRow As clsDbPosAdvert.clsDrPosAdvert)
    ' Row-based full update on its own connection. The key used in WHERE is the row's AdvertGuid
    ' value, so the row must hold the key of the record to overwrite.
    Try
      Dim strSQL As String
      strSQL = "UPDATE [PosAdvert] SET " & _
        "[AdvertLength] = @AdvertLength, " & _
        "[AdvertFrequency] = @AdvertFrequency, " & _
        "[AdvertDisplayCount] = @AdvertDisplayCount, " & _
        "[AdvertFileName] = @AdvertFileName, " & _
        "[AdvertEnabled] = @AdvertEnabled" & _
        " WHERE " & _
        "[AdvertGuid] = @AdvertGuid"

      'Open connection.
      Using cnDb As New SqlConnection(Connection.PcsConnectionString)
        'Open connection.
        cnDb.Open()

        'Create update command.
        Using cmdDb As New SqlCommand(strSQL, cnDb)
          ' Seconds.
          cmdDb.CommandTimeout = 30
          'Add parameters and set values.
          cmdDb.Parameters.Add("@AdvertGuid", SqlDbType.UniqueIdentifier).Value = drRow(clsDbPosAdvert.FieldNameAdvertGuid)
          ' Values are bound as untyped Objects and converted to the declared types when the
          ' command runs.
          cmdDb.Parameters.Add("@AdvertLength", SqlDbType.DateTime).Value = drRow(clsDbPosAdvert.FieldNameAdvertLength)
          cmdDb.Parameters.Add("@AdvertFrequency", SqlDbType.Float).Value = drRow(clsDbPosAdvert.FieldNameAdvertFrequency)
          cmdDb.Parameters.Add("@AdvertDisplayCount", SqlDbType.Int).Value = drRow(clsDbPosAdvert.FieldNameAdvertDisplayCount)
          cmdDb.Parameters.Add("@AdvertFileName", SqlDbType.VarChar).Value = drRow(clsDbPosAdvert.FieldNameAdvertFileName)
          cmdDb.Parameters.Add("@AdvertEnabled", SqlDbType.Bit).Value = drRow(clsDbPosAdvert.FieldNameAdvertEnabled)

          ' Zero matching rows is not treated as an error.
          cmdDb.ExecuteNonQuery()
        End Using

        'Close connection.
        cnDb.Close()
      End Using
    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Failures are wrapped in the same way as in the argument overload.
      Throw New ApplicationException("clsDbPosAdvert.Update: Error updating record in table ""PosAdvert"": " & ex.Message, ex)
    End Try
  End Sub

  'Update row using parameters
  Friend Shared Sub Update(ByVal guidAdvertGuid As System.Guid, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
    ' Partial update on its own connection. Only the columns named by the caller's parameters
    ' change, and the others keep their stored values.
    Dim strSQL As String
    ' Holds one "column = parameter" term for each supplied parameter.
    Dim liSetParts As List(Of String) = New List(Of String)
    Try
      ' Each parameter name without its "@" becomes the column name. For example, @AdvertFrequency
      ' and @AdvertEnabled produce "[AdvertFrequency] = @AdvertFrequency, [AdvertEnabled] =
      ' @AdvertEnabled", so parameter names must equal column names.
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          ' This throw is inside the Try, so the catch below wraps it again. The caller then sees
          ' "clsDbPosAdvert.Update: Error updating record in table "PosAdvert": Parameter name
          ' missing leading '@'. ..." before any connection has been opened.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' TrimStart removes the leading "@" characters to get the bracketed column name, and the
        ' untrimmed name remains the placeholder.
        liSetParts.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next

      ' When no parameters are given, the join is empty and the text becomes "SET  WHERE". The
      ' server rejects this as a syntax error, which reaches the caller as the wrapped exception.
      strSQL = "UPDATE [PosAdvert] SET " & _
        String.Join(", ", liSetParts.ToArray) & _
        " WHERE " & _
        "[AdvertGuid] = @AdvertGuid"

      'Open connection.
      Using cnDb As New SqlConnection(Connection.PcsConnectionString)
        'Open connection.
        cnDb.Open()

        'Create update command.
        Using cmdDb As New SqlCommand(strSQL, cnDb)
          ' Seconds.
          cmdDb.CommandTimeout = 30
          'Add parameters and set values.
          cmdDb.Parameters.Add("@AdvertGuid", SqlDbType.UniqueIdentifier).Value = guidAdvertGuid

          ' AddRange attaches the caller's own SqlParameter objects rather than copies. SqlClient
          ' refuses a parameter that is still contained in another command's collection, so
          ' passing the same objects to a later call can fail.
          cmdDb.Parameters.AddRange(aspParams)

          ' Each supplied parameter's own SqlDbType and value decide how its column is written.
          cmdDb.ExecuteNonQuery()
        End Using

        'Close connection.
        cnDb.Close()
      End Using
    Catch err As System.Threading.ThreadAbortException
      ' Rethrown unwrapped, as elsewhere.
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbPosAdvert.Update: Error updating record in table ""PosAdvert"": " & ex.Message, ex)
    End Try
  End Sub

  'Update row
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidAdvertGuid As System.Guid, ByVal dtAdvertLength As System.DateTime, ByVal dblAdvertFrequency As Double, ByVal intAdvertDisplayCount As Integer, ByVal strAdvertFileName As String, ByVal blnAdvertEnabled As Boolean)
    ' Full update on the caller's open connection with no transaction attached. The connection is
    ' neither opened nor closed here.
    Try
      Dim strSQL As String
      ' The SQL text is the same as in the other full updates.
      strSQL = "UPDATE [PosAdvert] SET " & _
        "[AdvertLength] = @AdvertLength, " & _
        "[AdvertFrequency] = @AdvertFrequency, " & _
        "[AdvertDisplayCount] = @AdvertDisplayCount, " & _
        "[AdvertFileName] = @AdvertFileName, " & _
        "[AdvertEnabled] = @AdvertEnabled" & _
        " WHERE " & _
        "[AdvertGuid] = @AdvertGuid"

      'Create update command.
      Using cmdDb As New SqlCommand(strSQL, scConnection)
        ' Seconds.
        cmdDb.CommandTimeout = 30
        'Add parameters and set values.
        cmdDb.Parameters.Add("@AdvertGuid", SqlDbType.UniqueIdentifier).Value = guidAdvertGuid
        cmdDb.Parameters.Add("@AdvertLength", SqlDbType.DateTime).Value = dtAdvertLength
        cmdDb.Parameters.Add("@AdvertFrequency", SqlDbType.Float).Value = dblAdvertFrequency
        cmdDb.Parameters.Add("@AdvertDisplayCount", SqlDbType.Int).Value = intAdvertDisplayCount
        cmdDb.Parameters.Add("@AdvertFileName", SqlDbType.VarChar).Value = strAdvertFileName
        cmdDb.Parameters.Add("@AdvertEnabled", SqlDbType.Bit).Value = blnAdvertEnabled

        ' The affected-row count is ignored, so a missing key goes unnoticed.
        cmdDb.ExecuteNonQuery()
      End Using
    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The caller's connection stays open after an error.
      Throw New ApplicationException("clsDbPosAdvert.Update: Error updating record in table ""PosAdvert"": " & ex.Message, ex)
    End Try
  End Sub

  'Update row
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDbPosAdvert.clsDrPosAdvert)
    ' Row-based full update on the caller's open connection. The WHERE key comes from the row's
    ' AdvertGuid.
    Try
      Dim strSQL As String
      strSQL = "UPDATE [PosAdvert] SET " & _
        "[AdvertLength] = @AdvertLength, " & _
        "[AdvertFrequency] = @AdvertFrequency, " & _
        "[AdvertDisplayCount] = @AdvertDisplayCount, " & _
        "[AdvertFileName] = @AdvertFileName, " & _
        "[AdvertEnabled] = @AdvertEnabled" & _
        " WHERE " & _
        "[AdvertGuid] = @AdvertGuid"

      'Create update command.
      Using cmdDb As New SqlCommand(strSQL, scConnection)
        ' Seconds.
        cmdDb.CommandTimeout = 30
        'Add parameters and set values.
        cmdDb.Parameters.Add("@AdvertGuid", SqlDbType.UniqueIdentifier).Value = drRow(clsDbPosAdvert.FieldNameAdvertGuid)
        ' Values are untyped Objects from the row indexer and are converted when the command
        ' executes.
        cmdDb.Parameters.Add("@AdvertLength", SqlDbType.DateTime).Value = drRow(clsDbPosAdvert.FieldNameAdvertLength)
        cmdDb.Parameters.Add("@AdvertFrequency", SqlDbType.Float).Value = drRow(clsDbPosAdvert.FieldNameAdvertFrequency)
        cmdDb.Parameters.Add("@AdvertDisplayCount", SqlDbType.Int).Value = drRow(clsDbPosAdvert.FieldNameAdvertDisplayCount)
        cmdDb.Parameters.Add("@AdvertFileName", SqlDbType.VarChar).Value = drRow(clsDbPosAdvert.FieldNameAdvertFileName)
        cmdDb.Parameters.Add("@AdvertEnabled", SqlDbType.Bit).Value = drRow(clsDbPosAdvert.FieldNameAdvertEnabled)

        ' Runs without a transaction, so this overload has the same restriction as the other
        ' caller-connection overloads when a local transaction is pending.
        cmdDb.ExecuteNonQuery()
      End Using
    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Failures are wrapped with the "Update" prefix.
      Throw New ApplicationException("clsDbPosAdvert.Update: Error updating record in table ""PosAdvert"": " & ex.Message, ex)
    End Try
  End Sub

  'Update row using parameters
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidAdvertGuid As System.Guid, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
    ' Partial update on the caller's open connection. The SET clause is built the same way as in
    ' the ParamArray overload above.
    Dim strSQL As String
    Dim liSetParts As List(Of String) = New List(Of String)
    ' Validation and the SQL build happen before anything is sent to the server, so a bad name
    ' costs no round trip.
    Try
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          ' Rewrapped by the catch below, as in the other ParamArray overload.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' For example, a single parameter @AdvertDisplayCount gives "[AdvertDisplayCount] =
        ' @AdvertDisplayCount".
        liSetParts.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next

      ' An empty parameter list produces invalid SQL that the server rejects.
      strSQL = "UPDATE [PosAdvert] SET " & _
        String.Join(", ", liSetParts.ToArray) & _
        " WHERE " & _
        "[AdvertGuid] = @AdvertGuid"

      'Create update command.
      Using cmdDb As New SqlCommand(strSQL, scConnection)
        ' Seconds.
        cmdDb.CommandTimeout = 30
        'Add parameters and set values.
        cmdDb.Parameters.Add("@AdvertGuid", SqlDbType.UniqueIdentifier).Value = guidAdvertGuid

        ' The caller's parameter objects become part of this command's collection, so the same
        ' instances should not be passed to another call.
        cmdDb.Parameters.AddRange(aspParams)

        ' Zero matching rows returns normally.
        cmdDb.ExecuteNonQuery()
      End Using
    Catch err As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Wrapped with the table name and the inner exception.
      Throw New ApplicationException("clsDbPosAdvert.Update: Error updating record in table ""PosAdvert"": " & ex.Message, ex)
    End Try
  End Sub

  'Update row within the scope of a transaction
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
   ByVal guidAdvertGuid As System.Guid, ByVal dtAdvertLength As System.DateTime, ByVal dblAdvertFrequency As Double, ByVal intAdvertDisplayCount As Integer, ByVal strAdvertFileName As String, ByVal blnAdvertEnabled As Boolean)
    ' Full update inside the caller's transaction. stTransaction must have been begun on
    ' scConnection, and the change stays uncommitted until the caller commits it.
    Try
      Dim strSQL As String
      ' The SQL text is the same as in the other full updates.
      strSQL = "UPDATE [PosAdvert] SET " & _
        "[AdvertLength] = @AdvertLength, " & _
        "[AdvertFrequency] = @AdvertFrequency, " & _
        "[AdvertDisplayCount] = @AdvertDisplayCount, " & _
        "[AdvertFileName] = @AdvertFileName, " & _
        "[AdvertEnabled] = @AdvertEnabled" & _
        " WHERE " & _
        "[AdvertGuid] = @AdvertGuid"

      'Create update command.
      Using cmdDb As New SqlCommand(strSQL, scConnection, stTransaction)
        ' If a lock keeps the command waiting past this many seconds, it fails, and the
        ' transaction stays for the caller to roll back or continue.
        cmdDb.CommandTimeout = 30
        'Add parameters and set values.
        cmdDb.Parameters.Add("@AdvertGuid", SqlDbType.UniqueIdentifier).Value = guidAdvertGuid
        cmdDb.Parameters.Add("@AdvertLength", SqlDbType.DateTime).Value = dtAdvertLength
        cmdDb.Parameters.Add("@AdvertFrequency", SqlDbType.Float).Value = dblAdvertFrequency
        cmdDb.Parameters.Add("@AdvertDisplayCount", SqlDbType.Int).Value = intAdvertDisplayCount
        cmdDb.Parameters.Add("@AdvertFileName", SqlDbType.VarChar).Value = strAdvertFileName
        cmdDb.Parameters.Add("@AdvertEnabled", SqlDbType.Bit).Value = blnAdvertEnabled

        ' Neither the transaction nor the connection is changed here apart from running this
        ' statement.
        cmdDb.ExecuteNonQuery()
      End Using
    Catch err As System.Threading.ThreadAbortException
      ' Rethrown unwrapped so the caller's thread-abort handling sees the original type.
      Throw
    Catch ex As Exception
      ' Errors are wrapped, and the caller still owns the transaction.
      Throw New ApplicationException("clsDbPosAdvert.Update: Error updating record in table ""PosAdvert"": " & ex.Message, ex)
    End Try
  End Sub

End Class
