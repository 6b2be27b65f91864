' Reads rows from the Company table into typed tables and typed datasets. Every method selects the
' same fixed column list and differs only in how it builds the WHERE and ORDER BY parts. The
' ParamArray overloads turn each SqlParameter name into a column filter and join the filters with
' AND. The CompanyID overloads filter on that one column, and the two-argument dataset overloads
' read the whole table. Each method runs its command on the caller's connection and optional
' transaction with a 15-second timeout, fills a new result object through SqlDataAdapter, and
' wraps any failure except a thread abort in an ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region "Public Methods - GetDataTable"
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' GetDataTable
	''' </summary>
	''' <param name="scConnection">The sql connection to use</param>
	''' <param name="stTransaction">The sql transaction to use (or null)</param>
	''' <param name="aspParams">an array of sqlParameters</param>
	''' <returns>clsRalbetoDtCompany</returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCompany
		' Everything, including the parameter-name check below, runs inside this Try. A name
		' without '@' therefore reaches the caller as the outer "Error retrieving data"
		' ApplicationException, with the name-check exception as its InnerException.
		Try
		Dim strSQL As String
		' Holds one condition per parameter. It stays empty when no parameters are passed, which
		' leaves the query unfiltered and returns the whole table.
		Dim lstWhere As New List(Of String)

		' The columns are named explicitly, so the filled table's columns come back in this order
		' whatever the table's physical order. A column added to the database table is not read
		' here until it is added to this list and to the same list in the other methods.
		strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN]" & _
		" FROM [Company]"

		' Add WHERE clauses
		For Each spParam As SqlParameter In aspParams
			' Parameter names double as column names, so each must begin with '@' to be a valid
			' parameter reference. The check runs before any SQL is sent to the server.
			If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			' Trim strips '@' from both ends to get the bracketed column name. For example,
			' parameters @StateID = 3 and @CompanyInactive = False produce the conditions
			' "[StateID] = @StateID" and "[CompanyInactive] = @CompanyInactive".
			lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
		Next
		' With those two example conditions, the query ends in " WHERE [StateID] = @StateID AND
		' [CompanyInactive] = @CompanyInactive". Conditions are only ever joined with AND, so a
		' row must satisfy every one of them.
		If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

		' Passing stTransaction lets the read take part in the caller's transaction and see that
		' transaction's own uncommitted changes; with Nothing, the command runs outside any
		' transaction. A non-null transaction must belong to scConnection, or SqlClient rejects
		' the command.
		Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
			' The timeout is in seconds. A slower query raises a SqlException, which the catch
			' below wraps.
			cmdSelect.CommandTimeout = 15
			' Adds the caller's own SqlParameter objects, whose names already match the SQL text
			' built above. SqlClient lets a parameter belong to only one command's collection at a
			' time, so callers should build fresh parameters for each call.
			cmdSelect.Parameters.AddRange(aspParams)

			Using daAdapter As New SqlDataAdapter(cmdSelect)
				' Fill the dataset
				GetDataTable = New clsRalbetoDtCompany
				' Fill opens scConnection if it is closed and closes it again afterwards, but
				' leaves an already open connection open. No matching rows gives an empty table
				' rather than Nothing.
				daAdapter.Fill(GetDataTable)
			End Using

		End Using

		Catch e As System.Threading.ThreadAbortException
			' Rethrows the abort unchanged, so the next handler does not wrap it as an ordinary
			' data error.
			Throw
		Catch ex As Exception
			' Wraps every other failure and keeps the original as InnerException. Its message is
			' also copied into the new text, so logs show the cause directly.
			Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & ex.Message, ex)
		End Try
	End Function
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' GetDataTableSort
	''' </summary>
	''' <param name="strOrderBy">A string containing the SQL order by</param>
	''' <param name="scConnection">The sql connection to use</param>
	''' <param name="stTransaction">The sql transaction to use (or null)</param>
	''' <param name="aspParams">an array of sqlParameters</param>
	''' <returns>clsRalbetoDtCompany</returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort( _
	ByVal strOrderBy As String, _
	ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, _
	ByVal ParamArray aspParams() As SqlParameter) _
	As clsRalbetoDtCompany

		' Filters exactly as the unsorted ParamArray GetDataTable does. The only difference is the
		' ORDER BY text appended after the WHERE clause, which sets the row order in the returned
		' table.
		Try
		Dim strSQL As String
		Dim lstWhere As New List(Of String)

		strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN]" & _
		" FROM [Company]"

		' Add WHERE clauses
		For Each spParam As SqlParameter In aspParams
			' Same '@' rule as in GetDataTable; a bad name is wrapped by the outer catch like any
			' other failure.
			If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
		Next
		' WHERE must precede ORDER BY for the statement to be valid, which is why the sort text is
		' appended only after this line.
		If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

		' strOrderBy is appended verbatim after any WHERE clause, so it must be a complete SQL
		' sort list such as "[CompanyName] DESC".
		strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
		' The whole statement, including the sort text, is fixed before the command is created;
		' only the filter values travel as parameters.
		Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
			cmdSelect.CommandTimeout = 15
			cmdSelect.Parameters.AddRange(aspParams)

			Using daAdapter As New SqlDataAdapter(cmdSelect)
				' Fill the dataset
				GetDataTableSort = New clsRalbetoDtCompany
				' A DataTable keeps rows in the order they are added, so the typed table holds the
				' server's sorted order until something re-sorts it.
				daAdapter.Fill(GetDataTableSort)
			End Using

		End Using
		Catch e As System.Threading.ThreadAbortException
			' As in GetDataTable, an abort passes through unwrapped.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & ex.Message, ex)
		End Try
	End Function
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' GetDataTableLike
	''' </summary>
	''' <param name="scConnection">The sql connection to use</param>
	''' <param name="stTransaction">The sql transaction to use (or null)</param>
	''' <param name="aspParams">an array of sqlParameters</param>
	''' <returns>clsRalbetoDtCompany</returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataTableLike( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter) _
		As clsRalbetoDtCompany
		' Builds the same filtered query as GetDataTable, except that string-valued parameters are
		' matched with LIKE instead of =.
		Try
		Dim strSQL As String
		Dim lstWhere As New List(Of String)

		strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN]" & _
		" FROM [Company]"

		' Add WHERE clauses
		For Each spParam As SqlParameter In aspParams
			If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			' The choice depends on the parameter's current Value, not on its SqlDbType. A String
			' uses LIKE; anything else, including Nothing or DBNull, uses =.
			If TypeOf (spParam.Value) Is String Then
				' No wildcards are added here, so the caller puts them in the value. For example,
				' @CompanyName = "Acme%" gives "[CompanyName] LIKE @CompanyName" and matches names
				' starting with Acme, while "Acme" with no wildcard matches only that name.
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
			Else
				' Numbers, booleans and dates keep plain equality. For example, @CompanyName =
				' "B%" followed by @StateID = 3 yields "[CompanyName] LIKE @CompanyName AND
				' [StateID] = @StateID".
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			End If
		Next

		' Conditions appear in the order the parameters were passed. That order does not change
		' the result, because every condition must hold.
		If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

		Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
			cmdSelect.CommandTimeout = 15
			' Values are sent as typed parameters, so wildcard characters inside a string value
			' are read by LIKE, but the value never becomes part of the SQL text.
			cmdSelect.Parameters.AddRange(aspParams)

			Using daAdapter As New SqlDataAdapter(cmdSelect)
				' Fill the dataset
				GetDataTableLike = New clsRalbetoDtCompany
				' Fills the implicit return variable. If Fill throws, the catch replaces the
				' result with an exception, so a partly filled table never reaches the caller.
				daAdapter.Fill(GetDataTableLike)
			End Using

		End Using
		Catch e As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & ex.Message, ex)
		End Try
	End Function
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' GetDataTableLikeSort
	''' </summary>
	''' <param name="strOrderBy">A string containing the SQL order by</param>
	''' <param name="scConnection">The sql connection to use</param>
	''' <param name="stTransaction">The sql transaction to use (or null)</param>
	''' <param name="aspParams">an array of sqlParameters</param>
	''' <returns>clsRalbetoDtCompany</returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataTableLikeSort( _
	ByVal strOrderBy As String, _
	ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, _
	ByVal ParamArray aspParams() As SqlParameter) _
		As clsRalbetoDtCompany
		' Combines the LIKE-or-equals filtering of GetDataTableLike with the ORDER BY handling of
		' GetDataTableSort.
		Try
		Dim strSQL As String
		Dim lstWhere As New List(Of String)

		strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN]" & _
		" FROM [Company]"

		' Add WHERE clauses
		For Each spParam As SqlParameter In aspParams
			If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			' Uses the same Value-based operator choice as GetDataTableLike, so a string value
			' without wildcards behaves as an exact match here too.
			If TypeOf (spParam.Value) Is String Then
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
			Else
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			End If
		Next

		If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

		' ORDER BY follows the WHERE clause, or follows FROM directly when no parameters were
		' passed, so a call with no filters returns the whole table sorted.
		strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
		Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
			cmdSelect.CommandTimeout = 15
			cmdSelect.Parameters.AddRange(aspParams)

			Using daAdapter As New SqlDataAdapter(cmdSelect)
				' Fill the dataset
				GetDataTableLikeSort = New clsRalbetoDtCompany
				' Rows are added in the server's sorted order, and a failure at any point is
				' turned into the wrapped exception below.
				daAdapter.Fill(GetDataTableLikeSort)
			End Using

		End Using
		Catch e As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & ex.Message, ex)
		End Try
	End Function
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' GetDataTable
	''' </summary>
	''' <param name="scConnection">The sql connection to use</param>
	''' <param name="stTransaction">The sql transaction to use (or null)</param>
	''' <param name="intCompanyID">Integer containing the value for CompanyID to select on</param>
	''' <returns>clsRalbetoDtCompany containing the selected row</returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCompanyID As Integer) As clsRalbetoDtCompany
		' Needs no name check or clause building, because the filter is fixed to CompanyID alone.
		Dim strSQL As String
		Try
		strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN]" & _
		" FROM [Company] WHERE [CompanyID] = @CompanyID"


		Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
			sqlCmd.CommandTimeout = 15

			' AddWithValue infers an Int parameter from the Integer argument, which matches the
			' @CompanyID placeholder already in the SQL text.
			sqlCmd.Parameters.AddWithValue("@CompanyID", intCompanyID)

			Using sqlDa As New SqlDataAdapter(sqlCmd)
				GetDataTable = New clsRalbetoDtCompany
				' An id with no matching row yields an empty table rather than an error, so
				' callers should check the row count before reading a row.
				sqlDa.Fill(GetDataTable)
			End Using

		End Using
		Catch e As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & ex.Message, ex)
		End Try
	End Function
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' GetDataTableSort
	''' </summary>
	''' <param name="strOrderBy">A string containing the SQL order by</param>
	''' <param name="scConnection">The sql connection to use</param>
	''' <param name="stTransaction">The sql transaction to use (or null)</param>
	''' <param name="intCompanyID">Integer containing the value for CompanyID to select on</param>
	''' <returns>clsRalbetoDtCompany containing the selected row</returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort( _
	ByVal strOrderBy As String,
	ByVal scConnection As SqlConnection,
	ByVal stTransaction As SqlTransaction, ByVal intCompanyID As Integer) As clsRalbetoDtCompany
		' Same CompanyID-only filter as the previous overload, with the caller's sort text
		' appended.
		Dim strSQL As String
		Try
		' The ORDER BY only orders rows that share this one CompanyID value.
		strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN]" & _
		" FROM [Company] WHERE [CompanyID] = @CompanyID ORDER BY " & OrderByTerm(strOrderBy)


		Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
			sqlCmd.CommandTimeout = 15

			' The parameter name must match the placeholder in the text above, or SqlClient
			' reports an undeclared variable, which the catch then wraps.
			sqlCmd.Parameters.AddWithValue("@CompanyID", intCompanyID)

			Using sqlDa As New SqlDataAdapter(sqlCmd)
				GetDataTableSort = New clsRalbetoDtCompany
				sqlDa.Fill(GetDataTableSort)
			End Using

		End Using
		Catch e As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompany.GetDataTable: Error retrieving data from table ""Company"": " & ex.Message, ex)
		End Try
	End Function
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' GetDataSet
	''' </summary>
	''' <param name="scConnection">The sql connection to use</param>
	''' <param name="stTransaction">The sql transaction to use (or null)</param>
	''' <returns>clsRalbetoDsCompany</returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsCompany
		' Reads every Company row with no filter, so the table's size alone decides how many rows
		' come back and how close the query comes to the 15-second timeout.
		Dim strSQL As String
		Try
		strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN]" & _
		" FROM [Company]"


		Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
			' Nothing but the timeout needs setting, because this query takes no parameters.
			sqlCmd.CommandTimeout = 15


			Using sqlDa As New SqlDataAdapter(sqlCmd)
				GetDataSet = New clsRalbetoDsCompany
				' The table name passed to Fill chooses the DataTable that receives the rows. An
				' existing table named "Company" in the dataset is filled; otherwise Fill creates
				' one with that name, so the name must match the typed dataset's table for its
				' typed accessors to see the rows.
				sqlDa.Fill(GetDataSet, "Company")
			End Using

		End Using
		Catch e As System.Threading.ThreadAbortException
			' The abort passes through unchanged, as in the table readers.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & ex.Message, ex)
		End Try
	End Function
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' GetDataSetSort
	''' </summary>
	''' <param name="strOrderBy">A string containing the SQL order by</param>
	''' <param name="scConnection">The sql connection to use</param>
	''' <param name="stTransaction">The sql transaction to use (or null)</param>
	''' <returns>clsRalbetoDsCompany</returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort( _
	ByVal strOrderBy As String,
	ByVal scConnection As SqlConnection,
	ByVal stTransaction As SqlTransaction) As clsRalbetoDsCompany
		Dim strSQL As String
		' Loads the whole table into the typed dataset, sorted by strOrderBy.
		Try
		' There is no WHERE clause, so the sort text follows FROM directly and applies to the
		' whole table.
		strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN]" & _
		" FROM [Company] ORDER BY " & OrderByTerm(strOrderBy)


		Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
			sqlCmd.CommandTimeout = 15


			Using sqlDa As New SqlDataAdapter(sqlCmd)
				GetDataSetSort = New clsRalbetoDsCompany
				' Rows enter the "Company" table in server order, so the dataset's table keeps the
				' requested sort.
				sqlDa.Fill(GetDataSetSort, "Company")
			End Using

		End Using
		Catch e As System.Threading.ThreadAbortException
			' Same abort handling as every other method in this class.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & ex.Message, ex)
		End Try
	End Function
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' GetDataSet
	''' </summary>
	''' <param name="scConnection">The sql connection to use</param>
	''' <param name="stTransaction">The sql transaction to use (or null)</param>
	''' <param name="aspParams">an array of SqlParameters</param>
	''' <returns>clsRalbetoDsCompany</returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCompany
		' Uses the same equality filtering and '@' rule as the ParamArray GetDataTable, but the
		' rows go into the "Company" table of a new typed dataset instead of a standalone typed
		' table.
		Try
		Dim strSQL As String
		Dim lstWhere As New List(Of String)

		strSQL = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN]" & _
		" FROM [Company]"

		' Add WHERE clauses
		For Each spParam As SqlParameter In aspParams
			If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
		Next
		' A call with no parameters builds the same unfiltered query as the two-argument
		' GetDataSet overload.
		If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

		Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
			cmdSelect.CommandTimeout = 15
			' The caller's parameter objects join this command's collection here, so the
			' one-collection-at-a-time rule noted for GetDataTable applies.
			cmdSelect.Parameters.AddRange(aspParams)

			Using daAdapter As New SqlDataAdapter(cmdSelect)
				' Fill the dataset
				GetDataSet = New clsRalbetoDsCompany
				' Fills by table name, so the rows land in the dataset's "Company" table, as in
				' the parameterless overload.
				daAdapter.Fill(GetDataSet, "Company")
			End Using

		End Using
		Catch e As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Failures are reported under the GetDataSet name, with the same message text as the
			' parameterless overload.
			Throw New ApplicationException("clsRalbetoDbCompany.GetDataSet: Error retrieving data from table ""Company"": " & ex.Message, ex)
		End Try
	End Function
#End Region

End Class
