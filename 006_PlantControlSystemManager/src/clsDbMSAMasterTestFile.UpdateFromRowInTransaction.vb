' Writes one record's field values into the MSAMasterTestFile table, inside a transaction the
' caller already holds. Update builds one fixed UPDATE statement whose SET clause pairs each
' column with an @-parameter of the same name. It then creates a SqlCommand bound to the caller's
' connection and transaction, fills one typed parameter per column from the supplied row through
' its FieldName constants, and runs it. The method never opens, commits, rolls back or closes
' anything, so the caller must open the connection and begin the transaction first, and decide
' afterwards whether to commit. Any failure other than a thread abort reaches the caller as an
' ApplicationException, with the original kept as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

  ''' <summary>
  ''' Updates a row in the existing database table
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                            stTransaction As SqlTransaction, _
                            ByVal drRow As clsDrMSAMasterTestFile)

  ' The Try covers building the text, binding every parameter and executing. An error from any of
  ' these steps, including a failed field lookup on drRow while a parameter value is being read,
  ' therefore reaches the handlers at the end and is reported with the method and table name.
  Try

    'The sql statement used to update a record
    Dim sql As String
    ' Each [Column] = @Column pair needs a parameter of exactly the same name added below.
    ' SqlClient binds parameters by name, so the pairs and the Parameters.Add calls need not be in
    ' the same order. A pair with no matching parameter makes the server reject the batch because
    ' the variable is not declared, and a parameter with no pair is sent but ignored. Brackets
    ' make each name a delimited identifier, so a column name that collides with a keyword still
    ' parses. The text holds no row data, because every value travels as a parameter.
    sql = "UPDATE [MSAMasterTestFile] " & _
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


    'Create the command object
    Using cmCommand As New SqlCommand(sql, scConnection, stTransaction)

      ' Thirty seconds is also the SqlCommand default, so this line makes the limit visible rather
      ' than changing it. The wait counts any time the statement spends blocked on locks held by
      ' other transactions. If the limit is passed, ExecuteNonQuery raises a SqlException, which
      ' the general handler at the end wraps.
      cmCommand.CommandTimeout = 30     'seconds

      'Add all the parameter values
      cmCommand.Parameters.Add("@EQSREF", SqlDbType.Float).Value = drRow.Item(FieldNameEQSREF)
      ' Each line follows one pattern: Parameters.Add(name, SqlDbType) creates the parameter and
      ' returns it, and its Value is then set from drRow.Item using the FieldName constant for
      ' that column. The value object is stored as it is. SqlClient converts it to the declared
      ' type only when the command runs, so a value that cannot be converted fails at
      ' ExecuteNonQuery, not on this line.
      cmCommand.Parameters.Add("@Plant", SqlDbType.Float).Value = drRow.Item(FieldNamePlant)
      ' Killdate and GradeDate are declared Float, not a date type, so the row must already hold a
      ' numeric value for them. Whatever drRow returns for these columns is sent to the server as
      ' a double.
      cmCommand.Parameters.Add("@Killdate", SqlDbType.Float).Value = drRow.Item(FieldNameKilldate)
      cmCommand.Parameters.Add("@BodyNo", SqlDbType.Float).Value = drRow.Item(FieldNameBodyNo)
      cmCommand.Parameters.Add("@Producer", SqlDbType.Float).Value = drRow.Item(FieldNameProducer)
      cmCommand.Parameters.Add("@StratCode", SqlDbType.Float).Value = drRow.Item(FieldNameStratCode)
      ' NVarChar parameters are added without a size, so SqlClient takes the size from the length
      ' of each string when the command runs. A value longer than the column's defined width is
      ' therefore not cut short here, and the server decides what happens to it.
      cmCommand.Parameters.Add("@BoningGroup", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBoningGroup)
      ' A Float parameter takes any numeric value from the row. For example, an Integer 27 for
      ' DaysAge reaches the server as the double 27.0, and DBNull.Value reaches it as NULL.
      cmCommand.Parameters.Add("@DaysAge", SqlDbType.Float).Value = drRow.Item(FieldNameDaysAge)
      cmCommand.Parameters.Add("@Grader", SqlDbType.NVarChar).Value = drRow.Item(FieldNameGrader)
      cmCommand.Parameters.Add("@GradeDate", SqlDbType.Float).Value = drRow.Item(FieldNameGradeDate)
      cmCommand.Parameters.Add("@LeftSideScanTime", SqlDbType.Float).Value = drRow.Item(FieldNameLeftSideScanTime)
      cmCommand.Parameters.Add("@RightSideScanTime", SqlDbType.Float).Value = drRow.Item(FieldNameRightSideScanTime)
      ' Hang, HGP and Sex are text parameters placed among numeric ones. The SqlDbType given in
      ' each Add call, not the position of the line, decides how that value is sent. If a column's
      ' type changes in the table, only its own Add call needs a new SqlDbType.
      cmCommand.Parameters.Add("@Hang", SqlDbType.NVarChar).Value = drRow.Item(FieldNameHang)
      cmCommand.Parameters.Add("@HGP", SqlDbType.NVarChar).Value = drRow.Item(FieldNameHGP)
      cmCommand.Parameters.Add("@Sex", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSex)
      cmCommand.Parameters.Add("@Dent", SqlDbType.Float).Value = drRow.Item(FieldNameDent)
      cmCommand.Parameters.Add("@LeftSideHSCW", SqlDbType.Float).Value = drRow.Item(FieldNameLeftSideHSCW)
      cmCommand.Parameters.Add("@RightSideHSCW", SqlDbType.Float).Value = drRow.Item(FieldNameRightSideHSCW)
      ' HSCW is written from its own field, just like LeftSideHSCW and RightSideHSCW above it.
      ' Nothing here derives it from the two side values, so each of the three columns receives
      ' exactly what drRow holds for it.
      cmCommand.Parameters.Add("@HSCW", SqlDbType.Float).Value = drRow.Item(FieldNameHSCW)
      cmCommand.Parameters.Add("@Brand", SqlDbType.Float).Value = drRow.Item(FieldNameBrand)
      cmCommand.Parameters.Add("@Dest", SqlDbType.NVarChar).Value = drRow.Item(FieldNameDest)
      cmCommand.Parameters.Add("@VersionNo", SqlDbType.Float).Value = drRow.Item(FieldNameVersionNo)
      cmCommand.Parameters.Add("@P8", SqlDbType.Float).Value = drRow.Item(FieldNameP8)
      cmCommand.Parameters.Add("@Lot", SqlDbType.Float).Value = drRow.Item(FieldNameLot)
      cmCommand.Parameters.Add("@TBC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTBC)
      cmCommand.Parameters.Add("@HumpCold", SqlDbType.Float).Value = drRow.Item(FieldNameHumpCold)
      cmCommand.Parameters.Add("@EMA", SqlDbType.Float).Value = drRow.Item(FieldNameEMA)
      cmCommand.Parameters.Add("@OSSCold", SqlDbType.Float).Value = drRow.Item(FieldNameOSSCold)
      cmCommand.Parameters.Add("@AUSMB", SqlDbType.Float).Value = drRow.Item(FieldNameAUSMB)
      cmCommand.Parameters.Add("@MSAMB", SqlDbType.Float).Value = drRow.Item(FieldNameMSAMB)
      cmCommand.Parameters.Add("@MC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameMC)
      cmCommand.Parameters.Add("@FC", SqlDbType.Float).Value = drRow.Item(FieldNameFC)
      cmCommand.Parameters.Add("@RFTCold", SqlDbType.Float).Value = drRow.Item(FieldNameRFTCold)
      cmCommand.Parameters.Add("@PH", SqlDbType.Float).Value = drRow.Item(FieldNamePH)
      cmCommand.Parameters.Add("@LoinTEMP", SqlDbType.Float).Value = drRow.Item(FieldNameLoinTEMP)
      cmCommand.Parameters.Add("@MFV", SqlDbType.NVarChar).Value = drRow.Item(FieldNameMFV)
      cmCommand.Parameters.Add("@Rinse", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRinse)
      cmCommand.Parameters.Add("@SaleYard", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSaleYard)
      cmCommand.Parameters.Add("@RIB", SqlDbType.Float).Value = drRow.Item(FieldNameRIB)
      cmCommand.Parameters.Add("@GradeCode", SqlDbType.Float).Value = drRow.Item(FieldNameGradeCode)
      ' From this line on, every parameter is NVarChar. The coded columns are grouped by suffix
      ' (GRL, RST, SFR, TSL, SC, CN), and one prefix can appear under several suffixes. For
      ' example, SPN081 has GRL, RST, SFR and TSL entries, and each is a separate column with its
      ' own parameter and FieldName constant.
      cmCommand.Parameters.Add("@SPN081GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSPN081GRL)
      cmCommand.Parameters.Add("@TDR062GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTDR062GRL)
      cmCommand.Parameters.Add("@CUB045GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCUB045GRL)
      cmCommand.Parameters.Add("@STA045GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSTA045GRL)
      cmCommand.Parameters.Add("@STP045GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSTP045GRL)
      cmCommand.Parameters.Add("@OYS036GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOYS036GRL)
      cmCommand.Parameters.Add("@BLD096GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBLD096GRL)
      cmCommand.Parameters.Add("@RMP131GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP131GRL)
      cmCommand.Parameters.Add("@RMP231GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP231GRL)
      cmCommand.Parameters.Add("@KNU066GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKNU066GRL)
      cmCommand.Parameters.Add("@KNU099GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKNU099GRL)
      cmCommand.Parameters.Add("@EYE075GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameEYE075GRL)
      cmCommand.Parameters.Add("@TOP001GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTOP001GRL)
      cmCommand.Parameters.Add("@TOP033GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTOP033GRL)
      cmCommand.Parameters.Add("@TOP073GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTOP073GRL)
      cmCommand.Parameters.Add("@SPN081RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSPN081RST)
      cmCommand.Parameters.Add("@TDR062RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTDR062RST)
      cmCommand.Parameters.Add("@CUB045RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCUB045RST)
      cmCommand.Parameters.Add("@STA045RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSTA045RST)
      cmCommand.Parameters.Add("@STP045RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSTP045RST)
      cmCommand.Parameters.Add("@OYS036RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOYS036RST)
      cmCommand.Parameters.Add("@BLD096RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBLD096RST)
      cmCommand.Parameters.Add("@CTR085RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCTR085RST)
      cmCommand.Parameters.Add("@RMP131RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP131RST)
      cmCommand.Parameters.Add("@RMP231RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP231RST)
      cmCommand.Parameters.Add("@KNU066RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKNU066RST)
      cmCommand.Parameters.Add("@KNU099RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKNU099RST)
      cmCommand.Parameters.Add("@OUT005RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOUT005RST)
      cmCommand.Parameters.Add("@EYE075RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameEYE075RST)
      cmCommand.Parameters.Add("@TOP073RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTOP073RST)
      cmCommand.Parameters.Add("@CHK078RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK078RST)
      ' The SFR block is the longest group. Several names differ by a single character, such as
      ' BLD095SFR and BLD096SFR, or KNU098SFR, KNU099SFR and KNU100SFR. If a typo still matches
      ' another existing name, the value binds to the wrong column without any error. If it
      ' matches no name, the statement fails when it runs.
      cmCommand.Parameters.Add("@SPN081SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSPN081SFR)
      cmCommand.Parameters.Add("@TDR034SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTDR034SFR)
      cmCommand.Parameters.Add("@TDR062SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTDR062SFR)
      cmCommand.Parameters.Add("@CUB045SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCUB045SFR)
      cmCommand.Parameters.Add("@STA045SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSTA045SFR)
      cmCommand.Parameters.Add("@STP045SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSTP045SFR)
      cmCommand.Parameters.Add("@OYS036SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOYS036SFR)
      cmCommand.Parameters.Add("@BLD095SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBLD095SFR)
      cmCommand.Parameters.Add("@BLD096SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBLD096SFR)
      cmCommand.Parameters.Add("@CTR085SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCTR085SFR)
      cmCommand.Parameters.Add("@RMP131SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP131SFR)
      cmCommand.Parameters.Add("@RMP231SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP231SFR)
      cmCommand.Parameters.Add("@RMP005SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP005SFR)
      cmCommand.Parameters.Add("@RMP032SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP032SFR)
      cmCommand.Parameters.Add("@RMP087SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP087SFR)
      cmCommand.Parameters.Add("@KNU066SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKNU066SFR)
      cmCommand.Parameters.Add("@KNU098SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKNU098SFR)
      cmCommand.Parameters.Add("@KNU099SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKNU099SFR)
      cmCommand.Parameters.Add("@KNU100SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKNU100SFR)
      cmCommand.Parameters.Add("@OUT005SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOUT005SFR)
      cmCommand.Parameters.Add("@OUT029SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOUT029SFR)
      cmCommand.Parameters.Add("@EYE075SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameEYE075SFR)
      cmCommand.Parameters.Add("@TOP001SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTOP001SFR)
      cmCommand.Parameters.Add("@TOP033SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTOP033SFR)
      cmCommand.Parameters.Add("@TOP073SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTOP073SFR)
      cmCommand.Parameters.Add("@CHK068SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK068SFR)
      cmCommand.Parameters.Add("@CHK074SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK074SFR)
      cmCommand.Parameters.Add("@CHK078SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK078SFR)
      cmCommand.Parameters.Add("@CHK081SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK081SFR)
      cmCommand.Parameters.Add("@CHK082SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK082SFR)
      cmCommand.Parameters.Add("@TFL051SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTFL051SFR)
      cmCommand.Parameters.Add("@TFL052SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTFL052SFR)
      cmCommand.Parameters.Add("@TFL064SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTFL064SFR)
      cmCommand.Parameters.Add("@RIB041SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRIB041SFR)
      cmCommand.Parameters.Add("@BRI056SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBRI056SFR)
      cmCommand.Parameters.Add("@BRI057SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBRI057SFR)
      cmCommand.Parameters.Add("@INT037SFR", SqlDbType.NVarChar).Value = drRow.Item(FieldNameINT037SFR)
      ' TSL entries begin here, but TDR062TSL, RMP032TSL, RMP087TSL, CHK081TSL, CHK082TSL,
      ' TFL052TSL and TFL064TSL sit in the later block near the end, both in the SET clause and in
      ' this list. Check both places before adding, renaming or removing a TSL column.
      cmCommand.Parameters.Add("@SPN081TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSPN081TSL)
      cmCommand.Parameters.Add("@CUB045TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCUB045TSL)
      cmCommand.Parameters.Add("@STA045TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSTA045TSL)
      cmCommand.Parameters.Add("@STP045TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameSTP045TSL)
      cmCommand.Parameters.Add("@OYS036TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOYS036TSL)
      cmCommand.Parameters.Add("@BLD096TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBLD096TSL)
      cmCommand.Parameters.Add("@CTR085TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCTR085TSL)
      cmCommand.Parameters.Add("@RMP131TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP131TSL)
      cmCommand.Parameters.Add("@RMP231TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP231TSL)
      cmCommand.Parameters.Add("@RMP005TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP005TSL)
      cmCommand.Parameters.Add("@KNU066TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKNU066TSL)
      cmCommand.Parameters.Add("@KNU098TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKNU098TSL)
      cmCommand.Parameters.Add("@KNU099TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKNU099TSL)
      cmCommand.Parameters.Add("@KNU100TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKNU100TSL)
      cmCommand.Parameters.Add("@OUT005TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOUT005TSL)
      cmCommand.Parameters.Add("@OUT029TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOUT029TSL)
      cmCommand.Parameters.Add("@EYE075TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameEYE075TSL)
      cmCommand.Parameters.Add("@TOP001TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTOP001TSL)
      cmCommand.Parameters.Add("@TOP033TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTOP033TSL)
      cmCommand.Parameters.Add("@TOP073TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTOP073TSL)
      cmCommand.Parameters.Add("@CHK068TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK068TSL)
      cmCommand.Parameters.Add("@CHK074TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK074TSL)
      cmCommand.Parameters.Add("@CHK078TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK078TSL)
      cmCommand.Parameters.Add("@BRI056TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBRI056TSL)
      cmCommand.Parameters.Add("@BRI057TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBRI057TSL)
      ' SC entries are split the same way: RMP131SC, RMP087SC, CHK068SC, CHK074SC, CHK081SC and
      ' TFL052SC are added after the later TSL entries rather than here. Their SET clause pairs
      ' are in the matching later position.
      cmCommand.Parameters.Add("@BLD096SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBLD096SC)
      cmCommand.Parameters.Add("@CTR085SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCTR085SC)
      cmCommand.Parameters.Add("@KNU066SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKNU066SC)
      cmCommand.Parameters.Add("@KNU098SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKNU098SC)
      cmCommand.Parameters.Add("@KNU099SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKNU099SC)
      cmCommand.Parameters.Add("@KNU100SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKNU100SC)
      cmCommand.Parameters.Add("@OUT005SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOUT005SC)
      cmCommand.Parameters.Add("@OUT029SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOUT029SC)
      cmCommand.Parameters.Add("@EYE075SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameEYE075SC)
      cmCommand.Parameters.Add("@TOP001SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTOP001SC)
      cmCommand.Parameters.Add("@TOP033SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTOP033SC)
      cmCommand.Parameters.Add("@TOP073SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTOP073SC)
      cmCommand.Parameters.Add("@CHK078SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK078SC)
      cmCommand.Parameters.Add("@TFL051SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTFL051SC)
      cmCommand.Parameters.Add("@TFL064SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTFL064SC)
      cmCommand.Parameters.Add("@BRI056SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBRI056SC)
      cmCommand.Parameters.Add("@BRI057SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBRI057SC)
      cmCommand.Parameters.Add("@FQshinSC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameFQshinSC)
      cmCommand.Parameters.Add("@HQshinSC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameHQshinSC)
      cmCommand.Parameters.Add("@OUT005CN", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOUT005CN)
      cmCommand.Parameters.Add("@EYE075CN", SqlDbType.NVarChar).Value = drRow.Item(FieldNameEYE075CN)
      cmCommand.Parameters.Add("@BRI056CN", SqlDbType.NVarChar).Value = drRow.Item(FieldNameBRI056CN)
      ' This later block adds more GRL, RST, TSL and SC columns after the CN group instead of next
      ' to their siblings. Binding is by name, so position has no effect on the result. Any column
      ' added in future still needs all three parts: a SET pair, an Add call here and a FieldName
      ' constant.
      cmCommand.Parameters.Add("@TDR034GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTDR034GRL)
      cmCommand.Parameters.Add("@TDR063GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTDR063GRL)
      cmCommand.Parameters.Add("@RMP005GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP005GRL)
      cmCommand.Parameters.Add("@CHK074GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK074GRL)
      cmCommand.Parameters.Add("@CHK078GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK078GRL)
      cmCommand.Parameters.Add("@RMP087RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP087RST)
      cmCommand.Parameters.Add("@CHK074RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK074RST)
      cmCommand.Parameters.Add("@TDR062TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTDR062TSL)
      cmCommand.Parameters.Add("@RMP032TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP032TSL)
      cmCommand.Parameters.Add("@RMP087TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP087TSL)
      cmCommand.Parameters.Add("@CHK081TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK081TSL)
      cmCommand.Parameters.Add("@CHK082TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK082TSL)
      cmCommand.Parameters.Add("@TFL052TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTFL052TSL)
      cmCommand.Parameters.Add("@TFL064TSL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTFL064TSL)
      cmCommand.Parameters.Add("@RMP131SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP131SC)
      cmCommand.Parameters.Add("@RMP087SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP087SC)
      cmCommand.Parameters.Add("@CHK068SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK068SC)
      cmCommand.Parameters.Add("@CHK074SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK074SC)
      cmCommand.Parameters.Add("@CHK081SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameCHK081SC)
      cmCommand.Parameters.Add("@TFL052SC", SqlDbType.NVarChar).Value = drRow.Item(FieldNameTFL052SC)
      ' HumpHot, OSSHot and RFTHot are declared NVarChar, while HumpCold, OSSCold and RFTCold
      ' above are Float. The hot readings therefore go to the server as text, and a numeric value
      ' for them in the row is sent in its string form.
      cmCommand.Parameters.Add("@NLIS", SqlDbType.NVarChar).Value = drRow.Item(FieldNameNLIS)
      cmCommand.Parameters.Add("@Yield", SqlDbType.NVarChar).Value = drRow.Item(FieldNameYield)
      cmCommand.Parameters.Add("@GradeMethod", SqlDbType.NVarChar).Value = drRow.Item(FieldNameGradeMethod)
      cmCommand.Parameters.Add("@HumpHot", SqlDbType.NVarChar).Value = drRow.Item(FieldNameHumpHot)
      cmCommand.Parameters.Add("@OSSHot", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOSSHot)
      cmCommand.Parameters.Add("@RFTHot", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRFTHot)
      cmCommand.Parameters.Add("@OUT005GRL", SqlDbType.NVarChar).Value = drRow.Item(FieldNameOUT005GRL)
      ' Every parameter follows the same null rule. A field holding DBNull.Value writes SQL NULL,
      ' but SqlClient treats a parameter whose Value is Nothing as not supplied, and the command
      ' then fails, so drRow must give DBNull rather than Nothing for empty fields.
      ' ExecuteNonQuery, which follows, returns the number of rows affected, and that count is
      ' discarded. A run that changes zero rows is therefore not reported to the caller in any
      ' way.
      cmCommand.Parameters.Add("@RMP005RST", SqlDbType.NVarChar).Value = drRow.Item(FieldNameRMP005RST)

      'Run the SQL command
      cmCommand.ExecuteNonQuery()

    End Using

  Catch exp As System.Threading.ThreadAbortException
    ' A bare Throw passes a thread abort on with its original type and stack trace. Without this
    ' handler, the general handler below would wrap the abort, and the caller would see an
    ' ApplicationException instead of the abort itself.
    Throw
  Catch exp As Exception
    ' Every other failure is rethrown as an ApplicationException: a server SqlException, a
    ' timeout, a conversion error or a field lookup error. Its message puts the method and table
    ' before the original message, so a server message X becomes: clsDbMSAMasterTestFile.Update:
    ' Error updating record in table "MSAMasterTestFile": X. The original exception stays as
    ' InnerException, and callers that need a SqlException number must read it there. The Using
    ' block has already disposed the command, and the transaction is left for the caller to roll
    ' back or commit.
    Throw New System.ApplicationException("clsDbMSAMasterTestFile.Update: " & _
                                          "Error updating record in table ""MSAMasterTestFile"": " & _
                                          exp.Message, _
                                          exp)
  End Try

  End Sub

End Class  'clsDbMSAMasterTestFile
