' Reads rows of the Pricing table into the typed clsDtPricing table through SqlClient. It can
' return one row by code, the first row matching filters, all rows, rows matching equality or LIKE
' filters, or rows ordered by a checked sort expression. Each method builds the same fixed column
' list and may append a WHERE clause whose column names come from the SqlParameter names, then an
' ORDER BY clause. It then fills a new table through an SqlDataAdapter on the caller's connection,
' which is not disposed here. The methods share no state, and any failure other than a thread
' abort comes back as an ApplicationException naming the table, with the original exception kept
' as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPricing

#Region "Retrieval Methods"

	''' <summary>
	''' Returns the first row that meets all the given filters, or Nothing when none match. Each
	''' parameter name without its '@' is used as a column name. A String value is compared with
	''' LIKE, so wildcards such as '%' in the value take effect, and any other value is compared
	''' with '='. With no parameters the WHERE clause is left out and the first row of the whole
	''' table is returned. There is no ORDER BY, so which of several matching rows comes first is up
	''' to the server.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPricing

		' Stays Nothing unless the query returns at least one row, which tells the caller that
		' nothing matched.
		Dim drData As clsDrPricing = Nothing

		Try
			Dim strSQLSelect As String
			Dim spParam As SqlParameter
			Dim lstQueryParams As New List(Of String)

			' The same column list is repeated in every method here, so a column change has to be
			' made in each of them. Fill matches the result columns to clsDtPricing columns by
			' name.
			strSQLSelect = "SELECT " & _
			  "[fldPricingCode], " & _
			  "[fldPricingName], " & _
			  "[fldPricingMinWeight], " & _
			  "[fldPricingMaxWeightUnit], " & _
			  "[fldPricingMinFat], " & _
			  "[fldPricingMinFatPenalty], " & _
			  "[fldPricingMinWeightUnit], " & _
			  "[fldPricingMSAPenalty], " & _
			  "[fldPricingDentureThreshold], " & _
			  "[fldPricingDentureThersholdPenalty], " & _
			  "[fldPricingDentureThresholdUnit], " & _
			  "[fldPricingDentureLevel1], " & _
			  "[fldPricingDentureLevel1Penalty], " & _
			  "[fldPricingDentureLevel2], " & _
			  "[fldPricingDentureLevel2Penalty], " & _
			  "[fldPricingMinWeight2], " & _
			  "[fldPricingMaxWeight2], " & _
			  "[fldPricingMinWeightUnit2], " & _
			  "[fldPricingMaxWeightUnit2], " & _
			  "[fldPricingFat1Min], " & _
			  "[fldPricingFat1Penalty], " & _
			  "[fldPricingFat2Penalty], " & _
			  "[fldPricingFat1Max], " & _
			  "[fldPricingFat2Max], " & _
			  "[fldPricingFat2Min], " & _
			  "[fldPricingFat3Min], " & _
			  "[fldPricingFat3Max], " & _
			  "[fldPricingFat3Penalty], " & _
			  "[fldPricingFat4Min], " & _
			  "[fldPricingFat4Max], " & _
			  "[fldPricingFat4Penalty], " & _
			  "[fldPricingFat5Min], " & _
			  "[fldPricingFat5Max], " & _
			  "[fldPricingFat5Penalty], " & _
			  "[fldPricingMaxWeight], " & _
			  "[fldPricingMinWeight3], " & _
			  "[fldPricingMinWeightUnit3], " & _
			  "[fldPricingMaxWeight3], " & _
			  "[fldPricingMaxWeightUnit3], " & _
			  "[fldPricingMinWeight4], " & _
			  "[fldPricingMinWeightUnit4], " & _
			  "[fldPricingMaxWeightUnit4], " & _
			  "[fldPricingMaxWeight4], " & _
			  "[fldPricingWeightPenalty], " & _
			  "[fldPricingWeightPenalty2], " & _
			  "[fldPricingWeightPenalty3], " & _
			  "[fldPricingWeightPenalty4], " & _
			  "[fldPricingMinWeight5], " & _
			  "[fldPricingMinWeightUnit5], " & _
			  "[fldPricingWeightPenalty5], " & _
			  "[fldPricingMaxWeight5], " & _
			  "[fldPricingMaxWeightUnit5], " & _
			  "[fldPricingMinWeight6], " & _
			  "[fldPricingMinWeightUnit6], " & _
			  "[fldPricingWeightPenalty6], " & _
			  "[fldPricingMaxWeight6], " & _
			  "[fldPricingMaxWeightUnit6], " & _
			  "[fldPricingMinWeight7], " & _
			  "[fldPricingMinWeightUnit7], " & _
			  "[fldPricingWeightPenalty7], " & _
			  "[fldPricingMaxWeight7], " & _
			  "[fldPricingMaxWeightUnit7] " & _
			  "FROM [Pricing]"

			For Each spParam In aspParams
				' The name has to start with '@' because it is both the placeholder in the SQL
				' text and, once stripped, the column name. A name such as "fldPricingCode" is
				' rejected before any SQL is sent.
				If Not spParam.ParameterName.StartsWith("@") Then
					' Thrown inside the Try, so the catch below wraps it again, and callers find
					' this message inside the outer one and as its InnerException.
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					  "Parameter: " & spParam.ParameterName)
				End If
				' Example: "@fldPricingName" with the value "Beef%" gives "[fldPricingName] LIKE
				' @fldPricingName", while "@fldPricingMinFat" with a Decimal value gives
				' "[fldPricingMinFat] = @fldPricingMinFat".
				If TypeOf spParam.Value Is String Then
					' Trim removes '@' characters from both ends of the name, not only the leading
					' one.
					lstQueryParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
					  spParam.ParameterName)
				Else
					lstQueryParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
					  spParam.ParameterName)
				End If
			Next

			' The conditions are joined with AND, so a row has to meet every filter. Two filters
			' give "WHERE [fldPricingName] LIKE @fldPricingName AND [fldPricingCode] =
			' @fldPricingCode".
			If lstQueryParams.Count > 0 Then
				strSQLSelect &= " WHERE " & Join(lstQueryParams.ToArray, " AND ")
			End If

			' Fill opens the connection if it is closed and closes it again afterwards, and leaves
			' an already open connection open, so callers may pass either.
			Using cmdSelect As New SqlClient.SqlCommand(strSQLSelect, scConnection)
				' After thirty seconds the command fails, and the error is wrapped by the catch
				' below.
				cmdSelect.CommandTimeout = 30
				' The caller's SqlParameter objects are attached as they are. An SqlParameter can
				' belong to only one parameter collection, so each call needs parameter objects
				' not already added to another command.
				cmdSelect.Parameters.AddRange(aspParams)
				Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
					' This table is disposed at the end of the block, and only its first row is
					' handed back.
					Using dtData As New clsDtPricing
						daData.Fill(dtData)

						If dtData.Rows.Count > 0 Then
							drData = dtData.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged rather than wrapped, so the runtime's abort
			' handling still sees its own exception type.
			Throw
		Catch ex As Exception
			' The original message is copied into the new one, and the original exception stays
			' reachable as InnerException.
			Throw New ApplicationException("clsDbPricing.GetDataRow: " & _
			  "Error retrieving data from table ""Pricing"": " & ex.Message, ex)
		End Try

		Return drData

	End Function

	''' <summary>
	''' Looks up a row by exact pricing code and returns it, or returns Nothing when no row has that
	''' code. Only the first returned row is kept.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal strfldPricingCode As String) As clsDrPricing

		Dim drData As clsDrPricing = Nothing

		Try
			Dim strSQLSelect As String

			strSQLSelect = "SELECT " & _
			  "[fldPricingCode], " & _
			  "[fldPricingName], " & _
			  "[fldPricingMinWeight], " & _
			  "[fldPricingMaxWeightUnit], " & _
			  "[fldPricingMinFat], " & _
			  "[fldPricingMinFatPenalty], " & _
			  "[fldPricingMinWeightUnit], " & _
			  "[fldPricingMSAPenalty], " & _
			  "[fldPricingDentureThreshold], " & _
			  "[fldPricingDentureThersholdPenalty], " & _
			  "[fldPricingDentureThresholdUnit], " & _
			  "[fldPricingDentureLevel1], " & _
			  "[fldPricingDentureLevel1Penalty], " & _
			  "[fldPricingDentureLevel2], " & _
			  "[fldPricingDentureLevel2Penalty], " & _
			  "[fldPricingMinWeight2], " & _
			  "[fldPricingMaxWeight2], " & _
			  "[fldPricingMinWeightUnit2], " & _
			  "[fldPricingMaxWeightUnit2], " & _
			  "[fldPricingFat1Min], " & _
			  "[fldPricingFat1Penalty], " & _
			  "[fldPricingFat2Penalty], " & _
			  "[fldPricingFat1Max], " & _
			  "[fldPricingFat2Max], " & _
			  "[fldPricingFat2Min], " & _
			  "[fldPricingFat3Min], " & _
			  "[fldPricingFat3Max], " & _
			  "[fldPricingFat3Penalty], " & _
			  "[fldPricingFat4Min], " & _
			  "[fldPricingFat4Max], " & _
			  "[fldPricingFat4Penalty], " & _
			  "[fldPricingFat5Min], " & _
			  "[fldPricingFat5Max], " & _
			  "[fldPricingFat5Penalty], " & _
			  "[fldPricingMaxWeight], " & _
			  "[fldPricingMinWeight3], " & _
			  "[fldPricingMinWeightUnit3], " & _
			  "[fldPricingMaxWeight3], " & _
			  "[fldPricingMaxWeightUnit3], " & _
			  "[fldPricingMinWeight4], " & _
			  "[fldPricingMinWeightUnit4], " & _
			  "[fldPricingMaxWeightUnit4], " & _
			  "[fldPricingMaxWeight4], " & _
			  "[fldPricingWeightPenalty], " & _
			  "[fldPricingWeightPenalty2], " & _
			  "[fldPricingWeightPenalty3], " & _
			  "[fldPricingWeightPenalty4], " & _
			  "[fldPricingMinWeight5], " & _
			  "[fldPricingMinWeightUnit5], " & _
			  "[fldPricingWeightPenalty5], " & _
			  "[fldPricingMaxWeight5], " & _
			  "[fldPricingMaxWeightUnit5], " & _
			  "[fldPricingMinWeight6], " & _
			  "[fldPricingMinWeightUnit6], " & _
			  "[fldPricingWeightPenalty6], " & _
			  "[fldPricingMaxWeight6], " & _
			  "[fldPricingMaxWeightUnit6], " & _
			  "[fldPricingMinWeight7], " & _
			  "[fldPricingMinWeightUnit7], " & _
			  "[fldPricingWeightPenalty7], " & _
			  "[fldPricingMaxWeight7], " & _
			  "[fldPricingMaxWeightUnit7] " & _
			  "FROM [Pricing] " & _
			  "WHERE [fldPricingCode] = @fldPricingCode"

			Using cmdSelect As New SqlClient.SqlCommand(strSQLSelect, scConnection)
				cmdSelect.CommandTimeout = 30
				' The code is passed as a parameter, not written into the SQL text. AddWithValue
				' infers NVarChar from the String argument.
				cmdSelect.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)

				Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
					Using dtData As New clsDtPricing
						daData.Fill(dtData)

						' When no row has the code the table stays empty and drData keeps its
						' Nothing.
						If dtData.Rows.Count > 0 Then
							drData = dtData.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Wrapped the same way as in the other lookups, with the cause kept as InnerException.
			Throw New ApplicationException("clsDbPricing.GetDataRow: " & _
			  "Error retrieving data from table ""Pricing"": " & ex.Message, ex)
		End Try

		Return drData

	End Function

	''' <summary>
	''' Returns every row of Pricing in whatever order the server delivers them. When the table has
	''' no rows, the result is an empty clsDtPricing rather than Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtPricing

		' Assigned only inside the Try. Every path that skips the assignment ends in a throw, so
		' the Return never sees it unset.
		Dim dtData As clsDtPricing

		Try
			Dim strSQLSelect As String

			strSQLSelect = "SELECT " & _
			  "[fldPricingCode], " & _
			  "[fldPricingName], " & _
			  "[fldPricingMinWeight], " & _
			  "[fldPricingMaxWeightUnit], " & _
			  "[fldPricingMinFat], " & _
			  "[fldPricingMinFatPenalty], " & _
			  "[fldPricingMinWeightUnit], " & _
			  "[fldPricingMSAPenalty], " & _
			  "[fldPricingDentureThreshold], " & _
			  "[fldPricingDentureThersholdPenalty], " & _
			  "[fldPricingDentureThresholdUnit], " & _
			  "[fldPricingDentureLevel1], " & _
			  "[fldPricingDentureLevel1Penalty], " & _
			  "[fldPricingDentureLevel2], " & _
			  "[fldPricingDentureLevel2Penalty], " & _
			  "[fldPricingMinWeight2], " & _
			  "[fldPricingMaxWeight2], " & _
			  "[fldPricingMinWeightUnit2], " & _
			  "[fldPricingMaxWeightUnit2], " & _
			  "[fldPricingFat1Min], " & _
			  "[fldPricingFat1Penalty], " & _
			  "[fldPricingFat2Penalty], " & _
			  "[fldPricingFat1Max], " & _
			  "[fldPricingFat2Max], " & _
			  "[fldPricingFat2Min], " & _
			  "[fldPricingFat3Min], " & _
			  "[fldPricingFat3Max], " & _
			  "[fldPricingFat3Penalty], " & _
			  "[fldPricingFat4Min], " & _
			  "[fldPricingFat4Max], " & _
			  "[fldPricingFat4Penalty], " & _
			  "[fldPricingFat5Min], " & _
			  "[fldPricingFat5Max], " & _
			  "[fldPricingFat5Penalty], " & _
			  "[fldPricingMaxWeight], " & _
			  "[fldPricingMinWeight3], " & _
			  "[fldPricingMinWeightUnit3], " & _
			  "[fldPricingMaxWeight3], " & _
			  "[fldPricingMaxWeightUnit3], " & _
			  "[fldPricingMinWeight4], " & _
			  "[fldPricingMinWeightUnit4], " & _
			  "[fldPricingMaxWeightUnit4], " & _
			  "[fldPricingMaxWeight4], " & _
			  "[fldPricingWeightPenalty], " & _
			  "[fldPricingWeightPenalty2], " & _
			  "[fldPricingWeightPenalty3], " & _
			  "[fldPricingWeightPenalty4], " & _
			  "[fldPricingMinWeight5], " & _
			  "[fldPricingMinWeightUnit5], " & _
			  "[fldPricingWeightPenalty5], " & _
			  "[fldPricingMaxWeight5], " & _
			  "[fldPricingMaxWeightUnit5], " & _
			  "[fldPricingMinWeight6], " & _
			  "[fldPricingMinWeightUnit6], " & _
			  "[fldPricingWeightPenalty6], " & _
			  "[fldPricingMaxWeight6], " & _
			  "[fldPricingMaxWeightUnit6], " & _
			  "[fldPricingMinWeight7], " & _
			  "[fldPricingMinWeightUnit7], " & _
			  "[fldPricingWeightPenalty7], " & _
			  "[fldPricingMaxWeight7], " & _
			  "[fldPricingMaxWeightUnit7] " & _
			  "FROM [Pricing]"

			Using cmdSelect As New SqlClient.SqlCommand(strSQLSelect, scConnection)
				cmdSelect.CommandTimeout = 30

				Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
					' Created inside the adapter's Using but not in a Using of its own, because
					' this table is the result handed to the caller.
					dtData = New clsDtPricing
					daData.Fill(dtData)
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPricing.GetDataTable: " & _
			  "Error retrieving data from table ""Pricing"": " & ex.Message, ex)
		End Try

		Return dtData

	End Function

	''' <summary>
	''' Returns all rows ordered by strOrderBy. The sort text is checked against the pattern below
	''' before the SQL is built. A Nothing or empty value skips the check and goes straight to
	''' OrderByTerm.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
	  ByVal scConnection As SqlClient.SqlConnection) As clsDtPricing

		Dim dtData As clsDtPricing

		' The sort check sits inside the Try, so a rejected sort text also reaches the caller
		' wrapped in the outer ApplicationException.
		Try
			Dim strSQLSelect As String

			' The pattern admits only a comma-separated list of column names, each optionally
			' bracketed, optionally prefixed by one qualifier and optionally followed by ASC or
			' DESC. "fldPricingName DESC, [fldPricingCode]" passes, while "LEN(fldPricingName)"
			' and names holding quotes, semicolons or spaces are rejected.
			If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, _
			  "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", _
			  RegexOptions.IgnoreCase) Then
				' No SQL has been built or sent yet when this is thrown.
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			' Whatever OrderByTerm returns is placed right after "ORDER BY", so its result has to
			' be valid SQL sort text.
			strSQLSelect = "SELECT " & _
			  "[fldPricingCode], " & _
			  "[fldPricingName], " & _
			  "[fldPricingMinWeight], " & _
			  "[fldPricingMaxWeightUnit], " & _
			  "[fldPricingMinFat], " & _
			  "[fldPricingMinFatPenalty], " & _
			  "[fldPricingMinWeightUnit], " & _
			  "[fldPricingMSAPenalty], " & _
			  "[fldPricingDentureThreshold], " & _
			  "[fldPricingDentureThersholdPenalty], " & _
			  "[fldPricingDentureThresholdUnit], " & _
			  "[fldPricingDentureLevel1], " & _
			  "[fldPricingDentureLevel1Penalty], " & _
			  "[fldPricingDentureLevel2], " & _
			  "[fldPricingDentureLevel2Penalty], " & _
			  "[fldPricingMinWeight2], " & _
			  "[fldPricingMaxWeight2], " & _
			  "[fldPricingMinWeightUnit2], " & _
			  "[fldPricingMaxWeightUnit2], " & _
			  "[fldPricingFat1Min], " & _
			  "[fldPricingFat1Penalty], " & _
			  "[fldPricingFat2Penalty], " & _
			  "[fldPricingFat1Max], " & _
			  "[fldPricingFat2Max], " & _
			  "[fldPricingFat2Min], " & _
			  "[fldPricingFat3Min], " & _
			  "[fldPricingFat3Max], " & _
			  "[fldPricingFat3Penalty], " & _
			  "[fldPricingFat4Min], " & _
			  "[fldPricingFat4Max], " & _
			  "[fldPricingFat4Penalty], " & _
			  "[fldPricingFat5Min], " & _
			  "[fldPricingFat5Max], " & _
			  "[fldPricingFat5Penalty], " & _
			  "[fldPricingMaxWeight], " & _
			  "[fldPricingMinWeight3], " & _
			  "[fldPricingMinWeightUnit3], " & _
			  "[fldPricingMaxWeight3], " & _
			  "[fldPricingMaxWeightUnit3], " & _
			  "[fldPricingMinWeight4], " & _
			  "[fldPricingMinWeightUnit4], " & _
			  "[fldPricingMaxWeightUnit4], " & _
			  "[fldPricingMaxWeight4], " & _
			  "[fldPricingWeightPenalty], " & _
			  "[fldPricingWeightPenalty2], " & _
			  "[fldPricingWeightPenalty3], " & _
			  "[fldPricingWeightPenalty4], " & _
			  "[fldPricingMinWeight5], " & _
			  "[fldPricingMinWeightUnit5], " & _
			  "[fldPricingWeightPenalty5], " & _
			  "[fldPricingMaxWeight5], " & _
			  "[fldPricingMaxWeightUnit5], " & _
			  "[fldPricingMinWeight6], " & _
			  "[fldPricingMinWeightUnit6], " & _
			  "[fldPricingWeightPenalty6], " & _
			  "[fldPricingMaxWeight6], " & _
			  "[fldPricingMaxWeightUnit6], " & _
			  "[fldPricingMinWeight7], " & _
			  "[fldPricingMinWeightUnit7], " & _
			  "[fldPricingWeightPenalty7], " & _
			  "[fldPricingMaxWeight7], " & _
			  "[fldPricingMaxWeightUnit7] " & _
			  "FROM [Pricing] ORDER BY " & _
			  OrderByTerm(strOrderBy)

			' The built text has no parameters, because the sort expression cannot be passed as a
			' parameter value.
			Using cmdSelect As New SqlClient.SqlCommand(strSQLSelect, scConnection)
				cmdSelect.CommandTimeout = 30

				Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
					dtData = New clsDtPricing
					daData.Fill(dtData)
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPricing.GetDataTable: " & _
			  "Error retrieving data from table ""Pricing"": " & ex.Message, ex)
		End Try

		Return dtData

	End Function

	''' <summary>
	''' Returns all rows whose columns equal the given parameter values, with one '=' condition per
	''' parameter joined by AND. Unlike the Like methods, String values are matched exactly here. No
	''' parameters means no WHERE clause and every row.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPricing

		Dim dtData As clsDtPricing

		Try
			Dim strSQLSelect As String
			Dim spParam As SqlParameter
			Dim lstQueryParams As New List(Of String)

			strSQLSelect = "SELECT " & _
			  "[fldPricingCode], " & _
			  "[fldPricingName], " & _
			  "[fldPricingMinWeight], " & _
			  "[fldPricingMaxWeightUnit], " & _
			  "[fldPricingMinFat], " & _
			  "[fldPricingMinFatPenalty], " & _
			  "[fldPricingMinWeightUnit], " & _
			  "[fldPricingMSAPenalty], " & _
			  "[fldPricingDentureThreshold], " & _
			  "[fldPricingDentureThersholdPenalty], " & _
			  "[fldPricingDentureThresholdUnit], " & _
			  "[fldPricingDentureLevel1], " & _
			  "[fldPricingDentureLevel1Penalty], " & _
			  "[fldPricingDentureLevel2], " & _
			  "[fldPricingDentureLevel2Penalty], " & _
			  "[fldPricingMinWeight2], " & _
			  "[fldPricingMaxWeight2], " & _
			  "[fldPricingMinWeightUnit2], " & _
			  "[fldPricingMaxWeightUnit2], " & _
			  "[fldPricingFat1Min], " & _
			  "[fldPricingFat1Penalty], " & _
			  "[fldPricingFat2Penalty], " & _
			  "[fldPricingFat1Max], " & _
			  "[fldPricingFat2Max], " & _
			  "[fldPricingFat2Min], " & _
			  "[fldPricingFat3Min], " & _
			  "[fldPricingFat3Max], " & _
			  "[fldPricingFat3Penalty], " & _
			  "[fldPricingFat4Min], " & _
			  "[fldPricingFat4Max], " & _
			  "[fldPricingFat4Penalty], " & _
			  "[fldPricingFat5Min], " & _
			  "[fldPricingFat5Max], " & _
			  "[fldPricingFat5Penalty], " & _
			  "[fldPricingMaxWeight], " & _
			  "[fldPricingMinWeight3], " & _
			  "[fldPricingMinWeightUnit3], " & _
			  "[fldPricingMaxWeight3], " & _
			  "[fldPricingMaxWeightUnit3], " & _
			  "[fldPricingMinWeight4], " & _
			  "[fldPricingMinWeightUnit4], " & _
			  "[fldPricingMaxWeightUnit4], " & _
			  "[fldPricingMaxWeight4], " & _
			  "[fldPricingWeightPenalty], " & _
			  "[fldPricingWeightPenalty2], " & _
			  "[fldPricingWeightPenalty3], " & _
			  "[fldPricingWeightPenalty4], " & _
			  "[fldPricingMinWeight5], " & _
			  "[fldPricingMinWeightUnit5], " & _
			  "[fldPricingWeightPenalty5], " & _
			  "[fldPricingMaxWeight5], " & _
			  "[fldPricingMaxWeightUnit5], " & _
			  "[fldPricingMinWeight6], " & _
			  "[fldPricingMinWeightUnit6], " & _
			  "[fldPricingWeightPenalty6], " & _
			  "[fldPricingMaxWeight6], " & _
			  "[fldPricingMaxWeightUnit6], " & _
			  "[fldPricingMinWeight7], " & _
			  "[fldPricingMinWeightUnit7], " & _
			  "[fldPricingWeightPenalty7], " & _
			  "[fldPricingMaxWeight7], " & _
			  "[fldPricingMaxWeightUnit7] " & _
			  "FROM [Pricing]"

			For Each spParam In aspParams
				' Without the leading '@' the name could not serve as both placeholder and column,
				' so it is rejected here and then wrapped by the catch below.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					  "Parameter: " & spParam.ParameterName)
				End If
				' Example: "@fldPricingCode" with the value "A1" adds "[fldPricingCode] =
				' @fldPricingCode", whatever the value's type.
				lstQueryParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
				  spParam.ParameterName)
			Next

			If lstQueryParams.Count > 0 Then
				strSQLSelect &= " WHERE " & Join(lstQueryParams.ToArray, " AND ")
			End If

			Using cmdSelect As New SqlClient.SqlCommand(strSQLSelect, scConnection)
				cmdSelect.CommandTimeout = 30
				' The parameter names added here have to be exactly the placeholders written into
				' the WHERE text, which holds because both come from the same ParameterName.
				cmdSelect.Parameters.AddRange(aspParams)
				Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
					dtData = New clsDtPricing
					daData.Fill(dtData)
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPricing.GetDataTable: " & _
			  "Error retrieving data from table ""Pricing"": " & ex.Message, ex)
		End Try

		Return dtData

	End Function

	''' <summary>
	''' Combines the equality filters of GetDataTable with the sort of GetDataTableSort. The WHERE
	''' clause is built first and ORDER BY is appended after it, matching SQL clause order.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
	  ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPricing

		Dim dtData As clsDtPricing

		Try
			Dim strSQLSelect As String
			Dim spParam As SqlParameter
			Dim lstQueryParams As New List(Of String)

			strSQLSelect = "SELECT " & _
			  "[fldPricingCode], " & _
			  "[fldPricingName], " & _
			  "[fldPricingMinWeight], " & _
			  "[fldPricingMaxWeightUnit], " & _
			  "[fldPricingMinFat], " & _
			  "[fldPricingMinFatPenalty], " & _
			  "[fldPricingMinWeightUnit], " & _
			  "[fldPricingMSAPenalty], " & _
			  "[fldPricingDentureThreshold], " & _
			  "[fldPricingDentureThersholdPenalty], " & _
			  "[fldPricingDentureThresholdUnit], " & _
			  "[fldPricingDentureLevel1], " & _
			  "[fldPricingDentureLevel1Penalty], " & _
			  "[fldPricingDentureLevel2], " & _
			  "[fldPricingDentureLevel2Penalty], " & _
			  "[fldPricingMinWeight2], " & _
			  "[fldPricingMaxWeight2], " & _
			  "[fldPricingMinWeightUnit2], " & _
			  "[fldPricingMaxWeightUnit2], " & _
			  "[fldPricingFat1Min], " & _
			  "[fldPricingFat1Penalty], " & _
			  "[fldPricingFat2Penalty], " & _
			  "[fldPricingFat1Max], " & _
			  "[fldPricingFat2Max], " & _
			  "[fldPricingFat2Min], " & _
			  "[fldPricingFat3Min], " & _
			  "[fldPricingFat3Max], " & _
			  "[fldPricingFat3Penalty], " & _
			  "[fldPricingFat4Min], " & _
			  "[fldPricingFat4Max], " & _
			  "[fldPricingFat4Penalty], " & _
			  "[fldPricingFat5Min], " & _
			  "[fldPricingFat5Max], " & _
			  "[fldPricingFat5Penalty], " & _
			  "[fldPricingMaxWeight], " & _
			  "[fldPricingMinWeight3], " & _
			  "[fldPricingMinWeightUnit3], " & _
			  "[fldPricingMaxWeight3], " & _
			  "[fldPricingMaxWeightUnit3], " & _
			  "[fldPricingMinWeight4], " & _
			  "[fldPricingMinWeightUnit4], " & _
			  "[fldPricingMaxWeightUnit4], " & _
			  "[fldPricingMaxWeight4], " & _
			  "[fldPricingWeightPenalty], " & _
			  "[fldPricingWeightPenalty2], " & _
			  "[fldPricingWeightPenalty3], " & _
			  "[fldPricingWeightPenalty4], " & _
			  "[fldPricingMinWeight5], " & _
			  "[fldPricingMinWeightUnit5], " & _
			  "[fldPricingWeightPenalty5], " & _
			  "[fldPricingMaxWeight5], " & _
			  "[fldPricingMaxWeightUnit5], " & _
			  "[fldPricingMinWeight6], " & _
			  "[fldPricingMinWeightUnit6], " & _
			  "[fldPricingWeightPenalty6], " & _
			  "[fldPricingMaxWeight6], " & _
			  "[fldPricingMaxWeightUnit6], " & _
			  "[fldPricingMinWeight7], " & _
			  "[fldPricingMinWeightUnit7], " & _
			  "[fldPricingWeightPenalty7], " & _
			  "[fldPricingMaxWeight7], " & _
			  "[fldPricingMaxWeightUnit7] " & _
			  "FROM [Pricing]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					  "Parameter: " & spParam.ParameterName)
				End If
				lstQueryParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
				  spParam.ParameterName)
			Next

			' With no parameters the text goes straight from FROM to ORDER BY.
			If lstQueryParams.Count > 0 Then
				strSQLSelect &= " WHERE " & Join(lstQueryParams.ToArray, " AND ")
			End If

			' The check runs after the WHERE clause is built but before any command exists, so a
			' rejected sort text throws without reaching the server. "dbo.[fldPricingCode] asc"
			' passes, since one qualifier is allowed and case is ignored. "fldPricingCode," fails,
			' because each comma must be followed by a column.
			If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, _
			  "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", _
			  RegexOptions.IgnoreCase) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			' The parameters bind only to the WHERE placeholders, and the sort text carries none.
			strSQLSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdSelect As New SqlClient.SqlCommand(strSQLSelect, scConnection)
				cmdSelect.CommandTimeout = 30
				' The same parameter objects that named the WHERE columns supply their values
				' here.
				cmdSelect.Parameters.AddRange(aspParams)
				Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
					dtData = New clsDtPricing
					daData.Fill(dtData)
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPricing.GetDataTable: " & _
			  "Error retrieving data from table ""Pricing"": " & ex.Message, ex)
		End Try

		Return dtData

	End Function

	''' <summary>
	''' Returns every matching row rather than only the first. It uses the same rule as
	''' GetDataRowLike: LIKE for String values and '=' for all others.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
	  ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPricing

		Dim dtData As clsDtPricing

		Try
			Dim strSQLSelect As String
			Dim spParam As SqlParameter
			Dim lstQueryParams As New List(Of String)

			strSQLSelect = "SELECT " & _
			  "[fldPricingCode], " & _
			  "[fldPricingName], " & _
			  "[fldPricingMinWeight], " & _
			  "[fldPricingMaxWeightUnit], " & _
			  "[fldPricingMinFat], " & _
			  "[fldPricingMinFatPenalty], " & _
			  "[fldPricingMinWeightUnit], " & _
			  "[fldPricingMSAPenalty], " & _
			  "[fldPricingDentureThreshold], " & _
			  "[fldPricingDentureThersholdPenalty], " & _
			  "[fldPricingDentureThresholdUnit], " & _
			  "[fldPricingDentureLevel1], " & _
			  "[fldPricingDentureLevel1Penalty], " & _
			  "[fldPricingDentureLevel2], " & _
			  "[fldPricingDentureLevel2Penalty], " & _
			  "[fldPricingMinWeight2], " & _
			  "[fldPricingMaxWeight2], " & _
			  "[fldPricingMinWeightUnit2], " & _
			  "[fldPricingMaxWeightUnit2], " & _
			  "[fldPricingFat1Min], " & _
			  "[fldPricingFat1Penalty], " & _
			  "[fldPricingFat2Penalty], " & _
			  "[fldPricingFat1Max], " & _
			  "[fldPricingFat2Max], " & _
			  "[fldPricingFat2Min], " & _
			  "[fldPricingFat3Min], " & _
			  "[fldPricingFat3Max], " & _
			  "[fldPricingFat3Penalty], " & _
			  "[fldPricingFat4Min], " & _
			  "[fldPricingFat4Max], " & _
			  "[fldPricingFat4Penalty], " & _
			  "[fldPricingFat5Min], " & _
			  "[fldPricingFat5Max], " & _
			  "[fldPricingFat5Penalty], " & _
			  "[fldPricingMaxWeight], " & _
			  "[fldPricingMinWeight3], " & _
			  "[fldPricingMinWeightUnit3], " & _
			  "[fldPricingMaxWeight3], " & _
			  "[fldPricingMaxWeightUnit3], " & _
			  "[fldPricingMinWeight4], " & _
			  "[fldPricingMinWeightUnit4], " & _
			  "[fldPricingMaxWeightUnit4], " & _
			  "[fldPricingMaxWeight4], " & _
			  "[fldPricingWeightPenalty], " & _
			  "[fldPricingWeightPenalty2], " & _
			  "[fldPricingWeightPenalty3], " & _
			  "[fldPricingWeightPenalty4], " & _
			  "[fldPricingMinWeight5], " & _
			  "[fldPricingMinWeightUnit5], " & _
			  "[fldPricingWeightPenalty5], " & _
			  "[fldPricingMaxWeight5], " & _
			  "[fldPricingMaxWeightUnit5], " & _
			  "[fldPricingMinWeight6], " & _
			  "[fldPricingMinWeightUnit6], " & _
			  "[fldPricingWeightPenalty6], " & _
			  "[fldPricingMaxWeight6], " & _
			  "[fldPricingMaxWeightUnit6], " & _
			  "[fldPricingMinWeight7], " & _
			  "[fldPricingMinWeightUnit7], " & _
			  "[fldPricingWeightPenalty7], " & _
			  "[fldPricingMaxWeight7], " & _
			  "[fldPricingMaxWeightUnit7] " & _
			  "FROM [Pricing]"

			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
					  "Parameter: " & spParam.ParameterName)
				End If
				' The choice depends on the runtime type of Value, not on the SqlDbType. A String
				' holding no wildcard still matches like '=', apart from LIKE's own treatment of
				' '[' and '_'.
				If TypeOf spParam.Value Is String Then
					lstQueryParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
					  spParam.ParameterName)
				Else
					lstQueryParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
					  spParam.ParameterName)
				End If
			Next

			' Several LIKE and '=' conditions are combined with AND, so a row has to satisfy all
			' of them.
			If lstQueryParams.Count > 0 Then
				strSQLSelect &= " WHERE " & Join(lstQueryParams.ToArray, " AND ")
			End If

			Using cmdSelect As New SqlClient.SqlCommand(strSQLSelect, scConnection)
				cmdSelect.CommandTimeout = 30
				' Each SqlParameter passed here becomes owned by this command's collection, so it
				' cannot be passed again to a later call.
				cmdSelect.Parameters.AddRange(aspParams)
				Using daData As New SqlClient.SqlDataAdapter(cmdSelect)
					dtData = New clsDtPricing
					daData.Fill(dtData)
				End Using
			End Using
		Catch exThread As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Wrapped like the other retrievals, so callers can catch ApplicationException for
			' every failure from these methods.
			Throw New ApplicationException("clsDbPricing.GetDataTable: " & _
			  "Error retrieving data from table ""Pricing"": " & ex.Message, ex)
		End Try

		' A new table owned by the caller. It may be empty but is not Nothing once the Try has
		' completed.
		Return dtData

	End Function

#End Region

End Class
