' Reads, deletes and filters rows of the Product table through ADO.NET SqlClient, and builds the
' SqlParameter objects the other methods consume. Callers create parameters with the Param and
' LikeParam factories. Each parameter name minus its '@' becomes a column name, so the same
' objects drive SQL WHERE clauses in FillLike, FillLikeSort and the criteria Delete overloads, and
' DataTable.Select filters in the two Lookup functions. The Fill variants add rows to the
' "Product" table of a caller-supplied DataSet on the caller's connection and transaction, while
' the Delete overloads either open their own connection from
' modGlobals.Connection.PcsConnectionString or run on the caller's connection, with or without a
' transaction. Each method except the parameter factories wraps failures in an
' ApplicationException that keeps the original as its inner exception, and lets
' ThreadAbortException pass through unchanged.
Partial Friend NotInheritable Class clsDbProduct

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Select&Fill product with LIKE parameters
	''' </summary>
	''' <param name="dsDataSet">Initialized dataset to be used in filling.</param>
	''' <param name="scConnection">SqlConnection instance</param>	
	''' <param name="stTransaction">transaction instance.</param>
	''' <param name="aspParams">pair parameters to select</param>
	''' <returns>Nothing.</returns>
	''' <remarks>
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
							   ByVal scConnection As SqlClient.SqlConnection, _
							   ByVal stTransaction As SqlClient.SqlTransaction, _
							   ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Builds a SELECT over the full Product column list, adds one criterion per parameter
		' joined with AND, then fills the caller's DataSet through the caller's connection and
		' transaction. The connection is not opened here: the adapter opens and closes a closed
		' connection itself, but a connection that carries a transaction is already open.
		Try
			Dim strSQLSelect As String
			Dim aspParam As SqlClient.SqlParameter
			Dim astrCriterias As New List(Of String)
			' The same column list appears verbatim in FillLikeSort and Fill. A column added or
			' removed in one must be changed in all three so that every fill produces a table of
			' the same shape.
			strSQLSelect = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

			For Each aspParam In aspParams
				' The name must begin with '@' because the text after it is used as the column
				' name. For example, '@fldProductCode' becomes the bracketed column
				' [fldProductCode] and is also the placeholder that the command binds.
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' String values are matched with LIKE and all other values with '='.
				' LikeParamfldProductDescription yields "[fldProductDescription] LIKE
				' @fldProductDescription" with a value wrapped in '%', which gives a contains
				' match. A plain ParamfldProductDescription value also goes through LIKE, so it
				' works as an exact match only while it holds no LIKE wildcard characters.
				If TypeOf aspParam.Value Is String Then
					astrCriterias.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					' A Long from ParamfldProductEANBarcode, for example, becomes
					' "[fldProductEANBarcode] = @fldProductEANBarcode".
					astrCriterias.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			' With an empty parameter list no WHERE clause is added, and the whole Product table
			' is read.
			If astrCriterias.Count > 0 Then
				strSQLSelect &= " WHERE " & Join(astrCriterias.ToArray, " AND ")
			End If
			' Passing the transaction is needed when the connection has a pending local
			' transaction, because SqlCommand refuses to execute without it in that case.
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLSelect, scConnection, stTransaction)
				' Timeout is in seconds. A query that runs longer raises a SqlException, which the
				' general handler below wraps.
				cmdToExecute.CommandTimeout = 30
				' The caller's own parameter objects are attached here. A SqlParameter already
				' held by another command's collection is rejected, so each call needs freshly
				' created parameters.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
					'Fill dataset with a new table
					daAdapter.Fill(dsDataSet, "Product")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Caught ahead of the general handler so that a thread abort propagates with its own
			' type instead of being wrapped.
			Throw
		Catch ex As Exception
			' Any other failure is rewrapped with the original kept as the inner exception,
			' including the ApplicationException raised by the '@' check above. The message text
			' starts with "clsDbProduct.Fill" in both FillLike and Fill.
			Throw New ApplicationException("clsDbProduct.Fill: Error retrieving data from table ""Product"": " & ex.Message, ex)
		End Try

	End Sub
	
	
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Select&Fill list by pair parameters with sort option.
	''' </summary>
	''' <param name="dsDataSet">Initialized dataset to be used in filling.</param>
	''' <param name="strOrderBy">Order by expression.</param>
	''' <param name="scConnection">SqlConnection instance</param>	
	''' <param name="stTransaction">transaction instance.</param>
	''' <param name="aspParams">pair parameters to select</param>
	''' <returns>Nothing.</returns>
	''' <remarks>
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
									ByVal strOrderBy As String, _
									ByVal scConnection As SqlClient.SqlConnection, _
									ByVal stTransaction As SqlClient.SqlTransaction, _
									ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Builds the same query as FillLike, then appends ORDER BY after the optional WHERE so
		' that the clauses stay in valid SQL order.
		Try
			Dim strSQLSelect As String
			Dim aspParam As SqlClient.SqlParameter
			Dim astrCriterias As New List(Of String)
			strSQLSelect = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' String values get LIKE and other values get '=', exactly as in FillLike, so the
				' same parameter sets work in both methods.
				If TypeOf aspParam.Value Is String Then
					astrCriterias.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					astrCriterias.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			
			' With no parameters the statement becomes "SELECT ... FROM [Product] ORDER BY ..."
			' and returns every row, sorted.
			If astrCriterias.Count > 0 Then
				strSQLSelect &= " WHERE " & Join(astrCriterias.ToArray, " AND ")
			End If
			' ORDER BY is always appended, so the OrderByTerm result for strOrderBy must be a
			' non-empty column expression. An empty result leaves a bare ORDER BY that SQL Server
			' rejects.
			strSQLSelect = strSQLSelect & " ORDER BY " & OrderByTerm(strOrderBy)
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLSelect, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' The same ownership rule as in FillLike applies: parameters added here cannot
				' then be added to another command.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
					'Fill dataset with a new table
					daAdapter.Fill(dsDataSet, "Product")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The wrapped message uses the same "clsDbProduct.Fill" prefix as the other select
			' methods.
			Throw New ApplicationException("clsDbProduct.Fill: Error retrieving data from table ""Product"": " & ex.Message, ex)
		End Try
	
	End Sub


	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Select&Fill product record by primary key(s).
	''' </summary>
	''' <param name="dsDataSet">Initialized dataset to be used in filling.</param>
	''' <param name="scConnection">SqlConnection instance</param>
	''' <param name="stTransaction">transaction instance.</param>
	''' <param name="strfldProductCode">Primary key value for select criteria.</param>
	''' <returns>Nothing.</returns>
	''' <remarks>
	''' Primary Key(s): fldProductCode.
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
								ByVal scConnection As SqlClient.SqlConnection, _
								ByVal stTransaction As SqlClient.SqlTransaction, _
								ByVal strfldProductCode As String)
		' Reads the row whose key equals strfldProductCode. An unmatched code adds no rows, and
		' the call still completes without error.
		Try
			Dim strSQLSelect As String
			strSQLSelect = "SELECT [fldProductCode], [fldProductEANBarcode], [fldProductGeneralStatement], [fldProductDescription], [fldProductFixWeight], [fldProductMinWeight], [fldProductMaxWeight], [fldProductMSAGrade], [fldProductHungStyle], [fldMSAGrillGradeID], [fldMSACornGradeID], [fldMSARoastGradeID], [fldMSAStirFryGradeID], [fldMSASlowCookGradeID], [fldMSAThinSliceGradeID], [fldProductActive], [fldProductEnterPieces], [fldProductPrice], [fldProductUseExpiry], [fldProductTareWeight], [fldProductTypeID], [fldProductTax], [fldProductWeightBase], [fldSpecieCode], [fldProductPackage], [fldProductGrade], [fldProductAccountingCode], [fldProductMinLevel], [fldProductValue], [fldProductLevel], [fldProductPieces], [fldProductMinLevel2], [fldProductMaxLevel], [fldProductLevelDays], [fldProductLevelDays2], [fldProductLastPrint], [fldProductTriger], [fldProductLastWarning], [fldProductMaxLevel2], [fldProductLevelWeight], [fldProductCounter], [fldProductShelfSize], [fldProductPicked], [fldProductLocationID], [fldProductCustCode], [fldProductNonInventory], [fldProductPackets], [fldProductPacked], [fldProductPackedWeight], [fldProductNutritionAllergens], [fldProductNutritionIngredients], [fldProductNutritionPotassium], [fldProductNutritionSodium], [fldProductNutritionSugars], [fldProductNutritionCarbTotal], [fldProductNutritionFat], [fldProductNutritionFatTotal], [fldProductNutritionProtein], [fldProductNutritionEnergy], [fldProductNutritionSize], [fldProductNutritionServes], [fldProductCategoryID], [fldProductCustom1], [fldProductCustom2], [fldProductCustom3], [fldProductCustomText1], [fldProductCustomText2], [fldProductRetailReadyPackage], [fldPriceRetailCost], [fldPriceRetailPrice1], [fldPriceRetailPrice2], [fldPriceRetailPrice3], [fldPriceRetailPrice4], [fldPriceRetailPrice5], [fldPriceRetailPrice6], [fldProductRetailReadyDescription], [fldProductPickedTarget], [fldProductPickedTargetWeight], [fldProductRetailReadyFixWeight], [fldProductPiecesDependent], [fldPriceRetailPrice7], [fldPriceRetailPrice8], [fldPriceRetailPrice9], [fldPriceRetailPrice10], [fldProductHideReplenishment], [fldProductWarningDays], [fldMSAShabuShabuGradeID], [fldMSAYakinikuGradeID], [fldProductFrozen], [fldProductExport], [fldProductCustom4], [fldProductCustom5], [ProductIsSynch], [ProductLabel], [ProductPrice2], [ProductPosForeColor], [ProductPosBackColor], [ProductPosSortOrder], [ProductMinPrice] FROM [Product] WHERE [fldProductCode] = @fldProductCode"
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLSelect, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				' AddWithValue infers the type from the .NET value, so a String is sent as
				' NVarChar, whereas ParamfldProductCode declares VarChar.
				cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
					'Fill dataset with a new table
					daAdapter.Fill(dsDataSet, "Product")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProduct.Fill: Error retrieving data from table ""Product"": " & ex.Message, ex)
		End Try

	End Sub
	
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Deletes a row from product in the database.
	''' </summary>
	''' <param name="strfldProductCode">Primary Key Field: Value for criteria.</param>
	''' <returns>Nothing.</returns>
	''' <remarks>
	''' Primary Key(s): fldProductCode.
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal strfldProductCode As String)
		' Opens a dedicated connection from modGlobals.Connection.PcsConnectionString, so the
		' delete commits on its own and cannot join a caller's transaction. The overloads that
		' take a connection and transaction cover that case.
		Try
			Dim strSQLDelete As String
			strSQLDelete = "DELETE FROM [Product] WHERE [fldProductCode] = @fldProductCode"
			Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLDelete, cnConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
					' The affected-row count is discarded, so deleting a code that does not exist
					' completes silently.
					cmdToExecute.ExecuteNonQuery()
				End Using
				' Disposal at End Using also closes the connection, including on the exception
				' path where this line is skipped.
				cnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProduct.Delete: Error deleting data from table ""Product"": " & ex.Message, ex)
		End Try

	End Sub
	
	
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Deletes rows from product in the database based on some search criteria.
	''' </summary>
	''' <param name="aspParams">Parameters used for alter operations like delete by.</param>
	''' <returns>Nothing.</returns>
	''' <remarks>
	''' Primary Key(s): fldProductCode.
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Every criterion here uses '=', even for strings, unlike FillLike. A '%'-wrapped value
		' from a LikeParam factory is therefore compared literally and does not act as a wildcard.
		Try
			Dim strSQLDelete As String
			Dim aspParam As SqlClient.SqlParameter
			Dim astrCriterias As New List(Of String)
			strSQLDelete = "DELETE FROM [Product]"

			Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				' The connection is opened before the parameter names are checked. A bad name
				' therefore throws with the connection open, and the Using block closes it.
				cnConnection.Open()

				For Each aspParam In aspParams
					If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
					astrCriterias.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				Next

				' With an empty parameter list no WHERE clause is added, and the statement deletes
				' every row in Product.
				If astrCriterias.Count > 0 Then
					strSQLDelete &= " WHERE " & Join(astrCriterias.ToArray, " AND ")
				End If
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLDelete, cnConnection)
					cmdToExecute.CommandTimeout = 30
					' Parameter objects passed here become owned by this command and must not be
					' reused in a later call.
					cmdToExecute.Parameters.AddRange(aspParams)
					cmdToExecute.ExecuteNonQuery()
				End Using
				cnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProduct.Delete: Error deleting data from table ""Product"": " & ex.Message, ex)
		End Try

	End Sub


	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Deletes a row from product in the database.
	''' </summary>
	''' <param name="scConnection">SqlConnection instance.</param>
	''' <param name="strfldProductCode">Primary Key Field: Value for criteria.</param>
	''' <returns>Nothing.</returns>
	''' <remarks>
	''' Primary Key(s): fldProductCode.
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
							 ByVal strfldProductCode As String)
		' Runs on the caller's connection, which must already be open. No transaction is attached,
		' so this overload fails if that connection has a pending local transaction.
		Try
			Dim strSQLDelete As String
			strSQLDelete = "DELETE FROM [Product] WHERE [fldProductCode] = @fldProductCode"
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLDelete, scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				' The affected-row count is ignored, so the caller cannot tell from this call
				' whether a row existed.
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProduct.Delete: Error deleting data from table ""Product"": " & ex.Message, ex)
		End Try

	End Sub


	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Deletes rows from product in the database based on some search criteria.
	''' </summary>
	''' <param name="scConnection">SqlConnection instance.</param>
	''' <param name="aspParams">Parameters used for alter operations like delete by.</param>
	''' <returns>Nothing.</returns>
	''' <remarks>
	''' Primary Key(s): fldProductCode.
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
							ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Follows the same criteria rules as the self-connecting criteria overload: only '='
		' comparisons, and an empty parameter list deletes all rows, here on the caller's open
		' connection.
		Try
			Dim strSQLDelete As String
			Dim aspParam As SqlClient.SqlParameter
			Dim astrCriterias As New List(Of String)
			strSQLDelete = "DELETE FROM [Product]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' The column name comes from the parameter name without its '@', so
				' "@fldProductCode" deletes by [fldProductCode].
				astrCriterias.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If astrCriterias.Count > 0 Then
				strSQLDelete &= " WHERE " & Join(astrCriterias.ToArray, " AND ")
			End If
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLDelete, scConnection)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProduct.Delete: Error deleting data from table ""Product"": " & ex.Message, ex)
		End Try

	End Sub


	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Deletes a row from product in the database.
	''' </summary>
	''' <param name="scConnection">SqlConnection instance.</param>
	''' <param name="stTransaction">Transaction instance</param>
	''' <param name="strfldProductCode">Primary Key Field: Value for criteria.</param>
	''' <returns>Nothing.</returns>
	''' <remarks>
	''' Primary Key(s): fldProductCode.
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
								ByVal stTransaction As SqlClient.SqlTransaction, _
								ByVal strfldProductCode As String)
		' Runs inside the caller's transaction, so the row is removed only when that transaction
		' commits, and a rollback keeps it.
		Try
			Dim strSQLDelete As String
			strSQLDelete = "DELETE FROM [Product] WHERE [fldProductCode] = @fldProductCode"
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLDelete, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProduct.Delete: Error deleting data from table ""Product"": " & ex.Message, ex)
		End Try

	End Sub


	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Deletes rows from product in the database based on some search criteria.
	''' </summary>
	''' <param name="scConnection">SqlConnection instance.</param>
	''' <param name="stTransaction">Transaction instance</param>
	''' <param name="aspParams">Parameters used for alter operations like delete by.</param>
	''' <returns>Nothing.</returns>
	''' <remarks>
	''' Primary Key(s): fldProductCode.
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
								ByVal stTransaction As SqlClient.SqlTransaction, _
								ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Transactional form of the criteria delete. It can share one connection and transaction
		' with Fill or FillLike so that reads and deletes form one unit of work.
		Try
			Dim strSQLDelete As String
			Dim aspParam As SqlClient.SqlParameter
			Dim astrCriterias As New List(Of String)
			strSQLDelete = "DELETE FROM [Product]"
			' Each name is checked before any SQL runs, so a name without '@' aborts the whole
			' call and nothing is deleted.
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				astrCriterias.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If astrCriterias.Count > 0 Then
				strSQLDelete &= " WHERE " & Join(astrCriterias.ToArray, " AND ")
			End If
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLDelete, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange(aspParams)
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProduct.Delete: Error deleting data from table ""Product"": " & ex.Message, ex)
		End Try

	End Sub

 
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Select a single record into a product datarow.
	''' </summary>
	''' <param name="dtTable">datatable instance.</param>
	''' <param name="aspParams">Pair(s) parameters to filter.</param>
	''' <returns>clsDbProduct.clsDrProduct: Selected product datarow.</returns>
	''' <remarks>
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbProduct.clsDtProduct, _
								ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbProduct.clsDrProduct
		' Filters rows already loaded in memory instead of querying the database. The parameters
		' become a DataTable.Select expression, and the first matching row is returned, or Nothing
		' when none match.
		Dim astrCriterias As New List(Of String)
		Try
			'Build the criteria string
			For Each aspParam As SqlClient.SqlParameter In aspParams
				' Column names come from ParameterName.Substring(1) and are not bracketed, so they
				' must be plain identifiers in the DataTable filter syntax.
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					' String values are single-quoted with embedded quotes doubled; for example,
					' ParamfldProductCode("O'1") gives "fldProductCode = 'O''1'". The comparison
					' is exact equality, so '%' in a LikeParam value is matched literally.
					astrCriterias.Add(aspParam.ParameterName.Substring(1) & " = '" & CStr(aspParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf aspParam.Value Is Boolean Then
					' Booleans are tested ahead of the numeric branch, so they always render as
					' True or False.
					astrCriterias.Add(aspParam.ParameterName.Substring(1) & " = " & CStr(CBool(aspParam.Value)))
				ElseIf TypeOf aspParam.Value Is Date Then
					' Dates use the '#' literal syntax with the invariant culture and seven
					' fractional-second digits, so the filter text does not depend on the
					' machine's regional settings.
					astrCriterias.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
				ElseIf IsNumeric(aspParam.Value) Then
					' Numbers are formatted with the invariant culture, so the decimal separator
					' is always '.'. For example, '@fldProductEANBarcode' with the value 12345
					' gives "fldProductEANBarcode = 12345".
					astrCriterias.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
				ElseIf TypeOf aspParam.Value Is System.Guid Then
					' A Guid is compared as quoted text in its default string form.
					astrCriterias.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString() & "'")
				Else
					' Any other value type aborts the lookup, and the message names both the type
					' and the field.
					Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType().ToString() & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
				End If
			Next

			'Peform the selection
			Dim resultRows() As clsDbProduct.clsDrProduct
			' An empty parameter list joins to an empty filter, which Select treats as matching
			' every row, so the table's first row is returned.
			resultRows = dtTable.Select(String.Join(" AND ", astrCriterias.ToArray))
			If resultRows Is Nothing OrElse resultRows.Length = 0 Then Return Nothing

			' Only the first match is returned, and any further matching rows are ignored.
			Return resultRows(0)

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProduct.LookupDataRowFromTable: Error filtering data in table ""Product"": " & ex.Message, ex)
		End Try

	End Function


	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Select multirecords into a product datatable.
	''' </summary>
	''' <param name="dtTable">datatable instance.</param>
	''' <param name="aspParams">Pair(s) parameters to filter.</param>
	''' <returns> clsDbProduct.clsDtProduct: datatable.</returns>
	''' <remarks>
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDbProduct.clsDtProduct, _
								   ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbProduct.clsDtProduct
		' Builds its filter exactly as LookupDataRowFromTable does, but copies every matching row
		' into a new clsDtProduct instead of returning one row.
		Dim astrCriterias As New List(Of String)
		Try
			Dim result As New clsDbProduct.clsDtProduct
			'Build the criteria string
			For Each aspParam As SqlClient.SqlParameter In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					' String values are quoted and quote-escaped in the same way as in
					' LookupDataRowFromTable, so the two lookups accept identical parameter sets.
					astrCriterias.Add(aspParam.ParameterName.Substring(1) & " = '" & CStr(aspParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf aspParam.Value Is Boolean Then
					astrCriterias.Add(aspParam.ParameterName.Substring(1) & " = " & CStr(CBool(aspParam.Value)))
				ElseIf TypeOf aspParam.Value Is Date Then
					astrCriterias.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
				ElseIf IsNumeric(aspParam.Value) Then
					astrCriterias.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
				ElseIf TypeOf aspParam.Value Is System.Guid Then
					astrCriterias.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString() & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType().ToString() & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
				End If
			Next

			'Peform the selection
			Dim resultRows() As clsDbProduct.clsDrProduct
			' An empty filter selects every row, so calling with no parameters copies the whole
			' table.
			resultRows = dtTable.Select(String.Join(" AND ", astrCriterias.ToArray))
			If Not resultRows Is Nothing Then
				For Each drProduct As clsDbProduct.clsDrProduct In resultRows
					' ImportRow copies each row's values and row state into the new table, so
					' edits to the result do not change the source table's rows.
					result.ImportRow(drProduct)
				Next
			End If

			' When nothing matches, an empty table is returned rather than Nothing.
			Return result
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProduct.LookupDataTableFromTable: Error filtering data in table ""Product"": " & ex.Message, ex)
		End Try

	End Function


	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Create a parameter for fldProductCode product column.
	''' </summary>
	''' <param name="strfldProductCode">Field value.</param>
	''' <returns>SqlClient.SqlParameter: SqlClient.Parameter instance.</returns>
	''' <remarks>
	''' Field Name: fldProductCode.
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Function ParamfldProductCode(ByVal strfldProductCode As String) As SqlClient.SqlParameter
		' Exact-value parameter. Its name "@fldProductCode" supplies the column that every
		' criteria-driven method filters on, and the VarChar type sends the value as non-Unicode
		' text.
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductCode", _
												.SqlDbType = SqlDbType.VarChar, _
												.Value = strfldProductCode _
												}
	End Function
	
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Create a parameter for fldProductCode product column.
	''' </summary>
	''' <param name="strfldProductCode">Field value.</param>
	''' <returns>SqlClient.SqlParameter: SqlClient.Parameter instance.</returns>
	''' <remarks>
	''' Field Name: fldProductCode.
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Function LikeParamfldProductCode(ByVal strfldProductCode As String) As SqlClient.SqlParameter
		' Contains-match parameter for FillLike. The text passes through EscapeLikeWildcards and
		' is wrapped in '%' on both sides. Passed to Delete or to the Lookup functions instead,
		' those '%' characters are compared literally.
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductCode", _
												.SqlDbType = SqlDbType.VarChar, _
												.Value = "%" & EscapeLikeWildcards(strfldProductCode) & "%" _
												}
	End Function

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Create a parameter for fldProductEANBarcode product column.
	''' </summary>
	''' <param name="lngfldProductEANBarcode">Field value.</param>
	''' <returns>SqlClient.SqlParameter: SqlClient.Parameter instance.</returns>
	''' <remarks>
	''' Field Name: fldProductEANBarcode.
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Function ParamfldProductEANBarcode(ByVal lngfldProductEANBarcode As Long) As SqlClient.SqlParameter
		' The Long value is typed as BigInt. Because it is not a string, FillLike compares it with
		' '=' and the Lookup functions format it as a number.
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductEANBarcode", _
												.SqlDbType = SqlDbType.BigInt, _
												.Value = lngfldProductEANBarcode _
												}
	End Function
	
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Create a parameter for fldProductGeneralStatement product column.
	''' </summary>
	''' <param name="strfldProductGeneralStatement">Field value.</param>
	''' <returns>SqlClient.SqlParameter: SqlClient.Parameter instance.</returns>
	''' <remarks>
	''' Field Name: fldProductGeneralStatement.
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Function ParamfldProductGeneralStatement(ByVal strfldProductGeneralStatement As String) As SqlClient.SqlParameter
		' Exact-text form, but because its value is a String, FillLike still applies LIKE to it.
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductGeneralStatement", _
												.SqlDbType = SqlDbType.VarChar, _
												.Value = strfldProductGeneralStatement _
												}
	End Function
	
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Create a parameter for fldProductGeneralStatement product column.
	''' </summary>
	''' <param name="strfldProductGeneralStatement">Field value.</param>
	''' <returns>SqlClient.SqlParameter: SqlClient.Parameter instance.</returns>
	''' <remarks>
	''' Field Name: fldProductGeneralStatement.
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Function LikeParamfldProductGeneralStatement(ByVal strfldProductGeneralStatement As String) As SqlClient.SqlParameter
		' Same '%' wrapping as LikeParamfldProductCode, producing a contains match on
		' [fldProductGeneralStatement] in FillLike and FillLikeSort.
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductGeneralStatement", _
												.SqlDbType = SqlDbType.VarChar, _
												.Value = "%" & EscapeLikeWildcards(strfldProductGeneralStatement) & "%" _
												}
	End Function

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Create a parameter for fldProductDescription product column.
	''' </summary>
	''' <param name="strfldProductDescription">Field value.</param>
	''' <returns>SqlClient.SqlParameter: SqlClient.Parameter instance.</returns>
	''' <remarks>
	''' Field Name: fldProductDescription.
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Function ParamfldProductDescription(ByVal strfldProductDescription As String) As SqlClient.SqlParameter
		' VarChar exact-value parameter. It compares with '=' in Delete and the Lookup functions
		' and with LIKE in FillLike.
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductDescription", _
												.SqlDbType = SqlDbType.VarChar, _
												.Value = strfldProductDescription _
												}
	End Function
	
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Create a parameter for fldProductDescription product column.
	''' </summary>
	''' <param name="strfldProductDescription">Field value.</param>
	''' <returns>SqlClient.SqlParameter: SqlClient.Parameter instance.</returns>
	''' <remarks>
	''' Field Name: fldProductDescription.
	''' Table: Product.
	''' </remarks>
	''' <history>
	''' 	[Created]
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Function LikeParamfldProductDescription(ByVal strfldProductDescription As String) As SqlClient.SqlParameter
		' Contains-match form for [fldProductDescription]. The escaped text is wrapped in '%', so
		' FillLike returns every product whose description contains it.
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductDescription", _
												.SqlDbType = SqlDbType.VarChar, _
												.Value = "%" & EscapeLikeWildcards(strfldProductDescription) & "%" _
												}
	End Function

End Class
