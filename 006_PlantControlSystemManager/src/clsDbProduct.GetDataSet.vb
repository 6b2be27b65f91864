' Reads rows of the Product table into a new clsDsProduct in one of four ways: all rows, rows
' filtered by SqlParameter values, or either of those with an ORDER BY. Every method builds one
' SELECT with the same fixed column list. It may add a WHERE clause built from the parameter
' names, and a sort clause checked against SortListOrBlankPattern and produced by OrderByTerm. It
' then opens a connection from modGlobals.Connection.PcsConnectionString and fills the Product
' table of the result. The methods share no state, and each call opens and disposes its own
' connection, command and adapter.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProduct

#Region " GetDataSet() Methods "

	''' <summary>
	''' Unfiltered, unsorted read that returns every row of Product in whatever order SQL Server
	''' produces, so callers needing a stable order should use GetDataSetSort.
	''' </summary>
	Friend Overloads Shared Function GetDataSet() As clsDsProduct

		Try
			' The column list is repeated verbatim in every method below, so adding or renaming a
			' column means editing each copy. Fill matches these result columns to the DataTable's
			' columns by name.
			Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

			Using objConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				' The connection is opened explicitly, so Fill finds it open and leaves it open
				' instead of opening and closing it itself.
				objConnection.Open()
				Using objCommand As New System.Data.SqlClient.SqlCommand(strSQL, objConnection)
					' Thirty seconds is the SqlCommand default. A query that runs longer raises a
					' SqlException, which the general Catch below wraps.
					objCommand.CommandTimeout = 30
					Using objAdapter As New System.Data.SqlClient.SqlDataAdapter(objCommand)
						' The function-name variable is the return value and is assigned only
						' here, so when an exception occurs the caller gets the exception and
						' never a partly filled set.
						GetDataSet = New clsDsProduct
						' Fill loads the rows into the table named "Product" of the new set. A
						' query that matches nothing leaves that table empty rather than raising
						' an error.
						objAdapter.Fill(GetDataSet, "Product")
					End Using
				End Using
				' Dispose at End Using follows this Close. On an exception path, Dispose alone
				' still closes the connection.
				objConnection.Close()
			End Using

		Catch exThread As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so it is not reported as a data error. This
			' Catch must stay above the general one, which would otherwise catch it first.
			Throw

		Catch exError As Exception
			' Other failures, such as an unreachable server, a timeout or an unknown column, are
			' wrapped with the table name and the original message. InnerException keeps the
			' SqlException for callers that need its error number.
			Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & exError.Message, exError)

		End Try

	End Function

#Region " GetDataSetSort() "

	''' <summary>
	''' Returns the same column list sorted by strOrderBy, which is inserted into the SQL text
	''' verbatim. It must be a list of column names such as "[fldProductCode] DESC", each with an
	''' optional ASC or DESC, as checked below.
	''' </summary>
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsProduct

		Try
			' A Nothing strOrderBy skips this check and goes straight to OrderByTerm. Because this
			' throw sits inside the Try, the ArgumentException is caught by the general Catch and
			' reaches the caller as the InnerException of an ApplicationException.
			If (strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern)) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)

			' No WHERE is built here, so the text from OrderByTerm follows FROM [Product]
			' directly.
			Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product] ORDER BY " & OrderByTerm(strOrderBy)

			Using objConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()
				Using objCommand As New System.Data.SqlClient.SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30
					Using objAdapter As New System.Data.SqlClient.SqlDataAdapter(objCommand)
						GetDataSetSort = New clsDsProduct
						objAdapter.Fill(GetDataSetSort, "Product")
					End Using
				End Using
				objConnection.Close()
			End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & exError.Message, exError)

		End Try

	End Function

#End Region

	Friend Overloads Shared Function GetDataSet(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProduct

		Try
			Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

			' Add the WHERE clause to filter the output.
			Dim lstWhere As New System.Collections.Generic.List(Of String)
			Dim spParam As System.Data.SqlClient.SqlParameter
			' A Nothing array or a Nothing element fails here with a NullReferenceException, which
			' the outer Catch wraps.
			For Each spParam In aspParams
				' The column name is taken from the parameter name, so each name must be "@" plus
				' an exact Product column. This ApplicationException is itself caught by the
				' general Catch and wrapped once more.
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Example: a parameter named "@fldProductCode" yields "[fldProductCode] =
				' @fldProductCode". Trim removes "@" from both ends of the name. Only the name
				' goes into the SQL text, and the value travels as a parameter.
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' Two parameters "@fldProductActive" and "@fldSpecieCode" give " WHERE
			' [fldProductActive] = @fldProductActive AND [fldSpecieCode] = @fldSpecieCode". With
			' none, no WHERE is added and every row returns.
			If (lstWhere.Count > 0) Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			Using objConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()
				Using objCommand As New System.Data.SqlClient.SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30
					' The caller's own SqlParameter objects are attached to this command. AddRange
					' rejects a parameter that another command's collection already holds, so each
					' call needs fresh instances.
					objCommand.Parameters.AddRange(aspParams)
					Using objAdapter As New System.Data.SqlClient.SqlDataAdapter(objCommand)
						GetDataSet = New clsDsProduct
						objAdapter.Fill(GetDataSet, "Product")
					End Using
				End Using
				objConnection.Close()
			End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & exError.Message, exError)

		End Try

	End Function

#Region " GetDataSetSort() "

	''' <summary>
	''' Combines the equality filter of GetDataSet(aspParams) with the sort of
	''' GetDataSetSort(strOrderBy). strOrderBy comes first because a ParamArray must be the last
	''' parameter.
	''' </summary>
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProduct

		Try
			Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

			' Add the WHERE clause to filter the output.
			Dim lstWhere As New System.Collections.Generic.List(Of String)
			Dim spParam As System.Data.SqlClient.SqlParameter
			' Parameter names are validated one by one, so a bad name at any position aborts the
			' whole call before the sort text is even checked.
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If (lstWhere.Count > 0) Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			' The sort text is checked after the WHERE clause is built but before anything touches
			' the database. ORDER BY is appended last because SQL Server requires it after WHERE.
			If (strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern)) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
			' With a filter, the text now reads "... WHERE [col] = @col ORDER BY " followed by
			' OrderByTerm's result.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using objConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()
				Using objCommand As New System.Data.SqlClient.SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30
					' Parameters are attached only after the full SQL is built, so every "@name"
					' in the WHERE clause has a matching value when the command runs.
					objCommand.Parameters.AddRange(aspParams)
					Using objAdapter As New System.Data.SqlClient.SqlDataAdapter(objCommand)
						GetDataSetSort = New clsDsProduct
						objAdapter.Fill(GetDataSetSort, "Product")
					End Using
				End Using
				objConnection.Close()
			End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & exError.Message, exError)

		End Try

	End Function

#End Region

	''' <summary>
	''' Pattern filter: string-valued parameters use LIKE, so the caller supplies any wildcards,
	''' while all other values use equality. The conditions are still joined with AND.
	''' </summary>
	Friend Overloads Shared Function GetDataSetLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProduct

		Try
			Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

			' Add the WHERE clause to filter the output.
			Dim lstWhere As New System.Collections.Generic.List(Of String)
			Dim spParam As System.Data.SqlClient.SqlParameter
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The choice depends on the runtime type of Value, not on SqlDbType. A parameter
				' whose Value is Nothing or DBNull.Value is not a String and falls to the "="
				' branch.
				If (TypeOf spParam.Value Is String) Then
					' Example: "@fldProductDescription" with Value "%BEEF%" gives
					' "[fldProductDescription] LIKE @fldProductDescription", which matches any
					' description containing BEEF. A value without % or _ matches the whole value
					' only.
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					' Numbers, booleans and dates compare exactly. For example,
					' "@fldProductActive" with True gives "[fldProductActive] =
					' @fldProductActive".
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' LIKE and = conditions can be mixed in one call, for example a description pattern
			' ANDed with an exact active flag.
			If (lstWhere.Count > 0) Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			Using objConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()
				Using objCommand As New System.Data.SqlClient.SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30
					objCommand.Parameters.AddRange(aspParams)
					Using objAdapter As New System.Data.SqlClient.SqlDataAdapter(objCommand)
						GetDataSetLike = New clsDsProduct
						' Same fill as the other overloads; only the WHERE text differs.
						objAdapter.Fill(GetDataSetLike, "Product")
					End Using
				End Using
				objConnection.Close()
			End Using

		Catch exThread As System.Threading.ThreadAbortException
			Throw

		Catch exError As Exception
			Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & exError.Message, exError)

		End Try

	End Function

#Region " GetDataSetLikeSort() "

	''' <summary>
	''' Adds the sort of GetDataSetSort to the LIKE filtering of GetDataSetLike. An invalid sort
	''' string is rejected only after every parameter name has passed the "@" check.
	''' </summary>
	Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProduct

		Try
			Dim strSQL As String = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

			' Add the WHERE clause to filter the output.
			Dim lstWhere As New System.Collections.Generic.List(Of String)
			Dim spParam As System.Data.SqlClient.SqlParameter
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Same type test as in GetDataSetLike: a String value turns the condition into
				' LIKE.
				If (TypeOf spParam.Value Is String) Then
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If (lstWhere.Count > 0) Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			' As in the other sort methods, the ArgumentException raised here is caught by the
			' general Catch below and surfaces wrapped in an ApplicationException.
			If (strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern)) Then Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
			' ORDER BY follows the WHERE clause built above, for example " WHERE
			' [fldProductDescription] LIKE @fldProductDescription ORDER BY " plus OrderByTerm's
			' text.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using objConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				objConnection.Open()
				Using objCommand As New System.Data.SqlClient.SqlCommand(strSQL, objConnection)
					objCommand.CommandTimeout = 30
					' Values are bound here, and SQL Server reads any LIKE wildcards from the
					' parameter value, not from the SQL text.
					objCommand.Parameters.AddRange(aspParams)
					Using objAdapter As New System.Data.SqlClient.SqlDataAdapter(objCommand)
						GetDataSetLikeSort = New clsDsProduct
						objAdapter.Fill(GetDataSetLikeSort, "Product")
					End Using
				End Using
				objConnection.Close()
			End Using

		Catch exThread As System.Threading.ThreadAbortException
			' Throw with no argument rethrows the abort and keeps its original stack trace.
			Throw

		Catch exError As Exception
			' Callers catching ApplicationException get sort, parameter-name and database errors
			' through this one type, and InnerException tells them apart.
			Throw New ApplicationException("clsDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & exError.Message, exError)

		End Try

	End Function

#End Region

#End Region

End Class
