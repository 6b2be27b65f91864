' Writes one row into the MSAMasterTestFile table from the field values of a
' clsDrMSAMasterTestFile record, using a single parameterised INSERT. The SQL text is a fixed
' constant that names each column and a matching @parameter. The method then binds each parameter
' by reading drRow.Item with the class's FieldName constant for that column, and sends the
' statement once. Each call opens its own connection from Connection.PcsConnectionString and
' disposes it on exit, with no transaction around the insert. Any failure other than a thread
' abort is rethrown as an ApplicationException that carries the original exception inside it.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbMSAMasterTestFile


    ''' <summary>
    ''' Shared and Friend, so code in the same assembly calls it without creating an instance. drRow
    ''' must not be Nothing: drRow.Item is called on it for every parameter, so Nothing raises a
    ''' NullReferenceException at the first binding, and the generic catch below wraps it. Nothing
    ''' is returned. Success is signalled only by returning without an exception, because the
    ''' affected-row count from ExecuteNonQuery is discarded.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrMSAMasterTestFile)
        ' The Try covers the whole body, including opening the connection. Connection failures,
        ' value conversion failures and errors raised by SQL Server therefore all pass through the
        ' same two catch blocks at the end.
        Try
            ' The column list and the VALUES list pair up by position, not by name. The first
            ' column [EQSREF] takes the first value @EQSREF, the second [Plant] takes @Plant, and
            ' so on to [RMP005RST] with @RMP005RST. Adding a column means inserting it into both
            ' lists at the same position and adding a matching Parameters.Add below. An @name left
            ' in VALUES with no parameter added makes SQL Server reject the batch as an undeclared
            ' variable. The text is a compile-time constant built only from literals, so record
            ' values never enter the SQL text itself.
            Const cmdText As String = "INSERT INTO [MSAMasterTestFile] " _
                                    & "([EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], " _
                                    & "[BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], " _
                                    & "[Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], " _
                                    & "[HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], " _
                                    & "[TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], " _
                                    & "[MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], " _
                                    & "[SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], " _
                                    & "[STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], " _
                                    & "[EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], " _
                                    & "[CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], " _
                                    & "[RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], " _
                                    & "[TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], " _
                                    & "[STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], " _
                                    & "[RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], " _
                                    & "[KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], " _
                                    & "[TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], " _
                                    & "[CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], " _
                                    & "[BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], " _
                                    & "[STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], " _
                                    & "[KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], " _
                                    & "[TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], " _
                                    & "[BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], " _
                                    & "[KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], " _
                                    & "[TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], " _
                                    & "[BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], " _
                                    & "[TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], " _
                                    & "[CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], " _
                                    & "[TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], " _
                                    & "[CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], " _
                                    & "[OSSHot], [RFTHot], [OUT005GRL], [RMP005RST]) " _
                                    & "VALUES (@EQSREF, @Plant, @Killdate, @BodyNo, @Producer, @StratCode, " _
                                    & "@BoningGroup, @DaysAge, @Grader, @GradeDate, @LeftSideScanTime, @RightSideScanTime, " _
                                    & "@Hang, @HGP, @Sex, @Dent, @LeftSideHSCW, @RightSideHSCW, " _
                                    & "@HSCW, @Brand, @Dest, @VersionNo, @P8, @Lot, " _
                                    & "@TBC, @HumpCold, @EMA, @OSSCold, @AUSMB, @MSAMB, " _
                                    & "@MC, @FC, @RFTCold, @PH, @LoinTEMP, @MFV, @Rinse, " _
                                    & "@SaleYard, @RIB, @GradeCode, @SPN081GRL, @TDR062GRL, @CUB045GRL, " _
                                    & "@STA045GRL, @STP045GRL, @OYS036GRL, @BLD096GRL, @RMP131GRL, @RMP231GRL, @KNU066GRL, @KNU099GRL, " _
                                    & "@EYE075GRL, @TOP001GRL, @TOP033GRL, @TOP073GRL, @SPN081RST, @TDR062RST, " _
                                    & "@CUB045RST, @STA045RST, @STP045RST, @OYS036RST, @BLD096RST, @CTR085RST, " _
                                    & "@RMP131RST, @RMP231RST, @KNU066RST, @KNU099RST, @OUT005RST, @EYE075RST, " _
                                    & "@TOP073RST, @CHK078RST, @SPN081SFR, @TDR034SFR, @TDR062SFR, @CUB045SFR, " _
                                    & "@STA045SFR, @STP045SFR, @OYS036SFR, @BLD095SFR, @BLD096SFR, @CTR085SFR, " _
                                    & "@RMP131SFR, @RMP231SFR, @RMP005SFR, @RMP032SFR, @RMP087SFR, @KNU066SFR, " _
                                    & "@KNU098SFR, @KNU099SFR, @KNU100SFR, @OUT005SFR, @OUT029SFR, @EYE075SFR, " _
                                    & "@TOP001SFR, @TOP033SFR, @TOP073SFR, @CHK068SFR, @CHK074SFR, @CHK078SFR, " _
                                    & "@CHK081SFR, @CHK082SFR, @TFL051SFR, @TFL052SFR, @TFL064SFR, @RIB041SFR, " _
                                    & "@BRI056SFR, @BRI057SFR, @INT037SFR, @SPN081TSL, @CUB045TSL, @STA045TSL, " _
                                    & "@STP045TSL, @OYS036TSL, @BLD096TSL, @CTR085TSL, @RMP131TSL, @RMP231TSL, @RMP005TSL, @KNU066TSL, " _
                                    & "@KNU098TSL, @KNU099TSL, @KNU100TSL, @OUT005TSL, @OUT029TSL, @EYE075TSL, " _
                                    & "@TOP001TSL, @TOP033TSL, @TOP073TSL, @CHK068TSL, @CHK074TSL, @CHK078TSL, " _
                                    & "@BRI056TSL, @BRI057TSL, @BLD096SC, @CTR085SC, @KNU066SC, @KNU098SC, " _
                                    & "@KNU099SC, @KNU100SC, @OUT005SC, @OUT029SC, @EYE075SC, @TOP001SC, " _
                                    & "@TOP033SC, @TOP073SC, @CHK078SC, @TFL051SC, @TFL064SC, @BRI056SC, " _
                                    & "@BRI057SC, @FQshinSC, @HQshinSC, @OUT005CN, @EYE075CN, @BRI056CN, " _
                                    & "@TDR034GRL, @TDR063GRL, @RMP005GRL, @CHK074GRL, @CHK078GRL, @RMP087RST, " _
                                    & "@CHK074RST, @TDR062TSL, @RMP032TSL, @RMP087TSL, @CHK081TSL, @CHK082TSL, " _
                                    & "@TFL052TSL, @TFL064TSL, @RMP131SC, @RMP087SC, @CHK068SC, @CHK074SC, " _
                                    & "@CHK081SC, @TFL052SC, @NLIS, @Yield, @GradeMethod, @HumpHot, " _
                                    & "@OSSHot, @RFTHot, @OUT005GRL, @RMP005RST)"
            ' Using guarantees the connection is disposed even when ExecuteNonQuery or a parameter
            ' binding throws. That is the path where the explicit Close further down is skipped.
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before any parameter is built. An unreachable server or
                ' a bad connection string therefore fails here, before any value is read from
                ' drRow.
                cn.Open()
                ' CommandType is left at its default, Text. The constant above is sent as a batch,
                ' and the parameters are bound to it by name.
                Using cmd As New SqlCommand(cmdText, cn)
                    ' Thirty seconds is also the SqlCommand default. An insert that waits longer,
                    ' for example behind locks, ends in a timeout SqlException, which the generic
                    ' catch wraps.
                    cmd.CommandTimeout = 30

                    ' Every binding follows the same pattern: the SqlDbType chosen here decides
                    ' how the drRow value is converted when the command runs. Float maps to SQL
                    ' float, a double-precision number. A value that cannot be converted to the
                    ' declared type fails at ExecuteNonQuery, not at this assignment. Parameters
                    ' are matched by name, so the order of these Add calls is not required by SQL
                    ' Server. It mirrors the column list so the three lists can be checked against
                    ' each other by eye.
                    cmd.Parameters.Add("@EQSREF", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameEQSREF)
                    cmd.Parameters.Add("@Plant", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNamePlant)
                    ' Killdate is bound as Float rather than a date type. Whatever drRow holds for
                    ' it must already be convertible to a number, and the same holds for GradeDate
                    ' and both scan times below.
                    cmd.Parameters.Add("@Killdate", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameKilldate)
                    cmd.Parameters.Add("@BodyNo", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameBodyNo)
                    cmd.Parameters.Add("@Producer", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameProducer)
                    cmd.Parameters.Add("@StratCode", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameStratCode)
                    ' This is the first NVarChar binding. No Size is passed, so SqlClient takes
                    ' the length from each value as it is sent. A non-string value is converted to
                    ' text rather than rejected.
                    cmd.Parameters.Add("@BoningGroup", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameBoningGroup)
                    cmd.Parameters.Add("@DaysAge", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameDaysAge)
                    cmd.Parameters.Add("@Grader", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameGrader)
                    cmd.Parameters.Add("@GradeDate", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameGradeDate)
                    cmd.Parameters.Add("@LeftSideScanTime", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameLeftSideScanTime)
                    cmd.Parameters.Add("@RightSideScanTime", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRightSideScanTime)
                    ' nVarChar written in lower case is the same SqlDbType member as NVarChar,
                    ' because Visual Basic identifiers are case-insensitive. Hang, HGP and Sex are
                    ' bound exactly like the other text parameters.
                    cmd.Parameters.Add("@Hang", SqlDbType.nVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameHang)
                    cmd.Parameters.Add("@HGP", SqlDbType.nVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameHGP)
                    cmd.Parameters.Add("@Sex", SqlDbType.nVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameSex)
                    cmd.Parameters.Add("@Dent", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameDent)
                    cmd.Parameters.Add("@LeftSideHSCW", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameLeftSideHSCW)
                    cmd.Parameters.Add("@RightSideHSCW", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRightSideHSCW)
                    cmd.Parameters.Add("@HSCW", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameHSCW)
                    cmd.Parameters.Add("@Brand", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameBrand)
                    cmd.Parameters.Add("@Dest", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameDest)
                    cmd.Parameters.Add("@VersionNo", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameVersionNo)
                    cmd.Parameters.Add("@P8", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameP8)
                    cmd.Parameters.Add("@Lot", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameLot)
                    cmd.Parameters.Add("@TBC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTBC)
                    ' HumpCold, OSSCold and RFTCold are bound as Float. Their counterparts
                    ' HumpHot, OSSHot and RFTHot near the end are bound as NVarChar. When changing
                    ' one of a pair, do not assume the other shares its type.
                    cmd.Parameters.Add("@HumpCold", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameHumpCold)
                    cmd.Parameters.Add("@EMA", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameEMA)
                    cmd.Parameters.Add("@OSSCold", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameOSSCold)
                    cmd.Parameters.Add("@AUSMB", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameAUSMB)
                    cmd.Parameters.Add("@MSAMB", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameMSAMB)
                    cmd.Parameters.Add("@MC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameMC)
                    cmd.Parameters.Add("@FC", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameFC)
                    cmd.Parameters.Add("@RFTCold", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRFTCold)
                    cmd.Parameters.Add("@PH", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNamePH)
                    cmd.Parameters.Add("@LoinTEMP", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameLoinTEMP)
                    cmd.Parameters.Add("@MFV", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameMFV)
                    cmd.Parameters.Add("@Rinse", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRinse)
                    cmd.Parameters.Add("@SaleYard", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameSaleYard)
                    cmd.Parameters.Add("@RIB", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRIB)
                    ' GradeCode is the last Float binding. Every parameter after it is sent as
                    ' NVarChar, whatever its values look like.
                    cmd.Parameters.Add("@GradeCode", SqlDbType.Float).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameGradeCode)
                    ' This starts the block of GRL-suffixed columns, in the same order as they
                    ' appear in the column list, from SPN081GRL to TOP073GRL.
                    cmd.Parameters.Add("@SPN081GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameSPN081GRL)
                    cmd.Parameters.Add("@TDR062GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTDR062GRL)
                    cmd.Parameters.Add("@CUB045GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCUB045GRL)
                    cmd.Parameters.Add("@STA045GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameSTA045GRL)
                    cmd.Parameters.Add("@STP045GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameSTP045GRL)
                    cmd.Parameters.Add("@OYS036GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameOYS036GRL)
                    cmd.Parameters.Add("@BLD096GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameBLD096GRL)
                    cmd.Parameters.Add("@RMP131GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP131GRL)
                    cmd.Parameters.Add("@RMP231GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP231GRL)
                    cmd.Parameters.Add("@KNU066GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameKNU066GRL)
                    cmd.Parameters.Add("@KNU099GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameKNU099GRL)
                    cmd.Parameters.Add("@EYE075GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameEYE075GRL)
                    cmd.Parameters.Add("@TOP001GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTOP001GRL)
                    cmd.Parameters.Add("@TOP033GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTOP033GRL)
                    cmd.Parameters.Add("@TOP073GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTOP073GRL)
                    ' The RST-suffixed block follows, again in column-list order, ending with
                    ' CHK078RST.
                    cmd.Parameters.Add("@SPN081RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameSPN081RST)
                    cmd.Parameters.Add("@TDR062RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTDR062RST)
                    cmd.Parameters.Add("@CUB045RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCUB045RST)
                    cmd.Parameters.Add("@STA045RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameSTA045RST)
                    cmd.Parameters.Add("@STP045RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameSTP045RST)
                    cmd.Parameters.Add("@OYS036RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameOYS036RST)
                    cmd.Parameters.Add("@BLD096RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameBLD096RST)
                    cmd.Parameters.Add("@CTR085RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCTR085RST)
                    cmd.Parameters.Add("@RMP131RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP131RST)
                    cmd.Parameters.Add("@RMP231RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP231RST)
                    cmd.Parameters.Add("@KNU066RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameKNU066RST)
                    cmd.Parameters.Add("@KNU099RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameKNU099RST)
                    cmd.Parameters.Add("@OUT005RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameOUT005RST)
                    cmd.Parameters.Add("@EYE075RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameEYE075RST)
                    cmd.Parameters.Add("@TOP073RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTOP073RST)
                    cmd.Parameters.Add("@CHK078RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK078RST)
                    ' The SFR-suffixed block runs from SPN081SFR to INT037SFR, matching the run of
                    ' SFR columns in the INSERT text.
                    cmd.Parameters.Add("@SPN081SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameSPN081SFR)
                    cmd.Parameters.Add("@TDR034SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTDR034SFR)
                    cmd.Parameters.Add("@TDR062SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTDR062SFR)
                    cmd.Parameters.Add("@CUB045SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCUB045SFR)
                    cmd.Parameters.Add("@STA045SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameSTA045SFR)
                    cmd.Parameters.Add("@STP045SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameSTP045SFR)
                    cmd.Parameters.Add("@OYS036SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameOYS036SFR)
                    cmd.Parameters.Add("@BLD095SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameBLD095SFR)
                    cmd.Parameters.Add("@BLD096SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameBLD096SFR)
                    cmd.Parameters.Add("@CTR085SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCTR085SFR)
                    cmd.Parameters.Add("@RMP131SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP131SFR)
                    cmd.Parameters.Add("@RMP231SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP231SFR)
                    cmd.Parameters.Add("@RMP005SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP005SFR)
                    cmd.Parameters.Add("@RMP032SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP032SFR)
                    cmd.Parameters.Add("@RMP087SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP087SFR)
                    cmd.Parameters.Add("@KNU066SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameKNU066SFR)
                    cmd.Parameters.Add("@KNU098SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameKNU098SFR)
                    cmd.Parameters.Add("@KNU099SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameKNU099SFR)
                    cmd.Parameters.Add("@KNU100SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameKNU100SFR)
                    cmd.Parameters.Add("@OUT005SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameOUT005SFR)
                    cmd.Parameters.Add("@OUT029SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameOUT029SFR)
                    cmd.Parameters.Add("@EYE075SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameEYE075SFR)
                    cmd.Parameters.Add("@TOP001SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTOP001SFR)
                    cmd.Parameters.Add("@TOP033SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTOP033SFR)
                    cmd.Parameters.Add("@TOP073SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTOP073SFR)
                    cmd.Parameters.Add("@CHK068SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK068SFR)
                    cmd.Parameters.Add("@CHK074SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK074SFR)
                    cmd.Parameters.Add("@CHK078SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK078SFR)
                    cmd.Parameters.Add("@CHK081SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK081SFR)
                    cmd.Parameters.Add("@CHK082SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK082SFR)
                    cmd.Parameters.Add("@TFL051SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTFL051SFR)
                    cmd.Parameters.Add("@TFL052SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTFL052SFR)
                    cmd.Parameters.Add("@TFL064SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTFL064SFR)
                    cmd.Parameters.Add("@RIB041SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRIB041SFR)
                    cmd.Parameters.Add("@BRI056SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameBRI056SFR)
                    cmd.Parameters.Add("@BRI057SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameBRI057SFR)
                    cmd.Parameters.Add("@INT037SFR", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameINT037SFR)
                    ' The TSL-suffixed block runs from SPN081TSL to BRI057TSL. TDR062TSL and a few
                    ' other TSL columns are not here; they are bound in the trailing block further
                    ' down, matching where the column list places them.
                    cmd.Parameters.Add("@SPN081TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameSPN081TSL)
                    cmd.Parameters.Add("@CUB045TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCUB045TSL)
                    cmd.Parameters.Add("@STA045TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameSTA045TSL)
                    cmd.Parameters.Add("@STP045TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameSTP045TSL)
                    cmd.Parameters.Add("@OYS036TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameOYS036TSL)
                    cmd.Parameters.Add("@BLD096TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameBLD096TSL)
                    cmd.Parameters.Add("@CTR085TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCTR085TSL)
                    cmd.Parameters.Add("@RMP131TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP131TSL)
                    cmd.Parameters.Add("@RMP231TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP231TSL)
                    cmd.Parameters.Add("@RMP005TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP005TSL)
                    cmd.Parameters.Add("@KNU066TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameKNU066TSL)
                    cmd.Parameters.Add("@KNU098TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameKNU098TSL)
                    cmd.Parameters.Add("@KNU099TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameKNU099TSL)
                    cmd.Parameters.Add("@KNU100TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameKNU100TSL)
                    cmd.Parameters.Add("@OUT005TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameOUT005TSL)
                    cmd.Parameters.Add("@OUT029TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameOUT029TSL)
                    cmd.Parameters.Add("@EYE075TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameEYE075TSL)
                    cmd.Parameters.Add("@TOP001TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTOP001TSL)
                    cmd.Parameters.Add("@TOP033TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTOP033TSL)
                    cmd.Parameters.Add("@TOP073TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTOP073TSL)
                    cmd.Parameters.Add("@CHK068TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK068TSL)
                    cmd.Parameters.Add("@CHK074TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK074TSL)
                    cmd.Parameters.Add("@CHK078TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK078TSL)
                    cmd.Parameters.Add("@BRI056TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameBRI056TSL)
                    cmd.Parameters.Add("@BRI057TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameBRI057TSL)
                    ' The SC-suffixed block runs from BLD096SC to HQshinSC, followed by three
                    ' CN-suffixed columns.
                    cmd.Parameters.Add("@BLD096SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameBLD096SC)
                    cmd.Parameters.Add("@CTR085SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCTR085SC)
                    cmd.Parameters.Add("@KNU066SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameKNU066SC)
                    cmd.Parameters.Add("@KNU098SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameKNU098SC)
                    cmd.Parameters.Add("@KNU099SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameKNU099SC)
                    cmd.Parameters.Add("@KNU100SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameKNU100SC)
                    cmd.Parameters.Add("@OUT005SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameOUT005SC)
                    cmd.Parameters.Add("@OUT029SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameOUT029SC)
                    cmd.Parameters.Add("@EYE075SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameEYE075SC)
                    cmd.Parameters.Add("@TOP001SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTOP001SC)
                    cmd.Parameters.Add("@TOP033SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTOP033SC)
                    cmd.Parameters.Add("@TOP073SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTOP073SC)
                    cmd.Parameters.Add("@CHK078SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK078SC)
                    cmd.Parameters.Add("@TFL051SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTFL051SC)
                    cmd.Parameters.Add("@TFL064SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTFL064SC)
                    cmd.Parameters.Add("@BRI056SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameBRI056SC)
                    cmd.Parameters.Add("@BRI057SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameBRI057SC)
                    cmd.Parameters.Add("@FQshinSC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameFQshinSC)
                    cmd.Parameters.Add("@HQshinSC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameHQshinSC)
                    cmd.Parameters.Add("@OUT005CN", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameOUT005CN)
                    cmd.Parameters.Add("@EYE075CN", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameEYE075CN)
                    cmd.Parameters.Add("@BRI056CN", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameBRI056CN)
                    ' From here to the end, columns are bound in the order of the tail of the
                    ' INSERT text, not grouped by suffix. This mirrors how the column and VALUES
                    ' lists end. Moving one of these lines is harmless because binding is by name,
                    ' but the two SQL lists must keep their positions in step with each other.
                    cmd.Parameters.Add("@TDR034GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTDR034GRL)
                    cmd.Parameters.Add("@TDR063GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTDR063GRL)
                    cmd.Parameters.Add("@RMP005GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP005GRL)
                    cmd.Parameters.Add("@CHK074GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK074GRL)
                    cmd.Parameters.Add("@CHK078GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK078GRL)
                    cmd.Parameters.Add("@RMP087RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP087RST)
                    cmd.Parameters.Add("@CHK074RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK074RST)
                    cmd.Parameters.Add("@TDR062TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTDR062TSL)
                    cmd.Parameters.Add("@RMP032TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP032TSL)
                    cmd.Parameters.Add("@RMP087TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP087TSL)
                    cmd.Parameters.Add("@CHK081TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK081TSL)
                    cmd.Parameters.Add("@CHK082TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK082TSL)
                    cmd.Parameters.Add("@TFL052TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTFL052TSL)
                    cmd.Parameters.Add("@TFL064TSL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTFL064TSL)
                    cmd.Parameters.Add("@RMP131SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP131SC)
                    cmd.Parameters.Add("@RMP087SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP087SC)
                    cmd.Parameters.Add("@CHK068SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK068SC)
                    cmd.Parameters.Add("@CHK074SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK074SC)
                    cmd.Parameters.Add("@CHK081SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameCHK081SC)
                    cmd.Parameters.Add("@TFL052SC", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameTFL052SC)
                    ' NLIS, Yield, GradeMethod and the three Hot values are all sent as text.
                    ' Yield is therefore stored through a string parameter, even if drRow holds a
                    ' number for it.
                    cmd.Parameters.Add("@NLIS", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameNLIS)
                    cmd.Parameters.Add("@Yield", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameYield)
                    cmd.Parameters.Add("@GradeMethod", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameGradeMethod)
                    cmd.Parameters.Add("@HumpHot", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameHumpHot)
                    cmd.Parameters.Add("@OSSHot", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameOSSHot)
                    cmd.Parameters.Add("@RFTHot", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRFTHot)
                    cmd.Parameters.Add("@OUT005GRL", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameOUT005GRL)
                    ' This is the last binding, matching the last column and the last VALUES
                    ' entry. A new column appended to the end of both SQL lists would get its Add
                    ' call after this line.
                    cmd.Parameters.Add("@RMP005RST", SqlDbType.NVarChar).Value = drRow.Item(clsDbMSAMasterTestFile.FieldNameRMP005RST)
                    ' The INSERT is sent here, with its parameters, as a single statement. On
                    ' failure no partial row is left, because one INSERT statement is applied as a
                    ' whole or not at all. Conversion errors, constraint violations the table
                    ' defines and timeouts all surface from this call. The returned row count is
                    ' not checked.
                    cmd.ExecuteNonQuery()
                End Using
                ' The connection is closed once the command has been disposed. If anything above
                ' throws, this line is skipped, and the enclosing Using's disposal closes the
                ' connection instead.
                cn.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so it is not wrapped in an
            ' ApplicationException and keeps its own type and stack. This catch must stay before
            ' the generic one. Catch clauses are tested in order, so a ThreadAbortException would
            ' otherwise be caught as an Exception.
            Throw
        Catch ex As Exception
            ' Every other failure becomes an ApplicationException. Its message is the fixed class
            ' and "Insert" prefix, the table name in quotes, then the original message, and the
            ' original exception is kept as InnerException. Callers that need SqlException
            ' details, such as the error number, must read them from InnerException.
            Throw New ApplicationException("clsDbMSAMasterTestFile.Insert: Error inserting record to table ""MSAMasterTestFile"": " & ex.Message, ex)
        End Try
    End Sub

End Class
