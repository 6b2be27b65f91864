' Reads and updates rows of the BatchProductTemplateItems table, which is keyed on the pair
' fldBatchProductTemplateID and fldBatchProductTemplateDetailsID. The Update overloads run on a
' connection the caller supplies, and optionally in the caller's transaction, so the caller
' controls opening, committing and closing. Each GetDataRow and GetDataTable method opens its own
' connection from Connection.PcsConnectionString, fills a clsDtBatchProductTemplateItems through a
' SqlDataAdapter, and closes that connection before returning. Filtered variants build their WHERE
' clause from the parameter names, so each name must be "@" plus a real column name. Every failure
' except a thread abort is rethrown as an ApplicationException that names the method and keeps the
' original as its inner exception.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchProductTemplateItems

#Region "Field Name Constants"

#End Region

#Region "Public Methods"

	''' <summary>
	''' Update a record in the database from the clsDbBatchProductTemplateItems.clsDrBatchProductTemplateItems object.
	''' </summary>
	''' <param name="scConnection">An open database connection to use for the update.</param>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrBatchProductTemplateItems)

		' Both keys are read from the row and used only in the WHERE clause, so this overload can
		' never change a record's key. The other four columns are always overwritten with whatever
		' values the row currently holds.
		Try

			Const strProc As String = "UPDATE [BatchProductTemplateItems] SET [fldProductCode] = @fldProductCode, [fldBatchProductTemplateQuantity] = @fldBatchProductTemplateQuantity, [fldBatchProductTemplateWeight] = @fldBatchProductTemplateWeight, [BatchProductTemplateItemTotal] = @BatchProductTemplateItemTotal" & _
				" WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

			Using cmd As SqlCommand = New SqlCommand(strProc, scConnection)

				' CommandTimeout is measured in seconds, so a statement still running after 30
				' seconds fails and is wrapped by the catch below.
				cmd.CommandTimeout = 30

				' The key parameters only locate the record. If the row's keys match nothing, the
				' statement updates zero rows and raises no error.
				cmd.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateID)
				cmd.Parameters.Add("@fldBatchProductTemplateDetailsID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateDetailsID)
				cmd.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
				' Quantity and weight are sent as SQL money, while the item total is sent as
				' decimal, so the parameter types follow each column's own type.
				cmd.Parameters.Add("@fldBatchProductTemplateQuantity", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductTemplateQuantity)
				cmd.Parameters.Add("@fldBatchProductTemplateWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductTemplateWeight)
				cmd.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplateItemTotal)

				' The rows-affected count returned by ExecuteNonQuery is discarded, so callers
				' cannot tell whether a record was actually matched.
				cmd.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged rather than wrapped, so it still reaches the
			' runtime as a ThreadAbortException.
			Throw
		Catch ex As Exception
			' Any other error, including a SQL or conversion error, becomes an
			' ApplicationException whose message carries the inner message and whose
			' InnerException keeps the stack for diagnosis.
			Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Update: Error updating record in table ""BatchProductTemplateItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Update a record in the database from the given parameters.
	''' </summary>
	''' <remarks>This method executes the update on an externally supplied connection.</remarks>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldBatchProductTemplateID As Long, ByVal lngfldBatchProductTemplateDetailsID As Long, ByVal ParamArray aspParams() As SqlParameter)

		' This overload updates only the columns the caller names through SqlParameter objects,
		' leaving every other column untouched.
		Dim strProc As String
		Dim strParamList As New List(Of String)

		Try

			For Each spParam As SqlParameter In aspParams

				' Names are validated before any SQL is built, so one bad name aborts the whole
				' update before anything is sent to the server.
				If Not spParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' The column name comes from the parameter name. For example,
					' "@fldProductCode" becomes "[fldProductCode] = @fldProductCode", so a name
					' that is not a real column fails on the server.
					strParamList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
				End If

			Next

			' With no parameters the SET clause is empty and the server rejects the statement, so
			' callers must pass at least one parameter. The key columns stay in the WHERE clause
			' only.
			strProc = "UPDATE [BatchProductTemplateItems]" & _
				" SET " & String.Join(", ", strParamList.ToArray) & _
				" WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

			Using cmd As SqlCommand = New SqlCommand(strProc, scConnection)

				cmd.CommandTimeout = 30

				cmd.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateID
				cmd.Parameters.Add("@fldBatchProductTemplateDetailsID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateDetailsID
				' The caller's parameters are added after the two key parameters, and they must
				' carry the same names that were written into the SET clause above.
				cmd.Parameters.AddRange(aspParams)

				cmd.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Update: Error updating record in table ""BatchProductTemplateItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Update a record in the database from the given parameters.
	''' </summary>
	''' <remarks>This method is used to execute the update within an externally supplied transaction.</remarks>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchProductTemplateID As Long, ByVal lngfldBatchProductTemplateDetailsID As Long, ByVal strfldProductCode As String, ByVal decfldBatchProductTemplateQuantity As Decimal, ByVal decfldBatchProductTemplateWeight As Decimal, ByVal decBatchProductTemplateItemTotal As System.Nullable(Of Decimal))

		' This overload is the typed form of the full update, running inside the caller's
		' transaction and writing all four non-key columns from the arguments.
		Try

			Const strProc As String = "UPDATE [BatchProductTemplateItems]" & _
				" SET [fldProductCode] = @fldProductCode, [fldBatchProductTemplateQuantity] = @fldBatchProductTemplateQuantity, [fldBatchProductTemplateWeight] = @fldBatchProductTemplateWeight, [BatchProductTemplateItemTotal] = @BatchProductTemplateItemTotal" & _
				" WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

			' ADO.NET requires a command on a connection with a pending local transaction to be
			' enlisted in that transaction, so stTransaction must belong to scConnection.
			Using cmd As SqlCommand = New SqlCommand(strProc, scConnection, stTransaction)

				cmd.CommandTimeout = 30

				cmd.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateID
				cmd.Parameters.Add("@fldBatchProductTemplateDetailsID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateDetailsID
				cmd.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
				cmd.Parameters.Add("@fldBatchProductTemplateQuantity", SqlDbType.Money).Value = decfldBatchProductTemplateQuantity
				cmd.Parameters.Add("@fldBatchProductTemplateWeight", SqlDbType.Money).Value = decfldBatchProductTemplateWeight
				' A Nothing total is sent as DBNull, which stores SQL NULL in
				' BatchProductTemplateItemTotal. Any other value is sent as a decimal.
				If Not decBatchProductTemplateItemTotal.HasValue Then
					cmd.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmd.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = decBatchProductTemplateItemTotal
				End If

				cmd.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Update: Error updating record in table ""BatchProductTemplateItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Update a record in the database from the clsDbBatchProductTemplateItems.clsDrBatchProductTemplateItems object.
	''' </summary>
	''' <param name="scConnection">An open database connection to use for the update.</param>
	''' <param name="stTransaction">A valid database transaction to use for the update.</param>
	''' <remarks>This method executes within an externally supplied transaction.</remarks>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrBatchProductTemplateItems)

		' This overload does the same as the row-based update above, but enlists the command in
		' the caller's transaction so it commits or rolls back with the caller's other work.
		Try

			Const strProc As String = "UPDATE [BatchProductTemplateItems] SET [fldProductCode] = @fldProductCode, [fldBatchProductTemplateQuantity] = @fldBatchProductTemplateQuantity, [fldBatchProductTemplateWeight] = @fldBatchProductTemplateWeight, [BatchProductTemplateItemTotal] = @BatchProductTemplateItemTotal" & _
				" WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

			Using cmd As SqlCommand = New SqlCommand(strProc, scConnection, stTransaction)

				cmd.CommandTimeout = 30

				cmd.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateID)
				cmd.Parameters.Add("@fldBatchProductTemplateDetailsID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateDetailsID)
				cmd.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
				cmd.Parameters.Add("@fldBatchProductTemplateQuantity", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductTemplateQuantity)
				cmd.Parameters.Add("@fldBatchProductTemplateWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductTemplateWeight)
				cmd.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplateItemTotal)

				cmd.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Update: Error updating record in table ""BatchProductTemplateItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Update a record in the database from the given parameters.
	''' </summary>
	''' <remarks>This method is used to execute the update within an externally supplied transaction.</remarks>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchProductTemplateID As Long, ByVal lngfldBatchProductTemplateDetailsID As Long, ByVal ParamArray aspParams() As SqlParameter)

		' This overload matches the parameter-list update, but runs in the caller's transaction.
		' Every parameter name needs a leading "@" and maps to the column of the same name.
		Dim strProc As String
		Dim strParamList As New List(Of String)

		Try

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					strParamList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
				End If

			Next

			strProc = "UPDATE [BatchProductTemplateItems]" & _
				" SET " & String.Join(", ", strParamList.ToArray) & _
				" WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

			Using cmd As SqlCommand = New SqlCommand(strProc, scConnection, stTransaction)

				cmd.CommandTimeout = 30

				cmd.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateID
				cmd.Parameters.Add("@fldBatchProductTemplateDetailsID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateDetailsID
				cmd.Parameters.AddRange(aspParams)

				cmd.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Update: Error updating record in table ""BatchProductTemplateItems"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Return a single clsDrBatchProductTemplateItems object with no filter (all rows).
	''' </summary>
	Friend Shared Function GetDataRow() As clsDrBatchProductTemplateItems

		' The query has no WHERE clause and no ORDER BY, so the result is the first row the server
		' happens to return, or Nothing when the table is empty.
		Dim drData As clsDrBatchProductTemplateItems = Nothing

		Try

			Const strProc As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal]" & _
			" FROM [BatchProductTemplateItems]"

			' The read methods never share a connection: each one opens a new connection here and
			' releases it at the end of the Using block, even when an error occurs.
			Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmd As SqlCommand = New SqlCommand(strProc, scConnection)

					cmd.CommandTimeout = 30

					Using da As SqlDataAdapter = New SqlDataAdapter(cmd)

						Using dt As clsDtBatchProductTemplateItems = New clsDtBatchProductTemplateItems
							da.Fill(dt)
							' Nothing is returned when no row is read, so callers must check the
							' result for Nothing before using it.
							If dt.Rows.Count > 0 Then
							' The cast works because the typed table creates rows of type
							' clsDrBatchProductTemplateItems.
							drData = CType(dt.Rows(0), clsDrBatchProductTemplateItems)
						End If
						End Using

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchProductTemplateItems.GetDataRow: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
		End Try

		Return drData

	End Function

	''' <summary>
	''' Return a single clsDrBatchProductTemplateItems object (including all fields) filtered on the arguments specified.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchProductTemplateItems

		' This overload returns the first row matching every given parameter as an equality test.
		' With no parameters it behaves like the unfiltered GetDataRow.
		Dim drData As clsDrBatchProductTemplateItems = Nothing

		Try

			Dim strList As New List(Of String)
			Dim strProc As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal]" & _
			" FROM [BatchProductTemplateItems]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Trim removes "@" from both ends of the name, so "@fldProductCode" yields the
				' column fldProductCode.
				strList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			' The conditions are joined with AND. For example, two parameters produce "WHERE
			' [fldProductCode] = @fldProductCode AND [fldBatchProductTemplateID] =
			' @fldBatchProductTemplateID".
			If strList.Count > 0 Then strProc &= " WHERE " & Join(strList.ToArray, " AND ")

			Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmd As SqlCommand = New SqlCommand(strProc, scConnection)

					cmd.CommandTimeout = 30

					' The same parameter objects whose names built the WHERE clause supply the
					' values, so each name and its value stay paired.
					cmd.Parameters.AddRange(aspParams)

					Using da As SqlDataAdapter = New SqlDataAdapter(cmd)

						Using dt As clsDtBatchProductTemplateItems = New clsDtBatchProductTemplateItems
							da.Fill(dt)
							If dt.Rows.Count > 0 Then
							drData = CType(dt.Rows(0), clsDrBatchProductTemplateItems)
						End If
						End Using

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchProductTemplateItems.GetDataRow: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
		End Try

		Return drData

	End Function

	''' <summary>
	''' Return a single clsDrBatchProductTemplateItems object (including all fields) filtered on the arguments specified.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchProductTemplateItems

		' This method works like the filtered GetDataRow, except that string-valued parameters are
		' matched with LIKE instead of equality.
		Dim drData As clsDrBatchProductTemplateItems = Nothing

		Try

			Dim strList As New List(Of String)
			Dim strProc As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal]" & _
			" FROM [BatchProductTemplateItems]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' The test uses the runtime type of the parameter's Value. A String gets LIKE, so
				' the caller supplies any wildcards, for example "AB%" matches codes starting with
				' AB. Numbers and DBNull get "=".
				If TypeOf spParam.Value Is String Then
					strList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If

			Next

			If strList.Count > 0 Then strProc &= " WHERE " & Join(strList.ToArray, " AND ")

			Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmd As SqlCommand = New SqlCommand(strProc, scConnection)

					cmd.CommandTimeout = 30

					cmd.Parameters.AddRange(aspParams)

					Using da As SqlDataAdapter = New SqlDataAdapter(cmd)

						Using dt As clsDtBatchProductTemplateItems = New clsDtBatchProductTemplateItems
							da.Fill(dt)
							If dt.Rows.Count > 0 Then
							drData = CType(dt.Rows(0), clsDrBatchProductTemplateItems)
						End If
						End Using

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchProductTemplateItems.GetDataRow: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
		End Try

		Return drData

	End Function

	''' <summary>
	''' Return a single clsDrBatchProductTemplateItems object (including all fields) filtered on the primary key.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal lngfldBatchProductTemplateID As Long, ByVal lngfldBatchProductTemplateDetailsID As Long) As clsDrBatchProductTemplateItems

		' This lookup uses the primary key, so at most one row is expected, and Nothing is
		' returned when that key pair does not exist.
		Dim drData As clsDrBatchProductTemplateItems = Nothing

		Try

			Const strProc As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal]" & _
			" FROM [BatchProductTemplateItems]" & _
			" WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

			Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmd As SqlCommand = New SqlCommand(strProc, scConnection)

					cmd.CommandTimeout = 30

					' AddWithValue infers the SQL type from the argument, and a Long maps to
					' bigint, which matches the explicit BigInt used by the Update methods.
					cmd.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
					cmd.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)

					Using da As SqlDataAdapter = New SqlDataAdapter(cmd)

						Using dt As clsDtBatchProductTemplateItems = New clsDtBatchProductTemplateItems
							da.Fill(dt)
							If dt.Rows.Count > 0 Then
							drData = CType(dt.Rows(0), clsDrBatchProductTemplateItems)
						End If
						End Using

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchProductTemplateItems.GetDataRow: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
		End Try

		Return drData

	End Function

	''' <summary>
	''' Return a single clsDtBatchProductTemplateItems object with no filter (all rows).
	''' </summary>
	Friend Shared Function GetDataTable() As clsDtBatchProductTemplateItems

		' The method returns every row of the table as a typed table. The table is empty rather
		' than Nothing when no rows exist.
		Dim dtData As clsDtBatchProductTemplateItems

		Try

			Const strProc As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal]" & _
			" FROM [BatchProductTemplateItems]"

			Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmd As SqlCommand = New SqlCommand(strProc, scConnection)

					cmd.CommandTimeout = 30

					Using da As SqlDataAdapter = New SqlDataAdapter(cmd)

						' The table is created inside the Using block but not disposed, because
						' ownership passes to the caller as the return value.
						dtData = New clsDtBatchProductTemplateItems
						da.Fill(dtData)

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
		End Try

		Return dtData

	End Function

	''' <summary>
	''' Return a single clsDtBatchProductTemplateItems object with no filter (all rows), sorted on the given columns.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtBatchProductTemplateItems

		' strOrderBy is written directly into the SQL, so it is checked first against the known
		' columns and directions.
		Dim dtData As clsDtBatchProductTemplateItems

		Try

			' Only these six column names are accepted, and they are compared ignoring case.
			' Square brackets around a name are allowed because they are trimmed before the
			' comparison.
			Dim astrSortColumns() As String = {FieldNamefldBatchProductTemplateID, FieldNamefldBatchProductTemplateDetailsID, FieldNamefldProductCode, FieldNamefldBatchProductTemplateQuantity, FieldNamefldBatchProductTemplateWeight, FieldNameBatchProductTemplateItemTotal}

			' Each comma-separated part must be a column optionally followed by ASC or DESC. For
			' example, "fldProductCode DESC, [fldBatchProductTemplateID]" passes, while
			' "fldProductCode DESC NULLS" fails because it has three words.
			For Each strSortPart As String In strOrderBy.Split(","c)
				Dim astrWords() As String = strSortPart.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
				Dim strColumnName As String = If(astrWords.Length > 0, astrWords(0).Trim("["c, "]"c), "")
				' An empty strOrderBy, or an empty part such as the one left by a trailing comma,
				' has zero words and is rejected here.
				If astrWords.Length = 0 OrElse astrWords.Length > 2 OrElse _
					Not Array.Exists(astrSortColumns, Function(strColumn) String.Equals(strColumn, strColumnName, StringComparison.OrdinalIgnoreCase)) OrElse _
					(astrWords.Length = 2 AndAlso astrWords(1).ToUpperInvariant <> "ASC" AndAlso astrWords(1).ToUpperInvariant <> "DESC") Then
					Throw New ApplicationException("Invalid sort order: " & strOrderBy)
				End If
			Next

			' strOrderBy is appended only after every part has passed validation, and it is
			' appended exactly as the caller wrote it.
			Dim strProc As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal]" & _
			" FROM [BatchProductTemplateItems] ORDER BY " & strOrderBy

			Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmd As SqlCommand = New SqlCommand(strProc, scConnection)

					cmd.CommandTimeout = 30

					Using da As SqlDataAdapter = New SqlDataAdapter(cmd)

						dtData = New clsDtBatchProductTemplateItems
						da.Fill(dtData)

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
		End Try

		Return dtData

	End Function

	''' <summary>
	''' Return a single clsDtBatchProductTemplateItems object (including all fields) filtered on the arguments specified.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplateItems

		' This method returns all rows matching every parameter by equality, or the whole table
		' when no parameters are given. It builds its WHERE clause the same way as the filtered
		' GetDataRow.
		Dim dtData As clsDtBatchProductTemplateItems

		Try

			Dim strList As New List(Of String)
			Dim strProc As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal]" & _
			" FROM [BatchProductTemplateItems]"

			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' As in GetDataRow, the column comes from the name with "@" trimmed from both
				' ends, so each parameter name must equal a real column name.
				strList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			' Without any conditions the WHERE keyword is omitted entirely, which avoids sending
			' an empty WHERE clause to the server.
			If strList.Count > 0 Then strProc &= " WHERE " & Join(strList.ToArray, " AND ")

			Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmd As SqlCommand = New SqlCommand(strProc, scConnection)

					cmd.CommandTimeout = 30

					cmd.Parameters.AddRange(aspParams)

					Using da As SqlDataAdapter = New SqlDataAdapter(cmd)

						dtData = New clsDtBatchProductTemplateItems
						' Fill adds the matching rows to the typed table. If there are no matches,
						' the caller receives an empty table rather than Nothing.
						da.Fill(dtData)

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
		End Try

		Return dtData

	End Function

#End Region

End Class
