Option Explicit On 
Option Strict On

Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbMSAMasterTestFile

    ''' <summary>
    ''' Inserts one row into MSAMasterTestFile, one argument per column. Numeric arguments are
    ''' Nullable(Of Double) and text arguments are String. A Nullable without a value, or a String
    ''' that is Nothing, is written as NULL. Every argument is positional, so adding or reordering
    ''' parameters shifts every call site. Two neighbouring String arguments swapped at a call site
    ''' still compile.
    ''' </summary>
    Friend Shared Sub Insert( _
                 ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal dblEQSREF As Nullable(Of Double), ByVal dblPlant As Nullable(Of Double), ByVal dblKilldate As Nullable(Of Double), _
                    ByVal dblBodyNo As Nullable(Of Double), ByVal dblProducer As Nullable(Of Double), ByVal dblStratCode As Nullable(Of Double), ByVal strBoningGroup As String, ByVal dblDaysAge As Nullable(Of Double), _
                    ByVal strGrader As String, ByVal dblGradeDate As Nullable(Of Double), ByVal dblLeftSideScanTime As Nullable(Of Double), ByVal dblRightSideScanTime As Nullable(Of Double), ByVal strHang As String, _
                    ByVal strHGP As String, ByVal strSex As String, ByVal dblDent As Nullable(Of Double), ByVal dblLeftSideHSCW As Nullable(Of Double), ByVal dblRightSideHSCW As Nullable(Of Double), _
                    ByVal dblHSCW As Nullable(Of Double), ByVal dblBrand As Nullable(Of Double), ByVal strDest As String, ByVal dblVersionNo As Nullable(Of Double), ByVal dblP8 As Nullable(Of Double), _
                    ByVal dblLot As Nullable(Of Double), ByVal strTBC As String, ByVal dblHumpCold As Nullable(Of Double), ByVal dblEMA As Nullable(Of Double), ByVal dblOSSCold As Nullable(Of Double), _
                    ByVal dblAUSMB As Nullable(Of Double), ByVal dblMSAMB As Nullable(Of Double), ByVal strMC As String, ByVal dblFC As Nullable(Of Double), ByVal dblRFTCold As Nullable(Of Double), _
                    ByVal dblPH As Nullable(Of Double), ByVal dblLoinTEMP As Nullable(Of Double), ByVal strMFV As String, ByVal strRinse As String, ByVal strSaleYard As String, _
                    ByVal dblRIB As Nullable(Of Double), ByVal dblGradeCode As Nullable(Of Double), ByVal strSPN081GRL As String, ByVal strTDR062GRL As String, ByVal strCUB045GRL As String, _
                    ByVal strSTA045GRL As String, ByVal strSTP045GRL As String, ByVal strOYS036GRL As String, ByVal strBLD096GRL As String, ByVal strRMP131GRL As String, _
                    ByVal strRMP231GRL As String, ByVal strKNU066GRL As String, ByVal strKNU099GRL As String, ByVal strEYE075GRL As String, ByVal strTOP001GRL As String, _
                    ByVal strTOP033GRL As String, ByVal strTOP073GRL As String, ByVal strSPN081RST As String, ByVal strTDR062RST As String, ByVal strCUB045RST As String, _
                    ByVal strSTA045RST As String, ByVal strSTP045RST As String, ByVal strOYS036RST As String, ByVal strBLD096RST As String, ByVal strCTR085RST As String, _
                    ByVal strRMP131RST As String, ByVal strRMP231RST As String, ByVal strKNU066RST As String, ByVal strKNU099RST As String, ByVal strOUT005RST As String, ByVal strEYE075RST As String, _
                    ByVal strTOP073RST As String, ByVal strCHK078RST As String, ByVal strSPN081SFR As String, ByVal strTDR034SFR As String, ByVal strTDR062SFR As String, _
                    ByVal strCUB045SFR As String, ByVal strSTA045SFR As String, ByVal strSTP045SFR As String, ByVal strOYS036SFR As String, ByVal strBLD095SFR As String, _
                    ByVal strBLD096SFR As String, ByVal strCTR085SFR As String, ByVal strRMP131SFR As String, ByVal strRMP231SFR As String, ByVal strRMP005SFR As String, _
                    ByVal strRMP032SFR As String, ByVal strRMP087SFR As String, ByVal strKNU066SFR As String, ByVal strKNU098SFR As String, ByVal strKNU099SFR As String, _
                    ByVal strKNU100SFR As String, ByVal strOUT005SFR As String, ByVal strOUT029SFR As String, ByVal strEYE075SFR As String, ByVal strTOP001SFR As String, _
                    ByVal strTOP033SFR As String, ByVal strTOP073SFR As String, ByVal strCHK068SFR As String, ByVal strCHK074SFR As String, ByVal strCHK078SFR As String, _
                    ByVal strCHK081SFR As String, ByVal strCHK082SFR As String, ByVal strTFL051SFR As String, ByVal strTFL052SFR As String, ByVal strTFL064SFR As String, _
                    ByVal strRIB041SFR As String, ByVal strBRI056SFR As String, ByVal strBRI057SFR As String, ByVal strINT037SFR As String, ByVal strSPN081TSL As String, _
                    ByVal strCUB045TSL As String, ByVal strSTA045TSL As String, ByVal strSTP045TSL As String, ByVal strOYS036TSL As String, ByVal strBLD096TSL As String, _
                    ByVal strCTR085TSL As String, ByVal strRMP131TSL As String, ByVal strRMP231TSL As String, ByVal strRMP005TSL As String, ByVal strKNU066TSL As String, _
                    ByVal strKNU098TSL As String, ByVal strKNU099TSL As String, ByVal strKNU100TSL As String, ByVal strOUT005TSL As String, ByVal strOUT029TSL As String, _
                    ByVal strEYE075TSL As String, ByVal strTOP001TSL As String, ByVal strTOP033TSL As String, ByVal strTOP073TSL As String, ByVal strCHK068TSL As String, _
                    ByVal strCHK074TSL As String, ByVal strCHK078TSL As String, ByVal strBRI056TSL As String, ByVal strBRI057TSL As String, ByVal strBLD096SC As String, _
                    ByVal strCTR085SC As String, ByVal strKNU066SC As String, ByVal strKNU098SC As String, ByVal strKNU099SC As String, ByVal strKNU100SC As String, _
                    ByVal strOUT005SC As String, ByVal strOUT029SC As String, ByVal strEYE075SC As String, ByVal strTOP001SC As String, ByVal strTOP033SC As String, _
                    ByVal strTOP073SC As String, ByVal strCHK078SC As String, ByVal strTFL051SC As String, ByVal strTFL064SC As String, ByVal strBRI056SC As String, _
                    ByVal strBRI057SC As String, ByVal strFQshinSC As String, ByVal strHQshinSC As String, ByVal strOUT005CN As String, ByVal strEYE075CN As String, _
                    ByVal strBRI056CN As String, ByVal strTDR034GRL As String, ByVal strTDR063GRL As String, ByVal strRMP005GRL As String, ByVal strCHK074GRL As String, _
                    ByVal strCHK078GRL As String, ByVal strRMP087RST As String, ByVal strCHK074RST As String, ByVal strTDR062TSL As String, ByVal strRMP032TSL As String, _
                    ByVal strRMP087TSL As String, ByVal strCHK081TSL As String, ByVal strCHK082TSL As String, ByVal strTFL052TSL As String, ByVal strTFL064TSL As String, _
                    ByVal strRMP131SC As String, ByVal strRMP087SC As String, ByVal strCHK068SC As String, ByVal strCHK074SC As String, ByVal strCHK081SC As String, _
                    ByVal strTFL052SC As String, ByVal strNLIS As String, _
                    ByVal strYield As String, ByVal strGradeMethod As String, ByVal strHumpHot As String, ByVal strOSSHot As String, ByVal strRFTHot As String, _
                    ByVal strOUT005GRL As String, ByVal strRMP005RST As String)

        ' Everything from building the statement text to ExecuteNonQuery runs inside this Try, so
        ' an exception from any step, including one raised while the command is created or a
        ' parameter is added, reaches the two Catch clauses at the end. Nothing here retries. The
        ' method is a Sub, so a normal return is the only sign that the row was written.
        Try
            ' strSQL is assigned once below and then handed to the SqlCommand constructor. No
            ' argument is spliced into it, so the text is identical on every call and only the
            ' parameter values change. The square brackets let each column name pass as an
            ' identifier even if it matches a reserved word. The method keeps no state between
            ' calls. Two threads may call it at once only on different connections, since one
            ' SqlConnection runs one command at a time unless MARS is enabled.
            Dim strSQL As String
            ' The column list and the VALUES list pair up by position: the nth column receives the
            ' nth placeholder. A column that is added, removed or moved must change at the same
            ' position in both lists. Its placeholder also needs a matching parameter below, or
            ' the server rejects the whole statement. The text holds only fixed names; every value
            ' travels as a parameter.
            strSQL = "INSERT INTO [MSAMasterTestFile] (" + _
                    "[EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], " + _
                    "[Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], " + _
                    "[SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], " + _
                    "[TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], " + _
                    "[CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], " + _
                    "[KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], " + _
                    "[TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], " + _
                    "[KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], " + _
                    "[KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], " + _
                    "[BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], " + _
                    "[CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], " + _
                    "[Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST]) VALUES (" + _
                    "@EQSREF, @Plant, @Killdate, @BodyNo, @Producer, @StratCode, @BoningGroup, @DaysAge, @Grader, @GradeDate, @LeftSideScanTime, @RightSideScanTime, @Hang, @HGP, @Sex, @Dent, @LeftSideHSCW, @RightSideHSCW, @HSCW, @Brand, @Dest, @VersionNo, @P8, @Lot, @TBC, @HumpCold, @EMA, @OSSCold, @AUSMB, @MSAMB, @MC, @FC, @RFTCold, @PH, @LoinTEMP, @MFV, @Rinse, @SaleYard, @RIB, @GradeCode, @SPN081GRL, @TDR062GRL, @CUB045GRL, @STA045GRL, @STP045GRL, " + _
                    "@OYS036GRL, @BLD096GRL, @RMP131GRL, @RMP231GRL, @KNU066GRL, @KNU099GRL, @EYE075GRL, @TOP001GRL, @TOP033GRL, @TOP073GRL, @SPN081RST, @TDR062RST, @CUB045RST, @STA045RST, @STP045RST, @OYS036RST, @BLD096RST, @CTR085RST, @RMP131RST, @RMP231RST, @KNU066RST, @KNU099RST, " + _
                    "@OUT005RST, @EYE075RST, @TOP073RST, @CHK078RST, @SPN081SFR, @TDR034SFR, @TDR062SFR, @CUB045SFR, @STA045SFR, @STP045SFR, @OYS036SFR, @BLD095SFR, @BLD096SFR, @CTR085SFR, @RMP131SFR, @RMP231SFR, @RMP005SFR, @RMP032SFR, @RMP087SFR, @KNU066SFR, @KNU098SFR, @KNU099SFR, " + _
                    "@KNU100SFR, @OUT005SFR, @OUT029SFR, @EYE075SFR, @TOP001SFR, @TOP033SFR, @TOP073SFR, @CHK068SFR, @CHK074SFR, @CHK078SFR, @CHK081SFR, @CHK082SFR, @TFL051SFR, @TFL052SFR, @TFL064SFR, @RIB041SFR, @BRI056SFR, @BRI057SFR, @INT037SFR, @SPN081TSL, @CUB045TSL, @STA045TSL, " + _
                    "@STP045TSL, @OYS036TSL, @BLD096TSL, @CTR085TSL, @RMP131TSL, @RMP231TSL, @RMP005TSL, @KNU066TSL, @KNU098TSL, @KNU099TSL, @KNU100TSL, @OUT005TSL, @OUT029TSL, @EYE075TSL, @TOP001TSL, @TOP033TSL, @TOP073TSL, @CHK068TSL, @CHK074TSL, @CHK078TSL, @BRI056TSL, @BRI057TSL, @BLD096SC, " + _
                    "@CTR085SC, @KNU066SC, @KNU098SC, @KNU099SC, @KNU100SC, @OUT005SC, @OUT029SC, @EYE075SC, @TOP001SC, @TOP033SC, @TOP073SC, @CHK078SC, @TFL051SC, @TFL064SC, @BRI056SC, @BRI057SC, @FQshinSC, @HQshinSC, @OUT005CN, @EYE075CN, @BRI056CN, @TDR034GRL, @TDR063GRL, @RMP005GRL, " + _
                    "@CHK074GRL, @CHK078GRL, @RMP087RST, @CHK074RST, @TDR062TSL, @RMP032TSL, @RMP087TSL, @CHK081TSL, @CHK082TSL, @TFL052TSL, @TFL064TSL, @RMP131SC, @RMP087SC, @CHK068SC, @CHK074SC, @CHK081SC, " + _
                    "@TFL052SC, @NLIS, @Yield, @GradeMethod, @HumpHot, @OSSHot, @RFTHot, @OUT005GRL, @RMP005RST)"

            ' The command is bound to the caller's connection and transaction. The connection must
            ' already be open. If it has a pending transaction, SqlClient requires that same
            ' transaction here, or ExecuteNonQuery throws InvalidOperationException. This method
            ' never opens, closes, commits or rolls back anything; the caller owns all of that.
            ' The Using block disposes only the command, and does so even when an exception leaves
            ' the block.
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds, the same as the SqlCommand default. This bounds how long this
                ' one insert can hold the caller's transaction. When the time runs out,
                ' ExecuteNonQuery throws a SqlException, which the handler below wraps.
                scmdCommand.CommandTimeout = 30

                ' Numeric values go in as SqlDbType.Float, the 8-byte floating type, which holds a
                ' .NET Double as is. A Nullable without a value becomes DBNull. A value of 0 is
                ' still a value: 0 is stored, not NULL. Parameters bind by name, so these Add
                ' calls need not follow the column order. Each name must still match its
                ' placeholder in strSQL exactly.
                If (Not dblEQSREF.HasValue) Then
                    ' Parameters.Add(name, SqlDbType) creates the SqlParameter, appends it to the
                    ' command's collection and returns it, so Value is set on that same object in
                    ' one statement. DBNull.Value is used rather than Nothing because SqlClient
                    ' treats a parameter whose Value is Nothing as not supplied, and the server
                    ' would then reject the statement for want of @EQSREF. The Float type stays
                    ' declared even for a NULL, so the server still receives a typed parameter.
                    scmdCommand.Parameters.Add("@EQSREF", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    ' This line runs only after HasValue was True, so reading .Value cannot throw
                    ' InvalidOperationException for an empty Nullable. The Double is boxed into
                    ' the parameter's Object Value and sent unchanged. Every whole number up to
                    ' 2^53 (9,007,199,254,740,992) round-trips exactly through Float, but 2^53 + 1
                    ' is already 2^53 once it is a Double. A fraction keeps its binary
                    ' approximation, so 0.1 is stored as the nearest Double to 0.1, not as an
                    ' exact decimal.
                    scmdCommand.Parameters.Add("@EQSREF", SqlDbType.Float).Value = dblEQSREF.Value
                End If
                ' Each numeric column repeats this shape: test HasValue, then add either a typed
                ' NULL or the value. Both branches must use the same parameter name. A misspelling
                ' in only one branch would still compile and would fail only on calls that take
                ' that branch, for example only when Plant arrives empty.
                If (Not dblPlant.HasValue) Then
                    ' Trace: a caller passing Nothing for the Plant argument gets a Nullable with
                    ' HasValue False, so this line runs and the Plant column receives NULL.
                    ' Passing New Nullable(Of Double)() has the same effect.
                    scmdCommand.Parameters.Add("@Plant", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    ' Trace: a Plant argument of 3 gives HasValue True, so 3.0 is bound as Float
                    ' and stored. No range check is made here, so negative numbers, zero and very
                    ' large values all reach the server as passed.
                    scmdCommand.Parameters.Add("@Plant", SqlDbType.Float).Value = dblPlant.Value
                End If
                ' Killdate is sent as a plain Float with no conversion here, so the column
                ' receives whatever number the caller passes. GradeDate below is handled the same
                ' way.
                If (Not dblKilldate.HasValue) Then
                    ' An empty Killdate puts NULL in the row. Nothing in this method substitutes a
                    ' default such as the current date, so a caller that needs a value must supply
                    ' one.
                    scmdCommand.Parameters.Add("@Killdate", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    ' NaN and positive or negative infinity are valid Doubles that a SQL Server
                    ' float cannot store. Such a value here, or in any other Float parameter,
                    ' makes the server reject the request, and the failure surfaces as the
                    ' ApplicationException raised at the end.
                    scmdCommand.Parameters.Add("@Killdate", SqlDbType.Float).Value = dblKilldate.Value
                End If
                ' Nothing here checks whether a row with this BodyNo already exists. Without a
                ' unique constraint on the table, two calls with the same number write two rows.
                ' With one, the second call fails with a SqlException that is wrapped below.
                If (Not dblBodyNo.HasValue) Then
                    scmdCommand.Parameters.Add("@BodyNo", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@BodyNo", SqlDbType.Float).Value = dblBodyNo.Value
                End If
                If (Not dblProducer.HasValue) Then
                    scmdCommand.Parameters.Add("@Producer", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    ' Only HasValue False produces NULL. A Producer of -1, or any other number a
                    ' caller might use to mean "unknown", is stored as that number and is not read
                    ' as absent.
                    scmdCommand.Parameters.Add("@Producer", SqlDbType.Float).Value = dblProducer.Value
                End If
                If (Not dblStratCode.HasValue) Then
                    scmdCommand.Parameters.Add("@StratCode", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    ' Trace: a StratCode of 2.5 is sent as 2.5. Nothing here rounds it, so if the
                    ' column holds a narrower type, any rounding or truncation happens on the
                    ' server.
                    scmdCommand.Parameters.Add("@StratCode", SqlDbType.Float).Value = dblStratCode.Value
                End If
                ' Text values use Nothing as the only null marker. A zero-length string is not
                ' Nothing, so it is sent as an empty NVarChar value rather than NULL. No Size is
                ' given, so SqlClient sizes each text parameter from the value it carries.
                If (strBoningGroup Is Nothing) Then
                    ' Is Nothing compares references. In VB, strBoningGroup = Nothing would also
                    ' be True for a zero-length string, because VB string comparison treats
                    ' Nothing and "" as equal. Using = here would therefore turn empty groups into
                    ' NULL instead of storing an empty value.
                    scmdCommand.Parameters.Add("@BoningGroup", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' The value is not cut to fit on the client. If the column has a maximum
                    ' length shorter than the text, SQL Server under its default settings rejects
                    ' the row with a truncation error instead of storing part of it. That error
                    ' then arrives wrapped as an ApplicationException.
                    scmdCommand.Parameters.Add("@BoningGroup", SqlDbType.NVarChar).Value = strBoningGroup
                End If
                If (Not dblDaysAge.HasValue) Then
                    scmdCommand.Parameters.Add("@DaysAge", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    ' DaysAge is sent as the caller's Double, so 12.75 is stored as 12.75. Nothing
                    ' here truncates it to a whole number.
                    scmdCommand.Parameters.Add("@DaysAge", SqlDbType.Float).Value = dblDaysAge.Value
                End If
                If (strGrader Is Nothing) Then
                    scmdCommand.Parameters.Add("@Grader", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' The text is stored exactly as passed. Leading and trailing spaces and letter
                    ' case are kept, so " A" and "a" reach the Grader column as different values.
                    scmdCommand.Parameters.Add("@Grader", SqlDbType.NVarChar).Value = strGrader
                End If
                If (Not dblGradeDate.HasValue) Then
                    ' Killdate and GradeDate are bound independently. Nothing here compares them
                    ' or requires one when the other is present, so either may be NULL on its own.
                    scmdCommand.Parameters.Add("@GradeDate", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@GradeDate", SqlDbType.Float).Value = dblGradeDate.Value
                End If
                If (Not dblLeftSideScanTime.HasValue) Then
                    scmdCommand.Parameters.Add("@LeftSideScanTime", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    ' The left and right scan times have no link in this method. An empty left
                    ' time with a present right time gives NULL in LeftSideScanTime and the number
                    ' in RightSideScanTime.
                    scmdCommand.Parameters.Add("@LeftSideScanTime", SqlDbType.Float).Value = dblLeftSideScanTime.Value
                End If
                If (Not dblRightSideScanTime.HasValue) Then
                    scmdCommand.Parameters.Add("@RightSideScanTime", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RightSideScanTime", SqlDbType.Float).Value = dblRightSideScanTime.Value
                End If
                If (strHang Is Nothing) Then
                    scmdCommand.Parameters.Add("@Hang", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@Hang", SqlDbType.NVarChar).Value = strHang
                End If
                If (strHGP Is Nothing) Then
                    scmdCommand.Parameters.Add("@HGP", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' Trace: strHGP = "" fails the Is Nothing test, so an empty NVarChar is bound.
                    ' The column then holds an empty string, which a later IS NULL query will not
                    ' match.
                    scmdCommand.Parameters.Add("@HGP", SqlDbType.NVarChar).Value = strHGP
                End If
                If (strSex Is Nothing) Then
                    scmdCommand.Parameters.Add("@Sex", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' No list of allowed values is checked here for Sex or the other short text
                    ' fields, so whatever string is passed is sent. If the table constrains these
                    ' values, a violating one fails the insert as a SqlException that the handler
                    ' below wraps.
                    scmdCommand.Parameters.Add("@Sex", SqlDbType.NVarChar).Value = strSex
                End If
                If (Not dblDent.HasValue) Then
                    scmdCommand.Parameters.Add("@Dent", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@Dent", SqlDbType.Float).Value = dblDent.Value
                End If
                If (Not dblLeftSideHSCW.HasValue) Then
                    scmdCommand.Parameters.Add("@LeftSideHSCW", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    ' LeftSideHSCW and RightSideHSCW are adjacent Nullable(Of Double) arguments.
                    ' Passing them in the wrong order still compiles and writes each side's number
                    ' into the other side's column.
                    scmdCommand.Parameters.Add("@LeftSideHSCW", SqlDbType.Float).Value = dblLeftSideHSCW.Value
                End If
                If (Not dblRightSideHSCW.HasValue) Then
                    scmdCommand.Parameters.Add("@RightSideHSCW", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RightSideHSCW", SqlDbType.Float).Value = dblRightSideHSCW.Value
                End If
                ' HSCW is stored as passed. Nothing here derives it from, or checks it against,
                ' LeftSideHSCW and RightSideHSCW.
                If (Not dblHSCW.HasValue) Then
                    scmdCommand.Parameters.Add("@HSCW", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    ' Trace: LeftSideHSCW 150, RightSideHSCW 152 and HSCW 300 are written as 150,
                    ' 152 and 300. The gap between 300 and their sum of 302 is neither detected
                    ' nor corrected here.
                    scmdCommand.Parameters.Add("@HSCW", SqlDbType.Float).Value = dblHSCW.Value
                End If
                If (Not dblBrand.HasValue) Then
                    scmdCommand.Parameters.Add("@Brand", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@Brand", SqlDbType.Float).Value = dblBrand.Value
                End If
                If (strDest Is Nothing) Then
                    scmdCommand.Parameters.Add("@Dest", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' Dest is bound as NVarChar and never converted to a number here, so a value
                    ' such as "07" keeps its leading zero.
                    scmdCommand.Parameters.Add("@Dest", SqlDbType.NVarChar).Value = strDest
                End If
                If (Not dblVersionNo.HasValue) Then
                    scmdCommand.Parameters.Add("@VersionNo", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    ' The statement only inserts. No existing row is looked up, so calling again
                    ' with a higher VersionNo writes a second row rather than updating the first.
                    scmdCommand.Parameters.Add("@VersionNo", SqlDbType.Float).Value = dblVersionNo.Value
                End If
                If (Not dblP8.HasValue) Then
                    scmdCommand.Parameters.Add("@P8", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@P8", SqlDbType.Float).Value = dblP8.Value
                End If
                If (Not dblLot.HasValue) Then
                    scmdCommand.Parameters.Add("@Lot", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    ' The statement names only MSAMasterTestFile. Nothing here checks Lot, or any
                    ' other value, against rows already in that table or in another one.
                    scmdCommand.Parameters.Add("@Lot", SqlDbType.Float).Value = dblLot.Value
                End If
                If (strTBC Is Nothing) Then
                    scmdCommand.Parameters.Add("@TBC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' A string of spaces is not Nothing and is not trimmed, so "   " is stored as
                    ' three spaces. SQL Server's = comparison ignores trailing spaces, so a later
                    ' query comparing this TBC with "" treats the two as equal, while IS NULL does
                    ' not match it.
                    scmdCommand.Parameters.Add("@TBC", SqlDbType.NVarChar).Value = strTBC
                End If
                If (Not dblHumpCold.HasValue) Then
                    scmdCommand.Parameters.Add("@HumpCold", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@HumpCold", SqlDbType.Float).Value = dblHumpCold.Value
                End If
                If (Not dblEMA.HasValue) Then
                    scmdCommand.Parameters.Add("@EMA", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@EMA", SqlDbType.Float).Value = dblEMA.Value
                End If
                If (Not dblOSSCold.HasValue) Then
                    scmdCommand.Parameters.Add("@OSSCold", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@OSSCold", SqlDbType.Float).Value = dblOSSCold.Value
                End If
                If (Not dblAUSMB.HasValue) Then
                    scmdCommand.Parameters.Add("@AUSMB", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@AUSMB", SqlDbType.Float).Value = dblAUSMB.Value
                End If
                If (Not dblMSAMB.HasValue) Then
                    scmdCommand.Parameters.Add("@MSAMB", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    ' AUSMB and MSAMB are filled from separate arguments. Neither is computed from
                    ' the other here, so the row holds whatever pair the caller passes.
                    scmdCommand.Parameters.Add("@MSAMB", SqlDbType.Float).Value = dblMSAMB.Value
                End If
                If (strMC Is Nothing) Then
                    scmdCommand.Parameters.Add("@MC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' MC is a String and the neighbouring FC is a Nullable(Of Double). Under
                    ' Option Strict On a Double cannot be passed to MC, or a String to FC, without
                    ' an explicit conversion. An argument list shifted by one position across this
                    ' boundary therefore fails to compile instead of storing values in the wrong
                    ' columns.
                    scmdCommand.Parameters.Add("@MC", SqlDbType.NVarChar).Value = strMC
                End If
                If (Not dblFC.HasValue) Then
                    scmdCommand.Parameters.Add("@FC", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@FC", SqlDbType.Float).Value = dblFC.Value
                End If
                If (Not dblRFTCold.HasValue) Then
                    scmdCommand.Parameters.Add("@RFTCold", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RFTCold", SqlDbType.Float).Value = dblRFTCold.Value
                End If
                If (Not dblPH.HasValue) Then
                    scmdCommand.Parameters.Add("@PH", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    ' Trace: PH 5.6 is stored as 5.6, and PH 56 is stored as 56. This method
                    ' enforces no range on any numeric argument.
                    scmdCommand.Parameters.Add("@PH", SqlDbType.Float).Value = dblPH.Value
                End If
                If (Not dblLoinTEMP.HasValue) Then
                    scmdCommand.Parameters.Add("@LoinTEMP", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@LoinTEMP", SqlDbType.Float).Value = dblLoinTEMP.Value
                End If
                If (strMFV Is Nothing) Then
                    scmdCommand.Parameters.Add("@MFV", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@MFV", SqlDbType.NVarChar).Value = strMFV
                End If
                If (strRinse Is Nothing) Then
                    scmdCommand.Parameters.Add("@Rinse", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@Rinse", SqlDbType.NVarChar).Value = strRinse
                End If
                If (strSaleYard Is Nothing) Then
                    scmdCommand.Parameters.Add("@SaleYard", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' Text is sent as NVarChar, so characters outside ASCII reach the server as
                    ' Unicode. If the SaleYard column is a non-Unicode type, the server converts
                    ' the text using the column's collation, and characters that collation cannot
                    ' represent may be changed.
                    scmdCommand.Parameters.Add("@SaleYard", SqlDbType.NVarChar).Value = strSaleYard
                End If
                If (Not dblRIB.HasValue) Then
                    scmdCommand.Parameters.Add("@RIB", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    ' RIB is a numeric column, separate from the RIB041SFR text column further
                    ' down. The two are bound from different arguments, and neither is derived
                    ' from the other.
                    scmdCommand.Parameters.Add("@RIB", SqlDbType.Float).Value = dblRIB.Value
                End If
                If (Not dblGradeCode.HasValue) Then
                    scmdCommand.Parameters.Add("@GradeCode", SqlDbType.Float).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@GradeCode", SqlDbType.Float).Value = dblGradeCode.Value
                End If
                ' From here every per-cut value is NVarChar, grouped by suffix (GRL, RST, SFR,
                ' TSL, SC, CN). The groups follow the order of the column list. The grouping only
                ' aids reading, since binding is by name.
                If (strSPN081GRL Is Nothing) Then
                    ' Every text column from here on follows one shape. Nothing becomes a NULL
                    ' typed as NVarChar, any other string, including "" or "   ", is stored as
                    ' passed, and this method applies no per-column length limit or allowed-value
                    ' list.
                    scmdCommand.Parameters.Add("@SPN081GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' The variable on this line and the parameter name are matched only by eye.
                    ' The compiler would accept strTDR062GRL bound to @SPN081GRL, and the row
                    ' would then hold that value in the wrong column with no error. What keeps
                    ' each value in its own column is the name after str matching the name after
                    ' @.
                    scmdCommand.Parameters.Add("@SPN081GRL", SqlDbType.NVarChar).Value = strSPN081GRL
                End If
                If (strTDR062GRL Is Nothing) Then
                    ' Trace: strTDR062GRL = Nothing reaches this line and TDR062GRL is stored as
                    ' NULL. strTDR062GRL = "X" takes the Else branch and TDR062GRL holds "X".
                    scmdCommand.Parameters.Add("@TDR062GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TDR062GRL", SqlDbType.NVarChar).Value = strTDR062GRL
                End If
                If (strCUB045GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@CUB045GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CUB045GRL", SqlDbType.NVarChar).Value = strCUB045GRL
                End If
                If (strSTA045GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@STA045GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@STA045GRL", SqlDbType.NVarChar).Value = strSTA045GRL
                End If
                If (strSTP045GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@STP045GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@STP045GRL", SqlDbType.NVarChar).Value = strSTP045GRL
                End If
                If (strOYS036GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@OYS036GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' Each Add only appends to the command's collection. Nothing reaches the
                    ' database until ExecuteNonQuery sends every parameter in one request, so an
                    ' exception at any Add leaves the table untouched by this call.
                    scmdCommand.Parameters.Add("@OYS036GRL", SqlDbType.NVarChar).Value = strOYS036GRL
                End If
                If (strBLD096GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@BLD096GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@BLD096GRL", SqlDbType.NVarChar).Value = strBLD096GRL
                End If
                If (strRMP131GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP131GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP131GRL", SqlDbType.NVarChar).Value = strRMP131GRL
                End If
                If (strRMP231GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP231GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP231GRL", SqlDbType.NVarChar).Value = strRMP231GRL
                End If
                If (strKNU066GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@KNU066GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@KNU066GRL", SqlDbType.NVarChar).Value = strKNU066GRL
                End If
                ' A code does not appear under every suffix. KNU099 has GRL, RST, SFR, TSL and SC
                ' columns, while KNU098 has no GRL or RST column in this statement. The set of
                ' columns for each code is fixed by the column list and is not worked out at run
                ' time.
                If (strKNU099GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@KNU099GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@KNU099GRL", SqlDbType.NVarChar).Value = strKNU099GRL
                End If
                If (strEYE075GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@EYE075GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@EYE075GRL", SqlDbType.NVarChar).Value = strEYE075GRL
                End If
                If (strTOP001GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@TOP001GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TOP001GRL", SqlDbType.NVarChar).Value = strTOP001GRL
                End If
                If (strTOP033GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@TOP033GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TOP033GRL", SqlDbType.NVarChar).Value = strTOP033GRL
                End If
                If (strTOP073GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@TOP073GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TOP073GRL", SqlDbType.NVarChar).Value = strTOP073GRL
                End If
                ' The RST group starts here. It does not mirror the GRL group: CTR085RST is bound
                ' in this run, yet no CTR085GRL column exists anywhere in the statement.
                If (strSPN081RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@SPN081RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@SPN081RST", SqlDbType.NVarChar).Value = strSPN081RST
                End If
                If (strTDR062RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@TDR062RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TDR062RST", SqlDbType.NVarChar).Value = strTDR062RST
                End If
                If (strCUB045RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@CUB045RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CUB045RST", SqlDbType.NVarChar).Value = strCUB045RST
                End If
                If (strSTA045RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@STA045RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@STA045RST", SqlDbType.NVarChar).Value = strSTA045RST
                End If
                If (strSTP045RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@STP045RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@STP045RST", SqlDbType.NVarChar).Value = strSTP045RST
                End If
                If (strOYS036RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@OYS036RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@OYS036RST", SqlDbType.NVarChar).Value = strOYS036RST
                End If
                If (strBLD096RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@BLD096RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@BLD096RST", SqlDbType.NVarChar).Value = strBLD096RST
                End If
                If (strCTR085RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@CTR085RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CTR085RST", SqlDbType.NVarChar).Value = strCTR085RST
                End If
                If (strRMP131RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP131RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP131RST", SqlDbType.NVarChar).Value = strRMP131RST
                End If
                If (strRMP231RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP231RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP231RST", SqlDbType.NVarChar).Value = strRMP231RST
                End If
                If (strKNU066RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@KNU066RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@KNU066RST", SqlDbType.NVarChar).Value = strKNU066RST
                End If
                If (strKNU099RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@KNU099RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@KNU099RST", SqlDbType.NVarChar).Value = strKNU099RST
                End If
                If (strOUT005RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@OUT005RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@OUT005RST", SqlDbType.NVarChar).Value = strOUT005RST
                End If
                If (strEYE075RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@EYE075RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@EYE075RST", SqlDbType.NVarChar).Value = strEYE075RST
                End If
                If (strTOP073RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@TOP073RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TOP073RST", SqlDbType.NVarChar).Value = strTOP073RST
                End If
                If (strCHK078RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK078RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK078RST", SqlDbType.NVarChar).Value = strCHK078RST
                End If
                ' The SFR group is the largest run. Some codes, such as BLD095, RIB041 and INT037,
                ' appear only in this group, so its entries cannot be produced by copying an
                ' earlier group's list.
                If (strSPN081SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@SPN081SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@SPN081SFR", SqlDbType.NVarChar).Value = strSPN081SFR
                End If
                If (strTDR034SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@TDR034SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TDR034SFR", SqlDbType.NVarChar).Value = strTDR034SFR
                End If
                If (strTDR062SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@TDR062SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TDR062SFR", SqlDbType.NVarChar).Value = strTDR062SFR
                End If
                If (strCUB045SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@CUB045SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CUB045SFR", SqlDbType.NVarChar).Value = strCUB045SFR
                End If
                If (strSTA045SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@STA045SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@STA045SFR", SqlDbType.NVarChar).Value = strSTA045SFR
                End If
                If (strSTP045SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@STP045SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@STP045SFR", SqlDbType.NVarChar).Value = strSTP045SFR
                End If
                If (strOYS036SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@OYS036SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@OYS036SFR", SqlDbType.NVarChar).Value = strOYS036SFR
                End If
                ' BLD095SFR and BLD096SFR are adjacent and differ by one digit in the signature,
                ' the column list and here. A slip between them compiles and moves a value into
                ' the neighbouring column.
                If (strBLD095SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@BLD095SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@BLD095SFR", SqlDbType.NVarChar).Value = strBLD095SFR
                End If
                If (strBLD096SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@BLD096SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@BLD096SFR", SqlDbType.NVarChar).Value = strBLD096SFR
                End If
                If (strCTR085SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@CTR085SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CTR085SFR", SqlDbType.NVarChar).Value = strCTR085SFR
                End If
                If (strRMP131SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP131SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP131SFR", SqlDbType.NVarChar).Value = strRMP131SFR
                End If
                If (strRMP231SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP231SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP231SFR", SqlDbType.NVarChar).Value = strRMP231SFR
                End If
                ' RMP005 values are bound far apart even though they share one prefix. The SFR
                ' entry is here, the TSL entry comes below, RMP005GRL sits in the late block and
                ' RMP005RST is the final parameter.
                If (strRMP005SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP005SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP005SFR", SqlDbType.NVarChar).Value = strRMP005SFR
                End If
                If (strRMP032SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP032SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP032SFR", SqlDbType.NVarChar).Value = strRMP032SFR
                End If
                If (strRMP087SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP087SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP087SFR", SqlDbType.NVarChar).Value = strRMP087SFR
                End If
                If (strKNU066SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@KNU066SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@KNU066SFR", SqlDbType.NVarChar).Value = strKNU066SFR
                End If
                If (strKNU098SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@KNU098SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@KNU098SFR", SqlDbType.NVarChar).Value = strKNU098SFR
                End If
                If (strKNU099SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@KNU099SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@KNU099SFR", SqlDbType.NVarChar).Value = strKNU099SFR
                End If
                If (strKNU100SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@KNU100SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@KNU100SFR", SqlDbType.NVarChar).Value = strKNU100SFR
                End If
                If (strOUT005SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@OUT005SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@OUT005SFR", SqlDbType.NVarChar).Value = strOUT005SFR
                End If
                If (strOUT029SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@OUT029SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@OUT029SFR", SqlDbType.NVarChar).Value = strOUT029SFR
                End If
                If (strEYE075SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@EYE075SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@EYE075SFR", SqlDbType.NVarChar).Value = strEYE075SFR
                End If
                If (strTOP001SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@TOP001SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TOP001SFR", SqlDbType.NVarChar).Value = strTOP001SFR
                End If
                If (strTOP033SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@TOP033SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TOP033SFR", SqlDbType.NVarChar).Value = strTOP033SFR
                End If
                If (strTOP073SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@TOP073SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TOP073SFR", SqlDbType.NVarChar).Value = strTOP073SFR
                End If
                ' The SFR group binds five CHK columns, 068, 074, 078, 081 and 082, in numeric
                ' order. The TSL, SC and GRL groups each hold a different subset of these codes,
                ' so a CHK column under one suffix does not imply its siblings under another.
                If (strCHK068SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK068SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK068SFR", SqlDbType.NVarChar).Value = strCHK068SFR
                End If
                If (strCHK074SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK074SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK074SFR", SqlDbType.NVarChar).Value = strCHK074SFR
                End If
                If (strCHK078SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK078SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK078SFR", SqlDbType.NVarChar).Value = strCHK078SFR
                End If
                If (strCHK081SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK081SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK081SFR", SqlDbType.NVarChar).Value = strCHK081SFR
                End If
                If (strCHK082SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK082SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK082SFR", SqlDbType.NVarChar).Value = strCHK082SFR
                End If
                If (strTFL051SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@TFL051SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TFL051SFR", SqlDbType.NVarChar).Value = strTFL051SFR
                End If
                If (strTFL052SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@TFL052SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TFL052SFR", SqlDbType.NVarChar).Value = strTFL052SFR
                End If
                If (strTFL064SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@TFL064SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TFL064SFR", SqlDbType.NVarChar).Value = strTFL064SFR
                End If
                If (strRIB041SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@RIB041SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RIB041SFR", SqlDbType.NVarChar).Value = strRIB041SFR
                End If
                If (strBRI056SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@BRI056SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@BRI056SFR", SqlDbType.NVarChar).Value = strBRI056SFR
                End If
                If (strBRI057SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@BRI057SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@BRI057SFR", SqlDbType.NVarChar).Value = strBRI057SFR
                End If
                If (strINT037SFR Is Nothing) Then
                    scmdCommand.Parameters.Add("@INT037SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@INT037SFR", SqlDbType.NVarChar).Value = strINT037SFR
                End If
                ' The TSL group starts here with SPN081TSL and then skips straight to CUB045TSL.
                ' There is no TDR062TSL in this run; that column is bound once, in the late block.
                If (strSPN081TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@SPN081TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@SPN081TSL", SqlDbType.NVarChar).Value = strSPN081TSL
                End If
                If (strCUB045TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@CUB045TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CUB045TSL", SqlDbType.NVarChar).Value = strCUB045TSL
                End If
                If (strSTA045TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@STA045TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@STA045TSL", SqlDbType.NVarChar).Value = strSTA045TSL
                End If
                If (strSTP045TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@STP045TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@STP045TSL", SqlDbType.NVarChar).Value = strSTP045TSL
                End If
                If (strOYS036TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@OYS036TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@OYS036TSL", SqlDbType.NVarChar).Value = strOYS036TSL
                End If
                If (strBLD096TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@BLD096TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@BLD096TSL", SqlDbType.NVarChar).Value = strBLD096TSL
                End If
                If (strCTR085TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@CTR085TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CTR085TSL", SqlDbType.NVarChar).Value = strCTR085TSL
                End If
                If (strRMP131TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP131TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP131TSL", SqlDbType.NVarChar).Value = strRMP131TSL
                End If
                If (strRMP231TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP231TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP231TSL", SqlDbType.NVarChar).Value = strRMP231TSL
                End If
                If (strRMP005TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP005TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP005TSL", SqlDbType.NVarChar).Value = strRMP005TSL
                End If
                If (strKNU066TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@KNU066TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@KNU066TSL", SqlDbType.NVarChar).Value = strKNU066TSL
                End If
                If (strKNU098TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@KNU098TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@KNU098TSL", SqlDbType.NVarChar).Value = strKNU098TSL
                End If
                If (strKNU099TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@KNU099TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@KNU099TSL", SqlDbType.NVarChar).Value = strKNU099TSL
                End If
                If (strKNU100TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@KNU100TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@KNU100TSL", SqlDbType.NVarChar).Value = strKNU100TSL
                End If
                If (strOUT005TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@OUT005TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@OUT005TSL", SqlDbType.NVarChar).Value = strOUT005TSL
                End If
                If (strOUT029TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@OUT029TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@OUT029TSL", SqlDbType.NVarChar).Value = strOUT029TSL
                End If
                If (strEYE075TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@EYE075TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@EYE075TSL", SqlDbType.NVarChar).Value = strEYE075TSL
                End If
                If (strTOP001TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@TOP001TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TOP001TSL", SqlDbType.NVarChar).Value = strTOP001TSL
                End If
                If (strTOP033TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@TOP033TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TOP033TSL", SqlDbType.NVarChar).Value = strTOP033TSL
                End If
                If (strTOP073TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@TOP073TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TOP073TSL", SqlDbType.NVarChar).Value = strTOP073TSL
                End If
                If (strCHK068TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK068TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK068TSL", SqlDbType.NVarChar).Value = strCHK068TSL
                End If
                If (strCHK074TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK074TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK074TSL", SqlDbType.NVarChar).Value = strCHK074TSL
                End If
                If (strCHK078TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK078TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK078TSL", SqlDbType.NVarChar).Value = strCHK078TSL
                End If
                ' BRI056 has SFR, TSL, SC and CN entries, while BRI057 has SFR, TSL and SC but no
                ' CN. As a result, the CN group below holds only OUT005, EYE075 and BRI056.
                If (strBRI056TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@BRI056TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@BRI056TSL", SqlDbType.NVarChar).Value = strBRI056TSL
                End If
                If (strBRI057TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@BRI057TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@BRI057TSL", SqlDbType.NVarChar).Value = strBRI057TSL
                End If
                ' The SC group starts here with BLD096SC. Like the runs before it, it covers only
                ' the codes the column list gives it, and some of its members are bound later, in
                ' the late block.
                If (strBLD096SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@BLD096SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@BLD096SC", SqlDbType.NVarChar).Value = strBLD096SC
                End If
                If (strCTR085SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@CTR085SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CTR085SC", SqlDbType.NVarChar).Value = strCTR085SC
                End If
                If (strKNU066SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@KNU066SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@KNU066SC", SqlDbType.NVarChar).Value = strKNU066SC
                End If
                If (strKNU098SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@KNU098SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@KNU098SC", SqlDbType.NVarChar).Value = strKNU098SC
                End If
                If (strKNU099SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@KNU099SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@KNU099SC", SqlDbType.NVarChar).Value = strKNU099SC
                End If
                If (strKNU100SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@KNU100SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@KNU100SC", SqlDbType.NVarChar).Value = strKNU100SC
                End If
                If (strOUT005SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@OUT005SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@OUT005SC", SqlDbType.NVarChar).Value = strOUT005SC
                End If
                If (strOUT029SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@OUT029SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@OUT029SC", SqlDbType.NVarChar).Value = strOUT029SC
                End If
                If (strEYE075SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@EYE075SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@EYE075SC", SqlDbType.NVarChar).Value = strEYE075SC
                End If
                If (strTOP001SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@TOP001SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TOP001SC", SqlDbType.NVarChar).Value = strTOP001SC
                End If
                If (strTOP033SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@TOP033SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TOP033SC", SqlDbType.NVarChar).Value = strTOP033SC
                End If
                If (strTOP073SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@TOP073SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TOP073SC", SqlDbType.NVarChar).Value = strTOP073SC
                End If
                If (strCHK078SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK078SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK078SC", SqlDbType.NVarChar).Value = strCHK078SC
                End If
                If (strTFL051SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@TFL051SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TFL051SC", SqlDbType.NVarChar).Value = strTFL051SC
                End If
                If (strTFL064SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@TFL064SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TFL064SC", SqlDbType.NVarChar).Value = strTFL064SC
                End If
                If (strBRI056SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@BRI056SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@BRI056SC", SqlDbType.NVarChar).Value = strBRI056SC
                End If
                If (strBRI057SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@BRI057SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@BRI057SC", SqlDbType.NVarChar).Value = strBRI057SC
                End If
                ' FQshinSC and HQshinSC are adjacent String arguments whose names differ only in
                ' their first letter. Swapping them at a call site compiles and exchanges the two
                ' stored values.
                If (strFQshinSC Is Nothing) Then
                    scmdCommand.Parameters.Add("@FQshinSC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@FQshinSC", SqlDbType.NVarChar).Value = strFQshinSC
                End If
                If (strHQshinSC Is Nothing) Then
                    scmdCommand.Parameters.Add("@HQshinSC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@HQshinSC", SqlDbType.NVarChar).Value = strHQshinSC
                End If
                If (strOUT005CN Is Nothing) Then
                    scmdCommand.Parameters.Add("@OUT005CN", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@OUT005CN", SqlDbType.NVarChar).Value = strOUT005CN
                End If
                If (strEYE075CN Is Nothing) Then
                    scmdCommand.Parameters.Add("@EYE075CN", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@EYE075CN", SqlDbType.NVarChar).Value = strEYE075CN
                End If
                If (strBRI056CN Is Nothing) Then
                    scmdCommand.Parameters.Add("@BRI056CN", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@BRI056CN", SqlDbType.NVarChar).Value = strBRI056CN
                End If
                ' This block breaks the suffix grouping above. It keeps the order used in both the
                ' column list and the method signature, so a column of an existing suffix may sit
                ' here rather than in its group.
                If (strTDR034GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@TDR034GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TDR034GRL", SqlDbType.NVarChar).Value = strTDR034GRL
                End If
                ' TDR063 appears under no other suffix, while TDR062 appears under GRL, RST, SFR
                ' and TSL. The two names differ by one digit, which makes them easy to confuse
                ' when editing.
                If (strTDR063GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@TDR063GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TDR063GRL", SqlDbType.NVarChar).Value = strTDR063GRL
                End If
                If (strRMP005GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP005GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP005GRL", SqlDbType.NVarChar).Value = strRMP005GRL
                End If
                If (strCHK074GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK074GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK074GRL", SqlDbType.NVarChar).Value = strCHK074GRL
                End If
                If (strCHK078GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK078GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK078GRL", SqlDbType.NVarChar).Value = strCHK078GRL
                End If
                ' RMP087RST and CHK074RST extend the RST group from the late block. A search of
                ' the RST run near the top will not find them.
                If (strRMP087RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP087RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP087RST", SqlDbType.NVarChar).Value = strRMP087RST
                End If
                If (strCHK074RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK074RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK074RST", SqlDbType.NVarChar).Value = strCHK074RST
                End If
                ' This is the only TDR062TSL binding. It sits here because the column list also
                ' places it here, directly after CHK074RST.
                If (strTDR062TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@TDR062TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TDR062TSL", SqlDbType.NVarChar).Value = strTDR062TSL
                End If
                If (strRMP032TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP032TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP032TSL", SqlDbType.NVarChar).Value = strRMP032TSL
                End If
                If (strRMP087TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP087TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP087TSL", SqlDbType.NVarChar).Value = strRMP087TSL
                End If
                If (strCHK081TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK081TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK081TSL", SqlDbType.NVarChar).Value = strCHK081TSL
                End If
                If (strCHK082TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK082TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK082TSL", SqlDbType.NVarChar).Value = strCHK082TSL
                End If
                If (strTFL052TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@TFL052TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TFL052TSL", SqlDbType.NVarChar).Value = strTFL052TSL
                End If
                If (strTFL064TSL Is Nothing) Then
                    scmdCommand.Parameters.Add("@TFL064TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TFL064TSL", SqlDbType.NVarChar).Value = strTFL064TSL
                End If
                ' RMP131SC and RMP087SC are SC values bound outside the SC run above, matching
                ' their late position in the column list.
                If (strRMP131SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP131SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP131SC", SqlDbType.NVarChar).Value = strRMP131SC
                End If
                If (strRMP087SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP087SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@RMP087SC", SqlDbType.NVarChar).Value = strRMP087SC
                End If
                If (strCHK068SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK068SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK068SC", SqlDbType.NVarChar).Value = strCHK068SC
                End If
                If (strCHK074SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK074SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK074SC", SqlDbType.NVarChar).Value = strCHK074SC
                End If
                If (strCHK081SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@CHK081SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@CHK081SC", SqlDbType.NVarChar).Value = strCHK081SC
                End If
                ' TFL052SC is the last per-cut value of the late block. After it come NLIS, the
                ' five text values of mixed meaning, and finally OUT005GRL and RMP005RST.
                If (strTFL052SC Is Nothing) Then
                    scmdCommand.Parameters.Add("@TFL052SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@TFL052SC", SqlDbType.NVarChar).Value = strTFL052SC
                End If
                ' NLIS is text. Only Nothing gives NULL; any other string, including an empty one,
                ' is stored as passed.
                If (strNLIS Is Nothing) Then
                    scmdCommand.Parameters.Add("@NLIS", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' The value is not checked against other rows. The same NLIS text passed on
                    ' two calls is written twice, unless a constraint on the table rejects the
                    ' second insert.
                    scmdCommand.Parameters.Add("@NLIS", SqlDbType.NVarChar).Value = strNLIS
                End If

                ' Yield, GradeMethod and the three Hot values arrive as String, while HumpCold,
                ' OSSCold and RFTCold above are Double. These go in as NVarChar. If their columns
                ' are numeric, the server converts the text, and text that does not convert fails
                ' the insert.
                If (strYield Is Nothing) Then
                    scmdCommand.Parameters.Add("@Yield", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' Trace: if the Yield column is numeric, the server converts "62.5" and stores
                    ' 62.5, but "62,5" or "n/a" cannot be converted and the whole row fails, not
                    ' just this column. T-SQL reads a period as the decimal point whatever the
                    ' client culture. A caller turning a Double into this text must therefore not
                    ' use a comma separator.
                    scmdCommand.Parameters.Add("@Yield", SqlDbType.NVarChar).Value = strYield
                End If
                If (strGradeMethod Is Nothing) Then
                    scmdCommand.Parameters.Add("@GradeMethod", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' GradeMethod is plain text, and nothing here compares it with the numeric
                    ' GradeCode bound earlier. A stored row may hold any combination of the two.
                    scmdCommand.Parameters.Add("@GradeMethod", SqlDbType.NVarChar).Value = strGradeMethod
                End If
                If (strHumpHot Is Nothing) Then
                    scmdCommand.Parameters.Add("@HumpHot", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' An empty string is not Nothing, so "" is sent for HumpHot. If the HumpHot
                    ' column is int or float, SQL Server converts an empty string to 0, so an
                    ' empty HumpHot would be stored as 0 rather than NULL.
                    scmdCommand.Parameters.Add("@HumpHot", SqlDbType.NVarChar).Value = strHumpHot
                End If
                If (strOSSHot Is Nothing) Then
                    scmdCommand.Parameters.Add("@OSSHot", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scmdCommand.Parameters.Add("@OSSHot", SqlDbType.NVarChar).Value = strOSSHot
                End If
                If (strRFTHot Is Nothing) Then
                    scmdCommand.Parameters.Add("@RFTHot", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' HumpHot, OSSHot and RFTHot are adjacent String arguments. Passing them in
                    ' another order compiles and stores each value under the wrong one of the
                    ' three columns.
                    scmdCommand.Parameters.Add("@RFTHot", SqlDbType.NVarChar).Value = strRFTHot
                End If
                If (strOUT005GRL Is Nothing) Then
                    scmdCommand.Parameters.Add("@OUT005GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' OUT005 appears under six suffixes: RST, SFR, TSL, SC, CN and this GRL entry.
                    ' Its GRL value is bound next to last, matching its place near the end of the
                    ' column list, rather than in the GRL run near the top.
                    scmdCommand.Parameters.Add("@OUT005GRL", SqlDbType.NVarChar).Value = strOUT005GRL
                End If
                If (strRMP005RST Is Nothing) Then
                    scmdCommand.Parameters.Add("@RMP005RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    ' RMP005RST is the last argument, the last column and the last parameter. Once
                    ' it is added the collection is complete, and the total stays well under the
                    ' 2100 parameters SQL Server accepts in one request. A new column placed last
                    ' must be placed last in all four lists: the signature, the column list, the
                    ' VALUES list and these Add blocks.
                    scmdCommand.Parameters.Add("@RMP005RST", SqlDbType.NVarChar).Value = strRMP005RST
                End If
                ' The row count returned here is not read. Success is signalled only by the
                ' absence of an exception.
                scmdCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' An abort is rethrown unchanged, so the general handler below never wraps it in an
            ' ApplicationException. This clause must stay above the System.Exception one: VB tests
            ' Catch clauses in order, and the general clause would otherwise take the abort first.
            Throw
        Catch ex As System.Exception
            ' Any other failure is rethrown as an ApplicationException naming this method and the
            ' table. That includes a SqlException from a timeout, a constraint or a failed
            ' conversion on the server. The original exception stays as InnerException, so callers
            ' can still read the SQL error details. A failed single INSERT writes no row. Rolling
            ' back or continuing the transaction is left to the caller.
            Throw New System.ApplicationException("clsDbMSAMasterTestFile.Insert: Error inserting record to table ""MSAMasterTestFile"": " & ex.Message, ex)
        End Try

    End Sub

End Class
