' Reads and updates rows of the PalletLocation table in SQL Server through shared methods. The
' update overloads run on a connection, and optionally a transaction, that the caller supplies.
' The caller must already have that connection open and decides when the changes commit. The read
' overloads open and close their own connection from Connection.PcsConnectionString, so they are
' never part of a caller's transaction. Several overloads build their SET or WHERE clause from
' caller-made SqlParameter objects, taking each column name from the parameter name with its '@'
' removed. Every method wraps failures other than thread aborts in an ApplicationException whose
' message begins with a method label.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPalletLocation

	''' <summary>
	''' Runs the update with no transaction on the caller's connection, which must already be open;
	''' this method neither opens nor closes it. If that connection has a pending local transaction,
	''' ADO.NET refuses a command that is not enlisted in it, so use the overload that takes a
	''' transaction in that case.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldPalletLocationID As Int64, ByVal ParamArray aspParams() As SqlParameter)
		Const THIS_METHOD_NAME As String = "clsDbPalletLocation.Update"
		Const THIS_METHOD_SQL As String = "UPDATE [PalletLocation] SET {0} WHERE [fldPalletLocationID] = @fldPalletLocationID"

		Dim strSQL As String
		Dim lstParams As New List(Of String)

		Try
			' Each parameter name doubles as the column name, so "@fldPalletLocationActive"
			' becomes "[fldPalletLocationActive] = @fldPalletLocationActive". At least one
			' parameter is needed: with none the SET list is empty, the server rejects the
			' statement, and the caller sees the wrapped ApplicationException.
			For Each spParam As SqlParameter In aspParams
				' The '@' check runs before anything reaches the database, so a badly named
				' parameter fails without side effects; its ApplicationException is then wrapped
				' again by the general handler below.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next
			' With description and active parameters the text becomes "UPDATE [PalletLocation] SET
			' [fldPalletLocationDescription] = @fldPalletLocationDescription,
			' [fldPalletLocationActive] = @fldPalletLocationActive WHERE [fldPalletLocationID] =
			' @fldPalletLocationID".
			strSQL = String.Format(THIS_METHOD_SQL, String.Join(", ", lstParams.ToArray))

			Using cmdExecute As New SqlCommand(strSQL, scConnection)
				cmdExecute.CommandTimeout = 30

				' The key is bound here on its own as BigInt, so aspParams should carry only the
				' columns that are to change.
				cmdExecute.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
				' A SqlParameter can belong to only one command's parameter collection, so callers
				' should pass new parameter objects on each call rather than reuse ones already
				' given to another command.
				cmdExecute.Parameters.AddRange(aspParams)

				' The affected-row count is ignored, so an ID that matches no record completes
				' without any error.
				cmdExecute.ExecuteNonQuery()
			End Using
		Catch tex As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so the general handler below does not turn it
			' into an ApplicationException.
			Throw
		Catch ex As Exception
			' Any other failure is rethrown with the original exception kept as InnerException and
			' its message repeated in the new text.
			Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""PalletLocation"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Overwrites both data columns of one record inside the caller's transaction, so the change is
	''' kept only if the caller commits it. Passing Nothing for the transaction runs the command
	''' outside one.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldPalletLocationID As Int64, ByVal strfldPalletLocationDescription As String, ByVal blnfldPalletLocationActive As Boolean)
		Const THIS_METHOD_NAME As String = "clsDbPalletLocation.Update"
		Dim strSQL As String = "UPDATE [PalletLocation] SET [fldPalletLocationDescription] = @fldPalletLocationDescription, [fldPalletLocationActive] = @fldPalletLocationActive WHERE [fldPalletLocationID] = @fldPalletLocationID"

		Try
			Using cmdExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdExecute.CommandTimeout = 30

				cmdExecute.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
				' A Nothing description leaves this parameter's value null, which ADO.NET does not
				' send as SQL NULL, so the statement then fails and reaches the caller as the
				' wrapped error.
				cmdExecute.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = strfldPalletLocationDescription
				cmdExecute.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = blnfldPalletLocationActive

				cmdExecute.ExecuteNonQuery()
			End Using
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""PalletLocation"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Runs the same statement as the overload above but reads every value, the key included, from
	''' the row object through the field-name constants. A row obtained from GetDataRow can
	''' therefore be edited and written back to the record it came from.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrPalletLocation)
		Const THIS_METHOD_NAME As String = "clsDbPalletLocation.Update"
		Dim strSQL As String = "UPDATE [PalletLocation] SET [fldPalletLocationDescription] = @fldPalletLocationDescription, [fldPalletLocationActive] = @fldPalletLocationActive WHERE [fldPalletLocationID] = @fldPalletLocationID"

		Try
			Using cmdExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdExecute.CommandTimeout = 30

				' The row's values are passed as they are, so a DBNull held in the row is sent to
				' the server as SQL NULL.
				cmdExecute.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletLocationID)
				cmdExecute.Parameters.Add("@fldPalletLocationDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletLocationDescription)
				cmdExecute.Parameters.Add("@fldPalletLocationActive", SqlDbType.Bit).Value = drRow(FieldNamefldPalletLocationActive)

				cmdExecute.ExecuteNonQuery()
			End Using
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""PalletLocation"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Builds the SET list exactly as the first overload does, but enlists the command in
	''' stTransaction, so the change only lasts if the caller commits.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldPalletLocationID As Int64, ByVal ParamArray aspParams() As SqlParameter)
		Const THIS_METHOD_NAME As String = "clsDbPalletLocation.Update"
		Const THIS_METHOD_SQL As String = "UPDATE [PalletLocation] SET {0} WHERE [fldPalletLocationID] = @fldPalletLocationID"

		Dim strSQL As String
		Dim lstParams As New List(Of String)

		Try
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next
			strSQL = String.Format(THIS_METHOD_SQL, String.Join(", ", lstParams.ToArray))

			Using cmdExecute As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdExecute.CommandTimeout = 30

				cmdExecute.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
				' The same parameter objects supply both the column names in the text and the
				' bound values, so the two cannot drift apart.
				cmdExecute.Parameters.AddRange(aspParams)

				cmdExecute.ExecuteNonQuery()
			End Using
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException(THIS_METHOD_NAME & ": Error updating record in table ""PalletLocation"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Returns the first row of an unfiltered SELECT, or Nothing when the table is empty. With no
	''' ORDER BY the server chooses which row comes first, so repeated calls need not return the
	''' same record.
	''' </summary>
	Friend Shared Function GetDataRow() As clsDrPalletLocation
		Const THIS_METHOD_NAME As String = "clsDbPalletLocation.GetDataRow"
		Dim strSQL As String = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"

		Dim drData As clsDrPalletLocation = Nothing

		Try
			' This is a fresh connection, separate from any connection given to the Update
			' overloads, so this read does not take part in a caller's transaction.
			Using cnData As New SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				Using cmdData As New SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30

					Using daData As New SqlDataAdapter(cmdData)
						Using dtData As New clsDtPalletLocation
							' Fill loads every row the query returns, but only the first is handed
							' back.
							daData.Fill(dtData)
							' Checking the count makes an empty result return Nothing instead of
							' failing on Rows(0).
							If dtData.Rows.Count > 0 Then drData = dtData.Rows(0)
						End Using
					End Using
				End Using

				cnData.Close()
			End Using
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
		End Try

		Return drData
	End Function

	''' <summary>
	''' Filters with one equality test per parameter, joined by AND. With no parameters no WHERE
	''' clause is added, so it then behaves like the parameterless overload.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrPalletLocation
		Const THIS_METHOD_NAME As String = "clsDbPalletLocation.GetDataRow"

		Dim drData As clsDrPalletLocation = Nothing

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim("@"c) strips '@' from both ends of the name to produce the bracketed column
				' name.
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				' With two parameters the text ends "WHERE [fldPalletLocationDescription] =
				' @fldPalletLocationDescription AND [fldPalletLocationActive] =
				' @fldPalletLocationActive".
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using cnData As New SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				Using cmdData As New SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30
					cmdData.Parameters.AddRange(aspParams)

					Using daData As New SqlDataAdapter(cmdData)
						Using dtData As New clsDtPalletLocation
							daData.Fill(dtData)
							If dtData.Rows.Count > 0 Then drData = dtData.Rows(0)
						End Using
					End Using
				End Using

				cnData.Close()
			End Using
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
		End Try

		Return drData
	End Function

	''' <summary>
	''' Works like the filtered GetDataRow, except that String values are matched with LIKE. The
	''' code adds no wildcards, so the caller must put any % or _ into the value itself.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrPalletLocation
		Const THIS_METHOD_NAME As String = "clsDbPalletLocation.GetDataRow"

		Dim drData As clsDrPalletLocation = Nothing

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The choice depends on the runtime type of Value. A description of "Dock%" gives
				' "[fldPalletLocationDescription] LIKE @fldPalletLocationDescription", while an
				' Int64 ID or a Boolean stays an equality test.
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using cnData As New SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				Using cmdData As New SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30
					cmdData.Parameters.AddRange(aspParams)

					Using daData As New SqlDataAdapter(cmdData)
						Using dtData As New clsDtPalletLocation
							daData.Fill(dtData)
							If dtData.Rows.Count > 0 Then drData = dtData.Rows(0)
						End Using
					End Using
				End Using

				cnData.Close()
			End Using
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
		End Try

		Return drData
	End Function

	''' <summary>
	''' Looks up a single record by key and returns Nothing when no row has that ID.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal lngfldPalletLocationID As Int64) As clsDrPalletLocation
		Const THIS_METHOD_NAME As String = "clsDbPalletLocation.GetDataRow"
		Dim strSQL As String = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation] WHERE [fldPalletLocationID] = @fldPalletLocationID"

		Dim drData As clsDrPalletLocation = Nothing

		Try
			Using cnData As New SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				Using cmdData As New SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30
					' AddWithValue infers BigInt from the Int64 argument, which matches the
					' explicitly typed key parameter used by the Update overloads.
					cmdData.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)

					Using daData As New SqlDataAdapter(cmdData)
						Using dtData As New clsDtPalletLocation
							daData.Fill(dtData)
							If dtData.Rows.Count > 0 Then drData = dtData.Rows(0)
						End Using
					End Using
				End Using

				cnData.Close()
			End Using
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
		End Try

		Return drData
	End Function

	''' <summary>
	''' Returns every row in the order the server chooses. When the table has no rows the result is
	''' an empty table, never Nothing, because the table is created before Fill runs.
	''' </summary>
	Friend Shared Function GetDataTable() As clsDtPalletLocation
		Const THIS_METHOD_NAME As String = "clsDbPalletLocation.GetDataTable"
		Dim strSQL As String = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"

		Dim dtData As clsDtPalletLocation

		Try
			Using cnData As New SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				Using cmdData As New SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30

					Using daData As New SqlDataAdapter(cmdData)
						' The table is not placed in a Using block because it is returned, so the
						' caller owns it from here on.
						dtData = New clsDtPalletLocation
						daData.Fill(dtData)
					End Using
				End Using

				cnData.Close()
			End Using
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
		End Try

		Return dtData
	End Function

	''' <summary>
	''' Reads the whole table sorted by whatever ORDER BY text OrderByTerm produces from strOrderBy.
	''' That text becomes part of the SQL itself rather than a bound parameter.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtPalletLocation
		Const THIS_METHOD_NAME As String = "clsDbPalletLocation.GetDataTable"
		' strOrderBy is appended verbatim, so it must be a valid column list such as
		' "[fldPalletLocationDescription] DESC".
		Dim strSQL As String = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation] ORDER BY " & OrderByTerm(strOrderBy)

		Dim dtData As clsDtPalletLocation

		Try
			Using cnData As New SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				Using cmdData As New SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30

					Using daData As New SqlDataAdapter(cmdData)
						dtData = New clsDtPalletLocation
						daData.Fill(dtData)
					End Using
				End Using

				cnData.Close()
			End Using
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
		End Try

		Return dtData
	End Function

	''' <summary>
	''' Applies the same AND-joined equality filter as the filtered GetDataRow but returns every
	''' matching row; if nothing matches, the result is an empty table.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletLocation
		Const THIS_METHOD_NAME As String = "clsDbPalletLocation.GetDataTable"

		Dim dtData As clsDtPalletLocation

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using cnData As New SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				Using cmdData As New SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30
					cmdData.Parameters.AddRange(aspParams)

					Using daData As New SqlDataAdapter(cmdData)
						dtData = New clsDtPalletLocation
						daData.Fill(dtData)
					End Using
				End Using

				cnData.Close()
			End Using
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
		End Try

		Return dtData
	End Function


	''' <summary>
	''' Applies the equality filter and then sorts the result; with no parameters it reduces to the
	''' unfiltered sorted read.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletLocation
		Const THIS_METHOD_NAME As String = "clsDbPalletLocation.GetDataTable"

		Dim dtData As clsDtPalletLocation

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			' ORDER BY is appended only after the optional WHERE clause because SQL requires that
			' order of clauses.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cnData As New SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				Using cmdData As New SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30
					cmdData.Parameters.AddRange(aspParams)

					Using daData As New SqlDataAdapter(cmdData)
						dtData = New clsDtPalletLocation
						daData.Fill(dtData)
					End Using
				End Using

				cnData.Close()
			End Using
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
		End Try

		Return dtData
	End Function

	''' <summary>
	''' Table-returning form of GetDataRowLike: String values are compared with LIKE, all other
	''' values with equality, and every matching row is returned.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletLocation
		Const THIS_METHOD_NAME As String = "clsDbPalletLocation.GetDataTable"

		Dim dtData As clsDtPalletLocation

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using cnData As New SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				Using cmdData As New SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30
					cmdData.Parameters.AddRange(aspParams)

					Using daData As New SqlDataAdapter(cmdData)
						dtData = New clsDtPalletLocation
						daData.Fill(dtData)
					End Using
				End Using

				cnData.Close()
			End Using
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
		End Try

		Return dtData
	End Function

	''' <summary>
	''' Combines the LIKE-or-equality filter of GetDataTableLike with the ORDER BY text from
	''' OrderByTerm, which always comes last in the statement.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtPalletLocation
		Const THIS_METHOD_NAME As String = "clsDbPalletLocation.GetDataTable"

		Dim dtData As clsDtPalletLocation

		Try
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSQL = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cnData As New SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				Using cmdData As New SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30
					cmdData.Parameters.AddRange(aspParams)

					Using daData As New SqlDataAdapter(cmdData)
						dtData = New clsDtPalletLocation
						daData.Fill(dtData)
					End Using
				End Using

				cnData.Close()
			End Using
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
		End Try

		Return dtData
	End Function

	''' <summary>
	''' Returns, as a table, the rows whose ID equals the argument; when none match, the result is
	''' an empty table rather than Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal lngfldPalletLocationID As Int64) As clsDtPalletLocation
		Const THIS_METHOD_NAME As String = "clsDbPalletLocation.GetDataTable"
		Dim strSQL As String = "SELECT [fldPalletLocationID], [fldPalletLocationDescription], [fldPalletLocationActive] FROM [PalletLocation] WHERE [fldPalletLocationID] = @fldPalletLocationID"

		Dim dtData As clsDtPalletLocation

		Try
			Using cnData As New SqlConnection(Connection.PcsConnectionString)
				cnData.Open()

				Using cmdData As New SqlCommand(strSQL, cnData)
					cmdData.CommandTimeout = 30
					cmdData.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)

					Using daData As New SqlDataAdapter(cmdData)
						dtData = New clsDtPalletLocation
						daData.Fill(dtData)
					End Using
				End Using

				cnData.Close()
			End Using
		Catch tex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException(THIS_METHOD_NAME & ": Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
		End Try

		Return dtData
	End Function

End Class

'*******************************************************************************
'
' End of clsDbPalletLocation.vb
'
'*******************************************************************************
