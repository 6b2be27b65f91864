' Reads rows of the PricingOtherData table into either a typed table (clsDtPricingOtherData) or a
' typed data set (clsDsPricingOtherData), and every query selects the same six columns. Each
' public function builds its SQL text, opens its own connection from
' modGlobals.Connection.PcsConnectionString, runs the command through a SqlDataAdapter with a
' 30-second timeout and closes everything before returning. Filters come from one of two sources:
' a caller-supplied list of SqlParameter objects, whose names double as column names, or five
' fixed column values. The Sort variants append an ORDER BY that must first pass
' CheckedPricingOtherOrderBy. Any failure other than a thread abort reaches the caller wrapped in
' an ApplicationException.
Option Strict On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbPricingOtherData

#Region "Public Functions"


#Region "DataTable"

	''' <summary>
	''' Returns the rows whose columns match every supplied parameter. String values are compared
	''' with LIKE, so callers can pass wildcards such as "A%". With no parameters the WHERE clause
	''' is left off and the whole table is returned.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtPricingOtherData
		Try
			Dim aslClauses As New List(Of String)

			' The column list is fixed, so the returned table has the same six columns whatever
			' filter is used.
			Dim strSQL As String = _
				"SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

			For Each sParam As SqlParameter In aspParams
				' The name must carry the leading '@' because it serves twice: as the placeholder
				' in the SQL, and, once the '@' is removed, as the column name. This exception is
				' raised inside the Try, so the caller receives it wrapped again by the general
				' Catch below.
				If Not sParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
				End If

				' A Nothing or DBNull value is not a String, so it falls to the '=' branch. Only
				' String values get LIKE.
				If TypeOf sParam.Value Is String Then
					' Trim removes '@' from both ends. For example, "@fldPricingOtherCode" with
					' value "A%" yields "[fldPricingOtherCode] LIKE @fldPricingOtherCode", and the
					' value itself stays in the parameter rather than in the SQL text.
					aslClauses.Add("[" & sParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sParam.ParameterName)
				Else
					aslClauses.Add("[" & sParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sParam.ParameterName)
				End If
			Next
			' Clauses are joined with AND. Two parameters, @fldPricingOtherCode="A%" and
			' @fldPricingOtherMinFat=3, give " WHERE [fldPricingOtherCode] LIKE
			' @fldPricingOtherCode AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat".
			If aslClauses.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aslClauses.ToArray, " AND ")
			End If

			Using sqlConn As SqlConnection = _
			New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Each call opens its own connection and closes it before returning, so no
				' connection state is shared between calls.
				sqlConn.Open()
				Using sqlComm As SqlCommand = _
				New SqlCommand(strSQL, sqlConn)
					' Each query gets 30 seconds. A longer run raises a SqlException, which
					' surfaces wrapped in the ApplicationException below.
					sqlComm.CommandTimeout = 30
					' The caller's own SqlParameter objects are attached, so every placeholder
					' written into the WHERE clause above has a matching parameter.
					sqlComm.Parameters.AddRange(aspParams)
					Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlComm)
						' The result is assigned to the function name, and that is what the
						' function returns once the Using blocks end. Fill adds the selected rows
						' to the new typed table.
						GetDataTableLike = New clsDtPricingOtherData
						sqlDa.Fill(GetDataTableLike)
					End Using
				End Using
				' Reached only on success. If Fill throws, the Using block still disposes the
				' connection before the Catch runs.
				sqlConn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged rather than wrapped, so it keeps its own
			' exception type.
			Throw
		Catch ex As Exception
			' Every other failure is wrapped with the table name and the inner message, keeping
			' the original exception as InnerException. This includes the missing-'@' check and
			' SQL errors.
			Throw New ApplicationException( _
				"clsDbPricingOtherData.GetDataTable: Error retrieving data from " & _
				"table ""PricingOtherData"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Applies the same LIKE/'=' filtering as GetDataTableLike, then orders the rows by strOrderBy
	''' once that text passes CheckedPricingOtherOrderBy.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort( _
			ByVal strOrderBy As String, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDtPricingOtherData
		Try
			Dim aslClauses As New List(Of String)

			Dim strSQL As String = _
				"SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

			For Each sParam As SqlParameter In aspParams
				If Not sParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
				End If

				If TypeOf sParam.Value Is String Then
					aslClauses.Add("[" & sParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sParam.ParameterName)
				Else
					aslClauses.Add("[" & sParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sParam.ParameterName)
				End If
			Next
			If aslClauses.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aslClauses.ToArray, " AND ")
			End If
			' ORDER BY cannot take a parameter, so the raw text is checked first. A Nothing or
			' malformed strOrderBy throws here, inside the Try and before any connection is
			' opened, and reaches the caller wrapped in the outer ApplicationException.
			strSQL = strSQL & " ORDER BY " & CheckedPricingOtherOrderBy(strOrderBy)

			Using sqlConn As SqlConnection = _
			New SqlConnection(modGlobals.Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlComm As SqlCommand = _
				New SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 30
					sqlComm.Parameters.AddRange(aspParams)
					Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlComm)
						GetDataTableLikeSort = New clsDtPricingOtherData
						sqlDa.Fill(GetDataTableLikeSort)
					End Using
				End Using
				sqlConn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPricingOtherData.GetDataTable: Error retrieving data from " & _
				"table ""PricingOtherData"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Returns the rows matching exactly on all five columns other than fldPricingOtherPenalty. The
	''' penalty is only returned and never used as a filter.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal strfldPricingOtherCode As String, _
									ByVal intfldPricingOtherMinFat As Integer, _
									ByVal intfldPricingOtherMaxFat As Integer, _
									ByVal decfldPricingOtherMinWeight As Decimal, _
									ByVal decfldPricingOtherMaxWeight As Decimal) As clsDtPricingOtherData
		Try
			' The placeholders are written literally here and filled by the AddWithValue calls
			' below, so the five names must match exactly.
			Dim strSQL As String = _
				"SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]" & _
				" WHERE [fldPricingOtherCode] = @fldPricingOtherCode" & _
				" AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat" & _
				" AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat" & _
				" AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight" & _
				" AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"
			Using sqlConn As SqlConnection = _
			New SqlConnection(modGlobals.Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlComm As SqlCommand = _
				New SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 30
					' AddWithValue infers the SQL type from the .NET type: the String becomes
					' NVarChar, the Integers Int and the Decimals Decimal.
					sqlComm.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
					sqlComm.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
					sqlComm.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
					sqlComm.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
					sqlComm.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)
					Using sqlDa As SqlDataAdapter = _
						New SqlDataAdapter(sqlComm)
						GetDataTable = New clsDtPricingOtherData
						sqlDa.Fill(GetDataTable)
					End Using
				End Using
				sqlConn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPricingOtherData.GetDataTable: Error retrieving data from " & _
				"table ""PricingOtherData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Performs the exact five-column match of GetDataTable with a checked ORDER BY added. The
	''' placeholder names are fixed, so only the sort text varies between calls.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal strfldPricingOtherCode As String, _
									ByVal intfldPricingOtherMinFat As Integer, _
									ByVal intfldPricingOtherMaxFat As Integer, _
									ByVal decfldPricingOtherMinWeight As Decimal, _
									ByVal decfldPricingOtherMaxWeight As Decimal) As clsDtPricingOtherData
		Try
			' CheckedPricingOtherOrderBy runs while this string is being built, so an invalid sort
			' order fails before the connection is opened.
			Dim strSQL As String = _
				"SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]" & _
				" WHERE [fldPricingOtherCode] = @fldPricingOtherCode" & _
				" AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat" & _
				" AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat" & _
				" AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight" & _
				" AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight" & _
				" ORDER BY " & CheckedPricingOtherOrderBy(strOrderBy)
			Using sqlConn As SqlConnection = _
			New SqlConnection(modGlobals.Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlComm As SqlCommand = _
				New SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 30
					sqlComm.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
					sqlComm.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
					sqlComm.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
					sqlComm.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
					sqlComm.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)
					Using sqlDa As SqlDataAdapter = _
						New SqlDataAdapter(sqlComm)
						GetDataTableSort = New clsDtPricingOtherData
						sqlDa.Fill(GetDataTableSort)
					End Using
				End Using
				sqlConn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPricingOtherData.GetDataTable: Error retrieving data from " & _
				"table ""PricingOtherData"": " & ex.Message, ex)
		End Try
	End Function
    
#End Region

#Region "DataSet"

	''' <summary>
	''' Returns every row of the table, unfiltered and unsorted, inside a typed data set.
	''' </summary>
	Friend Shared Function GetDataSet() As clsDsPricingOtherData
		Try
			Dim strSQL As String = _
				"SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"
			Using sqlConn As SqlConnection = _
			New SqlConnection(modGlobals.Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlComm As SqlCommand = _
				New SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 30
					Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlComm)
						GetDataSet = New clsDsPricingOtherData
						' Passing the table name makes the adapter fill the data set's table
						' called "PricingOtherData" rather than a default-named table.
						sqlDa.Fill(GetDataSet, "PricingOtherData")
					End Using
				End Using
				sqlConn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPricingOtherData.GetDataSet: Error retrieving data from " & _
				"table ""PricingOtherData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns all rows in the order given by strOrderBy. For example, "fldPricingOtherCode,
	''' fldPricingOtherMinFat DESC" passes the check and is appended unchanged.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsPricingOtherData
		Try
			Dim strSQL As String = _
				"SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData] ORDER BY " & CheckedPricingOtherOrderBy(strOrderBy)
			Using sqlConn As SqlConnection = _
			New SqlConnection(modGlobals.Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlComm As SqlCommand = _
				New SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 30
					Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlComm)
						GetDataSetSort = New clsDsPricingOtherData
						sqlDa.Fill(GetDataSetSort, "PricingOtherData")
					End Using
				End Using
				sqlConn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPricingOtherData.GetDataSet: Error retrieving data from " & _
				"table ""PricingOtherData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Unlike GetDataSetLike, every parameter becomes an '=' comparison, even when its value is a
	''' String. So "A%" matches only the literal text "A%".
	''' </summary>
	Friend Shared Function GetDataSet( _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOtherData
		Try
			Dim aslClauses As New List(Of String)

			Dim strSQL As String = _
				"SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

			For Each sParam As SqlParameter In aspParams
				If Not sParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
				End If

				' The column name is the parameter name with '@' trimmed. "@fldPricingOtherMaxFat"
				' becomes "[fldPricingOtherMaxFat] = @fldPricingOtherMaxFat".
				aslClauses.Add("[" & sParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sParam.ParameterName)
			Next
			If aslClauses.Count > 0 Then
				' With no parameters the WHERE is omitted and the whole table is read.
				strSQL = strSQL & " WHERE " & Join(aslClauses.ToArray, " AND ")
			End If

			Using sqlConn As SqlConnection = _
			New SqlConnection(modGlobals.Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlComm As SqlCommand = _
				New SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 30
					sqlComm.Parameters.AddRange(aspParams)
					Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlComm)
						GetDataSet = New clsDsPricingOtherData
						sqlDa.Fill(GetDataSet, "PricingOtherData")
					End Using
				End Using
				sqlConn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPricingOtherData.GetDataSet: Error retrieving data from " & _
				"table ""PricingOtherData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Applies the equality filter of the ParamArray GetDataSet overload, then the checked ORDER
	''' BY.
	''' </summary>
	Friend Shared Function GetDataSetSort( _
			ByVal strOrderBy As String, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOtherData
		Try
			Dim aslClauses As New List(Of String)

			Dim strSQL As String = _
				"SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

			For Each sParam As SqlParameter In aspParams
				If Not sParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
				End If

				aslClauses.Add("[" & sParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sParam.ParameterName)
			Next
			If aslClauses.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aslClauses.ToArray, " AND ")
			End If
			' The sort is appended after the WHERE, as SQL requires. With no parameters the text
			' goes straight from FROM to ORDER BY.
			strSQL = strSQL & " ORDER BY " & CheckedPricingOtherOrderBy(strOrderBy)

			Using sqlConn As SqlConnection = _
			New SqlConnection(modGlobals.Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlComm As SqlCommand = _
				New SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 30
					sqlComm.Parameters.AddRange(aspParams)
					Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlComm)
						GetDataSetSort = New clsDsPricingOtherData
						sqlDa.Fill(GetDataSetSort, "PricingOtherData")
					End Using
				End Using
				sqlConn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPricingOtherData.GetDataSet: Error retrieving data from " & _
				"table ""PricingOtherData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Works like GetDataTableLike but returns a data set: String values are compared with LIKE,
	''' everything else with '='.
	''' </summary>
	Friend Shared Function GetDataSetLike( _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOtherData
		Try
			Dim aslClauses As New List(Of String)

			Dim strSQL As String = _
				"SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

			For Each sParam As SqlParameter In aspParams
				If Not sParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
				End If

				' A Nothing or DBNull value is not a String and so gets '=' rather than LIKE.
				If TypeOf sParam.Value Is String Then
					aslClauses.Add("[" & sParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sParam.ParameterName)
				Else
					aslClauses.Add("[" & sParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sParam.ParameterName)
				End If
			Next
			If aslClauses.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aslClauses.ToArray, " AND ")
			End If

			Using sqlConn As SqlConnection = _
			New SqlConnection(modGlobals.Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlComm As SqlCommand = _
				New SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 30
					sqlComm.Parameters.AddRange(aspParams)
					Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlComm)
						GetDataSetLike = New clsDsPricingOtherData
						sqlDa.Fill(GetDataSetLike, "PricingOtherData")
					End Using
				End Using
				sqlConn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPricingOtherData.GetDataSet: Error retrieving data from " & _
				"table ""PricingOtherData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Combines the LIKE/'=' filtering of GetDataSetLike with a checked ORDER BY.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort( _
			ByVal strOrderBy As String, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsPricingOtherData
		Try
			Dim aslClauses As New List(Of String)

			Dim strSQL As String = _
				"SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]"

			For Each sParam As SqlParameter In aspParams
				If Not sParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sParam.ParameterName)
				End If

				If TypeOf sParam.Value Is String Then
					aslClauses.Add("[" & sParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sParam.ParameterName)
				Else
					aslClauses.Add("[" & sParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & sParam.ParameterName)
				End If
			Next
			If aslClauses.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(aslClauses.ToArray, " AND ")
			End If
			' The sort text has been checked before the connection opens, so a bad value costs no
			' round trip to the server.
			strSQL = strSQL & " ORDER BY " & CheckedPricingOtherOrderBy(strOrderBy)

			Using sqlConn As SqlConnection = _
			New SqlConnection(modGlobals.Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlComm As SqlCommand = _
				New SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 30
					sqlComm.Parameters.AddRange(aspParams)
					Using sqlDa As SqlDataAdapter = New SqlDataAdapter(sqlComm)
						GetDataSetLikeSort = New clsDsPricingOtherData
						sqlDa.Fill(GetDataSetLikeSort, "PricingOtherData")
					End Using
				End Using
				sqlConn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPricingOtherData.GetDataSet: Error retrieving data from " & _
				"table ""PricingOtherData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns the rows matching exactly on the five non-penalty columns, inside a data set whose
	''' table is named "PricingOtherData".
	''' </summary>
	Friend Shared Function GetDataSet(
									ByVal strfldPricingOtherCode As String, _
									ByVal intfldPricingOtherMinFat As Integer, _
									ByVal intfldPricingOtherMaxFat As Integer, _
									ByVal decfldPricingOtherMinWeight As Decimal, _
									ByVal decfldPricingOtherMaxWeight As Decimal) As clsDsPricingOtherData
		Try
			Dim strSQL As String = _
				"SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]" & _
				" WHERE [fldPricingOtherCode] = @fldPricingOtherCode" & _
				" AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat" & _
				" AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat" & _
				" AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight" & _
				" AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight"
			Using sqlConn As SqlConnection = _
			New SqlConnection(modGlobals.Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlComm As SqlCommand = _
				New SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 30
					sqlComm.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
					sqlComm.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
					sqlComm.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
					sqlComm.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
					sqlComm.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)
					Using sqlDa As SqlDataAdapter = _
						New SqlDataAdapter(sqlComm)
						GetDataSet = New clsDsPricingOtherData
						sqlDa.Fill(GetDataSet, "PricingOtherData")
					End Using
				End Using
				sqlConn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPricingOtherData.GetDataSet: Error retrieving data from " & _
				"table ""PricingOtherData"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Performs the same five-column exact match as the data-set GetDataSet overload, ordered by
	''' the checked strOrderBy.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal strfldPricingOtherCode As String, _
									ByVal intfldPricingOtherMinFat As Integer, _
									ByVal intfldPricingOtherMaxFat As Integer, _
									ByVal decfldPricingOtherMinWeight As Decimal, _
									ByVal decfldPricingOtherMaxWeight As Decimal) As clsDsPricingOtherData
		Try
			Dim strSQL As String = _
				"SELECT [fldPricingOtherCode], [fldPricingOtherMinFat], [fldPricingOtherMaxFat], [fldPricingOtherMinWeight], [fldPricingOtherMaxWeight], [fldPricingOtherPenalty] FROM [PricingOtherData]" & _
				" WHERE [fldPricingOtherCode] = @fldPricingOtherCode" & _
				" AND [fldPricingOtherMinFat] = @fldPricingOtherMinFat" & _
				" AND [fldPricingOtherMaxFat] = @fldPricingOtherMaxFat" & _
				" AND [fldPricingOtherMinWeight] = @fldPricingOtherMinWeight" & _
				" AND [fldPricingOtherMaxWeight] = @fldPricingOtherMaxWeight" & _
				" ORDER BY " & CheckedPricingOtherOrderBy(strOrderBy)
			Using sqlConn As SqlConnection = _
			New SqlConnection(modGlobals.Connection.PcsConnectionString)
				sqlConn.Open()
				Using sqlComm As SqlCommand = _
				New SqlCommand(strSQL, sqlConn)
					sqlComm.CommandTimeout = 30
					sqlComm.Parameters.AddWithValue("@fldPricingOtherCode", strfldPricingOtherCode)
					sqlComm.Parameters.AddWithValue("@fldPricingOtherMinFat", intfldPricingOtherMinFat)
					sqlComm.Parameters.AddWithValue("@fldPricingOtherMaxFat", intfldPricingOtherMaxFat)
					sqlComm.Parameters.AddWithValue("@fldPricingOtherMinWeight", decfldPricingOtherMinWeight)
					sqlComm.Parameters.AddWithValue("@fldPricingOtherMaxWeight", decfldPricingOtherMaxWeight)
					Using sqlDa As SqlDataAdapter = _
						New SqlDataAdapter(sqlComm)
						GetDataSetSort = New clsDsPricingOtherData
						sqlDa.Fill(GetDataSetSort, "PricingOtherData")
					End Using
				End Using
				sqlConn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
				"clsDbPricingOtherData.GetDataSet: Error retrieving data from " & _
				"table ""PricingOtherData"": " & ex.Message, ex)
		End Try
	End Function
    
#End Region

#End Region

#Region "Private Functions"

	' Accepts only column lists such as "[fldA] DESC, fldB" for the ORDER BY clause.
	Private Shared Function CheckedPricingOtherOrderBy(ByVal strOrderBy As String) As String
		' Nothing is rejected before Regex.IsMatch can see it. The pattern allows one or more
		' names made of letters, digits, underscores, dots and brackets, each optionally followed
		' by ASC or DESC in any case, separated by commas. So "[fldPricingOtherCode] desc,
		' fldPricingOtherMinFat" passes, while text containing a quote, semicolon, parenthesis,
		' dash or a space inside a name fails. An empty string also fails, because at least one
		' name character is required.
		If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, _
			"^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", _
			RegexOptions.IgnoreCase) Then
			' The rejected text is included in the message. Since every caller invokes this inside
			' its Try, the exception arrives wrapped in that caller's ApplicationException.
			Throw New ApplicationException("Invalid sort order: " & strOrderBy)
		End If
		' The input is returned exactly as given, surrounding whitespace included, because the
		' pattern only checks it and nothing is rewritten.
		Return strOrderBy
	End Function

#End Region

End Class
