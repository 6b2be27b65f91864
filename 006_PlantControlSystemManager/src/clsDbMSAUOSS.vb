Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAUOSS

	''' <summary>
	''' These names serve both as SQL column names and as indexers into the row, so they must match
	''' the table's columns exactly.
	''' </summary>
	Public Const FieldNamefldMSAUOSS As String = "fldMSAUOSS"
	''' <summary>
	''' SqlDbType.Int is a 32-bit value, matching the Integer arguments and the parameter type used
	''' in every command.
	''' </summary>
	Public Const FieldTypefldMSAUOSS As SqlDbType = SqlDbType.Int
	Public Const FieldNamefldMSAOSSC As String = "fldMSAOSSC"
	Public Const FieldTypefldMSAOSSC As SqlDbType = SqlDbType.Int

#Region " Insert Methods "	

	''' <summary>
	''' Opens and disposes its own connection on each call, so two calls never share a connection or
	''' a transaction.
	''' </summary>
	Friend Overloads Shared Sub Insert( _
				ByVal intfldMSAUOSS As Integer, _
				ByVal intfldMSAOSSC As Integer)

		Try

			' Define the INSERT SQL statement.
			Dim strSQL As String = "INSERT INTO [MSAUOSS] ([fldMSAUOSS], [fldMSAOSSC]) VALUES " & _
						"(@fldMSAUOSS, @fldMSAOSSC)"

			' Create a new SqlConnection to the PcsData database.
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				' Open the connection.
				cnPCS.Open()

				' Create a new SqlCommand to insert the record.
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, cnPCS)

					' Set the command timeout.
					cmdToExecute.CommandTimeout = 30

					' Add the parameters.
					cmdToExecute.Parameters.Add("@fldMSAUOSS", SqlDbType.Int).Value = intfldMSAUOSS
					cmdToExecute.Parameters.Add("@fldMSAOSSC", SqlDbType.Int).Value = intfldMSAOSSC

					cmdToExecute.ExecuteNonQuery()

				End Using

				' The Using block also closes the connection when an error occurs; this Close runs
				' only on success.
				cnPCS.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			' Thread aborts are rethrown unchanged. This handler must stay ahead of the general
			' one, which would otherwise wrap them in ApplicationException.
			Throw
		Catch ex As Exception
			' Wraps every other failure, including connection and SQL errors. The original is kept
			' as InnerException, and its message follows the prefix.
			Throw New System.ApplicationException("clsDbMSAUOSS.Insert: Error inserting record to table ""MSAUOSS"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Takes both values from the row by column name, so the row must carry both columns. A DBNull
	''' in the row is sent as SQL NULL.
	''' </summary>
	Friend Overloads Shared Sub InsertManualKeys( _
				ByVal drRow As clsDrMSAUOSS)

		Try

			' Define the INSERT SQL statement.
			Dim strSQL As String = "INSERT INTO [MSAUOSS] ([fldMSAUOSS], [fldMSAOSSC]) VALUES " & _
						"(@fldMSAUOSS, @fldMSAOSSC)"

			' Create a new SqlConnection to the PcsData database.
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				' Open the connection.
				cnPCS.Open()

				' Create a new SqlCommand to insert the record.
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, cnPCS)

					' Set the command timeout.
					cmdToExecute.CommandTimeout = 30

					' Add the parameters.
					cmdToExecute.Parameters.Add("@fldMSAUOSS", SqlDbType.Int).Value = drRow(FieldNamefldMSAUOSS)
					cmdToExecute.Parameters.Add("@fldMSAOSSC", SqlDbType.Int).Value = drRow(FieldNamefldMSAOSSC)

					cmdToExecute.ExecuteNonQuery()

				End Using

				cnPCS.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAUOSS.Insert: Error inserting record to table ""MSAUOSS"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Uses the caller's connection, which must already be open. It is neither opened nor closed
	''' here, so the caller owns its lifetime.
	''' </summary>
	Friend Overloads Shared Sub Insert( _
				ByVal scConnection As SqlClient.SqlConnection, _
				ByVal intfldMSAUOSS As Integer, _
				ByVal intfldMSAOSSC As Integer)

		Try

			' Define the INSERT SQL statement.
			Dim strSQL As String = "INSERT INTO [MSAUOSS] ([fldMSAUOSS], [fldMSAOSSC]) VALUES " & _
						"(@fldMSAUOSS, @fldMSAOSSC)"

			' Create a new SqlCommand to insert the record.
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

				' Set the command timeout.
				cmdToExecute.CommandTimeout = 30

				' Add the parameters.
				cmdToExecute.Parameters.Add("@fldMSAUOSS", SqlDbType.Int).Value = intfldMSAUOSS
				cmdToExecute.Parameters.Add("@fldMSAOSSC", SqlDbType.Int).Value = intfldMSAOSSC

				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAUOSS.Insert: Error inserting record to table ""MSAUOSS"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Same as the row-based insert above, on the caller's open connection, which stays open
	''' afterwards.
	''' </summary>
	Friend Overloads Shared Sub InsertManualKeys( _
				ByVal scConnection As SqlClient.SqlConnection, _
				ByVal drRow As clsDrMSAUOSS)

		Try

			' Define the INSERT SQL statement.
			Dim strSQL As String = "INSERT INTO [MSAUOSS] ([fldMSAUOSS], [fldMSAOSSC]) VALUES " & _
						"(@fldMSAUOSS, @fldMSAOSSC)"

			' Create a new SqlCommand to insert the record.
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

				' Set the command timeout.
				cmdToExecute.CommandTimeout = 30

				' Add the parameters.
				cmdToExecute.Parameters.Add("@fldMSAUOSS", SqlDbType.Int).Value = drRow(FieldNamefldMSAUOSS)
				cmdToExecute.Parameters.Add("@fldMSAOSSC", SqlDbType.Int).Value = drRow(FieldNamefldMSAOSSC)

				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAUOSS.Insert: Error inserting record to table ""MSAUOSS"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' The transaction must belong to scConnection. The insert becomes permanent only when the
	''' caller commits, and is undone by a rollback.
	''' </summary>
	Friend Overloads Shared Sub Insert( _
				ByVal scConnection As SqlClient.SqlConnection, _
				ByVal stTransaction As SqlClient.SqlTransaction, _
				ByVal intfldMSAUOSS As Integer, _
				ByVal intfldMSAOSSC As Integer)

		Try

			' Define the INSERT SQL statement.
			Dim strSQL As String = "INSERT INTO [MSAUOSS] ([fldMSAUOSS], [fldMSAOSSC]) VALUES " & _
						"(@fldMSAUOSS, @fldMSAOSSC)"

			' Create a new SqlCommand to insert the record.
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				' Set the command timeout.
				cmdToExecute.CommandTimeout = 30

				' Add the parameters.
				cmdToExecute.Parameters.Add("@fldMSAUOSS", SqlDbType.Int).Value = intfldMSAUOSS
				cmdToExecute.Parameters.Add("@fldMSAOSSC", SqlDbType.Int).Value = intfldMSAOSSC

				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAUOSS.Insert: Error inserting record to table ""MSAUOSS"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Same as the row-based insert, enlisted in the caller's transaction, which must belong to
	''' scConnection.
	''' </summary>
	Friend Overloads Shared Sub InsertManualKeys( _
				ByVal scConnection As SqlClient.SqlConnection, _
				ByVal stTransaction As SqlClient.SqlTransaction, _
				ByVal drRow As clsDrMSAUOSS)

		Try

			' Define the INSERT SQL statement.
			Dim strSQL As String = "INSERT INTO [MSAUOSS] ([fldMSAUOSS], [fldMSAOSSC]) VALUES " & _
						"(@fldMSAUOSS, @fldMSAOSSC)"

			' Create a new SqlCommand to insert the record.
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				' Set the command timeout.
				cmdToExecute.CommandTimeout = 30

				' Add the parameters.
				cmdToExecute.Parameters.Add("@fldMSAUOSS", SqlDbType.Int).Value = drRow(FieldNamefldMSAUOSS)
				cmdToExecute.Parameters.Add("@fldMSAOSSC", SqlDbType.Int).Value = drRow(FieldNamefldMSAOSSC)

				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAUOSS.Insert: Error inserting record to table ""MSAUOSS"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

#Region " Update Methods "	

	''' <summary>
	''' Matches the row by fldMSAUOSS and rewrites only fldMSAOSSC. The affected-row count is
	''' discarded, so a key with no row changes nothing and raises no error.
	''' </summary>
	Friend Overloads Shared Sub Update( _
				ByVal intfldMSAUOSS As Integer, _
				ByVal intfldMSAOSSC As Integer)

		Try

			' Define the UPDATE SQL statement.
			Dim strSQL As String = "UPDATE [MSAUOSS] SET [fldMSAOSSC] = @fldMSAOSSC " & _
				"WHERE [fldMSAUOSS] = @fldMSAUOSS"

			' Create a new SqlConnection to the PcsData database.
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				' Open the connection.
				cnPCS.Open()

				' Create a new SqlCommand to update the record.
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, cnPCS)

					' Set the command timeout.
					cmdToExecute.CommandTimeout = 30

					' Add the parameters.
					cmdToExecute.Parameters.Add("@fldMSAUOSS", SqlDbType.Int).Value = intfldMSAUOSS
					cmdToExecute.Parameters.Add("@fldMSAOSSC", SqlDbType.Int).Value = intfldMSAOSSC

					cmdToExecute.ExecuteNonQuery()

				End Using

				cnPCS.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAUOSS.Update: Error updating record in table ""MSAUOSS"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Both values come from the row's current values. The WHERE uses the row's current fldMSAUOSS,
	''' so changing that column in the row first sends the update to a different key.
	''' </summary>
	Friend Overloads Shared Sub Update(ByVal drRow As clsDrMSAUOSS)

		Try

			' Define the UPDATE SQL statement.
			Dim strSQL As String = "UPDATE [MSAUOSS] SET [fldMSAOSSC] = @fldMSAOSSC " & _
				"WHERE [fldMSAUOSS] = @fldMSAUOSS"

			' Create a new SqlConnection to the PcsData database.
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				' Open the connection.
				cnPCS.Open()

				' Create a new SqlCommand to update the record.
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, cnPCS)

					' Set the command timeout.
					cmdToExecute.CommandTimeout = 30

					' Add the parameters.
					cmdToExecute.Parameters.Add("@fldMSAUOSS", SqlDbType.Int).Value = drRow(FieldNamefldMSAUOSS)
					cmdToExecute.Parameters.Add("@fldMSAOSSC", SqlDbType.Int).Value = drRow(FieldNamefldMSAOSSC)

					cmdToExecute.ExecuteNonQuery()

				End Using

				cnPCS.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAUOSS.Update: Error updating record in table ""MSAUOSS"": " & ex.Message, ex)
		End Try

	End Sub

	Friend Overloads Shared Sub Update(ByVal intfldMSAUOSS As Integer, ByVal ParamArray aspParams As SqlParameter())

		Dim strSQL As String

		Try
			' Define the fields for the SET statement.
			Dim strSet As New List(Of String)()
			For Each spParam As SqlParameter In aspParams

				' This exception is raised inside the Try, so the general handler below wraps it
				' again in an ApplicationException with the Update prefix.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
								spParam.ParameterName)
				End If

				strSet.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			' Define the UPDATE SQL statement.
			strSQL = "UPDATE [MSAUOSS] SET " & String.Join(", ", strSet.ToArray()) & " " & _
						"WHERE [fldMSAUOSS] = @fldMSAUOSS"

			' Create a new SqlConnection to the PcsData database.
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				' Open the connection.
				cnPCS.Open()

				' Create a new SqlCommand to update the record.
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, cnPCS)

					' Set the command timeout.
					cmdToExecute.CommandTimeout = 30

					' Add the parameters.
					cmdToExecute.Parameters.Add("@fldMSAUOSS", SqlDbType.Int).Value = intfldMSAUOSS
					' The caller's SqlParameter objects are attached to this command's collection,
					' and a parameter already held by another command's collection is rejected, so
					' pass new parameter objects on each call.
					cmdToExecute.Parameters.AddRange(aspParams)

					cmdToExecute.ExecuteNonQuery()

				End Using

				cnPCS.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAUOSS.Update: Error updating record in table ""MSAUOSS"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Same key-based update, on the caller's open connection, which is left open.
	''' </summary>
	Friend Overloads Shared Sub Update( _
				ByVal scConnection As SqlClient.SqlConnection, _
				ByVal intfldMSAUOSS As Integer, _
				ByVal intfldMSAOSSC As Integer)

		Try

			' Define the UPDATE SQL statement.
			Dim strSQL As String = "UPDATE [MSAUOSS] SET [fldMSAOSSC] = @fldMSAOSSC " & _
				"WHERE [fldMSAUOSS] = @fldMSAUOSS"

			' Create a new SqlCommand to update the record.
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

				' Set the command timeout.
				cmdToExecute.CommandTimeout = 30

				' Add the parameters.
				cmdToExecute.Parameters.Add("@fldMSAUOSS", SqlDbType.Int).Value = intfldMSAUOSS
				cmdToExecute.Parameters.Add("@fldMSAOSSC", SqlDbType.Int).Value = intfldMSAOSSC

				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAUOSS.Update: Error updating record in table ""MSAUOSS"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Row-based update on the caller's open connection; the key comes from the row's current
	''' fldMSAUOSS.
	''' </summary>
	Friend Overloads Shared Sub Update( _
				ByVal scConnection As SqlClient.SqlConnection, _
				ByVal drRow As clsDrMSAUOSS)

		Try

			' Define the UPDATE SQL statement.
			Dim strSQL As String = "UPDATE [MSAUOSS] SET [fldMSAOSSC] = @fldMSAOSSC " & _
				"WHERE [fldMSAUOSS] = @fldMSAUOSS"

			' Create a new SqlCommand to update the record.
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

				' Set the command timeout.
				cmdToExecute.CommandTimeout = 30

				' Add the parameters.
				cmdToExecute.Parameters.Add("@fldMSAUOSS", SqlDbType.Int).Value = drRow(FieldNamefldMSAUOSS)
				cmdToExecute.Parameters.Add("@fldMSAOSSC", SqlDbType.Int).Value = drRow(FieldNamefldMSAOSSC)

				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAUOSS.Update: Error updating record in table ""MSAUOSS"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Column-chosen update on the caller's open connection. The same SET rules and empty-parameter
	''' behaviour apply as in the overload without a connection.
	''' </summary>
	Friend Overloads Shared Sub Update( _
				ByVal scConnection As SqlClient.SqlConnection, _
				ByVal intfldMSAUOSS As Integer, _
				ByVal ParamArray aspParams As SqlParameter())

		Dim strSQL As String

		Try
			' Define the fields for the SET statement.
			Dim strSet As New List(Of String)()
			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
								spParam.ParameterName)
				End If

				strSet.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			' Define the UPDATE SQL statement.
			strSQL = "UPDATE [MSAUOSS] SET " & String.Join(", ", strSet.ToArray()) & " " & _
						"WHERE [fldMSAUOSS] = @fldMSAUOSS"

			' Create a new SqlCommand to update the record.
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection)

				' Set the command timeout.
				cmdToExecute.CommandTimeout = 30

				' Add the parameters.
				cmdToExecute.Parameters.Add("@fldMSAUOSS", SqlDbType.Int).Value = intfldMSAUOSS
				' Key parameter first, then the caller's. The parameter objects become tied to
				' this command.
				cmdToExecute.Parameters.AddRange(aspParams)

				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAUOSS.Update: Error updating record in table ""MSAUOSS"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Key-based update inside the caller's transaction. Nothing is permanent until the caller
	''' commits.
	''' </summary>
	Friend Overloads Shared Sub Update( _
				ByVal scConnection As SqlClient.SqlConnection, _
				ByVal stTransaction As SqlClient.SqlTransaction, _
				ByVal intfldMSAUOSS As Integer, _
				ByVal intfldMSAOSSC As Integer)

		Try

			' Define the UPDATE SQL statement.
			Dim strSQL As String = "UPDATE [MSAUOSS] SET [fldMSAOSSC] = @fldMSAOSSC " & _
				"WHERE [fldMSAUOSS] = @fldMSAUOSS"

			' Create a new SqlCommand to update the record.
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				' Set the command timeout.
				cmdToExecute.CommandTimeout = 30

				' Add the parameters.
				cmdToExecute.Parameters.Add("@fldMSAUOSS", SqlDbType.Int).Value = intfldMSAUOSS
				cmdToExecute.Parameters.Add("@fldMSAOSSC", SqlDbType.Int).Value = intfldMSAOSSC

				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAUOSS.Update: Error updating record in table ""MSAUOSS"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Row-based update inside the caller's transaction, keyed by the row's current fldMSAUOSS.
	''' </summary>
	Friend Overloads Shared Sub Update( _
				ByVal scConnection As SqlClient.SqlConnection, _
				ByVal stTransaction As SqlClient.SqlTransaction, _
				ByVal drRow As clsDrMSAUOSS)

		Try

			' Define the UPDATE SQL statement.
			Dim strSQL As String = "UPDATE [MSAUOSS] SET [fldMSAOSSC] = @fldMSAOSSC " & _
				"WHERE [fldMSAUOSS] = @fldMSAUOSS"

			' Create a new SqlCommand to update the record.
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				' Set the command timeout.
				cmdToExecute.CommandTimeout = 30

				' Add the parameters.
				cmdToExecute.Parameters.Add("@fldMSAUOSS", SqlDbType.Int).Value = drRow(FieldNamefldMSAUOSS)
				cmdToExecute.Parameters.Add("@fldMSAOSSC", SqlDbType.Int).Value = drRow(FieldNamefldMSAOSSC)

				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAUOSS.Update: Error updating record in table ""MSAUOSS"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Column-chosen update inside the caller's transaction. Each parameter name without "@" must
	''' be a column of MSAUOSS.
	''' </summary>
	Friend Overloads Shared Sub Update( _
				ByVal scConnection As SqlClient.SqlConnection, _
				ByVal stTransaction As SqlClient.SqlTransaction, _
				ByVal intfldMSAUOSS As Integer, _
				ByVal ParamArray aspParams As SqlParameter())

		Dim strSQL As String

		Try
			' Define the fields for the SET statement.
			Dim strSet As New List(Of String)()
			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
								spParam.ParameterName)
				End If

				strSet.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			' Define the UPDATE SQL statement.
			strSQL = "UPDATE [MSAUOSS] SET " & String.Join(", ", strSet.ToArray()) & " " & _
						"WHERE [fldMSAUOSS] = @fldMSAUOSS"

			' Create a new SqlCommand to update the record.
			Using cmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				' Set the command timeout.
				cmdToExecute.CommandTimeout = 30

				' Add the parameters.
				cmdToExecute.Parameters.Add("@fldMSAUOSS", SqlDbType.Int).Value = intfldMSAUOSS
				' Key parameter first, then the caller's. The parameter objects become tied to
				' this command.
				cmdToExecute.Parameters.AddRange(aspParams)

				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAUOSS.Update: Error updating record in table ""MSAUOSS"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

#Region " GetDataRow Methods "	

	''' <summary>
	''' Returns the first row of the whole table, or Nothing when the table is empty. Without ORDER
	''' BY the server decides which row that is.
	''' </summary>
	Friend Overloads Shared Function GetDataRow() As clsDrMSAUOSS

		Dim drToReturn As clsDrMSAUOSS = Nothing

		Try
			' Define the SELECT SQL statement.
			Dim strSQL As String = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"
			' Create a new SqlConnection to the PcsData database.
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				' Open the connection.
				cnPCS.Open()

				' Create a new SqlCommand to select the data.
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, cnPCS)

					' Set the command timeout.
					cmdToExecute.CommandTimeout = 30

					' Create a new SqlDataAdapter to retrieve the data.
					Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)

						' Create a new DataTable to hold the data.
						Using dtToReturn As New clsDtMSAUOSS()

							daToFill.Fill(dtToReturn)

							' Return the row.
							If dtToReturn.Rows.Count > 0 Then
								drToReturn = dtToReturn.Rows(0)
							End If

						End Using

					End Using

				End Using

				cnPCS.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAUOSS.GetDataRow: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try

		Return drToReturn

	End Function

	Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams As SqlParameter()) As clsDrMSAUOSS

		Dim drToReturn As clsDrMSAUOSS = Nothing

		Try
			' Define the SELECT SQL statement.
			Dim strSQL As String

			Dim strWhere As New List(Of String)()
			strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
								spParam.ParameterName)
				End If

				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			' With no parameters no WHERE is added, so the query returns the same row as the
			' unfiltered overload.
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			' Create a new SqlConnection to the PcsData database.
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				' Open the connection.
				cnPCS.Open()

				' Create a new SqlCommand to select the data.
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, cnPCS)

					' Set the command timeout.
					cmdToExecute.CommandTimeout = 30

					' The same parameter objects that named the WHERE columns supply the values,
					' so each name must match its placeholder exactly.
					cmdToExecute.Parameters.AddRange(aspParams)

					' Create a new SqlDataAdapter to retrieve the data.
					Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)

						' Create a new DataTable to hold the data.
						Using dtToReturn As New clsDtMSAUOSS()

							daToFill.Fill(dtToReturn)

							' Return the row.
							If dtToReturn.Rows.Count > 0 Then
								drToReturn = dtToReturn.Rows(0)
							End If

						End Using

					End Using

				End Using

				cnPCS.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAUOSS.GetDataRow: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try

		Return drToReturn

	End Function

	''' <summary>
	''' Returns the first row that meets all parameter conditions, joined with AND. There is no
	''' ORDER BY, so among several matches the server decides which comes first.
	''' </summary>
	Friend Overloads Shared Function GetDataRowLike(ByVal ParamArray aspParams As SqlParameter()) As clsDrMSAUOSS

		Dim drToReturn As clsDrMSAUOSS = Nothing

		Try
			' Define the SELECT SQL statement.
			Dim strSQL As String

			Dim strWhere As New List(Of String)()
			strSQL = "SELECT [fldMSAUOSS], [fldMSAOSSC] FROM [MSAUOSS]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & _
								spParam.ParameterName)
				End If

				' The choice follows the runtime type of Value, not the parameter's SqlDbType.
				' Only String values use LIKE, and the caller must supply % or _ to get a pattern;
				' a string without them matches like an equality.
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next

			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			' Create a new SqlConnection to the PcsData database.
			Using cnPCS As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				' Open the connection.
				cnPCS.Open()

				' Create a new SqlCommand to select the data.
				Using cmdToExecute As New SqlClient.SqlCommand(strSQL, cnPCS)

					' Set the command timeout.
					cmdToExecute.CommandTimeout = 30

					' The same parameter objects that built the conditions supply the values; they
					' are attached to this command and cannot be reused by another one.
					cmdToExecute.Parameters.AddRange(aspParams)

					' Create a new SqlDataAdapter to retrieve the data.
					Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)

						' Create a new DataTable to hold the data.
						Using dtToReturn As New clsDtMSAUOSS()

							daToFill.Fill(dtToReturn)

							' Return the row.
							If dtToReturn.Rows.Count > 0 Then
								drToReturn = dtToReturn.Rows(0)
							End If

						End Using

					End Using

				End Using

				cnPCS.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbMSAUOSS.GetDataRow: Error retrieving data from table ""MSAUOSS"": " & ex.Message, ex)
		End Try

		Return drToReturn

	End Function

#End Region

End Class
