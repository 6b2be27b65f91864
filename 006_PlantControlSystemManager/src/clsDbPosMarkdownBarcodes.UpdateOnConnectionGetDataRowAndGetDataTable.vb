' Reads and writes rows of the PosMarkdownBarcodes table through parameterized SQL commands. The
' Update overloads run on a connection the caller supplies, with or without a transaction, and
' never open or close it. The read methods open their own connection from
' Connection.PcsConnectionString, fill a new clsDtPosMarkdownBarcodes through a SqlDataAdapter,
' and return either the whole table or its first row. The overloads that take a ParamArray of
' SqlParameter build their SET or WHERE list from the parameter names, so each name must be "@"
' followed by a column name. Errors come back wrapped in ApplicationException, except
' ThreadAbortException, which is rethrown unchanged.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosMarkdownBarcodes
	''' <summary>
	''' Every parameter name must start with this marker; the ParamArray methods strip it to get the
	''' column name and reject names without it.
	''' </summary>
	Private Const PARAM_PREFIX As String = "@"
	''' <summary>
	''' Used only in error messages; the SQL text names the table directly.
	''' </summary>
	Private Const TABLE_NAME As String = "PosMarkdownBarcodes"

	'**********************************************************************
	' Parameterized Update for the PosMarkdownBarcodes table.
	'**********************************************************************
	Friend Shared Overloads Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPosMarkdownBarcodes)
		Try
			' The fixed SQL uses @ID, @Barcode, @Amount and @Enabled, so PARAM_PREFIX joined to
			' each FieldName constant must give exactly those names or the values will not bind.
			Const strSQL As String = "UPDATE [PosMarkdownBarcodes] SET " & _
						"[Barcode] = @Barcode, " & _
						"[Amount] = @Amount, " & _
						"[Enabled] = @Enabled " & _
						"WHERE [ID] = @ID"

			' The caller's connection must already be open, since this method neither opens nor
			' closes it.
			Using cmdParameterized As New SqlCommand(strSQL, scConnection)
				' SqlCommand counts CommandTimeout in seconds, so a statement that runs longer
				' than 30 seconds fails and is reported through the Catch below.
				cmdParameterized.CommandTimeout = 30
				' The row's own ID picks the record to change, and the other three columns
				' overwrite what is stored; a DBNull in the row is sent to the server as NULL.
				cmdParameterized.Parameters.Add(PARAM_PREFIX & FieldNameID, SqlDbType.Int).Value = drRow(FieldNameID)
				cmdParameterized.Parameters.Add(PARAM_PREFIX & FieldNameBarcode, SqlDbType.VarChar).Value = drRow(FieldNameBarcode)
				cmdParameterized.Parameters.Add(PARAM_PREFIX & FieldNameAmount, SqlDbType.Decimal).Value = drRow(FieldNameAmount)
				cmdParameterized.Parameters.Add(PARAM_PREFIX & FieldNameEnabled, SqlDbType.Bit).Value = drRow(FieldNameEnabled)
				' The count of affected rows is ignored, so an ID with no matching record changes
				' nothing and raises no error.
				cmdParameterized.ExecuteNonQuery()
			End Using

		Catch exSQL As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown as is, so it is not wrapped in ApplicationException
			' like the other errors.
			Throw
		Catch ex As Exception
			' The original exception becomes the inner exception and its message is added, so the
			' caller sees both the table name and the cause.
			Throw New ApplicationException("clsDbPosMarkdownBarcodes.Update: Error updating record in table """ & TABLE_NAME & """: " & ex.Message, ex)
		End Try
	End Sub
	'**********************************************************************
	' Parameterized Update for the PosMarkdownBarcodes table.
	'**********************************************************************
	Friend Shared Overloads Sub Update(ByVal scConnection As SqlConnection, _
				ByVal intID As Integer, ByVal ParamArray aspParams() As SqlParameter)
		Dim strSQL As String
		Dim alsColumns As New List(Of String)

		Try
			' Each parameter becomes one assignment in the SET list, in the order given; for
			' example "@Amount" gives "[Amount] = @Amount".
			For Each spParam As SqlParameter In aspParams
				' The check covers only the leading marker; the rest of the name is used directly
				' as the column name.
				If Not spParam.ParameterName.StartsWith(PARAM_PREFIX) Then
					Throw New ApplicationException("Parameter name missing leading '" & PARAM_PREFIX & "'. Parameter: " & spParam.ParameterName)
				End If
				' TrimStart removes only leading "@" characters, so "@Barcode" maps to the column
				' [Barcode].
				alsColumns.Add("[" & spParam.ParameterName.TrimStart(PARAM_PREFIX) & "] = " & spParam.ParameterName)
			Next

			' At least one parameter is needed; with none, the SET list is empty, the server
			' rejects the statement, and the error is wrapped by the Catch below.
			strSQL = "UPDATE [PosMarkdownBarcodes] SET " & String.Join(", ", alsColumns.ToArray) & " WHERE [ID] = @ID"
			Using cmdParameterized As New SqlCommand(strSQL, scConnection)
				cmdParameterized.CommandTimeout = 30
				' @ID is added here from intID, so callers must not pass their own @ID parameter,
				' or the command will hold the name twice.
				cmdParameterized.Parameters.Add(PARAM_PREFIX & FieldNameID, SqlDbType.Int).Value = intID
				' AddRange adds the caller's SqlParameter objects to this command's parameter
				' collection.
				cmdParameterized.Parameters.AddRange(aspParams)
				cmdParameterized.ExecuteNonQuery()
			End Using

		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdownBarcodes.Update: Error updating record in table """ & TABLE_NAME & """: " & ex.Message, ex)
		End Try
	End Sub
	'**********************************************************************
	' Parameterized Update for the PosMarkdownBarcodes table.
	'**********************************************************************
	Friend Shared Overloads Sub Update(ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction, _
				ByVal intID As Integer, ByVal strBarcode As String, ByVal decAmount As Decimal, ByVal blnEnabled As Boolean)
		Try
			Const strSQL As String = "UPDATE [PosMarkdownBarcodes] SET " & _
						"[Barcode] = @Barcode, " & _
						"[Amount] = @Amount, " & _
						"[Enabled] = @Enabled " & _
						"WHERE [ID] = @ID"

			' The command is enlisted in the caller's transaction, so the update commits or rolls
			' back with the caller's other work; the caller must open the connection and start the
			' transaction on it beforehand.
			Using cmdParameterized As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdParameterized.CommandTimeout = 30
				' The four values come straight from the arguments rather than from a row object;
				' all three data columns are overwritten.
				cmdParameterized.Parameters.Add(PARAM_PREFIX & FieldNameID, SqlDbType.Int).Value = intID
				cmdParameterized.Parameters.Add(PARAM_PREFIX & FieldNameBarcode, SqlDbType.VarChar).Value = strBarcode
				cmdParameterized.Parameters.Add(PARAM_PREFIX & FieldNameAmount, SqlDbType.Decimal).Value = decAmount
				cmdParameterized.Parameters.Add(PARAM_PREFIX & FieldNameEnabled, SqlDbType.Bit).Value = blnEnabled
				cmdParameterized.ExecuteNonQuery()
			End Using

		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdownBarcodes.Update: Error updating record in table """ & TABLE_NAME & """: " & ex.Message, ex)
		End Try
	End Sub
	'**********************************************************************
	' Parameterized Update for the PosMarkdownBarcodes table.
	'**********************************************************************
	Friend Shared Overloads Sub Update(ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrPosMarkdownBarcodes)
		Try
			Const strSQL As String = "UPDATE [PosMarkdownBarcodes] SET " & _
						"[Barcode] = @Barcode, " & _
						"[Amount] = @Amount, " & _
						"[Enabled] = @Enabled " & _
						"WHERE [ID] = @ID"

			' This overload uses the same transaction handling as the overload above, but takes
			' its values from the row object.
			Using cmdParameterized As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdParameterized.CommandTimeout = 30
				' As in the overload without a transaction, the row's ID selects the record and
				' its other columns supply the new values.
				cmdParameterized.Parameters.Add(PARAM_PREFIX & FieldNameID, SqlDbType.Int).Value = drRow(FieldNameID)
				cmdParameterized.Parameters.Add(PARAM_PREFIX & FieldNameBarcode, SqlDbType.VarChar).Value = drRow(FieldNameBarcode)
				cmdParameterized.Parameters.Add(PARAM_PREFIX & FieldNameAmount, SqlDbType.Decimal).Value = drRow(FieldNameAmount)
				cmdParameterized.Parameters.Add(PARAM_PREFIX & FieldNameEnabled, SqlDbType.Bit).Value = drRow(FieldNameEnabled)
				cmdParameterized.ExecuteNonQuery()
			End Using

		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdownBarcodes.Update: Error updating record in table """ & TABLE_NAME & """: " & ex.Message, ex)
		End Try
	End Sub
	'**********************************************************************
	' Parameterized Update for the PosMarkdownBarcodes table.
	'**********************************************************************
	Friend Shared Overloads Sub Update(ByVal scConnection As SqlConnection, _
				ByVal stTransaction As SqlTransaction, _
				ByVal intID As Integer, ByVal ParamArray aspParams() As SqlParameter)
		Dim strSQL As String
		Dim alsColumns As New List(Of String)

		Try
			' Builds the SET list the same way as the overload without a transaction: "@Name"
			' becomes "[Name] = @Name" for each parameter.
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith(PARAM_PREFIX) Then
					Throw New ApplicationException("Parameter name missing leading '" & PARAM_PREFIX & "'. Parameter: " & spParam.ParameterName)
				End If
				alsColumns.Add("[" & spParam.ParameterName.TrimStart(PARAM_PREFIX) & "] = " & spParam.ParameterName)
			Next

			' As in the overload without a transaction, passing no parameters leaves the SET list
			' empty and the statement fails.
			strSQL = "UPDATE [PosMarkdownBarcodes] SET " & String.Join(", ", alsColumns.ToArray) & " WHERE [ID] = @ID"
			Using cmdParameterized As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdParameterized.CommandTimeout = 30
				cmdParameterized.Parameters.Add(PARAM_PREFIX & FieldNameID, SqlDbType.Int).Value = intID
				' The caller's parameters are bound after @ID, so none of them may be named @ID.
				cmdParameterized.Parameters.AddRange(aspParams)
				cmdParameterized.ExecuteNonQuery()
			End Using

		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdownBarcodes.Update: Error updating record in table """ & TABLE_NAME & """: " & ex.Message, ex)
		End Try
	End Sub
	'**********************************************************************
	' Select and return a single client (System.Data.DataRow) object 
	' from the PosMarkdownBarcodes table.
	'**********************************************************************
	Friend Shared Overloads Function GetDataRow() As clsDrPosMarkdownBarcodes
		Try
			' Starts as Nothing, so the caller gets Nothing when the table is empty.
			GetDataRow = Nothing
			Dim strSQL As String
			' There is no WHERE and no ORDER BY, so SQL Server chooses which row comes first and
			' the result can differ between calls.
			strSQL = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"

			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdParameterized As New SqlCommand(strSQL, cnConnection)
					cmdParameterized.CommandTimeout = 30
					Using daAdapter As New SqlDataAdapter(cmdParameterized), _
							dtPosMarkdownBarcodes As New clsDtPosMarkdownBarcodes
						daAdapter.Fill(dtPosMarkdownBarcodes)
						' Only the first row is returned; the cast works because the typed table
						' creates its rows as clsDrPosMarkdownBarcodes.
						If dtPosMarkdownBarcodes.Rows.Count > 0 Then GetDataRow = DirectCast(dtPosMarkdownBarcodes.Rows(0), clsDrPosMarkdownBarcodes)
					End Using
				End Using
				cnConnection.Close()
			End Using

			Exit Function
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataRow: Error retrieving data from table """ & TABLE_NAME & """: " & ex.Message, ex)
		End Try
	End Function
	'**********************************************************************
	' Select and return a single client (System.Data.DataRow) object 
	' from the PosMarkdownBarcodes table.
	'**********************************************************************
	Friend Shared Overloads Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrPosMarkdownBarcodes
		Try
			' The result stays Nothing when no row matches the filter.
			GetDataRow = Nothing
			Dim strSQL As String, spParam As SqlParameter
			Dim alsColumns As New List(Of String)

			strSQL = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith(PARAM_PREFIX) Then
					Throw New ApplicationException("Parameter name missing leading '" & PARAM_PREFIX & "'. Parameter: " & spParam.ParameterName)
				End If
				' Trim strips "@" from both ends of the name, so "@Enabled" gives "[Enabled] =
				' @Enabled".
				alsColumns.Add("[" & spParam.ParameterName.Trim(PARAM_PREFIX) & "] = " & spParam.ParameterName)
			Next
			' The conditions are joined with AND, so a row must match every parameter; with no
			' parameters there is no WHERE and the first row of the whole table is returned.
			If alsColumns.Count > 0 Then strSQL &= " WHERE " & Join(alsColumns.ToArray, " AND ")

			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdParameterized As New SqlCommand(strSQL, cnConnection)
					cmdParameterized.CommandTimeout = 30
					' The same SqlParameter objects that named the columns supply the values, so
					' the names in the WHERE text always match bound parameters.
					cmdParameterized.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(cmdParameterized), _
							dtPosMarkdownBarcodes As New clsDtPosMarkdownBarcodes
						daAdapter.Fill(dtPosMarkdownBarcodes)
						' If several rows match, only the first is returned and the rest are
						' dropped.
						If dtPosMarkdownBarcodes.Rows.Count > 0 Then GetDataRow = DirectCast(dtPosMarkdownBarcodes.Rows(0), clsDrPosMarkdownBarcodes)
					End Using
				End Using
				cnConnection.Close()
			End Using

			Exit Function
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataRow: Error retrieving data from table """ & TABLE_NAME & """: " & ex.Message, ex)
		End Try
	End Function
	'**********************************************************************
	' Select and return a single client (System.Data.DataRow) object 
	' from the PosMarkdownBarcodes table.
	'**********************************************************************
	Friend Shared Overloads Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrPosMarkdownBarcodes
		Try
			GetDataRowLike = Nothing
			Dim strSQL As String, spParam As SqlParameter
			Dim alsColumns As New List(Of String)

			strSQL = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith(PARAM_PREFIX) Then
					Throw New ApplicationException("Parameter name missing leading '" & PARAM_PREFIX & "'. Parameter: " & spParam.ParameterName)
				End If
				' The test is on the runtime type of the value, not on SqlDbType, so a string
				' value always gets LIKE even if the parameter was declared as another type.
				If TypeOf (spParam.Value) Is String Then
					' LIKE lets the caller pass wildcards; for example @Barcode = "12%" matches
					' any barcode that starts with 12, and a string with no wildcard acts much
					' like "=".
					alsColumns.Add("[" & spParam.ParameterName.Trim(PARAM_PREFIX) & "] LIKE " & spParam.ParameterName)
				Else
					alsColumns.Add("[" & spParam.ParameterName.Trim(PARAM_PREFIX) & "] = " & spParam.ParameterName)
				End If
			Next
			' Mixed filters combine with AND; for example @Barcode "12%" and @Enabled True give
			' "[Barcode] LIKE @Barcode AND [Enabled] = @Enabled".
			If alsColumns.Count > 0 Then strSQL &= " WHERE " & Join(alsColumns.ToArray, " AND ")

			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdParameterized As New SqlCommand(strSQL, cnConnection)
					cmdParameterized.CommandTimeout = 30
					cmdParameterized.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(cmdParameterized), _
							dtPosMarkdownBarcodes As New clsDtPosMarkdownBarcodes
						daAdapter.Fill(dtPosMarkdownBarcodes)
						' Returns the first match or Nothing; as with GetDataRow, the row is
						' chosen by the server when there is no ORDER BY.
						If dtPosMarkdownBarcodes.Rows.Count > 0 Then GetDataRowLike = DirectCast(dtPosMarkdownBarcodes.Rows(0), clsDrPosMarkdownBarcodes)
					End Using
				End Using
				cnConnection.Close()
			End Using

			Exit Function
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataRow: Error retrieving data from table """ & TABLE_NAME & """: " & ex.Message, ex)
		End Try
	End Function
	'**********************************************************************
	' Select and return a single client (System.Data.DataRow) object 
	' from the PosMarkdownBarcodes table.
	'**********************************************************************
	Friend Shared Overloads Function GetDataRow(ByVal intID As Integer) As clsDrPosMarkdownBarcodes
		Try
			GetDataRow = Nothing
			' ID is used as the record key, so at most one row is expected; if more came back,
			' only the first would be kept.
			Const strSQL As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes] WHERE [ID] = @ID"

			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdParameterized As New SqlCommand(strSQL, cnConnection)
					cmdParameterized.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Integer argument, which gives an
					' int parameter that matches the explicit SqlDbType.Int used in Update.
					cmdParameterized.Parameters.AddWithValue(PARAM_PREFIX & FieldNameID, intID)
					Using daAdapter As New SqlDataAdapter(cmdParameterized), _
							dtPosMarkdownBarcodes As New clsDtPosMarkdownBarcodes
						daAdapter.Fill(dtPosMarkdownBarcodes)
						' Returns Nothing when no record has this ID, so callers must check for
						' Nothing before use.
						If dtPosMarkdownBarcodes.Rows.Count > 0 Then GetDataRow = DirectCast(dtPosMarkdownBarcodes.Rows(0), clsDrPosMarkdownBarcodes)
					End Using
				End Using
				cnConnection.Close()
			End Using

			Exit Function
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataRow: Error retrieving data from table """ & TABLE_NAME & """: " & ex.Message, ex)
		End Try
	End Function
	'**********************************************************************
	' Selects all records from the PosMarkdownBarcodes table, returning 
	' the result as a System.Data.DataTable object.
	'**********************************************************************
	Friend Shared Overloads Function GetDataTable() As clsDtPosMarkdownBarcodes

		Try
			' Returns every row with no filter and no ORDER BY, so the row order is whatever the
			' server produces.
			Const strSQL As String = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdParameterized As New SqlCommand(strSQL, cnConnection)
					cmdParameterized.CommandTimeout = 30
					Using daAdapter As New SqlDataAdapter(cmdParameterized)
						' The typed table is created before Fill, and Fill adds rows to it; an
						' empty table, not Nothing, is returned when there are no rows.
						GetDataTable = New clsDtPosMarkdownBarcodes
						daAdapter.Fill(GetDataTable)
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: Error retrieving data from table """ & TABLE_NAME & """: " & ex.Message, ex)
		End Try
	End Function
	'**********************************************************************
	' Select and return all records from the PosMarkdownBarcodes table, 
	'  in the specified sort order.
	'**********************************************************************
	Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String) As clsDtPosMarkdownBarcodes
		Try
			Dim strSQL As String
			' ORDER BY cannot take a SQL parameter, so the text is checked against the column list
			' before it is joined into the statement; a value that fails here is raised inside the
			' Try and wrapped again by the Catch.
			If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			' After validation, strOrderBy can contain only column names, optional brackets,
			' commas, whitespace and ASC or DESC, for example "Amount DESC, ID".
			strSQL = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes] ORDER BY " & strOrderBy
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdParameterized As New SqlCommand(strSQL, cnConnection)
					cmdParameterized.CommandTimeout = 30
					Using daAdapter As New SqlDataAdapter(cmdParameterized)
						GetDataTableSort = New clsDtPosMarkdownBarcodes
						daAdapter.Fill(GetDataTableSort)
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch exSQL As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: Error retrieving data from table """ & TABLE_NAME & """: " & ex.Message, ex)
		End Try
	End Function
	'**********************************************************************
	' Selects all records from the PosMarkdownBarcodes table, returning 
	' the result as a System.Data.DataTable object.
	'**********************************************************************
	Friend Shared Overloads Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtPosMarkdownBarcodes
		Try
			Dim strSQL As String, spParam As SqlParameter
			Dim alsColumns As New List(Of String)

			strSQL = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith(PARAM_PREFIX) Then
					Throw New ApplicationException("Parameter name missing leading '" & PARAM_PREFIX & "'. Parameter: " & spParam.ParameterName)
				End If
				' Builds the same AND-joined equality filter as GetDataRow, but returns every
				' matching row instead of only the first.
				alsColumns.Add("[" & spParam.ParameterName.Trim(PARAM_PREFIX) & "] = " & spParam.ParameterName)
			Next
			' With no parameters the WHERE is left out and the whole table is returned, the same
			' as the GetDataTable overload without arguments.
			If alsColumns.Count > 0 Then strSQL &= " WHERE " & Join(alsColumns.ToArray, " AND ")

			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdParameterized As New SqlCommand(strSQL, cnConnection)
					cmdParameterized.CommandTimeout = 30
					cmdParameterized.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(cmdParameterized)
						GetDataTable = New clsDtPosMarkdownBarcodes
						daAdapter.Fill(GetDataTable)
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: Error retrieving data from table """ & TABLE_NAME & """: " & ex.Message, ex)
		End Try
	End Function
	'**********************************************************************
	' Selects all records from the PosMarkdownBarcodes table, in the 
	' specified sort order.
	'**********************************************************************
	Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, _
					ByVal ParamArray aspParams() As SqlParameter) As clsDtPosMarkdownBarcodes
		Try
			Dim strSQL As String, spParam As SqlParameter
			Dim alsColumns As New List(Of String)

			strSQL = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith(PARAM_PREFIX) Then
					Throw New ApplicationException("Parameter name missing leading '" & PARAM_PREFIX & "'. Parameter: " & spParam.ParameterName)
				End If
				alsColumns.Add("[" & spParam.ParameterName.Trim(PARAM_PREFIX) & "] = " & spParam.ParameterName)
			Next
			If alsColumns.Count > 0 Then strSQL &= " WHERE " & Join(alsColumns.ToArray, " AND ")
			' The sort order is checked only after the WHERE list is built, so a bad parameter
			' name is reported before a bad sort order.
			If Not IsValidOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			' ORDER BY must come after the WHERE clause, so it is appended last.
			strSQL &= " ORDER BY " & strOrderBy

			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdParameterized As New SqlCommand(strSQL, cnConnection)
					cmdParameterized.CommandTimeout = 30
					cmdParameterized.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(cmdParameterized)
						GetDataTableSort = New clsDtPosMarkdownBarcodes
						daAdapter.Fill(GetDataTableSort)
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: Error retrieving data from table """ & TABLE_NAME & """: " & ex.Message, ex)
		End Try
	End Function
	'**********************************************************************
	' Selects all records from the PosMarkdownBarcodes table, using the 
	' LIKE comparison instead of the "=" comparison for string fields.
	'**********************************************************************
	Friend Shared Overloads Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtPosMarkdownBarcodes
		Try
			Dim strSQL As String, spParam As SqlParameter
			Dim alsColumns As New List(Of String)

			strSQL = "SELECT [ID], [Barcode], [Amount], [Enabled] FROM [PosMarkdownBarcodes]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith(PARAM_PREFIX) Then
					Throw New ApplicationException("Parameter name missing leading '" & PARAM_PREFIX & "'. Parameter: " & spParam.ParameterName)
				End If
				' String values use LIKE and all other values use "=", the same rule as
				' GetDataRowLike, but every matching row is returned.
				If TypeOf (spParam.Value) Is String Then
					alsColumns.Add("[" & spParam.ParameterName.Trim(PARAM_PREFIX) & "] LIKE " & spParam.ParameterName)
				Else
					alsColumns.Add("[" & spParam.ParameterName.Trim(PARAM_PREFIX) & "] = " & spParam.ParameterName)
				End If
			Next
			' All conditions are joined with AND; with no parameters the result is every row in
			' the table.
			If alsColumns.Count > 0 Then strSQL &= " WHERE " & Join(alsColumns.ToArray, " AND ")

			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdParameterized As New SqlCommand(strSQL, cnConnection)
					cmdParameterized.CommandTimeout = 30
					cmdParameterized.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(cmdParameterized)
						GetDataTableLike = New clsDtPosMarkdownBarcodes
						daAdapter.Fill(GetDataTableLike)
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdownBarcodes.GetDataTable: Error retrieving data from table """ & TABLE_NAME & """: " & ex.Message, ex)
		End Try
	End Function
	'**********************************************************************
	' Accepts only a list of this table's columns, each optionally 
	' followed by ASC or DESC, as a sort order.
	'**********************************************************************
	Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean
		' A missing sort order is rejected, so the calling methods throw "Invalid sort order"
		' instead of building "ORDER BY " with nothing after it.
		If strOrderBy Is Nothing Then Return False
		' Each comma-separated part is tested on its own; an empty string, or a trailing comma as
		' in "ID,", leaves an empty part that fails the pattern.
		For Each strPart As String In strOrderBy.Split(","c)
			' Each part must be one of the four columns, optionally in brackets, optionally
			' followed by ASC or DESC, with only whitespace around it; matching ignores case, so
			' "amount desc" passes and "Price" fails.
			If Not Regex.IsMatch(strPart, "^\s*\[?(ID|Barcode|Amount|Enabled)\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then Return False
		Next
		' Reached only when every part matched, so the whole string is accepted.
		Return True
	End Function
End Class
