Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region " Update Table "

    ''' <summary>
    ''' Update all Non-Primary Key Fields in the MSAMasterTestFile Table.
    ''' </summary>
    ''' <param name="scConnection">Open SQLConnection</param>
    ''' <param name="drRow">MSAMasterTestFileRow containing Non-Primary-Key Fields to be Updated</param>
    Friend Shared Sub Update( _
                 ByVal scConnection As SqlConnection, _
                 ByVal drRow As clsDbMSAMasterTestFile.clsDrMSAMasterTestFile)
        ' Errors will be passed back to the calling procedure.

        Try

            ' Every column after SET needs a matching @name added below. SqlClient binds
            ' parameters by name, not by position, so the .Add order need not follow this list. A
            ' placeholder with no parameter makes the whole statement fail with an
            ' undeclared-variable error. Adding a column therefore takes three edits: an entry
            ' here, an .Add line below, and a field name constant for the row.
            Dim strUpdate As String = _
                "UPDATE [MSAMasterTestFile]" & _
                   " SET [EQSREF] = @EQSREF" & _
                     ", [Plant] = @Plant" & _
                     ", [Killdate] = @Killdate" & _
                     ", [BodyNo] = @BodyNo" & _
                     ", [Producer] = @Producer" & _
                     ", [StratCode] = @StratCode" & _
                     ", [BoningGroup] = @BoningGroup" & _
                     ", [DaysAge] = @DaysAge" & _
                     ", [Grader] = @Grader" & _
                     ", [GradeDate] = @GradeDate" & _
                     ", [LeftSideScanTime] = @LeftSideScanTime" & _
                     ", [RightSideScanTime] = @RightSideScanTime" & _
                     ", [Hang] = @Hang" & _
                     ", [HGP] = @HGP" & _
                     ", [Sex] = @Sex" & _
                     ", [Dent] = @Dent" & _
                     ", [LeftSideHSCW] = @LeftSideHSCW" & _
                     ", [RightSideHSCW] = @RightSideHSCW" & _
                     ", [HSCW] = @HSCW" & _
                     ", [Brand] = @Brand" & _
                     ", [Dest] = @Dest" & _
                     ", [VersionNo] = @VersionNo" & _
                     ", [P8] = @P8" & _
                     ", [Lot] = @Lot" & _
                     ", [TBC] = @TBC" & _
                     ", [HumpCold] = @HumpCold" & _
                     ", [EMA] = @EMA" & _
                     ", [OSSCold] = @OSSCold" & _
                     ", [AUSMB] = @AUSMB" & _
                     ", [MSAMB] = @MSAMB" & _
                     ", [MC] = @MC" & _
                     ", [FC] = @FC" & _
                     ", [RFTCold] = @RFTCold" & _
                     ", [PH] = @PH" & _
                     ", [LoinTEMP] = @LoinTEMP" & _
                     ", [MFV] = @MFV" & _
                     ", [Rinse] = @Rinse" & _
                     ", [SaleYard] = @SaleYard" & _
                     ", [RIB] = @RIB" & _
                     ", [GradeCode] = @GradeCode" & _
                     ", [SPN081GRL] = @SPN081GRL" & _
                     ", [TDR062GRL] = @TDR062GRL" & _
                     ", [CUB045GRL] = @CUB045GRL" & _
                     ", [STA045GRL] = @STA045GRL" & _
                     ", [STP045GRL] = @STP045GRL" & _
                     ", [OYS036GRL] = @OYS036GRL" & _
                     ", [BLD096GRL] = @BLD096GRL" & _
                     ", [RMP131GRL] = @RMP131GRL" & _
                     ", [RMP231GRL] = @RMP231GRL" & _
                     ", [KNU066GRL] = @KNU066GRL" & _
                     ", [KNU099GRL] = @KNU099GRL" & _
                     ", [EYE075GRL] = @EYE075GRL" & _
                     ", [TOP001GRL] = @TOP001GRL" & _
                     ", [TOP033GRL] = @TOP033GRL" & _
                     ", [TOP073GRL] = @TOP073GRL" & _
                     ", [SPN081RST] = @SPN081RST" & _
                     ", [TDR062RST] = @TDR062RST" & _
                     ", [CUB045RST] = @CUB045RST" & _
                     ", [STA045RST] = @STA045RST" & _
                     ", [STP045RST] = @STP045RST" & _
                     ", [OYS036RST] = @OYS036RST" & _
                     ", [BLD096RST] = @BLD096RST" & _
                     ", [CTR085RST] = @CTR085RST" & _
                     ", [RMP131RST] = @RMP131RST" & _
                     ", [RMP231RST] = @RMP231RST" & _
                     ", [KNU066RST] = @KNU066RST" & _
                     ", [KNU099RST] = @KNU099RST" & _
                     ", [OUT005RST] = @OUT005RST" & _
                     ", [EYE075RST] = @EYE075RST" & _
                     ", [TOP073RST] = @TOP073RST" & _
                     ", [CHK078RST] = @CHK078RST" & _
                     ", [SPN081SFR] = @SPN081SFR" & _
                     ", [TDR034SFR] = @TDR034SFR" & _
                     ", [TDR062SFR] = @TDR062SFR" & _
                     ", [CUB045SFR] = @CUB045SFR" & _
                     ", [STA045SFR] = @STA045SFR" & _
                     ", [STP045SFR] = @STP045SFR" & _
                     ", [OYS036SFR] = @OYS036SFR" & _
                     ", [BLD095SFR] = @BLD095SFR" & _
                     ", [BLD096SFR] = @BLD096SFR" & _
                     ", [CTR085SFR] = @CTR085SFR" & _
                     ", [RMP131SFR] = @RMP131SFR" & _
                     ", [RMP231SFR] = @RMP231SFR" & _
                     ", [RMP005SFR] = @RMP005SFR" & _
                     ", [RMP032SFR] = @RMP032SFR" & _
                     ", [RMP087SFR] = @RMP087SFR" & _
                     ", [KNU066SFR] = @KNU066SFR" & _
                     ", [KNU098SFR] = @KNU098SFR" & _
                     ", [KNU099SFR] = @KNU099SFR" & _
                     ", [KNU100SFR] = @KNU100SFR" & _
                     ", [OUT005SFR] = @OUT005SFR" & _
                     ", [OUT029SFR] = @OUT029SFR" & _
                     ", [EYE075SFR] = @EYE075SFR" & _
                     ", [TOP001SFR] = @TOP001SFR" & _
                     ", [TOP033SFR] = @TOP033SFR" & _
                     ", [TOP073SFR] = @TOP073SFR" & _
                     ", [CHK068SFR] = @CHK068SFR" & _
                     ", [CHK074SFR] = @CHK074SFR" & _
                     ", [CHK078SFR] = @CHK078SFR" & _
                     ", [CHK081SFR] = @CHK081SFR" & _
                     ", [CHK082SFR] = @CHK082SFR" & _
                     ", [TFL051SFR] = @TFL051SFR" & _
                     ", [TFL052SFR] = @TFL052SFR" & _
                     ", [TFL064SFR] = @TFL064SFR" & _
                     ", [RIB041SFR] = @RIB041SFR" & _
                     ", [BRI056SFR] = @BRI056SFR" & _
                     ", [BRI057SFR] = @BRI057SFR" & _
                     ", [INT037SFR] = @INT037SFR" & _
                     ", [SPN081TSL] = @SPN081TSL" & _
                     ", [CUB045TSL] = @CUB045TSL" & _
                     ", [STA045TSL] = @STA045TSL" & _
                     ", [STP045TSL] = @STP045TSL" & _
                     ", [OYS036TSL] = @OYS036TSL" & _
                     ", [BLD096TSL] = @BLD096TSL" & _
                     ", [CTR085TSL] = @CTR085TSL" & _
                     ", [RMP131TSL] = @RMP131TSL" & _
                     ", [RMP231TSL] = @RMP231TSL" & _
                     ", [RMP005TSL] = @RMP005TSL" & _
                     ", [KNU066TSL] = @KNU066TSL" & _
                     ", [KNU098TSL] = @KNU098TSL" & _
                     ", [KNU099TSL] = @KNU099TSL" & _
                     ", [KNU100TSL] = @KNU100TSL" & _
                     ", [OUT005TSL] = @OUT005TSL" & _
                     ", [OUT029TSL] = @OUT029TSL" & _
                     ", [EYE075TSL] = @EYE075TSL" & _
                     ", [TOP001TSL] = @TOP001TSL" & _
                     ", [TOP033TSL] = @TOP033TSL" & _
                     ", [TOP073TSL] = @TOP073TSL" & _
                     ", [CHK068TSL] = @CHK068TSL" & _
                     ", [CHK074TSL] = @CHK074TSL" & _
                     ", [CHK078TSL] = @CHK078TSL" & _
                     ", [BRI056TSL] = @BRI056TSL" & _
                     ", [BRI057TSL] = @BRI057TSL" & _
                     ", [BLD096SC] = @BLD096SC" & _
                     ", [CTR085SC] = @CTR085SC" & _
                     ", [KNU066SC] = @KNU066SC" & _
                     ", [KNU098SC] = @KNU098SC" & _
                     ", [KNU099SC] = @KNU099SC" & _
                     ", [KNU100SC] = @KNU100SC" & _
                     ", [OUT005SC] = @OUT005SC" & _
                     ", [OUT029SC] = @OUT029SC" & _
                     ", [EYE075SC] = @EYE075SC" & _
                     ", [TOP001SC] = @TOP001SC" & _
                     ", [TOP033SC] = @TOP033SC" & _
                     ", [TOP073SC] = @TOP073SC" & _
                     ", [CHK078SC] = @CHK078SC" & _
                     ", [TFL051SC] = @TFL051SC" & _
                     ", [TFL064SC] = @TFL064SC" & _
                     ", [BRI056SC] = @BRI056SC" & _
                     ", [BRI057SC] = @BRI057SC" & _
                     ", [FQshinSC] = @FQshinSC" & _
                     ", [HQshinSC] = @HQshinSC" & _
                     ", [OUT005CN] = @OUT005CN" & _
                     ", [EYE075CN] = @EYE075CN" & _
                     ", [BRI056CN] = @BRI056CN" & _
                     ", [TDR034GRL] = @TDR034GRL" & _
                     ", [TDR063GRL] = @TDR063GRL" & _
                     ", [RMP005GRL] = @RMP005GRL" & _
                     ", [CHK074GRL] = @CHK074GRL" & _
                     ", [CHK078GRL] = @CHK078GRL" & _
                     ", [RMP087RST] = @RMP087RST" & _
                     ", [CHK074RST] = @CHK074RST" & _
                     ", [TDR062TSL] = @TDR062TSL" & _
                     ", [RMP032TSL] = @RMP032TSL" & _
                     ", [RMP087TSL] = @RMP087TSL" & _
                     ", [CHK081TSL] = @CHK081TSL" & _
                     ", [CHK082TSL] = @CHK082TSL" & _
                     ", [TFL052TSL] = @TFL052TSL" & _
                     ", [TFL064TSL] = @TFL064TSL" & _
                     ", [RMP131SC] = @RMP131SC" & _
                     ", [RMP087SC] = @RMP087SC" & _
                     ", [CHK068SC] = @CHK068SC" & _
                     ", [CHK074SC] = @CHK074SC" & _
                     ", [CHK081SC] = @CHK081SC" & _
                     ", [TFL052SC] = @TFL052SC" & _
                     ", [NLIS] = @NLIS" & _
                     ", [Yield] = @Yield" & _
                     ", [GradeMethod] = @GradeMethod" & _
                     ", [HumpHot] = @HumpHot" & _
                     ", [OSSHot] = @OSSHot" & _
                     ", [RFTHot] = @RFTHot" & _
                     ", [OUT005GRL] = @OUT005GRL" & _
                     ", [RMP005RST] = @RMP005RST"

            ' The Using block disposes the command but not the connection. The caller opens the
            ' connection and remains its owner, and it must already be open, or ExecuteNonQuery
            ' throws InvalidOperationException. No Transaction is set on the command, so if a
            ' SqlTransaction is pending on this connection, SqlClient refuses to run the command.
            Using _
                    cmdToExecute As _
                    New SqlCommand(strUpdate, scConnection)
                ' The timeout is in seconds, and 30 is also the SqlCommand default. When it
                ' elapses, a SqlException is raised, which the general Catch below wraps.
                cmdToExecute.CommandTimeout = 30
                ' Values are read from the row as Object and are only converted to the declared
                ' SqlDbType when the command executes. A value that can't be converted, such as
                ' text in a Float field, therefore fails at ExecuteNonQuery, not on its .Add line.
                ' A DBNull value is sent as SQL NULL. A Nothing value leaves the parameter unsent,
                ' and the server rejects the statement for the missing parameter.
                With cmdToExecute.Parameters
                    ' Float parameters carry a .NET Double, and SQL Server converts it to the
                    ' column's own type on assignment. The type declared here, not the column
                    ' type, decides what is sent. Killdate and GradeDate are also sent this way.
                    .Add("@EQSREF", SqlDbType.Float).Value = drRow(FieldNameEQSREF)
                    .Add("@Plant", SqlDbType.Float).Value = drRow(FieldNamePlant)
                    ' Killdate is sent as a Float. If the row holds a DateTime here rather than a
                    ' number, SqlClient cannot turn it into a Double. The update then fails inside
                    ' ExecuteNonQuery, and the general Catch wraps the error. A boxed Integer or
                    ' Decimal, such as 45123, converts without trouble and goes as 45123.0.
                    .Add("@Killdate", SqlDbType.Float).Value = drRow(FieldNameKilldate)
                    ' A string value in a Float field is converted when the command runs. Text
                    ' that parses as a number, such as "17", is accepted and sent as 17.0. Text
                    ' such as "17A" fails the whole update, and no column is written.
                    .Add("@BodyNo", SqlDbType.Float).Value = drRow(FieldNameBodyNo)
                    ' Each parameter name and its FieldName constant are separate pieces of text,
                    ' and nothing checks that they refer to the same column. If a constant names
                    ' the wrong field, that field's value is written into this column, and no
                    ' error is raised.
                    .Add("@Producer", SqlDbType.Float).Value = drRow(FieldNameProducer)
                    ' Reading drRow happens here, before anything is sent to the server. An
                    ' exception thrown while reading a field stops the method before
                    ' ExecuteNonQuery. The general Catch below still wraps it with the table name.
                    .Add("@StratCode", SqlDbType.Float).Value = drRow(FieldNameStratCode)
                    ' NVarChar parameters are added without a size, so SqlClient sizes each one
                    ' from its value; a 5-character string goes as nvarchar(5). Under the default
                    ' ANSI_WARNINGS setting, text longer than the column allows makes SQL Server
                    ' reject the update with a truncation error rather than shortening the text.
                    .Add("@BoningGroup", SqlDbType.NVarChar).Value = drRow(FieldNameBoningGroup)
                    ' DaysAge comes between text parameters but is still sent as a Float. The type
                    ' is set one parameter at a time, so mixed neighbours are normal in this list,
                    ' and each line must be checked on its own.
                    .Add("@DaysAge", SqlDbType.Float).Value = drRow(FieldNameDaysAge)
                    ' An empty string in an NVarChar field is sent as empty text, not as NULL.
                    ' Only a DBNull value in the row makes the column NULL, so '' and NULL stay
                    ' separate in the table.
                    .Add("@Grader", SqlDbType.NVarChar).Value = drRow(FieldNameGrader)
                    ' GradeDate is handled like Killdate: it goes through the Float conversion, so
                    ' its row value must be numeric or numeric text for the update to succeed.
                    .Add("@GradeDate", SqlDbType.Float).Value = drRow(FieldNameGradeDate)
                    ' The left and right scan times are each sent from their own row field.
                    ' Nothing here compares them or orders them, so a right-side time earlier than
                    ' the left is stored as given.
                    .Add("@LeftSideScanTime", SqlDbType.Float).Value = drRow(FieldNameLeftSideScanTime)
                    .Add("@RightSideScanTime", SqlDbType.Float).Value = drRow(FieldNameRightSideScanTime)
                    ' Hang, HGP and Sex are sent as text without a size. A one-character value
                    ' goes as nvarchar(1), and a longer value is only rejected by the server if it
                    ' exceeds the column's width.
                    .Add("@Hang", SqlDbType.NVarChar).Value = drRow(FieldNameHang)
                    .Add("@HGP", SqlDbType.NVarChar).Value = drRow(FieldNameHGP)
                    .Add("@Sex", SqlDbType.NVarChar).Value = drRow(FieldNameSex)
                    ' Dent is sent as a Float between text fields. A value of 2 in the row goes as
                    ' 2.0, and the column type decides how it is stored.
                    .Add("@Dent", SqlDbType.Float).Value = drRow(FieldNameDent)
                    ' The left and right HSCW values and the total HSCW are three independent
                    ' parameters. The statement does not derive HSCW from the sides. If the row
                    ' holds 150.2 and 149.8 for the sides but 290 for HSCW, all three are stored
                    ' as given.
                    .Add("@LeftSideHSCW", SqlDbType.Float).Value = drRow(FieldNameLeftSideHSCW)
                    .Add("@RightSideHSCW", SqlDbType.Float).Value = drRow(FieldNameRightSideHSCW)
                    .Add("@HSCW", SqlDbType.Float).Value = drRow(FieldNameHSCW)
                    ' Brand is sent as a Float, so a brand value held as numeric text, such as
                    ' "3", converts to 3.0. Non-numeric text fails the update at execution.
                    .Add("@Brand", SqlDbType.Float).Value = drRow(FieldNameBrand)
                    ' Dest is sent as text, so its value reaches the server unchanged apart from
                    ' the conversion to the column type.
                    .Add("@Dest", SqlDbType.NVarChar).Value = drRow(FieldNameDest)
                    ' VersionNo is written like any other column. The statement neither increments
                    ' it nor tests its current value, so the stored value becomes exactly what the
                    ' row holds.
                    .Add("@VersionNo", SqlDbType.Float).Value = drRow(FieldNameVersionNo)
                    ' P8, Lot, HumpCold, EMA, OSSCold and the two MB values that follow are all
                    ' sent as Float. A Decimal in the row is turned into a Double before sending,
                    ' so 12.345 goes as the nearest binary double.
                    .Add("@P8", SqlDbType.Float).Value = drRow(FieldNameP8)
                    .Add("@Lot", SqlDbType.Float).Value = drRow(FieldNameLot)
                    ' TBC sits among Float parameters but is sent as text. Swapping its SqlDbType
                    ' to Float would make non-numeric values fail at execution instead of being
                    ' sent as text.
                    .Add("@TBC", SqlDbType.NVarChar).Value = drRow(FieldNameTBC)
                    .Add("@HumpCold", SqlDbType.Float).Value = drRow(FieldNameHumpCold)
                    .Add("@EMA", SqlDbType.Float).Value = drRow(FieldNameEMA)
                    .Add("@OSSCold", SqlDbType.Float).Value = drRow(FieldNameOSSCold)
                    .Add("@AUSMB", SqlDbType.Float).Value = drRow(FieldNameAUSMB)
                    .Add("@MSAMB", SqlDbType.Float).Value = drRow(FieldNameMSAMB)
                    ' MC is sent as text while FC on the next line is sent as a Float. A change to
                    ' either name's type does not affect the other.
                    .Add("@MC", SqlDbType.NVarChar).Value = drRow(FieldNameMC)
                    .Add("@FC", SqlDbType.Float).Value = drRow(FieldNameFC)
                    .Add("@RFTCold", SqlDbType.Float).Value = drRow(FieldNameRFTCold)
                    ' PH and LoinTEMP are sent as Float. A value such as 5.6 keeps its fractional
                    ' part on the way to the server, and the column type decides any rounding on
                    ' storage.
                    .Add("@PH", SqlDbType.Float).Value = drRow(FieldNamePH)
                    .Add("@LoinTEMP", SqlDbType.Float).Value = drRow(FieldNameLoinTEMP)
                    ' MFV, Rinse and SaleYard are sent as text. A numeric value stored in the row
                    ' for these fields is converted to its string form before sending.
                    .Add("@MFV", SqlDbType.NVarChar).Value = drRow(FieldNameMFV)
                    .Add("@Rinse", SqlDbType.NVarChar).Value = drRow(FieldNameRinse)
                    .Add("@SaleYard", SqlDbType.NVarChar).Value = drRow(FieldNameSaleYard)
                    ' RIB is sent as a Float, but RIB041SFR further down is sent as text. Columns
                    ' that share a prefix do not share a parameter type.
                    .Add("@RIB", SqlDbType.Float).Value = drRow(FieldNameRIB)
                    ' GradeCode is the last Float parameter in the list. Every parameter added
                    ' after it is NVarChar, including GradeMethod.
                    .Add("@GradeCode", SqlDbType.Float).Value = drRow(FieldNameGradeCode)
                    ' The cut columns are grouped by their GRL, RST, SFR, TSL, SC and CN suffixes.
                    ' All of them are sent as NVarChar whatever they hold, so numeric-looking
                    ' results reach SQL Server as text. There they are converted to the column
                    ' type, and the update fails if the text does not fit it.
                    .Add("@SPN081GRL", SqlDbType.NVarChar).Value = drRow(FieldNameSPN081GRL)
                    ' Every cut column that has a GRL entry also has its own FieldName constant.
                    ' Each of the three edits for a new column must use exactly the same spelling,
                    ' or binding or row lookup fails.
                    .Add("@TDR062GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTDR062GRL)
                    .Add("@CUB045GRL", SqlDbType.NVarChar).Value = drRow(FieldNameCUB045GRL)
                    .Add("@STA045GRL", SqlDbType.NVarChar).Value = drRow(FieldNameSTA045GRL)
                    .Add("@STP045GRL", SqlDbType.NVarChar).Value = drRow(FieldNameSTP045GRL)
                    .Add("@OYS036GRL", SqlDbType.NVarChar).Value = drRow(FieldNameOYS036GRL)
                    ' BLD096 appears under GRL, RST, SFR, TSL and SC. Each of those is a separate
                    ' column with its own parameter, and none of them is derived from another
                    ' here.
                    .Add("@BLD096GRL", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096GRL)
                    .Add("@RMP131GRL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131GRL)
                    .Add("@RMP231GRL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP231GRL)
                    .Add("@KNU066GRL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066GRL)
                    .Add("@KNU099GRL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099GRL)
                    ' EYE075 has entries in this GRL run and in the RST, SFR, TSL, SC and CN runs.
                    ' Editing one of them leaves the others untouched.
                    .Add("@EYE075GRL", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075GRL)
                    .Add("@TOP001GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP001GRL)
                    .Add("@TOP033GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP033GRL)
                    .Add("@TOP073GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073GRL)
                    ' The RST run starts here. It includes CTR085RST and OUT005RST, which have no
                    ' counterpart in this first GRL run.
                    .Add("@SPN081RST", SqlDbType.NVarChar).Value = drRow(FieldNameSPN081RST)
                    .Add("@TDR062RST", SqlDbType.NVarChar).Value = drRow(FieldNameTDR062RST)
                    .Add("@CUB045RST", SqlDbType.NVarChar).Value = drRow(FieldNameCUB045RST)
                    .Add("@STA045RST", SqlDbType.NVarChar).Value = drRow(FieldNameSTA045RST)
                    .Add("@STP045RST", SqlDbType.NVarChar).Value = drRow(FieldNameSTP045RST)
                    .Add("@OYS036RST", SqlDbType.NVarChar).Value = drRow(FieldNameOYS036RST)
                    .Add("@BLD096RST", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096RST)
                    ' CTR085 has RST, SFR, TSL and SC columns in this statement, but no GRL
                    ' column.
                    .Add("@CTR085RST", SqlDbType.NVarChar).Value = drRow(FieldNameCTR085RST)
                    .Add("@RMP131RST", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131RST)
                    .Add("@RMP231RST", SqlDbType.NVarChar).Value = drRow(FieldNameRMP231RST)
                    .Add("@KNU066RST", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066RST)
                    .Add("@KNU099RST", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099RST)
                    ' OUT005RST is one of six OUT005 columns. The others are OUT005GRL near the
                    ' end and the SFR, TSL, SC and CN entries, each added once.
                    .Add("@OUT005RST", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005RST)
                    .Add("@EYE075RST", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075RST)
                    .Add("@TOP073RST", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073RST)
                    .Add("@CHK078RST", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078RST)
                    ' The SFR run is the longest group. It includes columns with no entry in any
                    ' other suffix group, such as BLD095SFR, RIB041SFR and INT037SFR.
                    .Add("@SPN081SFR", SqlDbType.NVarChar).Value = drRow(FieldNameSPN081SFR)
                    .Add("@TDR034SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTDR034SFR)
                    .Add("@TDR062SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTDR062SFR)
                    .Add("@CUB045SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCUB045SFR)
                    .Add("@STA045SFR", SqlDbType.NVarChar).Value = drRow(FieldNameSTA045SFR)
                    .Add("@STP045SFR", SqlDbType.NVarChar).Value = drRow(FieldNameSTP045SFR)
                    .Add("@OYS036SFR", SqlDbType.NVarChar).Value = drRow(FieldNameOYS036SFR)
                    ' BLD095SFR sits next to BLD096SFR. The two are separate columns with separate
                    ' parameters, so a typo that merges them would make one placeholder
                    ' undeclared.
                    .Add("@BLD095SFR", SqlDbType.NVarChar).Value = drRow(FieldNameBLD095SFR)
                    .Add("@BLD096SFR", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096SFR)
                    .Add("@CTR085SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCTR085SFR)
                    .Add("@RMP131SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131SFR)
                    .Add("@RMP231SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP231SFR)
                    ' RMP005 appears under SFR here, under TSL below, and under GRL and RST in the
                    ' later run. RMP005 has no SC column in this statement.
                    .Add("@RMP005SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP005SFR)
                    .Add("@RMP032SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP032SFR)
                    .Add("@RMP087SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP087SFR)
                    .Add("@KNU066SFR", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066SFR)
                    .Add("@KNU098SFR", SqlDbType.NVarChar).Value = drRow(FieldNameKNU098SFR)
                    .Add("@KNU099SFR", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099SFR)
                    .Add("@KNU100SFR", SqlDbType.NVarChar).Value = drRow(FieldNameKNU100SFR)
                    .Add("@OUT005SFR", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005SFR)
                    .Add("@OUT029SFR", SqlDbType.NVarChar).Value = drRow(FieldNameOUT029SFR)
                    .Add("@EYE075SFR", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075SFR)
                    .Add("@TOP001SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTOP001SFR)
                    .Add("@TOP033SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTOP033SFR)
                    .Add("@TOP073SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073SFR)
                    ' The CHK columns in this run run from CHK068 to CHK082. Each one is added
                    ' exactly once. Adding a parameter name a second time makes the server reject
                    ' the request with an already-declared variable error.
                    .Add("@CHK068SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK068SFR)
                    .Add("@CHK074SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074SFR)
                    .Add("@CHK078SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078SFR)
                    .Add("@CHK081SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK081SFR)
                    .Add("@CHK082SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK082SFR)
                    .Add("@TFL051SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTFL051SFR)
                    .Add("@TFL052SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTFL052SFR)
                    .Add("@TFL064SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTFL064SFR)
                    ' RIB041SFR is sent as text, even though RIB above is sent as a Float.
                    .Add("@RIB041SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRIB041SFR)
                    .Add("@BRI056SFR", SqlDbType.NVarChar).Value = drRow(FieldNameBRI056SFR)
                    .Add("@BRI057SFR", SqlDbType.NVarChar).Value = drRow(FieldNameBRI057SFR)
                    .Add("@INT037SFR", SqlDbType.NVarChar).Value = drRow(FieldNameINT037SFR)
                    ' The TSL run starts here. Its remaining columns, such as TDR062TSL and
                    ' RMP032TSL, are added in the second run further down.
                    .Add("@SPN081TSL", SqlDbType.NVarChar).Value = drRow(FieldNameSPN081TSL)
                    .Add("@CUB045TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCUB045TSL)
                    .Add("@STA045TSL", SqlDbType.NVarChar).Value = drRow(FieldNameSTA045TSL)
                    .Add("@STP045TSL", SqlDbType.NVarChar).Value = drRow(FieldNameSTP045TSL)
                    .Add("@OYS036TSL", SqlDbType.NVarChar).Value = drRow(FieldNameOYS036TSL)
                    .Add("@BLD096TSL", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096TSL)
                    .Add("@CTR085TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCTR085TSL)
                    .Add("@RMP131TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131TSL)
                    .Add("@RMP231TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP231TSL)
                    ' RMP005TSL, like the other TSL entries, is sent as text, so a numeric result
                    ' such as 3.5 is converted to a string before sending.
                    .Add("@RMP005TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP005TSL)
                    .Add("@KNU066TSL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066TSL)
                    .Add("@KNU098TSL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU098TSL)
                    .Add("@KNU099TSL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099TSL)
                    .Add("@KNU100TSL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU100TSL)
                    .Add("@OUT005TSL", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005TSL)
                    .Add("@OUT029TSL", SqlDbType.NVarChar).Value = drRow(FieldNameOUT029TSL)
                    .Add("@EYE075TSL", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075TSL)
                    .Add("@TOP001TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP001TSL)
                    .Add("@TOP033TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP033TSL)
                    .Add("@TOP073TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073TSL)
                    .Add("@CHK068TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK068TSL)
                    .Add("@CHK074TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074TSL)
                    .Add("@CHK078TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078TSL)
                    .Add("@BRI056TSL", SqlDbType.NVarChar).Value = drRow(FieldNameBRI056TSL)
                    .Add("@BRI057TSL", SqlDbType.NVarChar).Value = drRow(FieldNameBRI057TSL)
                    ' The SC run starts with BLD096SC. Further SC columns, such as RMP131SC and
                    ' CHK068SC, are added in the second run below.
                    .Add("@BLD096SC", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096SC)
                    .Add("@CTR085SC", SqlDbType.NVarChar).Value = drRow(FieldNameCTR085SC)
                    .Add("@KNU066SC", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066SC)
                    .Add("@KNU098SC", SqlDbType.NVarChar).Value = drRow(FieldNameKNU098SC)
                    .Add("@KNU099SC", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099SC)
                    .Add("@KNU100SC", SqlDbType.NVarChar).Value = drRow(FieldNameKNU100SC)
                    .Add("@OUT005SC", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005SC)
                    .Add("@OUT029SC", SqlDbType.NVarChar).Value = drRow(FieldNameOUT029SC)
                    .Add("@EYE075SC", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075SC)
                    .Add("@TOP001SC", SqlDbType.NVarChar).Value = drRow(FieldNameTOP001SC)
                    .Add("@TOP033SC", SqlDbType.NVarChar).Value = drRow(FieldNameTOP033SC)
                    .Add("@TOP073SC", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073SC)
                    .Add("@CHK078SC", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078SC)
                    .Add("@TFL051SC", SqlDbType.NVarChar).Value = drRow(FieldNameTFL051SC)
                    .Add("@TFL064SC", SqlDbType.NVarChar).Value = drRow(FieldNameTFL064SC)
                    .Add("@BRI056SC", SqlDbType.NVarChar).Value = drRow(FieldNameBRI056SC)
                    .Add("@BRI057SC", SqlDbType.NVarChar).Value = drRow(FieldNameBRI057SC)
                    ' FQshinSC and HQshinSC use mixed case in their names. The SET clause, the
                    ' parameter name and the FieldName constant each spell them this way, and any
                    ' new edit should keep the same spelling in all three places.
                    .Add("@FQshinSC", SqlDbType.NVarChar).Value = drRow(FieldNameFQshinSC)
                    .Add("@HQshinSC", SqlDbType.NVarChar).Value = drRow(FieldNameHQshinSC)
                    ' The CN group has only three columns: OUT005CN, EYE075CN and BRI056CN. Each
                    ' is sent as text like the other suffix groups.
                    .Add("@OUT005CN", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005CN)
                    .Add("@EYE075CN", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075CN)
                    .Add("@BRI056CN", SqlDbType.NVarChar).Value = drRow(FieldNameBRI056CN)
                    ' This second run of suffix groups covers columns missing from the first run
                    ' and follows their order in the SET clause. Only the names matter for
                    ' binding, so a new column can be added anywhere as long as its name matches.
                    .Add("@TDR034GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTDR034GRL)
                    ' TDR063GRL is the only column in this statement with the TDR063 prefix.
                    ' TDR034GRL, just above, pairs with TDR034SFR.
                    .Add("@TDR063GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTDR063GRL)
                    .Add("@RMP005GRL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP005GRL)
                    .Add("@CHK074GRL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074GRL)
                    .Add("@CHK078GRL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078GRL)
                    ' RMP087RST and CHK074RST complete the RST group. Together with the first run,
                    ' every RST column in the SET clause has exactly one parameter.
                    .Add("@RMP087RST", SqlDbType.NVarChar).Value = drRow(FieldNameRMP087RST)
                    .Add("@CHK074RST", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074RST)
                    ' These TSL entries complete that group. They include TDR062TSL, even though
                    ' the other TDR062 columns appear in the first run.
                    .Add("@TDR062TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTDR062TSL)
                    .Add("@RMP032TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP032TSL)
                    .Add("@RMP087TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP087TSL)
                    .Add("@CHK081TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK081TSL)
                    .Add("@CHK082TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK082TSL)
                    .Add("@TFL052TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTFL052TSL)
                    .Add("@TFL064TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTFL064TSL)
                    ' RMP131SC is the first of the late SC entries. The group ends with TFL052SC,
                    ' and these names match the tail of the SET clause in the same order.
                    .Add("@RMP131SC", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131SC)
                    .Add("@RMP087SC", SqlDbType.NVarChar).Value = drRow(FieldNameRMP087SC)
                    .Add("@CHK068SC", SqlDbType.NVarChar).Value = drRow(FieldNameCHK068SC)
                    .Add("@CHK074SC", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074SC)
                    .Add("@CHK081SC", SqlDbType.NVarChar).Value = drRow(FieldNameCHK081SC)
                    .Add("@TFL052SC", SqlDbType.NVarChar).Value = drRow(FieldNameTFL052SC)
                    ' NLIS is sent as text, so a digits-only value with leading zeros, such as
                    ' "0123", reaches the server with its zeros. Whether they are kept in storage
                    ' depends on the column type.
                    .Add("@NLIS", SqlDbType.NVarChar).Value = drRow(FieldNameNLIS)
                    ' Yield, HumpHot, OSSHot and RFTHot go as NVarChar, while HumpCold, OSSCold
                    ' and RFTCold above go as Float. Changing the type on one side does not carry
                    ' over to the other.
                    .Add("@Yield", SqlDbType.NVarChar).Value = drRow(FieldNameYield)
                    ' GradeMethod is text, while GradeCode earlier is a Float. Their parameter
                    ' types are set on separate lines and must be changed separately.
                    .Add("@GradeMethod", SqlDbType.NVarChar).Value = drRow(FieldNameGradeMethod)
                    .Add("@HumpHot", SqlDbType.NVarChar).Value = drRow(FieldNameHumpHot)
                    .Add("@OSSHot", SqlDbType.NVarChar).Value = drRow(FieldNameOSSHot)
                    .Add("@RFTHot", SqlDbType.NVarChar).Value = drRow(FieldNameRFTHot)
                    ' OUT005GRL is added last among the GRL columns, after the second run. This
                    ' does not affect binding, because parameters are matched by name.
                    .Add("@OUT005GRL", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005GRL)
                    ' RMP005RST is the final parameter, and it completes the statement. With all
                    ' of them added, the command carries far fewer parameters than SQL Server's
                    ' limit of 2100 per request, so the table could still gain many more columns.
                    .Add("@RMP005RST", SqlDbType.NVarChar).Value = drRow(FieldNameRMP005RST)
                End With
                ' The affected-row count returned here is discarded. The call returns normally
                ' whether the statement changed one row, many or none.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            ' Thread.Abort called, probably because user is exiting the program.
            Throw
        Catch ex As Exception
            ' ThreadAbortException is handled by the earlier clause, which must stay first because
            ' the first matching Catch wins. Everything else, including SqlException, timeouts and
            ' conversion failures, is wrapped here with the table name. The original stays as
            ' InnerException, so callers can still read a SqlException's Number, and its message
            ' is copied into the text.
            Throw New ApplicationException( _
                "clsDbMSAMasterTestFile.Update: Error updating record in table ""MSAMasterTestFile"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
