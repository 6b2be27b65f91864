' Reads and writes rows of the PosTillCountDenominations table (an ID, a name, a decimal value and
' a sort index) through parameterised SqlClient commands. Inserts and updates each come in
' variants that open their own connection from modGlobals.Connection.PcsConnectionString, or run
' on a caller-supplied connection, and inserts also have variants that additionally enlist in a
' caller-supplied transaction. Auto-key inserts let the table generate DenominationID and read it
' back with SELECT @@Identity on the same connection, then return it or write it into the passed
' row; manual-key inserts send an explicit ID. Every method rethrows ThreadAbortException
' untouched and wraps any other failure in an ApplicationException naming the method and table,
' with the original as inner exception.
Partial Friend NotInheritable Class clsDbPosTillCountDenominations

	''' <summary>
	''' Column names used as keys when reading and writing fields of a
	''' clsDrPosTillCountDenominations row; the paired FieldType constants record each column's
	''' SqlDbType, but the methods below pass SqlDbType literals directly, so a type change has to
	''' be mirrored in every Parameters.Add call.
	''' </summary>
	Public Const FieldNameDenominationID As String = "DenominationID"
	Public Const FieldTypeDenominationID As SqlDbType = SqlDbType.Int

	Public Const FieldNameName As String = "Name"
	Public Const FieldTypeName As SqlDbType = SqlDbType.NVarChar

	Public Const FieldNameValue As String = "Value"
	Public Const FieldTypeValue As SqlDbType = SqlDbType.Decimal

	Public Const FieldNameSortIndex As String = "SortIndex"
	Public Const FieldTypeSortIndex As SqlDbType = SqlDbType.Int

#Region " Insert Methods"

	Friend Shared Function Insert(ByVal strName As String, ByVal decValue As Decimal, ByVal intSortIndex As Integer) As Integer
		Try
			Dim strSql As String = "INSERT INTO [PosTillCountDenominations] ([Name], [Value], [SortIndex]) VALUES (@Name, @Value, @SortIndex)"
			Dim intDenominationID As Integer
			Using cnInsert As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnInsert.Open()
				Using cmdInsert As New SqlClient.SqlCommand(strSql, cnInsert)
					' A 30-second limit applies to every command in this class; when it elapses
					' SqlClient raises an exception, which the Catch below wraps like any other
					' failure.
					cmdInsert.CommandTimeout = 30
					cmdInsert.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
					' No precision or scale is set on the decimal parameter, so SqlClient infers
					' them from the value supplied.
					cmdInsert.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
					cmdInsert.Parameters.Add("@SortIndex", SqlDbType.Int).Value = intSortIndex
					cmdInsert.ExecuteNonQuery()
				End Using
				Using cmdSelect As New SqlClient.SqlCommand("SELECT @@Identity", cnInsert)
					cmdSelect.CommandTimeout = 30
					' @@Identity comes back as a numeric value that CInt narrows to Integer; if no
					' identity was produced the scalar is DBNull, CInt throws, and the caller
					' receives the wrapped ApplicationException.
					intDenominationID = CInt(cmdSelect.ExecuteScalar)
				End Using
				' The enclosing Using also closes the connection on the exception path, where this
				' line is skipped.
				cnInsert.Close()
			End Using
			Return intDenominationID
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Every other exception, including SqlException and timeouts, becomes one
			' ApplicationException type for callers, with the method name and table prefixed and
			' the original kept as InnerException.
			Throw New ApplicationException("clsDbPosTillCountDenominations.Insert: Error inserting record to table ""PosTillCountDenominations"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Inserts a row with a caller-chosen DenominationID on a private connection; nothing is
	''' returned because the key is already known.
	''' </summary>
	Friend Shared Sub Insert(ByVal intDenominationID As Integer, ByVal strName As String, ByVal decValue As Decimal, ByVal intSortIndex As Integer)
		Try
			' The batch turns IDENTITY_INSERT on so SQL Server accepts an explicit value in the
			' identity column, and turns it off again in the same batch; SQL Server allows it on
			' for only one table per session at a time.
			Dim strSql As String = "SET IDENTITY_INSERT [PosTillCountDenominations] ON; INSERT INTO [PosTillCountDenominations] ([DenominationID], [Name], [Value], [SortIndex]) VALUES (@DenominationID, @Name, @Value, @SortIndex); SET IDENTITY_INSERT [PosTillCountDenominations] OFF"
			Using cnInsert As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnInsert.Open()
				Using cmdInsert As New SqlClient.SqlCommand(strSql, cnInsert)
					cmdInsert.CommandTimeout = 30
					cmdInsert.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
					cmdInsert.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
					cmdInsert.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
					cmdInsert.Parameters.Add("@SortIndex", SqlDbType.Int).Value = intSortIndex
					cmdInsert.ExecuteNonQuery()
				End Using
				cnInsert.Close()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Insert: Error inserting record to table ""PosTillCountDenominations"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Same as the ID-returning insert, but reads Name, Value and SortIndex from drRow and writes
	''' the generated key back into the row's DenominationID field instead of returning it.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbPosTillCountDenominations.clsDrPosTillCountDenominations)
		Try
			Dim strSql As String = "INSERT INTO [PosTillCountDenominations] ([Name], [Value], [SortIndex]) VALUES (@Name, @Value, @SortIndex)"
			Using cnInsert As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnInsert.Open()
				Using cmdInsert As New SqlClient.SqlCommand(strSql, cnInsert)
					cmdInsert.CommandTimeout = 30
					' Row values are assigned as objects, so a DBNull field is sent as SQL NULL
					' and the table's own constraints decide whether that is accepted.
					cmdInsert.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
					cmdInsert.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
					cmdInsert.Parameters.Add("@SortIndex", SqlDbType.Int).Value = drRow(FieldNameSortIndex)
					cmdInsert.ExecuteNonQuery()
				End Using
				Using cmdSelect As New SqlClient.SqlCommand("SELECT @@Identity", cnInsert)
					cmdSelect.CommandTimeout = 30
					' The scalar is stored as ExecuteScalar returned it, without the CInt
					' conversion the ID-returning overloads apply.
					drRow(FieldNameDenominationID) = cmdSelect.ExecuteScalar
				End Using
				cnInsert.Close()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.InsertAutoKeys: Error inserting record to table ""PosTillCountDenominations"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Inserts drRow using the DenominationID already set in it, on a private connection; the key
	''' is sent as-is, so the row must hold the intended value before the call.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbPosTillCountDenominations.clsDrPosTillCountDenominations)
		Try
			Dim strSql As String = "SET IDENTITY_INSERT [PosTillCountDenominations] ON; INSERT INTO [PosTillCountDenominations] ([DenominationID], [Name], [Value], [SortIndex]) VALUES (@DenominationID, @Name, @Value, @SortIndex); SET IDENTITY_INSERT [PosTillCountDenominations] OFF"
			Using cnInsert As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnInsert.Open()
				Using cmdInsert As New SqlClient.SqlCommand(strSql, cnInsert)
					cmdInsert.CommandTimeout = 30
					cmdInsert.Parameters.Add("@DenominationID", SqlDbType.Int).Value = drRow(FieldNameDenominationID)
					cmdInsert.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
					cmdInsert.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
					cmdInsert.Parameters.Add("@SortIndex", SqlDbType.Int).Value = drRow(FieldNameSortIndex)
					cmdInsert.ExecuteNonQuery()
				End Using
				cnInsert.Close()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Insert: Error inserting record to table ""PosTillCountDenominations"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Auto-key insert on a caller-supplied connection, which must already be open and which the
	''' caller closes, letting several inserts share one connection. The identity read follows the
	''' insert on that connection, so no other identity-producing statement may run on it in
	''' between.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal strName As String, ByVal decValue As Decimal, ByVal intSortIndex As Integer) As Integer
		Try
			Dim strSql As String = "INSERT INTO [PosTillCountDenominations] ([Name], [Value], [SortIndex]) VALUES (@Name, @Value, @SortIndex)"
			Dim intDenominationID As Integer
			Using cmdInsert As New SqlClient.SqlCommand(strSql, scConnection)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
				cmdInsert.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
				cmdInsert.Parameters.Add("@SortIndex", SqlDbType.Int).Value = intSortIndex
				cmdInsert.ExecuteNonQuery()
			End Using
			Using cmdSelect As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				cmdSelect.CommandTimeout = 30
				intDenominationID = CInt(cmdSelect.ExecuteScalar)
			End Using
			Return intDenominationID
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Insert: Error inserting record to table ""PosTillCountDenominations"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Explicit-key insert on a caller's connection. This statement does not toggle
	''' IDENTITY_INSERT, so for an identity DenominationID column the caller must have enabled it
	''' for this table on the connection beforehand, or SQL Server rejects the explicit value.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal intDenominationID As Integer, ByVal strName As String, ByVal decValue As Decimal, ByVal intSortIndex As Integer)
		Try
			Dim strSql As String = "INSERT INTO [PosTillCountDenominations] ([DenominationID], [Name], [Value], [SortIndex]) VALUES (@DenominationID, @Name, @Value, @SortIndex)"
			Using cmdInsert As New SqlClient.SqlCommand(strSql, scConnection)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
				cmdInsert.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
				cmdInsert.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
				cmdInsert.Parameters.Add("@SortIndex", SqlDbType.Int).Value = intSortIndex
				cmdInsert.ExecuteNonQuery()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Insert: Error inserting record to table ""PosTillCountDenominations"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based auto-key insert on the caller's open connection; the generated key is written into
	''' drRow's DenominationID field and the connection is left open.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDbPosTillCountDenominations.clsDrPosTillCountDenominations)
		Try
			Dim strSql As String = "INSERT INTO [PosTillCountDenominations] ([Name], [Value], [SortIndex]) VALUES (@Name, @Value, @SortIndex)"
			Using cmdInsert As New SqlClient.SqlCommand(strSql, scConnection)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
				cmdInsert.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
				cmdInsert.Parameters.Add("@SortIndex", SqlDbType.Int).Value = drRow(FieldNameSortIndex)
				cmdInsert.ExecuteNonQuery()
			End Using
			Using cmdSelect As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				cmdSelect.CommandTimeout = 30
				' Stores the scalar exactly as returned, as the private-connection row variant
				' does.
				drRow(FieldNameDenominationID) = cmdSelect.ExecuteScalar
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.InsertAutoKeys: Error inserting record to table ""PosTillCountDenominations"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based explicit-key insert on the caller's connection; IDENTITY_INSERT is not switched
	''' here and must already be on for this table if the key column is an identity.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDbPosTillCountDenominations.clsDrPosTillCountDenominations)
		Try
			Dim strSql As String = "INSERT INTO [PosTillCountDenominations] ([DenominationID], [Name], [Value], [SortIndex]) VALUES (@DenominationID, @Name, @Value, @SortIndex)"
			Using cmdInsert As New SqlClient.SqlCommand(strSql, scConnection)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@DenominationID", SqlDbType.Int).Value = drRow(FieldNameDenominationID)
				cmdInsert.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
				cmdInsert.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
				cmdInsert.Parameters.Add("@SortIndex", SqlDbType.Int).Value = drRow(FieldNameSortIndex)
				cmdInsert.ExecuteNonQuery()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Insert: Error inserting record to table ""PosTillCountDenominations"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transactional auto-key insert: the insert and the identity read both run in stTransaction,
	''' which must belong to scConnection. SqlClient refuses a command that lacks the connection's
	''' pending local transaction, so each command receives it. If the caller later rolls back, the
	''' returned ID names a row that no longer exists.
	''' </summary>
	Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strName As String, ByVal decValue As Decimal, ByVal intSortIndex As Integer) As Integer
		Try
			Dim strSql As String = "INSERT INTO [PosTillCountDenominations] ([Name], [Value], [SortIndex]) VALUES (@Name, @Value, @SortIndex)"
			Dim intDenominationID As Integer
			Using cmdInsert As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
				cmdInsert.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
				cmdInsert.Parameters.Add("@SortIndex", SqlDbType.Int).Value = intSortIndex
				cmdInsert.ExecuteNonQuery()
			End Using
			' The identity read shares the insert's transaction and connection and must come
			' straight after the insert so @@Identity still reflects it.
			Using cmdSelect As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30
				intDenominationID = CInt(cmdSelect.ExecuteScalar)
			End Using
			Return intDenominationID
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Insert: Error inserting record to table ""PosTillCountDenominations"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Transactional explicit-key insert; commit or rollback is left to the caller, and
	''' IDENTITY_INSERT must already be on for this table if the key is an identity column.
	''' </summary>
	Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intDenominationID As Integer, ByVal strName As String, ByVal decValue As Decimal, ByVal intSortIndex As Integer)
		Try
			Dim strSql As String = "INSERT INTO [PosTillCountDenominations] ([DenominationID], [Name], [Value], [SortIndex]) VALUES (@DenominationID, @Name, @Value, @SortIndex)"
			Using cmdInsert As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
				cmdInsert.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
				cmdInsert.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
				cmdInsert.Parameters.Add("@SortIndex", SqlDbType.Int).Value = intSortIndex
				cmdInsert.ExecuteNonQuery()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Insert: Error inserting record to table ""PosTillCountDenominations"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transactional row-based auto-key insert. The key is written into drRow before the caller
	''' commits, so after a rollback the row object still holds an ID that no stored record has.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDbPosTillCountDenominations.clsDrPosTillCountDenominations)
		Try
			Dim strSql As String = "INSERT INTO [PosTillCountDenominations] ([Name], [Value], [SortIndex]) VALUES (@Name, @Value, @SortIndex)"
			Using cmdInsert As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
				cmdInsert.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
				cmdInsert.Parameters.Add("@SortIndex", SqlDbType.Int).Value = drRow(FieldNameSortIndex)
				cmdInsert.ExecuteNonQuery()
			End Using
			Using cmdSelect As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30
				drRow(FieldNameDenominationID) = cmdSelect.ExecuteScalar
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.InsertAutoKeys: Error inserting record to table ""PosTillCountDenominations"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transactional row-based explicit-key insert on the caller's connection and transaction, with
	''' the same IDENTITY_INSERT precondition as the other caller-connection variants.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDbPosTillCountDenominations.clsDrPosTillCountDenominations)
		Try
			Dim strSql As String = "INSERT INTO [PosTillCountDenominations] ([DenominationID], [Name], [Value], [SortIndex]) VALUES (@DenominationID, @Name, @Value, @SortIndex)"
			Using cmdInsert As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdInsert.CommandTimeout = 30
				cmdInsert.Parameters.Add("@DenominationID", SqlDbType.Int).Value = drRow(FieldNameDenominationID)
				cmdInsert.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
				cmdInsert.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
				cmdInsert.Parameters.Add("@SortIndex", SqlDbType.Int).Value = drRow(FieldNameSortIndex)
				cmdInsert.ExecuteNonQuery()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Insert: Error inserting record to table ""PosTillCountDenominations"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#Region " Update Methods"

	''' <summary>
	''' Overwrites Name, Value and SortIndex of the record whose DenominationID matches, on a
	''' private connection. If no record matches, ExecuteNonQuery affects zero rows and no error is
	''' raised, since the affected-row count is not checked.
	''' </summary>
	Friend Shared Overloads Sub Update(ByVal intDenominationID As Integer, ByVal strName As String, ByVal decValue As Decimal, ByVal intSortIndex As Integer)
		Try
			Dim strSql As String = "UPDATE [PosTillCountDenominations] SET [Name] = @Name, [Value] = @Value, [SortIndex] = @SortIndex WHERE [DenominationID] = @DenominationID"
			Using cnUpdate As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnUpdate.Open()
				Using cmdUpdate As New SqlClient.SqlCommand(strSql, cnUpdate)
					cmdUpdate.CommandTimeout = 30
					cmdUpdate.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
					cmdUpdate.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
					cmdUpdate.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
					cmdUpdate.Parameters.Add("@SortIndex", SqlDbType.Int).Value = intSortIndex
					cmdUpdate.ExecuteNonQuery()
				End Using
				cnUpdate.Close()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Update: Error updating record in table ""PosTillCountDenominations"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based update: the key and all three data columns are taken from drRow, so every column
	''' is rewritten even if only one changed.
	''' </summary>
	Friend Shared Overloads Sub Update(ByVal drRow As clsDbPosTillCountDenominations.clsDrPosTillCountDenominations)
		Try
			Dim strSql As String = "UPDATE [PosTillCountDenominations] SET [Name] = @Name, [Value] = @Value, [SortIndex] = @SortIndex WHERE [DenominationID] = @DenominationID"
			Using cnUpdate As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnUpdate.Open()
				Using cmdUpdate As New SqlClient.SqlCommand(strSql, cnUpdate)
					cmdUpdate.CommandTimeout = 30
					cmdUpdate.Parameters.Add("@DenominationID", SqlDbType.Int).Value = drRow(FieldNameDenominationID)
					cmdUpdate.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
					cmdUpdate.Parameters.Add("@Value", SqlDbType.Decimal).Value = drRow(FieldNameValue)
					cmdUpdate.Parameters.Add("@SortIndex", SqlDbType.Int).Value = drRow(FieldNameSortIndex)
					cmdUpdate.ExecuteNonQuery()
				End Using
				cnUpdate.Close()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Update: Error updating record in table ""PosTillCountDenominations"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Updates only the columns named by the given parameters in the record whose DenominationID
	''' equals intDenominationID; each parameter name must be the column name prefixed with '@'.
	''' </summary>
	Friend Shared Overloads Sub Update(ByVal intDenominationID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Dim strSql As String
		Dim aList As New List(Of String)
		Try
			For Each spParam As SqlClient.SqlParameter In aspParams
				' This throw happens inside the Try, so the caller receives it wrapped a second
				' time by the Catch below.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Each parameter becomes one SET item built from its name: @Name becomes "[Name] =
				' @Name". TrimStart removes every leading '@', not only the first.
				aList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' Example: parameters @Name and @SortIndex give "UPDATE [PosTillCountDenominations]
			' SET [Name] = @Name, [SortIndex] = @SortIndex WHERE [DenominationID] =
			' @DenominationID". With no parameters the SET list is empty, the server rejects the
			' statement, and the error comes back wrapped.
			strSql = "UPDATE [PosTillCountDenominations] SET " & String.Join(", ", aList.ToArray) & " WHERE [DenominationID] = @DenominationID"
			Using cnUpdate As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnUpdate.Open()
				Using cmdUpdate As New SqlClient.SqlCommand(strSql, cnUpdate)
					cmdUpdate.CommandTimeout = 30
					' The key parameter is added here, so aspParams must not also contain
					' @DenominationID; SQL Server rejects a parameter name declared twice in one
					' command.
					cmdUpdate.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
					' The caller's parameter objects are added to this command directly; AddRange
					' refuses a SqlParameter that already belongs to another command's collection,
					' so each call needs parameter objects not attached elsewhere.
					cmdUpdate.Parameters.AddRange(aspParams)
					cmdUpdate.ExecuteNonQuery()
				End Using
				cnUpdate.Close()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Update: Error updating record in table ""PosTillCountDenominations"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Update on a caller-supplied open connection, without a transaction; the connection is left
	''' open and, as with the other updates, a missing record is not reported.
	''' </summary>
	Friend Shared Overloads Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intDenominationID As Integer, ByVal strName As String, ByVal decValue As Decimal, ByVal intSortIndex As Integer)
		Try
			Dim strSql As String = "UPDATE [PosTillCountDenominations] SET [Name] = @Name, [Value] = @Value, [SortIndex] = @SortIndex WHERE [DenominationID] = @DenominationID"
			Using cmdUpdate As New SqlClient.SqlCommand(strSql, scConnection)
				cmdUpdate.CommandTimeout = 30
				cmdUpdate.Parameters.Add("@DenominationID", SqlDbType.Int).Value = intDenominationID
				cmdUpdate.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
				cmdUpdate.Parameters.Add("@Value", SqlDbType.Decimal).Value = decValue
				cmdUpdate.Parameters.Add("@SortIndex", SqlDbType.Int).Value = intSortIndex
				cmdUpdate.ExecuteNonQuery()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Update: Error updating record in table ""PosTillCountDenominations"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

End Class
