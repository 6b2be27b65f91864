' Reads rows of the Pricing table through SqlClient and returns them either as a new clsDsPricing
' DataSet or as a single clsDrPricing row. Each DataSet method opens its own connection from
' Connection.PcsConnectionString, runs one SELECT over the same fixed column list, fills a new
' clsDsPricing and closes the connection. The two GetDataRow overloads instead run on a connection
' that the caller supplies. Filtered methods turn each caller SqlParameter into a WHERE term named
' after that parameter and join the terms with AND, and sorted methods append ORDER BY text built
' by OrderByTerm. Every method rethrows ThreadAbortException unchanged and wraps any other failure
' in an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing

#Region "Data Access Methods"

#Region "Get Method(s)"

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Returns a Strongly Typed DataSet based on the strOrderBy
	''' </summary>
	''' <returns>clsDsPricing DataSet</returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsPricing
		' Everything below sits in one Try, so a bad parameter name, a failed open and a failed
		' query all reach the caller in the same wrapped form.
		Try
			Dim strGetDataSetLikeSortSQL As String
			Dim sp As SqlParameter
			' Collects one comparison per parameter, and these are later joined with AND. The list
			' stays empty when the call passes no parameters.
			Dim lstWhere As New Generic.List(Of String)

			' The column list here is the same as in every other query in this class, so a column
			' added to the typed DataSet has to be added to each of these strings.
			strGetDataSetLikeSortSQL = _
			 "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"


			' The WHERE text is built from parameter names, and the values stay in the parameters
			' and are sent separately. If Nothing is passed instead of an array, the loop throws
			' and the error is wrapped below.
			For Each sp In aspParams
				' The column name is taken from the parameter name minus its '@', so a parameter
				' without one could not be referenced in the SQL. This exception is itself caught
				' and wrapped by the Catch at the end.
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' if it's a string then use a LIKE comparison
				If TypeOf sp.Value Is String Then
					' LIKE does no pattern matching unless the caller puts wildcards in the value.
					' For example, "@fldPricingName" with value "A%" gives "[fldPricingName] LIKE
					' @fldPricingName" and matches names that start with A. A value with no
					' wildcard matches only text equal to it.
					lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
				Else
					' Non-string values, including DBNull or Nothing, take this branch. For
					' example, "@fldPricingMinFat" = 3 gives "[fldPricingMinFat] =
					' @fldPricingMinFat".
					lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next sp

			' The guard leaves the statement without a WHERE when no parameters were given, so all
			' rows are returned. Two terms produce " WHERE a LIKE @a AND b = @b".
			If lstWhere.Count > 0 Then
				strGetDataSetLikeSortSQL += " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If
			' The ORDER BY is always appended here, after the optional WHERE. Its text is whatever
			' OrderByTerm returns for strOrderBy.
			strGetDataSetLikeSortSQL += " ORDER BY " & OrderByTerm(strOrderBy)

			' The Using disposes the connection even when Open, Fill or the cast throws, so it is
			' never left open on the error path.
			Using objConnection As New SqlConnection(Connection.PcsConnectionString)
				objConnection.Open()

				Using cmdSelect As New SqlCommand(strGetDataSetLikeSortSQL, objConnection)
					' The value is in seconds. A query that runs longer fails with a SqlException,
					' which is wrapped below.
					cmdSelect.CommandTimeout = 30
					' The caller's own parameter objects are attached to this command. SqlClient
					' rejects a parameter that already belongs to another command's collection, so
					' each call needs parameters that are not attached elsewhere.
					cmdSelect.Parameters.AddRange(aspParams)

					' Fill runs the command and puts the rows in the DataSet's table named
					' "Pricing", creating that table if the DataSet has none by that name. A query
					' that matches nothing gives an empty table, not an error.
					Using adp As New SqlDataAdapter(cmdSelect)

						' Create the DataSet
						GetDataSetLikeSort = New clsDsPricing
						' Add Pricing table to the DataSet
						adp.Fill(GetDataSetLikeSort, "Pricing")
					End Using
				End Using

				' The connection is closed here on success. Dispose at End Using covers the
				' failure paths.
				objConnection.Close()
			End Using

		Catch tExc As Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged so that it is not wrapped into an
			' ApplicationException by the general handler below.
			Throw

		Catch Exc As Exception
			' The original exception stays as InnerException, and only its message is copied into
			' the new text.
			Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & Exc.Message, Exc)

		End Try
	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Gets a Strongly Typed DataSet containing a single row from table being populated
	''' </summary>
	''' <param name="strfldPricingCode">Table's Primary Key</param>
	''' <returns>clsDsPricing containing a single row from table being populated</returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal strfldPricingCode As String) As clsDsPricing

		' Fetches by code alone. A code with no match gives an empty Pricing table rather than
		' Nothing or an exception.
		Try
			Dim strGetDataSetSQL As String

			' The code is always bound as a parameter and never concatenated into the SQL text.
			strGetDataSetSQL = _
			 "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]" & _
			 " WHERE [fldPricingCode] = @fldPricingCode"

			Using objConnection As New SqlConnection(Connection.PcsConnectionString)
				objConnection.Open()

				Using cmdSelect As New SqlCommand(strGetDataSetSQL, objConnection)
					cmdSelect.CommandTimeout = 30
					' AddWithValue infers the SQL type from the .NET String. Passing Nothing as
					' the code would leave the parameter without a value when the command runs.
					cmdSelect.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)

					Using adp As New SqlDataAdapter(cmdSelect)
						' Create the DataSet
						GetDataSet = New clsDsPricing
						' Add Pricing table to the DataSet
						adp.Fill(GetDataSet, "Pricing")
					End Using
				End Using

				objConnection.Close()

			End Using

		Catch tExc As Threading.ThreadAbortException
			' ThreadAbortException passes through unwrapped, as in the other methods.
			Throw

		Catch Exc As Exception
			' Failures come back as an ApplicationException with the cause kept as InnerException.
			Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & Exc.Message, Exc)
		End Try
	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Gets a Strongly Typed DataSet containing a single row from table being populated
	''' </summary>
	''' <param name="strfldPricingCode">Table's Primary Key</param>
	''' <returns>clsDsPricing containing a single row from table being populated</returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal strfldPricingCode As String) As clsDsPricing

		' This is the same single-code lookup as GetDataSet, with strOrderBy appended as written
		' after the WHERE clause. An empty one leaves the rows unsorted, as in GetDataSetLikeSort.
		Try
			Dim strGetDataSetSortSQL As String

			' The WHERE clause is the same as in GetDataSet. The sort text is passed through
			' OrderByTerm, the same helper GetDataSetLikeSort uses, and is not inserted directly.
			strGetDataSetSortSQL = _
			 "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]" & _
			 " WHERE [fldPricingCode] = @fldPricingCode ORDER BY " & OrderByTerm(strOrderBy)

			Using objConnection As New SqlConnection(Connection.PcsConnectionString)
				objConnection.Open()

				Using cmdSelect As New SqlCommand(strGetDataSetSortSQL, objConnection)
					cmdSelect.CommandTimeout = 30
					' Only the code is parameterised. The sort text becomes part of the SQL string
					' itself.
					cmdSelect.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)

					Using adp As New SqlDataAdapter(cmdSelect)
						' Create the DataSet
						GetDataSetSort = New clsDsPricing
						' Add Pricing table to the DataSet
						adp.Fill(GetDataSetSort, "Pricing")
					End Using
				End Using

				objConnection.Close()
			End Using

		Catch tExc As Threading.ThreadAbortException
			Throw

		Catch Exc As Exception
			' Errors are wrapped the same way as in the other DataSet methods.
			Throw New ApplicationException("clsDbPricing.GetDataSet: Error retrieving data from table ""Pricing"": " & Exc.Message, Exc)
		End Try
	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Gets a Strongly Typed DataSet containing a single row from table being populated
	''' </summary>
	''' <param name="strfldPricingCode">Table's Primary Key</param>
	''' <returns>clsDsPricing containing a single row from table being populated</returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetRecord(ByVal strfldPricingCode As String) As clsDsPricing

		' The query and result are the same as GetDataSet(code); only the method name in the error
		' text differs.
		Try
			Dim strGetRecordSql As String

			' The single key filter is fixed here, unlike the ParamArray overload below, which
			' builds its WHERE from whatever parameters it receives.
			strGetRecordSql = _
			 "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]" & _
			 " WHERE [fldPricingCode] = @fldPricingCode"

			Using objConnection As New SqlConnection(Connection.PcsConnectionString)
				objConnection.Open()

				Using cmdSelect As New SqlCommand(strGetRecordSql, objConnection)
					cmdSelect.CommandTimeout = 30
					' The code is bound by name, and it must match the @fldPricingCode placeholder
					' in the SQL above.
					cmdSelect.Parameters.AddWithValue("@fldPricingCode", strfldPricingCode)

					Using adp As New SqlDataAdapter(cmdSelect)
						' Create the DataSet
						GetRecord = New clsDsPricing
						' Add Pricing table to the DataSet
						adp.Fill(GetRecord, "Pricing")
					End Using
				End Using

				objConnection.Close()

			End Using

		Catch tExc As Threading.ThreadAbortException
			Throw

		Catch Exc As Exception
			' The message prefix names GetRecord so the failure can be told apart from the other
			' lookups.
			Throw New ApplicationException("clsDbPricing.GetRecord: Error retrieving data from table ""Pricing"": " & Exc.Message, Exc)

		End Try
	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Gets a Strongly Typed DataSet containing any number of rows from table being populated
	''' </summary>
	''' <param name="aspParams">Collection Of System.Data.SqlClient.SqlParameter objects that data will be filtered against</param>
	''' <returns>clsDsPricing containing a zero or more rows from table being populated</returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsPricing

		' Every condition here is an exact equality, whatever the value type. Use GetRecordLike
		' for pattern matching on strings.
		Try
			Dim strGetRecordSql As String
			Dim sp As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			' With no parameters the WHERE is never added, so all rows of Pricing are returned.
			strGetRecordSql = _
			 "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

			' A value of Nothing for the array throws inside the loop, and that error is wrapped
			' by the Catch below.
			For Each sp In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' For example, "@fldPricingCode" becomes "[fldPricingCode] = @fldPricingCode".
				' Trim removes '@' from both ends of the name, so the parameter name must match a
				' Pricing column exactly.
				lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
			Next sp

			' The terms are joined with AND, so a row must satisfy every parameter to be returned.
			If lstWhere.Count > 0 Then
				strGetRecordSql += " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using objConnection As New SqlConnection(Connection.PcsConnectionString)
				objConnection.Open()

				Using cmdSelect As New SqlCommand(strGetRecordSql, objConnection)
					cmdSelect.CommandTimeout = 30
					' The caller's parameters are attached to this command. An object that is
					' already attached to another command's collection is rejected by SqlClient.
					cmdSelect.Parameters.AddRange(aspParams)

					Using adp As New SqlDataAdapter(cmdSelect)

						' Create the DataSet
						GetRecord = New clsDsPricing
						' Add Pricing table to the DataSet
						adp.Fill(GetRecord, "Pricing")
					End Using
				End Using

				objConnection.Close()
			End Using

		Catch tExc As Threading.ThreadAbortException
			Throw

		Catch Exc As Exception
			' Wrapped with the cause kept as InnerException.
			Throw New ApplicationException("clsDbPricing.GetRecord: Error retrieving data from table ""Pricing"": " & Exc.Message, Exc)

		End Try
	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Gets a Strongly Typed DataSet containing any number or rows from table being populated.
	''' Strings are searched with a LIKE comparison and other types use a simple equal (=) comparison.
	''' </summary>
	''' <param name="aspParams">Collection Of System.Data.SqlClient.SqlParameter objects that data will be filtered against</param>
	''' <returns>clsDsPricing containing zero or more rows from table being populated</returns>
	''' <remarks>Usage Example: returns all records that start with the 'Bob'
	''' Dim params As SqlClient.SqlParameter() = _
	'''  {MakeSqlParam("@FirstName", SqlDbType.VarChar, 50, "Bob" & "%")}
	''' Dim dsPricing As clsDsPricing = GetRecordLike(params)
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsPricing

		' Same as the ParamArray GetRecord except for how each term is compared: string values use
		' LIKE and every other value uses =. There is no ORDER BY, so the row order is left to the
		' server.
		Try
			Dim strGetRecordLikeSql As String
			Dim sp As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			strGetRecordLikeSql = _
			 "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

			' The same '@' check as the other filtered methods. Its exception is wrapped by the
			' Catch below like any other failure.
			For Each sp In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' if it's a string then use a LIKE comparison
				If TypeOf sp.Value Is String Then
					' The test is on the runtime type of Value, not on the declared SqlDbType. A
					' VarChar parameter holding a non-string value therefore gets =. The caller
					' supplies any % or _ wildcards.
					lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
				Else
					' This branch covers numbers, dates and also Nothing or DBNull values, none of
					' which are strings.
					lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next sp

			' Without parameters the query has no WHERE and returns the whole table.
			If lstWhere.Count > 0 Then
				strGetRecordLikeSql += " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using objConnection As New SqlConnection(Connection.PcsConnectionString)
				objConnection.Open()

				Using cmdSelect As New SqlCommand(strGetRecordLikeSql, objConnection)
					cmdSelect.CommandTimeout = 30
					' This attaches the caller's parameter objects, so the same objects cannot be
					' reused while they belong to another command.
					cmdSelect.Parameters.AddRange(aspParams)

					Using adp As New SqlDataAdapter(cmdSelect)

						' A new typed DataSet is created for each call. Fill then adds the matched
						' rows to its "Pricing" table, and zero matches leave it empty.
						GetRecordLike = New clsDsPricing
						' Add Pricing table to the DataSet
						adp.Fill(GetRecordLike, "Pricing")
					End Using
				End Using

				objConnection.Close()
			End Using

		Catch tExc As Threading.ThreadAbortException
			Throw

		Catch Exc As Exception
			' Wrapped into an ApplicationException with the original error as InnerException.
			Throw New ApplicationException("clsDbPricing.GetRecord: Error retrieving data from table ""Pricing"": " & Exc.Message, Exc)

		End Try
	End Function

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Gets a Strongly Typed System.Data.DataRow from table being populated
	''' </summary>
	''' <param name="scConnection">Open SQL Server connection</param>
	''' <returns>clsDrPricing containing first row in table</returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrPricing

		' Nothing is returned when the query yields no rows. The result is set before the Try so
		' that it starts as Nothing.
		GetDataRow = Nothing

		Try
			Dim strGetDataRowSql As String

			' There is no WHERE and no ORDER BY, so every row is read and which row comes first is
			' up to the server.
			strGetDataRowSql = _
			 "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

			' The command runs on the caller's connection. This method neither opens nor disposes
			' that connection.
			Using cmdSelect As New SqlCommand(strGetDataRowSql, scConnection)
				cmdSelect.CommandTimeout = 30

				' If the connection is closed, Fill opens it and closes it again afterwards. An
				' already open connection is left open.
				Using adp As New SqlDataAdapter(cmdSelect)
					' A typed table is filled directly, with no DataSet around it, so the rows it
					' creates can be cast to clsDrPricing.
					Using dt As New clsDtPricing

						' Fill the Pricing table
						adp.Fill(dt)

						' Only the first row is kept. The row is returned still attached to dt,
						' and the cast relies on clsDtPricing producing clsDrPricing rows.
						If dt.Rows.Count > 0 Then GetDataRow = CType(dt.Rows(0), clsDrPricing)
					End Using
				End Using
			End Using

		Catch tExc As Threading.ThreadAbortException
			' ThreadAbortException is rethrown without wrapping.
			Throw

		Catch Exc As Exception
			' Other errors come back as an ApplicationException with the original as
			' InnerException.
			Throw New ApplicationException("clsDbPricing.GetDataRow: Error retrieving data from table ""Pricing"": " & Exc.Message, Exc)

		End Try
	End Function ' GetDataRow 1

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Gets a Strongly Typed System.Data.DataRow from table being populated
	''' </summary>
	''' <param name="scConnection">Open SQL Server connection</param>
	''' <param name="aspParams">Collection Of System.Data.SqlClient.SqlParameter objects that data will be filtered against</param>
	''' <returns>clsDrPricing containing first row in table</returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrPricing

		' The result starts as Nothing so that a query with no matching rows returns Nothing.
		GetDataRow = Nothing

		Try
			Dim strGetRecordSql As String
			Dim sp As SqlParameter
			Dim lstWhere As New Generic.List(Of String)

			strGetRecordSql = _
			 "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

			' The WHERE terms are built the same way as in the ParamArray GetRecord, with only
			' exact equality comparisons.
			For Each sp In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' For example, "@fldPricingName" becomes "[fldPricingName] = @fldPricingName", so
				' the name minus '@' must be a Pricing column.
				lstWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
			Next sp

			If lstWhere.Count > 0 Then
				strGetRecordSql += " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Runs on the caller's connection, like the other GetDataRow overload. A transaction
			' set on that connection is not passed to the command here.
			Using cmdSelect As New SqlCommand(strGetRecordSql, scConnection)
				cmdSelect.CommandTimeout = 30
				' The caller's parameter objects join this command's collection, so they must not
				' already belong to another command.
				cmdSelect.Parameters.AddRange(aspParams)

				Using adp As New SqlDataAdapter(cmdSelect)
					' A typed table is filled directly so that its rows can be cast to
					' clsDrPricing below.
					Using dt As New clsDtPricing

						' Fill the Pricing table
						adp.Fill(dt)

						' Without an ORDER BY, several matching rows give no fixed choice of which
						' one is returned. No match returns Nothing.
						If dt.Rows.Count > 0 Then GetDataRow = CType(dt.Rows(0), clsDrPricing)
					End Using
				End Using
			End Using

		Catch tExc As Threading.ThreadAbortException
			Throw

		Catch Exc As Exception
			' Failures are wrapped with the cause kept, the same way as in the first GetDataRow.
			Throw New ApplicationException("clsDbPricing.GetDataRow: Error retrieving data from table ""Pricing"": " & Exc.Message, Exc)

		End Try
	End Function ' GetDataRow 2

#End Region	' "Get Method(s)"

#End Region	' "Data Access Methods"

End Class ' clsDbPricing
