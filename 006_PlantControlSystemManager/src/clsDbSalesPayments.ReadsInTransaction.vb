' Reads rows of the SalesPayments table over a caller-supplied SqlConnection and SqlTransaction,
' and returns a single typed row, a typed DataTable or a typed DataSet. Each reader builds a
' SELECT of the same three columns and may add a WHERE clause, an ORDER BY clause or both. It then
' fills the result through a SqlDataAdapter with a 30-second timeout. Any failure other than a
' thread abort is wrapped in an ApplicationException that keeps the original as InnerException.
' Caller-built filters are accepted only when each parameter name, without its "@", passes
' IsSalesPaymentsColumn, and sort text only after CheckOrderBy accepts it, so these two checks
' decide which caller text reaches the command text. The methods never commit or roll back; the
' transaction, which may be Nothing, must belong to the given connection, as SqlCommand requires.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Linq

Partial Friend NotInheritable Class clsDbSalesPayments

#Region "Methods - Get Database"

	' 1. GetDataRowLike (pass at least one parameter, like null)
	' 2. GetDataRow (pass primary key)
	' 1. GetDataTable (pass nothing)
	' 2. GetDataTableSort (pass order by)
	' 3. GetDataTable (pass at least one parameter, like null)
	' 4. GetDataTableSort (pass order by and at least one parameter, like null)
	' 5. GetDataTableLike (pass at least one parameter, like null)
	' 6. GetDataTableLikeSort (pass order by and at least one parameter, like null)
	' 7. GetDataTable (pass primary key)
	' 8. GetDataTableSort (pass order by and primary key)
	' 1. GetDataSet (pass nothing)
	' 2. GetDataSetSort (pass order by)
	' 1. GetDataSet (pass at least one parameter, like null)
	' 2. GetDataSetSort (pass order by and at least one parameter, like null)
	' GetDataSetLike (pass at least one parameter), LIKE only supports strings (or null)

	' 1.
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
										  ByVal stTransaction As SqlTransaction, _
										  ByVal ParamArray aspParams() As SqlParameter) As clsDrSalesPayments

		' Stays Nothing when the filter matches no rows, and that Nothing is what the caller gets
		' back.
		Dim drSalesPayments As clsDrSalesPayments = Nothing

		' The name validation below also runs inside this Try. A rejected name therefore reaches
		' the caller through the general Catch, as an ApplicationException whose message is the
		' prefix followed by the validation message.
		Try
			' Build command text
			Dim strCommand As String
			Dim aspParam As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			strCommand = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			' Validate all param names
			For Each aspParam In aspParams
				' Param name must start with "@" and should not contain "," (because command text is fragile)
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' Trim removes "@" from both ends of the name, so "@fldSaleID" is checked as
				' "fldSaleID". IsSalesPaymentsColumn ignores case, so "@FLDSALEID" passes too and
				' is bracketed into the SQL exactly as spelled.
				If Not IsSalesPaymentsColumn(aspParam.ParameterName.Trim(New Char() {"@"c})) Then Throw New ApplicationException("Parameter name is not a column of table ""SalesPayments"". Parameter: " & aspParam.ParameterName)

				' Only a value of type String gets LIKE, so wildcards such as "%" in it take
				' effect. A Long, Decimal, Nothing or DBNull value is not a String and falls
				' through to the "=" form.
				If TypeOf aspParam.Value Is String Then
					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			' Clauses are joined with AND in the order the parameters were passed. For example,
			' @fldSaleID = 7 followed by @fldPaymentID = 3 gives "... FROM [SalesPayments] WHERE
			' [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID". An empty parameter
			' array leaves the WHERE out, and every row is read.
			If lstWhere.Count > 0 Then strCommand += " WHERE " + Join(lstWhere.ToArray, " AND ")

			' Create the command
			Using scmSelect As New SqlCommand(strCommand, scConnection, stTransaction)
				' The value is in seconds and applies to the whole Fill below.
				scmSelect.CommandTimeout = 30
				' The caller's own SqlParameter objects are attached, so the names written into
				' the WHERE text and the names in the collection match by construction. ADO.NET
				' refuses a parameter that another command's collection already holds, so passing
				' the same instances to a second call makes AddRange throw.
				scmSelect.Parameters.AddRange(aspParams)

				Using sdaSalesPayments As New SqlDataAdapter(scmSelect)
					Using dtSalesPayments As New clsDtSalesPayments
						' Retrieve data
						sdaSalesPayments.Fill(dtSalesPayments)

						' No ORDER BY is applied here. When several rows match, the server decides
						' which one comes first, and only that row is returned.
						If dtSalesPayments.Rows.Count > 0 Then
							drSalesPayments = dtSalesPayments.Rows(0)
						End If
					End Using

				End Using 'sdaSalesPayments

			End Using 'scmSelect

		Catch eThread As System.Threading.ThreadAbortException
			' Rethrown unchanged so that the abort is not turned into the ApplicationException
			' built below.
			Throw

		Catch ex As Exception
			' The original SqlException or validation error stays reachable as InnerException;
			' callers only ever receive ApplicationException from this method.
			Throw New ApplicationException("clsDbSalesPayments.GetDataRow: " & _
			   "Error retrieving data from table ""SalesPayments"": " & _
			   ex.Message, ex)

		End Try ' (indentation)

		Return drSalesPayments

	End Function 'GetDataRowLike


	' 2.
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
										  ByVal stTransaction As SqlTransaction, _
										  ByVal lngfldSaleID As Long, _
										  ByVal lngfldPaymentID As Long) As clsDrSalesPayments

		' Stays Nothing when no row has this pair of key values.
		Dim drSalesPayments As clsDrSalesPayments = Nothing

		Try
			' Build command text
			Dim strCommand As String

			' Both key values are bound as parameters, not concatenated into the text. A row is
			' returned only when both columns match.
			strCommand = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] WHERE " & _
				"[fldSaleID] = @fldSaleID AND " & _
					"[fldPaymentID] = @fldPaymentID" 

			' Create the command
			Using scmSelect As New SqlCommand(strCommand, scConnection, stTransaction)
				scmSelect.CommandTimeout = 30

				' Create parameters and append to the parameters list
				scmSelect.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
					' AddWithValue infers the SQL type from the Long arguments, so both parameters
					' are sent as bigint.
					scmSelect.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

				Using sdaSalesPayments As New SqlDataAdapter(scmSelect)
					Using dtSalesPayments As New clsDtSalesPayments
						' Retrieve data
						sdaSalesPayments.Fill(dtSalesPayments)

						' Only the first row is kept. The typed table that held it is disposed
						' when its Using block ends, and only the row is handed back.
						If dtSalesPayments.Rows.Count > 0 Then
							drSalesPayments = dtSalesPayments.Rows(0)
						End If
					End Using

				End Using 'sdaSalesPayments

			End Using 'scmSelect

		Catch eThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataRow: " & _
			   "Error retrieving data from table ""SalesPayments"": " & _
			   ex.Message, ex)

		End Try ' (indentation)

		Return drSalesPayments

	End Function 'GetDataRow


	' 1.
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
										ByVal stTransaction As SqlTransaction) As clsDtSalesPayments

		' Assigned only inside the Using block. If anything fails earlier, the Catch throws, so
		' the Return below is reached only after a successful Fill.
		Dim dtSalesPayments As clsDtSalesPayments

		Try
			' Build command text
			Dim strCommand As String

			' No WHERE and no ORDER BY, so every row is read and the server sets the order.
			strCommand = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			' Create the command
			Using scmSelect As New SqlCommand(strCommand, scConnection, stTransaction)
				scmSelect.CommandTimeout = 30

				Using sdaSalesPayments As New SqlDataAdapter(scmSelect)
					' Not wrapped in Using, because the filled table is handed to the caller, who
					' then owns it.
					dtSalesPayments = New clsDtSalesPayments

					' Retrieve data
					sdaSalesPayments.Fill(dtSalesPayments)

				End Using 'sdaSalesPayments

			End Using 'scmSelect

		Catch eThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataTable: " & _
			   "Error retrieving data from table ""SalesPayments"": " & _
			   ex.Message, ex)

		End Try ' (indentation)

		Return dtSalesPayments

	End Function 'GetDataTable

	' 2.
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
										ByVal scConnection As SqlConnection, _
										ByVal stTransaction As SqlTransaction) As clsDtSalesPayments

		Dim dtSalesPayments As clsDtSalesPayments

		Try
			' Build command text
			Dim strCommand As String

			' CheckOrderBy throws on disallowed sort text and otherwise returns it unchanged. For
			' example, "fldPaymentAmount DESC" yields "... FROM [SalesPayments] ORDER BY
			' fldPaymentAmount DESC".
			strCommand = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]" & " ORDER BY " & CheckOrderBy(strOrderBy)

			' Create the command
			Using scmSelect As New SqlCommand(strCommand, scConnection, stTransaction)
				scmSelect.CommandTimeout = 30

				Using sdaSalesPayments As New SqlDataAdapter(scmSelect)
					dtSalesPayments = New clsDtSalesPayments

					' Retrieve data
					sdaSalesPayments.Fill(dtSalesPayments)

				End Using 'sdaSalesPayments

			End Using 'scmSelect

		Catch eThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataTable: " & _
			   "Error retrieving data from table ""SalesPayments"": " & _
			   ex.Message, ex)

		End Try ' (indentation)

		Return dtSalesPayments

	End Function 'GetDataTableSort

	' 3.
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
										ByVal stTransaction As SqlTransaction, _
										ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesPayments

		Dim dtSalesPayments As clsDtSalesPayments

		Try
			' Build command text
			Dim strCommand As String
			Dim aspParam As SqlParameter
			' Collects one "[column] = @name" clause per parameter, in the caller's order.
			Dim lstWhere As New Generic.List(Of String)

			strCommand = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			' Validate all param names
			For Each aspParam In aspParams
				' Param name must start with "@" and should not contain "," (because command text is fragile)
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If Not IsSalesPaymentsColumn(aspParam.ParameterName.Trim(New Char() {"@"c})) Then Throw New ApplicationException("Parameter name is not a column of table ""SalesPayments"". Parameter: " & aspParam.ParameterName)

				' Every parameter here, strings included, is compared with "=". A "%" in a string
				' value is therefore matched literally, not as a wildcard; the Like variants are
				' the ones that switch strings to LIKE.
				lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then strCommand += " WHERE " + Join(lstWhere.ToArray, " AND ")

			' Create the command
			Using scmSelect As New SqlCommand(strCommand, scConnection, stTransaction)
				scmSelect.CommandTimeout = 30
				' Attached only after every name has passed validation, so a rejected name never
				' reaches the command.
				scmSelect.Parameters.AddRange(aspParams)

				Using sdaSalesPayments As New SqlDataAdapter(scmSelect)
					dtSalesPayments = New clsDtSalesPayments

					' Retrieve data
					sdaSalesPayments.Fill(dtSalesPayments)

				End Using 'sdaSalesPayments

			End Using 'scmSelect

		Catch eThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataTable: " & _
			   "Error retrieving data from table ""SalesPayments"": " & _
			   ex.Message, ex)

		End Try ' (indentation)

		Return dtSalesPayments

	End Function 'GetDataTable

	' 4.
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
										ByVal scConnection As SqlConnection, _
										ByVal stTransaction As SqlTransaction, _
										ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesPayments

		Dim dtSalesPayments As clsDtSalesPayments

		Try
			' Build command text
			Dim strCommand As String
			Dim aspParam As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			strCommand = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			' Validate all param names
			For Each aspParam In aspParams
				' Param name must start with "@" and should not contain "," (because command text is fragile)
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If Not IsSalesPaymentsColumn(aspParam.ParameterName.Trim(New Char() {"@"c})) Then Throw New ApplicationException("Parameter name is not a column of table ""SalesPayments"". Parameter: " & aspParam.ParameterName)

				lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then strCommand += " WHERE " + Join(lstWhere.ToArray, " AND ")

			' ORDER BY must follow the WHERE clause. Because the sort text is checked after the
			' filter names, a bad filter name is reported before a bad sort order.
			strCommand = strCommand & " ORDER BY " & CheckOrderBy(strOrderBy)

			' Create the command
			Using scmSelect As New SqlCommand(strCommand, scConnection, stTransaction)
				scmSelect.CommandTimeout = 30
				scmSelect.Parameters.AddRange(aspParams)

				Using sdaSalesPayments As New SqlDataAdapter(scmSelect)
					dtSalesPayments = New clsDtSalesPayments

					' Retrieve data
					sdaSalesPayments.Fill(dtSalesPayments)

				End Using 'sdaSalesPayments

			End Using 'scmSelect

		Catch eThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataTable: " & _
			   "Error retrieving data from table ""SalesPayments"": " & _
			   ex.Message, ex)

		End Try ' (indentation)

		Return dtSalesPayments

	End Function 'GetDataTableSort

	' 5.
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
										ByVal stTransaction As SqlTransaction, _
										ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesPayments

		Dim dtSalesPayments As clsDtSalesPayments

		Try
			' Build command text
			Dim strCommand As String
			Dim aspParam As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			strCommand = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			' Validate all param names
			For Each aspParam In aspParams
				' Param name must start with "@" and should not contain "," (because command text is fragile)
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If Not IsSalesPaymentsColumn(aspParam.ParameterName.Trim(New Char() {"@"c})) Then Throw New ApplicationException("Parameter name is not a column of table ""SalesPayments"". Parameter: " & aspParam.ParameterName)

				' A String value such as "1%" for @fldPaymentAmount becomes "[fldPaymentAmount]
				' LIKE @fldPaymentAmount", while a Long value for @fldSaleID in the same call
				' stays "[fldSaleID] = @fldSaleID".
				If TypeOf aspParam.Value Is String Then
					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then strCommand += " WHERE " + Join(lstWhere.ToArray, " AND ")

			' Create the command
			Using scmSelect As New SqlCommand(strCommand, scConnection, stTransaction)
				scmSelect.CommandTimeout = 30
				scmSelect.Parameters.AddRange(aspParams)

				Using sdaSalesPayments As New SqlDataAdapter(scmSelect)
					' A new table is created on each call and is filled only with rows that
					' satisfy every clause.
					dtSalesPayments = New clsDtSalesPayments

					' Retrieve data
					sdaSalesPayments.Fill(dtSalesPayments)

				End Using 'sdaSalesPayments

			End Using 'scmSelect

		Catch eThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataTable: " & _
			   "Error retrieving data from table ""SalesPayments"": " & _
			   ex.Message, ex)

		End Try ' (indentation)

		Return dtSalesPayments

	End Function 'GetDataTableLike

	' 6.
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
										ByVal scConnection As SqlConnection, _
										ByVal stTransaction As SqlTransaction, _
										ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesPayments

		Dim dtSalesPayments As clsDtSalesPayments

		Try
			' Build command text
			Dim strCommand As String
			Dim aspParam As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			strCommand = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			' Validate all param names
			For Each aspParam In aspParams
				' Param name must start with "@" and should not contain "," (because command text is fragile)
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If Not IsSalesPaymentsColumn(aspParam.ParameterName.Trim(New Char() {"@"c})) Then Throw New ApplicationException("Parameter name is not a column of table ""SalesPayments"". Parameter: " & aspParam.ParameterName)

				If TypeOf aspParam.Value Is String Then
					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then strCommand += " WHERE " + Join(lstWhere.ToArray, " AND ")

			' The sort applies after the mixed LIKE and "=" filter, e.g. "... WHERE [fldSaleID] =
			' @fldSaleID ORDER BY fldPaymentID ASC".
			strCommand = strCommand & " ORDER BY " & CheckOrderBy(strOrderBy)

			' Create the command
			Using scmSelect As New SqlCommand(strCommand, scConnection, stTransaction)
				scmSelect.CommandTimeout = 30
				scmSelect.Parameters.AddRange(aspParams)

				Using sdaSalesPayments As New SqlDataAdapter(scmSelect)
					dtSalesPayments = New clsDtSalesPayments

					' Retrieve data
					sdaSalesPayments.Fill(dtSalesPayments)

				End Using 'sdaSalesPayments

			End Using 'scmSelect

		Catch eThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataTable: " & _
			   "Error retrieving data from table ""SalesPayments"": " & _
			   ex.Message, ex)

		End Try ' (indentation)

		Return dtSalesPayments

	End Function 'GetDataTableLikeSort

	' 7.
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
										ByVal stTransaction As SqlTransaction, _
										  ByVal lngfldSaleID As Long, _
										  ByVal lngfldPaymentID As Long) As clsDtSalesPayments

		Dim dtSalesPayments As clsDtSalesPayments

		Try
			' Build command text
			Dim strCommand As String

			' When no row matches, the result is an empty table rather than Nothing, which differs
			' from GetDataRow for the same key pair.
			strCommand = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] WHERE " & _
				"[fldSaleID] = @fldSaleID AND " & _
					"[fldPaymentID] = @fldPaymentID" 

			' Create the command
			Using scmSelect As New SqlCommand(strCommand, scConnection, stTransaction)
				scmSelect.CommandTimeout = 30

				' Create parameters and append to the parameters list
				scmSelect.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
					scmSelect.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

				Using sdaSalesPayments As New SqlDataAdapter(scmSelect)
					dtSalesPayments = New clsDtSalesPayments

					' Retrieve data
					sdaSalesPayments.Fill(dtSalesPayments)

				End Using 'sdaSalesPayments

			End Using 'scmSelect

		Catch eThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataTable: " & _
			   "Error retrieving data from table ""SalesPayments"": " & _
			   ex.Message, ex)

		End Try ' (indentation)

		Return dtSalesPayments

	End Function 'GetDataTable

	' 8.
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
										ByVal scConnection As SqlConnection, _
										ByVal stTransaction As SqlTransaction, _
										  ByVal lngfldSaleID As Long, _
										  ByVal lngfldPaymentID As Long) As clsDtSalesPayments

		Dim dtSalesPayments As clsDtSalesPayments

		Try
			' Build command text
			Dim strCommand As String

			' The key filter and the validated sort text form a single statement. The two key
			' parameters are bound after this text is fixed, and their names match the
			' placeholders written here.
			strCommand = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments] WHERE " & _
				"[fldSaleID] = @fldSaleID AND " & _
					"[fldPaymentID] = @fldPaymentID" & " ORDER BY " & CheckOrderBy(strOrderBy)

			' Create the command
			Using scmSelect As New SqlCommand(strCommand, scConnection, stTransaction)
				scmSelect.CommandTimeout = 30

				' Create parameters and append to the parameters list
				scmSelect.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
					scmSelect.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

				Using sdaSalesPayments As New SqlDataAdapter(scmSelect)
					dtSalesPayments = New clsDtSalesPayments

					' Retrieve data
					sdaSalesPayments.Fill(dtSalesPayments)

				End Using 'sdaSalesPayments

			End Using 'scmSelect

		Catch eThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataTable: " & _
			   "Error retrieving data from table ""SalesPayments"": " & _
			   ex.Message, ex)

		End Try ' (indentation)

		Return dtSalesPayments

	End Function 'GetDataTableSort

	' 1.
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
										ByVal stTransaction As SqlTransaction) As clsDsSalesPayments

		Dim dsSalesPayments As clsDsSalesPayments

		Try
			' Build command text
			Dim strCommand As String

			' Same query as the table variant, but the result is placed inside a typed DataSet.
			strCommand = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			' Create the command
			Using scmSelect As New SqlCommand(strCommand, scConnection, stTransaction)
			scmSelect.CommandTimeout = 30

				Using sdaSalesPayments As New SqlDataAdapter(scmSelect)
					' Passing "SalesPayments" as the source table name makes Fill load into the
					' DataSet table of that name, adding one if the DataSet lacks it.
					dsSalesPayments = New clsDsSalesPayments

					' Retrieve data
					sdaSalesPayments.Fill(dsSalesPayments, "SalesPayments")

				End Using 'sdaSalesPayments

			End Using 'scmSelect

		Catch eThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataSet: " & _
			   "Error retrieving data from table ""SalesPayments"": " & _
			   ex.Message, ex)

		End Try ' (indentation)

		Return dsSalesPayments

	End Function 'GetDataSet

	' 2.
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
										ByVal scConnection As SqlConnection, _
										ByVal stTransaction As SqlTransaction) As clsDsSalesPayments

		Dim dsSalesPayments As clsDsSalesPayments

		Try
			' Build command text
			Dim strCommand As String

			' The sort text goes through the same CheckOrderBy gate as in the table variants
			' before it is appended.
			strCommand = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]" & " ORDER BY " & CheckOrderBy(strOrderBy)

			' Create the command
			Using scmSelect As New SqlCommand(strCommand, scConnection, stTransaction)
			scmSelect.CommandTimeout = 30

				Using sdaSalesPayments As New SqlDataAdapter(scmSelect)
					dsSalesPayments = New clsDsSalesPayments

					' Retrieve data
					sdaSalesPayments.Fill(dsSalesPayments, "SalesPayments")

				End Using 'sdaSalesPayments

			End Using 'scmSelect

		Catch eThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataSet: " & _
			   "Error retrieving data from table ""SalesPayments"": " & _
			   ex.Message, ex)

		End Try ' (indentation)

		Return dsSalesPayments

	End Function 'GetDataSetSort

	' 1.
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
										ByVal stTransaction As SqlTransaction, _
										ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesPayments

		Dim dsSalesPayments As clsDsSalesPayments

		Try
			' Build command text
			Dim strCommand As String
			Dim aspParam As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			strCommand = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			' Validate all param names
			For Each aspParam In aspParams
				' Param name must start with "@" and should not contain "," (because command text is fragile)
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' Same name rules as the table variants: a leading "@" is required, and the
				' remaining name must be one of the three columns.
				If Not IsSalesPaymentsColumn(aspParam.ParameterName.Trim(New Char() {"@"c})) Then Throw New ApplicationException("Parameter name is not a column of table ""SalesPayments"". Parameter: " & aspParam.ParameterName)

				lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then strCommand += " WHERE " + Join(lstWhere.ToArray, " AND ")

			' Create the command
			Using scmSelect As New SqlCommand(strCommand, scConnection, stTransaction)
			scmSelect.CommandTimeout = 30
				' The caller's parameters are attached after validation. Each one is then held by
				' this command's collection.
				scmSelect.Parameters.AddRange(aspParams)

				Using sdaSalesPayments As New SqlDataAdapter(scmSelect)
					dsSalesPayments = New clsDsSalesPayments

					' Retrieve data
					sdaSalesPayments.Fill(dsSalesPayments, "SalesPayments")

				End Using 'sdaSalesPayments

			End Using 'scmSelect

		Catch eThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataSet: " & _
			   "Error retrieving data from table ""SalesPayments"": " & _
			   ex.Message, ex)

		End Try ' (indentation)

		Return dsSalesPayments

	End Function 'GetDataSet

	' 2.
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
										ByVal scConnection As SqlConnection, _
										ByVal stTransaction As SqlTransaction, _
										ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesPayments

		Dim dsSalesPayments As clsDsSalesPayments

		Try
			' Build command text
			Dim strCommand As String
			Dim aspParam As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			strCommand = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			' Validate all param names
			For Each aspParam In aspParams
				' Param name must start with "@" and should not contain "," (because command text is fragile)
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If Not IsSalesPaymentsColumn(aspParam.ParameterName.Trim(New Char() {"@"c})) Then Throw New ApplicationException("Parameter name is not a column of table ""SalesPayments"". Parameter: " & aspParam.ParameterName)

				lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then strCommand += " WHERE " + Join(lstWhere.ToArray, " AND ")

			' The sort is appended after any WHERE clause. With an empty parameter array, this
			' produces a plain "... FROM [SalesPayments] ORDER BY ..." statement.
			strCommand = strCommand & " ORDER BY " & CheckOrderBy(strOrderBy)

			' Create the command
			Using scmSelect As New SqlCommand(strCommand, scConnection, stTransaction)
			scmSelect.CommandTimeout = 30
				scmSelect.Parameters.AddRange(aspParams)

				Using sdaSalesPayments As New SqlDataAdapter(scmSelect)
					dsSalesPayments = New clsDsSalesPayments

					' Retrieve data
					sdaSalesPayments.Fill(dsSalesPayments, "SalesPayments")

				End Using 'sdaSalesPayments

			End Using 'scmSelect

		Catch eThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataSet: " & _
			   "Error retrieving data from table ""SalesPayments"": " & _
			   ex.Message, ex)

		End Try ' (indentation)

		Return dsSalesPayments

	End Function 'GetDataSetSort

	' GetDataSetLike
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
										ByVal stTransaction As SqlTransaction, _
									  ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesPayments

		Dim dsSalesPayments As clsDsSalesPayments

		Try
			' Build command text
			Dim strCommand As String
			Dim aspParam As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			strCommand = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			' Validate all param names
			For Each aspParam In aspParams
				' Param name must start with "@" and should not contain "," (because command text is fragile)
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If Not IsSalesPaymentsColumn(aspParam.ParameterName.Trim(New Char() {"@"c})) Then Throw New ApplicationException("Parameter name is not a column of table ""SalesPayments"". Parameter: " & aspParam.ParameterName)

				' Same string-only LIKE rule as GetDataTableLike. A Nothing or DBNull value is not
				' a String and gets "=".
				If TypeOf aspParam.Value Is String Then
					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then strCommand += " WHERE " + Join(lstWhere.ToArray, " AND ")

			' Create the command
			Using scmSelect As New SqlCommand(strCommand, scConnection, stTransaction)
			scmSelect.CommandTimeout = 30
				scmSelect.Parameters.AddRange(aspParams)

				Using sdaSalesPayments As New SqlDataAdapter(scmSelect)
					' The new DataSet is filled here and returned to the caller, who owns it.
					dsSalesPayments = New clsDsSalesPayments

					' Retrieve data
					sdaSalesPayments.Fill(dsSalesPayments, "SalesPayments")

				End Using 'sdaSalesPayments

			End Using 'scmSelect

		Catch eThread As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbSalesPayments.GetDataSet: " & _
			   "Error retrieving data from table ""SalesPayments"": " & _
			   ex.Message, ex)

		End Try ' (indentation)

		Return dsSalesPayments

	End Function 'GetDataSetLike


#End Region

#Region "Methods - Validation"

	' Column names of table "SalesPayments" (case-insensitive)
	Private Shared Function IsSalesPaymentsColumn(ByVal strName As String) As Boolean
		' ToLowerInvariant makes the test independent of case and culture, so "FldSaleId" and
		' "FLDSALEID" both return True. Any other text, including a name with brackets or
		' surrounding spaces, returns False.
		Select Case strName.ToLowerInvariant()
			Case "fldsaleid", "fldpaymentid", "fldpaymentamount"
				Return True
		End Select
		Return False
	End Function 'IsSalesPaymentsColumn

	' Sort order: comma separated columns, each optionally followed by ASC or DESC
	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
		' Holds one comma-separated sort item, then the words of that item.
		Dim strItem As String
		Dim astrWords() As String

		' VB Split turns an empty sort string into a single empty item, and that item fails below.
		' A trailing comma, as in "fldSaleID,", also leaves an empty item and throws.
		For Each strItem In Split(strOrderBy, ",")
			' Only spaces separate words, and empty entries are dropped, so " fldSaleID   DESC"
			' yields two words. A tab is not a separator, so "fldSaleID<tab>DESC" stays one word
			' and fails the column check.
			astrWords = strItem.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)

			' Brackets are trimmed only for this check. For example, "fldSaleID DESC,
			' [fldPaymentID]" splits into "fldSaleID DESC" and " [fldPaymentID]": the first yields
			' the words fldSaleID and DESC, and the second yields [fldPaymentID], which is checked
			' as fldPaymentID. Both items pass.
			If astrWords.Length = 0 OrElse astrWords.Length > 2 OrElse _
			   Not IsSalesPaymentsColumn(astrWords(0).Trim(New Char() {"["c, "]"c})) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			' A second word is accepted only if it is ASC or DESC in any letter case. An item with
			' three or more words has already been rejected above.
			If astrWords.Length = 2 AndAlso _
			   Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
					String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If
		Next

		' The caller's text is returned as passed, not rebuilt from the checked words, so its
		' spacing and brackets go into the SQL unchanged.
		Return strOrderBy
	End Function 'CheckOrderBy

#End Region

End Class 'clsDbSalesPayments
