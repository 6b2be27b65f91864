' Inserts and updates rows of the SQL Server [Returns] table through parameterised commands. The
' Insert family runs on a connection and transaction the caller already holds, and the auto-key
' variants read the new ReturnID with SELECT @@Identity on that same connection and transaction
' right after the INSERT. The Update family either opens and closes its own connection from
' Connection.RalbetoConnectionString or uses an open connection the caller passes, with no
' transaction attached. Each method runs through the same Try block: ThreadAbortException is
' rethrown unchanged, and any other failure is wrapped in an ApplicationException that carries the
' method name and the original exception as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbReturns

#Region "Field Name Constants"

#End Region

#Region "CRUD"

  ''' <summary>
  ''' Inserts one row and lets the database assign ReturnID, then returns that new key; both
  ''' commands use the caller's connection and transaction, so the connection must already be open
  ''' and a rollback of stTransaction also discards the row.
  ''' </summary>
  Friend Shared Function Insert( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal intVehicleID As Integer, _
   ByVal intEmployeeID As Integer, _
   ByVal strInvoiceNo As String, _
   ByVal dtTimeStamp As Date, _
   ByVal intCartonCount As Integer, _
   ByVal intHookCount As Integer, _
   ByVal strNotes As String, _
   ByVal blnEmailed As Boolean, _
   ByVal strFailureReason As String, _
   ByVal strCompanyName As String) As Integer

    Dim strSQL As String

    Try

      strSQL = "INSERT INTO [Returns] (" & _
       "[VehicleID], " & _
       "[EmployeeID], " & _
       "[InvoiceNo], " & _
       "[TimeStamp], " & _
       "[CartonCount], " & _
       "[HookCount], " & _
       "[Notes], " & _
       "[Emailed], " & _
       "[FailureReason], " & _
       "[CompanyName]" & _
       ") VALUES (" & _
       "@VehicleID, " & _
       "@EmployeeID, " & _
       "@InvoiceNo, " & _
       "@TimeStamp, " & _
       "@CartonCount, " & _
       "@HookCount, " & _
       "@Notes, " & _
       "@Emailed, " & _
       "@FailureReason, " & _
       "@CompanyName" & _
       ")"

      ' The command is bound to stTransaction because SqlClient refuses to run a command on a
      ' connection with a pending local transaction unless the command's Transaction is set to it.
      Using cmSQL = New SqlCommand(strSQL, scConnection, stTransaction)

        ' CommandTimeout is in seconds, so a statement blocked for more than 15 seconds fails and
        ' is reported through the general Catch below.
        cmSQL.CommandTimeout = 15

        cmSQL.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
        cmSQL.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
        ' InvoiceNo and Notes are passed as given, unlike FailureReason and CompanyName below, so
        ' a Nothing here is not turned into DBNull.
        cmSQL.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = strInvoiceNo
        cmSQL.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = dtTimeStamp
        cmSQL.Parameters.Add("@CartonCount", SqlDbType.Int).Value = intCartonCount
        cmSQL.Parameters.Add("@HookCount", SqlDbType.Int).Value = intHookCount
        cmSQL.Parameters.Add("@Notes", SqlDbType.VarChar).Value = strNotes
        cmSQL.Parameters.Add("@Emailed", SqlDbType.Bit).Value = blnEmailed
        ' A Nothing string is sent as DBNull so the column is stored as NULL; an empty string is
        ' not treated this way and is stored as an empty string.
        If (strFailureReason Is Nothing) Then
          cmSQL.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmSQL.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = strFailureReason
        End If
        If (strCompanyName Is Nothing) Then
          cmSQL.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmSQL.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
        End If

        ' The INSERT must run before the identity query below, on the same connection, because
        ' @@Identity reports the last identity value generated in this session.
        cmSQL.ExecuteNonQuery()

      End Using

      ' Get the record ID
      Using cmSQL = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

        cmSQL.CommandTimeout = 15

        ' ExecuteScalar returns @@Identity as a numeric object; CInt narrows it to Integer, and
        ' assigning to the function name makes it the return value.
        Insert = CInt(cmSQL.ExecuteScalar())

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      ' This Catch comes before the general one so a thread abort keeps its own type instead of
      ' being wrapped in an ApplicationException.
      Throw

    Catch exError As Exception

      ' The message names the method and table, and the original exception is kept as
      ' InnerException so callers can still see the SqlException details.
      Throw New ApplicationException("clsRalbetoDbReturns.Insert: " & _
       "Error inserting record to table ""Returns"": " & exError.Message, exError)

    End Try

  End Function

  ''' <summary>
  ''' Inserts one row with a caller-supplied ReturnID and returns nothing. Where ReturnID is an
  ''' identity column, SQL Server accepts an explicit value only while IDENTITY_INSERT is ON for
  ''' [Returns] in this session, so the caller has to arrange that on scConnection first.
  ''' </summary>
  Friend Shared Sub Insert( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal intReturnID As Integer, _
   ByVal intVehicleID As Integer, _
   ByVal intEmployeeID As Integer, _
   ByVal strInvoiceNo As String, _
   ByVal dtTimeStamp As Date, _
   ByVal intCartonCount As Integer, _
   ByVal intHookCount As Integer, _
   ByVal strNotes As String, _
   ByVal blnEmailed As Boolean, _
   ByVal strFailureReason As String, _
   ByVal strCompanyName As String)

    Dim strSQL As String

    Try

      strSQL = "INSERT INTO [Returns] (" & _
       "[ReturnID], " & _
       "[VehicleID], " & _
       "[EmployeeID], " & _
       "[InvoiceNo], " & _
       "[TimeStamp], " & _
       "[CartonCount], " & _
       "[HookCount], " & _
       "[Notes], " & _
       "[Emailed], " & _
       "[FailureReason], " & _
       "[CompanyName]" & _
       ") VALUES (" & _
       "@ReturnID, " & _
       "@VehicleID, " & _
       "@EmployeeID, " & _
       "@InvoiceNo, " & _
       "@TimeStamp, " & _
       "@CartonCount, " & _
       "@HookCount, " & _
       "@Notes, " & _
       "@Emailed, " & _
       "@FailureReason, " & _
       "@CompanyName" & _
       ")"

      Using cmSQL = New SqlCommand(strSQL, scConnection, stTransaction)

        cmSQL.CommandTimeout = 15

        ' @ReturnID is included here because this variant writes the key column explicitly instead
        ' of reading a generated one back.
        cmSQL.Parameters.Add("@ReturnID", SqlDbType.Int).Value = intReturnID
        cmSQL.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
        cmSQL.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
        cmSQL.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = strInvoiceNo
        cmSQL.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = dtTimeStamp
        cmSQL.Parameters.Add("@CartonCount", SqlDbType.Int).Value = intCartonCount
        cmSQL.Parameters.Add("@HookCount", SqlDbType.Int).Value = intHookCount
        cmSQL.Parameters.Add("@Notes", SqlDbType.VarChar).Value = strNotes
        cmSQL.Parameters.Add("@Emailed", SqlDbType.Bit).Value = blnEmailed
        If (strFailureReason Is Nothing) Then
          cmSQL.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmSQL.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = strFailureReason
        End If
        If (strCompanyName Is Nothing) Then
          cmSQL.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmSQL.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
        End If

        ' A duplicate ReturnID makes the server reject the statement, and the general Catch below
        ' wraps that error.
        cmSQL.ExecuteNonQuery()

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException("clsRalbetoDbReturns.Insert: " & _
       "Error inserting record to table ""Returns"": " & exError.Message, exError)

    End Try

  End Sub

  ''' <summary>
  ''' Same insert as the auto-key Insert function, but the values come from a row object and the
  ''' generated key is written back into that row instead of being returned.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal drRow As clsRalbetoDrReturns)

    Dim strSQL As String

    Try

      strSQL = "INSERT INTO [Returns] (" & _
       "[VehicleID], " & _
       "[EmployeeID], " & _
       "[InvoiceNo], " & _
       "[TimeStamp], " & _
       "[CartonCount], " & _
       "[HookCount], " & _
       "[Notes], " & _
       "[Emailed], " & _
       "[FailureReason], " & _
       "[CompanyName]" & _
       ") VALUES (" & _
       "@VehicleID, " & _
       "@EmployeeID, " & _
       "@InvoiceNo, " & _
       "@TimeStamp, " & _
       "@CartonCount, " & _
       "@HookCount, " & _
       "@Notes, " & _
       "@Emailed, " & _
       "@FailureReason, " & _
       "@CompanyName" & _
       ")"

      Using cmSQL = New SqlCommand(strSQL, scConnection, stTransaction)

        cmSQL.CommandTimeout = 15

        ' Each value is read through the row's indexer with the class's FieldName constants and
        ' passed on as it comes back, so there is no Nothing-to-DBNull mapping in this variant.
        cmSQL.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
        cmSQL.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
        cmSQL.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = drRow(FieldNameInvoiceNo)
        cmSQL.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = drRow(FieldNameTimeStamp)
        cmSQL.Parameters.Add("@CartonCount", SqlDbType.Int).Value = drRow(FieldNameCartonCount)
        cmSQL.Parameters.Add("@HookCount", SqlDbType.Int).Value = drRow(FieldNameHookCount)
        cmSQL.Parameters.Add("@Notes", SqlDbType.VarChar).Value = drRow(FieldNameNotes)
        cmSQL.Parameters.Add("@Emailed", SqlDbType.Bit).Value = drRow(FieldNameEmailed)
        cmSQL.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = drRow(FieldNameFailureReason)
        cmSQL.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)

        cmSQL.ExecuteNonQuery()

      End Using

      ' Get the record ID
      Using cmSQL = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

        cmSQL.CommandTimeout = 15

        ' The scalar is stored in the row without conversion, so the row's ReturnID receives the
        ' object ExecuteScalar returns for @@Identity.
        drRow(FieldNameReturnID) = cmSQL.ExecuteScalar()

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException("clsRalbetoDbReturns.InsertAutoKeys: " & _
       "Error inserting record to table ""Returns"": " & exError.Message, exError)

    End Try

  End Sub

  ''' <summary>
  ''' Inserts a row whose ReturnID is already set in drRow, so no identity value is read back; the
  ''' same identity-insert condition as the explicit-key Insert applies.
  ''' </summary>
  Friend Shared Sub InsertManualKeys( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal drRow As clsRalbetoDrReturns)

    Dim strSQL As String

    Try

      strSQL = "INSERT INTO [Returns] (" & _
       "[ReturnID], " & _
       "[VehicleID], " & _
       "[EmployeeID], " & _
       "[InvoiceNo], " & _
       "[TimeStamp], " & _
       "[CartonCount], " & _
       "[HookCount], " & _
       "[Notes], " & _
       "[Emailed], " & _
       "[FailureReason], " & _
       "[CompanyName]" & _
       ") VALUES (" & _
       "@ReturnID, " & _
       "@VehicleID, " & _
       "@EmployeeID, " & _
       "@InvoiceNo, " & _
       "@TimeStamp, " & _
       "@CartonCount, " & _
       "@HookCount, " & _
       "@Notes, " & _
       "@Emailed, " & _
       "@FailureReason, " & _
       "@CompanyName" & _
       ")"

      Using cmSQL = New SqlCommand(strSQL, scConnection, stTransaction)

        cmSQL.CommandTimeout = 15

        ' The key is taken from the row, so the row must already hold the ReturnID to be written.
        cmSQL.Parameters.Add("@ReturnID", SqlDbType.Int).Value = drRow(FieldNameReturnID)
        cmSQL.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
        cmSQL.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
        cmSQL.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = drRow(FieldNameInvoiceNo)
        cmSQL.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = drRow(FieldNameTimeStamp)
        cmSQL.Parameters.Add("@CartonCount", SqlDbType.Int).Value = drRow(FieldNameCartonCount)
        cmSQL.Parameters.Add("@HookCount", SqlDbType.Int).Value = drRow(FieldNameHookCount)
        cmSQL.Parameters.Add("@Notes", SqlDbType.VarChar).Value = drRow(FieldNameNotes)
        cmSQL.Parameters.Add("@Emailed", SqlDbType.Bit).Value = drRow(FieldNameEmailed)
        cmSQL.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = drRow(FieldNameFailureReason)
        cmSQL.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)

        cmSQL.ExecuteNonQuery()

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException("clsRalbetoDbReturns.Insert: " & _
       "Error inserting record to table ""Returns"": " & exError.Message, exError)

    End Try

  End Sub

  ''' <summary>
  ''' Overwrites every non-key column of the row matching intReturnID, using a connection this
  ''' method opens and closes itself. Because no transaction is involved, the change commits on its
  ''' own and is not rolled back with any transaction the caller holds on another connection.
  ''' </summary>
  Friend Shared Sub Update( _
   ByVal intReturnID As Integer, _
   ByVal intVehicleID As Integer, _
   ByVal intEmployeeID As Integer, _
   ByVal strInvoiceNo As String, _
   ByVal dtTimeStamp As Date, _
   ByVal intCartonCount As Integer, _
   ByVal intHookCount As Integer, _
   ByVal strNotes As String, _
   ByVal blnEmailed As Boolean, _
   ByVal strFailureReason As String, _
   ByVal strCompanyName As String)

    Dim strSQL As String

    Try

      strSQL = "UPDATE [Returns] SET " & _
       "[VehicleID] = @VehicleID, " & _
       "[EmployeeID] = @EmployeeID, " & _
       "[InvoiceNo] = @InvoiceNo, " & _
       "[TimeStamp] = @TimeStamp, " & _
       "[CartonCount] = @CartonCount, " & _
       "[HookCount] = @HookCount, " & _
       "[Notes] = @Notes, " & _
       "[Emailed] = @Emailed, " & _
       "[FailureReason] = @FailureReason, " & _
       "[CompanyName] = @CompanyName " & _
       "WHERE [ReturnID] = @ReturnID"

      ' The Using block disposes the connection even when the command throws, so no connection
      ' stays open after a failure.
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

        scConnection.Open()

        Using cmSQL = New SqlCommand(strSQL, scConnection)

          cmSQL.CommandTimeout = 15

          cmSQL.Parameters.Add("@ReturnID", SqlDbType.Int).Value = intReturnID
          cmSQL.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
          cmSQL.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
          cmSQL.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = strInvoiceNo
          cmSQL.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = dtTimeStamp
          cmSQL.Parameters.Add("@CartonCount", SqlDbType.Int).Value = intCartonCount
          cmSQL.Parameters.Add("@HookCount", SqlDbType.Int).Value = intHookCount
          ' Notes is passed unchanged, so only FailureReason and CompanyName get the
          ' Nothing-to-DBNull mapping in this overload.
          cmSQL.Parameters.Add("@Notes", SqlDbType.VarChar).Value = strNotes
          cmSQL.Parameters.Add("@Emailed", SqlDbType.Bit).Value = blnEmailed
          If (strFailureReason Is Nothing) Then
            cmSQL.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = DBNull.Value
          Else
            cmSQL.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = strFailureReason
          End If
          If (strCompanyName Is Nothing) Then
            cmSQL.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = DBNull.Value
          Else
            cmSQL.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
          End If

          ' The affected-row count is discarded, so a ReturnID that matches no row updates nothing
          ' and raises no error.
          cmSQL.ExecuteNonQuery()

        End Using

        ' Closes the connection on the normal path; the end of the Using block would also close
        ' it.
        scConnection.Close()

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException("clsRalbetoDbReturns.Update: " & _
       "Error updating record in table ""Returns"": " & exError.Message, exError)

    End Try

  End Sub

  ''' <summary>
  ''' Row-based form of the self-connecting Update: every column, including the key used in the
  ''' WHERE clause, is read from drRow with the class's FieldName constants.
  ''' </summary>
  Friend Shared Sub Update(ByVal drRow As clsRalbetoDrReturns)

    Dim strSQL As String

    Try

      strSQL = "UPDATE [Returns] SET " & _
       "[VehicleID] = @VehicleID, " & _
       "[EmployeeID] = @EmployeeID, " & _
       "[InvoiceNo] = @InvoiceNo, " & _
       "[TimeStamp] = @TimeStamp, " & _
       "[CartonCount] = @CartonCount, " & _
       "[HookCount] = @HookCount, " & _
       "[Notes] = @Notes, " & _
       "[Emailed] = @Emailed, " & _
       "[FailureReason] = @FailureReason, " & _
       "[CompanyName] = @CompanyName " & _
       "WHERE [ReturnID] = @ReturnID"

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

        scConnection.Open()

        Using cmSQL = New SqlCommand(strSQL, scConnection)

          cmSQL.CommandTimeout = 15

          ' The WHERE key comes from the row's own ReturnID, so changing that value in the row
          ' targets a different database row rather than renaming the key.
          cmSQL.Parameters.Add("@ReturnID", SqlDbType.Int).Value = drRow(FieldNameReturnID)
          cmSQL.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
          cmSQL.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
          cmSQL.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = drRow(FieldNameInvoiceNo)
          cmSQL.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = drRow(FieldNameTimeStamp)
          cmSQL.Parameters.Add("@CartonCount", SqlDbType.Int).Value = drRow(FieldNameCartonCount)
          cmSQL.Parameters.Add("@HookCount", SqlDbType.Int).Value = drRow(FieldNameHookCount)
          cmSQL.Parameters.Add("@Notes", SqlDbType.VarChar).Value = drRow(FieldNameNotes)
          cmSQL.Parameters.Add("@Emailed", SqlDbType.Bit).Value = drRow(FieldNameEmailed)
          cmSQL.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = drRow(FieldNameFailureReason)
          cmSQL.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)

          cmSQL.ExecuteNonQuery()

        End Using

        scConnection.Close()

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException("clsRalbetoDbReturns.Update: " & _
       "Error updating record in table ""Returns"": " & exError.Message, exError)

    End Try

  End Sub

  ''' <summary>
  ''' Updates only the columns named by the supplied parameters, on its own connection. Each
  ''' parameter name without its "@" is used as the column name, so the parameters must be named
  ''' after real columns of [Returns].
  ''' </summary>
  Friend Shared Sub Update(ByVal intReturnID As Integer, ByVal ParamArray aspParams() As SqlParameter)

    Dim strSQL As String

    Dim astrParams As New List(Of String)

    Try

      ' Enclose each parameter name in square brackets
      For Each spParam In aspParams
        ' Names are checked before any SQL is built, so one badly named parameter stops the whole
        ' update without touching the database.
        If Not spParam.ParameterName.StartsWith("@") Then
          ' This is thrown inside the Try, so the general Catch wraps it in a second
          ' ApplicationException with this message as InnerException.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Example: a parameter named "@Notes" yields "[Notes] = @Notes". TrimStart removes every
        ' leading "@", so "@@Notes" would still give "[Notes]" while keeping "@@Notes" as the
        ' placeholder.
        astrParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next

      ' With parameters @Notes and @Emailed the text becomes "UPDATE [Returns] SET [Notes] =
      ' @Notes, [Emailed] = @Emailed WHERE [ReturnID] = @ReturnID"; an empty array leaves nothing
      ' after SET, and the server's syntax error comes back wrapped.
      strSQL = "UPDATE [Returns] SET " & _
       String.Join(", ", astrParams.ToArray) & _
       " WHERE [ReturnID] = @ReturnID"

      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

        scConnection.Open()

        Using cmSQL = New SqlCommand(strSQL, scConnection)

          cmSQL.CommandTimeout = 15

          ' @ReturnID is added here for the WHERE clause and is not taken from aspParams.
          cmSQL.Parameters.Add("@ReturnID", SqlDbType.Int).Value = intReturnID
          ' The caller's parameter objects are attached as they are, so their types, sizes and
          ' values, including any DBNull, go to the server unchanged. SqlClient also throws if one
          ' of them already belongs to another command's parameter collection.
          cmSQL.Parameters.AddRange(aspParams)

          ' As in the other updates, zero matching rows is not treated as an error.
          cmSQL.ExecuteNonQuery()

        End Using

        scConnection.Close()

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException("clsRalbetoDbReturns.Update: " & _
       "Error updating record in table ""Returns"": " & exError.Message, exError)

    End Try

  End Sub

  ''' <summary>
  ''' Same full-column update as the first overload, but on a connection the caller owns. The
  ''' connection must already be open, and this method neither opens nor closes it.
  ''' </summary>
  Friend Shared Sub Update( _
   ByVal scConnection As SqlConnection, _
   ByVal intReturnID As Integer, _
   ByVal intVehicleID As Integer, _
   ByVal intEmployeeID As Integer, _
   ByVal strInvoiceNo As String, _
   ByVal dtTimeStamp As Date, _
   ByVal intCartonCount As Integer, _
   ByVal intHookCount As Integer, _
   ByVal strNotes As String, _
   ByVal blnEmailed As Boolean, _
   ByVal strFailureReason As String, _
   ByVal strCompanyName As String)

    Dim strSQL As String

    Try

      strSQL = "UPDATE [Returns] SET " & _
       "[VehicleID] = @VehicleID, " & _
       "[EmployeeID] = @EmployeeID, " & _
       "[InvoiceNo] = @InvoiceNo, " & _
       "[TimeStamp] = @TimeStamp, " & _
       "[CartonCount] = @CartonCount, " & _
       "[HookCount] = @HookCount, " & _
       "[Notes] = @Notes, " & _
       "[Emailed] = @Emailed, " & _
       "[FailureReason] = @FailureReason, " & _
       "[CompanyName] = @CompanyName " & _
       "WHERE [ReturnID] = @ReturnID"

      ' No transaction is attached, so the connection must not have a pending local transaction;
      ' SqlClient rejects a command without Transaction set on such a connection.
      Using cmSQL = New SqlCommand(strSQL, scConnection)

        cmSQL.CommandTimeout = 15

        cmSQL.Parameters.Add("@ReturnID", SqlDbType.Int).Value = intReturnID
        cmSQL.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
        cmSQL.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
        cmSQL.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = strInvoiceNo
        cmSQL.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = dtTimeStamp
        cmSQL.Parameters.Add("@CartonCount", SqlDbType.Int).Value = intCartonCount
        cmSQL.Parameters.Add("@HookCount", SqlDbType.Int).Value = intHookCount
        cmSQL.Parameters.Add("@Notes", SqlDbType.VarChar).Value = strNotes
        cmSQL.Parameters.Add("@Emailed", SqlDbType.Bit).Value = blnEmailed
        If (strFailureReason Is Nothing) Then
          cmSQL.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmSQL.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = strFailureReason
        End If
        If (strCompanyName Is Nothing) Then
          cmSQL.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmSQL.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
        End If

        ' The statement commits on its own as soon as it runs, because no transaction is attached.
        cmSQL.ExecuteNonQuery()

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException("clsRalbetoDbReturns.Update: " & _
       "Error updating record in table ""Returns"": " & exError.Message, exError)

    End Try

  End Sub

  ''' <summary>
  ''' Row-based update on a caller-owned open connection; values and the WHERE key come from drRow
  ''' exactly as in the self-connecting row overload.
  ''' </summary>
  Friend Shared Sub Update( _
   ByVal scConnection As SqlConnection, _
   ByVal drRow As clsRalbetoDrReturns)

    Dim strSQL As String

    Try

      strSQL = "UPDATE [Returns] SET " & _
       "[VehicleID] = @VehicleID, " & _
       "[EmployeeID] = @EmployeeID, " & _
       "[InvoiceNo] = @InvoiceNo, " & _
       "[TimeStamp] = @TimeStamp, " & _
       "[CartonCount] = @CartonCount, " & _
       "[HookCount] = @HookCount, " & _
       "[Notes] = @Notes, " & _
       "[Emailed] = @Emailed, " & _
       "[FailureReason] = @FailureReason, " & _
       "[CompanyName] = @CompanyName " & _
       "WHERE [ReturnID] = @ReturnID"

      Using cmSQL = New SqlCommand(strSQL, scConnection)

        cmSQL.CommandTimeout = 15

        ' Row values are passed as returned by the indexer, so a DBNull in the row clears the
        ' column and a Nothing is not converted.
        cmSQL.Parameters.Add("@ReturnID", SqlDbType.Int).Value = drRow(FieldNameReturnID)
        cmSQL.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
        cmSQL.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
        cmSQL.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = drRow(FieldNameInvoiceNo)
        cmSQL.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = drRow(FieldNameTimeStamp)
        cmSQL.Parameters.Add("@CartonCount", SqlDbType.Int).Value = drRow(FieldNameCartonCount)
        cmSQL.Parameters.Add("@HookCount", SqlDbType.Int).Value = drRow(FieldNameHookCount)
        cmSQL.Parameters.Add("@Notes", SqlDbType.VarChar).Value = drRow(FieldNameNotes)
        cmSQL.Parameters.Add("@Emailed", SqlDbType.Bit).Value = drRow(FieldNameEmailed)
        cmSQL.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = drRow(FieldNameFailureReason)
        cmSQL.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)

        cmSQL.ExecuteNonQuery()

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException("clsRalbetoDbReturns.Update: " & _
       "Error updating record in table ""Returns"": " & exError.Message, exError)

    End Try

  End Sub

  ''' <summary>
  ''' Partial-column update on the caller's open connection, building the same SET list from
  ''' parameter names as the self-connecting ParamArray overload.
  ''' </summary>
  Friend Shared Sub Update( _
   ByVal scConnection As SqlConnection, _
   ByVal intReturnID As Integer, _
   ByVal ParamArray aspParams() As SqlParameter)

    Dim strSQL As String

    Dim astrParams As New List(Of String)

    Try

      ' Enclose each parameter name in square brackets
      For Each spParam In aspParams
        ' The same leading-"@" check runs on every parameter before the SQL text exists, so a bad
        ' name raises the error and no statement is sent.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Column names come straight from parameter names, so "@HookCount" produces "[HookCount] =
        ' @HookCount" in the SET list.
        astrParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next

      ' Items are joined with ", " in the order the parameters were passed; at least one parameter
      ' is needed for the statement to parse.
      strSQL = "UPDATE [Returns] SET " & _
       String.Join(", ", astrParams.ToArray) & _
       " WHERE [ReturnID] = @ReturnID"

      Using cmSQL = New SqlCommand(strSQL, scConnection)

        cmSQL.CommandTimeout = 15

        cmSQL.Parameters.Add("@ReturnID", SqlDbType.Int).Value = intReturnID
        ' The caller's SqlParameter objects become owned by this command's collection, so they
        ' cannot be added to another command at the same time.
        cmSQL.Parameters.AddRange(aspParams)

        cmSQL.ExecuteNonQuery()

      End Using

    Catch exThreadAbort As Threading.ThreadAbortException

      Throw

    Catch exError As Exception

      Throw New ApplicationException("clsRalbetoDbReturns.Update: " & _
       "Error updating record in table ""Returns"": " & exError.Message, exError)

    End Try

  End Sub

#End Region

End Class
