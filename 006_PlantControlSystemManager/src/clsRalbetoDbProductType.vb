' Inserts and updates rows of the ProductType table in SQL Server through parameterized commands,
' each overload taking the product-type name (and optionally the ProductTypeID) either as plain
' values or from a clsRalbetoDrProductType row. Each operation comes in three tiers: one that
' opens and disposes its own connection from Connection.RalbetoConnectionString, one that runs on
' a caller-supplied open connection, and one that also enlists in a caller's SqlTransaction.
' Auto-key inserts read the new identity back with SELECT @@Identity on the same connection, and
' the row-based variant writes it into the row. Every method rethrows ThreadAbortException
' unchanged and wraps any other failure in an ApplicationException that carries the method name
' and the original exception as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProductType

  ''' <summary>
  ''' These names index the clsRalbetoDrProductType row and must match its column names. The SqlDbType
  ''' constants mirror the types passed to Parameters.Add below.
  ''' </summary>
  Public Const FieldNameProductTypeID As String = "ProductTypeID"
  ''' <summary>
  ''' Declared alongside each column name so callers building SqlParameter lists, such as for the
  ''' ParamArray Update overloads, can reuse the type without repeating it.
  ''' </summary>
  Public Const FieldTypeProductTypeID As SqlDbType = SqlDbType.Int
  Public Const FieldNameProductType As String = "ProductType"
  Public Const FieldTypeProductType As SqlDbType = SqlDbType.VarChar

#Region "Insert"

	''' <summary>
	''' Returns the ProductTypeID that the database generated for the new row, so the ID column must
	''' be an identity column for the second query to yield a value.
	''' </summary>
	Friend Shared Function Insert( _
	 ByVal strProductType As String) As Integer

		Try

			Dim strSQLInsert As String
			strSQLInsert = "INSERT INTO [ProductType] (" & _
			 "[ProductType]" & _
			") VALUES (" & _
			 "@ProductType" & _
			")"

			' The Using block disposes the connection on every exit path, including exceptions;
			' the explicit Close further down only runs on success.
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using cmdToExecute As New SqlCommand(strSQLInsert, scConnection)
					' Fifteen seconds, half the SqlCommand default of 30, applies to every command
					' in this class.
					cmdToExecute.CommandTimeout = 15

					' A Nothing string leaves the parameter without a value, which SqlClient
					' reports as a missing parameter; SQL NULL needs DBNull.Value.
					cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = strProductType

					cmdToExecute.ExecuteNonQuery()
				End Using

				' @@Identity is scoped to the session, so this must run on the same connection as
				' the insert; a separate connection would not see the value just generated.
				Using cmdToReturn As New SqlCommand("SELECT @@Identity", scConnection)
					cmdToReturn.CommandTimeout = 15
					' @@Identity comes back as a decimal, and CInt converts it; if nothing was
					' generated the result is DBNull and CInt throws, which the catch below wraps.
					Insert = CInt(cmdToReturn.ExecuteScalar())
				End Using

				scConnection.Close()
			End Using

		Catch e As Threading.ThreadAbortException
			' Rethrown bare so a thread abort keeps its type instead of being wrapped in an
			' ApplicationException by the general handler.
			Throw

		Catch e As Exception
			' The inner exception is kept so the original SqlException and its stack stay
			' reachable from the wrapper.
			Throw New ApplicationException("clsRalbetoDbProductType.Insert: " & _
			 "Error inserting record to table ""ProductType"": " & e.Message, e)
		End Try

	End Function

	''' <summary>
	''' Inserts with a caller-chosen ProductTypeID and returns nothing, since the key is already
	''' known.
	''' </summary>
	Friend Shared Sub Insert( _
	 ByVal intProductTypeID As Integer, _
	 ByVal strProductType As String)

		Try

			Dim strSQLInsert As String
			' IDENTITY_INSERT is a per-session switch, so turning it on, inserting and turning it
			' off are sent as one batch on one command to keep all three in the same session.
			strSQLInsert = "SET IDENTITY_INSERT [ProductType] ON; INSERT INTO [ProductType] (" & _
			 "[ProductTypeID], " & _
			 "[ProductType]" & _
			") VALUES (" & _
			 "@ProductTypeID, " & _
			 "@ProductType" & _
			"); SET IDENTITY_INSERT [ProductType] OFF"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using cmdToExecute As New SqlCommand(strSQLInsert, scConnection)
					cmdToExecute.CommandTimeout = 15

					cmdToExecute.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = intProductTypeID
					cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = strProductType

					cmdToExecute.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.Insert: " & _
			 "Error inserting record to table ""ProductType"": " & e.Message, e)
		End Try

	End Sub

	''' <summary>"Insert" method using data retrieved from the clsRalbetoDrProductType object
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
	 ByVal drRow As clsRalbetoDbProductType.clsRalbetoDrProductType)

		' Same flow as the auto-key Insert, but the name is read from the row and the generated
		' key is written back into it instead of being returned.
		Try

			Dim strSQLInsert As String
			strSQLInsert = "INSERT INTO [ProductType] (" & _
			 "[ProductType]" & _
			") VALUES (" & _
			 "@ProductType" & _
			")"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using cmdToExecute As New SqlCommand(strSQLInsert, scConnection)
					cmdToExecute.CommandTimeout = 15

					' The row is indexed by the shared column-name constant, so renaming a column
					' means changing only FieldNameProductType.
					cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = drRow(FieldNameProductType)

					cmdToExecute.ExecuteNonQuery()
				End Using

				Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
					cmdToExecute.CommandTimeout = 15
					' Stores the scalar as returned, without CInt, so any conversion of the
					' decimal identity is left to the row's indexer.
					drRow(FieldNameProductTypeID) = cmdToExecute.ExecuteScalar()
				End Using

				scConnection.Close()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.InsertAutoKeys: " & _
			 "Error inserting record to table ""ProductType"": " & e.Message, e)
		End Try

	End Sub

	''' <summary>"Insert" method using data retrieved from the clsRalbetoDrProductType object
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
	 ByVal drRow As clsRalbetoDbProductType.clsRalbetoDrProductType)

		' Row-based twin of the explicit-key Insert: both columns come from the row and the same
		' IDENTITY_INSERT batch is used.
		Try

			Dim strSQLInsert As String
			strSQLInsert = "SET IDENTITY_INSERT [ProductType] ON; INSERT INTO [ProductType] (" & _
			 "[ProductTypeID], " & _
			 "[ProductType]" & _
			") VALUES (" & _
			 "@ProductTypeID, " & _
			 "@ProductType" & _
			"); SET IDENTITY_INSERT [ProductType] OFF"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using cmdToExecute As New SqlCommand(strSQLInsert, scConnection)
					cmdToExecute.CommandTimeout = 15

					' Passes the row's stored ProductTypeID, which must already hold the intended
					' key before this is called.
					cmdToExecute.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = drRow(FieldNameProductTypeID)
					cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = drRow(FieldNameProductType)

					cmdToExecute.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.Insert: " & _
			 "Error inserting record to table ""ProductType"": " & e.Message, e)
		End Try

	End Sub

	''' <summary>
	''' Caller owns the connection: it must already be open and is neither opened nor closed here,
	''' so several calls can share one session.
	''' </summary>
	Friend Shared Function Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal strProductType As String) As Integer

		Try

			Dim strSQLInsert As String
			strSQLInsert = "INSERT INTO [ProductType] (" & _
			 "[ProductType]" & _
			") VALUES (" & _
			 "@ProductType" & _
			")"

			Using cmdToExecute As New SqlCommand(strSQLInsert, scConnection)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = strProductType

				cmdToExecute.ExecuteNonQuery()
			End Using

			' Runs on the caller's connection, so the identity read belongs to the same session as
			' the insert above it.
			Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)
				cmdToExecute.CommandTimeout = 15
				Insert = CInt(cmdToExecute.ExecuteScalar())
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.Insert: " & _
			 "Error inserting record to table ""ProductType"": " & e.Message, e)
		End Try

	End Function

	''' <summary>
	''' Unlike the self-connecting explicit-key overload, this one sends no SET IDENTITY_INSERT, so
	''' the caller's session must already allow explicit ProductTypeID values.
	''' </summary>
	Friend Shared Sub Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal intProductTypeID As Integer, _
	 ByVal strProductType As String)

		Try

			Dim strSQLInsert As String
			' Plain INSERT with both columns; if the ID is an identity column and the session has
			' IDENTITY_INSERT off, the server rejects it and the error is wrapped below.
			strSQLInsert = "INSERT INTO [ProductType] (" & _
			 "[ProductTypeID], " & _
			 "[ProductType]" & _
			") VALUES (" & _
			 "@ProductTypeID, " & _
			 "@ProductType" & _
			")"

			Using cmdToExecute As New SqlCommand(strSQLInsert, scConnection)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = intProductTypeID
				cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = strProductType

				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.Insert: " & _
			 "Error inserting record to table ""ProductType"": " & e.Message, e)
		End Try

	End Sub

	''' <summary>"Insert" method using data retrieved from the clsRalbetoDrProductType object
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
	 ByVal scConnection As SqlConnection, _
	 ByVal drRow As clsRalbetoDbProductType.clsRalbetoDrProductType)

		Try

			Dim strSQLInsert As String
			strSQLInsert = "INSERT INTO [ProductType] (" & _
			 "[ProductType]" & _
			") VALUES (" & _
			 "@ProductType" & _
			")"

			' The insert and the identity read below both run on the caller's connection, which
			' the caller keeps open and disposes.
			Using cmdToExecute As New SqlCommand(strSQLInsert, scConnection)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = drRow(FieldNameProductType)

				cmdToExecute.ExecuteNonQuery()
			End Using

			Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
				cmdToExecute.CommandTimeout = 15
				' Writes the generated key into the row so the caller's object matches the stored
				' record without a reload.
				drRow(FieldNameProductTypeID) = cmdToExecute.ExecuteScalar()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.InsertAutoKeys: " & _
			 "Error inserting record to table ""ProductType"": " & e.Message, e)
		End Try

	End Sub

	''' <summary>"Insert" method using data retrieved from the clsRalbetoDrProductType object
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
	 ByVal scConnection As SqlConnection, _
	 ByVal drRow As clsRalbetoDbProductType.clsRalbetoDrProductType)

		' Like the explicit-key connection overload, this relies on the caller's session already
		' having IDENTITY_INSERT enabled for ProductType.
		Try

			Dim strSQLInsert As String
			strSQLInsert = "INSERT INTO [ProductType] (" & _
			 "[ProductTypeID], " & _
			 "[ProductType]" & _
			") VALUES (" & _
			 "@ProductTypeID, " & _
			 "@ProductType" & _
			")"

			Using cmdToExecute As New SqlCommand(strSQLInsert, scConnection)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = drRow(FieldNameProductTypeID)
				cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = drRow(FieldNameProductType)

				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.Insert: " & _
			 "Error inserting record to table ""ProductType"": " & e.Message, e)
		End Try

	End Sub

	''' <summary>
	''' Transaction tier: the insert and the identity read both run inside the caller's transaction,
	''' so a later rollback also discards the new row.
	''' </summary>
	Friend Shared Function Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal strProductType As String) As Integer

		Try

			Dim strSQLInsert As String
			strSQLInsert = "INSERT INTO [ProductType] (" & _
			 "[ProductType]" & _
			") VALUES (" & _
			 "@ProductType" & _
			")"

			' SqlClient requires every command on a connection with a pending local transaction to
			' carry that transaction, so it is passed to each SqlCommand.
			Using cmdToExecute As New SqlCommand(strSQLInsert, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = strProductType

				cmdToExecute.ExecuteNonQuery()
			End Using

			' The identity query must also be enlisted; omitting the transaction here would make
			' SqlClient refuse to execute it.
			Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				Insert = CInt(cmdToExecute.ExecuteScalar())
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.Insert: " & _
			 "Error inserting record to table ""ProductType"": " & e.Message, e)
		End Try

	End Function

	''' <summary>
	''' No IDENTITY_INSERT is issued, so enabling it within the transaction's session is left to the
	''' caller.
	''' </summary>
	Friend Shared Sub Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal intProductTypeID As Integer, _
	 ByVal strProductType As String)

		Try

			Dim strSQLInsert As String
			strSQLInsert = "INSERT INTO [ProductType] (" & _
			 "[ProductTypeID], " & _
			 "[ProductType]" & _
			") VALUES (" & _
			 "@ProductTypeID, " & _
			 "@ProductType" & _
			")"

			Using cmdToExecute As New SqlCommand(strSQLInsert, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = intProductTypeID
				cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = strProductType

				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.Insert: " & _
			 "Error inserting record to table ""ProductType"": " & e.Message, e)
		End Try

	End Sub

	''' <summary>"Insert" method using data retrieved from the clsRalbetoDrProductType object
	''' </summary>
	Friend Shared Sub InsertAutoKeys( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal drRow As clsRalbetoDbProductType.clsRalbetoDrProductType)

		' Same as the connection-level InsertAutoKeys, with both commands enlisted in the caller's
		' transaction so the returned key belongs to uncommitted work until commit.
		Try

			Dim strSQLInsert As String
			strSQLInsert = "INSERT INTO [ProductType] (" & _
			 "[ProductType]" & _
			") VALUES (" & _
			 "@ProductType" & _
			")"

			Using cmdToExecute As New SqlCommand(strSQLInsert, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = drRow(FieldNameProductType)

				cmdToExecute.ExecuteNonQuery()
			End Using

			Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				' The row receives the key even if the caller later rolls back, so the row can
				' then hold an ID that no longer exists in the table.
				drRow(FieldNameProductTypeID) = cmdToExecute.ExecuteScalar()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.InsertAutoKeys: " & _
			 "Error inserting record to table ""ProductType"": " & e.Message, e)
		End Try

	End Sub

	''' <summary>"Insert" method using data retrieved from the clsRalbetoDrProductType object
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal drRow As clsRalbetoDbProductType.clsRalbetoDrProductType)

		' Explicit-key row insert inside the caller's transaction; the key comes from the row and
		' IDENTITY_INSERT must already be on.
		Try

			Dim strSQLInsert As String
			strSQLInsert = "INSERT INTO [ProductType] (" & _
			 "[ProductTypeID], " & _
			 "[ProductType]" & _
			") VALUES (" & _
			 "@ProductTypeID, " & _
			 "@ProductType" & _
			")"

			Using cmdToExecute As New SqlCommand(strSQLInsert, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = drRow(FieldNameProductTypeID)
				cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = drRow(FieldNameProductType)

				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch e As threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.Insert: " & _
			 "Error inserting record to table ""ProductType"": " & e.Message, e)
		End Try

	End Sub

#End Region ' "Insert" Methods

#Region "Update"

	''' <summary>
	''' Rewrites the name of the row matched by ProductTypeID; an ID with no matching row updates
	''' nothing and raises no error, because the affected-row count is discarded.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal intProductTypeID As Integer, _
	 ByVal strProductType As String)

		Try

			Dim strSQLUpdate As String
			strSQLUpdate = "UPDATE [ProductType] SET " & _
			 "[ProductType] = @ProductType" & _
			" WHERE [ProductTypeID] = @ProductTypeID"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using cmdToExecute As New SqlCommand(strSQLUpdate, scConnection)
					cmdToExecute.CommandTimeout = 15

					cmdToExecute.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = intProductTypeID
					cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = strProductType

					' ExecuteNonQuery returns the number of rows changed, which is ignored here,
					' so callers cannot tell a missing ID from a successful update.
					cmdToExecute.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.Update: " & _
			 "Error updating record in table ""ProductType"": " & e.Message, e)
		End Try

	End Sub

	''' <summary>
	''' Row-based update: the key and the new name both come from the row, so the row's
	''' ProductTypeID selects the record to change.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal drRow As clsRalbetoDbProductType.clsRalbetoDrProductType)

		Try

			Dim strSQLUpdate As String
			strSQLUpdate = "UPDATE [ProductType] SET " & _
			 "[ProductType] = @ProductType" & _
			" WHERE [ProductTypeID] = @ProductTypeID"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using cmdToExecute As SqlCommand = New SqlCommand(strSQLUpdate, scConnection)
					cmdToExecute.CommandTimeout = 15

					' The row's ID goes only into the WHERE clause; the key column itself is never
					' updated.
					cmdToExecute.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = drRow(FieldNameProductTypeID)
					cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = drRow(FieldNameProductType)

					cmdToExecute.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.Update: " & _
			 "Error updating record in table ""ProductType"": " & e.Message, e)
		End Try

	End Sub

	''' <summary>
	''' Updates any chosen columns of one row: each SqlParameter's name, minus its leading '@', is
	''' taken as the column name and the parameter as its new value.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal intProductTypeID As Integer, _
	 ByVal ParamArray aspParams() As SqlParameter)

		' Collects one "[column] = @param" fragment per parameter; joined later into the SET list.
		Dim strSetList As New List(Of String)

		Try

			For Each spParam As SqlParameter In aspParams
				' This ApplicationException is raised inside the Try, so the general catch wraps
				' it again under the "Update:" prefix.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' TrimStart removes every leading '@'; for example "@ProductType" yields
				' "[ProductType] = @ProductType".
				strSetList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			Dim strSQLUpdate As String
			' With two parameters "@A" and "@B" this builds "UPDATE [ProductType] SET [A] = @A,
			' [B] = @B WHERE [ProductTypeID] = @ProductTypeID"; an empty array leaves the SET list
			' blank, the server rejects the statement, and the error is wrapped.
			strSQLUpdate = "UPDATE [ProductType] SET " & String.Join(", ", strSetList.ToArray()) & _
			 " WHERE [ProductTypeID] = @ProductTypeID"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using cmdToExecute As New SqlCommand(strSQLUpdate, scConnection)
					cmdToExecute.CommandTimeout = 15

					' The key parameter is added first and separately, so the caller's parameters
					' only supply SET values.
					cmdToExecute.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = intProductTypeID
					' The caller's SqlParameter objects are added as they are, keeping whatever
					' type, size and value the caller set on them.
					cmdToExecute.Parameters.AddRange(aspParams)

					cmdToExecute.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.Update: " & _
			 "Error updating record in table ""ProductType"": " & e.Message, e)
		End Try

	End Sub

	''' <summary>
	''' Caller-connection version of the name update; the connection must be open and stays open
	''' afterwards.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal intProductTypeID As Integer, _
	 ByVal strProductType As String)

		Try

			Dim strSQLUpdate As String
			strSQLUpdate = "UPDATE [ProductType] SET " & _
			 "[ProductType] = @ProductType" & _
			" WHERE [ProductTypeID] = @ProductTypeID"

			' No transaction is passed, so this fails if the caller's connection has a pending
			' local transaction; the transaction overload covers that case.
			Using cmdToExecute As New SqlCommand(strSQLUpdate, scConnection)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = intProductTypeID
				cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = strProductType

				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.Update: " & _
			 "Error updating record in table ""ProductType"": " & e.Message, e)
		End Try

	End Sub

	''' <summary>
	''' Row-based update on the caller's open connection, using the row's ID for the WHERE clause
	''' and its name for the SET.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal drRow As clsRalbetoDbProductType.clsRalbetoDrProductType)

		Try

			Dim strSQLUpdate As String
			strSQLUpdate = "UPDATE [ProductType] SET " & _
			 "[ProductType] = @ProductType" & _
			" WHERE [ProductTypeID] = @ProductTypeID"

			Using cmdToExecute As New SqlCommand(strSQLUpdate, scConnection)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = drRow(FieldNameProductTypeID)
				cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = drRow(FieldNameProductType)

				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.Update: " & _
			 "Error updating record in table ""ProductType"": " & e.Message, e)
		End Try

	End Sub

	''' <summary>
	''' Same dynamic SET-list building as the self-connecting ParamArray overload, but run on the
	''' caller's open connection.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal intProductTypeID As Integer, _
	 ByVal ParamArray aspParams() As SqlParameter)

		Dim strSetList As New List(Of String)

		Try

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Example: a parameter named "@ProductType" becomes the fragment "[ProductType] =
				' @ProductType".
				strSetList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			Dim strSQLUpdate As String
			strSQLUpdate = "UPDATE [ProductType] SET " & String.Join(", ", strSetList.ToArray()) & _
			 " WHERE [ProductTypeID] = @ProductTypeID"

			Using cmdToExecute As New SqlCommand(strSQLUpdate, scConnection)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = intProductTypeID
				' Parameters are appended after @ProductTypeID, matching the named placeholders in
				' the SQL; named binding makes their order irrelevant.
				cmdToExecute.Parameters.AddRange(aspParams)

				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.Update: " & _
			 "Error updating record in table ""ProductType"": " & e.Message, e)
		End Try

	End Sub

	''' <summary>
	''' Transaction tier of the name update; the change becomes permanent only when the caller
	''' commits.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal intProductTypeID As Integer, _
	 ByVal strProductType As String)

		Try

			Dim strSQLUpdate As String
			strSQLUpdate = "UPDATE [ProductType] SET " & _
			 "[ProductType] = @ProductType" & _
			" WHERE [ProductTypeID] = @ProductTypeID"

			' Enlisting the command in the caller's transaction is required whenever that
			' transaction is still open on the connection.
			Using cmdToExecute As New SqlCommand(strSQLUpdate, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15

				cmdToExecute.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = intProductTypeID
				cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = strProductType

				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch e As Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.Update: " & _
			 "Error updating record in table ""ProductType"": " & e.Message, e)
		End Try

	End Sub

	''' <summary>
	''' Row-based update enlisted in the caller's transaction; the row's ID picks the record and its
	''' name is written.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal drRow As clsRalbetoDbProductType.clsRalbetoDrProductType)

		Try

			Dim strSQLUpdate As String
			strSQLUpdate = "UPDATE [ProductType] SET " & _
			 "[ProductType] = @ProductType" & _
			" WHERE [ProductTypeID] = @ProductTypeID"

			Using cmdToExecute As New SqlCommand(strSQLUpdate, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15

				' Both values are read from the row at call time, so the row must hold the key and
				' the new name before Update is called.
				cmdToExecute.Parameters.Add("@ProductTypeID", SqlDbType.Int).Value = drRow(FieldNameProductTypeID)
				cmdToExecute.Parameters.Add("@ProductType", SqlDbType.VarChar).Value = drRow(FieldNameProductType)

				cmdToExecute.ExecuteNonQuery()
			End Using

		Catch e As  Threading.ThreadAbortException
			Throw

		Catch e As Exception
			Throw New ApplicationException("clsRalbetoDbProductType.Update: " & _
			 "Error updating record in table ""ProductType"": " & e.Message, e)
		End Try

	End Sub

#End Region ' "Update"-Methods

End Class
