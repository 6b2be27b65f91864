Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCaterCareProcessedFile

#Region "SELECT Methods"

	''' <summary>
	''' Returns every row, sorted by strOrderBy. strOrderBy is placed verbatim after ORDER BY, so it
	''' must be a valid sort list such as "[Supplier], [Identifier] DESC". An empty string leaves
	''' the rows unsorted.
	''' </summary>
	Friend Overloads Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection) As clsRalbetoDsCaterCareProcessedFile

		Dim clsDataset As clsRalbetoDsCaterCareProcessedFile
		Dim strSelect As String

		Try
			' Get records from database
			strSelect = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] ORDER BY " & OrderByTerm(strOrderBy)
			Using scCommand As New SqlCommand(strSelect, scConnection)
				' CommandTimeout is in seconds. A query running past 15 seconds fails with a
				' SqlException, which reaches the caller wrapped in an ApplicationException.
				scCommand.CommandTimeout = 15
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' Create and fill dataset
					clsDataset = New clsRalbetoDsCaterCareProcessedFile()
					' Fill opens the connection if it is closed and closes it again afterwards. A
					' connection that is already open is left open, so the caller owns its
					' lifetime. Rows go into the data set table named "CaterCareProcessedFile",
					' which Fill creates if the data set has none of that name.
					sdaDataAdapter.Fill(clsDataset, "CaterCareProcessedFile")
				End Using
			End Using

		Catch err As Threading.ThreadAbortException
			' ThreadAbortException is caught first and rethrown unchanged, so an abort is not
			' turned into an ApplicationException by the general handler. Catch blocks are tested
			' in order, so this one must stay above that handler.
			Throw
		Catch err As Exception
			' The original exception is kept as InnerException; only its message is copied into
			' the new text.
			Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & err.Message, err)
		End Try
		' On success the data set is never Nothing. When no row matches, it simply holds no rows.
		Return clsDataset
	End Function

#Region "Get Records with WHERE condition"

	' Version using a ParamArray argument which creates a WHERE clause. All arguments come in pairs with a Column name and a value
	Friend Overloads Shared Function GetDataSet(scConnection As SqlConnection, ParamArray aspParams As SqlParameter()) As clsRalbetoDsCaterCareProcessedFile

		Dim clsDataset As clsRalbetoDsCaterCareProcessedFile
		Dim lstWhereClauses As New List(Of String)
		Dim strSelect As String

		Try
			' Check for and construct the WHERE clause
			strSelect = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

			For Each spParam As SqlParameter In aspParams
				' The leading '@' is needed because each name is used twice: without the '@' it
				' names the column, and as given it is the placeholder. A name without '@', such
				' as "Supplier", would produce "[Supplier] = Supplier", which compares the column
				' with itself and matches every row where it is not null.
				If Not spParam.ParameterName.StartsWith("@") Then
					' This is thrown inside the Try, so the caller receives it wrapped again by
					' the general catch below, with this message held as the inner exception.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' A parameter named "@FileType" yields "[FileType] = @FileType". Trim strips '@'
				' from both ends of the name, so what is left must be exactly a column name of
				' CaterCareProcessedFile. Any other name makes the server reject the query.
				lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next spParam

			If lstWhereClauses.Count > 0 Then
				' The clauses are joined with AND, so every parameter must match. For example,
				' "@Supplier" and "@FileType" give "WHERE [Supplier] = @Supplier AND [FileType] =
				' @FileType". With no parameters the WHERE is left off and every row is returned.
				strSelect &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
			End If

			' Get records from database
			Using scCommand As New SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 15
				' AddRange attaches the caller's own SqlParameter objects to this command. ADO.NET
				' lets a parameter belong to only one collection, so the same objects cannot be
				' passed to another call.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' Create and fill dataset
					clsDataset = New clsRalbetoDsCaterCareProcessedFile()
					sdaDataAdapter.Fill(clsDataset, "CaterCareProcessedFile")
				End Using
			End Using

		Catch err As Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & err.Message, err)
		End Try
		Return clsDataset
	End Function

	' Version using a ParamArray argument which creates a WHERE clause. All arguments come in pairs with a Column name and a value
	Friend Overloads Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams As SqlParameter()) As clsRalbetoDsCaterCareProcessedFile

		Dim clsDataset As clsRalbetoDsCaterCareProcessedFile
		Dim lstWhereClauses As New List(Of String)
		Dim strSelect As String

		Try
			' Check for and construct the WHERE clause
			strSelect = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next spParam

			' The WHERE clause has to be appended before the ORDER BY that follows, because SQL
			' accepts no other order.
			If lstWhereClauses.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
			End If

			' ADd the ORDER BY Clause
			strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Get records from database
			Using scCommand As New SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' Create and fill dataset
					clsDataset = New clsRalbetoDsCaterCareProcessedFile()
					sdaDataAdapter.Fill(clsDataset, "CaterCareProcessedFile")
				End Using
			End Using

		Catch err As Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & err.Message, err)
		End Try
		Return clsDataset
	End Function

	' Version using a ParamArray argument which creates a WHERE clause. All arguments come in pairs with a Column name and a value
	Friend Overloads Shared Function GetDataSetLike(scConnection As SqlConnection, ParamArray aspParams As SqlParameter()) As clsRalbetoDsCaterCareProcessedFile

		' Differs from the parameter-based GetDataSet only in matching String values with LIKE.
		Dim clsDataset As clsRalbetoDsCaterCareProcessedFile
		Dim lstWhereClauses As New List(Of String)
		Dim strSelect As String

		Try
			' Check for and construct the WHERE clause
			strSelect = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only String values are matched with LIKE, so the caller must supply the
				' wildcards. For example, "AB%" matches any value starting with "AB". '_' and '['
				' in the value are pattern characters too. Without a wildcard the match is
				' effectively exact. Any other type, DBNull.Value included, falls through to "=",
				' and "= NULL" matches no rows while ANSI_NULLS is on.
				If TypeOf spParam.Value Is String Then
					lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			If lstWhereClauses.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
			End If

			' Get records from database
			Using scCommand As New SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' Create and fill dataset
					clsDataset = New clsRalbetoDsCaterCareProcessedFile()
					sdaDataAdapter.Fill(clsDataset, "CaterCareProcessedFile")
				End Using
			End Using

		Catch err As Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & err.Message, err)
		End Try
		Return clsDataset
	End Function

	' Version using a ParamArray argument which creates a WHERE clause. All arguments come in pairs with a Column name and a value
	Friend Overloads Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams As SqlParameter()) As clsRalbetoDsCaterCareProcessedFile

		' Combines the LIKE matching of GetDataSetLike with ORDER BY strOrderBy, which is added
		' after the WHERE clause.
		Dim clsDataset As clsRalbetoDsCaterCareProcessedFile
		Dim lstWhereClauses As New List(Of String)
		Dim strSelect As String

		Try
			' Check for and construct the WHERE clause
			strSelect = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			If lstWhereClauses.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
			End If

			' ADd the ORDER BY Clause
			strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Get records from database
			Using scCommand As New SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' Create and fill dataset
					clsDataset = New clsRalbetoDsCaterCareProcessedFile()
					sdaDataAdapter.Fill(clsDataset, "CaterCareProcessedFile")
				End Using
			End Using

		Catch err As Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & err.Message, err)
		End Try
		Return clsDataset
	End Function

#End Region

#Region "Get Records with Key Condition"

	' Version using strongly typed arguments for a WHERE condition on the Primary Key Column(s), returns a DataSet.
	Friend Overloads Shared Function GetDataSet(scConnection As SqlConnection, intProcessedFileID As Integer) As clsRalbetoDsCaterCareProcessedFile

		' Filters on ProcessedFileID alone. A value with no matching row gives a data set with no
		' rows.
		Dim clsDataset As clsRalbetoDsCaterCareProcessedFile
		Dim strSelect As String

		Try
			' Get records from database
			strSelect = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] " & _
				"WHERE [ProcessedFileID] = @ProcessedFileID"
			Using scCommand As New SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 15
				' The parameter type is inferred from the Integer argument as SqlDbType.Int.
				scCommand.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' Create and fill dataset
					clsDataset = New clsRalbetoDsCaterCareProcessedFile()
					sdaDataAdapter.Fill(clsDataset, "CaterCareProcessedFile")
				End Using
			End Using

		Catch err As Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & err.Message, err)
		End Try
		Return clsDataset
	End Function

	' Version using strongly typed arguments for a WHERE condition on the Primary Key Column(s), returns a DataSet.
	Friend Overloads Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection, intProcessedFileID As Integer) As clsRalbetoDsCaterCareProcessedFile

		' strOrderBy is added verbatim after the key condition, as in the other Sort overloads.
		Dim clsDataset As clsRalbetoDsCaterCareProcessedFile
		Dim strSelect As String

		Try
			' Get records from database
			strSelect = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] " & _
				"WHERE [ProcessedFileID] = @ProcessedFileID " & _
				"ORDER BY " & OrderByTerm(strOrderBy)
			Using scCommand As New SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' Create and fill dataset
					clsDataset = New clsRalbetoDsCaterCareProcessedFile()
					sdaDataAdapter.Fill(clsDataset, "CaterCareProcessedFile")
				End Using
			End Using

		Catch err As Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & err.Message, err)
		End Try
		Return clsDataset
	End Function

	' Version using strongly typed arguments for a WHERE condition on the Primary Key Column(s), returns a DataSet.
	Friend Shared Function GetRecord(scConnection As SqlConnection, intProcessedFileID As Integer) As clsRalbetoDsCaterCareProcessedFile

		' Runs the same query as the key-based GetDataSet and returns the whole data set, not a
		' single row. GetDataRow returns one row or Nothing instead.
		Dim clsDataset As clsRalbetoDsCaterCareProcessedFile
		Dim strSelect As String

		Try
			' Get records from database
			strSelect = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] " & _
				"WHERE [ProcessedFileID] = @ProcessedFileID"
			Using scCommand As New SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' Create and fill dataset
					clsDataset = New clsRalbetoDsCaterCareProcessedFile()
					sdaDataAdapter.Fill(clsDataset, "CaterCareProcessedFile")
				End Using
			End Using

		Catch err As Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetRecord: Error retrieving data from table ""CaterCareProcessedFile"": " & err.Message, err)
		End Try
		Return clsDataset
	End Function

#End Region

#End Region

#Region "Get Data Rows"

#Region "Get Data Row with WHERE condition"

	' Version using a ParamArray argument which creates a WHERE clause. All arguments come in pairs with a Column name and a value
	Friend Shared Function GetRecord(scConnection As SqlConnection, ParamArray aspParams As SqlParameter()) As clsRalbetoDsCaterCareProcessedFile

		' Every matching row is returned in the data set, not only the first.
		Dim clsDataset As clsRalbetoDsCaterCareProcessedFile
		Dim lstWhereClauses As New List(Of String)
		Dim strSelect As String

		Try
			' Check for and construct the WHERE clause
			strSelect = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next spParam

			If lstWhereClauses.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
			End If

			' Get records from database
			Using scCommand As New SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' Create and fill dataset
					clsDataset = New clsRalbetoDsCaterCareProcessedFile()
					sdaDataAdapter.Fill(clsDataset, "CaterCareProcessedFile")
				End Using
			End Using

		Catch err As Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetRecord: Error retrieving data from table ""CaterCareProcessedFile"": " & err.Message, err)
		End Try
		Return clsDataset
	End Function

	' Version using a ParamArray argument which creates a WHERE clause. All arguments come in pairs with a Column name and a value
	Friend Shared Function GetRecordLike(scConnection As SqlConnection, ParamArray aspParams As SqlParameter()) As clsRalbetoDsCaterCareProcessedFile

		' Matches like GetDataSetLike and returns every matching row, not only the first.
		Dim clsDataset As clsRalbetoDsCaterCareProcessedFile
		Dim lstWhereClauses As New List(Of String)
		Dim strSelect As String

		Try
			' Check for and construct the WHERE clause
			strSelect = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			If lstWhereClauses.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
			End If

			' Get records from database
			Using scCommand As New SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' Create and fill dataset
					clsDataset = New clsRalbetoDsCaterCareProcessedFile()
					sdaDataAdapter.Fill(clsDataset, "CaterCareProcessedFile")
				End Using
			End Using

		Catch err As Threading.ThreadAbortException
			Throw
		Catch err As Exception
			Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetRecord: Error retrieving data from table ""CaterCareProcessedFile"": " & err.Message, err)
		End Try
		Return clsDataset
	End Function

#End Region

#End Region

#Region "Get Data Row"

#Region "Get Data Row without condition"

	' Returns the first record of the table
	Friend Shared Function GetDataRow(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile

		' With no WHERE and no ORDER BY, the server decides which row comes first, so the row
		' returned is not tied to any particular record. Returns Nothing when the table has no
		' rows.
		Dim clsDataRow As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile = Nothing
		Dim strSelect As String

		Try
			' Get data from database
			strSelect = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
			' The transaction must be passed when the connection has a pending local transaction,
			' because SqlCommand will not run on such a connection unless its Transaction is that
			' one. Nothing is accepted when no transaction is pending.
			Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' Create the Data Table
					Using dtTable As New clsRalbetoDtCaterCareProcessedFile()
						' Fill the data table
						sdaDataAdapter.Fill(dtTable)
						' Check for a record returned
						If dtTable.Rows.Count > 0 Then
							' Copy the DataRow to a return object
							clsDataRow = DirectCast(dtTable.Rows(0), clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile)
						End If
					End Using
				End Using
			End Using

		Catch err As Threading.ThreadAbortException
			Throw
		Catch err As Exception
			' Throw error
			Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataRow: Error retrieving data from table ""CaterCareProcessedFile"": " & err.Message, err)
		End Try
		Return clsDataRow

	End Function

#End Region

#Region "Get Data Row with WHERE condition"

	' Version using a ParamArray argument which creates a WHERE clause. All arguments come in pairs with a Column name and a value
	Friend Shared Function GetDataRow(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile

		' Only the first matching row is returned, and any further matches are read and discarded.
		' Nothing means no row matched.
		Dim clsDataRow As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile = Nothing

		Try
			' Declare variables
			Dim lstWhereClauses As New List(Of String)
			Dim strSelect As String

			' Check for and construct the WHERE clause
			strSelect = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

			For Each spParam As SqlParameter In aspParams
				' Check for missing parameter name
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Add WHERE clause
				lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next spParam

			' Append WHERE clause to SELECT statement
			If lstWhereClauses.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
			End If

			' Get data from database
			Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				' Add the list of parameters
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' Create the Data Table
					Using dtTable As New clsRalbetoDtCaterCareProcessedFile()
						' Fill the data table
						sdaDataAdapter.Fill(dtTable)
						' Check for a record returned
						If dtTable.Rows.Count > 0 Then
							' Copy the DataRow to a return object
							clsDataRow = DirectCast(dtTable.Rows(0), clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile)
						End If
					End Using
				End Using
			End Using

		Catch err As Threading.ThreadAbortException
			Throw
		Catch err As Exception
			' Throw error
			Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataRow: Error retrieving data from table ""CaterCareProcessedFile"": " & err.Message, err)
		End Try
		Return clsDataRow

	End Function

	' Version using a ParamArray argument which creates a WHERE clause. All arguments come in pairs with a Column name and a value
	Friend Shared Function GetDataRowLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile

		' Matching follows the same LIKE rule as GetDataSetLike. Only the first matching row is
		' returned, or Nothing when none match.
		Dim clsDataRow As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile = Nothing

		Try
			' Declare variables
			Dim lstWhereClauses As New List(Of String)
			Dim strSelect As String

			' Check for and construct the WHERE clause
			strSelect = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"

			For Each spParam As SqlParameter In aspParams
				' Check for missing parameter name
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Add WHERE clause
				If TypeOf spParam.Value Is String Then
					lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhereClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next spParam

			' Append WHERE clause to SELECT statement
			If lstWhereClauses.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhereClauses.ToArray(), " AND ")
			End If

			' Get data from database
			Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				' Add the list of parameters
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' Create the Data Table
					Using dtTable As New clsRalbetoDtCaterCareProcessedFile()
						' Fill the data table
						sdaDataAdapter.Fill(dtTable)
						' Check for a record returned
						If dtTable.Rows.Count > 0 Then
							' Copy the DataRow to a return object
							clsDataRow = DirectCast(dtTable.Rows(0), clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile)
						End If
					End Using
				End Using
			End Using

		Catch err As Threading.ThreadAbortException
			Throw
		Catch err As Exception
			' Throw error
			Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataRow: Error retrieving data from table ""CaterCareProcessedFile"": " & err.Message, err)
		End Try
		Return clsDataRow

	End Function

#End Region

#Region "Get Data Row with Key Condition"

	' Version using strongly typed arguments for a WHERE condition on the Primary Key Column(s), returns a DataRow.
	Friend Shared Function GetDataRow(scConnection As SqlConnection, stTransaction As SqlTransaction, intProcessedFileID As Integer) As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile

		' Returns Nothing rather than throwing when no row has this ProcessedFileID.
		Dim clsDataRow As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile = Nothing
		Dim strSelect As String

		Try
			' Get data from database
			strSelect = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] " & _
				"WHERE [ProcessedFileID] = @ProcessedFileID"
			Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				' Add the key parameter
				scCommand.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' Create the Data Table
					Using dtTable As New clsRalbetoDtCaterCareProcessedFile()
						' Fill the data table
						sdaDataAdapter.Fill(dtTable)
						' Check for a record returned
						If dtTable.Rows.Count > 0 Then
							' Copy the DataRow to a return object
							clsDataRow = DirectCast(dtTable.Rows(0), clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile)
						End If
					End Using
				End Using
			End Using

		Catch err As Threading.ThreadAbortException
			Throw
		Catch err As Exception
			' Throw error
			Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataRow: Error retrieving data from table ""CaterCareProcessedFile"": " & err.Message, err)
		End Try
		Return clsDataRow

	End Function

#End Region

#End Region

#Region "Get Data Table"

	''' <summary>
	''' Loads every row, with no filter and no set order. The table is created here and handed to
	''' the caller, who owns it from then on.
	''' </summary>
	Friend Shared Function GetDataTable(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile

		Dim clsDatatable As clsRalbetoDbCaterCareProcessedFile.clsRalbetoDtCaterCareProcessedFile
		Dim strSelect As String

		Try
			' Get data from database
			strSelect = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
			Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' Fill the data table
					clsDatatable = New clsRalbetoDtCaterCareProcessedFile()
					sdaDataAdapter.Fill(clsDatatable)
				End Using
			End Using

		Catch err As Threading.ThreadAbortException
			Throw
		Catch err As Exception
			' Throw error
			Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataTable: Error retrieving data from table ""CaterCareProcessedFile"": " & err.Message, err)
		End Try
		Return clsDatatable

	End Function

#End Region

End Class
