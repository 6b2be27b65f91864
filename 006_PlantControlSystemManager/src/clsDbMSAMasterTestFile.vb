' Holds 183 pairs of public constants. Each pair matches a column name string with the SqlDbType
' declared for that column, which is the form ADO.NET parameters take. A caller reads FieldNameX
' for the text of a column or parameter and FieldTypeX for the type to declare, so the two halves
' of a pair belong together. Only two types occur: Float, which ADO.NET carries as a Double, and
' NVarChar, which it carries as a String. The class has no state or methods, so its constants can
' be read from anywhere in the assembly in any order, and NotInheritable keeps it from being
' extended.
Partial Friend NotInheritable Class clsDbMSAMasterTestFile

    ''' <summary>
    ''' The value of each FieldName constant equals the identifier text after the FieldName prefix,
    ''' so this one reads "EQSREF". Keep that match when adding or renaming a pair, because nothing
    ''' in the class checks it and a mismatch compiles without complaint.
    ''' </summary>
    Public Const FieldNameEQSREF As String = "EQSREF"
    ''' <summary>
    ''' Float is SQL Server's 8-byte floating type, so values bound with this type pass through a
    ''' Double. An integral value such as 1234567 survives exactly, but above 2^53
    ''' (9,007,199,254,740,992) not every integer can be represented, so neighbouring large values
    ''' can collapse into one.
    ''' </summary>
    Public Const FieldTypeEQSREF As SqlDbType = SqlDbType.Float

    Public Const FieldNamePlant As String = "Plant"
    Public Const FieldTypePlant As SqlDbType = SqlDbType.Float

    ''' <summary>
    ''' Killdate, GradeDate and the two scan-time columns are all declared Float, not a date or time
    ''' type. A value bound with these types must already be a number, and the caller has to produce
    ''' that numeric form itself before binding.
    ''' </summary>
    Public Const FieldNameKilldate As String = "Killdate"
    Public Const FieldTypeKilldate As SqlDbType = SqlDbType.Float

    ''' <summary>
    ''' Identifier-like columns such as EQSREF, Plant, BodyNo, Producer and Lot are Float. Leading
    ''' zeros therefore do not survive: "00123" goes in as 123 and comes back as 123.
    ''' </summary>
    Public Const FieldNameBodyNo As String = "BodyNo"
    Public Const FieldTypeBodyNo As SqlDbType = SqlDbType.Float

    Public Const FieldNameProducer As String = "Producer"
    Public Const FieldTypeProducer As SqlDbType = SqlDbType.Float

    Public Const FieldNameStratCode As String = "StratCode"
    Public Const FieldTypeStratCode As SqlDbType = SqlDbType.Float

    ''' <summary>
    ''' NVarChar takes Unicode text. When a parameter gets this type without an explicit Size,
    ''' SqlClient sizes it from the value, so a three-character group code such as "ABC" is sent as
    ''' nvarchar(3).
    ''' </summary>
    Public Const FieldNameBoningGroup As String = "BoningGroup"
    Public Const FieldTypeBoningGroup As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameDaysAge As String = "DaysAge"
    Public Const FieldTypeDaysAge As SqlDbType = SqlDbType.Float

    Public Const FieldNameGrader As String = "Grader"
    Public Const FieldTypeGrader As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameGradeDate As String = "GradeDate"
    Public Const FieldTypeGradeDate As SqlDbType = SqlDbType.Float

    Public Const FieldNameLeftSideScanTime As String = "LeftSideScanTime"
    Public Const FieldTypeLeftSideScanTime As SqlDbType = SqlDbType.Float

    Public Const FieldNameRightSideScanTime As String = "RightSideScanTime"
    Public Const FieldTypeRightSideScanTime As SqlDbType = SqlDbType.Float

    ''' <summary>
    ''' From here the text-typed columns are interleaved with Float ones in no grouped order. Take
    ''' each column's type from its matching FieldType constant rather than inferring it from its
    ''' neighbours; for example, MC is NVarChar while FC right after it is Float.
    ''' </summary>
    Public Const FieldNameHang As String = "Hang"
    Public Const FieldTypeHang As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameHGP As String = "HGP"
    Public Const FieldTypeHGP As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameSex As String = "Sex"
    Public Const FieldTypeSex As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameDent As String = "Dent"
    Public Const FieldTypeDent As SqlDbType = SqlDbType.Float

    Public Const FieldNameLeftSideHSCW As String = "LeftSideHSCW"
    Public Const FieldTypeLeftSideHSCW As SqlDbType = SqlDbType.Float

    Public Const FieldNameRightSideHSCW As String = "RightSideHSCW"
    Public Const FieldTypeRightSideHSCW As SqlDbType = SqlDbType.Float

    ''' <summary>
    ''' HSCW is a column of its own beside LeftSideHSCW and RightSideHSCW. Nothing here derives it
    ''' from the two sides, so code that writes the sides must also write this value if the three
    ''' are to agree.
    ''' </summary>
    Public Const FieldNameHSCW As String = "HSCW"
    Public Const FieldTypeHSCW As SqlDbType = SqlDbType.Float

    Public Const FieldNameBrand As String = "Brand"
    Public Const FieldTypeBrand As SqlDbType = SqlDbType.Float

    Public Const FieldNameDest As String = "Dest"
    Public Const FieldTypeDest As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameVersionNo As String = "VersionNo"
    Public Const FieldTypeVersionNo As SqlDbType = SqlDbType.Float

    Public Const FieldNameP8 As String = "P8"
    Public Const FieldTypeP8 As SqlDbType = SqlDbType.Float

    Public Const FieldNameLot As String = "Lot"
    Public Const FieldTypeLot As SqlDbType = SqlDbType.Float

    Public Const FieldNameTBC As String = "TBC"
    Public Const FieldTypeTBC As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' The Cold columns (HumpCold, OSSCold, RFTCold) are Float, while their Hot counterparts near
    ''' the end are NVarChar. Copying between them needs a conversion: a Cold value of 12.5 is bound
    ''' as the Double 12.5, and the Hot one as the string "12.5".
    ''' </summary>
    Public Const FieldNameHumpCold As String = "HumpCold"
    Public Const FieldTypeHumpCold As SqlDbType = SqlDbType.Float

    Public Const FieldNameEMA As String = "EMA"
    Public Const FieldTypeEMA As SqlDbType = SqlDbType.Float

    Public Const FieldNameOSSCold As String = "OSSCold"
    Public Const FieldTypeOSSCold As SqlDbType = SqlDbType.Float

    Public Const FieldNameAUSMB As String = "AUSMB"
    Public Const FieldTypeAUSMB As SqlDbType = SqlDbType.Float

    Public Const FieldNameMSAMB As String = "MSAMB"
    Public Const FieldTypeMSAMB As SqlDbType = SqlDbType.Float

    Public Const FieldNameMC As String = "MC"
    Public Const FieldTypeMC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameFC As String = "FC"
    Public Const FieldTypeFC As SqlDbType = SqlDbType.Float

    Public Const FieldNameRFTCold As String = "RFTCold"
    Public Const FieldTypeRFTCold As SqlDbType = SqlDbType.Float

    ''' <summary>
    ''' A Float holds a reading like 5.7 only approximately in binary. An equality filter such as PH
    ''' = 5.7 matches only when both sides came from the same Double, while range comparisons are
    ''' not affected by that rounding.
    ''' </summary>
    Public Const FieldNamePH As String = "PH"
    Public Const FieldTypePH As SqlDbType = SqlDbType.Float

    ''' <summary>
    ''' The constant keeps the mixed case "LoinTEMP". Whether SQL Server matches other casings
    ''' depends on the database collation, so copying the string exactly is the only form sure to
    ''' match.
    ''' </summary>
    Public Const FieldNameLoinTEMP As String = "LoinTEMP"
    Public Const FieldTypeLoinTEMP As SqlDbType = SqlDbType.Float

    Public Const FieldNameMFV As String = "MFV"
    Public Const FieldTypeMFV As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRinse As String = "Rinse"
    Public Const FieldTypeRinse As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameSaleYard As String = "SaleYard"
    Public Const FieldTypeSaleYard As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' RIB is a single Float column, separate from the text-typed RIB041SFR further down. Sharing a
    ''' prefix does not mean sharing a type.
    ''' </summary>
    Public Const FieldNameRIB As String = "RIB"
    Public Const FieldTypeRIB As SqlDbType = SqlDbType.Float

    ''' <summary>
    ''' GradeCode is the last Float pair; every constant after it is NVarChar.
    ''' </summary>
    Public Const FieldNameGradeCode As String = "GradeCode"
    Public Const FieldTypeGradeCode As SqlDbType = SqlDbType.Float

    ''' <summary>
    ''' From here most names are a three-letter code, a three-digit number and a suffix (GRL, RST,
    ''' SFR, TSL, SC or CN). Each suffix lists its own subset of codes, so a code present under one
    ''' suffix need not exist under another. For example, CTR085RST exists but there is no
    ''' CTR085GRL.
    ''' </summary>
    Public Const FieldNameSPN081GRL As String = "SPN081GRL"
    Public Const FieldTypeSPN081GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTDR062GRL As String = "TDR062GRL"
    Public Const FieldTypeTDR062GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCUB045GRL As String = "CUB045GRL"
    Public Const FieldTypeCUB045GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameSTA045GRL As String = "STA045GRL"
    Public Const FieldTypeSTA045GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameSTP045GRL As String = "STP045GRL"
    Public Const FieldTypeSTP045GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameOYS036GRL As String = "OYS036GRL"
    Public Const FieldTypeOYS036GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameBLD096GRL As String = "BLD096GRL"
    Public Const FieldTypeBLD096GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP131GRL As String = "RMP131GRL"
    Public Const FieldTypeRMP131GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP231GRL As String = "RMP231GRL"
    Public Const FieldTypeRMP231GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameKNU066GRL As String = "KNU066GRL"
    Public Const FieldTypeKNU066GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameKNU099GRL As String = "KNU099GRL"
    Public Const FieldTypeKNU099GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameEYE075GRL As String = "EYE075GRL"
    Public Const FieldTypeEYE075GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTOP001GRL As String = "TOP001GRL"
    Public Const FieldTypeTOP001GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTOP033GRL As String = "TOP033GRL"
    Public Const FieldTypeTOP033GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTOP073GRL As String = "TOP073GRL"
    Public Const FieldTypeTOP073GRL As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' The RST entries start here. Some RST constants, namely RMP087RST, CHK074RST and RMP005RST,
    ''' are declared near the end of the class rather than in this run, so look them up by name, not
    ''' by position.
    ''' </summary>
    Public Const FieldNameSPN081RST As String = "SPN081RST"
    Public Const FieldTypeSPN081RST As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTDR062RST As String = "TDR062RST"
    Public Const FieldTypeTDR062RST As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCUB045RST As String = "CUB045RST"
    Public Const FieldTypeCUB045RST As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameSTA045RST As String = "STA045RST"
    Public Const FieldTypeSTA045RST As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameSTP045RST As String = "STP045RST"
    Public Const FieldTypeSTP045RST As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameOYS036RST As String = "OYS036RST"
    Public Const FieldTypeOYS036RST As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameBLD096RST As String = "BLD096RST"
    Public Const FieldTypeBLD096RST As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCTR085RST As String = "CTR085RST"
    Public Const FieldTypeCTR085RST As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP131RST As String = "RMP131RST"
    Public Const FieldTypeRMP131RST As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP231RST As String = "RMP231RST"
    Public Const FieldTypeRMP231RST As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameKNU066RST As String = "KNU066RST"
    Public Const FieldTypeKNU066RST As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameKNU099RST As String = "KNU099RST"
    Public Const FieldTypeKNU099RST As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameOUT005RST As String = "OUT005RST"
    Public Const FieldTypeOUT005RST As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameEYE075RST As String = "EYE075RST"
    Public Const FieldTypeEYE075RST As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTOP073RST As String = "TOP073RST"
    Public Const FieldTypeTOP073RST As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK078RST As String = "CHK078RST"
    Public Const FieldTypeCHK078RST As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' The SFR run holds near-twins that differ by one digit, such as BLD095SFR and BLD096SFR, or
    ''' KNU098SFR, KNU099SFR and KNU100SFR. A mistyped digit still names a valid constant, so the
    ''' compiler cannot catch it.
    ''' </summary>
    Public Const FieldNameSPN081SFR As String = "SPN081SFR"
    Public Const FieldTypeSPN081SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTDR034SFR As String = "TDR034SFR"
    Public Const FieldTypeTDR034SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTDR062SFR As String = "TDR062SFR"
    Public Const FieldTypeTDR062SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCUB045SFR As String = "CUB045SFR"
    Public Const FieldTypeCUB045SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameSTA045SFR As String = "STA045SFR"
    Public Const FieldTypeSTA045SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameSTP045SFR As String = "STP045SFR"
    Public Const FieldTypeSTP045SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameOYS036SFR As String = "OYS036SFR"
    Public Const FieldTypeOYS036SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameBLD095SFR As String = "BLD095SFR"
    Public Const FieldTypeBLD095SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameBLD096SFR As String = "BLD096SFR"
    Public Const FieldTypeBLD096SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCTR085SFR As String = "CTR085SFR"
    Public Const FieldTypeCTR085SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP131SFR As String = "RMP131SFR"
    Public Const FieldTypeRMP131SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP231SFR As String = "RMP231SFR"
    Public Const FieldTypeRMP231SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP005SFR As String = "RMP005SFR"
    Public Const FieldTypeRMP005SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP032SFR As String = "RMP032SFR"
    Public Const FieldTypeRMP032SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP087SFR As String = "RMP087SFR"
    Public Const FieldTypeRMP087SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameKNU066SFR As String = "KNU066SFR"
    Public Const FieldTypeKNU066SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameKNU098SFR As String = "KNU098SFR"
    Public Const FieldTypeKNU098SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameKNU099SFR As String = "KNU099SFR"
    Public Const FieldTypeKNU099SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameKNU100SFR As String = "KNU100SFR"
    Public Const FieldTypeKNU100SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameOUT005SFR As String = "OUT005SFR"
    Public Const FieldTypeOUT005SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameOUT029SFR As String = "OUT029SFR"
    Public Const FieldTypeOUT029SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameEYE075SFR As String = "EYE075SFR"
    Public Const FieldTypeEYE075SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTOP001SFR As String = "TOP001SFR"
    Public Const FieldTypeTOP001SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTOP033SFR As String = "TOP033SFR"
    Public Const FieldTypeTOP033SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTOP073SFR As String = "TOP073SFR"
    Public Const FieldTypeTOP073SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK068SFR As String = "CHK068SFR"
    Public Const FieldTypeCHK068SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK074SFR As String = "CHK074SFR"
    Public Const FieldTypeCHK074SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK078SFR As String = "CHK078SFR"
    Public Const FieldTypeCHK078SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK081SFR As String = "CHK081SFR"
    Public Const FieldTypeCHK081SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK082SFR As String = "CHK082SFR"
    Public Const FieldTypeCHK082SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTFL051SFR As String = "TFL051SFR"
    Public Const FieldTypeTFL051SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTFL052SFR As String = "TFL052SFR"
    Public Const FieldTypeTFL052SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTFL064SFR As String = "TFL064SFR"
    Public Const FieldTypeTFL064SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRIB041SFR As String = "RIB041SFR"
    Public Const FieldTypeRIB041SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameBRI056SFR As String = "BRI056SFR"
    Public Const FieldTypeBRI056SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameBRI057SFR As String = "BRI057SFR"
    Public Const FieldTypeBRI057SFR As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameINT037SFR As String = "INT037SFR"
    Public Const FieldTypeINT037SFR As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' Seven TSL constants are declared further down rather than in this run: TDR062TSL, RMP032TSL,
    ''' RMP087TSL, CHK081TSL, CHK082TSL, TFL052TSL and TFL064TSL. A list built by scanning only this
    ''' run would miss them.
    ''' </summary>
    Public Const FieldNameSPN081TSL As String = "SPN081TSL"
    Public Const FieldTypeSPN081TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCUB045TSL As String = "CUB045TSL"
    Public Const FieldTypeCUB045TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameSTA045TSL As String = "STA045TSL"
    Public Const FieldTypeSTA045TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameSTP045TSL As String = "STP045TSL"
    Public Const FieldTypeSTP045TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameOYS036TSL As String = "OYS036TSL"
    Public Const FieldTypeOYS036TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameBLD096TSL As String = "BLD096TSL"
    Public Const FieldTypeBLD096TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCTR085TSL As String = "CTR085TSL"
    Public Const FieldTypeCTR085TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP131TSL As String = "RMP131TSL"
    Public Const FieldTypeRMP131TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP231TSL As String = "RMP231TSL"
    Public Const FieldTypeRMP231TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP005TSL As String = "RMP005TSL"
    Public Const FieldTypeRMP005TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameKNU066TSL As String = "KNU066TSL"
    Public Const FieldTypeKNU066TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameKNU098TSL As String = "KNU098TSL"
    Public Const FieldTypeKNU098TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameKNU099TSL As String = "KNU099TSL"
    Public Const FieldTypeKNU099TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameKNU100TSL As String = "KNU100TSL"
    Public Const FieldTypeKNU100TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameOUT005TSL As String = "OUT005TSL"
    Public Const FieldTypeOUT005TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameOUT029TSL As String = "OUT029TSL"
    Public Const FieldTypeOUT029TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameEYE075TSL As String = "EYE075TSL"
    Public Const FieldTypeEYE075TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTOP001TSL As String = "TOP001TSL"
    Public Const FieldTypeTOP001TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTOP033TSL As String = "TOP033TSL"
    Public Const FieldTypeTOP033TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTOP073TSL As String = "TOP073TSL"
    Public Const FieldTypeTOP073TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK068TSL As String = "CHK068TSL"
    Public Const FieldTypeCHK068TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK074TSL As String = "CHK074TSL"
    Public Const FieldTypeCHK074TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK078TSL As String = "CHK078TSL"
    Public Const FieldTypeCHK078TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameBRI056TSL As String = "BRI056TSL"
    Public Const FieldTypeBRI056TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameBRI057TSL As String = "BRI057TSL"
    Public Const FieldTypeBRI057TSL As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' SC is a two-letter suffix, so these names are one character shorter than the same code with
    ''' GRL, RST, SFR or TSL. BLD096SC has 8 characters and BLD096SFR has 9, so a fixed
    ''' three-character suffix cannot be assumed when taking names apart.
    ''' </summary>
    Public Const FieldNameBLD096SC As String = "BLD096SC"
    Public Const FieldTypeBLD096SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCTR085SC As String = "CTR085SC"
    Public Const FieldTypeCTR085SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameKNU066SC As String = "KNU066SC"
    Public Const FieldTypeKNU066SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameKNU098SC As String = "KNU098SC"
    Public Const FieldTypeKNU098SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameKNU099SC As String = "KNU099SC"
    Public Const FieldTypeKNU099SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameKNU100SC As String = "KNU100SC"
    Public Const FieldTypeKNU100SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameOUT005SC As String = "OUT005SC"
    Public Const FieldTypeOUT005SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameOUT029SC As String = "OUT029SC"
    Public Const FieldTypeOUT029SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameEYE075SC As String = "EYE075SC"
    Public Const FieldTypeEYE075SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTOP001SC As String = "TOP001SC"
    Public Const FieldTypeTOP001SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTOP033SC As String = "TOP033SC"
    Public Const FieldTypeTOP033SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTOP073SC As String = "TOP073SC"
    Public Const FieldTypeTOP073SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK078SC As String = "CHK078SC"
    Public Const FieldTypeCHK078SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTFL051SC As String = "TFL051SC"
    Public Const FieldTypeTFL051SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTFL064SC As String = "TFL064SC"
    Public Const FieldTypeTFL064SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameBRI056SC As String = "BRI056SC"
    Public Const FieldTypeBRI056SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameBRI057SC As String = "BRI057SC"
    Public Const FieldTypeBRI057SC As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' FQshinSC and HQshinSC end in SC like the names around them, but they lack the
    ''' code-plus-number form. A pattern of three letters then three digits does not match them.
    ''' </summary>
    Public Const FieldNameFQshinSC As String = "FQshinSC"
    Public Const FieldTypeFQshinSC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameHQshinSC As String = "HQshinSC"
    Public Const FieldTypeHQshinSC As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' The CN suffix has just three names: OUT005CN, EYE075CN and BRI056CN. No other code has a CN
    ''' constant to use.
    ''' </summary>
    Public Const FieldNameOUT005CN As String = "OUT005CN"
    Public Const FieldTypeOUT005CN As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameEYE075CN As String = "EYE075CN"
    Public Const FieldTypeEYE075CN As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameBRI056CN As String = "BRI056CN"
    Public Const FieldTypeBRI056CN As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' From here to the end the pairs no longer follow the suffix runs. GRL, RST, TSL and SC names
    ''' are mixed with unsuffixed ones such as NLIS, Yield, GradeMethod and the Hot columns, so
    ''' members of a suffix set can sit here instead of beside their set.
    ''' </summary>
    Public Const FieldNameTDR034GRL As String = "TDR034GRL"
    Public Const FieldTypeTDR034GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTDR063GRL As String = "TDR063GRL"
    Public Const FieldTypeTDR063GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP005GRL As String = "RMP005GRL"
    Public Const FieldTypeRMP005GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK074GRL As String = "CHK074GRL"
    Public Const FieldTypeCHK074GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK078GRL As String = "CHK078GRL"
    Public Const FieldTypeCHK078GRL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP087RST As String = "RMP087RST"
    Public Const FieldTypeRMP087RST As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK074RST As String = "CHK074RST"
    Public Const FieldTypeCHK074RST As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTDR062TSL As String = "TDR062TSL"
    Public Const FieldTypeTDR062TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP032TSL As String = "RMP032TSL"
    Public Const FieldTypeRMP032TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP087TSL As String = "RMP087TSL"
    Public Const FieldTypeRMP087TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK081TSL As String = "CHK081TSL"
    Public Const FieldTypeCHK081TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK082TSL As String = "CHK082TSL"
    Public Const FieldTypeCHK082TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTFL052TSL As String = "TFL052TSL"
    Public Const FieldTypeTFL052TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTFL064TSL As String = "TFL064TSL"
    Public Const FieldTypeTFL064TSL As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP131SC As String = "RMP131SC"
    Public Const FieldTypeRMP131SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRMP087SC As String = "RMP087SC"
    Public Const FieldTypeRMP087SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK068SC As String = "CHK068SC"
    Public Const FieldTypeCHK068SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK074SC As String = "CHK074SC"
    Public Const FieldTypeCHK074SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameCHK081SC As String = "CHK081SC"
    Public Const FieldTypeCHK081SC As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameTFL052SC As String = "TFL052SC"
    Public Const FieldTypeTFL052SC As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' NLIS is NVarChar, so its values are kept and compared as text. Leading zeros, as in "0012",
    ''' survive here, where a Float column would reduce them to 12.
    ''' </summary>
    Public Const FieldNameNLIS As String = "NLIS"
    Public Const FieldTypeNLIS As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' Yield is text, not Float, so any arithmetic on it needs a parse first, for example "54.3" to
    ''' 54.3. A blank or non-numeric string stored here will make that parse fail.
    ''' </summary>
    Public Const FieldNameYield As String = "Yield"
    Public Const FieldTypeYield As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameGradeMethod As String = "GradeMethod"
    Public Const FieldTypeGradeMethod As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' Because HumpHot is text, a value written as "12.5" reads back as that exact string, not as a
    ''' rounded Double. It can also hold entries its Float Cold counterpart cannot.
    ''' </summary>
    Public Const FieldNameHumpHot As String = "HumpHot"
    Public Const FieldTypeHumpHot As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameOSSHot As String = "OSSHot"
    Public Const FieldTypeOSSHot As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRFTHot As String = "RFTHot"
    Public Const FieldTypeRFTHot As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' OUT005GRL belongs with the GRL names but is declared here, between the Hot columns and
    ''' RMP005RST. A scan of the GRL run further up would miss it.
    ''' </summary>
    Public Const FieldNameOUT005GRL As String = "OUT005GRL"
    Public Const FieldTypeOUT005GRL As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' RMP005RST completes the RMP005 set. Together with RMP005GRL, RMP005SFR and RMP005TSL, that
    ''' code has GRL, RST, SFR and TSL entries but no SC entry.
    ''' </summary>
    Public Const FieldNameRMP005RST As String = "RMP005RST"
    Public Const FieldTypeRMP005RST As SqlDbType = SqlDbType.NVarChar
End Class
