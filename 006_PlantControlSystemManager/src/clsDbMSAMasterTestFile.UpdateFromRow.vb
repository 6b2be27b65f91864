Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region " Methods updating records in table """"   "

#Region " Method Update() to update records in table """"   """

    ''' <summary>
    ''' Writes every column of the record held in drRow to MSAMasterTestFile in a single statement.
    ''' Values are passed as typed parameters, not built into the SQL text, so text fields such as
    ''' Grader, Brand or SaleYard cannot change the statement itself. Any failure reaches the caller
    ''' as an ApplicationException naming the table.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrMSAMasterTestFile)
        ' Building the SQL text, opening the connection, reading values from drRow, converting
        ' them and executing on the server all run inside this Try. A failure at any of these
        ' stages leaves through one of the two Catch blocks below. The caller therefore either
        ' gets a normal return after the statement has run or receives an exception, never a
        ' partial result.
        Try
            ' Each @name in this SET list must have exactly one matching Parameters.Add below. If
            ' a parameter is referenced here but never added, SQL Server rejects the batch saying
            ' the scalar variable must be declared. That error then surfaces as the
            ' ApplicationException from the outer Catch, so the save fails as a whole rather than
            ' skipping the one column.
            Dim sSQL As String = "UPDATE [MSAMasterTestFile] " & _
             "SET [EQSREF] = @EQSREF, " & _
              "[Plant] = @Plant, " & _
              "[Killdate] = @Killdate, " & _
              "[BodyNo] = @BodyNo, " & _
              "[Producer] = @Producer, " & _
              "[StratCode] = @StratCode, " & _
              "[BoningGroup] = @BoningGroup, " & _
              "[DaysAge] = @DaysAge, " & _
              "[Grader] = @Grader, " & _
              "[GradeDate] = @GradeDate, " & _
              "[LeftSideScanTime] = @LeftSideScanTime, " & _
              "[RightSideScanTime] = @RightSideScanTime, " & _
              "[Hang] = @Hang, " & _
              "[HGP] = @HGP, " & _
              "[Sex] = @Sex, " & _
              "[Dent] = @Dent, " & _
              "[LeftSideHSCW] = @LeftSideHSCW, " & _
              "[RightSideHSCW] = @RightSideHSCW, " & _
              "[HSCW] = @HSCW, " & _
              "[Brand] = @Brand, " & _
              "[Dest] = @Dest, " & _
              "[VersionNo] = @VersionNo, " & _
              "[P8] = @P8, " & _
              "[Lot] = @Lot, " & _
              "[TBC] = @TBC, " & _
              "[HumpCold] = @HumpCold, " & _
              "[EMA] = @EMA, " & _
              "[OSSCold] = @OSSCold, " & _
              "[AUSMB] = @AUSMB, " & _
              "[MSAMB] = @MSAMB, " & _
              "[MC] = @MC, " & _
              "[FC] = @FC, " & _
              "[RFTCold] = @RFTCold, " & _
              "[PH] = @PH, " & _
              "[LoinTEMP] = @LoinTEMP, " & _
              "[MFV] = @MFV, " & _
              "[Rinse] = @Rinse, " & _
              "[SaleYard] = @SaleYard, " & _
              "[RIB] = @RIB, " & _
              "[GradeCode] = @GradeCode, " & _
              "[SPN081GRL] = @SPN081GRL, " & _
              "[TDR062GRL] = @TDR062GRL, " & _
              "[CUB045GRL] = @CUB045GRL, " & _
              "[STA045GRL] = @STA045GRL, " & _
              "[STP045GRL] = @STP045GRL, " & _
              "[OYS036GRL] = @OYS036GRL, " & _
              "[BLD096GRL] = @BLD096GRL, " & _
              "[RMP131GRL] = @RMP131GRL, " & _
              "[RMP231GRL] = @RMP231GRL, " & _
              "[KNU066GRL] = @KNU066GRL, " & _
              "[KNU099GRL] = @KNU099GRL, " & _
              "[EYE075GRL] = @EYE075GRL, " & _
              "[TOP001GRL] = @TOP001GRL, " & _
              "[TOP033GRL] = @TOP033GRL, " & _
              "[TOP073GRL] = @TOP073GRL, " & _
              "[SPN081RST] = @SPN081RST, " & _
              "[TDR062RST] = @TDR062RST, " & _
              "[CUB045RST] = @CUB045RST, " & _
              "[STA045RST] = @STA045RST, " & _
              "[STP045RST] = @STP045RST, " & _
              "[OYS036RST] = @OYS036RST, " & _
              "[BLD096RST] = @BLD096RST, " & _
              "[CTR085RST] = @CTR085RST, " & _
              "[RMP131RST] = @RMP131RST, " & _
              "[RMP231RST] = @RMP231RST, " & _
              "[KNU066RST] = @KNU066RST, " & _
              "[KNU099RST] = @KNU099RST, " & _
              "[OUT005RST] = @OUT005RST, " & _
              "[EYE075RST] = @EYE075RST, " & _
              "[TOP073RST] = @TOP073RST, " & _
              "[CHK078RST] = @CHK078RST, " & _
              "[SPN081SFR] = @SPN081SFR, " & _
              "[TDR034SFR] = @TDR034SFR, " & _
              "[TDR062SFR] = @TDR062SFR, " & _
              "[CUB045SFR] = @CUB045SFR, " & _
              "[STA045SFR] = @STA045SFR, " & _
              "[STP045SFR] = @STP045SFR, " & _
              "[OYS036SFR] = @OYS036SFR, " & _
              "[BLD095SFR] = @BLD095SFR, " & _
              "[BLD096SFR] = @BLD096SFR, " & _
              "[CTR085SFR] = @CTR085SFR, " & _
              "[RMP131SFR] = @RMP131SFR, " & _
              "[RMP231SFR] = @RMP231SFR, " & _
              "[RMP005SFR] = @RMP005SFR, " & _
              "[RMP032SFR] = @RMP032SFR, " & _
              "[RMP087SFR] = @RMP087SFR, " & _
              "[KNU066SFR] = @KNU066SFR, " & _
              "[KNU098SFR] = @KNU098SFR, " & _
              "[KNU099SFR] = @KNU099SFR, " & _
              "[KNU100SFR] = @KNU100SFR, " & _
              "[OUT005SFR] = @OUT005SFR, " & _
              "[OUT029SFR] = @OUT029SFR, " & _
              "[EYE075SFR] = @EYE075SFR, " & _
              "[TOP001SFR] = @TOP001SFR, " & _
              "[TOP033SFR] = @TOP033SFR, " & _
              "[TOP073SFR] = @TOP073SFR, " & _
              "[CHK068SFR] = @CHK068SFR, " & _
              "[CHK074SFR] = @CHK074SFR, " & _
              "[CHK078SFR] = @CHK078SFR, " & _
              "[CHK081SFR] = @CHK081SFR, " & _
              "[CHK082SFR] = @CHK082SFR, " & _
              "[TFL051SFR] = @TFL051SFR, " & _
              "[TFL052SFR] = @TFL052SFR, " & _
              "[TFL064SFR] = @TFL064SFR, " & _
              "[RIB041SFR] = @RIB041SFR, " & _
              "[BRI056SFR] = @BRI056SFR, " & _
              "[BRI057SFR] = @BRI057SFR, " & _
              "[INT037SFR] = @INT037SFR, " & _
              "[SPN081TSL] = @SPN081TSL, " & _
              "[CUB045TSL] = @CUB045TSL, " & _
              "[STA045TSL] = @STA045TSL, " & _
              "[STP045TSL] = @STP045TSL, " & _
              "[OYS036TSL] = @OYS036TSL, " & _
              "[BLD096TSL] = @BLD096TSL, " & _
              "[CTR085TSL] = @CTR085TSL, " & _
              "[RMP131TSL] = @RMP131TSL, " & _
              "[RMP231TSL] = @RMP231TSL, " & _
              "[RMP005TSL] = @RMP005TSL, " & _
              "[KNU066TSL] = @KNU066TSL, " & _
              "[KNU098TSL] = @KNU098TSL, " & _
              "[KNU099TSL] = @KNU099TSL, " & _
              "[KNU100TSL] = @KNU100TSL, " & _
              "[OUT005TSL] = @OUT005TSL, " & _
              "[OUT029TSL] = @OUT029TSL, " & _
              "[EYE075TSL] = @EYE075TSL, " & _
              "[TOP001TSL] = @TOP001TSL, " & _
              "[TOP033TSL] = @TOP033TSL, " & _
              "[TOP073TSL] = @TOP073TSL, " & _
              "[CHK068TSL] = @CHK068TSL, " & _
              "[CHK074TSL] = @CHK074TSL, " & _
              "[CHK078TSL] = @CHK078TSL, " & _
              "[BRI056TSL] = @BRI056TSL, " & _
              "[BRI057TSL] = @BRI057TSL, " & _
              "[BLD096SC] = @BLD096SC, " & _
              "[CTR085SC] = @CTR085SC, " & _
              "[KNU066SC] = @KNU066SC, " & _
              "[KNU098SC] = @KNU098SC, " & _
              "[KNU099SC] = @KNU099SC, " & _
              "[KNU100SC] = @KNU100SC, " & _
              "[OUT005SC] = @OUT005SC, " & _
              "[OUT029SC] = @OUT029SC, " & _
              "[EYE075SC] = @EYE075SC, " & _
              "[TOP001SC] = @TOP001SC, " & _
              "[TOP033SC] = @TOP033SC, " & _
              "[TOP073SC] = @TOP073SC, " & _
              "[CHK078SC] = @CHK078SC, " & _
              "[TFL051SC] = @TFL051SC, " & _
              "[TFL064SC] = @TFL064SC, " & _
              "[BRI056SC] = @BRI056SC, " & _
              "[BRI057SC] = @BRI057SC, " & _
              "[FQshinSC] = @FQshinSC, " & _
              "[HQshinSC] = @HQshinSC, " & _
              "[OUT005CN] = @OUT005CN, " & _
              "[EYE075CN] = @EYE075CN, " & _
              "[BRI056CN] = @BRI056CN, " & _
              "[TDR034GRL] = @TDR034GRL, " & _
              "[TDR063GRL] = @TDR063GRL, " & _
              "[RMP005GRL] = @RMP005GRL, " & _
              "[CHK074GRL] = @CHK074GRL, " & _
              "[CHK078GRL] = @CHK078GRL, " & _
              "[RMP087RST] = @RMP087RST, " & _
              "[CHK074RST] = @CHK074RST, " & _
              "[TDR062TSL] = @TDR062TSL, " & _
              "[RMP032TSL] = @RMP032TSL, " & _
              "[RMP087TSL] = @RMP087TSL, " & _
              "[CHK081TSL] = @CHK081TSL, " & _
              "[CHK082TSL] = @CHK082TSL, " & _
              "[TFL052TSL] = @TFL052TSL, " & _
              "[TFL064TSL] = @TFL064TSL, " & _
              "[RMP131SC] = @RMP131SC, " & _
              "[RMP087SC] = @RMP087SC, " & _
              "[CHK068SC] = @CHK068SC, " & _
              "[CHK074SC] = @CHK074SC, " & _
              "[CHK081SC] = @CHK081SC, " & _
              "[TFL052SC] = @TFL052SC, " & _
              "[NLIS] = @NLIS, " & _
              "[Yield] = @Yield, " & _
              "[GradeMethod] = @GradeMethod, " & _
              "[HumpHot] = @HumpHot, " & _
              "[OSSHot] = @OSSHot, " & _
              "[RFTHot] = @RFTHot, " & _
              "[OUT005GRL] = @OUT005GRL, " & _
              "[RMP005RST] = @RMP005RST"
            ' A new connection is opened on every call and released at End Using, including when
            ' an exception escapes. SqlClient pools connections by connection string, so repeated
            ' saves reuse a pooled physical connection rather than reconnecting each time.
            Using Cn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' Open must succeed before the command is created. If the server cannot be reached
                ' or the connection string is rejected, the exception is raised here and no value
                ' is read from drRow. The connection then stays open while every parameter below
                ' is added, although only ExecuteNonQuery actually needs it.
                Cn.Open()
                ' The command text is the fixed string in sSQL, and only the parameter values
                ' differ from one call to the next. Because this Using sits inside the
                ' connection's Using, the command is disposed before the connection is closed or
                ' disposed.
                Using Cmd As New SqlClient.SqlCommand(sSQL, Cn)
                    ' After 30 seconds the command is cancelled and a SqlException is raised,
                    ' which the outer Catch wraps. Thirty seconds is also the SqlCommand default,
                    ' so removing this line keeps the same behaviour.
                    Cmd.CommandTimeout = 30
                    ' SqlClient sends parameters by name, so the order of these Add calls need not
                    ' follow the SET list. Keeping the two in the same order only makes it easier
                    ' to check them against each other.
                    Cmd.Parameters.Add("@EQSREF", SqlDbType.Float).Value = drRow(FieldNameEQSREF)
                    ' Each value is read through drRow's default indexer, keyed by a FieldName
                    ' constant, and assigned as an Object. SqlClient converts it to the
                    ' parameter's SqlDbType only when ExecuteNonQuery sends the batch, so a value
                    ' that cannot convert fails there, not on this line. DBNull.Value is sent as
                    ' SQL NULL. If the indexer yields Nothing instead, the server reports that the
                    ' parameter was not supplied.
                    Cmd.Parameters.Add("@Plant", SqlDbType.Float).Value = drRow(FieldNamePlant)
                    ' Killdate is bound as Float rather than as a date type, so whatever the row
                    ' holds for it must be convertible to a double. The column receives a plain
                    ' number, and any date meaning of that number belongs to the code that
                    ' produces and reads it.
                    Cmd.Parameters.Add("@Killdate", SqlDbType.Float).Value = drRow(FieldNameKilldate)
                    ' BodyNo, like the other Float-bound identifiers here, travels as an 8-byte
                    ' floating value. Whole numbers up to 9,007,199,254,740,992 are exact. Above
                    ' that, neighbouring integers can merge: for example, 9,007,199,254,740,993
                    ' would arrive as 9,007,199,254,740,992.
                    Cmd.Parameters.Add("@BodyNo", SqlDbType.Float).Value = drRow(FieldNameBodyNo)
                    ' Producer is bound as Float like the identifiers above, so the same rule
                    ' applies. The row must hold a numeric value or DBNull.Value, or execution
                    ' fails and the outer Catch reports it with no column written.
                    Cmd.Parameters.Add("@Producer", SqlDbType.Float).Value = drRow(FieldNameProducer)
                    ' StratCode is numeric on the way in, so 3 and 3.0 are the same value by the
                    ' time it reaches the column. Any distinction the source made between them is
                    ' not kept.
                    Cmd.Parameters.Add("@StratCode", SqlDbType.Float).Value = drRow(FieldNameStratCode)
                    ' An NVarChar parameter added without a size takes its size from the length of
                    ' the value assigned. Strings longer than the column are therefore passed
                    ' whole, and the server decides whether they fit.
                    Cmd.Parameters.Add("@BoningGroup", SqlDbType.NVarChar).Value = drRow(FieldNameBoningGroup)
                    ' DaysAge is bound as Float, so a fractional value such as 12.5 is sent
                    ' unchanged. Nothing here rounds it to whole days or checks that it is
                    ' positive.
                    Cmd.Parameters.Add("@DaysAge", SqlDbType.Float).Value = drRow(FieldNameDaysAge)
                    ' Grader is bound as NVarChar, so an empty string is stored as an empty
                    ' string, not as NULL. Only DBNull.Value in the row produces NULL in the
                    ' column.
                    Cmd.Parameters.Add("@Grader", SqlDbType.NVarChar).Value = drRow(FieldNameGrader)
                    ' GradeDate, like Killdate, goes out as Float, so the row value must be
                    ' numeric. No date conversion or formatting happens anywhere in this method.
                    Cmd.Parameters.Add("@GradeDate", SqlDbType.Float).Value = drRow(FieldNameGradeDate)
                    ' The left and right scan times are separate parameters bound to separate
                    ' columns. Nothing here compares them or requires one to come before the
                    ' other.
                    Cmd.Parameters.Add("@LeftSideScanTime", SqlDbType.Float).Value = drRow(FieldNameLeftSideScanTime)
                    Cmd.Parameters.Add("@RightSideScanTime", SqlDbType.Float).Value = drRow(FieldNameRightSideScanTime)
                    ' Hang, HGP and Sex are bound as NVarChar, so the text in the row is written
                    ' exactly as held, including case and any surrounding spaces. This method
                    ' neither trims nor validates it.
                    Cmd.Parameters.Add("@Hang", SqlDbType.NVarChar).Value = drRow(FieldNameHang)
                    Cmd.Parameters.Add("@HGP", SqlDbType.NVarChar).Value = drRow(FieldNameHGP)
                    Cmd.Parameters.Add("@Sex", SqlDbType.NVarChar).Value = drRow(FieldNameSex)
                    ' Dent is bound as Float. A value of 0 is written as 0, which is distinct from
                    ' the NULL produced when the row holds DBNull.Value.
                    Cmd.Parameters.Add("@Dent", SqlDbType.Float).Value = drRow(FieldNameDent)
                    ' The left-side, right-side and total HSCW values each come from their own
                    ' field. HSCW is written as the row holds it and is not computed here. With
                    ' 150.2 on the left and 149.8 on the right, the HSCW column still receives
                    ' whatever the row's HSCW field contains, which need not be 300.
                    Cmd.Parameters.Add("@LeftSideHSCW", SqlDbType.Float).Value = drRow(FieldNameLeftSideHSCW)
                    Cmd.Parameters.Add("@RightSideHSCW", SqlDbType.Float).Value = drRow(FieldNameRightSideHSCW)
                    Cmd.Parameters.Add("@HSCW", SqlDbType.Float).Value = drRow(FieldNameHSCW)
                    ' Brand is bound as Float, so its row value must convert to a number. A
                    ' non-numeric value makes ExecuteNonQuery throw before the batch is sent, and
                    ' the whole update is reported through the outer Catch.
                    Cmd.Parameters.Add("@Brand", SqlDbType.Float).Value = drRow(FieldNameBrand)
                    Cmd.Parameters.Add("@Dest", SqlDbType.NVarChar).Value = drRow(FieldNameDest)
                    ' VersionNo is assigned like any other column. The statement sets it to the
                    ' row's value and neither increments it nor compares it with the stored value,
                    ' so keeping it current rests with whoever fills the row.
                    Cmd.Parameters.Add("@VersionNo", SqlDbType.Float).Value = drRow(FieldNameVersionNo)
                    ' P8 is a Float reading taken straight from the row. No unit or range check is
                    ' applied before sending, so an out-of-range number reaches the column unless
                    ' the server itself rejects it.
                    Cmd.Parameters.Add("@P8", SqlDbType.Float).Value = drRow(FieldNameP8)
                    ' Lot is numeric on the way in, so a lot value that contains letters fails
                    ' conversion at execution and stops the whole update.
                    Cmd.Parameters.Add("@Lot", SqlDbType.Float).Value = drRow(FieldNameLot)
                    Cmd.Parameters.Add("@TBC", SqlDbType.NVarChar).Value = drRow(FieldNameTBC)
                    Cmd.Parameters.Add("@HumpCold", SqlDbType.Float).Value = drRow(FieldNameHumpCold)
                    ' EMA is a Float measurement. As with every Float parameter here, the column's
                    ' own precision, not this code, decides how many decimal places are kept.
                    Cmd.Parameters.Add("@EMA", SqlDbType.Float).Value = drRow(FieldNameEMA)
                    Cmd.Parameters.Add("@OSSCold", SqlDbType.Float).Value = drRow(FieldNameOSSCold)
                    ' AUSMB and MSAMB are sent as two independent Float values, and neither is
                    ' derived from the other in this method.
                    Cmd.Parameters.Add("@AUSMB", SqlDbType.Float).Value = drRow(FieldNameAUSMB)
                    Cmd.Parameters.Add("@MSAMB", SqlDbType.Float).Value = drRow(FieldNameMSAMB)
                    ' MC is text while FC, next, is numeric, so a row value that suits one may
                    ' fail conversion for the other. Check each against its own parameter type
                    ' when editing either.
                    Cmd.Parameters.Add("@MC", SqlDbType.NVarChar).Value = drRow(FieldNameMC)
                    Cmd.Parameters.Add("@FC", SqlDbType.Float).Value = drRow(FieldNameFC)
                    ' RFTCold is Float while RFTHot near the end is NVarChar. The two are read
                    ' from different fields of the row, never from one another.
                    Cmd.Parameters.Add("@RFTCold", SqlDbType.Float).Value = drRow(FieldNameRFTCold)
                    ' PH and LoinTEMP are Float, so readings such as 5.6 or 3.2 pass through
                    ' unrounded, and the column decides what precision is stored.
                    Cmd.Parameters.Add("@PH", SqlDbType.Float).Value = drRow(FieldNamePH)
                    Cmd.Parameters.Add("@LoinTEMP", SqlDbType.Float).Value = drRow(FieldNameLoinTEMP)
                    Cmd.Parameters.Add("@MFV", SqlDbType.NVarChar).Value = drRow(FieldNameMFV)
                    Cmd.Parameters.Add("@Rinse", SqlDbType.NVarChar).Value = drRow(FieldNameRinse)
                    ' SaleYard is free text. An empty string and a NULL are stored differently,
                    ' and this method passes on whichever the row supplies.
                    Cmd.Parameters.Add("@SaleYard", SqlDbType.NVarChar).Value = drRow(FieldNameSaleYard)
                    ' RIB and GradeCode are bound as Float, so a grade code must be numeric here,
                    ' even though every cut-level value that follows is bound as text.
                    Cmd.Parameters.Add("@RIB", SqlDbType.Float).Value = drRow(FieldNameRIB)
                    Cmd.Parameters.Add("@GradeCode", SqlDbType.Float).Value = drRow(FieldNameGradeCode)
                    ' This begins the run of cut-level parameters, each named by a three-letter
                    ' prefix, a three-digit number and a suffix such as GRL, RST, SFR, TSL, SC or
                    ' CN. Every one of them, down to the end of the list, is bound as NVarChar.
                    Cmd.Parameters.Add("@SPN081GRL", SqlDbType.NVarChar).Value = drRow(FieldNameSPN081GRL)
                    Cmd.Parameters.Add("@TDR062GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTDR062GRL)
                    Cmd.Parameters.Add("@CUB045GRL", SqlDbType.NVarChar).Value = drRow(FieldNameCUB045GRL)
                    Cmd.Parameters.Add("@STA045GRL", SqlDbType.NVarChar).Value = drRow(FieldNameSTA045GRL)
                    Cmd.Parameters.Add("@STP045GRL", SqlDbType.NVarChar).Value = drRow(FieldNameSTP045GRL)
                    Cmd.Parameters.Add("@OYS036GRL", SqlDbType.NVarChar).Value = drRow(FieldNameOYS036GRL)
                    Cmd.Parameters.Add("@BLD096GRL", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096GRL)
                    Cmd.Parameters.Add("@RMP131GRL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131GRL)
                    Cmd.Parameters.Add("@RMP231GRL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP231GRL)
                    Cmd.Parameters.Add("@KNU066GRL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066GRL)
                    Cmd.Parameters.Add("@KNU099GRL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099GRL)
                    Cmd.Parameters.Add("@EYE075GRL", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075GRL)
                    Cmd.Parameters.Add("@TOP001GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP001GRL)
                    Cmd.Parameters.Add("@TOP033GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP033GRL)
                    Cmd.Parameters.Add("@TOP073GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073GRL)
                    ' A name added here but absent from the SET list is sent as an extra parameter
                    ' declaration. SQL Server accepts an unused parameter, so such an Add raises
                    ' no error, yet its value is never written to any column.
                    Cmd.Parameters.Add("@SPN081RST", SqlDbType.NVarChar).Value = drRow(FieldNameSPN081RST)
                    Cmd.Parameters.Add("@TDR062RST", SqlDbType.NVarChar).Value = drRow(FieldNameTDR062RST)
                    Cmd.Parameters.Add("@CUB045RST", SqlDbType.NVarChar).Value = drRow(FieldNameCUB045RST)
                    Cmd.Parameters.Add("@STA045RST", SqlDbType.NVarChar).Value = drRow(FieldNameSTA045RST)
                    Cmd.Parameters.Add("@STP045RST", SqlDbType.NVarChar).Value = drRow(FieldNameSTP045RST)
                    Cmd.Parameters.Add("@OYS036RST", SqlDbType.NVarChar).Value = drRow(FieldNameOYS036RST)
                    Cmd.Parameters.Add("@BLD096RST", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096RST)
                    Cmd.Parameters.Add("@CTR085RST", SqlDbType.NVarChar).Value = drRow(FieldNameCTR085RST)
                    Cmd.Parameters.Add("@RMP131RST", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131RST)
                    Cmd.Parameters.Add("@RMP231RST", SqlDbType.NVarChar).Value = drRow(FieldNameRMP231RST)
                    Cmd.Parameters.Add("@KNU066RST", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066RST)
                    Cmd.Parameters.Add("@KNU099RST", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099RST)
                    Cmd.Parameters.Add("@OUT005RST", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005RST)
                    Cmd.Parameters.Add("@EYE075RST", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075RST)
                    Cmd.Parameters.Add("@TOP073RST", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073RST)
                    Cmd.Parameters.Add("@CHK078RST", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078RST)
                    ' The SFR group binds codes that the GRL and RST groups above do not, such as
                    ' BLD095 and RIB041. Each is still exactly one SET entry paired with one Add.
                    Cmd.Parameters.Add("@SPN081SFR", SqlDbType.NVarChar).Value = drRow(FieldNameSPN081SFR)
                    Cmd.Parameters.Add("@TDR034SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTDR034SFR)
                    Cmd.Parameters.Add("@TDR062SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTDR062SFR)
                    Cmd.Parameters.Add("@CUB045SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCUB045SFR)
                    Cmd.Parameters.Add("@STA045SFR", SqlDbType.NVarChar).Value = drRow(FieldNameSTA045SFR)
                    Cmd.Parameters.Add("@STP045SFR", SqlDbType.NVarChar).Value = drRow(FieldNameSTP045SFR)
                    Cmd.Parameters.Add("@OYS036SFR", SqlDbType.NVarChar).Value = drRow(FieldNameOYS036SFR)
                    Cmd.Parameters.Add("@BLD095SFR", SqlDbType.NVarChar).Value = drRow(FieldNameBLD095SFR)
                    Cmd.Parameters.Add("@BLD096SFR", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096SFR)
                    Cmd.Parameters.Add("@CTR085SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCTR085SFR)
                    Cmd.Parameters.Add("@RMP131SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131SFR)
                    Cmd.Parameters.Add("@RMP231SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP231SFR)
                    Cmd.Parameters.Add("@RMP005SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP005SFR)
                    Cmd.Parameters.Add("@RMP032SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP032SFR)
                    Cmd.Parameters.Add("@RMP087SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRMP087SFR)
                    Cmd.Parameters.Add("@KNU066SFR", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066SFR)
                    Cmd.Parameters.Add("@KNU098SFR", SqlDbType.NVarChar).Value = drRow(FieldNameKNU098SFR)
                    Cmd.Parameters.Add("@KNU099SFR", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099SFR)
                    Cmd.Parameters.Add("@KNU100SFR", SqlDbType.NVarChar).Value = drRow(FieldNameKNU100SFR)
                    Cmd.Parameters.Add("@OUT005SFR", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005SFR)
                    Cmd.Parameters.Add("@OUT029SFR", SqlDbType.NVarChar).Value = drRow(FieldNameOUT029SFR)
                    Cmd.Parameters.Add("@EYE075SFR", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075SFR)
                    Cmd.Parameters.Add("@TOP001SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTOP001SFR)
                    Cmd.Parameters.Add("@TOP033SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTOP033SFR)
                    Cmd.Parameters.Add("@TOP073SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073SFR)
                    Cmd.Parameters.Add("@CHK068SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK068SFR)
                    Cmd.Parameters.Add("@CHK074SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074SFR)
                    Cmd.Parameters.Add("@CHK078SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078SFR)
                    Cmd.Parameters.Add("@CHK081SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK081SFR)
                    Cmd.Parameters.Add("@CHK082SFR", SqlDbType.NVarChar).Value = drRow(FieldNameCHK082SFR)
                    Cmd.Parameters.Add("@TFL051SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTFL051SFR)
                    Cmd.Parameters.Add("@TFL052SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTFL052SFR)
                    Cmd.Parameters.Add("@TFL064SFR", SqlDbType.NVarChar).Value = drRow(FieldNameTFL064SFR)
                    Cmd.Parameters.Add("@RIB041SFR", SqlDbType.NVarChar).Value = drRow(FieldNameRIB041SFR)
                    Cmd.Parameters.Add("@BRI056SFR", SqlDbType.NVarChar).Value = drRow(FieldNameBRI056SFR)
                    Cmd.Parameters.Add("@BRI057SFR", SqlDbType.NVarChar).Value = drRow(FieldNameBRI057SFR)
                    Cmd.Parameters.Add("@INT037SFR", SqlDbType.NVarChar).Value = drRow(FieldNameINT037SFR)
                    ' The TSL group leaves out some codes that appear in other groups. For
                    ' example, TDR062TSL is bound further down among the mixed entries, so being
                    ' present in one suffix group says nothing about another.
                    Cmd.Parameters.Add("@SPN081TSL", SqlDbType.NVarChar).Value = drRow(FieldNameSPN081TSL)
                    Cmd.Parameters.Add("@CUB045TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCUB045TSL)
                    Cmd.Parameters.Add("@STA045TSL", SqlDbType.NVarChar).Value = drRow(FieldNameSTA045TSL)
                    Cmd.Parameters.Add("@STP045TSL", SqlDbType.NVarChar).Value = drRow(FieldNameSTP045TSL)
                    Cmd.Parameters.Add("@OYS036TSL", SqlDbType.NVarChar).Value = drRow(FieldNameOYS036TSL)
                    Cmd.Parameters.Add("@BLD096TSL", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096TSL)
                    Cmd.Parameters.Add("@CTR085TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCTR085TSL)
                    Cmd.Parameters.Add("@RMP131TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131TSL)
                    Cmd.Parameters.Add("@RMP231TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP231TSL)
                    Cmd.Parameters.Add("@RMP005TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP005TSL)
                    Cmd.Parameters.Add("@KNU066TSL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066TSL)
                    Cmd.Parameters.Add("@KNU098TSL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU098TSL)
                    Cmd.Parameters.Add("@KNU099TSL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099TSL)
                    Cmd.Parameters.Add("@KNU100TSL", SqlDbType.NVarChar).Value = drRow(FieldNameKNU100TSL)
                    Cmd.Parameters.Add("@OUT005TSL", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005TSL)
                    Cmd.Parameters.Add("@OUT029TSL", SqlDbType.NVarChar).Value = drRow(FieldNameOUT029TSL)
                    Cmd.Parameters.Add("@EYE075TSL", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075TSL)
                    Cmd.Parameters.Add("@TOP001TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP001TSL)
                    Cmd.Parameters.Add("@TOP033TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP033TSL)
                    Cmd.Parameters.Add("@TOP073TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073TSL)
                    Cmd.Parameters.Add("@CHK068TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK068TSL)
                    Cmd.Parameters.Add("@CHK074TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074TSL)
                    Cmd.Parameters.Add("@CHK078TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078TSL)
                    Cmd.Parameters.Add("@BRI056TSL", SqlDbType.NVarChar).Value = drRow(FieldNameBRI056TSL)
                    Cmd.Parameters.Add("@BRI057TSL", SqlDbType.NVarChar).Value = drRow(FieldNameBRI057TSL)
                    ' The SC group is bound as text like the others. FQshinSC and HQshinSC break
                    ' the code-and-number naming pattern but are handled in the same way.
                    Cmd.Parameters.Add("@BLD096SC", SqlDbType.NVarChar).Value = drRow(FieldNameBLD096SC)
                    Cmd.Parameters.Add("@CTR085SC", SqlDbType.NVarChar).Value = drRow(FieldNameCTR085SC)
                    Cmd.Parameters.Add("@KNU066SC", SqlDbType.NVarChar).Value = drRow(FieldNameKNU066SC)
                    Cmd.Parameters.Add("@KNU098SC", SqlDbType.NVarChar).Value = drRow(FieldNameKNU098SC)
                    Cmd.Parameters.Add("@KNU099SC", SqlDbType.NVarChar).Value = drRow(FieldNameKNU099SC)
                    Cmd.Parameters.Add("@KNU100SC", SqlDbType.NVarChar).Value = drRow(FieldNameKNU100SC)
                    Cmd.Parameters.Add("@OUT005SC", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005SC)
                    Cmd.Parameters.Add("@OUT029SC", SqlDbType.NVarChar).Value = drRow(FieldNameOUT029SC)
                    Cmd.Parameters.Add("@EYE075SC", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075SC)
                    Cmd.Parameters.Add("@TOP001SC", SqlDbType.NVarChar).Value = drRow(FieldNameTOP001SC)
                    Cmd.Parameters.Add("@TOP033SC", SqlDbType.NVarChar).Value = drRow(FieldNameTOP033SC)
                    Cmd.Parameters.Add("@TOP073SC", SqlDbType.NVarChar).Value = drRow(FieldNameTOP073SC)
                    Cmd.Parameters.Add("@CHK078SC", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078SC)
                    Cmd.Parameters.Add("@TFL051SC", SqlDbType.NVarChar).Value = drRow(FieldNameTFL051SC)
                    Cmd.Parameters.Add("@TFL064SC", SqlDbType.NVarChar).Value = drRow(FieldNameTFL064SC)
                    Cmd.Parameters.Add("@BRI056SC", SqlDbType.NVarChar).Value = drRow(FieldNameBRI056SC)
                    Cmd.Parameters.Add("@BRI057SC", SqlDbType.NVarChar).Value = drRow(FieldNameBRI057SC)
                    Cmd.Parameters.Add("@FQshinSC", SqlDbType.NVarChar).Value = drRow(FieldNameFQshinSC)
                    Cmd.Parameters.Add("@HQshinSC", SqlDbType.NVarChar).Value = drRow(FieldNameHQshinSC)
                    ' Every column in the SET list is written on each call. A CN value held as
                    ' DBNull.Value in the row therefore clears the stored value rather than
                    ' leaving the old one in place.
                    Cmd.Parameters.Add("@OUT005CN", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005CN)
                    Cmd.Parameters.Add("@EYE075CN", SqlDbType.NVarChar).Value = drRow(FieldNameEYE075CN)
                    Cmd.Parameters.Add("@BRI056CN", SqlDbType.NVarChar).Value = drRow(FieldNameBRI056CN)
                    ' From here on, the order follows the tail of the SET list, which mixes
                    ' suffixes. GRL, RST, TSL and SC entries reappear for codes not bound in the
                    ' groups above, such as TDR034GRL and RMP087RST.
                    Cmd.Parameters.Add("@TDR034GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTDR034GRL)
                    Cmd.Parameters.Add("@TDR063GRL", SqlDbType.NVarChar).Value = drRow(FieldNameTDR063GRL)
                    Cmd.Parameters.Add("@RMP005GRL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP005GRL)
                    Cmd.Parameters.Add("@CHK074GRL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074GRL)
                    Cmd.Parameters.Add("@CHK078GRL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK078GRL)
                    Cmd.Parameters.Add("@RMP087RST", SqlDbType.NVarChar).Value = drRow(FieldNameRMP087RST)
                    Cmd.Parameters.Add("@CHK074RST", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074RST)
                    Cmd.Parameters.Add("@TDR062TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTDR062TSL)
                    Cmd.Parameters.Add("@RMP032TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP032TSL)
                    Cmd.Parameters.Add("@RMP087TSL", SqlDbType.NVarChar).Value = drRow(FieldNameRMP087TSL)
                    Cmd.Parameters.Add("@CHK081TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK081TSL)
                    Cmd.Parameters.Add("@CHK082TSL", SqlDbType.NVarChar).Value = drRow(FieldNameCHK082TSL)
                    Cmd.Parameters.Add("@TFL052TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTFL052TSL)
                    Cmd.Parameters.Add("@TFL064TSL", SqlDbType.NVarChar).Value = drRow(FieldNameTFL064TSL)
                    ' RMP131SC and CHK068SC sit apart from the SC group above. A new column can be
                    ' added at any position, provided the SET list gains the matching entry.
                    Cmd.Parameters.Add("@RMP131SC", SqlDbType.NVarChar).Value = drRow(FieldNameRMP131SC)
                    Cmd.Parameters.Add("@RMP087SC", SqlDbType.NVarChar).Value = drRow(FieldNameRMP087SC)
                    Cmd.Parameters.Add("@CHK068SC", SqlDbType.NVarChar).Value = drRow(FieldNameCHK068SC)
                    Cmd.Parameters.Add("@CHK074SC", SqlDbType.NVarChar).Value = drRow(FieldNameCHK074SC)
                    Cmd.Parameters.Add("@CHK081SC", SqlDbType.NVarChar).Value = drRow(FieldNameCHK081SC)
                    Cmd.Parameters.Add("@TFL052SC", SqlDbType.NVarChar).Value = drRow(FieldNameTFL052SC)
                    ' NLIS is bound as NVarChar, so an identifier made only of digits keeps its
                    ' exact characters. A value such as 0012345 stays seven characters long with
                    ' its leading zeros, which a numeric type could not represent.
                    Cmd.Parameters.Add("@NLIS", SqlDbType.NVarChar).Value = drRow(FieldNameNLIS)
                    ' Yield is sent as text. If its column is numeric, the server converts the
                    ' text and rejects anything that does not parse, which fails the whole update.
                    Cmd.Parameters.Add("@Yield", SqlDbType.NVarChar).Value = drRow(FieldNameYield)
                    ' GradeMethod is text. An empty string and NULL are stored differently, and
                    ' the row decides which one arrives.
                    Cmd.Parameters.Add("@GradeMethod", SqlDbType.NVarChar).Value = drRow(FieldNameGradeMethod)
                    ' HumpHot, OSSHot and RFTHot are sent as NVarChar, while HumpCold, OSSCold and
                    ' RFTCold are sent as Float. Each parameter's SqlDbType should follow its own
                    ' column, so change one only when that column's type changes.
                    Cmd.Parameters.Add("@HumpHot", SqlDbType.NVarChar).Value = drRow(FieldNameHumpHot)
                    Cmd.Parameters.Add("@OSSHot", SqlDbType.NVarChar).Value = drRow(FieldNameOSSHot)
                    Cmd.Parameters.Add("@RFTHot", SqlDbType.NVarChar).Value = drRow(FieldNameRFTHot)
                    ' The SET list ends at RMP005RST with no trailing comma. A column added after
                    ' it needs a comma appended to the previous SET line, as well as its own Add
                    ' here, or the server rejects the statement.
                    Cmd.Parameters.Add("@OUT005GRL", SqlDbType.NVarChar).Value = drRow(FieldNameOUT005GRL)
                    Cmd.Parameters.Add("@RMP005RST", SqlDbType.NVarChar).Value = drRow(FieldNameRMP005RST)
                    ' The rows-affected count returned here is discarded. When no row is changed,
                    ' the call still completes without error and the caller is not told.
                    Cmd.ExecuteNonQuery()
                End Using
                ' This Close is only reached when the statement succeeds. On any exception, End
                ' Using disposes the connection instead, which closes it as well.
                Cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged, so the general Catch below never wraps
            ' it in an ApplicationException. Callers that handle thread aborts therefore still see
            ' the original exception type.
            Throw
        Catch ex As Exception
            ' Any other failure is rethrown as an ApplicationException whose message names this
            ' method and the table, so the caller can tell which save failed. The original
            ' exception is kept as InnerException. For a SqlException, that inner exception still
            ' carries the server error number and the full stack, so inspect it rather than the
            ' outer message when diagnosing.
            Throw New ApplicationException("clsDbMSAMasterTestFile.Update: " & _
             "Error updating record in table ""MSAMasterTestFile"": " & _
              ex.Message, ex)
        End Try
    End Sub

#End Region

#End Region

End Class
