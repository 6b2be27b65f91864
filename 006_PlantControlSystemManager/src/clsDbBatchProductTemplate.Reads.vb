' Reads rows from the BatchProductTemplate table into typed results: either a
' clsDtBatchProductTemplate table or a clsDsBatchProductTemplate dataset. Every method selects the
' same seven columns and may narrow them with a WHERE clause built from an ID or from
' caller-supplied SqlParameter objects. It may then append an ORDER BY term from OrderByTerm,
' opens a connection from modGlobals.Connection.PcsConnectionString, and fills a new result
' through a SqlDataAdapter. The "Like" variants compare string values with LIKE and other values
' with "=", while the plain ParamArray variants use "=" for all of them. Failures other than
' thread aborts reach the caller as an ApplicationException that wraps the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchProductTemplate

#Region "Public Methods - Data Access"

	''' <summary>
	''' Filters by each supplied parameter and returns the matching rows as a typed table. With no
	''' parameters the query has no WHERE and returns every row. When nothing matches, the result is
	''' an empty table rather than Nothing.
	''' </summary>
	Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplate
		Try
			Dim strSQL As String
			' Each entry is one "column operator parameter" condition, and the entries are joined
			' with AND, so every extra parameter narrows the result further.
			Dim aryClauses As New List(Of String)
			strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] FROM [BatchProductTemplate]"

			' The parameter name doubles as the column name, so each name must equal a column of
			' the table apart from the leading "@". For example, "@fldBatchProductTemplateName"
			' with value "Mix%" becomes "[fldBatchProductTemplateName] LIKE
			' @fldBatchProductTemplateName".
			For Each p As SqlParameter In aspParams
				' This check runs before any SQL is sent, so a malformed name fails here and is
				' then wrapped by the general Catch below.
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				ElseIf TypeOf (p.Value) Is String Then
					' Trim strips "@" from both ends of the name, so only the bare column name
					' lands inside the brackets.
					aryClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
				Else
					aryClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
				End If
			Next

			' An empty ParamArray leaves the statement unfiltered, so the whole table is read.
			If aryClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(aryClauses.ToArray, " AND ")
			End If

			' A connection is opened for each call and is disposed when the Using block ends,
			' including when Fill throws.
			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlCommand(strSQL, objConnection)
					' The limit is thirty seconds per command; a slower query raises a timeout
					' SqlException, which the Catch below wraps.
					objCommand.CommandTimeout = 30
					' The caller's parameter objects are attached here so the names written into
					' the WHERE text bind to their values. A SqlParameter can sit in only one
					' parameter collection at a time, so passing the same instances to another
					' call requires detaching them first.
					objCommand.Parameters.AddRange(aspParams)

					Using objAdapter As New SqlDataAdapter(objCommand)
						' Assigning to the function name sets the return value, and Fill adds rows
						' to this fresh table, so each call returns only the rows from this query.
						GetDataTableLike = New clsDtBatchProductTemplate
						objAdapter.Fill(GetDataTableLike)
					End Using

				End Using

				' Closes the connection explicitly on the success path; the enclosing Using also
				' closes it when it disposes the connection.
				objConnection.Close()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' Catching this first lets a thread abort propagate as itself instead of being wrapped
			' by the general handler below.
			Throw

		Catch ex As Exception
			' Wraps any other failure, keeping the original as InnerException and appending its
			' message, so callers see one exception type for data errors.
			Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Applies the same LIKE-or-equals filtering as GetDataTableLike, then orders the rows by the
	''' term built from strOrderBy.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(
			strOrderBy As String, _
			ParamArray aspParams() As SqlParameter) _
			As clsDtBatchProductTemplate
		Try
			Dim strSQL As String
			Dim aryClauses As New List(Of String)
			strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] FROM [BatchProductTemplate]"

			For Each p As SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				ElseIf TypeOf (p.Value) Is String Then
					aryClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
				Else
					aryClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
				End If
			Next

			' ORDER BY must follow WHERE, so the sort term is added only after the filter text is
			' complete.
			If aryClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(aryClauses.ToArray, " AND ")
			End If

			' strOrderBy is appended as raw SQL after any WHERE clause. It must be a valid ORDER
			' BY list such as "[fldBatchProductTemplateName] DESC".
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30
					' Binds the caller's parameters to the names used in the WHERE text; with no
					' parameters, nothing is bound and the full table is sorted.
					objCommand.Parameters.AddRange(aspParams)

					Using objAdapter As New SqlDataAdapter(objCommand)
						GetDataTableLikeSort = New clsDtBatchProductTemplate
						objAdapter.Fill(GetDataTableLikeSort)
					End Using

				End Using

				objConnection.Close()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns the rows whose fldBatchProductTemplateID equals the given ID as a typed table. An
	''' unknown ID gives an empty table rather than an error.
	''' </summary>
	Friend Shared Function GetDataTable(
			lngfldBatchProductTemplateID As Long) _
			As clsDtBatchProductTemplate
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] FROM [BatchProductTemplate] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Long argument, so the ID is sent
					' as bigint.
					objCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

					Using objAdapter As New SqlDataAdapter(objCommand)
						GetDataTable = New clsDtBatchProductTemplate
						objAdapter.Fill(GetDataTable)
					End Using

				End Using

				objConnection.Close()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Applies the same ID filter as GetDataTable, with the rows ordered by
	''' OrderByTerm(strOrderBy).
	''' </summary>
	Friend Shared Function GetDataTableSort(
			strOrderBy As String, _
			lngfldBatchProductTemplateID As Long) _
			As clsDtBatchProductTemplate
		Try
			Dim strSQL As String
			' The sort term follows the fixed WHERE clause in a single statement, and only the ID
			' is sent as a parameter.
			strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] FROM [BatchProductTemplate] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID ORDER BY " & OrderByTerm(strOrderBy)

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30
					objCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

					Using objAdapter As New SqlDataAdapter(objCommand)
						GetDataTableSort = New clsDtBatchProductTemplate
						objAdapter.Fill(GetDataTableSort)
					End Using

				End Using

				objConnection.Close()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Loads the whole table, unfiltered and unsorted, into a new typed dataset.
	''' </summary>
	Friend Shared Function GetDataSet() As clsDsBatchProductTemplate
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] FROM [BatchProductTemplate]"

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30

					Using objAdapter As New SqlDataAdapter(objCommand)
						GetDataSet = New clsDsBatchProductTemplate
						' Rows go into the dataset table named "BatchProductTemplate". The adapter
						' adds a table of that name if the dataset lacks one, so the name must
						' match the typed dataset's table for its typed columns to be used.
						objAdapter.Fill(GetDataSet, "BatchProductTemplate")
					End Using

				End Using

				objConnection.Close()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Loads the whole table into a new typed dataset, ordered by OrderByTerm(strOrderBy).
	''' </summary>
	Friend Shared Function GetDataSetSort(
			strOrderBy As String) _
			As clsDsBatchProductTemplate
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] FROM [BatchProductTemplate] ORDER BY " & OrderByTerm(strOrderBy)

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30

					Using objAdapter As New SqlDataAdapter(objCommand)
						GetDataSetSort = New clsDsBatchProductTemplate
						objAdapter.Fill(GetDataSetSort, "BatchProductTemplate")
					End Using

				End Using

				objConnection.Close()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Unlike the Like variants, this method compares every parameter with "=", including strings,
	''' so a value of "Mix%" matches only that literal text.
	''' </summary>
	Friend Shared Function GetDataSet(
			ParamArray aspParams() As SqlParameter) _
			As clsDsBatchProductTemplate
		Try
			Dim strSQL As String
			Dim aryClauses As New List(Of String)
			strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] FROM [BatchProductTemplate]"

			For Each p As SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				Else
					' For example, "@fldBatchProductTemplateActive" with value True becomes
					' "[fldBatchProductTemplateActive] = @fldBatchProductTemplateActive".
					aryClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
				End If
			Next

			' Without any parameters, the result is the entire table.
			If aryClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(aryClauses.ToArray, " AND ")
			End If

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30
					objCommand.Parameters.AddRange(aspParams)

					Using objAdapter As New SqlDataAdapter(objCommand)
						GetDataSet = New clsDsBatchProductTemplate
						objAdapter.Fill(GetDataSet, "BatchProductTemplate")
					End Using

				End Using

				objConnection.Close()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Applies the same equality filters as the ParamArray GetDataSet, then sorts the result.
	''' </summary>
	Friend Shared Function GetDataSetSort(
			strOrderBy As String, _
			ParamArray aspParams() As SqlParameter) _
			As clsDsBatchProductTemplate
		Try
			Dim strSQL As String
			Dim aryClauses As New List(Of String)
			strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] FROM [BatchProductTemplate]"

			For Each p As SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				Else
					aryClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
				End If
			Next

			If aryClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(aryClauses.ToArray, " AND ")
			End If

			' Appending after the optional WHERE keeps the statement valid whether or not filters
			' were given; with no parameters, the whole table is sorted.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30
					' The names written into the WHERE text must be the same objects' names added
					' here, or execution fails with an undeclared-variable error that the Catch
					' wraps.
					objCommand.Parameters.AddRange(aspParams)

					Using objAdapter As New SqlDataAdapter(objCommand)
						GetDataSetSort = New clsDsBatchProductTemplate
						objAdapter.Fill(GetDataSetSort, "BatchProductTemplate")
					End Using

				End Using

				objConnection.Close()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns a dataset filtered with LIKE for string values and "=" for all other values.
	''' </summary>
	Friend Shared Function GetDataSetLike(
			ParamArray aspParams() As SqlParameter) _
			As clsDsBatchProductTemplate
		Try
			Dim strSQL As String
			Dim aryClauses As New List(Of String)
			strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] FROM [BatchProductTemplate]"

			For Each p As SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				ElseIf TypeOf (p.Value) Is String Then
					' With two parameters, such as "@fldBatchProductTemplateName" = "Mix%" and
					' "@fldBatchProductTemplateActive" = True, the result is "WHERE
					' [fldBatchProductTemplateName] LIKE @fldBatchProductTemplateName AND
					' [fldBatchProductTemplateActive] = @fldBatchProductTemplateActive".
					aryClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
				Else
					aryClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
				End If
			Next

			If aryClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(aryClauses.ToArray, " AND ")
			End If

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30
					objCommand.Parameters.AddRange(aspParams)

					Using objAdapter As New SqlDataAdapter(objCommand)
						GetDataSetLike = New clsDsBatchProductTemplate
						' The dataset is created and filled only after the connection opens, so a
						' failed Open raises before any result exists.
						objAdapter.Fill(GetDataSetLike, "BatchProductTemplate")
					End Using

				End Using

				objConnection.Close()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns a dataset filtered like GetDataSetLike and ordered by OrderByTerm(strOrderBy).
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(
			strOrderBy As String, _
			ParamArray aspParams() As SqlParameter) _
			As clsDsBatchProductTemplate
		Try
			Dim strSQL As String
			Dim aryClauses As New List(Of String)
			strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] FROM [BatchProductTemplate]"

			For Each p As SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				ElseIf TypeOf (p.Value) Is String Then
					aryClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
				Else
					aryClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
				End If
			Next

			If aryClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(aryClauses.ToArray, " AND ")
			End If

			' The sort term goes after any WHERE text, so the ORDER BY is present whether or not
			' any parameters were supplied.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30
					objCommand.Parameters.AddRange(aspParams)

					Using objAdapter As New SqlDataAdapter(objCommand)
						GetDataSetLikeSort = New clsDsBatchProductTemplate
						objAdapter.Fill(GetDataSetLikeSort, "BatchProductTemplate")
					End Using

				End Using

				objConnection.Close()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Returns the rows with the given fldBatchProductTemplateID as a typed dataset; an unknown ID
	''' leaves its BatchProductTemplate table empty.
	''' </summary>
	Friend Shared Function GetDataSet(
			lngfldBatchProductTemplateID As Long) _
			As clsDsBatchProductTemplate
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] FROM [BatchProductTemplate] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30
					' The value is bound by name to the @fldBatchProductTemplateID placeholder in
					' the fixed WHERE text.
					objCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

					Using objAdapter As New SqlDataAdapter(objCommand)
						GetDataSet = New clsDsBatchProductTemplate
						objAdapter.Fill(GetDataSet, "BatchProductTemplate")
					End Using

				End Using

				objConnection.Close()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Applies the same ID filter as the Long overload of GetDataSet, with the rows ordered by
	''' OrderByTerm(strOrderBy).
	''' </summary>
	Friend Shared Function GetDataSetSort(
			strOrderBy As String, _
			lngfldBatchProductTemplateID As Long) _
			As clsDsBatchProductTemplate
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] FROM [BatchProductTemplate] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID ORDER BY " & OrderByTerm(strOrderBy)

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30
					objCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

					Using objAdapter As New SqlDataAdapter(objCommand)
						GetDataSetSort = New clsDsBatchProductTemplate
						objAdapter.Fill(GetDataSetSort, "BatchProductTemplate")
					End Using

				End Using

				objConnection.Close()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Runs the same query as the Long overload of GetDataSet. Whether the ID exists shows only in
	''' the row count of the returned BatchProductTemplate table, because a missing ID gives an
	''' empty table and not an exception.
	''' </summary>
	Friend Shared Function GetRecord(
			lngfldBatchProductTemplateID As Long) _
			As clsDsBatchProductTemplate
		Try
			Dim strSQL As String
			strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] FROM [BatchProductTemplate] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30
					' The ID is sent as a bigint parameter rather than being concatenated into the
					' SQL text.
					objCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

					Using objAdapter As New SqlDataAdapter(objCommand)
						GetRecord = New clsDsBatchProductTemplate
						objAdapter.Fill(GetRecord, "BatchProductTemplate")
					End Using

				End Using

				objConnection.Close()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchProductTemplate.GetRecord: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Matches every parameter by equality into a typed dataset. With no parameters every row is
	''' returned, so the result is not limited to a single record.
	''' </summary>
	Friend Shared Function GetRecord(
			ParamArray aspParams() As SqlParameter) _
			As clsDsBatchProductTemplate
		Try
			Dim strSQL As String
			Dim aryClauses As New List(Of String)
			strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] FROM [BatchProductTemplate]"

			For Each p As SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				Else
					' Names follow the same rule as elsewhere: "@column" becomes "[column] =
					' @column", and the conditions are joined with AND.
					aryClauses.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
				End If
			Next

			If aryClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(aryClauses.ToArray, " AND ")
			End If

			Using objConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()

				Using objCommand As New SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30
					' The caller's parameter instances join this command's collection, so the same
					' objects cannot be added to another command until they are detached.
					objCommand.Parameters.AddRange(aspParams)

					Using objAdapter As New SqlDataAdapter(objCommand)
						GetRecord = New clsDsBatchProductTemplate
						' Rows land in the "BatchProductTemplate" table of the new dataset, the
						' same table the other dataset methods fill.
						objAdapter.Fill(GetRecord, "BatchProductTemplate")
					End Using

				End Using

				' Closes the connection explicitly after a successful fill; on failure, disposing
				' the Using block still closes it.
				objConnection.Close()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Other failures are wrapped with a message that names GetRecord and the table, and
			' the original exception is kept as InnerException.
			Throw New ApplicationException("clsDbBatchProductTemplate.GetRecord: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)

		End Try

	End Function

#End Region

End Class
