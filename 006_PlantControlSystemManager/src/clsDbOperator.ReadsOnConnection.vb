Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOperator


#Region " Methods "

	''' <summary>
	''' Retrieve recordsource from database table "Operator" for Strongly typed ADO.NET DataSet
	''' </summary>
	''' <param name="scConnection">SQL Connection used for retriving data (SqlConnection)</param>
	''' <param name="shtfldOperatorCode">Value to find (short)</param>
	''' <returns>Strongly typed ADO.NET DataSet (clsDsOperator)</returns>
	''' <remarks></remarks>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal shtfldOperatorCode As Short) As clsDsOperator
		' Each call returns a new data set. When no operator has the code, the Operator table is
		' left empty and the method does not return Nothing. Any failure other than a thread abort
		' reaches the caller as an ApplicationException, with the original error as
		' InnerException.
		Try
			Dim strSelect As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode"
			Using cmd As New SqlCommand(strSelect, scConnection)
				cmd.CommandTimeout = 30
				' Passing a Short makes AddWithValue infer SqlDbType.SmallInt, so a code of 12 is
				' sent as a smallint parameter.
				cmd.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
				Using dtAdapter As New SqlDataAdapter(cmd)
					Dim dsClsDsOperator As New clsDsOperator
					' If the connection is closed, Fill opens it and closes it again afterwards;
					' an already open connection stays open. The table name given here is where
					' Fill puts the rows, so it must match the data set's table.
					dtAdapter.Fill(dsClsDsOperator, "Operator")
					Return dsClsDsOperator
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			' Rethrown as it is, so the general handler below does not wrap a thread abort as a
			' data error.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOperator.GetRecord: Error retrieving data from table ""Operator"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieve recordsource from database table "Operator" for Strongly typed ADO.NET DataSet
	''' </summary>
	''' <param name="scConnection">SQL Connection used for retriving data (SqlConnection)</param>
	''' <param name="aspParams">The parameters and values to be filtered (SqlParameter(), separate with "AND")</param>
	''' <returns>Strongly typed ADO.NET DataSet (clsDsOperator)</returns>
	''' <remarks></remarks>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsOperator
		' With no parameters, no WHERE clause is added and every operator row is returned.
		Try
			Dim strSelect As String
			Dim pr As SqlParameter
			Dim psParams As New List(Of String)
			strSelect = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
			For Each pr In aspParams
				' Each parameter name, without its '@', is used as the column name, so every name
				' must be a column name with '@' in front.
				If pr.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pr.ParameterName)
				End If
				' Trim removes '@' from both ends, so "@fldOperatorName" gives "[fldOperatorName]
				' = @fldOperatorName".
				psParams.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] = " & pr.ParameterName)
			Next
			If psParams.Count > 0 Then
				' For example, @fldOperatorActive and @fldOperatorName give "WHERE
				' [fldOperatorActive] = @fldOperatorActive AND [fldOperatorName] =
				' @fldOperatorName".
				strSelect &= " WHERE " & Join(psParams.ToArray(), " AND ")
			End If
			Using cmd As New SqlCommand(strSelect, scConnection)
				cmd.CommandTimeout = 30
				' The caller's parameter objects are attached as they are, and their names are the
				' placeholders built above. They must keep those names until the query has run.
				cmd.Parameters.AddRange(aspParams)
				Using dtAdapter As New SqlDataAdapter(cmd)
					Dim dsClsDsOperator As New clsDsOperator
					dtAdapter.Fill(dsClsDsOperator, "Operator")
					Return dsClsDsOperator
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOperator.GetRecord: Error retrieving data from table ""Operator"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieve recordsource from database table "Operator" for Strongly typed ADO.NET DataSet
	''' </summary>
	''' <param name="scConnection">SQL Connection used for retriving data (SqlConnection)</param>
	''' <param name="aspParams">The parameters and values to be filtered using the LIKE directive for string values (SqlParameter(), separate with "AND")</param>
	''' <returns>Strongly typed ADO.NET DataSet (clsDsOperator)</returns>
	''' <remarks></remarks>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsOperator
		' Works like the filtered GetRecord, except that String values are compared with LIKE
		' instead of "=".
		Try
			Dim strSelect As String
			Dim pr As SqlParameter
			Dim psParams As New List(Of String)
			strSelect = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
			For Each pr In aspParams
				If pr.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pr.ParameterName)
				End If
				' Only a value whose runtime type is String gets LIKE. The value is sent
				' unchanged, so any wildcards come from the caller: "Sm%" matches names starting
				' with "Sm". A string with no '%', '_' or '[' matches only the whole value.
				' Numbers, booleans and DBNull get "=".
				If TypeOf (pr.Value) Is String Then
					psParams.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pr.ParameterName)
				Else
					psParams.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] = " & pr.ParameterName)
				End If
			Next
			If psParams.Count > 0 Then
				strSelect &= " WHERE " & Join(psParams.ToArray(), " AND ")
			End If
			Using cmd As New SqlCommand(strSelect, scConnection)
				cmd.CommandTimeout = 30
				cmd.Parameters.AddRange(aspParams)
				Using dtAdapter As New SqlDataAdapter(cmd)
					Dim dsClsDsOperator As New clsDsOperator
					dtAdapter.Fill(dsClsDsOperator, "Operator")
					Return dsClsDsOperator
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOperator.GetRecord: Error retrieving data from table ""Operator"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieve data from database table "Operator" for single row populated strongly typed ADO.NET DataRow
	''' </summary>
	''' <param name="scConnection">SQL Connection used for retriving data (SqlConnection)</param>
	''' <param name="stTransaction">SqlTransaction (SqlTransaction)</param>
	''' <returns>Single row populated strongly typed ADO.NET DataRow, with no parameters, returns DataRow, otherwise returns Nothing (clsDbOperator.clsDrOperator)</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbOperator.clsDrOperator
		' Stays Nothing when the query returns no rows.
		Dim drResult As clsDbOperator.clsDrOperator = Nothing
		Try
			' There is no filter and no ORDER BY, so the result is whichever row the server
			' returns first.
			Dim strSelect As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
			' The transaction may be Nothing. When the connection has an open local transaction,
			' SqlCommand requires that transaction here, or the query fails.
			Using cmd As New SqlCommand(strSelect, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				Using dtAdapter As New SqlDataAdapter(cmd)
					Using dtTemporary As New clsDbOperator.clsDtOperator
						dtAdapter.Fill(dtTemporary)
						If dtTemporary.Rows.Count > 0 Then
							' Only the first row is kept; any other rows go away with the
							' temporary table.
							drResult = CType(dtTemporary.Rows(0), clsDbOperator.clsDrOperator)
						End If
					End Using
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOperator.GetDataRow: Error retrieving data from table ""Operator"": " & ex.Message, ex)
		End Try
		Return drResult
	End Function

	''' <summary>
	''' Retrieve data from database table "Operator" for single row populated strongly typed ADO.NET DataRow
	''' </summary>
	''' <param name="scConnection">SQL Connection used for retriving data (SqlConnection)</param>
	''' <param name="stTransaction">SqlTransaction (SqlTransaction)</param>
	''' <param name="aspParams">The parameters and values to be filtered (SqlParameter(), separate with "AND")</param>
	''' <returns>Single row populated strongly typed ADO.NET DataRow, otherwise returns Nothing (clsDbOperator.clsDrOperator)</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbOperator.clsDrOperator
		' Returns Nothing when no row matches. With an empty parameter list it behaves like the
		' overload without filters.
		Dim drResult As clsDbOperator.clsDrOperator = Nothing
		Try
			Dim strSelect As String
			Dim pr As SqlParameter
			Dim psParams As New List(Of String)
			strSelect = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
			For Each pr In aspParams
				If pr.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pr.ParameterName)
				End If
				psParams.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] = " & pr.ParameterName)
			Next
			If psParams.Count > 0 Then
				strSelect &= " WHERE " & Join(psParams.ToArray(), " AND ")
			End If
			Using cmd As New SqlCommand(strSelect, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				cmd.Parameters.AddRange(aspParams)
				Using dtAdapter As New SqlDataAdapter(cmd)
					Using dtTemporary As New clsDbOperator.clsDtOperator
						dtAdapter.Fill(dtTemporary)
						If dtTemporary.Rows.Count > 0 Then
							' If several rows match, the query has no ORDER BY, so it does not fix
							' which row comes first.
							drResult = CType(dtTemporary.Rows(0), clsDbOperator.clsDrOperator)
						End If
					End Using
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOperator.GetDataRow: Error retrieving data from table ""Operator"": " & ex.Message, ex)
		End Try
		Return drResult
	End Function

	''' <summary>
	''' Retrieve data from database table "Operator" for single row populated strongly typed ADO.NET DataRow
	''' </summary>
	''' <param name="scConnection">SQL Connection used for retriving data (SqlConnection)</param>
	''' <param name="stTransaction">SqlTransaction (SqlTransaction)</param>
	''' <param name="aspParams">The parameters and values to be filtered using the LIKE directive for string values (SqlParameter(), separate with "AND")</param>
	''' <returns>Single row populated strongly typed ADO.NET DataRow, otherwise returns Nothing (clsDbOperator.clsDrOperator)</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbOperator.clsDrOperator
		' Works like the filtered GetDataRow, but String values are compared with LIKE. A pattern
		' such as "A%" can match several operators, and only the first one is returned.
		Dim drResult As clsDbOperator.clsDrOperator = Nothing
		Try
			Dim strSelect As String
			Dim pr As SqlParameter
			Dim psParams As New List(Of String)
			strSelect = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
			For Each pr In aspParams
				If pr.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pr.ParameterName)
				End If
				If TypeOf (pr.Value) Is String Then
					psParams.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pr.ParameterName)
				Else
					psParams.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] = " & pr.ParameterName)
				End If
			Next
			If psParams.Count > 0 Then
				strSelect &= " WHERE " & Join(psParams.ToArray(), " AND ")
			End If
			Using cmd As New SqlCommand(strSelect, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				cmd.Parameters.AddRange(aspParams)
				Using dtAdapter As New SqlDataAdapter(cmd)
					Using dtTemporary As New clsDbOperator.clsDtOperator
						dtAdapter.Fill(dtTemporary)
						If dtTemporary.Rows.Count > 0 Then
							drResult = CType(dtTemporary.Rows(0), clsDbOperator.clsDrOperator)
						End If
					End Using
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOperator.GetDataRow: Error retrieving data from table ""Operator"": " & ex.Message, ex)
		End Try
		Return drResult
	End Function

	''' <summary>
	''' Retrieve data from database table "Operator" for single row populated strongly typed ADO.NET DataRow
	''' </summary>
	''' <param name="scConnection">SQL Connection used for retriving data (SqlConnection)</param>
	''' <param name="stTransaction">SqlTransaction (SqlTransaction)</param>
	''' <param name="shtfldOperatorCode">Value to find (short)</param>
	''' <returns>Single row populated strongly typed ADO.NET DataRow, otherwise returns Nothing (clsDbOperator.clsDrOperator)</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal shtfldOperatorCode As Short) As clsDbOperator.clsDrOperator
		' Looks up one code inside the given transaction and returns Nothing when no operator has
		' that code.
		Dim drResult As clsDbOperator.clsDrOperator = Nothing
		Try
			Dim strSelect As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode"
			Using cmd As New SqlCommand(strSelect, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				cmd.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
				Using dtAdapter As New SqlDataAdapter(cmd)
					Using dtTemporary As New clsDbOperator.clsDtOperator
						dtAdapter.Fill(dtTemporary)
						If dtTemporary.Rows.Count > 0 Then
							drResult = CType(dtTemporary.Rows(0), clsDbOperator.clsDrOperator)
						End If
					End Using
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOperator.GetDataRow: Error retrieving data from table ""Operator"": " & ex.Message, ex)
		End Try
		Return drResult
	End Function

	''' <summary>
	''' Retrieve data from database table "Operator" for strongly typed ADO.NET DataTable
	''' </summary>
	''' <param name="scConnection">SQL Connection used for retriving data (SqlConnection)</param>
	''' <param name="stTransaction">SQL Transaction used reading data (SqlTransaction)</param>
	''' <returns>Strongly typed ADO.NET DataTable, with no parameters, returns DataTable with All records, otherwise return DataTable Empty (clsDbOperator.clsDtOperator)</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbOperator.clsDtOperator
		' Returns every operator row, or an empty table when there are none.
		Dim dtResults As clsDbOperator.clsDtOperator
		Try
			Dim strSelect As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
			Using cmd As New SqlCommand(strSelect, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				Using dtAdapter As New SqlDataAdapter(cmd)
					dtResults = New clsDbOperator.clsDtOperator
					dtAdapter.Fill(dtResults)
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & ex.Message, ex)
		End Try
		' Reached only when Fill succeeded, because every failure leaves through a Throw above.
		Return dtResults
	End Function

	''' <summary>
	''' Retrieve sorted data from database table "Operator" for strongly typed ADO.NET DataTable
	''' </summary>
	''' <param name="strOrderBy">The Sort Order By string, with no ORDER BY keyword included (String)</param>
	''' <param name="scConnection">SQL Connection used for retriving data (SqlConnection)</param>
	''' <param name="stTransaction">SQL Transaction used reading data (SqlTransaction)</param>
	''' <returns>Strongly typed ADO.NET DataTable, with no parameters, returns DataTable with All records, otherwise return DataTable Empty (clsDbOperator.clsDtOperator)</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbOperator.clsDtOperator
		' strOrderBy is rebuilt by BuildOperatorOrderBy, so only columns listed in
		' astrOperatorSortColumns, each with an optional ASC or DESC, are accepted.
		Dim dtResults As clsDbOperator.clsDtOperator
		Try
			' An empty or invalid sort string makes BuildOperatorOrderBy throw ArgumentException.
			' Because the call is inside the Try, the handler below wraps it in an
			' ApplicationException.
			Dim strSelect As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] ORDER BY " & BuildOperatorOrderBy(strOrderBy)
			Using cmd As New SqlCommand(strSelect, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				Using dtAdapter As New SqlDataAdapter(cmd)
					dtResults = New clsDbOperator.clsDtOperator
					dtAdapter.Fill(dtResults)
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & ex.Message, ex)
		End Try
		Return dtResults
	End Function

	''' <summary>
	''' Retrieve filtered data from database table "Operator" for strongly typed ADO.NET DataTable
	''' </summary>
	''' <param name="scConnection">SQL Connection used for retriving data (SqlConnection)</param>
	''' <param name="stTransaction">SQL Transaction used to read data (SqlTransaction)</param>
	''' <param name="aspParams">The parameters and values to be filtered (SqlParameter(), separate with "AND")</param>
	''' <returns>Strongly typed ADO.NET DataTable, otherwise return DataTable Empty (clsDbOperator.clsDtOperator)</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbOperator.clsDtOperator
		' Filters by exact match; an empty parameter list returns all rows.
		Dim dtResults As clsDbOperator.clsDtOperator
		Try
			Dim strSelect As String
			Dim pr As SqlParameter
			Dim psParams As New List(Of String)
			strSelect = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
			For Each pr In aspParams
				If pr.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pr.ParameterName)
				End If
				psParams.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] = " & pr.ParameterName)
			Next
			If psParams.Count > 0 Then
				strSelect &= " WHERE " & Join(psParams.ToArray(), " AND ")
			End If
			Using cmd As New SqlCommand(strSelect, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				cmd.Parameters.AddRange(aspParams)
				Using dtAdapter As New SqlDataAdapter(cmd)
					dtResults = New clsDbOperator.clsDtOperator
					dtAdapter.Fill(dtResults)
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & ex.Message, ex)
		End Try
		Return dtResults
	End Function

	''' <summary>
	''' Retrieve filtered and sorted data from database table "Operator" for strongly typed ADO.NET DataTable
	''' </summary>
	''' <param name="strOrderBy">The Sort Order By string, with no ORDER BY keyword included (String)</param>
	''' <param name="scConnection">SQL Connection used for retriving data (SqlConnection)</param>
	''' <param name="stTransaction">SQL Transaction used to read data (SqlTransaction)</param>
	''' <param name="aspParams">The parameters and values to be filtered (SqlParameter(), separate with "AND")</param>
	''' <returns>Strongly typed ADO.NET DataTable, otherwise return DataTable Empty (clsDbOperator.clsDtOperator)</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbOperator.clsDtOperator
		' Filters by exact match like GetDataTable, then sorts like GetDataTableSort.
		Dim dtResults As clsDbOperator.clsDtOperator
		Try
			Dim strSelect As String
			Dim pr As SqlParameter
			Dim psParams As New List(Of String)
			strSelect = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
			For Each pr In aspParams
				If pr.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pr.ParameterName)
				End If
				psParams.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] = " & pr.ParameterName)
			Next
			If psParams.Count > 0 Then
				strSelect &= " WHERE " & Join(psParams.ToArray(), " AND ")
			End If
			' ORDER BY is added after the WHERE clause because SQL requires that order.
			strSelect &= " ORDER BY " & BuildOperatorOrderBy(strOrderBy)
			Using cmd As New SqlCommand(strSelect, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				cmd.Parameters.AddRange(aspParams)
				Using dtAdapter As New SqlDataAdapter(cmd)
					dtResults = New clsDbOperator.clsDtOperator
					dtAdapter.Fill(dtResults)
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & ex.Message, ex)
		End Try
		Return dtResults
	End Function

	''' <summary>
	''' Retrieve filtered data from database table "Operator" for strongly typed ADO.NET DataTable
	''' </summary>
	''' <param name="scConnection">SQL Connection used for retriving data (SqlConnection)</param>
	''' <param name="stTransaction">SQL Transaction used for reading data (SqlTransaction)</param>
	''' <param name="aspParams">The parameters and values to be filtered using the LIKE directive for string values (SqlParameter(), separate with "AND")</param>
	''' <returns>Strongly typed ADO.NET DataTable, otherwise return DataTable Empty (clsDbOperator.clsDtOperator)</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbOperator.clsDtOperator
		' String values are compared with LIKE and all other values with "="; an empty parameter
		' list returns all rows.
		Dim dtResults As clsDbOperator.clsDtOperator
		Try
			Dim strSelect As String
			Dim pr As SqlParameter
			Dim psParams As New List(Of String)
			strSelect = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
			For Each pr In aspParams
				If pr.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pr.ParameterName)
				End If
				If TypeOf (pr.Value) Is String Then
					psParams.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pr.ParameterName)
				Else
					psParams.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] = " & pr.ParameterName)
				End If
			Next
			If psParams.Count > 0 Then
				strSelect &= " WHERE " & Join(psParams.ToArray(), " AND ")
			End If
			Using cmd As New SqlCommand(strSelect, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				cmd.Parameters.AddRange(aspParams)
				Using dtAdapter As New SqlDataAdapter(cmd)
					dtResults = New clsDbOperator.clsDtOperator
					dtAdapter.Fill(dtResults)
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & ex.Message, ex)
		End Try
		Return dtResults
	End Function

	''' <summary>
	''' Retrieve filtered and sorted data from database table "Operator" for strongly typed ADO.NET DataTable
	''' </summary>
	''' <param name="strOrderBy">The Sort Order By string, with no ORDER BY keyword included (String)</param>
	''' <param name="scConnection">SQL Connection used for retriving data (SqlConnection)</param>
	''' <param name="stTransaction">SQL Transaction used for reading data (SqlTransaction)</param>
	''' <param name="aspParams">The parameters and values to be filtered using the LIKE directive for string values (SqlParameter(), separate with "AND")</param>
	''' <returns>Strongly typed ADO.NET DataTable, otherwise return DataTable Empty (clsDbOperator.clsDtOperator)</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbOperator.clsDtOperator
		' Filters as GetDataTableLike does and sorts as GetDataTableSort does.
		Dim dtResults As clsDbOperator.clsDtOperator
		Try
			Dim strSelect As String
			Dim pr As SqlParameter
			Dim psParams As New List(Of String)
			strSelect = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator]"
			For Each pr In aspParams
				If pr.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pr.ParameterName)
				End If
				If TypeOf (pr.Value) Is String Then
					psParams.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pr.ParameterName)
				Else
					psParams.Add("[" & pr.ParameterName.Trim(New Char() {"@"c}) & "] = " & pr.ParameterName)
				End If
			Next
			If psParams.Count > 0 Then
				strSelect &= " WHERE " & Join(psParams.ToArray(), " AND ")
			End If
			' Added after the WHERE clause, for the same reason as in GetDataTableSort.
			strSelect &= " ORDER BY " & BuildOperatorOrderBy(strOrderBy)
			Using cmd As New SqlCommand(strSelect, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				cmd.Parameters.AddRange(aspParams)
				Using dtAdapter As New SqlDataAdapter(cmd)
					dtResults = New clsDbOperator.clsDtOperator
					dtAdapter.Fill(dtResults)
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & ex.Message, ex)
		End Try
		Return dtResults
	End Function

	''' <summary>
	''' Retrieve data from database table "Operator" for strongly typed ADO.NET DataTable
	''' </summary>
	''' <param name="scConnection">SQL Connection used for retriving data (SqlConnection)</param>
	''' <param name="stTransaction">SQL Transaction used reading data (SqlTransaction)</param>
	''' <param name="shtfldOperatorCode">Value to find (short)</param>
	''' <returns>Strongly typed ADO.NET DataTable, otherwise return DataTable Empty (clsDbOperator.clsDtOperator)</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal shtfldOperatorCode As Short) As clsDbOperator.clsDtOperator
		' Returns the rows for this code, or an empty table when none match.
		Dim dtResults As clsDbOperator.clsDtOperator
		Try
			Dim strSelect As String = "SELECT [fldOperatorCode], [fldOperatorName], [fldOperatorPassword], [fldOperatorMaster], [fldOperatorActive], [fldOperatorDomainUser], [fldOperatorMSAGraderCode], [fldOperatorDomainIdentifier], [fldOperatorTimeoutMinutes], [OperatorPreviledge] FROM [Operator] WHERE [fldOperatorCode] = @fldOperatorCode"
			Using cmd As New SqlCommand(strSelect, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				cmd.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
				Using dtAdapter As New SqlDataAdapter(cmd)
					dtResults = New clsDbOperator.clsDtOperator
					dtAdapter.Fill(dtResults)
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOperator.GetDataTable: Error retrieving data from table ""Operator"": " & ex.Message, ex)
		End Try
		Return dtResults
	End Function

	''' <summary>
	''' These are the columns BuildOperatorOrderBy accepts. The spelling listed here is what goes
	''' into the SQL, so it must match the table's column names. A column added to the SELECT lists
	''' can be sorted on only after it is also added here.
	''' </summary>
	Private Shared ReadOnly astrOperatorSortColumns() As String = {"fldOperatorCode", "fldOperatorName", "fldOperatorPassword", "fldOperatorMaster", "fldOperatorActive", "fldOperatorDomainUser", "fldOperatorMSAGraderCode", "fldOperatorDomainIdentifier", "fldOperatorTimeoutMinutes", "OperatorPreviledge"}

	''' <summary>
	''' Rebuilds a caller's sort text term by term, using only the listed column names and ASC or
	''' DESC. For example, "fldoperatorname desc, [fldOperatorCode]" becomes "[fldOperatorName]
	''' DESC, [fldOperatorCode]".
	''' </summary>
	Private Shared Function BuildOperatorOrderBy(ByVal strOrderBy As String) As String
		Dim lstTerms As New List(Of String)
		' Every comma-separated piece must hold a term, so an empty string or a trailing comma
		' throws. Nothing as input throws NullReferenceException at this Split.
		For Each strTerm As String In strOrderBy.Split(","c)
			' Splitting on spaces, tabs and line breaks, with empty entries removed, allows any
			' amount of whitespace around and between the column and the direction.
			Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			' A term may have one or two words; three words, as in "fldOperatorName DESC X", are
			' rejected.
			If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
				Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
			End If
			' Brackets around the column name are optional: all leading '[' and trailing ']'
			' characters are removed before the lookup.
			Dim strColumn As String = astrParts(0).TrimStart("["c).TrimEnd("]"c)
			' The match ignores case, and the listed spelling is what gets used, so the caller's
			' text is never placed in the SQL as a column name.
			Dim strMatch As String = Array.Find(astrOperatorSortColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
			If strMatch Is Nothing Then
				Throw New ArgumentException("Invalid sort column: " & astrParts(0))
			End If
			Dim strTermText As String = "[" & strMatch & "]"
			If astrParts.Length = 2 Then
				If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
					' The direction is written in upper case. A term without a direction uses the
					' server's default ascending order.
					strTermText &= " " & astrParts(1).ToUpperInvariant()
				Else
					Throw New ArgumentException("Invalid sort direction: " & astrParts(1))
				End If
			End If
			lstTerms.Add(strTermText)
		Next
		' Terms keep the caller's order, so "a, b" sorts by a first and then by b.
		Return Join(lstTerms.ToArray(), ", ")
	End Function

#End Region

End Class
