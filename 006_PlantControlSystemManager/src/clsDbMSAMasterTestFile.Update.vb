' Writes one full set of column values into the MSAMasterTestFile table with a single
' parameterized UPDATE statement. The shared Update method takes every column as its own argument.
' It turns Nothing or an empty Nullable into a database NULL and any other value into a typed
' SqlClient parameter. It then runs the statement on a connection it opens and disposes itself. No
' state is kept between calls, so calls need no particular order, and any failure other than a
' thread abort reaches the caller as an ApplicationException wrapping the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region " Other "

    ''' <summary>
    ''' Shared, so callers invoke it without an instance and nothing is remembered from one call to
    ''' the next. Each argument lines up one-to-one with a column in the SET clause and with one
    ''' parameter block below, so adding or dropping a column means changing all three places
    ''' together. Most arguments are Strings in a long unbroken run, so a caller passing them by
    ''' position can swap two neighbours and still compile, writing each value into the other's
    ''' column; named arguments at the call site prevent this. Nothing is returned: success shows
    ''' only as the absence of an exception.
    ''' </summary>
    Friend Shared Sub Update(ByVal dblEQSREF As Nullable(Of Double), ByVal dblPlant As Nullable(Of Double), ByVal dblKilldate As Nullable(Of Double), ByVal dblBodyNo As Nullable(Of Double), ByVal dblProducer As Nullable(Of Double), ByVal dblStratCode As Nullable(Of Double), ByVal strBoningGroup As String, ByVal dblDaysAge As Nullable(Of Double), ByVal strGrader As String, ByVal dblGradeDate As Nullable(Of Double), ByVal dblLeftSideScanTime As Nullable(Of Double), ByVal dblRightSideScanTime As Nullable(Of Double), ByVal strHang As String, ByVal strHGP As String, ByVal strSex As String, ByVal dblDent As Nullable(Of Double), ByVal dblLeftSideHSCW As Nullable(Of Double), ByVal dblRightSideHSCW As Nullable(Of Double), ByVal dblHSCW As Nullable(Of Double), ByVal dblBrand As Nullable(Of Double), ByVal strDest As String, ByVal dblVersionNo As Nullable(Of Double), ByVal dblP8 As Nullable(Of Double), ByVal dblLot As Nullable(Of Double), ByVal strTBC As String, ByVal dblHumpCold As Nullable(Of Double), ByVal dblEMA As Nullable(Of Double), ByVal dblOSSCold As Nullable(Of Double), ByVal dblAUSMB As Nullable(Of Double), ByVal dblMSAMB As Nullable(Of Double), ByVal strMC As String, ByVal dblFC As Nullable(Of Double), ByVal dblRFTCold As Nullable(Of Double), ByVal dblPH As Nullable(Of Double), ByVal dblLoinTEMP As Nullable(Of Double), ByVal strMFV As String, ByVal strRinse As String, ByVal strSaleYard As String, ByVal dblRIB As Nullable(Of Double), ByVal dblGradeCode As Nullable(Of Double), ByVal strSPN081GRL As String, ByVal strTDR062GRL As String, ByVal strCUB045GRL As String, ByVal strSTA045GRL As String, ByVal strSTP045GRL As String, ByVal strOYS036GRL As String, ByVal strBLD096GRL As String, ByVal strRMP131GRL As String, ByVal strRMP231GRL As String, ByVal strKNU066GRL As String, ByVal strKNU099GRL As String, ByVal strEYE075GRL As String, ByVal strTOP001GRL As String, ByVal strTOP033GRL As String, ByVal strTOP073GRL As String, ByVal strSPN081RST As String, ByVal strTDR062RST As String, ByVal strCUB045RST As String, ByVal strSTA045RST As String, ByVal strSTP045RST As String, ByVal strOYS036RST As String, ByVal strBLD096RST As String, ByVal strCTR085RST As String, ByVal strRMP131RST As String, ByVal strRMP231RST As String, ByVal strKNU066RST As String, ByVal strKNU099RST As String, ByVal strOUT005RST As String, ByVal strEYE075RST As String, ByVal strTOP073RST As String, ByVal strCHK078RST As String, ByVal strSPN081SFR As String, ByVal strTDR034SFR As String, ByVal strTDR062SFR As String, ByVal strCUB045SFR As String, ByVal strSTA045SFR As String, ByVal strSTP045SFR As String, ByVal strOYS036SFR As String, ByVal strBLD095SFR As String, ByVal strBLD096SFR As String, ByVal strCTR085SFR As String, ByVal strRMP131SFR As String, ByVal strRMP231SFR As String, ByVal strRMP005SFR As String, ByVal strRMP032SFR As String, ByVal strRMP087SFR As String, ByVal strKNU066SFR As String, ByVal strKNU098SFR As String, ByVal strKNU099SFR As String, ByVal strKNU100SFR As String, ByVal strOUT005SFR As String, ByVal strOUT029SFR As String, ByVal strEYE075SFR As String, ByVal strTOP001SFR As String, ByVal strTOP033SFR As String, ByVal strTOP073SFR As String, ByVal strCHK068SFR As String, ByVal strCHK074SFR As String, ByVal strCHK078SFR As String, ByVal strCHK081SFR As String, ByVal strCHK082SFR As String, ByVal strTFL051SFR As String, ByVal strTFL052SFR As String, ByVal strTFL064SFR As String, ByVal strRIB041SFR As String, ByVal strBRI056SFR As String, ByVal strBRI057SFR As String, ByVal strINT037SFR As String, ByVal strSPN081TSL As String, ByVal strCUB045TSL As String, ByVal strSTA045TSL As String, ByVal strSTP045TSL As String, ByVal strOYS036TSL As String, ByVal strBLD096TSL As String, ByVal strCTR085TSL As String, ByVal strRMP131TSL As String, ByVal strRMP231TSL As String, ByVal strRMP005TSL As String, ByVal strKNU066TSL As String, ByVal strKNU098TSL As String, ByVal strKNU099TSL As String, ByVal strKNU100TSL As String, ByVal strOUT005TSL As String, ByVal strOUT029TSL As String, ByVal strEYE075TSL As String, ByVal strTOP001TSL As String, ByVal strTOP033TSL As String, ByVal strTOP073TSL As String, ByVal strCHK068TSL As String, ByVal strCHK074TSL As String, ByVal strCHK078TSL As String, ByVal strBRI056TSL As String, ByVal strBRI057TSL As String, ByVal strBLD096SC As String, ByVal strCTR085SC As String, ByVal strKNU066SC As String, ByVal strKNU098SC As String, ByVal strKNU099SC As String, ByVal strKNU100SC As String, ByVal strOUT005SC As String, ByVal strOUT029SC As String, ByVal strEYE075SC As String, ByVal strTOP001SC As String, ByVal strTOP033SC As String, ByVal strTOP073SC As String, ByVal strCHK078SC As String, ByVal strTFL051SC As String, ByVal strTFL064SC As String, ByVal strBRI056SC As String, ByVal strBRI057SC As String, ByVal strFQshinSC As String, ByVal strHQshinSC As String, ByVal strOUT005CN As String, ByVal strEYE075CN As String, ByVal strBRI056CN As String, ByVal strTDR034GRL As String, ByVal strTDR063GRL As String, ByVal strRMP005GRL As String, ByVal strCHK074GRL As String, ByVal strCHK078GRL As String, ByVal strRMP087RST As String, ByVal strCHK074RST As String, ByVal strTDR062TSL As String, ByVal strRMP032TSL As String, ByVal strRMP087TSL As String, ByVal strCHK081TSL As String, ByVal strCHK082TSL As String, ByVal strTFL052TSL As String, ByVal strTFL064TSL As String, ByVal strRMP131SC As String, ByVal strRMP087SC As String, ByVal strCHK068SC As String, ByVal strCHK074SC As String, ByVal strCHK081SC As String, ByVal strTFL052SC As String, ByVal strNLIS As String, ByVal strYield As String, ByVal strGradeMethod As String, ByVal strHumpHot As String, ByVal strOSSHot As String, ByVal strRFTHot As String, ByVal strOUT005GRL As String, ByVal strRMP005RST As String)

        ' Built as one constant string with @-named placeholders instead of splicing values into
        ' the text, so argument text such as an apostrophe is sent as data rather than as SQL.
        ' SqlClient binds placeholders by name, not position, so the Add calls below need not
        ' follow this order, but every placeholder here must receive a parameter or the server
        ' rejects the batch. The statement has no WHERE clause, so it writes these values into
        ' every row the table holds; with zero rows it completes and changes nothing.
        Dim strSQL As String = "UPDATE [MSAMasterTestFile] SET [EQSREF] = @EQSREF, [Plant] = @Plant, [Killdate] = @Killdate, [BodyNo] = @BodyNo, [Producer] = @Producer, [StratCode] = @StratCode, [BoningGroup] = @BoningGroup, [DaysAge] = @DaysAge, [Grader] = @Grader, [GradeDate] = @GradeDate, [LeftSideScanTime] = @LeftSideScanTime, [RightSideScanTime] = @RightSideScanTime, [Hang] = @Hang, [HGP] = @HGP, [Sex] = @Sex, [Dent] = @Dent, [LeftSideHSCW] = @LeftSideHSCW, [RightSideHSCW] = @RightSideHSCW, [HSCW] = @HSCW, [Brand] = @Brand, [Dest] = @Dest, [VersionNo] = @VersionNo, [P8] = @P8, [Lot] = @Lot, [TBC] = @TBC, [HumpCold] = @HumpCold, [EMA] = @EMA, [OSSCold] = @OSSCold, [AUSMB] = @AUSMB, [MSAMB] = @MSAMB, [MC] = @MC, [FC] = @FC, [RFTCold] = @RFTCold, [PH] = @PH, [LoinTEMP] = @LoinTEMP, [MFV] = @MFV, [Rinse] = @Rinse, [SaleYard] = @SaleYard, [RIB] = @RIB, [GradeCode] = @GradeCode, [SPN081GRL] = @SPN081GRL, [TDR062GRL] = @TDR062GRL, [CUB045GRL] = @CUB045GRL, [STA045GRL] = @STA045GRL, [STP045GRL] = @STP045GRL, [OYS036GRL] = @OYS036GRL, [BLD096GRL] = @BLD096GRL, [RMP131GRL] = @RMP131GRL, [RMP231GRL] = @RMP231GRL, [KNU066GRL] = @KNU066GRL, [KNU099GRL] = @KNU099GRL, [EYE075GRL] = @EYE075GRL, [TOP001GRL] = @TOP001GRL, [TOP033GRL] = @TOP033GRL, [TOP073GRL] = @TOP073GRL, [SPN081RST] = @SPN081RST, [TDR062RST] = @TDR062RST, [CUB045RST] = @CUB045RST, [STA045RST] = @STA045RST, [STP045RST] = @STP045RST, [OYS036RST] = @OYS036RST, [BLD096RST] = @BLD096RST, [CTR085RST] = @CTR085RST, [RMP131RST] = @RMP131RST, [RMP231RST] = @RMP231RST, [KNU066RST] = @KNU066RST, [KNU099RST] = @KNU099RST, [OUT005RST] = @OUT005RST, [EYE075RST] = @EYE075RST, [TOP073RST] = @TOP073RST, [CHK078RST] = @CHK078RST, [SPN081SFR] = @SPN081SFR, [TDR034SFR] = @TDR034SFR, [TDR062SFR] = @TDR062SFR, [CUB045SFR] = @CUB045SFR, [STA045SFR] = @STA045SFR, [STP045SFR] = @STP045SFR, [OYS036SFR] = @OYS036SFR, [BLD095SFR] = @BLD095SFR, [BLD096SFR] = @BLD096SFR, [CTR085SFR] = @CTR085SFR, [RMP131SFR] = @RMP131SFR, [RMP231SFR] = @RMP231SFR, [RMP005SFR] = @RMP005SFR, [RMP032SFR] = @RMP032SFR, [RMP087SFR] = @RMP087SFR, [KNU066SFR] = @KNU066SFR, [KNU098SFR] = @KNU098SFR, [KNU099SFR] = @KNU099SFR, [KNU100SFR] = @KNU100SFR, [OUT005SFR] = @OUT005SFR, [OUT029SFR] = @OUT029SFR, [EYE075SFR] = @EYE075SFR, [TOP001SFR] = @TOP001SFR, [TOP033SFR] = @TOP033SFR, [TOP073SFR] = @TOP073SFR, [CHK068SFR] = @CHK068SFR, [CHK074SFR] = @CHK074SFR, [CHK078SFR] = @CHK078SFR, [CHK081SFR] = @CHK081SFR, [CHK082SFR] = @CHK082SFR, [TFL051SFR] = @TFL051SFR, [TFL052SFR] = @TFL052SFR, [TFL064SFR] = @TFL064SFR, [RIB041SFR] = @RIB041SFR, [BRI056SFR] = @BRI056SFR, [BRI057SFR] = @BRI057SFR, [INT037SFR] = @INT037SFR, [SPN081TSL] = @SPN081TSL, [CUB045TSL] = @CUB045TSL, [STA045TSL] = @STA045TSL, [STP045TSL] = @STP045TSL, [OYS036TSL] = @OYS036TSL, [BLD096TSL] = @BLD096TSL, [CTR085TSL] = @CTR085TSL, [RMP131TSL] = @RMP131TSL, [RMP231TSL] = @RMP231TSL, [RMP005TSL] = @RMP005TSL, [KNU066TSL] = @KNU066TSL, [KNU098TSL] = @KNU098TSL, [KNU099TSL] = @KNU099TSL, [KNU100TSL] = @KNU100TSL, [OUT005TSL] = @OUT005TSL, [OUT029TSL] = @OUT029TSL, [EYE075TSL] = @EYE075TSL, [TOP001TSL] = @TOP001TSL, [TOP033TSL] = @TOP033TSL, [TOP073TSL] = @TOP073TSL, [CHK068TSL] = @CHK068TSL, [CHK074TSL] = @CHK074TSL, [CHK078TSL] = @CHK078TSL, [BRI056TSL] = @BRI056TSL, [BRI057TSL] = @BRI057TSL, [BLD096SC] = @BLD096SC, [CTR085SC] = @CTR085SC, [KNU066SC] = @KNU066SC, [KNU098SC] = @KNU098SC, [KNU099SC] = @KNU099SC, [KNU100SC] = @KNU100SC, [OUT005SC] = @OUT005SC, [OUT029SC] = @OUT029SC, [EYE075SC] = @EYE075SC, [TOP001SC] = @TOP001SC, [TOP033SC] = @TOP033SC, [TOP073SC] = @TOP073SC, [CHK078SC] = @CHK078SC, [TFL051SC] = @TFL051SC, [TFL064SC] = @TFL064SC, [BRI056SC] = @BRI056SC, [BRI057SC] = @BRI057SC, [FQshinSC] = @FQshinSC, [HQshinSC] = @HQshinSC, [OUT005CN] = @OUT005CN, [EYE075CN] = @EYE075CN, [BRI056CN] = @BRI056CN, [TDR034GRL] = @TDR034GRL, [TDR063GRL] = @TDR063GRL, [RMP005GRL] = @RMP005GRL, [CHK074GRL] = @CHK074GRL, [CHK078GRL] = @CHK078GRL, [RMP087RST] = @RMP087RST, [CHK074RST] = @CHK074RST, [TDR062TSL] = @TDR062TSL, [RMP032TSL] = @RMP032TSL, [RMP087TSL] = @RMP087TSL, [CHK081TSL] = @CHK081TSL, [CHK082TSL] = @CHK082TSL, [TFL052TSL] = @TFL052TSL, [TFL064TSL] = @TFL064TSL, [RMP131SC] = @RMP131SC, [RMP087SC] = @RMP087SC, [CHK068SC] = @CHK068SC, [CHK074SC] = @CHK074SC, [CHK081SC] = @CHK081SC, [TFL052SC] = @TFL052SC, [NLIS] = @NLIS, [Yield] = @Yield, [GradeMethod] = @GradeMethod, [HumpHot] = @HumpHot, [OSSHot] = @OSSHot, [RFTHot] = @RFTHot, [OUT005GRL] = @OUT005GRL, [RMP005RST] = @RMP005RST"
        ' Reading the connection string, opening the connection, building parameters and running
        ' the statement all sit inside this Try, so a failure at any of those steps reaches the
        ' two Catch clauses at the end of the method.
        Try
            ' A fresh connection is built on each call from the connection string held in
            ' modGlobals.Connection. The Using block disposes it on every exit path, including an
            ' exception raised partway through adding parameters. With ADO.NET pooling, which is
            ' on by default, disposal returns the physical connection to the pool instead of
            ' tearing it down.
            Using cnnDB As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opened before the command is built, so an unreachable server or a bad connection
                ' string fails here, before any parameter work, and the general Catch below wraps
                ' it.
                cnnDB.Open()
                ' The command is bound to the open connection, and its own Using disposes it
                ' before the outer Using releases the connection.
                Using cmdDB As New SqlCommand(strSQL, cnnDB)
                    ' ExecuteNonQuery may wait thirty seconds for the server before giving up.
                    ' When that limit is hit SqlClient throws a SqlException, which the general
                    ' Catch turns into an ApplicationException. Raising the value lets a blocked
                    ' or slow update finish, but the caller stays held for longer.
                    cmdDB.CommandTimeout = 30 'seconds
                    ' Every Nullable(Of Double) argument follows this pattern: HasValue False
                    ' becomes DBNull.Value and the column is set to NULL. The explicit test
                    ' matters because assigning an empty Nullable straight to Value leaves Value
                    ' as Nothing. SqlClient treats a parameter whose Value is Nothing as not
                    ' supplied, so the server would reject the whole statement instead of storing
                    ' NULL.
                    If Not dblEQSREF.HasValue Then
                        ' DBNull.Value is what SqlClient sends as SQL NULL; the parameter keeps
                        ' its Float type, so the server receives a typed null for this column.
                        cmdDB.Parameters.Add("@EQSREF", SqlDbType.Float).Value = DBNull.Value
                    Else
                        ' Assigning a Nullable that holds a value to the Object-typed Value boxes
                        ' the underlying Double. For example, dblEQSREF = 1234.0 reaches the
                        ' server as float 1234. SqlDbType.Float is the server's 8-byte float, the
                        ' same width as Double, so the client does no rounding.
                        cmdDB.Parameters.Add("@EQSREF", SqlDbType.Float).Value = dblEQSREF
                    End If
                    ' Plant, Killdate, BodyNo, Producer and StratCode all travel as Float, even
                    ' where they look like whole-number keys. A value such as 42 is stored as the
                    ' float 42 and comes back from the database as a Double, not an Integer.
                    If Not dblPlant.HasValue Then
                        cmdDB.Parameters.Add("@Plant", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@Plant", SqlDbType.Float).Value = dblPlant
                    End If
                    ' Killdate is passed and stored as a plain float, not a date type. Whatever
                    ' numeric form the caller builds is written unchanged, and nothing here
                    ' converts or validates it as a date.
                    If Not dblKilldate.HasValue Then
                        cmdDB.Parameters.Add("@Killdate", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@Killdate", SqlDbType.Float).Value = dblKilldate
                    End If
                    ' An empty BodyNo writes NULL rather than zero, so a query can still tell an
                    ' unknown value from a real 0 by testing IS NULL.
                    If Not dblBodyNo.HasValue Then
                        cmdDB.Parameters.Add("@BodyNo", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@BodyNo", SqlDbType.Float).Value = dblBodyNo
                    End If
                    ' Producer needs no lookup or existence check here; any Double, including a
                    ' negative one, is written as given, and only the server's own constraints, if
                    ' any, can refuse it.
                    If Not dblProducer.HasValue Then
                        cmdDB.Parameters.Add("@Producer", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@Producer", SqlDbType.Float).Value = dblProducer
                    End If
                    ' StratCode is the last of the leading run of Float columns; BoningGroup,
                    ' which follows, is the first text column in the list.
                    If Not dblStratCode.HasValue Then
                        cmdDB.Parameters.Add("@StratCode", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@StratCode", SqlDbType.Float).Value = dblStratCode
                    End If
                    ' Every String argument follows this second pattern: only Nothing is turned
                    ' into DBNull.Value. Any other string, including one of zero length or one
                    ' made only of spaces, is sent as it stands, so the column receives that text
                    ' rather than NULL; callers wanting NULL for blank input must pass Nothing.
                    If strBoningGroup Is Nothing Then
                        cmdDB.Parameters.Add("@BoningGroup", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        ' No Size is set on NVarChar parameters, so SqlClient derives it from the
                        ' length of the string it is given; a five-character value such as "ABCDE"
                        ' goes out as nvarchar of length 5. Whether a longer string fits the
                        ' column is decided by the server, not by this method.
                        cmdDB.Parameters.Add("@BoningGroup", SqlDbType.NVarChar).Value = strBoningGroup
                    End If
                    ' DaysAge sits between two text columns but is still a Float. The SqlDbType in
                    ' each Add call must match its argument's declared type; changing one without
                    ' the other would send a number through a text parameter, or the reverse.
                    If Not dblDaysAge.HasValue Then
                        cmdDB.Parameters.Add("@DaysAge", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@DaysAge", SqlDbType.Float).Value = dblDaysAge
                    End If
                    ' Grader is free text: this method applies no length, case or content check,
                    ' so whatever the caller supplies is the value stored.
                    If strGrader Is Nothing Then
                        cmdDB.Parameters.Add("@Grader", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@Grader", SqlDbType.NVarChar).Value = strGrader
                    End If
                    ' GradeDate gets the same numeric handling as Killdate. Neither is compared
                    ' with the other, so a grade date numerically smaller than the kill date is
                    ' written without complaint.
                    If Not dblGradeDate.HasValue Then
                        cmdDB.Parameters.Add("@GradeDate", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@GradeDate", SqlDbType.Float).Value = dblGradeDate
                    End If
                    ' The left and right scan times are separate arguments, so a record can hold a
                    ' value for one side and NULL for the other; nothing here requires both or
                    ' neither.
                    If Not dblLeftSideScanTime.HasValue Then
                        cmdDB.Parameters.Add("@LeftSideScanTime", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@LeftSideScanTime", SqlDbType.Float).Value = dblLeftSideScanTime
                    End If
                    If Not dblRightSideScanTime.HasValue Then
                        cmdDB.Parameters.Add("@RightSideScanTime", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RightSideScanTime", SqlDbType.Float).Value = dblRightSideScanTime
                    End If
                    ' Hang, HGP and Sex are each written exactly as passed, with no upper-casing,
                    ' trimming or check against a list of allowed values.
                    If strHang Is Nothing Then
                        cmdDB.Parameters.Add("@Hang", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@Hang", SqlDbType.NVarChar).Value = strHang
                    End If
                    If strHGP Is Nothing Then
                        cmdDB.Parameters.Add("@HGP", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@HGP", SqlDbType.NVarChar).Value = strHGP
                    End If
                    If strSex Is Nothing Then
                        cmdDB.Parameters.Add("@Sex", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@Sex", SqlDbType.NVarChar).Value = strSex
                    End If
                    ' Dent is numeric like its neighbours; a fractional value passed in is stored
                    ' with its fraction, because the Float parameter never truncates to a whole
                    ' number.
                    If Not dblDent.HasValue Then
                        cmdDB.Parameters.Add("@Dent", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@Dent", SqlDbType.Float).Value = dblDent
                    End If
                    ' The two side weights and HSCW arrive as three independent arguments. This
                    ' method neither adds the sides together nor compares them with HSCW. For left
                    ' 150.0, right 152.0 and HSCW 300.0, all three are stored as given even though
                    ' the sides sum to 302.0.
                    If Not dblLeftSideHSCW.HasValue Then
                        cmdDB.Parameters.Add("@LeftSideHSCW", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@LeftSideHSCW", SqlDbType.Float).Value = dblLeftSideHSCW
                    End If
                    ' RightSideHSCW is handled the same way as the left side; either may be NULL
                    ' while HSCW holds a value.
                    If Not dblRightSideHSCW.HasValue Then
                        cmdDB.Parameters.Add("@RightSideHSCW", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RightSideHSCW", SqlDbType.Float).Value = dblRightSideHSCW
                    End If
                    If Not dblHSCW.HasValue Then
                        cmdDB.Parameters.Add("@HSCW", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@HSCW", SqlDbType.Float).Value = dblHSCW
                    End If
                    ' Brand is sent as Float, while the text column Dest follows it; the two use
                    ' different null tests, HasValue here and Is Nothing there, because their
                    ' argument types differ.
                    If Not dblBrand.HasValue Then
                        cmdDB.Parameters.Add("@Brand", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@Brand", SqlDbType.Float).Value = dblBrand
                    End If
                    If strDest Is Nothing Then
                        cmdDB.Parameters.Add("@Dest", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@Dest", SqlDbType.NVarChar).Value = strDest
                    End If
                    ' VersionNo is only written, never read or incremented here. The statement
                    ' does not compare it with the value already stored, so the number stored is
                    ' whatever the caller chose.
                    If Not dblVersionNo.HasValue Then
                        cmdDB.Parameters.Add("@VersionNo", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@VersionNo", SqlDbType.Float).Value = dblVersionNo
                    End If
                    ' An example of the null rule: dblP8 = Nothing stores NULL in P8, while dblP8
                    ' = 0 stores 0; a query filtering on IS NULL treats the two differently.
                    If Not dblP8.HasValue Then
                        cmdDB.Parameters.Add("@P8", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@P8", SqlDbType.Float).Value = dblP8
                    End If
                    ' Lot is numeric here even though TBC, right after it, is text; keep the two
                    ' branches distinct when copying blocks.
                    If Not dblLot.HasValue Then
                        cmdDB.Parameters.Add("@Lot", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@Lot", SqlDbType.Float).Value = dblLot
                    End If
                    If strTBC Is Nothing Then
                        cmdDB.Parameters.Add("@TBC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TBC", SqlDbType.NVarChar).Value = strTBC
                    End If
                    ' HumpCold, OSSCold and RFTCold are Float parameters, while HumpHot, OSSHot
                    ' and RFTHot near the end are NVarChar. Each cold/hot pair therefore gets
                    ' different type and null handling, and a caller holding a numeric hot reading
                    ' must turn it into a string before passing it in.
                    If Not dblHumpCold.HasValue Then
                        cmdDB.Parameters.Add("@HumpCold", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@HumpCold", SqlDbType.Float).Value = dblHumpCold
                    End If
                    ' EMA is stored unrounded; every digit the Double carries reaches the server,
                    ' because the parameter applies no precision or scale.
                    If Not dblEMA.HasValue Then
                        cmdDB.Parameters.Add("@EMA", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@EMA", SqlDbType.Float).Value = dblEMA
                    End If
                    If Not dblOSSCold.HasValue Then
                        cmdDB.Parameters.Add("@OSSCold", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@OSSCold", SqlDbType.Float).Value = dblOSSCold
                    End If
                    ' AUSMB and MSAMB are two separate Float columns; setting one does not set or
                    ' derive the other.
                    If Not dblAUSMB.HasValue Then
                        cmdDB.Parameters.Add("@AUSMB", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@AUSMB", SqlDbType.Float).Value = dblAUSMB
                    End If
                    If Not dblMSAMB.HasValue Then
                        cmdDB.Parameters.Add("@MSAMB", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@MSAMB", SqlDbType.Float).Value = dblMSAMB
                    End If
                    ' MC is the only text value in this run of Float columns, so it takes the Is
                    ' Nothing test rather than HasValue.
                    If strMC Is Nothing Then
                        cmdDB.Parameters.Add("@MC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@MC", SqlDbType.NVarChar).Value = strMC
                    End If
                    ' FC returns to Float straight after the text column MC; the Add call's type
                    ' follows each argument's declared type, not the pattern of its neighbours.
                    If Not dblFC.HasValue Then
                        cmdDB.Parameters.Add("@FC", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@FC", SqlDbType.Float).Value = dblFC
                    End If
                    If Not dblRFTCold.HasValue Then
                        cmdDB.Parameters.Add("@RFTCold", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RFTCold", SqlDbType.Float).Value = dblRFTCold
                    End If
                    ' PH and LoinTEMP get no range check here; a reading such as 5.634 or a
                    ' negative temperature is written exactly as the Double holds it.
                    If Not dblPH.HasValue Then
                        cmdDB.Parameters.Add("@PH", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@PH", SqlDbType.Float).Value = dblPH
                    End If
                    If Not dblLoinTEMP.HasValue Then
                        cmdDB.Parameters.Add("@LoinTEMP", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@LoinTEMP", SqlDbType.Float).Value = dblLoinTEMP
                    End If
                    ' MFV, Rinse and SaleYard are consecutive String arguments, the kind of run
                    ' where a positional call can swap values between columns without any compile
                    ' error.
                    If strMFV Is Nothing Then
                        cmdDB.Parameters.Add("@MFV", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@MFV", SqlDbType.NVarChar).Value = strMFV
                    End If
                    If strRinse Is Nothing Then
                        cmdDB.Parameters.Add("@Rinse", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@Rinse", SqlDbType.NVarChar).Value = strRinse
                    End If
                    If strSaleYard Is Nothing Then
                        cmdDB.Parameters.Add("@SaleYard", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@SaleYard", SqlDbType.NVarChar).Value = strSaleYard
                    End If
                    ' RIB is a numeric Float column, while RIB041SFR further down is text; despite
                    ' the shared prefix they are separate columns with separate arguments.
                    If Not dblRIB.HasValue Then
                        cmdDB.Parameters.Add("@RIB", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RIB", SqlDbType.Float).Value = dblRIB
                    End If
                    ' GradeCode is the last Float parameter. Every block after this one is
                    ' NVarChar, so from here to the end the test is always Is Nothing rather than
                    ' HasValue.
                    If Not dblGradeCode.HasValue Then
                        cmdDB.Parameters.Add("@GradeCode", SqlDbType.Float).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@GradeCode", SqlDbType.Float).Value = dblGradeCode
                    End If
                    ' The run of columns ending in GRL starts here, in the same order in the
                    ' signature, the SET clause and these blocks. TDR034GRL, TDR063GRL, RMP005GRL,
                    ' CHK074GRL, CHK078GRL and OUT005GRL are placed much later, outside this run.
                    ' Look for a column's block by its name, not by the position you would expect.
                    If strSPN081GRL Is Nothing Then
                        cmdDB.Parameters.Add("@SPN081GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@SPN081GRL", SqlDbType.NVarChar).Value = strSPN081GRL
                    End If
                    If strTDR062GRL Is Nothing Then
                        cmdDB.Parameters.Add("@TDR062GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TDR062GRL", SqlDbType.NVarChar).Value = strTDR062GRL
                    End If
                    If strCUB045GRL Is Nothing Then
                        cmdDB.Parameters.Add("@CUB045GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CUB045GRL", SqlDbType.NVarChar).Value = strCUB045GRL
                    End If
                    If strSTA045GRL Is Nothing Then
                        cmdDB.Parameters.Add("@STA045GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@STA045GRL", SqlDbType.NVarChar).Value = strSTA045GRL
                    End If
                    If strSTP045GRL Is Nothing Then
                        cmdDB.Parameters.Add("@STP045GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@STP045GRL", SqlDbType.NVarChar).Value = strSTP045GRL
                    End If
                    If strOYS036GRL Is Nothing Then
                        cmdDB.Parameters.Add("@OYS036GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@OYS036GRL", SqlDbType.NVarChar).Value = strOYS036GRL
                    End If
                    If strBLD096GRL Is Nothing Then
                        cmdDB.Parameters.Add("@BLD096GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@BLD096GRL", SqlDbType.NVarChar).Value = strBLD096GRL
                    End If
                    If strRMP131GRL Is Nothing Then
                        cmdDB.Parameters.Add("@RMP131GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP131GRL", SqlDbType.NVarChar).Value = strRMP131GRL
                    End If
                    If strRMP231GRL Is Nothing Then
                        cmdDB.Parameters.Add("@RMP231GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP231GRL", SqlDbType.NVarChar).Value = strRMP231GRL
                    End If
                    If strKNU066GRL Is Nothing Then
                        cmdDB.Parameters.Add("@KNU066GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@KNU066GRL", SqlDbType.NVarChar).Value = strKNU066GRL
                    End If
                    If strKNU099GRL Is Nothing Then
                        cmdDB.Parameters.Add("@KNU099GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@KNU099GRL", SqlDbType.NVarChar).Value = strKNU099GRL
                    End If
                    If strEYE075GRL Is Nothing Then
                        cmdDB.Parameters.Add("@EYE075GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@EYE075GRL", SqlDbType.NVarChar).Value = strEYE075GRL
                    End If
                    If strTOP001GRL Is Nothing Then
                        cmdDB.Parameters.Add("@TOP001GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TOP001GRL", SqlDbType.NVarChar).Value = strTOP001GRL
                    End If
                    If strTOP033GRL Is Nothing Then
                        cmdDB.Parameters.Add("@TOP033GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TOP033GRL", SqlDbType.NVarChar).Value = strTOP033GRL
                    End If
                    If strTOP073GRL Is Nothing Then
                        cmdDB.Parameters.Add("@TOP073GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TOP073GRL", SqlDbType.NVarChar).Value = strTOP073GRL
                    End If
                    ' The RST run starts here. It does not mirror the GRL run column for column;
                    ' CTR085RST, for instance, has no GRL column with the same code anywhere in
                    ' the statement, so the codes in each suffix group must be checked on their
                    ' own when editing.
                    If strSPN081RST Is Nothing Then
                        cmdDB.Parameters.Add("@SPN081RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@SPN081RST", SqlDbType.NVarChar).Value = strSPN081RST
                    End If
                    If strTDR062RST Is Nothing Then
                        cmdDB.Parameters.Add("@TDR062RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TDR062RST", SqlDbType.NVarChar).Value = strTDR062RST
                    End If
                    If strCUB045RST Is Nothing Then
                        cmdDB.Parameters.Add("@CUB045RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CUB045RST", SqlDbType.NVarChar).Value = strCUB045RST
                    End If
                    If strSTA045RST Is Nothing Then
                        cmdDB.Parameters.Add("@STA045RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@STA045RST", SqlDbType.NVarChar).Value = strSTA045RST
                    End If
                    If strSTP045RST Is Nothing Then
                        cmdDB.Parameters.Add("@STP045RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@STP045RST", SqlDbType.NVarChar).Value = strSTP045RST
                    End If
                    ' OYS036RST is independent of OYS036GRL above and OYS036SFR below; each suffix
                    ' is its own column and gets its own argument, even when the code before the
                    ' suffix is shared.
                    If strOYS036RST Is Nothing Then
                        cmdDB.Parameters.Add("@OYS036RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@OYS036RST", SqlDbType.NVarChar).Value = strOYS036RST
                    End If
                    If strBLD096RST Is Nothing Then
                        cmdDB.Parameters.Add("@BLD096RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@BLD096RST", SqlDbType.NVarChar).Value = strBLD096RST
                    End If
                    If strCTR085RST Is Nothing Then
                        cmdDB.Parameters.Add("@CTR085RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CTR085RST", SqlDbType.NVarChar).Value = strCTR085RST
                    End If
                    If strRMP131RST Is Nothing Then
                        cmdDB.Parameters.Add("@RMP131RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP131RST", SqlDbType.NVarChar).Value = strRMP131RST
                    End If
                    If strRMP231RST Is Nothing Then
                        cmdDB.Parameters.Add("@RMP231RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP231RST", SqlDbType.NVarChar).Value = strRMP231RST
                    End If
                    If strKNU066RST Is Nothing Then
                        cmdDB.Parameters.Add("@KNU066RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@KNU066RST", SqlDbType.NVarChar).Value = strKNU066RST
                    End If
                    If strKNU099RST Is Nothing Then
                        cmdDB.Parameters.Add("@KNU099RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@KNU099RST", SqlDbType.NVarChar).Value = strKNU099RST
                    End If
                    If strOUT005RST Is Nothing Then
                        cmdDB.Parameters.Add("@OUT005RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@OUT005RST", SqlDbType.NVarChar).Value = strOUT005RST
                    End If
                    If strEYE075RST Is Nothing Then
                        cmdDB.Parameters.Add("@EYE075RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@EYE075RST", SqlDbType.NVarChar).Value = strEYE075RST
                    End If
                    If strTOP073RST Is Nothing Then
                        cmdDB.Parameters.Add("@TOP073RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TOP073RST", SqlDbType.NVarChar).Value = strTOP073RST
                    End If
                    If strCHK078RST Is Nothing Then
                        cmdDB.Parameters.Add("@CHK078RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK078RST", SqlDbType.NVarChar).Value = strCHK078RST
                    End If
                    ' The SFR run starts here. It is the longest suffix group and contains codes
                    ' found in no other group, such as BLD095SFR, RIB041SFR and INT037SFR.
                    If strSPN081SFR Is Nothing Then
                        cmdDB.Parameters.Add("@SPN081SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@SPN081SFR", SqlDbType.NVarChar).Value = strSPN081SFR
                    End If
                    If strTDR034SFR Is Nothing Then
                        cmdDB.Parameters.Add("@TDR034SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TDR034SFR", SqlDbType.NVarChar).Value = strTDR034SFR
                    End If
                    If strTDR062SFR Is Nothing Then
                        cmdDB.Parameters.Add("@TDR062SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TDR062SFR", SqlDbType.NVarChar).Value = strTDR062SFR
                    End If
                    If strCUB045SFR Is Nothing Then
                        cmdDB.Parameters.Add("@CUB045SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CUB045SFR", SqlDbType.NVarChar).Value = strCUB045SFR
                    End If
                    If strSTA045SFR Is Nothing Then
                        cmdDB.Parameters.Add("@STA045SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@STA045SFR", SqlDbType.NVarChar).Value = strSTA045SFR
                    End If
                    If strSTP045SFR Is Nothing Then
                        cmdDB.Parameters.Add("@STP045SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@STP045SFR", SqlDbType.NVarChar).Value = strSTP045SFR
                    End If
                    If strOYS036SFR Is Nothing Then
                        cmdDB.Parameters.Add("@OYS036SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@OYS036SFR", SqlDbType.NVarChar).Value = strOYS036SFR
                    End If
                    ' BLD095SFR and BLD096SFR differ only in their digits but are separate
                    ' columns; passing the value meant for one to the other's argument is accepted
                    ' silently, since both are plain strings.
                    If strBLD095SFR Is Nothing Then
                        cmdDB.Parameters.Add("@BLD095SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@BLD095SFR", SqlDbType.NVarChar).Value = strBLD095SFR
                    End If
                    If strBLD096SFR Is Nothing Then
                        cmdDB.Parameters.Add("@BLD096SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@BLD096SFR", SqlDbType.NVarChar).Value = strBLD096SFR
                    End If
                    If strCTR085SFR Is Nothing Then
                        cmdDB.Parameters.Add("@CTR085SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CTR085SFR", SqlDbType.NVarChar).Value = strCTR085SFR
                    End If
                    If strRMP131SFR Is Nothing Then
                        cmdDB.Parameters.Add("@RMP131SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP131SFR", SqlDbType.NVarChar).Value = strRMP131SFR
                    End If
                    If strRMP231SFR Is Nothing Then
                        cmdDB.Parameters.Add("@RMP231SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP231SFR", SqlDbType.NVarChar).Value = strRMP231SFR
                    End If
                    ' RMP005SFR, RMP032SFR and RMP087SFR appear only in some suffix groups. RMP032
                    ' for example has SFR and TSL columns here but no GRL, RST or SC column.
                    If strRMP005SFR Is Nothing Then
                        cmdDB.Parameters.Add("@RMP005SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP005SFR", SqlDbType.NVarChar).Value = strRMP005SFR
                    End If
                    If strRMP032SFR Is Nothing Then
                        cmdDB.Parameters.Add("@RMP032SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP032SFR", SqlDbType.NVarChar).Value = strRMP032SFR
                    End If
                    If strRMP087SFR Is Nothing Then
                        cmdDB.Parameters.Add("@RMP087SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP087SFR", SqlDbType.NVarChar).Value = strRMP087SFR
                    End If
                    If strKNU066SFR Is Nothing Then
                        cmdDB.Parameters.Add("@KNU066SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@KNU066SFR", SqlDbType.NVarChar).Value = strKNU066SFR
                    End If
                    If strKNU098SFR Is Nothing Then
                        cmdDB.Parameters.Add("@KNU098SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@KNU098SFR", SqlDbType.NVarChar).Value = strKNU098SFR
                    End If
                    If strKNU099SFR Is Nothing Then
                        cmdDB.Parameters.Add("@KNU099SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@KNU099SFR", SqlDbType.NVarChar).Value = strKNU099SFR
                    End If
                    If strKNU100SFR Is Nothing Then
                        cmdDB.Parameters.Add("@KNU100SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@KNU100SFR", SqlDbType.NVarChar).Value = strKNU100SFR
                    End If
                    If strOUT005SFR Is Nothing Then
                        cmdDB.Parameters.Add("@OUT005SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@OUT005SFR", SqlDbType.NVarChar).Value = strOUT005SFR
                    End If
                    If strOUT029SFR Is Nothing Then
                        cmdDB.Parameters.Add("@OUT029SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@OUT029SFR", SqlDbType.NVarChar).Value = strOUT029SFR
                    End If
                    If strEYE075SFR Is Nothing Then
                        cmdDB.Parameters.Add("@EYE075SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@EYE075SFR", SqlDbType.NVarChar).Value = strEYE075SFR
                    End If
                    If strTOP001SFR Is Nothing Then
                        cmdDB.Parameters.Add("@TOP001SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TOP001SFR", SqlDbType.NVarChar).Value = strTOP001SFR
                    End If
                    If strTOP033SFR Is Nothing Then
                        cmdDB.Parameters.Add("@TOP033SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TOP033SFR", SqlDbType.NVarChar).Value = strTOP033SFR
                    End If
                    If strTOP073SFR Is Nothing Then
                        cmdDB.Parameters.Add("@TOP073SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TOP073SFR", SqlDbType.NVarChar).Value = strTOP073SFR
                    End If
                    If strCHK068SFR Is Nothing Then
                        cmdDB.Parameters.Add("@CHK068SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK068SFR", SqlDbType.NVarChar).Value = strCHK068SFR
                    End If
                    If strCHK074SFR Is Nothing Then
                        cmdDB.Parameters.Add("@CHK074SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK074SFR", SqlDbType.NVarChar).Value = strCHK074SFR
                    End If
                    If strCHK078SFR Is Nothing Then
                        cmdDB.Parameters.Add("@CHK078SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK078SFR", SqlDbType.NVarChar).Value = strCHK078SFR
                    End If
                    If strCHK081SFR Is Nothing Then
                        cmdDB.Parameters.Add("@CHK081SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK081SFR", SqlDbType.NVarChar).Value = strCHK081SFR
                    End If
                    If strCHK082SFR Is Nothing Then
                        cmdDB.Parameters.Add("@CHK082SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK082SFR", SqlDbType.NVarChar).Value = strCHK082SFR
                    End If
                    ' The TFL columns in this run carry digits 051, 052 and 064; the TSL and SC
                    ' groups each hold a different subset of these three, so each group's list has
                    ' to be read on its own.
                    If strTFL051SFR Is Nothing Then
                        cmdDB.Parameters.Add("@TFL051SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TFL051SFR", SqlDbType.NVarChar).Value = strTFL051SFR
                    End If
                    If strTFL052SFR Is Nothing Then
                        cmdDB.Parameters.Add("@TFL052SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TFL052SFR", SqlDbType.NVarChar).Value = strTFL052SFR
                    End If
                    If strTFL064SFR Is Nothing Then
                        cmdDB.Parameters.Add("@TFL064SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TFL064SFR", SqlDbType.NVarChar).Value = strTFL064SFR
                    End If
                    If strRIB041SFR Is Nothing Then
                        cmdDB.Parameters.Add("@RIB041SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RIB041SFR", SqlDbType.NVarChar).Value = strRIB041SFR
                    End If
                    If strBRI056SFR Is Nothing Then
                        cmdDB.Parameters.Add("@BRI056SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@BRI056SFR", SqlDbType.NVarChar).Value = strBRI056SFR
                    End If
                    If strBRI057SFR Is Nothing Then
                        cmdDB.Parameters.Add("@BRI057SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@BRI057SFR", SqlDbType.NVarChar).Value = strBRI057SFR
                    End If
                    ' INT037SFR closes the SFR run; the next block starts the TSL group.
                    If strINT037SFR Is Nothing Then
                        cmdDB.Parameters.Add("@INT037SFR", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@INT037SFR", SqlDbType.NVarChar).Value = strINT037SFR
                    End If
                    ' The TSL run starts here. TDR062TSL is not part of it but is added further
                    ' down with other late TSL columns, RMP032TSL, RMP087TSL, CHK081TSL,
                    ' CHK082TSL, TFL052TSL and TFL064TSL.
                    If strSPN081TSL Is Nothing Then
                        cmdDB.Parameters.Add("@SPN081TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@SPN081TSL", SqlDbType.NVarChar).Value = strSPN081TSL
                    End If
                    If strCUB045TSL Is Nothing Then
                        cmdDB.Parameters.Add("@CUB045TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CUB045TSL", SqlDbType.NVarChar).Value = strCUB045TSL
                    End If
                    If strSTA045TSL Is Nothing Then
                        cmdDB.Parameters.Add("@STA045TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@STA045TSL", SqlDbType.NVarChar).Value = strSTA045TSL
                    End If
                    If strSTP045TSL Is Nothing Then
                        cmdDB.Parameters.Add("@STP045TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@STP045TSL", SqlDbType.NVarChar).Value = strSTP045TSL
                    End If
                    If strOYS036TSL Is Nothing Then
                        cmdDB.Parameters.Add("@OYS036TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@OYS036TSL", SqlDbType.NVarChar).Value = strOYS036TSL
                    End If
                    If strBLD096TSL Is Nothing Then
                        cmdDB.Parameters.Add("@BLD096TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@BLD096TSL", SqlDbType.NVarChar).Value = strBLD096TSL
                    End If
                    If strCTR085TSL Is Nothing Then
                        cmdDB.Parameters.Add("@CTR085TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CTR085TSL", SqlDbType.NVarChar).Value = strCTR085TSL
                    End If
                    If strRMP131TSL Is Nothing Then
                        cmdDB.Parameters.Add("@RMP131TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP131TSL", SqlDbType.NVarChar).Value = strRMP131TSL
                    End If
                    If strRMP231TSL Is Nothing Then
                        cmdDB.Parameters.Add("@RMP231TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP231TSL", SqlDbType.NVarChar).Value = strRMP231TSL
                    End If
                    If strRMP005TSL Is Nothing Then
                        cmdDB.Parameters.Add("@RMP005TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP005TSL", SqlDbType.NVarChar).Value = strRMP005TSL
                    End If
                    If strKNU066TSL Is Nothing Then
                        cmdDB.Parameters.Add("@KNU066TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@KNU066TSL", SqlDbType.NVarChar).Value = strKNU066TSL
                    End If
                    If strKNU098TSL Is Nothing Then
                        cmdDB.Parameters.Add("@KNU098TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@KNU098TSL", SqlDbType.NVarChar).Value = strKNU098TSL
                    End If
                    If strKNU099TSL Is Nothing Then
                        cmdDB.Parameters.Add("@KNU099TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@KNU099TSL", SqlDbType.NVarChar).Value = strKNU099TSL
                    End If
                    If strKNU100TSL Is Nothing Then
                        cmdDB.Parameters.Add("@KNU100TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@KNU100TSL", SqlDbType.NVarChar).Value = strKNU100TSL
                    End If
                    If strOUT005TSL Is Nothing Then
                        cmdDB.Parameters.Add("@OUT005TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@OUT005TSL", SqlDbType.NVarChar).Value = strOUT005TSL
                    End If
                    If strOUT029TSL Is Nothing Then
                        cmdDB.Parameters.Add("@OUT029TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@OUT029TSL", SqlDbType.NVarChar).Value = strOUT029TSL
                    End If
                    If strEYE075TSL Is Nothing Then
                        cmdDB.Parameters.Add("@EYE075TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@EYE075TSL", SqlDbType.NVarChar).Value = strEYE075TSL
                    End If
                    If strTOP001TSL Is Nothing Then
                        cmdDB.Parameters.Add("@TOP001TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TOP001TSL", SqlDbType.NVarChar).Value = strTOP001TSL
                    End If
                    If strTOP033TSL Is Nothing Then
                        cmdDB.Parameters.Add("@TOP033TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TOP033TSL", SqlDbType.NVarChar).Value = strTOP033TSL
                    End If
                    If strTOP073TSL Is Nothing Then
                        cmdDB.Parameters.Add("@TOP073TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TOP073TSL", SqlDbType.NVarChar).Value = strTOP073TSL
                    End If
                    ' CHK068TSL, CHK074TSL and CHK078TSL are separate columns; an argument left as
                    ' Nothing writes NULL only to its own column and does not affect the others in
                    ' the group.
                    If strCHK068TSL Is Nothing Then
                        cmdDB.Parameters.Add("@CHK068TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK068TSL", SqlDbType.NVarChar).Value = strCHK068TSL
                    End If
                    If strCHK074TSL Is Nothing Then
                        cmdDB.Parameters.Add("@CHK074TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK074TSL", SqlDbType.NVarChar).Value = strCHK074TSL
                    End If
                    If strCHK078TSL Is Nothing Then
                        cmdDB.Parameters.Add("@CHK078TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK078TSL", SqlDbType.NVarChar).Value = strCHK078TSL
                    End If
                    If strBRI056TSL Is Nothing Then
                        cmdDB.Parameters.Add("@BRI056TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@BRI056TSL", SqlDbType.NVarChar).Value = strBRI056TSL
                    End If
                    If strBRI057TSL Is Nothing Then
                        cmdDB.Parameters.Add("@BRI057TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@BRI057TSL", SqlDbType.NVarChar).Value = strBRI057TSL
                    End If
                    ' The SC run starts here. RMP131SC, RMP087SC, CHK068SC, CHK074SC, CHK081SC and
                    ' TFL052SC belong to the same suffix group but are placed in the later block.
                    If strBLD096SC Is Nothing Then
                        cmdDB.Parameters.Add("@BLD096SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@BLD096SC", SqlDbType.NVarChar).Value = strBLD096SC
                    End If
                    If strCTR085SC Is Nothing Then
                        cmdDB.Parameters.Add("@CTR085SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CTR085SC", SqlDbType.NVarChar).Value = strCTR085SC
                    End If
                    If strKNU066SC Is Nothing Then
                        cmdDB.Parameters.Add("@KNU066SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@KNU066SC", SqlDbType.NVarChar).Value = strKNU066SC
                    End If
                    If strKNU098SC Is Nothing Then
                        cmdDB.Parameters.Add("@KNU098SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@KNU098SC", SqlDbType.NVarChar).Value = strKNU098SC
                    End If
                    If strKNU099SC Is Nothing Then
                        cmdDB.Parameters.Add("@KNU099SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@KNU099SC", SqlDbType.NVarChar).Value = strKNU099SC
                    End If
                    If strKNU100SC Is Nothing Then
                        cmdDB.Parameters.Add("@KNU100SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@KNU100SC", SqlDbType.NVarChar).Value = strKNU100SC
                    End If
                    If strOUT005SC Is Nothing Then
                        cmdDB.Parameters.Add("@OUT005SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@OUT005SC", SqlDbType.NVarChar).Value = strOUT005SC
                    End If
                    If strOUT029SC Is Nothing Then
                        cmdDB.Parameters.Add("@OUT029SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@OUT029SC", SqlDbType.NVarChar).Value = strOUT029SC
                    End If
                    If strEYE075SC Is Nothing Then
                        cmdDB.Parameters.Add("@EYE075SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@EYE075SC", SqlDbType.NVarChar).Value = strEYE075SC
                    End If
                    If strTOP001SC Is Nothing Then
                        cmdDB.Parameters.Add("@TOP001SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TOP001SC", SqlDbType.NVarChar).Value = strTOP001SC
                    End If
                    If strTOP033SC Is Nothing Then
                        cmdDB.Parameters.Add("@TOP033SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TOP033SC", SqlDbType.NVarChar).Value = strTOP033SC
                    End If
                    If strTOP073SC Is Nothing Then
                        cmdDB.Parameters.Add("@TOP073SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TOP073SC", SqlDbType.NVarChar).Value = strTOP073SC
                    End If
                    If strCHK078SC Is Nothing Then
                        cmdDB.Parameters.Add("@CHK078SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK078SC", SqlDbType.NVarChar).Value = strCHK078SC
                    End If
                    If strTFL051SC Is Nothing Then
                        cmdDB.Parameters.Add("@TFL051SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TFL051SC", SqlDbType.NVarChar).Value = strTFL051SC
                    End If
                    If strTFL064SC Is Nothing Then
                        cmdDB.Parameters.Add("@TFL064SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TFL064SC", SqlDbType.NVarChar).Value = strTFL064SC
                    End If
                    If strBRI056SC Is Nothing Then
                        cmdDB.Parameters.Add("@BRI056SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@BRI056SC", SqlDbType.NVarChar).Value = strBRI056SC
                    End If
                    If strBRI057SC Is Nothing Then
                        cmdDB.Parameters.Add("@BRI057SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@BRI057SC", SqlDbType.NVarChar).Value = strBRI057SC
                    End If
                    ' FQshinSC and HQshinSC do not follow the letters-digits-suffix pattern of
                    ' their neighbours, but they are handled exactly like them: one NVarChar
                    ' parameter each, with Nothing mapped to NULL.
                    If strFQshinSC Is Nothing Then
                        cmdDB.Parameters.Add("@FQshinSC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@FQshinSC", SqlDbType.NVarChar).Value = strFQshinSC
                    End If
                    If strHQshinSC Is Nothing Then
                        cmdDB.Parameters.Add("@HQshinSC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@HQshinSC", SqlDbType.NVarChar).Value = strHQshinSC
                    End If
                    ' Only three columns carry the CN suffix: OUT005CN, EYE075CN and BRI056CN.
                    ' Each is independent of the same code's columns in other groups, so setting
                    ' OUT005CN leaves OUT005SFR, OUT005TSL and the rest to their own arguments.
                    If strOUT005CN Is Nothing Then
                        cmdDB.Parameters.Add("@OUT005CN", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@OUT005CN", SqlDbType.NVarChar).Value = strOUT005CN
                    End If
                    If strEYE075CN Is Nothing Then
                        cmdDB.Parameters.Add("@EYE075CN", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@EYE075CN", SqlDbType.NVarChar).Value = strEYE075CN
                    End If
                    If strBRI056CN Is Nothing Then
                        cmdDB.Parameters.Add("@BRI056CN", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@BRI056CN", SqlDbType.NVarChar).Value = strBRI056CN
                    End If
                    ' From here on the blocks follow the order of the later part of the signature
                    ' and the SET clause, which mixes suffix groups. Any new column appended to
                    ' the signature should get its SET entry and its block in the matching place
                    ' to keep the three lists comparable.
                    If strTDR034GRL Is Nothing Then
                        cmdDB.Parameters.Add("@TDR034GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TDR034GRL", SqlDbType.NVarChar).Value = strTDR034GRL
                    End If
                    If strTDR063GRL Is Nothing Then
                        cmdDB.Parameters.Add("@TDR063GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TDR063GRL", SqlDbType.NVarChar).Value = strTDR063GRL
                    End If
                    If strRMP005GRL Is Nothing Then
                        cmdDB.Parameters.Add("@RMP005GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP005GRL", SqlDbType.NVarChar).Value = strRMP005GRL
                    End If
                    If strCHK074GRL Is Nothing Then
                        cmdDB.Parameters.Add("@CHK074GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK074GRL", SqlDbType.NVarChar).Value = strCHK074GRL
                    End If
                    If strCHK078GRL Is Nothing Then
                        cmdDB.Parameters.Add("@CHK078GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK078GRL", SqlDbType.NVarChar).Value = strCHK078GRL
                    End If
                    ' RMP087RST and CHK074RST belong with the RST group above but sit here in the
                    ' later block; RMP005RST is the very last block in the method.
                    If strRMP087RST Is Nothing Then
                        cmdDB.Parameters.Add("@RMP087RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP087RST", SqlDbType.NVarChar).Value = strRMP087RST
                    End If
                    If strCHK074RST Is Nothing Then
                        cmdDB.Parameters.Add("@CHK074RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK074RST", SqlDbType.NVarChar).Value = strCHK074RST
                    End If
                    ' TDR062TSL is added here rather than in the main TSL run; because binding is
                    ' by name, its position makes no difference to which column receives the
                    ' value.
                    If strTDR062TSL Is Nothing Then
                        cmdDB.Parameters.Add("@TDR062TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TDR062TSL", SqlDbType.NVarChar).Value = strTDR062TSL
                    End If
                    If strRMP032TSL Is Nothing Then
                        cmdDB.Parameters.Add("@RMP032TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP032TSL", SqlDbType.NVarChar).Value = strRMP032TSL
                    End If
                    If strRMP087TSL Is Nothing Then
                        cmdDB.Parameters.Add("@RMP087TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP087TSL", SqlDbType.NVarChar).Value = strRMP087TSL
                    End If
                    If strCHK081TSL Is Nothing Then
                        cmdDB.Parameters.Add("@CHK081TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK081TSL", SqlDbType.NVarChar).Value = strCHK081TSL
                    End If
                    If strCHK082TSL Is Nothing Then
                        cmdDB.Parameters.Add("@CHK082TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK082TSL", SqlDbType.NVarChar).Value = strCHK082TSL
                    End If
                    If strTFL052TSL Is Nothing Then
                        cmdDB.Parameters.Add("@TFL052TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TFL052TSL", SqlDbType.NVarChar).Value = strTFL052TSL
                    End If
                    If strTFL064TSL Is Nothing Then
                        cmdDB.Parameters.Add("@TFL064TSL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TFL064TSL", SqlDbType.NVarChar).Value = strTFL064TSL
                    End If
                    ' These late SC columns follow the same Is Nothing rule as the main SC run;
                    ' their separate position has no effect on how they are stored.
                    If strRMP131SC Is Nothing Then
                        cmdDB.Parameters.Add("@RMP131SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP131SC", SqlDbType.NVarChar).Value = strRMP131SC
                    End If
                    If strRMP087SC Is Nothing Then
                        cmdDB.Parameters.Add("@RMP087SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP087SC", SqlDbType.NVarChar).Value = strRMP087SC
                    End If
                    If strCHK068SC Is Nothing Then
                        cmdDB.Parameters.Add("@CHK068SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK068SC", SqlDbType.NVarChar).Value = strCHK068SC
                    End If
                    If strCHK074SC Is Nothing Then
                        cmdDB.Parameters.Add("@CHK074SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK074SC", SqlDbType.NVarChar).Value = strCHK074SC
                    End If
                    If strCHK081SC Is Nothing Then
                        cmdDB.Parameters.Add("@CHK081SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@CHK081SC", SqlDbType.NVarChar).Value = strCHK081SC
                    End If
                    If strTFL052SC Is Nothing Then
                        cmdDB.Parameters.Add("@TFL052SC", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@TFL052SC", SqlDbType.NVarChar).Value = strTFL052SC
                    End If
                    ' NLIS is passed as text, so the value the caller supplies, including any
                    ' leading zeros or letters, is stored exactly as given; a numeric type would
                    ' drop leading zeros.
                    If strNLIS Is Nothing Then
                        cmdDB.Parameters.Add("@NLIS", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@NLIS", SqlDbType.NVarChar).Value = strNLIS
                    End If
                    ' Yield is sent as NVarChar, not Float. A figure such as 55.3 must be turned
                    ' into text by the caller, and the text form chosen there, decimal separator
                    ' included, is what the column stores.
                    If strYield Is Nothing Then
                        cmdDB.Parameters.Add("@Yield", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@Yield", SqlDbType.NVarChar).Value = strYield
                    End If
                    ' GradeMethod gets no check against allowed values here; any string the caller
                    ' passes is written.
                    If strGradeMethod Is Nothing Then
                        cmdDB.Parameters.Add("@GradeMethod", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@GradeMethod", SqlDbType.NVarChar).Value = strGradeMethod
                    End If
                    ' HumpHot, OSSHot and RFTHot arrive as strings, so a missing reading must be
                    ' passed as Nothing to become NULL; a string such as "0" is stored as that
                    ' text.
                    If strHumpHot Is Nothing Then
                        cmdDB.Parameters.Add("@HumpHot", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@HumpHot", SqlDbType.NVarChar).Value = strHumpHot
                    End If
                    If strOSSHot Is Nothing Then
                        cmdDB.Parameters.Add("@OSSHot", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@OSSHot", SqlDbType.NVarChar).Value = strOSSHot
                    End If
                    If strRFTHot Is Nothing Then
                        cmdDB.Parameters.Add("@RFTHot", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RFTHot", SqlDbType.NVarChar).Value = strRFTHot
                    End If
                    ' OUT005GRL is the only GRL column among the final blocks, separate from the
                    ' main GRL run near the top.
                    If strOUT005GRL Is Nothing Then
                        cmdDB.Parameters.Add("@OUT005GRL", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@OUT005GRL", SqlDbType.NVarChar).Value = strOUT005GRL
                    End If
                    ' Last parameter block. The Add calls and the SET clause must keep the same
                    ' set of names: a placeholder with no parameter makes the server reject the
                    ' statement, and a misspelt name in either place is only caught when the
                    ' statement runs.
                    If strRMP005RST Is Nothing Then
                        cmdDB.Parameters.Add("@RMP005RST", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmdDB.Parameters.Add("@RMP005RST", SqlDbType.NVarChar).Value = strRMP005RST
                    End If
                    ' Sends the statement and all its parameters in one round trip. The row count
                    ' that ExecuteNonQuery returns is discarded, so this method does not tell the
                    ' caller whether zero, one or many rows changed; only an exception signals
                    ' failure.
                    cmdDB.ExecuteNonQuery()
                End Using
                ' Closes the connection on the normal path; when an exception skips this line, the
                ' enclosing Using still disposes the connection, which also closes it.
                cnnDB.Close()
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            ' Listed before the general Catch because Catch clauses are tried in order and the
            ' first match wins. A bare Throw rethrows with the original stack trace, so a thread
            ' abort is not wrapped into an ApplicationException like other errors.
            Throw
        Catch Exp As Exception
            ' Every other failure, such as a connection that will not open, a timeout or an error
            ' raised by the server, is wrapped in an ApplicationException. Its message starts with
            ' the method and table name, followed by the original message, and the original
            ' exception is kept as InnerException. For an original message X the caller sees:
            ' clsDbMSAMasterTestFile.Update: Error updating record in table "MSAMasterTestFile":
            ' X. Code that wants the SqlException itself must look at InnerException.
            Throw New ApplicationException("clsDbMSAMasterTestFile.Update: Error updating record in table ""MSAMasterTestFile"": " & Exp.Message, Exp)
        End Try
    End Sub

#End Region

End Class
