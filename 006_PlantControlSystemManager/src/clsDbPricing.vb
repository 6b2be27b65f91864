' Pairs each column name of a pricing record with the SQL Server type to use for it, as a
' FieldName constant holding the column's exact text and a matching FieldType constant holding a
' SqlDbType. Code building a command can take both constants of one field to name and type a
' parameter without repeating the column text. The class is Friend and NotInheritable and holds
' only constants, so nothing in it carries state or needs calls in any order. The columns form a
' code and a name, weight bands with unit values and penalties, fat bands with bounds and
' penalties, and denture threshold and level settings.
Partial Friend NotInheritable Class clsDbPricing
    ''' <summary>
    ''' The code and the name are VarChar, and no length is declared here, so any length limit has
    ''' to be supplied where a parameter is created.
    ''' </summary>
    Public Const FieldNamefldPricingCode As String = "fldPricingCode"
    Public Const FieldTypefldPricingCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldPricingName As String = "fldPricingName"
    Public Const FieldTypefldPricingName As SqlDbType = SqlDbType.VarChar
    ''' <summary>
    ''' The first weight band's values are Money, which SQL Server stores with four decimal places,
    ''' so 12.34567 sent through a Money parameter is kept as 12.3457.
    ''' </summary>
    Public Const FieldNamefldPricingMinWeight As String = "fldPricingMinWeight"
    Public Const FieldTypefldPricingMinWeight As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingMaxWeightUnit As String = "fldPricingMaxWeightUnit"
    Public Const FieldTypefldPricingMaxWeightUnit As SqlDbType = SqlDbType.Money
    ''' <summary>
    ''' The fat minimum is Int and holds whole numbers only, while its penalty is Money; the same
    ''' Int bound with Money penalty pattern repeats for the five numbered fat bands further down.
    ''' </summary>
    Public Const FieldNamefldPricingMinFat As String = "fldPricingMinFat"
    Public Const FieldTypefldPricingMinFat As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldPricingMinFatPenalty As String = "fldPricingMinFatPenalty"
    Public Const FieldTypefldPricingMinFatPenalty As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingMinWeightUnit As String = "fldPricingMinWeightUnit"
    Public Const FieldTypefldPricingMinWeightUnit As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingMSAPenalty As String = "fldPricingMSAPenalty"
    Public Const FieldTypefldPricingMSAPenalty As SqlDbType = SqlDbType.Money
    ''' <summary>
    ''' The denture threshold and its penalty are Money, but the threshold unit and both level
    ''' values are Int, so these settings mix fractional amounts with whole-number counts.
    ''' </summary>
    Public Const FieldNamefldPricingDentureThreshold As String = "fldPricingDentureThreshold"
    Public Const FieldTypefldPricingDentureThreshold As SqlDbType = SqlDbType.Money
    ''' <summary>
    ''' The constant's text, not its identifier, is what reaches SQL as the column name, and both
    ''' are spelled the same way here, so any change to the text changes which column is addressed.
    ''' </summary>
    Public Const FieldNamefldPricingDentureThersholdPenalty As String = "fldPricingDentureThersholdPenalty"
    Public Const FieldTypefldPricingDentureThersholdPenalty As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingDentureThresholdUnit As String = "fldPricingDentureThresholdUnit"
    Public Const FieldTypefldPricingDentureThresholdUnit As SqlDbType = SqlDbType.Int
    ''' <summary>
    ''' Two denture levels follow, each an Int bound paired with a Money penalty, like the threshold
    ''' above.
    ''' </summary>
    Public Const FieldNamefldPricingDentureLevel1 As String = "fldPricingDentureLevel1"
    Public Const FieldTypefldPricingDentureLevel1 As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldPricingDentureLevel1Penalty As String = "fldPricingDentureLevel1Penalty"
    Public Const FieldTypefldPricingDentureLevel1Penalty As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingDentureLevel2 As String = "fldPricingDentureLevel2"
    Public Const FieldTypefldPricingDentureLevel2 As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldPricingDentureLevel2Penalty As String = "fldPricingDentureLevel2Penalty"
    Public Const FieldTypefldPricingDentureLevel2Penalty As SqlDbType = SqlDbType.Money
    ''' <summary>
    ''' Band 2 has minimum and maximum weights plus a unit value for each, all Money; bands 3 and 4
    ''' below repeat that group of four, though their constants are declared in a different order.
    ''' </summary>
    Public Const FieldNamefldPricingMinWeight2 As String = "fldPricingMinWeight2"
    Public Const FieldTypefldPricingMinWeight2 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingMaxWeight2 As String = "fldPricingMaxWeight2"
    Public Const FieldTypefldPricingMaxWeight2 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingMinWeightUnit2 As String = "fldPricingMinWeightUnit2"
    Public Const FieldTypefldPricingMinWeightUnit2 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingMaxWeightUnit2 As String = "fldPricingMaxWeightUnit2"
    Public Const FieldTypefldPricingMaxWeightUnit2 As SqlDbType = SqlDbType.Money
    ''' <summary>
    ''' Within the fat bands, each Min and Max is Int and each Penalty is Money; the constants are
    ''' not declared in band order, which has no effect because Const declarations in a class can
    ''' appear in any order.
    ''' </summary>
    Public Const FieldNamefldPricingFat1Min As String = "fldPricingFat1Min"
    Public Const FieldTypefldPricingFat1Min As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldPricingFat1Penalty As String = "fldPricingFat1Penalty"
    Public Const FieldTypefldPricingFat1Penalty As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingFat2Penalty As String = "fldPricingFat2Penalty"
    Public Const FieldTypefldPricingFat2Penalty As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingFat1Max As String = "fldPricingFat1Max"
    Public Const FieldTypefldPricingFat1Max As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldPricingFat2Max As String = "fldPricingFat2Max"
    Public Const FieldTypefldPricingFat2Max As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldPricingFat2Min As String = "fldPricingFat2Min"
    Public Const FieldTypefldPricingFat2Min As SqlDbType = SqlDbType.Int
    ''' <summary>
    ''' Bands 3 to 5 follow one layout each: Min, Max, Penalty.
    ''' </summary>
    Public Const FieldNamefldPricingFat3Min As String = "fldPricingFat3Min"
    Public Const FieldTypefldPricingFat3Min As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldPricingFat3Max As String = "fldPricingFat3Max"
    Public Const FieldTypefldPricingFat3Max As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldPricingFat3Penalty As String = "fldPricingFat3Penalty"
    Public Const FieldTypefldPricingFat3Penalty As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingFat4Min As String = "fldPricingFat4Min"
    Public Const FieldTypefldPricingFat4Min As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldPricingFat4Max As String = "fldPricingFat4Max"
    Public Const FieldTypefldPricingFat4Max As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldPricingFat4Penalty As String = "fldPricingFat4Penalty"
    Public Const FieldTypefldPricingFat4Penalty As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingFat5Min As String = "fldPricingFat5Min"
    Public Const FieldTypefldPricingFat5Min As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldPricingFat5Max As String = "fldPricingFat5Max"
    Public Const FieldTypefldPricingFat5Max As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldPricingFat5Penalty As String = "fldPricingFat5Penalty"
    Public Const FieldTypefldPricingFat5Penalty As SqlDbType = SqlDbType.Money
    ''' <summary>
    ''' The maximum weight for the first band is declared here, apart from its minimum and unit
    ''' values near the top; its type is Money like the rest of that band.
    ''' </summary>
    Public Const FieldNamefldPricingMaxWeight As String = "fldPricingMaxWeight"
    Public Const FieldTypefldPricingMaxWeight As SqlDbType = SqlDbType.Money
    ''' <summary>
    ''' Band 3 weights and units are Money, matching bands 1, 2 and 4.
    ''' </summary>
    Public Const FieldNamefldPricingMinWeight3 As String = "fldPricingMinWeight3"
    Public Const FieldTypefldPricingMinWeight3 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingMinWeightUnit3 As String = "fldPricingMinWeightUnit3"
    Public Const FieldTypefldPricingMinWeightUnit3 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingMaxWeight3 As String = "fldPricingMaxWeight3"
    Public Const FieldTypefldPricingMaxWeight3 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingMaxWeightUnit3 As String = "fldPricingMaxWeightUnit3"
    Public Const FieldTypefldPricingMaxWeightUnit3 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingMinWeight4 As String = "fldPricingMinWeight4"
    Public Const FieldTypefldPricingMinWeight4 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingMinWeightUnit4 As String = "fldPricingMinWeightUnit4"
    Public Const FieldTypefldPricingMinWeightUnit4 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingMaxWeightUnit4 As String = "fldPricingMaxWeightUnit4"
    Public Const FieldTypefldPricingMaxWeightUnit4 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingMaxWeight4 As String = "fldPricingMaxWeight4"
    Public Const FieldTypefldPricingMaxWeight4 As SqlDbType = SqlDbType.Money
    ''' <summary>
    ''' Weight penalties 1 to 4 are Money, one per band, kept apart from the band limits.
    ''' </summary>
    Public Const FieldNamefldPricingWeightPenalty As String = "fldPricingWeightPenalty"
    Public Const FieldTypefldPricingWeightPenalty As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingWeightPenalty2 As String = "fldPricingWeightPenalty2"
    Public Const FieldTypefldPricingWeightPenalty2 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingWeightPenalty3 As String = "fldPricingWeightPenalty3"
    Public Const FieldTypefldPricingWeightPenalty3 As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldPricingWeightPenalty4 As String = "fldPricingWeightPenalty4"
    Public Const FieldTypefldPricingWeightPenalty4 As SqlDbType = SqlDbType.Money
    ''' <summary>
    ''' Bands 5 to 7 use Decimal instead of Money for every value, penalty included. A Decimal
    ''' parameter takes its precision and scale from the parameter, not from a fixed four places, so
    ''' a value may be stored with a different number of decimals than in bands 1 to 4.
    ''' </summary>
    Public Const FieldNamefldPricingMinWeight5 As String = "fldPricingMinWeight5"
    Public Const FieldTypefldPricingMinWeight5 As SqlDbType = SqlDbType.Decimal
    Public Const FieldNamefldPricingMinWeightUnit5 As String = "fldPricingMinWeightUnit5"
    Public Const FieldTypefldPricingMinWeightUnit5 As SqlDbType = SqlDbType.Decimal
    Public Const FieldNamefldPricingWeightPenalty5 As String = "fldPricingWeightPenalty5"
    Public Const FieldTypefldPricingWeightPenalty5 As SqlDbType = SqlDbType.Decimal
    Public Const FieldNamefldPricingMaxWeight5 As String = "fldPricingMaxWeight5"
    Public Const FieldTypefldPricingMaxWeight5 As SqlDbType = SqlDbType.Decimal
    Public Const FieldNamefldPricingMaxWeightUnit5 As String = "fldPricingMaxWeightUnit5"
    Public Const FieldTypefldPricingMaxWeightUnit5 As SqlDbType = SqlDbType.Decimal
    ''' <summary>
    ''' Band 6 has the same five Decimal fields as band 5: minimum weight, minimum unit, penalty,
    ''' maximum weight and maximum unit.
    ''' </summary>
    Public Const FieldNamefldPricingMinWeight6 As String = "fldPricingMinWeight6"
    Public Const FieldTypefldPricingMinWeight6 As SqlDbType = SqlDbType.Decimal
    Public Const FieldNamefldPricingMinWeightUnit6 As String = "fldPricingMinWeightUnit6"
    Public Const FieldTypefldPricingMinWeightUnit6 As SqlDbType = SqlDbType.Decimal
    Public Const FieldNamefldPricingWeightPenalty6 As String = "fldPricingWeightPenalty6"
    Public Const FieldTypefldPricingWeightPenalty6 As SqlDbType = SqlDbType.Decimal
    Public Const FieldNamefldPricingMaxWeight6 As String = "fldPricingMaxWeight6"
    Public Const FieldTypefldPricingMaxWeight6 As SqlDbType = SqlDbType.Decimal
    Public Const FieldNamefldPricingMaxWeightUnit6 As String = "fldPricingMaxWeightUnit6"
    Public Const FieldTypefldPricingMaxWeightUnit6 As SqlDbType = SqlDbType.Decimal
    ''' <summary>
    ''' Band 7 is the last weight band and repeats the band 5 and 6 layout, so a band 8 would need a
    ''' new FieldName and FieldType pair for each of the five fields.
    ''' </summary>
    Public Const FieldNamefldPricingMinWeight7 As String = "fldPricingMinWeight7"
    Public Const FieldTypefldPricingMinWeight7 As SqlDbType = SqlDbType.Decimal
    Public Const FieldNamefldPricingMinWeightUnit7 As String = "fldPricingMinWeightUnit7"
    Public Const FieldTypefldPricingMinWeightUnit7 As SqlDbType = SqlDbType.Decimal
    Public Const FieldNamefldPricingWeightPenalty7 As String = "fldPricingWeightPenalty7"
    Public Const FieldTypefldPricingWeightPenalty7 As SqlDbType = SqlDbType.Decimal
    Public Const FieldNamefldPricingMaxWeight7 As String = "fldPricingMaxWeight7"
    Public Const FieldTypefldPricingMaxWeight7 As SqlDbType = SqlDbType.Decimal
    ''' <summary>
    ''' The final pair closes band 7 and uses Decimal like the other fields of bands 5 to 7.
    ''' </summary>
    Public Const FieldNamefldPricingMaxWeightUnit7 As String = "fldPricingMaxWeightUnit7"
    Public Const FieldTypefldPricingMaxWeightUnit7 As SqlDbType = SqlDbType.Decimal

End Class
