' Wraps the PalletStockDetails table in shared methods that insert a row or update its carton-sold
' flag, each sending one parameterized SQL command through SqlClient. Every operation comes in
' three connection styles: one opens its own connection from
' modGlobals.Connection.PcsConnectionString, one runs on a connection the caller supplies, and one
' also enlists a caller-supplied SqlTransaction. Values arrive either as typed arguments, as a
' clsDrPalletStockDetails row read by the field-name constants, or, for updates, as a ParamArray
' of SqlParameter objects that builds the SET list. Updates locate the row by pallet stock ID,
' transaction ID and date-time together. All failures except ThreadAbortException are rethrown as
' ApplicationException with the method name in the message.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPalletStockDetails

	''' <summary>
	''' Each column has a name constant and a SqlDbType constant; the drRow overloads index the row
	''' with these names, so renaming a constant changes which column is read.
	''' </summary>
	Public Const FieldNamefldPalletStockID As String = "fldPalletStockID"
	Public Const FieldTypefldPalletStockID As System.Data.SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldTransactionID As String = "fldTransactionID"
	Public Const FieldTypefldTransactionID As System.Data.SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldPalletStockDetailsCartonSold As String = "fldPalletStockDetailsCartonSold"
	Public Const FieldTypefldPalletStockDetailsCartonSold As System.Data.SqlDbType = SqlDbType.Bit
	''' <summary>
	''' Besides the two IDs, this date-time column is part of the WHERE clause in every Update
	''' overload, so an update only reaches a row whose stored date-time equals the value passed in.
	''' </summary>
	Public Const FieldNamefldPalletStockDateTime As String = "fldPalletStockDateTime"
	Public Const FieldTypefldPalletStockDateTime As System.Data.SqlDbType = SqlDbType.DateTime


	''' <summary>
	''' Inserts a record into clsDbPalletStockDetails
	''' </summary>
	''' <remarks>Uses default database connection and timeout</remarks>
	Friend Shared Sub Insert( _
	 ByVal lngfldPalletStockID As Long, _
	 ByVal lngfldTransactionID As Long, _
	 ByVal blnfldPalletStockDetailsCartonSold As System.Nullable(Of Boolean), _
	 ByVal dtfldPalletStockDateTime As System.DateTime)

		' The column list and the VALUES list must stay in the same order, because the statement
		' maps them by position; the parameters themselves bind by name.
		Dim strSql As String = "INSERT INTO [PalletStockDetails] (" & _
		 "[fldPalletStockID], " & _
		 "[fldTransactionID], " & _
		 "[fldPalletStockDetailsCartonSold], " & _
		 "[fldPalletStockDateTime]) " & _
		 "VALUES (@fldPalletStockID, @fldTransactionID, @fldPalletStockDetailsCartonSold, @fldPalletStockDateTime)"

		Try
			' This overload owns its connection: it opens a new one for this single insert and
			' disposes it before returning, so the insert cannot take part in any caller
			' transaction.
			Using scnConnection As New System.Data.SqlClient.SqlConnection _
			 (modGlobals.Connection.PcsConnectionString)

				scnConnection.Open()
				Using scmCommand As New System.Data.SqlClient.SqlCommand _
				 (strSql, scnConnection)

					' Fixed at 30 seconds, whatever timeout the connection string specifies.
					scmCommand.CommandTimeout = 30

					scmCommand.Parameters.Add("@fldPalletStockID", _
					 SqlDbType.BigInt).Value = lngfldPalletStockID
					scmCommand.Parameters.Add("@fldTransactionID", _
					 SqlDbType.BigInt).Value = lngfldTransactionID
					' A Nullable(Of Boolean) with no value would otherwise give the parameter a
					' null reference. SqlClient treats a null reference as a missing parameter
					' rather than as NULL, so DBNull.Value is set explicitly to store NULL in the
					' column.
					If blnfldPalletStockDetailsCartonSold Is Nothing Then
						scmCommand.Parameters.Add("@fldPalletStockDetailsCartonSold", _
						 SqlDbType.Bit).Value = DBNull.Value
					Else
						scmCommand.Parameters.Add("@fldPalletStockDetailsCartonSold", _
						 SqlDbType.Bit).Value = blnfldPalletStockDetailsCartonSold
					End If
					scmCommand.Parameters.Add("@fldPalletStockDateTime", _
					 SqlDbType.DateTime).Value = dtfldPalletStockDateTime

					' The affected-row count is discarded; a server error such as a constraint
					' violation surfaces as a SqlException and is wrapped below.
					scmCommand.ExecuteNonQuery()

				End Using
				' Dispose at the end of the Using block would also close the connection, including
				' when an exception skips this line.
				scnConnection.Close()

			End Using
			Return

		Catch ex As System.Threading.ThreadAbortException
			' ThreadAbortException passes through unwrapped so callers still see the thread abort
			' rather than an ApplicationException.
			Throw
		Catch ex As Exception
			' Any other failure, including connection errors, becomes an ApplicationException
			' whose message is the method prefix plus the inner message, with the original kept as
			' InnerException.
			Throw (New System.ApplicationException( _
			 "clsDbPalletStockDetails.Insert: " & _
			 "Error inserting record to table ""PalletStockDetails"": " & _
			 ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' Inserts a record into clsDbPalletStockDetails 
	''' defining all values manually
	''' </summary>
	''' <remarks>Uses default database connection and timeout</remarks>
	Friend Shared Sub InsertManualKeys( _
	 ByVal drRow As clsDrPalletStockDetails)

		' Same insert as the typed overload, but all four values come from a
		' clsDrPalletStockDetails row indexed by the field-name constants, and every key value is
		' supplied by the caller.
		Dim strSql As String = "INSERT INTO [PalletStockDetails] (" & _
		 "[fldPalletStockID], " & _
		 "[fldTransactionID], " & _
		 "[fldPalletStockDetailsCartonSold], " & _
		 "[fldPalletStockDateTime]) " & _
		 "VALUES (@fldPalletStockID, @fldTransactionID, @fldPalletStockDetailsCartonSold, @fldPalletStockDateTime)"

		Try
			Using scnConnection As New System.Data.SqlClient.SqlConnection _
			 (modGlobals.Connection.PcsConnectionString)

				scnConnection.Open()
				Using scmCommand As New System.Data.SqlClient.SqlCommand _
				 (strSql, scnConnection)

					scmCommand.CommandTimeout = 30

					' Row values are assigned without a Nothing check. A row field holding DBNull
					' is stored as NULL, and the BigInt, Bit and DateTime types decide how
					' SqlClient converts whatever object the row returns.
					scmCommand.Parameters.Add("@fldPalletStockID", _
					 SqlDbType.BigInt).Value = drRow(FieldNamefldPalletStockID)
					scmCommand.Parameters.Add("@fldTransactionID", _
					 SqlDbType.BigInt).Value = drRow(FieldNamefldTransactionID)
					scmCommand.Parameters.Add("@fldPalletStockDetailsCartonSold", _
					 SqlDbType.Bit).Value = drRow(FieldNamefldPalletStockDetailsCartonSold)
					scmCommand.Parameters.Add("@fldPalletStockDateTime", _
					 SqlDbType.DateTime).Value = drRow(FieldNamefldPalletStockDateTime)

					scmCommand.ExecuteNonQuery()

				End Using
				scnConnection.Close()

			End Using
			Return

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The prefix reads "Insert" even in InsertManualKeys, so the message text alone does
			' not tell the two methods apart.
			Throw (New System.ApplicationException( _
			 "clsDbPalletStockDetails.Insert: " & _
			 "Error inserting record to table ""PalletStockDetails"": " & _
			 ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' Inserts a record into clsDbPalletStockDetails
	''' </summary>
	''' <remarks>Uses default timeout</remarks>
	Friend Shared Sub Insert( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal lngfldPalletStockID As Long, _
	 ByVal lngfldTransactionID As Long, _
	 ByVal blnfldPalletStockDetailsCartonSold As System.Nullable(Of Boolean), _
	 ByVal dtfldPalletStockDateTime As System.DateTime)

		' The caller owns this connection. It must already be open, and it is neither opened nor
		' closed here, so several calls can share one connection.
		Dim strSql As String = "INSERT INTO [PalletStockDetails] (" & _
		 "[fldPalletStockID], " & _
		 "[fldTransactionID], " & _
		 "[fldPalletStockDetailsCartonSold], " & _
		 "[fldPalletStockDateTime]) " & _
		 "VALUES (@fldPalletStockID, @fldTransactionID, @fldPalletStockDetailsCartonSold, @fldPalletStockDateTime)"

		Try
			' Only the command is disposed here; the connection stays open for the caller's next
			' statement.
			Using scmCommand As New System.Data.SqlClient.SqlCommand _
			 (strSql, scConnection)

				scmCommand.CommandTimeout = 30

				scmCommand.Parameters.Add("@fldPalletStockID", _
				 SqlDbType.BigInt).Value = lngfldPalletStockID
				scmCommand.Parameters.Add("@fldTransactionID", _
				 SqlDbType.BigInt).Value = lngfldTransactionID
				If blnfldPalletStockDetailsCartonSold Is Nothing Then
					scmCommand.Parameters.Add("@fldPalletStockDetailsCartonSold", _
					 SqlDbType.Bit).Value = DBNull.Value
				Else
					scmCommand.Parameters.Add("@fldPalletStockDetailsCartonSold", _
					 SqlDbType.Bit).Value = blnfldPalletStockDetailsCartonSold
				End If
				scmCommand.Parameters.Add("@fldPalletStockDateTime", _
				 SqlDbType.DateTime).Value = dtfldPalletStockDateTime

				scmCommand.ExecuteNonQuery()

			End Using
			Return

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New System.ApplicationException( _
			 "clsDbPalletStockDetails.Insert: " & _
			 "Error inserting record to table ""PalletStockDetails"": " & _
			 ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' Inserts a record into clsDbPalletStockDetails 
	''' defining all values manually
	''' </summary>
	''' <remarks>Uses default timeout</remarks>
	Friend Shared Sub InsertManualKeys( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal drRow As clsDrPalletStockDetails)

		' Row-based insert on a caller-supplied open connection. As with the other row overloads,
		' the row must contain every one of the four field names or the indexer fails before the
		' command runs, and that failure is wrapped below.
		Dim strSql As String = "INSERT INTO [PalletStockDetails] (" & _
		 "[fldPalletStockID], " & _
		 "[fldTransactionID], " & _
		 "[fldPalletStockDetailsCartonSold], " & _
		 "[fldPalletStockDateTime]) " & _
		 "VALUES (@fldPalletStockID, @fldTransactionID, @fldPalletStockDetailsCartonSold, @fldPalletStockDateTime)"

		Try
			Using scmCommand As New System.Data.SqlClient.SqlCommand _
			 (strSql, scConnection)

				scmCommand.CommandTimeout = 30

				scmCommand.Parameters.Add("@fldPalletStockID", _
				 SqlDbType.BigInt).Value = drRow(FieldNamefldPalletStockID)
				scmCommand.Parameters.Add("@fldTransactionID", _
				 SqlDbType.BigInt).Value = drRow(FieldNamefldTransactionID)
				scmCommand.Parameters.Add("@fldPalletStockDetailsCartonSold", _
				 SqlDbType.Bit).Value = drRow(FieldNamefldPalletStockDetailsCartonSold)
				scmCommand.Parameters.Add("@fldPalletStockDateTime", _
				 SqlDbType.DateTime).Value = drRow(FieldNamefldPalletStockDateTime)

				scmCommand.ExecuteNonQuery()

			End Using
			Return

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New System.ApplicationException( _
			 "clsDbPalletStockDetails.Insert: " & _
			 "Error inserting record to table ""PalletStockDetails"": " & _
			 ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' Inserts a record into clsDbPalletStockDetails
	''' </summary>
	Friend Shared Sub Insert( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
	 ByVal lngfldPalletStockID As Long, _
	 ByVal lngfldTransactionID As Long, _
	 ByVal blnfldPalletStockDetailsCartonSold As System.Nullable(Of Boolean), _
	 ByVal dtfldPalletStockDateTime As System.DateTime)

		' The command is created with the caller's transaction, so the insert commits or rolls
		' back with it. SqlClient requires this transaction to belong to scConnection. Commit and
		' rollback are left to the caller.
		Dim strSql As String = "INSERT INTO [PalletStockDetails] (" & _
		 "[fldPalletStockID], " & _
		 "[fldTransactionID], " & _
		 "[fldPalletStockDetailsCartonSold], " & _
		 "[fldPalletStockDateTime]) " & _
		 "VALUES (@fldPalletStockID, @fldTransactionID, @fldPalletStockDetailsCartonSold, @fldPalletStockDateTime)"

		Try
			Using scmCommand As New System.Data.SqlClient.SqlCommand _
			 (strSql, scConnection, stTransaction)

				scmCommand.CommandTimeout = 30

				scmCommand.Parameters.Add("@fldPalletStockID", _
				 SqlDbType.BigInt).Value = lngfldPalletStockID
				scmCommand.Parameters.Add("@fldTransactionID", _
				 SqlDbType.BigInt).Value = lngfldTransactionID
				If blnfldPalletStockDetailsCartonSold Is Nothing Then
					scmCommand.Parameters.Add("@fldPalletStockDetailsCartonSold", _
					 SqlDbType.Bit).Value = DBNull.Value
				Else
					scmCommand.Parameters.Add("@fldPalletStockDetailsCartonSold", _
					 SqlDbType.Bit).Value = blnfldPalletStockDetailsCartonSold
				End If
				scmCommand.Parameters.Add("@fldPalletStockDateTime", _
				 SqlDbType.DateTime).Value = dtfldPalletStockDateTime

				' A failure is rethrown after wrapping, but the transaction is not rolled back
				' here; the caller decides whether to roll back.
				scmCommand.ExecuteNonQuery()

			End Using
			Return

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New System.ApplicationException( _
			 "clsDbPalletStockDetails.Insert: " & _
			 "Error inserting record to table ""PalletStockDetails"": " & _
			 ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' Inserts a record into clsDbPalletStockDetails 
	''' defining all values manually
	''' </summary>
	Friend Shared Sub InsertManualKeys( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
	 ByVal drRow As clsDrPalletStockDetails)

		' Row-based insert inside the caller's transaction, combining the column reads of
		' InsertManualKeys with the enlistment of the transactional Insert.
		Dim strSql As String = "INSERT INTO [PalletStockDetails] (" & _
		 "[fldPalletStockID], " & _
		 "[fldTransactionID], " & _
		 "[fldPalletStockDetailsCartonSold], " & _
		 "[fldPalletStockDateTime]) " & _
		 "VALUES (@fldPalletStockID, @fldTransactionID, @fldPalletStockDetailsCartonSold, @fldPalletStockDateTime)"

		Try
			Using scmCommand As New System.Data.SqlClient.SqlCommand _
			 (strSql, scConnection, stTransaction)

				scmCommand.CommandTimeout = 30

				scmCommand.Parameters.Add("@fldPalletStockID", _
				 SqlDbType.BigInt).Value = drRow(FieldNamefldPalletStockID)
				scmCommand.Parameters.Add("@fldTransactionID", _
				 SqlDbType.BigInt).Value = drRow(FieldNamefldTransactionID)
				scmCommand.Parameters.Add("@fldPalletStockDetailsCartonSold", _
				 SqlDbType.Bit).Value = drRow(FieldNamefldPalletStockDetailsCartonSold)
				scmCommand.Parameters.Add("@fldPalletStockDateTime", _
				 SqlDbType.DateTime).Value = drRow(FieldNamefldPalletStockDateTime)

				scmCommand.ExecuteNonQuery()

			End Using
			Return

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New System.ApplicationException( _
			 "clsDbPalletStockDetails.Insert: " & _
			 "Error inserting record to table ""PalletStockDetails"": " & _
			 ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' Updates a record in the clsDbPalletStockDetails
	''' </summary>
	''' <remarks>Uses default database connection and timeout</remarks>
	Friend Shared Sub Update( _
	 ByVal lngfldPalletStockID As Long, _
	 ByVal lngfldTransactionID As Long, _
	 ByVal blnfldPalletStockDetailsCartonSold As System.Nullable(Of Boolean), _
	 ByVal dtfldPalletStockDateTime As System.DateTime)

		' Only fldPalletStockDetailsCartonSold is changed. The two IDs and the date-time act as a
		' composite match key, so those values cannot be changed through this statement.
		Dim strSql As String = "UPDATE [PalletStockDetails] SET " & _
		  "[fldPalletStockDetailsCartonSold] = @fldPalletStockDetailsCartonSold " & _
		 "WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

		Try
			Using scnConnection As New System.Data.SqlClient.SqlConnection _
			 (modGlobals.Connection.PcsConnectionString)

				scnConnection.Open()
				Using scmCommand As New System.Data.SqlClient.SqlCommand _
				 (strSql, scnConnection)

					scmCommand.CommandTimeout = 30

					' The parameters are added in a different order from where they appear in the
					' SQL; this is harmless because SqlClient binds them by name.
					scmCommand.Parameters.Add("@fldPalletStockID", _
					 SqlDbType.BigInt).Value = lngfldPalletStockID
					scmCommand.Parameters.Add("@fldTransactionID", _
					 SqlDbType.BigInt).Value = lngfldTransactionID
					scmCommand.Parameters.Add("@fldPalletStockDateTime", _
					 SqlDbType.DateTime).Value = dtfldPalletStockDateTime
					If blnfldPalletStockDetailsCartonSold Is Nothing Then
						scmCommand.Parameters.Add("@fldPalletStockDetailsCartonSold", _
						 SqlDbType.Bit).Value = DBNull.Value
					Else
						scmCommand.Parameters.Add("@fldPalletStockDetailsCartonSold", _
						 SqlDbType.Bit).Value = blnfldPalletStockDetailsCartonSold
					End If

					' If no row matches the three key values, nothing changes and no error is
					' raised, because the row count returned here is ignored.
					scmCommand.ExecuteNonQuery()

				End Using
				scnConnection.Close()

			End Using
			Return

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New System.ApplicationException( _
			 "clsDbPalletStockDetails.Update: " & _
			 "Error updating record in table ""PalletStockDetails"": " & _
			 ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' Updates a record in the clsDbPalletStockDetails
	''' </summary>
	''' <remarks>Uses default database connection and timeout</remarks>
	Friend Shared Sub Update( _
	 ByVal drRow As clsDrPalletStockDetails)

		' Row-based update: the key values and the new flag are all read from the row, so the
		' row's key fields must still hold the values stored in the table.
		Dim strSql As String = "UPDATE [PalletStockDetails] SET " & _
		  "[fldPalletStockDetailsCartonSold] = @fldPalletStockDetailsCartonSold " & _
		 "WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

		Try
			Using scnConnection As New System.Data.SqlClient.SqlConnection _
			 (modGlobals.Connection.PcsConnectionString)

				scnConnection.Open()
				Using scmCommand As New System.Data.SqlClient.SqlCommand _
				 (strSql, scnConnection)

					scmCommand.CommandTimeout = 30

					scmCommand.Parameters.Add("@fldPalletStockID", _
					 SqlDbType.BigInt).Value = drRow(FieldNamefldPalletStockID)
					scmCommand.Parameters.Add("@fldTransactionID", _
					 SqlDbType.BigInt).Value = drRow(FieldNamefldTransactionID)
					scmCommand.Parameters.Add("@fldPalletStockDateTime", _
					 SqlDbType.DateTime).Value = drRow(FieldNamefldPalletStockDateTime)
					' Passed straight from the row, so DBNull in the row sets the flag to NULL.
					scmCommand.Parameters.Add("@fldPalletStockDetailsCartonSold", _
					 SqlDbType.Bit).Value = drRow(FieldNamefldPalletStockDetailsCartonSold)

					scmCommand.ExecuteNonQuery()

				End Using
				scnConnection.Close()

			End Using
			Return

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New System.ApplicationException( _
			 "clsDbPalletStockDetails.Update: " & _
			 "Error updating record in table ""PalletStockDetails"": " & _
			 ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' Updates a record in the clsDbPalletStockDetails
	''' </summary>
	''' <remarks>Uses default database connection and timeout</remarks>
	Friend Shared Sub Update( _
	 ByVal lngfldPalletStockID As Long, _
	 ByVal lngfldTransactionID As Long, _
	 ByVal dtfldPalletStockDateTime As System.DateTime, _
	 ByVal ParamArray aspParams() As SqlParameter)

		' Flexible update: each extra SqlParameter names a column to set, and the three key
		' arguments locate the row. The SET clause is built from the parameter names before any
		' connection is opened, so a bad name fails without touching the database.
		Dim strParamName As String
		Dim lstParamFieldNames As List(Of String) = New List(Of String)()

		Try
			' Iterate thru optional parameters, adding SET sql for each parameter
			For Each spParam As SqlParameter In aspParams
				' This check throws inside the Try, so the outer catch wraps it again. The caller
				' then sees "clsDbPalletStockDetails.Update: Error updating record in table
				' ""PalletStockDetails"": Parameter name missing leading '@'. Parameter: ..." with
				' the check's exception as InnerException.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw (New System.ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & _
					 spParam.ParameterName))
				End If
				' TrimStart removes every leading '@', so "@@x" also becomes column x while the
				' SQL still refers to the parameter as "@@x".
				strParamName = spParam.ParameterName.TrimStart(New Char() {"@"c})
				' For example, a parameter named "@fldPalletStockDetailsCartonSold" adds
				' "[fldPalletStockDetailsCartonSold] = @fldPalletStockDetailsCartonSold" to the
				' SET list.
				lstParamFieldNames.Add("[" & strParamName & "] = " & spParam.ParameterName)
			Next

			' With one parameter, the statement reads "UPDATE [PalletStockDetails] SET [col] =
			' @col WHERE ..."; several parameters are joined with ", ". With no parameters the SET
			' list is empty, the server rejects the statement, and the error arrives wrapped as
			' ApplicationException.
			Dim strSql As String = _
			 "UPDATE [PalletStockDetails] SET " & _
			 String.Join(", ", lstParamFieldNames.ToArray()) & _
			 " WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

			Using scnConnection As New System.Data.SqlClient.SqlConnection _
			 (modGlobals.Connection.PcsConnectionString)

				scnConnection.Open()
				Using scmCommand As New System.Data.SqlClient.SqlCommand _
				 (strSql, scnConnection)

					scmCommand.CommandTimeout = 30

					scmCommand.Parameters.Add("@fldPalletStockID", _
					 SqlDbType.BigInt).Value = lngfldPalletStockID
					scmCommand.Parameters.Add("@fldTransactionID", _
					 SqlDbType.BigInt).Value = lngfldTransactionID
					scmCommand.Parameters.Add("@fldPalletStockDateTime", _
					 SqlDbType.DateTime).Value = dtfldPalletStockDateTime
					' The caller's SqlParameter objects are added to this command as they are, so
					' their own type and value decide what is sent. A SqlParameter can belong to
					' only one parameter collection, so each call needs freshly created
					' parameters.
					scmCommand.Parameters.AddRange(aspParams)

					scmCommand.ExecuteNonQuery()

				End Using
				scnConnection.Close()

			End Using
			Return

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New System.ApplicationException( _
			 "clsDbPalletStockDetails.Update: " & _
			 "Error updating record in table ""PalletStockDetails"": " & _
			 ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' Updates a record in the clsDbPalletStockDetails
	''' </summary>
	''' <remarks>Uses default timeout</remarks>
	Friend Shared Sub Update( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal lngfldPalletStockID As Long, _
	 ByVal lngfldTransactionID As Long, _
	 ByVal blnfldPalletStockDetailsCartonSold As System.Nullable(Of Boolean), _
	 ByVal dtfldPalletStockDateTime As System.DateTime)

		' Same single-column update as the first Update, but on the caller's open connection,
		' which is left open afterwards.
		Dim strSql As String = "UPDATE [PalletStockDetails] SET " & _
		  "[fldPalletStockDetailsCartonSold] = @fldPalletStockDetailsCartonSold " & _
		 "WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

		Try
			Using scmCommand As New System.Data.SqlClient.SqlCommand _
			 (strSql, scConnection)

				scmCommand.CommandTimeout = 30

				scmCommand.Parameters.Add("@fldPalletStockID", _
				 SqlDbType.BigInt).Value = lngfldPalletStockID
				scmCommand.Parameters.Add("@fldTransactionID", _
				 SqlDbType.BigInt).Value = lngfldTransactionID
				scmCommand.Parameters.Add("@fldPalletStockDateTime", _
				 SqlDbType.DateTime).Value = dtfldPalletStockDateTime
				If blnfldPalletStockDetailsCartonSold Is Nothing Then
					scmCommand.Parameters.Add("@fldPalletStockDetailsCartonSold", _
					 SqlDbType.Bit).Value = DBNull.Value
				Else
					scmCommand.Parameters.Add("@fldPalletStockDetailsCartonSold", _
					 SqlDbType.Bit).Value = blnfldPalletStockDetailsCartonSold
				End If

				scmCommand.ExecuteNonQuery()

			End Using
			Return

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New System.ApplicationException( _
			 "clsDbPalletStockDetails.Update: " & _
			 "Error updating record in table ""PalletStockDetails"": " & _
			 ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' Updates a record in the clsDbPalletStockDetails
	''' </summary>
	''' <remarks>Uses default timeout</remarks>
	Friend Shared Sub Update( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal drRow As clsDrPalletStockDetails)

		' Row-based update on the caller's open connection; the key and the flag both come from
		' the row through the field-name constants.
		Dim strSql As String = "UPDATE [PalletStockDetails] SET " & _
		  "[fldPalletStockDetailsCartonSold] = @fldPalletStockDetailsCartonSold " & _
		 "WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

		Try
			Using scmCommand As New System.Data.SqlClient.SqlCommand _
			 (strSql, scConnection)

				scmCommand.CommandTimeout = 30

				scmCommand.Parameters.Add("@fldPalletStockID", _
				 SqlDbType.BigInt).Value = drRow(FieldNamefldPalletStockID)
				scmCommand.Parameters.Add("@fldTransactionID", _
				 SqlDbType.BigInt).Value = drRow(FieldNamefldTransactionID)
				scmCommand.Parameters.Add("@fldPalletStockDateTime", _
				 SqlDbType.DateTime).Value = drRow(FieldNamefldPalletStockDateTime)
				scmCommand.Parameters.Add("@fldPalletStockDetailsCartonSold", _
				 SqlDbType.Bit).Value = drRow(FieldNamefldPalletStockDetailsCartonSold)

				scmCommand.ExecuteNonQuery()

			End Using
			Return

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New System.ApplicationException( _
			 "clsDbPalletStockDetails.Update: " & _
			 "Error updating record in table ""PalletStockDetails"": " & _
			 ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' Updates a record in the clsDbPalletStockDetails
	''' </summary>
	''' <remarks>Uses default timeout</remarks>
	Friend Shared Sub Update( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal lngfldPalletStockID As Long, _
	 ByVal lngfldTransactionID As Long, _
	 ByVal dtfldPalletStockDateTime As System.DateTime, _
	 ByVal ParamArray aspParams() As SqlParameter)

		' Same dynamic SET building as the ParamArray overload above, but the command runs on the
		' caller's open connection instead of a new one.
		Dim strParamName As String
		Dim lstParamFieldNames As List(Of String) = New List(Of String)()

		Try
			' Iterate thru optional parameters, adding SET sql for each parameter
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					' As above, this exception is caught by the outer handler and rethrown wrapped
					' with the "Update" prefix.
					Throw (New System.ApplicationException( _
					 "Parameter name missing leading '@'. Parameter: " & _
					 spParam.ParameterName))
				End If
				strParamName = spParam.ParameterName.TrimStart(New Char() {"@"c})
				lstParamFieldNames.Add("[" & strParamName & "] = " & spParam.ParameterName)
			Next

			Dim strSql As String = _
			 "UPDATE [PalletStockDetails] SET " & _
			 String.Join(", ", lstParamFieldNames.ToArray()) & _
			 " WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

			Using scmCommand As New System.Data.SqlClient.SqlCommand _
			 (strSql, scConnection)

				scmCommand.CommandTimeout = 30

				scmCommand.Parameters.Add("@fldPalletStockID", _
				 SqlDbType.BigInt).Value = lngfldPalletStockID
				scmCommand.Parameters.Add("@fldTransactionID", _
				 SqlDbType.BigInt).Value = lngfldTransactionID
				scmCommand.Parameters.Add("@fldPalletStockDateTime", _
				 SqlDbType.DateTime).Value = dtfldPalletStockDateTime
				' The caller's parameters follow the three key parameters; their names must differ
				' from @fldPalletStockID, @fldTransactionID and @fldPalletStockDateTime, which are
				' already in the collection.
				scmCommand.Parameters.AddRange(aspParams)

				scmCommand.ExecuteNonQuery()

			End Using
			Return

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New System.ApplicationException( _
			 "clsDbPalletStockDetails.Update: " & _
			 "Error updating record in table ""PalletStockDetails"": " & _
			 ex.Message, ex))
		End Try

	End Sub

	''' <summary>
	''' Updates a record in the clsDbPalletStockDetails
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As System.Data.SqlClient.SqlConnection, _
	 ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
	 ByVal lngfldPalletStockID As Long, _
	 ByVal lngfldTransactionID As Long, _
	 ByVal blnfldPalletStockDetailsCartonSold As System.Nullable(Of Boolean), _
	 ByVal dtfldPalletStockDateTime As System.DateTime)

		' Transactional form of the single-column update. The command is bound to stTransaction,
		' which must belong to scConnection, and the change becomes permanent only when the caller
		' commits.
		Dim strSql As String = "UPDATE [PalletStockDetails] SET " & _
		  "[fldPalletStockDetailsCartonSold] = @fldPalletStockDetailsCartonSold " & _
		 "WHERE [fldPalletStockID] = @fldPalletStockID AND [fldTransactionID] = @fldTransactionID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

		Try
			Using scmCommand As New System.Data.SqlClient.SqlCommand _
			 (strSql, scConnection, stTransaction)

				scmCommand.CommandTimeout = 30

				scmCommand.Parameters.Add("@fldPalletStockID", _
				 SqlDbType.BigInt).Value = lngfldPalletStockID
				scmCommand.Parameters.Add("@fldTransactionID", _
				 SqlDbType.BigInt).Value = lngfldTransactionID
				scmCommand.Parameters.Add("@fldPalletStockDateTime", _
				 SqlDbType.DateTime).Value = dtfldPalletStockDateTime
				If blnfldPalletStockDetailsCartonSold Is Nothing Then
					scmCommand.Parameters.Add("@fldPalletStockDetailsCartonSold", _
					 SqlDbType.Bit).Value = DBNull.Value
				Else
					scmCommand.Parameters.Add("@fldPalletStockDetailsCartonSold", _
					 SqlDbType.Bit).Value = blnfldPalletStockDetailsCartonSold
				End If

				' As in the other updates, no matching row is not an error. A failure here leaves
				' the transaction open for the caller to roll back.
				scmCommand.ExecuteNonQuery()

			End Using
			Return

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw (New System.ApplicationException( _
			 "clsDbPalletStockDetails.Update: " & _
			 "Error updating record in table ""PalletStockDetails"": " & _
			 ex.Message, ex))
		End Try

	End Sub

End Class
