' Names each column of a product record as a string constant and pairs it with a SqlDbType
' constant that shares its suffix, so a caller can use a FieldName and FieldType pair together for
' one column. The class holds no state or methods; every member is a compile-time constant.
' Prices, weights, cost and current quantity use Money, flags use Bit, identifiers mostly use Int
' (SmallInt for two), the EAN barcode uses BigInt, and the three sync stamps use DateTime.
' ProductMinPrice is Decimal rather than Money. Price levels run from 1 to 30 but are declared in
' two runs, 1–20 and 21–30, with other columns in between.
Partial Friend NotInheritable Class clsRalbetoDbProduct

    Public Const FieldNameProductID As String = "ProductID"
    Public Const FieldTypeProductID As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductPLUCode As String = "ProductPLUCode"
    Public Const FieldTypeProductPLUCode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameProductTypeID As String = "ProductTypeID"
    Public Const FieldTypeProductTypeID As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductDescription As String = "ProductDescription"
    Public Const FieldTypeProductDescription As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameProductPackagingID As String = "ProductPackagingID"
    Public Const FieldTypeProductPackagingID As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductPrice As String = "ProductPrice"
    Public Const FieldTypeProductPrice As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl1 As String = "PriceLvl1"
    Public Const FieldTypePriceLvl1 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl2 As String = "PriceLvl2"
    Public Const FieldTypePriceLvl2 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl3 As String = "PriceLvl3"
    Public Const FieldTypePriceLvl3 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl4 As String = "PriceLvl4"
    Public Const FieldTypePriceLvl4 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl5 As String = "PriceLvl5"
    Public Const FieldTypePriceLvl5 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl6 As String = "PriceLvl6"
    Public Const FieldTypePriceLvl6 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl7 As String = "PriceLvl7"
    Public Const FieldTypePriceLvl7 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl8 As String = "PriceLvl8"
    Public Const FieldTypePriceLvl8 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl9 As String = "PriceLvl9"
    Public Const FieldTypePriceLvl9 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl10 As String = "PriceLvl10"
    Public Const FieldTypePriceLvl10 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl11 As String = "PriceLvl11"
    Public Const FieldTypePriceLvl11 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl12 As String = "PriceLvl12"
    Public Const FieldTypePriceLvl12 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl13 As String = "PriceLvl13"
    Public Const FieldTypePriceLvl13 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl14 As String = "PriceLvl14"
    Public Const FieldTypePriceLvl14 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl15 As String = "PriceLvl15"
    Public Const FieldTypePriceLvl15 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl16 As String = "PriceLvl16"
    Public Const FieldTypePriceLvl16 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl17 As String = "PriceLvl17"
    Public Const FieldTypePriceLvl17 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl18 As String = "PriceLvl18"
    Public Const FieldTypePriceLvl18 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl19 As String = "PriceLvl19"
    Public Const FieldTypePriceLvl19 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl20 As String = "PriceLvl20"
    Public Const FieldTypePriceLvl20 As SqlDbType = SqlDbType.Money

    Public Const FieldNameProductInactive As String = "ProductInactive"
    Public Const FieldTypeProductInactive As SqlDbType = SqlDbType.Bit

    Public Const FieldNameProductWeightBased As String = "ProductWeightBased"
    Public Const FieldTypeProductWeightBased As SqlDbType = SqlDbType.Bit

    Public Const FieldNameProductEANBarcode As String = "ProductEANBarcode"
    Public Const FieldTypeProductEANBarcode As SqlDbType = SqlDbType.BigInt

    Public Const FieldNameCyhperType As String = "CyhperType"
    Public Const FieldTypeCyhperType As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameCompanyTypeID As String = "CompanyTypeID"
    Public Const FieldTypeCompanyTypeID As SqlDbType = SqlDbType.SmallInt

    Public Const FieldNameProductAccountingCode As String = "ProductAccountingCode"
    Public Const FieldTypeProductAccountingCode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameProductTax As String = "ProductTax"
    Public Const FieldTypeProductTax As SqlDbType = SqlDbType.Bit

    Public Const FieldNameProductLocationID As String = "ProductLocationID"
    Public Const FieldTypeProductLocationID As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductWeight As String = "ProductWeight"
    Public Const FieldTypeProductWeight As SqlDbType = SqlDbType.Money

    Public Const FieldNameProductTypeOrder As String = "ProductTypeOrder"
    Public Const FieldTypeProductTypeOrder As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameSpecieCode As String = "SpecieCode"
    Public Const FieldTypeSpecieCode As SqlDbType = SqlDbType.SmallInt

    Public Const FieldNameProductAreaID As String = "ProductAreaID"
    Public Const FieldTypeProductAreaID As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductGroupID As String = "ProductGroupID"
    Public Const FieldTypeProductGroupID As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductCost As String = "ProductCost"
    Public Const FieldTypeProductCost As SqlDbType = SqlDbType.Money

    Public Const FieldNameProductOrderWarn As String = "ProductOrderWarn"
    Public Const FieldTypeProductOrderWarn As SqlDbType = SqlDbType.Bit

    Public Const FieldNameProductCustomText1 As String = "ProductCustomText1"
    Public Const FieldTypeProductCustomText1 As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameProductCustomText2 As String = "ProductCustomText2"
    Public Const FieldTypeProductCustomText2 As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameProductCustomerCode As String = "ProductCustomerCode"
    Public Const FieldTypeProductCustomerCode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameProductIsSynch As String = "ProductIsSynch"
    Public Const FieldTypeProductIsSynch As SqlDbType = SqlDbType.Bit

    Public Const FieldNamePackSizeID As String = "PackSizeID"
    Public Const FieldTypePackSizeID As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductLastSyncBL As String = "ProductLastSyncBL"
    Public Const FieldTypeProductLastSyncBL As SqlDbType = SqlDbType.DateTime

    Public Const FieldNameProductLastSyncBN As String = "ProductLastSyncBN"
    Public Const FieldTypeProductLastSyncBN As SqlDbType = SqlDbType.DateTime

    Public Const FieldNameProductLastSyncFS As String = "ProductLastSyncFS"
    Public Const FieldTypeProductLastSyncFS As SqlDbType = SqlDbType.DateTime

    Public Const FieldNameProductBrandName As String = "ProductBrandName"
    Public Const FieldTypeProductBrandName As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameUnitOfMeasureID As String = "UnitOfMeasureID"
    Public Const FieldTypeUnitOfMeasureID As SqlDbType = SqlDbType.Int

    Public Const FieldNameProductCurrentQTY As String = "ProductCurrentQTY"
    Public Const FieldTypeProductCurrentQTY As SqlDbType = SqlDbType.Money

    Public Const FieldNameProductCurrentWeight As String = "ProductCurrentWeight"
    Public Const FieldTypeProductCurrentWeight As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl21 As String = "PriceLvl21"
    Public Const FieldTypePriceLvl21 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl22 As String = "PriceLvl22"
    Public Const FieldTypePriceLvl22 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl23 As String = "PriceLvl23"
    Public Const FieldTypePriceLvl23 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl24 As String = "PriceLvl24"
    Public Const FieldTypePriceLvl24 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl25 As String = "PriceLvl25"
    Public Const FieldTypePriceLvl25 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl26 As String = "PriceLvl26"
    Public Const FieldTypePriceLvl26 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl27 As String = "PriceLvl27"
    Public Const FieldTypePriceLvl27 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl28 As String = "PriceLvl28"
    Public Const FieldTypePriceLvl28 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl29 As String = "PriceLvl29"
    Public Const FieldTypePriceLvl29 As SqlDbType = SqlDbType.Money

    Public Const FieldNamePriceLvl30 As String = "PriceLvl30"
    Public Const FieldTypePriceLvl30 As SqlDbType = SqlDbType.Money

    Public Const FieldNameProductCustomText3 As String = "ProductCustomText3"
    Public Const FieldTypeProductCustomText3 As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameProductCustomText4 As String = "ProductCustomText4"
    Public Const FieldTypeProductCustomText4 As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameProductCustomText5 As String = "ProductCustomText5"
    Public Const FieldTypeProductCustomText5 As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameProductReplacementCode1 As String = "ProductReplacementCode1"
    Public Const FieldTypeProductReplacementCode1 As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameProductReplacementCode2 As String = "ProductReplacementCode2"
    Public Const FieldTypeProductReplacementCode2 As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameProductMinPrice As String = "ProductMinPrice"
    Public Const FieldTypeProductMinPrice As SqlDbType = SqlDbType.Decimal

End Class
