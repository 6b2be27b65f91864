' Reads rows of the Product table through a connection and transaction supplied by the caller,
' returning either a single typed row or a whole typed table. Every method builds one SELECT over
' the same fixed column list. It may append a WHERE clause built from the parameter names, and an
' ORDER BY clause that is first checked against a regular expression. It then runs the query
' through a SqlDataAdapter into a new clsRalbetoDtProduct. The row methods keep only the first row
' and return Nothing when none match, while the table methods return the table even when it is
' empty; any failure other than a thread abort reaches the caller as an ApplicationException
' wrapping the original error.
Option Strict On
Option Explicit On


Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading


Partial Friend NotInheritable Class clsRalbetoDbProduct

#Region " Methods (Retrieve) "

	''' <summary>
	''' Returns the first row of the unfiltered Product table, or Nothing when the table is empty.
	''' With no WHERE and no ORDER BY, SQL Server doesn't define which row comes first, so repeated
	''' calls are not guaranteed to return the same row.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDrProduct

		Dim drReturn As clsRalbetoDrProduct
		Dim strSQL As String


		' Stays Nothing unless Fill yields at least one row, and that Nothing is what the Return
		' below hands back for an empty result.
		drReturn = Nothing

		Try

			' This column list is repeated verbatim in every method of the class; a column added
			' to or removed from clsRalbetoDtProduct must be changed in each copy.
			strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"
			' Passing stTransaction ties the command to the caller's transaction. ADO.NET throws
			' InvalidOperationException when a command runs on a connection with a pending local
			' transaction unless the command carries that same transaction.
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				' The timeout is in seconds; a query that runs longer raises a SqlException, which
				' the general catch wraps.
				scCommand.CommandTimeout = 15

				Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

					Using dt As New clsRalbetoDtProduct

						' Fill leaves an already open connection open, so the caller keeps control
						' of the connection's lifetime along with the transaction.
						sdAdapter.Fill(dt)

						' Only the first row is taken; callers needing every match use the
						' GetDataTable variants.
						If dt.Rows.Count > 0 Then
							' DirectCast succeeds only if the table creates its rows as
							' clsRalbetoDrProduct; otherwise an InvalidCastException is thrown and
							' wrapped by the catch below.
							drReturn = DirectCast(dt.Rows(0), clsRalbetoDrProduct)
						End If

					End Using

				End Using

			End Using

		Catch eX As ThreadAbortException
			' Rethrown unchanged so that a thread abort isn't disguised as an ApplicationException
			' data error.
			Throw
		Catch eX As Exception
			' The inner exception keeps the original SqlException or other error for callers that
			' need its details.
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataRow: " & _
			 "Error retrieving data from table ""Product"": " & eX.Message, eX)
		End Try

		Return drReturn

	End Function

	''' <summary>
	''' Filters with one equality test per parameter, combined with AND, and returns the first
	''' matching row or Nothing. Each parameter name, minus its '@', must be a Product column name,
	''' because it becomes the column in the WHERE clause.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrProduct

		Dim drReturn As clsRalbetoDrProduct
		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim slParamList As Generic.List(Of String)


		drReturn = Nothing

		Try

			slParamList = New Generic.List(Of String)()

			strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

			For Each spParam In aspParams
				' This check runs inside the Try, so its exception reaches the caller wrapped
				' again by the general catch, with the "Error retrieving data" prefix in front.
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim strips '@' from both ends of the name, so "@ProductTypeID" yields
				' "[ProductTypeID] = @ProductTypeID". The value itself is never spliced into the
				' text; it travels as a bound parameter.
				slParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' With no parameters the ParamArray is empty, no WHERE is added, and the call behaves
			' like the parameterless overload.
			If slParamList.Count > 0 Then
				' Example: parameters @ProductTypeID and @ProductInactive give " WHERE
				' [ProductTypeID] = @ProductTypeID AND [ProductInactive] = @ProductInactive".
				strSQL &= " WHERE " & Join(slParamList.ToArray(), " AND ")
			End If

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				' The same parameter objects that named the columns are bound here, so names and
				' values line up. A SqlParameter can sit in only one command's collection at a
				' time, so callers must not hand the same instances to another command.
				scCommand.Parameters.AddRange(aspParams)

				Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

					Using dt As New clsRalbetoDtProduct

						sdAdapter.Fill(dt)

						If dt.Rows.Count > 0 Then
							drReturn = DirectCast(dt.Rows(0), clsRalbetoDrProduct)
						End If

					End Using

				End Using

			End Using

		Catch eX As ThreadAbortException
			Throw
		Catch eX As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataRow: " & _
			 "Error retrieving data from table ""Product"": " & eX.Message, eX)
		End Try

		Return drReturn

	End Function

	''' <summary>
	''' Works like the filtered GetDataRow, except that string-valued parameters are compared with
	''' LIKE, so the caller's value can carry SQL wildcards.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrProduct

		Dim drReturn As clsRalbetoDrProduct
		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim slParamList As Generic.List(Of String)


		drReturn = Nothing

		Try

			slParamList = New Generic.List(Of String)()

			strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The test is on the runtime type of Value. A String such as "Beef%" gives
				' "[ProductDescription] LIKE @ProductDescription" and matches descriptions
				' starting with Beef, while an Int32 or other non-string value keeps the equality
				' test. A string without wildcards behaves much like equality, though any '_', '%'
				' or '[' in it is still read as a pattern character.
				If TypeOf (spParam.Value) Is String Then
					slParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' DBNull.Value is not a String, so it lands here; in SQL a comparison with "=
					' NULL" is never true, so such a parameter matches no rows.
					slParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If slParamList.Count > 0 Then
				strSQL &= " WHERE " & Join(slParamList.ToArray(), " AND ")
			End If

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

					Using dt As New clsRalbetoDtProduct

						sdAdapter.Fill(dt)

						If dt.Rows.Count > 0 Then
							drReturn = DirectCast(dt.Rows(0), clsRalbetoDrProduct)
						End If

					End Using

				End Using

			End Using

		Catch eX As ThreadAbortException
			Throw
		Catch eX As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataRow: " & _
			 "Error retrieving data from table ""Product"": " & eX.Message, eX)
		End Try

		Return drReturn

	End Function


	''' <summary>
	''' Looks up a single product by its ProductID and returns Nothing when no row has that ID.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction _
	 , ByVal intProductID As Int32 _
	 ) As clsRalbetoDrProduct

		Dim drReturn As clsRalbetoDrProduct
		Dim strSQL As String


		drReturn = Nothing

		Try

			strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] WHERE [ProductID] = @ProductID"
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 15

				' AddWithValue infers the SQL type from the Int32 argument, so @ProductID is bound
				' as int.
				scCommand.Parameters.AddWithValue("@ProductID", intProductID)

				Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

					Using dt As New clsRalbetoDtProduct

						sdAdapter.Fill(dt)

						If dt.Rows.Count > 0 Then
							drReturn = DirectCast(dt.Rows(0), clsRalbetoDrProduct)
						End If

					End Using

				End Using

			End Using

		Catch eX As ThreadAbortException
			Throw
		Catch eX As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataRow: " & _
			 "Error retrieving data from table ""Product"": " & eX.Message, eX)
		End Try

		Return drReturn

	End Function

	''' <summary>
	''' Returns every Product row in a new typed table, which is empty rather than Nothing when
	''' there are no rows.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtProduct

		Dim dtReturn As clsRalbetoDtProduct
		Dim strSQL As String


		Try

			strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 15

				Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

					' If Fill throws, the exception propagates through the catch and this partly
					' filled table is never returned.
					dtReturn = New clsRalbetoDtProduct
					sdAdapter.Fill(dtReturn)

				End Using

			End Using

		Catch eX As ThreadAbortException
			Throw
		Catch eX As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: " & _
			 "Error retrieving data from table ""Product"": " & eX.Message, eX)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Works like GetDataTable, but the rows come back ordered by strOrderBy. That text is pasted
	''' into the SQL, so it must pass the pattern check first.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtProduct

		Dim dtReturn As clsRalbetoDtProduct
		Dim strSQL As String


		Try

			' The pattern accepts only a comma-separated list of column names, case-insensitively.
			' Each name may be bracketed, may have one dotted prefix and may be followed by ASC or
			' DESC. "[ProductDescription] ASC, ProductID DESC" passes, while an empty string, a
			' semicolon, parentheses or a function call fail. The check doesn't confirm that the
			' names exist, so an unknown column fails later, at execution, with a SqlException.
			If Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?\s*(,\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
				' Passing Nothing as strOrderBy makes Regex.IsMatch throw ArgumentNullException,
				' which is wrapped by the general catch just as this exception is.
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			' Column names in ORDER BY can't be supplied as bound parameters, so the text is
			' concatenated, and the check above is what limits its content.
			strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] ORDER BY " & strOrderBy
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				scCommand.CommandTimeout = 15

				Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

					dtReturn = New clsRalbetoDtProduct
					sdAdapter.Fill(dtReturn)

				End Using

			End Using

		Catch eX As ThreadAbortException
			Throw
		Catch eX As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: " & _
			 "Error retrieving data from table ""Product"": " & eX.Message, eX)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Returns all rows that satisfy every parameter as an equality test, built the same way as in
	''' the filtered GetDataRow; with no parameters it returns the whole table.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProduct

		Dim dtReturn As clsRalbetoDtProduct
		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim slParamList As Generic.List(Of String)


		Try

			slParamList = New Generic.List(Of String)()

			strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				slParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If slParamList.Count > 0 Then
				' As in the row variant, the WHERE text uses only parameter names; values stay
				' bound through the AddRange call below.
				strSQL &= " WHERE " & Join(slParamList.ToArray(), " AND ")
			End If

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

					dtReturn = New clsRalbetoDtProduct
					sdAdapter.Fill(dtReturn)

				End Using

			End Using

		Catch eX As ThreadAbortException
			Throw
		Catch eX As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: " & _
			 "Error retrieving data from table ""Product"": " & eX.Message, eX)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Combines the equality filter with a validated sort order; the sort expression is checked
	''' before any SQL text is built.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProduct

		Dim dtReturn As clsRalbetoDtProduct
		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim slParamList As Generic.List(Of String)


		Try

			If Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?\s*(,\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
				Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			End If

			slParamList = New Generic.List(Of String)()

			strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				slParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			If slParamList.Count > 0 Then
				strSQL &= " WHERE " & Join(slParamList.ToArray(), " AND ")
			End If

			' ORDER BY must follow WHERE in the statement, so it is appended after the filter,
			' e.g. "... WHERE [ProductTypeID] = @ProductTypeID ORDER BY [ProductDescription]".
			strSQL &= " ORDER BY " & strOrderBy

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

					dtReturn = New clsRalbetoDtProduct
					sdAdapter.Fill(dtReturn)

				End Using

			End Using

		Catch eX As ThreadAbortException
			Throw
		Catch eX As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: " & _
			 "Error retrieving data from table ""Product"": " & eX.Message, eX)
		End Try

		Return dtReturn

	End Function

	''' <summary>
	''' Table counterpart of GetDataRowLike: string values use LIKE, other values use equality, all
	''' joined with AND, and every matching row is returned.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtProduct

		Dim dtReturn As clsRalbetoDtProduct
		Dim strSQL As String
		Dim spParam As SqlClient.SqlParameter
		Dim slParamList As Generic.List(Of String)


		Try

			slParamList = New Generic.List(Of String)()

			strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Example: "@ProductDescription" set to "%Lamb%" and "@ProductInactive" set to
				' False give "[ProductDescription] LIKE @ProductDescription AND [ProductInactive]
				' = @ProductInactive".
				If TypeOf (spParam.Value) Is String Then
					slParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					slParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			If slParamList.Count > 0 Then
				strSQL &= " WHERE " & Join(slParamList.ToArray(), " AND ")
			End If

			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdAdapter As New SqlClient.SqlDataAdapter(scCommand)

					dtReturn = New clsRalbetoDtProduct
					' This variant adds no ORDER BY, so the rows come back in whatever order the
					' server produces.
					sdAdapter.Fill(dtReturn)

				End Using

			End Using

		Catch eX As ThreadAbortException
			Throw
		Catch eX As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: " & _
			 "Error retrieving data from table ""Product"": " & eX.Message, eX)
		End Try

		Return dtReturn

	End Function

#End Region

End Class
