' Reads rows of the Product table into the typed clsDsProduct dataset on a connection and
' transaction supplied by the caller, so the reads run inside that transaction. Every method
' starts from the fixed column list in sGET_ALL. Each then either adds a filter on one product
' code or builds a WHERE clause from SqlParameter names, where the text after '@' is used as the
' column. The "Like" variants compare string values with LIKE and other values with "=", while the
' ParamArray GetRecord uses "=" for every parameter. All methods set a 30-second timeout and fill
' a table named "Product". Any failure other than a thread abort is wrapped in an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProduct


#Region " GetDataSet Overloads "

	' GetDataSet Const
	Private Const sGET_ALL As String _
	 = "SELECT [fldProductCode]" _
	 & ", [fldProductEANBarcode]" _
	 & ", [fldProductGeneralStatement]" _
	 & ", [fldProductDescription]" _
	 & ", [fldProductFixWeight]" _
	 & ", [fldProductMinWeight]" _
	 & ", [fldProductMaxWeight]" _
	 & ", [fldProductMSAGrade]" _
	 & ", [fldProductHungStyle]" _
	 & ", [fldMSAGrillGradeID]" _
	 & ", [fldMSACornGradeID]" _
	 & ", [fldMSARoastGradeID]" _
	 & ", [fldMSAStirFryGradeID]" _
	 & ", [fldMSASlowCookGradeID]" _
	 & ", [fldMSAThinSliceGradeID]" _
	 & ", [fldProductActive]" _
	 & ", [fldProductEnterPieces]" _
	 & ", [fldProductPrice]" _
	 & ", [fldProductUseExpiry]" _
	 & ", [fldProductTareWeight]" _
	 & ", [fldProductTypeID]" _
	 & ", [fldProductTax]" _
	 & ", [fldProductWeightBase]" _
	 & ", [fldSpecieCode]" _
	 & ", [fldProductPackage]" _
	 & ", [fldProductGrade]" _
	 & ", [fldProductAccountingCode]" _
	 & ", [fldProductMinLevel]" _
	 & ", [fldProductValue]" _
	 & ", [fldProductLevel]" _
	 & ", [fldProductPieces]" _
	 & ", [fldProductMinLevel2]" _
	 & ", [fldProductMaxLevel]" _
	 & ", [fldProductLevelDays]" _
	 & ", [fldProductLevelDays2]" _
	 & ", [fldProductLastPrint]" _
	 & ", [fldProductTriger]" _
	 & ", [fldProductLastWarning]" _
	 & ", [fldProductMaxLevel2]" _
	 & ", [fldProductLevelWeight]" _
	 & ", [fldProductCounter]" _
	 & ", [fldProductShelfSize]" _
	 & ", [fldProductPicked]" _
	 & ", [fldProductLocationID]" _
	 & ", [fldProductCustCode]" _
	 & ", [fldProductNonInventory]" _
	 & ", [fldProductPackets]" _
	 & ", [fldProductPacked]" _
	 & ", [fldProductPackedWeight]" _
	 & ", [fldProductNutritionAllergens]" _
	 & ", [fldProductNutritionIngredients]" _
	 & ", [fldProductNutritionPotassium]" _
	 & ", [fldProductNutritionSodium]" _
	 & ", [fldProductNutritionSugars]" _
	 & ", [fldProductNutritionCarbTotal]" _
	 & ", [fldProductNutritionFat]" _
	 & ", [fldProductNutritionFatTotal]" _
	 & ", [fldProductNutritionProtein]" _
	 & ", [fldProductNutritionEnergy]" _
	 & ", [fldProductNutritionSize]" _
	 & ", [fldProductNutritionServes]" _
	 & ", [fldProductCategoryID]" _
	 & ", [fldProductCustom1]" _
	 & ", [fldProductCustom2]" _
	 & ", [fldProductCustom3]" _
	 & ", [fldProductCustomText1]" _
	 & ", [fldProductCustomText2]" _
	 & ", [fldProductRetailReadyPackage]" _
	 & ", [fldPriceRetailCost]" _
	 & ", [fldPriceRetailPrice1]" _
	 & ", [fldPriceRetailPrice2]" _
	 & ", [fldPriceRetailPrice3]" _
	 & ", [fldPriceRetailPrice4]" _
	 & ", [fldPriceRetailPrice5]" _
	 & ", [fldPriceRetailPrice6]" _
	 & ", [fldProductRetailReadyDescription]" _
	 & ", [fldProductPickedTarget]" _
	 & ", [fldProductPickedTargetWeight]" _
	 & ", [fldProductRetailReadyFixWeight]" _
	 & ", [fldProductPiecesDependent]" _
	 & ", [fldPriceRetailPrice7]" _
	 & ", [fldPriceRetailPrice8]" _
	 & ", [fldPriceRetailPrice9]" _
	 & ", [fldPriceRetailPrice10]" _
	 & ", [fldProductHideReplenishment]" _
	 & ", [fldProductWarningDays]" _
	 & ", [fldMSAShabuShabuGradeID]" _
	 & ", [fldMSAYakinikuGradeID]" _
	 & ", [fldProductFrozen]" _
	 & ", [fldProductExport]" _
	 & ", [fldProductCustom4]" _
	 & ", [fldProductCustom5]" _
	 & ", [ProductIsSynch]" _
	 & ", [ProductLabel]" _
	 & ", [ProductPrice2]" _
	 & ", [ProductPosForeColor]" _
	 & ", [ProductPosBackColor]" _
	 & ", [ProductPosSortOrder]" _
	 & ", [ProductMinPrice]" _
	 & " FROM [Product]"

	''' <summary>
	''' Returns the Product rows that match every supplied parameter. When no parameters are passed
	''' there is no WHERE clause, so the whole table is returned. On success the result is a new
	''' dataset, which may hold zero rows. scConnection must be the connection that stTransaction
	''' belongs to, because SqlClient rejects a command whose transaction does not match its
	''' connection's pending one.
	''' </summary>
	Friend Overloads Shared Function GetDataSetLike( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
	 As clsDsProduct

		Try
			Dim strSQL As String _
			 = sGET_ALL
			' Each parameter becomes one condition, and joining them with AND means a row must
			' meet all of them.
			Dim aslFields As New Generic.List(Of String)
			For Each spParam As SqlParameter In aspParams
				' This exception is thrown inside the Try, so callers receive it wrapped by the
				' catch below, with the "Error retrieving data" prefix in front of the message.
				If Not spParam.ParameterName.StartsWith("@") Then
					'Exceptions are the best way to force the developer to
					' change the error inducing code!
					Throw New ApplicationException _
					 ("Parameter name missing leading '@'. Parameter: " _
					 & spParam.ParameterName)
				End If
				' Only the runtime type of Value chooses the operator, so a string value must
				' carry its own wildcards. For example, "@fldSpecieCode" with value "B%" gives
				' "[fldSpecieCode] LIKE @fldSpecieCode" and matches every code starting with B,
				' while "B" alone matches only "B".
				If TypeOf spParam.Value Is String Then
					' Trim strips '@' from both ends to form the bracketed column name, so
					' "@fldProductActive" becomes "[fldProductActive]". A name that is not a real
					' Product column makes SQL Server reject the query, and that error arrives
					' wrapped.
					aslFields.Add("[" _
					 & spParam.ParameterName.Trim(New Char() {"@"c}) _
					 & "] LIKE " & spParam.ParameterName)
				Else
					' Non-string values, DBNull included, use "=". In SQL a comparison with NULL
					' is never true, so a DBNull parameter matches no rows.
					aslFields.Add("[" _
					 & spParam.ParameterName.Trim(New Char() {"@"c}) _
					 & "] = " & spParam.ParameterName)
				End If
			Next spParam
			If aslFields.Count > 0 Then
				' Example: @fldProductActive = True and @fldSpecieCode = "C%" produce " WHERE
				' [fldProductActive] = @fldProductActive AND [fldSpecieCode] LIKE @fldSpecieCode".
				strSQL &= " WHERE " & Join(aslFields.ToArray(), " AND ")
			End If

			Using scmdCommand As New SqlClient.SqlCommand _
			 (strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				' The same parameter objects that named the columns now supply the values. An
				' SqlParameter can belong to only one parameter collection at a time, so an object
				' already added to another command raises an ArgumentException here.
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter _
				 (scmdCommand)
					Dim dsDataSet As New clsDsProduct
					' Fill adds one row to the "Product" table for each matching record. When
					' nothing matches, the table is left empty and no error is raised.
					sdaDataAdapter.Fill(dsDataSet, "Product")
					Return dsDataSet
				End Using
			End Using
		Catch Except As System.Threading.ThreadAbortException
			' Thread aborts are passed on unchanged, so the wrapper below does not turn them into
			' data errors.
			Throw
		Catch Except As Exception
			' Every other failure, such as a bad column name or a timeout, is rewrapped here.
			' Callers that need the SqlException must look at InnerException.
			Throw New ApplicationException _
			 ("clsDbProduct.GetDataSet: Error retrieving data from table " _
			 & """" & "Product" & """" & ": " _
			 & Except.Message, Except)
		End Try
	End Function

	''' <summary>
	''' Filters the same way as GetDataSetLike, then appends ORDER BY after the WHERE clause, as SQL
	''' requires. The sort is added even when no parameters are given, so an empty ParamArray
	''' returns the whole table in the requested order.
	''' </summary>
	Friend Overloads Shared Function GetDataSetLikeSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
	 As clsDsProduct

		Try
			Dim strSQL As String _
			 = sGET_ALL
			Dim aslFields As New Generic.List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					'Exceptions are the best way to force the developer to
					' change the error inducing code!
					Throw New ApplicationException _
					 ("Parameter name missing leading '@'. Parameter: " _
					 & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					aslFields.Add("[" _
					 & spParam.ParameterName.Trim(New Char() {"@"c}) _
					 & "] LIKE " & spParam.ParameterName)
				Else
					aslFields.Add("[" _
					 & spParam.ParameterName.Trim(New Char() {"@"c}) _
					 & "] = " & spParam.ParameterName)
				End If
			Next spParam
			If aslFields.Count > 0 Then
				strSQL &= " WHERE " & Join(aslFields.ToArray(), " AND ")
			End If
			' strOrderBy is appended exactly as given, so it must be valid ORDER BY text such as
			' "[fldProductCode]".
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using scmdCommand As New SqlClient.SqlCommand _
			 (strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter _
				 (scmdCommand)
					Dim dsDataSet As New clsDsProduct
					sdaDataAdapter.Fill(dsDataSet, "Product")
					Return dsDataSet
				End Using
			End Using
		Catch Except As System.Threading.ThreadAbortException
			Throw
		Catch Except As Exception
			Throw New ApplicationException _
			 ("clsDbProduct.GetDataSet: Error retrieving data from table " _
			 & """" & "Product" & """" & ": " _
			 & Except.Message, Except)
		End Try
	End Function

	''' <summary>
	''' Fetches the rows whose code equals strfldProductCode exactly. There is no LIKE here, so a
	''' '%' in the code is compared as a literal character.
	''' </summary>
	Friend Overloads Shared Function GetDataSet( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal strfldProductCode As String) _
	 As clsDsProduct

		Try
			Dim strSQL As String = sGET_ALL _
				& " WHERE [fldProductCode] = @fldProductCode"
			Using scmdCommand As New SqlClient.SqlCommand _
			 (strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the .NET value. If the code is Nothing,
				' the parameter has no value and SqlClient fails when the command runs, so the
				' caller sees that failure wrapped below.
				scmdCommand.Parameters.AddWithValue _
				 ("@fldProductCode", strfldProductCode)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter _
				 (scmdCommand)
					Dim dsDataSet As New clsDsProduct
					sdaDataAdapter.Fill(dsDataSet, "Product")
					Return dsDataSet
				End Using
			End Using
		Catch Except As System.Threading.ThreadAbortException
			Throw
		Catch Except As Exception
			Throw New ApplicationException _
			 ("clsDbProduct.GetDataSet: Error retrieving data from table " _
			 & """" & "Product" & """" & ": " _
			 & Except.Message, Except)
		End Try
	End Function

#End Region

#Region " GetRecord via GetDataset Overloads "

	''' <summary>
	''' Builds the same query and returns the same result as the product-code overload of
	''' GetDataSet. Only the method name in the error message differs.
	''' </summary>
	Friend Overloads Shared Function GetRecord( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal strfldProductCode As String) _
	 As clsDsProduct

		Try
			Dim strSQL As String = sGET_ALL _
				& " WHERE [fldProductCode] = @fldProductCode"
			Using scmdCommand As New SqlClient.SqlCommand _
			 (strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddWithValue _
				 ("@fldProductCode", strfldProductCode)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter _
				 (scmdCommand)
					Dim dsDataSet As New clsDsProduct
					sdaDataAdapter.Fill(dsDataSet, "Product")
					Return dsDataSet
				End Using
			End Using
		Catch Except As System.Threading.ThreadAbortException
			Throw
		Catch Except As Exception
			Throw New ApplicationException _
			 ("clsDbProduct.GetRecord: Error retrieving data from table " _
			 & """" & "Product" & """" & ": " _
			 & Except.Message, Except)
		End Try
	End Function

	''' <summary>
	''' Unlike the Like variants, every parameter here becomes an "=" condition whatever its type,
	''' so a string value such as "B%" is compared literally rather than as a pattern.
	''' </summary>
	Friend Overloads Shared Function GetRecord( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
	 As clsDsProduct

		Try
			Dim strSQL As String _
			  = sGET_ALL
			Dim aslFields As New Generic.List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					'Exceptions are the best way to force the developer to
					' change the error inducing code!
					Throw New ApplicationException _
					 ("Parameter name missing leading '@'. Parameter: " _
					 & spParam.ParameterName)
				End If
				' Example: "@fldProductCode" with value "A1" produces "[fldProductCode] =
				' @fldProductCode", which matches only that code.
				aslFields.Add("[" _
				  & spParam.ParameterName.Trim(New Char() {"@"c}) _
				  & "] = " & spParam.ParameterName)
			Next spParam
			If aslFields.Count > 0 Then
				strSQL &= " WHERE " & Join(aslFields.ToArray(), " AND ")
			End If

			Using scmdCommand As New SqlClient.SqlCommand _
			 (strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter _
				 (scmdCommand)
					Dim dsDataSet As New clsDsProduct
					sdaDataAdapter.Fill(dsDataSet, "Product")
					Return dsDataSet
				End Using
			End Using
		Catch Except As System.Threading.ThreadAbortException
			Throw
		Catch Except As Exception
			Throw New ApplicationException _
			 ("clsDbProduct.GetRecord: Error retrieving data from table " _
			 & """" & "Product" & """" & ": " _
			 & Except.Message, Except)
		End Try
	End Function

	''' <summary>
	''' Builds its WHERE clause the same way as GetDataSetLike: LIKE for string values and "="
	''' otherwise. Despite the name, it returns every matching row rather than limiting the result
	''' to one.
	''' </summary>
	Friend Overloads Shared Function GetRecordLike( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal stTransaction As SqlClient.SqlTransaction, _
	 ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
	 As clsDsProduct

		Try
			Dim strSQL As String _
			  = sGET_ALL
			Dim aslFields As New Generic.List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					'Exceptions are the best way to force the developer to
					' change the error inducing code!
					Throw New ApplicationException _
					 ("Parameter name missing leading '@'. Parameter: " _
					 & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					aslFields.Add("[" _
					 & spParam.ParameterName.Trim(New Char() {"@"c}) _
					 & "] LIKE " & spParam.ParameterName)
				Else
					aslFields.Add("[" _
					 & spParam.ParameterName.Trim(New Char() {"@"c}) _
					 & "] = " & spParam.ParameterName)
				End If
			Next spParam
			If aslFields.Count > 0 Then
				strSQL &= " WHERE " & Join(aslFields.ToArray(), " AND ")
			End If

			Using scmdCommand As New SqlClient.SqlCommand _
			 (strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlClient.SqlDataAdapter _
				 (scmdCommand)
					Dim dsDataSet As New clsDsProduct
					sdaDataAdapter.Fill(dsDataSet, "Product")
					Return dsDataSet
				End Using
			End Using
		Catch Except As System.Threading.ThreadAbortException
			Throw
		Catch Except As Exception
			Throw New ApplicationException _
			 ("clsDbProduct.GetRecord: Error retrieving data from table " _
			 & """" & "Product" & """" & ": " _
			 & Except.Message, Except)
		End Try
	End Function

#End Region

End Class
