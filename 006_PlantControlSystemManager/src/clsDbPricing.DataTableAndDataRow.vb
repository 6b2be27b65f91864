' Defines a strongly typed ADO.NET table and row pair for pricing records, nested inside
' clsDbPricing. clsDtPricing builds a schema of string, Decimal and Int32 columns and hands out
' clsDrPricing instances whenever the DataTable base needs a new row. It also turns each base row
' event into a typed event that carries the row already cast. Each clsDrPricing caches its owning
' table when it is built, so its properties can read and write cells through the table's column
' objects. Those properties turn DBNull in nullable columns into a StrongTypingException and come
' with Is...Null and Set...Null helpers.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text
Imports LoyaltyAppApi.LoyaltyApp
Imports System.Data.SqlTypes

Partial Friend NotInheritable Class clsDbPricing

#Region "Table..."
    Partial Friend Class clsDtPricing
        Inherits System.Data.TypedTableBase(Of clsDrPricing)

        ''' <summary>
        ''' Rebinds each column field to the column of the same name already in the Columns
        ''' collection, for an instance whose schema exists without InitClass having run on it.
        ''' Lookup is by name, so the order here need not match the order in which InitClass adds
        ''' columns. A name the collection lacks leaves that field Nothing, since the string indexer
        ''' of DataColumnCollection returns Nothing rather than throwing. The 62 fields bound here
        ''' are the same 62 that InitClass creates.
        ''' </summary>
        Friend Sub InitVars()
            m_dcfldPricingCode = MyBase.Columns(FieldNamefldPricingCode)
            m_dcfldPricingName = MyBase.Columns(FieldNamefldPricingName)
            m_dcfldPricingMinWeight = MyBase.Columns(FieldNamefldPricingMinWeight)
            m_dcfldPricingMaxWeightUnit = MyBase.Columns(FieldNamefldPricingMaxWeightUnit)
            m_dcfldPricingMinFat = MyBase.Columns(FieldNamefldPricingMinFat)
            m_dcfldPricingMinFatPenalty = MyBase.Columns(FieldNamefldPricingMinFatPenalty)
            m_dcfldPricingMinWeightUnit = MyBase.Columns(FieldNamefldPricingMinWeightUnit)
            m_dcfldPricingMSAPenalty = MyBase.Columns(FieldNamefldPricingMSAPenalty)
            m_dcfldPricingDentureThreshold = MyBase.Columns(FieldNamefldPricingDentureThreshold)
            m_dcfldPricingDentureThersholdPenalty = MyBase.Columns(FieldNamefldPricingDentureThersholdPenalty)

            m_dcfldPricingDentureThresholdUnit = MyBase.Columns(FieldNamefldPricingDentureThresholdUnit)
            m_dcfldPricingDentureLevel1 = MyBase.Columns(FieldNamefldPricingDentureLevel1)
            m_dcfldPricingDentureLevel1Penalty = MyBase.Columns(FieldNamefldPricingDentureLevel1Penalty)
            m_dcfldPricingDentureLevel2 = MyBase.Columns(FieldNamefldPricingDentureLevel2)
            m_dcfldPricingDentureLevel2Penalty = MyBase.Columns(FieldNamefldPricingDentureLevel2Penalty)

            m_dcfldPricingMinWeight2 = MyBase.Columns(FieldNamefldPricingMinWeight2)
            m_dcfldPricingMaxWeight2 = MyBase.Columns(FieldNamefldPricingMaxWeight2)
            m_dcfldPricingMinWeightUnit2 = MyBase.Columns(FieldNamefldPricingMinWeightUnit2)
            m_dcfldPricingMaxWeightUnit2 = MyBase.Columns(FieldNamefldPricingMaxWeightUnit2)
            m_dcfldPricingFat1Min = MyBase.Columns(FieldNamefldPricingFat1Min)
            m_dcfldPricingFat1Penalty = MyBase.Columns(FieldNamefldPricingFat1Penalty)
            m_dcfldPricingFat2Penalty = MyBase.Columns(FieldNamefldPricingFat2Penalty)
            m_dcfldPricingFat1Max = MyBase.Columns(FieldNamefldPricingFat1Max)
            m_dcfldPricingFat2Max = MyBase.Columns(FieldNamefldPricingFat2Max)
            m_dcfldPricingFat2Min = MyBase.Columns(FieldNamefldPricingFat2Min)
            m_dcfldPricingFat3Min = MyBase.Columns(FieldNamefldPricingFat3Min)
            m_dcfldPricingFat3Max = MyBase.Columns(FieldNamefldPricingFat3Max)
            m_dcfldPricingFat3Penalty = MyBase.Columns(FieldNamefldPricingFat3Penalty)
            m_dcfldPricingFat4Min = MyBase.Columns(FieldNamefldPricingFat4Min)
            m_dcfldPricingFat4Max = MyBase.Columns(FieldNamefldPricingFat4Max)
            m_dcfldPricingFat4Penalty = MyBase.Columns(FieldNamefldPricingFat4Penalty)
            m_dcfldPricingFat5Min = MyBase.Columns(FieldNamefldPricingFat5Min)
            m_dcfldPricingFat5Max = MyBase.Columns(FieldNamefldPricingFat5Max)
            m_dcfldPricingFat5Penalty = MyBase.Columns(FieldNamefldPricingFat5Penalty)
            ' fldPricingMaxWeight is bound here, well after fldPricingMinWeight, mirroring where
            ' InitClass adds it; by-name lookup makes the position irrelevant in this method.
            m_dcfldPricingMaxWeight = MyBase.Columns(FieldNamefldPricingMaxWeight)
            m_dcfldPricingMinWeight3 = MyBase.Columns(FieldNamefldPricingMinWeight3)
            m_dcfldPricingMinWeightUnit3 = MyBase.Columns(FieldNamefldPricingMinWeightUnit3)
            m_dcfldPricingMaxWeight3 = MyBase.Columns(FieldNamefldPricingMaxWeight3)
            m_dcfldPricingMaxWeightUnit3 = MyBase.Columns(FieldNamefldPricingMaxWeightUnit3)
            m_dcfldPricingMinWeight4 = MyBase.Columns(FieldNamefldPricingMinWeight4)
            m_dcfldPricingMinWeightUnit4 = MyBase.Columns(FieldNamefldPricingMinWeightUnit4)
            m_dcfldPricingMaxWeightUnit4 = MyBase.Columns(FieldNamefldPricingMaxWeightUnit4)
            m_dcfldPricingMaxWeight4 = MyBase.Columns(FieldNamefldPricingMaxWeight4)
            m_dcfldPricingWeightPenalty = MyBase.Columns(FieldNamefldPricingWeightPenalty)
            m_dcfldPricingWeightPenalty2 = MyBase.Columns(FieldNamefldPricingWeightPenalty2)
            m_dcfldPricingWeightPenalty3 = MyBase.Columns(FieldNamefldPricingWeightPenalty3)
            m_dcfldPricingWeightPenalty4 = MyBase.Columns(FieldNamefldPricingWeightPenalty4)

            ' Bands 5 to 7 each bind five fields: minimum weight, its unit, penalty, maximum
            ' weight and its unit.
            m_dcfldPricingMinWeight5 = MyBase.Columns(FieldNamefldPricingMinWeight5)
            m_dcfldPricingMinWeightUnit5 = MyBase.Columns(FieldNamefldPricingMinWeightUnit5)
            m_dcfldPricingWeightPenalty5 = MyBase.Columns(FieldNamefldPricingWeightPenalty5)
            m_dcfldPricingMaxWeight5 = MyBase.Columns(FieldNamefldPricingMaxWeight5)
            m_dcfldPricingMaxWeightUnit5 = MyBase.Columns(FieldNamefldPricingMaxWeightUnit5)
            m_dcfldPricingMinWeight6 = MyBase.Columns(FieldNamefldPricingMinWeight6)
            m_dcfldPricingMinWeightUnit6 = MyBase.Columns(FieldNamefldPricingMinWeightUnit6)
            m_dcfldPricingWeightPenalty6 = MyBase.Columns(FieldNamefldPricingWeightPenalty6)
            m_dcfldPricingMaxWeight6 = MyBase.Columns(FieldNamefldPricingMaxWeight6)
            m_dcfldPricingMaxWeightUnit6 = MyBase.Columns(FieldNamefldPricingMaxWeightUnit6)

            m_dcfldPricingMinWeight7 = MyBase.Columns(FieldNamefldPricingMinWeight7)
            m_dcfldPricingMinWeightUnit7 = MyBase.Columns(FieldNamefldPricingMinWeightUnit7)
            m_dcfldPricingWeightPenalty7 = MyBase.Columns(FieldNamefldPricingWeightPenalty7)
            m_dcfldPricingMaxWeight7 = MyBase.Columns(FieldNamefldPricingMaxWeight7)
            m_dcfldPricingMaxWeightUnit7 = MyBase.Columns(FieldNamefldPricingMaxWeightUnit7)

        End Sub

        ''' <summary>
        ''' Creates every column in turn, sets its type and whether DBNull is allowed, and adds it
        ''' to the collection, so the order of the Columns.Add calls fixes each column's ordinal.
        ''' For example, fldPricingCode is 0, fldPricingName 1, fldPricingMinWeight 2 and
        ''' fldPricingMSAPenalty 7, while fldPricingMaxWeight, added after the fat bands, lands at
        ''' 34 of 0 to 61. Code that reads cells by index, or fills an ItemArray by position,
        ''' depends on this order. MappingType.Element makes each column an XML element when the
        ''' table is written as XML.
        ''' </summary>
        Private Sub InitClass()
            ' The code and name columns disallow DBNull and no default value is set, so a row
            ' added to the table without both filled is rejected with a NoNullAllowedException.
            m_dcfldPricingCode = New DataColumn(FieldNamefldPricingCode, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingCode.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPricingCode)
            m_dcfldPricingName = New DataColumn(FieldNamefldPricingName, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingName.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPricingName)
            ' Weight limits are nullable Decimal, so a band can be left unset; reading an unset
            ' one through its row property throws rather than returning zero.
            m_dcfldPricingMinWeight = New DataColumn(FieldNamefldPricingMinWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMinWeight.AllowDBNull = True

            MyBase.Columns.Add(m_dcfldPricingMinWeight)
            m_dcfldPricingMaxWeightUnit = New DataColumn(FieldNamefldPricingMaxWeightUnit, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMaxWeightUnit.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMaxWeightUnit)
            ' Fat thresholds are whole numbers (Int32), while every penalty column is Decimal.
            m_dcfldPricingMinFat = New DataColumn(FieldNamefldPricingMinFat, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMinFat.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMinFat)
            m_dcfldPricingMinFatPenalty = New DataColumn(FieldNamefldPricingMinFatPenalty, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMinFatPenalty.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMinFatPenalty)
            m_dcfldPricingMinWeightUnit = New DataColumn(FieldNamefldPricingMinWeightUnit, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMinWeightUnit.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMinWeightUnit)
            ' From here through fldPricingDentureLevel2Penalty the columns disallow DBNull.
            ' Together with code and name, that makes ten columns that must hold values before a
            ' row can be added, while the other 52 may stay DBNull.
            m_dcfldPricingMSAPenalty = New DataColumn(FieldNamefldPricingMSAPenalty, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMSAPenalty.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPricingMSAPenalty)
            m_dcfldPricingDentureThreshold = New DataColumn(FieldNamefldPricingDentureThreshold, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingDentureThreshold.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPricingDentureThreshold)
            m_dcfldPricingDentureThersholdPenalty = New DataColumn(FieldNamefldPricingDentureThersholdPenalty, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingDentureThersholdPenalty.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPricingDentureThersholdPenalty)

            ' The denture unit and the two denture levels are Int32, whereas
            ' fldPricingDentureThreshold and all the denture penalties are Decimal.
            m_dcfldPricingDentureThresholdUnit = New DataColumn(FieldNamefldPricingDentureThresholdUnit, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingDentureThresholdUnit.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPricingDentureThresholdUnit)
            m_dcfldPricingDentureLevel1 = New DataColumn(FieldNamefldPricingDentureLevel1, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingDentureLevel1.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPricingDentureLevel1)
            m_dcfldPricingDentureLevel1Penalty = New DataColumn(FieldNamefldPricingDentureLevel1Penalty, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingDentureLevel1Penalty.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPricingDentureLevel1Penalty)
            m_dcfldPricingDentureLevel2 = New DataColumn(FieldNamefldPricingDentureLevel2, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingDentureLevel2.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPricingDentureLevel2)
            m_dcfldPricingDentureLevel2Penalty = New DataColumn(FieldNamefldPricingDentureLevel2Penalty, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingDentureLevel2Penalty.AllowDBNull = False
            MyBase.Columns.Add(m_dcfldPricingDentureLevel2Penalty)


            ' Second weight band: minimum, maximum and both unit columns, all nullable Decimal
            ' like the first band.
            m_dcfldPricingMinWeight2 = New DataColumn(FieldNamefldPricingMinWeight2, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMinWeight2.AllowDBNull = True

            MyBase.Columns.Add(m_dcfldPricingMinWeight2)
            m_dcfldPricingMaxWeight2 = New DataColumn(FieldNamefldPricingMaxWeight2, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMaxWeight2.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMaxWeight2)

            m_dcfldPricingMinWeightUnit2 = New DataColumn(FieldNamefldPricingMinWeightUnit2, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMinWeightUnit2.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMinWeightUnit2)
            m_dcfldPricingMaxWeightUnit2 = New DataColumn(FieldNamefldPricingMaxWeightUnit2, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMaxWeightUnit2.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMaxWeightUnit2)
            ' Five fat bands follow, each a nullable Int32 minimum and maximum with a nullable
            ' Decimal penalty. They are added out of band order (Fat2Penalty before Fat1Max),
            ' which shifts ordinals but not lookup by name.
            m_dcfldPricingFat1Min = New DataColumn(FieldNamefldPricingFat1Min, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingFat1Min.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingFat1Min)
            m_dcfldPricingFat1Penalty = New DataColumn(FieldNamefldPricingFat1Penalty, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingFat1Penalty.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingFat1Penalty)
            m_dcfldPricingFat2Penalty = New DataColumn(FieldNamefldPricingFat2Penalty, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingFat2Penalty.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingFat2Penalty)
            m_dcfldPricingFat1Max = New DataColumn(FieldNamefldPricingFat1Max, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingFat1Max.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingFat1Max)
            m_dcfldPricingFat2Max = New DataColumn(FieldNamefldPricingFat2Max, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingFat2Max.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingFat2Max)
            m_dcfldPricingFat2Min = New DataColumn(FieldNamefldPricingFat2Min, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingFat2Min.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingFat2Min)
            m_dcfldPricingFat3Min = New DataColumn(FieldNamefldPricingFat3Min, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingFat3Min.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingFat3Min)
            m_dcfldPricingFat3Max = New DataColumn(FieldNamefldPricingFat3Max, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingFat3Max.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingFat3Max)
            m_dcfldPricingFat3Penalty = New DataColumn(FieldNamefldPricingFat3Penalty, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingFat3Penalty.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingFat3Penalty)
            m_dcfldPricingFat4Min = New DataColumn(FieldNamefldPricingFat4Min, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingFat4Min.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingFat4Min)
            m_dcfldPricingFat4Max = New DataColumn(FieldNamefldPricingFat4Max, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingFat4Max.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingFat4Max)
            m_dcfldPricingFat4Penalty = New DataColumn(FieldNamefldPricingFat4Penalty, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingFat4Penalty.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingFat4Penalty)
            m_dcfldPricingFat5Min = New DataColumn(FieldNamefldPricingFat5Min, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingFat5Min.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingFat5Min)
            m_dcfldPricingFat5Max = New DataColumn(FieldNamefldPricingFat5Max, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingFat5Max.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingFat5Max)
            m_dcfldPricingFat5Penalty = New DataColumn(FieldNamefldPricingFat5Penalty, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingFat5Penalty.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingFat5Penalty)
            ' fldPricingMaxWeight is added only after the fat bands, so it does not sit next to
            ' fldPricingMinWeight in column order.
            m_dcfldPricingMaxWeight = New DataColumn(FieldNamefldPricingMaxWeight, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMaxWeight.AllowDBNull = True

            MyBase.Columns.Add(m_dcfldPricingMaxWeight)

            ' Bands 3 and 4 repeat the nullable Decimal layout of minimum, maximum and their
            ' units.
            m_dcfldPricingMinWeight3 = New DataColumn(FieldNamefldPricingMinWeight3, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMinWeight3.AllowDBNull = True

            MyBase.Columns.Add(m_dcfldPricingMinWeight3)
            m_dcfldPricingMinWeightUnit3 = New DataColumn(FieldNamefldPricingMinWeightUnit3, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMinWeightUnit3.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMinWeightUnit3)
            m_dcfldPricingMaxWeight3 = New DataColumn(FieldNamefldPricingMaxWeight3, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMaxWeight3.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMaxWeight3)

            m_dcfldPricingMaxWeightUnit3 = New DataColumn(FieldNamefldPricingMaxWeightUnit3, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMaxWeightUnit3.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMaxWeightUnit3)
            m_dcfldPricingMinWeight4 = New DataColumn(FieldNamefldPricingMinWeight4, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMinWeight4.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMinWeight4)
            m_dcfldPricingMinWeightUnit4 = New DataColumn(FieldNamefldPricingMinWeightUnit4, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMinWeightUnit4.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMinWeightUnit4)
            m_dcfldPricingMaxWeightUnit4 = New DataColumn(FieldNamefldPricingMaxWeightUnit4, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMaxWeightUnit4.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMaxWeightUnit4)
            m_dcfldPricingMaxWeight4 = New DataColumn(FieldNamefldPricingMaxWeight4, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMaxWeight4.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMaxWeight4)
            ' The penalties for weight bands 1 to 4 are separate columns added together here,
            ' whereas bands 5 to 7 carry their penalty column inside their own group.
            m_dcfldPricingWeightPenalty = New DataColumn(FieldNamefldPricingWeightPenalty, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingWeightPenalty.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingWeightPenalty)
            m_dcfldPricingWeightPenalty2 = New DataColumn(FieldNamefldPricingWeightPenalty2, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingWeightPenalty2.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingWeightPenalty2)
            m_dcfldPricingWeightPenalty3 = New DataColumn(FieldNamefldPricingWeightPenalty3, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingWeightPenalty3.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingWeightPenalty3)
            m_dcfldPricingWeightPenalty4 = New DataColumn(FieldNamefldPricingWeightPenalty4, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingWeightPenalty4.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingWeightPenalty4)

            m_dcfldPricingMinWeight5 = New DataColumn(FieldNamefldPricingMinWeight5, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMinWeight5.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMinWeight5)
            m_dcfldPricingMinWeightUnit5 = New DataColumn(FieldNamefldPricingMinWeightUnit5, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMinWeightUnit5.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMinWeightUnit5)
            m_dcfldPricingWeightPenalty5 = New DataColumn(FieldNamefldPricingWeightPenalty5, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingWeightPenalty5.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingWeightPenalty5)
            m_dcfldPricingMaxWeight5 = New DataColumn(FieldNamefldPricingMaxWeight5, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMaxWeight5.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMaxWeight5)
            m_dcfldPricingMaxWeightUnit5 = New DataColumn(FieldNamefldPricingMaxWeightUnit5, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMaxWeightUnit5.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMaxWeightUnit5)
            m_dcfldPricingMinWeight6 = New DataColumn(FieldNamefldPricingMinWeight6, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMinWeight6.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMinWeight6)
            m_dcfldPricingMinWeightUnit6 = New DataColumn(FieldNamefldPricingMinWeightUnit6, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMinWeightUnit6.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMinWeightUnit6)
            m_dcfldPricingWeightPenalty6 = New DataColumn(FieldNamefldPricingWeightPenalty6, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingWeightPenalty6.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingWeightPenalty6)
            m_dcfldPricingMaxWeight6 = New DataColumn(FieldNamefldPricingMaxWeight6, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMaxWeight6.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMaxWeight6)
            m_dcfldPricingMaxWeightUnit6 = New DataColumn(FieldNamefldPricingMaxWeightUnit6, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMaxWeightUnit6.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMaxWeightUnit6)

            ' Band 7 ends the schema. A column added after it also needs a matching binding by
            ' name in InitVars, or instances set up through InitVars will have that field Nothing.
            m_dcfldPricingMinWeight7 = New DataColumn(FieldNamefldPricingMinWeight7, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMinWeight7.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMinWeight7)

            m_dcfldPricingMinWeightUnit7 = New DataColumn(FieldNamefldPricingMinWeightUnit7, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMinWeightUnit7.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMinWeightUnit7)

            m_dcfldPricingWeightPenalty7 = New DataColumn(FieldNamefldPricingWeightPenalty7, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingWeightPenalty7.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingWeightPenalty7)

            m_dcfldPricingMaxWeight7 = New DataColumn(FieldNamefldPricingMaxWeight7, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMaxWeight7.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMaxWeight7)

            m_dcfldPricingMaxWeightUnit7 = New DataColumn(FieldNamefldPricingMaxWeightUnit7, GetType(System.Decimal), Nothing, System.Data.MappingType.Element)
            m_dcfldPricingMaxWeightUnit7.AllowDBNull = True
            MyBase.Columns.Add(m_dcfldPricingMaxWeightUnit7)

        End Sub

        ''' <summary>
        ''' NewRow goes through NewRowFromBuilder, which builds a clsDrPricing, so the CType
        ''' succeeds. The row is detached until added to Rows, and at that point its ten
        ''' non-nullable columns still hold DBNull.
        ''' </summary>
        Public Function NewPricingRow() As clsDrPricing
            Return CType(Me.NewRow, clsDrPricing)
        End Function

        ''' <summary>
        ''' DataTable calls this for the rows it creates, including those from NewRow and from
        ''' loading data. That is what makes each row in this table a clsDrPricing and lets the
        ''' event overrides cast e.Row.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrPricing(builder)
        End Function

        ''' <summary>
        ''' Reports the same row type that NewRowFromBuilder produces, so the DataTable base knows
        ''' which row type it holds when it creates row arrays.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrPricing)
        End Function

        ''' <summary>
        ''' The base handler runs first, so plain RowChanged subscribers hear of the change before
        ''' typed ones. The Nothing test on the event's backing delegate skips building the event
        ''' args when nobody listens. e.Action tells handlers whether the row was added, changed,
        ''' committed or rolled back.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (PricingRowChangedEvent) Is Nothing) Then
                RaiseEvent PricingRowChanged(Me, New clsDtPricingRowChangeEventArgs(CType(e.Row, clsDrPricing), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before a change is applied, after the base RowChanging event, with the row
        ''' already cast to clsDrPricing.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (PricingRowChangingEvent) Is Nothing) Then
                RaiseEvent PricingRowChanging(Me, New clsDtPricingRowChangeEventArgs(CType(e.Row, clsDrPricing), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after the row is marked Deleted, so its current values can no longer be read
        ''' through the typed properties in a handler.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (PricingRowDeletedEvent) Is Nothing) Then
                RaiseEvent PricingRowDeleted(Me, New clsDtPricingRowChangeEventArgs(CType(e.Row, clsDrPricing), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the deletion takes effect, while the row's values are still readable.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (PricingRowDeletingEvent) Is Nothing) Then
                RaiseEvent PricingRowDeleting(Me, New clsDtPricingRowChangeEventArgs(CType(e.Row, clsDrPricing), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove takes the row out of the table outright instead of leaving it marked
        ''' Deleted, so no deletion is left for a data adapter to send to the database.
        ''' </summary>
        Public Sub RemovePricingRow(ByVal row As clsDrPricing)
            Me.Rows.Remove(row)
        End Sub

        ''' <summary>
        ''' Handler signature for the typed PricingRow events; the args carry the clsDrPricing and
        ''' the DataRowAction of the change.
        ''' </summary>
        Public Delegate Sub PricingRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPricingRowChangeEventArgs)

    End Class
#End Region

#Region "DataRow..."

    Partial Friend Class clsDrPricing
        Inherits DataRow

        ''' <summary>
        ''' Owning table, cast once in the constructor so each property can reach the column objects
        ''' without casting Me.Table on every access.
        ''' </summary>
        Private m_dtPricing As clsDtPricing

        ''' <summary>
        ''' Rows are built through this constructor from NewRowFromBuilder, when Me.Table has
        ''' already been set from the builder, so the cast to clsDtPricing succeeds.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtPricing = CType(Me.Table, clsDtPricing)
        End Sub

        Public Property fldPricingCode() As String
            Get
                ' No DBNull check wraps this read. The column disallows DBNull, so any row already
                ' in the table holds a string here.
                Return CStr(Me(Me.m_dtPricing.fldPricingCodeColumn))
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtPricing.fldPricingCodeColumn) = value
            End Set
        End Property
        Public Property fldPricingName() As String
            Get
                ' Same rule as the code column: it is non-nullable and read with CStr directly.
                Return CStr(Me(Me.m_dtPricing.fldPricingNameColumn))
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtPricing.fldPricingNameColumn) = value
            End Set
        End Property
        Public Property fldPricingMinWeight() As Decimal
            Get
                ' CDec on DBNull throws InvalidCastException, which is rethrown as a
                ' StrongTypingException with the original kept as its inner exception, so callers
                ' should check IsfldPricingMinWeightNull first. For example, a new row reports
                ' null and this getter throws; after fldPricingMinWeight = 12.5D the check returns
                ' False and the getter returns 12.5.
                Try
                    Return CDec(Me(Me.m_dtPricing.fldPricingMinWeightColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMinWeight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                ' The setter takes a Decimal, so it cannot clear the value;
                ' SetfldPricingMinWeightNull does that.
                Me(Me.m_dtPricing.fldPricingMinWeightColumn) = value
            End Set
        End Property
        ''' <summary>
        ''' True both for a cell never set, since a new row starts with DBNull, and after
        ''' SetfldPricingMinWeightNull.
        ''' </summary>
        Public Function IsfldPricingMinWeightNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMinWeightColumn)
        End Function
        Public Sub SetfldPricingMinWeightNull()
            ' Convert.DBNull is DBNull.Value, the marker that IsNull tests for.
            Me(Me.m_dtPricing.fldPricingMinWeightColumn) = System.Convert.DBNull
        End Sub
        Public Property fldPricingMaxWeightUnit() As Decimal
            Get
                ' Same DBNull-to-StrongTypingException translation as fldPricingMinWeight, applied
                ' to the nullable maximum weight unit column.
                Try
                    Return CDec(Me(Me.m_dtPricing.fldPricingMaxWeightUnitColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'fldPricingMaxWeightUnit' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Decimal)
                Me(Me.m_dtPricing.fldPricingMaxWeightUnitColumn) = value
            End Set
        End Property
        ''' <summary>
        ''' Pair to check before reading fldPricingMaxWeightUnit, whose getter throws on DBNull.
        ''' </summary>
        Public Function IsfldPricingMaxWeightUnitNull() As Boolean
            Return Me.IsNull(Me.m_dtPricing.fldPricingMaxWeightUnitColumn)
        End Function


    End Class

#End Region

End Class
