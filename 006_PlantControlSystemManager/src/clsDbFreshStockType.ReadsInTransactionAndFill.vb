Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbFreshStockType

#Region "SELECT"

	''' <summary>
	''' Gets the record from the table "FreshStockType". Data will be returned sorted as specified by strOrderBy.
	''' </summary>
	''' <param name="strOrderBy">An SQL "ORDER BY" clause identifying how the data should be sorted, eg "[Surname], [Firstname] DESC, [StaffID]".</param>
	''' <param name="scConnection">The connection to be used to retrieve the data. This connection must exist and must be open.</param>
	''' <param name="stTransaction">The transaction to be used to retrieve the data. Can be null if not required.</param>
	''' <returns>A DataTable filled with the data retrieved from the database.</returns>
	''' <exception cref="System.ApplicationException">Thrown when any error occurs retrieving the data. The calling code must handle this.</exception>
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldFreshStockTypeID As Long) As clsDtFreshStockType

		' Fills the typed DataTable directly with the rows whose ID matches, sorted by strOrderBy.
		' The command runs on the caller's connection. If that connection has a pending
		' transaction, stTransaction must be that transaction or SqlClient refuses to run the
		' command. No match returns an empty table, not Nothing.
		Dim strSQL As String
		Dim dtData As clsDtFreshStockType

		' The ThreadAbortException handler must stay ahead of the general one, because VB runs the
		' first Catch that matches; swapped, the abort would be wrapped in an
		' ApplicationException. Every other failure, including a closed connection or a bad sort
		' clause, reaches the caller as an ApplicationException whose InnerException is the
		' original.
		Try

			' Build SQL statement. The column names are enclosed in square brackets in case the name contains
			' spaces or is an SQL keyword (eg "Order")
			strSQL = _
				"SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
				"FROM [FreshStockType] " & _
				"WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID " & _
				"ORDER BY " & OrderByTerm(strOrderBy)

			' Create a command that can retrieve the required records, executed on the supplied connection
			' and transaction. If no record is found, the table will be empty.
			' Using blocks ensure command and data adapter are correctly disposed.
			Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				' Customise command
				cmSelect.CommandTimeout = 30		' Short timeout
				' AddWithValue infers the SQL type from the Long argument, so the ID is sent as
				' bigint. The name must equal the "@fldFreshStockTypeID" placeholder in the
				' statement text.
				cmSelect.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

				Using daData As New SqlDataAdapter(cmSelect)

					' Create a DataTable and fill it with data retrieved by the adapter.
					dtData = New clsDtFreshStockType
					' Result columns are matched to the table's columns by name. Under the
					' adapter's default MissingSchemaAction, a column the table lacks is added
					' rather than rejected.
					daData.Fill(dtData)

				End Using		' Automatically disposes SQLDataAdapter

			End Using

			' Return table
			Return dtData

		Catch ex As System.Threading.ThreadAbortException
			' Pass this on to allow Crystal Reports to work correctly
			Throw

		Catch ex As Exception
			' All other exceptions - change to a general ApplicationException and pass back to calling routine
			Throw New System.ApplicationException("clsDbFreshStockType.GetDataTable: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets the entire "FreshStockType" table into a dataset.
	''' </summary>
	''' <param name="scConnection">The connection to be used to retrieve the data. This connection must exist and must be open.</param>
	''' <param name="stTransaction">The transaction to be used to retrieve the data. Can be null if not required.</param>
	''' <returns>A DataSet filled with the data from the table. The table will have an empty TableMappings object.</returns>
	''' <exception cref="System.ApplicationException">Thrown when any error occurs retrieving the data. 
	''' The calling code must handle this.</exception>
	Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsFreshStockType


		' Returns every row of the table, unfiltered. With no ORDER BY, the row order is whatever
		' the server returns and must not be relied on.
		Dim strSQL As String

		Dim dsTable As clsDsFreshStockType

		Try

			' Build SQL statement. The column names are enclosed in square brackets in case the name contains
			' spaces or is an SQL keyword (eg "Order")
			strSQL = _
				"SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
				"FROM [FreshStockType]"

			' Create a command that can retrieve the required records, executed on the supplied connection
			' and transaction.
			' Using blocks ensure command and data adapter are correctly disposed.
			Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				' Customise command
				cmSelect.CommandTimeout = 30		' Short timeout

				Using daTable As New SqlDataAdapter(cmSelect)

					' Create a DataSet and fill it with data retrieved by the adapter.
					dsTable = New clsDsFreshStockType
					' The rows go into the dataset table named "FreshStockType" rather than the
					' adapter's default "Table", so code reading the result must use this name.
					daTable.Fill(dsTable, "FreshStockType")

				End Using		' Automatically disposes SQLDataAdapter

			End Using

			' Return dataset
			Return dsTable

		Catch ex As System.Threading.ThreadAbortException
			' Pass this on to allow Crystal Reports to work correctly
			Throw

		Catch ex As Exception
			' All other exceptions - change to a general ApplicationException and pass back to calling routine
			Throw New System.ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets the entire "FreshStockType" table into a dataset, sorted as specified by strOrderBy.
	''' </summary>
	''' <param name="strOrderBy">An SQL "ORDER BY" clause identifying how the data should be sorted, eg "[Surname], [Firstname] DESC, [StaffID]".</param>
	''' <param name="scConnection">The connection to be used to retrieve the data. This connection must exist and must be open.</param>
	''' <param name="stTransaction">The transaction to be used to retrieve the data. Can be null if not required.</param>
	''' <returns>A DataSet filled with the data from the table. The table will have an empty TableMappings object.</returns>
	''' <exception cref="System.ApplicationException">Thrown when any error occurs retrieving the data. 
	''' The calling code must handle this.</exception>
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsFreshStockType


		' Same as GetDataSet without parameters, but with strOrderBy appended. The whole table is
		' returned, sorted, and the same rule for strOrderBy applies.
		Dim strSQL As String
		Dim dsTable As clsDsFreshStockType

		Try

			' Build SQL statement. The column names are enclosed in square brackets in case the name contains
			' spaces or is an SQL keyword (eg "Order")
			strSQL = _
				"SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
				"FROM [FreshStockType] " & _
				"ORDER BY " & OrderByTerm(strOrderBy)

			' Create a command that can retrieve the required records, executed on the supplied connection
			' and transaction. If no record is found, the table will be empty.
			' Using blocks ensure command and data adapter are correctly disposed.
			Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				' Customise command
				cmSelect.CommandTimeout = 30	' Short timeout

				Using daTable As New SqlDataAdapter(cmSelect)

					' Create a DataSet and fill it with data retrieved by the adapter.
					dsTable = New clsDsFreshStockType
					' The dataset table is always named "FreshStockType" whatever the sort, so
					' callers can read sorted and unsorted results the same way.
					daTable.Fill(dsTable, "FreshStockType")

				End Using		' Automatically disposes SQLDataAdapter

			End Using

			' Return dataset
			Return dsTable

		Catch ex As System.Threading.ThreadAbortException
			' Pass this on to allow Crystal Reports to work correctly
			Throw

		Catch ex As Exception
			' All other exceptions - change to a general ApplicationException and pass back to calling routine
			Throw New System.ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a set of records from the table "FreshStockType" into a dataset.
	''' </summary>
	''' <param name="scConnection">The connection to be used to retrieve the data. This connection must exist and must be open.</param>
	''' <param name="stTransaction">The transaction to be used to retrieve the data. Can be null if not required.</param>
	''' <param name="aspParams">One or more parameters to be used as filtering criteria. 
	''' Each parameter must be named the same as the column it filters, with a leading "@".
	''' The resulting command will select records that match all parameters (ie a logical "AND" will be applied).
	''' Only equality can be tested - to perform more complex filtering, use 
	''' <see cref="GetDataSetLike">GetDataSetLike</see>.</param>
	''' <returns>A DataSet filled with the data from the table. The table will have an empty TableMappings object.</returns>
	''' <exception cref="System.ApplicationException">Thrown when any error occurs retrieving the data. 
	''' The calling code must handle this.</exception>
	Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStockType


		' Equality-only filter on the caller's connection and transaction. Each parameter adds one
		' "column = @column" condition; no parameters returns the whole table. Zero matches
		' returns a dataset whose table has no rows.
		Dim strWhere As New List(Of String)
		Dim strSQL As String
		Dim dsTable As clsDsFreshStockType

		Try

			' Build SQL statement. The column names are enclosed in square brackets in case the name contains
			' spaces or is an SQL keyword (eg "Order"). Filtering is based on the parameters passed in.
			strSQL = _
				"SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
				"FROM [FreshStockType]"

			' Calling with no parameters gives an empty array, so strWhere stays empty, no WHERE
			' is added and the whole table is returned. A Nothing element fails on ParameterName
			' and reaches the caller as the wrapped ApplicationException. Passing the same name
			' twice adds the same condition twice.
			For Each spParam As SqlParameter In aspParams
				' Ensure Parameter named correctly. Name must begin with "@", this is good practice since it makes
				' the SQL statement clear
				If Not spParam.ParameterName.StartsWith("@") Then
					' This is thrown inside the Try, so the general Catch wraps it in a second
					' ApplicationException. The caller sees this text appended to the outer
					' message and also as the InnerException. The check runs before any command is
					' created.
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The parameter name does double duty. With its "@" trimmed it becomes the
				' bracketed column name, and as given it is the placeholder, so
				' "@fldFreshStockTypeActive" yields "[fldFreshStockTypeActive] =
				' @fldFreshStockTypeActive". Trim removes every "@" at either end, not just the
				' first one. A name that is not a column of FreshStockType is not caught here; the
				' server rejects the statement.
				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If strWhere.Count > 0 Then
				' Conditions are joined with AND, so a row must satisfy all of them. Two
				' parameters give " WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID AND
				' [fldFreshStockTypeActive] = @fldFreshStockTypeActive". The leading space is
				' needed because the base statement ends at "[FreshStockType]" with no trailing
				' space.
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			' Create a command that can retrieve the required records, executed on the supplied connection
			' and transaction.
			' Using blocks ensure command and data adapter are correctly disposed.
			Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				' Customise command
				cmSelect.CommandTimeout = 30 	' Short timeout
				' An SqlParameter can belong to only one SqlParameterCollection at a time, and
				' disposing the command does not detach it. The same parameter objects therefore
				' cannot be passed into a second call; build new ones for each call.
				cmSelect.Parameters.AddRange(aspParams)

				Using daTable As New SqlDataAdapter(cmSelect)

					' Create a DataSet and fill it with data retrieved by the adapter.
					dsTable = New clsDsFreshStockType
					daTable.Fill(dsTable, "FreshStockType")

				End Using		' Automatically disposes SQLDataAdapter

			End Using

			' Return dataset
			Return dsTable

		Catch ex As System.Threading.ThreadAbortException
			' Pass this on to allow Crystal Reports to work correctly
			Throw

		Catch ex As Exception
			' All other exceptions - change to a general ApplicationException and pass back to calling routine
			Throw New System.ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a set of records from the table "FreshStockType" into a dataset, sorted as specified by strOrderBy.
	''' </summary>
	''' <param name="strOrderBy">An SQL "ORDER BY" clause identifying how the data should be sorted, eg "[Surname], [Firstname] DESC, [StaffID]".</param>
	''' <param name="scConnection">The connection to be used to retrieve the data. This connection must exist and must be open.</param>
	''' <param name="stTransaction">The transaction to be used to retrieve the data. Can be null if not required.</param>
	''' <param name="aspParams">One or more parameters to be used as filtering criteria. 
	''' Each parameter must be named the same as the column it filters, with a leading "@".
	''' The resulting command will select records that match all parameters (ie a logical "AND" will be applied).
	''' Only equality can be tested - to perform more complex filtering, use 
	''' <see cref="GetDataSetLikeSort">GetDataSetLikeSort</see>.</param>
	''' <returns>A DataSet filled with the data from the table. The table will have an empty TableMappings object.</returns>
	''' <exception cref="System.ApplicationException">Thrown when any error occurs retrieving the data. 
	''' The calling code must handle this.</exception>
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStockType


		' Equality filter as in the unsorted GetDataSet, followed by ORDER BY strOrderBy. The
		' filter is built first so that the sort clause can be appended after it.
		Dim strWhere As New List(Of String)
		Dim strSQL As String
		Dim dsTable As clsDsFreshStockType

		Try

			' Build SQL statement. The column names are enclosed in square brackets in case the name contains
			' spaces or is an SQL keyword (eg "Order"). Filtering is based on the parameters passed in.
			strSQL = _
				"SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
				"FROM [FreshStockType]"

			For Each spParam As SqlParameter In aspParams
				' Ensure Parameter named correctly. Name must begin with "@", this is good practice since it makes
				' the SQL statement clear
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If
			' ORDER BY must follow the WHERE clause, so it is appended last. strOrderBy goes into
			' the statement text as it stands, not as a parameter, so it must be a valid sort list
			' such as "[fldFreshStockTypeDescription] DESC".
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create a command that can retrieve the required records, executed on the supplied connection
			' and transaction.
			' Using blocks ensure command and data adapter are correctly disposed.
			Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				' Customise command
				cmSelect.CommandTimeout = 30 	' Short timeout
				cmSelect.Parameters.AddRange(aspParams)

				Using daTable As New SqlDataAdapter(cmSelect)

					' Create a DataSet and fill it with data retrieved by the adapter.
					dsTable = New clsDsFreshStockType
					daTable.Fill(dsTable, "FreshStockType")

				End Using		' Automatically disposes SQLDataAdapter

			End Using

			' Return dataset
			Return dsTable

		Catch ex As System.Threading.ThreadAbortException
			' Pass this on to allow Crystal Reports to work correctly
			Throw

		Catch ex As Exception
			' All other exceptions - change to a general ApplicationException and pass back to calling routine
			Throw New System.ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a set of records from the table "FreshStockType" into a dataset.
	''' </summary>
	''' <param name="scConnection">The connection to be used to retrieve the data. This connection must exist and must be open.</param>
	''' <param name="stTransaction">The transaction to be used to retrieve the data. Can be null if not required.</param>
	''' <param name="aspParams">One or more parameters to be used as filtering criteria. 
	''' Each parameter must be named the same as the column it filters, with a leading "@".
	''' The resulting command will select records that match all parameters (ie a logical "AND" will be applied).
	''' If the parameter is a string, the condition will use "LIKE", otherwise it will compare for equality.</param>
	''' <returns>A DataSet filled with the data from the table. The table will have an empty TableMappings object.</returns>
	''' <exception cref="System.ApplicationException">Thrown when any error occurs retrieving the data. 
	''' The calling code must handle this.</exception>
	Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStockType


		' Like GetDataSet with parameters, except that String values are compared with LIKE and
		' all other values with "=". Conditions are still combined with AND.
		Dim strWhere As New List(Of String)
		Dim strSQL As String
		Dim dsTable As clsDsFreshStockType

		Try

			' Build SQL statement. The column names are enclosed in square brackets in case the name contains
			' spaces or is an SQL keyword (eg "Order"). Filtering is based on the parameters passed in.
			strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"

			For Each spParam As SqlParameter In aspParams
				' Ensure Parameter named correctly. Name must begin with "@", this is good practice since it makes
				' the SQL statement clear
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' LIKE is chosen from the runtime type of Value, not from DbType, and only a .NET
				' String gets LIKE. The caller supplies any wildcards: Value "Frozen%" matches
				' descriptions starting with "Frozen", while a string without wildcards acts much
				' like an equality test. A Nothing or DBNull value takes the "=" branch, and "=
				' NULL" matches no row while ANSI_NULLS is on.
				If TypeOf (spParam.Value) Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			' Create a command that can retrieve the required records, executed on the supplied connection
			' and transaction.
			' Using blocks ensure command and data adapter are correctly disposed.
			Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				' Customise command
				cmSelect.CommandTimeout = 30 	' Short timeout
				cmSelect.Parameters.AddRange(aspParams)

				Using daTable As New SqlDataAdapter(cmSelect)

					' Create a DataSet and fill it with data retrieved by the adapter.
					dsTable = New clsDsFreshStockType
					daTable.Fill(dsTable, "FreshStockType")

				End Using		' Automatically disposes SQLDataAdapter

			End Using

			' Return dataset
			Return dsTable

		Catch ex As System.Threading.ThreadAbortException
			' Pass this on to allow Crystal Reports to work correctly
			Throw

		Catch ex As Exception
			' All other exceptions - change to a general ApplicationException and pass back to calling routine
			Throw New System.ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a set of records from the table "FreshStockType" into a dataset, sorted as specified by strOrderBy.
	''' </summary>
	''' <param name="strOrderBy">An SQL "ORDER BY" clause identifying how the data should be sorted, eg "[Surname], [Firstname] DESC, [StaffID]".</param>
	''' <param name="scConnection">The connection to be used to retrieve the data. This connection must exist and must be open.</param>
	''' <param name="stTransaction">The transaction to be used to retrieve the data. Can be null if not required.</param>
	''' <param name="aspParams">One or more parameters to be used as filtering criteria. 
	''' Each parameter must be named the same as the column it filters, with a leading "@".
	''' The resulting command will select records that match all parameters (ie a logical "AND" will be applied).
	''' If the parameter is a string, the condition will use "LIKE", otherwise it will compare for equality.</param>
	''' <returns>A DataSet filled with the data from the table. The table will have an empty TableMappings object.</returns>
	''' <exception cref="System.ApplicationException">Thrown when any error occurs retrieving the data. 
	''' The calling code must handle this.</exception>
	Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStockType


		' Pattern filter as in GetDataSetLike, then sorted by strOrderBy. The WHERE clause, if
		' any, is completed before ORDER BY is appended.
		Dim strWhere As New List(Of String)
		Dim strSQL As String
		Dim dsTable As clsDsFreshStockType

		Try

			' Build SQL statement. The column names are enclosed in square brackets in case the name contains
			' spaces or is an SQL keyword (eg "Order"). Filtering is based on the parameters passed in.
			strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"

			For Each spParam As SqlParameter In aspParams
				' Ensure Parameter named correctly. Name must begin with "@", this is good practice since it makes
				' the SQL statement clear
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Same rule as GetDataSetLike: only a String Value is tested with LIKE, so a
				' wildcard has effect only in a string parameter.
				If TypeOf (spParam.Value) Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If
			' With no parameters, ORDER BY follows the FROM clause directly; otherwise it follows
			' the last AND condition.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create a command that can retrieve the required records, executed on the supplied connection
			' and transaction.
			' Using blocks ensure command and data adapter are correctly disposed.
			Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				' Customise command
				cmSelect.CommandTimeout = 30 	' Short timeout
				cmSelect.Parameters.AddRange(aspParams)

				Using daTable As New SqlDataAdapter(cmSelect)

					' Create a DataSet and fill it with data retrieved by the adapter.
					dsTable = New clsDsFreshStockType
					daTable.Fill(dsTable, "FreshStockType")

				End Using		' Automatically disposes SQLDataAdapter

			End Using

			' Return dataset
			Return dsTable

		Catch ex As System.Threading.ThreadAbortException
			' Pass this on to allow Crystal Reports to work correctly
			Throw

		Catch ex As Exception
			' All other exceptions - change to a general ApplicationException and pass back to calling routine
			Throw New System.ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets the record from the table "FreshStockType".
	''' </summary>
	''' <param name="scConnection">The connection to be used to retrieve the data. This connection must exist and must be open.</param>
	''' <param name="stTransaction">The transaction to be used to retrieve the data. Can be null if not required.</param>
	''' <returns>A DataSet filled with the data from the table. The table will have an empty TableMappings object.</returns>
	''' <exception cref="System.ApplicationException">Thrown when any error occurs retrieving the data. 
	''' The calling code must handle this.</exception>
	Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldFreshStockTypeID As Long) As clsDsFreshStockType


		' Returns the rows for one ID in a new dataset, using the same statement and parameter as
		' GetRecord with an ID. No match gives an empty "FreshStockType" table.
		Dim strSQL As String
		Dim dsTable As clsDsFreshStockType

		Try

			' Build SQL statement. The column names are enclosed in square brackets in case the name contains
			' spaces or is an SQL keyword (eg "Order")
			strSQL =
				"SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
				"FROM [FreshStockType] " &
				"WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

			' Create a command that can retrieve the required record, executed on the supplied connection
			' and transaction.
			' Using blocks ensure command and data adapter are correctly disposed.
			Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				' Customise command
				cmSelect.CommandTimeout = 30	 	' Short timeout
				cmSelect.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

				Using daTable As New SqlDataAdapter(cmSelect)

					' Create a DataSet and fill it with data retrieved by the adapter.
					dsTable = New clsDsFreshStockType
					daTable.Fill(dsTable, "FreshStockType")

				End Using		' Automatically disposes SQLDataAdapter

			End Using

			' Return dataset
			Return dsTable

		Catch ex As System.Threading.ThreadAbortException
			' Pass this on to allow Crystal Reports to work correctly
			Throw

		Catch ex As Exception
			' All other exceptions - change to a general ApplicationException and pass back to calling routine
			Throw New System.ApplicationException("clsDbFreshStockType.GetDataSet: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets the record from the table "FreshStockType".
	''' </summary>
	''' <param name="scConnection">The connection to be used to retrieve the data. This connection must exist and must be open.</param>
	''' <param name="stTransaction">The transaction to be used to retrieve the data. Can be null if not required.</param>
	''' <returns>A DataSet filled with the data from the table. The table will have an empty TableMappings object.</returns>
	''' <exception cref="System.ApplicationException">Thrown when any error occurs retrieving the data. 
	''' The calling code must handle this.</exception>
	Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldFreshStockTypeID As Long) As clsDsFreshStockType

		' Same statement, parameter and result as GetDataSet with an ID. The only difference is
		' the method name in the wrapped error message.
		Dim strSQL As String
		Dim dsTable As clsDsFreshStockType

		Try

			' Build SQL statement. The column names are enclosed in square brackets in case the name contains
			' spaces or is an SQL keyword (eg "Order")
			strSQL =
				"SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
				"FROM [FreshStockType] " &
				"WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

			' Create a command that can retrieve the required record, executed on the supplied connection
			' and transaction.
			' Using blocks ensure command and data adapter are correctly disposed.
			Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				' Customise command
				cmSelect.CommandTimeout = 30		' Short timeout
				cmSelect.Parameters.AddWithValue("@fldFreshStockTypeID", lngfldFreshStockTypeID)

				Using daTable As New SqlDataAdapter(cmSelect)

					' Create a DataSet and fill it with data retrieved by the adapter.
					dsTable = New clsDsFreshStockType
					daTable.Fill(dsTable, "FreshStockType")

				End Using		' Automatically disposes SQLDataAdapter

			End Using

			' Return dataset
			Return dsTable

		Catch ex As System.Threading.ThreadAbortException
			' Pass this on to allow Crystal Reports to work correctly
			Throw

		Catch ex As Exception
			' All other exceptions - change to a general ApplicationException and pass back to calling routine
			Throw New System.ApplicationException("clsDbFreshStockType.GetRecord: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a set of records from the table "FreshStockType" into a dataset.
	''' </summary>
	''' <param name="scConnection">The connection to be used to retrieve the data. This connection must exist and must be open.</param>
	''' <param name="stTransaction">The transaction to be used to retrieve the data. Can be null if not required.</param>
	''' <param name="aspParams">One or more parameters to be used as filtering criteria. 
	''' Each parameter must be named the same as the column it filters, with a leading "@".
	''' The resulting command will select records that match all parameters (ie a logical "AND" will be applied).
	''' Only equality can be tested - to perform more complex filtering, use 
	''' <see cref="GetRecordLike">GetRecordLike</see>.</param>
	''' <returns>A DataSet filled with the data from the table. The table will have an empty TableMappings object.</returns>
	''' <exception cref="System.ApplicationException">Thrown when any error occurs retrieving the data. 
	''' The calling code must handle this.</exception>
	Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStockType

		' Equality filter returning every matching row, zero or more, in a new dataset on the
		' caller's connection and transaction.
		Dim strWhere As New List(Of String)
		Dim strSQL As String
		Dim dsTable As clsDsFreshStockType

		Try

			' Build SQL statement. The column names are enclosed in square brackets in case the name contains
			' spaces or is an SQL keyword (eg "Order"). Filtering is based on the parameters passed in.
			strSQL = _
				"SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
				"FROM [FreshStockType]"

			For Each spParam As SqlParameter In aspParams
				' Ensure Parameter named correctly. Name must begin with "@", this is good practice since it makes
				' the SQL statement clear
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			' Create a command that can retrieve the required records, executed on the supplied connection
			' and transaction.
			' Using blocks ensure command and data adapter are correctly disposed.
			Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				' Customise command
				cmSelect.CommandTimeout = 30 	' Short timeout
				cmSelect.Parameters.AddRange(aspParams)

				Using daTable As New SqlDataAdapter(cmSelect)

					' Create a DataSet and fill it with data retrieved by the adapter.
					dsTable = New clsDsFreshStockType
					daTable.Fill(dsTable, "FreshStockType")

				End Using		' Automatically disposes SQLDataAdapter

			End Using

			' Return dataset
			Return dsTable

		Catch ex As System.Threading.ThreadAbortException
			' Pass this on to allow Crystal Reports to work correctly
			Throw

		Catch ex As Exception
			' All other exceptions - change to a general ApplicationException and pass back to calling routine
			Throw New System.ApplicationException("clsDbFreshStockType.GetRecord: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Gets a set of records from the table "FreshStockType" into a dataset.
	''' </summary>
	''' <param name="scConnection">The connection to be used to retrieve the data. This connection must exist and must be open.</param>
	''' <param name="stTransaction">The transaction to be used to retrieve the data. Can be null if not required.</param>
	''' <param name="aspParams">One or more parameters to be used as filtering criteria. 
	''' Each parameter must be named the same as the column it filters, with a leading "@".
	''' The resulting command will select records that match all parameters (ie a logical "AND" will be applied).
	''' If the parameter is a string, the condition will use "LIKE", otherwise it will compare for equality.</param>
	''' <returns>A DataSet filled with the data from the table. The table will have an empty TableMappings object.</returns>
	''' <exception cref="System.ApplicationException">Thrown when any error occurs retrieving the data. 
	''' The calling code must handle this.</exception>
	Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsFreshStockType

		' Pattern filter returning every matching row. String values use LIKE and all others use
		' "=", combined with AND.
		Dim strWhere As New List(Of String)
		Dim strSQL As String
		Dim dsTable As clsDsFreshStockType

		Try

			' Build SQL statement. The column names are enclosed in square brackets in case the name contains
			' spaces or is an SQL keyword (eg "Order"). Filtering is based on the parameters passed in.
			strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"

			For Each spParam As SqlParameter In aspParams
				' Ensure Parameter named correctly. Name must begin with "@", this is good practice since it makes
				' the SQL statement clear
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			' Create a command that can retrieve the required records, executed on the supplied connection
			' and transaction.
			' Using blocks ensure command and data adapter are correctly disposed.
			Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)

				' Customise command
				cmSelect.CommandTimeout = 30 	' Short timeout
				cmSelect.Parameters.AddRange(aspParams)

				Using daTable As New SqlDataAdapter(cmSelect)

					' Create a DataSet and fill it with data retrieved by the adapter.
					dsTable = New clsDsFreshStockType
					daTable.Fill(dsTable, "FreshStockType")

				End Using		' Automatically disposes SQLDataAdapter

			End Using

			' Return dataset
			Return dsTable

		Catch ex As System.Threading.ThreadAbortException
			' Pass this on to allow Crystal Reports to work correctly
			Throw

		Catch ex As Exception
			' All other exceptions - change to a general ApplicationException and pass back to calling routine
			Throw New System.ApplicationException("clsDbFreshStockType.GetRecord: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Fills a supplied data set with the entire table.
	''' </summary>
	''' <param name="dsDataSet">An existing dataset that will be filled with new data.</param>
	''' <exception cref="System.ApplicationException">Thrown when any error occurs retrieving the data. 
	''' The calling code must handle this.</exception>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

		' Unlike the GetDataSet and GetRecord methods, the Fill methods take no connection or
		' transaction. Each opens and disposes its own connection from
		' Connection.PcsConnectionString, so it never runs inside a caller's transaction. A
		' Nothing dsDataSet fails only at Fill, after the connection is already open.
		Dim strSQL As String

		Try

			' Build SQL statement. The column names are enclosed in square brackets in case the name contains
			' spaces or is an SQL keyword (eg "Order")
			strSQL =
				"SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
				"FROM [FreshStockType]"

			' Create a data adapter that contains a command that can retrieve the required record.
			' Using block ensures data adapter and connection are correctly disposed.
			Using cnConnect As New SqlConnection(Connection.PcsConnectionString)

				' Open access to the database
				cnConnect.Open()

				' No transaction is passed here, because this connection was opened by this method
				' and has none pending.
				Using cmSelect As New SqlCommand(strSQL, cnConnect)

					' Retrieve the record
					cmSelect.CommandTimeout = 30		' Short timeout
					Using daTable As New SqlDataAdapter(cmSelect)

						' Fill adds to whatever the caller's dataset already holds in its
						' "FreshStockType" table, creating that table if it is absent; nothing is
						' cleared first. When the table has a primary key, an incoming row whose
						' key already exists overwrites that row instead of being added twice.
						daTable.Fill(dsDataSet, "FreshStockType")

					End Using

				End Using

				' Close the database
				cnConnect.Close()

			End Using


		Catch ex As System.Threading.ThreadAbortException
			' Pass this on to allow Crystal Reports to work correctly
			Throw

		Catch ex As Exception
			' All other exceptions - change to a general ApplicationException and pass back to calling routine
			Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills a supplied data set with the entire table, sorted as specified by strOrderBy.
	''' </summary>
	''' <param name="dsDataSet">An existing dataset that will be filled with new data.</param>
	''' <param name="strOrderBy">An SQL "ORDER BY" clause identifying how the data should be sorted, eg "[Surname], [Firstname] DESC, [StaffID]".</param>
	''' <exception cref="System.ApplicationException">Thrown when any error occurs retrieving the data. 
	''' The calling code must handle this.</exception>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)


		' Whole table added to the caller's dataset, sorted by strOrderBy, on a connection this
		' method opens itself.
		Dim strSQL As String

		Try

			' Build SQL statement. The column names are enclosed in square brackets in case the name contains
			' spaces or is an SQL keyword (eg "Order")
			strSQL =
				"SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " &
				"FROM [FreshStockType] " &
				"ORDER BY " & OrderByTerm(strOrderBy)

			' Create a data adapter that contains a command that can retrieve the required records.
			' Using block ensures data adapter and connection are correctly disposed.
			Using cnConnect As New SqlConnection(Connection.PcsConnectionString)

				' Open access to the database
				cnConnect.Open()

				Using cmSelect As New SqlCommand(strSQL, cnConnect)

					' Retrieve the records
					cmSelect.CommandTimeout = 30	' Short timeout
					Using daTable As New SqlDataAdapter(cmSelect)

						daTable.Fill(dsDataSet, "FreshStockType")

					End Using

				End Using

				' Close the database
				cnConnect.Close()

			End Using


		Catch ex As System.Threading.ThreadAbortException
			' Pass this on to allow Crystal Reports to work correctly
			Throw

		Catch ex As Exception
			' All other exceptions - change to a general ApplicationException and pass back to calling routine
			Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills a supplied data set with a filtered portion of the table.
	''' </summary>
	''' <param name="dsDataSet">An existing dataset that will be filled with new data.</param>
	''' <param name="aspParams">One or more parameters to be used as filtering criteria. 
	''' Each parameter must be named the same as the column it filters, with a leading "@".
	''' The resulting command will select records that match all parameters (ie a logical "AND" will be applied).
	''' Only equality can be tested - to perform more complex filtering, use 
	''' <see cref="FillLike">FillLike</see>.</param>
	''' <exception cref="System.ApplicationException">Thrown when any error occurs retrieving the data. 
	''' The calling code must handle this.</exception>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		' Equality filter added to the caller's dataset. The parameters are checked in the loop
		' before any connection is opened, so a misnamed parameter costs no round trip to the
		' server.
		Dim strWhere As New List(Of String)
		Dim strSQL As String

		Try

			' Build SQL statement. The column names are enclosed in square brackets in case the name contains
			' spaces or is an SQL keyword (eg "Order"). Filtering is based on the parameters passed in.
			strSQL = _
				"SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
				"FROM [FreshStockType]"

			For Each spParam As SqlParameter In aspParams
				' Ensure Parameter named correctly. Name must begin with "@", this is good practice since it makes
				' the SQL statement clear
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			' Create a data adapter that contains a command that can retrieve the required records.
			' Using block ensures data adapter and connection are correctly disposed.
			Using cnConnect As New SqlConnection(Connection.PcsConnectionString)

				' Open access to the database
				cnConnect.Open()

				Using cmSelect As New SqlCommand(strSQL, cnConnect)

					' Retrieve the records
					cmSelect.CommandTimeout = 30		' Short timeout
					' Same single-collection rule as the other methods: these parameter objects
					' stay attached to this command and cannot be used in another call.
					cmSelect.Parameters.AddRange(aspParams)
					Using daTable As New SqlDataAdapter(cmSelect)

						daTable.Fill(dsDataSet, "FreshStockType")

					End Using

				End Using

				' Close the database
				cnConnect.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Pass this on to allow Crystal Reports to work correctly
			Throw

		Catch ex As Exception
			' All other exceptions - change to a general ApplicationException and pass back to calling routine
			Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills a supplied data set with a sorted portion of the table.
	''' </summary>
	''' <param name="dsDataSet">An existing dataset that will be filled with new data.</param>
	''' <param name="strOrderBy">An SQL "ORDER BY" clause identifying how the data should be sorted, eg "[Surname], [Firstname] DESC, [StaffID]".</param>
	''' <param name="aspParams">One or more parameters to be used as filtering criteria. 
	''' Each parameter must be named the same as the column it filters, with a leading "@".
	''' The resulting command will select records that match all parameters (ie a logical "AND" will be applied).
	''' Only equality can be tested - to perform more complex filtering, use 
	''' <see cref="FillLike">FillLike</see>.</param>
	''' <exception cref="System.ApplicationException">Thrown when any error occurs retrieving the data. 
	''' The calling code must handle this.</exception>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)


		' Equality filter plus sort, added to the caller's dataset. The sort is appended only
		' after the WHERE clause is complete.
		Dim strWhere As New List(Of String)
		Dim strSQL As String

		Try

			' Build SQL statement. The column names are enclosed in square brackets in case the name contains
			' spaces or is an SQL keyword (eg "Order"). Filtering is based on the parameters passed in.
			strSQL = _
				"SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] " & _
				"FROM [FreshStockType]"

			For Each spParam As SqlParameter In aspParams
				' Ensure Parameter named correctly. Name must begin with "@", this is good practice since it makes
				' the SQL statement clear
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If
			' ORDER BY goes after the optional WHERE clause; with no parameters the statement goes
			' straight from the FROM clause to ORDER BY, which is still valid.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create a data adapter that contains a command that can retrieve the required records.
			' Using block ensures data adapter and connection are correctly disposed.
			Using cnConnect As New SqlConnection(Connection.PcsConnectionString)

				' Open access to the database
				cnConnect.Open()

				Using cmSelect As New SqlCommand(strSQL, cnConnect)

					' Retrieve the records
					cmSelect.CommandTimeout = 30	' Short timeout
					cmSelect.Parameters.AddRange(aspParams)
					Using daTable As New SqlDataAdapter(cmSelect)

						daTable.Fill(dsDataSet, "FreshStockType")

					End Using

				End Using

				' Close the database
				cnConnect.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Pass this on to allow Crystal Reports to work correctly
			Throw

		Catch ex As Exception
			' All other exceptions - change to a general ApplicationException and pass back to calling routine
			Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Fills a supplied data set with a filtered portion of the table.
	''' </summary>
	''' <param name="dsDataSet">An existing dataset that will be filled with new data.</param>
	''' <param name="aspParams">One or more parameters to be used as filtering criteria. 
	''' Each parameter must be named the same as the column it filters, with a leading "@".
	''' The resulting command will select records that match all parameters (ie a logical "AND" will be applied).
	''' If the parameter is a string, the condition will use "LIKE", otherwise it will compare for equality.</param>
	''' <exception cref="System.ApplicationException">Thrown when any error occurs retrieving the data. 
	''' The calling code must handle this.</exception>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		' Pattern filter added to the caller's dataset. String values use LIKE and all others use
		' "=". Rows already in the dataset are kept or, where the primary key matches,
		' overwritten.
		Dim strWhere As New List(Of String)
		Dim strSQL As String

		Try

			' Build SQL statement. The column names are enclosed in square brackets in case the name contains
			' spaces or is an SQL keyword (eg "Order"). Filtering is based on the parameters passed in.
			strSQL = "SELECT [fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive] FROM [FreshStockType]"

			For Each spParam As SqlParameter In aspParams
				' Ensure Parameter named correctly. Name must begin with "@", this is good practice since it makes
				' the SQL statement clear
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' A parameter is only matched with LIKE when its Value is a String at the time of
				' the call. Setting DbType alone does not change the operator.
				If TypeOf (spParam.Value) Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(strWhere.ToArray(), " AND ")
			End If

			' Create a data adapter that contains a command that can retrieve the required records.
			' Using block ensures data adapter and connection are correctly disposed.
			Using cnConnect As New SqlConnection(Connection.PcsConnectionString)

				' Open access to the database
				cnConnect.Open()

				Using cmSelect As New SqlCommand(strSQL, cnConnect)

					' Retrieve the records
					cmSelect.CommandTimeout = 30	' Short timeout
					cmSelect.Parameters.AddRange(aspParams)
					Using daTable As New SqlDataAdapter(cmSelect)

						daTable.Fill(dsDataSet, "FreshStockType")

					End Using

				End Using

				' Close the database
				cnConnect.Close()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Pass this on to allow Crystal Reports to work correctly
			Throw

		Catch ex As Exception
			' All other exceptions - change to a general ApplicationException and pass back to calling routine
			Throw New System.ApplicationException("clsDbFreshStockType.Fill: Error retrieving data from table ""FreshStockType"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

End Class
