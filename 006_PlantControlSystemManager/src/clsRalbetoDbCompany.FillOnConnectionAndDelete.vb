' Reads rows of the Company table into a DataTable named "Company" inside a caller's DataSet, and
' deletes single Company rows by ID. Each read overload starts from the same fixed column list,
' optionally adds a WHERE clause and an ORDER BY, then runs the query through a SqlDataAdapter on
' the caller's connection, optionally inside the caller's transaction. In the parameter-driven
' overloads, each SqlParameter name is also the column it filters, so "@CompanyName" filters
' [CompanyName]. Delete opens its own connection instead. Every failure except a thread abort is
' wrapped in an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompany

#Region "Class Methods"

	'******************************************************************************
	' Fills a DataSet with RALBETO.Company records, based on a LIKE comparison
	'
	' Throws: ApplicationException
	' Created: 2014-11-19
	'******************************************************************************
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())
		' Uses the connection without a transaction. If scConnection already has a local
		' transaction pending, SqlClient refuses to run the command, and that error comes back
		' wrapped like any other; use the transaction overload in that case.
		Try
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			' Holds one SQL predicate per parameter, in the order the parameters were passed.
			Dim aConditions As New List(Of String)

			' The same column list is repeated in every read method, so each call shapes the
			' "Company" DataTable the same way. A column added to or removed from the table has to
			' be changed in every copy.
			strSql = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

			' An empty ParamArray skips this loop, leaves aConditions empty, and so selects every
			' row.
			For Each spParam In aspParams
				' Throwing here aborts before any SQL runs. Because the throw is inside the Try,
				' the catch below wraps it a second time, so the caller sees this message as the
				' inner exception.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' The comparison is chosen from the runtime type of Value, not from the
				' parameter's SqlDbType. A String gets LIKE; an Integer, Boolean, Date or DBNull
				' value gets equality.
				If TypeOf spParam.Value Is String Then
					' Trim("@"c) strips '@' from both ends of the name, so "@CompanyName" becomes
					' "[CompanyName] LIKE @CompanyName". Wildcards must already be in the value:
					' "Acme%" matches names starting with Acme, while plain "Acme" matches only
					' that exact text.
					aConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					' A DBNull value also lands here as "= @Name". Under SQL NULL rules that
					' comparison is never true, so it matches no rows rather than the NULL ones.
					aConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If aConditions.Count > 0 Then
				' Every predicate must hold. For example, "@CompanyName"="A%" with "@StateID"=2
				' gives " WHERE [CompanyName] LIKE @CompanyName AND [StateID] = @StateID".
				strSql &= " WHERE " & Join(aConditions.ToArray, " AND ")
			End If

			' The sort text goes into the SQL exactly as written and must be a valid ORDER BY list
			' such as "[CompanyName], [CompanyID] DESC".
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' The caller owns scConnection and it is not disposed here. The adapter opens it for
			' the fill if it is closed and closes it again afterwards; an already open connection
			' is left open.
			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
				' Fifteen seconds, half the SqlClient default, after which the query is cancelled
				' and the timeout surfaces through the catch below.
				cmCommand.CommandTimeout = 15

				' The caller's SqlParameter objects themselves join this command's collection. A
				' SqlParameter can belong to only one collection at a time, so each call needs its
				' own parameter instances.
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapater As New SqlClient.SqlDataAdapter(cmCommand)
					' Creates the "Company" table if the DataSet lacks it, otherwise adds to the
					' existing one. Calling again on the same DataSet appends duplicate rows
					' unless that table already has a primary key, in which case matching rows are
					' refreshed.
					daAdapater.Fill(dsDataSet, "Company")
				End Using
			End Using

		Catch exc As System.Threading.ThreadAbortException
			' A bare Throw rethrows the abort with its original stack, and keeps the general
			' handler below from turning it into an ApplicationException.
			Throw

		Catch exc As Exception
			' The prefix says Fill for every read variant in this class, so the inner exception
			' and stack trace are what identify the failing overload.
			Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & exc.Message, exc)
		End Try
	End Sub

	'******************************************************************************
	' Fills a DataSet with Company records
	'
	' Throws: ApplicationException
	' Created: 2006-10-13
	'******************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal intCompanyID As Integer)
		' Reads the row or rows whose CompanyID equals intCompanyID, on the caller's connection
		' with no transaction.
		Try
			Dim strSql As String = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company] WHERE [CompanyID] = @CompanyID"

			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
				cmCommand.CommandTimeout = 15

				' AddWithValue infers SqlDbType.Int from the Integer argument, so the value is
				' sent typed rather than as text.
				cmCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)

				Using daAdapater As New SqlClient.SqlDataAdapter(cmCommand)
					' An ID with no match adds no rows and raises no error; callers must check the
					' row count themselves.
					daAdapater.Fill(dsDataSet, "Company")
				End Using
			End Using

		Catch exc As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & exc.Message, exc)
		End Try
	End Sub

	'******************************************************************************
	' Fills a DataSet with Company records
	'
	' Throws: ApplicationException
	' Created: 2006-10-13
	'******************************************************************************
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intCompanyID As Integer)
		Try
			' The ORDER BY text is placed after the fixed WHERE, as SQL requires. With a single-ID
			' filter the sort only changes anything when more than one row carries that ID.
			Dim strSql As String = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company] WHERE [CompanyID] = @CompanyID ORDER BY " & OrderByTerm(strOrderBy)

			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection)
				cmCommand.CommandTimeout = 15

				cmCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)

				Using daAdapater As New SqlClient.SqlDataAdapter(cmCommand)
					daAdapater.Fill(dsDataSet, "Company")
				End Using
			End Using

		Catch exc As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & exc.Message, exc)
		End Try
	End Sub

	'******************************************************************************
	' Fills a DataSet with Company records
	'
	' Throws: ApplicationException
	' Created: 2006-10-13
	'******************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		' Reads the whole table with no filter, through a command enlisted in stTransaction.
		Try
			Dim strSql As String = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

			' stTransaction must belong to scConnection. Running inside it lets the read see
			' changes that transaction has made but not yet committed.
			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15

				Using daAdapater As New SqlClient.SqlDataAdapter(cmCommand)
					' No WHERE clause, so the fill brings in every Company row and its cost grows
					' with the table.
					daAdapater.Fill(dsDataSet, "Company")
				End Using
			End Using

		Catch exc As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & exc.Message, exc)
		End Try
	End Sub

	'******************************************************************************
	' Fills a DataSet with Company records
	'
	' Throws: ApplicationException
	' Created: 2006-10-13
	'******************************************************************************
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		Try
			' With no filter, ORDER BY follows FROM directly, giving the whole table in the
			' requested order.
			Dim strSql As String = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company] ORDER BY " & OrderByTerm(strOrderBy)

			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15

				Using daAdapater As New SqlClient.SqlDataAdapter(cmCommand)
					daAdapater.Fill(dsDataSet, "Company")
				End Using
			End Using

		Catch exc As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & exc.Message, exc)
		End Try
	End Sub

	'******************************************************************************
	' Fills a DataSet with Company records
	'
	' Throws: ApplicationException
	' Created: 2014-11-19
	'******************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Equality-only counterpart of FillLike; every parameter, strings included, is compared
		' with "=".
		Try
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim aConditions As New List(Of String)

			strSql = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Unlike the LIKE variants, a string such as "Acme%" is matched literally here, so
				' '%' and '_' act as ordinary characters.
				aConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If aConditions.Count > 0 Then
				' Zero parameters means no WHERE and therefore every row, still inside
				' stTransaction.
				strSql &= " WHERE " & Join(aConditions.ToArray, " AND ")
			End If

			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15

				' The same objects that named the columns supply the values, so a parameter's name
				' and value always line up with its predicate.
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapater As New SqlClient.SqlDataAdapter(cmCommand)
					daAdapater.Fill(dsDataSet, "Company")
				End Using
			End Using

		Catch exc As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			' The thrown parameter-name error from the loop above also ends up wrapped here.
			Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & exc.Message, exc)
		End Try
	End Sub

	'******************************************************************************
	' Fills a DataSet with Company records
	'
	' Throws: ApplicationException
	' Created: 2015-02-05
	'******************************************************************************
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Combines the equality filter of the previous overload with a caller-chosen sort, inside
		' stTransaction.
		Try
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim aConditions As New List(Of String)

			strSql = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				aConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If aConditions.Count > 0 Then
				strSql &= " WHERE " & Join(aConditions.ToArray, " AND ")
			End If

			' Appended only after the optional WHERE so that the clauses stay in valid SQL order;
			' this applies even when no conditions were added.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15

				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapater As New SqlClient.SqlDataAdapter(cmCommand)
					daAdapater.Fill(dsDataSet, "Company")
				End Using
			End Using

		Catch exc As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & exc.Message, exc)
		End Try
	End Sub

	'******************************************************************************
	' Fills a DataSet with Company records, based on a LIKE comparison
	'
	' Throws: ApplicationException
	' Created: 2015-02-05
	'******************************************************************************
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Same LIKE-or-equality filter as FillLikeSort, without a sort, with the command enlisted
		' in stTransaction.
		Try
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim aConditions As New List(Of String)

			strSql = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' A parameter whose Value is Nothing is not a String, so it gets the "=" form.
				If TypeOf spParam.Value Is String Then
					aConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If aConditions.Count > 0 Then
				strSql &= " WHERE " & Join(aConditions.ToArray, " AND ")
			End If

			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15

				' Parameters must carry the same '@' names used in the predicates above, or SQL
				' Server reports an undeclared variable.
				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapater As New SqlClient.SqlDataAdapter(cmCommand)
					daAdapater.Fill(dsDataSet, "Company")
				End Using
			End Using

		Catch exc As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & exc.Message, exc)
		End Try
	End Sub

	'******************************************************************************
	' Fills a DataSet with Company records, based on a LIKE comparison
	'
	' Throws: ApplicationException
	' Created: 2015-02-05
	'******************************************************************************
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' The full combination: per-parameter LIKE or equality filter, caller sort, and the
		' caller's transaction.
		Try
			Dim strSql As String
			Dim spParam As SqlClient.SqlParameter
			Dim aConditions As New List(Of String)

			strSql = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf spParam.Value Is String Then
					aConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If aConditions.Count > 0 Then
				strSql &= " WHERE " & Join(aConditions.ToArray, " AND ")
			End If

			' Sort text is resolved through OrderByTerm before it joins the SQL, in the same way
			' as in every other sorting overload.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15

				cmCommand.Parameters.AddRange(aspParams)

				Using daAdapater As New SqlClient.SqlDataAdapter(cmCommand)
					daAdapater.Fill(dsDataSet, "Company")
				End Using
			End Using

		Catch exc As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & exc.Message, exc)
		End Try
	End Sub

	'******************************************************************************
	' Fills a DataSet with Company records
	'
	' Throws: ApplicationException
	' Created: 2006-10-13
	'******************************************************************************
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intCompanyID As Integer)
		' ID lookup inside stTransaction, so it can read a Company row that the same transaction
		' inserted or changed before committing.
		Try
			Dim strSql As String = "SELECT [CompanyID], [SuburbID], [CompanyName], [CompanyAddress], [StateID], [CompanyPricingLevel], [CompanyInactive], [CompanyWebsite], [CompanyTruckRunNo], [CompanyDeliveryPriority], [CompanyTerminalNo], [CompanyTypeID], [CompanyCode], [CompanyPostalAddress], [CompanyStatus], [CompanyEditDate], [CompanyRebate], [GroupID], [CompanyCreditDays], [CompanyRequiresOrderNo], [CompanyEmailAddress], [CompanyFax], [CompanyTel], [CompanyCustomText3], [CompanyCustomText2], [CompanyCustomText1], [CompanyCustomText5], [CompanyCustomText4], [CompanyStandingOrderNoDate], [CompanyStandingOrderNo], [CompanyNote], [CompanyIsSynch], [CompanyIsEnableCarton], [HQID], [CompanyReferenceCode], [HooksOnLoan], [CompanyDiscount], [CompanyOrderNote], [CompanySalesNote], [CompanyEntity], [CompanyPostcode], [CompanyContact], [CountryID], [ExcludeExport], [CompanyNotifyBackOrder], [CompanyReqCtnPacking], [SiteID], [CompanyModified], [CompanyEmailOnExport], [CompanyMargin], [CompanyExoAccNo], [CompanyConsumerKey], [CompanyConsumerSecret], [CompanyABN] FROM [Company] WHERE [CompanyID] = @CompanyID"

			Using cmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 15

				' The parameter name here must match "@CompanyID" in the SQL text exactly.
				cmCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)

				Using daAdapater As New SqlClient.SqlDataAdapter(cmCommand)
					daAdapater.Fill(dsDataSet, "Company")
				End Using
			End Using

		Catch exc As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			Throw New ApplicationException("clsRalbetoDbCompany.Fill: Error retrieving data from table ""Company"": " & exc.Message, exc)
		End Try
	End Sub

	'******************************************************************************
	' Deletes a record from the Company table by its primary key
	'
	' Throws: ApplicationException
	' Created: 2006-10-13
	'******************************************************************************
	Friend Shared Sub Delete(ByVal intCompanyID As Integer)
		' Opens its own connection from the global RALBETO connection string, so the delete is never
		' part of a caller's transaction and takes effect as soon as the statement completes. An
		' ID with no matching row deletes nothing and raises no error.
		Try
			' Removes every row whose CompanyID equals the argument; the value is sent as a
			' parameter rather than concatenated into the text.
			Dim strSql As String = "DELETE FROM [Company] WHERE [CompanyID] = @CompanyID"

			' The connection string is read from modGlobals at each call. A failure to open the
			' connection is wrapped by the catch below just like a failed delete.
			Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				cnConnection.Open()

				Using cmCommand As New SqlClient.SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 15

					cmCommand.Parameters.AddWithValue("@CompanyID", intCompanyID)

					' The affected-row count that ExecuteNonQuery returns is discarded, so the
					' caller cannot tell whether a row was actually removed.
					cmCommand.ExecuteNonQuery()
				End Using

				' Closes explicitly before the Using block disposes the connection; on an
				' exception, disposal alone closes it.
				cnConnection.Close()
			End Using

		Catch exc As System.Threading.ThreadAbortException
			Throw

		Catch exc As Exception
			' Carries a Delete-specific prefix, so delete failures can be told apart from the read
			' failures above by message alone.
			Throw New ApplicationException("clsRalbetoDbCompany.Delete: Error deleting data from table ""Company"": " & exc.Message, exc)
		End Try
	End Sub

#End Region

End Class
