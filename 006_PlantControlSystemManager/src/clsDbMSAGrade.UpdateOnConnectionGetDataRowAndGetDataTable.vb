' Reads and updates rows of the MSAGrade table, using the ID, description and active-flag columns.
' The Update overloads run on a connection, and optionally a transaction, that the caller supplies
' and keeps open. Every GetDataRow and GetDataTable overload opens its own connection from
' Connection.PcsConnectionString, fills a clsDtMSAGrade through a SqlDataAdapter and closes the
' connection again. Many overloads turn caller-supplied SqlParameters into column conditions by
' stripping the '@' from each parameter name, so each parameter's name must match a column. Every
' failure except a thread abort is rethrown as an ApplicationException that names the method and
' table and keeps the original as the inner exception.
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSAGrade
#Region " Public Const FieldName As String = ... "
#End Region

#Region " Friend Shared Sub Update(...) "
	''' <summary>
	''' Sets only the columns named by aspParams on the row with the given ID, without a
	''' transaction. The connection must already be open, because it is neither opened nor closed
	''' here. At least one parameter is needed: with none, the SET list is empty and the server
	''' rejects the statement.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldMSAGradeID As Long, ByVal ParamArray aspParams() As SqlParameter)
		Dim strSQL As String

		Try
			' Each parameter "@name" becomes "[name] = @name". For example, @fldMSAGradeActive and
			' @fldMSAGradeDescription yield "SET [fldMSAGradeActive] = @fldMSAGradeActive,
			' [fldMSAGradeDescription] = @fldMSAGradeDescription".
			Dim aslFields As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				' The name is checked before any SQL is built; the exception thrown here is caught
				' below and comes back wrapped with the "clsDbMSAGrade.Update" prefix.
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' TrimStart removes only leading '@' characters, so the bracketed column name is
				' the parameter name minus its prefix.
				aslFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
			Next

			strSQL = "UPDATE [MSAGrade] SET " & String.Join(", ", aslFields.ToArray()) & " WHERE [fldMSAGradeID] = @fldMSAGradeID"

			Using scmCommand As New SqlCommand(strSQL, scConnection)
				' The timeout is in seconds, and it is 30 in every method here.
				scmCommand.CommandTimeout = 30

				' The key parameter is added here, so aspParams should hold only the columns to
				' change and not @fldMSAGradeID.
				scmCommand.Parameters.Add("@fldMSAGradeID", SqlDbType.BigInt).Value = lngfldMSAGradeID
				scmCommand.Parameters.AddRange(aspParams)

				scmCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged rather than wrapped, so it keeps its own type
			' for code further up the stack.
			Throw
		Catch ex As Exception
			' Wrapping keeps the original exception as InnerException while the message gains the
			' method and table name.
			Throw New ApplicationException("clsDbMSAGrade.Update: Error updating record in table ""MSAGrade"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Overwrites both data columns of one row inside the caller's transaction, which must belong
	''' to scConnection. If no row has the ID, ExecuteNonQuery affects nothing and no error is
	''' raised.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal lngfldMSAGradeID As Long, _
	 ByVal strfldMSAGradeDescription As String, _
	 ByVal blnfldMSAGradeActive As Boolean)
		Dim strSQL As String

		Try
			strSQL = "UPDATE [MSAGrade] " & _
			 "SET [fldMSAGradeDescription] = @fldMSAGradeDescription" & _
				", [fldMSAGradeActive] = @fldMSAGradeActive" & _
			 " WHERE [fldMSAGradeID] = @fldMSAGradeID"

			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30

				scmCommand.Parameters.Add("@fldMSAGradeID", SqlDbType.BigInt).Value = lngfldMSAGradeID
				scmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = strfldMSAGradeDescription
				' A Boolean sent as SqlDbType.Bit is stored as 1 for True and 0 for False.
				scmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = blnfldMSAGradeActive

				scmCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAGrade.Update: Error updating record in table ""MSAGrade"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Runs the same statement as the explicit overload, but the three values come from the typed
	''' row. The row's current column values, key included, therefore decide what is written.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrMSAGrade)
		Dim strSQL As String

		Try
			strSQL = "UPDATE [MSAGrade] " & _
			 "SET [fldMSAGradeDescription] = @fldMSAGradeDescription" & _
				", [fldMSAGradeActive] = @fldMSAGradeActive" & _
			 " WHERE [fldMSAGradeID] = @fldMSAGradeID"

			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30

				' The key is read from the row itself, so if the row's ID column was changed, the
				' update targets the row with the new ID, not the one the row was loaded with.
				scmCommand.Parameters.Add("@fldMSAGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAGradeID)
				scmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAGradeDescription)
				scmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = drRow(FieldNamefldMSAGradeActive)

				scmCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAGrade.Update: Error updating record in table ""MSAGrade"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Transactional form of the first overload. It builds the same SET list from parameter names
	''' and still needs at least one parameter, but the command is enlisted in stTransaction.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldMSAGradeID As Long, ByVal ParamArray aspParams() As SqlParameter)
		Dim strSQL As String

		Try
			Dim aslFields As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				aslFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
			Next

			strSQL = "UPDATE [MSAGrade] SET " & String.Join(", ", aslFields.ToArray()) & " WHERE [fldMSAGradeID] = @fldMSAGradeID"

			Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scmCommand.CommandTimeout = 30

				scmCommand.Parameters.Add("@fldMSAGradeID", SqlDbType.BigInt).Value = lngfldMSAGradeID
				' AddRange appends the caller's parameters after the key; SQL Server binds
				' parameters by name, so their order does not matter.
				scmCommand.Parameters.AddRange(aspParams)

				scmCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAGrade.Update: Error updating record in table ""MSAGrade"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region " Friend Shared Function GetDataRow(...) "
	''' <summary>
	''' Returns the first row the unfiltered SELECT yields, or Nothing when the table is empty. With
	''' no ORDER BY, the server decides which row comes first.
	''' </summary>
	Friend Overloads Shared Function GetDataRow() As clsDrMSAGrade
		Dim drRow As clsDrMSAGrade = Nothing
		Dim strSQL As String

		Try
			strSQL = "SELECT [fldMSAGradeID]" & _
				", [fldMSAGradeDescription]" & _
				", [fldMSAGradeActive]" & _
			 " FROM [MSAGrade]"

			' Each call opens and disposes its own connection, so no caller connection or
			' transaction takes part.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scmCommand As New SqlCommand(strSQL, scConnection)
					scmCommand.CommandTimeout = 30

					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						Using dt As New clsDtMSAGrade
							sdaAdapter.Fill(dt)
							' The cast relies on clsDtMSAGrade producing clsDrMSAGrade rows; only
							' the first filled row is kept.
							If (dt.Rows.Count > 0) Then drRow = DirectCast(dt.Rows(0), clsDrMSAGrade)
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAGrade.GetDataRow: Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return drRow
	End Function

	Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrMSAGrade
		Dim drRow As clsDrMSAGrade = Nothing
		Dim strSQL As String

		Try
			Dim aslFields As New List(Of String)
			strSQL = "SELECT [fldMSAGradeID]" & _
			 ", [fldMSAGradeDescription]" & _
			 ", [fldMSAGradeActive]" & _
			 " FROM [MSAGrade]"

			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim strips '@' from both ends of the name, so "@fldMSAGradeID" becomes
				' "fldMSAGradeID".
				aslFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
			Next

			If (aslFields.Count > 0) Then
				' Join here is the Visual Basic Strings.Join, which gives the same result as
				' String.Join.
				strSQL &= " WHERE " & Join(aslFields.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scmCommand As New SqlCommand(strSQL, scConnection)
					scmCommand.CommandTimeout = 30
					' The caller's own SqlParameter objects are attached to the command, so their
					' names must match the placeholders built above exactly.
					scmCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						Using dt As New clsDtMSAGrade
							sdaAdapter.Fill(dt)
							If (dt.Rows.Count > 0) Then drRow = DirectCast(dt.Rows(0), clsDrMSAGrade)
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAGrade.GetDataRow: Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return drRow
	End Function

	''' <summary>
	''' Works like GetDataRow with parameters, except that a parameter whose Value is a String is
	''' compared with LIKE, so the caller supplies any wildcards. For example, "%Grade%" matches
	''' descriptions containing "Grade", while a string without '%' or '_' acts much like equality.
	''' Non-string values, such as a Boolean for fldMSAGradeActive, still use "=".
	''' </summary>
	Friend Overloads Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrMSAGrade
		Dim drRow As clsDrMSAGrade = Nothing
		Dim strSQL As String

		Try
			Dim aslFields As New List(Of String)
			strSQL = "SELECT [fldMSAGradeID]" & _
			 ", [fldMSAGradeDescription]" & _
			 ", [fldMSAGradeActive]" & _
			 " FROM [MSAGrade]"

			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The test is on the value's runtime type, so a parameter whose Value is Nothing
				' or DBNull falls through to "=".
				If (TypeOf (spParam.Value) Is String) Then
					aslFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
				Else
					aslFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
				End If
			Next

			If (aslFields.Count > 0) Then
				strSQL &= " WHERE " & Join(aslFields.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scmCommand As New SqlCommand(strSQL, scConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						Using dt As New clsDtMSAGrade
							sdaAdapter.Fill(dt)
							If (dt.Rows.Count > 0) Then drRow = DirectCast(dt.Rows(0), clsDrMSAGrade)
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The message prefix says GetDataRow, the same as in the equality overloads.
			Throw New ApplicationException("clsDbMSAGrade.GetDataRow: Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return drRow
	End Function

	''' <summary>
	''' Looks up one row by its key and returns it, or Nothing when no row has that ID.
	''' </summary>
	Friend Overloads Shared Function GetDataRow(ByVal lngfldMSAGradeID As Long) As clsDrMSAGrade
		Dim drRow As clsDrMSAGrade = Nothing
		Dim strSQL As String

		Try
			strSQL = "SELECT [fldMSAGradeID]" & _
				", [fldMSAGradeDescription]" & _
				", [fldMSAGradeActive]" & _
			 " FROM [MSAGrade]" & _
			 " WHERE [fldMSAGradeID] = @fldMSAGradeID"

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scmCommand As New SqlCommand(strSQL, scConnection)
					scmCommand.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Long, which maps to bigint, the
					' type the Update overloads declare for the key.
					scmCommand.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)

					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						Using dt As New clsDtMSAGrade
							sdaAdapter.Fill(dt)
							If (dt.Rows.Count > 0) Then drRow = DirectCast(dt.Rows(0), clsDrMSAGrade)
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAGrade.GetDataRow: Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return drRow
	End Function
#End Region

#Region " Friend Shared Function GetDataTable(...) "
	''' <summary>
	''' Returns every row of the table in server order. An empty table comes back as an empty
	''' clsDtMSAGrade, not Nothing.
	''' </summary>
	Friend Overloads Shared Function GetDataTable() As clsDtMSAGrade
		Dim dt As clsDtMSAGrade
		Dim strSQL As String

		Try
			strSQL = "SELECT [fldMSAGradeID]" & _
				", [fldMSAGradeDescription]" & _
				", [fldMSAGradeActive]" & _
			 " FROM [MSAGrade]"

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scmCommand As New SqlCommand(strSQL, scConnection)
					scmCommand.CommandTimeout = 30

					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						' The table is created inside the Using blocks but not disposed, because
						' it is the return value.
						dt = New clsDtMSAGrade
						sdaAdapter.Fill(dt)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return dt
	End Function

	''' <summary>
	''' strOrderBy is pasted into the SQL, so it is first limited to a comma-separated list of
	''' column names, each optionally followed by ASC or DESC. For example, "[fldMSAGradeDescription]
	''' DESC, fldMSAGradeID" passes, while anything containing quotes, semicolons, dashes,
	''' parentheses or further words throws. An empty string leaves the rows unsorted.
	''' </summary>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtMSAGrade
		Dim dt As clsDtMSAGrade
		Dim strSQL As String

		Try
			' Validation happens before the connection is opened, so a rejected sort string costs
			' no database round trip. Nothing is rejected explicitly because Regex.IsMatch throws
			' on a null input. The exception thrown here is caught below and rewrapped, so the
			' caller sees "clsDbMSAGrade.GetDataTable: Error retrieving data from table
			' "MSAGrade": Invalid sort expression: ...".
			If (strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern)) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			strSQL = "SELECT [fldMSAGradeID]" & _
				", [fldMSAGradeDescription]" & _
				", [fldMSAGradeActive]" & _
			 " FROM [MSAGrade]" & _
			 " ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scmCommand As New SqlCommand(strSQL, scConnection)
					scmCommand.CommandTimeout = 30

					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						dt = New clsDtMSAGrade
						sdaAdapter.Fill(dt)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' This overload shares the GetDataTable prefix with the unsorted overloads, so the
			' message does not show which overload failed.
			Throw New ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return dt
	End Function

	''' <summary>
	''' Returns all rows matching every parameter by equality; with no parameters it returns the
	''' same rows as GetDataTable().
	''' </summary>
	Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtMSAGrade
		Dim dt As clsDtMSAGrade
		Dim strSQL As String

		Try
			Dim aslFields As New List(Of String)
			strSQL = "SELECT [fldMSAGradeID]" & _
			 ", [fldMSAGradeDescription]" & _
			 ", [fldMSAGradeActive]" & _
			 " FROM [MSAGrade]"

			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				aslFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
			Next

			If (aslFields.Count > 0) Then
				strSQL &= " WHERE " & Join(aslFields.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scmCommand As New SqlCommand(strSQL, scConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						dt = New clsDtMSAGrade
						sdaAdapter.Fill(dt)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return dt
	End Function

	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSAGrade
		Dim dt As clsDtMSAGrade
		Dim strSQL As String

		Try
			Dim aslFields As New List(Of String)
			strSQL = "SELECT [fldMSAGradeID]" & _
			 ", [fldMSAGradeDescription]" & _
			 ", [fldMSAGradeActive]" & _
			 " FROM [MSAGrade]"

			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				aslFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
			Next

			If (aslFields.Count > 0) Then
				strSQL &= " WHERE " & Join(aslFields.ToArray(), " AND ")
			End If
			' The sort string is checked after the WHERE text is built but still before any
			' connection is opened. A missing '@' on a parameter is therefore reported before a
			' bad sort string.
			If (strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern)) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scmCommand As New SqlCommand(strSQL, scConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						dt = New clsDtMSAGrade
						sdaAdapter.Fill(dt)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return dt
	End Function

	''' <summary>
	''' Returns all rows matching the parameters, with String values compared by LIKE and other
	''' values by "=", as in GetDataRowLike. With no parameters the whole table is returned.
	''' </summary>
	Friend Overloads Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtMSAGrade
		Dim dt As clsDtMSAGrade
		Dim strSQL As String

		Try
			Dim aslFields As New List(Of String)
			strSQL = "SELECT [fldMSAGradeID]" & _
			 ", [fldMSAGradeDescription]" & _
			 ", [fldMSAGradeActive]" & _
			 " FROM [MSAGrade]"

			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If (TypeOf (spParam.Value) Is String) Then
					aslFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
				Else
					aslFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
				End If
			Next

			If (aslFields.Count > 0) Then
				strSQL &= " WHERE " & Join(aslFields.ToArray(), " AND ")
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scmCommand As New SqlCommand(strSQL, scConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						dt = New clsDtMSAGrade
						sdaAdapter.Fill(dt)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return dt
	End Function

	Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtMSAGrade
		Dim dt As clsDtMSAGrade
		Dim strSQL As String

		Try
			Dim aslFields As New List(Of String)
			strSQL = "SELECT [fldMSAGradeID]" & _
			 ", [fldMSAGradeDescription]" & _
			 ", [fldMSAGradeActive]" & _
			 " FROM [MSAGrade]"

			For Each spParam As SqlParameter In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If (TypeOf (spParam.Value) Is String) Then
					aslFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
				Else
					aslFields.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
				End If
			Next

			If (aslFields.Count > 0) Then
				strSQL &= " WHERE " & Join(aslFields.ToArray(), " AND ")
			End If
			If (strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern)) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scmCommand As New SqlCommand(strSQL, scConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						dt = New clsDtMSAGrade
						sdaAdapter.Fill(dt)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return dt
	End Function

	''' <summary>
	''' Returns a table holding the row with that ID, or an empty table when none matches. Unlike
	''' GetDataRow(Long), it never returns Nothing when the query succeeds.
	''' </summary>
	Friend Overloads Shared Function GetDataTable(ByVal lngfldMSAGradeID As Long) As clsDtMSAGrade
		Dim dt As clsDtMSAGrade
		Dim strSQL As String

		Try
			strSQL = "SELECT [fldMSAGradeID]" & _
				", [fldMSAGradeDescription]" & _
				", [fldMSAGradeActive]" & _
			 " FROM [MSAGrade]" & _
			 " WHERE [fldMSAGradeID] = @fldMSAGradeID"

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using scmCommand As New SqlCommand(strSQL, scConnection)
					scmCommand.CommandTimeout = 30
					scmCommand.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)

					Using sdaAdapter As New SqlDataAdapter(scmCommand)
						dt = New clsDtMSAGrade
						sdaAdapter.Fill(dt)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & ex.Message, ex)
		End Try

		Return dt
	End Function
#End Region

End Class
