' Writes changes to rows of the SQL Server "Product" table, always inside a connection and
' transaction that the caller owns. Two overloads of Update share the same pattern. The first
' takes a clsDrProduct row and overwrites every listed column of the row matching its
' fldProductCode. The second takes a product code plus any number of SqlParameter objects and
' builds the SET clause from their names. Both use a 30 second command timeout, let
' ThreadAbortException pass through unchanged, and wrap any other failure in an
' ApplicationException with a common message prefix. Neither commits nor rolls back, so the caller
' decides when the transaction ends.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProduct

  ''' <summary>
  ''' Full-row update: each column value is read from drRow through the class's FieldName members
  ''' and bound by name. fldProductCode appears only in the WHERE clause, so this overload cannot
  ''' change a product's code. The connection must be open and must be the one stTransaction belongs
  ''' to, or SqlClient rejects the command when it executes.
  ''' </summary>
  Friend Shared Sub Update( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal drRow As clsDrProduct)
    ' The Try covers both building the command and running it, so every failure reaches the catch
    ' blocks below.
    Try
      Dim strSql As String

      ' Each @name in this text must have a matching parameter added below, and the reverse is
      ' also true. SqlClient binds parameters by name, not position, so the SET order does not
      ' have to follow the Add order. A new column needs an entry in both places, or execution
      ' fails with an undeclared-variable error.
      strSql = _
          "UPDATE [Product] SET " & _
          "[fldProductEANBarcode] = @fldProductEANBarcode, " & _
          "[fldProductGeneralStatement] = @fldProductGeneralStatement, " & _
          "[fldProductDescription] = @fldProductDescription, " & _
          "[fldProductFixWeight] = @fldProductFixWeight, " & _
          "[fldProductMinWeight] = @fldProductMinWeight, " & _
          "[fldProductMaxWeight] = @fldProductMaxWeight, " & _
          "[fldProductMSAGrade] = @fldProductMSAGrade, " & _
          "[fldProductHungStyle] = @fldProductHungStyle, " & _
          "[fldMSAGrillGradeID] = @fldMSAGrillGradeID, " & _
          "[fldMSACornGradeID] = @fldMSACornGradeID, " & _
          "[fldMSARoastGradeID] = @fldMSARoastGradeID, " & _
          "[fldMSAStirFryGradeID] = @fldMSAStirFryGradeID, " & _
          "[fldMSASlowCookGradeID] = @fldMSASlowCookGradeID, " & _
          "[fldMSAThinSliceGradeID] = @fldMSAThinSliceGradeID, " & _
          "[fldProductActive] = @fldProductActive, " & _
          "[fldProductEnterPieces] = @fldProductEnterPieces, " & _
          "[fldProductPrice] = @fldProductPrice, " & _
          "[fldProductUseExpiry] = @fldProductUseExpiry, " & _
          "[fldProductTareWeight] = @fldProductTareWeight, " & _
          "[fldProductTypeID] = @fldProductTypeID, " & _
          "[fldProductTax] = @fldProductTax, " & _
          "[fldProductWeightBase] = @fldProductWeightBase, " & _
          "[fldSpecieCode] = @fldSpecieCode, " & _
          "[fldProductPackage] = @fldProductPackage, " & _
          "[fldProductGrade] = @fldProductGrade, " & _
          "[fldProductAccountingCode] = @fldProductAccountingCode, " & _
          "[fldProductMinLevel] = @fldProductMinLevel, " & _
          "[fldProductValue] = @fldProductValue, " & _
          "[fldProductLevel] = @fldProductLevel, " & _
          "[fldProductPieces] = @fldProductPieces, " & _
          "[fldProductMinLevel2] = @fldProductMinLevel2, " & _
          "[fldProductMaxLevel] = @fldProductMaxLevel, " & _
          "[fldProductLevelDays] = @fldProductLevelDays, " & _
          "[fldProductLevelDays2] = @fldProductLevelDays2, " & _
          "[fldProductLastPrint] = @fldProductLastPrint, " & _
          "[fldProductTriger] = @fldProductTriger, " & _
          "[fldProductLastWarning] = @fldProductLastWarning, " & _
          "[fldProductMaxLevel2] = @fldProductMaxLevel2, " & _
          "[fldProductLevelWeight] = @fldProductLevelWeight, " & _
          "[fldProductCounter] = @fldProductCounter, " & _
          "[fldProductShelfSize] = @fldProductShelfSize, " & _
          "[fldProductPicked] = @fldProductPicked, " & _
          "[fldProductLocationID] = @fldProductLocationID, " & _
          "[fldProductCustCode] = @fldProductCustCode, " & _
          "[fldProductNonInventory] = @fldProductNonInventory, " & _
          "[fldProductPackets] = @fldProductPackets, " & _
          "[fldProductPacked] = @fldProductPacked, " & _
          "[fldProductPackedWeight] = @fldProductPackedWeight, " & _
          "[fldProductNutritionAllergens] = @fldProductNutritionAllergens, " & _
          "[fldProductNutritionIngredients] = @fldProductNutritionIngredients, " & _
          "[fldProductNutritionPotassium] = @fldProductNutritionPotassium, " & _
          "[fldProductNutritionSodium] = @fldProductNutritionSodium, " & _
          "[fldProductNutritionSugars] = @fldProductNutritionSugars, " & _
          "[fldProductNutritionCarbTotal] = @fldProductNutritionCarbTotal, " & _
          "[fldProductNutritionFat] = @fldProductNutritionFat, " & _
          "[fldProductNutritionFatTotal] = @fldProductNutritionFatTotal, " & _
          "[fldProductNutritionProtein] = @fldProductNutritionProtein, " & _
          "[fldProductNutritionEnergy] = @fldProductNutritionEnergy, " & _
          "[fldProductNutritionSize] = @fldProductNutritionSize, " & _
          "[fldProductNutritionServes] = @fldProductNutritionServes, " & _
          "[fldProductCategoryID] = @fldProductCategoryID, " & _
          "[fldProductCustom1] = @fldProductCustom1, " & _
          "[fldProductCustom2] = @fldProductCustom2, " & _
          "[fldProductCustom3] = @fldProductCustom3, " & _
          "[fldProductCustomText1] = @fldProductCustomText1, " & _
          "[fldProductCustomText2] = @fldProductCustomText2, " & _
          "[fldProductRetailReadyPackage] = @fldProductRetailReadyPackage, " & _
          "[fldPriceRetailCost] = @fldPriceRetailCost, " & _
          "[fldPriceRetailPrice1] = @fldPriceRetailPrice1, " & _
          "[fldPriceRetailPrice2] = @fldPriceRetailPrice2, " & _
          "[fldPriceRetailPrice3] = @fldPriceRetailPrice3, " & _
          "[fldPriceRetailPrice4] = @fldPriceRetailPrice4, " & _
          "[fldPriceRetailPrice5] = @fldPriceRetailPrice5, " & _
          "[fldPriceRetailPrice6] = @fldPriceRetailPrice6, " & _
          "[fldProductRetailReadyDescription] = @fldProductRetailReadyDescription, " & _
          "[fldProductPickedTarget] = @fldProductPickedTarget, " & _
          "[fldProductPickedTargetWeight] = @fldProductPickedTargetWeight, " & _
          "[fldProductRetailReadyFixWeight] = @fldProductRetailReadyFixWeight, " & _
          "[fldProductPiecesDependent] = @fldProductPiecesDependent, " & _
          "[fldPriceRetailPrice7] = @fldPriceRetailPrice7, " & _
          "[fldPriceRetailPrice8] = @fldPriceRetailPrice8, " & _
          "[fldPriceRetailPrice9] = @fldPriceRetailPrice9, " & _
          "[fldPriceRetailPrice10] = @fldPriceRetailPrice10, " & _
          "[fldProductHideReplenishment] = @fldProductHideReplenishment, " & _
          "[fldProductWarningDays] = @fldProductWarningDays, " & _
          "[fldMSAShabuShabuGradeID] = @fldMSAShabuShabuGradeID, " & _
          "[fldMSAYakinikuGradeID] = @fldMSAYakinikuGradeID, " & _
          "[fldProductFrozen] = @fldProductFrozen, " & _
          "[fldProductExport] = @fldProductExport, " & _
          "[fldProductCustom4] = @fldProductCustom4, " & _
          "[fldProductCustom5] = @fldProductCustom5, " & _
          "[ProductIsSynch] = @ProductIsSynch, " & _
          "[ProductLabel] = @ProductLabel, " & _
          "[ProductPrice2] = @ProductPrice2, " & _
          "[ProductPosForeColor] = @ProductPosForeColor, " & _
          "[ProductPosBackColor] = @ProductPosBackColor, " & _
          "[ProductPosSortOrder] = @ProductPosSortOrder, " & _
          "[ProductMinPrice] = @ProductMinPrice " & _
          "WHERE [fldProductCode] = @fldProductCode"

      ' Using disposes only the command. The connection and transaction remain open for the
      ' caller's later statements and its own commit or rollback.
      Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
        ' Thirty seconds is also SqlCommand's default. If it is exceeded, the SqlException is
        ' wrapped by the generic catch, and the caller's transaction stays open for it to roll
        ' back.
        cmCommand.CommandTimeout = 30
        ' This is the key for the WHERE clause. No size is given for VarChar parameters, so
        ' SqlClient takes the size from the assigned value. Whatever the row indexer returns is
        ' assigned as is, and a DBNull value goes to the server as SQL NULL.
        cmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
        ' The declared type forces a conversion at execution. A value that cannot become a 64-bit
        ' integer makes ExecuteNonQuery throw, and that exception surfaces wrapped by the generic
        ' catch.
        cmCommand.Parameters.Add("@fldProductEANBarcode", SqlDbType.BigInt).Value = drRow(FieldNamefldProductEANBarcode)
        cmCommand.Parameters.Add("@fldProductGeneralStatement", SqlDbType.VarChar).Value = drRow(FieldNamefldProductGeneralStatement)
        cmCommand.Parameters.Add("@fldProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductDescription)
        ' Money parameters hold four decimal places. A weight such as 1.23456 is sent rounded to
        ' that scale rather than rejected.
        cmCommand.Parameters.Add("@fldProductFixWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductFixWeight)
        cmCommand.Parameters.Add("@fldProductMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductMinWeight)
        cmCommand.Parameters.Add("@fldProductMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxWeight)
        ' SmallInt is limited to -32768..32767. A larger value in the row fails at execution
        ' instead of being truncated.
        cmCommand.Parameters.Add("@fldProductMSAGrade", SqlDbType.SmallInt).Value = drRow(FieldNamefldProductMSAGrade)
        cmCommand.Parameters.Add("@fldProductHungStyle", SqlDbType.VarChar).Value = drRow(FieldNamefldProductHungStyle)
        cmCommand.Parameters.Add("@fldMSAGrillGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAGrillGradeID)
        cmCommand.Parameters.Add("@fldMSACornGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSACornGradeID)
        cmCommand.Parameters.Add("@fldMSARoastGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSARoastGradeID)
        cmCommand.Parameters.Add("@fldMSAStirFryGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAStirFryGradeID)
        cmCommand.Parameters.Add("@fldMSASlowCookGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSASlowCookGradeID)
        cmCommand.Parameters.Add("@fldMSAThinSliceGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAThinSliceGradeID)
        ' Bit parameters take Boolean values. Any nonzero numeric value is sent as 1.
        cmCommand.Parameters.Add("@fldProductActive", SqlDbType.Bit).Value = drRow(FieldNamefldProductActive)
        cmCommand.Parameters.Add("@fldProductEnterPieces", SqlDbType.Bit).Value = drRow(FieldNamefldProductEnterPieces)
        cmCommand.Parameters.Add("@fldProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldProductPrice)
        cmCommand.Parameters.Add("@fldProductUseExpiry", SqlDbType.Bit).Value = drRow(FieldNamefldProductUseExpiry)
        cmCommand.Parameters.Add("@fldProductTareWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductTareWeight)
        cmCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow(FieldNamefldProductTypeID)
        cmCommand.Parameters.Add("@fldProductTax", SqlDbType.Bit).Value = drRow(FieldNamefldProductTax)
        cmCommand.Parameters.Add("@fldProductWeightBase", SqlDbType.Bit).Value = drRow(FieldNamefldProductWeightBase)
        ' SmallInt again, so the same -32768..32767 limit applies to this code.
        cmCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
        cmCommand.Parameters.Add("@fldProductPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldProductPackage)
        cmCommand.Parameters.Add("@fldProductGrade", SqlDbType.VarChar).Value = drRow(FieldNamefldProductGrade)
        cmCommand.Parameters.Add("@fldProductAccountingCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductAccountingCode)
        cmCommand.Parameters.Add("@fldProductMinLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductMinLevel)
        cmCommand.Parameters.Add("@fldProductValue", SqlDbType.Money).Value = drRow(FieldNamefldProductValue)
        cmCommand.Parameters.Add("@fldProductLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductLevel)
        cmCommand.Parameters.Add("@fldProductPieces", SqlDbType.Int).Value = drRow(FieldNamefldProductPieces)
        cmCommand.Parameters.Add("@fldProductMinLevel2", SqlDbType.Money).Value = drRow(FieldNamefldProductMinLevel2)
        cmCommand.Parameters.Add("@fldProductMaxLevel", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxLevel)
        ' These two columns are sent as text, not numbers, so whatever string form the row holds
        ' is stored unchanged.
        cmCommand.Parameters.Add("@fldProductLevelDays", SqlDbType.VarChar).Value = drRow(FieldNamefldProductLevelDays)
        cmCommand.Parameters.Add("@fldProductLevelDays2", SqlDbType.VarChar).Value = drRow(FieldNamefldProductLevelDays2)
        ' DateTime maps to SQL datetime, whose range starts far later than DateTime.MinValue. An
        ' unset .NET date therefore makes the whole update fail unless the row holds DBNull.
        cmCommand.Parameters.Add("@fldProductLastPrint", SqlDbType.DateTime).Value = drRow(FieldNamefldProductLastPrint)
        cmCommand.Parameters.Add("@fldProductTriger", SqlDbType.Bit).Value = drRow(FieldNamefldProductTriger)
        ' The same datetime range limit applies to this value.
        cmCommand.Parameters.Add("@fldProductLastWarning", SqlDbType.DateTime).Value = drRow(FieldNamefldProductLastWarning)
        cmCommand.Parameters.Add("@fldProductMaxLevel2", SqlDbType.Money).Value = drRow(FieldNamefldProductMaxLevel2)
        cmCommand.Parameters.Add("@fldProductLevelWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductLevelWeight)
        cmCommand.Parameters.Add("@fldProductCounter", SqlDbType.Bit).Value = drRow(FieldNamefldProductCounter)
        cmCommand.Parameters.Add("@fldProductShelfSize", SqlDbType.Int).Value = drRow(FieldNamefldProductShelfSize)
        cmCommand.Parameters.Add("@fldProductPicked", SqlDbType.Int).Value = drRow(FieldNamefldProductPicked)
        cmCommand.Parameters.Add("@fldProductLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductLocationID)
        cmCommand.Parameters.Add("@fldProductCustCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustCode)
        cmCommand.Parameters.Add("@fldProductNonInventory", SqlDbType.Bit).Value = drRow(FieldNamefldProductNonInventory)
        cmCommand.Parameters.Add("@fldProductPackets", SqlDbType.Money).Value = drRow(FieldNamefldProductPackets)
        cmCommand.Parameters.Add("@fldProductPacked", SqlDbType.Money).Value = drRow(FieldNamefldProductPacked)
        cmCommand.Parameters.Add("@fldProductPackedWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductPackedWeight)
        ' Unlike ProductLabel below, these text columns are VarChar. Characters outside the server
        ' collation's code page can be replaced during conversion.
        cmCommand.Parameters.Add("@fldProductNutritionAllergens", SqlDbType.VarChar).Value = drRow(FieldNamefldProductNutritionAllergens)
        cmCommand.Parameters.Add("@fldProductNutritionIngredients", SqlDbType.VarChar).Value = drRow(FieldNamefldProductNutritionIngredients)
        cmCommand.Parameters.Add("@fldProductNutritionPotassium", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionPotassium)
        cmCommand.Parameters.Add("@fldProductNutritionSodium", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionSodium)
        cmCommand.Parameters.Add("@fldProductNutritionSugars", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionSugars)
        cmCommand.Parameters.Add("@fldProductNutritionCarbTotal", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionCarbTotal)
        cmCommand.Parameters.Add("@fldProductNutritionFat", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionFat)
        cmCommand.Parameters.Add("@fldProductNutritionFatTotal", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionFatTotal)
        cmCommand.Parameters.Add("@fldProductNutritionProtein", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionProtein)
        cmCommand.Parameters.Add("@fldProductNutritionEnergy", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionEnergy)
        cmCommand.Parameters.Add("@fldProductNutritionSize", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionSize)
        cmCommand.Parameters.Add("@fldProductNutritionServes", SqlDbType.Money).Value = drRow(FieldNamefldProductNutritionServes)
        ' Identifiers for related records are sent as 64-bit integers. The update does not check
        ' here that the referenced rows exist; any foreign key constraint would report that from
        ' the server.
        cmCommand.Parameters.Add("@fldProductCategoryID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductCategoryID)
        cmCommand.Parameters.Add("@fldProductCustom1", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom1)
        cmCommand.Parameters.Add("@fldProductCustom2", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom2)
        cmCommand.Parameters.Add("@fldProductCustom3", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom3)
        cmCommand.Parameters.Add("@fldProductCustomText1", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustomText1)
        cmCommand.Parameters.Add("@fldProductCustomText2", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustomText2)
        cmCommand.Parameters.Add("@fldProductRetailReadyPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldProductRetailReadyPackage)
        ' The retail cost and ten retail price columns all use Money, with the same four-decimal
        ' scale as the other prices.
        cmCommand.Parameters.Add("@fldPriceRetailCost", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailCost)
        cmCommand.Parameters.Add("@fldPriceRetailPrice1", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice1)
        cmCommand.Parameters.Add("@fldPriceRetailPrice2", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice2)
        cmCommand.Parameters.Add("@fldPriceRetailPrice3", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice3)
        cmCommand.Parameters.Add("@fldPriceRetailPrice4", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice4)
        cmCommand.Parameters.Add("@fldPriceRetailPrice5", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice5)
        cmCommand.Parameters.Add("@fldPriceRetailPrice6", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice6)
        cmCommand.Parameters.Add("@fldProductRetailReadyDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldProductRetailReadyDescription)
        cmCommand.Parameters.Add("@fldProductPickedTarget", SqlDbType.Int).Value = drRow(FieldNamefldProductPickedTarget)
        cmCommand.Parameters.Add("@fldProductPickedTargetWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductPickedTargetWeight)
        cmCommand.Parameters.Add("@fldProductRetailReadyFixWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductRetailReadyFixWeight)
        cmCommand.Parameters.Add("@fldProductPiecesDependent", SqlDbType.Bit).Value = drRow(FieldNamefldProductPiecesDependent)
        cmCommand.Parameters.Add("@fldPriceRetailPrice7", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice7)
        cmCommand.Parameters.Add("@fldPriceRetailPrice8", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice8)
        cmCommand.Parameters.Add("@fldPriceRetailPrice9", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice9)
        cmCommand.Parameters.Add("@fldPriceRetailPrice10", SqlDbType.Money).Value = drRow(FieldNamefldPriceRetailPrice10)
        cmCommand.Parameters.Add("@fldProductHideReplenishment", SqlDbType.Bit).Value = drRow(FieldNamefldProductHideReplenishment)
        cmCommand.Parameters.Add("@fldProductWarningDays", SqlDbType.Int).Value = drRow(FieldNamefldProductWarningDays)
        cmCommand.Parameters.Add("@fldMSAShabuShabuGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAShabuShabuGradeID)
        cmCommand.Parameters.Add("@fldMSAYakinikuGradeID", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAYakinikuGradeID)
        cmCommand.Parameters.Add("@fldProductFrozen", SqlDbType.Bit).Value = drRow(FieldNamefldProductFrozen)
        cmCommand.Parameters.Add("@fldProductExport", SqlDbType.Bit).Value = drRow(FieldNamefldProductExport)
        cmCommand.Parameters.Add("@fldProductCustom4", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom4)
        cmCommand.Parameters.Add("@fldProductCustom5", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCustom5)
        ' The remaining columns have no "fld" prefix in either the SQL text or the field names,
        ' and they must stay in step with the SET list above.
        cmCommand.Parameters.Add("@ProductIsSynch", SqlDbType.Bit).Value = drRow(FieldNameProductIsSynch)
        ' This is the only NVarChar parameter in the statement, so Unicode text in the label
        ' reaches the server intact.
        cmCommand.Parameters.Add("@ProductLabel", SqlDbType.NVarChar).Value = drRow(FieldNameProductLabel)
        ' No precision or scale is set for Decimal parameters, so SqlClient infers them from each
        ' value.
        cmCommand.Parameters.Add("@ProductPrice2", SqlDbType.Decimal).Value = drRow(FieldNameProductPrice2)
        ' Char is fixed-length text. A shorter colour string is padded with spaces by the server
        ' when the column is char(n).
        cmCommand.Parameters.Add("@ProductPosForeColor", SqlDbType.Char).Value = drRow(FieldNameProductPosForeColor)
        cmCommand.Parameters.Add("@ProductPosBackColor", SqlDbType.Char).Value = drRow(FieldNameProductPosBackColor)
        cmCommand.Parameters.Add("@ProductPosSortOrder", SqlDbType.Int).Value = drRow(FieldNameProductPosSortOrder)
        cmCommand.Parameters.Add("@ProductMinPrice", SqlDbType.Decimal).Value = drRow(FieldNameProductMinPrice)
        ' The affected-row count is discarded. If no product has this code, nothing changes and no
        ' error is raised.
        cmCommand.ExecuteNonQuery()
      End Using
    Catch Exc As System.Threading.ThreadAbortException
      ' A thread abort is rethrown as is, so it is not wrapped in ApplicationException. The
      ' runtime raises it again at the end of any catch block in any case.
      Throw
    Catch Exc As Exception
      ' The inner exception is kept, so a caller can still read the original SqlException, such as
      ' its error number, through InnerException.
      Throw New ApplicationException("clsDbProduct.Update: Error updating record in table ""Product"": " & Exc.Message, Exc)
    End Try
  End Sub

  ''' <summary>
  ''' Updates a record in the "Product" table.
  ''' </summary>
  ''' <param name="scConnection"></param>
  ''' <param name="stTransaction"></param>
  ''' <param name="strfldProductCode"></param>
  ''' <param name="aspParams">One or more parameters, such as ("@fldProductActive", False)</param>
  Friend Shared Sub Update( _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal stTransaction As SqlClient.SqlTransaction, _
      ByVal strfldProductCode As String, _
      ByVal ParamArray aspParams() As SqlParameter)
    ' strSql is assembled from the parameter names, so it can only be built once all of them have
    ' been checked.
    Dim strSql As String
    ' Holds one "[column] = @column" fragment per supplied parameter, in the order the caller
    ' passed them.
    Dim lstrColumns As New List(Of String)
    Try
      ' With no parameters, the list stays empty and the SQL becomes "SET  WHERE", which the
      ' server rejects. That rejection reaches the caller as a wrapped ApplicationException.
      For Each spParam As SqlParameter In aspParams
        ' A name without '@' would produce SQL that refers to a column rather than a parameter.
        ' This exception is thrown inside the Try, so the caller receives it wrapped again with
        ' the "clsDbProduct.Update" prefix.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' The column name is the parameter name without its leading '@'. For example,
        ' ("@fldProductActive", False) yields "[fldProductActive] = @fldProductActive". TrimStart
        ' removes every leading '@', so "@@x" would give "[x] = @@x". The name becomes part of the
        ' SQL text itself, not a bound value.
        lstrColumns.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next

      ' Fragments are joined with ", ". Two parameters give "UPDATE [Product] SET [a] = @a, [b] =
      ' @b WHERE [fldProductCode] = @fldProductCode".
      strSql = "UPDATE [Product] SET " & String.Join(", ", lstrColumns.ToArray()) & " WHERE [fldProductCode] = @fldProductCode"
      ' The command joins the caller's transaction, so this change commits or rolls back with the
      ' caller's other work.
      Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
        ' This overload uses the same 30 second timeout as the full-row overload.
        cmCommand.CommandTimeout = 30
        ' The key parameter is always added by this method. If a caller also passes
        ' "@fldProductCode" in aspParams, the variable is declared twice and execution fails.
        cmCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
        ' The caller's SqlParameter objects are added directly, not copied. A SqlParameter can sit
        ' in only one parameter collection at a time, so these instances cannot be added to
        ' another command while this command still holds them.
        cmCommand.Parameters.AddRange(aspParams)
        ' As in the other overload, zero affected rows is not treated as an error.
        cmCommand.ExecuteNonQuery()
      End Using
    Catch Exc As System.Threading.ThreadAbortException
      ' A thread abort passes through unchanged, for the same reason as in the full-row overload.
      Throw
    Catch Exc As Exception
      ' This message prefix is identical to the full-row overload's, so the stack trace, not the
      ' text, shows which overload failed.
      Throw New ApplicationException("clsDbProduct.Update: Error updating record in table ""Product"": " & Exc.Message, Exc)
    End Try
  End Sub
End Class
