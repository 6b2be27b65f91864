Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsRalbetoDbThisOrder

#Region "FILL functions"

	'----------
	'FillLike()
	'-Fills a dataset with SELECT results from database.
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		' Runs on a new connection. String parameters match with LIKE, others with "=", and there
		' is no sort.
		Try
			Dim aspParam As SqlParameter
			Dim saWhere As List(Of String) 'Fields and parameter names for WHERE clause
			Dim strSql As String 'Sql statement

			'Fields
			strSql = _
			 "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			'Initialize list of WHERE clause expressions
			saWhere = New List(Of String)

			'Add an equality expression for each parameter
			For Each aspParam In aspParams
				' The column name is the parameter name with '@' trimmed from both ends, so each
				' name must be "@" plus a column of ThisOrder. For example, "@wqty" filters
				' [wqty]. Without the leading '@' the clause would not refer to the parameter at
				' all.
				If Not aspParam.ParameterName.StartsWith("@") Then
					' This is raised inside the Try, so callers receive it wrapped by the catch
					' below with the table error text in front.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				ElseIf TypeOf aspParam.Value Is String Then
					' A String value is matched with LIKE, so the caller supplies any wildcards.
					' For example, @plucodes = "12%" adds "[plucodes] LIKE @plucodes" and loads
					' every row whose codes start with 12. A value with no wildcard acts as an
					' exact match.
					saWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					' Any non-String value, including DBNull, is compared with "=" instead.
					saWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			'Add WHERE clause to sql statement
			If saWhere.Count > 0 Then
				' Conditions are joined with AND, so a row must match every parameter. With no
				' parameters there is no WHERE and the whole table is loaded.
				strSql &= " WHERE " & Join(saWhere.ToArray, " AND ")
			End If

			'Execute query
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString) 'New connection
				' This overload owns its connection: it opens a new one, and the Using block
				' closes it even when the query fails.
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					' The timeout is in seconds. A longer query raises a SqlException, which
					' reaches the caller wrapped in the ApplicationException below.
					scCommand.CommandTimeout = 15
					' A SqlParameter can belong to only one command's parameter collection, so
					' callers pass new parameter objects on each call rather than reusing ones
					' from an earlier call.
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						' Rows go into a table named "ThisOrder", created if absent. If the
						' dataset already holds it, rows are added, or updated by primary key when
						' one is defined, so clear it first for a fresh load.
						sdaAdapter.Fill(dsDataSet, "ThisOrder")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so it is not reported as a data error.
			Throw
		Catch ex As Exception
			' Every other failure comes out as one ApplicationException with the original as
			' InnerException. That includes the parameter name check, timeouts and SQL errors. The
			' message says Fill for every overload, so the stack trace shows which one failed.
			Throw New ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

	End Sub 'FillLike +1 OverLoad

	'----------
	'FillLikeSort()
	'-Fills a dataset with SELECT results from database.
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		' Same as FillLike on a new connection, with strOrderBy appended after the filter.
		Try
			Dim aspParam As SqlParameter
			Dim saWhere As List(Of String) 'Fields and parameter names for WHERE clause
			Dim strSql As String 'Sql statement

			'Fields
			strSql = _
			 "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			'Initialize list of WHERE clause expressions
			saWhere = New List(Of String)

			'Add an equality expression for each parameter
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				ElseIf TypeOf aspParam.Value Is String Then
					saWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					saWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			'Add WHERE clause to sql statement
			If saWhere.Count > 0 Then
				' The WHERE clause must be in place before ORDER BY is appended next.
				strSql &= " WHERE " & Join(saWhere.ToArray, " AND ")
			End If

			'Add Order By
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Execute query
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString) 'New connection
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						sdaAdapter.Fill(dsDataSet, "ThisOrder")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

	End Sub 'FillLikeSort +1 OverLoad

	'----------
	'Fill()
	'-Fills a dataset with SELECT results from database.
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
		' Loads every row of ThisOrder on the caller's connection, with no filter or sort.
		Try
			Dim strSql As String 'Sql statement

			'Fields
			strSql = _
			 "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			'Execute query
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 15
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					' The connection belongs to the caller and is never closed here. If it is
					' passed closed, the adapter opens it for the fill and closes it again. An
					' open connection stays open.
					sdaAdapter.Fill(dsDataSet, "ThisOrder")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

	End Sub 'Fill +2 OverLoads

	'----------
	'FillSort()
	'-Fills a dataset with SELECT results from database.
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
		' Loads every row on the caller's connection, sorted by strOrderBy.
		Try
			' There is no WHERE clause here, so strOrderBy follows FROM directly.
			Dim strSql As String 'Sql statement

			'Fields
			strSql = _
			 "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder] ORDER BY " & OrderByTerm(strOrderBy)

			'Execute query
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 15
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "ThisOrder")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

	End Sub 'FillSort +1 OverLoad

	'----------
	'Fill()
	'-Fills a dataset with SELECT results from database.
	'-Derived from base Fill() function with addition of WHERE clauses.
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Exact-match filter on the caller's connection, without a transaction.
		Try
			Dim aspParam As SqlParameter
			Dim saWhere As List(Of String) 'Fields and parameter names for WHERE clause
			Dim strSql As String 'Sql statement

			'Fields
			strSql = _
			 "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			'Initialize list of WHERE clause expressions
			saWhere = New List(Of String)

			'Add an equality expression for each parameter
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				Else
					' Unlike FillLike, a String value is compared with "=" here too, so % and _ in
					' it are matched as plain characters.
					saWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			'Add WHERE clause to sql statement
			If saWhere.Count > 0 Then
				strSql &= " WHERE " & Join(saWhere.ToArray, " AND ")
			End If

			'Execute query
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "ThisOrder")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

	End Sub 'Fill +2 OverLoads

	'----------
	'FillSort()
	'-Fills a dataset with SELECT results from database.
	'-Derived from base Fill() function with addition of WHERE clauses.
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Exact-match filter plus sort on the caller's connection, without a transaction.
		Try
			Dim aspParam As SqlParameter
			Dim saWhere As List(Of String) 'Fields and parameter names for WHERE clause
			Dim strSql As String 'Sql statement

			'Fields
			strSql = _
			 "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			'Initialize list of WHERE clause expressions
			saWhere = New List(Of String)

			'Add an equality expression for each parameter
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				Else
					' As in Fill, every value, String or not, is compared with "=".
					saWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			'Add WHERE clause to sql statement
			If saWhere.Count > 0 Then
				strSql &= " WHERE " & Join(saWhere.ToArray, " AND ")
			End If

			'Add Order By
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Execute query
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "ThisOrder")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

	End Sub 'FillSort +1 OverLoad

	'----------
	'FillLike()
	'-Fills a dataset with SELECT results from database.
	'-Derived from base Fill() function with addition of "like" instead of "=" comparison.
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' LIKE for String values, "=" for others, on the caller's connection without a
		' transaction.
		Try
			Dim aspParam As SqlParameter
			Dim saWhere As List(Of String) 'Fields and parameter names for WHERE clause
			Dim strSql As String 'Sql statement

			'Fields
			strSql = _
			 "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			'Initialize list of WHERE clause expressions
			saWhere = New List(Of String)

			'Add an equality expression for each parameter
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				ElseIf TypeOf aspParam.Value Is String Then
					' Same rule as the other FillLike: the caller's wildcards decide how wide the
					' match is.
					saWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					saWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			'Add WHERE clause to sql statement
			If saWhere.Count > 0 Then
				strSql &= " WHERE " & Join(saWhere.ToArray, " AND ")
			End If

			'Execute query
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "ThisOrder")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

	End Sub 'FillLike +1 OverLoad

	'----------
	'FillLikeSort()
	'-Fills a dataset with SELECT results from database.
	'-Derived from base Fill() function with addition of "like" instead of "=" comparison.
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' LIKE filter plus sort on the caller's connection, without a transaction.
		Try
			Dim aspParam As SqlParameter
			Dim saWhere As List(Of String) 'Fields and parameter names for WHERE clause
			Dim strSql As String 'Sql statement

			'Fields
			strSql = _
			 "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			'Initialize list of WHERE clause expressions
			saWhere = New List(Of String)

			'Add an equality expression for each parameter
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				ElseIf TypeOf aspParam.Value Is String Then
					' String values use LIKE here, and the sort is applied after the filter.
					saWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					saWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			'Add WHERE clause to sql statement
			If saWhere.Count > 0 Then
				strSql &= " WHERE " & Join(saWhere.ToArray, " AND ")
			End If

			'Add Order By
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Execute query
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "ThisOrder")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

	End Sub 'FillLikeSort +1 OverLoad

	'----------
	'Fill()
	'-Fills a dataset with SELECT results from database.
	'-Derived from base Fill() function with addition of transaction.
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		' Loads every row inside the caller's transaction, with no filter or sort.
		Try
			Dim strSql As String 'Sql statement

			'Fields
			strSql = _
			 "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			'Execute query
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				' The command carries stTransaction, which must belong to scConnection. A
				' connection with a pending local transaction refuses commands without it, so
				' callers inside a transaction use these overloads.
				scCommand.CommandTimeout = 15
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "ThisOrder")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

	End Sub 'Fill +2 OverLoads

	'----------
	'FillSort()
	'-Fills a dataset with SELECT results from database.
	'-Derived from base Fill() function with addition of transaction.
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try
			Dim strSql As String 'Sql statement

			'Fields
			strSql = _
			 "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder] ORDER BY " & OrderByTerm(strOrderBy)

			'Execute query
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "ThisOrder")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

	End Sub 'FillSort +1 OverLoad

	'----------
	'Fill()
	'-Fills a dataset with SELECT results from database.
	'-Derived from base Fill() function with addition of WHERE clauses.
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' Exact-match filter inside the caller's transaction.
		Try
			Dim aspParam As SqlParameter
			Dim saWhere As List(Of String) 'Fields and parameter names for WHERE clause
			Dim strSql As String 'Sql statement

			'Fields
			strSql = _
			 "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			'Initialize list of WHERE clause expressions
			saWhere = New List(Of String)

			'Add an equality expression for each parameter
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				Else
					' String values use "=" here as well; no overload combines a transaction with
					' LIKE.
					saWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			'Add WHERE clause to sql statement
			If saWhere.Count > 0 Then
				strSql &= " WHERE " & Join(saWhere.ToArray, " AND ")
			End If

			'Execute query
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				' These parameter objects stay attached to this command, so the caller does not
				' reuse them in another call.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "ThisOrder")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

	End Sub 'Fill +2 OverLoads

	'----------
	'FillSort()
	'-Fills a dataset with SELECT results from database.
	'-Derived from base Fill() function with addition of WHERE clauses.
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' Exact-match filter plus sort inside the caller's transaction.
		Try
			Dim aspParam As SqlParameter
			Dim saWhere As List(Of String) 'Fields and parameter names for WHERE clause
			Dim strSql As String 'Sql statement

			'Fields
			strSql = _
			 "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			'Initialize list of WHERE clause expressions
			saWhere = New List(Of String)

			'Add an equality expression for each parameter
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				Else
					saWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			'Add WHERE clause to sql statement
			If saWhere.Count > 0 Then
				strSql &= " WHERE " & Join(saWhere.ToArray, " AND ")
			End If

			'Add Order By
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			'Execute query
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				' The command already carries stTransaction, so the timeout and the fill both run
				' inside the caller's transaction.
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "ThisOrder")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.Fill: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

	End Sub 'FillSort +1 OverLoad

#End Region

End Class 'clsRalbetoDbThisOrder
