' Reads rows of the ProductExpiry table, always the same four columns, and returns them as a
' filled clsDsProductExpiry set, a clsDtProductExpiry table, or the first row as
' clsDrProductExpiry. Methods that return a set open and close their own connection from
' Connection.PcsConnectionString, while methods that take a SqlConnection run on the caller's
' connection and leave its lifetime to the caller. Filters come either from product code, fresh
' flag and package code bound as fixed named parameters, or from a ParamArray of SqlParameters
' whose names, minus the '@', become column names joined with AND. The Like variants compare
' String-valued parameters with LIKE, and the Sort variants append ORDER BY with the text
' OrderByTerm returns for the caller's order string. Every method rethrows ThreadAbortException
' unchanged and wraps any other failure in an ApplicationException that keeps the original as
' InnerException.
Partial Friend NotInheritable Class clsDbProductExpiry

#Region "Friend"

#Region "Selects"
	''' <summary>
	''' Returns every row that equals all supplied parameters, sorted; with no parameters there is
	''' no WHERE clause, so the whole table comes back in the order OrderByTerm gives. Each
	''' parameter name must be the column name prefixed with '@', because the same name serves as
	''' both the column reference and the placeholder.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProductExpiry
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim lstParamList As New List(Of String)

			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			For Each aspParam In aspParams
				' The name check runs before any connection is opened, so a bad name fails without
				' touching the database; the general Catch below still wraps it in an
				' ApplicationException whose message begins with the retrieval error text.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' Trim removes '@' from both ends of the name, so "@fldPackageCode" yields the
				' clause "[fldPackageCode] = @fldPackageCode", and the parameter's value binds to
				' the placeholder of that same name.
				lstParamList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
			Next

			If lstParamList.Count > 0 Then
				' Clauses keep the order the parameters were passed in; for "@fldProductCode" and
				' "@fldPackageCode" the text becomes " WHERE [fldProductCode] = @fldProductCode
				' AND [fldPackageCode] = @fldPackageCode".
				strSQL &= " WHERE " & Join(lstParamList.ToArray, " AND ")
			End If

			' The ORDER BY text comes from OrderByTerm, not from strOrderBy directly, and is
			' appended after the WHERE clause so the clauses stay in valid SQL order.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' This method owns its connection: the Using block closes and disposes it even when
			' the query throws.
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
					' The timeout is in seconds; a query still running after 30 seconds fails and
					' surfaces as the wrapped ApplicationException.
					cmdSelect.CommandTimeout = 30
					' The caller's SqlParameter objects are attached to this command as they are;
					' ADO.NET lets one parameter belong to only one command's collection, so
					' callers should build fresh parameters for each call.
					cmdSelect.Parameters.AddRange(aspParams)
					Using adtProductExpiry As New SqlClient.SqlDataAdapter(cmdSelect)
						GetDataSetSort = New clsDsProductExpiry()
						' Fill writes into the table named "ProductExpiry" within the new set,
						' creating it if the set has none by that name; a query with no matches
						' still returns the set, with no rows in it.
						adtProductExpiry.Fill(GetDataSetSort, "ProductExpiry")
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch er As Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged so it is not buried inside the
			' ApplicationException built by the general Catch below.
			Throw
		Catch er As Exception
			' Any other failure, a bad parameter name included, is wrapped with the table name and
			' the original message, and the original exception is kept as InnerException.
			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & er.Message, er)
		End Try
	End Function

	''' <summary>
	''' Like the ParamArray form of GetDataSetSort but unsorted, and each String-valued parameter is
	''' matched with LIKE, so wildcards in the value such as '%' and '_' take effect; rows come back
	''' in whatever order the server returns.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProductExpiry
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim lstParamList As New List(Of String)

			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' The choice rests on the runtime type of Value, not on DbType: "AB%" gives
				' "[fldProductCode] LIKE @fldProductCode", while True gives "[fldProductFresh] =
				' @fldProductFresh"; a Value of Nothing or DBNull.Value is not a String and so
				' gets "=".
				If TypeOf (aspParam.Value) Is String Then
					lstParamList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					lstParamList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next

			If lstParamList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstParamList.ToArray, " AND ")
			End If

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddRange(aspParams)
					Using adtProductExpiry As New SqlClient.SqlDataAdapter(cmdSelect)
						GetDataSetLike = New clsDsProductExpiry()
						adtProductExpiry.Fill(GetDataSetLike, "ProductExpiry")
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch er As Threading.ThreadAbortException
			Throw
		Catch er As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & er.Message, er)
		End Try
	End Function

	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProductExpiry
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim lstParamList As New List(Of String)

			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				If TypeOf (aspParam.Value) Is String Then
					lstParamList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					lstParamList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next

			If lstParamList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstParamList.ToArray, " AND ")
			End If

			' With no parameters no WHERE clause was added, so the statement is just the SELECT
			' followed directly by ORDER BY.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddRange(aspParams)
					Using adtProductExpiry As New SqlClient.SqlDataAdapter(cmdSelect)
						GetDataSetLikeSort = New clsDsProductExpiry()
						adtProductExpiry.Fill(GetDataSetLikeSort, "ProductExpiry")
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch er As Threading.ThreadAbortException
			Throw
		Catch er As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & er.Message, er)
		End Try
	End Function

	''' <summary>
	''' Returns the rows whose product code, fresh flag and package code all equal the given values,
	''' in a new set; the placeholder names are fixed in the SQL text, so no name checking is needed
	''' here.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String) As clsDsProductExpiry
		Try
			Dim strSQL As String

			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry] WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdSelect.CommandTimeout = 30
					' AddWithValue infers the SQL type from the .NET value, String as NVarChar and
					' Boolean as Bit, so the comparisons run against those types.
					cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
					cmdSelect.Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
					cmdSelect.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
					Using adtProductExpiry As New SqlClient.SqlDataAdapter(cmdSelect)
						GetDataSet = New clsDsProductExpiry()
						adtProductExpiry.Fill(GetDataSet, "ProductExpiry")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch er As Threading.ThreadAbortException
			Throw
		Catch er As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & er.Message, er)
		End Try
	End Function

	''' <summary>
	''' Same three-value filter as GetDataSet, followed by the ORDER BY text from OrderByTerm; the
	''' order string is the first argument, ahead of the filter values.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String) As clsDsProductExpiry
		Try
			Dim strSQL As String

			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry] WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
					cmdSelect.Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
					cmdSelect.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
					Using adtProductExpiry As New SqlClient.SqlDataAdapter(cmdSelect)
						GetDataSetSort = New clsDsProductExpiry()
						adtProductExpiry.Fill(GetDataSetSort, "ProductExpiry")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch er As Threading.ThreadAbortException
			Throw
		Catch er As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & er.Message, er)
		End Try
	End Function

	''' <summary>
	''' Runs the same three-value query as GetDataSet; the result is a set, not a row, so zero or
	''' more matching rows sit in its ProductExpiry table and the caller must handle the empty case.
	''' </summary>
	Friend Shared Overloads Function GetRecord(ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String) As clsDsProductExpiry
		Try
			Dim strSQL As String

			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry] WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
					cmdSelect.Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
					cmdSelect.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
					Using adtProductExpiry As New SqlClient.SqlDataAdapter(cmdSelect)
						GetRecord = New clsDsProductExpiry()
						adtProductExpiry.Fill(GetRecord, "ProductExpiry")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch er As Threading.ThreadAbortException
			Throw
		Catch er As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetRecord: Error retrieving data from table ""ProductExpiry"": " & er.Message, er)
		End Try
	End Function

	''' <summary>
	''' ParamArray counterpart of GetRecord: equality on every supplied parameter, no ordering, with
	''' the filter built the same way as in GetDataSetSort; with no parameters it returns every row.
	''' </summary>
	Friend Shared Overloads Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProductExpiry
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim lstParamList As New List(Of String)

			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				lstParamList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
			Next

			If lstParamList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstParamList.ToArray, " AND ")
			End If

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddRange(aspParams)
					Using adtProductExpiry As New SqlClient.SqlDataAdapter(cmdSelect)
						GetRecord = New clsDsProductExpiry()
						adtProductExpiry.Fill(GetRecord, "ProductExpiry")
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch er As Threading.ThreadAbortException
			Throw
		Catch er As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetRecord: Error retrieving data from table ""ProductExpiry"": " & er.Message, er)
		End Try
	End Function

	''' <summary>
	''' Same as the ParamArray GetRecord except that String-valued parameters are compared with
	''' LIKE; the returned set holds every matching row, not just one.
	''' </summary>
	Friend Shared Overloads Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsProductExpiry
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim lstParamList As New List(Of String)

			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				If TypeOf (aspParam.Value) Is String Then
					lstParamList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					lstParamList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next

			If lstParamList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstParamList.ToArray, " AND ")
			End If

			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()

				Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
					cmdSelect.CommandTimeout = 30
					cmdSelect.Parameters.AddRange(aspParams)
					Using adtProductExpiry As New SqlClient.SqlDataAdapter(cmdSelect)
						GetRecordLike = New clsDsProductExpiry()
						adtProductExpiry.Fill(GetRecordLike, "ProductExpiry")
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch er As Threading.ThreadAbortException
			Throw
		Catch er As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetRecord: Error retrieving data from table ""ProductExpiry"": " & er.Message, er)
		End Try
	End Function

	''' <summary>
	''' Runs on the caller's connection and returns the first row of the whole table, or Nothing
	''' when the table is empty; with no WHERE or ORDER BY, which row comes first is up to the
	''' server.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDbProductExpiry.clsDrProductExpiry
		' Starting from Nothing means an empty result returns Nothing rather than a row.
		GetDataRow = Nothing
		Try
			Dim strSQL As String

			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			' The connection is neither opened nor closed here; SqlDataAdapter.Fill opens a closed
			' connection only for the fill and leaves an already open one open, so the caller
			' keeps control of its lifetime.
			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				Using adtProductExpiry As New SqlClient.SqlDataAdapter(cmdSelect)
					Using tblProductExpiry As New clsDbProductExpiry.clsDtProductExpiry()
						' The whole result is loaded into the table before the first row is taken,
						' so every matching row is read even though only one is returned.
						adtProductExpiry.Fill(tblProductExpiry)
						' The Rows.Count guard keeps Rows(0) from throwing on an empty result,
						' leaving the Nothing set above as the answer.
						If tblProductExpiry.Rows.Count > 0 Then
							GetDataRow = CType(tblProductExpiry.Rows(0), clsDbProductExpiry.clsDrProductExpiry)
						End If
					End Using
				End Using
			End Using

		Catch er As Threading.ThreadAbortException
			Throw
		Catch er As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataRow: Error retrieving data from table ""ProductExpiry"": " & er.Message, er)
		End Try
	End Function

	''' <summary>
	''' Filters by equality on each supplied parameter, using the same '@'-plus-column naming rule,
	''' and returns only the first matching row, or Nothing when none match.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbProductExpiry.clsDrProductExpiry
		GetDataRow = Nothing
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim lstParamList As New List(Of String)

			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				lstParamList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
			Next

			If lstParamList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstParamList.ToArray, " AND ")
			End If

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				Using adtProductExpiry As New SqlClient.SqlDataAdapter(cmdSelect)
					Using tblProductExpiry As New clsDbProductExpiry.clsDtProductExpiry()
						adtProductExpiry.Fill(tblProductExpiry)
						If tblProductExpiry.Rows.Count > 0 Then
							GetDataRow = CType(tblProductExpiry.Rows(0), clsDbProductExpiry.clsDrProductExpiry)
						End If
					End Using
				End Using
			End Using

		Catch er As Threading.ThreadAbortException
			Throw
		Catch er As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataRow: Error retrieving data from table ""ProductExpiry"": " & er.Message, er)
		End Try
	End Function

	''' <summary>
	''' LIKE variant of the row lookup: String values are matched as patterns, so "AB%" may match
	''' several rows, and only the first one the server returns is kept.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbProductExpiry.clsDrProductExpiry
		GetDataRowLike = Nothing
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim lstParamList As New List(Of String)

			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				If TypeOf (aspParam.Value) Is String Then
					lstParamList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					lstParamList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next

			If lstParamList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstParamList.ToArray, " AND ")
			End If

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				Using adtProductExpiry As New SqlClient.SqlDataAdapter(cmdSelect)
					Using tblProductExpiry As New clsDbProductExpiry.clsDtProductExpiry()
						adtProductExpiry.Fill(tblProductExpiry)
						If tblProductExpiry.Rows.Count > 0 Then
							GetDataRowLike = CType(tblProductExpiry.Rows(0), clsDbProductExpiry.clsDrProductExpiry)
						End If
					End Using
				End Using
			End Using

		Catch er As Threading.ThreadAbortException
			Throw
		Catch er As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataRow: Error retrieving data from table ""ProductExpiry"": " & er.Message, er)
		End Try
	End Function

	''' <summary>
	''' Looks up the row for one product code, fresh flag and package code on the caller's
	''' connection; if the three values match more than one row only the first is returned, and
	''' Nothing when none match.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String) As clsDbProductExpiry.clsDrProductExpiry
		GetDataRow = Nothing
		Try
			Dim strSQL As String

			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry] WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				cmdSelect.Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
				cmdSelect.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
				Using adtProductExpiry As New SqlClient.SqlDataAdapter(cmdSelect)
					Using tblProductExpiry As New clsDbProductExpiry.clsDtProductExpiry()
						adtProductExpiry.Fill(tblProductExpiry)
						If tblProductExpiry.Rows.Count > 0 Then
							GetDataRow = CType(tblProductExpiry.Rows(0), clsDbProductExpiry.clsDrProductExpiry)
						End If
					End Using
				End Using
			End Using

		Catch er As Threading.ThreadAbortException
			Throw
		Catch er As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataRow: Error retrieving data from table ""ProductExpiry"": " & er.Message, er)
		End Try
	End Function

	''' <summary>
	''' Returns every row of ProductExpiry in a new clsDtProductExpiry using the caller's
	''' connection; an empty table yields an empty table object, not Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDbProductExpiry.clsDtProductExpiry
		Try
			Dim strSQL As String

			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				Using adtProductExpiry As New SqlClient.SqlDataAdapter(cmdSelect)
					GetDataTable = New clsDbProductExpiry.clsDtProductExpiry()
					adtProductExpiry.Fill(GetDataTable)
				End Using
			End Using

		Catch er As Threading.ThreadAbortException
			Throw
		Catch er As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataTable: Error retrieving data from table ""ProductExpiry"": " & er.Message, er)
		End Try
	End Function

	''' <summary>
	''' Same as GetDataTable on a connection but sorted by OrderByTerm's result; here the order
	''' string comes before the connection argument.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDbProductExpiry.clsDtProductExpiry
		Try
			Dim strSQL As String

			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry] ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				Using adtProductExpiry As New SqlClient.SqlDataAdapter(cmdSelect)
					GetDataTableSort = New clsDbProductExpiry.clsDtProductExpiry()
					adtProductExpiry.Fill(GetDataTableSort)
				End Using
			End Using

		Catch er As Threading.ThreadAbortException
			Throw
		Catch er As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataTable: Error retrieving data from table ""ProductExpiry"": " & er.Message, er)
		End Try
	End Function

	''' <summary>
	''' Equality filter on each supplied parameter, with the results in a table read over the
	''' caller's connection; with no parameters it gives the same unfiltered result as GetDataTable.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbProductExpiry.clsDtProductExpiry
		Try
			Dim strSQL As String
			Dim aspParam As SqlClient.SqlParameter
			Dim lstParamList As New List(Of String)

			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				lstParamList.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
			Next

			If lstParamList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstParamList.ToArray, " AND ")
			End If

			Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				Using adtProductExpiry As New SqlClient.SqlDataAdapter(cmdSelect)
					GetDataTable = New clsDbProductExpiry.clsDtProductExpiry()
					adtProductExpiry.Fill(GetDataTable)
				End Using
			End Using

		Catch er As Threading.ThreadAbortException
			Throw
		Catch er As Exception
			Throw New ApplicationException("clsDbProductExpiry.GetDataTable: Error retrieving data from table ""ProductExpiry"": " & er.Message, er)
		End Try
	End Function

#End Region

#End Region

End Class
