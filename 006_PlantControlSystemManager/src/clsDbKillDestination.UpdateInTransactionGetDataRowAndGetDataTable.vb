' Reads and writes rows of the KillDestination table through SqlClient, returning them as
' clsDtKillDestination tables or single clsDrKillDestination rows. The Update overloads run on a
' connection and transaction that the caller supplies, and they never open, commit or close them.
' Every GetDataRow, GetDataRowLike, GetDataTable and GetDataTableSort call opens its own
' connection from Connection.PcsConnectionString, so those reads run outside any transaction
' passed to Update. The ParamArray overloads turn each parameter name into a column test, so
' "@fldX" becomes "[fldX] = @fldX" (or LIKE for string values in GetDataRowLike), and parameter
' names must therefore match column names. Failures are wrapped in an ApplicationException that
' keeps the original as InnerException, except ThreadAbortException, which is rethrown as is.
Partial Friend NotInheritable Class clsDbKillDestination

#Region " Field Name Constants "

#End Region

#Region " Update "

	''' <summary>
	''' Writes all fourteen non-key columns of the row whose fldKillDestinationID matches, on the
	''' caller's open connection inside stTransaction. Committing or rolling back is left to the
	''' caller. The affected-row count from ExecuteNonQuery is discarded, so an ID that matches no
	''' row completes without error.
	''' </summary>
	Friend Shared Sub Update(
	 ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldKillDestinationID As Int64, ByVal strfldKillDestinationCode As String, ByVal strfldKillDestinationName As String, ByVal strfldKillDestinationAddress As String, ByVal strfldKillDestinationCity As String, ByVal strfldKillDestinationState As String, ByVal strfldKillDestinationPostcode As String, ByVal strfldKillDestinationTel As String, ByVal blnfldKillDestinationActive As Boolean, ByVal strfldKillDestinationFax As String, ByVal strfldKillDestinationEmail As String, ByVal strfldKillDestinationWeb As String, ByVal strfldKillDestinationABN As String, ByVal strfldKillDestinationContact1 As String, ByVal strfldKillDestinationContact2 As String)

		' Every non-key column is overwritten. A caller that changes one column must still pass
		' the current values of the others, or use the ParamArray overload.
		Const strUpdateProc As String = "UPDATE [KillDestination] SET [fldKillDestinationCode] = @fldKillDestinationCode, [fldKillDestinationName] = @fldKillDestinationName, [fldKillDestinationAddress] = @fldKillDestinationAddress, [fldKillDestinationCity] = @fldKillDestinationCity, [fldKillDestinationState] = @fldKillDestinationState, [fldKillDestinationPostcode] = @fldKillDestinationPostcode, [fldKillDestinationTel] = @fldKillDestinationTel, [fldKillDestinationActive] = @fldKillDestinationActive, [fldKillDestinationFax] = @fldKillDestinationFax, [fldKillDestinationEmail] = @fldKillDestinationEmail, [fldKillDestinationWeb] = @fldKillDestinationWeb, [fldKillDestinationABN] = @fldKillDestinationABN, [fldKillDestinationContact1] = @fldKillDestinationContact1, [fldKillDestinationContact2] = @fldKillDestinationContact2 WHERE [fldKillDestinationID] = @fldKillDestinationID"

		Try

			Using cmdUpdate As New SqlClient.SqlCommand(strUpdateProc, scConnection, stTransaction)

				' The timeout is in seconds. An update that runs longer raises a SqlException,
				' which the Catch below wraps.
				cmdUpdate.CommandTimeout = 30
				cmdUpdate.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = lngfldKillDestinationID
				' String values go in as given. SqlClient sends SQL NULL only for DBNull.Value,
				' and a parameter whose Value is Nothing counts as not supplied, so the statement
				' fails instead of writing NULL.
				cmdUpdate.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = strfldKillDestinationCode
				cmdUpdate.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = strfldKillDestinationName
				cmdUpdate.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = strfldKillDestinationAddress
				cmdUpdate.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = strfldKillDestinationCity
				cmdUpdate.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = strfldKillDestinationState
				cmdUpdate.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = strfldKillDestinationPostcode
				cmdUpdate.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = strfldKillDestinationTel
				' Active is sent as a bit, with True as 1 and False as 0.
				cmdUpdate.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = blnfldKillDestinationActive
				cmdUpdate.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = strfldKillDestinationFax
				cmdUpdate.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = strfldKillDestinationEmail
				cmdUpdate.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = strfldKillDestinationWeb
				cmdUpdate.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = strfldKillDestinationABN
				cmdUpdate.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = strfldKillDestinationContact1
				cmdUpdate.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = strfldKillDestinationContact2

				cmdUpdate.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException
			' Rethrows the abort unchanged so that the general handler below does not wrap it.
			Throw
		Catch ex As Exception
			' Any other failure, including a server error, is wrapped with the method and table in
			' the message and the original kept as InnerException.
			Throw New ApplicationException("clsDbKillDestination.Update: Error updating record in table ""KillDestination"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Runs the same UPDATE as the overload above, but reads each value from drRow by column name,
	''' so a DBNull stored in the row is written as SQL NULL. The key also comes from the row, so
	''' the row's fldKillDestinationID decides which record changes.
	''' </summary>
	Friend Shared Sub Update(
	 ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrKillDestination)

		Const strUpdateProc As String = "UPDATE [KillDestination] SET [fldKillDestinationCode] = @fldKillDestinationCode, [fldKillDestinationName] = @fldKillDestinationName, [fldKillDestinationAddress] = @fldKillDestinationAddress, [fldKillDestinationCity] = @fldKillDestinationCity, [fldKillDestinationState] = @fldKillDestinationState, [fldKillDestinationPostcode] = @fldKillDestinationPostcode, [fldKillDestinationTel] = @fldKillDestinationTel, [fldKillDestinationActive] = @fldKillDestinationActive, [fldKillDestinationFax] = @fldKillDestinationFax, [fldKillDestinationEmail] = @fldKillDestinationEmail, [fldKillDestinationWeb] = @fldKillDestinationWeb, [fldKillDestinationABN] = @fldKillDestinationABN, [fldKillDestinationContact1] = @fldKillDestinationContact1, [fldKillDestinationContact2] = @fldKillDestinationContact2 WHERE [fldKillDestinationID] = @fldKillDestinationID"

		Try

			Using cmdUpdate As New SqlClient.SqlCommand(strUpdateProc, scConnection, stTransaction)

				cmdUpdate.CommandTimeout = 30
				' drRow.Item returns Object. The SqlDbType set here governs how SqlClient converts
				' it, so a row value that cannot convert to BigInt fails when the command
				' executes.
				cmdUpdate.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldKillDestinationID)
				cmdUpdate.Parameters.Add("@fldKillDestinationCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillDestinationCode)
				cmdUpdate.Parameters.Add("@fldKillDestinationName", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillDestinationName)
				cmdUpdate.Parameters.Add("@fldKillDestinationAddress", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillDestinationAddress)
				cmdUpdate.Parameters.Add("@fldKillDestinationCity", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillDestinationCity)
				cmdUpdate.Parameters.Add("@fldKillDestinationState", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillDestinationState)
				cmdUpdate.Parameters.Add("@fldKillDestinationPostcode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillDestinationPostcode)
				cmdUpdate.Parameters.Add("@fldKillDestinationTel", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillDestinationTel)
				cmdUpdate.Parameters.Add("@fldKillDestinationActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldKillDestinationActive)
				cmdUpdate.Parameters.Add("@fldKillDestinationFax", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillDestinationFax)
				cmdUpdate.Parameters.Add("@fldKillDestinationEmail", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillDestinationEmail)
				cmdUpdate.Parameters.Add("@fldKillDestinationWeb", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillDestinationWeb)
				cmdUpdate.Parameters.Add("@fldKillDestinationABN", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillDestinationABN)
				cmdUpdate.Parameters.Add("@fldKillDestinationContact1", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillDestinationContact1)
				cmdUpdate.Parameters.Add("@fldKillDestinationContact2", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillDestinationContact2)

				cmdUpdate.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.Update: Error updating record in table ""KillDestination"": " & ex.Message, ex)
		End Try

	End Sub

	Friend Shared Sub Update(
	 ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldKillDestinationID As Int64, ParamArray aspParams() As SqlClient.SqlParameter)

		Dim strParameter As String
		Dim astrFields As New List(Of String)

		Try

			For Each spParam As SqlClient.SqlParameter In aspParams
				' The name check runs before any SQL is sent. The throw is inside the Try, so it
				' reaches the caller wrapped by the Catch below.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' TrimStart removes only leading '@' characters. The remaining name goes between
				' brackets as it stands, so it must be an exact column of KillDestination.
				astrFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next

			' With an empty aspParams the SET list is empty and the text is not valid SQL. The
			' server error then comes back wrapped in ApplicationException, so at least one
			' parameter is required.
			strParameter = "UPDATE [KillDestination] SET " & String.Join(", ", astrFields.ToArray) & " WHERE [fldKillDestinationID] = @fldKillDestinationID"

			Using cmUpdate As New SqlClient.SqlCommand(strParameter, scConnection, stTransaction)

				cmUpdate.CommandTimeout = 30
				' The key parameter is added here, so aspParams must not also contain
				' @fldKillDestinationID. If it did, the name would be added twice and the key
				' column would also land in the SET list.
				cmUpdate.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = lngfldKillDestinationID
				' AddRange attaches the caller's own parameter objects to this command, and they
				' supply the values for the placeholders built above.
				cmUpdate.Parameters.AddRange(aspParams)
				cmUpdate.ExecuteNonQuery()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.Update: Error updating record in table ""KillDestination"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

#Region " Get Data Row "

	''' <summary>
	''' Returns the first row of an unfiltered SELECT, or Nothing when the table is empty. There is
	''' no ORDER BY, so the server decides which row comes first, and callers cannot count on a
	''' particular one.
	''' </summary>
	Friend Shared Function GetDataRow() As clsDrKillDestination

		Dim drRow As clsDrKillDestination = Nothing
		Const strSqlCmd As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

		Try

			' The read uses its own pooled connection rather than a caller's transaction, so it
			' does not take part in any transaction passed to Update.
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSqlCmd, scConnection)

					cmdSelect.CommandTimeout = 30

					Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)

						Using dtKillDestination As New clsDtKillDestination

							' The adapter fills the typed table. Only row 0 is kept, and any later
							' rows are dropped.
							sdaSelect.Fill(dtKillDestination)
							If dtKillDestination.Rows.Count > 0 Then drRow = dtKillDestination.Rows(0)

						End Using

					End Using

				End Using

				' Close runs only on the success path. If Fill throws, End Using still disposes
				' the connection.
				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataRow: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try

		Return drRow

	End Function

	Friend Shared Function GetDataRow(ParamArray aspParams() As SqlClient.SqlParameter) As clsDrKillDestination

		Dim drRow As clsDrKillDestination = Nothing
		Dim strSqlCmd As String
		Dim astrWhere As New List(Of String)

		Try

			strSqlCmd = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim strips '@' from both ends of the name, while Update uses TrimStart. A
				' parameter whose Value is DBNull.Value matches no row while ANSI_NULLS is on,
				' because NULL = NULL is not true.
				astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If astrWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSqlCmd, scConnection)

					cmdSelect.CommandTimeout = 30
					' The caller's parameter objects are attached to this command, so their names
					' must be exactly the placeholders written into the WHERE clause.
					cmdSelect.Parameters.AddRange(aspParams)

					Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)

						Using dtKillDestination As New clsDtKillDestination

							sdaSelect.Fill(dtKillDestination)
							If dtKillDestination.Rows.Count > 0 Then drRow = dtKillDestination.Rows(0)

						End Using

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataRow: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try

		Return drRow

	End Function

	Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDrKillDestination

		Dim drRow As clsDrKillDestination = Nothing
		Dim strSqlCmd As String
		Dim astrWhere As New List(Of String)

		Try

			strSqlCmd = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The choice follows the runtime type of Value, not SqlDbType. A number passed as
				' a string still gets LIKE, and DBNull.Value gets '='.
				If TypeOf spParam.Value Is String Then
					astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If astrWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSqlCmd, scConnection)

					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddRange(aspParams)

					Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)

						Using dtKillDestination As New clsDtKillDestination

							sdaSelect.Fill(dtKillDestination)
							' Only the first matching row is returned. With a broad pattern such
							' as "%", which row that is depends on the server, because no ORDER BY
							' is given.
							If dtKillDestination.Rows.Count > 0 Then drRow = dtKillDestination.Rows(0)

						End Using

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataRow: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try

		Return drRow

	End Function

	''' <summary>
	''' Looks up one row by key and returns Nothing when no row has that ID.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal lngfldKillDestinationID As Int64) As clsDrKillDestination

		Dim drRow As clsDrKillDestination = Nothing
		Const strSqlCmd As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination] WHERE [fldKillDestinationID] = @fldKillDestinationID"

		Try

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSqlCmd, scConnection)

					cmdSelect.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Int64 argument, which maps to
					' BigInt, the same type Update uses for the key.
					cmdSelect.Parameters.AddWithValue("@fldKillDestinationID", lngfldKillDestinationID)

					Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)

						Using dtKillDestination As New clsDtKillDestination

							sdaSelect.Fill(dtKillDestination)
							If dtKillDestination.Rows.Count > 0 Then drRow = dtKillDestination.Rows(0)

						End Using

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataRow: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try

		Return drRow

	End Function

#End Region

#Region " Get Data Table "

	''' <summary>
	''' Returns every row in server order. The table is created inside the Using blocks but is not
	''' disposed, so the caller owns the returned clsDtKillDestination.
	''' </summary>
	Friend Shared Function GetDataTable() As clsDtKillDestination

		Dim dtKillDestination As clsDtKillDestination
		Const strSqlCmd As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

		Try

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSqlCmd, scConnection)

					cmdSelect.CommandTimeout = 30

					Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)

						' The table is created only after the connection opens, so a failure
						' before this point ends in the wrapped exception, not in a Nothing
						' return.
						dtKillDestination = New clsDtKillDestination
						sdaSelect.Fill(dtKillDestination)

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try

		Return dtKillDestination

	End Function

	''' <summary>
	''' Returns every row, ordered by the term that OrderByTerm produces from strOrderBy.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtKillDestination

		Dim dtKillDestination As clsDtKillDestination
		' strOrderBy is inserted into the SQL text as it stands, not as a parameter. It must be
		' valid ORDER BY syntax, such as "[fldKillDestinationName], [fldKillDestinationCode]
		' DESC".
		Dim strSqlCmd As String = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination] ORDER BY " & OrderByTerm(strOrderBy)

		' The command text is built before this Try, so an exception raised while building it
		' reaches the caller unwrapped.
		Try

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSqlCmd, scConnection)

					cmdSelect.CommandTimeout = 30

					Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)

						dtKillDestination = New clsDtKillDestination
						sdaSelect.Fill(dtKillDestination)

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try

		Return dtKillDestination

	End Function

	''' <summary>
	''' Returns all rows matching every parameter, using the same name-to-column equality rules as
	''' GetDataRow. An empty aspParams returns the whole table, and no match returns an empty table
	''' rather than Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKillDestination

		Dim dtKillDestination As clsDtKillDestination
		Dim strSqlCmd As String
		Dim astrWhere As New List(Of String)

		Try

			strSqlCmd = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Each parameter adds one equality test. Two parameters with the same name would
				' give two identical tests and a duplicate name on the command.
				astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If astrWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(astrWhere.ToArray, " AND ")

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSqlCmd, scConnection)

					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddRange(aspParams)

					Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)

						dtKillDestination = New clsDtKillDestination
						sdaSelect.Fill(dtKillDestination)

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try

		Return dtKillDestination

	End Function

	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKillDestination

		Dim dtKillDestination As clsDtKillDestination
		Dim strSqlCmd As String
		Dim astrWhere As New List(Of String)

		Try

			strSqlCmd = "SELECT [fldKillDestinationID], [fldKillDestinationCode], [fldKillDestinationName], [fldKillDestinationAddress], [fldKillDestinationCity], [fldKillDestinationState], [fldKillDestinationPostcode], [fldKillDestinationTel], [fldKillDestinationActive], [fldKillDestinationFax], [fldKillDestinationEmail], [fldKillDestinationWeb], [fldKillDestinationABN], [fldKillDestinationContact1], [fldKillDestinationContact2] FROM [KillDestination]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			' The WHERE clause must be appended before the ORDER BY, because SQL accepts them only
			' in that order.
			If astrWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			' Unlike the unfiltered sort, this ORDER BY is built inside the Try, so an exception
			' raised while building it is wrapped by the Catch below.
			strSqlCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

				scConnection.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSqlCmd, scConnection)

					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddRange(aspParams)

					Using sdaSelect As New SqlClient.SqlDataAdapter(cmdSelect)

						dtKillDestination = New clsDtKillDestination
						' The filled table is returned to the caller undisposed, and its rows
						' follow the requested order.
						sdaSelect.Fill(dtKillDestination)

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbKillDestination.GetDataTable: Error retrieving data from table ""KillDestination"": " & ex.Message, ex)
		End Try

		Return dtKillDestination

	End Function

#End Region

End Class
