' Builds and registers rows for the typed product table nested inside clsDbProduct, and keeps its
' cached column references valid when the table is copied. Rows enter through two AddProductRow
' overloads. One attaches a row the caller already built from this table. The other takes one
' argument per column, loads the values by position into a new row and adds it. Clone and
' CreateInstance work as a pair: the base cloning code builds the copy through CreateInstance, and
' Clone then calls InitVars on it, so the m_dc column fields must be filled after the Columns
' collection exists and before anything reads them.
Imports System.Math
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProduct
    Partial Friend Class clsDtProduct
        Inherits TypedTableBase(Of clsDrProduct)

        ''' <summary>
        ''' Attaches a row that the caller got from this table's NewRow and filled in.
        ''' DataRowCollection.Add throws if the row already belongs to a table or was created by a
        ''' different table. It also enforces the table's constraints, so a duplicate key or a null
        ''' in a non-null column fails here rather than later.
        ''' </summary>
        Public Overloads Sub AddProductRow(ByVal row As clsDrProduct)
            ' The row's state moves from Detached to Added, so a data adapter update later treats
            ' it as an insert.
            Me.Rows.Add(CType(row, DataRow))
        End Sub

        ''' <summary>
        ''' Takes one argument per column. Every parameter except the String ones is a value type,
        ''' so this overload can never store DBNull in a numeric, Boolean or Date column. A caller
        ''' passing Nothing for fldProductLastPrint or fldProductLastWarning gets Date.MinValue, and
        ''' Nothing for a Decimal gives 0.
        ''' </summary>
        Public Overloads Function AddProductRow(ByVal fldProductCode As String, _
        ByVal fldProductEANBarcode As Long, _
        ByVal fldProductGeneralStatement As String, _
        ByVal fldProductDescription As String, _
        ByVal fldProductFixWeight As Decimal, _
        ByVal fldProductMinWeight As Decimal, _
        ByVal fldProductMaxWeight As Decimal, _
        ByVal fldProductMSAGrade As Short, _
        ByVal fldProductHungStyle As String, _
        ByVal fldMSAGrillGradeID As Long, _
        ByVal fldMSACornGradeID As Long, _
        ByVal fldMSARoastGradeID As Long, _
        ByVal fldMSAStirFryGradeID As Long, _
        ByVal fldMSASlowCookGradeID As Long, _
        ByVal fldMSAThinSliceGradeID As Long, _
        ByVal fldProductActive As Boolean, _
        ByVal fldProductEnterPieces As Boolean, _
        ByVal fldProductPrice As Decimal, _
        ByVal fldProductUseExpiry As Boolean, _
        ByVal fldProductTareWeight As Decimal, _
        ByVal fldProductTypeID As Int32, _
        ByVal fldProductTax As Boolean, _
        ByVal fldProductWeightBase As Boolean, _
        ByVal fldSpecieCode As Short, _
        ByVal fldProductPackage As String, _
        ByVal fldProductGrade As String, _
        ByVal fldProductAccountingCode As String, _
        ByVal fldProductMinLevel As Decimal, _
        ByVal fldProductValue As Decimal, _
        ByVal fldProductLevel As Decimal, _
        ByVal fldProductPieces As Int32, _
        ByVal fldProductMinLevel2 As Decimal, _
        ByVal fldProductMaxLevel As Decimal, _
        ByVal fldProductLevelDays As String, _
        ByVal fldProductLevelDays2 As String, _
        ByVal fldProductLastPrint As Date, _
        ByVal fldProductTriger As Boolean, _
        ByVal fldProductLastWarning As Date, _
        ByVal fldProductMaxLevel2 As Decimal, _
        ByVal fldProductLevelWeight As Decimal, _
        ByVal fldProductCounter As Boolean, _
        ByVal fldProductShelfSize As Int32, _
        ByVal fldProductPicked As Int32, _
        ByVal fldProductLocationID As Long, _
        ByVal fldProductCustCode As String, _
        ByVal fldProductNonInventory As Boolean, _
        ByVal fldProductPackets As Decimal, _
        ByVal fldProductPacked As Decimal, _
        ByVal fldProductPackedWeight As Decimal, _
        ByVal fldProductNutritionAllergens As String, _
        ByVal fldProductNutritionIngredients As String, _
        ByVal fldProductNutritionPotassium As Decimal, _
        ByVal fldProductNutritionSodium As Decimal, _
        ByVal fldProductNutritionSugars As Decimal, _
        ByVal fldProductNutritionCarbTotal As Decimal, _
        ByVal fldProductNutritionFat As Decimal, _
        ByVal fldProductNutritionFatTotal As Decimal, _
        ByVal fldProductNutritionProtein As Decimal, _
        ByVal fldProductNutritionEnergy As Decimal, _
        ByVal fldProductNutritionSize As Decimal, _
        ByVal fldProductNutritionServes As Decimal, _
        ByVal fldProductCategoryID As Int64, _
        ByVal fldProductCustom1 As String, _
        ByVal fldProductCustom2 As String, _
        ByVal fldProductCustom3 As String, _
        ByVal fldProductCustomText1 As String, _
        ByVal fldProductCustomText2 As String, _
        ByVal fldProductRetailReadyPackage As String, _
        ByVal fldPriceRetailCost As Decimal, _
        ByVal fldPriceRetailPrice1 As Decimal, _
        ByVal fldPriceRetailPrice2 As Decimal, _
        ByVal fldPriceRetailPrice3 As Decimal, _
        ByVal fldPriceRetailPrice4 As Decimal, _
        ByVal fldPriceRetailPrice5 As Decimal, _
        ByVal fldPriceRetailPrice6 As Decimal, _
        ByVal fldProductRetailReadyDescription As String, _
        ByVal fldProductPickedTarget As Int32, _
        ByVal fldProductPickedTargetWeight As Decimal, _
        ByVal fldProductRetailReadyFixWeight As Decimal, _
        ByVal fldProductPiecesDependent As Boolean, _
        ByVal fldPriceRetailPrice7 As Decimal, _
        ByVal fldPriceRetailPrice8 As Decimal, _
        ByVal fldPriceRetailPrice9 As Decimal, _
        ByVal fldPriceRetailPrice10 As Decimal, _
        ByVal fldProductHideReplenishment As Boolean, _
        ByVal fldProductWarningDays As Int32, _
        ByVal fldMSAShabuShabuGradeID As Long, _
        ByVal fldMSAYakinikuGradeID As Long, _
        ByVal fldProductFrozen As Boolean, _
        ByVal fldProductExport As Boolean, _
        ByVal fldProductCustom4 As String, _
        ByVal fldProductCustom5 As String, _
        ByVal ProductIsSynch As Boolean, _
        ByVal ProductLabel As String, _
        ByVal ProductPrice2 As Decimal, _
        ByVal ProductPosForeColor As String, _
        ByVal ProductPosBackColor As String, _
        ByVal ProductPosSortOrder As Int32, _
        ByVal ProductMinPrice As Decimal) As clsDrProduct
            ' NewRow returns a detached row that already holds each column's default value. The
            ' cast relies on the table producing clsDrProduct rows, as its TypedTableBase(Of
            ' clsDrProduct) base declares; otherwise it throws InvalidCastException.
            Dim rowclsDrProduct As clsDrProduct = CType(Me.NewRow, clsDrProduct)
            ' Values bind to columns by position, not by name, so this list must follow the
            ' ordinal order of the Columns collection exactly. fldProductCode lands in ordinal 0,
            ' fldProductEANBarcode in 1, and ProductMinPrice, the 99th entry, in ordinal 98. If a
            ' column is inserted in the schema without its value at the same place here, every
            ' later value shifts one column over. That either fails type conversion or stores data
            ' in the wrong field.
            Dim columnValuesArray() As Object = New Object() { _
                fldProductCode, fldProductEANBarcode, _
                fldProductGeneralStatement, _
                fldProductDescription, _
                fldProductFixWeight, _
                fldProductMinWeight, _
                fldProductMaxWeight, _
                fldProductMSAGrade, _
                fldProductHungStyle, _
                fldMSAGrillGradeID, _
                fldMSACornGradeID, _
                fldMSARoastGradeID, _
                fldMSAStirFryGradeID, _
                fldMSASlowCookGradeID, _
                fldMSAThinSliceGradeID, _
                fldProductActive, _
                fldProductEnterPieces, _
                fldProductPrice, _
                fldProductUseExpiry, _
                fldProductTareWeight, _
                fldProductTypeID, _
                fldProductTax, _
                fldProductWeightBase, _
                fldSpecieCode, _
                fldProductPackage, _
                fldProductGrade, _
                fldProductAccountingCode, _
                fldProductMinLevel, _
                fldProductValue, _
                fldProductLevel, _
                fldProductPieces, _
                fldProductMinLevel2, _
                fldProductMaxLevel, _
                fldProductLevelDays, _
                fldProductLevelDays2, _
                fldProductLastPrint, _
                fldProductTriger, _
                fldProductLastWarning, _
                fldProductMaxLevel2, _
                fldProductLevelWeight, _
                fldProductCounter, _
                fldProductShelfSize, _
                fldProductPicked, _
                fldProductLocationID, _
                fldProductCustCode, _
                fldProductNonInventory, _
                fldProductPackets, _
                fldProductPacked, _
                fldProductPackedWeight, _
                fldProductNutritionAllergens, _
                fldProductNutritionIngredients, _
                fldProductNutritionPotassium, _
                fldProductNutritionSodium, _
                fldProductNutritionSugars, _
                fldProductNutritionCarbTotal, _
                fldProductNutritionFat, _
                fldProductNutritionFatTotal, _
                fldProductNutritionProtein, _
                fldProductNutritionEnergy, _
                fldProductNutritionSize, _
                fldProductNutritionServes, _
                fldProductCategoryID, _
                fldProductCustom1, _
                fldProductCustom2, _
                fldProductCustom3, _
                fldProductCustomText1, _
                fldProductCustomText2, _
                fldProductRetailReadyPackage, _
                fldPriceRetailCost, _
                fldPriceRetailPrice1, _
                fldPriceRetailPrice2, _
                fldPriceRetailPrice3, _
                fldPriceRetailPrice4, _
                fldPriceRetailPrice5, _
                fldPriceRetailPrice6, _
                fldProductRetailReadyDescription, _
                fldProductPickedTarget, _
                fldProductPickedTargetWeight, _
                fldProductRetailReadyFixWeight, _
                fldProductPiecesDependent, _
                fldPriceRetailPrice7, _
                fldPriceRetailPrice8, _
                fldPriceRetailPrice9, _
                fldPriceRetailPrice10, _
                fldProductHideReplenishment, _
                fldProductWarningDays, _
                fldMSAShabuShabuGradeID, _
                fldMSAYakinikuGradeID, _
                fldProductFrozen, _
                fldProductExport, _
                fldProductCustom4, _
                fldProductCustom5, _
                ProductIsSynch, _
                ProductLabel, _
                ProductPrice2, _
                ProductPosForeColor, _
                ProductPosBackColor, _
                ProductPosSortOrder, _
                ProductMinPrice}
            ' The setter converts each value to its column's DataType and throws if a value cannot
            ' be converted. It also throws if the array is longer than the column count, so a
            ' table with fewer than 99 columns fails here before anything is added.
            rowclsDrProduct.ItemArray = columnValuesArray
            ' Adding only after the values are set means constraint checks and the RowChanging and
            ' RowChanged events see the complete row; a constraint violation throws here.
            Me.Rows.Add(rowclsDrProduct)
            ' Returns the same instance that is now held in Rows, so the caller's later edits
            ' through it change the table's data directly.
            Return rowclsDrProduct
        End Function

        ''' <summary>
        ''' Produces an empty copy with the same schema. MyBase.Clone constructs the new object
        ''' through CreateInstance, which is why the result can be cast back to clsDtProduct.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtProduct = CType(MyBase.Clone, clsDtProduct)
            ' The clone holds its own DataColumn objects. InitVars points the copy's m_dc fields
            ' at those columns, so typed access on the copy reads the copy's columns.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' The base DataTable code calls this, for example from Clone, whenever it needs a fresh
        ''' instance. Returning New clsDtProduct guarantees the object is of the typed kind that
        ''' Clone casts to.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtProduct()
        End Function

        ''' <summary>
        ''' Caches each column of the current Columns collection in its m_dc field, looking it up by
        ''' the name held in the matching FieldName constant. The DataColumnCollection indexer
        ''' returns Nothing rather than throwing when no column has that name. A renamed or missing
        ''' column therefore leaves its field as Nothing, and the failure only appears at the first
        ''' use of that field. Because lookup is by name, the order of these assignments does not
        ''' matter, unlike the positional list in AddProductRow.
        ''' </summary>
        Friend Sub InitVars()
            ' Must run again whenever the table gets a new set of DataColumn objects, as Clone
            ' does for its copy.
            Me.m_dcfldProductCode = Me.Columns(FieldNamefldProductCode)
            Me.m_dcfldProductEANBarcode = Me.Columns(FieldNamefldProductEANBarcode)
            Me.m_dcfldProductGeneralStatement = Me.Columns(FieldNamefldProductGeneralStatement)
            Me.m_dcfldProductDescription = Me.Columns(FieldNamefldProductDescription)
            Me.m_dcfldProductFixWeight = Me.Columns(FieldNamefldProductFixWeight)
            Me.m_dcfldProductMinWeight = Me.Columns(FieldNamefldProductMinWeight)
            Me.m_dcfldProductMaxWeight = Me.Columns(FieldNamefldProductMaxWeight)
            Me.m_dcfldProductMSAGrade = Me.Columns(FieldNamefldProductMSAGrade)
            Me.m_dcfldProductHungStyle = Me.Columns(FieldNamefldProductHungStyle)
            ' The grade ID columns are split: the six bound below, and the ShabuShabu and Yakiniku
            ' ones bound near the end, each with its own field.
            Me.m_dcfldMSAGrillGradeID = Me.Columns(FieldNamefldMSAGrillGradeID)
            Me.m_dcfldMSACornGradeID = Me.Columns(FieldNamefldMSACornGradeID)
            Me.m_dcfldMSARoastGradeID = Me.Columns(FieldNamefldMSARoastGradeID)
            Me.m_dcfldMSAStirFryGradeID = Me.Columns(FieldNamefldMSAStirFryGradeID)
            Me.m_dcfldMSASlowCookGradeID = Me.Columns(FieldNamefldMSASlowCookGradeID)
            Me.m_dcfldMSAThinSliceGradeID = Me.Columns(FieldNamefldMSAThinSliceGradeID)
            Me.m_dcfldProductActive = Me.Columns(FieldNamefldProductActive)
            Me.m_dcfldProductEnterPieces = Me.Columns(FieldNamefldProductEnterPieces)
            Me.m_dcfldProductPrice = Me.Columns(FieldNamefldProductPrice)
            Me.m_dcfldProductUseExpiry = Me.Columns(FieldNamefldProductUseExpiry)
            Me.m_dcfldProductTareWeight = Me.Columns(FieldNamefldProductTareWeight)
            Me.m_dcfldProductTypeID = Me.Columns(FieldNamefldProductTypeID)
            Me.m_dcfldProductTax = Me.Columns(FieldNamefldProductTax)
            Me.m_dcfldProductWeightBase = Me.Columns(FieldNamefldProductWeightBase)
            Me.m_dcfldSpecieCode = Me.Columns(FieldNamefldSpecieCode)
            Me.m_dcfldProductPackage = Me.Columns(FieldNamefldProductPackage)
            Me.m_dcfldProductGrade = Me.Columns(FieldNamefldProductGrade)
            Me.m_dcfldProductAccountingCode = Me.Columns(FieldNamefldProductAccountingCode)
            Me.m_dcfldProductMinLevel = Me.Columns(FieldNamefldProductMinLevel)
            Me.m_dcfldProductValue = Me.Columns(FieldNamefldProductValue)
            Me.m_dcfldProductLevel = Me.Columns(FieldNamefldProductLevel)
            Me.m_dcfldProductPieces = Me.Columns(FieldNamefldProductPieces)
            Me.m_dcfldProductMinLevel2 = Me.Columns(FieldNamefldProductMinLevel2)
            Me.m_dcfldProductMaxLevel = Me.Columns(FieldNamefldProductMaxLevel)
            Me.m_dcfldProductLevelDays = Me.Columns(FieldNamefldProductLevelDays)
            Me.m_dcfldProductLevelDays2 = Me.Columns(FieldNamefldProductLevelDays2)
            Me.m_dcfldProductLastPrint = Me.Columns(FieldNamefldProductLastPrint)
            Me.m_dcfldProductTriger = Me.Columns(FieldNamefldProductTriger)
            Me.m_dcfldProductLastWarning = Me.Columns(FieldNamefldProductLastWarning)
            Me.m_dcfldProductMaxLevel2 = Me.Columns(FieldNamefldProductMaxLevel2)
            Me.m_dcfldProductLevelWeight = Me.Columns(FieldNamefldProductLevelWeight)
            Me.m_dcfldProductCounter = Me.Columns(FieldNamefldProductCounter)
            Me.m_dcfldProductShelfSize = Me.Columns(FieldNamefldProductShelfSize)
            Me.m_dcfldProductPicked = Me.Columns(FieldNamefldProductPicked)
            Me.m_dcfldProductLocationID = Me.Columns(FieldNamefldProductLocationID)
            Me.m_dcfldProductCustCode = Me.Columns(FieldNamefldProductCustCode)
            Me.m_dcfldProductNonInventory = Me.Columns(FieldNamefldProductNonInventory)
            Me.m_dcfldProductPackets = Me.Columns(FieldNamefldProductPackets)
            Me.m_dcfldProductPacked = Me.Columns(FieldNamefldProductPacked)
            Me.m_dcfldProductPackedWeight = Me.Columns(FieldNamefldProductPackedWeight)
            ' Nutrition columns: allergens and ingredients as text, then the numeric values. Each
            ' field pairs with the FieldName constant of the same suffix, and a mismatched pair
            ' binds the wrong column without raising any error.
            Me.m_dcfldProductNutritionAllergens = Me.Columns(FieldNamefldProductNutritionAllergens)
            Me.m_dcfldProductNutritionIngredients = Me.Columns(FieldNamefldProductNutritionIngredients)
            Me.m_dcfldProductNutritionPotassium = Me.Columns(FieldNamefldProductNutritionPotassium)
            Me.m_dcfldProductNutritionSodium = Me.Columns(FieldNamefldProductNutritionSodium)
            Me.m_dcfldProductNutritionSugars = Me.Columns(FieldNamefldProductNutritionSugars)
            Me.m_dcfldProductNutritionCarbTotal = Me.Columns(FieldNamefldProductNutritionCarbTotal)
            Me.m_dcfldProductNutritionFat = Me.Columns(FieldNamefldProductNutritionFat)
            Me.m_dcfldProductNutritionFatTotal = Me.Columns(FieldNamefldProductNutritionFatTotal)
            Me.m_dcfldProductNutritionProtein = Me.Columns(FieldNamefldProductNutritionProtein)
            Me.m_dcfldProductNutritionEnergy = Me.Columns(FieldNamefldProductNutritionEnergy)
            Me.m_dcfldProductNutritionSize = Me.Columns(FieldNamefldProductNutritionSize)
            Me.m_dcfldProductNutritionServes = Me.Columns(FieldNamefldProductNutritionServes)
            Me.m_dcfldProductCategoryID = Me.Columns(FieldNamefldProductCategoryID)
            Me.m_dcfldProductCustom1 = Me.Columns(FieldNamefldProductCustom1)
            Me.m_dcfldProductCustom2 = Me.Columns(FieldNamefldProductCustom2)
            Me.m_dcfldProductCustom3 = Me.Columns(FieldNamefldProductCustom3)
            Me.m_dcfldProductCustomText1 = Me.Columns(FieldNamefldProductCustomText1)
            Me.m_dcfldProductCustomText2 = Me.Columns(FieldNamefldProductCustomText2)
            Me.m_dcfldProductRetailReadyPackage = Me.Columns(FieldNamefldProductRetailReadyPackage)
            Me.m_dcfldPriceRetailCost = Me.Columns(FieldNamefldPriceRetailCost)
            ' Retail price tiers 1 to 6 are bound here, and tiers 7 to 10 further down after
            ' fldProductPiecesDependent, matching their separate positions in the AddProductRow
            ' parameter list.
            Me.m_dcfldPriceRetailPrice1 = Me.Columns(FieldNamefldPriceRetailPrice1)
            Me.m_dcfldPriceRetailPrice2 = Me.Columns(FieldNamefldPriceRetailPrice2)
            Me.m_dcfldPriceRetailPrice3 = Me.Columns(FieldNamefldPriceRetailPrice3)
            Me.m_dcfldPriceRetailPrice4 = Me.Columns(FieldNamefldPriceRetailPrice4)
            Me.m_dcfldPriceRetailPrice5 = Me.Columns(FieldNamefldPriceRetailPrice5)
            Me.m_dcfldPriceRetailPrice6 = Me.Columns(FieldNamefldPriceRetailPrice6)
            Me.m_dcfldProductRetailReadyDescription = Me.Columns(FieldNamefldProductRetailReadyDescription)
            Me.m_dcfldProductPickedTarget = Me.Columns(FieldNamefldProductPickedTarget)
            Me.m_dcfldProductPickedTargetWeight = Me.Columns(FieldNamefldProductPickedTargetWeight)
            Me.m_dcfldProductRetailReadyFixWeight = Me.Columns(FieldNamefldProductRetailReadyFixWeight)
            Me.m_dcfldProductPiecesDependent = Me.Columns(FieldNamefldProductPiecesDependent)
            Me.m_dcfldPriceRetailPrice7 = Me.Columns(FieldNamefldPriceRetailPrice7)
            Me.m_dcfldPriceRetailPrice8 = Me.Columns(FieldNamefldPriceRetailPrice8)
            Me.m_dcfldPriceRetailPrice9 = Me.Columns(FieldNamefldPriceRetailPrice9)
            Me.m_dcfldPriceRetailPrice10 = Me.Columns(FieldNamefldPriceRetailPrice10)
            Me.m_dcfldProductHideReplenishment = Me.Columns(FieldNamefldProductHideReplenishment)
            Me.m_dcfldProductWarningDays = Me.Columns(FieldNamefldProductWarningDays)
            Me.m_dcfldMSAShabuShabuGradeID = Me.Columns(FieldNamefldMSAShabuShabuGradeID)
            Me.m_dcfldMSAYakinikuGradeID = Me.Columns(FieldNamefldMSAYakinikuGradeID)
            Me.m_dcfldProductFrozen = Me.Columns(FieldNamefldProductFrozen)
            Me.m_dcfldProductExport = Me.Columns(FieldNamefldProductExport)
            Me.m_dcfldProductCustom4 = Me.Columns(FieldNamefldProductCustom4)
            Me.m_dcfldProductCustom5 = Me.Columns(FieldNamefldProductCustom5)
            ' The remaining fields drop the fld prefix in both the field and the constant names,
            ' so new code must reference them under exactly these names.
            Me.m_dcProductIsSynch = Me.Columns(FieldNameProductIsSynch)
            Me.m_dcProductLabel = Me.Columns(FieldNameProductLabel)
            Me.m_dcProductPrice2 = Me.Columns(FieldNameProductPrice2)
            Me.m_dcProductPosForeColor = Me.Columns(FieldNameProductPosForeColor)
            Me.m_dcProductPosBackColor = Me.Columns(FieldNameProductPosBackColor)
            Me.m_dcProductPosSortOrder = Me.Columns(FieldNameProductPosSortOrder)
            ' ProductMinPrice is the last column bound here and the last value in the
            ' AddProductRow array. A new column needs an entry in both places, placed at its own
            ' ordinal in the array.
            Me.m_dcProductMinPrice = Me.Columns(FieldNameProductMinPrice)
        End Sub
    End Class

End Class
