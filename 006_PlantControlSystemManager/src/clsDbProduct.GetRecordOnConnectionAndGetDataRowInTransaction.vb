' Reads rows of the Product table from SQL Server over an open SqlConnection that the caller
' supplies, always selecting the same full column list. The GetRecord and GetRecordLike overloads
' fill and return a whole clsDsProduct dataset. The GetDataRow overloads run inside a
' caller-supplied SqlTransaction and keep only the first row, returned as a clsDrProduct or
' Nothing. The ParamArray overloads turn each SqlParameter's name into a column condition and join
' the conditions with AND; the Like variants switch string values from = to LIKE. Every method
' rethrows ThreadAbortException unchanged and wraps any other failure in an ApplicationException
' with a class-and-method prefix; none of them opens, closes or disposes the connection or the
' transaction.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProduct

#Region " Select "

	''' <summary>
	''' Retrieves a record from the "Product" table.
	''' </summary>
	''' <param name="scConnection">An open database connection.</param>
	''' <returns>The "Product" data.</returns>
	Friend Shared Overloads Function GetRecord(	ByVal scConnection As SqlConnection, _
									 	ByVal strfldProductCode As String _
									) As clsDsProduct
		' The Try covers composing the SQL, running it and filling the dataset, so a failure at
		' any of these steps comes back as the ApplicationException built below, for example a
		' connection of Nothing or a SQL error.
		Try

			'compose the SQL statement 
			Dim strSql As String = _
				"SELECT " & _
				"[fldProductCode], " & _
				"[fldProductEANBarcode], " & _
				"[fldProductGeneralStatement], " & _
				"[fldProductDescription], " & _
				"[fldProductFixWeight], " & _
				"[fldProductMinWeight], " & _
				"[fldProductMaxWeight], " & _
				"[fldProductMSAGrade], " & _
				"[fldProductHungStyle], " & _
				"[fldMSAGrillGradeID], " & _
				"[fldMSACornGradeID], " & _
				"[fldMSARoastGradeID], " & _
				"[fldMSAStirFryGradeID], " & _
				"[fldMSASlowCookGradeID], " & _
				"[fldMSAThinSliceGradeID], " & _
				"[fldProductActive], " & _
				"[fldProductEnterPieces], " & _
				"[fldProductPrice], " & _
				"[fldProductUseExpiry], " & _
				"[fldProductTareWeight], " & _
				"[fldProductTypeID], " & _
				"[fldProductTax], " & _
				"[fldProductWeightBase], " & _
				"[fldSpecieCode], " & _
				"[fldProductPackage], " & _
				"[fldProductGrade], " & _
				"[fldProductAccountingCode], " & _
				"[fldProductMinLevel], " & _
				"[fldProductValue], " & _
				"[fldProductLevel], " & _
				"[fldProductPieces], " & _
				"[fldProductMinLevel2], " & _
				"[fldProductMaxLevel], " & _
				"[fldProductLevelDays], " & _
				"[fldProductLevelDays2], " & _
				"[fldProductLastPrint], " & _
				"[fldProductTriger], " & _
				"[fldProductLastWarning], " & _
				"[fldProductMaxLevel2], " & _
				"[fldProductLevelWeight], " & _
				"[fldProductCounter], " & _
				"[fldProductShelfSize], " & _
				"[fldProductPicked], " & _
				"[fldProductLocationID], " & _
				"[fldProductCustCode], " & _
				"[fldProductNonInventory], " & _
				"[fldProductPackets], " & _
				"[fldProductPacked], " & _
				"[fldProductPackedWeight], " & _
				"[fldProductNutritionAllergens], " & _
				"[fldProductNutritionIngredients], " & _
				"[fldProductNutritionPotassium], " & _
				"[fldProductNutritionSodium], " & _
				"[fldProductNutritionSugars], " & _
				"[fldProductNutritionCarbTotal], " & _
				"[fldProductNutritionFat], " & _
				"[fldProductNutritionFatTotal], " & _
				"[fldProductNutritionProtein], " & _
				"[fldProductNutritionEnergy], " & _
				"[fldProductNutritionSize], " & _
				"[fldProductNutritionServes], " & _
				"[fldProductCategoryID], " & _
				"[fldProductCustom1], " & _
				"[fldProductCustom2], " & _
				"[fldProductCustom3], " & _
				"[fldProductCustomText1], " & _
				"[fldProductCustomText2], " & _
				"[fldProductRetailReadyPackage], " & _
				"[fldPriceRetailCost], " & _
				"[fldPriceRetailPrice1], " & _
				"[fldPriceRetailPrice2], " & _
				"[fldPriceRetailPrice3], " & _
				"[fldPriceRetailPrice4], " & _
				"[fldPriceRetailPrice5], " & _
				"[fldPriceRetailPrice6], " & _
				"[fldProductRetailReadyDescription], " & _
				"[fldProductPickedTarget], " & _
				"[fldProductPickedTargetWeight], " & _
				"[fldProductRetailReadyFixWeight], " & _
				"[fldProductPiecesDependent], " & _
				"[fldPriceRetailPrice7], " & _
				"[fldPriceRetailPrice8], " & _
				"[fldPriceRetailPrice9], " & _
				"[fldPriceRetailPrice10], " & _
				"[fldProductHideReplenishment], " & _
				"[fldProductWarningDays], " & _
				"[fldMSAShabuShabuGradeID], " & _
				"[fldMSAYakinikuGradeID], " & _
				"[fldProductFrozen], " & _
				"[fldProductExport], " & _
				"[fldProductCustom4], " & _
				"[fldProductCustom5], " & _
				"[ProductIsSynch], " & _
				"[ProductLabel], " & _
				"[ProductPrice2], " & _
				"[ProductPosForeColor], " & _
				"[ProductPosBackColor], " & _
				"[ProductPosSortOrder], " & _
				"[ProductMinPrice] " & _
				"FROM [Product] " & _
				"WHERE [fldProductCode] = @fldProductCode"

			'define the SqlCommand object
			Using scmSelect As New SqlCommand(strSql, scConnection)
				' CommandTimeout is in seconds, so a query running longer than 30 seconds raises a
				' SqlException, which the Catch below wraps. The product code is sent as the value
				' of @fldProductCode rather than pasted into the SQL text. A code of Nothing
				' leaves that parameter without a value, so the server rejects the command as
				' missing a parameter and the failure surfaces wrapped.
				scmSelect.CommandTimeout = 30

				'add the parameters to the parameters collection of the SqlCommand object
				scmSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

				'define the SqlDataAdapter
				Using sdaSelect As New SqlDataAdapter(scmSelect)

					'fill a dataset
					Dim dsProduct As New clsDsProduct

					' Fill loads the rows into the dataset's table named "Product", creating a
					' table of that name if clsDsProduct has none. An unknown code gives an empty
					' table rather than Nothing, so callers must check the row count. Because the
					' connection is already open, Fill leaves it open afterwards.
					sdaSelect.Fill(dsProduct, "Product")

					'return dataset
					Return dsProduct

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' This handler sits before the general one so that a thread abort goes on as itself
			' instead of being wrapped. Throw without an argument keeps the original stack trace.
			Throw

		Catch ex As Exception
			' The original exception is kept as InnerException, so a caller can still reach the
			' SqlException and its details behind the combined message.
			Throw New System.ApplicationException("clsDbProduct.GetRecord: " & _
				"Error retrieving data from table ""Product"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Retrieves a record (using an arbitrary where clause) from the "Product" table.
	''' </summary>
	''' <param name="scConnection">An open database connection.</param>
	''' <remarks>The field values and the where clause must be passed in in the form of 
	''' SqlParameter objects. Specify column values to filter by as plain values, Specify 
	''' a where clause in the form: <c>@fldProductCode AND @fldProductEANBarcode</c>.</remarks>
	Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProduct

		' This follows the same flow as the single-code overload, but the filter comes from the
		' caller's parameters. The missing-'@' exception thrown inside this Try is caught by the
		' general handler below, so the caller receives it wrapped.
		Try

			'build the where clause
			Dim aistrWhere As New List(Of String)
			' strSql starts as the unfiltered SELECT and gains a WHERE clause only if the loop
			' below produces at least one condition.
			Dim strSql As String	'the finished SQL statement
			' Each method in this file repeats this same column list. Fill matches result columns
			' to the typed table's columns by name, so a change to the list belongs in each copy.
			strSql = "SELECT " & _
				"[fldProductCode], " & _
				"[fldProductEANBarcode], " & _
				"[fldProductGeneralStatement], " & _
				"[fldProductDescription], " & _
				"[fldProductFixWeight], " & _
				"[fldProductMinWeight], " & _
				"[fldProductMaxWeight], " & _
				"[fldProductMSAGrade], " & _
				"[fldProductHungStyle], " & _
				"[fldMSAGrillGradeID], " & _
				"[fldMSACornGradeID], " & _
				"[fldMSARoastGradeID], " & _
				"[fldMSAStirFryGradeID], " & _
				"[fldMSASlowCookGradeID], " & _
				"[fldMSAThinSliceGradeID], " & _
				"[fldProductActive], " & _
				"[fldProductEnterPieces], " & _
				"[fldProductPrice], " & _
				"[fldProductUseExpiry], " & _
				"[fldProductTareWeight], " & _
				"[fldProductTypeID], " & _
				"[fldProductTax], " & _
				"[fldProductWeightBase], " & _
				"[fldSpecieCode], " & _
				"[fldProductPackage], " & _
				"[fldProductGrade], " & _
				"[fldProductAccountingCode], " & _
				"[fldProductMinLevel], " & _
				"[fldProductValue], " & _
				"[fldProductLevel], " & _
				"[fldProductPieces], " & _
				"[fldProductMinLevel2], " & _
				"[fldProductMaxLevel], " & _
				"[fldProductLevelDays], " & _
				"[fldProductLevelDays2], " & _
				"[fldProductLastPrint], " & _
				"[fldProductTriger], " & _
				"[fldProductLastWarning], " & _
				"[fldProductMaxLevel2], " & _
				"[fldProductLevelWeight], " & _
				"[fldProductCounter], " & _
				"[fldProductShelfSize], " & _
				"[fldProductPicked], " & _
				"[fldProductLocationID], " & _
				"[fldProductCustCode], " & _
				"[fldProductNonInventory], " & _
				"[fldProductPackets], " & _
				"[fldProductPacked], " & _
				"[fldProductPackedWeight], " & _
				"[fldProductNutritionAllergens], " & _
				"[fldProductNutritionIngredients], " & _
				"[fldProductNutritionPotassium], " & _
				"[fldProductNutritionSodium], " & _
				"[fldProductNutritionSugars], " & _
				"[fldProductNutritionCarbTotal], " & _
				"[fldProductNutritionFat], " & _
				"[fldProductNutritionFatTotal], " & _
				"[fldProductNutritionProtein], " & _
				"[fldProductNutritionEnergy], " & _
				"[fldProductNutritionSize], " & _
				"[fldProductNutritionServes], " & _
				"[fldProductCategoryID], " & _
				"[fldProductCustom1], " & _
				"[fldProductCustom2], " & _
				"[fldProductCustom3], " & _
				"[fldProductCustomText1], " & _
				"[fldProductCustomText2], " & _
				"[fldProductRetailReadyPackage], " & _
				"[fldPriceRetailCost], " & _
				"[fldPriceRetailPrice1], " & _
				"[fldPriceRetailPrice2], " & _
				"[fldPriceRetailPrice3], " & _
				"[fldPriceRetailPrice4], " & _
				"[fldPriceRetailPrice5], " & _
				"[fldPriceRetailPrice6], " & _
				"[fldProductRetailReadyDescription], " & _
				"[fldProductPickedTarget], " & _
				"[fldProductPickedTargetWeight], " & _
				"[fldProductRetailReadyFixWeight], " & _
				"[fldProductPiecesDependent], " & _
				"[fldPriceRetailPrice7], " & _
				"[fldPriceRetailPrice8], " & _
				"[fldPriceRetailPrice9], " & _
				"[fldPriceRetailPrice10], " & _
				"[fldProductHideReplenishment], " & _
				"[fldProductWarningDays], " & _
				"[fldMSAShabuShabuGradeID], " & _
				"[fldMSAYakinikuGradeID], " & _
				"[fldProductFrozen], " & _
				"[fldProductExport], " & _
				"[fldProductCustom4], " & _
				"[fldProductCustom5], " & _
				"[ProductIsSynch], " & _
				"[ProductLabel], " & _
				"[ProductPrice2], " & _
				"[ProductPosForeColor], " & _
				"[ProductPosBackColor], " & _
				"[ProductPosSortOrder], " & _
				"[ProductMinPrice] " & _
				"FROM [Product]"

			' Each parameter's name doubles as the column to filter on. For example,
			' "@fldProductCode" becomes "[fldProductCode] = @fldProductCode", so the part after
			' '@' must be a column of Product. The value itself travels only as a parameter.
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				' A name without the leading '@' could not serve as an SQL placeholder, so it is
				' rejected before any SQL runs.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spParam.ParameterName)

				Else
					' Trim with a char array strips '@' from both ends of the name, including
					' repeats. So "@@fldProductCode" also maps to the column fldProductCode, while
					' the placeholder keeps the full name.
					aistrWhere.Add("[" & _
						spParam.ParameterName.Trim(New Char() {"@"c}) & _
						"] = " & spParam.ParameterName)

				End If

			Next
			' With no parameters the loop adds nothing and no WHERE is appended, so the call
			' returns every row of Product. Passing Nothing instead of an array makes the For Each
			' fail, and that failure reaches the caller wrapped.
			If aistrWhere.Count > 0 Then
				' The AND join means a row must meet every condition. For example, @fldProductCode
				' = "A1" and @fldProductActive = True give "WHERE [fldProductCode] =
				' @fldProductCode AND [fldProductActive] = @fldProductActive".
				strSql += " WHERE " & Join(aistrWhere.ToArray, " AND ")
			End If

			'define the SqlCommand object
			Using scmSelect As New SqlCommand(strSql, scConnection)
				' The placeholders in the WHERE clause and the parameters added next come from the
				' same array, so each condition has its value. A DBNull value compared with =
				' matches no row.
				scmSelect.CommandTimeout = 30

				'add the parameters to the parameters collection of the SqlCommand object
				scmSelect.Parameters.AddRange(aspParams)

				'define the SqlDataAdapter
				Using sdaSelect As New SqlDataAdapter(scmSelect)

					'fill a dataset
					Dim dsProduct As New clsDsProduct
					' An empty result leaves the "Product" table empty, and the dataset is
					' returned either way; the open connection stays open.
					sdaSelect.Fill(dsProduct, "Product")

					'return dataset
					Return dsProduct

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' As in the overload above, a thread abort passes through unwrapped.
			Throw

		Catch ex As Exception
			' Any failure, including the missing-'@' exception thrown in the loop, ends up here.
			' The caller sees the inner text after the "Error retrieving data" prefix, with the
			' original kept as InnerException.
			Throw New System.ApplicationException("clsDbProduct.GetRecord: " & _
				"Error retrieving data from table ""Product"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Retrieves a record (using an arbitrary where clause) from the "Product" table.
	''' </summary>
	''' <param name="scConnection">An open database connection.</param>
	''' <remarks>The field values and the where clause must be passed in in the form of 
	''' SqlParameter objects. Specify column values to filter by as plain values, Specify 
	''' a where clause in the form: <c>@fldProductCode AND @fldProductEANBarcode</c>.
	''' The filter will use the LIKE statement when the value is a string.</remarks>
	Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProduct
		' This method differs from the ParamArray GetRecord only in how each condition is written:
		' the runtime type of each parameter's Value chooses between LIKE and =.
		Try
			'build the where clause
			Dim aistrWhere As New List(Of String)
			Dim strSql As String	'the finished SQL statement
			strSql = "SELECT " & _
				"[fldProductCode], " & _
				"[fldProductEANBarcode], " & _
				"[fldProductGeneralStatement], " & _
				"[fldProductDescription], " & _
				"[fldProductFixWeight], " & _
				"[fldProductMinWeight], " & _
				"[fldProductMaxWeight], " & _
				"[fldProductMSAGrade], " & _
				"[fldProductHungStyle], " & _
				"[fldMSAGrillGradeID], " & _
				"[fldMSACornGradeID], " & _
				"[fldMSARoastGradeID], " & _
				"[fldMSAStirFryGradeID], " & _
				"[fldMSASlowCookGradeID], " & _
				"[fldMSAThinSliceGradeID], " & _
				"[fldProductActive], " & _
				"[fldProductEnterPieces], " & _
				"[fldProductPrice], " & _
				"[fldProductUseExpiry], " & _
				"[fldProductTareWeight], " & _
				"[fldProductTypeID], " & _
				"[fldProductTax], " & _
				"[fldProductWeightBase], " & _
				"[fldSpecieCode], " & _
				"[fldProductPackage], " & _
				"[fldProductGrade], " & _
				"[fldProductAccountingCode], " & _
				"[fldProductMinLevel], " & _
				"[fldProductValue], " & _
				"[fldProductLevel], " & _
				"[fldProductPieces], " & _
				"[fldProductMinLevel2], " & _
				"[fldProductMaxLevel], " & _
				"[fldProductLevelDays], " & _
				"[fldProductLevelDays2], " & _
				"[fldProductLastPrint], " & _
				"[fldProductTriger], " & _
				"[fldProductLastWarning], " & _
				"[fldProductMaxLevel2], " & _
				"[fldProductLevelWeight], " & _
				"[fldProductCounter], " & _
				"[fldProductShelfSize], " & _
				"[fldProductPicked], " & _
				"[fldProductLocationID], " & _
				"[fldProductCustCode], " & _
				"[fldProductNonInventory], " & _
				"[fldProductPackets], " & _
				"[fldProductPacked], " & _
				"[fldProductPackedWeight], " & _
				"[fldProductNutritionAllergens], " & _
				"[fldProductNutritionIngredients], " & _
				"[fldProductNutritionPotassium], " & _
				"[fldProductNutritionSodium], " & _
				"[fldProductNutritionSugars], " & _
				"[fldProductNutritionCarbTotal], " & _
				"[fldProductNutritionFat], " & _
				"[fldProductNutritionFatTotal], " & _
				"[fldProductNutritionProtein], " & _
				"[fldProductNutritionEnergy], " & _
				"[fldProductNutritionSize], " & _
				"[fldProductNutritionServes], " & _
				"[fldProductCategoryID], " & _
				"[fldProductCustom1], " & _
				"[fldProductCustom2], " & _
				"[fldProductCustom3], " & _
				"[fldProductCustomText1], " & _
				"[fldProductCustomText2], " & _
				"[fldProductRetailReadyPackage], " & _
				"[fldPriceRetailCost], " & _
				"[fldPriceRetailPrice1], " & _
				"[fldPriceRetailPrice2], " & _
				"[fldPriceRetailPrice3], " & _
				"[fldPriceRetailPrice4], " & _
				"[fldPriceRetailPrice5], " & _
				"[fldPriceRetailPrice6], " & _
				"[fldProductRetailReadyDescription], " & _
				"[fldProductPickedTarget], " & _
				"[fldProductPickedTargetWeight], " & _
				"[fldProductRetailReadyFixWeight], " & _
				"[fldProductPiecesDependent], " & _
				"[fldPriceRetailPrice7], " & _
				"[fldPriceRetailPrice8], " & _
				"[fldPriceRetailPrice9], " & _
				"[fldPriceRetailPrice10], " & _
				"[fldProductHideReplenishment], " & _
				"[fldProductWarningDays], " & _
				"[fldMSAShabuShabuGradeID], " & _
				"[fldMSAYakinikuGradeID], " & _
				"[fldProductFrozen], " & _
				"[fldProductExport], " & _
				"[fldProductCustom4], " & _
				"[fldProductCustom5], " & _
				"[ProductIsSynch], " & _
				"[ProductLabel], " & _
				"[ProductPrice2], " & _
				"[ProductPosForeColor], " & _
				"[ProductPosBackColor], " & _
				"[ProductPosSortOrder], " & _
				"[ProductMinPrice] " & _
				"FROM [Product]"

			' Names are validated and mapped to columns exactly as in GetRecord; only the
			' comparison operator depends on the value.
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spParam.ParameterName)
				Else
					' The test looks at the Value, not the parameter's SqlDbType. So a parameter
					' declared NVarChar but holding DBNull is compared with =, and any String
					' value is compared with LIKE.
					If TypeOf (spParam.Value) Is String Then
						' LIKE adds no wildcards of its own; the caller puts % or _ into the
						' value. For example, "Beef%" for @fldProductDescription matches
						' descriptions starting with Beef, and any % or _ in a plain value also
						' acts as a wildcard.
						aistrWhere.Add("[" & _
								   spParam.ParameterName.Trim(New Char() {"@"c}) & _
								   "] LIKE " & spParam.ParameterName)
					Else
						' Numbers, booleans, dates and DBNull take this branch.
						aistrWhere.Add("[" & _
												   spParam.ParameterName.Trim(New Char() {"@"c}) & _
												   "] = " & spParam.ParameterName)

					End If
				End If
			Next
			' An empty parameter list again leaves out the WHERE clause and returns the whole
			' table.
			If aistrWhere.Count > 0 Then
				strSql += " WHERE " & Join(aistrWhere.ToArray, " AND ")
			End If

			'define the SqlCommand object
			Using scmSelect As New SqlCommand(strSql, scConnection)
				' The timeout is the same 30 seconds as in the other methods, and expiry surfaces
				' as a wrapped SqlException.
				scmSelect.CommandTimeout = 30

				'add the parameters to the parameters collection of the SqlCommand object
				scmSelect.Parameters.AddRange(aspParams)

				'define the SqlDataAdapter
				Using sdaSelect As New SqlDataAdapter(scmSelect)

					'fill a dataset
					Dim dsProduct As New clsDsProduct
					' As in GetRecord, no match gives an empty "Product" table in the returned
					' dataset, not Nothing.
					sdaSelect.Fill(dsProduct, "Product")

					'return dataset
					Return dsProduct

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' A thread abort passes through unwrapped here too.
			Throw

		Catch ex As Exception
			' The validation exception from the loop and any SQL error are both wrapped here, with
			' the original kept as InnerException.
			Throw New System.ApplicationException("clsDbProduct.GetRecord: " & _
				"Error retrieving data from table ""Product"": " & _
				ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Retrieves a record from the "Product" table.
	''' </summary>
	''' <param name="scConnection">An open database connection.</param>
	''' <returns>The "Product" data.</returns>
	Friend Shared Function GetDataRow(	ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
									) As clsDrProduct
		' drFirst is declared outside the Try so that the Return after End Try can hand back
		' Nothing when the query finds no rows.
		Dim drFirst As clsDrProduct = Nothing

		' This overload has no filter. The SELECT below has no WHERE clause, so the server returns
		' the whole Product table and only the first row is kept.
		Try

			'compose the SQL statement 
			Dim strSql As String = _
				"SELECT " & _
				"[fldProductCode], " & _
				"[fldProductEANBarcode], " & _
				"[fldProductGeneralStatement], " & _
				"[fldProductDescription], " & _
				"[fldProductFixWeight], " & _
				"[fldProductMinWeight], " & _
				"[fldProductMaxWeight], " & _
				"[fldProductMSAGrade], " & _
				"[fldProductHungStyle], " & _
				"[fldMSAGrillGradeID], " & _
				"[fldMSACornGradeID], " & _
				"[fldMSARoastGradeID], " & _
				"[fldMSAStirFryGradeID], " & _
				"[fldMSASlowCookGradeID], " & _
				"[fldMSAThinSliceGradeID], " & _
				"[fldProductActive], " & _
				"[fldProductEnterPieces], " & _
				"[fldProductPrice], " & _
				"[fldProductUseExpiry], " & _
				"[fldProductTareWeight], " & _
				"[fldProductTypeID], " & _
				"[fldProductTax], " & _
				"[fldProductWeightBase], " & _
				"[fldSpecieCode], " & _
				"[fldProductPackage], " & _
				"[fldProductGrade], " & _
				"[fldProductAccountingCode], " & _
				"[fldProductMinLevel], " & _
				"[fldProductValue], " & _
				"[fldProductLevel], " & _
				"[fldProductPieces], " & _
				"[fldProductMinLevel2], " & _
				"[fldProductMaxLevel], " & _
				"[fldProductLevelDays], " & _
				"[fldProductLevelDays2], " & _
				"[fldProductLastPrint], " & _
				"[fldProductTriger], " & _
				"[fldProductLastWarning], " & _
				"[fldProductMaxLevel2], " & _
				"[fldProductLevelWeight], " & _
				"[fldProductCounter], " & _
				"[fldProductShelfSize], " & _
				"[fldProductPicked], " & _
				"[fldProductLocationID], " & _
				"[fldProductCustCode], " & _
				"[fldProductNonInventory], " & _
				"[fldProductPackets], " & _
				"[fldProductPacked], " & _
				"[fldProductPackedWeight], " & _
				"[fldProductNutritionAllergens], " & _
				"[fldProductNutritionIngredients], " & _
				"[fldProductNutritionPotassium], " & _
				"[fldProductNutritionSodium], " & _
				"[fldProductNutritionSugars], " & _
				"[fldProductNutritionCarbTotal], " & _
				"[fldProductNutritionFat], " & _
				"[fldProductNutritionFatTotal], " & _
				"[fldProductNutritionProtein], " & _
				"[fldProductNutritionEnergy], " & _
				"[fldProductNutritionSize], " & _
				"[fldProductNutritionServes], " & _
				"[fldProductCategoryID], " & _
				"[fldProductCustom1], " & _
				"[fldProductCustom2], " & _
				"[fldProductCustom3], " & _
				"[fldProductCustomText1], " & _
				"[fldProductCustomText2], " & _
				"[fldProductRetailReadyPackage], " & _
				"[fldPriceRetailCost], " & _
				"[fldPriceRetailPrice1], " & _
				"[fldPriceRetailPrice2], " & _
				"[fldPriceRetailPrice3], " & _
				"[fldPriceRetailPrice4], " & _
				"[fldPriceRetailPrice5], " & _
				"[fldPriceRetailPrice6], " & _
				"[fldProductRetailReadyDescription], " & _
				"[fldProductPickedTarget], " & _
				"[fldProductPickedTargetWeight], " & _
				"[fldProductRetailReadyFixWeight], " & _
				"[fldProductPiecesDependent], " & _
				"[fldPriceRetailPrice7], " & _
				"[fldPriceRetailPrice8], " & _
				"[fldPriceRetailPrice9], " & _
				"[fldPriceRetailPrice10], " & _
				"[fldProductHideReplenishment], " & _
				"[fldProductWarningDays], " & _
				"[fldMSAShabuShabuGradeID], " & _
				"[fldMSAYakinikuGradeID], " & _
				"[fldProductFrozen], " & _
				"[fldProductExport], " & _
				"[fldProductCustom4], " & _
				"[fldProductCustom5], " & _
				"[ProductIsSynch], " & _
				"[ProductLabel], " & _
				"[ProductPrice2], " & _
				"[ProductPosForeColor], " & _
				"[ProductPosBackColor], " & _
				"[ProductPosSortOrder], " & _
			    "[ProductMinPrice] " & _
				"FROM [Product]"

			'define the SqlCommand object
			Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
				' The command is bound to stTransaction because ADO.NET refuses to run a command
				' on a connection with a pending local transaction unless the command's
				' Transaction is that transaction. stTransaction must therefore belong to
				' scConnection, and the read sees that transaction's own uncommitted changes.
				scmSelect.CommandTimeout = 30

				'define the SqlDataAdapter
				Using sdaSelect As New SqlDataAdapter(scmSelect)

					'fill a datatable
					Using dt As New clsDtProduct
						' Fill loads every returned row into the typed table, even though only one
						' is kept.
						sdaSelect.Fill(dt)
						' Without an ORDER BY the server's row order isn't fixed, so which product
						' comes first can differ between calls. An empty table leaves drFirst as
						' Nothing.
						If dt.Rows.Count > 0 Then
							' Rows(0) yields a DataRow, so assigning it to clsDrProduct is a
							' runtime conversion. It holds as long as clsDtProduct builds its rows
							' as clsDrProduct; otherwise the cast fails and is wrapped below.
							drFirst = dt.Rows(0)

						End If

					End Using

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' A thread abort passes through unwrapped.
			Throw

		Catch ex As Exception
			' The wrapped message carries the GetDataRow prefix and the inner message, with the
			' original kept as InnerException.
			Throw New System.ApplicationException("clsDbProduct.GetDataRow: " & _
				"Error retrieving data from table ""Product"": " & _
				ex.Message, ex)

		End Try

		' This line is reached only when nothing was thrown. It returns either the first row or
		' Nothing.
		Return drFirst

	End Function

	''' <summary>
	''' Retrieves a record (using an arbitrary where clause) from the "Product" table.
	''' </summary>
	''' <param name="scConnection">An open database connection.</param>
	''' <param name="stTransaction">An open transaction.</param>
	''' <remarks>The field values and the where clause must be passed in in the form of 
	''' SqlParameter objects. Specify column values to filter by as plain values, Specify 
	''' a where clause in the form: <c>@fldProductCode AND @fldProductEANBarcode</c>.</remarks>
	Friend Shared Function GetDataRow(	ByVal scConnection As SqlConnection, _
										ByVal stTransaction As SqlTransaction, _
										ByVal ParamArray aspParams() As SqlParameter _
									) As clsDrProduct
		' Starting as Nothing makes "no matching row" come back as Nothing rather than as an
		' exception.
		Dim drFirst As clsDrProduct = Nothing

		' This overload combines the parameter-built WHERE clause of GetRecord with the
		' transaction-bound, first-row result of GetDataRow.
		Try

			'build the where clause
			Dim aistrWhere As New List(Of String)
			' strSql gets a WHERE clause only if at least one parameter is passed.
			Dim strSql As String	'the finished SQL statement
			strSql = "SELECT " & _
				"[fldProductCode], " & _
				"[fldProductEANBarcode], " & _
				"[fldProductGeneralStatement], " & _
				"[fldProductDescription], " & _
				"[fldProductFixWeight], " & _
				"[fldProductMinWeight], " & _
				"[fldProductMaxWeight], " & _
				"[fldProductMSAGrade], " & _
				"[fldProductHungStyle], " & _
				"[fldMSAGrillGradeID], " & _
				"[fldMSACornGradeID], " & _
				"[fldMSARoastGradeID], " & _
				"[fldMSAStirFryGradeID], " & _
				"[fldMSASlowCookGradeID], " & _
				"[fldMSAThinSliceGradeID], " & _
				"[fldProductActive], " & _
				"[fldProductEnterPieces], " & _
				"[fldProductPrice], " & _
				"[fldProductUseExpiry], " & _
				"[fldProductTareWeight], " & _
				"[fldProductTypeID], " & _
				"[fldProductTax], " & _
				"[fldProductWeightBase], " & _
				"[fldSpecieCode], " & _
				"[fldProductPackage], " & _
				"[fldProductGrade], " & _
				"[fldProductAccountingCode], " & _
				"[fldProductMinLevel], " & _
				"[fldProductValue], " & _
				"[fldProductLevel], " & _
				"[fldProductPieces], " & _
				"[fldProductMinLevel2], " & _
				"[fldProductMaxLevel], " & _
				"[fldProductLevelDays], " & _
				"[fldProductLevelDays2], " & _
				"[fldProductLastPrint], " & _
				"[fldProductTriger], " & _
				"[fldProductLastWarning], " & _
				"[fldProductMaxLevel2], " & _
				"[fldProductLevelWeight], " & _
				"[fldProductCounter], " & _
				"[fldProductShelfSize], " & _
				"[fldProductPicked], " & _
				"[fldProductLocationID], " & _
				"[fldProductCustCode], " & _
				"[fldProductNonInventory], " & _
				"[fldProductPackets], " & _
				"[fldProductPacked], " & _
				"[fldProductPackedWeight], " & _
				"[fldProductNutritionAllergens], " & _
				"[fldProductNutritionIngredients], " & _
				"[fldProductNutritionPotassium], " & _
				"[fldProductNutritionSodium], " & _
				"[fldProductNutritionSugars], " & _
				"[fldProductNutritionCarbTotal], " & _
				"[fldProductNutritionFat], " & _
				"[fldProductNutritionFatTotal], " & _
				"[fldProductNutritionProtein], " & _
				"[fldProductNutritionEnergy], " & _
				"[fldProductNutritionSize], " & _
				"[fldProductNutritionServes], " & _
				"[fldProductCategoryID], " & _
				"[fldProductCustom1], " & _
				"[fldProductCustom2], " & _
				"[fldProductCustom3], " & _
				"[fldProductCustomText1], " & _
				"[fldProductCustomText2], " & _
				"[fldProductRetailReadyPackage], " & _
				"[fldPriceRetailCost], " & _
				"[fldPriceRetailPrice1], " & _
				"[fldPriceRetailPrice2], " & _
				"[fldPriceRetailPrice3], " & _
				"[fldPriceRetailPrice4], " & _
				"[fldPriceRetailPrice5], " & _
				"[fldPriceRetailPrice6], " & _
				"[fldProductRetailReadyDescription], " & _
				"[fldProductPickedTarget], " & _
				"[fldProductPickedTargetWeight], " & _
				"[fldProductRetailReadyFixWeight], " & _
				"[fldProductPiecesDependent], " & _
				"[fldPriceRetailPrice7], " & _
				"[fldPriceRetailPrice8], " & _
				"[fldPriceRetailPrice9], " & _
				"[fldPriceRetailPrice10], " & _
				"[fldProductHideReplenishment], " & _
				"[fldProductWarningDays], " & _
				"[fldMSAShabuShabuGradeID], " & _
				"[fldMSAYakinikuGradeID], " & _
				"[fldProductFrozen], " & _
				"[fldProductExport], " & _
				"[fldProductCustom4], " & _
				"[fldProductCustom5], " & _
				"[ProductIsSynch], " & _
				"[ProductLabel], " & _
				"[ProductPrice2], " & _
				"[ProductPosForeColor], " & _
				"[ProductPosBackColor], " & _
				"[ProductPosSortOrder], " & _
				"[ProductMinPrice] " & _
				"FROM [Product]"

			' Each "@name" parameter becomes the condition "[name] = @name". For example,
			' "@fldProductEANBarcode" filters on the fldProductEANBarcode column.
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				' A name lacking '@' is rejected here, and the general handler below wraps that
				' rejection.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spParam.ParameterName)

				Else
					' Trim removes every leading and trailing '@', so the bracketed column name
					' never contains one.
					aistrWhere.Add("[" & _
						spParam.ParameterName.Trim(New Char() {"@"c}) & _
						"] = " & spParam.ParameterName)

				End If

			Next
			' With no parameters this behaves like the unfiltered GetDataRow and keeps the first
			' row of the whole table.
			If aistrWhere.Count > 0 Then
				' The AND join requires a row to meet every condition. Even if several rows match,
				' only the first one returned is kept.
				strSql += " WHERE " & Join(aistrWhere.ToArray, " AND ")

			End If

			'define the SqlCommand object
			Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
				' The command must use stTransaction when the connection has a pending local
				' transaction, so the caller's transaction and connection have to belong together.
				scmSelect.CommandTimeout = 30

				'add the parameters to the parameters collection of the SqlCommand object
				scmSelect.Parameters.AddRange(aspParams)

				'define the SqlDataAdapter
				Using sdaSelect As New SqlDataAdapter(scmSelect)

					'fill a dataset
					Using dt As New clsDtProduct
						' Every matching row is loaded, although only the first one is used.
						sdaSelect.Fill(dt)
						' Without an ORDER BY, "first" means the first row the server happens to
						' return. When nothing matches, drFirst stays Nothing.
						If dt.Rows.Count > 0 Then
							' The conversion from DataRow to clsDrProduct depends on clsDtProduct
							' creating rows of that type.
							drFirst = dt.Rows(0)

						End If

					End Using

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' A thread abort passes through unwrapped.
			Throw

		Catch ex As Exception
			' The missing-'@' exception, SQL errors and timeouts all come out as this
			' ApplicationException, with the original kept as InnerException.
			Throw New System.ApplicationException("clsDbProduct.GetDataRow: " & _
				"Error retrieving data from table ""Product"": " & _
				ex.Message, ex)

		End Try

		' Returns the first matching row, or Nothing when no row matched.
		Return drFirst

	End Function

	''' <summary>
	''' Retrieves a record (using an arbitrary where clause) from the "Product" table.
	''' </summary>
	''' <param name="scConnection">An open database connection.</param>
	''' <param name="stTransaction">An open transaction.</param>
	''' <remarks>The field values and the where clause must be passed in in the form of 
	''' SqlParameter objects. Specify column values to filter by as plain values, Specify 
	''' a where clause in the form: <c>@fldProductCode AND @fldProductEANBarcode</c>.
	''' The filter will use the LIKE statement when the value is a string.</remarks>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
								  ByVal stTransaction As SqlTransaction, _
								  ByVal ParamArray aspParams() As SqlParameter) As clsDrProduct
		' Stays Nothing unless the query returns at least one row.
		Dim drFirst As clsDrProduct = Nothing
		' This method follows the parameter-filtered GetDataRow, except that string values are
		' compared with LIKE.
		Try
			'build the where clause
			Dim aistrWhere As New List(Of String)
			Dim strSql As String	'the finished SQL statement
			strSql = "SELECT " & _
				"[fldProductCode], " & _
				"[fldProductEANBarcode], " & _
				"[fldProductGeneralStatement], " & _
				"[fldProductDescription], " & _
				"[fldProductFixWeight], " & _
				"[fldProductMinWeight], " & _
				"[fldProductMaxWeight], " & _
				"[fldProductMSAGrade], " & _
				"[fldProductHungStyle], " & _
				"[fldMSAGrillGradeID], " & _
				"[fldMSACornGradeID], " & _
				"[fldMSARoastGradeID], " & _
				"[fldMSAStirFryGradeID], " & _
				"[fldMSASlowCookGradeID], " & _
				"[fldMSAThinSliceGradeID], " & _
				"[fldProductActive], " & _
				"[fldProductEnterPieces], " & _
				"[fldProductPrice], " & _
				"[fldProductUseExpiry], " & _
				"[fldProductTareWeight], " & _
				"[fldProductTypeID], " & _
				"[fldProductTax], " & _
				"[fldProductWeightBase], " & _
				"[fldSpecieCode], " & _
				"[fldProductPackage], " & _
				"[fldProductGrade], " & _
				"[fldProductAccountingCode], " & _
				"[fldProductMinLevel], " & _
				"[fldProductValue], " & _
				"[fldProductLevel], " & _
				"[fldProductPieces], " & _
				"[fldProductMinLevel2], " & _
				"[fldProductMaxLevel], " & _
				"[fldProductLevelDays], " & _
				"[fldProductLevelDays2], " & _
				"[fldProductLastPrint], " & _
				"[fldProductTriger], " & _
				"[fldProductLastWarning], " & _
				"[fldProductMaxLevel2], " & _
				"[fldProductLevelWeight], " & _
				"[fldProductCounter], " & _
				"[fldProductShelfSize], " & _
				"[fldProductPicked], " & _
				"[fldProductLocationID], " & _
				"[fldProductCustCode], " & _
				"[fldProductNonInventory], " & _
				"[fldProductPackets], " & _
				"[fldProductPacked], " & _
				"[fldProductPackedWeight], " & _
				"[fldProductNutritionAllergens], " & _
				"[fldProductNutritionIngredients], " & _
				"[fldProductNutritionPotassium], " & _
				"[fldProductNutritionSodium], " & _
				"[fldProductNutritionSugars], " & _
				"[fldProductNutritionCarbTotal], " & _
				"[fldProductNutritionFat], " & _
				"[fldProductNutritionFatTotal], " & _
				"[fldProductNutritionProtein], " & _
				"[fldProductNutritionEnergy], " & _
				"[fldProductNutritionSize], " & _
				"[fldProductNutritionServes], " & _
				"[fldProductCategoryID], " & _
				"[fldProductCustom1], " & _
				"[fldProductCustom2], " & _
				"[fldProductCustom3], " & _
				"[fldProductCustomText1], " & _
				"[fldProductCustomText2], " & _
				"[fldProductRetailReadyPackage], " & _
				"[fldPriceRetailCost], " & _
				"[fldPriceRetailPrice1], " & _
				"[fldPriceRetailPrice2], " & _
				"[fldPriceRetailPrice3], " & _
				"[fldPriceRetailPrice4], " & _
				"[fldPriceRetailPrice5], " & _
				"[fldPriceRetailPrice6], " & _
				"[fldProductRetailReadyDescription], " & _
				"[fldProductPickedTarget], " & _
				"[fldProductPickedTargetWeight], " & _
				"[fldProductRetailReadyFixWeight], " & _
				"[fldProductPiecesDependent], " & _
				"[fldPriceRetailPrice7], " & _
				"[fldPriceRetailPrice8], " & _
				"[fldPriceRetailPrice9], " & _
				"[fldPriceRetailPrice10], " & _
				"[fldProductHideReplenishment], " & _
				"[fldProductWarningDays], " & _
				"[fldMSAShabuShabuGradeID], " & _
				"[fldMSAYakinikuGradeID], " & _
				"[fldProductFrozen], " & _
				"[fldProductExport], " & _
				"[fldProductCustom4], " & _
				"[fldProductCustom5], " & _
				"[ProductIsSynch], " & _
				"[ProductLabel], " & _
				"[ProductPrice2], " & _
				"[ProductPosForeColor], " & _
				"[ProductPosBackColor], " & _
				"[ProductPosSortOrder], " & _
				"[ProductMinPrice] " & _
				"FROM [Product]"

			' Names are validated and mapped to columns as in the other ParamArray methods; the
			' operator depends on each value's runtime type.
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & _
						spParam.ParameterName)

				Else
					' A String value, even an empty one, selects LIKE. Other types, and DBNull,
					' select =.
					If TypeOf (spParam.Value) Is String Then
						' The caller supplies any wildcards. For example, "%Rump%" for
						' @fldProductDescription keeps the first product whose description
						' contains Rump.
						aistrWhere.Add("[" & _
									   spParam.ParameterName.Trim(New Char() {"@"c}) & _
									   "] LIKE " & spParam.ParameterName)
					Else
						' Non-string values are compared for equality, so DBNull matches no row.
						aistrWhere.Add("[" & _
												   spParam.ParameterName.Trim(New Char() {"@"c}) & _
												   "] = " & spParam.ParameterName)

					End If

				End If

			Next
			' An empty parameter list leaves out the WHERE clause, so the first row of the whole
			' table is returned.
			If aistrWhere.Count > 0 Then
				strSql += " WHERE " & Join(aistrWhere.ToArray, " AND ")

			End If

			'define the SqlCommand object
			Using scmSelect As New SqlCommand(strSql, scConnection, stTransaction)
				' Bound to stTransaction for the same reason as the other GetDataRow methods; the
				' 30-second timeout surfaces as a wrapped SqlException.
				scmSelect.CommandTimeout = 30

				'add the parameters to the parameters collection of the SqlCommand object
				scmSelect.Parameters.AddRange(aspParams)

				'define the SqlDataAdapter
				Using sdaSelect As New SqlDataAdapter(scmSelect)

					'fill a dataset
					Using dt As New clsDtProduct
						' All matching rows are loaded into the typed table before the first one
						' is picked.
						sdaSelect.Fill(dt)
						' A LIKE pattern often matches several rows, and without an ORDER BY which
						' of them comes first isn't fixed.
						If dt.Rows.Count > 0 Then
							' The conversion from DataRow to clsDrProduct relies on the rows that
							' clsDtProduct creates.
							drFirst = dt.Rows(0)

						End If

					End Using

				End Using

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' A thread abort passes through unwrapped.
			Throw

		Catch ex As Exception
			' Validation, SQL and timeout failures are all wrapped here, with the original kept as
			' InnerException.
			Throw New System.ApplicationException("clsDbProduct.GetDataRow: " & _
				"Error retrieving data from table ""Product"": " & _
				ex.Message, ex)

		End Try

		' Returns the first row matched by the LIKE and = conditions, or Nothing when none
		' matched.
		Return drFirst

	End Function

#End Region

End Class
