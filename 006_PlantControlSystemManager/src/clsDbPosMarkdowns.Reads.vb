' Reads rows of the PosMarkdowns table into a typed table (clsDtPosMarkdowns) or a typed DataSet
' (clsDsPosMarkdowns) through shared functions that each open their own connection from
' modGlobals.Connection.PcsConnectionString. Every function selects the same five columns. Each
' then narrows the rows either by one POSMarkdownID or by a WHERE clause built from
' caller-supplied SqlParameters, whose names double as column names. The Like variants compare
' string-valued parameters with LIKE instead of =. The Sort variants append an ORDER BY term
' obtained from OrderByTerm(strOrderBy). Failures other than thread aborts are rethrown as
' ApplicationException with the original as the inner exception.
Partial Friend NotInheritable Class clsDbPosMarkdowns

#Region "User Methods"

#Region "Returning Data.Data.DataTable"

	Friend Shared Function GetDataTable(
	 ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) _
	 As clsDbPosMarkdowns.clsDtPosMarkdowns

		' Everything, including the name check below, runs inside this Try. A bad parameter name
		' therefore reaches the caller as the inner exception of the ApplicationException raised
		' by the final Catch, with both messages concatenated.
		Try
			'
			' Build the query
			'
		 Dim strSQL As String _
			 = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " _
			 & "FROM [PosMarkdowns]"
			'
			' Add parameters to SQL
			'
			Dim aspParam As System.Data.SqlClient.SqlParameter
			' Predicates are collected separately from strSQL so the WHERE keyword is added only
			' when at least one predicate exists.
			Dim asParamClauses As New System.Collections.Generic.List(Of String)
			' A For Each over an empty ParamArray runs zero times. Passing Nothing explicitly,
			' instead of omitting the arguments, makes this loop throw, and the Catch below wraps
			' that error.
			For Each aspParam In aspParams
				' The '@' prefix is required because the same name serves both as the SQL
				' placeholder and, once stripped, as the bracketed column name. Without the prefix
				' the placeholder would not match the bound parameter.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Trim removes '@' from both ends, so '@POSMarkdownName' becomes the column
				' [POSMarkdownName]. The parameter name must therefore be a real column of
				' PosMarkdowns, or SQL Server rejects the statement. Only the name enters the SQL
				' text; the value travels as a bound parameter.
				asParamClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
			Next aspParam
			If asParamClauses.Count > 0 Then
				' Joining with ' AND ' means every condition must hold; this overload has no way
				' to express OR between parameters.
				strSQL &= " WHERE " & Join(asParamClauses.ToArray(), " AND ")
			End If

			'
			' Execute the query
			'
		Using cn As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
			' The Using block releases the connection even when Fill throws, so no path leaves it
			' open.
			cn.Open()
			Using cm As New System.Data.SqlClient.SqlCommand(strSQL, cn)
				' Each command gets thirty seconds. A slower query raises a timeout, which the
				' Catch below wraps like any other failure.
				cm.CommandTimeout = 30
				' The placeholders in strSQL were built from these same names, so each added
				' parameter has a matching placeholder and each placeholder has a value.
				cm.Parameters.AddRange(aspParams)

				Using da As New System.Data.SqlClient.SqlDataAdapter(cm)
					' Assigning to the function name sets the return value before filling. If Fill
					' throws, control leaves through the Catch and this partly filled table is
					' never returned.
					GetDataTable = New clsDbPosMarkdowns.clsDtPosMarkdowns
					' Fill adds one row per matching record. When nothing matches, the table is
					' left empty rather than returning Nothing.
					da.Fill(GetDataTable)
				End Using
			End Using
			' The connection is closed explicitly here. On the exception path this line is skipped
			' and End Using releases the connection instead.
			cn.Close()
		End Using

		Catch exThread As System.Threading.ThreadAbortException
			' Thread aborts are rethrown unchanged so the general handler below does not disguise
			' them as data errors.
			Throw
		Catch ex As Exception
			' Any other failure is wrapped with the original as InnerException: connection errors,
			' SQL errors, timeouts or the name check. Callers catch ApplicationException and can
			' still inspect the SqlException underneath.
			Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Filters the same way as GetDataTable, then sorts. strOrderBy is inserted into the SQL text
	''' exactly as given, so it must be a valid ORDER BY list for this table, such as
	''' "[POSMarkdownName] DESC". An empty string leaves the rows unsorted.
	''' </summary>
	Friend Shared Function GetDataTableSort(
		ByVal strOrderBy As String, _
	 ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) _
	 As clsDbPosMarkdowns.clsDtPosMarkdowns

		' The WHERE clause is built exactly as in GetDataTable, and the ORDER BY is appended
		' afterwards. This order matters because SQL requires ORDER BY to come after WHERE.
		Try

			'
			' Build the query
			'
			Dim strSQL As String _
				= "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " _
				& "FROM [PosMarkdowns]"
			'
			' Add parameters to SQL
			'
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim asParamClauses As New System.Collections.Generic.List(Of String)
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				asParamClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
			Next aspParam
			If asParamClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(asParamClauses.ToArray(), " AND ")
			End If
			' The result of OrderByTerm is concatenated into the statement rather than bound as a
			' parameter, because SQL Server cannot take column names in ORDER BY from parameter
			' values.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			'
			' Execute the query
			'
		Using cn As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
			cn.Open()
			Using cm As New System.Data.SqlClient.SqlCommand(strSQL, cn)
				cm.CommandTimeout = 30
				cm.Parameters.AddRange(aspParams)

				Using da As New System.Data.SqlClient.SqlDataAdapter(cm)
					GetDataTableSort = New clsDbPosMarkdowns.clsDtPosMarkdowns
					' Sorting is done by the server, so the row order in the returned table
					' follows the ORDER BY; no sort is set on the table itself.
					da.Fill(GetDataTableSort)
				End Using
			End Using
			cn.Close()
		End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
		End Try

	End Function

	Friend Shared Function GetDataTableLike(
	 ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) _
	 As clsDbPosMarkdowns.clsDtPosMarkdowns

		Try
			'
			' Build the query
			'
		 Dim strSQL As String _
		  = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " _
		  & "FROM [PosMarkdowns]"
			'
			' Add parameters to SQL
			'
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim asParamClauses As New System.Collections.Generic.List(Of String)
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' The test looks at the runtime type of Value, not the parameter's SqlDbType. A
				' String value therefore takes LIKE even against a numeric column. A DBNull or
				' Nothing value is not a String, so it falls through to =.
				If TypeOf aspParam.Value Is String Then
					asParamClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					' Under SQL Server's default ANSI_NULLS behaviour, = with a DBNull value is
					' never true, so a null filter returns no rows instead of the rows that hold
					' NULL.
					asParamClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next aspParam
			If asParamClauses.Count > 0 Then
				' Mixed clauses join the same way. A string @POSMarkdownName and a Boolean
				' @POSMarkdownEnabled give WHERE [POSMarkdownName] LIKE @POSMarkdownName AND
				' [POSMarkdownEnabled] = @POSMarkdownEnabled.
				strSQL &= " WHERE " & Join(asParamClauses.ToArray(), " AND ")
			End If

			'
			' Execute the query
			'
		Using cn As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
			cn.Open()
			Using cm As New System.Data.SqlClient.SqlCommand(strSQL, cn)
				cm.CommandTimeout = 30
				cm.Parameters.AddRange(aspParams)

				Using da As New System.Data.SqlClient.SqlDataAdapter(cm)
					GetDataTableLike = New clsDbPosMarkdowns.clsDtPosMarkdowns
					da.Fill(GetDataTableLike)
				End Using
			End Using
			cn.Close()
		End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Combines the LIKE matching of GetDataTableLike with the ORDER BY of GetDataTableSort. The
	''' sort argument comes first because a ParamArray must be the last parameter.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(
		ByVal strOrderBy As String, _
	 ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) _
	 As clsDbPosMarkdowns.clsDtPosMarkdowns

		Try

			'
			' Build the query
			'
			Dim strSQL As String _
				= "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " _
				& "FROM [PosMarkdowns]"
			'
			' Add parameters to SQL
			'
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim asParamClauses As New System.Collections.Generic.List(Of String)
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				If TypeOf aspParam.Value Is String Then
					asParamClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					asParamClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next aspParam
			If asParamClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(asParamClauses.ToArray(), " AND ")
			End If
			' The ORDER BY is appended only after the WHERE clause is complete. With no
			' parameters, the statement becomes the plain SELECT followed by ORDER BY, which sorts
			' the whole table.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			'
			' Execute the query
			'
		Using cn As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
			cn.Open()
			Using cm As New System.Data.SqlClient.SqlCommand(strSQL, cn)
				cm.CommandTimeout = 30
				cm.Parameters.AddRange(aspParams)

				Using da As New System.Data.SqlClient.SqlDataAdapter(cm)
					GetDataTableLikeSort = New clsDbPosMarkdowns.clsDtPosMarkdowns
					da.Fill(GetDataTableLikeSort)
				End Using
			End Using
			cn.Close()
		End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Reads the rows whose POSMarkdownID equals the given Integer, using a fixed WHERE clause
	''' instead of the parameter loop. An ID with no matching row yields an empty table.
	''' </summary>
	Friend Shared Function GetDataTable( _
	 ByVal intPOSMarkdownID As Integer) _
	 As clsDbPosMarkdowns.clsDtPosMarkdowns

		Try
			'
			' Build the query
			'
		Dim strSQL As String _
		 = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " _
		 & "FROM [PosMarkdowns] " _
		 & "WHERE [POSMarkdownID] = @POSMarkdownID"

			'
			' Execute the query
			'
		Using cn As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
			cn.Open()
			Using cm As New System.Data.SqlClient.SqlCommand(strSQL, cn)
				cm.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Integer argument. The name must match
				' the @POSMarkdownID placeholder in strSQL exactly.
				cm.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)

				Using da As New System.Data.SqlClient.SqlDataAdapter(cm)
					GetDataTable = New clsDbPosMarkdowns.clsDtPosMarkdowns
					da.Fill(GetDataTable)
				End Using
			End Using
			cn.Close()
		End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Applies the same ID filter as the Integer GetDataTable, then adds an ORDER BY. A call such
	''' as GetDataTableSort("[POSMarkdownName]", 5) binds here rather than to the ParamArray
	''' overload, because an Integer cannot convert to SqlParameter.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal intPOSMarkdownID As Integer) _
	 As clsDbPosMarkdowns.clsDtPosMarkdowns

		Try
			'
			' Build the query
			'
			Dim strSQL As String _
			 = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " _
			 & "FROM [PosMarkdowns] " _
			 & "WHERE [POSMarkdownID] = @POSMarkdownID " _
			 & "ORDER BY " & OrderByTerm(strOrderBy)

			'
			' Execute the query
			'
		Using cn As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
			cn.Open()
			Using cm As New System.Data.SqlClient.SqlCommand(strSQL, cn)
				cm.CommandTimeout = 30
				cm.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)

				Using da As New System.Data.SqlClient.SqlDataAdapter(cm)
					GetDataTableSort = New clsDbPosMarkdowns.clsDtPosMarkdowns
					da.Fill(GetDataTableSort)
				End Using
			End Using
			cn.Close()
		End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdowns.GetDataTable: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
		End Try

	End Function

#End Region ' "Returning Data.Data.DataTable"

#Region "Returning Data.DataSet"

	''' <summary>
	''' Fills a typed DataSet with every row of PosMarkdowns. GetDataSet() with no arguments binds
	''' here, ahead of the ParamArray overload, because Visual Basic prefers a candidate that needs
	''' no ParamArray expansion.
	''' </summary>
	Friend Shared Function GetDataSet() As clsDsPosMarkdowns

		Try
			'
			' Build the query
			'
		Dim strSQL As String _
		 = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " _
		 & "FROM [PosMarkdowns]"

			'
			' Execute the query
			'
		Using cn As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
			cn.Open()
			Using cm As New System.Data.SqlClient.SqlCommand(strSQL, cn)
				cm.CommandTimeout = 30

				Using da As New System.Data.SqlClient.SqlDataAdapter(cm)
					GetDataSet = New clsDsPosMarkdowns
					' The table name argument routes the rows into the DataSet's PosMarkdowns
					' table. Without it, Fill would put them in a new table named Table.
					da.Fill(GetDataSet, "PosMarkdowns")
				End Using
			End Using
			cn.Close()
		End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns all rows, sorted. A call with a single String argument binds here, so no WHERE
	''' clause is built.
	''' </summary>
	Friend Shared Function GetDataSetSort( _
		ByVal strOrderBy As String) As clsDsPosMarkdowns

		Try
			'
			' Build the query
			'
		Dim strSQL As String _
		 = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " _
		 & "FROM [PosMarkdowns] " _
		 & "ORDER BY " & OrderByTerm(strOrderBy)

			'
			' Execute the query
			'
		Using cn As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
			cn.Open()
			Using cm As New System.Data.SqlClient.SqlCommand(strSQL, cn)
				cm.CommandTimeout = 30

				Using da As New System.Data.SqlClient.SqlDataAdapter(cm)
					GetDataSetSort = New clsDsPosMarkdowns
					da.Fill(GetDataSetSort, "PosMarkdowns")
				End Using
			End Using
			cn.Close()
		End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' DataSet counterpart of the ParamArray GetDataTable: it applies the same name checks and =
	''' predicates, but the result is the PosMarkdowns table inside a new clsDsPosMarkdowns.
	''' </summary>
	Friend Shared Function GetDataSet( _
	 ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) _
	 As clsDsPosMarkdowns

		Try
			'
			' Build the query
			'
		 Dim strSQL As String _
			 = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " _
			 & "FROM [PosMarkdowns]"
			'
			' Add parameters to SQL
			'
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim asParamClauses As New System.Collections.Generic.List(Of String)
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				asParamClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
			Next aspParam
			If asParamClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(asParamClauses.ToArray(), " AND ")
			End If

			'
			' Execute the query
			'
		Using cn As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
			cn.Open()
			Using cm As New System.Data.SqlClient.SqlCommand(strSQL, cn)
				cm.CommandTimeout = 30
				cm.Parameters.AddRange(aspParams)

				Using da As New System.Data.SqlClient.SqlDataAdapter(cm)
					GetDataSet = New clsDsPosMarkdowns
					da.Fill(GetDataSet, "PosMarkdowns")
				End Using
			End Using
			cn.Close()
		End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Builds the equality filter from the parameters, then the ORDER BY from OrderByTerm, and
	''' fills the result into a new clsDsPosMarkdowns.
	''' </summary>
	Friend Shared Function GetDataSetSort(
		ByVal strOrderBy As String, _
	 ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) _
	 As clsDsPosMarkdowns

		Try
			'
			' Build the query
			'
			Dim strSQL As String _
				= "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " _
				& "FROM [PosMarkdowns]"
			'
			' Add parameters to SQL
			'
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim asParamClauses As New System.Collections.Generic.List(Of String)
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				asParamClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
			Next aspParam
			If asParamClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(asParamClauses.ToArray(), " AND ")
			End If
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			'
			' Execute the query
			'
		Using cn As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
			cn.Open()
			Using cm As New System.Data.SqlClient.SqlCommand(strSQL, cn)
				cm.CommandTimeout = 30
				cm.Parameters.AddRange(aspParams)

				Using da As New System.Data.SqlClient.SqlDataAdapter(cm)
					GetDataSetSort = New clsDsPosMarkdowns
					da.Fill(GetDataSetSort, "PosMarkdowns")
				End Using
			End Using
			cn.Close()
		End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' DataSet form of GetDataTableLike: string values use LIKE with wildcards supplied by the
	''' caller, and other values use =.
	''' </summary>
	Friend Shared Function GetDataSetLike(
	 ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) _
	 As clsDsPosMarkdowns

		Try
			'
			' Build the query
			'
		 Dim strSQL As String _
		  = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " _
		  & "FROM [PosMarkdowns]"
			'
			' Add parameters to SQL
			'
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim asParamClauses As New System.Collections.Generic.List(Of String)
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' A string value of '%' matches every non-NULL value of that column, because LIKE
				' never matches NULL.
				If TypeOf aspParam.Value Is String Then
					asParamClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					asParamClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next aspParam
			If asParamClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(asParamClauses.ToArray(), " AND ")
			End If

			'
			' Execute the query
			'
		Using cn As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
			cn.Open()
			Using cm As New System.Data.SqlClient.SqlCommand(strSQL, cn)
				cm.CommandTimeout = 30
				cm.Parameters.AddRange(aspParams)

				Using da As New System.Data.SqlClient.SqlDataAdapter(cm)
					GetDataSetLike = New clsDsPosMarkdowns
					da.Fill(GetDataSetLike, "PosMarkdowns")
				End Using
			End Using
			cn.Close()
		End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' DataSet form of GetDataTableLikeSort. Each call builds a fresh DataSet, so rows from earlier
	''' calls are never merged into it.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(
		ByVal strOrderBy As String, _
	 ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) _
	 As clsDsPosMarkdowns

		Try
			'
			' Build the query
			'
			Dim strSQL As String _
				= "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " _
				& "FROM [PosMarkdowns]"
			'
			' Add parameters to SQL
			'
			Dim aspParam As System.Data.SqlClient.SqlParameter
			Dim asParamClauses As New System.Collections.Generic.List(Of String)
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				If TypeOf aspParam.Value Is String Then
					asParamClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					asParamClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next aspParam
			If asParamClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(asParamClauses.ToArray(), " AND ")
			End If
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			'
			' Execute the query
			'
		Using cn As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
			cn.Open()
			Using cm As New System.Data.SqlClient.SqlCommand(strSQL, cn)
				cm.CommandTimeout = 30
				cm.Parameters.AddRange(aspParams)

				Using da As New System.Data.SqlClient.SqlDataAdapter(cm)
					GetDataSetLikeSort = New clsDsPosMarkdowns
					da.Fill(GetDataSetLikeSort, "PosMarkdowns")
				End Using
			End Using
			cn.Close()
		End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Reads the rows for one POSMarkdownID into a new DataSet. The query and fill match GetRecord
	''' below.
	''' </summary>
	Friend Shared Function GetDataSet(
	 ByVal intPOSMarkdownID As Integer) As clsDsPosMarkdowns

		Try
			'
			' Build the query
			'
		Dim strSQL As String _
		 = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " _
		 & "FROM [PosMarkdowns] " _
		 & "WHERE [POSMarkdownID] = @POSMarkdownID"

			'
			' Execute the query
			'
		Using cn As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
			cn.Open()
			Using cm As New System.Data.SqlClient.SqlCommand(strSQL, cn)
				cm.CommandTimeout = 30
				cm.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)

				Using da As New System.Data.SqlClient.SqlDataAdapter(cm)
					GetDataSet = New clsDsPosMarkdowns
					da.Fill(GetDataSet, "PosMarkdowns")
				End Using
			End Using
			cn.Close()
		End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Filters by ID, adds an ORDER BY and returns a DataSet. This overload is chosen when the
	''' arguments are a String followed by an Integer.
	''' </summary>
	Friend Shared Function GetDataSetSort( _
		ByVal strOrderBy As String, _
		ByVal intPOSMarkdownID As Integer) As clsDsPosMarkdowns

		Try
			'
			' Build the query
			'
		Dim strSQL As String _
		 = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " _
		 & "FROM [PosMarkdowns] " _
		 & "WHERE [POSMarkdownID] = @POSMarkdownID " _
		 & "ORDER BY " & OrderByTerm(strOrderBy)

			'
			' Execute the query
			'
		Using cn As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
			cn.Open()
			Using cm As New System.Data.SqlClient.SqlCommand(strSQL, cn)
				cm.CommandTimeout = 30
				' After an equality filter on one ID, the sort changes row order only if several
				' rows share that ID.
				cm.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)

				Using da As New System.Data.SqlClient.SqlDataAdapter(cm)
					GetDataSetSort = New clsDsPosMarkdowns
					da.Fill(GetDataSetSort, "PosMarkdowns")
				End Using
			End Using
			cn.Close()
		End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdowns.GetDataSet: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Builds the same query and fill as GetDataSet(Integer) and differs only in the name given in
	''' its error message. An unknown ID gives a DataSet whose PosMarkdowns table has no rows,
	''' rather than Nothing.
	''' </summary>
	Friend Shared Function GetRecord( _
	 ByVal intPOSMarkdownID As Integer) As clsDsPosMarkdowns

		Try
			'
			' Build the query
			'
		Dim strSQL As String _
		 = "SELECT [POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled] " _
		 & "FROM [PosMarkdowns] " _
		 & "WHERE [POSMarkdownID] = @POSMarkdownID"

			'
			' Execute the query
			'
		Using cn As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
			cn.Open()
			Using cm As New System.Data.SqlClient.SqlCommand(strSQL, cn)
				cm.CommandTimeout = 30
				cm.Parameters.AddWithValue("@POSMarkdownID", intPOSMarkdownID)

				Using da As New System.Data.SqlClient.SqlDataAdapter(cm)
					GetRecord = New clsDsPosMarkdowns
					da.Fill(GetRecord, "PosMarkdowns")
				End Using
			End Using
			cn.Close()
		End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosMarkdowns.GetRecord: Error retrieving data from table ""PosMarkdowns"": " & ex.Message, ex)
		End Try

	End Function

#End Region ' "Returning Data.DataSet"

#End Region ' "User Methods"

End Class
