' Inserts rows into the SQL Server Returns table, either from separate argument values or from a
' clsRalbetoDrReturns row read through the FieldName constants. Each of the four insert kinds
' comes in two forms. One form opens and closes its own connection from
' modGlobals.Connection.RalbetoConnectionString. The other runs on a connection the caller passes
' in and leaves it open. Auto-key forms let the server assign ReturnID and read it back with
' SELECT @@Identity on the same connection, while manual-key forms write a caller-chosen ReturnID.
' Every failure except a thread abort is rethrown as an ApplicationException that wraps the
' original.
Option Explicit On
Partial Friend NotInheritable Class clsRalbetoDbReturns
	''' <summary>
	''' Each column has a name constant and a SqlDbType constant. The row-based inserts index drRow
	''' by these names. The parameter types below are written as literals that match these
	''' constants, so a column type change must be made in both places.
	''' </summary>
	Public Const FieldNameReturnID As String = "ReturnID"
	Public Const FieldTypeReturnID As SqlDbType = SqlDbType.Int
	Public Const FieldNameVehicleID As String = "VehicleID"
	Public Const FieldTypeVehicleID As SqlDbType = SqlDbType.Int
	Public Const FieldNameEmployeeID As String = "EmployeeID"
	Public Const FieldTypeEmployeeID As SqlDbType = SqlDbType.Int
	Public Const FieldNameInvoiceNo As String = "InvoiceNo"
	Public Const FieldTypeInvoiceNo As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameTimeStamp As String = "TimeStamp"
	Public Const FieldTypeTimeStamp As SqlDbType = SqlDbType.DateTime
	Public Const FieldNameCartonCount As String = "CartonCount"
	Public Const FieldTypeCartonCount As SqlDbType = SqlDbType.Int
	Public Const FieldNameHookCount As String = "HookCount"
	Public Const FieldTypeHookCount As SqlDbType = SqlDbType.Int
	Public Const FieldNameNotes As String = "Notes"
	Public Const FieldTypeNotes As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameEmailed As String = "Emailed"
	Public Const FieldTypeEmailed As SqlDbType = SqlDbType.Bit
	Public Const FieldNameFailureReason As String = "FailureReason"
	Public Const FieldTypeFailureReason As SqlDbType = SqlDbType.VarChar
	Public Const FieldNameCompanyName As String = "CompanyName"
	Public Const FieldTypeCompanyName As SqlDbType = SqlDbType.VarChar
	''' <summary>
	''' Inserts one row whose key is assigned by the server and returns that key. It opens its own
	''' connection, so it cannot take part in a caller's transaction; the overload that takes
	''' scConnection covers that case.
	''' </summary>
	Friend Shared Function Insert(ByVal intVehicleID As Integer, ByVal intEmployeeID As Integer, ByVal strInvoiceNo As String, ByVal dtTimeStamp As Date, ByVal intCartonCount As Integer, ByVal intHookCount As Integer, ByVal strNotes As String, ByVal blnEmailed As Boolean, ByVal strFailureReason As String, ByVal strCompanyName As String) As Integer
		Try
			Dim strSql_Insert As String
			' ReturnID is left out of the column list so the identity column fills it. Values
			' travel as named parameters, never as text joined into the SQL.
			strSql_Insert = "INSERT INTO [Returns] ([VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName]) VALUES (@VehicleID, @EmployeeID, @InvoiceNo, @TimeStamp, @CartonCount, @HookCount, @Notes, @Emailed, @FailureReason, @CompanyName)"

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				' The connection is opened once and shared by the insert and the identity query,
				' which is required for @@Identity to see this insert.
				scConnection.Open()
				Using cmdInsert As New SqlClient.SqlCommand(strSql_Insert, scConnection)
					' Each command may run for at most 15 seconds, half the SqlCommand default. A
					' timeout raises an exception that the general catch below wraps.
					cmdInsert.CommandTimeout = 15
					cmdInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
					cmdInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
					' strInvoiceNo and strNotes are passed exactly as given; only FailureReason
					' and CompanyName get an explicit Nothing-to-DBNull mapping.
					cmdInsert.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = strInvoiceNo
					cmdInsert.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = dtTimeStamp
					cmdInsert.Parameters.Add("@CartonCount", SqlDbType.Int).Value = intCartonCount
					cmdInsert.Parameters.Add("@HookCount", SqlDbType.Int).Value = intHookCount
					cmdInsert.Parameters.Add("@Notes", SqlDbType.VarChar).Value = strNotes
					cmdInsert.Parameters.Add("@Emailed", SqlDbType.Bit).Value = blnEmailed
					' A Nothing reason is sent as DBNull.Value, so the column is stored as SQL
					' NULL rather than the parameter being treated as missing.
					If strFailureReason Is Nothing Then
						cmdInsert.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = strFailureReason
					End If
					If strCompanyName Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
					End If
					' The affected-row count is not checked; a failed insert surfaces only as an
					' exception.
					cmdInsert.ExecuteNonQuery()
				End Using

				' @@Identity is scoped to the session, so it must run on this same open connection
				' after the insert. It reports the last identity made in the session in any scope,
				' which includes one produced by a trigger that the insert fires.
				Using cmdNewID As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
					cmdNewID.CommandTimeout = 15
					' The server returns the identity as a numeric value, and CInt narrows it. For
					' example, if the server assigns 57, ExecuteScalar yields 57 and the function
					' returns the Integer 57.
					Insert = CInt(cmdNewID.ExecuteScalar())
				End Using
				' The Using block also disposes the connection, so it is released even when an
				' exception skips this line.
				scConnection.Close()
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			' Kept ahead of the general catch so a thread abort keeps its own type instead of
			' being wrapped in an ApplicationException.
			Throw
		Catch ex As Exception
			' The prefix names the method and table, and the original exception is kept as
			' InnerException for diagnosis.
			Throw New ApplicationException("clsRalbetoDbReturns.Insert: Error inserting record to table ""Returns"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Inserts a row with a ReturnID chosen by the caller on its own connection. It returns nothing
	''' because the key is already known.
	''' </summary>
	Friend Shared Sub Insert(ByVal intReturnID As Integer, ByVal intVehicleID As Integer, ByVal intEmployeeID As Integer, ByVal strInvoiceNo As String, ByVal dtTimeStamp As Date, ByVal intCartonCount As Integer, ByVal intHookCount As Integer, ByVal strNotes As String, ByVal blnEmailed As Boolean, ByVal strFailureReason As String, ByVal strCompanyName As String)
		Try
			Dim strSql_Insert As String
			' SET IDENTITY_INSERT ON, the INSERT and OFF are sent as one batch, so the setting
			' applies in the same session as the INSERT and is switched off again when the INSERT
			' succeeds. SQL Server allows only one table per session to have IDENTITY_INSERT on at
			' a time.
			strSql_Insert = "SET IDENTITY_INSERT [Returns] ON; INSERT INTO [Returns] ([ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName]) VALUES (@ReturnID, @VehicleID, @EmployeeID, @InvoiceNo, @TimeStamp, @CartonCount, @HookCount, @Notes, @Emailed, @FailureReason, @CompanyName); SET IDENTITY_INSERT [Returns] OFF"

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdInsert As New SqlClient.SqlCommand(strSql_Insert, scConnection)
					cmdInsert.CommandTimeout = 15
					' The caller's ReturnID is written as-is into the identity column; no identity
					' is read back afterwards.
					cmdInsert.Parameters.Add("@ReturnID", SqlDbType.Int).Value = intReturnID
					cmdInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
					cmdInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
					cmdInsert.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = strInvoiceNo
					cmdInsert.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = dtTimeStamp
					cmdInsert.Parameters.Add("@CartonCount", SqlDbType.Int).Value = intCartonCount
					cmdInsert.Parameters.Add("@HookCount", SqlDbType.Int).Value = intHookCount
					cmdInsert.Parameters.Add("@Notes", SqlDbType.VarChar).Value = strNotes
					cmdInsert.Parameters.Add("@Emailed", SqlDbType.Bit).Value = blnEmailed
					If strFailureReason Is Nothing Then
						cmdInsert.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = strFailureReason
					End If
					If strCompanyName Is Nothing Then
						cmdInsert.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = DBNull.Value
					Else
						cmdInsert.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
					End If
					cmdInsert.ExecuteNonQuery()
				End Using

				' As in the other forms, the enclosing Using disposes the connection on both
				' success and failure.
				scConnection.Close()
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturns.Insert: Error inserting record to table ""Returns"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Reads every column except ReturnID from drRow through the name constants, inserts them, then
	''' writes the server-assigned key back into the same row.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDrReturns)
		Try
			Dim strSql_Insert As String
			strSql_Insert = "INSERT INTO [Returns] ([VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName]) VALUES (@VehicleID, @EmployeeID, @InvoiceNo, @TimeStamp, @CartonCount, @HookCount, @Notes, @Emailed, @FailureReason, @CompanyName)"

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()

				Using cmdInsert As New SqlClient.SqlCommand(strSql_Insert, scConnection)
					cmdInsert.CommandTimeout = 15
					' Row values go in unchanged, with no Nothing check, so whatever the row holds
					' for a column, DBNull included, is what the server receives.
					cmdInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
					cmdInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
					cmdInsert.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = drRow(FieldNameInvoiceNo)
					cmdInsert.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = drRow(FieldNameTimeStamp)
					cmdInsert.Parameters.Add("@CartonCount", SqlDbType.Int).Value = drRow(FieldNameCartonCount)
					cmdInsert.Parameters.Add("@HookCount", SqlDbType.Int).Value = drRow(FieldNameHookCount)
					cmdInsert.Parameters.Add("@Notes", SqlDbType.VarChar).Value = drRow(FieldNameNotes)
					cmdInsert.Parameters.Add("@Emailed", SqlDbType.Bit).Value = drRow(FieldNameEmailed)
					cmdInsert.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = drRow(FieldNameFailureReason)
					cmdInsert.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)
					cmdInsert.ExecuteNonQuery()
				End Using

				' Runs on the connection that performed the insert; on a fresh connection
				' @@Identity would not see this insert.
				Using cmdNewID As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
					cmdNewID.CommandTimeout = 15
					' The raw scalar is stored without CInt, unlike Insert, so any conversion to
					' the row's column type happens inside the row's indexer.
					drRow(FieldNameReturnID) = cmdNewID.ExecuteScalar()
				End Using
				scConnection.Close()
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturns.InsertAutoKeys: Error inserting record to table ""Returns"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Inserts drRow including its own ReturnID on a private connection, using the same
	''' IDENTITY_INSERT batch as the manual Insert overload.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrReturns)
		Try

			Dim strSql_Insert As String
			strSql_Insert = "SET IDENTITY_INSERT [Returns] ON; INSERT INTO [Returns] ([ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName]) VALUES (@ReturnID, @VehicleID, @EmployeeID, @InvoiceNo, @TimeStamp, @CartonCount, @HookCount, @Notes, @Emailed, @FailureReason, @CompanyName); SET IDENTITY_INSERT [Returns] OFF"

			Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmdInsert As New SqlClient.SqlCommand(strSql_Insert, scConnection)
					cmdInsert.CommandTimeout = 15
					' Because the row's ReturnID is sent as an explicit key, the batch has to
					' switch IDENTITY_INSERT on around the INSERT.
					cmdInsert.Parameters.Add("@ReturnID", SqlDbType.Int).Value = drRow(FieldNameReturnID)
					cmdInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
					cmdInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
					cmdInsert.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = drRow(FieldNameInvoiceNo)
					cmdInsert.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = drRow(FieldNameTimeStamp)
					cmdInsert.Parameters.Add("@CartonCount", SqlDbType.Int).Value = drRow(FieldNameCartonCount)
					cmdInsert.Parameters.Add("@HookCount", SqlDbType.Int).Value = drRow(FieldNameHookCount)
					cmdInsert.Parameters.Add("@Notes", SqlDbType.VarChar).Value = drRow(FieldNameNotes)
					cmdInsert.Parameters.Add("@Emailed", SqlDbType.Bit).Value = drRow(FieldNameEmailed)
					cmdInsert.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = drRow(FieldNameFailureReason)
					cmdInsert.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)
					cmdInsert.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturns.Insert: Error inserting record to table ""Returns"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>
	''' Caller-connection form of the auto-key Insert. scConnection must already be open and stays
	''' open afterwards, and the caller owns it. No Transaction is assigned to either command, so
	''' the connection must not have an open BeginTransaction transaction, which SqlClient would
	''' reject.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal intVehicleID As Integer, ByVal intEmployeeID As Integer, ByVal strInvoiceNo As String, ByVal dtTimeStamp As Date, ByVal intCartonCount As Integer, ByVal intHookCount As Integer, ByVal strNotes As String, ByVal blnEmailed As Boolean, ByVal strFailureReason As String, ByVal strCompanyName As String) As Integer
		Try
			Dim strSql_Insert As String
			strSql_Insert = "INSERT INTO [Returns] ([VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName]) VALUES (@VehicleID, @EmployeeID, @InvoiceNo, @TimeStamp, @CartonCount, @HookCount, @Notes, @Emailed, @FailureReason, @CompanyName)"

			' The command text and parameter order match the own-connection overload, so a column
			' change has to be copied into all eight methods.
			Using cmdInsert As New SqlClient.SqlCommand(strSql_Insert, scConnection)
				cmdInsert.CommandTimeout = 15
				cmdInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
				cmdInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
				cmdInsert.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = strInvoiceNo
				cmdInsert.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = dtTimeStamp
				cmdInsert.Parameters.Add("@CartonCount", SqlDbType.Int).Value = intCartonCount
				cmdInsert.Parameters.Add("@HookCount", SqlDbType.Int).Value = intHookCount
				cmdInsert.Parameters.Add("@Notes", SqlDbType.VarChar).Value = strNotes
				cmdInsert.Parameters.Add("@Emailed", SqlDbType.Bit).Value = blnEmailed
				' Same NULL mapping as the own-connection form: only these two strings turn
				' Nothing into DBNull.
				If strFailureReason Is Nothing Then
					cmdInsert.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdInsert.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = strFailureReason
				End If
				If strCompanyName Is Nothing Then
					cmdInsert.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdInsert.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
				End If
				cmdInsert.ExecuteNonQuery()
			End Using

			' @@Identity depends on the session, so this query must share scConnection with the
			' insert above. Any statement the caller runs in between that creates an identity
			' would change the value returned.
			Using cmdNewID As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				cmdNewID.CommandTimeout = 15
				' Same numeric-to-Integer narrowing as the own-connection form.
				Insert = CInt(cmdNewID.ExecuteScalar())
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			' Even on failure the passed connection is not closed; cleanup stays with the caller.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturns.Insert: Error inserting record to table ""Returns"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Writes an explicit ReturnID on the caller's connection. The command text has no SET
	''' IDENTITY_INSERT, so the insert relies on IDENTITY_INSERT already being ON for Returns in
	''' that session.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal intReturnID As Integer, ByVal intVehicleID As Integer, ByVal intEmployeeID As Integer, ByVal strInvoiceNo As String, ByVal dtTimeStamp As Date, ByVal intCartonCount As Integer, ByVal intHookCount As Integer, ByVal strNotes As String, ByVal blnEmailed As Boolean, ByVal strFailureReason As String, ByVal strCompanyName As String)
		Try
			Dim strSql_Insert As String
			' Same column list as the manual batch above, but with the SET statements left out.
			strSql_Insert = "INSERT INTO [Returns] ([ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName]) VALUES (@ReturnID, @VehicleID, @EmployeeID, @InvoiceNo, @TimeStamp, @CartonCount, @HookCount, @Notes, @Emailed, @FailureReason, @CompanyName)"

			Using cmdInsert As New SqlClient.SqlCommand(strSql_Insert, scConnection)
				cmdInsert.CommandTimeout = 15
				' The explicit key goes first, in the same order as the column list.
				cmdInsert.Parameters.Add("@ReturnID", SqlDbType.Int).Value = intReturnID
				cmdInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = intVehicleID
				cmdInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = intEmployeeID
				cmdInsert.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = strInvoiceNo
				cmdInsert.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = dtTimeStamp
				cmdInsert.Parameters.Add("@CartonCount", SqlDbType.Int).Value = intCartonCount
				cmdInsert.Parameters.Add("@HookCount", SqlDbType.Int).Value = intHookCount
				cmdInsert.Parameters.Add("@Notes", SqlDbType.VarChar).Value = strNotes
				cmdInsert.Parameters.Add("@Emailed", SqlDbType.Bit).Value = blnEmailed
				If strFailureReason Is Nothing Then
					cmdInsert.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdInsert.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = strFailureReason
				End If
				If strCompanyName Is Nothing Then
					cmdInsert.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdInsert.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = strCompanyName
				End If
				' Nothing is read back, since the caller already knows the key it supplied.
				cmdInsert.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturns.Insert: Error inserting record to table ""Returns"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Row-based auto-key insert on an open connection supplied by the caller. The new key is
	''' written into drRow, and the connection is left open.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDrReturns)
		Try
			Dim strSql_Insert As String
			strSql_Insert = "INSERT INTO [Returns] ([VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName]) VALUES (@VehicleID, @EmployeeID, @InvoiceNo, @TimeStamp, @CartonCount, @HookCount, @Notes, @Emailed, @FailureReason, @CompanyName)"

			Using cmdInsert As New SqlClient.SqlCommand(strSql_Insert, scConnection)
				cmdInsert.CommandTimeout = 15
				' Row values are passed through unconverted, the same as in the own-connection
				' InsertAutoKeys.
				cmdInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
				cmdInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
				cmdInsert.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = drRow(FieldNameInvoiceNo)
				cmdInsert.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = drRow(FieldNameTimeStamp)
				cmdInsert.Parameters.Add("@CartonCount", SqlDbType.Int).Value = drRow(FieldNameCartonCount)
				cmdInsert.Parameters.Add("@HookCount", SqlDbType.Int).Value = drRow(FieldNameHookCount)
				cmdInsert.Parameters.Add("@Notes", SqlDbType.VarChar).Value = drRow(FieldNameNotes)
				cmdInsert.Parameters.Add("@Emailed", SqlDbType.Bit).Value = drRow(FieldNameEmailed)
				cmdInsert.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = drRow(FieldNameFailureReason)
				cmdInsert.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)
				cmdInsert.ExecuteNonQuery()
			End Using

			' Must use the same scConnection right after the insert so that @@Identity refers to
			' this row.
			Using cmdNewID As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				cmdNewID.CommandTimeout = 15
				' Stores the raw identity scalar in the row, letting the caller read the new key
				' from drRow.
				drRow(FieldNameReturnID) = cmdNewID.ExecuteScalar()
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbReturns.InsertAutoKeys: Error inserting record to table ""Returns"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Row-based manual-key insert on the caller's connection. As with the matching Insert
	''' overload, IDENTITY_INSERT for Returns must already be ON in that session.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDrReturns)
		Try

			Dim strSql_Insert As String
			strSql_Insert = "INSERT INTO [Returns] ([ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], [CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], [CompanyName]) VALUES (@ReturnID, @VehicleID, @EmployeeID, @InvoiceNo, @TimeStamp, @CartonCount, @HookCount, @Notes, @Emailed, @FailureReason, @CompanyName)"

			Using cmdInsert As New SqlClient.SqlCommand(strSql_Insert, scConnection)
				cmdInsert.CommandTimeout = 15
				' The row's own ReturnID is sent as the explicit key value.
				cmdInsert.Parameters.Add("@ReturnID", SqlDbType.Int).Value = drRow(FieldNameReturnID)
				cmdInsert.Parameters.Add("@VehicleID", SqlDbType.Int).Value = drRow(FieldNameVehicleID)
				cmdInsert.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
				cmdInsert.Parameters.Add("@InvoiceNo", SqlDbType.VarChar).Value = drRow(FieldNameInvoiceNo)
				cmdInsert.Parameters.Add("@TimeStamp", SqlDbType.DateTime).Value = drRow(FieldNameTimeStamp)
				cmdInsert.Parameters.Add("@CartonCount", SqlDbType.Int).Value = drRow(FieldNameCartonCount)
				cmdInsert.Parameters.Add("@HookCount", SqlDbType.Int).Value = drRow(FieldNameHookCount)
				cmdInsert.Parameters.Add("@Notes", SqlDbType.VarChar).Value = drRow(FieldNameNotes)
				cmdInsert.Parameters.Add("@Emailed", SqlDbType.Bit).Value = drRow(FieldNameEmailed)
				cmdInsert.Parameters.Add("@FailureReason", SqlDbType.VarChar).Value = drRow(FieldNameFailureReason)
				cmdInsert.Parameters.Add("@CompanyName", SqlDbType.VarChar).Value = drRow(FieldNameCompanyName)
				' The row is not changed here, because its key was supplied rather than generated.
				cmdInsert.ExecuteNonQuery()
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Failures are wrapped the same way as elsewhere, and the caller's connection is left
			' in whatever state the failed command left it.
			Throw New ApplicationException("clsRalbetoDbReturns.Insert: Error inserting record to table ""Returns"": " & ex.Message, ex)
		End Try
	End Sub

End Class
