Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region "Methods"

  ''' <summary>
  ''' Writes one carcass grading test record to MSAMasterTestFile: one argument per column, about
  ''' two hundred in all, bound as named SQL parameters. Arguments are positional and most of them
  ''' are String, so a caller that shifts one argument by a place still compiles and stores every
  ''' later value in the wrong column. The caller owns the connection. It must already be open,
  ''' because ExecuteNonQuery throws InvalidOperationException on a closed connection. It must have
  ''' no pending local SqlTransaction, because this command never sets Transaction and SqlClient
  ''' rejects such a command. Concurrent calls must not share one connection.
  ''' </summary>
  Friend Shared Sub Update( _
                            ByVal scConnection As SqlConnection, _
                            ByVal dblEQSREF As Nullable(Of Double), _
                            ByVal dblPlant As Nullable(Of Double), _
                            ByVal dblKilldate As Nullable(Of Double), _
                            ByVal dblBodyNo As Nullable(Of Double), _
                            ByVal dblProducer As Nullable(Of Double), _
                            ByVal dblStratCode As Nullable(Of Double), _
                            ByVal strBoningGroup As String, _
                            ByVal dblDaysAge As Nullable(Of Double), _
                            ByVal strGrader As String, _
                            ByVal dblGradeDate As Nullable(Of Double), _
                            ByVal dblLeftSideScanTime As Nullable(Of Double), _
                            ByVal dblRightSideScanTime As Nullable(Of Double), _
                            ByVal strHang As String, _
                            ByVal strHGP As String, _
                            ByVal strSex As String, _
                            ByVal dblDent As Nullable(Of Double), _
                            ByVal dblLeftSideHSCW As Nullable(Of Double), _
                            ByVal dblRightSideHSCW As Nullable(Of Double), _
                            ByVal dblHSCW As Nullable(Of Double), _
                            ByVal dblBrand As Nullable(Of Double), _
                            ByVal strDest As String, _
                            ByVal dblVersionNo As Nullable(Of Double), _
                            ByVal dblP8 As Nullable(Of Double), _
                            ByVal dblLot As Nullable(Of Double), _
                            ByVal strTBC As String, _
                            ByVal dblHumpCold As Nullable(Of Double), _
                            ByVal dblEMA As Nullable(Of Double), _
                            ByVal dblOSSCold As Nullable(Of Double), _
                            ByVal dblAUSMB As Nullable(Of Double), _
                            ByVal dblMSAMB As Nullable(Of Double), _
                            ByVal strMC As String, _
                            ByVal dblFC As Nullable(Of Double), _
                            ByVal dblRFTCold As Nullable(Of Double), _
                            ByVal dblPH As Nullable(Of Double), _
                            ByVal dblLoinTEMP As Nullable(Of Double), _
                            ByVal strMFV As String, _
                            ByVal strRinse As String, _
                            ByVal strSaleYard As String, _
                            ByVal dblRIB As Nullable(Of Double), _
                            ByVal dblGradeCode As Nullable(Of Double), _
                            ByVal strSPN081GRL As String, _
                            ByVal strTDR062GRL As String, _
                            ByVal strCUB045GRL As String, _
                            ByVal strSTA045GRL As String, _
                            ByVal strSTP045GRL As String, _
                            ByVal strOYS036GRL As String, _
                            ByVal strBLD096GRL As String, _
                            ByVal strRMP131GRL As String, _
                            ByVal strRMP231GRL As String, _
                            ByVal strKNU066GRL As String, _
                            ByVal strKNU099GRL As String, _
                            ByVal strEYE075GRL As String, _
                            ByVal strTOP001GRL As String, _
                            ByVal strTOP033GRL As String, _
                            ByVal strTOP073GRL As String, _
                            ByVal strSPN081RST As String, _
                            ByVal strTDR062RST As String, _
                            ByVal strCUB045RST As String, _
                            ByVal strSTA045RST As String, _
                            ByVal strSTP045RST As String, _
                            ByVal strOYS036RST As String, _
                            ByVal strBLD096RST As String, _
                            ByVal strCTR085RST As String, _
                            ByVal strRMP131RST As String, _
                            ByVal strRMP231RST As String, _
                            ByVal strKNU066RST As String, _
                            ByVal strKNU099RST As String, _
                            ByVal strOUT005RST As String, _
                            ByVal strEYE075RST As String, _
                            ByVal strTOP073RST As String, _
                            ByVal strCHK078RST As String, _
                            ByVal strSPN081SFR As String, _
                            ByVal strTDR034SFR As String, _
                            ByVal strTDR062SFR As String, _
                            ByVal strCUB045SFR As String, _
                            ByVal strSTA045SFR As String, _
                            ByVal strSTP045SFR As String, _
                            ByVal strOYS036SFR As String, _
                            ByVal strBLD095SFR As String, _
                            ByVal strBLD096SFR As String, _
                            ByVal strCTR085SFR As String, _
                            ByVal strRMP131SFR As String, _
                            ByVal strRMP231SFR As String, _
                            ByVal strRMP005SFR As String, _
                            ByVal strRMP032SFR As String, _
                            ByVal strRMP087SFR As String, _
                            ByVal strKNU066SFR As String, _
                            ByVal strKNU098SFR As String, _
                            ByVal strKNU099SFR As String, _
                            ByVal strKNU100SFR As String, _
                            ByVal strOUT005SFR As String, _
                            ByVal strOUT029SFR As String, _
                            ByVal strEYE075SFR As String, _
                            ByVal strTOP001SFR As String, _
                            ByVal strTOP033SFR As String, _
                            ByVal strTOP073SFR As String, _
                            ByVal strCHK068SFR As String, _
                            ByVal strCHK074SFR As String, _
                            ByVal strCHK078SFR As String, _
                            ByVal strCHK081SFR As String, _
                            ByVal strCHK082SFR As String, _
                            ByVal strTFL051SFR As String, _
                            ByVal strTFL052SFR As String, _
                            ByVal strTFL064SFR As String, _
                            ByVal strRIB041SFR As String, _
                            ByVal strBRI056SFR As String, _
                            ByVal strBRI057SFR As String, _
                            ByVal strINT037SFR As String, _
                            ByVal strSPN081TSL As String, _
                            ByVal strCUB045TSL As String, _
                            ByVal strSTA045TSL As String, _
                            ByVal strSTP045TSL As String, _
                            ByVal strOYS036TSL As String, _
                            ByVal strBLD096TSL As String, _
                            ByVal strCTR085TSL As String, _
                            ByVal strRMP131TSL As String, _
                            ByVal strRMP231TSL As String, _
                            ByVal strRMP005TSL As String, _
                            ByVal strKNU066TSL As String, _
                            ByVal strKNU098TSL As String, _
                            ByVal strKNU099TSL As String, _
                            ByVal strKNU100TSL As String, _
                            ByVal strOUT005TSL As String, _
                            ByVal strOUT029TSL As String, _
                            ByVal strEYE075TSL As String, _
                            ByVal strTOP001TSL As String, _
                            ByVal strTOP033TSL As String, _
                            ByVal strTOP073TSL As String, _
                            ByVal strCHK068TSL As String, _
                            ByVal strCHK074TSL As String, _
                            ByVal strCHK078TSL As String, _
                            ByVal strBRI056TSL As String, _
                            ByVal strBRI057TSL As String, _
                            ByVal strBLD096SC As String, _
                            ByVal strCTR085SC As String, _
                            ByVal strKNU066SC As String, _
                            ByVal strKNU098SC As String, _
                            ByVal strKNU099SC As String, _
                            ByVal strKNU100SC As String, _
                            ByVal strOUT005SC As String, _
                            ByVal strOUT029SC As String, _
                            ByVal strEYE075SC As String, _
                            ByVal strTOP001SC As String, _
                            ByVal strTOP033SC As String, _
                            ByVal strTOP073SC As String, _
                            ByVal strCHK078SC As String, _
                            ByVal strTFL051SC As String, _
                            ByVal strTFL064SC As String, _
                            ByVal strBRI056SC As String, _
                            ByVal strBRI057SC As String, _
                            ByVal strFQshinSC As String, _
                            ByVal strHQshinSC As String, _
                            ByVal strOUT005CN As String, _
                            ByVal strEYE075CN As String, _
                            ByVal strBRI056CN As String, _
                            ByVal strTDR034GRL As String, _
                            ByVal strTDR063GRL As String, _
                            ByVal strRMP005GRL As String, _
                            ByVal strCHK074GRL As String, _
                            ByVal strCHK078GRL As String, _
                            ByVal strRMP087RST As String, _
                            ByVal strCHK074RST As String, _
                            ByVal strTDR062TSL As String, _
                            ByVal strRMP032TSL As String, _
                            ByVal strRMP087TSL As String, _
                            ByVal strCHK081TSL As String, _
                            ByVal strCHK082TSL As String, _
                            ByVal strTFL052TSL As String, _
                            ByVal strTFL064TSL As String, _
                            ByVal strRMP131SC As String, _
                            ByVal strRMP087SC As String, _
                            ByVal strCHK068SC As String, _
                            ByVal strCHK074SC As String, _
                            ByVal strCHK081SC As String, _
                            ByVal strTFL052SC As String, _
                            ByVal strNLIS As String, _
                            ByVal strYield As String, _
                            ByVal strGradeMethod As String, _
                            ByVal strHumpHot As String, _
                            ByVal strOSSHot As String, _
                            ByVal strRFTHot As String, _
                            ByVal strOUT005GRL As String, _
                            ByVal strRMP005RST As String _
                            )

    ' The SET list and the Parameters.Add calls below must stay in step. Every @name here needs
    ' exactly one matching Add, or SQL Server rejects the whole statement with "Must declare the
    ' scalar variable". Only literals are joined into this text. Every value travels as a
    ' parameter, so apostrophes or brackets in grader names or grades are stored exactly as typed.
    ' Column names are bracketed so that names such as [Lot], [Sex] and [Yield] parse as plain
    ' identifiers. To add a column you must change three places in step: this list, a new Add
    ' block, and a new argument in the signature.
    Dim strSQLString As String = "UPDATE [MSAMasterTestFile] SET " _
          & "[EQSREF] = @EQSREF, [Plant] = @Plant, [Killdate] = @Killdate, [BodyNo] = @BodyNo, [Producer] = @Producer, " _
          & "[StratCode] = @StratCode, [BoningGroup] = @BoningGroup, [DaysAge] = @DaysAge, [Grader] = @Grader, " _
          & "[GradeDate] = @GradeDate, [LeftSideScanTime] = @LeftSideScanTime, [RightSideScanTime] = @RightSideScanTime, " _
          & "[Hang] = @Hang, [HGP] = @HGP, [Sex] = @Sex, [Dent] = @Dent, [LeftSideHSCW] = @LeftSideHSCW, " _
          & "[RightSideHSCW] = @RightSideHSCW, [HSCW] = @HSCW, [Brand] = @Brand, [Dest] = @Dest, [VersionNo] = @VersionNo, " _
          & "[P8] = @P8, [Lot] = @Lot, [TBC] = @TBC, [HumpCold] = @HumpCold, [EMA] = @EMA, [OSSCold] = @OSSCold, " _
          & "[AUSMB] = @AUSMB, [MSAMB] = @MSAMB, [MC] = @MC, [FC] = @FC, [RFTCold] = @RFTCold, [PH] = @PH, " _
          & "[LoinTEMP] = @LoinTEMP, [MFV] = @MFV, [Rinse] = @Rinse, [SaleYard] = @SaleYard, [RIB] = @RIB, " _
          & "[GradeCode] = @GradeCode, [SPN081GRL] = @SPN081GRL, [TDR062GRL] = @TDR062GRL, [CUB045GRL] = @CUB045GRL, " _
          & "[STA045GRL] = @STA045GRL, [STP045GRL] = @STP045GRL, [OYS036GRL] = @OYS036GRL, [BLD096GRL] = @BLD096GRL, " _
          & "[RMP131GRL] = @RMP131GRL, [RMP231GRL] = @RMP231GRL, [KNU066GRL] = @KNU066GRL, [KNU099GRL] = @KNU099GRL, " _
          & "[EYE075GRL] = @EYE075GRL, [TOP001GRL] = @TOP001GRL, [TOP033GRL] = @TOP033GRL, [TOP073GRL] = @TOP073GRL, " _
          & "[SPN081RST] = @SPN081RST, [TDR062RST] = @TDR062RST, [CUB045RST] = @CUB045RST, [STA045RST] = @STA045RST, " _
          & "[STP045RST] = @STP045RST, [OYS036RST] = @OYS036RST, [BLD096RST] = @BLD096RST, [CTR085RST] = @CTR085RST, " _
          & "[RMP131RST] = @RMP131RST, [RMP231RST] = @RMP231RST, [KNU066RST] = @KNU066RST, [KNU099RST] = @KNU099RST, " _
          & "[OUT005RST] = @OUT005RST, [EYE075RST] = @EYE075RST, [TOP073RST] = @TOP073RST, [CHK078RST] = @CHK078RST, " _
          & "[SPN081SFR] = @SPN081SFR, [TDR034SFR] = @TDR034SFR, [TDR062SFR] = @TDR062SFR, [CUB045SFR] = @CUB045SFR, " _
          & "[STA045SFR] = @STA045SFR, [STP045SFR] = @STP045SFR, [OYS036SFR] = @OYS036SFR, [BLD095SFR] = @BLD095SFR, " _
          & "[BLD096SFR] = @BLD096SFR, [CTR085SFR] = @CTR085SFR, [RMP131SFR] = @RMP131SFR, [RMP231SFR] = @RMP231SFR, " _
          & "[RMP005SFR] = @RMP005SFR, [RMP032SFR] = @RMP032SFR, [RMP087SFR] = @RMP087SFR, [KNU066SFR] = @KNU066SFR, " _
          & "[KNU098SFR] = @KNU098SFR, [KNU099SFR] = @KNU099SFR, [KNU100SFR] = @KNU100SFR, [OUT005SFR] = @OUT005SFR, " _
          & "[OUT029SFR] = @OUT029SFR, [EYE075SFR] = @EYE075SFR, [TOP001SFR] = @TOP001SFR, [TOP033SFR] = @TOP033SFR, " _
          & "[TOP073SFR] = @TOP073SFR, [CHK068SFR] = @CHK068SFR, [CHK074SFR] = @CHK074SFR, [CHK078SFR] = @CHK078SFR, " _
          & "[CHK081SFR] = @CHK081SFR, [CHK082SFR] = @CHK082SFR, [TFL051SFR] = @TFL051SFR, [TFL052SFR] = @TFL052SFR, " _
          & "[TFL064SFR] = @TFL064SFR, [RIB041SFR] = @RIB041SFR, [BRI056SFR] = @BRI056SFR, [BRI057SFR] = @BRI057SFR, " _
          & "[INT037SFR] = @INT037SFR, [SPN081TSL] = @SPN081TSL, [CUB045TSL] = @CUB045TSL, [STA045TSL] = @STA045TSL, " _
          & "[STP045TSL] = @STP045TSL, [OYS036TSL] = @OYS036TSL, [BLD096TSL] = @BLD096TSL, [CTR085TSL] = @CTR085TSL, " _
          & "[RMP131TSL] = @RMP131TSL, [RMP231TSL] = @RMP231TSL, [RMP005TSL] = @RMP005TSL, [KNU066TSL] = @KNU066TSL, " _
          & "[KNU098TSL] = @KNU098TSL, [KNU099TSL] = @KNU099TSL, [KNU100TSL] = @KNU100TSL, [OUT005TSL] = @OUT005TSL, " _
          & "[OUT029TSL] = @OUT029TSL, [EYE075TSL] = @EYE075TSL, [TOP001TSL] = @TOP001TSL, [TOP033TSL] = @TOP033TSL, " _
          & "[TOP073TSL] = @TOP073TSL, [CHK068TSL] = @CHK068TSL, [CHK074TSL] = @CHK074TSL, [CHK078TSL] = @CHK078TSL, " _
          & "[BRI056TSL] = @BRI056TSL, [BRI057TSL] = @BRI057TSL, [BLD096SC] = @BLD096SC, [CTR085SC] = @CTR085SC, " _
          & "[KNU066SC] = @KNU066SC, [KNU098SC] = @KNU098SC, [KNU099SC] = @KNU099SC, [KNU100SC] = @KNU100SC, " _
          & "[OUT005SC] = @OUT005SC, [OUT029SC] = @OUT029SC, [EYE075SC] = @EYE075SC, [TOP001SC] = @TOP001SC, " _
          & "[TOP033SC] = @TOP033SC, [TOP073SC] = @TOP073SC, [CHK078SC] = @CHK078SC, [TFL051SC] = @TFL051SC, " _
          & "[TFL064SC] = @TFL064SC, [BRI056SC] = @BRI056SC, [BRI057SC] = @BRI057SC, [FQshinSC] = @FQshinSC, " _
          & "[HQshinSC] = @HQshinSC, [OUT005CN] = @OUT005CN, [EYE075CN] = @EYE075CN, [BRI056CN] = @BRI056CN, " _
          & "[TDR034GRL] = @TDR034GRL, [TDR063GRL] = @TDR063GRL, [RMP005GRL] = @RMP005GRL, [CHK074GRL] = @CHK074GRL, " _
          & "[CHK078GRL] = @CHK078GRL, [RMP087RST] = @RMP087RST, [CHK074RST] = @CHK074RST, [TDR062TSL] = @TDR062TSL, " _
          & "[RMP032TSL] = @RMP032TSL, [RMP087TSL] = @RMP087TSL, [CHK081TSL] = @CHK081TSL, [CHK082TSL] = @CHK082TSL, " _
          & "[TFL052TSL] = @TFL052TSL, [TFL064TSL] = @TFL064TSL, [RMP131SC] = @RMP131SC, [RMP087SC] = @RMP087SC, " _
          & "[CHK068SC] = @CHK068SC, [CHK074SC] = @CHK074SC, [CHK081SC] = @CHK081SC, [TFL052SC] = @TFL052SC, " _
          & "[NLIS] = @NLIS, [Yield] = @Yield, [GradeMethod] = @GradeMethod, [HumpHot] = @HumpHot, [OSSHot] = @OSSHot, " _
          & "[RFTHot] = @RFTHot, [OUT005GRL] = @OUT005GRL, [RMP005RST] = @RMP005RST"

    ' The Try spans command creation, parameter binding and execution, so a failure at any of
    ' these steps is reported through the same wrapped exception.
    Try

      ' Using disposes the command even when binding or execution throws. The connection is not
      ' closed or disposed here, and it stays open for the caller afterward.
      Using scCommand As SqlCommand = New SqlCommand(strSQLString, scConnection)
      ' Every access that starts with a dot below goes to this one command, so all the parameters
      ' land in its own Parameters collection, which is empty on a new SqlCommand. The With block
      ' closes before End Using, so nothing here touches the command after it is disposed.
      With scCommand
        ' Thirty seconds, which is the same as the SqlCommand default. If the update runs longer,
        ' for example while it waits on a lock held by another session, ExecuteNonQuery throws
        ' SqlException and the general catch below wraps it.
        .CommandTimeout = 30

        ' Every value uses the same pattern. SqlClient treats a parameter whose Value is Nothing
        ' as not supplied, and the statement then fails with "expects the parameter ... which was
        ' not supplied". DBNull.Value is what sends SQL NULL. For Nullable(Of Double), Is Nothing
        ' is true exactly when HasValue is False.
        If dblEQSREF Is Nothing Then
          ' The explicit SqlDbType matters most in this null branch. DBNull.Value carries no type
          ' of its own, so Float here is the type SQL Server sees for @EQSREF, the same as when a
          ' number is bound. Without the If, an empty Nullable would box to Nothing rather than
          ' DBNull and the call would fail as not supplied.
          .Parameters.Add("@EQSREF", SqlDbType.Float).Value = DBNull.Value
        Else
          ' Assigning the Nullable to the Object-typed Value boxes the underlying Double, so the
          ' parameter holds a plain Double. For example, 12.5 is sent as the float 12.5.
          .Parameters.Add("@EQSREF", SqlDbType.Float).Value = dblEQSREF
        End If

        ' Plant uses the same two-way choice. A caller with no plant value passes Nothing and the
        ' column becomes NULL. Any number, including 0, takes the Else branch and is written as
        ' that number.
        If dblPlant Is Nothing Then
          ' Add returns the new SqlParameter, which is why Value can be set on the same line. The
          ' parameter's Direction keeps its default of Input, so nothing is read back from the
          ' server into it.
          .Parameters.Add("@Plant", SqlDbType.Float).Value = DBNull.Value
        Else
          ' SqlDbType.Float is SQL Server's eight-byte float, the same width as a .NET Double, so
          ' the value reaches the server without rounding. For example, dblPlant = 3 arrives as 3
          ' and dblPlant = 3.25 as 3.25, before any conversion the column's own type applies.
          .Parameters.Add("@Plant", SqlDbType.Float).Value = dblPlant
        End If

        ' The kill date is bound as Float and passed through as the caller computed it. Nothing
        ' here converts it to or from a date type.
        If dblKilldate Is Nothing Then
          ' A missing kill date stores NULL. It is not replaced by zero or by any default date,
          ' because DBNull.Value is supplied directly and this method adds no fallback of its own.
          .Parameters.Add("@Killdate", SqlDbType.Float).Value = DBNull.Value
        Else
          ' Whatever number the caller uses to encode the date is written unchanged. Two callers
          ' that encode dates differently would store values that cannot be compared, and nothing
          ' in this method would notice the difference.
          .Parameters.Add("@Killdate", SqlDbType.Float).Value = dblKilldate
        End If

        ' A Double holds every whole number up to 2^53 exactly, so a body number such as 4521
        ' passes through as exactly 4521. A fractional value such as 4521.5 is not rounded or
        ' rejected here either.
        If dblBodyNo Is Nothing Then
          .Parameters.Add("@BodyNo", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@BodyNo", SqlDbType.Float).Value = dblBodyNo
        End If

        ' Producer accepts only a Nullable(Of Double), so a caller holding the producer as text
        ' has to convert it before the call. A conversion failure there happens in the caller and
        ' never reaches this method's Catch.
        If dblProducer Is Nothing Then
          .Parameters.Add("@Producer", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@Producer", SqlDbType.Float).Value = dblProducer
        End If

        ' StratCode follows the Float pattern. A strata value of 0 is written as 0, and only
        ' Nothing produces NULL, so a caller cannot signal "not known" with zero.
        If dblStratCode Is Nothing Then
          .Parameters.Add("@StratCode", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@StratCode", SqlDbType.Float).Value = dblStratCode
        End If

        ' For string arguments, only Nothing becomes NULL. An empty or all-space string is stored
        ' as given, so strBoningGroup = "" writes '' and not NULL. NVarChar is added without a
        ' size, so SqlClient takes the length from each value.
        If strBoningGroup Is Nothing Then
          ' In the null branch the parameter still carries type NVarChar, so a NULL boning group
          ' and a text one send the same declared parameter type to SQL Server.
          .Parameters.Add("@BoningGroup", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          ' NVarChar sends the string as Unicode, so characters outside plain ASCII reach the
          ' server unchanged. Whether they survive storage depends on the column's own type, which
          ' this method does not check.
          .Parameters.Add("@BoningGroup", SqlDbType.NVarChar).Value = strBoningGroup
        End If

        ' Zero is where this matters most. A Nullable holding 0 has HasValue True, so dblDaysAge =
        ' 0 writes 0 and only dblDaysAge = Nothing writes NULL. Callers that mean "age unknown"
        ' must pass Nothing, not 0.
        If dblDaysAge Is Nothing Then
          .Parameters.Add("@DaysAge", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@DaysAge", SqlDbType.Float).Value = dblDaysAge
        End If

        ' The grader value is tested only against Nothing. A value with leading or trailing spaces
        ' is not trimmed, so it is stored with those spaces and may not equal the same name stored
        ' elsewhere without them.
        If strGrader Is Nothing Then
          .Parameters.Add("@Grader", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@Grader", SqlDbType.NVarChar).Value = strGrader
        End If

        ' The grade date is bound as a number, like Killdate, and no date conversion happens here.
        If dblGradeDate Is Nothing Then
          ' GradeDate and Killdate are bound separately. Nothing here requires one to be later
          ' than the other or both to be present, so a record with a kill date and a NULL grade
          ' date is written as it stands.
          .Parameters.Add("@GradeDate", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@GradeDate", SqlDbType.Float).Value = dblGradeDate
        End If

        ' Left and right scan times are independent Float values, and both may be NULL on their
        ' own.
        If dblLeftSideScanTime Is Nothing Then
          .Parameters.Add("@LeftSideScanTime", SqlDbType.Float).Value = DBNull.Value
        Else
          ' The left scan time is written exactly as supplied. No check compares it with the right
          ' side, so a left time later than the right, or equal to it, is stored unchanged.
          .Parameters.Add("@LeftSideScanTime", SqlDbType.Float).Value = dblLeftSideScanTime
        End If

        ' The two scan-time arguments are neighbouring Nullable(Of Double) values, so a call that
        ' swaps them still compiles. The columns would then hold each other's values, and only the
        ' order in the signature ties each to its column.
        If dblRightSideScanTime Is Nothing Then
          .Parameters.Add("@RightSideScanTime", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@RightSideScanTime", SqlDbType.Float).Value = dblRightSideScanTime
        End If

        ' Hang, HGP and Sex are three neighbouring String arguments. A call that passes two of
        ' them in swapped order compiles cleanly and stores each value in the other's column.
        If strHang Is Nothing Then
          .Parameters.Add("@Hang", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@Hang", SqlDbType.NVarChar).Value = strHang
        End If

        ' HGP is stored as text exactly as given. Single letters and longer words are treated
        ' alike, because no length or value check exists in this method.
        If strHGP Is Nothing Then
          .Parameters.Add("@HGP", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@HGP", SqlDbType.NVarChar).Value = strHGP
        End If

        ' Whatever code the caller uses for sex is written unchanged, including its letter case.
        ' Nothing here maps, upper-cases or validates it, so "m" and "M" would be stored as two
        ' different values.
        If strSex Is Nothing Then
          .Parameters.Add("@Sex", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@Sex", SqlDbType.NVarChar).Value = strSex
        End If

        ' Dent is a plain Float value. Negative numbers, zero and fractions all take the Else
        ' branch and are written as given.
        If dblDent Is Nothing Then
          .Parameters.Add("@Dent", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@Dent", SqlDbType.Float).Value = dblDent
        End If

        ' The left and right side weights are independent. Either may be NULL while the other
        ' holds a number, for example Left = Nothing and Right = 149.8 writes NULL and 149.8.
        If dblLeftSideHSCW Is Nothing Then
          .Parameters.Add("@LeftSideHSCW", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@LeftSideHSCW", SqlDbType.Float).Value = dblLeftSideHSCW
        End If

        If dblRightSideHSCW Is Nothing Then
          .Parameters.Add("@RightSideHSCW", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@RightSideHSCW", SqlDbType.Float).Value = dblRightSideHSCW
        End If

        ' HSCW is bound separately from LeftSideHSCW and RightSideHSCW, and nothing here checks it
        ' against them. With Left 150.2, Right 149.8 and HSCW 320, all three are written
        ' unchanged.
        If dblHSCW Is Nothing Then
          .Parameters.Add("@HSCW", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@HSCW", SqlDbType.Float).Value = dblHSCW
        End If

        ' Brand goes through the Float branch. A value such as 12 is written as 12 and Nothing as
        ' NULL. No lookup checks that the number exists anywhere else.
        If dblBrand Is Nothing Then
          .Parameters.Add("@Brand", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@Brand", SqlDbType.Float).Value = dblBrand
        End If

        ' Dest is text even though its neighbours Brand and VersionNo are numbers. Values pass
        ' through as typed, with no mapping to codes.
        If strDest Is Nothing Then
          .Parameters.Add("@Dest", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@Dest", SqlDbType.NVarChar).Value = strDest
        End If

        ' VersionNo is written as passed. This method neither increments it nor compares it with
        ' what the table already holds, so the number stored is always the one the caller
        ' supplies.
        If dblVersionNo Is Nothing Then
          .Parameters.Add("@VersionNo", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@VersionNo", SqlDbType.Float).Value = dblVersionNo
        End If

        ' P8 has no range check. A negative or very large value is written as given, and so is 0,
        ' which stays distinct from NULL.
        If dblP8 Is Nothing Then
          .Parameters.Add("@P8", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@P8", SqlDbType.Float).Value = dblP8
        End If

        ' Lot is bound as Float, so a lot identifier that contains letters cannot be passed
        ' through this argument at all. A whole lot number such as 37 is stored as 37.
        If dblLot Is Nothing Then
          .Parameters.Add("@Lot", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@Lot", SqlDbType.Float).Value = dblLot
        End If

        ' TBC is text and is stored as typed. Only Nothing turns it into NULL.
        If strTBC Is Nothing Then
          .Parameters.Add("@TBC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TBC", SqlDbType.NVarChar).Value = strTBC
        End If

        ' HumpCold is a Float parameter while HumpHot, near the end, is NVarChar. A caller that
        ' moves a value from one to the other has to convert between number and text itself.
        If dblHumpCold Is Nothing Then
          .Parameters.Add("@HumpCold", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@HumpCold", SqlDbType.Float).Value = dblHumpCold
        End If

        ' EMA is written without a range or unit check, so a value entered in the wrong unit is
        ' stored just as readily as a correct one.
        If dblEMA Is Nothing Then
          .Parameters.Add("@EMA", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@EMA", SqlDbType.Float).Value = dblEMA
        End If

        If dblOSSCold Is Nothing Then
          .Parameters.Add("@OSSCold", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@OSSCold", SqlDbType.Float).Value = dblOSSCold
        End If

        ' AUSMB and MSAMB are two separate Float parameters. Nothing here derives one from the
        ' other, so each must be supplied on its own, and either may be NULL alone.
        If dblAUSMB Is Nothing Then
          .Parameters.Add("@AUSMB", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@AUSMB", SqlDbType.Float).Value = dblAUSMB
        End If

        If dblMSAMB Is Nothing Then
          .Parameters.Add("@MSAMB", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@MSAMB", SqlDbType.Float).Value = dblMSAMB
        End If

        ' MC is text while FC just after it is Float. The two sit side by side in the signature
        ' with different types, so a mix-up between them is more likely to be caught when the
        ' caller compiles than one between two String arguments.
        If strMC Is Nothing Then
          .Parameters.Add("@MC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@MC", SqlDbType.NVarChar).Value = strMC
        End If

        If dblFC Is Nothing Then
          .Parameters.Add("@FC", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@FC", SqlDbType.Float).Value = dblFC
        End If

        ' RFTCold takes the same Float pattern as HumpCold and OSSCold. Its hot counterpart,
        ' RFTHot, is bound as text near the end.
        If dblRFTCold Is Nothing Then
          .Parameters.Add("@RFTCold", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@RFTCold", SqlDbType.Float).Value = dblRFTCold
        End If

        ' A pH of 5.6 is written as 5.6. An impossible reading such as -1 or 20 is written too,
        ' since the method tests only whether the value is Nothing.
        If dblPH Is Nothing Then
          .Parameters.Add("@PH", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@PH", SqlDbType.Float).Value = dblPH
        End If

        ' Negative loin temperatures are ordinary values here. For example, -1.5 is written as
        ' -1.5, and only Nothing gives NULL.
        If dblLoinTEMP Is Nothing Then
          .Parameters.Add("@LoinTEMP", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@LoinTEMP", SqlDbType.Float).Value = dblLoinTEMP
        End If

        ' MFV is text and is stored as typed, with no list of allowed values checked here.
        If strMFV Is Nothing Then
          .Parameters.Add("@MFV", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@MFV", SqlDbType.NVarChar).Value = strMFV
        End If

        If strRinse Is Nothing Then
          .Parameters.Add("@Rinse", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@Rinse", SqlDbType.NVarChar).Value = strRinse
        End If

        ' SaleYard is text. An empty string is stored as empty text, so a report that counts NULL
        ' sale yards will not count it.
        If strSaleYard Is Nothing Then
          .Parameters.Add("@SaleYard", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@SaleYard", SqlDbType.NVarChar).Value = strSaleYard
        End If

        ' RIB is a Float parameter, separate from the text parameter RIB041SFR in the SFR group.
        ' This method does not link the two in any way.
        If dblRIB Is Nothing Then
          .Parameters.Add("@RIB", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@RIB", SqlDbType.Float).Value = dblRIB
        End If

        ' GradeCode is the twenty-ninth and last Float parameter. From SPN081GRL to the end of the
        ' signature, every argument is String and every parameter is NVarChar.
        If dblGradeCode Is Nothing Then
          .Parameters.Add("@GradeCode", SqlDbType.Float).Value = DBNull.Value
        Else
          .Parameters.Add("@GradeCode", SqlDbType.Float).Value = dblGradeCode
        End If

        ' The cut grades start here. They come in groups by column suffix: GRL, RST, SFR, TSL, SC
        ' and CN. Not every cut code has every suffix. For example, CTR085 has RST, SFR, TSL and
        ' SC columns but no GRL column, so a column that is absent from the SET list is never
        ' touched by this method.
        If strSPN081GRL Is Nothing Then
          ' The cut-grade values are plain text to this method. Nothing checks that a value
          ' belongs to a known set, so any string the caller holds is stored under its column.
          .Parameters.Add("@SPN081GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@SPN081GRL", SqlDbType.NVarChar).Value = strSPN081GRL
        End If

        ' Each argument's name is its column name with a "str" prefix, and each parameter name is
        ' the column name with "@". That link holds only by convention. Passing strTDR062GRL's
        ' value under another name would still compile.
        If strTDR062GRL Is Nothing Then
          .Parameters.Add("@TDR062GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TDR062GRL", SqlDbType.NVarChar).Value = strTDR062GRL
        End If

        If strCUB045GRL Is Nothing Then
          .Parameters.Add("@CUB045GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CUB045GRL", SqlDbType.NVarChar).Value = strCUB045GRL
        End If

        If strSTA045GRL Is Nothing Then
          .Parameters.Add("@STA045GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@STA045GRL", SqlDbType.NVarChar).Value = strSTA045GRL
        End If

        If strSTP045GRL Is Nothing Then
          .Parameters.Add("@STP045GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@STP045GRL", SqlDbType.NVarChar).Value = strSTP045GRL
        End If

        If strOYS036GRL Is Nothing Then
          .Parameters.Add("@OYS036GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@OYS036GRL", SqlDbType.NVarChar).Value = strOYS036GRL
        End If

        If strBLD096GRL Is Nothing Then
          .Parameters.Add("@BLD096GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@BLD096GRL", SqlDbType.NVarChar).Value = strBLD096GRL
        End If

        ' RMP131 and RMP231 differ by one digit, both here and in the RST, SFR and TSL groups. A
        ' typo in either the SET text or the parameter name moves a value into the other column
        ' without any error.
        If strRMP131GRL Is Nothing Then
          .Parameters.Add("@RMP131GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP131GRL", SqlDbType.NVarChar).Value = strRMP131GRL
        End If

        If strRMP231GRL Is Nothing Then
          .Parameters.Add("@RMP231GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP231GRL", SqlDbType.NVarChar).Value = strRMP231GRL
        End If

        ' KNU066 and KNU099 appear together in every group that has either of them. Each is still
        ' bound by its own name, so removing one leaves the other untouched.
        If strKNU066GRL Is Nothing Then
          .Parameters.Add("@KNU066GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@KNU066GRL", SqlDbType.NVarChar).Value = strKNU066GRL
        End If

        If strKNU099GRL Is Nothing Then
          .Parameters.Add("@KNU099GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@KNU099GRL", SqlDbType.NVarChar).Value = strKNU099GRL
        End If

        If strEYE075GRL Is Nothing Then
          .Parameters.Add("@EYE075GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@EYE075GRL", SqlDbType.NVarChar).Value = strEYE075GRL
        End If

        If strTOP001GRL Is Nothing Then
          .Parameters.Add("@TOP001GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TOP001GRL", SqlDbType.NVarChar).Value = strTOP001GRL
        End If

        If strTOP033GRL Is Nothing Then
          .Parameters.Add("@TOP033GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TOP033GRL", SqlDbType.NVarChar).Value = strTOP033GRL
        End If

        ' This ends the first run of fifteen GRL columns. Five more, from TDR034GRL to CHK078GRL,
        ' follow near the end, and OUT005GRL comes later still, which makes twenty-one GRL columns
        ' in all.
        If strTOP073GRL Is Nothing Then
          .Parameters.Add("@TOP073GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TOP073GRL", SqlDbType.NVarChar).Value = strTOP073GRL
        End If

        ' The RST group. Its members are bound by name like all the others, so their position
        ' among the Add calls does not matter. Their position in the signature does matter.
        If strSPN081RST Is Nothing Then
          ' The SET list, the signature and the Add calls all list the columns in the same order.
          ' Comparing the three lists side by side is the quickest way to check that a change kept
          ' them in step.
          .Parameters.Add("@SPN081RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@SPN081RST", SqlDbType.NVarChar).Value = strSPN081RST
        End If

        If strTDR062RST Is Nothing Then
          .Parameters.Add("@TDR062RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TDR062RST", SqlDbType.NVarChar).Value = strTDR062RST
        End If

        If strCUB045RST Is Nothing Then
          .Parameters.Add("@CUB045RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CUB045RST", SqlDbType.NVarChar).Value = strCUB045RST
        End If

        If strSTA045RST Is Nothing Then
          .Parameters.Add("@STA045RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@STA045RST", SqlDbType.NVarChar).Value = strSTA045RST
        End If

        If strSTP045RST Is Nothing Then
          .Parameters.Add("@STP045RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@STP045RST", SqlDbType.NVarChar).Value = strSTP045RST
        End If

        If strOYS036RST Is Nothing Then
          .Parameters.Add("@OYS036RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@OYS036RST", SqlDbType.NVarChar).Value = strOYS036RST
        End If

        If strBLD096RST Is Nothing Then
          .Parameters.Add("@BLD096RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@BLD096RST", SqlDbType.NVarChar).Value = strBLD096RST
        End If

        ' CTR085RST is bound here although CTR085 has no GRL column. A caller must still pass an
        ' argument for it in this position, even when it has nothing to store.
        If strCTR085RST Is Nothing Then
          .Parameters.Add("@CTR085RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CTR085RST", SqlDbType.NVarChar).Value = strCTR085RST
        End If

        If strRMP131RST Is Nothing Then
          .Parameters.Add("@RMP131RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP131RST", SqlDbType.NVarChar).Value = strRMP131RST
        End If

        If strRMP231RST Is Nothing Then
          .Parameters.Add("@RMP231RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP231RST", SqlDbType.NVarChar).Value = strRMP231RST
        End If

        If strKNU066RST Is Nothing Then
          .Parameters.Add("@KNU066RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@KNU066RST", SqlDbType.NVarChar).Value = strKNU066RST
        End If

        If strKNU099RST Is Nothing Then
          .Parameters.Add("@KNU099RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@KNU099RST", SqlDbType.NVarChar).Value = strKNU099RST
        End If

        ' OUT005 appears with all six suffixes, GRL, RST, SFR, TSL, SC and CN, as does EYE075. No
        ' other cut code in this statement has all six.
        If strOUT005RST Is Nothing Then
          .Parameters.Add("@OUT005RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@OUT005RST", SqlDbType.NVarChar).Value = strOUT005RST
        End If

        If strEYE075RST Is Nothing Then
          .Parameters.Add("@EYE075RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@EYE075RST", SqlDbType.NVarChar).Value = strEYE075RST
        End If

        If strTOP073RST Is Nothing Then
          .Parameters.Add("@TOP073RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TOP073RST", SqlDbType.NVarChar).Value = strTOP073RST
        End If

        ' CHK078RST closes the first run of sixteen RST columns. RMP087RST, CHK074RST and
        ' RMP005RST are bound later, which makes nineteen RST columns in all.
        If strCHK078RST Is Nothing Then
          .Parameters.Add("@CHK078RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK078RST", SqlDbType.NVarChar).Value = strCHK078RST
        End If

        ' The SFR group, which has the widest set of cut codes. It includes codes that appear in
        ' no other group, such as BLD095, RIB041 and INT037.
        If strSPN081SFR Is Nothing Then
          ' SFR is the only group bound in one unbroken run. All thirty-seven of its columns, from
          ' SPN081SFR to INT037SFR, appear together in the signature, the SET list and the Add
          ' calls.
          .Parameters.Add("@SPN081SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@SPN081SFR", SqlDbType.NVarChar).Value = strSPN081SFR
        End If

        If strTDR034SFR Is Nothing Then
          .Parameters.Add("@TDR034SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TDR034SFR", SqlDbType.NVarChar).Value = strTDR034SFR
        End If

        If strTDR062SFR Is Nothing Then
          .Parameters.Add("@TDR062SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TDR062SFR", SqlDbType.NVarChar).Value = strTDR062SFR
        End If

        If strCUB045SFR Is Nothing Then
          .Parameters.Add("@CUB045SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CUB045SFR", SqlDbType.NVarChar).Value = strCUB045SFR
        End If

        If strSTA045SFR Is Nothing Then
          .Parameters.Add("@STA045SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@STA045SFR", SqlDbType.NVarChar).Value = strSTA045SFR
        End If

        If strSTP045SFR Is Nothing Then
          .Parameters.Add("@STP045SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@STP045SFR", SqlDbType.NVarChar).Value = strSTP045SFR
        End If

        If strOYS036SFR Is Nothing Then
          .Parameters.Add("@OYS036SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@OYS036SFR", SqlDbType.NVarChar).Value = strOYS036SFR
        End If

        ' BLD095SFR and BLD096SFR differ by one digit, and BLD095 has only this SFR column. A slip
        ' between the two names writes the value into the other column with no error raised.
        If strBLD095SFR Is Nothing Then
          .Parameters.Add("@BLD095SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@BLD095SFR", SqlDbType.NVarChar).Value = strBLD095SFR
        End If

        If strBLD096SFR Is Nothing Then
          .Parameters.Add("@BLD096SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@BLD096SFR", SqlDbType.NVarChar).Value = strBLD096SFR
        End If

        If strCTR085SFR Is Nothing Then
          .Parameters.Add("@CTR085SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CTR085SFR", SqlDbType.NVarChar).Value = strCTR085SFR
        End If

        If strRMP131SFR Is Nothing Then
          .Parameters.Add("@RMP131SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP131SFR", SqlDbType.NVarChar).Value = strRMP131SFR
        End If

        If strRMP231SFR Is Nothing Then
          .Parameters.Add("@RMP231SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP231SFR", SqlDbType.NVarChar).Value = strRMP231SFR
        End If

        ' RMP005SFR is one of the RMP codes found only from the SFR group onward. RMP005 also has
        ' TSL, GRL and RST columns bound later, but no SC column.
        If strRMP005SFR Is Nothing Then
          .Parameters.Add("@RMP005SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP005SFR", SqlDbType.NVarChar).Value = strRMP005SFR
        End If

        If strRMP032SFR Is Nothing Then
          .Parameters.Add("@RMP032SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP032SFR", SqlDbType.NVarChar).Value = strRMP032SFR
        End If

        If strRMP087SFR Is Nothing Then
          .Parameters.Add("@RMP087SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP087SFR", SqlDbType.NVarChar).Value = strRMP087SFR
        End If

        If strKNU066SFR Is Nothing Then
          .Parameters.Add("@KNU066SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@KNU066SFR", SqlDbType.NVarChar).Value = strKNU066SFR
        End If

        If strKNU098SFR Is Nothing Then
          .Parameters.Add("@KNU098SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@KNU098SFR", SqlDbType.NVarChar).Value = strKNU098SFR
        End If

        If strKNU099SFR Is Nothing Then
          .Parameters.Add("@KNU099SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@KNU099SFR", SqlDbType.NVarChar).Value = strKNU099SFR
        End If

        ' KNU100SFR is stored as text like every other cut grade, even where its value looks
        ' numeric. A value such as "07" keeps its leading zero.
        If strKNU100SFR Is Nothing Then
          .Parameters.Add("@KNU100SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@KNU100SFR", SqlDbType.NVarChar).Value = strKNU100SFR
        End If

        If strOUT005SFR Is Nothing Then
          .Parameters.Add("@OUT005SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@OUT005SFR", SqlDbType.NVarChar).Value = strOUT005SFR
        End If

        If strOUT029SFR Is Nothing Then
          .Parameters.Add("@OUT029SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@OUT029SFR", SqlDbType.NVarChar).Value = strOUT029SFR
        End If

        If strEYE075SFR Is Nothing Then
          .Parameters.Add("@EYE075SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@EYE075SFR", SqlDbType.NVarChar).Value = strEYE075SFR
        End If

        If strTOP001SFR Is Nothing Then
          .Parameters.Add("@TOP001SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TOP001SFR", SqlDbType.NVarChar).Value = strTOP001SFR
        End If

        If strTOP033SFR Is Nothing Then
          .Parameters.Add("@TOP033SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TOP033SFR", SqlDbType.NVarChar).Value = strTOP033SFR
        End If

        If strTOP073SFR Is Nothing Then
          .Parameters.Add("@TOP073SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TOP073SFR", SqlDbType.NVarChar).Value = strTOP073SFR
        End If

        If strCHK068SFR Is Nothing Then
          .Parameters.Add("@CHK068SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK068SFR", SqlDbType.NVarChar).Value = strCHK068SFR
        End If

        If strCHK074SFR Is Nothing Then
          .Parameters.Add("@CHK074SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK074SFR", SqlDbType.NVarChar).Value = strCHK074SFR
        End If

        If strCHK078SFR Is Nothing Then
          .Parameters.Add("@CHK078SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK078SFR", SqlDbType.NVarChar).Value = strCHK078SFR
        End If

        If strCHK081SFR Is Nothing Then
          .Parameters.Add("@CHK081SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK081SFR", SqlDbType.NVarChar).Value = strCHK081SFR
        End If

        If strCHK082SFR Is Nothing Then
          .Parameters.Add("@CHK082SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK082SFR", SqlDbType.NVarChar).Value = strCHK082SFR
        End If

        ' TFL051, TFL052 and TFL064 all have SFR columns here. Their TSL and SC columns are spread
        ' across two places: TFL051SC and TFL064SC are bound early, while TFL052TSL, TFL064TSL and
        ' TFL052SC are bound near the end.
        If strTFL051SFR Is Nothing Then
          .Parameters.Add("@TFL051SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TFL051SFR", SqlDbType.NVarChar).Value = strTFL051SFR
        End If

        If strTFL052SFR Is Nothing Then
          .Parameters.Add("@TFL052SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TFL052SFR", SqlDbType.NVarChar).Value = strTFL052SFR
        End If

        If strTFL064SFR Is Nothing Then
          .Parameters.Add("@TFL064SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TFL064SFR", SqlDbType.NVarChar).Value = strTFL064SFR
        End If

        ' RIB041 has only this SFR column. No other group here holds RIB041, so its value exists
        ' nowhere else in this statement.
        If strRIB041SFR Is Nothing Then
          .Parameters.Add("@RIB041SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RIB041SFR", SqlDbType.NVarChar).Value = strRIB041SFR
        End If

        If strBRI056SFR Is Nothing Then
          .Parameters.Add("@BRI056SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@BRI056SFR", SqlDbType.NVarChar).Value = strBRI056SFR
        End If

        If strBRI057SFR Is Nothing Then
          .Parameters.Add("@BRI057SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@BRI057SFR", SqlDbType.NVarChar).Value = strBRI057SFR
        End If

        ' INT037SFR is the last SFR column and, like RIB041, has no column in any other group.
        If strINT037SFR Is Nothing Then
          .Parameters.Add("@INT037SFR", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@INT037SFR", SqlDbType.NVarChar).Value = strINT037SFR
        End If

        ' The TSL group. TDR062TSL, RMP032TSL, RMP087TSL, CHK081TSL, CHK082TSL, TFL052TSL and
        ' TFL064TSL belong with these columns, but they are bound further down. Binding by name
        ' makes that valid.
        If strSPN081TSL Is Nothing Then
          ' The first TSL run holds twenty-five columns. Seven more follow near the end, which
          ' makes thirty-two TSL columns in all. SPN081 has a TSL column, but TDR034 does not.
          .Parameters.Add("@SPN081TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@SPN081TSL", SqlDbType.NVarChar).Value = strSPN081TSL
        End If

        If strCUB045TSL Is Nothing Then
          .Parameters.Add("@CUB045TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CUB045TSL", SqlDbType.NVarChar).Value = strCUB045TSL
        End If

        If strSTA045TSL Is Nothing Then
          .Parameters.Add("@STA045TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@STA045TSL", SqlDbType.NVarChar).Value = strSTA045TSL
        End If

        If strSTP045TSL Is Nothing Then
          .Parameters.Add("@STP045TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@STP045TSL", SqlDbType.NVarChar).Value = strSTP045TSL
        End If

        If strOYS036TSL Is Nothing Then
          .Parameters.Add("@OYS036TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@OYS036TSL", SqlDbType.NVarChar).Value = strOYS036TSL
        End If

        If strBLD096TSL Is Nothing Then
          .Parameters.Add("@BLD096TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@BLD096TSL", SqlDbType.NVarChar).Value = strBLD096TSL
        End If

        If strCTR085TSL Is Nothing Then
          .Parameters.Add("@CTR085TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CTR085TSL", SqlDbType.NVarChar).Value = strCTR085TSL
        End If

        If strRMP131TSL Is Nothing Then
          .Parameters.Add("@RMP131TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP131TSL", SqlDbType.NVarChar).Value = strRMP131TSL
        End If

        If strRMP231TSL Is Nothing Then
          .Parameters.Add("@RMP231TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP231TSL", SqlDbType.NVarChar).Value = strRMP231TSL
        End If

        ' RMP005TSL is bound with the early TSL run, while RMP032TSL and RMP087TSL come near the
        ' end. All three are still matched only by name.
        If strRMP005TSL Is Nothing Then
          .Parameters.Add("@RMP005TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP005TSL", SqlDbType.NVarChar).Value = strRMP005TSL
        End If

        If strKNU066TSL Is Nothing Then
          .Parameters.Add("@KNU066TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@KNU066TSL", SqlDbType.NVarChar).Value = strKNU066TSL
        End If

        If strKNU098TSL Is Nothing Then
          .Parameters.Add("@KNU098TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@KNU098TSL", SqlDbType.NVarChar).Value = strKNU098TSL
        End If

        If strKNU099TSL Is Nothing Then
          .Parameters.Add("@KNU099TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@KNU099TSL", SqlDbType.NVarChar).Value = strKNU099TSL
        End If

        If strKNU100TSL Is Nothing Then
          .Parameters.Add("@KNU100TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@KNU100TSL", SqlDbType.NVarChar).Value = strKNU100TSL
        End If

        If strOUT005TSL Is Nothing Then
          .Parameters.Add("@OUT005TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@OUT005TSL", SqlDbType.NVarChar).Value = strOUT005TSL
        End If

        If strOUT029TSL Is Nothing Then
          .Parameters.Add("@OUT029TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@OUT029TSL", SqlDbType.NVarChar).Value = strOUT029TSL
        End If

        ' EYE075TSL is one of EYE075's six columns. Its GRL, RST, SFR, SC and CN values must each
        ' be passed in their own places in the signature, because no argument fills more than one
        ' column.
        If strEYE075TSL Is Nothing Then
          .Parameters.Add("@EYE075TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@EYE075TSL", SqlDbType.NVarChar).Value = strEYE075TSL
        End If

        If strTOP001TSL Is Nothing Then
          .Parameters.Add("@TOP001TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TOP001TSL", SqlDbType.NVarChar).Value = strTOP001TSL
        End If

        If strTOP033TSL Is Nothing Then
          .Parameters.Add("@TOP033TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TOP033TSL", SqlDbType.NVarChar).Value = strTOP033TSL
        End If

        If strTOP073TSL Is Nothing Then
          .Parameters.Add("@TOP073TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TOP073TSL", SqlDbType.NVarChar).Value = strTOP073TSL
        End If

        If strCHK068TSL Is Nothing Then
          .Parameters.Add("@CHK068TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK068TSL", SqlDbType.NVarChar).Value = strCHK068TSL
        End If

        If strCHK074TSL Is Nothing Then
          .Parameters.Add("@CHK074TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK074TSL", SqlDbType.NVarChar).Value = strCHK074TSL
        End If

        If strCHK078TSL Is Nothing Then
          .Parameters.Add("@CHK078TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK078TSL", SqlDbType.NVarChar).Value = strCHK078TSL
        End If

        If strBRI056TSL Is Nothing Then
          .Parameters.Add("@BRI056TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@BRI056TSL", SqlDbType.NVarChar).Value = strBRI056TSL
        End If

        ' BRI057TSL ends the first TSL run. BRI057 has SFR, TSL and SC columns but no CN, while
        ' BRI056 also has a CN column.
        If strBRI057TSL Is Nothing Then
          .Parameters.Add("@BRI057TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@BRI057TSL", SqlDbType.NVarChar).Value = strBRI057TSL
        End If

        ' The SC group. RMP131SC, RMP087SC, CHK068SC, CHK074SC, CHK081SC and TFL052SC are bound
        ' further down, after the other grade groups.
        If strBLD096SC Is Nothing Then
          ' The first SC run starts here. It has nineteen columns counting FQshinSC and HQshinSC,
          ' and six more are bound near the end, which makes twenty-five SC columns in all.
          .Parameters.Add("@BLD096SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@BLD096SC", SqlDbType.NVarChar).Value = strBLD096SC
        End If

        If strCTR085SC Is Nothing Then
          .Parameters.Add("@CTR085SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CTR085SC", SqlDbType.NVarChar).Value = strCTR085SC
        End If

        If strKNU066SC Is Nothing Then
          .Parameters.Add("@KNU066SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@KNU066SC", SqlDbType.NVarChar).Value = strKNU066SC
        End If

        If strKNU098SC Is Nothing Then
          .Parameters.Add("@KNU098SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@KNU098SC", SqlDbType.NVarChar).Value = strKNU098SC
        End If

        If strKNU099SC Is Nothing Then
          .Parameters.Add("@KNU099SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@KNU099SC", SqlDbType.NVarChar).Value = strKNU099SC
        End If

        If strKNU100SC Is Nothing Then
          .Parameters.Add("@KNU100SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@KNU100SC", SqlDbType.NVarChar).Value = strKNU100SC
        End If

        If strOUT005SC Is Nothing Then
          .Parameters.Add("@OUT005SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@OUT005SC", SqlDbType.NVarChar).Value = strOUT005SC
        End If

        If strOUT029SC Is Nothing Then
          .Parameters.Add("@OUT029SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@OUT029SC", SqlDbType.NVarChar).Value = strOUT029SC
        End If

        ' EYE075SC is bound with the early SC run. Its CN counterpart follows shortly after, in
        ' the three-column CN group.
        If strEYE075SC Is Nothing Then
          .Parameters.Add("@EYE075SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@EYE075SC", SqlDbType.NVarChar).Value = strEYE075SC
        End If

        If strTOP001SC Is Nothing Then
          .Parameters.Add("@TOP001SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TOP001SC", SqlDbType.NVarChar).Value = strTOP001SC
        End If

        If strTOP033SC Is Nothing Then
          .Parameters.Add("@TOP033SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TOP033SC", SqlDbType.NVarChar).Value = strTOP033SC
        End If

        If strTOP073SC Is Nothing Then
          .Parameters.Add("@TOP073SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TOP073SC", SqlDbType.NVarChar).Value = strTOP073SC
        End If

        If strCHK078SC Is Nothing Then
          .Parameters.Add("@CHK078SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK078SC", SqlDbType.NVarChar).Value = strCHK078SC
        End If

        If strTFL051SC Is Nothing Then
          .Parameters.Add("@TFL051SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TFL051SC", SqlDbType.NVarChar).Value = strTFL051SC
        End If

        If strTFL064SC Is Nothing Then
          .Parameters.Add("@TFL064SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TFL064SC", SqlDbType.NVarChar).Value = strTFL064SC
        End If

        If strBRI056SC Is Nothing Then
          .Parameters.Add("@BRI056SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@BRI056SC", SqlDbType.NVarChar).Value = strBRI056SC
        End If

        ' BRI057SC ends the numbered SC codes of the first run. The two shin columns follow before
        ' the CN group.
        If strBRI057SC Is Nothing Then
          .Parameters.Add("@BRI057SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@BRI057SC", SqlDbType.NVarChar).Value = strBRI057SC
        End If

        ' FQshinSC and HQshinSC carry no numeric cut code. The spelling must match the SET list
        ' exactly, including the lower-case "shin".
        If strFQshinSC Is Nothing Then
          ' FQshinSC and HQshinSC are separate columns, and neither fills the other. Each NULL or
          ' text value is written independently.
          .Parameters.Add("@FQshinSC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@FQshinSC", SqlDbType.NVarChar).Value = strFQshinSC
        End If

        If strHQshinSC Is Nothing Then
          .Parameters.Add("@HQshinSC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@HQshinSC", SqlDbType.NVarChar).Value = strHQshinSC
        End If

        ' The CN group has only these three columns.
        If strOUT005CN Is Nothing Then
          ' OUT005CN opens the CN group. Its value is stored as text exactly as passed, like the
          ' other cut grades.
          .Parameters.Add("@OUT005CN", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@OUT005CN", SqlDbType.NVarChar).Value = strOUT005CN
        End If

        If strEYE075CN Is Nothing Then
          .Parameters.Add("@EYE075CN", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@EYE075CN", SqlDbType.NVarChar).Value = strEYE075CN
        End If

        ' BRI056 has SFR, TSL, SC and this CN column, but no GRL or RST column. So four of its
        ' values are written by this statement.
        If strBRI056CN Is Nothing Then
          .Parameters.Add("@BRI056CN", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@BRI056CN", SqlDbType.NVarChar).Value = strBRI056CN
        End If

        ' From here to RMP005RST, each column belongs to one of the suffix groups above but is
        ' bound out of group order. Each one still needs its placeholder in the SET list and its
        ' argument at the matching place near the end of the signature.
        If strTDR034GRL Is Nothing Then
          ' TDR034GRL is bound here, away from the first GRL run. TDR034 has only SFR and GRL
          ' columns and no RST, TSL or SC column.
          .Parameters.Add("@TDR034GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TDR034GRL", SqlDbType.NVarChar).Value = strTDR034GRL
        End If

        ' TDR063GRL differs from TDR062GRL by one digit, and TDR063 has only this GRL column. A
        ' slip between the two names moves a value silently between columns.
        If strTDR063GRL Is Nothing Then
          .Parameters.Add("@TDR063GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TDR063GRL", SqlDbType.NVarChar).Value = strTDR063GRL
        End If

        ' RMP005GRL belongs with the GRL group but sits here. Its argument comes just after
        ' strTDR063GRL in the signature, so positional calls must follow that order.
        If strRMP005GRL Is Nothing Then
          .Parameters.Add("@RMP005GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP005GRL", SqlDbType.NVarChar).Value = strRMP005GRL
        End If

        If strCHK074GRL Is Nothing Then
          .Parameters.Add("@CHK074GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK074GRL", SqlDbType.NVarChar).Value = strCHK074GRL
        End If

        If strCHK078GRL Is Nothing Then
          .Parameters.Add("@CHK078GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK078GRL", SqlDbType.NVarChar).Value = strCHK078GRL
        End If

        ' RMP087RST and CHK074RST belong with the RST group but sit in this late block. The RST
        ' argument for RMP005 comes later still, as the very last argument.
        If strRMP087RST Is Nothing Then
          .Parameters.Add("@RMP087RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP087RST", SqlDbType.NVarChar).Value = strRMP087RST
        End If

        If strCHK074RST Is Nothing Then
          .Parameters.Add("@CHK074RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK074RST", SqlDbType.NVarChar).Value = strCHK074RST
        End If

        ' TDR062TSL is the first of the seven TSL columns bound late. It is matched only by its
        ' name, so moving it into the first TSL run would not change what is written.
        If strTDR062TSL Is Nothing Then
          .Parameters.Add("@TDR062TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TDR062TSL", SqlDbType.NVarChar).Value = strTDR062TSL
        End If

        If strRMP032TSL Is Nothing Then
          .Parameters.Add("@RMP032TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP032TSL", SqlDbType.NVarChar).Value = strRMP032TSL
        End If

        If strRMP087TSL Is Nothing Then
          .Parameters.Add("@RMP087TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP087TSL", SqlDbType.NVarChar).Value = strRMP087TSL
        End If

        If strCHK081TSL Is Nothing Then
          .Parameters.Add("@CHK081TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK081TSL", SqlDbType.NVarChar).Value = strCHK081TSL
        End If

        If strCHK082TSL Is Nothing Then
          .Parameters.Add("@CHK082TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK082TSL", SqlDbType.NVarChar).Value = strCHK082TSL
        End If

        If strTFL052TSL Is Nothing Then
          .Parameters.Add("@TFL052TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TFL052TSL", SqlDbType.NVarChar).Value = strTFL052TSL
        End If

        ' TFL064TSL is the last late TSL column. TFL051 has no TSL column at all, although it has
        ' SFR and SC columns.
        If strTFL064TSL Is Nothing Then
          .Parameters.Add("@TFL064TSL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TFL064TSL", SqlDbType.NVarChar).Value = strTFL064TSL
        End If

        ' The late SC block starts with RMP131SC. RMP231 has no SC column, so only RMP131 of that
        ' pair appears in the SC group.
        If strRMP131SC Is Nothing Then
          .Parameters.Add("@RMP131SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP131SC", SqlDbType.NVarChar).Value = strRMP131SC
        End If

        If strRMP087SC Is Nothing Then
          .Parameters.Add("@RMP087SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RMP087SC", SqlDbType.NVarChar).Value = strRMP087SC
        End If

        If strCHK068SC Is Nothing Then
          .Parameters.Add("@CHK068SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK068SC", SqlDbType.NVarChar).Value = strCHK068SC
        End If

        If strCHK074SC Is Nothing Then
          .Parameters.Add("@CHK074SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK074SC", SqlDbType.NVarChar).Value = strCHK074SC
        End If

        If strCHK081SC Is Nothing Then
          .Parameters.Add("@CHK081SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@CHK081SC", SqlDbType.NVarChar).Value = strCHK081SC
        End If

        ' TFL052SC closes the late SC block, the last of the twenty-five SC columns.
        If strTFL052SC Is Nothing Then
          .Parameters.Add("@TFL052SC", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@TFL052SC", SqlDbType.NVarChar).Value = strTFL052SC
        End If

        ' NLIS and Yield are bound as text. Any content the caller passes, including "", is stored
        ' without a format check.
        If strNLIS Is Nothing Then
          ' NLIS is stored as the caller's text. A value with surrounding spaces is not trimmed,
          ' so exact-match lookups on the stored value must allow for that.
          .Parameters.Add("@NLIS", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@NLIS", SqlDbType.NVarChar).Value = strNLIS
        End If

        ' Yield is text, so a value such as "55.2" is stored as that string. No numeric parsing or
        ' rounding happens here.
        If strYield Is Nothing Then
          .Parameters.Add("@Yield", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@Yield", SqlDbType.NVarChar).Value = strYield
        End If

        ' GradeMethod is stored as passed, with no check against a list of methods.
        If strGradeMethod Is Nothing Then
          .Parameters.Add("@GradeMethod", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@GradeMethod", SqlDbType.NVarChar).Value = strGradeMethod
        End If

        ' HumpHot, OSSHot and RFTHot are bound as NVarChar, while HumpCold, OSSCold and RFTCold
        ' are bound as Float. Any conversion between text and number for these three columns is
        ' left to SQL Server's column type.
        If strHumpHot Is Nothing Then
          ' HumpHot is sent as text. If the column is numeric, SQL Server converts a value such as
          ' "12" and fails the whole statement on one such as "12a". If the column is text, the
          ' value is stored as typed.
          .Parameters.Add("@HumpHot", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@HumpHot", SqlDbType.NVarChar).Value = strHumpHot
        End If

        If strOSSHot Is Nothing Then
          .Parameters.Add("@OSSHot", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@OSSHot", SqlDbType.NVarChar).Value = strOSSHot
        End If

        ' RFTHot follows the same text pattern as HumpHot and OSSHot, unlike the Float RFTCold
        ' bound near the start.
        If strRFTHot Is Nothing Then
          .Parameters.Add("@RFTHot", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@RFTHot", SqlDbType.NVarChar).Value = strRFTHot
        End If

        ' OUT005GRL sits here rather than with the other GRL columns. It is matched by name, so
        ' its place is only significant in the signature.
        If strOUT005GRL Is Nothing Then
          ' OUT005GRL is the twenty-first and last GRL column. Its argument sits second from the
          ' end of the signature.
          .Parameters.Add("@OUT005GRL", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          .Parameters.Add("@OUT005GRL", SqlDbType.NVarChar).Value = strOUT005GRL
        End If

        ' This is the last argument in the signature. A new column added after it must be bound
        ' after it and listed at the end of the SET text, so the three lists stay easy to compare.
        If strRMP005RST Is Nothing Then
          ' RMP005RST is the nineteenth RST column and the final parameter added before the
          ' statement runs.
          .Parameters.Add("@RMP005RST", SqlDbType.NVarChar).Value = DBNull.Value
        Else
          ' After this Add, every placeholder in the SET text has exactly one parameter. So if the
          ' statement fails at this point, the cause lies in the values or the table, not in a
          ' missing binding.
          .Parameters.Add("@RMP005RST", SqlDbType.NVarChar).Value = strRMP005RST
        End If

        ' There is one UPDATE statement, so SQL Server applies all the columns or none of them. A
        ' constraint, conversion or length failure leaves the table unchanged. The returned row
        ' count is discarded, so the method returns normally whatever number of rows the statement
        ' changed, including zero.
        .ExecuteNonQuery()

      End With
      End Using

    Catch ecException As ThreadAbortException

      ' A bare Throw re-raises with the original stack. This catch lets a thread abort pass
      ' through unwrapped. It must stay above the general Exception catch, because VB runs the
      ' first Catch clause whose type matches, and ThreadAbortException is also an Exception.
      Throw

    Catch ecException As Exception

      ' Every other failure becomes an ApplicationException that names the method and the table,
      ' with the original kept as InnerException. A caller looking for SqlException or
      ' InvalidOperationException must inspect InnerException, because the outer type is always
      ' ApplicationException.
      Throw (New ApplicationException("clsDbMSAMasterTestFile.Update: " _
                    & "Error updating record in table ""MSAMasterTestFile"": " _
                    & ecException.Message, ecException))

    End Try

  End Sub

#End Region

End Class
