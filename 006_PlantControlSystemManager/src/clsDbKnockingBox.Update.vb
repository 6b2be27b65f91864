' Writes changes to one row of the KnockingBox table, chosen by fldKnockingBoxID, through seven
' Update overloads that differ in how values arrive and who manages the connection. Values come as
' typed arguments that set all thirteen non-key columns, as a clsDrKnockingBox row read through
' the FieldName constants, or as a ParamArray of SqlParameters whose names choose the columns. The
' first overload opens and closes its own connection from Connection.PcsConnectionString. The
' others run on a connection the caller supplies, and three of them also enlist the command in the
' caller's transaction. Every overload rethrows ThreadAbortException unchanged and wraps any other
' failure in an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKnockingBox

#Region "   Field names as constants"

#End Region

#Region "   Update"

 ''' <summary>
 ''' Self-contained partial update: the caller passes only the columns to change, each as a
 ''' SqlParameter named '@' plus the exact column name, and the method opens a fresh connection,
 ''' runs one UPDATE and disposes everything. No transaction is used, so the change stands as soon
 ''' as the statement succeeds. The row count from ExecuteNonQuery is not checked, so an ID that
 ''' matches no row changes nothing and raises no error.
 ''' </summary>
 Friend Shared Sub Update(lngfldKnockingBoxID As Int64, _
                          ParamArray aspParams As SqlParameter())

  Dim strSql As String
  ' Holds one "[column] = @column" fragment for each passed parameter, in the order given; they
  ' are joined with commas to form the SET list.
  Dim asColumns As New List(Of String)()

  ' The name check sits inside the Try as well, so a badly named parameter also reaches the caller
  ' as the wrapped ApplicationException.
  Try

   ' Build SQL for update
   For Each spParameter As SqlParameter In aspParams
    ' The column name is taken from the parameter name, so the '@' prefix is required; a name such
    ' as "fldKnockingBoxNotes" is rejected before any SQL is built or any connection opened.
    If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
    ' TrimStart removes every leading '@', so "@fldKnockingBoxNotes" gives "[fldKnockingBoxNotes]
    ' = @fldKnockingBoxNotes". The bracketed name must be a real KnockingBox column, or the server
    ' rejects the statement.
    asColumns.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
   Next
   ' With @fldKnockingBoxNotes and @fldKnockingBoxProcessed passed, this gives UPDATE
   ' [KnockingBox] SET [fldKnockingBoxNotes] = @fldKnockingBoxNotes, [fldKnockingBoxProcessed] =
   ' @fldKnockingBoxProcessed WHERE [fldKnockingBoxID] = @fldKnockingBoxID. With no parameters the
   ' SET list is empty, the server cannot parse the text, and its error comes back wrapped.
   strSql = "UPDATE [KnockingBox] SET " & String.Join(", ", asColumns.ToArray()) & " WHERE [fldKnockingBoxID] = @fldKnockingBoxID"

   ' Create connection and command
   Using scConnection As New SqlConnection(Connection.PcsConnectionString)
    ' The Using block disposes the connection even when Open or the command throws, so no
    ' connection is left open on the error path.
    scConnection.Open()
    ' The key parameter is added first and the caller's parameters after it. @fldKnockingBoxID
    ' must not also appear in aspParams, or it would be added twice. AddRange attaches the
    ' caller's own SqlParameter objects, and a SqlParameter can belong to only one command's
    ' collection at a time.
    Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
     ' The timeout is in seconds; an update that runs longer, for example while blocked by locks,
     ' throws and is wrapped below.
     scCmd.CommandTimeout = 30

     ' Add key parameters
     scCmd.Parameters.Add("@fldKnockingBoxID", SqlDbType.BigInt).Value = lngfldKnockingBoxID

     ' Add passed-in parameters
     scCmd.Parameters.AddRange(aspParams)

     ' Execute non-query
     scCmd.ExecuteNonQuery()

    End Using
    ' Disposal at End Using would also close the connection, so the connection is released on the
    ' exception path too.
    scConnection.Close()
   End Using

  Catch Exp As System.Threading.ThreadAbortException
   ' Thread aborts pass through unwrapped, so callers still see the abort itself rather than an
   ' ApplicationException.
   Throw
  Catch Exp As Exception
   ' Any other failure, such as a bad parameter name, a connection, SQL or timeout error, is
   ' wrapped with the method and table name and keeps the original exception as InnerException.
   Throw New System.ApplicationException("clsDbKnockingBox.Update: Error updating record in table ""KnockingBox"": " & Exp.Message, Exp)
  End Try

 End Sub


 ''' <summary>
 ''' Full-row update on a connection the caller owns: all thirteen non-key columns are overwritten
 ''' from the arguments, so a caller that changes one field must still pass the current values of
 ''' the rest. The connection must already be open; this method neither opens nor closes it and uses
 ''' no transaction.
 ''' </summary>
 Friend Shared Sub Update(scConnection As SqlConnection, _
                          lngfldKnockingBoxID As Int64, _
                          strfldKnockingBoxRFID As String, _
                          strfldKnockingBoxSex As String, _
                          shtfldKnockingBoxDentition As Short?, _
                          strfldKnockingBoxEarTag As String, _
                          strfldKnockingBoxNotes As String, _
                          blnfldKnockingBoxProcessed As Boolean, _
                          strfldNLISException As String, _
                          strfldNLISTestingAction As String, _
                          strfldNLISTestingInstructions As String, _
                          dtfldKnockingBoxDateTime As Date?, _
                          decfldKnockingBoxLiveWgt As Decimal?, _
                          strRFIDRightHook As String, _
                          strRFIDLeftHook As String)

  Dim strSql As String

  ' No Using for the connection here; only the command is disposed, and the caller keeps the
  ' connection open afterwards.
  Try

   ' Build SQL for update
   strSql = "UPDATE [KnockingBox] SET " & _
    "[fldKnockingBoxRFID] = @fldKnockingBoxRFID, " & _
    "[fldKnockingBoxSex] = @fldKnockingBoxSex, " & _
    "[fldKnockingBoxDentition] = @fldKnockingBoxDentition, " & _
    "[fldKnockingBoxEarTag] = @fldKnockingBoxEarTag, " & _
    "[fldKnockingBoxNotes] = @fldKnockingBoxNotes, " & _
    "[fldKnockingBoxProcessed] = @fldKnockingBoxProcessed, " & _
    "[fldNLISException] = @fldNLISException, " & _
    "[fldNLISTestingAction] = @fldNLISTestingAction, " & _
    "[fldNLISTestingInstructions] = @fldNLISTestingInstructions, " & _
    "[fldKnockingBoxDateTime] = @fldKnockingBoxDateTime, " & _
    "[fldKnockingBoxLiveWgt] = @fldKnockingBoxLiveWgt, " & _
    "[RFIDRightHook] = @RFIDRightHook, " & _
    "[RFIDLeftHook] = @RFIDLeftHook " & _
    "WHERE [fldKnockingBoxID] = @fldKnockingBoxID"

   ' Create command
   Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
    scCmd.CommandTimeout = 30

    ' Add parameters
    scCmd.Parameters.Add("@fldKnockingBoxID", SqlDbType.BigInt).Value = lngfldKnockingBoxID
    ' RFID is the only text value assigned directly. Unlike the optional strings below, a Nothing
    ' here is not turned into DBNull.
    scCmd.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value = strfldKnockingBoxRFID
    ' Pattern for the optional columns: Nothing becomes DBNull.Value, so the column is written as
    ' SQL NULL; otherwise the value is sent with the given SqlDbType. For example,
    ' strfldKnockingBoxSex = Nothing stores NULL, not an empty string.
    If strfldKnockingBoxSex Is Nothing Then scCmd.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = DBNull.Value Else scCmd.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = strfldKnockingBoxSex
    ' The Short? is unwrapped with .Value; SmallInt holds the whole Short range, -32768 to 32767.
    If shtfldKnockingBoxDentition Is Nothing Then scCmd.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = DBNull.Value Else scCmd.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = shtfldKnockingBoxDentition.Value
    If strfldKnockingBoxEarTag Is Nothing Then scCmd.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = DBNull.Value Else scCmd.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = strfldKnockingBoxEarTag
    If strfldKnockingBoxNotes Is Nothing Then scCmd.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = DBNull.Value Else scCmd.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = strfldKnockingBoxNotes
    ' The Boolean cannot be Nothing, so Processed is written on every call, True as 1 and False as
    ' 0.
    scCmd.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value = blnfldKnockingBoxProcessed
    If strfldNLISException Is Nothing Then scCmd.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = DBNull.Value Else scCmd.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = strfldNLISException
    If strfldNLISTestingAction Is Nothing Then scCmd.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = DBNull.Value Else scCmd.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
    If strfldNLISTestingInstructions Is Nothing Then scCmd.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = DBNull.Value Else scCmd.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions
    ' Here the Date? itself is assigned. Boxing a Nullable that has a value gives the plain Date,
    ' so this matches the .Value form used for Dentition.
    If dtfldKnockingBoxDateTime Is Nothing Then scCmd.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = DBNull.Value Else scCmd.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = dtfldKnockingBoxDateTime
    ' As with the date, a Decimal? that has a value is boxed as a plain Decimal before it reaches
    ' the parameter.
    If decfldKnockingBoxLiveWgt Is Nothing Then scCmd.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = DBNull.Value Else scCmd.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = decfldKnockingBoxLiveWgt
    ' The two hook columns are sent as NVarChar (Unicode), while the other text columns use
    ' VarChar.
    If strRFIDRightHook Is Nothing Then scCmd.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = DBNull.Value Else scCmd.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = strRFIDRightHook
    If strRFIDLeftHook Is Nothing Then scCmd.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = DBNull.Value Else scCmd.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = strRFIDLeftHook

    ' Execute non-query
    scCmd.ExecuteNonQuery()

   End Using

  Catch Exp As System.Threading.ThreadAbortException
   Throw
  Catch Exp As Exception
   ' Same wrapping as the first overload. The caller's connection stays open after the failure
   ' because this method does not own it.
   Throw New System.ApplicationException("clsDbKnockingBox.Update: Error updating record in table ""KnockingBox"": " & Exp.Message, Exp)
  End Try

 End Sub


 ''' <summary>
 ''' Full-row update from a clsDrKnockingBox on the caller's open connection, with no transaction.
 ''' Every value is read from the row by its FieldName constant, including the key used in WHERE, so
 ''' the row's own ID picks the record to overwrite.
 ''' </summary>
 Friend Shared Sub Update(scConnection As SqlConnection, _
                          drRow As clsDrKnockingBox)

  Dim strSql As String

  Try

   ' Build SQL for update
   strSql = "UPDATE [KnockingBox] SET " & _
    "[fldKnockingBoxRFID] = @fldKnockingBoxRFID, " & _
    "[fldKnockingBoxSex] = @fldKnockingBoxSex, " & _
    "[fldKnockingBoxDentition] = @fldKnockingBoxDentition, " & _
    "[fldKnockingBoxEarTag] = @fldKnockingBoxEarTag, " & _
    "[fldKnockingBoxNotes] = @fldKnockingBoxNotes, " & _
    "[fldKnockingBoxProcessed] = @fldKnockingBoxProcessed, " & _
    "[fldNLISException] = @fldNLISException, " & _
    "[fldNLISTestingAction] = @fldNLISTestingAction, " & _
    "[fldNLISTestingInstructions] = @fldNLISTestingInstructions, " & _
    "[fldKnockingBoxDateTime] = @fldKnockingBoxDateTime, " & _
    "[fldKnockingBoxLiveWgt] = @fldKnockingBoxLiveWgt, " & _
    "[RFIDRightHook] = @RFIDRightHook, " & _
    "[RFIDLeftHook] = @RFIDLeftHook " & _
    "WHERE [fldKnockingBoxID] = @fldKnockingBoxID"

   ' Create command
   Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
    scCmd.CommandTimeout = 30

    ' Add parameters
    scCmd.Parameters.Add("@fldKnockingBoxID", SqlDbType.BigInt).Value = drRow(FieldNamefldKnockingBoxID)
    ' Row values go to the parameters unchanged. There is no Nothing-to-DBNull mapping here, so
    ' the row must already hold values the database accepts for each field.
    scCmd.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value = drRow(FieldNamefldKnockingBoxRFID)
    scCmd.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = drRow(FieldNamefldKnockingBoxSex)
    scCmd.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = drRow(FieldNamefldKnockingBoxDentition)
    scCmd.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = drRow(FieldNamefldKnockingBoxEarTag)
    scCmd.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = drRow(FieldNamefldKnockingBoxNotes)
    ' Sent as Bit, so the row's Processed value must convert to a Boolean or to 0/1.
    scCmd.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldKnockingBoxProcessed)
    scCmd.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISException)
    scCmd.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingAction)
    scCmd.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingInstructions)
    scCmd.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldKnockingBoxDateTime)
    scCmd.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = drRow(FieldNamefldKnockingBoxLiveWgt)
    scCmd.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = drRow(FieldNameRFIDRightHook)
    ' The hook columns keep NVarChar here too, matching the typed overloads.
    scCmd.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = drRow(FieldNameRFIDLeftHook)

    ' Execute non-query
    scCmd.ExecuteNonQuery()

   End Using

  Catch Exp As System.Threading.ThreadAbortException
   Throw
  Catch Exp As Exception
   ' Failures are wrapped the same way; the connection is left open for the caller.
   Throw New System.ApplicationException("clsDbKnockingBox.Update: Error updating record in table ""KnockingBox"": " & Exp.Message, Exp)
  End Try

 End Sub


 ''' <summary>
 ''' Partial update as in the first overload, but on the caller's already open connection, which
 ''' stays open afterwards. The SET list is built the same way from the parameter names.
 ''' </summary>
 Friend Shared Sub Update(scConnection As SqlConnection, _
                          lngfldKnockingBoxID As Int64, _
                          ParamArray aspParams As SqlParameter())

  Dim strSql As String
  ' Filled in aspParams order, so the order of the SET clauses follows the order the caller
  ' passed.
  Dim asColumns As New List(Of String)()

  Try

   ' Build SQL for update
   For Each spParameter As SqlParameter In aspParams
    ' Same '@' rule; the exception is caught by the Catch below and wrapped like any other
    ' failure.
    If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
    asColumns.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
   Next
   ' An empty aspParams leaves "SET  WHERE", which the server refuses; the resulting error is
   ' wrapped.
   strSql = "UPDATE [KnockingBox] SET " & String.Join(", ", asColumns.ToArray()) & " WHERE [fldKnockingBoxID] = @fldKnockingBoxID"

   ' Create command
   Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)
    ' Same 30-second limit as the other overloads.
    scCmd.CommandTimeout = 30

    ' Add key parameters
    scCmd.Parameters.Add("@fldKnockingBoxID", SqlDbType.BigInt).Value = lngfldKnockingBoxID

    ' Add passed-in parameters
    scCmd.Parameters.AddRange(aspParams)

    ' Execute non-query
    scCmd.ExecuteNonQuery()

   End Using

  Catch Exp As System.Threading.ThreadAbortException
   Throw
  Catch Exp As Exception
   ' The original error stays available through InnerException.
   Throw New System.ApplicationException("clsDbKnockingBox.Update: Error updating record in table ""KnockingBox"": " & Exp.Message, Exp)
  End Try

 End Sub


 ''' <summary>
 ''' Same full-row update as the typed overload above, but the command joins stTransaction, so the
 ''' change is kept only if the caller commits and is undone on rollback. stTransaction must have
 ''' been started on scConnection.
 ''' </summary>
 Friend Shared Sub Update(scConnection As SqlConnection, _
                          stTransaction As SqlTransaction, _
                          lngfldKnockingBoxID As Int64, _
                          strfldKnockingBoxRFID As String, _
                          strfldKnockingBoxSex As String, _
                          shtfldKnockingBoxDentition As Short?, _
                          strfldKnockingBoxEarTag As String, _
                          strfldKnockingBoxNotes As String, _
                          blnfldKnockingBoxProcessed As Boolean, _
                          strfldNLISException As String, _
                          strfldNLISTestingAction As String, _
                          strfldNLISTestingInstructions As String, _
                          dtfldKnockingBoxDateTime As Date?, _
                          decfldKnockingBoxLiveWgt As Decimal?, _
                          strRFIDRightHook As String, _
                          strRFIDLeftHook As String)

  Dim strSql As String

  ' The command takes the transaction in its constructor, because a command on a connection with
  ' an open transaction has to be enlisted in it.
  Try

   ' Build SQL for update
   strSql = "UPDATE [KnockingBox] SET " & _
    "[fldKnockingBoxRFID] = @fldKnockingBoxRFID, " & _
    "[fldKnockingBoxSex] = @fldKnockingBoxSex, " & _
    "[fldKnockingBoxDentition] = @fldKnockingBoxDentition, " & _
    "[fldKnockingBoxEarTag] = @fldKnockingBoxEarTag, " & _
    "[fldKnockingBoxNotes] = @fldKnockingBoxNotes, " & _
    "[fldKnockingBoxProcessed] = @fldKnockingBoxProcessed, " & _
    "[fldNLISException] = @fldNLISException, " & _
    "[fldNLISTestingAction] = @fldNLISTestingAction, " & _
    "[fldNLISTestingInstructions] = @fldNLISTestingInstructions, " & _
    "[fldKnockingBoxDateTime] = @fldKnockingBoxDateTime, " & _
    "[fldKnockingBoxLiveWgt] = @fldKnockingBoxLiveWgt, " & _
    "[RFIDRightHook] = @RFIDRightHook, " & _
    "[RFIDLeftHook] = @RFIDLeftHook " & _
    "WHERE [fldKnockingBoxID] = @fldKnockingBoxID"

   ' Create command
   Using scCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
    ' A timeout inside the transaction throws and is wrapped; whether to roll back is left to the
    ' caller.
    scCmd.CommandTimeout = 30

    ' Add parameters
    scCmd.Parameters.Add("@fldKnockingBoxID", SqlDbType.BigInt).Value = lngfldKnockingBoxID
    ' As in the version without a transaction, RFID gets no DBNull mapping; the optional columns
    ' that follow do.
    scCmd.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value = strfldKnockingBoxRFID
    If strfldKnockingBoxSex Is Nothing Then scCmd.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = DBNull.Value Else scCmd.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = strfldKnockingBoxSex
    If shtfldKnockingBoxDentition Is Nothing Then scCmd.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = DBNull.Value Else scCmd.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = shtfldKnockingBoxDentition.Value
    If strfldKnockingBoxEarTag Is Nothing Then scCmd.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = DBNull.Value Else scCmd.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = strfldKnockingBoxEarTag
    If strfldKnockingBoxNotes Is Nothing Then scCmd.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = DBNull.Value Else scCmd.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = strfldKnockingBoxNotes
    scCmd.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value = blnfldKnockingBoxProcessed
    If strfldNLISException Is Nothing Then scCmd.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = DBNull.Value Else scCmd.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = strfldNLISException
    If strfldNLISTestingAction Is Nothing Then scCmd.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = DBNull.Value Else scCmd.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
    If strfldNLISTestingInstructions Is Nothing Then scCmd.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = DBNull.Value Else scCmd.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions
    ' Nothing maps to NULL; otherwise the boxed Date is sent as DateTime.
    If dtfldKnockingBoxDateTime Is Nothing Then scCmd.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = DBNull.Value Else scCmd.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = dtfldKnockingBoxDateTime
    If decfldKnockingBoxLiveWgt Is Nothing Then scCmd.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = DBNull.Value Else scCmd.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = decfldKnockingBoxLiveWgt
    If strRFIDRightHook Is Nothing Then scCmd.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = DBNull.Value Else scCmd.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = strRFIDRightHook
    If strRFIDLeftHook Is Nothing Then scCmd.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = DBNull.Value Else scCmd.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = strRFIDLeftHook

    ' Execute non-query
    scCmd.ExecuteNonQuery()

   End Using

  Catch Exp As System.Threading.ThreadAbortException
   Throw
  Catch Exp As Exception
   ' This method issues no rollback; the caller handles the transaction after catching the wrapped
   ' exception.
   Throw New System.ApplicationException("clsDbKnockingBox.Update: Error updating record in table ""KnockingBox"": " & Exp.Message, Exp)
  End Try

 End Sub


 ''' <summary>
 ''' Row-based update inside the caller's transaction. Values and key come from drRow exactly as in
 ''' the row overload without a transaction, and they are passed on unchanged.
 ''' </summary>
 Friend Shared Sub Update(scConnection As SqlConnection, _
                          stTransaction As SqlTransaction, _
                          drRow As clsDrKnockingBox)

  Dim strSql As String

  Try

   ' Build SQL for update
   strSql = "UPDATE [KnockingBox] SET " & _
    "[fldKnockingBoxRFID] = @fldKnockingBoxRFID, " & _
    "[fldKnockingBoxSex] = @fldKnockingBoxSex, " & _
    "[fldKnockingBoxDentition] = @fldKnockingBoxDentition, " & _
    "[fldKnockingBoxEarTag] = @fldKnockingBoxEarTag, " & _
    "[fldKnockingBoxNotes] = @fldKnockingBoxNotes, " & _
    "[fldKnockingBoxProcessed] = @fldKnockingBoxProcessed, " & _
    "[fldNLISException] = @fldNLISException, " & _
    "[fldNLISTestingAction] = @fldNLISTestingAction, " & _
    "[fldNLISTestingInstructions] = @fldNLISTestingInstructions, " & _
    "[fldKnockingBoxDateTime] = @fldKnockingBoxDateTime, " & _
    "[fldKnockingBoxLiveWgt] = @fldKnockingBoxLiveWgt, " & _
    "[RFIDRightHook] = @RFIDRightHook, " & _
    "[RFIDLeftHook] = @RFIDLeftHook " & _
    "WHERE [fldKnockingBoxID] = @fldKnockingBoxID"

   ' Create command
   Using scCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
    ' Runs under stTransaction, so locks taken by this update last until the caller commits or
    ' rolls back.
    scCmd.CommandTimeout = 30

    ' Add parameters
    scCmd.Parameters.Add("@fldKnockingBoxID", SqlDbType.BigInt).Value = drRow(FieldNamefldKnockingBoxID)
    scCmd.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value = drRow(FieldNamefldKnockingBoxRFID)
    scCmd.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = drRow(FieldNamefldKnockingBoxSex)
    scCmd.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = drRow(FieldNamefldKnockingBoxDentition)
    scCmd.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = drRow(FieldNamefldKnockingBoxEarTag)
    scCmd.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = drRow(FieldNamefldKnockingBoxNotes)
    scCmd.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldKnockingBoxProcessed)
    scCmd.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISException)
    scCmd.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingAction)
    scCmd.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingInstructions)
    scCmd.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldKnockingBoxDateTime)
    scCmd.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = drRow(FieldNamefldKnockingBoxLiveWgt)
    scCmd.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = drRow(FieldNameRFIDRightHook)
    scCmd.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = drRow(FieldNameRFIDLeftHook)

    ' Execute non-query
    scCmd.ExecuteNonQuery()

   End Using

  Catch Exp As System.Threading.ThreadAbortException
   Throw
  Catch Exp As Exception
   ' Wrapped like the rest; the transaction's outcome is decided by the caller.
   Throw New System.ApplicationException("clsDbKnockingBox.Update: Error updating record in table ""KnockingBox"": " & Exp.Message, Exp)
  End Try

 End Sub


 ''' <summary>
 ''' Partial update driven by parameter names, on the caller's connection and inside the caller's
 ''' transaction, combining the dynamic SET list with enlistment in that transaction.
 ''' </summary>
 Friend Shared Sub Update(scConnection As SqlConnection, _
                          stTransaction As SqlTransaction, _
                          lngfldKnockingBoxID As Int64, _
                          ParamArray aspParams As SqlParameter())

  Dim strSql As String
  ' Holds one SET fragment for each passed parameter, joined with commas below.
  Dim asColumns As New List(Of String)()

  Try

   ' Build SQL for update
   For Each spParameter As SqlParameter In aspParams
    ' The '@' check runs before the command exists, so a bad name never reaches the server.
    If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
    ' "@fldKnockingBoxNotes" becomes "[fldKnockingBoxNotes] = @fldKnockingBoxNotes"; the parameter
    ' object itself is attached to the command unchanged.
    asColumns.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
   Next
   ' With only @fldKnockingBoxProcessed passed, the text is UPDATE [KnockingBox] SET
   ' [fldKnockingBoxProcessed] = @fldKnockingBoxProcessed WHERE [fldKnockingBoxID] =
   ' @fldKnockingBoxID.
   strSql = "UPDATE [KnockingBox] SET " & String.Join(", ", asColumns.ToArray()) & " WHERE [fldKnockingBoxID] = @fldKnockingBoxID"

   ' Create command
   Using scCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
    ' Both the connection and the transaction must still be open when the command runs.
    scCmd.CommandTimeout = 30

    ' Add key parameters
    scCmd.Parameters.Add("@fldKnockingBoxID", SqlDbType.BigInt).Value = lngfldKnockingBoxID

    ' Add passed-in parameters
    scCmd.Parameters.AddRange(aspParams)

    ' Execute non-query
    scCmd.ExecuteNonQuery()

   End Using

  Catch Exp As System.Threading.ThreadAbortException
   ' Thread aborts stay unwrapped, as in every overload.
   Throw
  Catch Exp As Exception
   ' No rollback is issued here; the caller decides what to do with the transaction after catching
   ' the wrapped exception.
   Throw New System.ApplicationException("clsDbKnockingBox.Update: Error updating record in table ""KnockingBox"": " & Exp.Message, Exp)
  End Try

 End Sub

#End Region

End Class
