' Inserts one row into the MSAMasterTestFile table over a SqlConnection that the caller supplies,
' taking every column value from a clsDrMSAMasterTestFile row object. The single method builds one
' parameterised INSERT whose column list and VALUES placeholder list are paired by position. It
' then binds each placeholder by name to a value read from the row through a FieldName constant,
' fixing each parameter's SQL type as Float or NVarChar. Every value, the key columns included,
' comes from the row, so the caller chooses them and nothing the server generates is read back.
' The caller owns the connection and must have it open before the call; the method neither opens
' nor closes it, and any failure other than a thread abort leaves as an ApplicationException that
' wraps the original error.
Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region " Insert Methods "

    ''' <summary>
    ''' Insert record into table MSAMasterTestFile (Spares in code must be manually defined).
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection,
                                       ByVal drRow As clsDbMSAMasterTestFile.clsDrMSAMasterTestFile)

        ' The Try covers building the command, reading every value from drRow and executing, so an
        ' exception thrown while reading a field from the row is wrapped the same way as a
        ' database error.
        Try

            ' The statement is a fixed string with no values concatenated into it; every value
            ' reaches the server only through the @ parameters bound below. Columns and
            ' placeholders are paired by position, so the nth bracketed column receives the nth @
            ' name. Adding or removing a column therefore means editing the column list, the
            ' VALUES list and the matching Parameters.Add call together. A placeholder with no Add
            ' call makes the server reject the statement for an undeclared variable, while an Add
            ' call whose name is absent from the text is simply ignored.
            Dim strSQL As String = "INSERT INTO [MSAMasterTestFile]" & _
            " ([EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST])" & _
                " VALUES (@EQSREF, @Plant, @Killdate, @BodyNo, @Producer, @StratCode, @BoningGroup, @DaysAge, @Grader, @GradeDate, @LeftSideScanTime, @RightSideScanTime, @Hang, @HGP, @Sex, @Dent, @LeftSideHSCW, @RightSideHSCW, @HSCW, @Brand, @Dest, @VersionNo, @P8, @Lot, @TBC, @HumpCold, @EMA, @OSSCold, @AUSMB, @MSAMB, @MC, @FC, @RFTCold, @PH, @LoinTEMP, @MFV, @Rinse, @SaleYard, @RIB, @GradeCode, @SPN081GRL, @TDR062GRL, @CUB045GRL, @STA045GRL, @STP045GRL, @OYS036GRL, @BLD096GRL, @RMP131GRL, @RMP231GRL, @KNU066GRL, @KNU099GRL, @EYE075GRL, @TOP001GRL, @TOP033GRL, @TOP073GRL, @SPN081RST, @TDR062RST, @CUB045RST, @STA045RST, @STP045RST, @OYS036RST, @BLD096RST, @CTR085RST, @RMP131RST, @RMP231RST, @KNU066RST, @KNU099RST, @OUT005RST, @EYE075RST, @TOP073RST, @CHK078RST, @SPN081SFR, @TDR034SFR, @TDR062SFR, @CUB045SFR, @STA045SFR, @STP045SFR, @OYS036SFR, @BLD095SFR, @BLD096SFR, @CTR085SFR, @RMP131SFR, @RMP231SFR, @RMP005SFR, @RMP032SFR, @RMP087SFR, @KNU066SFR, @KNU098SFR, @KNU099SFR, @KNU100SFR, @OUT005SFR, @OUT029SFR, @EYE075SFR, @TOP001SFR, @TOP033SFR, @TOP073SFR, @CHK068SFR, @CHK074SFR, @CHK078SFR, @CHK081SFR, @CHK082SFR, @TFL051SFR, @TFL052SFR, @TFL064SFR, @RIB041SFR, @BRI056SFR, @BRI057SFR, @INT037SFR, @SPN081TSL, @CUB045TSL, @STA045TSL, @STP045TSL, @OYS036TSL, @BLD096TSL, @CTR085TSL, @RMP131TSL, @RMP231TSL, @RMP005TSL, @KNU066TSL, @KNU098TSL, @KNU099TSL, @KNU100TSL, @OUT005TSL, @OUT029TSL, @EYE075TSL, @TOP001TSL, @TOP033TSL, @TOP073TSL, @CHK068TSL, @CHK074TSL, @CHK078TSL, @BRI056TSL, @BRI057TSL, @BLD096SC, @CTR085SC, @KNU066SC, @KNU098SC, @KNU099SC, @KNU100SC, @OUT005SC, @OUT029SC, @EYE075SC, @TOP001SC, @TOP033SC, @TOP073SC, @CHK078SC, @TFL051SC, @TFL064SC, @BRI056SC, @BRI057SC, @FQshinSC, @HQshinSC, @OUT005CN, @EYE075CN, @BRI056CN, @TDR034GRL, @TDR063GRL, @RMP005GRL, @CHK074GRL, @CHK078GRL, @RMP087RST, @CHK074RST, @TDR062TSL, @RMP032TSL, @RMP087TSL, @CHK081TSL, @CHK082TSL, @TFL052TSL, @TFL064TSL, @RMP131SC, @RMP087SC, @CHK068SC, @CHK074SC, @CHK081SC, @TFL052SC, @NLIS, @Yield, @GradeMethod, @HumpHot, @OSSHot, @RFTHot, @OUT005GRL, @RMP005RST)"

            ' The command is bound to scConnection but no Transaction is assigned to it. If the
            ' caller has begun a SqlTransaction on this connection, SqlClient refuses to execute
            ' the command, so the call must be made outside such a transaction. The Using block
            ' disposes the command on every exit path, including the exception paths below, and
            ' leaves the connection itself untouched.
            Using comSQL As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds and matches SqlCommand's default; it bounds how long
                ' ExecuteNonQuery waits for the server before raising a SqlException, which the
                ' general catch then wraps. A value of 0 would remove the limit.
                comSQL.CommandTimeout = 30

                ' Parameters are matched to placeholders by name, not by the order of these Add
                ' calls, so the calls can be reordered as long as every @ name in the statement is
                ' still added. Each Add sets only the name and SqlDbType. The object returned by
                ' drRow is converted to that type only when ExecuteNonQuery runs, so a value that
                ' cannot be converted fails at execution, not here.
                comSQL.Parameters.Add("@EQSREF", SqlDbType.Float).Value = drRow(FieldNameEQSREF)
                ' If drRow yields DBNull.Value for a field, the parameter sends SQL NULL. If it
                ' yields Nothing, SqlClient treats the parameter as not supplied and the server
                ' rejects the insert, which then arrives wrapped by the catch below.
                comSQL.Parameters.Add("@Plant", SqlDbType.Float).Value = drRow(FieldNamePlant)
                ' Killdate is bound as Float rather than a date type, so the row must hold a
                ' number, or a value convertible to a double, for this column.
                comSQL.Parameters.Add("@Killdate", SqlDbType.Float).Value = drRow(FieldNameKilldate)
                comSQL.Parameters.Add("@BodyNo", SqlDbType.Float).Value = drRow(FieldNameBodyNo)
                comSQL.Parameters.Add("@Producer", SqlDbType.Float).Value = drRow(FieldNameProducer)
                comSQL.Parameters.Add("@StratCode", SqlDbType.Float).Value = drRow(FieldNameStratCode)
                ' BoningGroup is the first NVarChar parameter. No Size is given, so SqlClient
                ' takes the length from the value itself: a three-character string goes as an
                ' nvarchar of length 3, and a non-string value is converted to text when the
                ' command runs.
                comSQL.Parameters.Add("@BoningGroup", SqlDbType.NVarChar).Value = drRow(FieldNameBoningGroup)
                comSQL.Parameters.Add("@DaysAge", SqlDbType.Float).Value = drRow(FieldNameDaysAge)
                comSQL.Parameters.Add("@Grader", SqlDbType.NVarChar).Value = drRow(FieldNameGrader)
                ' GradeDate, like Killdate, goes as Float. Whatever numeric form the row holds is
                ' sent unchanged, and the server column's own type decides any further conversion.
                comSQL.Parameters.Add("@GradeDate", SqlDbType.Float).Value = drRow(FieldNameGradeDate)
                ' Both scan times are bound as Float too, so they must also be numeric in the row.
                comSQL.Parameters.Add("@LeftSideScanTime", SqlDbType.Float).Value = drRow(FieldNameLeftSideScanTime)
                comSQL.Parameters.Add("@RightSideScanTime", SqlDbType.Float).Value = drRow(FieldNameRightSideScanTime)
                comSQL.Parameters.Add("@Hang", SqlDbType.NVarChar).Value = drRow(FieldNameHang)
                comSQL.Parameters.Add("@HGP", SqlDbType.NVarChar).Value = drRow(FieldNameHGP)
                comSQL.Parameters.Add("@Sex", SqlDbType.NVarChar).Value = drRow(FieldNameSex)
                comSQL.Parameters.Add("@Dent", SqlDbType.Float).Value = drRow(FieldNameDent)
                ' LeftSideHSCW, RightSideHSCW and HSCW are three separate values read from the
                ' row, and nothing here derives HSCW from the two sides. For example, with 150.2
                ' and 149.8 in the side fields, the HSCW column gets whatever the row carries, not
                ' a 300.0 computed here.
                comSQL.Parameters.Add("@LeftSideHSCW", SqlDbType.Float).Value = drRow(FieldNameLeftSideHSCW)
                comSQL.Parameters.Add("@RightSideHSCW", SqlDbType.Float).Value = drRow(FieldNameRightSideHSCW)
                comSQL.Parameters.Add("@HSCW", SqlDbType.Float).Value = drRow(FieldNameHSCW)
                comSQL.Parameters.Add("@Brand", SqlDbType.Float).Value = drRow(FieldNameBrand)
                ' Dest is sent as text while Brand, just above, is sent as Float, so neighbouring
                ' values from the same row go through different conversions.
                comSQL.Parameters.Add("@Dest", SqlDbType.NVarChar).Value = drRow(FieldNameDest)
                comSQL.Parameters.Add("@VersionNo", SqlDbType.Float).Value = drRow(FieldNameVersionNo)
                comSQL.Parameters.Add("@P8", SqlDbType.Float).Value = drRow(FieldNameP8)
                comSQL.Parameters.Add("@Lot", SqlDbType.Float).Value = drRow(FieldNameLot)
                comSQL.Parameters.Add("@TBC", SqlDbType.NVarChar).Value = drRow(FieldNameTBC)
                ' HumpCold, OSSCold and RFTCold are bound as Float, whereas HumpHot, OSSHot and
                ' RFTHot near the end go as NVarChar. A row value of 12.5 therefore travels as the
                ' double 12.5 in the cold columns but as the text "12.5" in the hot ones.
                comSQL.Parameters.Add("@HumpCold", SqlDbType.Float).Value = drRow(FieldNameHumpCold)
                comSQL.Parameters.Add("@EMA", SqlDbType.Float).Value = drRow(FieldNameEMA)
                comSQL.Parameters.Add("@OSSCold", SqlDbType.Float).Value = drRow(FieldNameOSSCold)
                comSQL.Parameters.Add("@AUSMB", SqlDbType.Float).Value = drRow(FieldNameAUSMB)
                comSQL.Parameters.Add("@MSAMB", SqlDbType.Float).Value = drRow(FieldNameMSAMB)
                comSQL.Parameters.Add("@MC", SqlDbType.NVarChar).Value = drRow(FieldNameMC)
                comSQL.Parameters.Add("@FC", SqlDbType.Float).Value = drRow(FieldNameFC)
                comSQL.Parameters.Add("@RFTCold", SqlDbType.Float).Value = drRow(FieldNameRFTCold)
                comSQL.Parameters.Add("@PH", SqlDbType.Float).Value = drRow(FieldNamePH)
                comSQL.Parameters.Add("@LoinTEMP", SqlDbType.Float).Value = drRow(FieldNameLoinTEMP)
                comSQL.Parameters.Add("@MFV", SqlDbType.NVarChar).Value = drRow(FieldNameMFV)
                comSQL.Parameters.Add("@Rinse", SqlDbType.NVarChar).Value = drRow(FieldNameRinse)
                comSQL.Parameters.Add("@SaleYard", SqlDbType.NVarChar).Value = drRow(FieldNameSaleYard)
                ' RIB and GradeCode return to Float after the run of text columns, so they need
                ' numeric values in the row.
                comSQL.Parameters.Add("@RIB", SqlDbType.Float).Value = drRow(FieldNameRIB)
                comSQL.Parameters.Add("@GradeCode", SqlDbType.Float).Value = drRow(FieldNameGradeCode)
                ' From here to the end every parameter is NVarChar. The suffix groups (GRL, then
                ' RST, SFR, TSL, SC and CN) follow the same order as the column list, which makes
                ' the two lists easier to check against each other even though only the names must
                ' match.
                comSQL.Parameters.Add("@SPN081GRL", SqlDbType.NVarChar).Value = drRow(FieldNameSPN081GRL)
                comSQL.Parameters.Add("@TDR062GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTDR062GRL)
                comSQL.Parameters.Add("@CUB045GRL", SqlDbType.NVarChar).Value = drRow(FieldNameCUB045GRL)
                comSQL.Parameters.Add("@STA045GRL", SqlDbType.NVarChar).Value = drRow(FieldNameSTA045GRL)
                comSQL.Parameters.Add("@STP045GRL", SqlDbType.NVarChar).Value = drRow(FieldNameSTP045GRL)
                comSQL.Parameters.Add("@OYS036GRL", SqlDbType.NVarChar).Value = drRow(FieldNameOYS036GRL)
                comSQL.Parameters.Add("@BLD096GRL", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096GRL)
                comSQL.Parameters.Add("@RMP131GRL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131GRL)
                comSQL.Parameters.Add("@RMP231GRL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP231GRL)
                comSQL.Parameters.Add("@KNU066GRL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066GRL)
                comSQL.Parameters.Add("@KNU099GRL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099GRL)
                comSQL.Parameters.Add("@EYE075GRL", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075GRL)
                comSQL.Parameters.Add("@TOP001GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP001GRL)
                comSQL.Parameters.Add("@TOP033GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP033GRL)
                comSQL.Parameters.Add("@TOP073GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073GRL)
                ' The RST group starts here; its members appear in the same sequence as the RST
                ' columns in the statement.
                comSQL.Parameters.Add("@SPN081RST", SqlDbType.NVarChar).Value = drRow(FieldNameSPN081RST)
                comSQL.Parameters.Add("@TDR062RST", SqlDbType.NVarChar).Value = drRow(FieldNameTDR062RST)
                comSQL.Parameters.Add("@CUB045RST", SqlDbType.NVarChar).Value = drRow(FieldNameCUB045RST)
                comSQL.Parameters.Add("@STA045RST", SqlDbType.NVarChar).Value = drRow(FieldNameSTA045RST)
                comSQL.Parameters.Add("@STP045RST", SqlDbType.NVarChar).Value = drRow(FieldNameSTP045RST)
                comSQL.Parameters.Add("@OYS036RST", SqlDbType.NVarChar).Value = drRow(FieldNameOYS036RST)
                comSQL.Parameters.Add("@BLD096RST", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096RST)
                comSQL.Parameters.Add("@CTR085RST", SqlDbType.NVarChar).Value = drRow(FieldNameCTR085RST)
                comSQL.Parameters.Add("@RMP131RST", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131RST)
                comSQL.Parameters.Add("@RMP231RST", SqlDbType.NVarChar).Value = drRow(FieldNameRMP231RST)
                comSQL.Parameters.Add("@KNU066RST", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066RST)
                comSQL.Parameters.Add("@KNU099RST", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099RST)
                comSQL.Parameters.Add("@OUT005RST", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005RST)
                comSQL.Parameters.Add("@EYE075RST", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075RST)
                comSQL.Parameters.Add("@TOP073RST", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073RST)
                comSQL.Parameters.Add("@CHK078RST", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078RST)
                ' The SFR group is the longest run in the statement, 37 parameters through
                ' INT037SFR, each bound as text.
                comSQL.Parameters.Add("@SPN081SFR", SqlDbType.NVarChar).Value = drRow(FieldNameSPN081SFR)
                comSQL.Parameters.Add("@TDR034SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTDR034SFR)
                comSQL.Parameters.Add("@TDR062SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTDR062SFR)
                comSQL.Parameters.Add("@CUB045SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCUB045SFR)
                comSQL.Parameters.Add("@STA045SFR", SqlDbType.NVarChar).Value = drRow(FieldNameSTA045SFR)
                comSQL.Parameters.Add("@STP045SFR", SqlDbType.NVarChar).Value = drRow(FieldNameSTP045SFR)
                comSQL.Parameters.Add("@OYS036SFR", SqlDbType.NVarChar).Value = drRow(FieldNameOYS036SFR)
                comSQL.Parameters.Add("@BLD095SFR", SqlDbType.NVarChar).Value = drRow(FieldNameBLD095SFR)
                comSQL.Parameters.Add("@BLD096SFR", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096SFR)
                comSQL.Parameters.Add("@CTR085SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCTR085SFR)
                comSQL.Parameters.Add("@RMP131SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131SFR)
                comSQL.Parameters.Add("@RMP231SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP231SFR)
                comSQL.Parameters.Add("@RMP005SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP005SFR)
                comSQL.Parameters.Add("@RMP032SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP032SFR)
                comSQL.Parameters.Add("@RMP087SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP087SFR)
                comSQL.Parameters.Add("@KNU066SFR", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066SFR)
                comSQL.Parameters.Add("@KNU098SFR", SqlDbType.NVarChar).Value = drRow(FieldNameKNU098SFR)
                comSQL.Parameters.Add("@KNU099SFR", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099SFR)
                comSQL.Parameters.Add("@KNU100SFR", SqlDbType.NVarChar).Value = drRow(FieldNameKNU100SFR)
                comSQL.Parameters.Add("@OUT005SFR", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005SFR)
                comSQL.Parameters.Add("@OUT029SFR", SqlDbType.NVarChar).Value = drRow(FieldNameOUT029SFR)
                comSQL.Parameters.Add("@EYE075SFR", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075SFR)
                comSQL.Parameters.Add("@TOP001SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTOP001SFR)
                comSQL.Parameters.Add("@TOP033SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTOP033SFR)
                comSQL.Parameters.Add("@TOP073SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073SFR)
                comSQL.Parameters.Add("@CHK068SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK068SFR)
                comSQL.Parameters.Add("@CHK074SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074SFR)
                comSQL.Parameters.Add("@CHK078SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078SFR)
                comSQL.Parameters.Add("@CHK081SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK081SFR)
                comSQL.Parameters.Add("@CHK082SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK082SFR)
                comSQL.Parameters.Add("@TFL051SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTFL051SFR)
                comSQL.Parameters.Add("@TFL052SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTFL052SFR)
                comSQL.Parameters.Add("@TFL064SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTFL064SFR)
                comSQL.Parameters.Add("@RIB041SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRIB041SFR)
                comSQL.Parameters.Add("@BRI056SFR", SqlDbType.NVarChar).Value = drRow(FieldNameBRI056SFR)
                comSQL.Parameters.Add("@BRI057SFR", SqlDbType.NVarChar).Value = drRow(FieldNameBRI057SFR)
                comSQL.Parameters.Add("@INT037SFR", SqlDbType.NVarChar).Value = drRow(FieldNameINT037SFR)
                ' The TSL group starts here. Some TSL columns, such as TDR062TSL, are not in this
                ' run; they are bound further down alongside the columns appended at the tail of
                ' the statement.
                comSQL.Parameters.Add("@SPN081TSL", SqlDbType.NVarChar).Value = drRow(FieldNameSPN081TSL)
                comSQL.Parameters.Add("@CUB045TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCUB045TSL)
                comSQL.Parameters.Add("@STA045TSL", SqlDbType.NVarChar).Value = drRow(FieldNameSTA045TSL)
                comSQL.Parameters.Add("@STP045TSL", SqlDbType.NVarChar).Value = drRow(FieldNameSTP045TSL)
                comSQL.Parameters.Add("@OYS036TSL", SqlDbType.NVarChar).Value = drRow(FieldNameOYS036TSL)
                comSQL.Parameters.Add("@BLD096TSL", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096TSL)
                comSQL.Parameters.Add("@CTR085TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCTR085TSL)
                comSQL.Parameters.Add("@RMP131TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131TSL)
                comSQL.Parameters.Add("@RMP231TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP231TSL)
                comSQL.Parameters.Add("@RMP005TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP005TSL)
                comSQL.Parameters.Add("@KNU066TSL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066TSL)
                comSQL.Parameters.Add("@KNU098TSL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU098TSL)
                comSQL.Parameters.Add("@KNU099TSL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099TSL)
                comSQL.Parameters.Add("@KNU100TSL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU100TSL)
                comSQL.Parameters.Add("@OUT005TSL", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005TSL)
                comSQL.Parameters.Add("@OUT029TSL", SqlDbType.NVarChar).Value = drRow(FieldNameOUT029TSL)
                comSQL.Parameters.Add("@EYE075TSL", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075TSL)
                comSQL.Parameters.Add("@TOP001TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP001TSL)
                comSQL.Parameters.Add("@TOP033TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP033TSL)
                comSQL.Parameters.Add("@TOP073TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073TSL)
                comSQL.Parameters.Add("@CHK068TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK068TSL)
                comSQL.Parameters.Add("@CHK074TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074TSL)
                comSQL.Parameters.Add("@CHK078TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078TSL)
                comSQL.Parameters.Add("@BRI056TSL", SqlDbType.NVarChar).Value = drRow(FieldNameBRI056TSL)
                comSQL.Parameters.Add("@BRI057TSL", SqlDbType.NVarChar).Value = drRow(FieldNameBRI057TSL)
                ' The SC group starts here, and like the groups before it is bound entirely as
                ' NVarChar.
                comSQL.Parameters.Add("@BLD096SC", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096SC)
                comSQL.Parameters.Add("@CTR085SC", SqlDbType.NVarChar).Value = drRow(FieldNameCTR085SC)
                comSQL.Parameters.Add("@KNU066SC", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066SC)
                comSQL.Parameters.Add("@KNU098SC", SqlDbType.NVarChar).Value = drRow(FieldNameKNU098SC)
                comSQL.Parameters.Add("@KNU099SC", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099SC)
                comSQL.Parameters.Add("@KNU100SC", SqlDbType.NVarChar).Value = drRow(FieldNameKNU100SC)
                comSQL.Parameters.Add("@OUT005SC", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005SC)
                comSQL.Parameters.Add("@OUT029SC", SqlDbType.NVarChar).Value = drRow(FieldNameOUT029SC)
                comSQL.Parameters.Add("@EYE075SC", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075SC)
                comSQL.Parameters.Add("@TOP001SC", SqlDbType.NVarChar).Value = drRow(FieldNameTOP001SC)
                comSQL.Parameters.Add("@TOP033SC", SqlDbType.NVarChar).Value = drRow(FieldNameTOP033SC)
                comSQL.Parameters.Add("@TOP073SC", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073SC)
                comSQL.Parameters.Add("@CHK078SC", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078SC)
                comSQL.Parameters.Add("@TFL051SC", SqlDbType.NVarChar).Value = drRow(FieldNameTFL051SC)
                comSQL.Parameters.Add("@TFL064SC", SqlDbType.NVarChar).Value = drRow(FieldNameTFL064SC)
                comSQL.Parameters.Add("@BRI056SC", SqlDbType.NVarChar).Value = drRow(FieldNameBRI056SC)
                comSQL.Parameters.Add("@BRI057SC", SqlDbType.NVarChar).Value = drRow(FieldNameBRI057SC)
                ' FQshinSC and HQshinSC mix upper and lower case, unlike the other names; any edit
                ' must keep the spelling identical in the column list, the placeholder and the
                ' FieldName constant.
                comSQL.Parameters.Add("@FQshinSC", SqlDbType.NVarChar).Value = drRow(FieldNameFQshinSC)
                comSQL.Parameters.Add("@HQshinSC", SqlDbType.NVarChar).Value = drRow(FieldNameHQshinSC)
                ' The CN group is three columns long and ends the main blocks of the statement.
                comSQL.Parameters.Add("@OUT005CN", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005CN)
                comSQL.Parameters.Add("@EYE075CN", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075CN)
                comSQL.Parameters.Add("@BRI056CN", SqlDbType.NVarChar).Value = drRow(FieldNameBRI056CN)
                ' From here on, columns from earlier suffix groups appear again, for example
                ' TDR034GRL after the CN group. This matches their place at the tail of both SQL
                ' lists, and because columns pair with placeholders by position, they must stay at
                ' the end of both lists in the same order.
                comSQL.Parameters.Add("@TDR034GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTDR034GRL)
                comSQL.Parameters.Add("@TDR063GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTDR063GRL)
                comSQL.Parameters.Add("@RMP005GRL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP005GRL)
                comSQL.Parameters.Add("@CHK074GRL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074GRL)
                comSQL.Parameters.Add("@CHK078GRL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078GRL)
                comSQL.Parameters.Add("@RMP087RST", SqlDbType.NVarChar).Value = drRow(FieldNameRMP087RST)
                comSQL.Parameters.Add("@CHK074RST", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074RST)
                ' These TSL columns belong with the group above but sit in the tail section of the
                ' statement; their placeholders occupy matching tail positions in VALUES.
                comSQL.Parameters.Add("@TDR062TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTDR062TSL)
                comSQL.Parameters.Add("@RMP032TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP032TSL)
                comSQL.Parameters.Add("@RMP087TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP087TSL)
                comSQL.Parameters.Add("@CHK081TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK081TSL)
                comSQL.Parameters.Add("@CHK082TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK082TSL)
                comSQL.Parameters.Add("@TFL052TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTFL052TSL)
                comSQL.Parameters.Add("@TFL064TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTFL064TSL)
                ' The remaining SC columns are likewise placed in the tail section rather than
                ' with the main SC group.
                comSQL.Parameters.Add("@RMP131SC", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131SC)
                comSQL.Parameters.Add("@RMP087SC", SqlDbType.NVarChar).Value = drRow(FieldNameRMP087SC)
                comSQL.Parameters.Add("@CHK068SC", SqlDbType.NVarChar).Value = drRow(FieldNameCHK068SC)
                comSQL.Parameters.Add("@CHK074SC", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074SC)
                comSQL.Parameters.Add("@CHK081SC", SqlDbType.NVarChar).Value = drRow(FieldNameCHK081SC)
                comSQL.Parameters.Add("@TFL052SC", SqlDbType.NVarChar).Value = drRow(FieldNameTFL052SC)
                ' NLIS, Yield and GradeMethod are bound as text, so a numeric Yield in the row is
                ' sent as its string form, and the server column type decides whether it is
                ' converted back.
                comSQL.Parameters.Add("@NLIS", SqlDbType.NVarChar).Value = drRow(FieldNameNLIS)
                comSQL.Parameters.Add("@Yield", SqlDbType.NVarChar).Value = drRow(FieldNameYield)
                comSQL.Parameters.Add("@GradeMethod", SqlDbType.NVarChar).Value = drRow(FieldNameGradeMethod)
                ' The hot measurements go as NVarChar, in contrast to the Float binding of their
                ' cold counterparts earlier.
                comSQL.Parameters.Add("@HumpHot", SqlDbType.NVarChar).Value = drRow(FieldNameHumpHot)
                comSQL.Parameters.Add("@OSSHot", SqlDbType.NVarChar).Value = drRow(FieldNameOSSHot)
                comSQL.Parameters.Add("@RFTHot", SqlDbType.NVarChar).Value = drRow(FieldNameRFTHot)
                ' OUT005GRL and RMP005RST are the last two entries in both the column list and the
                ' VALUES list, so a new column appended after them must go last in all three
                ' places.
                comSQL.Parameters.Add("@OUT005GRL", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005GRL)
                comSQL.Parameters.Add("@RMP005RST", SqlDbType.NVarChar).Value = drRow(FieldNameRMP005RST)
                ' All 183 parameters bound above are sent with the statement in one round trip.
                ' The returned row count is discarded, so a normal return means only that the
                ' server raised no error. If the connection is not open, SqlClient throws
                ' InvalidOperationException here. A key conflict, if the table enforces one, comes
                ' back as a SqlException, and both are wrapped by the general catch.
                comSQL.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that the general handler below does not turn
            ' it into an ApplicationException, and outer code still sees the abort with its own
            ' type.
            Throw
        Catch ex As Exception
            ' Every other exception is wrapped with a fixed prefix naming the table plus the
            ' original message. That covers reading drRow, a failed type conversion, a closed
            ' connection, a timeout, a pending transaction or a server error. The original is kept
            ' as InnerException, so callers can still inspect details such as a SqlException's
            ' error number.
            Throw New ApplicationException("clsDbMSAMasterTestFile.Insert: Error inserting record to table ""MSAMasterTestFile"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
