Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing

#Region "Public GetDataSetLikeSort Method"

	''' <summary>
	''' Retrieves a clsDsPricing object from the database sorted by the strOrderBy parameter. All parameters are added to the WHERE Clause
	''' For Each parameter, values that are Strings will be added with the LIKE SQL Statement, all other types will be setup with the = SQL 
	''' Statement. All parameter names must begin with @ and the SQLParameter name must match the database field name. 
	''' </summary>
	''' <param name="strOrderBy">Field name to sort by. Accepts more than one field e.g. "field1, field2 DESC, field3"</param>
	''' <param name="scConnection">SqlConnection: Open SqlConnection used to connect to the PcsConnectionString</param>
	''' <param name="stTransaction">SqlTransaction: Current SqlTransaction</param>
	''' <param name="aspParams">Array of Parameters: Fields to search by. FieldName and Value</param>
	''' <returns>clsDsPricing</returns>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricing

		'** Setup the WHERE clause list.
        Dim alWhere As New System.Collections.Generic.List(Of String)

		Dim strSql As String
		Dim spParam As SqlParameter

		' The sort expression is joined into the SQL text, not sent as a parameter, so it is
		' checked against a pattern first. The pattern must match the whole string and allows only
		' column names, each with an optional ASC or DESC. For example, "[fldPricingName] DESC,
		' fldPricingCode" passes, but any quote, semicolon or dash is rejected before a query is
		' built.
		Try
			'** Only field names, brackets, commas and sort directions are allowed in the sort expression
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				' This throw, like the one for a bad parameter name, happens inside the Try. The
				' general Catch below wraps it again, so the caller sees the "Error retrieving
				' data" prefix ahead of this message.
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			'** Set the base SQL string
			strSql = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

			'** Build the parameter list. All parameters must be named:
			'**	@PROPERTY_NAME
			For Each spParam In aspParams

				'** Check for and extract the leading @ for the list
				If Not spParam.ParameterName.StartsWith("@") Then
					' The text after the @ becomes the bracketed column name, so "@fldPricingCode"
					' filters [fldPricingCode]. Trim drops @ from both ends. A name that is not a
					' column of Pricing is only rejected by SQL Server when the query runs.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Only a String value gets LIKE, so % and _ in it act as wildcards. "A%" matches
				' every value starting with A, and a literal % has to be written as [%]. Every
				' other type, DBNull included, uses =, which matches no NULL column while
				' ANSI_NULLS is on.
				If TypeOf spParam.Value Is String Then
					'** If the parameter value is a string, perform a comparison using LIKE
					alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					'** If the parameter value is a non-string then test for an exact match
					alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If

			Next

			'** Now add the WHERE clause
			If alWhere.Count > 0 Then

				'** Reconstruct the WHERE clause
				strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")

			End If

			'** Sort the results
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			'** Execute the query
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' The timeout is in seconds. A slower query raises a SqlException, which the
                ' general Catch wraps.
                scCommand.CommandTimeout = 30

                ' A SqlParameter can belong to only one command's collection, and disposing the
                ' command does not release it. Each call therefore needs fresh SqlParameter
                ' objects. Reusing one from an earlier call throws ArgumentException, which
                ' reaches the caller wrapped.
                scCommand.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(scCommand)
					' The dataset is created before Fill, so a query that matches nothing still
					' returns a clsDsPricing with no rows, not Nothing. Rows go into the table
					' named "Pricing", and the adapter adds that table if the dataset lacks it.
					GetDataSetLikeSort = New clsDsPricing()
					daAdapter.Fill(GetDataSetLikeSort, "Pricing")
				End Using
			End Using

		Catch thrEx As System.Threading.ThreadAbortException
			' This Catch must stay ahead of the general one. Catch clauses are tried in order, and
			' the general one would otherwise wrap a thread abort in an ApplicationException.
			Throw

		Catch thrEx As Exception
			Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & thrEx.Message, thrEx)

		End Try

	End Function

#End Region

#Region "Public GetDataSet Method"

	''' <summary>
	''' Retrieves a clsDsPricing object on the current transaction.
	''' </summary>
	''' <param name="strfldPricingCode">Primary Key Field to search for.</param>
	''' <param name="scConnection">SqlConnection: Open SqlConnection used to connect to the PcsConnectionString</param>
	''' <param name="stTransaction">SqlTransaction: Current SqlTransaction</param>
	''' <returns>clsDsPricing</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
				ByVal strfldPricingCode As String) As clsDsPricing

		Dim strSql As String

		' Returns every column of the Pricing row whose code equals the argument. An unknown code
		' gives an empty Pricing table, not Nothing.
		Try
			'** Set the base SQL string
			strSql = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing] WHERE [fldPricingCode] = @fldPricingCode"

			' Passing stTransaction ties the command to the caller's transaction. When the
			' connection has a pending local transaction, SqlCommand throws unless that same
			' transaction is set on it.
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' AddWithValue takes the parameter type from the String, so the code is sent as
				' nvarchar. A Nothing code leaves the parameter without a value, and SQL Server
				' then rejects the query as missing @fldPricingCode. That error reaches the caller
				' wrapped.
				scCommand.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)

				Using daAdapter As New SqlDataAdapter(scCommand)
					GetDataSet = New clsDsPricing()
					daAdapter.Fill(GetDataSet, "Pricing")
				End Using
			End Using

		Catch thrEx As System.Threading.ThreadAbortException
			Throw

		Catch thrEx As Exception
			Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & thrEx.Message, thrEx)

		End Try

	End Function

#End Region

#Region "Public GetRecord Method"

	''' <summary>
	''' Retrieves a clsDsPricing object on the current transaction.
	''' </summary>
	''' <param name="strfldPricingCode">Primary Key Field to search for.</param>
	''' <param name="scConnection">SqlConnection: Open SqlConnection used to connect to the PcsConnectionString</param>
	''' <param name="stTransaction">SqlTransaction: Current SqlTransaction</param>
	''' <returns>clsDsPricing</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
				ByVal strfldPricingCode As String) As clsDsPricing

		Dim strSql As String

		' Runs the same query as GetDataSet with the same results. Only the method name in the
		' error message differs.
		Try
			'** Set the base SQL string
			strSql = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing] WHERE [fldPricingCode] = @fldPricingCode"

			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)

				Using daAdapter As New SqlDataAdapter(scCommand)
					GetRecord = New clsDsPricing()
					daAdapter.Fill(GetRecord, "Pricing")
				End Using
			End Using

		Catch thrEx As System.Threading.ThreadAbortException
			Throw

		Catch thrEx As Exception
			Throw New ApplicationException("clsDbPricing.GetRecord: Error retrieving data from table ""Pricing"": " & thrEx.Message, thrEx)

		End Try

	End Function

#End Region

#Region "Public GetRecord Method"

    ''' <summary>
    ''' Retrieves a clsDsPricing object from the database based on the value of the aspParams parameters.
    ''' All parameters are added to the WHERE Clause. All parameter names must begin with @ and the SQLParameter name must match
    ''' the database field name. All SQL search parameters must be equal to the input value
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: Open SqlConnection used to connect to the PcsConnectionString</param>
    ''' <param name="stTransaction">SqlTransaction: Current SqlTransaction</param>
    ''' <param name="aspParams">Array of Parameters: Fields to search by. FieldName and Value</param>
    ''' <returns>clsDsPricing</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter) As clsDsPricing

		'** Setup the WHERE clause list.
        Dim alWhere As New System.Collections.Generic.List(Of String)

		Dim strSql As String
		Dim spParam As SqlParameter

		' Every parameter here is an exact match, strings included, so % and _ in a value are
		' compared literally. GetRecordLike is the pattern-matching form.
		Try
			'** Set the base SQL string
			strSql = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

			'** Build the paramter list. All paramters must be named:
			'**	@PROPERTY_NAME
			For Each spParam In aspParams

				'** Check for and extract the leading @ for the list
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				'** Test for exact match
				alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			' With no parameters there is no WHERE clause and every row of Pricing is returned.
			' Several parameters are joined with AND, so a row must satisfy all of them.
			If alWhere.Count > 0 Then

				'** Reconstruct the WHERE clause
				strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")

			End If

			'** Execute the query
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' The same rule applies as in GetDataSetLikeSort: these parameter objects must not
                ' already belong to another command.
                scCommand.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(scCommand)
					GetRecord = New clsDsPricing()
					daAdapter.Fill(GetRecord, "Pricing")
				End Using
			End Using

		Catch thrEx As System.Threading.ThreadAbortException
			' Rethrown unwrapped for the same reason as above, and it must stay before the general
			' Catch.
			Throw

		Catch thrEx As Exception
			Throw New ApplicationException("clsDbPricing.GetRecord: Error retrieving data from table ""Pricing"": " & thrEx.Message, thrEx)

		End Try

	End Function

#End Region

#Region "Public GetRecordLike Method"

    ''' <summary>
    ''' Retrieves a clsDsPricing object from the database based on the value of the aspParams parameters.
    ''' All parameters are added to the WHERE Clause. All parameter names must begin with @ and the SQLParameter name must match
    ''' the database field name. For Each parameter, values that are Strings will be added with the LIKE SQL Statement,
    ''' all other types will be setup with the = SQL Statement.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection: Open SqlConnection used to connect to the PcsConnectionString</param>
    ''' <param name="stTransaction">SqlTransaction: Current SqlTransaction</param>
    ''' <param name="aspParams">Array of Parameters: Fields to search by. FieldName and Value</param>
    ''' <returns>clsDsPricing</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter) As clsDsPricing

		'** Setup the WHERE clause list.
        Dim alWhere As New System.Collections.Generic.List(Of String)

		Dim strSql As String
		Dim spParam As SqlParameter

		' Builds the same LIKE and = filter as GetDataSetLikeSort but adds no ORDER BY, so row
		' order is whatever SQL Server returns.
		Try

			'** Set the base SQL string
			strSql = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"



			'** Build the parameter list. All parameters must be named:
			'**	@PROPERTY_NAME
			For Each spParam In aspParams

				'** Check for and extract the leading @ for the list
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' The choice depends on the runtime type of Value, not on SqlDbType. A String
				' value therefore gets LIKE even when the parameter is typed as a number.
				If TypeOf spParam.Value Is String Then
					'** If the paramter value is a String, perform a comparison using LIKE
					alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					'** If the parameter value is a non-string then test for an exact match
					alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If

			Next

			If alWhere.Count > 0 Then

				'** Reconstruct the WHERE clause with all built values
				strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")

			End If

			'** Execute the query
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(scCommand)
					GetRecordLike = New clsDsPricing()
					daAdapter.Fill(GetRecordLike, "Pricing")
				End Using
			End Using

		Catch thrEx As System.Threading.ThreadAbortException
			Throw

		Catch thrEx As Exception
			Throw New ApplicationException("clsDbPricing.GetRecord: Error retrieving data from table ""Pricing"": " & thrEx.Message, thrEx)

		End Try

	End Function

#End Region

#Region "Public Fill Method"

    ''' <summary>
    ''' Fills a clsDsPricing object from the Pricing table.
    ''' </summary>
    ''' <param name="dsDataSet">The clsDsPricing object to fill with data.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

		Dim strSql As String

		Try
			'** Set the base SQL string
			strSql = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

			' Opens its own connection from the global connection string, so this read takes no
			' part in any transaction the caller holds.
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					Using daAdapter As New SqlDataAdapter(scCommand)
						' Fill adds to whatever the dataset's Pricing table already holds. If that
						' table has a primary key, rows with a matching key are updated. Without a
						' key, calling Fill twice leaves each row in the table twice.
						daAdapter.Fill(dsDataSet, "Pricing")
					End Using
				End Using

				' End Using also closes the connection when Fill throws, so the connection is
				' released on both paths.
				scConnection.Close()
			End Using

		Catch thrEx As System.Threading.ThreadAbortException
			Throw

		Catch thrEx As Exception
			Throw New ApplicationException("clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " & thrEx.Message, thrEx)

		End Try

	End Sub

#End Region

#Region "Public FillSort Method"

    ''' <summary>
    ''' Fills a clsDsPricing object from the Pricing table.
    ''' </summary>
    ''' <param name="dsDataSet">The clsDsPricing object to fill with data.</param>
    ''' <param name="strOrderBy">Field name to sort by. Accepts more than one field e.g. "field1, field2 DESC, field3"</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

		Dim strSql As String

		' The sort check is the same as in GetDataSetLikeSort and is needed for the same reason,
		' because strOrderBy is joined directly into the query text.
		Try
			'** Only field names, brackets, commas and sort directions are allowed in the sort expression
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				' This exception is also caught below and wrapped with the "clsDbPricing.Fill"
				' prefix.
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			'** Set the base SQL string
			strSql = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing] ORDER BY " & OrderByTerm(strOrderBy)

			' Like Fill, this read runs on a new connection outside any caller's transaction. Rows
			' are added to the dataset in the requested order.
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					Using daAdapter As New SqlDataAdapter(scCommand)
						' Rows are appended to, or merged into, the existing Pricing table just as
						' in Fill. The order of rows already present is unchanged.
						daAdapter.Fill(dsDataSet, "Pricing")
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch thrEx As System.Threading.ThreadAbortException
			Throw

		Catch thrEx As Exception
			Throw New ApplicationException("clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " & thrEx.Message, thrEx)

		End Try

	End Sub

#End Region

#Region "Public Fill Method"

    ''' <summary>
    ''' Fills a clsDsPricing object from the database based on the value of the aspParams parameters.
    ''' All parameters are added to the WHERE Clause. All parameter names must begin with @ and the SQLParameter name must match
    ''' the database field name. All SQL search parameters must be equal to the input value
    ''' </summary>
    ''' <param name="dsDataSet">The clsDsPricing object to fill with data.</param>
    ''' <param name="aspParams">Array of Parameters: Fields to search by. FieldName and Value</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)

		Dim alWhere As New System.Collections.Generic.List(Of String)
		Dim strSql As String
		Dim spParam As SqlParameter

		' Uses the same exact-match filter as the parameter form of GetRecord. It runs on a new
		' connection outside any transaction and fills a dataset the caller supplies.
		Try
			'** Set the base SQL string
			strSql = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

			'**
			'** Parameters are named the same as the base field names
			'**
			For Each spParam In aspParams

				'** Check for and extract the leading @ for the list
				If Not spParam.ParameterName.StartsWith("@") Then
					' The exception is raised before any connection is opened, so a bad name costs
					' no database round trip.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				'** Test for exact match
				alWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

			Next

			' With no parameters this behaves like the plain Fill and loads every row.
			If alWhere.Count > 0 Then

				'** Reconstruct the WHERE clause
				strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")

			End If

			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 30

					' Each call needs fresh SqlParameter objects, because a parameter already
					' attached to another command makes AddRange throw.
					scCommand.Parameters.AddRange(aspParams)

					Using daAdapter As New SqlDataAdapter(scCommand)
						daAdapter.Fill(dsDataSet, "Pricing")
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch thrEx As System.Threading.ThreadAbortException
			' This Catch must stay ahead of the general one so a thread abort is not wrapped in an
			' ApplicationException.
			Throw

		Catch thrEx As Exception
			Throw New ApplicationException("clsDbPricing.Fill: Error retrieving data from table ""Pricing"": " & thrEx.Message, thrEx)

		End Try

	End Sub

#End Region

End Class
