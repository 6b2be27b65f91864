Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCustomer

	''' <summary>
	''' Fills and returns a DataSet which matches the specified criteria.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCustomer
		' declare variables
		Dim strSelect As String
		' Holds one condition per parameter, in the order passed. They are joined with AND, so a
		' row must meet all of them. With no parameters no WHERE clause is added and the whole
		' table is returned.
		Dim aParams As List(Of String)

		' ThreadAbortException is caught first so it is rethrown as it is instead of being
		' wrapped. Every other failure, including a parameter name without '@', becomes an
		' ApplicationException that keeps the original as its inner exception.
		Try
			' instantiate variables
			aParams = New List(Of String)
			' Every method here selects the same sixteen columns, so callers get the same table
			' shape whichever method fills it.
			strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"

			' build the WHERE clause using the passed parameters
			For Each parameter As SqlClient.SqlParameter In aspParams
				' ensure each parameter name starts with an '@' character
				If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
				' strings use the 'LIKE' syntax, while all other types use the equals (=) syntax

				If TypeOf (parameter.Value) Is String Then
					' The parameter name without its '@' becomes the column name, so each name
					' must match a Customer column. For example "@fldCustomerName" with the value
					' "Smi%" becomes "[fldCustomerName] LIKE @fldCustomerName", which matches
					' "Smith". The caller supplies any % or _ wildcards; without them LIKE
					' compares the whole value.
					aParams.Add(("[" & parameter.ParameterName.Trim("@"c) & "]" & " LIKE " & parameter.ParameterName))
				Else
					' Any value that is not a String gets an equality test, and this includes
					' Nothing and DBNull.Value. Under the default ANSI_NULLS setting, a DBNull
					' value therefore matches no rows rather than the rows that hold NULL.
					aParams.Add(("[" & parameter.ParameterName.Trim("@"c) & "]" & " = " & parameter.ParameterName))
				End If
			Next
			' if there are parameters, add them on to the query string
			If aParams.Count > 0 Then strSelect &= (" WHERE " & Join(aParams.ToArray(), " AND "))

			' create the SqlDataAdapter object and select command
			Using daData As New SqlClient.SqlDataAdapter(New SqlClient.SqlCommand(strSelect, scConnection, stTransaction))
				' set command timeout
				daData.SelectCommand.CommandTimeout = 30

				' fill parameters
				daData.SelectCommand.Parameters.AddRange(aspParams)

				' fill the dataset with the records from the database
				Dim dsDataSet As New clsDsCustomer
				' Fill opens the connection if it is closed and closes it again afterwards; a
				' connection the caller already opened stays open. The transaction must belong to
				' this connection or be Nothing. The command keeps the caller's SqlParameter
				' objects, and a SqlParameter cannot be added to a second command's collection, so
				' each call needs new instances.
				daData.Fill(dsDataSet, "Customer")

				' return the DataSet
				Return dsDataSet
			End Using

		Catch exp As Threading.ThreadAbortException
			' do not catch this exception
			Throw

		Catch exp As Exception
			' some other error - should have been handled already
			Throw New ApplicationException("clsDbCustomer.GetDataSet: Error retrieving data from table ""Customer"": " & exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' Fills and returns a DataSet which matches the specified criteria.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCustomer
		' declare variables
		Dim strSelect As String
		' As in GetDataSetLike, the conditions are joined with AND, and with no parameters every
		' row is returned before sorting.
		Dim aParams As List(Of String)

		Try
			' instantiate variables
			aParams = New List(Of String)
			strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"

			' build the WHERE clause using the passed parameters
			For Each parameter As SqlClient.SqlParameter In aspParams
				' ensure each parameter name starts with an '@' character
				If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
				' strings use the 'LIKE' syntax, while all other types use the equals (=) syntax

				If TypeOf (parameter.Value) Is String Then
					' String values become LIKE tests on the column named by the parameter, with
					' wildcards supplied by the caller.
					aParams.Add(("[" & parameter.ParameterName.Trim("@"c) & "]" & " LIKE " & parameter.ParameterName))
				Else
					' Non-string values, DBNull included, use equality.
					aParams.Add(("[" & parameter.ParameterName.Trim("@"c) & "]" & " = " & parameter.ParameterName))
				End If
			Next
			' if there are parameters, add them on to the query string
			If aParams.Count > 0 Then strSelect &= (" WHERE " & Join(aParams.ToArray(), " AND "))
			' add the ORDER BY clause
			strSelect &= (" ORDER BY " & OrderByTerm(strOrderBy))

			' create the SqlDataAdapter object and select command
			Using daData As New SqlClient.SqlDataAdapter(New SqlClient.SqlCommand(strSelect, scConnection, stTransaction))
				' set command timeout
				daData.SelectCommand.CommandTimeout = 30

				' fill parameters
				daData.SelectCommand.Parameters.AddRange(aspParams)

				' fill the dataset with the records from the database
				Dim dsDataSet As New clsDsCustomer
				' Rows arrive in the order given by strOrderBy, and Fill keeps that order in the
				' Customer table.
				daData.Fill(dsDataSet, "Customer")

				' return the DataSet
				Return dsDataSet
			End Using

		Catch exp As Threading.ThreadAbortException
			' do not catch this exception
			Throw

		Catch exp As Exception
			' some other error - should have been handled already
			Throw New ApplicationException("clsDbCustomer.GetDataSet: Error retrieving data from table ""Customer"": " & exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' Fills and returns a DataSet with the contents of the database table.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldCustomerID As Int64) As clsDsCustomer
		' declare variables
		Dim strSelect As String

		' The ID filter may match nothing. In that case the returned dataset holds an empty
		' Customer table and no exception is raised.
		Try
			' get all records matching the specified criteria
			strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer] WHERE [fldCustomerID] = @fldCustomerID"
			' create the SqlDataAdapter object and select command
			Using daData As New SqlClient.SqlDataAdapter(New SqlClient.SqlCommand(strSelect, scConnection, stTransaction))
				' set command timeout
				daData.SelectCommand.CommandTimeout = 30

				' set fill parameters
				daData.SelectCommand.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)

				' fill the dataset with the records from the database
				Dim dsDataSet As New clsDsCustomer
				' The Int64 ID is passed through AddWithValue, so its SQL type is inferred from
				' the value as bigint.
				daData.Fill(dsDataSet, "Customer")

				' return the DataSet
				Return dsDataSet
			End Using

		Catch exp As Threading.ThreadAbortException
			' do not catch this exception
			Throw

		Catch exp As Exception
			' some other error - should have been handled already
			Throw New ApplicationException("clsDbCustomer.GetDataSet: Error retrieving data from table ""Customer"": " & exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' Retrieves a single table row as a clsDsCustomer dataset.
	''' </summary>
	''' <returns>clsDsCustomer dataset.</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldCustomerID As Int64) As clsDsCustomer
		' declare variables
		Dim strSelect As String

		' Same query as GetDataSet by ID. The result is a dataset, not a row, so callers must
		' check the row count before reading the first row.
		Try
			' get records matching the specified criteria
			strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer] WHERE [fldCustomerID] = @fldCustomerID"
			' create the SqlDataAdapter object and select command
			Using daData As New SqlClient.SqlDataAdapter(New SqlClient.SqlCommand(strSelect, scConnection, stTransaction))
				' set command timeout
				daData.SelectCommand.CommandTimeout = 30

				' set fill parameters
				daData.SelectCommand.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)

				' fill the dataset with the records from the database
				Dim dsDataSet As New clsDsCustomer
				daData.Fill(dsDataSet, "Customer")

				' return the dataset
				Return dsDataSet
			End Using

		Catch exp As Threading.ThreadAbortException
			' do not catch this exception
			Throw

		Catch exp As Exception
			' some other error - should have been handled already
			Throw New ApplicationException("clsDbCustomer.GetRecord: Error retrieving data from table ""Customer"": " & exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' Retrieves a single table row as a clsDsCustomer dataset.
	''' </summary>
	''' <returns>clsDsCustomer dataset.</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCustomer
		' declare variables
		Dim strSelect As String
		Dim aParams As List(Of String)

		Try
			' instantiate variables
			aParams = New List(Of String)
			strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"

			' build the WHERE clause using the passed parameters
			For Each parameter As SqlClient.SqlParameter In aspParams
				' ensure each parameter name starts with an '@' character
				If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)

				' Here every parameter uses equality, strings included, so % and _ are compared
				' literally. "Smi%" matches only a value that is exactly "Smi%".
				aParams.Add(("[" & parameter.ParameterName.Trim("@"c) & "]" & " = " & parameter.ParameterName))
			Next
			' if there are parameters, add them on to the query string
			If aParams.Count > 0 Then strSelect &= (" WHERE " & Join(aParams.ToArray(), " AND "))

			' create the SqlDataAdapter object and select command
			Using daData As New SqlClient.SqlDataAdapter(New SqlClient.SqlCommand(strSelect, scConnection, stTransaction))
				' set command timeout
				daData.SelectCommand.CommandTimeout = 30

				' fill parameters
				daData.SelectCommand.Parameters.AddRange(aspParams)

				' fill the dataset with the records from the database
				Dim dsDataSet As New clsDsCustomer
				' Despite the method's name, the criteria may match zero rows or several; nothing
				' here limits the result to one.
				daData.Fill(dsDataSet, "Customer")

				' return the DataSet
				Return dsDataSet
			End Using

		Catch exp As Threading.ThreadAbortException
			' do not catch this exception
			Throw

		Catch exp As Exception
			' some other error - should have been handled already
			Throw New ApplicationException("clsDbCustomer.GetRecord: Error retrieving data from table ""Customer"": " & exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' Retrieves a single table row as a clsDsCustomer dataset.
	''' </summary>
	''' <returns>clsDsCustomer dataset.</returns>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsCustomer
		' declare variables
		Dim strSelect As String
		' Same mapping as GetDataSetLike: strings use LIKE and every other value uses equality,
		' joined with AND.
		Dim aParams As List(Of String)

		Try
			' instantiate variables
			aParams = New List(Of String)
			strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"

			' build the WHERE clause using the passed parameters
			For Each parameter As SqlClient.SqlParameter In aspParams
				' ensure each parameter name starts with an '@' character
				If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
				' strings use the 'LIKE' syntax, while all other types use the equals (=) syntax

				If TypeOf (parameter.Value) Is String Then
					aParams.Add(("[" & parameter.ParameterName.Trim("@"c) & "]" & " LIKE " & parameter.ParameterName))
				Else
					aParams.Add(("[" & parameter.ParameterName.Trim("@"c) & "]" & " = " & parameter.ParameterName))
				End If
			Next
			' if there are parameters, add them on to the query string
			If aParams.Count > 0 Then strSelect &= (" WHERE " & Join(aParams.ToArray(), " AND "))

			' create the SqlDataAdapter object and select command
			Using daData As New SqlClient.SqlDataAdapter(New SqlClient.SqlCommand(strSelect, scConnection, stTransaction))
				' set command timeout
				daData.SelectCommand.CommandTimeout = 30

				' fill parameters
				daData.SelectCommand.Parameters.AddRange(aspParams)

				' fill the dataset with the records from the database
				Dim dsDataSet As New clsDsCustomer
				' As with GetRecord, the result may hold zero rows or several.
				daData.Fill(dsDataSet, "Customer")

				' return the DataSet
				Return dsDataSet
			End Using

		Catch exp As Threading.ThreadAbortException
			' do not catch this exception
			Throw

		Catch exp As Exception
			' some other error - should have been handled already
			Throw New ApplicationException("clsDbCustomer.GetRecord: Error retrieving data from table ""Customer"": " & exp.Message, exp)

		End Try
	End Function

	''' <summary>
	''' Fills the DataSet with the contents of the database table.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		' declare variables
		Dim strSelect As String

		' The Fill methods open their own connection from Connection.PcsConnectionString, so they
		' run outside any transaction the caller holds. Rows are added to the caller's "Customer"
		' table, which is created if it is missing. If that table has a primary key, rows with a
		' matching key are updated instead of added again.
		Try
			' There is no WHERE clause, so every Customer row is loaded into the caller's dataset.
			strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"
			' create the database connection
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' open the database connection
				scConnection.Open()

				' create the SqlDataAdapter object and select command
				Using daData As New SqlClient.SqlDataAdapter(New SqlClient.SqlCommand(strSelect, scConnection))
					' set command timeout
					daData.SelectCommand.CommandTimeout = 30

					' fill the dataset with the records from the database
					daData.Fill(dsDataSet, "Customer")
				End Using
				' close database connection
				scConnection.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			' do not catch this exception
			Throw

		Catch exp As Exception
			' some other error - should have been handled already
			Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & exp.Message, exp)

		End Try
	End Sub

	''' <summary>
	''' Fills the DataSet with the contents of the database table.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		' declare variables
		Dim strSelect As String

		Try
			strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer] ORDER BY " & OrderByTerm(strOrderBy)
			' create the database connection
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' open the database connection
				scConnection.Open()

				' create the SqlDataAdapter object and select command
				Using daData As New SqlClient.SqlDataAdapter(New SqlClient.SqlCommand(strSelect, scConnection))
					' set command timeout
					daData.SelectCommand.CommandTimeout = 30

					' fill the dataset with the records from the database
					daData.Fill(dsDataSet, "Customer")
				End Using
				' close database connection
				scConnection.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			' do not catch this exception
			Throw

		Catch exp As Exception
			' some other error - should have been handled already
			Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & exp.Message, exp)

		End Try
	End Sub

	''' <summary>
	''' Fills the DataSet with the contents of the database table.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' declare variables
		Dim strSelect As String
		' One equality condition per parameter, joined with AND; an empty ParamArray loads the
		' whole table.
		Dim aParams As List(Of String)

		Try
			' instantiate variables
			aParams = New List(Of String)
			strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"

			' build the WHERE clause using the passed parameters
			For Each parameter As SqlClient.SqlParameter In aspParams
				' ensure each parameter name starts with an '@' character
				If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)

				' Strings are compared with equality here too, so wildcard characters are matched
				' literally.
				aParams.Add(("[" & parameter.ParameterName.Trim("@"c) & "]" & " = " & parameter.ParameterName))
			Next
			' if there are parameters, add them on to the query string
			If aParams.Count > 0 Then strSelect &= (" WHERE " & Join(aParams.ToArray(), " AND "))

			' create the database connection
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' open the database connection
				scConnection.Open()

				' create the SqlDataAdapter object and select command
				Using daData As New SqlClient.SqlDataAdapter(New SqlClient.SqlCommand(strSelect, scConnection))
					' set command timeout
					daData.SelectCommand.CommandTimeout = 30

					' fill parameters
					daData.SelectCommand.Parameters.AddRange(aspParams)

					' fill the dataset with the records from the database
					daData.Fill(dsDataSet, "Customer")
				End Using
				' close database connection
				scConnection.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			' do not catch this exception
			Throw

		Catch exp As Exception
			' some other error - should have been handled already
			Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & exp.Message, exp)

		End Try
	End Sub

	''' <summary>
	''' Fills the DataSet with the contents of the database table.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' declare variables
		Dim strSelect As String
		Dim aParams As List(Of String)

		Try
			' instantiate variables
			aParams = New List(Of String)
			strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"

			' build the WHERE clause using the passed parameters
			For Each parameter As SqlClient.SqlParameter In aspParams
				' ensure each parameter name starts with an '@' character
				If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)

				aParams.Add(("[" & parameter.ParameterName.Trim("@"c) & "]" & " = " & parameter.ParameterName))
			Next
			' if there are parameters, add them on to the query string
			If aParams.Count > 0 Then strSelect &= (" WHERE " & Join(aParams.ToArray(), " AND "))
			' add the ORDER BY clause
			strSelect &= (" ORDER BY " & OrderByTerm(strOrderBy))

			' create the database connection
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' open the database connection
				scConnection.Open()

				' create the SqlDataAdapter object and select command
				Using daData As New SqlClient.SqlDataAdapter(New SqlClient.SqlCommand(strSelect, scConnection))
					' set command timeout
					daData.SelectCommand.CommandTimeout = 30

					' fill parameters
					daData.SelectCommand.Parameters.AddRange(aspParams)

					' fill the dataset with the records from the database
					daData.Fill(dsDataSet, "Customer")
				End Using
				' close database connection
				scConnection.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			' do not catch this exception
			Throw

		Catch exp As Exception
			' some other error - should have been handled already
			Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & exp.Message, exp)

		End Try
	End Sub

	''' <summary>
	''' Fills the DataSet with the contents of the database table. The criteria specified
	''' are 'LIKE' criteria, not 'equals'.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' declare variables
		Dim strSelect As String
		' One condition per parameter, joined with AND; an empty ParamArray loads the whole table.
		Dim aParams As List(Of String)

		Try
			' instantiate variables
			aParams = New List(Of String)
			strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"

			' build the WHERE clause using the passed parameters
			For Each parameter As SqlClient.SqlParameter In aspParams
				' ensure each parameter name starts with an '@' character
				If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
				' strings use the 'LIKE' syntax, while all other types use the equals (=) syntax

				If TypeOf (parameter.Value) Is String Then
					' The caller must put % or _ in the string for a partial match; otherwise LIKE
					' needs the whole value to match.
					aParams.Add(("[" & parameter.ParameterName.Trim("@"c) & "]" & " LIKE " & parameter.ParameterName))
				Else
					' Non-string values, including DBNull, get an equality test.
					aParams.Add(("[" & parameter.ParameterName.Trim("@"c) & "]" & " = " & parameter.ParameterName))
				End If
			Next
			' if there are parameters, add them on to the query string
			If aParams.Count > 0 Then strSelect &= (" WHERE " & Join(aParams.ToArray(), " AND "))

			' create the database connection
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' open the database connection
				scConnection.Open()

				' create the SqlDataAdapter object and select command
				Using daData As New SqlClient.SqlDataAdapter(New SqlClient.SqlCommand(strSelect, scConnection))
					' set command timeout
					daData.SelectCommand.CommandTimeout = 30

					' fill parameters
					daData.SelectCommand.Parameters.AddRange(aspParams)

					' fill the dataset with the records from the database
					daData.Fill(dsDataSet, "Customer")
				End Using
				' close database connection
				scConnection.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			' do not catch this exception
			Throw

		Catch exp As Exception
			' some other error - should have been handled already
			Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & exp.Message, exp)

		End Try
	End Sub

	''' <summary>
	''' Fills the DataSet with the contents of the database table. The criteria specified
	''' are 'LIKE' criteria, not 'equals'.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' declare variables
		Dim strSelect As String
		' Same condition building as FillLike, followed by the ORDER BY text.
		Dim aParams As List(Of String)

		Try
			' instantiate variables
			aParams = New List(Of String)
			strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer]"

			' build the WHERE clause using the passed parameters
			For Each parameter As SqlClient.SqlParameter In aspParams
				' ensure each parameter name starts with an '@' character
				If Not parameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & parameter.ParameterName)
				' strings use the 'LIKE' syntax, while all other types use the equals (=) syntax

				If TypeOf (parameter.Value) Is String Then
					' Strings get LIKE with caller-supplied wildcards; the parameter name without
					' '@' is the column.
					aParams.Add(("[" & parameter.ParameterName.Trim("@"c) & "]" & " LIKE " & parameter.ParameterName))
				Else
					' All other values use equality.
					aParams.Add(("[" & parameter.ParameterName.Trim("@"c) & "]" & " = " & parameter.ParameterName))
				End If
			Next
			' if there are parameters, add them on to the query string
			If aParams.Count > 0 Then strSelect &= (" WHERE " & Join(aParams.ToArray(), " AND "))
			' add the ORDER BY clause
			strSelect &= (" ORDER BY " & OrderByTerm(strOrderBy))

			' create the database connection
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' open the database connection
				scConnection.Open()

				' create the SqlDataAdapter object and select command
				Using daData As New SqlClient.SqlDataAdapter(New SqlClient.SqlCommand(strSelect, scConnection))
					' set command timeout
					daData.SelectCommand.CommandTimeout = 30

					' fill parameters
					daData.SelectCommand.Parameters.AddRange(aspParams)

					' fill the dataset with the records from the database
					daData.Fill(dsDataSet, "Customer")
				End Using
				' close database connection
				scConnection.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			' do not catch this exception
			Throw

		Catch exp As Exception
			' some other error - should have been handled already
			Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & exp.Message, exp)

		End Try
	End Sub

	''' <summary>
	''' Fills the DataSet with the contents of the database table.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldCustomerID As Int64)
		' declare variables
		Dim strSelect As String

		Try
			' When the ID is absent, no rows are added and the caller's dataset is left as it was,
			' with no exception raised.
			strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer] WHERE [fldCustomerID] = @fldCustomerID"
			' create the database connection
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' open the database connection
				scConnection.Open()

				' create the SqlDataAdapter object and select command
				Using daData As New SqlClient.SqlDataAdapter(New SqlClient.SqlCommand(strSelect, scConnection))
					' set command timeout
					daData.SelectCommand.CommandTimeout = 30
					' set fill parameters
					daData.SelectCommand.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)

					' fill the dataset with the records from the database
					daData.Fill(dsDataSet, "Customer")
				End Using
				' close database connection
				scConnection.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			' do not catch this exception
			Throw

		Catch exp As Exception
			' some other error - should have been handled already
			Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & exp.Message, exp)

		End Try
	End Sub

	''' <summary>
	''' Fills the DataSet with the contents of the database table.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldCustomerID As Int64)
		' declare variables
		Dim strSelect As String

		Try
			strSelect = "SELECT [fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints] FROM [Customer] WHERE [fldCustomerID] = @fldCustomerID ORDER BY " & OrderByTerm(strOrderBy)
			' create the database connection
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' open the database connection
				scConnection.Open()

				' create the SqlDataAdapter object and select command
				Using daData As New SqlClient.SqlDataAdapter(New SqlClient.SqlCommand(strSelect, scConnection))
					' set command timeout
					daData.SelectCommand.CommandTimeout = 30
					' set fill parameters
					daData.SelectCommand.Parameters.AddWithValue("@fldCustomerID", lngfldCustomerID)

					' fill the dataset with the records from the database
					daData.Fill(dsDataSet, "Customer")
				End Using
				' close database connection
				scConnection.Close()
			End Using
		Catch exp As Threading.ThreadAbortException
			' do not catch this exception
			Throw

		Catch exp As Exception
			' some other error - should have been handled already
			Throw New ApplicationException("clsDbCustomer.Fill: Error retrieving data from table ""Customer"": " & exp.Message, exp)

		End Try
	End Sub

End Class
