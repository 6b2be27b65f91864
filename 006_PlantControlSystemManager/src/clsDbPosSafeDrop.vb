Partial Friend NotInheritable Class clsDbPosSafeDrop

#Region "Field Definitions"

   ''' <summary>
   ''' Represents the database field name.
   ''' </summary>
   Public Const FieldNameSafeDropGuid As String = "SafeDropGuid"
   ''' <summary>
   ''' Represents the database field type.
   ''' </summary>
   Public Const FieldTypeSafeDropGuid As System.Data.SqlDbType = SqlDbType.UniqueIdentifier
   ''' <summary>
   ''' Represents the database field name.
   ''' </summary>
   Public Const FieldNameSafeDropDate As String = "SafeDropDate"
   ''' <summary>
   ''' Represents the database field type.
   ''' </summary>
   Public Const FieldTypeSafeDropDate As System.Data.SqlDbType = SqlDbType.DateTime
   ''' <summary>
   ''' Represents the database field name.
   ''' </summary>
   Public Const FieldNameSafeDropShiftID As String = "SafeDropShiftID"
   ''' <summary>
   ''' Represents the database field type.
   ''' </summary>
   Public Const FieldTypeSafeDropShiftID As System.Data.SqlDbType = SqlDbType.BigInt
   ''' <summary>
   ''' Represents the database field name.
   ''' </summary>
   Public Const FieldNameSafeDropUser As String = "SafeDropUser"
   ''' <summary>
   ''' Represents the database field type.
   ''' </summary>
   Public Const FieldTypeSafeDropUser As System.Data.SqlDbType = SqlDbType.VarChar
   ''' <summary>
   ''' Represents the database field name.
   ''' </summary>
   Public Const FieldNameSafeDropTerminal As String = "SafeDropTerminal"
   ''' <summary>
   ''' Represents the database field type.
   ''' </summary>
   Public Const FieldTypeSafeDropTerminal As System.Data.SqlDbType = SqlDbType.VarChar
   ''' <summary>
   ''' Represents the database field name.
   ''' </summary>
   Public Const FieldNameSafeDropAmount As String = "SafeDropAmount"
   ''' <summary>
   ''' Represents the database field type.
   ''' </summary>
   Public Const FieldTypeSafeDropAmount As System.Data.SqlDbType = SqlDbType.Money

#End Region

#Region "Public Methods"

#Region "Insert"

   ''' <summary>
   ''' Inserts a record into the database.
   ''' </summary>
   ''' <param name="guidSafeDropGuid">
   ''' A Guid containing the value to be inserted into the field.
   ''' </param>
   ''' <param name="dtSafeDropDate">
   ''' A DateTime containing the value to be inserted into the field.
   ''' </param>
   ''' <param name="lngSafeDropShiftID">
   ''' A Int64 containing the value to be inserted into the field.
   ''' </param>
   ''' <param name="strSafeDropUser">
   ''' A String containing the value to be inserted into the field.
   ''' </param>
   ''' <param name="strSafeDropTerminal">
   ''' A String containing the value to be inserted into the field.
   ''' </param>
   ''' <param name="decSafeDropAmount">
   ''' A Decimal containing the value to be inserted into the field.
   ''' </param>
   Friend Shared Sub Insert(ByVal guidSafeDropGuid As System.Guid, _
                            ByVal dtSafeDropDate As System.DateTime, _
                            ByVal lngSafeDropShiftID As Int64, _
                            ByVal strSafeDropUser As String, _
                            ByVal strSafeDropTerminal As String, _
                            ByVal decSafeDropAmount As Decimal)
      ' Every failure except a thread abort reaches the caller as an ApplicationException, with
      ' the original exception kept as InnerException.
      Try
         ' The column list and the parameter names must match one to one; SqlClient binds
         ' parameters by name, so the order of the Parameters.Add calls below does not matter.
         Const strStmt As String = "INSERT INTO [PosSafeDrop] " & _
            "([SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]) " & _
            "VALUES (@SafeDropGuid, @SafeDropDate, @SafeDropShiftID, @SafeDropUser, @SafeDropTerminal, @SafeDropAmount)"
         ' A connection of its own is opened from Connection.PcsConnectionString, so this insert
         ' commits by itself and cannot join a caller's transaction.
         Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
            cnDatabase.Open()
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strStmt, cnDatabase)
               ' Thirty seconds is also SqlCommand's default. A longer run raises a timeout
               ' SqlException, which is wrapped below.
               cmdToExecute.CommandTimeout = 30
               ' The SqlDbType values are written out here and not read from the FieldType
               ' constants above, so both must be changed together.
               cmdToExecute.Parameters.Add("@SafeDropGuid", System.Data.SqlDbType.UniqueIdentifier).Value = guidSafeDropGuid
               ' SQL datetime accepts only years 1753 to 9999, so DateTime.MinValue fails here. It
               ' also rounds to steps of about 3 ms, so 12:00:00.001 is stored as 12:00:00.000.
               cmdToExecute.Parameters.Add("@SafeDropDate", System.Data.SqlDbType.DateTime).Value = dtSafeDropDate
               cmdToExecute.Parameters.Add("@SafeDropShiftID", System.Data.SqlDbType.BigInt).Value = lngSafeDropShiftID
               ' A Nothing string is not sent as NULL. SqlClient leaves the parameter out, and the
               ' server then reports it as not supplied.
               cmdToExecute.Parameters.Add("@SafeDropUser", System.Data.SqlDbType.VarChar).Value = strSafeDropUser
               cmdToExecute.Parameters.Add("@SafeDropTerminal", System.Data.SqlDbType.VarChar).Value = strSafeDropTerminal
               ' Money keeps four decimal places within about plus or minus 922 trillion. An
               ' amount outside that range fails when it is converted.
               cmdToExecute.Parameters.Add("@SafeDropAmount", System.Data.SqlDbType.Money).Value = decSafeDropAmount
               ' The affected-row count is discarded.
               cmdToExecute.ExecuteNonQuery()
            End Using
            ' End Using also closes the connection, so the connection is released even when
            ' ExecuteNonQuery throws.
            cnDatabase.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         ' Not a real error when it is this one.
         Throw
      Catch ex As Exception
         ' The ThreadAbortException catch must stay above this one, or an abort would be wrapped
         ' here like any other error.
         Throw New ApplicationException("clsDbPosSafeDrop.Insert: Error inserting record to table ""PosSafeDrop"": " & ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Inserts records into the database using the data row provided.
   ''' Uses the primary key values in the DataRow if present.
   ''' Column names are defined by constants in the clsDbPosSafeDrop class.
   ''' </summary>
   ''' <param name="drRow">The clsDbPosSafeDrop.clsDrPosSafeDrop DataRow containing the record values.</param>
   Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbPosSafeDrop.clsDrPosSafeDrop)
      Try
         Const strStmt As String = "INSERT INTO [PosSafeDrop] " & _
            "([SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]) " & _
            "VALUES (@SafeDropGuid, @SafeDropDate, @SafeDropShiftID, @SafeDropUser, @SafeDropTerminal, @SafeDropAmount)"
         Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
            cnDatabase.Open()
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strStmt, cnDatabase)
               cmdToExecute.CommandTimeout = 30
               ' Values are passed as Object straight from the row. A DBNull column value is
               ' therefore sent as SQL NULL, which the typed overloads cannot do. A value that
               ' does not convert to the declared SqlDbType fails only at execution.
               cmdToExecute.Parameters.Add("@SafeDropGuid", System.Data.SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSafeDropGuid)
               cmdToExecute.Parameters.Add("@SafeDropDate", System.Data.SqlDbType.DateTime).Value = drRow.Item(FieldNameSafeDropDate)
               cmdToExecute.Parameters.Add("@SafeDropShiftID", System.Data.SqlDbType.BigInt).Value = drRow.Item(FieldNameSafeDropShiftID)
               cmdToExecute.Parameters.Add("@SafeDropUser", System.Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameSafeDropUser)
               cmdToExecute.Parameters.Add("@SafeDropTerminal", System.Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameSafeDropTerminal)
               cmdToExecute.Parameters.Add("@SafeDropAmount", System.Data.SqlDbType.Money).Value = drRow.Item(FieldNameSafeDropAmount)
               cmdToExecute.ExecuteNonQuery()
            End Using
            cnDatabase.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         ' Not a real error when it is this one.
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbPosSafeDrop.Insert: Error inserting record to table ""PosSafeDrop"": " & ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Inserts a record into the database using the connection provided.
   ''' </summary>
   ''' <param name="guidSafeDropGuid">
   ''' A Guid containing the value to be inserted into the field.
   ''' </param>
   ''' <param name="dtSafeDropDate">
   ''' A DateTime containing the value to be inserted into the field.
   ''' </param>
   ''' <param name="lngSafeDropShiftID">
   ''' A Int64 containing the value to be inserted into the field.
   ''' </param>
   ''' <param name="strSafeDropUser">
   ''' A String containing the value to be inserted into the field.
   ''' </param>
   ''' <param name="strSafeDropTerminal">
   ''' A String containing the value to be inserted into the field.
   ''' </param>
   ''' <param name="decSafeDropAmount">
   ''' A Decimal containing the value to be inserted into the field.
   ''' </param>
   Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal guidSafeDropGuid As System.Guid, _
                            ByVal dtSafeDropDate As System.DateTime, _
                            ByVal lngSafeDropShiftID As Int64, _
                            ByVal strSafeDropUser As String, _
                            ByVal strSafeDropTerminal As String, _
                            ByVal decSafeDropAmount As Decimal)
      ' The caller owns scConnection. It must already be open, and this method neither opens nor
      ' closes it.
      Try
         Const strStmt As String = "INSERT INTO [PosSafeDrop] " & _
            "([SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]) " & _
            "VALUES (@SafeDropGuid, @SafeDropDate, @SafeDropShiftID, @SafeDropUser, @SafeDropTerminal, @SafeDropAmount)"
         ' If a transaction is pending on scConnection, SqlClient refuses a command that does not
         ' carry it. Use the transaction overload in that case.
         Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strStmt, scConnection)
            cmdToExecute.CommandTimeout = 30
            cmdToExecute.Parameters.Add("@SafeDropGuid", System.Data.SqlDbType.UniqueIdentifier).Value = guidSafeDropGuid
            cmdToExecute.Parameters.Add("@SafeDropDate", System.Data.SqlDbType.DateTime).Value = dtSafeDropDate
            cmdToExecute.Parameters.Add("@SafeDropShiftID", System.Data.SqlDbType.BigInt).Value = lngSafeDropShiftID
            cmdToExecute.Parameters.Add("@SafeDropUser", System.Data.SqlDbType.VarChar).Value = strSafeDropUser
            cmdToExecute.Parameters.Add("@SafeDropTerminal", System.Data.SqlDbType.VarChar).Value = strSafeDropTerminal
            cmdToExecute.Parameters.Add("@SafeDropAmount", System.Data.SqlDbType.Money).Value = decSafeDropAmount
            ' Only the command is disposed here; the connection stays open for the caller.
            cmdToExecute.ExecuteNonQuery()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         ' Not a real error when it is this one.
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbPosSafeDrop.Insert: Error inserting record to table ""PosSafeDrop"": " & ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Inserts records into the database using the connection and data row provided.
   ''' Uses the primary key values in the DataRow if present.
   ''' Column names are defined by constants in the clsDbPosSafeDrop class.
   ''' </summary>
   ''' <param name="drRow">The clsDbPosSafeDrop.clsDrPosSafeDrop DataRow containing the record values.</param>
   Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal drRow As clsDbPosSafeDrop.clsDrPosSafeDrop)
      ' As with the connection overload of Insert, scConnection must be open, stays open, and must
      ' have no pending transaction.
      Try
         Const strStmt As String = "INSERT INTO [PosSafeDrop] " & _
            "([SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]) " & _
            "VALUES (@SafeDropGuid, @SafeDropDate, @SafeDropShiftID, @SafeDropUser, @SafeDropTerminal, @SafeDropAmount)"
         Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strStmt, scConnection)
            cmdToExecute.CommandTimeout = 30
            ' A DBNull in the row is sent as NULL, as in the other row-based overloads.
            cmdToExecute.Parameters.Add("@SafeDropGuid", System.Data.SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSafeDropGuid)
            cmdToExecute.Parameters.Add("@SafeDropDate", System.Data.SqlDbType.DateTime).Value = drRow.Item(FieldNameSafeDropDate)
            cmdToExecute.Parameters.Add("@SafeDropShiftID", System.Data.SqlDbType.BigInt).Value = drRow.Item(FieldNameSafeDropShiftID)
            cmdToExecute.Parameters.Add("@SafeDropUser", System.Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameSafeDropUser)
            cmdToExecute.Parameters.Add("@SafeDropTerminal", System.Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameSafeDropTerminal)
            cmdToExecute.Parameters.Add("@SafeDropAmount", System.Data.SqlDbType.Money).Value = drRow.Item(FieldNameSafeDropAmount)
            cmdToExecute.ExecuteNonQuery()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         ' Not a real error when it is this one.
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbPosSafeDrop.Insert: Error inserting record to table ""PosSafeDrop"": " & ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Inserts a record into the database using the connection and transaction provided.
   ''' </summary>
   ''' <param name="guidSafeDropGuid">
   ''' A Guid containing the value to be inserted into the field.
   ''' </param>
   ''' <param name="dtSafeDropDate">
   ''' A DateTime containing the value to be inserted into the field.
   ''' </param>
   ''' <param name="lngSafeDropShiftID">
   ''' A Int64 containing the value to be inserted into the field.
   ''' </param>
   ''' <param name="strSafeDropUser">
   ''' A String containing the value to be inserted into the field.
   ''' </param>
   ''' <param name="strSafeDropTerminal">
   ''' A String containing the value to be inserted into the field.
   ''' </param>
   ''' <param name="decSafeDropAmount">
   ''' A Decimal containing the value to be inserted into the field.
   ''' </param>
   Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal stTransaction As SqlClient.SqlTransaction, _
                            ByVal guidSafeDropGuid As System.Guid, _
                            ByVal dtSafeDropDate As System.DateTime, _
                            ByVal lngSafeDropShiftID As Int64, _
                            ByVal strSafeDropUser As String, _
                            ByVal strSafeDropTerminal As String, _
                            ByVal decSafeDropAmount As Decimal)
      ' Nothing is committed or rolled back here, so the caller decides whether this insert
      ' persists.
      Try
         Const strStmt As String = "INSERT INTO [PosSafeDrop] " & _
            "([SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]) " & _
            "VALUES (@SafeDropGuid, @SafeDropDate, @SafeDropShiftID, @SafeDropUser, @SafeDropTerminal, @SafeDropAmount)"
         ' stTransaction must belong to scConnection, or SqlClient throws before the insert runs.
         Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strStmt, scConnection, stTransaction)
            cmdToExecute.CommandTimeout = 30
            cmdToExecute.Parameters.Add("@SafeDropGuid", System.Data.SqlDbType.UniqueIdentifier).Value = guidSafeDropGuid
            cmdToExecute.Parameters.Add("@SafeDropDate", System.Data.SqlDbType.DateTime).Value = dtSafeDropDate
            cmdToExecute.Parameters.Add("@SafeDropShiftID", System.Data.SqlDbType.BigInt).Value = lngSafeDropShiftID
            cmdToExecute.Parameters.Add("@SafeDropUser", System.Data.SqlDbType.VarChar).Value = strSafeDropUser
            cmdToExecute.Parameters.Add("@SafeDropTerminal", System.Data.SqlDbType.VarChar).Value = strSafeDropTerminal
            cmdToExecute.Parameters.Add("@SafeDropAmount", System.Data.SqlDbType.Money).Value = decSafeDropAmount
            cmdToExecute.ExecuteNonQuery()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         ' Not a real error when it is this one.
         Throw
      Catch ex As Exception
         ' After a failure the transaction is left as it was, and rolling it back is up to the
         ' caller.
         Throw New ApplicationException("clsDbPosSafeDrop.Insert: Error inserting record to table ""PosSafeDrop"": " & ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Inserts records into the database using the connection, transaction and data row provided.
   ''' Uses the primary key values in the DataRow if present.
   ''' Column names are defined by constants in the clsDbPosSafeDrop class.
   ''' </summary>
   ''' <param name="drRow">The clsDbPosSafeDrop.clsDrPosSafeDrop DataRow containing the record values.</param>
   Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                      ByVal drRow As clsDbPosSafeDrop.clsDrPosSafeDrop)
      Try
         Const strStmt As String = "INSERT INTO [PosSafeDrop] " & _
            "([SafeDropGuid], [SafeDropDate], [SafeDropShiftID], [SafeDropUser], [SafeDropTerminal], [SafeDropAmount]) " & _
            "VALUES (@SafeDropGuid, @SafeDropDate, @SafeDropShiftID, @SafeDropUser, @SafeDropTerminal, @SafeDropAmount)"
         ' The same connection and transaction rules apply as for the transaction overload of
         ' Insert.
         Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strStmt, scConnection, stTransaction)
            cmdToExecute.CommandTimeout = 30
            cmdToExecute.Parameters.Add("@SafeDropGuid", System.Data.SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSafeDropGuid)
            cmdToExecute.Parameters.Add("@SafeDropDate", System.Data.SqlDbType.DateTime).Value = drRow.Item(FieldNameSafeDropDate)
            cmdToExecute.Parameters.Add("@SafeDropShiftID", System.Data.SqlDbType.BigInt).Value = drRow.Item(FieldNameSafeDropShiftID)
            cmdToExecute.Parameters.Add("@SafeDropUser", System.Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameSafeDropUser)
            cmdToExecute.Parameters.Add("@SafeDropTerminal", System.Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameSafeDropTerminal)
            cmdToExecute.Parameters.Add("@SafeDropAmount", System.Data.SqlDbType.Money).Value = drRow.Item(FieldNameSafeDropAmount)
            cmdToExecute.ExecuteNonQuery()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         ' Not a real error when it is this one.
         Throw
      Catch ex As Exception
         ' The caller's transaction is not touched on failure.
         Throw New ApplicationException("clsDbPosSafeDrop.Insert: Error inserting record to table ""PosSafeDrop"": " & ex.Message, ex)
      End Try
   End Sub

#End Region

#Region "Update"

   ''' <summary>
   ''' Updates a record in the database.
   ''' </summary>
   ''' <param name="guidSafeDropGuid">Used in the WHERE clause to identify the correct record.</param>
   ''' <param name="dtSafeDropDate">
   ''' A DateTime containing the new value for the field.
   ''' </param>
   ''' <param name="lngSafeDropShiftID">
   ''' A Int64 containing the new value for the field.
   ''' </param>
   ''' <param name="strSafeDropUser">
   ''' A String containing the new value for the field.
   ''' </param>
   ''' <param name="strSafeDropTerminal">
   ''' A String containing the new value for the field.
   ''' </param>
   ''' <param name="decSafeDropAmount">
   ''' A Decimal containing the new value for the field.
   ''' </param>
   Friend Shared Sub Update(ByVal guidSafeDropGuid As System.Guid, _
                            ByVal dtSafeDropDate As System.DateTime, _
                            ByVal lngSafeDropShiftID As Int64, _
                            ByVal strSafeDropUser As String, _
                            ByVal strSafeDropTerminal As String, _
                            ByVal decSafeDropAmount As Decimal)
      Try
         ' The key appears only in the WHERE clause, so no overload can change a record's
         ' SafeDropGuid.
         Const strStmt As String = "UPDATE [PosSafeDrop] SET " & _
            "[SafeDropDate] = @SafeDropDate, " & _
            "[SafeDropShiftID] = @SafeDropShiftID, " & _
            "[SafeDropUser] = @SafeDropUser, " & _
            "[SafeDropTerminal] = @SafeDropTerminal, " & _
            "[SafeDropAmount] = @SafeDropAmount " & _
            "WHERE [SafeDropGuid] = @SafeDropGuid"
         Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
            cnDatabase.Open()
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strStmt, cnDatabase)
               cmdToExecute.CommandTimeout = 30
               cmdToExecute.Parameters.Add("@SafeDropGuid", System.Data.SqlDbType.UniqueIdentifier).Value = guidSafeDropGuid
               cmdToExecute.Parameters.Add("@SafeDropDate", System.Data.SqlDbType.DateTime).Value = dtSafeDropDate
               cmdToExecute.Parameters.Add("@SafeDropShiftID", System.Data.SqlDbType.BigInt).Value = lngSafeDropShiftID
               cmdToExecute.Parameters.Add("@SafeDropUser", System.Data.SqlDbType.VarChar).Value = strSafeDropUser
               cmdToExecute.Parameters.Add("@SafeDropTerminal", System.Data.SqlDbType.VarChar).Value = strSafeDropTerminal
               cmdToExecute.Parameters.Add("@SafeDropAmount", System.Data.SqlDbType.Money).Value = decSafeDropAmount
               ' If no row has this SafeDropGuid, nothing changes and no error is raised, because
               ' the affected-row count is discarded.
               cmdToExecute.ExecuteNonQuery()
            End Using
            ' End Using also closes the connection if ExecuteNonQuery throws.
            cnDatabase.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         ' Not a real error when it is this one.
         Throw
      Catch ex As Exception
         ' Callers should catch ApplicationException and read InnerException for the SqlException.
         Throw New ApplicationException("clsDbPosSafeDrop.Update: Error updating record in table ""PosSafeDrop"": " & ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Updates values for a single row in the database.
   ''' Column names are defined by constants in the clsDbPosSafeDrop class.
   ''' </summary>
   ''' <param name="drRow">The clsDbPosSafeDrop.clsDrPosSafeDrop DataRow containing the values to be updated.</param>
   ''' <remarks>Assumes the primary key and any foreign keys are present in the DataRow.</remarks>
   Friend Shared Sub Update(ByVal drRow As clsDbPosSafeDrop.clsDrPosSafeDrop)
      Try
         Const strStmt As String = "UPDATE [PosSafeDrop] SET " & _
            "[SafeDropDate] = @SafeDropDate, " & _
            "[SafeDropShiftID] = @SafeDropShiftID, " & _
            "[SafeDropUser] = @SafeDropUser, " & _
            "[SafeDropTerminal] = @SafeDropTerminal, " & _
            "[SafeDropAmount] = @SafeDropAmount " & _
            "WHERE [SafeDropGuid] = @SafeDropGuid"
         Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
            cnDatabase.Open()
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strStmt, cnDatabase)
               cmdToExecute.CommandTimeout = 30
               ' A DBNull key in the row matches no record, since "= NULL" is never true. The
               ' update then silently does nothing.
               cmdToExecute.Parameters.Add("@SafeDropGuid", System.Data.SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSafeDropGuid)
               cmdToExecute.Parameters.Add("@SafeDropDate", System.Data.SqlDbType.DateTime).Value = drRow.Item(FieldNameSafeDropDate)
               cmdToExecute.Parameters.Add("@SafeDropShiftID", System.Data.SqlDbType.BigInt).Value = drRow.Item(FieldNameSafeDropShiftID)
               cmdToExecute.Parameters.Add("@SafeDropUser", System.Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameSafeDropUser)
               cmdToExecute.Parameters.Add("@SafeDropTerminal", System.Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameSafeDropTerminal)
               cmdToExecute.Parameters.Add("@SafeDropAmount", System.Data.SqlDbType.Money).Value = drRow.Item(FieldNameSafeDropAmount)
               ' A zero affected-row count is not reported, just as in the value overload.
               cmdToExecute.ExecuteNonQuery()
            End Using
            cnDatabase.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         ' Not a real error when it is this one.
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbPosSafeDrop.Update: Error updating record in table ""PosSafeDrop"": " & ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Deprecated. Use clsTable.Update(ByVal drRow As clsTable.clsDataRow, ByVal ParamArray asParams() As System.Data.SqlClient.SqlParameter)
   ''' </summary>
   ''' <param name="guidSafeDropGuid">Used in the WHERE clause to identify the correct record.</param>
   ''' <param name="aspParams">Array containing the SqlParameters to be used in the update.</param>
   ''' <remarks>
   ''' Receives an array of parameters to be updated. Parameters must be named with a leading '@' and be in
   ''' the same order as the parent table. This method is best used for updates where only one or two values
   ''' are changing.
   ''' </remarks>
   Friend Shared Sub Update(ByVal guidSafeDropGuid As System.Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
      ' The SET list is built from whatever parameters are passed, so only those columns change.
      Const strUpdateBase As String = "UPDATE [PosSafeDrop] SET "
      Dim astrSetClauses As New List(Of String)
      Try
         For Each pParam As SqlClient.SqlParameter In aspParams
            ' This throw lands in the Catch below. The caller therefore sees this message nested
            ' inside an ApplicationException with the Update prefix.
            If Not pParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
            ' The column name is the parameter name without its leading '@'. For example,
            ' "@SafeDropAmount" gives "[SafeDropAmount] = @SafeDropAmount". A name with no
            ' matching column fails on the server.
            astrSetClauses.Add("[" & pParam.ParameterName.TrimStart("@"c) & "] = " & pParam.ParameterName)
         Next
         ' With no parameters the SET list is empty and leaves "SET  WHERE", which the server
         ' rejects. A parameter named "@SafeDropGuid" would clash with the key parameter added
         ' below.
         Dim strStmt As String = strUpdateBase & String.Join(", ", astrSetClauses.ToArray()) & " WHERE [SafeDropGuid] = @SafeDropGuid"
         Using cnDatabase As New SqlClient.SqlConnection(Connection.PcsConnectionString)
            cnDatabase.Open()
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strStmt, cnDatabase)
               cmdToExecute.CommandTimeout = 30
               ' The key parameter is added first. The WHERE clause always filters on this value.
               cmdToExecute.Parameters.Add("@SafeDropGuid", System.Data.SqlDbType.UniqueIdentifier).Value = guidSafeDropGuid
               ' A SqlParameter can belong to only one parameter collection, so each call needs
               ' fresh parameter objects. Passing one that was already added to another command
               ' throws here. Because binding is by name, the order of aspParams only decides the
               ' order of the SET list.
               cmdToExecute.Parameters.AddRange(aspParams)
               ' As with the other updates, a missing key changes nothing and raises no error.
               cmdToExecute.ExecuteNonQuery()
            End Using
            cnDatabase.Close()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         ' Not a real error when it is this one.
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbPosSafeDrop.Update: Error updating record in table ""PosSafeDrop"": " & ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Updates a record in the database using the connection provided.
   ''' </summary>
   ''' <param name="guidSafeDropGuid">Used in the WHERE clause to identify the correct record.</param>
   ''' <param name="dtSafeDropDate">
   ''' A DateTime containing the new value for the field.
   ''' </param>
   ''' <param name="lngSafeDropShiftID">
   ''' A Int64 containing the new value for the field.
   ''' </param>
   ''' <param name="strSafeDropUser">
   ''' A String containing the new value for the field.
   ''' </param>
   ''' <param name="strSafeDropTerminal">
   ''' A String containing the new value for the field.
   ''' </param>
   ''' <param name="decSafeDropAmount">
   ''' A Decimal containing the new value for the field.
   ''' </param>
   Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal guidSafeDropGuid As System.Guid, _
                            ByVal dtSafeDropDate As System.DateTime, _
                            ByVal lngSafeDropShiftID As Int64, _
                            ByVal strSafeDropUser As String, _
                            ByVal strSafeDropTerminal As String, _
                            ByVal decSafeDropAmount As Decimal)
      ' The caller owns scConnection. It must be open, stays open, and must have no pending
      ' transaction.
      Try
         Const strStmt As String = "UPDATE [PosSafeDrop] SET " & _
            "[SafeDropDate] = @SafeDropDate, " & _
            "[SafeDropShiftID] = @SafeDropShiftID, " & _
            "[SafeDropUser] = @SafeDropUser, " & _
            "[SafeDropTerminal] = @SafeDropTerminal, " & _
            "[SafeDropAmount] = @SafeDropAmount " & _
            "WHERE [SafeDropGuid] = @SafeDropGuid"
         Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strStmt, scConnection)
            cmdToExecute.CommandTimeout = 30
            cmdToExecute.Parameters.Add("@SafeDropGuid", System.Data.SqlDbType.UniqueIdentifier).Value = guidSafeDropGuid
            cmdToExecute.Parameters.Add("@SafeDropDate", System.Data.SqlDbType.DateTime).Value = dtSafeDropDate
            cmdToExecute.Parameters.Add("@SafeDropShiftID", System.Data.SqlDbType.BigInt).Value = lngSafeDropShiftID
            cmdToExecute.Parameters.Add("@SafeDropUser", System.Data.SqlDbType.VarChar).Value = strSafeDropUser
            cmdToExecute.Parameters.Add("@SafeDropTerminal", System.Data.SqlDbType.VarChar).Value = strSafeDropTerminal
            cmdToExecute.Parameters.Add("@SafeDropAmount", System.Data.SqlDbType.Money).Value = decSafeDropAmount
            ' The affected-row count is discarded, so an unknown key passes without error.
            cmdToExecute.ExecuteNonQuery()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         ' Not a real error when it is this one.
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbPosSafeDrop.Update: Error updating record in table ""PosSafeDrop"": " & ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Updates values for a single row in the database using the connection provided.
   ''' Column names are defined by constants in the clsDbPosSafeDrop class.
   ''' </summary>
   ''' <param name="drRow">The clsDbPosSafeDrop.clsDrPosSafeDrop DataRow containing the values to be updated.</param>
   ''' <remarks>Assumes the primary key and any foreign keys are present in the DataRow.</remarks>
   Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal drRow As clsDbPosSafeDrop.clsDrPosSafeDrop)
      ' The same connection rules apply as for the connection overload above.
      Try
         Const strStmt As String = "UPDATE [PosSafeDrop] SET " & _
            "[SafeDropDate] = @SafeDropDate, " & _
            "[SafeDropShiftID] = @SafeDropShiftID, " & _
            "[SafeDropUser] = @SafeDropUser, " & _
            "[SafeDropTerminal] = @SafeDropTerminal, " & _
            "[SafeDropAmount] = @SafeDropAmount " & _
            "WHERE [SafeDropGuid] = @SafeDropGuid"
         Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strStmt, scConnection)
            cmdToExecute.CommandTimeout = 30
            ' A DBNull key matches no record, and the call then succeeds without changing
            ' anything.
            cmdToExecute.Parameters.Add("@SafeDropGuid", System.Data.SqlDbType.UniqueIdentifier).Value = drRow.Item(FieldNameSafeDropGuid)
            cmdToExecute.Parameters.Add("@SafeDropDate", System.Data.SqlDbType.DateTime).Value = drRow.Item(FieldNameSafeDropDate)
            cmdToExecute.Parameters.Add("@SafeDropShiftID", System.Data.SqlDbType.BigInt).Value = drRow.Item(FieldNameSafeDropShiftID)
            cmdToExecute.Parameters.Add("@SafeDropUser", System.Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameSafeDropUser)
            cmdToExecute.Parameters.Add("@SafeDropTerminal", System.Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameSafeDropTerminal)
            cmdToExecute.Parameters.Add("@SafeDropAmount", System.Data.SqlDbType.Money).Value = drRow.Item(FieldNameSafeDropAmount)
            cmdToExecute.ExecuteNonQuery()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         ' Not a real error when it is this one.
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbPosSafeDrop.Update: Error updating record in table ""PosSafeDrop"": " & ex.Message, ex)
      End Try
   End Sub

   ''' <summary>
   ''' Deprecated. Use clsTable.Update(ByVal drRow As clsTable.clsDataRow, ByVal ParamArray asParams() As System.Data.SqlClient.SqlParameter)
   ''' </summary>
   ''' <param name="guidSafeDropGuid">Used in the WHERE clause to identify the correct record.</param>
   ''' <param name="aspParams">Array containing the SqlParameters to be used in the update.</param>
   ''' <remarks>
   ''' Receives an array of parameters to be updated. Parameters must be named with a leading '@' and be in
   ''' the same order as the parent table. This method is best used for updates where only one or two values
   ''' are changing.
   ''' </remarks>
   Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal guidSafeDropGuid As System.Guid, _
                            ByVal ParamArray aspParams() As SqlClient.SqlParameter)
      ' The statement is built the same way as in the overload that opens its own connection.
      Const strUpdateBase As String = "UPDATE [PosSafeDrop] SET "
      Dim astrSetClauses As New List(Of String)
      Try
         For Each pParam As SqlClient.SqlParameter In aspParams
            ' The throw is caught below and rewrapped with the Update prefix.
            If Not pParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
            ' The column name is taken from the parameter name minus the '@'. Each name must match
            ' a column in PosSafeDrop.
            astrSetClauses.Add("[" & pParam.ParameterName.TrimStart("@"c) & "] = " & pParam.ParameterName)
         Next
         ' An empty aspParams gives an empty SET list, which the server rejects. A parameter named
         ' "@SafeDropGuid" clashes with the key parameter.
         Dim strStmt As String = strUpdateBase & String.Join(", ", astrSetClauses.ToArray()) & " WHERE [SafeDropGuid] = @SafeDropGuid"
         ' The command runs on the caller's open connection with no transaction, so it fails if
         ' one is pending on scConnection.
         Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strStmt, scConnection)
            cmdToExecute.CommandTimeout = 30
            cmdToExecute.Parameters.Add("@SafeDropGuid", System.Data.SqlDbType.UniqueIdentifier).Value = guidSafeDropGuid
            ' Each SqlParameter can sit in only one collection, so parameter objects cannot be
            ' shared with another command.
            cmdToExecute.Parameters.AddRange(aspParams)
            cmdToExecute.ExecuteNonQuery()
         End Using
      Catch ex As System.Threading.ThreadAbortException
         ' Not a real error when it is this one.
         Throw
      Catch ex As Exception
         Throw New ApplicationException("clsDbPosSafeDrop.Update: Error updating record in table ""PosSafeDrop"": " & ex.Message, ex)
      End Try
   End Sub

#End Region

#End Region

End Class
