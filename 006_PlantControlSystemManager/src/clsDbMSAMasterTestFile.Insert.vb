' Writes one row to the MSAMasterTestFile table in the database reached through
' modGlobals.Connection.PcsConnectionString, with every column value passed as its own argument.
' Insert builds a fixed parameterized INSERT statement, opens its own connection, binds each
' argument to a named parameter and runs the statement once. A Nothing argument becomes database
' NULL, numeric arguments arrive as Nullable(Of Double) and are bound as SQL float, and text
' arguments are bound as NVarChar. No state is kept between calls, so calls can come in any order,
' and any failure other than a thread abort comes back as an ApplicationException that wraps the
' original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

    ''' <summary>
    ''' Shared, so callers use it on the class without an instance. Each call opens and closes its
    ''' own connection and commits its single row by itself, because no transaction is begun here.
    ''' No value is checked or transformed: apart from Nothing becoming NULL, whatever the caller
    ''' passes reaches the server as is. The arguments are positional and many neighbours share the
    ''' String type, so swapping two of them at a call site compiles without complaint yet writes
    ''' the values into the wrong columns.
    ''' </summary>
    Friend Shared Sub Insert(ByVal dblEQSREF As System.Nullable(Of Double), ByVal dblPlant As System.Nullable(Of Double), ByVal dblKilldate As System.Nullable(Of Double), ByVal dblBodyNo As System.Nullable(Of Double), ByVal dblProducer As System.Nullable(Of Double), ByVal dblStratCode As System.Nullable(Of Double), ByVal strBoningGroup As String, ByVal dblDaysAge As System.Nullable(Of Double), ByVal strGrader As String, ByVal dblGradeDate As System.Nullable(Of Double), ByVal dblLeftSideScanTime As System.Nullable(Of Double), ByVal dblRightSideScanTime As System.Nullable(Of Double), ByVal strHang As String, ByVal strHGP As String, ByVal strSex As String, ByVal dblDent As System.Nullable(Of Double), ByVal dblLeftSideHSCW As System.Nullable(Of Double), ByVal dblRightSideHSCW As System.Nullable(Of Double), ByVal dblHSCW As System.Nullable(Of Double), ByVal dblBrand As System.Nullable(Of Double), ByVal strDest As String, ByVal dblVersionNo As System.Nullable(Of Double), ByVal dblP8 As System.Nullable(Of Double), ByVal dblLot As System.Nullable(Of Double), ByVal strTBC As String, ByVal dblHumpCold As System.Nullable(Of Double), ByVal dblEMA As System.Nullable(Of Double), ByVal dblOSSCold As System.Nullable(Of Double), ByVal dblAUSMB As System.Nullable(Of Double), ByVal dblMSAMB As System.Nullable(Of Double), ByVal strMC As String, ByVal dblFC As System.Nullable(Of Double), ByVal dblRFTCold As System.Nullable(Of Double), ByVal dblPH As System.Nullable(Of Double), ByVal dblLoinTEMP As System.Nullable(Of Double), ByVal strMFV As String, ByVal strRinse As String, ByVal strSaleYard As String, ByVal dblRIB As System.Nullable(Of Double), ByVal dblGradeCode As System.Nullable(Of Double), ByVal strSPN081GRL As String, ByVal strTDR062GRL As String, ByVal strCUB045GRL As String, ByVal strSTA045GRL As String, ByVal strSTP045GRL As String, ByVal strOYS036GRL As String, ByVal strBLD096GRL As String, ByVal strRMP131GRL As String, ByVal strRMP231GRL As String, ByVal strKNU066GRL As String, ByVal strKNU099GRL As String, ByVal strEYE075GRL As String, ByVal strTOP001GRL As String, ByVal strTOP033GRL As String, ByVal strTOP073GRL As String, ByVal strSPN081RST As String, ByVal strTDR062RST As String, ByVal strCUB045RST As String, ByVal strSTA045RST As String, ByVal strSTP045RST As String, ByVal strOYS036RST As String, ByVal strBLD096RST As String, ByVal strCTR085RST As String, ByVal strRMP131RST As String, ByVal strRMP231RST As String, ByVal strKNU066RST As String, ByVal strKNU099RST As String, ByVal strOUT005RST As String, ByVal strEYE075RST As String, ByVal strTOP073RST As String, ByVal strCHK078RST As String, ByVal strSPN081SFR As String, ByVal strTDR034SFR As String, ByVal strTDR062SFR As String, ByVal strCUB045SFR As String, ByVal strSTA045SFR As String, ByVal strSTP045SFR As String, ByVal strOYS036SFR As String, ByVal strBLD095SFR As String, ByVal strBLD096SFR As String, ByVal strCTR085SFR As String, ByVal strRMP131SFR As String, ByVal strRMP231SFR As String, ByVal strRMP005SFR As String, ByVal strRMP032SFR As String, ByVal strRMP087SFR As String, ByVal strKNU066SFR As String, ByVal strKNU098SFR As String, ByVal strKNU099SFR As String, ByVal strKNU100SFR As String, ByVal strOUT005SFR As String, ByVal strOUT029SFR As String, ByVal strEYE075SFR As String, ByVal strTOP001SFR As String, ByVal strTOP033SFR As String, ByVal strTOP073SFR As String, ByVal strCHK068SFR As String, ByVal strCHK074SFR As String, ByVal strCHK078SFR As String, ByVal strCHK081SFR As String, ByVal strCHK082SFR As String, ByVal strTFL051SFR As String, ByVal strTFL052SFR As String, ByVal strTFL064SFR As String, ByVal strRIB041SFR As String, ByVal strBRI056SFR As String, ByVal strBRI057SFR As String, ByVal strINT037SFR As String, ByVal strSPN081TSL As String, ByVal strCUB045TSL As String, ByVal strSTA045TSL As String, ByVal strSTP045TSL As String, ByVal strOYS036TSL As String, ByVal strBLD096TSL As String, ByVal strCTR085TSL As String, ByVal strRMP131TSL As String, ByVal strRMP231TSL As String, ByVal strRMP005TSL As String, ByVal strKNU066TSL As String, ByVal strKNU098TSL As String, ByVal strKNU099TSL As String, ByVal strKNU100TSL As String, ByVal strOUT005TSL As String, ByVal strOUT029TSL As String, ByVal strEYE075TSL As String, ByVal strTOP001TSL As String, ByVal strTOP033TSL As String, ByVal strTOP073TSL As String, ByVal strCHK068TSL As String, ByVal strCHK074TSL As String, ByVal strCHK078TSL As String, ByVal strBRI056TSL As String, ByVal strBRI057TSL As String, ByVal strBLD096SC As String, ByVal strCTR085SC As String, ByVal strKNU066SC As String, ByVal strKNU098SC As String, ByVal strKNU099SC As String, ByVal strKNU100SC As String, ByVal strOUT005SC As String, ByVal strOUT029SC As String, ByVal strEYE075SC As String, ByVal strTOP001SC As String, ByVal strTOP033SC As String, ByVal strTOP073SC As String, ByVal strCHK078SC As String, ByVal strTFL051SC As String, ByVal strTFL064SC As String, ByVal strBRI056SC As String, ByVal strBRI057SC As String, ByVal strFQshinSC As String, ByVal strHQshinSC As String, ByVal strOUT005CN As String, ByVal strEYE075CN As String, ByVal strBRI056CN As String, ByVal strTDR034GRL As String, ByVal strTDR063GRL As String, ByVal strRMP005GRL As String, ByVal strCHK074GRL As String, ByVal strCHK078GRL As String, ByVal strRMP087RST As String, ByVal strCHK074RST As String, ByVal strTDR062TSL As String, ByVal strRMP032TSL As String, ByVal strRMP087TSL As String, ByVal strCHK081TSL As String, ByVal strCHK082TSL As String, ByVal strTFL052TSL As String, ByVal strTFL064TSL As String, ByVal strRMP131SC As String, ByVal strRMP087SC As String, ByVal strCHK068SC As String, ByVal strCHK074SC As String, ByVal strCHK081SC As String, ByVal strTFL052SC As String, ByVal strNLIS As String, ByVal strYield As String, ByVal strGradeMethod As String, ByVal strHumpHot As String, ByVal strOSSHot As String, ByVal strRFTHot As String, ByVal strOUT005GRL As String, ByVal strRMP005RST As String)
        ' The statement text is the same on every call. Only parameter values vary, and none of
        ' them is ever concatenated into this string.
        Dim strSQL As String
        ' Columns and placeholders pair by position: the k-th bracketed column receives the k-th @
        ' placeholder, so [EQSREF] takes @EQSREF and [Plant] takes @Plant. Adding a column means
        ' inserting it into both lists at matching positions and adding a parameter block below. A
        ' placeholder with no matching parameter makes execution fail. A column left out of the
        ' list gets whatever the table supplies for it, or the insert fails if the table demands a
        ' value. The square brackets make each name read as an identifier.
        strSQL = "INSERT INTO [MSAMasterTestFile] ([EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST]) VALUES (@EQSREF, @Plant, @Killdate, @BodyNo, @Producer, @StratCode, @BoningGroup, @DaysAge, @Grader, @GradeDate, @LeftSideScanTime, @RightSideScanTime, @Hang, @HGP, @Sex, @Dent, @LeftSideHSCW, @RightSideHSCW, @HSCW, @Brand, @Dest, @VersionNo, @P8, @Lot, @TBC, @HumpCold, @EMA, @OSSCold, @AUSMB, @MSAMB, @MC, @FC, @RFTCold, @PH, @LoinTEMP, @MFV, @Rinse, @SaleYard, @RIB, @GradeCode, @SPN081GRL, @TDR062GRL, @CUB045GRL, @STA045GRL, @STP045GRL, @OYS036GRL, @BLD096GRL, @RMP131GRL, @RMP231GRL, @KNU066GRL, @KNU099GRL, @EYE075GRL, @TOP001GRL, @TOP033GRL, @TOP073GRL, @SPN081RST, @TDR062RST, @CUB045RST, @STA045RST, @STP045RST, @OYS036RST, @BLD096RST, @CTR085RST, @RMP131RST, @RMP231RST, @KNU066RST, @KNU099RST, @OUT005RST, @EYE075RST, @TOP073RST, @CHK078RST, @SPN081SFR, @TDR034SFR, @TDR062SFR, @CUB045SFR, @STA045SFR, @STP045SFR, @OYS036SFR, @BLD095SFR, @BLD096SFR, @CTR085SFR, @RMP131SFR, @RMP231SFR, @RMP005SFR, @RMP032SFR, @RMP087SFR, @KNU066SFR, @KNU098SFR, @KNU099SFR, @KNU100SFR, @OUT005SFR, @OUT029SFR, @EYE075SFR, @TOP001SFR, @TOP033SFR, @TOP073SFR, @CHK068SFR, @CHK074SFR, @CHK078SFR, @CHK081SFR, @CHK082SFR, @TFL051SFR, @TFL052SFR, @TFL064SFR, @RIB041SFR, @BRI056SFR, @BRI057SFR, @INT037SFR, @SPN081TSL, @CUB045TSL, @STA045TSL, @STP045TSL, @OYS036TSL, @BLD096TSL, @CTR085TSL, @RMP131TSL, @RMP231TSL, @RMP005TSL, @KNU066TSL, @KNU098TSL, @KNU099TSL, @KNU100TSL, @OUT005TSL, @OUT029TSL, @EYE075TSL, @TOP001TSL, @TOP033TSL, @TOP073TSL, @CHK068TSL, @CHK074TSL, @CHK078TSL, @BRI056TSL, @BRI057TSL, @BLD096SC, @CTR085SC, @KNU066SC, @KNU098SC, @KNU099SC, @KNU100SC, @OUT005SC, @OUT029SC, @EYE075SC, @TOP001SC, @TOP033SC, @TOP073SC, @CHK078SC, @TFL051SC, @TFL064SC, @BRI056SC, @BRI057SC, @FQshinSC, @HQshinSC, @OUT005CN, @EYE075CN, @BRI056CN, @TDR034GRL, @TDR063GRL, @RMP005GRL, @CHK074GRL, @CHK078GRL, @RMP087RST, @CHK074RST, @TDR062TSL, @RMP032TSL, @RMP087TSL, @CHK081TSL, @CHK082TSL, @TFL052TSL, @TFL064TSL, @RMP131SC, @RMP087SC, @CHK068SC, @CHK074SC, @CHK081SC, @TFL052SC, @NLIS, @Yield, @GradeMethod, @HumpHot, @OSSHot, @RFTHot, @OUT005GRL, @RMP005RST)"

        ' The Try covers opening the connection as well as running the command. A bad connection
        ' string, an unreachable server, a timeout or a rejected row therefore all reach the Catch
        ' clauses at the bottom.
        Try
            ' Using disposes the connection however the block is left, including through an
            ' exception thrown while binding or executing. A new SqlConnection is built on every
            ' call. Unless the connection string turns ADO.NET pooling off, this reuses a pooled
            ' physical connection instead of opening a fresh one each time.
            Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open must come before ExecuteNonQuery, because SqlCommand will not run on a
                ' closed connection. A login or network failure raised here goes to the handlers
                ' below.
                cn.Open()

                ' The command is bound to cn and is disposed at its own End Using, before the
                ' connection is closed, so cleanup runs from the innermost object outward.
                Using cm As New SqlCommand(strSQL, cn)
                    ' CommandTimeout is in seconds. If the server has not finished the insert
                    ' within 30 seconds, the call raises a SqlException, which the general Catch
                    ' wraps. A value of zero would mean waiting without limit.
                    cm.CommandTimeout = 30

                    ' Every block has this shape. Is Nothing on a Nullable(Of Double) is True when
                    ' it holds no value, and the parameter then gets DBNull.Value so the column
                    ' stores NULL. For example, dblEQSREF = Nothing writes NULL, while dblEQSREF =
                    ' 1234 writes 1234 as a float. SqlDbType is set on both branches, so the
                    ' server sees a float parameter even when its value is NULL.
                    If dblEQSREF Is Nothing Then
                        ' DBNull.Value is needed here rather than Nothing. SqlClient treats a
                        ' parameter whose Value is Nothing as not supplied, and the statement
                        ' would then fail with a missing-parameter error.
                        cm.Parameters.Add("@EQSREF", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        ' Assigning a Nullable(Of Double) that has a value boxes the underlying
                        ' Double, so the parameter holds a plain Double. SqlDbType.Float is the
                        ' 8-byte SQL float, so the value is written without rounding.
                        cm.Parameters.Add("@EQSREF", SqlDbType.Float).Value = dblEQSREF
                    End If

                    ' Parameters are matched to the SQL by name, not by the order of these Add
                    ' calls. The sequence here follows the column list only for readability, and
                    ' moving a block elsewhere changes nothing as long as each name is added once.
                    If dblPlant Is Nothing Then
                        cm.Parameters.Add("@Plant", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        ' Plant accepts any Double. The code does not check that it is a whole
                        ' number or that it falls in any range, so 3.5 would be stored as 3.5.
                        cm.Parameters.Add("@Plant", SqlDbType.Float).Value = dblPlant
                    End If

                    ' The kill date travels as a Double and is stored as float, not as a SQL date
                    ' type. Whatever numeric encoding the caller used is written unchanged, and no
                    ' conversion happens here.
                    If dblKilldate Is Nothing Then
                        cm.Parameters.Add("@Killdate", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@Killdate", SqlDbType.Float).Value = dblKilldate
                    End If

                    ' BodyNo, like the other identifying numbers, is not checked for duplicates
                    ' here. Whether a second row with the same values is accepted depends only on
                    ' the table's own constraints, and a rejection comes back wrapped by the
                    ' general Catch.
                    If dblBodyNo Is Nothing Then
                        cm.Parameters.Add("@BodyNo", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@BodyNo", SqlDbType.Float).Value = dblBodyNo
                    End If

                    If dblProducer Is Nothing Then
                        cm.Parameters.Add("@Producer", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@Producer", SqlDbType.Float).Value = dblProducer
                    End If

                    If dblStratCode Is Nothing Then
                        cm.Parameters.Add("@StratCode", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@StratCode", SqlDbType.Float).Value = dblStratCode
                    End If

                    ' This is the first text argument. For a String, Is Nothing is a reference
                    ' test, so only a Nothing reference becomes NULL. A zero-length string is a
                    ' real value and is stored as zero-length text, so callers that want NULL for
                    ' blank input must pass Nothing.
                    If strBoningGroup Is Nothing Then
                        cm.Parameters.Add("@BoningGroup", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        ' No Size is set on NVarChar parameters, so SqlClient takes the size from
                        ' the string's length. A string longer than the column allows is not
                        ' shortened here. Under the server's default settings the insert is then
                        ' rejected with a truncation error, which arrives through the general
                        ' Catch.
                        cm.Parameters.Add("@BoningGroup", SqlDbType.NVarChar).Value = strBoningGroup
                    End If

                    ' DaysAge is a float, so fractional values such as 2.5 are kept exactly as
                    ' passed.
                    If dblDaysAge Is Nothing Then
                        cm.Parameters.Add("@DaysAge", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@DaysAge", SqlDbType.Float).Value = dblDaysAge
                    End If

                    ' NVarChar is a Unicode type, so characters outside ASCII in the grader text
                    ' are stored without being mapped to a code page.
                    If strGrader Is Nothing Then
                        cm.Parameters.Add("@Grader", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@Grader", SqlDbType.NVarChar).Value = strGrader
                    End If

                    ' GradeDate, like Killdate, is a Double written to a float column. The two are
                    ' bound independently, and no ordering between them is checked.
                    If dblGradeDate Is Nothing Then
                        cm.Parameters.Add("@GradeDate", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@GradeDate", SqlDbType.Float).Value = dblGradeDate
                    End If

                    ' The left and right scan times are separate arguments. Either can be NULL
                    ' while the other has a value, and no relation between them is enforced here.
                    If dblLeftSideScanTime Is Nothing Then
                        cm.Parameters.Add("@LeftSideScanTime", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@LeftSideScanTime", SqlDbType.Float).Value = dblLeftSideScanTime
                    End If

                    If dblRightSideScanTime Is Nothing Then
                        cm.Parameters.Add("@RightSideScanTime", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RightSideScanTime", SqlDbType.Float).Value = dblRightSideScanTime
                    End If

                    ' Hang, HGP and Sex are short text fields bound as NVarChar. No check limits
                    ' them to particular codes, and any text the caller supplies is stored.
                    If strHang Is Nothing Then
                        cm.Parameters.Add("@Hang", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@Hang", SqlDbType.NVarChar).Value = strHang
                    End If

                    If strHGP Is Nothing Then
                        cm.Parameters.Add("@HGP", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@HGP", SqlDbType.NVarChar).Value = strHGP
                    End If

                    If strSex Is Nothing Then
                        cm.Parameters.Add("@Sex", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@Sex", SqlDbType.NVarChar).Value = strSex
                    End If

                    ' SQL float has no NaN or infinity. A Double holding such a value makes the
                    ' insert fail, and that failure surfaces as the wrapped ApplicationException
                    ' rather than as a stored row.
                    If dblDent Is Nothing Then
                        cm.Parameters.Add("@Dent", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@Dent", SqlDbType.Float).Value = dblDent
                    End If

                    ' LeftSideHSCW, RightSideHSCW and HSCW all come from the caller. HSCW is not
                    ' computed from the two sides here, so passing 150.2 and 149.8 with dblHSCW =
                    ' Nothing stores NULL in HSCW, not 300.
                    If dblLeftSideHSCW Is Nothing Then
                        cm.Parameters.Add("@LeftSideHSCW", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@LeftSideHSCW", SqlDbType.Float).Value = dblLeftSideHSCW
                    End If

                    If dblRightSideHSCW Is Nothing Then
                        cm.Parameters.Add("@RightSideHSCW", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RightSideHSCW", SqlDbType.Float).Value = dblRightSideHSCW
                    End If

                    If dblHSCW Is Nothing Then
                        cm.Parameters.Add("@HSCW", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@HSCW", SqlDbType.Float).Value = dblHSCW
                    End If

                    ' Brand is numeric while Dest, next, is text. Each argument's declared type
                    ' fixes its SqlDbType, so changing a column's type means changing both the
                    ' argument declaration and its block.
                    If dblBrand Is Nothing Then
                        cm.Parameters.Add("@Brand", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@Brand", SqlDbType.Float).Value = dblBrand
                    End If

                    If strDest Is Nothing Then
                        cm.Parameters.Add("@Dest", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@Dest", SqlDbType.NVarChar).Value = strDest
                    End If

                    ' VersionNo is stored exactly as passed. This method reads no existing row, so
                    ' it neither increments nor compares versions.
                    If dblVersionNo Is Nothing Then
                        cm.Parameters.Add("@VersionNo", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@VersionNo", SqlDbType.Float).Value = dblVersionNo
                    End If

                    ' From P8 through GradeCode, numeric and text fields are interleaved. Each
                    ' block tests only its own argument, so a NULL in one never affects its
                    ' neighbours.
                    If dblP8 Is Nothing Then
                        cm.Parameters.Add("@P8", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@P8", SqlDbType.Float).Value = dblP8
                    End If

                    ' Lot is a float. If a caller holds it as an Integer such as 42, the widening
                    ' to Double happens at the call site, and 42 is stored.
                    If dblLot Is Nothing Then
                        cm.Parameters.Add("@Lot", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@Lot", SqlDbType.Float).Value = dblLot
                    End If

                    ' Because the value is bound as a parameter, quote characters or SQL keywords
                    ' inside a string such as strTBC are stored literally and never change the
                    ' statement.
                    If strTBC Is Nothing Then
                        cm.Parameters.Add("@TBC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TBC", SqlDbType.NVarChar).Value = strTBC
                    End If

                    ' HumpCold, OSSCold and RFTCold are bound as float, whereas HumpHot, OSSHot
                    ' and RFTHot near the end are String arguments bound as NVarChar. Neither kind
                    ' is converted here, so callers pass the cold values as numbers and the hot
                    ' values as text.
                    If dblHumpCold Is Nothing Then
                        cm.Parameters.Add("@HumpCold", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@HumpCold", SqlDbType.Float).Value = dblHumpCold
                    End If

                    If dblEMA Is Nothing Then
                        cm.Parameters.Add("@EMA", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@EMA", SqlDbType.Float).Value = dblEMA
                    End If

                    If dblOSSCold Is Nothing Then
                        cm.Parameters.Add("@OSSCold", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@OSSCold", SqlDbType.Float).Value = dblOSSCold
                    End If

                    ' AUSMB and MSAMB are two separate float arguments. Neither is derived from
                    ' the other in this method.
                    If dblAUSMB Is Nothing Then
                        cm.Parameters.Add("@AUSMB", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@AUSMB", SqlDbType.Float).Value = dblAUSMB
                    End If

                    If dblMSAMB Is Nothing Then
                        cm.Parameters.Add("@MSAMB", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@MSAMB", SqlDbType.Float).Value = dblMSAMB
                    End If

                    ' MC is bound as NVarChar even though FC beside it is float. A numeric-looking
                    ' string such as "5" passed as strMC is stored as the text "5", not as the
                    ' number.
                    If strMC Is Nothing Then
                        cm.Parameters.Add("@MC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@MC", SqlDbType.NVarChar).Value = strMC
                    End If

                    If dblFC Is Nothing Then
                        cm.Parameters.Add("@FC", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@FC", SqlDbType.Float).Value = dblFC
                    End If

                    If dblRFTCold Is Nothing Then
                        cm.Parameters.Add("@RFTCold", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RFTCold", SqlDbType.Float).Value = dblRFTCold
                    End If

                    ' PH travels as a Double. A decimal such as 5.65 may have no exact binary
                    ' form, and the float column keeps exactly the binary value that arrived, with
                    ' no further rounding.
                    If dblPH Is Nothing Then
                        cm.Parameters.Add("@PH", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@PH", SqlDbType.Float).Value = dblPH
                    End If

                    If dblLoinTEMP Is Nothing Then
                        cm.Parameters.Add("@LoinTEMP", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@LoinTEMP", SqlDbType.Float).Value = dblLoinTEMP
                    End If

                    If strMFV Is Nothing Then
                        cm.Parameters.Add("@MFV", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@MFV", SqlDbType.NVarChar).Value = strMFV
                    End If

                    If strRinse Is Nothing Then
                        cm.Parameters.Add("@Rinse", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@Rinse", SqlDbType.NVarChar).Value = strRinse
                    End If

                    ' Text values are not trimmed, so leading or trailing spaces in strSaleYard or
                    ' any other string argument are stored as part of the value.
                    If strSaleYard Is Nothing Then
                        cm.Parameters.Add("@SaleYard", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@SaleYard", SqlDbType.NVarChar).Value = strSaleYard
                    End If

                    If dblRIB Is Nothing Then
                        cm.Parameters.Add("@RIB", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RIB", SqlDbType.Float).Value = dblRIB
                    End If

                    ' GradeCode is the last numeric argument. Every parameter bound after it is
                    ' text bound as NVarChar.
                    If dblGradeCode Is Nothing Then
                        cm.Parameters.Add("@GradeCode", SqlDbType.Float).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@GradeCode", SqlDbType.Float).Value = dblGradeCode
                    End If

                    ' The GRL-suffixed columns start here. A new block can be made by copying one
                    ' and renaming every occurrence: the argument in both branches and the
                    ' parameter name in both branches. If the two branches named different
                    ' parameters, the SQL would lack one of them only on one path. Execution would
                    ' then fail only for null input, or only for non-null input.
                    If strSPN081GRL Is Nothing Then
                        cm.Parameters.Add("@SPN081GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@SPN081GRL", SqlDbType.NVarChar).Value = strSPN081GRL
                    End If

                    If strTDR062GRL Is Nothing Then
                        cm.Parameters.Add("@TDR062GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TDR062GRL", SqlDbType.NVarChar).Value = strTDR062GRL
                    End If

                    If strCUB045GRL Is Nothing Then
                        cm.Parameters.Add("@CUB045GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CUB045GRL", SqlDbType.NVarChar).Value = strCUB045GRL
                    End If

                    If strSTA045GRL Is Nothing Then
                        cm.Parameters.Add("@STA045GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@STA045GRL", SqlDbType.NVarChar).Value = strSTA045GRL
                    End If

                    If strSTP045GRL Is Nothing Then
                        cm.Parameters.Add("@STP045GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@STP045GRL", SqlDbType.NVarChar).Value = strSTP045GRL
                    End If

                    If strOYS036GRL Is Nothing Then
                        cm.Parameters.Add("@OYS036GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@OYS036GRL", SqlDbType.NVarChar).Value = strOYS036GRL
                    End If

                    If strBLD096GRL Is Nothing Then
                        cm.Parameters.Add("@BLD096GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@BLD096GRL", SqlDbType.NVarChar).Value = strBLD096GRL
                    End If

                    If strRMP131GRL Is Nothing Then
                        cm.Parameters.Add("@RMP131GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP131GRL", SqlDbType.NVarChar).Value = strRMP131GRL
                    End If

                    If strRMP231GRL Is Nothing Then
                        cm.Parameters.Add("@RMP231GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP231GRL", SqlDbType.NVarChar).Value = strRMP231GRL
                    End If

                    If strKNU066GRL Is Nothing Then
                        cm.Parameters.Add("@KNU066GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@KNU066GRL", SqlDbType.NVarChar).Value = strKNU066GRL
                    End If

                    If strKNU099GRL Is Nothing Then
                        cm.Parameters.Add("@KNU099GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@KNU099GRL", SqlDbType.NVarChar).Value = strKNU099GRL
                    End If

                    If strEYE075GRL Is Nothing Then
                        cm.Parameters.Add("@EYE075GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@EYE075GRL", SqlDbType.NVarChar).Value = strEYE075GRL
                    End If

                    If strTOP001GRL Is Nothing Then
                        cm.Parameters.Add("@TOP001GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TOP001GRL", SqlDbType.NVarChar).Value = strTOP001GRL
                    End If

                    If strTOP033GRL Is Nothing Then
                        cm.Parameters.Add("@TOP033GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TOP033GRL", SqlDbType.NVarChar).Value = strTOP033GRL
                    End If

                    If strTOP073GRL Is Nothing Then
                        cm.Parameters.Add("@TOP073GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TOP073GRL", SqlDbType.NVarChar).Value = strTOP073GRL
                    End If

                    ' The RST-suffixed columns start here. Like the GRL ones, they are written as
                    ' the given text and never parsed into numbers.
                    If strSPN081RST Is Nothing Then
                        cm.Parameters.Add("@SPN081RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@SPN081RST", SqlDbType.NVarChar).Value = strSPN081RST
                    End If

                    If strTDR062RST Is Nothing Then
                        cm.Parameters.Add("@TDR062RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TDR062RST", SqlDbType.NVarChar).Value = strTDR062RST
                    End If

                    If strCUB045RST Is Nothing Then
                        cm.Parameters.Add("@CUB045RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CUB045RST", SqlDbType.NVarChar).Value = strCUB045RST
                    End If

                    If strSTA045RST Is Nothing Then
                        cm.Parameters.Add("@STA045RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@STA045RST", SqlDbType.NVarChar).Value = strSTA045RST
                    End If

                    If strSTP045RST Is Nothing Then
                        cm.Parameters.Add("@STP045RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@STP045RST", SqlDbType.NVarChar).Value = strSTP045RST
                    End If

                    If strOYS036RST Is Nothing Then
                        cm.Parameters.Add("@OYS036RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@OYS036RST", SqlDbType.NVarChar).Value = strOYS036RST
                    End If

                    If strBLD096RST Is Nothing Then
                        cm.Parameters.Add("@BLD096RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@BLD096RST", SqlDbType.NVarChar).Value = strBLD096RST
                    End If

                    ' CTR085RST has a column here although there is no CTR085GRL argument. Each
                    ' suffix group lists its own set of columns, so the groups are not parallel,
                    ' and a prefix present in one group may be missing from another.
                    If strCTR085RST Is Nothing Then
                        cm.Parameters.Add("@CTR085RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CTR085RST", SqlDbType.NVarChar).Value = strCTR085RST
                    End If

                    If strRMP131RST Is Nothing Then
                        cm.Parameters.Add("@RMP131RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP131RST", SqlDbType.NVarChar).Value = strRMP131RST
                    End If

                    If strRMP231RST Is Nothing Then
                        cm.Parameters.Add("@RMP231RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP231RST", SqlDbType.NVarChar).Value = strRMP231RST
                    End If

                    If strKNU066RST Is Nothing Then
                        cm.Parameters.Add("@KNU066RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@KNU066RST", SqlDbType.NVarChar).Value = strKNU066RST
                    End If

                    If strKNU099RST Is Nothing Then
                        cm.Parameters.Add("@KNU099RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@KNU099RST", SqlDbType.NVarChar).Value = strKNU099RST
                    End If

                    If strOUT005RST Is Nothing Then
                        cm.Parameters.Add("@OUT005RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@OUT005RST", SqlDbType.NVarChar).Value = strOUT005RST
                    End If

                    If strEYE075RST Is Nothing Then
                        cm.Parameters.Add("@EYE075RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@EYE075RST", SqlDbType.NVarChar).Value = strEYE075RST
                    End If

                    If strTOP073RST Is Nothing Then
                        cm.Parameters.Add("@TOP073RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TOP073RST", SqlDbType.NVarChar).Value = strTOP073RST
                    End If

                    If strCHK078RST Is Nothing Then
                        cm.Parameters.Add("@CHK078RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK078RST", SqlDbType.NVarChar).Value = strCHK078RST
                    End If

                    ' The SFR-suffixed columns start here and run through INT037SFR, in the same
                    ' order as in the INSERT column list.
                    If strSPN081SFR Is Nothing Then
                        cm.Parameters.Add("@SPN081SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@SPN081SFR", SqlDbType.NVarChar).Value = strSPN081SFR
                    End If

                    If strTDR034SFR Is Nothing Then
                        cm.Parameters.Add("@TDR034SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TDR034SFR", SqlDbType.NVarChar).Value = strTDR034SFR
                    End If

                    If strTDR062SFR Is Nothing Then
                        cm.Parameters.Add("@TDR062SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TDR062SFR", SqlDbType.NVarChar).Value = strTDR062SFR
                    End If

                    If strCUB045SFR Is Nothing Then
                        cm.Parameters.Add("@CUB045SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CUB045SFR", SqlDbType.NVarChar).Value = strCUB045SFR
                    End If

                    If strSTA045SFR Is Nothing Then
                        cm.Parameters.Add("@STA045SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@STA045SFR", SqlDbType.NVarChar).Value = strSTA045SFR
                    End If

                    If strSTP045SFR Is Nothing Then
                        cm.Parameters.Add("@STP045SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@STP045SFR", SqlDbType.NVarChar).Value = strSTP045SFR
                    End If

                    If strOYS036SFR Is Nothing Then
                        cm.Parameters.Add("@OYS036SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@OYS036SFR", SqlDbType.NVarChar).Value = strOYS036SFR
                    End If

                    ' BLD095SFR sits next to BLD096SFR, and the two names differ by a single
                    ' digit. When editing near them, check the column, the placeholder and both
                    ' parameter names.
                    If strBLD095SFR Is Nothing Then
                        cm.Parameters.Add("@BLD095SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@BLD095SFR", SqlDbType.NVarChar).Value = strBLD095SFR
                    End If

                    If strBLD096SFR Is Nothing Then
                        cm.Parameters.Add("@BLD096SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@BLD096SFR", SqlDbType.NVarChar).Value = strBLD096SFR
                    End If

                    If strCTR085SFR Is Nothing Then
                        cm.Parameters.Add("@CTR085SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CTR085SFR", SqlDbType.NVarChar).Value = strCTR085SFR
                    End If

                    If strRMP131SFR Is Nothing Then
                        cm.Parameters.Add("@RMP131SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP131SFR", SqlDbType.NVarChar).Value = strRMP131SFR
                    End If

                    If strRMP231SFR Is Nothing Then
                        cm.Parameters.Add("@RMP231SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP231SFR", SqlDbType.NVarChar).Value = strRMP231SFR
                    End If

                    If strRMP005SFR Is Nothing Then
                        cm.Parameters.Add("@RMP005SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP005SFR", SqlDbType.NVarChar).Value = strRMP005SFR
                    End If

                    If strRMP032SFR Is Nothing Then
                        cm.Parameters.Add("@RMP032SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP032SFR", SqlDbType.NVarChar).Value = strRMP032SFR
                    End If

                    If strRMP087SFR Is Nothing Then
                        cm.Parameters.Add("@RMP087SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP087SFR", SqlDbType.NVarChar).Value = strRMP087SFR
                    End If

                    If strKNU066SFR Is Nothing Then
                        cm.Parameters.Add("@KNU066SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@KNU066SFR", SqlDbType.NVarChar).Value = strKNU066SFR
                    End If

                    If strKNU098SFR Is Nothing Then
                        cm.Parameters.Add("@KNU098SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@KNU098SFR", SqlDbType.NVarChar).Value = strKNU098SFR
                    End If

                    If strKNU099SFR Is Nothing Then
                        cm.Parameters.Add("@KNU099SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@KNU099SFR", SqlDbType.NVarChar).Value = strKNU099SFR
                    End If

                    If strKNU100SFR Is Nothing Then
                        cm.Parameters.Add("@KNU100SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@KNU100SFR", SqlDbType.NVarChar).Value = strKNU100SFR
                    End If

                    If strOUT005SFR Is Nothing Then
                        cm.Parameters.Add("@OUT005SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@OUT005SFR", SqlDbType.NVarChar).Value = strOUT005SFR
                    End If

                    If strOUT029SFR Is Nothing Then
                        cm.Parameters.Add("@OUT029SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@OUT029SFR", SqlDbType.NVarChar).Value = strOUT029SFR
                    End If

                    If strEYE075SFR Is Nothing Then
                        cm.Parameters.Add("@EYE075SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@EYE075SFR", SqlDbType.NVarChar).Value = strEYE075SFR
                    End If

                    If strTOP001SFR Is Nothing Then
                        cm.Parameters.Add("@TOP001SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TOP001SFR", SqlDbType.NVarChar).Value = strTOP001SFR
                    End If

                    If strTOP033SFR Is Nothing Then
                        cm.Parameters.Add("@TOP033SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TOP033SFR", SqlDbType.NVarChar).Value = strTOP033SFR
                    End If

                    If strTOP073SFR Is Nothing Then
                        cm.Parameters.Add("@TOP073SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TOP073SFR", SqlDbType.NVarChar).Value = strTOP073SFR
                    End If

                    If strCHK068SFR Is Nothing Then
                        cm.Parameters.Add("@CHK068SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK068SFR", SqlDbType.NVarChar).Value = strCHK068SFR
                    End If

                    If strCHK074SFR Is Nothing Then
                        cm.Parameters.Add("@CHK074SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK074SFR", SqlDbType.NVarChar).Value = strCHK074SFR
                    End If

                    If strCHK078SFR Is Nothing Then
                        cm.Parameters.Add("@CHK078SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK078SFR", SqlDbType.NVarChar).Value = strCHK078SFR
                    End If

                    If strCHK081SFR Is Nothing Then
                        cm.Parameters.Add("@CHK081SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK081SFR", SqlDbType.NVarChar).Value = strCHK081SFR
                    End If

                    If strCHK082SFR Is Nothing Then
                        cm.Parameters.Add("@CHK082SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK082SFR", SqlDbType.NVarChar).Value = strCHK082SFR
                    End If

                    If strTFL051SFR Is Nothing Then
                        cm.Parameters.Add("@TFL051SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TFL051SFR", SqlDbType.NVarChar).Value = strTFL051SFR
                    End If

                    If strTFL052SFR Is Nothing Then
                        cm.Parameters.Add("@TFL052SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TFL052SFR", SqlDbType.NVarChar).Value = strTFL052SFR
                    End If

                    If strTFL064SFR Is Nothing Then
                        cm.Parameters.Add("@TFL064SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TFL064SFR", SqlDbType.NVarChar).Value = strTFL064SFR
                    End If

                    ' RIB041SFR is a separate text parameter and column, distinct from the numeric
                    ' RIB value bound earlier, despite the shared letters.
                    If strRIB041SFR Is Nothing Then
                        cm.Parameters.Add("@RIB041SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RIB041SFR", SqlDbType.NVarChar).Value = strRIB041SFR
                    End If

                    If strBRI056SFR Is Nothing Then
                        cm.Parameters.Add("@BRI056SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@BRI056SFR", SqlDbType.NVarChar).Value = strBRI056SFR
                    End If

                    If strBRI057SFR Is Nothing Then
                        cm.Parameters.Add("@BRI057SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@BRI057SFR", SqlDbType.NVarChar).Value = strBRI057SFR
                    End If

                    If strINT037SFR Is Nothing Then
                        cm.Parameters.Add("@INT037SFR", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@INT037SFR", SqlDbType.NVarChar).Value = strINT037SFR
                    End If

                    ' The TSL-suffixed columns start here. TDR062TSL is not in this run. It is
                    ' added further down among the later columns, matching its later position in
                    ' the SQL lists.
                    If strSPN081TSL Is Nothing Then
                        cm.Parameters.Add("@SPN081TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@SPN081TSL", SqlDbType.NVarChar).Value = strSPN081TSL
                    End If

                    If strCUB045TSL Is Nothing Then
                        cm.Parameters.Add("@CUB045TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CUB045TSL", SqlDbType.NVarChar).Value = strCUB045TSL
                    End If

                    If strSTA045TSL Is Nothing Then
                        cm.Parameters.Add("@STA045TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@STA045TSL", SqlDbType.NVarChar).Value = strSTA045TSL
                    End If

                    If strSTP045TSL Is Nothing Then
                        cm.Parameters.Add("@STP045TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@STP045TSL", SqlDbType.NVarChar).Value = strSTP045TSL
                    End If

                    If strOYS036TSL Is Nothing Then
                        cm.Parameters.Add("@OYS036TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@OYS036TSL", SqlDbType.NVarChar).Value = strOYS036TSL
                    End If

                    If strBLD096TSL Is Nothing Then
                        cm.Parameters.Add("@BLD096TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@BLD096TSL", SqlDbType.NVarChar).Value = strBLD096TSL
                    End If

                    If strCTR085TSL Is Nothing Then
                        cm.Parameters.Add("@CTR085TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CTR085TSL", SqlDbType.NVarChar).Value = strCTR085TSL
                    End If

                    If strRMP131TSL Is Nothing Then
                        cm.Parameters.Add("@RMP131TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP131TSL", SqlDbType.NVarChar).Value = strRMP131TSL
                    End If

                    If strRMP231TSL Is Nothing Then
                        cm.Parameters.Add("@RMP231TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP231TSL", SqlDbType.NVarChar).Value = strRMP231TSL
                    End If

                    If strRMP005TSL Is Nothing Then
                        cm.Parameters.Add("@RMP005TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP005TSL", SqlDbType.NVarChar).Value = strRMP005TSL
                    End If

                    If strKNU066TSL Is Nothing Then
                        cm.Parameters.Add("@KNU066TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@KNU066TSL", SqlDbType.NVarChar).Value = strKNU066TSL
                    End If

                    If strKNU098TSL Is Nothing Then
                        cm.Parameters.Add("@KNU098TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@KNU098TSL", SqlDbType.NVarChar).Value = strKNU098TSL
                    End If

                    If strKNU099TSL Is Nothing Then
                        cm.Parameters.Add("@KNU099TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@KNU099TSL", SqlDbType.NVarChar).Value = strKNU099TSL
                    End If

                    If strKNU100TSL Is Nothing Then
                        cm.Parameters.Add("@KNU100TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@KNU100TSL", SqlDbType.NVarChar).Value = strKNU100TSL
                    End If

                    If strOUT005TSL Is Nothing Then
                        cm.Parameters.Add("@OUT005TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@OUT005TSL", SqlDbType.NVarChar).Value = strOUT005TSL
                    End If

                    If strOUT029TSL Is Nothing Then
                        cm.Parameters.Add("@OUT029TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@OUT029TSL", SqlDbType.NVarChar).Value = strOUT029TSL
                    End If

                    If strEYE075TSL Is Nothing Then
                        cm.Parameters.Add("@EYE075TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@EYE075TSL", SqlDbType.NVarChar).Value = strEYE075TSL
                    End If

                    If strTOP001TSL Is Nothing Then
                        cm.Parameters.Add("@TOP001TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TOP001TSL", SqlDbType.NVarChar).Value = strTOP001TSL
                    End If

                    If strTOP033TSL Is Nothing Then
                        cm.Parameters.Add("@TOP033TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TOP033TSL", SqlDbType.NVarChar).Value = strTOP033TSL
                    End If

                    If strTOP073TSL Is Nothing Then
                        cm.Parameters.Add("@TOP073TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TOP073TSL", SqlDbType.NVarChar).Value = strTOP073TSL
                    End If

                    If strCHK068TSL Is Nothing Then
                        cm.Parameters.Add("@CHK068TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK068TSL", SqlDbType.NVarChar).Value = strCHK068TSL
                    End If

                    If strCHK074TSL Is Nothing Then
                        cm.Parameters.Add("@CHK074TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK074TSL", SqlDbType.NVarChar).Value = strCHK074TSL
                    End If

                    If strCHK078TSL Is Nothing Then
                        cm.Parameters.Add("@CHK078TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK078TSL", SqlDbType.NVarChar).Value = strCHK078TSL
                    End If

                    If strBRI056TSL Is Nothing Then
                        cm.Parameters.Add("@BRI056TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@BRI056TSL", SqlDbType.NVarChar).Value = strBRI056TSL
                    End If

                    If strBRI057TSL Is Nothing Then
                        cm.Parameters.Add("@BRI057TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@BRI057TSL", SqlDbType.NVarChar).Value = strBRI057TSL
                    End If

                    ' The SC-suffixed columns start here. RMP131SC, RMP087SC, CHK068SC, CHK074SC,
                    ' CHK081SC and TFL052SC are not in this run and are bound lower down, in step
                    ' with the SQL.
                    If strBLD096SC Is Nothing Then
                        cm.Parameters.Add("@BLD096SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@BLD096SC", SqlDbType.NVarChar).Value = strBLD096SC
                    End If

                    If strCTR085SC Is Nothing Then
                        cm.Parameters.Add("@CTR085SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CTR085SC", SqlDbType.NVarChar).Value = strCTR085SC
                    End If

                    If strKNU066SC Is Nothing Then
                        cm.Parameters.Add("@KNU066SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@KNU066SC", SqlDbType.NVarChar).Value = strKNU066SC
                    End If

                    If strKNU098SC Is Nothing Then
                        cm.Parameters.Add("@KNU098SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@KNU098SC", SqlDbType.NVarChar).Value = strKNU098SC
                    End If

                    If strKNU099SC Is Nothing Then
                        cm.Parameters.Add("@KNU099SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@KNU099SC", SqlDbType.NVarChar).Value = strKNU099SC
                    End If

                    If strKNU100SC Is Nothing Then
                        cm.Parameters.Add("@KNU100SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@KNU100SC", SqlDbType.NVarChar).Value = strKNU100SC
                    End If

                    If strOUT005SC Is Nothing Then
                        cm.Parameters.Add("@OUT005SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@OUT005SC", SqlDbType.NVarChar).Value = strOUT005SC
                    End If

                    If strOUT029SC Is Nothing Then
                        cm.Parameters.Add("@OUT029SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@OUT029SC", SqlDbType.NVarChar).Value = strOUT029SC
                    End If

                    If strEYE075SC Is Nothing Then
                        cm.Parameters.Add("@EYE075SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@EYE075SC", SqlDbType.NVarChar).Value = strEYE075SC
                    End If

                    If strTOP001SC Is Nothing Then
                        cm.Parameters.Add("@TOP001SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TOP001SC", SqlDbType.NVarChar).Value = strTOP001SC
                    End If

                    If strTOP033SC Is Nothing Then
                        cm.Parameters.Add("@TOP033SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TOP033SC", SqlDbType.NVarChar).Value = strTOP033SC
                    End If

                    If strTOP073SC Is Nothing Then
                        cm.Parameters.Add("@TOP073SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TOP073SC", SqlDbType.NVarChar).Value = strTOP073SC
                    End If

                    If strCHK078SC Is Nothing Then
                        cm.Parameters.Add("@CHK078SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK078SC", SqlDbType.NVarChar).Value = strCHK078SC
                    End If

                    If strTFL051SC Is Nothing Then
                        cm.Parameters.Add("@TFL051SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TFL051SC", SqlDbType.NVarChar).Value = strTFL051SC
                    End If

                    If strTFL064SC Is Nothing Then
                        cm.Parameters.Add("@TFL064SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TFL064SC", SqlDbType.NVarChar).Value = strTFL064SC
                    End If

                    If strBRI056SC Is Nothing Then
                        cm.Parameters.Add("@BRI056SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@BRI056SC", SqlDbType.NVarChar).Value = strBRI056SC
                    End If

                    If strBRI057SC Is Nothing Then
                        cm.Parameters.Add("@BRI057SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@BRI057SC", SqlDbType.NVarChar).Value = strBRI057SC
                    End If

                    ' FQshinSC and HQshinSC do not follow the letters-and-digits naming of their
                    ' neighbours. Their parameter names must still match the placeholders
                    ' character for character.
                    If strFQshinSC Is Nothing Then
                        cm.Parameters.Add("@FQshinSC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@FQshinSC", SqlDbType.NVarChar).Value = strFQshinSC
                    End If

                    If strHQshinSC Is Nothing Then
                        cm.Parameters.Add("@HQshinSC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@HQshinSC", SqlDbType.NVarChar).Value = strHQshinSC
                    End If

                    ' The CN-suffixed columns start here. They are bound as text like the groups
                    ' before them.
                    If strOUT005CN Is Nothing Then
                        cm.Parameters.Add("@OUT005CN", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@OUT005CN", SqlDbType.NVarChar).Value = strOUT005CN
                    End If

                    If strEYE075CN Is Nothing Then
                        cm.Parameters.Add("@EYE075CN", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@EYE075CN", SqlDbType.NVarChar).Value = strEYE075CN
                    End If

                    If strBRI056CN Is Nothing Then
                        cm.Parameters.Add("@BRI056CN", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@BRI056CN", SqlDbType.NVarChar).Value = strBRI056CN
                    End If

                    ' From here the blocks follow a second run of columns appended after the CN
                    ' ones in both the column list and the VALUES list. It holds more GRL, RST,
                    ' TSL and SC columns, then NLIS and the remaining single fields, then
                    ' OUT005GRL and RMP005RST. Keeping these blocks in the same order as the SQL
                    ' makes the two easy to compare, although binding does not depend on it.
                    If strTDR034GRL Is Nothing Then
                        cm.Parameters.Add("@TDR034GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TDR034GRL", SqlDbType.NVarChar).Value = strTDR034GRL
                    End If

                    If strTDR063GRL Is Nothing Then
                        cm.Parameters.Add("@TDR063GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TDR063GRL", SqlDbType.NVarChar).Value = strTDR063GRL
                    End If

                    If strRMP005GRL Is Nothing Then
                        cm.Parameters.Add("@RMP005GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP005GRL", SqlDbType.NVarChar).Value = strRMP005GRL
                    End If

                    If strCHK074GRL Is Nothing Then
                        cm.Parameters.Add("@CHK074GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK074GRL", SqlDbType.NVarChar).Value = strCHK074GRL
                    End If

                    If strCHK078GRL Is Nothing Then
                        cm.Parameters.Add("@CHK078GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK078GRL", SqlDbType.NVarChar).Value = strCHK078GRL
                    End If

                    If strRMP087RST Is Nothing Then
                        cm.Parameters.Add("@RMP087RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP087RST", SqlDbType.NVarChar).Value = strRMP087RST
                    End If

                    If strCHK074RST Is Nothing Then
                        cm.Parameters.Add("@CHK074RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK074RST", SqlDbType.NVarChar).Value = strCHK074RST
                    End If

                    If strTDR062TSL Is Nothing Then
                        cm.Parameters.Add("@TDR062TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TDR062TSL", SqlDbType.NVarChar).Value = strTDR062TSL
                    End If

                    If strRMP032TSL Is Nothing Then
                        cm.Parameters.Add("@RMP032TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP032TSL", SqlDbType.NVarChar).Value = strRMP032TSL
                    End If

                    If strRMP087TSL Is Nothing Then
                        cm.Parameters.Add("@RMP087TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP087TSL", SqlDbType.NVarChar).Value = strRMP087TSL
                    End If

                    If strCHK081TSL Is Nothing Then
                        cm.Parameters.Add("@CHK081TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK081TSL", SqlDbType.NVarChar).Value = strCHK081TSL
                    End If

                    If strCHK082TSL Is Nothing Then
                        cm.Parameters.Add("@CHK082TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK082TSL", SqlDbType.NVarChar).Value = strCHK082TSL
                    End If

                    If strTFL052TSL Is Nothing Then
                        cm.Parameters.Add("@TFL052TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TFL052TSL", SqlDbType.NVarChar).Value = strTFL052TSL
                    End If

                    If strTFL064TSL Is Nothing Then
                        cm.Parameters.Add("@TFL064TSL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TFL064TSL", SqlDbType.NVarChar).Value = strTFL064TSL
                    End If

                    ' RMP131SC belongs to the later run, unlike the SC blocks higher up. Its
                    ' position in the column list and here must stay in step if the lists are
                    ' reorganised.
                    If strRMP131SC Is Nothing Then
                        cm.Parameters.Add("@RMP131SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP131SC", SqlDbType.NVarChar).Value = strRMP131SC
                    End If

                    If strRMP087SC Is Nothing Then
                        cm.Parameters.Add("@RMP087SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP087SC", SqlDbType.NVarChar).Value = strRMP087SC
                    End If

                    If strCHK068SC Is Nothing Then
                        cm.Parameters.Add("@CHK068SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK068SC", SqlDbType.NVarChar).Value = strCHK068SC
                    End If

                    If strCHK074SC Is Nothing Then
                        cm.Parameters.Add("@CHK074SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK074SC", SqlDbType.NVarChar).Value = strCHK074SC
                    End If

                    If strCHK081SC Is Nothing Then
                        cm.Parameters.Add("@CHK081SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@CHK081SC", SqlDbType.NVarChar).Value = strCHK081SC
                    End If

                    If strTFL052SC Is Nothing Then
                        cm.Parameters.Add("@TFL052SC", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@TFL052SC", SqlDbType.NVarChar).Value = strTFL052SC
                    End If

                    ' NLIS is a String argument bound as NVarChar. The text is stored as given,
                    ' with no format or length check in this method.
                    If strNLIS Is Nothing Then
                        cm.Parameters.Add("@NLIS", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@NLIS", SqlDbType.NVarChar).Value = strNLIS
                    End If

                    ' Yield is bound as text, not float. A numeric yield must be turned into a
                    ' string by the caller before it reaches this method.
                    If strYield Is Nothing Then
                        cm.Parameters.Add("@Yield", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@Yield", SqlDbType.NVarChar).Value = strYield
                    End If

                    ' GradeMethod is plain data here. The method branches on no argument value, so
                    ' every row is written with the same statement whatever its contents.
                    If strGradeMethod Is Nothing Then
                        cm.Parameters.Add("@GradeMethod", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@GradeMethod", SqlDbType.NVarChar).Value = strGradeMethod
                    End If

                    ' strHumpHot is sent as text even when it holds digits. For example, "12" is
                    ' sent as two characters rather than the number 12.
                    If strHumpHot Is Nothing Then
                        cm.Parameters.Add("@HumpHot", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@HumpHot", SqlDbType.NVarChar).Value = strHumpHot
                    End If

                    If strOSSHot Is Nothing Then
                        cm.Parameters.Add("@OSSHot", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@OSSHot", SqlDbType.NVarChar).Value = strOSSHot
                    End If

                    If strRFTHot Is Nothing Then
                        cm.Parameters.Add("@RFTHot", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RFTHot", SqlDbType.NVarChar).Value = strRFTHot
                    End If

                    ' OUT005GRL and RMP005RST are the last column and placeholder pairs in the
                    ' SQL, placed after RFTHot rather than with their suffix groups. New columns
                    ' can be appended the same way: at the end of both SQL lists, with a matching
                    ' block here.
                    If strOUT005GRL Is Nothing Then
                        cm.Parameters.Add("@OUT005GRL", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@OUT005GRL", SqlDbType.NVarChar).Value = strOUT005GRL
                    End If

                    If strRMP005RST Is Nothing Then
                        cm.Parameters.Add("@RMP005RST", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cm.Parameters.Add("@RMP005RST", SqlDbType.NVarChar).Value = strRMP005RST
                    End If

                    ' ExecuteNonQuery sends the statement with every bound parameter and returns
                    ' the affected-row count, which is discarded. No transaction is open on cn, so
                    ' a normal return means the row is committed. A single INSERT is atomic, so a
                    ' failure leaves no partial row behind.
                    cm.ExecuteNonQuery()
                End Using

                ' Close runs only when execution succeeded. If an exception is thrown, control
                ' leaves the block and End Using's Dispose closes the connection instead.
                cn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is caught first so that a bare Throw re-raises it unchanged
            ' rather than letting the general handler below wrap it. The order of the Catch
            ' clauses matters, because VB uses the first one that matches.
            Throw
        Catch ex As System.Exception
            ' Every other exception is wrapped in an ApplicationException, for example a
            ' SqlException from a timeout, a lost connection or a rejected value. The new message
            ' names this method and table and appends the original message. The original exception
            ' is kept as InnerException with its stack trace, so callers that need details such as
            ' a SQL error number must read them from there.
            Throw New System.ApplicationException("clsDbMSAMasterTestFile.Insert: Error inserting record to table ""MSAMasterTestFile"": " & ex.Message, ex)
        End Try
    End Sub


End Class
