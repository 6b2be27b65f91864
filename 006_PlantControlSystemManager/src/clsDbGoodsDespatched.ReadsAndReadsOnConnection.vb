Imports System.data.SqlClient
Imports System.Text.RegularExpressions
Imports PlantControlSystemManager.modGlobals

Partial Friend NotInheritable Class clsDbGoodsDespatched

	''' <summary>
	''' Get data from the database table [GoodsDespatched] returning one row of data in a Sorted typed data table
	''' </summary>
	''' <remarks>
	''' </remarks>
	''' <param name="strOrderBy">
	''' The data to order by
	''' </param>
	''' <param name="lngfldGoodsDespatchedID">
	''' The value matching the field - [GoodsDespatched].[fldGoodsDespatchedID] that will be used to get the data from the database
	''' </param>
	Friend Shared Function GetDataTableSort(strOrderBy As String, _
	lngfldGoodsDespatchedID As Long) As clsDtGoodsDespatched
	
		' This returns a typed table rather than a data set, holding the rows whose ID equals the
		' argument. The sort text is checked while the SQL string is built, before the connection
		' opens, so a bad sort costs no database round trip.
		Try
			' Specify the SQL Query
			Dim strSQL As String = _
				"SELECT [fldGoodsDespatchedID], " & _
					"[fldGoodsDespatchedDate], " & _
					"[fldGoodsDespatchedOrderNo], " & _
					"[fldGoodsDespatchedCustomerName], " & _
					"[fldGoodsDespatchedNote], " & _
					"[fldOperatorCode], " & _
					"[fldGoodsDespatchedProcessed] " & _
			"FROM [GoodsDespatched] " & _
				"WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID " & _
			"ORDER BY " & CheckOrderByClause(strOrderBy)

			' Specify the database connection
			' (made up from the setting in the command file
			' and the specified database name)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				' Open the database connection
				scConnection.Open()

				' Create a command object with the above SQL and connection
				Using scCommand As New SqlCommand(strSQL, scConnection)

					' Set the command timeout
					scCommand.CommandTimeout = 30
		
					' Populate the SQL command with the required parameter value
					scCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)

					' Get a Data Adapter
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)

						' Create and fill a Sorted data table
						GetDataTableSort = New clsDtGoodsDespatched
						' By default Fill matches result columns to the typed table's columns by
						' name. A column renamed in the SELECT would be added as an extra column
						' rather than filling the typed one.
						sdaDataAdapter.Fill(GetDataTableSort)

					End Using

				End Using

				' Close the database connection
				scConnection.Close()

			End Using

		Catch exError As Threading.ThreadAbortException
			' ThreadAbortException occurs because the DoEvents method
			' in the Splash Screen form is processing a FormClosing event
			' so ignore this exception
			Throw

		Catch exError As Exception

			' ThreadAbortException is caught first and rethrown unchanged, so only other
			' exceptions are wrapped here. The original exception is kept as InnerException and
			' its message is appended.
			Throw New ApplicationException( _
				"clsDbGoodsDespatched.GetDataTable: " & _
				"Error retrieving data from table """ & "GoodsDespatched" & """: " & exError.Message, exError)

		End Try

	End Function

	''' <summary>
	''' Get data from the database table [GoodsDespatched] returning a Strongly Typed DataSet
	''' </summary>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataSet() As clsDsGoodsDespatched
	
		' This returns every row of the table in no defined order, and the result grows with the
		' table.
		Try
			' Specify the SQL Query
			Dim strSQL As String = _
				"SELECT [fldGoodsDespatchedID], " & _
					"[fldGoodsDespatchedDate], " & _
					"[fldGoodsDespatchedOrderNo], " & _
					"[fldGoodsDespatchedCustomerName], " & _
					"[fldGoodsDespatchedNote], " & _
					"[fldOperatorCode], " & _
					"[fldGoodsDespatchedProcessed] " & _
			"FROM [GoodsDespatched]"

			' Specify the database connection
			' (made up from the setting in the command file
			' and the specified database name)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				' Open the database connection
				scConnection.Open()

				' Create a command object with the above SQL and connection
				Using scCommand As New SqlCommand(strSQL, scConnection)

					' Set the command timeout
					scCommand.CommandTimeout = 30
		
					' Get a Data Adapter
					Using scDataAdapter As New SqlDataAdapter(scCommand)

						' Create and fill a Strongly Typed DataSet
						GetDataSet = New clsDsGoodsDespatched
						' The table name must match the typed data set's table. If it did not,
						' Fill would add a new untyped table and leave the typed one empty.
						scDataAdapter.Fill(GetDataSet, "GoodsDespatched")

					End Using

				End Using

				' Close the database connection
				scConnection.Close()

			End Using

		Catch exError As Threading.ThreadAbortException
			' ThreadAbortException occurs because the DoEvents method
			' in the Splash Screen form is processing a FormClosing event
			' so ignore this exception
			Throw

		Catch exError As Exception

			' Any database failure, including connection and timeout errors, reaches callers as
			' ApplicationException.
			Throw New ApplicationException( _
				"clsDbGoodsDespatched.GetDataSet: " & _
				"Error retrieving data from table """ & "GoodsDespatched" & """: " & exError.Message, exError)

		End Try

	End Function

	''' <summary>
	''' Get data from the database table [GoodsDespatched] returning a Sorted Strongly Typed DataSet
	''' </summary>
	''' <remarks>
	''' </remarks>
	''' <param name="strOrderBy">
	''' The data to order by
	''' </param>
	Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDsGoodsDespatched
	
		' This returns every row, sorted by the checked text. Without an ORDER BY, SQL Server
		' guarantees no row order.
		Try
			' Specify the SQL Query
			Dim strSQL As String = _
				"SELECT [fldGoodsDespatchedID], " & _
					"[fldGoodsDespatchedDate], " & _
					"[fldGoodsDespatchedOrderNo], " & _
					"[fldGoodsDespatchedCustomerName], " & _
					"[fldGoodsDespatchedNote], " & _
					"[fldOperatorCode], " & _
					"[fldGoodsDespatchedProcessed] " & _
			"FROM [GoodsDespatched] " & _
			"ORDER BY " & CheckOrderByClause(strOrderBy)

			' Specify the database connection
			' (made up from the setting in the command file
			' and the specified database name)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				' Open the database connection
				scConnection.Open()

				' Create a command object with the above SQL and connection
				Using scCommand As New SqlCommand(strSQL, scConnection)

					' Set the command timeout
					scCommand.CommandTimeout = 30
		
					' Get a Data Adapter
					Using scDataAdapter As New SqlDataAdapter(scCommand)

						' Create and fill a Strongly Typed DataSet
						GetDataSetSort = New clsDsGoodsDespatched
						scDataAdapter.Fill(GetDataSetSort, "GoodsDespatched")

					End Using

				End Using

				' Close the database connection
				scConnection.Close()

			End Using

		Catch exError As Threading.ThreadAbortException
			' ThreadAbortException occurs because the DoEvents method
			' in the Splash Screen form is processing a FormClosing event
			' so ignore this exception
			Throw

		Catch exError As Exception

			Throw New ApplicationException( _
				"clsDbGoodsDespatched.GetDataSet: " & _
				"Error retrieving data from table """ & "GoodsDespatched" & """: " & exError.Message, exError)

		End Try

	End Function

	''' <summary>
	''' Get data from the database table [GoodsDespatched] under any circumstances. Returning a strongly typed DataSet.
	''' </summary>
	''' <remarks>
	''' eg: GetDataSet(New SqlParameter("@fldFindThis", SqlDbType.varchar(30)) With {.Value = strFindThis}, New SqlParameter("@fldOrFindThat", SqlDbType.varchar(30)) With {.Value = strOrFindThat})
	''' </remarks>
	Friend Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatched
	
		' Each parameter name, less its '@', is used as a column name in an equality test, and the
		' tests are joined with AND, so a row must match all of them. With no parameters there is
		' no WHERE clause and every row is returned. A SqlParameter can belong to only one
		' command's collection, so the same parameter objects cannot be passed to a second call.
		Try
			' Specify the database connection
			' (made up from the setting in the command file
			' and the specified database name)
			Dim strSQL As String
			Dim spParam As SqlParameter
			' This holds one condition per parameter, in the order the parameters were passed.
			Dim colSearches As New List(Of String)

			' Specify the SQL Query
			strSQL = "SELECT [fldGoodsDespatchedID], " & _
				"[fldGoodsDespatchedDate], " & _
				"[fldGoodsDespatchedOrderNo], " & _
				"[fldGoodsDespatchedCustomerName], " & _
				"[fldGoodsDespatchedNote], " & _
				"[fldOperatorCode], " & _
				"[fldGoodsDespatchedProcessed] " & _
			"FROM [GoodsDespatched]"

			' Work out the whereclause parameters
			' and add in the WHERE clause into the SQL
			For Each spParam In aspParams
				' The '@' is required because the name serves twice: as the placeholder in the
				' SQL, and, with the '@' removed, as the column name.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim removes '@' from both ends of the name. Example: "@fldOperatorCode" becomes
				' "[fldOperatorCode] = @fldOperatorCode". The name must match a column of
				' [GoodsDespatched] or the query fails when it runs.
				colSearches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If colSearches.Count > 0 Then
				' Example with two parameters: " WHERE [fldOperatorCode] = @fldOperatorCode AND
				' [fldGoodsDespatchedProcessed] = @fldGoodsDespatchedProcessed".
				strSQL &= " WHERE " & Join(colSearches.ToArray, " AND ")
			End If

			' The filter is built and every name checked before the connection opens, so a bad
			' name fails without any database work.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				' Open the database connection
				scConnection.Open()

				' Create a command object with the above SQL and connection
				Using scCommand As New SqlCommand(strSQL, scConnection)

					' Set the command timeout
					scCommand.CommandTimeout = 30

					' Add the parameters into the command based on the function call
					scCommand.Parameters.AddRange(aspParams)

					' Get a Data Adapter
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)

						' Create and fill a Strongly Typed DataSet
						GetDataSet = New clsDsGoodsDespatched
						sdaDataAdapter.Fill(GetDataSet, "GoodsDespatched")

					End Using

				End Using

				' Close the database connection
				scConnection.Close()

			End Using

		Catch exError As Threading.ThreadAbortException
			' ThreadAbortException occurs because the DoEvents method
			' in the Splash Screen form is processing a FormClosing event
			' so ignore this exception
			Throw

		Catch exError As Exception

			Throw New ApplicationException( _
				"clsDbGoodsDespatched.GetDataSet: " & _
				"Error retrieving data from table """ & "GoodsDespatched" & """: " & exError.Message, exError)

		End Try

	End Function

	''' <summary>
	''' Get data from the database table [GoodsDespatched] under any circumstances for a SORTED DataSet. Returning a strongly typed DataSet.
	''' </summary>
	''' <remarks>
	''' eg: GetDataSetSort(strOrderBy, New SqlParameter("@fldFindThis", SqlDbType.varchar(30)) With {.Value = strFindThis}, New SqlParameter("@fldOrFindThat", SqlDbType.varchar(30)) With {.Value = strOrFindThat})
	''' </remarks>
	Friend Shared Function GetDataSetSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatched
	
		' This uses the same equality filter as the unsorted overload, with the checked sort text
		' appended. ORDER BY must follow the WHERE clause, so the sort is added only after the
		' filter.
		Try
			' Specify the database connection
			' (made up from the setting in the command file
			' and the specified database name)
			Dim strSQL As String
			Dim spParam As SqlParameter
			' This holds one condition per parameter, in the order the parameters were passed.
			Dim colSearches As New List(Of String)

			' Specify the SQL Query
			strSQL = "SELECT [fldGoodsDespatchedID], " & _
				"[fldGoodsDespatchedDate], " & _
				"[fldGoodsDespatchedOrderNo], " & _
				"[fldGoodsDespatchedCustomerName], " & _
				"[fldGoodsDespatchedNote], " & _
				"[fldOperatorCode], " & _
				"[fldGoodsDespatchedProcessed] " & _
			"FROM [GoodsDespatched]"

			' Work out the whereclause parameters
			' and add in the WHERE clause into the SQL
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				colSearches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If colSearches.Count > 0 Then
				strSQL &= " WHERE " & Join(colSearches.ToArray, " AND ")
			End If
			' Add the required Sort order
			strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				' Open the database connection
				scConnection.Open()

				' Create a command object with the above SQL and connection
				Using scCommand As New SqlCommand(strSQL, scConnection)

					' Set the command timeout
					scCommand.CommandTimeout = 30

					' Add the parameters into the command based on the function call
					scCommand.Parameters.AddRange(aspParams)

					' Get a Data Adapter
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)

						' Create and fill a Strongly Typed DataSet
						GetDataSetSort = New clsDsGoodsDespatched
						sdaDataAdapter.Fill(GetDataSetSort, "GoodsDespatched")

					End Using

				End Using

				' Close the database connection
				scConnection.Close()

			End Using

		Catch exError As Threading.ThreadAbortException
			' ThreadAbortException occurs because the DoEvents method
			' in the Splash Screen form is processing a FormClosing event
			' so ignore this exception
			Throw

		Catch exError As Exception

			Throw New ApplicationException( _
				"clsDbGoodsDespatched.GetDataSet: " & _
				"Error retrieving data from table """ & "GoodsDespatched" & """: " & exError.Message, exError)

		End Try

	End Function

	''' <summary>
	''' Get data from the database table [GoodsDespatched] under any circumstances for a LIKE query. Returning a strongly typed DataSet.
	''' </summary>
	''' <remarks>
	''' eg: GetDataSetLike(New SqlParameter("@fldFindThis", SqlDbType.varchar(30)) With {.Value = strFindThis}, New SqlParameter("@fldOrFindThat", SqlDbType.varchar(30)) With {.Value = strOrFindThat})
	''' </remarks>
	Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatched
	
		' Parameters whose value is a String are compared with LIKE, and all others with "=". The
		' wildcards must be in the value itself: "12%" finds values starting with 12, while "12"
		' alone matches only that whole value.
		Try
			' Specify the database connection
			' (made up from the setting in the command file
			' and the specified database name)
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim colSearches As New List(Of String)

			' Specify the SQL Query
			strSQL = "SELECT [fldGoodsDespatchedID], " & _
				"[fldGoodsDespatchedDate], " & _
				"[fldGoodsDespatchedOrderNo], " & _
				"[fldGoodsDespatchedCustomerName], " & _
				"[fldGoodsDespatchedNote], " & _
				"[fldOperatorCode], " & _
				"[fldGoodsDespatchedProcessed] " & _
			"FROM [GoodsDespatched]"

			' Work out the whereclause parameters
			' and add in the WHERE clause into the SQL
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The test is on the parameter's Value, not its SqlDbType. A VarChar parameter
				' holding an Integer uses "=", and a parameter whose value is Nothing or DBNull is
				' not a String either.
				If TypeOf spParam.Value Is String Then
					' Example: "@fldGoodsDespatchedOrderNo" with value "12%" gives
					' "[fldGoodsDespatchedOrderNo] LIKE @fldGoodsDespatchedOrderNo".
					colSearches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					colSearches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If colSearches.Count > 0 Then
				strSQL &= " WHERE " & Join(colSearches.ToArray, " AND ")
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				' Open the database connection
				scConnection.Open()

				' Create a command object with the above SQL and connection
				Using scCommand As New SqlCommand(strSQL, scConnection)

					' Set the command timeout
					scCommand.CommandTimeout = 30

					' Add the parameters into the command based on the function call
					scCommand.Parameters.AddRange(aspParams)

					' Get a Data Adapter
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)

						' Create and fill a Strongly Typed DataSet
						GetDataSetLike = New clsDsGoodsDespatched
						sdaDataAdapter.Fill(GetDataSetLike, "GoodsDespatched")

					End Using

				End Using

				' Close the database connection
				scConnection.Close()

			End Using

		Catch exError As Threading.ThreadAbortException
			' ThreadAbortException occurs because the DoEvents method
			' in the Splash Screen form is processing a FormClosing event
			' so ignore this exception
			Throw

		Catch exError As Exception

			Throw New ApplicationException( _
				"clsDbGoodsDespatched.GetDataSet: " & _
				"Error retrieving data from table """ & "GoodsDespatched" & """: " & exError.Message, exError)

		End Try

	End Function

	''' <summary>
	''' Get data from the database table [GoodsDespatched] under any circumstances for a LIKE query. Returning a strongly typed DataSet SORTED as required.
	''' </summary>
	''' <remarks>
	''' eg: GetDataSetLikeSort(strOrderBy, New SqlParameter("@fldFindThis", SqlDbType.varchar(30)) With {.Value = strFindThis}, New SqlParameter("@fldOrFindThat", SqlDbType.varchar(30)) With {.Value = strOrFindThat})
	''' </remarks>
	Friend Shared Function GetDataSetLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatched
	
		' This follows the same LIKE or "=" rule as GetDataSetLike, with the checked sort text
		' appended after the WHERE clause.
		Try
			' Specify the database connection
			' (made up from the setting in the command file
			' and the specified database name)
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim colSearches As New List(Of String)

			' Specify the SQL Query
			strSQL = "SELECT [fldGoodsDespatchedID], " & _
				"[fldGoodsDespatchedDate], " & _
				"[fldGoodsDespatchedOrderNo], " & _
				"[fldGoodsDespatchedCustomerName], " & _
				"[fldGoodsDespatchedNote], " & _
				"[fldOperatorCode], " & _
				"[fldGoodsDespatchedProcessed] " & _
			"FROM [GoodsDespatched]"

			' Work out the whereclause parameters
			' and add in the WHERE clause into the SQL
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' As in GetDataSetLike, the choice depends on the runtime type of Value.
				If TypeOf spParam.Value Is String Then
					colSearches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					colSearches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If colSearches.Count > 0 Then
				strSQL &= " WHERE " & Join(colSearches.ToArray, " AND ")
			End If
			' Add the ORDER BY clause into the SQL
			strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				' Open the database connection
				scConnection.Open()

				' Create a command object with the above SQL and connection
				Using scCommand As New SqlCommand(strSQL, scConnection)

					' Set the command timeout
					scCommand.CommandTimeout = 30

					' Add the parameters into the command based on the function call
					scCommand.Parameters.AddRange(aspParams)

					' Get a Data Adapter
					Using sdaDataAdapter As New SqlDataAdapter(scCommand)

						' Create and fill a Strongly Typed DataSet
						GetDataSetLikeSort = New clsDsGoodsDespatched
						sdaDataAdapter.Fill(GetDataSetLikeSort, "GoodsDespatched")

					End Using

				End Using

				' Close the database connection
				scConnection.Close()

			End Using

		Catch exError As Threading.ThreadAbortException
			' ThreadAbortException occurs because the DoEvents method
			' in the Splash Screen form is processing a FormClosing event
			' so ignore this exception
			Throw

		Catch exError As Exception

			Throw New ApplicationException( _
				"clsDbGoodsDespatched.GetDataSet: " & _
				"Error retrieving data from table """ & "GoodsDespatched" & """: " & exError.Message, exError)

		End Try

	End Function

	''' <summary>
	''' Get data from the database table [GoodsDespatched] on the Primary Key. Returning a strongly typed DataSet.
	''' </summary>
	''' <remarks>
	''' </remarks>
	''' <param name="lngfldGoodsDespatchedID">
	''' The value matching the field - [GoodsDespatched].[fldGoodsDespatchedID] that will be used to get the data from the database
	''' </param>
	Friend Shared Function GetDataSet(lngfldGoodsDespatchedID As Long) As clsDsGoodsDespatched
	
		' This returns the rows whose ID equals the argument. When none match, the data set's
		' table is empty rather than Nothing. AddWithValue infers the parameter type from the Long
		' argument, so it is sent as bigint.
		Try
			' Specify the SQL Query
			Dim strSQL As String = _
				"SELECT [fldGoodsDespatchedID], " & _
					"[fldGoodsDespatchedDate], " & _
					"[fldGoodsDespatchedOrderNo], " & _
					"[fldGoodsDespatchedCustomerName], " & _
					"[fldGoodsDespatchedNote], " & _
					"[fldOperatorCode], " & _
					"[fldGoodsDespatchedProcessed] " & _
			"FROM [GoodsDespatched] " & _
			"WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

			' Specify the database connection
			' (made up from the setting in the command file
			' and the specified database name)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				' Open the database connection
				scConnection.Open()

				' Create a command object with the above SQL and connection
				Using scCommand As New SqlCommand(strSQL, scConnection)

					' Set the command timeout
					scCommand.CommandTimeout = 30
		
					' Populate the SQL command with the required parameter value
					scCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)

					' Get a Data Adapter
					Using scDataAdapter As New SqlDataAdapter(scCommand)

						' Create and fill a Strongly Typed DataSet
						GetDataSet = New clsDsGoodsDespatched
						scDataAdapter.Fill(GetDataSet, "GoodsDespatched")

					End Using

				End Using

				' Close the database connection
				scConnection.Close()

			End Using

		Catch exError As Threading.ThreadAbortException
			' ThreadAbortException occurs because the DoEvents method
			' in the Splash Screen form is processing a FormClosing event
			' so ignore this exception
			Throw

		Catch exError As Exception

			Throw New ApplicationException( _
				"clsDbGoodsDespatched.GetDataSet: " & _
				"Error retrieving data from table """ & "GoodsDespatched" & """: " & exError.Message, exError)

		End Try

	End Function

	''' <summary>
	''' Get data from the database table [GoodsDespatched] on the Primary Key. Returning a sorted strongly typed DataSet.
	''' </summary>
	''' <remarks>
	''' </remarks>
	''' <param name="strOrderBy">
	''' The data to order by
	''' </param>
	''' <param name="lngfldGoodsDespatchedID">
	''' The value matching the field - [GoodsDespatched].[fldGoodsDespatchedID] that will be used to get the data from the database
	''' </param>
	Friend Shared Function GetDataSetSort(strOrderBy As String, _
	lngfldGoodsDespatchedID As Long) As clsDsGoodsDespatched
	
		' This is GetDataSet(Long) with the checked sort text added after the WHERE clause.
		Try
			' Specify the SQL Query
			Dim strSQL As String = _
				"SELECT [fldGoodsDespatchedID], " & _
					"[fldGoodsDespatchedDate], " & _
					"[fldGoodsDespatchedOrderNo], " & _
					"[fldGoodsDespatchedCustomerName], " & _
					"[fldGoodsDespatchedNote], " & _
					"[fldOperatorCode], " & _
					"[fldGoodsDespatchedProcessed] " & _
			"FROM [GoodsDespatched] " & _
				"WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID " & _
			"ORDER BY " & CheckOrderByClause(strOrderBy)

			' Specify the database connection
			' (made up from the setting in the command file
			' and the specified database name)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				' Open the database connection
				scConnection.Open()

				' Create a command object with the above SQL and connection
				Using scCommand As New SqlCommand(strSQL, scConnection)

					' Set the command timeout
					scCommand.CommandTimeout = 30
		
					' Populate the SQL command with the required parameter value
					scCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)

					' Get a Data Adapter
					Using scDataAdapter As New SqlDataAdapter(scCommand)

						' Create and fill a Strongly Typed DataSet
						GetDataSetSort = New clsDsGoodsDespatched
						scDataAdapter.Fill(GetDataSetSort, "GoodsDespatched")

					End Using

				End Using

				' Close the database connection
				scConnection.Close()

			End Using

		Catch exError As Threading.ThreadAbortException
			' ThreadAbortException occurs because the DoEvents method
			' in the Splash Screen form is processing a FormClosing event
			' so ignore this exception
			Throw

		Catch exError As Exception

			Throw New ApplicationException( _
				"clsDbGoodsDespatched.GetDataSet: " & _
				"Error retrieving data from table """ & "GoodsDespatched" & """: " & exError.Message, exError)

		End Try

	End Function

	''' <summary>
	''' Get data from the database table [GoodsDespatched] on the Primary Key returning one row of data in a Strongly Typed Data Structure
	''' </summary>
	''' <remarks>
	''' </remarks>
	''' <param name="lngfldGoodsDespatchedID">
	''' The value matching the field - [GoodsDespatched].[fldGoodsDespatchedID] that will be used to get the data from the database
	''' </param>
	Friend Shared Function GetRecord(lngfldGoodsDespatchedID As Long) As clsDsGoodsDespatched
	
		' Despite the name, this fills a whole data set with the same query as GetDataSet(Long).
		' Callers read the row from its GoodsDespatched table and must allow for that table being
		' empty.
		Try
			' Specify the SQL Query
			Dim strSQL As String = _
				"SELECT [fldGoodsDespatchedID], " & _
					"[fldGoodsDespatchedDate], " & _
					"[fldGoodsDespatchedOrderNo], " & _
					"[fldGoodsDespatchedCustomerName], " & _
					"[fldGoodsDespatchedNote], " & _
					"[fldOperatorCode], " & _
					"[fldGoodsDespatchedProcessed] " & _
			"FROM [GoodsDespatched] " & _
			"WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

			' Specify the database connection
			' (made up from the setting in the command file
			' and the specified database name)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				' Open the database connection
				scConnection.Open()

				' Create a command object with the above SQL and connection
				Using scCommand As New SqlCommand(strSQL, scConnection)

					' Set the command timeout
					scCommand.CommandTimeout = 30
		
					' Populate the SQL command with the required parameter value
					scCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)

					' Get a Data Adapter
					Using scDataAdapter As New SqlDataAdapter(scCommand)

						' Create and fill a Strongly Typed DataSet
						GetRecord = New clsDsGoodsDespatched
						scDataAdapter.Fill(GetRecord, "GoodsDespatched")

					End Using

				End Using

				' Close the database connection
				scConnection.Close()

			End Using

		Catch exError As Threading.ThreadAbortException
			' ThreadAbortException occurs because the DoEvents method
			' in the Splash Screen form is processing a FormClosing event
			' so ignore this exception
			Throw

		Catch exError As Exception

			Throw New ApplicationException( _
				"clsDbGoodsDespatched.GetRecord: " & _
				"Error retrieving data from table """ & "GoodsDespatched" & """: " & exError.Message, exError)

		End Try

	End Function

	''' <summary>
	''' Get data from the database table [GoodsDespatched] returning a Strongly Typed Data Structure
	''' </summary>
	''' <remarks>
	''' eg: GetRecord(New SqlParameter("@fldFindThis", SqlDbType.varchar(30)) With {.Value = strFindThis}, New SqlParameter("@fldOrFindThat", SqlDbType.varchar(30)) With {.Value = strOrFindThat})
	''' </remarks>
	Friend Shared Function GetRecord(ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatched
	
		' This uses the same equality filter as GetDataSet with parameters. Every matching row is
		' loaded, not only the first.
		Try
			' Specify the database connection
			' (made up from the setting in the command file
			' and the specified database name)
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim colSearches As New List(Of String)

			' Specify the SQL Query
			strSQL = "SELECT [fldGoodsDespatchedID], " & _
				"[fldGoodsDespatchedDate], " & _
				"[fldGoodsDespatchedOrderNo], " & _
				"[fldGoodsDespatchedCustomerName], " & _
				"[fldGoodsDespatchedNote], " & _
				"[fldOperatorCode], " & _
				"[fldGoodsDespatchedProcessed] " & _
			"FROM [GoodsDespatched]"

			' Work out the whereclause parameters
			' and add in the WHERE clause into the SQL
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				colSearches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If colSearches.Count > 0 Then
				strSQL &= " WHERE " & Join(colSearches.ToArray, " AND ")
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				' Open the database connection
				scConnection.Open()

				' Create a command object with the above SQL and connection
				Using scCommand As New SqlCommand(strSQL, scConnection)

					' Set the command timeout
					scCommand.CommandTimeout = 30

					' Add the parameters into the command based on the function call
					scCommand.Parameters.AddRange(aspParams)

					' Get a Data Adapter
					Using scDataAdapter As New SqlDataAdapter(scCommand)

						' Create and fill a Strongly Typed DataSet
						GetRecord = New clsDsGoodsDespatched
						scDataAdapter.Fill(GetRecord, "GoodsDespatched")

					End Using

				End Using

				' Close the database connection
				scConnection.Close()

			End Using

		Catch exError As Threading.ThreadAbortException
			' ThreadAbortException occurs because the DoEvents method
			' in the Splash Screen form is processing a FormClosing event
			' so ignore this exception
			Throw

		Catch exError As Exception

			Throw New ApplicationException( _
				"clsDbGoodsDespatched.GetRecord: " & _
				"Error retrieving data from table """ & "GoodsDespatched" & """: " & exError.Message, exError)

		End Try

	End Function

	''' <summary>
	''' Get data from the database table [GoodsDespatched] with a LIKE search returning a Strongly Typed Data Structure
	''' </summary>
	''' <remarks>
	''' eg: GetRecordLike(New SqlParameter("@fldFindThis", SqlDbType.varchar(30)) With {.Value = strFindThis}, New SqlParameter("@fldOrFindThat", SqlDbType.varchar(30)) With {.Value = strOrFindThat})
	''' </remarks>
	Friend Shared Function GetRecordLike(ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatched
	
		' This uses the same LIKE or "=" rule as GetDataSetLike. Every matching row is loaded.
		Try
			' Specify the database connection
			' (made up from the setting in the command file
			' and the specified database name)
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim colSearches As New List(Of String)

			' Specify the SQL Query
			strSQL = "SELECT [fldGoodsDespatchedID], " & _
				"[fldGoodsDespatchedDate], " & _
				"[fldGoodsDespatchedOrderNo], " & _
				"[fldGoodsDespatchedCustomerName], " & _
				"[fldGoodsDespatchedNote], " & _
				"[fldOperatorCode], " & _
				"[fldGoodsDespatchedProcessed] " & _
			"FROM [GoodsDespatched]"

			' Work out the whereclause parameters
			' and add in the WHERE clause into the SQL
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					colSearches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					colSearches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If colSearches.Count > 0 Then
				strSQL &= " WHERE " & Join(colSearches.ToArray, " AND ")
			End If

			Using scConnection As New SqlConnection(Connection.PcsConnectionString)

				' Open the database connection
				scConnection.Open()

				' Create a command object with the above SQL and connection
				Using scCommand As New SqlCommand(strSQL, scConnection)

					' Set the command timeout
					scCommand.CommandTimeout = 30

					' Add the parameters into the command based on the function call
					scCommand.Parameters.AddRange(aspParams)

					' Get a Data Adapter
					Using scDataAdapter As New SqlDataAdapter(scCommand)

						' Create and fill a Strongly Typed DataSet
						GetRecordLike = New clsDsGoodsDespatched
						scDataAdapter.Fill(GetRecordLike, "GoodsDespatched")

					End Using

				End Using

				' Close the database connection
				scConnection.Close()

			End Using

		Catch exError As Threading.ThreadAbortException
			' ThreadAbortException occurs because the DoEvents method
			' in the Splash Screen form is processing a FormClosing event
			' so ignore this exception
			Throw

		Catch exError As Exception

			Throw New ApplicationException( _
				"clsDbGoodsDespatched.GetRecord: " & _
				"Error retrieving data from table """ & "GoodsDespatched" & """: " & exError.Message, exError)

		End Try

	End Function

	''' <summary>
	''' Get a SINGLE row from the database table [GoodsDespatched] returning a strongly typed Data Row
	''' </summary>
	''' <remarks>
	''' Note that any problems with this should be sent to the method that calls this method and handled there.
	''' eg. UserName does not exist
	''' </remarks>
	Friend Shared Function GetDataRow(scConnection As SqlConnection) As clsDbGoodsDespatched.clsDrGoodsDespatched

		' This is set first so that the early Exit Function below, taken on an empty result,
		' returns Nothing.
		GetDataRow = Nothing

		' The connection belongs to the caller and is not disposed here. Fill opens a closed
		' connection and closes it again afterwards, but leaves an already open one open.
		Try
			' Specify the SQL Query
			Dim strSQL As String = _
				"SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
			"FROM [GoodsDespatched]"

			' Create a command object with the above SQL and connection
			Using scCommand As New SqlCommand(strSQL, scConnection)

				' Set the command timeout
				scCommand.CommandTimeout = 30

				' Get a Data Adapter
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)

					' Create and fill a DataTable
					Using dtDataTable As New clsDtGoodsDespatched

						' With no WHERE and no ORDER BY, the whole table is read and SQL does not
						' define which row comes first. Repeated calls may return different rows.
						sdaDataAdapter.Fill(dtDataTable)

						' Bale out if there's no data
						If dtDataTable.Rows.Count <= 0 Then Exit Function

						' The cast works only while the typed table creates its rows as
						' clsDrGoodsDespatched. Otherwise it throws InvalidCastException, which
						' the handler below wraps.
						GetDataRow = DirectCast(dtDataTable.Rows(0), clsDbGoodsDespatched.clsDrGoodsDespatched)

					End Using

				End Using

			End Using

		Catch exError As Threading.ThreadAbortException
			' ThreadAbortException occurs because the DoEvents method
			' in the Splash Screen form is processing a FormClosing event
			' so ignore this exception
			Throw

		Catch exError As Exception

			Throw New ApplicationException( _
				"clsDbGoodsDespatched.GetDataRow: " & _
				"Error retrieving data from table """ & "GoodsDespatched" & """: " & exError.Message, exError)

		End Try

	End Function

	''' <summary>
	''' Get a SINGLE row from the database table [GoodsDespatched] for specified parameters returning a strongly typed Data Row
	''' </summary>
	''' <remarks>
	''' eg: GetDataRow(scConnection, Parameter.FindThis("PREI"))
	''' </remarks>
	Friend Shared Function GetDataRow(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDbGoodsDespatched.clsDrGoodsDespatched

		' This is set first so that no matching row gives Nothing rather than an exception.
		GetDataRow = Nothing

		' This uses the same equality filter as GetDataSet with parameters, but on the caller's
		' connection. When several rows match, only the first is returned, and with no ORDER BY
		' which one is first is not defined.
		Try
			' Specify the SQL Query
			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim colSearches As New List(Of String)

			' Specify the SQL Query
			strSQL = "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
			"FROM [GoodsDespatched]"

			' Work out the whereclause parameters
			' and add in the WHERE clause into the SQL
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The column names come from the parameter names exactly as in GetDataSet with
				' parameters.
				colSearches.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If colSearches.Count > 0 Then
				strSQL &= " WHERE " & Join(colSearches.ToArray, " AND ")
			End If

			' Create a command object with the above SQL and connection
			Using scCommand As New SqlCommand(strSQL, scConnection)

				' Set the command timeout
				scCommand.CommandTimeout = 30

				' Add the parameters into the command based on the function call
				scCommand.Parameters.AddRange(aspParams)

				' Get a Data Adapter
				Using adDataAdapter As New SqlDataAdapter(scCommand)

					' Create and fill a DataTable
					Using dtDataTable As New clsDtGoodsDespatched

						adDataAdapter.Fill(dtDataTable)

						' Bale out if there's no data
						If dtDataTable.Rows.Count <= 0 Then Exit Function

						' Rows.Count is at least one here, so Rows(0) exists. If the parameters
						' match several rows, the rest are loaded and then dropped.
						GetDataRow = DirectCast(dtDataTable.Rows(0), clsDbGoodsDespatched.clsDrGoodsDespatched)

					End Using

				End Using

			End Using

		Catch exError As Threading.ThreadAbortException
			' ThreadAbortException occurs because the DoEvents method
			' in the Splash Screen form is processing a FormClosing event
			' so ignore this exception
			Throw

		Catch exError As Exception

			Throw New ApplicationException( _
				"clsDbGoodsDespatched.GetDataRow: " & _
				"Error retrieving data from table """ & "GoodsDespatched" & """: " & exError.Message, exError)

		End Try

	End Function
End Class
