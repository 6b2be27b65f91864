Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductExpiry

#Region "GetDataSet"

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Returns a strongly typed data set with all records in table
	''' </summary>
	''' <param name="scConnection">SqlConnection object to use when connecting to datastore, e.g. the SqlConnection within a SqlTransaction class</param>
	''' <param name="stTransaction">SqlTransaction object to use when connecting to datastore, pass as Nothing if not used in a transaction context</param>
	''' <param name="aspParams">List of SqlParameter objects for selecting only some records</param>
	''' <returns>Strongly typed ProductExpiry dataset</returns>
	''' <remarks>
	''' The strongly type ProductExpiry data set with all records in table
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductExpiry

		' Selects every column of ProductExpiry, keeping only rows equal to every supplied
		' parameter (joined with AND). With no parameters every row is returned. It runs on the
		' caller's connection and transaction, so it sees rows written earlier in that
		' transaction.
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)
			' Define the SQL command used to select objects
			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			' Add parameters to WHERE clause if supplied
			For Each spParam In aspParams
				' Each parameter name doubles as the column name, so "@fldPackageCode" filters on
				' [fldPackageCode]. A parameter named after no column makes the query fail when it
				' runs. This check only gives a plainer message than the pattern below.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Only word characters may follow a single "@", because the name is pasted into
				' the SQL text inside brackets. A space, bracket or quote in it would change the
				' statement itself.
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				' Trim drops exactly one "@" here, since the pattern above allows no other.
				' Example: "@fldProductCode" gives "[fldProductCode] = @fldProductCode".
				aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If aList.Count > 0 Then
				' Example with two parameters: " WHERE [fldProductCode] = @fldProductCode AND
				' [fldPackageCode] = @fldPackageCode".
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Bind SqlCommand object to connection and fill strongly typed dataset
			Using cmdSql As New SqlCommand(strSQL, scConnection, stTransaction)
				' The value is in seconds. A query running longer raises a SqlException, which is
				' wrapped below.
				cmdSql.CommandTimeout = 30
				' The caller's own SqlParameter objects are attached to this command. ADO.NET
				' rejects one still held by another command's collection with ArgumentException,
				' so build new parameters for each call.
				cmdSql.Parameters.AddRange(aspParams)
				' The adapter opens the connection if it is closed and closes it again afterwards.
				' A connection that is already open, as under a transaction, is left open.
				Using adSql As New SqlDataAdapter(cmdSql)
					Dim dsDataSet As New clsDsProductExpiry
					' Rows go into the typed set's "ProductExpiry" table. When nothing matches,
					' the data set is still returned with that table empty.
					adSql.Fill(dsDataSet, "ProductExpiry")
					' Returning inside the Using blocks disposes the adapter and command
					' afterwards. The data set stays usable because Fill has already copied the
					' rows into it.
					Return dsDataSet
				End Using
			End Using

		Catch e As System.Threading.ThreadAbortException
			'Ignore this exception that arises as a result of Response.End in .aspx page
			Throw

		Catch e As Exception

			' Every other failure, including the name checks above, is rethrown as
			' ApplicationException with the original kept as InnerException, so callers catch a
			' single type.
			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & e.Message, e)

		End Try

	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Returns a strongly typed data set containing selected records sorted by strOrderBy field(s)
	''' </summary>
	''' <param name="strOrderBy">String containing the field name(s) to sort on</param>
	''' <param name="scConnection">SqlConnection object to use when connecting to datastore, e.g. the SqlConnection within a SqlTransaction class</param>
	''' <param name="stTransaction">SqlTransaction object to use when connecting to datastore, pass as Nothing if not used in a transaction context</param>
	''' <param name="aspParams">List of SqlParameter objects for selecting only some records</param>
	''' <returns>Strongly typed ProductExpiry dataset</returns>
	''' <remarks>
	''' The strongly type ProductExpiry data set with all records in table
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductExpiry

		' Same filtering as GetDataSet, with the rows then sorted by strOrderBy.
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)

			' Define the SQL command used to select objects
			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			' Add parameters to WHERE clause if supplied
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Add sort order
			ValidateOrderByClause(strOrderBy)
			' The sort clause cannot be sent as a parameter and goes into the SQL text unchanged,
			' so it is checked just before being appended. Example: "fldProductCode,
			' [fldPackageCode] DESC" passes.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Bind SqlCommand object to connection and fill strongly typed dataset
			Using cmdSql As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSql.CommandTimeout = 30
				cmdSql.Parameters.AddRange(aspParams)
				Using adSql As New SqlDataAdapter(cmdSql)
					Dim dsDataSet As New clsDsProductExpiry
					adSql.Fill(dsDataSet, "ProductExpiry")
					Return dsDataSet
				End Using
			End Using

		Catch e As System.Threading.ThreadAbortException
			'Ignore this exception that arises as a result of Response.End in .aspx page
			Throw

		Catch e As Exception

			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & e.Message, e)

		End Try

	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Returns a strongly typed data set containing selected records with varchar field using LIKE syntax
	''' </summary>
	''' <param name="scConnection">SqlConnection object to use when connecting to datastore, e.g. the SqlConnection within a SqlTransaction class</param>
	''' <param name="stTransaction">SqlTransaction object to use when connecting to datastore, pass as Nothing if not used in a transaction context</param>
	''' <param name="aspParams">List of SqlParameter objects for selecting only some records</param>
	''' <returns>Strongly typed ProductExpiry dataset</returns>
	''' <remarks>
	''' The strongly typed ProductExpiry data set with all records in table
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductExpiry

		' String-valued parameters are compared with LIKE, so the caller puts any % or _ wildcards
		' in the value itself. Other values, such as the Boolean fresh flag, still use "=". A
		' string without wildcards matches as equality would.
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)
			' Define the SQL command used to select objects
			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			' Add parameters to WHERE clause if supplied
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				' The choice rests on the runtime type of Value, not on SqlDbType. A DBNull or
				' Nothing value therefore takes the "=" branch.
				If TypeOf (spParam.Value) Is String Then
					aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Bind SqlCommand object to connection and fill strongly typed dataset
			Using cmdSql As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSql.CommandTimeout = 30
				cmdSql.Parameters.AddRange(aspParams)
				Using adSql As New SqlDataAdapter(cmdSql)
					Dim dsDataSet As New clsDsProductExpiry
					adSql.Fill(dsDataSet, "ProductExpiry")
					Return dsDataSet
				End Using
			End Using

		Catch e As System.Threading.ThreadAbortException
			'Ignore this exception that arises as a result of Response.End in .aspx page
			Throw

		Catch e As Exception

			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & e.Message, e)

		End Try

	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Returns a strongly typed data set containing selected records with varchar field using LIKE syntax sorted by strOrderBy field(s)
	''' </summary>
	''' <param name="strOrderBy">String containing the field name(s) to sort on</param>
	''' <param name="scConnection">SqlConnection object to use when connecting to datastore, e.g. the SqlConnection within a SqlTransaction class</param>
	''' <param name="stTransaction">SqlTransaction object to use when connecting to datastore, pass as Nothing if not used in a transaction context</param>
	''' <param name="aspParams">List of SqlParameter objects for selecting only some records</param>
	''' <returns>Strongly typed ProductExpiry dataset</returns>
	''' <remarks>
	''' The strongly typed ProductExpiry data set with all records in table
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductExpiry

		' Combines the LIKE filtering of GetDataSetLike with the checked sort clause of
		' GetDataSetSort.
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)
			' Define the SQL command used to select objects
			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			' Add parameters to WHERE clause if supplied
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				' A parameter whose SqlDbType is a character type but whose Value is not a String
				' still gets "=".
				If TypeOf (spParam.Value) Is String Then
					aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Add sort order
			ValidateOrderByClause(strOrderBy)
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Bind SqlCommand object to connection and fill strongly typed dataset
			Using cmdSql As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSql.CommandTimeout = 30
				cmdSql.Parameters.AddRange(aspParams)
				Using adSql As New SqlDataAdapter(cmdSql)
					Dim dsDataSet As New clsDsProductExpiry
					adSql.Fill(dsDataSet, "ProductExpiry")
					Return dsDataSet
				End Using
			End Using

		Catch e As System.Threading.ThreadAbortException
			'Ignore this exception that arises as a result of Response.End in .aspx page
			Throw

		Catch e As Exception

			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & e.Message, e)

		End Try

	End Function

#End Region

#Region "GetRecord"

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Returns a strongly typed data set containing the record matching the specified DD Primary Key.
	''' </summary>
	''' <param name="scConnection">SqlConnection object to use when connecting to datastore, e.g. the SqlConnection within a SqlTransaction class</param>
	''' <param name="stTransaction">SqlTransaction object to use when connecting to datastore, pass as Nothing if not used in a transaction context</param>
	''' <returns>Strongly typed ProductExpiry dataset</returns>
	''' <remarks>
	''' Returns a strongly typed data set containing the record matching the specified DD Primary Key.
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String) As clsDsProductExpiry

		' Looks up by exact match on all three arguments. It returns the data set with an empty
		' table when no row matches.
		Try

			Dim strSQL As String

			' Define the SQL command The select based on primary key (if specified)
			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"
			strSQL &= " WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

			' Bind SqlCommand object to connection and fill strongly typed dataset
			Using cmdSql As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSql.CommandTimeout = 30
				' A Nothing code leaves the parameter without a value, which SQL Server reports as
				' a missing parameter. The failure surfaces through the wrapper below.
				cmdSql.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				' AddWithValue sends a Boolean as bit.
				cmdSql.Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
				cmdSql.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
				Using adSql As New SqlDataAdapter(cmdSql)
					Dim dsDataSet As New clsDsProductExpiry
					adSql.Fill(dsDataSet, "ProductExpiry")
					Return dsDataSet
				End Using
			End Using

		Catch e As System.Threading.ThreadAbortException
			'Ignore this exception that arises as a result of Response.End in .aspx page
			Throw

		Catch e As Exception

			Throw New ApplicationException("clsDbProductExpiry.GetDataSet: Error retrieving data from table ""ProductExpiry"": " & e.Message, e)

		End Try

	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Returns a strongly typed data set containing the record matching the specified DD Primary Key.
	''' </summary>
	''' <param name="scConnection">SqlConnection object to use when connecting to datastore, e.g. the SqlConnection within a SqlTransaction class</param>
	''' <param name="stTransaction">SqlTransaction object to use when connecting to datastore, pass as Nothing if not used in a transaction context</param>
	''' <returns>Strongly typed ProductExpiry dataset</returns>
	''' <remarks>
	''' Returns a strongly typed data set containing the record matching the specified DD Primary Key.
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String) As clsDsProductExpiry

		' Same query and result as the three-argument GetDataSet overload; only the error text
		' differs.
		Try

			Dim strSQL As String

			' Define the SQL command The select based on primary key (if specified)
			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"
			strSQL &= " WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

			' Bind SqlCommand object to connection and fill strongly typed dataset
			Using cmdSql As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSql.CommandTimeout = 30
				cmdSql.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				cmdSql.Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
				cmdSql.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
				Using adSql As New SqlDataAdapter(cmdSql)
					Dim dsDataSet As New clsDsProductExpiry
					adSql.Fill(dsDataSet, "ProductExpiry")
					Return dsDataSet
				End Using
			End Using

		Catch e As System.Threading.ThreadAbortException
			'Ignore this exception that arises as a result of Response.End in .aspx page
			Throw

		Catch e As Exception

			Throw New ApplicationException("clsDbProductExpiry.GetRecord: Error retrieving data from table ""ProductExpiry"": " & e.Message, e)

		End Try

	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Returns a strongly typed data set containing the record(s) matching the specified parameters
	''' </summary>
	''' <param name="scConnection">SqlConnection object to use when connecting to datastore, e.g. the SqlConnection within a SqlTransaction class</param>
	''' <param name="stTransaction">SqlTransaction object to use when connecting to datastore, pass as Nothing if not used in a transaction context</param>
	''' <param name="aspParams">List of SqlParameter objects for selecting only some records</param>
	''' <returns>Strongly typed ProductExpiry dataset</returns>
	''' <remarks>
	''' Returns a strongly typed data set containing the record(s) matching the specified parameters
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductExpiry

		' Same equality filtering as GetDataSet. Despite the name it can return many rows, or
		' every row when no parameters are given.
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)
			' Define the SQL command used to select objects
			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			' Add parameters to WHERE clause if supplied
			For Each spParam In aspParams
				' The parameter name is used as the column name, as in GetDataSet.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Bind SqlCommand object to connection and fill strongly typed dataset
			Using cmdSql As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSql.CommandTimeout = 30
				cmdSql.Parameters.AddRange(aspParams)
				Using adSql As New SqlDataAdapter(cmdSql)
					Dim dsDataSet As New clsDsProductExpiry
					adSql.Fill(dsDataSet, "ProductExpiry")
					Return dsDataSet
				End Using
			End Using

		Catch e As System.Threading.ThreadAbortException
			'Ignore this exception that arises as a result of Response.End in .aspx page
			Throw

		Catch e As Exception

			Throw New ApplicationException("clsDbProductExpiry.GetRecord: Error retrieving data from table ""ProductExpiry"": " & e.Message, e)

		End Try

	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Returns a strongly typed data set containing the record(s) matching the specified parameters
	''' </summary>
	''' <param name="scConnection">SqlConnection object to use when connecting to datastore, e.g. the SqlConnection within a SqlTransaction class</param>
	''' <param name="stTransaction">SqlTransaction object to use when connecting to datastore, pass as Nothing if not used in a transaction context</param>
	''' <param name="aspParams">List of SqlParameter objects for selecting only some records</param>
	''' <returns>Strongly typed ProductExpiry dataset</returns>
	''' <remarks>
	''' Returns a strongly typed data set containing the record(s) matching the specified parameters
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductExpiry

		' String values use LIKE and all other values use "=", as in GetDataSetLike. Several rows
		' may come back.
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)
			' Define the SQL command used to select objects
			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			' Add parameters to WHERE clause if supplied
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Bind SqlCommand object to connection and fill strongly typed dataset
			Using cmdSql As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSql.CommandTimeout = 30
				cmdSql.Parameters.AddRange(aspParams)
				Using adSql As New SqlDataAdapter(cmdSql)
					Dim dsDataSet As New clsDsProductExpiry
					adSql.Fill(dsDataSet, "ProductExpiry")
					Return dsDataSet
				End Using
			End Using

		Catch e As System.Threading.ThreadAbortException
			'Ignore this exception that arises as a result of Response.End in .aspx page
			Throw

		Catch e As Exception

			Throw New ApplicationException("clsDbProductExpiry.GetRecord: Error retrieving data from table ""ProductExpiry"": " & e.Message, e)

		End Try

	End Function

#End Region

#Region "Fill"

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Loads a strongly typed dataset with the contents of the ProductExpiry table records
	''' </summary>
	''' <param name="dsDataSet"> Dataset to populate</param>
	''' <remarks>
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

		' Opens its own connection from Connection.PcsConnectionString, so it never joins a
		' transaction the caller holds. Rows are added to dsDataSet's "ProductExpiry" table, which
		' is created if the set lacks it. Filling the same set again appends rows, or refreshes
		' rows with a matching key if the table defines a primary key.
		Try

			Dim strSQL As String
			' Define the SQL command used to select objects
			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			' Create SqlConnection object and open it
			Using cnSql As New SqlConnection(Connection.PcsConnectionString)
				' The connection belongs to this method. Dispose at End Using closes it even when
				' Fill throws.
				cnSql.Open()
				' Create SqlCommand object with the SQL string and SqlConnection object
				Using cmdSql As New SqlCommand(strSQL, cnSql)
					cmdSql.CommandTimeout = 30
					' Fill the strongly typed dataset with the contents of the ProductExpiry table
					Using adSql As New SqlDataAdapter(cmdSql)
						adSql.Fill(dsDataSet, "ProductExpiry")
					End Using
				End Using
				' Close the connection
				cnSql.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			'Ignore this exception that arises as a result of Response.End in .aspx page
			Throw

		Catch e As Exception

			' Wrapping keeps a single exception type for callers, with the driver's error kept as
			' InnerException.
			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & e.Message, e)

		End Try

	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Loads a strongly typed dataset with the contents of the ProductExpiry table records, sorting output
	''' </summary>
	''' <param name="dsDataSet"> Dataset to populate</param>
	''' <param name="strOrderBy">String containing the sort order</param>
	''' <remarks>
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

		' The sort clause is checked before the connection opens, so a bad clause fails without a
		' round trip to the server.
		Try

			Dim strSQL As String
			' Define the SQL command used to select objects
			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			' Add sort order
			ValidateOrderByClause(strOrderBy)
			' Example: "fldPackageCode DESC" gives "... FROM [ProductExpiry] ORDER BY
			' fldPackageCode DESC".
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create SqlConnection object and open it
			Using cnSql As New SqlConnection(Connection.PcsConnectionString)
				cnSql.Open()
				' Create SqlCommand object with the SQL string and SqlConnection object
				Using cmdSql As New SqlCommand(strSQL, cnSql)
					cmdSql.CommandTimeout = 30
					' Fill the strongly typed dataset with the contents of the ProductExpiry table
					Using adSql As New SqlDataAdapter(cmdSql)
						adSql.Fill(dsDataSet, "ProductExpiry")
					End Using
				End Using
				' Close the connection
				cnSql.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			'Ignore this exception that arises as a result of Response.End in .aspx page
			Throw

		Catch e As Exception

			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & e.Message, e)

		End Try

	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Loads a strongly typed dataset with the contents of the ProductExpiry table records
	''' </summary>
	''' <param name="dsDataSet"> Dataset to populate</param>
	''' <param name="aspParams">List of SqlParameter objects for selecting only some records</param>
	''' <remarks>
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		' Equality filtering on its own connection. Each parameter name must match a column name,
		' as in GetDataSet.
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)
			' Define the SQL command used to select objects
			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			' Add parameters to WHERE clause if supplied
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Only word characters may follow the "@", because the name is written into the
				' SQL text as a bracketed column name.
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Create SqlConnection object and open it
			Using cnSql As New SqlConnection(Connection.PcsConnectionString)
				cnSql.Open()
				' Create SqlCommand object with the SQL string and SqlConnection object
				Using cmdSql As New SqlCommand(strSQL, cnSql)
					cmdSql.CommandTimeout = 30
					' The caller's parameter objects join this command's collection, so they
					' cannot be reused while another command holds them.
					cmdSql.Parameters.AddRange(aspParams)
					' Fill the strongly typed dataset with the contents of the ProductExpiry table
					Using adSql As New SqlDataAdapter(cmdSql)
						adSql.Fill(dsDataSet, "ProductExpiry")
					End Using
				End Using
				' Close the connection
				cnSql.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			'Ignore this exception that arises as a result of Response.End in .aspx page
			Throw

		Catch e As Exception

			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & e.Message, e)

		End Try

	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Loads a strongly typed dataset with the contents of the ProductExpiry table records, sorting output
	''' </summary>
	''' <param name="dsDataSet"> Dataset to populate</param>
	''' <param name="strOrderBy">String containing the sort order</param>
	''' <param name="aspParams">List of SqlParameter objects for selecting only some records</param>
	''' <remarks>
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		' Equality filtering plus a checked sort clause, run on its own connection.
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)
			' Define the SQL command used to select objects
			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			' Add parameters to WHERE clause if supplied
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Add sort order
			ValidateOrderByClause(strOrderBy)
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create SqlConnection object and open it
			Using cnSql As New SqlConnection(Connection.PcsConnectionString)
				cnSql.Open()
				' Create SqlCommand object with the SQL string and SqlConnection object
				Using cmdSql As New SqlCommand(strSQL, cnSql)
					cmdSql.CommandTimeout = 30
					cmdSql.Parameters.AddRange(aspParams)
					' Fill the strongly typed dataset with the contents of the ProductExpiry table
					Using adSql As New SqlDataAdapter(cmdSql)
						adSql.Fill(dsDataSet, "ProductExpiry")
					End Using
				End Using
				' Close the connection
				cnSql.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			'Ignore this exception that arises as a result of Response.End in .aspx page
			Throw

		Catch e As Exception

			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & e.Message, e)

		End Try

	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Loads a strongly typed dataset with the contents of selected ProductExpiry table records
	''' </summary>
	''' <param name="dsDataSet"> Dataset to populate</param>
	''' <param name="aspParams">List of SqlParameter objects for selecting on varchar fields with partial wildcard(s) (% or _)</param>
	''' <remarks>
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		' String values use LIKE with caller-supplied wildcards, and other values use "=". Runs on
		' its own connection.
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)
			' Define the SQL command used to select objects
			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			' Add parameters to WHERE clause if supplied
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				' A Boolean or numeric value never gets LIKE, even if the caller expected a
				' pattern match.
				If TypeOf (spParam.Value) Is String Then
					aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Create SqlConnection object and open it
			Using cnSql As New SqlConnection(Connection.PcsConnectionString)
				cnSql.Open()
				' Create SqlCommand object with the SQL string and SqlConnection object
				Using cmdSql As New SqlCommand(strSQL, cnSql)
					cmdSql.CommandTimeout = 30
					cmdSql.Parameters.AddRange(aspParams)
					' Fill the strongly typed dataset with the contents of the ProductExpiry table
					Using adSql As New SqlDataAdapter(cmdSql)
						adSql.Fill(dsDataSet, "ProductExpiry")
					End Using
				End Using
				' Close the connection
				cnSql.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			'Ignore this exception that arises as a result of Response.End in .aspx page
			Throw

		Catch e As Exception

			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & e.Message, e)

		End Try

	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Loads a strongly typed dataset with the contents of selected ProductExpiry table records, sorting output
	''' </summary>
	''' <param name="dsDataSet"> Dataset to populate</param>
	''' <param name="strOrderBy">String containing the sort order</param>
	''' <param name="aspParams">List of SqlParameter objects for selecting on varchar fields with partial wildcard(s) (% or _)</param>
	''' <remarks>
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

		' LIKE filtering plus a checked sort clause, run on its own connection.
		Try

			Dim strSQL As String
			Dim spParam As SqlParameter
			Dim aList As List(Of String) = New List(Of String)
			' Define the SQL command used to select objects
			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			' Add parameters to WHERE clause if supplied
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)
				If TypeOf (spParam.Value) Is String Then
					aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If aList.Count > 0 Then
				strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			End If

			' Add sort order
			ValidateOrderByClause(strOrderBy)
			' The sort is appended after the WHERE clause and only once the clause has passed the
			' check above.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Create SqlConnection object and open it
			Using cnSql As New SqlConnection(Connection.PcsConnectionString)
				cnSql.Open()
				' Create SqlCommand object with the SQL string and SqlConnection object
				Using cmdSql As New SqlCommand(strSQL, cnSql)
					cmdSql.CommandTimeout = 30
					cmdSql.Parameters.AddRange(aspParams)
					' Fill the strongly typed dataset with the contents of the ProductExpiry table
					Using adSql As New SqlDataAdapter(cmdSql)
						adSql.Fill(dsDataSet, "ProductExpiry")
					End Using
				End Using
				' Close the connection
				cnSql.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			'Ignore this exception that arises as a result of Response.End in .aspx page
			Throw

		Catch e As Exception

			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & e.Message, e)

		End Try

	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Fills a dataset with a specific ProductExpiry table record 
	''' </summary>
	''' <param name="dsDataSet">Dataset containing a strongly typed ProductExpiry dataset into which the record(s) are placed</param>
	''' <remarks>
	''' Fills a dataset with the record matching the PK parameters
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String)

		' Exact match on all three arguments, on its own connection. A set that already holds the
		' row gains a duplicate unless its table defines a primary key.
		Try

			Dim strSQL As String

			' Define the SQL command - selecting on PK fields
			strSQL = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"
			strSQL &= " WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

			' Create SqlConnection object and open it
			Using cnSql As New SqlConnection(Connection.PcsConnectionString)
				cnSql.Open()
				' Create SqlCommand object with the SQL string and SqlConnection object
				Using cmdSql As New SqlCommand(strSQL, cnSql)
					cmdSql.CommandTimeout = 30
					' A Nothing code is not sent as NULL. The server reports a missing parameter,
					' and that error is wrapped below.
					cmdSql.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
					cmdSql.Parameters.AddWithValue("@fldProductFresh", blnfldProductFresh)
					cmdSql.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
					' Fill the strongly typed dataset with the contents of the ProductExpiry table
					Using adSql As New SqlDataAdapter(cmdSql)
						adSql.Fill(dsDataSet, "ProductExpiry")
					End Using
				End Using
				' Close the connection
				cnSql.Close()
			End Using

		Catch e As System.Threading.ThreadAbortException
			'Ignore this exception that arises as a result of Response.End in .aspx page
			Throw

		Catch e As Exception

			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & e.Message, e)

		End Try

	End Sub

#End Region

	' Accepts only sort clauses made of (optionally bracketed or qualified) column names, each with an optional ASC or DESC
	Private Shared Sub ValidateOrderByClause(ByVal strOrderBy As String)
		If strOrderBy Is Nothing Then Exit Sub
		' Each comma-separated term is checked on its own. An empty string or a trailing comma
		' gives an empty term, which the pattern rejects.
		For Each strTerm As String In strOrderBy.Split(","c)
			' A term is a plain or bracketed name, optionally followed by a dot and a second name,
			' then an optional ASC or DESC in any case. "p.[fldProductCode] desc" passes. A
			' semicolon, parenthesis, quote, or space inside a name fails, so the clause cannot
			' carry further SQL.
			If Not Regex.IsMatch(strTerm, "^\s*(\[\w+\]|\w+)(\.(\[\w+\]|\w+))?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
				' The calling method's handler wraps this exception again, adding its own prefix
				' to the message.
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If
		Next
	End Sub

End Class
