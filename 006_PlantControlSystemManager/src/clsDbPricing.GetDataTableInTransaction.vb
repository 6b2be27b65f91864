Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing

#Region " Query Methods "

	''' <summary>
	''' Select record from table "Pricing" as strongly-typed class.
	''' </summary>
	''' <param name="scConnection">Open SqlConnection object to use for command. Required.</param>
	''' <param name="stTransaction">SqlTransaction object to enlist this command in, or Nothing. Optional.</param>
	''' <param name="aspParams">Array of SqlParameter to define query parameters.</param>
	''' <returns>If found, data object representing record, else Nothing.</returns>
	''' <remarks>Framework-generated - wildcards are supported. If text includes wildcard characters like %, use GetDataRow() method.</remarks>
	Friend Shared Function GetDataRowLike( _
	 ByVal scConnection As SqlConnection _
	,ByVal stTransaction As SqlTransaction _
	,ByVal ParamArray aspParams As SqlParameter()) _
	As clsDbPricing.clsDrPricing
		' Several parameters are joined with AND. With none there is no WHERE clause, and the
		' first row of an unordered result comes back, so which rule is returned is not defined.
		' If several rows match, only the first is kept.
		Dim drReturn As clsDbPricing.clsDrPricing = Nothing

		Try
			' Build SQL statement.
			Dim strSql As String = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

			' Append WHERE clause.
			Dim aBuildWhere As New System.Collections.Generic.List(Of String)
			' Each parameter name is also its column name. "@fldPricingMinFat" becomes
			' "[fldPricingMinFat] = @fldPricingMinFat" (or LIKE for strings). A name that is not a
			' column of Pricing fails when the command runs, not here.
			For Each sp As SqlParameter In aspParams

				' Did caller forget parameter prefix?
				If (sp.ParameterName.StartsWith("@") = False) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

				' Use LIKE for string parameters.
				If (TypeOf sp.Value Is String) Then
					' Only a String value gets LIKE, so %, _ and [ ] inside it act as patterns.
					' "A%" matches every code starting with A, and "A_1" also matches "AB1".
					' Numbers, dates and DBNull fall through to "=".
					aBuildWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					' Under SQL Server's default ANSI_NULLS setting, "=" against a DBNull value is
					' never true, so a DBNull parameter matches no rows.
					aBuildWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next
			If (aBuildWhere.Count > 0) Then strSql &= " WHERE " & Join(aBuildWhere.ToArray, " AND ")

			' AddRange gives the caller's own SqlParameter objects to this command. ADO.NET lets a
			' parameter belong to one collection at a time, so the same instances cannot be passed
			' to a second query. A supplied stTransaction must belong to scConnection or the
			' command will not run.
			Using cmdT As New SqlCommand(strSql, scConnection, stTransaction)

				' Set timeout.
				cmdT.CommandTimeout = 30 'seconds

				' Use optional parameter array.
				cmdT.Parameters.AddRange(aspParams)

				Using daT As New SqlDataAdapter(cmdT)

					' Get records.
					Using dtT As New clsDbPricing.clsDtPricing

						' Fill matches result columns to clsDtPricing columns by name. The SELECT
						' list and the typed table have to keep the same names for values to land
						' in the typed columns.
						daT.Fill(dtT)
						' Zero rows leaves drReturn as Nothing, which is how callers learn that no
						' rule matched.
						If (dtT.Rows.Count > 0) Then

							' Use first row from temp database table.
							drReturn = CType(dtT.Rows(0), clsDbPricing.clsDrPricing)
						End If
					End Using
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			' The abort is rethrown unchanged so the general handler below does not turn it into
			' an ApplicationException.
			Throw

		Catch ex As Exception

			' Wrap exception in new Application Exception object.
			Throw New System.ApplicationException _
			 ("clsDbPricing.GetDataRow: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
		End Try

		Return drReturn
	End Function

	''' <summary>
	''' Select record from table "Pricing" as strongly-typed class.
	''' </summary>
	''' <param name="scConnection">Open SqlConnection object to use for command. Required.</param>
	''' <param name="stTransaction">SqlTransaction object to enlist this command in, or Nothing. Optional.</param>
	''' <param name="strfldPricingCode">Code of the pricing model.</param>
	''' <returns>If found, data object representing record, else Nothing.</returns>
	''' <remarks>Framework-generated.</remarks>
	Friend Shared Function GetDataRow( _
	 ByVal scConnection As SqlConnection _
	,ByVal stTransaction As SqlTransaction _
	,ByVal strfldPricingCode As String) _
	As clsDbPricing.clsDrPricing
		' The code is compared with "=" through a parameter, so % or _ in strfldPricingCode is
		' matched literally. If several rows share the code, only the first is returned.
		Dim drReturn As clsDbPricing.clsDrPricing = Nothing

		Try
			' Build SQL statement.
			Dim strSql As String = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing] WHERE [fldPricingCode] = @fldPricingCode"

			' AddWithValue sends a String as NVarChar. A Nothing code leaves the parameter without
			' a value, and SQL Server rejects the command rather than matching NULL codes. That
			' error reaches the caller wrapped in an ApplicationException.
			Using cmdT As New SqlCommand(strSql, scConnection, stTransaction)

				' Set timeout.
				cmdT.CommandTimeout = 30 'seconds

				' Add parameter values.
				cmdT.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)

				Using daT As New SqlDataAdapter(cmdT)

					' Get records.
					Using dtT As New clsDbPricing.clsDtPricing

						daT.Fill(dtT)
						' Zero rows leaves drReturn as Nothing.
						If (dtT.Rows.Count > 0) Then

							' Use first row from temp database table.
							drReturn = CType(dtT.Rows(0), clsDbPricing.clsDrPricing)
						End If
					End Using
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			' Rethrown as-is for the same reason as in GetDataRowLike.
			Throw

		Catch ex As Exception

			' Wrap exception in new Application Exception object.
			Throw New System.ApplicationException _
			 ("clsDbPricing.GetDataRow: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
		End Try

		Return drReturn
	End Function

	''' <summary>
	''' Select all records from table "Pricing" as strongly-typed DataTable.
	''' </summary>
	''' <param name="scConnection">Open SqlConnection object to use for command. Required.</param>
	''' <param name="stTransaction">SqlTransaction object to enlist this command in, or Nothing. Optional.</param>
	''' <returns>DataTable with zero or more rows.</returns>
	''' <remarks>Framework-generated. Not sorted - there is no natural "order by" available.</remarks>
	Friend Shared Function GetDataTable( _
	 ByVal scConnection As SqlConnection _
	,ByVal stTransaction As SqlTransaction) _
	As clsDbPricing.clsDtPricing
		' dtReturn has no initial value because every path either fills it or throws. The function
		' never returns Nothing, and an empty table means the Pricing table has no rows.
		Dim dtReturn As clsDbPricing.clsDtPricing

		Try
			' Build SQL statement.
			Dim strSql As String = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

			Using cmdT As New SqlCommand(strSql, scConnection, stTransaction)

				' Set timeout.
				cmdT.CommandTimeout = 30 'seconds

				' Rows come back in whatever order SQL Server chooses. Use GetDataTableSort when
				' order matters.
				Using daT As New SqlDataAdapter(cmdT)

					' Add (fill) DataTable.
					dtReturn = New clsDbPricing.clsDtPricing
					daT.Fill(dtReturn)
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			' Wrap exception in new Application Exception object.
			Throw New System.ApplicationException _
			 ("clsDbPricing.GetDataTable: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Select all records from table "Pricing" as strongly-typed DataTable.
	''' </summary>
	''' <param name="strOrderBy">String to use for ORDER BY clause as required in SQL syntax, or Nothing.</param>
	''' <param name="scConnection">Open SqlConnection object to use for command. Required.</param>
	''' <param name="stTransaction">SqlTransaction object to enlist this command in, or Nothing. Optional.</param>
	''' <returns>DataTable with zero or more rows.</returns>
	''' <remarks>Framework-generated.</remarks>
	Friend Shared Function GetDataTableSort( _
	 ByVal strOrderBy As String _
	,ByVal scConnection As SqlConnection _
	,ByVal stTransaction As SqlTransaction) _
	As clsDbPricing.clsDtPricing
		' strOrderBy is joined into the SQL as text, not passed as a parameter. It must be a valid
		' ORDER BY list, e.g. "[fldPricingName] DESC, [fldPricingCode]".
		Dim dtReturn As clsDbPricing.clsDtPricing

		Try
			' Build SQL statement.
			Dim strSql As String = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing] ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdT As New SqlCommand(strSql, scConnection, stTransaction)

				' Set timeout.
				cmdT.CommandTimeout = 30 'seconds

				Using daT As New SqlDataAdapter(cmdT)

					' Add (fill) DataTable.
					dtReturn = New clsDbPricing.clsDtPricing
					daT.Fill(dtReturn)
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			' Wrap exception in new Application Exception object.
			Throw New System.ApplicationException _
			 ("clsDbPricing.GetDataTable: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Select matching records from table "Pricing" as strongly-typed DataTable.
	''' </summary>
	''' <param name="scConnection">Open SqlConnection object to use for command. Required.</param>
	''' <param name="stTransaction">SqlTransaction object to enlist this command in, or Nothing. Optional.</param>
	''' <param name="aspParams">Array of SqlParameter to define query parameters.</param>
	''' <returns>DataTable with zero or more rows.</returns>
	''' <remarks>Framework-generated. Not sorted - there is no natural "order by" available.</remarks>
	Friend Shared Function GetDataTable( _
	 ByVal scConnection As SqlConnection _
	,ByVal stTransaction As SqlTransaction _
	,ByVal ParamArray aspParams As SqlParameter()) _
	As clsDbPricing.clsDtPricing
		' Unlike GetDataTableLike, every parameter is compared with "=", so wildcard characters in
		' a string value are matched literally. Parameters are joined with AND, and an empty array
		' returns the whole table.
		Dim dtReturn As clsDbPricing.clsDtPricing

		Try
			' Build SQL statement.
			Dim strSql As String = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

			' Append WHERE clause.
			Dim aBuildWhere As New System.Collections.Generic.List(Of String)
			' The prefix check throws inside the Try, so the caller gets it wrapped: an outer
			' ApplicationException with the "missing leading '@'" one as InnerException.
			For Each sp As SqlParameter In aspParams

				' Did caller forget parameter prefix?
				If (sp.ParameterName.StartsWith("@") = False) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

				' "@fldPricingCode" becomes "[fldPricingCode] = @fldPricingCode". Trim removes '@'
				' from both ends of the name.
				aBuildWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next
			If (aBuildWhere.Count > 0) Then strSql &= " WHERE " & Join(aBuildWhere.ToArray, " AND ")

			Using cmdT As New SqlCommand(strSql, scConnection, stTransaction)

				' Set timeout.
				cmdT.CommandTimeout = 30 'seconds

				' Use optional parameter array.
				cmdT.Parameters.AddRange(aspParams)

				Using daT As New SqlDataAdapter(cmdT)

					' Add (fill) DataTable.
					dtReturn = New clsDbPricing.clsDtPricing
					daT.Fill(dtReturn)
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			' Wrap exception in new Application Exception object.
			Throw New System.ApplicationException _
			 ("clsDbPricing.GetDataTable: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Select matching records from table "Pricing" as strongly-typed DataTable.
	''' </summary>
	''' <param name="strOrderBy">String to use for ORDER BY clause as required in SQL syntax, or Nothing.</param>
	''' <param name="scConnection">Open SqlConnection object to use for command. Required.</param>
	''' <param name="stTransaction">SqlTransaction object to enlist this command in, or Nothing. Optional.</param>
	''' <param name="aspParams">Array of SqlParameter to define query parameters.</param>
	''' <returns>DataTable with zero or more rows.</returns>
	''' <remarks>Framework-generated.</remarks>
	Friend Shared Function GetDataTableSort( _
	 ByVal strOrderBy As String _
	,ByVal scConnection As SqlConnection _
	,ByVal stTransaction As SqlTransaction _
	,ByVal ParamArray aspParams As SqlParameter()) _
	As clsDbPricing.clsDtPricing
		' Same filter as GetDataTable with parameters, then sorted by strOrderBy. The rules for
		' strOrderBy are the same as in the other GetDataTableSort.
		Dim dtReturn As clsDbPricing.clsDtPricing

		Try
			' Build SQL statement.
			Dim strSql As String = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

			' Append WHERE clause.
			Dim aBuildWhere As New System.Collections.Generic.List(Of String)
			For Each sp As SqlParameter In aspParams

				' Did caller forget parameter prefix?
				If (sp.ParameterName.StartsWith("@") = False) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

				aBuildWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next
			If (aBuildWhere.Count > 0) Then strSql &= " WHERE " & Join(aBuildWhere.ToArray, " AND ")
			' ORDER BY has to follow the WHERE clause in SQL, so it is appended last.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdT As New SqlCommand(strSql, scConnection, stTransaction)

				' Set timeout.
				cmdT.CommandTimeout = 30 'seconds

				' Use optional parameter array.
				cmdT.Parameters.AddRange(aspParams)

				Using daT As New SqlDataAdapter(cmdT)

					' Add (fill) DataTable.
					dtReturn = New clsDbPricing.clsDtPricing
					daT.Fill(dtReturn)
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			' Wrap exception in new Application Exception object.
			Throw New System.ApplicationException _
			 ("clsDbPricing.GetDataTable: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
		End Try

		Return dtReturn
	End Function

	''' <summary>
	''' Select matching records from table "Pricing" as strongly-typed DataTable.
	''' </summary>
	''' <param name="scConnection">Open SqlConnection object to use for command. Required.</param>
	''' <param name="stTransaction">SqlTransaction object to enlist this command in, or Nothing. Optional.</param>
	''' <param name="aspParams">Array of SqlParameter to define query parameters.</param>
	''' <returns>DataTable with zero or more rows.</returns>
	''' <remarks>Framework-generated. Not sorted - there is no natural "order by" available.</remarks>
	Friend Shared Function GetDataTableLike( _
	 ByVal scConnection As SqlConnection _
	,ByVal stTransaction As SqlTransaction _
	,ByVal ParamArray aspParams As SqlParameter()) _
	As clsDbPricing.clsDtPricing
		' Same filter as GetDataRowLike, but every matching row is returned instead of only the
		' first. Several parameters narrow the result with AND.
		Dim dtReturn As clsDbPricing.clsDtPricing

		Try
			' Build SQL statement.
			Dim strSql As String = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

			' Append WHERE clause.
			Dim aBuildWhere As New System.Collections.Generic.List(Of String)
			For Each sp As SqlParameter In aspParams

				' Did caller forget parameter prefix?
				If (sp.ParameterName.StartsWith("@") = False) Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

				' Use LIKE for string parameters.
				If (TypeOf sp.Value Is String) Then
					' String values are patterns here. Escape %, _ or [ in the value when a
					' literal match is wanted.
					aBuildWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					aBuildWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next
			If (aBuildWhere.Count > 0) Then strSql &= " WHERE " & Join(aBuildWhere.ToArray, " AND ")

			Using cmdT As New SqlCommand(strSql, scConnection, stTransaction)

				' Set timeout.
				cmdT.CommandTimeout = 30 'seconds

				' Use optional parameter array.
				cmdT.Parameters.AddRange(aspParams)

				Using daT As New SqlDataAdapter(cmdT)

					' Add (fill) DataTable.
					dtReturn = New clsDbPricing.clsDtPricing
					daT.Fill(dtReturn)
				End Using
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException

			Throw

		Catch ex As Exception

			' Wrap exception in new Application Exception object.
			Throw New System.ApplicationException _
			 ("clsDbPricing.GetDataTable: Error retrieving data from table ""Pricing"": " & ex.Message, ex)
		End Try

		' Never Nothing. An empty table means no rows matched.
		Return dtReturn
	End Function

#End Region

End Class
