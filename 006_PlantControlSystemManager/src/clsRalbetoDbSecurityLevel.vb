' Wraps parameterized INSERT and UPDATE statements for the SecurityLevel table, repeated in three
' connection modes: opening and closing a connection of its own from
' Connection.RalbetoConnectionString, using an open connection the caller supplies, or using that
' connection inside the caller's SqlTransaction. Inserts either let the database assign
' SecurityLevelID and read it back with SELECT @@Identity on the same connection, or send an
' explicit key. Values come either from separate arguments or from a row object indexed by the
' column-name constants declared first. Every method rethrows ThreadAbortException untouched and
' wraps any other failure in an ApplicationException that names the method and keeps the original
' as inner exception.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSecurityLevel
	' "SecurityLevel" table:
	Public Const FieldNameSecurityLevelID As String = "SecurityLevelID"
	''' <summary>
	''' Each FieldName constant is the column name used as the key into the row object in the
	''' row-based methods, and each has a matching SqlDbType. The commands below write their
	''' parameter types as literals rather than through these constants, so a change to a column's
	''' type has to be made in both places.
	''' </summary>
	Public Const FieldTypeSecurityLevelID As SqlDbType = SqlDbType.Int

	Public Const FieldNameSecurityLevelDescription As String = "SecurityLevelDescription"
	Public Const FieldTypeSecurityLevelDescription As SqlDbType = SqlDbType.VarChar

	Public Const FieldNameSecurityLevelActive As String = "SecurityLevelActive"
	Public Const FieldTypeSecurityLevelActive As SqlDbType = SqlDbType.Bit

#Region "Insert..."
#Region "Insert using Ralbeto DB connection..."
	''' <summary>
	''' Inserts with the key left to the database and returns the new SecurityLevelID. It opens and
	''' closes its own connection from Connection.RalbetoConnectionString.
	''' </summary>
	Friend Shared Function Insert(strSecurityLevelDescription As String, _
	  blnSecurityLevelActive As Boolean) As Integer
		' The INSERT and the identity read run as two separate commands on one open connection.
		' @@Identity is scoped to the session, so reading it on a different connection would not
		' return the key created by this insert.
		Try
			Dim strSqlStatement As String = _
			  "INSERT INTO [SecurityLevel] " & _
			  "([SecurityLevelDescription], " & _
			  "[SecurityLevelActive]) " & _
			  "VALUES (@SecurityLevelDescription, " & _
			  "@SecurityLevelActive)"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSqlStatement, scConnection)
					scCommand.CommandTimeout = 15
					' A Nothing description gives the parameter a null Value, which SqlClient
					' treats as not supplied rather than as SQL NULL, so the server rejects the
					' statement. The row-based overloads pass whatever object the row holds, so a
					' DBNull there reaches the server as NULL.
					scCommand.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = _
					  CType(strSecurityLevelDescription, String)

					scCommand.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = _
					  CType(blnSecurityLevelActive, Boolean)

					scCommand.ExecuteNonQuery()
				End Using ' using scCommand
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 15
					' @@Identity comes back as a numeric value, not an Integer, so CType converts
					' it. If the session has produced no identity value, the scalar is DBNull, the
					' conversion throws, and the caller sees the ApplicationException built below.
					Insert = CType(scCommand.ExecuteScalar, Integer)
				End Using ' using scCommand
				scConnection.Close()
			End Using ' using scConnection
		Catch ex As Threading.ThreadAbortException
			' Rethrown before the general handler so a thread abort keeps its own type instead of
			' being reported as an insert error.
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbSecurityLevel.Insert: Error inserting record to table ""SecurityLevel"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Inserts a row with a caller-chosen SecurityLevelID on a connection of its own.
	''' IDENTITY_INSERT is switched on and back off inside the same batch, so the explicit key is
	''' accepted and the setting is not left on for the session. SQL Server allows it on for only
	''' one table per session at a time.
	''' </summary>
	Friend Shared Sub Insert( _
	  intSecurityLevelID As Integer, _
	  strSecurityLevelDescription As String, _
	  blnSecurityLevelActive As Boolean)
		Try
			Dim strSqlStatement As String = _
			  "SET IDENTITY_INSERT [SecurityLevel] ON; INSERT INTO [SecurityLevel] " & _
			  "([SecurityLevelID], " & _
			  "[SecurityLevelDescription], " & _
			  "[SecurityLevelActive]) " & _
			  "VALUES (@SecurityLevelID, " & _
			  "@SecurityLevelDescription, " & _
			  "@SecurityLevelActive); SET IDENTITY_INSERT [SecurityLevel] OFF"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSqlStatement, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = _
					  CType(intSecurityLevelID, Integer)

					scCommand.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = _
					  CType(strSecurityLevelDescription, String)

					scCommand.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = _
					  CType(blnSecurityLevelActive, Boolean)

					scCommand.ExecuteNonQuery()
				End Using ' using scCommand
				scConnection.Close()
			End Using ' using scConnection
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbSecurityLevel.Insert: Error inserting record to table ""SecurityLevel"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based counterpart of the auto-key Insert. It reads description and active flag from
	''' drRow through the column-name constants, then writes the database-assigned key back into
	''' drRow's SecurityLevelID, so the caller receives the new key through the same row object it
	''' passed in.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(drRow As clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel)
		Try
			Dim strSqlStatement As String = _
			  "INSERT INTO [SecurityLevel] " & _
			  "([SecurityLevelDescription], " & _
			  "[SecurityLevelActive]) " & _
			  "VALUES (@SecurityLevelDescription, " & _
			  "@SecurityLevelActive)"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSqlStatement, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = _
					  drRow(FieldNameSecurityLevelDescription)

					scCommand.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = _
					  drRow(FieldNameSecurityLevelActive)

					scCommand.ExecuteNonQuery()
				End Using ' using scCommand
				Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
					scCommand.CommandTimeout = 15
					' The scalar is stored as returned, without the Integer conversion that the
					' function overloads apply; any conversion is left to the row's indexer.
					drRow(FieldNameSecurityLevelID) = scCommand.ExecuteScalar
				End Using ' using scCommand
				scConnection.Close()
			End Using ' using scConnection
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbSecurityLevel.InsertAutoKeys: Error inserting record to table ""SecurityLevel"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based counterpart of the explicit-key Insert. The key comes from drRow instead of being
	''' assigned by the database, and drRow is only read, never written.
	''' </summary>
	Friend Shared Sub InsertManualKeys(drRow As clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel)
		Try
			' IDENTITY_INSERT is wrapped around the INSERT in one batch for the same reason as in
			' the argument-based explicit-key overload.
			Dim strSqlStatement As String = _
			  "SET IDENTITY_INSERT [SecurityLevel] ON; INSERT INTO [SecurityLevel] " & _
			  "([SecurityLevelID], " & _
			  "[SecurityLevelDescription], " & _
			  "[SecurityLevelActive]) " & _
			  "VALUES (@SecurityLevelID, " & _
			  "@SecurityLevelDescription, " & _
			  "@SecurityLevelActive); SET IDENTITY_INSERT [SecurityLevel] OFF"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSqlStatement, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = _
					  drRow(FieldNameSecurityLevelID)

					scCommand.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = _
					  drRow(FieldNameSecurityLevelDescription)

					scCommand.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = _
					  drRow(FieldNameSecurityLevelActive)

					scCommand.ExecuteNonQuery()
				End Using ' using scCommand
				scConnection.Close()
			End Using ' using scConnection
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbSecurityLevel.Insert: Error inserting record to table ""SecurityLevel"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Insert using given connection..."
	''' <summary>
	''' Same auto-key insert as the self-connecting overload, but it runs on the caller's
	''' connection, which must already be open and is neither opened nor closed here. No transaction
	''' is attached, so if the caller has begun one on this connection, SqlClient refuses the
	''' command; use the transaction overload in that case.
	''' </summary>
	Friend Shared Function Insert( _
	  scConnection As SqlConnection, _
	  strSecurityLevelDescription As String, _
	  blnSecurityLevelActive As Boolean) As Integer
		Try
			Dim strSqlStatement As String = _
			  "INSERT INTO [SecurityLevel] " & _
			  "([SecurityLevelDescription], " & _
			  "[SecurityLevelActive]) " & _
			  "VALUES (@SecurityLevelDescription, " & _
			  "@SecurityLevelActive)"

			Using scCommand As New SqlCommand(strSqlStatement, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = _
				  CType(strSecurityLevelDescription, String)

				scCommand.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = _
				  CType(blnSecurityLevelActive, Boolean)

				scCommand.ExecuteNonQuery()
			End Using ' using scCommand
			' The identity read must use the same connection as the INSERT, because @@Identity
			' reports the last identity value produced in that session.
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 15
				Return CType(scCommand.ExecuteScalar, Integer)
			End Using ' using scCommand
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbSecurityLevel.Insert: Error inserting record to table ""SecurityLevel"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Unlike the self-connecting explicit-key overload, this statement does not switch
	''' IDENTITY_INSERT. If SecurityLevelID is an identity column, the explicit value is accepted
	''' only when the caller's session already has IDENTITY_INSERT on for this table.
	''' </summary>
	Friend Shared Sub Insert( _
	  scConnection As SqlConnection, _
	  intSecurityLevelID As Integer, _
	  strSecurityLevelDescription As String, _
	  blnSecurityLevelActive As Boolean)
		Try
			Dim strSqlStatement As String = _
			  "INSERT INTO [SecurityLevel] " & _
			  "([SecurityLevelID], " & _
			  "[SecurityLevelDescription], " & _
			  "[SecurityLevelActive]) " & _
			  "VALUES (@SecurityLevelID, " & _
			  "@SecurityLevelDescription, " & _
			  "@SecurityLevelActive)"

			Using scCommand As New SqlCommand(strSqlStatement, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = _
				  CType(intSecurityLevelID, Integer)

				scCommand.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = _
				  CType(strSecurityLevelDescription, String)

				scCommand.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = _
				  CType(blnSecurityLevelActive, Boolean)

				scCommand.ExecuteNonQuery()
			End Using ' using scCommand
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbSecurityLevel.Insert: Error inserting record to table ""SecurityLevel"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub InsertAutoKeys( _
	  scConnection As SqlConnection, _
	  drRow As clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel)
		Try
			Dim strSqlStatement As String = _
			  "INSERT INTO [SecurityLevel] " & _
			  "([SecurityLevelDescription], " & _
			  "[SecurityLevelActive]) " & _
			  "VALUES (@SecurityLevelDescription, " & _
			  "@SecurityLevelActive)"

			Using scCommand As New SqlCommand(strSqlStatement, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = _
				  drRow(FieldNameSecurityLevelDescription)

				scCommand.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = _
				  drRow(FieldNameSecurityLevelActive)

				scCommand.ExecuteNonQuery()
			End Using ' using scCommand
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
				scCommand.CommandTimeout = 15
				' Stored as the raw scalar, exactly as in the self-connecting row overload.
				drRow(FieldNameSecurityLevelID) = scCommand.ExecuteScalar
			End Using ' using scCommand
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbSecurityLevel.InsertAutoKeys: Error inserting record to table ""SecurityLevel"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based explicit-key insert on the caller's connection. As with the argument-based version
	''' on a given connection, no IDENTITY_INSERT switching is done here, so the session's current
	''' setting decides whether an explicit key is accepted.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
	  scConnection As SqlConnection, _
	  drRow As clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel)
		Try
			Dim strSqlStatement As String = _
			  "INSERT INTO [SecurityLevel] " & _
			  "([SecurityLevelID], " & _
			  "[SecurityLevelDescription], " & _
			  "[SecurityLevelActive]) " & _
			  "VALUES (@SecurityLevelID, " & _
			  "@SecurityLevelDescription, " & _
			  "@SecurityLevelActive)"

			Using scCommand As New SqlCommand(strSqlStatement, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = _
				  drRow(FieldNameSecurityLevelID)

				scCommand.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = _
				  drRow(FieldNameSecurityLevelDescription)

				scCommand.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = _
				  drRow(FieldNameSecurityLevelActive)

				scCommand.ExecuteNonQuery()
			End Using ' using scCommand
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbSecurityLevel.Insert: Error inserting record to table ""SecurityLevel"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Insert using transaction..."
	Friend Shared Function Insert( _
	  scConnection As SqlConnection, _
	  stTransaction As SqlTransaction, _
	  strSecurityLevelDescription As String, _
	  blnSecurityLevelActive As Boolean) As Integer
		Try
			Dim strSqlStatement As String = _
			  "INSERT INTO [SecurityLevel] " & _
			  "([SecurityLevelDescription], " & _
			  "[SecurityLevelActive]) " & _
			  "VALUES (@SecurityLevelDescription, " & _
			  "@SecurityLevelActive)"

			Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = _
				  CType(strSecurityLevelDescription, String)

				scCommand.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = _
				  CType(blnSecurityLevelActive, Boolean)

				scCommand.ExecuteNonQuery()
			End Using ' using scCommand
			' Passing stTransaction here as well is required; leaving it off this second command
			' would make SqlClient refuse it even though the INSERT succeeded.
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				Return CType(scCommand.ExecuteScalar, Integer)
			End Using ' using scCommand
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbSecurityLevel.Insert: Error inserting record to table ""SecurityLevel"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Explicit-key insert inside the caller's transaction. As in the other given-connection
	''' variants, IDENTITY_INSERT is not switched here.
	''' </summary>
	Friend Shared Sub Insert( _
	  scConnection As SqlConnection, _
	  stTransaction As SqlTransaction, _
	  intSecurityLevelID As Integer, _
	  strSecurityLevelDescription As String, _
	  blnSecurityLevelActive As Boolean)
		Try
			Dim strSqlStatement As String = _
			  "INSERT INTO [SecurityLevel] " & _
			  "([SecurityLevelID], " & _
			  "[SecurityLevelDescription], " & _
			  "[SecurityLevelActive]) " & _
			  "VALUES (@SecurityLevelID, " & _
			  "@SecurityLevelDescription, " & _
			  "@SecurityLevelActive)"

			Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = _
				  CType(intSecurityLevelID, Integer)

				scCommand.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = _
				  CType(strSecurityLevelDescription, String)

				scCommand.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = _
				  CType(blnSecurityLevelActive, Boolean)

				scCommand.ExecuteNonQuery()
			End Using ' using scCommand
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbSecurityLevel.Insert: Error inserting record to table ""SecurityLevel"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based auto-key insert inside the caller's transaction. drRow gets the new key even if
	''' the caller later rolls back, so after a rollback the row object holds a key that no longer
	''' exists in the table.
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
	  scConnection As SqlConnection, _
	  stTransaction As SqlTransaction, _
	  drRow As clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel)
		Try
			Dim strSqlStatement As String = _
			  "INSERT INTO [SecurityLevel] " & _
			  "([SecurityLevelDescription], " & _
			  "[SecurityLevelActive]) " & _
			  "VALUES (@SecurityLevelDescription, " & _
			  "@SecurityLevelActive)"

			Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = _
				  drRow(FieldNameSecurityLevelDescription)

				scCommand.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = _
				  drRow(FieldNameSecurityLevelActive)

				scCommand.ExecuteNonQuery()
			End Using ' using scCommand
			Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				drRow(FieldNameSecurityLevelID) = scCommand.ExecuteScalar
			End Using ' using scCommand
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbSecurityLevel.InsertAutoKeys: Error inserting record to table ""SecurityLevel"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based explicit-key insert inside the caller's transaction. drRow is only read.
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
	  scConnection As SqlConnection, _
	  stTransaction As SqlTransaction, _
	  drRow As clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel)
		Try
			Dim strSqlStatement As String = _
			  "INSERT INTO [SecurityLevel] " & _
			  "([SecurityLevelID], " & _
			  "[SecurityLevelDescription], " & _
			  "[SecurityLevelActive]) " & _
			  "VALUES (@SecurityLevelID, " & _
			  "@SecurityLevelDescription, " & _
			  "@SecurityLevelActive)"

			Using scCommand As New SqlCommand(strSqlStatement, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = _
				  drRow(FieldNameSecurityLevelID)

				scCommand.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = _
				  drRow(FieldNameSecurityLevelDescription)

				scCommand.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = _
				  drRow(FieldNameSecurityLevelActive)

				scCommand.ExecuteNonQuery()
			End Using ' using scCommand
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbSecurityLevel.Insert: Error inserting record to table ""SecurityLevel"": " & ex.Message, ex)
		End Try
	End Sub
#End Region
#End Region

#Region "Update..."
#Region "Update using Ralbeto DB connection..."
	''' <summary>
	''' Overwrites both non-key columns of the row matching intSecurityLevelID on a connection of
	''' its own. The affected-row count from ExecuteNonQuery is discarded, so an ID that matches
	''' nothing completes without error.
	''' </summary>
	Friend Shared Sub Update( _
	  intSecurityLevelID As Integer, _
	  strSecurityLevelDescription As String, _
	  blnSecurityLevelActive As Boolean)
		Try
			Dim strSqlStatement As String = _
						"UPDATE [SecurityLevel] SET " & _
						"[SecurityLevelDescription] = @SecurityLevelDescription, " & _
						"[SecurityLevelActive] = @SecurityLevelActive " & _
							"WHERE [SecurityLevelID] = @SecurityLevelID"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSqlStatement, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = _
					  CType(intSecurityLevelID, Integer)

					scCommand.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = _
					  CType(strSecurityLevelDescription, String)

					scCommand.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = _
					  CType(blnSecurityLevelActive, Boolean)

					scCommand.ExecuteNonQuery()
				End Using ' using scCommand
				scConnection.Close()
			End Using ' using scConnection
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbSecurityLevel.Update: Error updating record in table ""SecurityLevel"": " & ex.Message, ex)
		End Try
	End Sub


	''' <summary>
	''' Same full update, with the key and both column values read from drRow. DBNull values in the
	''' row are written as NULL.
	''' </summary>
	Friend Shared Sub Update(drRow As clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel)
		Try
			Dim strSqlStatement As String = _
						"UPDATE [SecurityLevel] SET " & _
						"[SecurityLevelDescription] = @SecurityLevelDescription, " & _
						"[SecurityLevelActive] = @SecurityLevelActive " & _
							"WHERE [SecurityLevelID] = @SecurityLevelID"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSqlStatement, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = _
					  drRow(FieldNameSecurityLevelID)

					scCommand.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = _
					  drRow(FieldNameSecurityLevelDescription)

					scCommand.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = _
					  drRow(FieldNameSecurityLevelActive)

					scCommand.ExecuteNonQuery()
				End Using ' using scCommand
				scConnection.Close()
			End Using ' using scConnection
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbSecurityLevel.Update: Error updating record in table ""SecurityLevel"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Partial update: only the columns named by the caller's parameters are changed. Each
	''' parameter name, minus its '@', is used as the column name, so the parameters both choose the
	''' columns and carry the values.
	''' </summary>
	Friend Shared Sub Update( _
			  intSecurityLevelID As Integer, _
			  ParamArray aspParams As SqlParameter())
		Dim strSqlStatement As String

		Dim alClauses As New List(Of String)

		Try
			For Each spParam As SqlParameter In aspParams
				' Names are checked before any SQL is built. A missing '@' throws here, inside the
				' Try, so the caller receives it wrapped once more, as "Update: Error updating
				' record in table "SecurityLevel": Parameter name missing leading '@'...".
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException( _
					  "Parameter name missing leading '@'. " & _
					  "Parameter: " & spParam.ParameterName)
				End If
				' For example, @SecurityLevelActive becomes "[SecurityLevelActive] =
				' @SecurityLevelActive". Apart from the '@' test, names are not checked, so each
				' one must be a real column of SecurityLevel or the server rejects the statement.
				alClauses.Add( _
				  "[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & _
				  "] = " & _
				  spParam.ParameterName)
			Next spParam
			' With @SecurityLevelDescription and @SecurityLevelActive this builds "UPDATE
			' [SecurityLevel] SET [SecurityLevelDescription] = @SecurityLevelDescription,
			' [SecurityLevelActive] = @SecurityLevelActive WHERE [SecurityLevelID] =
			' @SecurityLevelID". With no parameters, SET is followed by nothing, the server
			' rejects the statement, and the error surfaces wrapped.
			strSqlStatement = _
			  "UPDATE [SecurityLevel] SET " & String.Join(", ", alClauses.ToArray) & _
			  " WHERE [SecurityLevelID] = @SecurityLevelID"
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSqlStatement, scConnection)
					scCommand.CommandTimeout = 15
					' The key parameter is added by this method, so callers pass only the columns
					' to change. A caller parameter also named @SecurityLevelID would give the
					' command that name twice.
					scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = intSecurityLevelID
					scCommand.Parameters.AddRange(aspParams)
					scCommand.ExecuteNonQuery()
				End Using ' using scCommand
				scConnection.Close()
			End Using ' using scConnection
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbSecurityLevel.Update: Error updating record in table ""SecurityLevel"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "Update using given connection..."
	''' <summary>
	''' Full update on the caller's already-open connection, with no transaction attached. The
	''' connection stays open for the caller to reuse.
	''' </summary>
	Friend Shared Sub Update( _
  scConnection As SqlConnection, _
  intSecurityLevelID As Integer, _
  strSecurityLevelDescription As String, _
  blnSecurityLevelActive As Boolean)
		Try
			Dim strSqlStatement As String = _
					"UPDATE [SecurityLevel] SET " & _
					"[SecurityLevelDescription] = @SecurityLevelDescription, " & _
					"[SecurityLevelActive] = @SecurityLevelActive " & _
						"WHERE [SecurityLevelID] = @SecurityLevelID"

			Using scCommand As New SqlCommand(strSqlStatement, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = _
				  CType(intSecurityLevelID, Integer)

				scCommand.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = _
				  CType(strSecurityLevelDescription, String)

				scCommand.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = _
				  CType(blnSecurityLevelActive, Boolean)

				scCommand.ExecuteNonQuery()
			End Using ' using scCommand
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbSecurityLevel.Update: Error updating record in table ""SecurityLevel"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Row-based full update on the caller's open connection. The key in drRow selects the row, and
	''' the other two fields overwrite its columns.
	''' </summary>
	Friend Shared Sub Update( _
	scConnection As SqlConnection, _
	drRow As clsRalbetoDbSecurityLevel.clsRalbetoDrSecurityLevel)
		Try
			Dim strSqlStatement As String = _
					"UPDATE [SecurityLevel] SET " & _
					"[SecurityLevelDescription] = @SecurityLevelDescription, " & _
					"[SecurityLevelActive] = @SecurityLevelActive " & _
						"WHERE [SecurityLevelID] = @SecurityLevelID"

			Using scCommand As New SqlCommand(strSqlStatement, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.Add("@SecurityLevelID", SqlDbType.Int).Value = _
				  drRow(FieldNameSecurityLevelID)

				scCommand.Parameters.Add("@SecurityLevelDescription", SqlDbType.VarChar).Value = _
				  drRow(FieldNameSecurityLevelDescription)

				scCommand.Parameters.Add("@SecurityLevelActive", SqlDbType.Bit).Value = _
				  drRow(FieldNameSecurityLevelActive)

				scCommand.ExecuteNonQuery()
			End Using ' using scCommand
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			  "clsRalbetoDbSecurityLevel.Update: Error updating record in table ""SecurityLevel"": " & ex.Message, ex)
		End Try
	End Sub

#End Region
#End Region

End Class
