' Writes rows of the KillDamage table, which holds a numeric ID, a description and an active flag,
' through parameterised SqlClient commands. Each insert and update comes in several overloads.
' Some open their own connection from Connection.PcsConnectionString, some use a connection the
' caller supplies, and some use a caller's connection together with a transaction. Values arrive
' either as separate arguments or from a clsDrKillDamage row, which is indexed by the field-name
' constants. Auto-key inserts let the server choose the ID and read it back with SELECT @@Identity
' on the same connection, while manual-key inserts send the ID themselves; any failure other than
' a thread abort is rethrown as an ApplicationException that wraps the original.
Partial Friend NotInheritable Class clsDbKillDamage

#Region " Field Names "

	''' <summary>
	''' Column names in KillDamage; the same text with a leading @ is used as each SQL parameter
	''' name, and the row-based overloads read clsDrKillDamage through these constants.
	''' </summary>
	Public Const FieldNamefldKillDamageID As String = "fldKillDamageID"
	Public Const FieldNamefldKillDamageDescription As String = "fldKillDamageDescription"
	Public Const FieldNamefldKillDamageActive As String = "fldKillDamageActive"

#End Region

#Region " Field Types "

	''' <summary>
	''' SqlDbType of each column, matching the types given to the parameters below; BigInt carries a
	''' VB Long and Bit a Boolean.
	''' </summary>
	Public Const FieldTypefldKillDamageID As SqlDbType = SqlDbType.BigInt
	Public Const FieldTypefldKillDamageDescription As SqlDbType = SqlDbType.VarChar
	Public Const FieldTypefldKillDamageActive As SqlDbType = SqlDbType.Bit

#End Region

#Region " Insert Methods "

	''' <summary>
	''' Inserts a row on a new connection and returns the ID the server generated for it, e.g. 42
	''' when the identity column hands out 42 for this row.
	''' </summary>
	Friend Shared Function Insert( _
	 ByVal strfldKillDamageDescription As String, _
	 ByVal blnfldKillDamageActive As Boolean _
	   ) As Long

		Try

			' Only the two non-key columns are listed, so the server fills in the ID itself.
			Dim strSQL As String = _
			 "INSERT INTO [KillDamage] " & _
			 "([fldKillDamageDescription], [fldKillDamageActive]) " & _
			 "VALUES (@fldKillDamageDescription, @fldKillDamageActive)"

			' The connection is opened here and disposed by Using, so the insert commits on its
			' own with no surrounding transaction.
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = strfldKillDamageDescription
					scCommand.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = blnfldKillDamageActive
					scCommand.ExecuteNonQuery()
				End Using

				' @@Identity is scoped to the session, so this query must run on the same
				' connection straight after the INSERT; a fresh connection would not see this
				' insert's ID.
				Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 30
					' @@Identity comes back as a decimal and CLng narrows it to Long; a NULL
					' result, where no identity value was generated, fails the cast and ends in
					' the catch below.
					Insert = CLng(scCommand.ExecuteScalar)
				End Using

				scConnection.Close()

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			' Every other error is wrapped with the method and table name, and the original stays
			' reachable as InnerException.
			Throw New System.ApplicationException("clsDbKillDamage.Insert: Error inserting record to table ""KillDamage"": " & Exp.Message, Exp)
		End Try

	End Function

	''' <summary>
	''' Inserts a row with a caller-chosen ID on a new connection; the ID must not already exist in
	''' the table.
	''' </summary>
	Friend Shared Sub Insert( _
	 ByVal lngfldKillDamageID As Long, _
	 ByVal strfldKillDamageDescription As String, _
	 ByVal blnfldKillDamageActive As Boolean _
	   )

		Try

			' IDENTITY_INSERT is turned on only for this batch so an explicit value can go into
			' the identity column, then turned off again because the server allows it on for just
			' one table per session at a time.
			Dim strSQL As String = _
			 "SET IDENTITY_INSERT [KillDamage] ON; INSERT INTO [KillDamage] " & _
			 "([fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]) " & _
			 "VALUES (@fldKillDamageID, @fldKillDamageDescription, @fldKillDamageActive); SET IDENTITY_INSERT [KillDamage] OFF"

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.Add("@fldKillDamageID", SqlDbType.BigInt).Value = lngfldKillDamageID
					scCommand.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = strfldKillDamageDescription
					scCommand.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = blnfldKillDamageActive
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException("clsDbKillDamage.Insert: Error inserting record to table ""KillDamage"": " & Exp.Message, Exp)
		End Try

	End Sub

	''' <summary>
	''' Inserts the description and active flag taken from drRow, then writes the generated ID back
	''' into drRow's ID field so the caller's row carries its new key.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbKillDamage.clsDrKillDamage)

		Try
			Dim strSQL As String = _
				"INSERT INTO [KillDamage] " & _
				"([fldKillDamageDescription], [fldKillDamageActive]) " & _
				"VALUES (@fldKillDamageDescription, @fldKillDamageActive)"

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					' Values pass straight from the row, so a DBNull in the row reaches the server
					' as NULL.
					scCommand.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDamageDescription)
					scCommand.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = drRow(FieldNamefldKillDamageActive)
					scCommand.ExecuteNonQuery()
				End Using

				Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 30
					' Unlike the Long-returning Insert, the scalar is stored without CLng, so the
					' row receives whatever type the server returned.
					drRow(FieldNamefldKillDamageID) = scCommand.ExecuteScalar
				End Using

				scConnection.Close()

			End Using
		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException("clsDbKillDamage.InsertAutoKeys: Error inserting record to table ""KillDamage"": " & Exp.Message, Exp)
		End Try

	End Sub

	''' <summary>
	''' Inserts drRow using the ID already held in its ID field, switching IDENTITY_INSERT on around
	''' the statement just as the argument-based manual overload does.
	''' </summary>
	Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbKillDamage.clsDrKillDamage)

		Try

			Dim strSQL As String = _
				"SET IDENTITY_INSERT [KillDamage] ON; INSERT INTO [KillDamage] " & _
				"([fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]) " & _
				"VALUES (@fldKillDamageID, @fldKillDamageDescription, @fldKillDamageActive); SET IDENTITY_INSERT [KillDamage] OFF"

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.Add("@fldKillDamageID", SqlDbType.BigInt).Value = drRow(FieldNamefldKillDamageID)
					scCommand.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDamageDescription)
					scCommand.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = drRow(FieldNamefldKillDamageActive)
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException("clsDbKillDamage.Insert: Error inserting record to table ""KillDamage"": " & Exp.Message, Exp)
		End Try

	End Sub

	''' <summary>
	''' Works like the first Insert but on a connection the caller supplies. That connection must
	''' already be open, and it is neither opened nor closed here, so the caller keeps ownership of
	''' it.
	''' </summary>
	Friend Shared Function Insert( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal strfldKillDamageDescription As String, _
	 ByVal blnfldKillDamageActive As Boolean _
	   ) As Long

		Try

			Dim strSQL As String = _
			 "INSERT INTO [KillDamage] " & _
			 "([fldKillDamageDescription], [fldKillDamageActive]) " & _
			 "VALUES (@fldKillDamageDescription, @fldKillDamageActive)"

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = strfldKillDamageDescription
				scCommand.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = blnfldKillDamageActive
				scCommand.ExecuteNonQuery()
			End Using

			' Runs on the caller's connection so that @@Identity reads the session that has just
			' performed the insert.
			Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30
				Insert = CLng(scCommand.ExecuteScalar)
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException("clsDbKillDamage.Insert: Error inserting record to table ""KillDamage"": " & Exp.Message, Exp)
		End Try

	End Function

	''' <summary>
	''' Inserts a caller-chosen ID on the caller's connection. This SQL has no IDENTITY_INSERT
	''' switch, so the caller must already have turned it on for KillDamage on that connection, or
	''' the identity column will reject the explicit value.
	''' </summary>
	Friend Shared Sub Insert( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal lngfldKillDamageID As Long, _
	 ByVal strfldKillDamageDescription As String, _
	 ByVal blnfldKillDamageActive As Boolean _
	   )

		Try

			Dim strSQL As String = _
			 "INSERT INTO [KillDamage] " & _
			 "([fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]) " & _
			 "VALUES (@fldKillDamageID, @fldKillDamageDescription, @fldKillDamageActive)"

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldKillDamageID", SqlDbType.BigInt).Value = lngfldKillDamageID
				scCommand.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = strfldKillDamageDescription
				scCommand.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = blnfldKillDamageActive
				scCommand.ExecuteNonQuery()
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException("clsDbKillDamage.Insert: Error inserting record to table ""KillDamage"": " & Exp.Message, Exp)
		End Try

	End Sub

	''' <summary>
	''' Auto-key insert of drRow on the caller's open connection; the new ID is written back into
	''' drRow's ID field.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal drRow As clsDbKillDamage.clsDrKillDamage)

		Try
			Dim strSQL As String = _
				"INSERT INTO [KillDamage] " & _
				"([fldKillDamageDescription], [fldKillDamageActive]) " & _
				"VALUES (@fldKillDamageDescription, @fldKillDamageActive)"

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDamageDescription)
				scCommand.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = drRow(FieldNamefldKillDamageActive)
				scCommand.ExecuteNonQuery()
			End Using

			Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 30
				drRow(FieldNamefldKillDamageID) = scCommand.ExecuteScalar
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException("clsDbKillDamage.InsertAutoKeys: Error inserting record to table ""KillDamage"": " & Exp.Message, Exp)
		End Try

	End Sub

	''' <summary>
	''' Manual-key insert of drRow on the caller's connection; as in the argument-based version,
	''' enabling IDENTITY_INSERT is left to the caller.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal drRow As clsDbKillDamage.clsDrKillDamage)

		Try

			Dim strSQL As String = _
				"INSERT INTO [KillDamage] " & _
				"([fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]) " & _
				"VALUES (@fldKillDamageID, @fldKillDamageDescription, @fldKillDamageActive)"

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldKillDamageID", SqlDbType.BigInt).Value = drRow(FieldNamefldKillDamageID)
				scCommand.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDamageDescription)
				scCommand.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = drRow(FieldNamefldKillDamageActive)
				scCommand.ExecuteNonQuery()
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException("clsDbKillDamage.Insert: Error inserting record to table ""KillDamage"": " & Exp.Message, Exp)
		End Try

	End Sub

	''' <summary>
	''' Auto-key insert inside the caller's transaction; if the caller later rolls back, the ID
	''' returned here no longer belongs to any stored row.
	''' </summary>
	Friend Shared Function Insert( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal strfldKillDamageDescription As String, _
	 ByVal blnfldKillDamageActive As Boolean _
	   ) As Long

		Try

			Dim strSQL As String = _
			 "INSERT INTO [KillDamage] " & _
			 "([fldKillDamageDescription], [fldKillDamageActive]) " & _
			 "VALUES (@fldKillDamageDescription, @fldKillDamageActive)"

			' SqlClient requires every command on a connection with a pending local transaction to
			' be given that transaction, so both commands here pass stTransaction.
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = strfldKillDamageDescription
				scCommand.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = blnfldKillDamageActive
				scCommand.ExecuteNonQuery()
			End Using

			Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Insert = CLng(scCommand.ExecuteScalar)
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException("clsDbKillDamage.Insert: Error inserting record to table ""KillDamage"": " & Exp.Message, Exp)
		End Try

	End Function

	''' <summary>
	''' Manual-key insert inside the caller's transaction, again leaving IDENTITY_INSERT to the
	''' caller.
	''' </summary>
	Friend Shared Sub Insert( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal lngfldKillDamageID As Long, _
	 ByVal strfldKillDamageDescription As String, _
	 ByVal blnfldKillDamageActive As Boolean _
	   )

		Try

			Dim strSQL As String = _
			 "INSERT INTO [KillDamage] " & _
			 "([fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]) " & _
			 "VALUES (@fldKillDamageID, @fldKillDamageDescription, @fldKillDamageActive)"

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldKillDamageID", SqlDbType.BigInt).Value = lngfldKillDamageID
				scCommand.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = strfldKillDamageDescription
				scCommand.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = blnfldKillDamageActive
				scCommand.ExecuteNonQuery()
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException("clsDbKillDamage.Insert: Error inserting record to table ""KillDamage"": " & Exp.Message, Exp)
		End Try

	End Sub

	''' <summary>
	''' Auto-key insert of drRow within the caller's transaction; after a rollback, the ID written
	''' into drRow no longer matches any stored row.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal drRow As clsDbKillDamage.clsDrKillDamage)

		Try
			Dim strSQL As String = _
				"INSERT INTO [KillDamage] " & _
				"([fldKillDamageDescription], [fldKillDamageActive]) " & _
				"VALUES (@fldKillDamageDescription, @fldKillDamageActive)"

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDamageDescription)
				scCommand.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = drRow(FieldNamefldKillDamageActive)
				scCommand.ExecuteNonQuery()
			End Using

			' Must share the transaction with the INSERT above, both to satisfy SqlClient and to
			' read that insert's identity value in the same session.
			Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				drRow(FieldNamefldKillDamageID) = scCommand.ExecuteScalar
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException("clsDbKillDamage.InsertAutoKeys: Error inserting record to table ""KillDamage"": " & Exp.Message, Exp)
		End Try

	End Sub

	''' <summary>
	''' Manual-key insert of drRow within the caller's transaction; drRow's ID field must already
	''' hold the key to be stored.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal drRow As clsDbKillDamage.clsDrKillDamage)

		Try

			Dim strSQL As String = _
				"INSERT INTO [KillDamage] " & _
				"([fldKillDamageID], [fldKillDamageDescription], [fldKillDamageActive]) " & _
				"VALUES (@fldKillDamageID, @fldKillDamageDescription, @fldKillDamageActive)"

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldKillDamageID", SqlDbType.BigInt).Value = drRow(FieldNamefldKillDamageID)
				scCommand.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDamageDescription)
				scCommand.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = drRow(FieldNamefldKillDamageActive)
				scCommand.ExecuteNonQuery()
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException("clsDbKillDamage.Insert: Error inserting record to table ""KillDamage"": " & Exp.Message, Exp)
		End Try

	End Sub

#End Region

#Region " Update Methods "

	''' <summary>
	''' Overwrites the description and active flag of the row whose ID matches, on a new connection.
	''' An ID that matches no row raises no error, because the affected-row count from
	''' ExecuteNonQuery is discarded.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal lngfldKillDamageID As Long, _
	 ByVal strfldKillDamageDescription As String, _
	 ByVal blnfldKillDamageActive As Boolean _
	   )

		Try

			Dim strSQL As String = _
			 "UPDATE [KillDamage] SET " & _
			 "[fldKillDamageDescription] = @fldKillDamageDescription, " & _
			 "[fldKillDamageActive] = @fldKillDamageActive " & _
			 "WHERE " & _
			 "[fldKillDamageID] = @fldKillDamageID"

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.Add("@fldKillDamageID", SqlDbType.BigInt).Value = lngfldKillDamageID
					scCommand.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = strfldKillDamageDescription
					scCommand.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = blnfldKillDamageActive
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException("clsDbKillDamage.Update: Error updating record in table ""KillDamage"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Updates from drRow: its ID field picks the target row and its other two fields supply the
	''' new values.
	''' </summary>
	Friend Shared Sub Update(ByVal drRow As clsDbKillDamage.clsDrKillDamage)

		Try

			Dim strSQL As String = _
				"UPDATE [KillDamage] SET " & _
				"[fldKillDamageDescription] = @fldKillDamageDescription, " & _
				"[fldKillDamageActive] = @fldKillDamageActive " & _
				"WHERE " & _
				"[fldKillDamageID] = @fldKillDamageID"

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.Add("@fldKillDamageID", SqlDbType.BigInt).Value = drRow(FieldNamefldKillDamageID)
					scCommand.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDamageDescription)
					scCommand.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = drRow(FieldNamefldKillDamageActive)
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException("clsDbKillDamage.Update: Error updating record in table ""KillDamage"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Updates only the columns named by the supplied parameters, for the row with the given ID, on
	''' a new connection.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal lngfldKillDamageID As Long, _
	 ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	   )

		Dim strSQL As String
		Dim aList As New List(Of String)
		Try

			' Builds one SET item per parameter and takes the column name from the parameter name;
			' e.g. a parameter named @fldKillDamageActive yields "[fldKillDamageActive] =
			' @fldKillDamageActive".
			For Each scParam As SqlClient.SqlParameter In aspParams
				' The name serves both as the placeholder and as the source of the column name, so
				' it must start with @. This throw sits inside the Try, so it reaches the caller
				' wrapped in a second ApplicationException.
				If Not scParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				End If
				aList.Add("[" & scParam.ParameterName.TrimStart("@"c) & "] = " & scParam.ParameterName)
			Next

			' With two parameters the SET list reads "[a] = @a, [b] = @b". With none it is empty,
			' so the server rejects the statement and the error arrives as the wrapped exception.
			strSQL = "UPDATE [KillDamage] SET " & String.Join(", ", aList.ToArray) & " WHERE [fldKillDamageID] = @fldKillDamageID"

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.Add("@fldKillDamageID", SqlDbType.BigInt).Value = lngfldKillDamageID
					' The caller's own parameter objects are attached, so the types and values
					' they were built with are sent exactly as given.
					scCommand.Parameters.AddRange(aspParams)
					scCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException("clsDbKillDamage.Update: Error updating record in table ""KillDamage"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Full update on the caller's open connection, which is left open afterwards; the caller owns
	''' opening and closing it.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal lngfldKillDamageID As Long, _
	 ByVal strfldKillDamageDescription As String, _
	 ByVal blnfldKillDamageActive As Boolean _
	   )

		Try

			Dim strSQL As String = _
			 "UPDATE [KillDamage] SET " & _
			 "[fldKillDamageDescription] = @fldKillDamageDescription, " & _
			 "[fldKillDamageActive] = @fldKillDamageActive " & _
			 "WHERE " & _
			 "[fldKillDamageID] = @fldKillDamageID"

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldKillDamageID", SqlDbType.BigInt).Value = lngfldKillDamageID
				scCommand.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = strfldKillDamageDescription
				scCommand.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = blnfldKillDamageActive
				scCommand.ExecuteNonQuery()
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException("clsDbKillDamage.Update: Error updating record in table ""KillDamage"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Update from drRow on the caller's open connection, which is left open; the row's ID field
	''' selects the target and its other fields supply the values.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal drRow As clsDbKillDamage.clsDrKillDamage _
	   )

		Try

			Dim strSQL As String = _
				"UPDATE [KillDamage] SET " & _
				"[fldKillDamageDescription] = @fldKillDamageDescription, " & _
				"[fldKillDamageActive] = @fldKillDamageActive " & _
				"WHERE " & _
				"[fldKillDamageID] = @fldKillDamageID"

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.Add("@fldKillDamageID", SqlDbType.BigInt).Value = drRow(FieldNamefldKillDamageID)
				scCommand.Parameters.Add("@fldKillDamageDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDamageDescription)
				scCommand.Parameters.Add("@fldKillDamageActive", SqlDbType.Bit).Value = drRow(FieldNamefldKillDamageActive)
				scCommand.ExecuteNonQuery()
			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New System.ApplicationException("clsDbKillDamage.Update: Error updating record in table ""KillDamage"": " & Exp.Message, Exp)

		End Try

	End Sub

#End Region

End Class
