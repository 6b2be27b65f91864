' Writes rows into the PosTillCounts table on SQL Server, and updates one row by its TillCountID
' key. Each insert comes in two kinds. One lets the database assign TillCountID and reads it back
' with SELECT @@Identity on the same connection; the other writes a TillCountID the caller
' chooses. Both kinds are repeated for three connection modes: a private connection opened from
' Connection.PcsConnectionString, a caller's open connection, and a caller's connection together
' with its transaction. Values arrive either as separate arguments or from a clsDrPosTillCounts
' row, read by column name through the FieldName constants, and every failure except a thread
' abort is rethrown as an ApplicationException wrapping the original.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosTillCounts
	''' <summary>
	''' Column names and SQL types of PosTillCounts. The FieldName constants are the keys the
	''' row-based methods use to read and write clsDrPosTillCounts values, so each one must match
	''' the table's real column name.
	''' </summary>
	Public Const FieldNameTillCountID As String = "TillCountID"
	Public Const FieldTypeTillCountID As SqlDbType = SqlDbType.Int
	Public Const FieldNamefldSalesShiftID As String = "fldSalesShiftID"
	Public Const FieldTypefldSalesShiftID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNameDenominationID As String = "DenominationID"
	Public Const FieldTypeDenominationID As SqlDbType = SqlDbType.Int
	Public Const FieldNameCount As String = "Count"
	Public Const FieldTypeCount As SqlDbType = SqlDbType.Int
	Public Const FieldNameValue As String = "Value"
	Public Const FieldTypeValue As SqlDbType = SqlDbType.Decimal
	Public Const FieldNameTotalValue As String = "TotalValue"
	Public Const FieldTypeTotalValue As SqlDbType = SqlDbType.Decimal

	Friend Shared Function Insert(ByVal lngfldSalesShiftID As Long, ByVal intDenominationID As Integer, ByVal intCount As Integer, ByVal decValue As Decimal, ByVal decTotalValue As Decimal) As Integer
		Try
			' TillCountID is left out of the column list so SQL Server assigns it from the
			' identity.
			Dim strSql As String = "INSERT INTO [PosTillCounts] " & _
										"([fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue]) " & _
									"VALUES (@fldSalesShiftID, @DenominationID, @Count, @Value, @TotalValue)"
			'create connection and command
			Using cnAdd As New SqlConnection(Connection.PcsConnectionString)
				' The connection is opened here and disposed by the Using block, so each call uses
				' a connection of its own.
				cnAdd.Open()
				Using cmdAdd As New SqlCommand(strSql, cnAdd)
					'don't adjust timeout based on function parameters
					cmdAdd.CommandTimeout = 30
					'add parameters
					cmdAdd.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
					cmdAdd.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
					cmdAdd.Parameters.Add("@Count", SqlDbType.Int).Value = intCount
					cmdAdd.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
					cmdAdd.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = decTotalValue
					' The key is read next on this same open connection. @@Identity holds the last
					' identity value made in this session, so a separate connection would not
					' return it.
					cmdAdd.ExecuteNonQuery()
				End Using
				'get newly added autokey value

				Using cmdAdd As New SqlCommand("SELECT @@Identity", cnAdd)
					cmdAdd.CommandTimeout = 30
					'return the added value
					Insert = CType(cmdAdd.ExecuteScalar(), Integer)
				End Using
				cnAdd.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so it is not wrapped in the
			' ApplicationException below.
			Throw
		Catch ex As Exception
			' Any other failure, such as a connection error, a constraint violation or a failed
			' cast of the returned key, becomes an ApplicationException whose message names the
			' method and table and whose inner exception keeps the original.
			Throw New ApplicationException("clsDbPosTillCounts.Insert: Error inserting record to table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Inserts one row with a TillCountID the caller chooses, on its own connection. Nothing is
	''' returned because the key is already known.
	''' </summary>
	Friend Shared Sub Insert(ByVal intTillCountID As Integer, ByVal lngfldSalesShiftID As Long, ByVal intDenominationID As Integer, ByVal intCount As Integer, ByVal decValue As Decimal, ByVal decTotalValue As Decimal)
		Try
			' IDENTITY_INSERT is switched on, the row is written with the explicit TillCountID,
			' and the setting is switched off again, all in one batch, because SQL Server only
			' accepts a value for an identity column while that setting is on for the session.
			Dim strSql As String = "SET IDENTITY_INSERT [PosTillCounts] ON; INSERT INTO [PosTillCounts] " & _
										"([TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue]) " & _
									"VALUES (@TillCountID, @fldSalesShiftID, @DenominationID, @Count, @Value, @TotalValue); SET IDENTITY_INSERT [PosTillCounts] OFF"
			'create connection and command
			Using cnAdd As New SqlConnection(Connection.PcsConnectionString)
				cnAdd.Open()
				Using cmdAdd As New SqlCommand(strSql, cnAdd)
					'don't adjust timeout based on function parameters
					cmdAdd.CommandTimeout = 30
					'add parameters
					cmdAdd.Parameters.Add("@TillCountID", SqlDbType.Int).Value = intTillCountID
					cmdAdd.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
					cmdAdd.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
					cmdAdd.Parameters.Add("@Count", SqlDbType.Int).Value = intCount
					cmdAdd.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
					cmdAdd.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = decTotalValue
					cmdAdd.ExecuteNonQuery()
				End Using
				cnAdd.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.Insert: Error inserting record to table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Same insert as the generated-key Insert, but the values come from drRow and the new key is
	''' written back into its TillCountID column instead of being returned, so the caller's row
	''' object holds the saved key afterwards.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrPosTillCounts)
		Try
			Dim strSql As String = "INSERT INTO [PosTillCounts] " & _
										"([fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue]) " & _
									"VALUES (@fldSalesShiftID, @DenominationID, @Count, @Value, @TotalValue)"
			'create connection and command
			Using cnInsertAutoKeys As New SqlConnection(Connection.PcsConnectionString)
				cnInsertAutoKeys.Open()
				Using cmdInsertAutoKeys As New SqlCommand(strSql, cnInsertAutoKeys)
					'don't adjust timeout based on function parameters
					cmdInsertAutoKeys.CommandTimeout = 30

					' Values are read from drRow by column name. A DBNull in the row is sent as
					' SQL NULL, and the table's column rules decide whether that is accepted.
					cmdInsertAutoKeys.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(FieldNamefldSalesShiftID)
					cmdInsertAutoKeys.Parameters.Add("@DenominationID", SqlDbType.Int).Value = drRow(FieldNameDenominationID)
					cmdInsertAutoKeys.Parameters.Add("@Count", SqlDbType.Int).Value = drRow(FieldNameCount)
					cmdInsertAutoKeys.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
					cmdInsertAutoKeys.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = drRow(FieldNameTotalValue)
					' The key is fetched after this, before the connection closes, because
					' @@Identity is tied to the session.
					cmdInsertAutoKeys.ExecuteNonQuery()
				End Using
				'get newly added autokey value

				Using cmdAdd As New SqlCommand("SELECT @@Identity", cnInsertAutoKeys)
					cmdAdd.CommandTimeout = 30
					'store the added value
					drRow(FieldNameTillCountID) = cmdAdd.ExecuteScalar()
				End Using
				cnInsertAutoKeys.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.InsertAutoKeys: Error inserting record to table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Writes drRow, including its own TillCountID, on a private connection, using the same
	''' IDENTITY_INSERT ON/OFF batch as the explicit-key Insert. Nothing is read back.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrPosTillCounts)
		Try
			Dim strSql As String = "SET IDENTITY_INSERT [PosTillCounts] ON; INSERT INTO [PosTillCounts] " & _
										"([TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue]) " & _
									"VALUES (@TillCountID, @fldSalesShiftID, @DenominationID, @Count, @Value, @TotalValue); SET IDENTITY_INSERT [PosTillCounts] OFF"
			'create connection and command
			Using cnInsertManualKeys As New SqlConnection(Connection.PcsConnectionString)
				cnInsertManualKeys.Open()
				Using cmdInsertManualKeys As New SqlCommand(strSql, cnInsertManualKeys)
					'don't adjust timeout based on function parameters
					cmdInsertManualKeys.CommandTimeout = 30
					' drRow must already carry a TillCountID, which is sent here as the key value.
					cmdInsertManualKeys.Parameters.Add("@TillCountID", SqlDbType.Int).Value = drRow(FieldNameTillCountID)
					cmdInsertManualKeys.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(FieldNamefldSalesShiftID)
					cmdInsertManualKeys.Parameters.Add("@DenominationID", SqlDbType.Int).Value = drRow(FieldNameDenominationID)
					cmdInsertManualKeys.Parameters.Add("@Count", SqlDbType.Int).Value = drRow(FieldNameCount)
					cmdInsertManualKeys.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
					cmdInsertManualKeys.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = drRow(FieldNameTotalValue)

					cmdInsertManualKeys.ExecuteNonQuery()
				End Using
				cnInsertManualKeys.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.Insert: Error inserting record to table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Generated-key insert on a connection the caller supplies. The connection must already be
	''' open; this method neither opens nor closes it, so several calls can share one connection.
	''' Returns the new TillCountID.
	''' </summary>
	Friend Shared Function Insert( _
	ByVal scConnection As SqlConnection, _
	ByVal lngfldSalesShiftID As Long, ByVal intDenominationID As Integer, ByVal intCount As Integer, _
	ByVal decValue As Decimal, ByVal decTotalValue As Decimal) As Integer

		Try
			Dim strSql As String = "INSERT INTO [PosTillCounts] " & _
										"([fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue]) " & _
									"VALUES (@fldSalesShiftID, @DenominationID, @Count, @Value, @TotalValue)"
			'create command

			Using cmdAdd As New SqlCommand(strSql, scConnection)
				' The timeout is fixed at 30 seconds, the same as every other command in the
				' class.
				cmdAdd.CommandTimeout = 30
				'add parameters
				cmdAdd.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
				cmdAdd.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
				cmdAdd.Parameters.Add("@Count", SqlDbType.Int).Value = intCount
				cmdAdd.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
				cmdAdd.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = decTotalValue

				' Both commands use scConnection, which keeps the identity read in the same
				' session as the insert.
				cmdAdd.ExecuteNonQuery()
			End Using

			'get newly added autokey value
			Using cmdAdd As New SqlCommand("SELECT @@Identity", scConnection)
				cmdAdd.CommandTimeout = 30
				'return the added value
				Return CType(cmdAdd.ExecuteScalar(), Integer)
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.Insert: Error inserting record to table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Explicit-key insert on the caller's open connection, which this method leaves open.
	''' </summary>
	Friend Shared Sub Insert( _
	ByVal scConnection As SqlConnection, _
	ByVal intTillCountID As Integer, ByVal lngfldSalesShiftID As Long, ByVal intDenominationID As Integer, _
	ByVal intCount As Integer, ByVal decValue As Decimal, ByVal decTotalValue As Decimal)

		Try
			' This SQL does not switch IDENTITY_INSERT on. The caller must have done so for
			' PosTillCounts on this connection beforehand, or SQL Server rejects the explicit
			' TillCountID.
			Dim strSql As String = "INSERT INTO [PosTillCounts] " & _
										"([TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue]) " & _
									"VALUES (@TillCountID, @fldSalesShiftID, @DenominationID, @Count, @Value, @TotalValue)"
			'create command
			Using cmdAdd As New SqlCommand(strSql, scConnection)
				cmdAdd.CommandTimeout = 30
				'add parameters
				cmdAdd.Parameters.Add("@TillCountID", SqlDbType.Int).Value = intTillCountID
				cmdAdd.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
				cmdAdd.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
				cmdAdd.Parameters.Add("@Count", SqlDbType.Int).Value = intCount
				cmdAdd.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
				cmdAdd.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = decTotalValue

				cmdAdd.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.Insert: Error inserting record to table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based generated-key insert on the caller's open connection. The new key is written back
	''' into drRow's TillCountID column.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPosTillCounts)
		Try
			Dim strSql As String = "INSERT INTO [PosTillCounts] " & _
										"([fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue]) " & _
									"VALUES (@fldSalesShiftID, @DenominationID, @Count, @Value, @TotalValue)"
			'create command
			Using cmdInsertAutoKeys As New SqlCommand(strSql, scConnection)
				cmdInsertAutoKeys.CommandTimeout = 30

				cmdInsertAutoKeys.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(FieldNamefldSalesShiftID)
				cmdInsertAutoKeys.Parameters.Add("@DenominationID", SqlDbType.Int).Value = drRow(FieldNameDenominationID)
				cmdInsertAutoKeys.Parameters.Add("@Count", SqlDbType.Int).Value = drRow(FieldNameCount)
				cmdInsertAutoKeys.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
				cmdInsertAutoKeys.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = drRow(FieldNameTotalValue)
				cmdInsertAutoKeys.ExecuteNonQuery()
			End Using
			'get newly added autokey value
			Using cmdAdd As New SqlCommand("SELECT @@Identity", scConnection)
				cmdAdd.CommandTimeout = 30
				'store the added value
				drRow(FieldNameTillCountID) = cmdAdd.ExecuteScalar()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.InsertAutoKeys: Error inserting record to table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based explicit-key insert on the caller's open connection. Like the other
	''' connection-taking explicit-key forms, it depends on IDENTITY_INSERT already being on for
	''' this session.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPosTillCounts)
		Try
			Dim strSql As String = "INSERT INTO [PosTillCounts] " & _
										"([TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue]) " & _
									"VALUES (@TillCountID, @fldSalesShiftID, @DenominationID, @Count, @Value, @TotalValue)"
			'create command
			Using cmdInsertManualKeys As New SqlCommand(strSql, scConnection)
				'don't adjust timeout based on function parameters
				cmdInsertManualKeys.CommandTimeout = 30

				cmdInsertManualKeys.Parameters.Add("@TillCountID", SqlDbType.Int).Value = drRow(FieldNameTillCountID)
				cmdInsertManualKeys.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(FieldNamefldSalesShiftID)
				cmdInsertManualKeys.Parameters.Add("@DenominationID", SqlDbType.Int).Value = drRow(FieldNameDenominationID)
				cmdInsertManualKeys.Parameters.Add("@Count", SqlDbType.Int).Value = drRow(FieldNameCount)
				cmdInsertManualKeys.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
				cmdInsertManualKeys.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = drRow(FieldNameTotalValue)

				cmdInsertManualKeys.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.Insert: Error inserting record to table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Generated-key insert run inside the caller's transaction. Both commands are given
	''' stTransaction because ADO.NET refuses to run a command on a connection with a pending local
	''' transaction unless the command is enlisted in it. The row persists only if the caller
	''' commits.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, _
	ByVal lngfldSalesShiftID As Long, ByVal intDenominationID As Integer, ByVal intCount As Integer, _
	ByVal decValue As Decimal, ByVal decTotalValue As Decimal) As Integer

		Try
			Dim strSql As String = "INSERT INTO [PosTillCounts] " & _
										"([fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue]) " & _
									"VALUES (@fldSalesShiftID, @DenominationID, @Count, @Value, @TotalValue)"
			'create command

			Using cmdAdd As New SqlCommand(strSql, scConnection, stTransaction)
				cmdAdd.CommandTimeout = 30
				'add parameters
				cmdAdd.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
				cmdAdd.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
				cmdAdd.Parameters.Add("@Count", SqlDbType.Int).Value = intCount
				cmdAdd.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
				cmdAdd.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = decTotalValue

				' The identity is read in the same transaction and session, where the session's
				' last identity value is visible before commit.
				cmdAdd.ExecuteNonQuery()
			End Using

			'get newly added autokey value
			Using cmdAdd As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdAdd.CommandTimeout = 30
				'return the added value
				Return CType(cmdAdd.ExecuteScalar(), Integer)
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.Insert: Error inserting record to table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Explicit-key insert within the caller's transaction. IDENTITY_INSERT must already be on for
	''' PosTillCounts in this session.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, _
	ByVal intTillCountID As Integer, ByVal lngfldSalesShiftID As Long, ByVal intDenominationID As Integer, _
	ByVal intCount As Integer, ByVal decValue As Decimal, ByVal decTotalValue As Decimal)

		Try
			Dim strSql As String = "INSERT INTO [PosTillCounts] " & _
										"([TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue]) " & _
									"VALUES (@TillCountID, @fldSalesShiftID, @DenominationID, @Count, @Value, @TotalValue)"
			'create command

			Using cmdAdd As New SqlCommand(strSql, scConnection, stTransaction)
				cmdAdd.CommandTimeout = 30
				'add parameters
				cmdAdd.Parameters.Add("@TillCountID", SqlDbType.Int).Value = intTillCountID
				cmdAdd.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
				cmdAdd.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
				cmdAdd.Parameters.Add("@Count", SqlDbType.Int).Value = intCount
				cmdAdd.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
				cmdAdd.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = decTotalValue

				cmdAdd.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.Insert: Error inserting record to table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based generated-key insert within the caller's transaction. If the transaction is rolled
	''' back, the key written back to drRow no longer refers to a stored row.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrPosTillCounts)
		Try
			Dim strSql As String = "INSERT INTO [PosTillCounts] " & _
										"([fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue]) " & _
									"VALUES (@fldSalesShiftID, @DenominationID, @Count, @Value, @TotalValue)"
			'create command
			Using cmdInsertAutoKeys As New SqlCommand(strSql, scConnection, stTransaction)
				cmdInsertAutoKeys.CommandTimeout = 30

				cmdInsertAutoKeys.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(FieldNamefldSalesShiftID)
				cmdInsertAutoKeys.Parameters.Add("@DenominationID", SqlDbType.Int).Value = drRow(FieldNameDenominationID)
				cmdInsertAutoKeys.Parameters.Add("@Count", SqlDbType.Int).Value = drRow(FieldNameCount)
				cmdInsertAutoKeys.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
				cmdInsertAutoKeys.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = drRow(FieldNameTotalValue)
				cmdInsertAutoKeys.ExecuteNonQuery()
			End Using
			'get newly added autokey value
			Using cmdAdd As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdAdd.CommandTimeout = 30
				'store the added value
				drRow(FieldNameTillCountID) = cmdAdd.ExecuteScalar()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.InsertAutoKeys: Error inserting record to table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based explicit-key insert within the caller's transaction. It takes TillCountID from
	''' drRow and, like the other connection-taking explicit-key forms, needs IDENTITY_INSERT
	''' already on for the session.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrPosTillCounts)
		Try
			Dim strSql As String = "INSERT INTO [PosTillCounts] " & _
										"([TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue]) " & _
									"VALUES (@TillCountID, @fldSalesShiftID, @DenominationID, @Count, @Value, @TotalValue)"
			'create command
			Using cmdInsertManualKeys As New SqlCommand(strSql, scConnection, stTransaction)
				'don't adjust timeout based on function parameters
				cmdInsertManualKeys.CommandTimeout = 30
				cmdInsertManualKeys.Parameters.Add("@TillCountID", SqlDbType.Int).Value = drRow(FieldNameTillCountID)
				cmdInsertManualKeys.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(FieldNamefldSalesShiftID)
				cmdInsertManualKeys.Parameters.Add("@DenominationID", SqlDbType.Int).Value = drRow(FieldNameDenominationID)
				cmdInsertManualKeys.Parameters.Add("@Count", SqlDbType.Int).Value = drRow(FieldNameCount)
				cmdInsertManualKeys.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
				cmdInsertManualKeys.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = drRow(FieldNameTotalValue)

				cmdInsertManualKeys.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.Insert: Error inserting record to table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Overwrites every non-key column of the row whose TillCountID matches, on a private
	''' connection. If no row has that key, the UPDATE changes zero rows and no error is raised,
	''' because the affected-row count from ExecuteNonQuery is not checked.
	''' </summary>
	Friend Shared Sub Update(ByVal intTillCountID As Integer, _
	ByVal lngfldSalesShiftID As Long, _
	ByVal intDenominationID As Integer, _
	ByVal intCount As Integer, _
	ByVal decValue As Decimal, _
	ByVal decTotalValue As Decimal)

		Try
			' TillCountID appears only in the WHERE clause, so this method cannot change the key
			' itself.
			Dim strSql As String = "UPDATE [PosTillCounts] SET " & _
				"[fldSalesShiftID] = @fldSalesShiftID, " & _
				"[DenominationID] = @DenominationID, " & _
				"[Count] = @Count, " & _
				"[Value] = @Value, " & _
				"[TotalValue] = @TotalValue " & _
					"WHERE [TillCountID] = @TillCountID"

			'create connection and command
			Using cnToExecute As New SqlConnection(Connection.PcsConnectionString)
				cnToExecute.Open()
				Using cmdToExecute As New SqlCommand(strSql, cnToExecute)
					cmdToExecute.CommandTimeout = 30

					'add parameters
					cmdToExecute.Parameters.Add("@TillCountID", SqlDbType.Int).Value = intTillCountID
					cmdToExecute.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
					cmdToExecute.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
					cmdToExecute.Parameters.Add("@Count", SqlDbType.Int).Value = intCount
					cmdToExecute.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
					cmdToExecute.Parameters.Add("@TotalValue", SqlDbType.Decimal).Value = decTotalValue

					cmdToExecute.ExecuteNonQuery()
				End Using
				cnToExecute.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Failures are wrapped the same way as in the inserts, with an update-specific
			' message.
			Throw New ApplicationException("clsDbPosTillCounts.Update: Error updating record in table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Sub

End Class
