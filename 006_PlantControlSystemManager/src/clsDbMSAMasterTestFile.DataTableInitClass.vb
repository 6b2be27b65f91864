' Builds the column schema of the typed table clsDtMSAMasterTestFile, which is nested in
' clsDbMSAMasterTestFile and whose rows are clsDrMSAMasterTestFile objects. InitClass creates each
' DataColumn, keeps it in a matching m_dc field and appends it to Columns. The order of the
' appends fixes each column's ordinal, from 0 through 182. Every column accepts DBNull, stores
' values rather than computing them, and maps to an XML element. Ordinals 0 to 39 mix Double and
' String columns, and every column after them is String. The method must run once on a fresh table
' before rows are added, because adding a name a second time throws.
Partial Friend NotInheritable Class clsDbMSAMasterTestFile

    Partial Friend Class clsDtMSAMasterTestFile
        Inherits TypedTableBase(Of clsDrMSAMasterTestFile)

        ''' <summary>
        ''' The method takes no arguments and returns nothing; its only effects are filling Columns
        ''' and assigning the m_dc fields. A DataColumn can belong to only one table, and the
        ''' collection rejects a second column with an existing name. A second call on the same
        ''' instance therefore fails at the first Add instead of doubling the schema.
        ''' </summary>
        Private Sub InitClass()

            ' This is ordinal 0. The four-argument constructor passes Nothing as the expression,
            ' so the column holds whatever is assigned and is never derived from other columns.
            ' MappingType.Element makes WriteXml emit the value as a child element rather than an
            ' attribute. The same three choices repeat for every column below.
            Me.m_dcEQSREF = New DataColumn(FieldNameEQSREF, GetType(Double), Nothing, System.Data.MappingType.Element)
            ' With AllowDBNull set to True, a row can be added or accepted with DBNull.Value here.
            ' No DefaultValue is set, so a new row starts with DBNull in this column and in every
            ' other column. Readers must test for DBNull before casting to Double.
            Me.m_dcEQSREF.AllowDBNull = True
            ' Add appends, so the column takes the next free ordinal. Inserting a block anywhere
            ' above shifts every later ordinal by one, which breaks anything that addresses
            ' columns by position, such as ItemArray. Add throws DuplicateNameException if the
            ' name is already in the table.
            Me.Columns.Add(Me.m_dcEQSREF)

            ' This is ordinal 1, typed Double. Assigning the string "12" stores 12.0 through the
            ' column's type conversion. Text that does not parse raises an exception at the
            ' assignment, not later when the row is saved.
            Me.m_dcPlant = New DataColumn(FieldNamePlant, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcPlant.AllowDBNull = True
            Me.Columns.Add(Me.m_dcPlant)

            ' This is ordinal 2. It is held as Double, not DateTime, so the table does no date
            ' parsing or validation. Any number is accepted as-is, and callers must interpret it.
            Me.m_dcKilldate = New DataColumn(FieldNameKilldate, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcKilldate.AllowDBNull = True
            Me.Columns.Add(Me.m_dcKilldate)

            ' This is ordinal 3. A Double stores whole numbers exactly only up to
            ' 9,007,199,254,740,992 (2^53). Above that, neighbouring integers map to the same
            ' stored value, so two different numbers could compare equal here.
            Me.m_dcBodyNo = New DataColumn(FieldNameBodyNo, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcBodyNo.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBodyNo)

            ' This is ordinal 4, another plain nullable Double with no range check. Negative
            ' values and zero are stored unchanged.
            Me.m_dcProducer = New DataColumn(FieldNameProducer, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcProducer.AllowDBNull = True
            Me.Columns.Add(Me.m_dcProducer)

            ' This is ordinal 5. Leading zeros do not survive a Double column: assigning "005"
            ' stores 5, and formatting the value read back gives "5". The String columns keep text
            ' exactly as assigned.
            Me.m_dcStratCode = New DataColumn(FieldNameStratCode, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcStratCode.AllowDBNull = True
            Me.Columns.Add(Me.m_dcStratCode)

            ' This is ordinal 6, the first String column; ordinals 0 to 5 are all Double. A number
            ' assigned here is converted and stored as its text.
            Me.m_dcBoningGroup = New DataColumn(FieldNameBoningGroup, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcBoningGroup.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBoningGroup)

            ' This is ordinal 7, a Double again. Types alternate through ordinals 0 to 39, so a
            ' loop over those columns should check DataType per column rather than assume one
            ' type.
            Me.m_dcDaysAge = New DataColumn(FieldNameDaysAge, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcDaysAge.AllowDBNull = True
            Me.Columns.Add(Me.m_dcDaysAge)

            ' This is ordinal 8, String. An empty string and DBNull are different stored states,
            ' and the table does not turn one into the other.
            Me.m_dcGrader = New DataColumn(FieldNameGrader, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcGrader.AllowDBNull = True
            Me.Columns.Add(Me.m_dcGrader)

            ' This is ordinal 9. Like ordinal 2, a date-named value is kept as Double. Sorting a
            ' DataView on this column orders the rows numerically.
            Me.m_dcGradeDate = New DataColumn(FieldNameGradeDate, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcGradeDate.AllowDBNull = True
            Me.Columns.Add(Me.m_dcGradeDate)

            ' This is ordinal 10. Its right-hand counterpart follows at ordinal 11. Nothing in the
            ' schema requires both to be filled together, so either one can be DBNull alone.
            Me.m_dcLeftSideScanTime = New DataColumn(FieldNameLeftSideScanTime, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcLeftSideScanTime.AllowDBNull = True
            Me.Columns.Add(Me.m_dcLeftSideScanTime)

            Me.m_dcRightSideScanTime = New DataColumn(FieldNameRightSideScanTime, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcRightSideScanTime.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRightSideScanTime)

            ' Ordinals 12, 13 and 14 form a run of three String columns between the Double columns
            ' at 11 and 15.
            Me.m_dcHang = New DataColumn(FieldNameHang, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcHang.AllowDBNull = True
            Me.Columns.Add(Me.m_dcHang)

            Me.m_dcHGP = New DataColumn(FieldNameHGP, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcHGP.AllowDBNull = True
            Me.Columns.Add(Me.m_dcHGP)

            Me.m_dcSex = New DataColumn(FieldNameSex, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSex.AllowDBNull = True
            Me.Columns.Add(Me.m_dcSex)

            ' This is ordinal 15, Double.
            Me.m_dcDent = New DataColumn(FieldNameDent, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcDent.AllowDBNull = True
            Me.Columns.Add(Me.m_dcDent)

            ' This is ordinal 16. With the right-side column at 17 and the combined column at 18,
            ' it forms a three-column group.
            Me.m_dcLeftSideHSCW = New DataColumn(FieldNameLeftSideHSCW, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcLeftSideHSCW.AllowDBNull = True
            Me.Columns.Add(Me.m_dcLeftSideHSCW)

            Me.m_dcRightSideHSCW = New DataColumn(FieldNameRightSideHSCW, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcRightSideHSCW.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRightSideHSCW)

            ' This is ordinal 18, an ordinary stored column rather than an expression column. The
            ' table never computes it from ordinals 16 and 17, so whoever fills the row must keep
            ' the three values consistent.
            Me.m_dcHSCW = New DataColumn(FieldNameHSCW, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcHSCW.AllowDBNull = True
            Me.Columns.Add(Me.m_dcHSCW)

            ' This is ordinal 19. As a Double, it loses any leading zeros or letters that a source
            ' value might carry; assigning text with letters throws at assignment.
            Me.m_dcBrand = New DataColumn(FieldNameBrand, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcBrand.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBrand)

            ' This is ordinal 20, String, between two Double columns.
            Me.m_dcDest = New DataColumn(FieldNameDest, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcDest.AllowDBNull = True
            Me.Columns.Add(Me.m_dcDest)

            ' This is ordinal 21, Double. Comparing two rows on this column is a numeric
            ' comparison, so 10 sorts after 9.
            Me.m_dcVersionNo = New DataColumn(FieldNameVersionNo, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcVersionNo.AllowDBNull = True
            Me.Columns.Add(Me.m_dcVersionNo)

            Me.m_dcP8 = New DataColumn(FieldNameP8, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcP8.AllowDBNull = True
            Me.Columns.Add(Me.m_dcP8)

            ' This is ordinal 23, the last of the three Double columns at 21 to 23 before the
            ' String column at 24.
            Me.m_dcLot = New DataColumn(FieldNameLot, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcLot.AllowDBNull = True
            Me.Columns.Add(Me.m_dcLot)

            Me.m_dcTBC = New DataColumn(FieldNameTBC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTBC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTBC)

            ' This is ordinal 25, Double, while HumpHot at ordinal 178 is String. The same split
            ' holds for OSSCold (27) and OSSHot (179), and for RFTCold (32) and RFTHot (180).
            ' Comparing a Cold value with its Hot counterpart needs an explicit conversion of the
            ' String side, and that conversion fails on non-numeric text.
            Me.m_dcHumpCold = New DataColumn(FieldNameHumpCold, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcHumpCold.AllowDBNull = True
            Me.Columns.Add(Me.m_dcHumpCold)

            ' Ordinals 26 to 29 are four consecutive Double columns.
            Me.m_dcEMA = New DataColumn(FieldNameEMA, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcEMA.AllowDBNull = True
            Me.Columns.Add(Me.m_dcEMA)

            Me.m_dcOSSCold = New DataColumn(FieldNameOSSCold, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcOSSCold.AllowDBNull = True
            Me.Columns.Add(Me.m_dcOSSCold)

            Me.m_dcAUSMB = New DataColumn(FieldNameAUSMB, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcAUSMB.AllowDBNull = True
            Me.Columns.Add(Me.m_dcAUSMB)

            Me.m_dcMSAMB = New DataColumn(FieldNameMSAMB, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcMSAMB.AllowDBNull = True
            Me.Columns.Add(Me.m_dcMSAMB)

            ' This is ordinal 30, a String column inside the Double run. Code that reads ordinals
            ' 25 to 34 as numbers must skip it.
            Me.m_dcMC = New DataColumn(FieldNameMC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcMC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcMC)

            Me.m_dcFC = New DataColumn(FieldNameFC, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcFC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcFC)

            Me.m_dcRFTCold = New DataColumn(FieldNameRFTCold, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcRFTCold.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRFTCold)

            ' This is ordinal 33, Double. Every Double column here has no minimum or maximum, so
            ' any value a Double can hold, including NaN, is stored.
            Me.m_dcPH = New DataColumn(FieldNamePH, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcPH.AllowDBNull = True
            Me.Columns.Add(Me.m_dcPH)

            Me.m_dcLoinTEMP = New DataColumn(FieldNameLoinTEMP, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcLoinTEMP.AllowDBNull = True
            Me.Columns.Add(Me.m_dcLoinTEMP)

            ' Ordinals 35, 36 and 37 are the last three String columns before the final two Double
            ' columns.
            Me.m_dcMFV = New DataColumn(FieldNameMFV, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcMFV.AllowDBNull = True
            Me.Columns.Add(Me.m_dcMFV)

            Me.m_dcRinse = New DataColumn(FieldNameRinse, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRinse.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRinse)

            Me.m_dcSaleYard = New DataColumn(FieldNameSaleYard, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSaleYard.AllowDBNull = True
            Me.Columns.Add(Me.m_dcSaleYard)

            Me.m_dcRIB = New DataColumn(FieldNameRIB, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcRIB.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRIB)

            ' This is ordinal 39 and the last Double column. Ordinals 0 to 39 hold 29 Double and
            ' 11 String columns, and from the next column to the end every column is String.
            Me.m_dcGradeCode = New DataColumn(FieldNameGradeCode, GetType(Double), Nothing, System.Data.MappingType.Element)
            Me.m_dcGradeCode.AllowDBNull = True
            Me.Columns.Add(Me.m_dcGradeCode)

            ' This is ordinal 40, the start of the GRL-suffixed run at ordinals 40 to 54. The run
            ' is not the complete set. TDR034GRL, TDR063GRL, RMP005GRL, CHK074GRL and CHK078GRL
            ' are added later at ordinals 155 to 159, and OUT005GRL at 181. The suffix does not
            ' predict position.
            Me.m_dcSPN081GRL = New DataColumn(FieldNameSPN081GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSPN081GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcSPN081GRL)

            Me.m_dcTDR062GRL = New DataColumn(FieldNameTDR062GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTDR062GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTDR062GRL)

            Me.m_dcCUB045GRL = New DataColumn(FieldNameCUB045GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCUB045GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCUB045GRL)

            Me.m_dcSTA045GRL = New DataColumn(FieldNameSTA045GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSTA045GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcSTA045GRL)

            Me.m_dcSTP045GRL = New DataColumn(FieldNameSTP045GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSTP045GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcSTP045GRL)

            Me.m_dcOYS036GRL = New DataColumn(FieldNameOYS036GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcOYS036GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcOYS036GRL)

            Me.m_dcBLD096GRL = New DataColumn(FieldNameBLD096GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcBLD096GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBLD096GRL)

            ' Ordinals 47 and 48 hold the 131 and 231 variants of the same prefix. Each has its
            ' own column and its own m_dc field, and nothing links their values.
            Me.m_dcRMP131GRL = New DataColumn(FieldNameRMP131GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP131GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP131GRL)

            Me.m_dcRMP231GRL = New DataColumn(FieldNameRMP231GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP231GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP231GRL)

            Me.m_dcKNU066GRL = New DataColumn(FieldNameKNU066GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcKNU066GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcKNU066GRL)

            Me.m_dcKNU099GRL = New DataColumn(FieldNameKNU099GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcKNU099GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcKNU099GRL)

            Me.m_dcEYE075GRL = New DataColumn(FieldNameEYE075GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcEYE075GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcEYE075GRL)

            Me.m_dcTOP001GRL = New DataColumn(FieldNameTOP001GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTOP001GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTOP001GRL)

            Me.m_dcTOP033GRL = New DataColumn(FieldNameTOP033GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTOP033GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTOP033GRL)

            Me.m_dcTOP073GRL = New DataColumn(FieldNameTOP073GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTOP073GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTOP073GRL)

            ' This is ordinal 55, the start of the RST run at ordinals 55 to 70. RMP087RST (160),
            ' CHK074RST (161) and RMP005RST (182) are added after the other suffix groups.
            Me.m_dcSPN081RST = New DataColumn(FieldNameSPN081RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSPN081RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcSPN081RST)

            Me.m_dcTDR062RST = New DataColumn(FieldNameTDR062RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTDR062RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTDR062RST)

            Me.m_dcCUB045RST = New DataColumn(FieldNameCUB045RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCUB045RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCUB045RST)

            Me.m_dcSTA045RST = New DataColumn(FieldNameSTA045RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSTA045RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcSTA045RST)

            Me.m_dcSTP045RST = New DataColumn(FieldNameSTP045RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSTP045RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcSTP045RST)

            Me.m_dcOYS036RST = New DataColumn(FieldNameOYS036RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcOYS036RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcOYS036RST)

            Me.m_dcBLD096RST = New DataColumn(FieldNameBLD096RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcBLD096RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBLD096RST)

            Me.m_dcCTR085RST = New DataColumn(FieldNameCTR085RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCTR085RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCTR085RST)

            Me.m_dcRMP131RST = New DataColumn(FieldNameRMP131RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP131RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP131RST)

            Me.m_dcRMP231RST = New DataColumn(FieldNameRMP231RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP231RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP231RST)

            Me.m_dcKNU066RST = New DataColumn(FieldNameKNU066RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcKNU066RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcKNU066RST)

            Me.m_dcKNU099RST = New DataColumn(FieldNameKNU099RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcKNU099RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcKNU099RST)

            Me.m_dcOUT005RST = New DataColumn(FieldNameOUT005RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcOUT005RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcOUT005RST)

            ' This is ordinal 68. EYE075 and OUT005 are the only prefixes that have all six
            ' suffixes. EYE075 sits at GRL 51, RST 68, SFR 92, TSL 124, SC 141 and CN 153. OUT005
            ' sits at RST 67, SFR 90, TSL 122, SC 139, CN 152 and GRL 181.
            Me.m_dcEYE075RST = New DataColumn(FieldNameEYE075RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcEYE075RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcEYE075RST)

            Me.m_dcTOP073RST = New DataColumn(FieldNameTOP073RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTOP073RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTOP073RST)

            Me.m_dcCHK078RST = New DataColumn(FieldNameCHK078RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK078RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK078RST)

            ' This is ordinal 71, the start of the SFR run at ordinals 71 to 107. It holds 37
            ' columns and is the only suffix group added in one unbroken block.
            Me.m_dcSPN081SFR = New DataColumn(FieldNameSPN081SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSPN081SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcSPN081SFR)

            ' This is ordinal 72. TDR034 has only this SFR column and a GRL column at 155; it has
            ' no RST, TSL or SC column. Code that builds a name from prefix plus suffix must
            ' handle a missing column, because Columns looked up by an unknown name returns
            ' Nothing.
            Me.m_dcTDR034SFR = New DataColumn(FieldNameTDR034SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTDR034SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTDR034SFR)

            Me.m_dcTDR062SFR = New DataColumn(FieldNameTDR062SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTDR062SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTDR062SFR)

            Me.m_dcCUB045SFR = New DataColumn(FieldNameCUB045SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCUB045SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCUB045SFR)

            Me.m_dcSTA045SFR = New DataColumn(FieldNameSTA045SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSTA045SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcSTA045SFR)

            Me.m_dcSTP045SFR = New DataColumn(FieldNameSTP045SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSTP045SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcSTP045SFR)

            Me.m_dcOYS036SFR = New DataColumn(FieldNameOYS036SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcOYS036SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcOYS036SFR)

            ' This is ordinal 78. The 095 variant has only this SFR column, while the 096 variant
            ' of the same prefix also has GRL, RST, TSL and SC columns.
            Me.m_dcBLD095SFR = New DataColumn(FieldNameBLD095SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcBLD095SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBLD095SFR)

            Me.m_dcBLD096SFR = New DataColumn(FieldNameBLD096SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcBLD096SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBLD096SFR)

            Me.m_dcCTR085SFR = New DataColumn(FieldNameCTR085SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCTR085SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCTR085SFR)

            Me.m_dcRMP131SFR = New DataColumn(FieldNameRMP131SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP131SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP131SFR)

            Me.m_dcRMP231SFR = New DataColumn(FieldNameRMP231SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP231SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP231SFR)

            ' This is ordinal 83, RMP005's SFR column. The other RMP005 columns are at TSL 117,
            ' GRL 157 and RST 182, so its columns are spread across the whole table.
            Me.m_dcRMP005SFR = New DataColumn(FieldNameRMP005SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP005SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP005SFR)

            Me.m_dcRMP032SFR = New DataColumn(FieldNameRMP032SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP032SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP032SFR)

            Me.m_dcRMP087SFR = New DataColumn(FieldNameRMP087SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP087SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP087SFR)

            Me.m_dcKNU066SFR = New DataColumn(FieldNameKNU066SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcKNU066SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcKNU066SFR)

            Me.m_dcKNU098SFR = New DataColumn(FieldNameKNU098SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcKNU098SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcKNU098SFR)

            Me.m_dcKNU099SFR = New DataColumn(FieldNameKNU099SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcKNU099SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcKNU099SFR)

            Me.m_dcKNU100SFR = New DataColumn(FieldNameKNU100SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcKNU100SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcKNU100SFR)

            Me.m_dcOUT005SFR = New DataColumn(FieldNameOUT005SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcOUT005SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcOUT005SFR)

            Me.m_dcOUT029SFR = New DataColumn(FieldNameOUT029SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcOUT029SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcOUT029SFR)

            Me.m_dcEYE075SFR = New DataColumn(FieldNameEYE075SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcEYE075SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcEYE075SFR)

            Me.m_dcTOP001SFR = New DataColumn(FieldNameTOP001SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTOP001SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTOP001SFR)

            Me.m_dcTOP033SFR = New DataColumn(FieldNameTOP033SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTOP033SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTOP033SFR)

            Me.m_dcTOP073SFR = New DataColumn(FieldNameTOP073SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTOP073SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTOP073SFR)

            Me.m_dcCHK068SFR = New DataColumn(FieldNameCHK068SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK068SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK068SFR)

            Me.m_dcCHK074SFR = New DataColumn(FieldNameCHK074SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK074SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK074SFR)

            Me.m_dcCHK078SFR = New DataColumn(FieldNameCHK078SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK078SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK078SFR)

            Me.m_dcCHK081SFR = New DataColumn(FieldNameCHK081SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK081SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK081SFR)

            Me.m_dcCHK082SFR = New DataColumn(FieldNameCHK082SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK082SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK082SFR)

            ' Ordinals 103 to 105 hold the TFL columns of the SFR run. TFL051 has columns only
            ' here and in SC at 147.
            Me.m_dcTFL051SFR = New DataColumn(FieldNameTFL051SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTFL051SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTFL051SFR)

            Me.m_dcTFL052SFR = New DataColumn(FieldNameTFL052SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTFL052SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTFL052SFR)

            Me.m_dcTFL064SFR = New DataColumn(FieldNameTFL064SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTFL064SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTFL064SFR)

            Me.m_dcRIB041SFR = New DataColumn(FieldNameRIB041SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRIB041SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRIB041SFR)

            Me.m_dcBRI056SFR = New DataColumn(FieldNameBRI056SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcBRI056SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBRI056SFR)

            Me.m_dcBRI057SFR = New DataColumn(FieldNameBRI057SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcBRI057SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBRI057SFR)

            ' This is ordinal 107, the last SFR column; the TSL run begins at the next ordinal.
            Me.m_dcINT037SFR = New DataColumn(FieldNameINT037SFR, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcINT037SFR.AllowDBNull = True
            Me.Columns.Add(Me.m_dcINT037SFR)

            ' This is ordinal 108, the start of the TSL run at ordinals 108 to 132. Seven more TSL
            ' columns follow at ordinals 162 to 168.
            Me.m_dcSPN081TSL = New DataColumn(FieldNameSPN081TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSPN081TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcSPN081TSL)

            Me.m_dcCUB045TSL = New DataColumn(FieldNameCUB045TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCUB045TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCUB045TSL)

            Me.m_dcSTA045TSL = New DataColumn(FieldNameSTA045TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSTA045TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcSTA045TSL)

            Me.m_dcSTP045TSL = New DataColumn(FieldNameSTP045TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcSTP045TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcSTP045TSL)

            Me.m_dcOYS036TSL = New DataColumn(FieldNameOYS036TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcOYS036TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcOYS036TSL)

            Me.m_dcBLD096TSL = New DataColumn(FieldNameBLD096TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcBLD096TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBLD096TSL)

            Me.m_dcCTR085TSL = New DataColumn(FieldNameCTR085TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCTR085TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCTR085TSL)

            Me.m_dcRMP131TSL = New DataColumn(FieldNameRMP131TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP131TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP131TSL)

            Me.m_dcRMP231TSL = New DataColumn(FieldNameRMP231TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP231TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP231TSL)

            Me.m_dcRMP005TSL = New DataColumn(FieldNameRMP005TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP005TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP005TSL)

            Me.m_dcKNU066TSL = New DataColumn(FieldNameKNU066TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcKNU066TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcKNU066TSL)

            Me.m_dcKNU098TSL = New DataColumn(FieldNameKNU098TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcKNU098TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcKNU098TSL)

            Me.m_dcKNU099TSL = New DataColumn(FieldNameKNU099TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcKNU099TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcKNU099TSL)

            Me.m_dcKNU100TSL = New DataColumn(FieldNameKNU100TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcKNU100TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcKNU100TSL)

            Me.m_dcOUT005TSL = New DataColumn(FieldNameOUT005TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcOUT005TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcOUT005TSL)

            Me.m_dcOUT029TSL = New DataColumn(FieldNameOUT029TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcOUT029TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcOUT029TSL)

            Me.m_dcEYE075TSL = New DataColumn(FieldNameEYE075TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcEYE075TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcEYE075TSL)

            Me.m_dcTOP001TSL = New DataColumn(FieldNameTOP001TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTOP001TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTOP001TSL)

            Me.m_dcTOP033TSL = New DataColumn(FieldNameTOP033TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTOP033TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTOP033TSL)

            Me.m_dcTOP073TSL = New DataColumn(FieldNameTOP073TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTOP073TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTOP073TSL)

            Me.m_dcCHK068TSL = New DataColumn(FieldNameCHK068TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK068TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK068TSL)

            Me.m_dcCHK074TSL = New DataColumn(FieldNameCHK074TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK074TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK074TSL)

            Me.m_dcCHK078TSL = New DataColumn(FieldNameCHK078TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK078TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK078TSL)

            Me.m_dcBRI056TSL = New DataColumn(FieldNameBRI056TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcBRI056TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBRI056TSL)

            Me.m_dcBRI057TSL = New DataColumn(FieldNameBRI057TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcBRI057TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBRI057TSL)

            ' This is ordinal 133, the start of the SC run at ordinals 133 to 151. Six more SC
            ' columns are added at ordinals 169 to 174.
            Me.m_dcBLD096SC = New DataColumn(FieldNameBLD096SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcBLD096SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBLD096SC)

            Me.m_dcCTR085SC = New DataColumn(FieldNameCTR085SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCTR085SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCTR085SC)

            Me.m_dcKNU066SC = New DataColumn(FieldNameKNU066SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcKNU066SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcKNU066SC)

            Me.m_dcKNU098SC = New DataColumn(FieldNameKNU098SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcKNU098SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcKNU098SC)

            Me.m_dcKNU099SC = New DataColumn(FieldNameKNU099SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcKNU099SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcKNU099SC)

            Me.m_dcKNU100SC = New DataColumn(FieldNameKNU100SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcKNU100SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcKNU100SC)

            Me.m_dcOUT005SC = New DataColumn(FieldNameOUT005SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcOUT005SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcOUT005SC)

            Me.m_dcOUT029SC = New DataColumn(FieldNameOUT029SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcOUT029SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcOUT029SC)

            Me.m_dcEYE075SC = New DataColumn(FieldNameEYE075SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcEYE075SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcEYE075SC)

            Me.m_dcTOP001SC = New DataColumn(FieldNameTOP001SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTOP001SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTOP001SC)

            Me.m_dcTOP033SC = New DataColumn(FieldNameTOP033SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTOP033SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTOP033SC)

            Me.m_dcTOP073SC = New DataColumn(FieldNameTOP073SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTOP073SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTOP073SC)

            Me.m_dcCHK078SC = New DataColumn(FieldNameCHK078SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK078SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK078SC)

            Me.m_dcTFL051SC = New DataColumn(FieldNameTFL051SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTFL051SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTFL051SC)

            Me.m_dcTFL064SC = New DataColumn(FieldNameTFL064SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTFL064SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTFL064SC)

            Me.m_dcBRI056SC = New DataColumn(FieldNameBRI056SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcBRI056SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBRI056SC)

            Me.m_dcBRI057SC = New DataColumn(FieldNameBRI057SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcBRI057SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBRI057SC)

            ' Ordinals 150 and 151 use mixed-case names, unlike the upper-case names around them.
            ' Lookup through Columns by name tolerates a difference in case only when the match is
            ' unambiguous.
            Me.m_dcFQshinSC = New DataColumn(FieldNameFQshinSC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcFQshinSC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcFQshinSC)

            Me.m_dcHQshinSC = New DataColumn(FieldNameHQshinSC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcHQshinSC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcHQshinSC)

            ' This is ordinal 152, the first of only three CN columns (152 to 154), for OUT005,
            ' EYE075 and BRI056.
            Me.m_dcOUT005CN = New DataColumn(FieldNameOUT005CN, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcOUT005CN.AllowDBNull = True
            Me.Columns.Add(Me.m_dcOUT005CN)

            Me.m_dcEYE075CN = New DataColumn(FieldNameEYE075CN, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcEYE075CN.AllowDBNull = True
            Me.Columns.Add(Me.m_dcEYE075CN)

            Me.m_dcBRI056CN = New DataColumn(FieldNameBRI056CN, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcBRI056CN.AllowDBNull = True
            Me.Columns.Add(Me.m_dcBRI056CN)

            ' This is ordinal 155, where the table starts adding further GRL, RST, TSL and SC
            ' columns after the CN group. Appending here leaves ordinals 0 to 154 unchanged.
            Me.m_dcTDR034GRL = New DataColumn(FieldNameTDR034GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTDR034GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTDR034GRL)

            Me.m_dcTDR063GRL = New DataColumn(FieldNameTDR063GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTDR063GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTDR063GRL)

            Me.m_dcRMP005GRL = New DataColumn(FieldNameRMP005GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP005GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP005GRL)

            Me.m_dcCHK074GRL = New DataColumn(FieldNameCHK074GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK074GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK074GRL)

            Me.m_dcCHK078GRL = New DataColumn(FieldNameCHK078GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK078GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK078GRL)

            ' This is ordinal 160. RMP087 gets its RST here, while its SFR is at 86, its TSL at
            ' 164 and its SC at 171.
            Me.m_dcRMP087RST = New DataColumn(FieldNameRMP087RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP087RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP087RST)

            Me.m_dcCHK074RST = New DataColumn(FieldNameCHK074RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK074RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK074RST)

            ' This is ordinal 162, the first of the seven late TSL columns at ordinals 162 to 168.
            Me.m_dcTDR062TSL = New DataColumn(FieldNameTDR062TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTDR062TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTDR062TSL)

            Me.m_dcRMP032TSL = New DataColumn(FieldNameRMP032TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP032TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP032TSL)

            Me.m_dcRMP087TSL = New DataColumn(FieldNameRMP087TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP087TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP087TSL)

            Me.m_dcCHK081TSL = New DataColumn(FieldNameCHK081TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK081TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK081TSL)

            Me.m_dcCHK082TSL = New DataColumn(FieldNameCHK082TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK082TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK082TSL)

            Me.m_dcTFL052TSL = New DataColumn(FieldNameTFL052TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTFL052TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTFL052TSL)

            Me.m_dcTFL064TSL = New DataColumn(FieldNameTFL064TSL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTFL064TSL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTFL064TSL)

            ' This is ordinal 169, the first of the six late SC columns at ordinals 169 to 174.
            Me.m_dcRMP131SC = New DataColumn(FieldNameRMP131SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP131SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP131SC)

            Me.m_dcRMP087SC = New DataColumn(FieldNameRMP087SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP087SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP087SC)

            Me.m_dcCHK068SC = New DataColumn(FieldNameCHK068SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK068SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK068SC)

            Me.m_dcCHK074SC = New DataColumn(FieldNameCHK074SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK074SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK074SC)

            Me.m_dcCHK081SC = New DataColumn(FieldNameCHK081SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcCHK081SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcCHK081SC)

            Me.m_dcTFL052SC = New DataColumn(FieldNameTFL052SC, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcTFL052SC.AllowDBNull = True
            Me.Columns.Add(Me.m_dcTFL052SC)

            ' This is ordinal 175, String, so identifiers keep leading zeros and letters exactly.
            ' Ordinal 3 is Double and would lose them.
            Me.m_dcNLIS = New DataColumn(FieldNameNLIS, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcNLIS.AllowDBNull = True
            Me.Columns.Add(Me.m_dcNLIS)

            ' This is ordinal 176, stored as text. A DataView sort on this column compares
            ' strings, so "10" sorts before "9".
            Me.m_dcYield = New DataColumn(FieldNameYield, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcYield.AllowDBNull = True
            Me.Columns.Add(Me.m_dcYield)

            Me.m_dcGradeMethod = New DataColumn(FieldNameGradeMethod, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcGradeMethod.AllowDBNull = True
            Me.Columns.Add(Me.m_dcGradeMethod)

            ' This is ordinal 178, String, the Hot counterpart of the Double column at 25;
            ' ordinals 179 and 180 follow the same pattern. Parsing these values back to numbers
            ' is left to callers.
            Me.m_dcHumpHot = New DataColumn(FieldNameHumpHot, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcHumpHot.AllowDBNull = True
            Me.Columns.Add(Me.m_dcHumpHot)

            Me.m_dcOSSHot = New DataColumn(FieldNameOSSHot, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcOSSHot.AllowDBNull = True
            Me.Columns.Add(Me.m_dcOSSHot)

            Me.m_dcRFTHot = New DataColumn(FieldNameRFTHot, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRFTHot.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRFTHot)

            ' This is ordinal 181, the last of the GRL columns, added well after the GRL run at 40
            ' to 54.
            Me.m_dcOUT005GRL = New DataColumn(FieldNameOUT005GRL, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcOUT005GRL.AllowDBNull = True
            Me.Columns.Add(Me.m_dcOUT005GRL)

            ' This is ordinal 182, the final column, which makes 183 columns in all. Any new
            ' column added below this line takes ordinal 183 and leaves every existing position
            ' unchanged.
            Me.m_dcRMP005RST = New DataColumn(FieldNameRMP005RST, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcRMP005RST.AllowDBNull = True
            Me.Columns.Add(Me.m_dcRMP005RST)

        End Sub


    End Class

End Class
