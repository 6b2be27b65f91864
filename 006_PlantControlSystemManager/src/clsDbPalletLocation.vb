' Writes rows of the PalletLocation table through parameterised INSERT and UPDATE statements. Each
' operation has variants that open their own connection from Connection.PcsConnectionString, run
' on a caller's open connection, or also enlist in a caller's transaction. Inputs come either as
' loose values or as a clsDrPalletLocation row, read through the field-name constants. Auto-key
' inserts let the database assign fldPalletLocationID and then read it with SELECT @@Identity on
' the same connection, either returning it or writing it back into the row; manual-key inserts
' send the ID explicitly. One update builds its SET list from parameters the caller supplies, and
' every failure other than a thread abort is rethrown as an ApplicationException that names the
' method and keeps the original as InnerException.
Partial Friend NotInheritable Class clsDbPalletLocation

	''' <summary>
	''' Column names are paired with their SQL types. The names are the keys used to read and write
	''' values in clsDrPalletLocation rows, and the types match those given to the command
	''' parameters below, so a renamed or retyped column must change both here and in every SQL
	''' string.
	''' </summary>
	Public Const FieldNamefldPalletLocationID As String = "fldPalletLocationID"
	Public Const FieldTypefldPalletLocationID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldPalletLocationDescription As String = "fldPalletLocationDescription"
	Public Const FieldTypefldPalletLocationDescription As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldPalletLocationActive As String = "fldPalletLocationActive"
	Public Const FieldTypefldPalletLocationActive As SqlDbType = SqlDbType.Bit

	Friend Shared Function Insert( _
		ByVal strfldPalletLocationDescription As String, _
		ByVal blnfldPalletLocationActive As Boolean) As Long
		Try
			Dim strSQL As String = "INSERT INTO [PalletLocation] " & _
				"([fldPalletLocationDescription], [fldPalletLocationActive]) " & _
				"VALUES (@fldPalletLocationDescription, @fldPalletLocationActive)"

		' The connection is opened for this call only and disposed at End Using, even when a
		' command throws.
		Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			scConnection.Open()

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				' Commands give up after 30 seconds; a timeout surfaces as ApplicationException
				' through the catch below.
				scCommand.CommandTimeout = 30
				' VarChar is given without a size, so SqlClient sizes the parameter from the
				' string passed in.
				scCommand.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = strfldPalletLocationDescription
				scCommand.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = blnfldPalletLocationActive
				scCommand.ExecuteNonQuery()
			End Using

			' @@Identity is the last identity value generated in this session in any scope, so it
			' belongs to this insert when nothing else produced an identity on the connection in
			' between.
			Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30
				' ExecuteScalar returns an Object, which is converted to Long on assignment to the
				' function result.
				Insert = scCommand.ExecuteScalar
			End Using

			scConnection.Close()
		End Using

	Catch exp As System.Threading.ThreadAbortException
		' A thread abort is passed on unchanged rather than wrapped, so code that watches for
		' aborts still sees its own exception type.
		Throw
	Catch exp As Exception
		' Any other error, such as a connection, SQL or constraint failure, is wrapped with the
		' method name and table while InnerException keeps the original.
		Throw New ApplicationException( _
			"clsDbPalletLocation.Insert: " & _
			"Error inserting record to table ""PalletLocation"": " & _
			exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Inserts a row with a caller-chosen ID on a fresh connection; nothing is returned because the
	''' key is already known.
	''' </summary>
	Friend Shared Sub Insert( _
			ByVal lngfldPalletLocationID As Long, _
			ByVal strfldPalletLocationDescription As String, _
			ByVal blnfldPalletLocationActive As Boolean)
		Try
			' SQL Server rejects explicit values for an identity column unless IDENTITY_INSERT is
			' on, and allows it for one table per session at a time, so it is switched on and off
			' within this single batch.
			Dim strSQL As String = "SET IDENTITY_INSERT [PalletLocation] ON; INSERT INTO [PalletLocation] " & _
				"([fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]) " & _
				"VALUES (@fldPalletLocationID, @fldPalletLocationDescription, @fldPalletLocationActive); SET IDENTITY_INSERT [PalletLocation] OFF"

		Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			scConnection.Open()

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
				scCommand.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = strfldPalletLocationDescription
				scCommand.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = blnfldPalletLocationActive
				scCommand.ExecuteNonQuery()
			End Using

			scConnection.Close()
		End Using

	Catch exp As System.Threading.ThreadAbortException
		Throw
	Catch exp As Exception
		Throw New ApplicationException( _
			"clsDbPalletLocation.Insert: " & _
			"Error inserting record to table ""PalletLocation"": " & _
			exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Same insert as the value-taking function, but it reads the description and active flag from
	''' the row and writes the generated key back into the row's fldPalletLocationID field instead
	''' of returning it.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
			ByVal drRow As clsDrPalletLocation)
		Try
			Dim strSQL As String = "INSERT INTO [PalletLocation] " & _
				"([fldPalletLocationDescription], [fldPalletLocationActive]) " & _
				"VALUES (@fldPalletLocationDescription, @fldPalletLocationActive)"

		Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			scConnection.Open()

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				' Values are read from the row by column name and passed to the parameters as they
				' are stored there.
				scCommand.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletLocationDescription)
				scCommand.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = drRow(FieldNamefldPalletLocationActive)
				scCommand.ExecuteNonQuery()
			End Using

			Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30
				' The key is written only after the INSERT succeeded; if the INSERT throws, the
				' row's ID is left as it was.
				drRow(FieldNamefldPalletLocationID) = scCommand.ExecuteScalar
			End Using

			scConnection.Close()
		End Using

	Catch exp As System.Threading.ThreadAbortException
		Throw
	Catch exp As Exception
		Throw New ApplicationException( _
			"clsDbPalletLocation.InsertAutoKeys: " & _
			"Error inserting record to table ""PalletLocation"": " & _
			exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Inserts the row including its own fldPalletLocationID, with the same IDENTITY_INSERT
	''' bracketing as the explicit-ID Sub; the row is only read, never changed.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
			ByVal drRow As clsDrPalletLocation)
		Try
			Dim strSQL As String = "SET IDENTITY_INSERT [PalletLocation] ON; INSERT INTO [PalletLocation] " & _
				"([fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]) " & _
				"VALUES (@fldPalletLocationID, @fldPalletLocationDescription, @fldPalletLocationActive); SET IDENTITY_INSERT [PalletLocation] OFF"

		Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
			scConnection.Open()

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				' The ID comes from the row here, so it must be set before the call.
				scCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletLocationID)
				scCommand.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletLocationDescription)
				scCommand.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = drRow(FieldNamefldPalletLocationActive)
				scCommand.ExecuteNonQuery()
			End Using

			scConnection.Close()
		End Using

	Catch exp As System.Threading.ThreadAbortException
		Throw
	Catch exp As Exception
		Throw New ApplicationException( _
			"clsDbPalletLocation.Insert: " & _
			"Error inserting record to table ""PalletLocation"": " & _
			exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Connection-taking variant: the caller supplies an open connection and keeps ownership, so it
	''' is neither opened nor closed here and stays usable for further commands. A closed connection
	''' makes ExecuteNonQuery throw, and that error arrives wrapped in ApplicationException.
	''' </summary>
	Friend Shared Function Insert( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal strfldPalletLocationDescription As String, _
			ByVal blnfldPalletLocationActive As Boolean) As Long
		Try
			Dim strSQL As String = "INSERT INTO [PalletLocation] " & _
				"([fldPalletLocationDescription], [fldPalletLocationActive]) " & _
				"VALUES (@fldPalletLocationDescription, @fldPalletLocationActive)"

		Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
			scCommand.CommandTimeout = 30
			scCommand.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = strfldPalletLocationDescription
			scCommand.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = blnfldPalletLocationActive
			scCommand.ExecuteNonQuery()
		End Using

		Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
			scCommand.CommandTimeout = 30
			' Because the caller's connection is one session, this reads the identity of the
			' INSERT issued just above on it.
			Insert = scCommand.ExecuteScalar
		End Using

	Catch exp As System.Threading.ThreadAbortException
		Throw
	Catch exp As Exception
		Throw New ApplicationException( _
			"clsDbPalletLocation.Insert: " & _
			"Error inserting record to table ""PalletLocation"": " & _
			exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Explicit-ID insert on the caller's connection. Unlike the self-connecting version, this SQL
	''' does not toggle IDENTITY_INSERT, so the caller's session state decides whether SQL Server
	''' accepts the supplied fldPalletLocationID for an identity column.
	''' </summary>
	Friend Shared Sub Insert( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal lngfldPalletLocationID As Long, _
			ByVal strfldPalletLocationDescription As String, _
			ByVal blnfldPalletLocationActive As Boolean)
		Try
			Dim strSQL As String = "INSERT INTO [PalletLocation] " & _
				"([fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]) " & _
				"VALUES (@fldPalletLocationID, @fldPalletLocationDescription, @fldPalletLocationActive)"

		Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
			scCommand.CommandTimeout = 30
			scCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
			scCommand.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = strfldPalletLocationDescription
			scCommand.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = blnfldPalletLocationActive
			scCommand.ExecuteNonQuery()
		End Using

	Catch exp As System.Threading.ThreadAbortException
		Throw
	Catch exp As Exception
		Throw New ApplicationException( _
			"clsDbPalletLocation.Insert: " & _
			"Error inserting record to table ""PalletLocation"": " & _
			exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Row-based auto-key insert on the caller's connection; the generated key is written into
	''' drRow as in the self-connecting version.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal drRow As clsDrPalletLocation)
		Try
			Dim strSQL As String = "INSERT INTO [PalletLocation] " & _
				"([fldPalletLocationDescription], [fldPalletLocationActive]) " & _
				"VALUES (@fldPalletLocationDescription, @fldPalletLocationActive)"

		Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
			scCommand.CommandTimeout = 30
			scCommand.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletLocationDescription)
			scCommand.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = drRow(FieldNamefldPalletLocationActive)
			scCommand.ExecuteNonQuery()
		End Using

		Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
			scCommand.CommandTimeout = 30
			drRow(FieldNamefldPalletLocationID) = scCommand.ExecuteScalar
		End Using

	Catch exp As System.Threading.ThreadAbortException
		Throw
	Catch exp As Exception
		Throw New ApplicationException( _
			"clsDbPalletLocation.InsertAutoKeys: " & _
			"Error inserting record to table ""PalletLocation"": " & _
			exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Row-based explicit-ID insert on the caller's connection, with the same IDENTITY_INSERT
	''' precondition as the value-taking Sub on a caller's connection.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal drRow As clsDrPalletLocation)
		Try
			Dim strSQL As String = "INSERT INTO [PalletLocation] " & _
				"([fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]) " & _
				"VALUES (@fldPalletLocationID, @fldPalletLocationDescription, @fldPalletLocationActive)"

		Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
			scCommand.CommandTimeout = 30
			scCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletLocationID)
			scCommand.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletLocationDescription)
			scCommand.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = drRow(FieldNamefldPalletLocationActive)
			scCommand.ExecuteNonQuery()
		End Using

	Catch exp As System.Threading.ThreadAbortException
		Throw
	Catch exp As Exception
		Throw New ApplicationException( _
			"clsDbPalletLocation.Insert: " & _
			"Error inserting record to table ""PalletLocation"": " & _
			exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Transaction variant: both commands are created with stTransaction, as SqlClient requires for
	''' any command on a connection that has a pending local transaction. Commit or rollback is left
	''' to the caller, and a rollback removes the row even though its ID was already returned.
	''' </summary>
	Friend Shared Function Insert( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal strfldPalletLocationDescription As String, _
			ByVal blnfldPalletLocationActive As Boolean) As Long
		Try
			Dim strSQL As String = "INSERT INTO [PalletLocation] " & _
				"([fldPalletLocationDescription], [fldPalletLocationActive]) " & _
				"VALUES (@fldPalletLocationDescription, @fldPalletLocationActive)"

		Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
			scCommand.CommandTimeout = 30
			scCommand.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = strfldPalletLocationDescription
			scCommand.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = blnfldPalletLocationActive
			scCommand.ExecuteNonQuery()
		End Using

		' The identity query also runs inside the transaction, so it sees the uncommitted insert
		' made on this session.
		Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
			scCommand.CommandTimeout = 30
			Insert = scCommand.ExecuteScalar
		End Using

	Catch exp As System.Threading.ThreadAbortException
		Throw
	Catch exp As Exception
		Throw New ApplicationException( _
			"clsDbPalletLocation.Insert: " & _
			"Error inserting record to table ""PalletLocation"": " & _
			exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Explicit-ID insert within the caller's transaction; as with the other caller-connection
	''' overloads, no IDENTITY_INSERT is issued here.
	''' </summary>
	Friend Shared Sub Insert( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal lngfldPalletLocationID As Long, _
			ByVal strfldPalletLocationDescription As String, _
			ByVal blnfldPalletLocationActive As Boolean)
		Try
			Dim strSQL As String = "INSERT INTO [PalletLocation] " & _
				"([fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]) " & _
				"VALUES (@fldPalletLocationID, @fldPalletLocationDescription, @fldPalletLocationActive)"

		Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
			scCommand.CommandTimeout = 30
			scCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
			scCommand.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = strfldPalletLocationDescription
			scCommand.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = blnfldPalletLocationActive
			scCommand.ExecuteNonQuery()
		End Using

	Catch exp As System.Threading.ThreadAbortException
		Throw
	Catch exp As Exception
		Throw New ApplicationException( _
			"clsDbPalletLocation.Insert: " & _
			"Error inserting record to table ""PalletLocation"": " & _
			exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Row-based auto-key insert within the caller's transaction; drRow receives the new key at
	''' once, so after a later rollback it holds an ID that is no longer in the table.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal drRow As clsDrPalletLocation)
		Try
			Dim strSQL As String = "INSERT INTO [PalletLocation] " & _
				"([fldPalletLocationDescription], [fldPalletLocationActive]) " & _
				"VALUES (@fldPalletLocationDescription, @fldPalletLocationActive)"

		Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
			scCommand.CommandTimeout = 30
			scCommand.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletLocationDescription)
			scCommand.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = drRow(FieldNamefldPalletLocationActive)
			scCommand.ExecuteNonQuery()
		End Using

		Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
			scCommand.CommandTimeout = 30
			drRow(FieldNamefldPalletLocationID) = scCommand.ExecuteScalar
		End Using

	Catch exp As System.Threading.ThreadAbortException
		Throw
	Catch exp As Exception
		Throw New ApplicationException( _
			"clsDbPalletLocation.InsertAutoKeys: " & _
			"Error inserting record to table ""PalletLocation"": " & _
			exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Row-based explicit-ID insert within the caller's transaction; the row is only read.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal drRow As clsDrPalletLocation)
		Try
			Dim strSQL As String = "INSERT INTO [PalletLocation] " & _
				"([fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive]) " & _
				"VALUES (@fldPalletLocationID, @fldPalletLocationDescription, @fldPalletLocationActive)"

		Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
			scCommand.CommandTimeout = 30
			scCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletLocationID)
			scCommand.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletLocationDescription)
			scCommand.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = drRow(FieldNamefldPalletLocationActive)
			scCommand.ExecuteNonQuery()
		End Using

	Catch exp As System.Threading.ThreadAbortException
		Throw
	Catch exp As Exception
		Throw New ApplicationException( _
			"clsDbPalletLocation.Insert: " & _
			"Error inserting record to table ""PalletLocation"": " & _
			exp.Message, exp)
		End Try
	End Sub

#Region "Update"

	''' <summary>
	''' Overwrites the description and active flag of the row whose fldPalletLocationID matches, on
	''' a fresh connection. The affected-row count from ExecuteNonQuery is discarded, so an ID with
	''' no matching row changes nothing and raises no error.
	''' </summary>
	Friend Shared Sub Update( _
		ByVal lngfldPalletLocationID As Long, _
		ByVal strfldPalletLocationDescription As String, _
		ByVal blnfldPalletLocationActive As Boolean)
		Try
			Dim strSQL As String = "UPDATE [PalletLocation] SET " & _
				"[fldPalletLocationDescription] = @fldPalletLocationDescription, " & _
				"[fldPalletLocationActive] = @fldPalletLocationActive " & _
				"WHERE [fldPalletLocationID] = @fldPalletLocationID"
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
					scCommand.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = strfldPalletLocationDescription
					scCommand.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = blnfldPalletLocationActive
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
				"clsDbPalletLocation.Update: " & _
				"Error updating record in table ""PalletLocation"": " & _
				exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Row-based update: the WHERE key and both new values all come from drRow, so the row's ID
	''' must already be the database key, for example one filled in by InsertAutoKeys.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal drRow As clsDrPalletLocation)
		Try
			Dim strSQL As String = "UPDATE [PalletLocation] SET " & _
				"[fldPalletLocationDescription] = @fldPalletLocationDescription, " & _
				"[fldPalletLocationActive] = @fldPalletLocationActive " & _
				"WHERE [fldPalletLocationID] = @fldPalletLocationID"
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletLocationID)
					scCommand.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletLocationDescription)
					scCommand.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = drRow(FieldNamefldPalletLocationActive)
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
				"clsDbPalletLocation.Update: " & _
				"Error updating record in table ""PalletLocation"": " & _
				exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Partial update: only the columns named by the given parameters are set, and each parameter's
	''' name serves as both column name and placeholder. The key is always passed separately and
	''' always forms the WHERE clause.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal lngfldPalletLocationID As Long, _
			ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Dim strSQL As String

		Dim aslstParams As New List(Of String)

		Try
			For Each spCurrent As SqlClient.SqlParameter In aspParams
				' This check throws inside the Try, so its message reaches the caller wrapped by
				' the catch below and prefixed with clsDbPalletLocation.Update.
				If Not spCurrent.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
				End If
				' Each parameter becomes one SET item by stripping the leading '@' and bracketing
				' the rest, so @fldPalletLocationActive gives [fldPalletLocationActive] =
				' @fldPalletLocationActive.
				aslstParams.Add("[" & spCurrent.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & _
					spCurrent.ParameterName)
			Next

			' With @fldPalletLocationDescription and @fldPalletLocationActive the text becomes
			' UPDATE [PalletLocation] SET [fldPalletLocationDescription] =
			' @fldPalletLocationDescription, [fldPalletLocationActive] = @fldPalletLocationActive
			' WHERE [fldPalletLocationID] = @fldPalletLocationID. With no parameters the SET list
			' is empty, the server rejects the statement, and the error comes back as
			' ApplicationException.
			strSQL = "UPDATE [PalletLocation] SET " & String.Join(", ", aslstParams.ToArray) & _
				" WHERE [fldPalletLocationID] = @fldPalletLocationID"
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					' The key parameter is added here, while the caller's own parameter objects,
					' with their types and values, supply the SET values.
					scCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
					scCommand.Parameters.AddRange(aspParams)
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
				"clsDbPalletLocation.Update: " & _
				"Error updating record in table ""PalletLocation"": " & _
				exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Value-based update on the caller's open connection, which is neither opened nor closed here.
	''' No transaction is assigned to the command, so it cannot run on a connection that has a
	''' pending local transaction.
	''' </summary>
	Friend Shared Sub Update( _
		ByVal scConnection As SqlClient.SqlConnection, _
		ByVal lngfldPalletLocationID As Long, _
		ByVal strfldPalletLocationDescription As String, _
		ByVal blnfldPalletLocationActive As Boolean)
		Try
			Dim strSQL As String = "UPDATE [PalletLocation] SET " & _
				"[fldPalletLocationDescription] = @fldPalletLocationDescription, " & _
				"[fldPalletLocationActive] = @fldPalletLocationActive " & _
				"WHERE [fldPalletLocationID] = @fldPalletLocationID"

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
				scCommand.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = strfldPalletLocationDescription
				scCommand.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = blnfldPalletLocationActive
				scCommand.ExecuteNonQuery()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
				"clsDbPalletLocation.Update: " & _
				"Error updating record in table ""PalletLocation"": " & _
				exp.Message, exp)
		End Try
	End Sub

	''' <summary>
	''' Row-based update on the caller's connection; the key and values come from drRow as in the
	''' self-connecting row update.
	''' </summary>
	Friend Shared Sub Update( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal drRow As clsDrPalletLocation)
		Try
			Dim strSQL As String = "UPDATE [PalletLocation] SET " & _
				"[fldPalletLocationDescription] = @fldPalletLocationDescription, " & _
				"[fldPalletLocationActive] = @fldPalletLocationActive " & _
				"WHERE [fldPalletLocationID] = @fldPalletLocationID"

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletLocationID)
				scCommand.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletLocationDescription)
				scCommand.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = drRow(FieldNamefldPalletLocationActive)
				scCommand.ExecuteNonQuery()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException( _
				"clsDbPalletLocation.Update: " & _
				"Error updating record in table ""PalletLocation"": " & _
				exp.Message, exp)
		End Try
	End Sub

#End Region

End Class
