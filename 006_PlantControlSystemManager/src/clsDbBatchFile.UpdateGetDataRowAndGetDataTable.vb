' Reads and writes rows of the BatchFile table through parameterized SQL, as one part of the
' clsDbBatchFile data-access class. Update runs in three connection modes: it opens and closes its
' own connection from Connection.PcsConnectionString, it runs on a connection the caller has
' opened, or it also joins the caller's transaction. Each mode takes either a typed row or a list
' of SqlParameter objects naming only the columns to change, and the two caller-connection modes
' also take separate values. The read methods fill a clsDtBatchFile through a SqlDataAdapter and
' return either the table or its first row, with optional equality, LIKE or ORDER BY filtering.
' All methods handle errors the same way: a thread abort passes through unchanged, and any other
' failure, including the methods' own argument checks, is rethrown as an ApplicationException that
' carries the method name, the table and the inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbBatchFile

	''' <summary>
	''' Writes every non-key column of the row to the record whose fldBatchFileID matches the row's
	''' key, on a connection opened and closed here. If no record has that key, ExecuteNonQuery
	''' affects zero rows and the method returns without error, because the count is not checked.
	''' </summary>
	Friend Shared Sub Update(drRow As clsDrBatchFile)
		Try
			Dim strSql As String
			strSql = "UPDATE [BatchFile] SET" _
			 & " [fldBatchID] = @fldBatchID" _
			 & ", [fldBatchFileName] = @fldBatchFileName" _
			 & ", [fldBatchFileActive] = @fldBatchFileActive" _
			 & ", [fldBatchFileDescription] = @fldBatchFileDescription" _
			 & " WHERE [fldBatchFileID] = @fldBatchFileID"
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					' Every command in this class uses a 30 second timeout. A statement that runs
					' longer raises a SqlException, which the catch below wraps.
					scCommand.CommandTimeout = 30

					' Values are read from the row through the FieldName constants. The row's key
					' column only selects the record and is never itself in the SET list.
					scCommand.Parameters.Add("@fldBatchFileID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchFileID)
					scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
					scCommand.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileName)
					scCommand.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchFileActive)
					scCommand.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileDescription)

					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			' A ThreadAbortException is rethrown unchanged, so callers still see the abort as its
			' own type and not inside an ApplicationException.
			Throw
		Catch e As Exception
			' Any other failure becomes an ApplicationException. Its message puts the method and
			' table before the original message, and the original is kept as InnerException.
			Throw New ApplicationException("clsDbBatchFile.Update: Error updating record in table ""BatchFile"": " & e.Message, e)
		End Try
	End Sub

	Friend Shared Sub Update(lngfldBatchFileID As Long, ParamArray aspParams() As SqlParameter)
		Dim alstrSql As New List(Of String)
		Dim strSql As String
		Try
			For Each par As SqlParameter In aspParams
				If Not par.ParameterName.StartsWith("@") Then
					' This is thrown inside the Try, so the caller receives it wrapped, with
					' "clsDbBatchFile.Update: Error updating record in table" placed before this
					' text.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
				Else
					' A parameter named "@fldBatchFileName" yields "[fldBatchFileName] =
					' @fldBatchFileName", so the column name comes straight from the parameter
					' name.
					alstrSql.Add("[" & par.ParameterName.TrimStart("@"c) & "] = " & par.ParameterName)
				End If
			Next

			' For @fldBatchFileActive and @fldBatchFileDescription the text becomes "UPDATE
			' [BatchFile] SET [fldBatchFileActive] = @fldBatchFileActive,
			' [fldBatchFileDescription] = @fldBatchFileDescription WHERE [fldBatchFileID] =
			' @fldBatchFileID".
			strSql = "UPDATE [BatchFile] SET " _
			 & String.Join(", ", alstrSql.ToArray()) _
			 & " WHERE [fldBatchFileID] = @fldBatchFileID"
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					scCommand.Parameters.Add("@fldBatchFileID", SqlDbType.BigInt).Value = lngfldBatchFileID
					' The caller's SqlParameter objects join this command's collection. A
					' SqlParameter can belong to only one collection at a time, so each call needs
					' its own parameter objects.
					scCommand.Parameters.AddRange(aspParams)

					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbBatchFile.Update: Error updating record in table ""BatchFile"": " & e.Message, e)
		End Try
	End Sub

	''' <summary>
	''' Performs the same full-row update, but the values are passed separately and it runs on a
	''' connection the caller owns. That connection must already be open, and it is left open so
	''' several statements can share it.
	''' </summary>
	Friend Shared Sub Update(scConnection As SqlConnection, lngfldBatchFileID As Long, lngfldBatchID As Long, strfldBatchFileName As String, blnfldBatchFileActive As Boolean, strfldBatchFileDescription As String)
		Try
			Dim strSql As String
			strSql = "UPDATE [BatchFile] SET" _
			 & " [fldBatchID] = @fldBatchID" _
			 & ", [fldBatchFileName] = @fldBatchFileName" _
			 & ", [fldBatchFileActive] = @fldBatchFileActive" _
			 & ", [fldBatchFileDescription] = @fldBatchFileDescription" _
			 & " WHERE [fldBatchFileID] = @fldBatchFileID"
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@fldBatchFileID", SqlDbType.BigInt).Value = lngfldBatchFileID
				scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
				scCommand.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = strfldBatchFileName
				scCommand.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = blnfldBatchFileActive
				scCommand.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = strfldBatchFileDescription

				scCommand.ExecuteNonQuery()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbBatchFile.Update: Error updating record in table ""BatchFile"": " & e.Message, e)
		End Try
	End Sub

	''' <summary>
	''' Full-row update on the caller's open connection. The connection is neither opened nor closed
	''' here.
	''' </summary>
	Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsDrBatchFile)
		Try
			Dim strSql As String
			strSql = "UPDATE [BatchFile] SET" _
			 & " [fldBatchID] = @fldBatchID" _
			 & ", [fldBatchFileName] = @fldBatchFileName" _
			 & ", [fldBatchFileActive] = @fldBatchFileActive" _
			 & ", [fldBatchFileDescription] = @fldBatchFileDescription" _
			 & " WHERE [fldBatchFileID] = @fldBatchFileID"
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@fldBatchFileID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchFileID)
				scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
				scCommand.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileName)
				scCommand.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchFileActive)
				scCommand.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileDescription)

				scCommand.ExecuteNonQuery()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbBatchFile.Update: Error updating record in table ""BatchFile"": " & e.Message, e)
		End Try
	End Sub

	''' <summary>
	''' Partial update on the caller's open connection. The parameter-name rules are the same as in
	''' the ParamArray overload that opens its own connection.
	''' </summary>
	Friend Shared Sub Update(scConnection As SqlConnection, lngfldBatchFileID As Long, ParamArray aspParams() As SqlParameter)
		Dim alstrSql As New List(Of String)
		Dim strSql As String
		Try
			For Each par As SqlParameter In aspParams
				If Not par.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
				Else
					alstrSql.Add("[" & par.ParameterName.TrimStart("@"c) & "] = " & par.ParameterName)
				End If
			Next

			strSql = "UPDATE [BatchFile] SET " _
			 & String.Join(", ", alstrSql.ToArray()) _
			 & " WHERE [fldBatchFileID] = @fldBatchFileID"
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@fldBatchFileID", SqlDbType.BigInt).Value = lngfldBatchFileID
				scCommand.Parameters.AddRange(aspParams)

				scCommand.ExecuteNonQuery()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbBatchFile.Update: Error updating record in table ""BatchFile"": " & e.Message, e)
		End Try
	End Sub

	''' <summary>
	''' Explicit-value update inside the caller's transaction. When the connection has a pending
	''' local transaction, SqlClient requires each command to carry it, which is why it goes into
	''' the SqlCommand constructor. Commit and rollback stay with the caller.
	''' </summary>
	Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldBatchFileID As Long, lngfldBatchID As Long, strfldBatchFileName As String, blnfldBatchFileActive As Boolean, strfldBatchFileDescription As String)
		Try
			Dim strSql As String
			strSql = "UPDATE [BatchFile] SET" _
			 & " [fldBatchID] = @fldBatchID" _
			 & ", [fldBatchFileName] = @fldBatchFileName" _
			 & ", [fldBatchFileActive] = @fldBatchFileActive" _
			 & ", [fldBatchFileDescription] = @fldBatchFileDescription" _
			 & " WHERE [fldBatchFileID] = @fldBatchFileID"
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@fldBatchFileID", SqlDbType.BigInt).Value = lngfldBatchFileID
				scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
				scCommand.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = strfldBatchFileName
				scCommand.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = blnfldBatchFileActive
				scCommand.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = strfldBatchFileDescription

				scCommand.ExecuteNonQuery()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbBatchFile.Update: Error updating record in table ""BatchFile"": " & e.Message, e)
		End Try
	End Sub

	''' <summary>
	''' Full-row update inside the caller's transaction. As in the other overloads that take a
	''' connection, opening, closing and committing are left to the caller.
	''' </summary>
	Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrBatchFile)
		Try
			Dim strSql As String
			strSql = "UPDATE [BatchFile] SET" _
			 & " [fldBatchID] = @fldBatchID" _
			 & ", [fldBatchFileName] = @fldBatchFileName" _
			 & ", [fldBatchFileActive] = @fldBatchFileActive" _
			 & ", [fldBatchFileDescription] = @fldBatchFileDescription" _
			 & " WHERE [fldBatchFileID] = @fldBatchFileID"
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@fldBatchFileID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchFileID)
				scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
				scCommand.Parameters.Add("@fldBatchFileName", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileName)
				scCommand.Parameters.Add("@fldBatchFileActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchFileActive)
				scCommand.Parameters.Add("@fldBatchFileDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchFileDescription)

				scCommand.ExecuteNonQuery()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbBatchFile.Update: Error updating record in table ""BatchFile"": " & e.Message, e)
		End Try
	End Sub

	''' <summary>
	''' Partial update inside the caller's transaction. A failed '@' check throws before any
	''' statement runs, so the transaction is left as it was and the caller decides whether to roll
	''' back.
	''' </summary>
	Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldBatchFileID As Long, ParamArray aspParams() As SqlParameter)
		Dim alstrSql As New List(Of String)
		Dim strSql As String
		Try
			For Each par As SqlParameter In aspParams
				If Not par.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
				Else
					alstrSql.Add("[" & par.ParameterName.TrimStart("@"c) & "] = " & par.ParameterName)
				End If
			Next

			strSql = "UPDATE [BatchFile] SET " _
			 & String.Join(", ", alstrSql.ToArray()) _
			 & " WHERE [fldBatchFileID] = @fldBatchFileID"
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.Add("@fldBatchFileID", SqlDbType.BigInt).Value = lngfldBatchFileID
				scCommand.Parameters.AddRange(aspParams)

				scCommand.ExecuteNonQuery()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbBatchFile.Update: Error updating record in table ""BatchFile"": " & e.Message, e)
		End Try
	End Sub

	''' <summary>
	''' Returns the first row of the whole table, or Nothing when the table is empty. The query has
	''' no WHERE or ORDER BY, so the server decides which row comes first, and every row is read
	''' just to keep one.
	''' </summary>
	Friend Shared Function GetDataRow() As clsDrBatchFile
		Dim drReturn As clsDrBatchFile = Nothing
		Try
			Dim strSql As String
			strSql = "SELECT" _
			 & " [fldBatchFileID]" _
			 & ", [fldBatchID]" _
			 & ", [fldBatchFileName]" _
			 & ", [fldBatchFileActive]" _
			 & ", [fldBatchFileDescription]" _
			 & " FROM [BatchFile]"
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Using dtTable As New clsDtBatchFile
							sdaAdapter.Fill(dtTable)
							' An empty result leaves drReturn as Nothing, and callers must test
							' for that.
							If dtTable.Rows.Count > 0 Then
								drReturn = dtTable.Rows(0)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataRow: Error retrieving data from table ""BatchFile"": " & e.Message, e)
		End Try
		Return drReturn
	End Function

	Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsDrBatchFile
		Dim drReturn As clsDrBatchFile = Nothing
		Try
			Dim strSql As String
			Dim par As SqlParameter
			Dim colpar_asp As New List(Of String)
			strSql = "SELECT" _
			 & " [fldBatchFileID]" _
			 & ", [fldBatchID]" _
			 & ", [fldBatchFileName]" _
			 & ", [fldBatchFileActive]" _
			 & ", [fldBatchFileDescription]" _
			 & " FROM [BatchFile]"

			For Each par In aspParams
				If Not par.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
				Else
					colpar_asp.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
				End If
			Next

			' With no parameters no WHERE is added, and the call returns the same as the
			' parameterless GetDataRow.
			If colpar_asp.Count > 0 Then
				strSql &= " WHERE " & Join(colpar_asp.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Using dtTable As New clsDtBatchFile
							sdaAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								drReturn = dtTable.Rows(0)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataRow: Error retrieving data from table ""BatchFile"": " & e.Message, e)
		End Try
		Return drReturn
	End Function

	Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsDrBatchFile
		Dim drReturn As clsDrBatchFile = Nothing
		Try
			Dim strSql As String
			Dim par As SqlParameter
			Dim colpar_asp As New List(Of String)
			strSql = "SELECT" _
			 & " [fldBatchFileID]" _
			 & ", [fldBatchID]" _
			 & ", [fldBatchFileName]" _
			 & ", [fldBatchFileActive]" _
			 & ", [fldBatchFileDescription]" _
			 & " FROM [BatchFile]"

			For Each par In aspParams
				If Not par.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
				Else
					' The test checks the runtime type of Value and not the parameter's SqlDbType.
					' A string value is always treated as a pattern, so any '%', '_' or '[' inside
					' it acts as a wildcard.
					If TypeOf (par.Value) Is String Then
						colpar_asp.Add("[" & par.ParameterName.Trim("@"c) & "] LIKE " & par.ParameterName)
					Else
						colpar_asp.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
					End If
				End If
			Next

			If colpar_asp.Count > 0 Then
				strSql &= " WHERE " & Join(colpar_asp.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Using dtTable As New clsDtBatchFile
							sdaAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								drReturn = dtTable.Rows(0)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataRow: Error retrieving data from table ""BatchFile"": " & e.Message, e)
		End Try
		Return drReturn
	End Function

	''' <summary>
	''' Looks up one record by its key, returning Nothing when no record has that key. AddWithValue
	''' infers BigInt from the Long argument, which matches the type Update uses for this column.
	''' </summary>
	Friend Shared Function GetDataRow(lngfldBatchFileID As Long) As clsDrBatchFile
		Dim drReturn As clsDrBatchFile = Nothing
		Try
			Dim strSql As String
			strSql = "SELECT" _
			 & " [fldBatchFileID]" _
			 & ", [fldBatchID]" _
			 & ", [fldBatchFileName]" _
			 & ", [fldBatchFileActive]" _
			 & ", [fldBatchFileDescription]" _
			 & " FROM [BatchFile]" _
			 & " WHERE [fldBatchFileID] = @fldBatchFileID"
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@fldBatchFileID", lngfldBatchFileID)

					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Using dtTable As New clsDtBatchFile
							sdaAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then
								drReturn = dtTable.Rows(0)
							End If
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataRow: Error retrieving data from table ""BatchFile"": " & e.Message, e)
		End Try
		Return drReturn
	End Function

	''' <summary>
	''' Returns every record in a new clsDtBatchFile, in whatever order the server sends them. An
	''' empty table gives an empty table object, not Nothing.
	''' </summary>
	Friend Shared Function GetDataTable() As clsDtBatchFile
		Dim dtReturn As clsDtBatchFile
		Try
			Dim strSql As String
			strSql = "SELECT" _
			 & " [fldBatchFileID]" _
			 & ", [fldBatchID]" _
			 & ", [fldBatchFileName]" _
			 & ", [fldBatchFileActive]" _
			 & ", [fldBatchFileDescription]" _
			 & " FROM [BatchFile]"
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dtReturn = New clsDtBatchFile
						sdaAdapter.Fill(dtReturn)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & e.Message, e)
		End Try
		' dtReturn is set on every path that reaches this line, since any failure before the
		' assignment leaves through a Throw.
		Return dtReturn
	End Function

	''' <summary>
	''' Returns every record ordered by the caller's sort text. The text is checked before any SQL
	''' is built, and a failed check is wrapped like other errors, arriving as an
	''' ApplicationException whose message starts with "clsDbBatchFile.GetDataTable:".
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String) As clsDtBatchFile
		Dim dtReturn As clsDtBatchFile
		Try
			Dim strSql As String
			' Only column names, each with an optional ASC or DESC, pass, so
			' "[fldBatchFileName] DESC, fldBatchID" is accepted and anything with quotes,
			' semicolons, dashes or parentheses is refused before it reaches the SQL text.
			If Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If
			' The checked sort text is passed through OrderByTerm and added after ORDER BY as SQL
			' text. Column names in ORDER BY cannot be sent as SqlParameter values.
			strSql = "SELECT" _
			 & " [fldBatchFileID]" _
			 & ", [fldBatchID]" _
			 & ", [fldBatchFileName]" _
			 & ", [fldBatchFileActive]" _
			 & ", [fldBatchFileDescription]" _
			 & " FROM [BatchFile]" _
			 & " ORDER BY " & OrderByTerm(strOrderBy)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dtReturn = New clsDtBatchFile
						sdaAdapter.Fill(dtReturn)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & e.Message, e)
		End Try
		Return dtReturn
	End Function

	''' <summary>
	''' Returns all records whose columns equal every supplied parameter's value, with the
	''' conditions joined by AND. With no parameters the whole table comes back, and no match gives
	''' an empty table, never Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsDtBatchFile
		Dim dtReturn As clsDtBatchFile
		Try
			Dim strSql As String
			Dim par As SqlParameter
			Dim colpar_asp As New List(Of String)
			strSql = "SELECT" _
			 & " [fldBatchFileID]" _
			 & ", [fldBatchID]" _
			 & ", [fldBatchFileName]" _
			 & ", [fldBatchFileActive]" _
			 & ", [fldBatchFileDescription]" _
			 & " FROM [BatchFile]"

			For Each par In aspParams
				If Not par.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
				Else
					colpar_asp.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
				End If
			Next

			If colpar_asp.Count > 0 Then
				strSql &= " WHERE " & Join(colpar_asp.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dtReturn = New clsDtBatchFile
						sdaAdapter.Fill(dtReturn)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbBatchFile.GetDataTable: Error retrieving data from table ""BatchFile"": " & e.Message, e)
		End Try
		Return dtReturn
	End Function

End Class
