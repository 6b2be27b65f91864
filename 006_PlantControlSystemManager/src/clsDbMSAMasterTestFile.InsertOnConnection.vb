' Writes one row into the MSAMasterTestFile table of a SQL Server database, using a SqlConnection
' that the caller has already opened. The single Shared method builds a fixed parameterized
' INSERT, binds its arguments to named parameters and runs the statement with ExecuteNonQuery.
' Numeric arguments arrive as Double? and are sent as SQL float, text arguments are sent as
' NVarChar, and an absent value becomes a database NULL. The class holds no state between calls,
' so the only required order is that the caller opens the connection before the call and closes it
' afterwards. Any failure other than a thread abort reaches the caller as an ApplicationException
' that wraps the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region " Insert "
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                            ByVal dblEQSREF As Double?, _
                            ByVal dblPlant As Double?, _
                            ByVal dblKilldate As Double?, _
                            ByVal dblBodyNo As Double?, _
                            ByVal dblProducer As Double?, _
                            ByVal dblStratCode As Double?, _
                            ByVal strBoningGroup As String, _
                            ByVal dblDaysAge As Double?, _
                            ByVal strGrader As String, _
                            ByVal dblGradeDate As Double?, _
                            ByVal dblLeftSideScanTime As Double?, _
                            ByVal dblRightSideScanTime As Double?, _
                            ByVal strHang As String, _
                            ByVal strHGP As String, _
                            ByVal strSex As String, _
                            ByVal dblDent As Double?, _
                            ByVal dblLeftSideHSCW As Double?, _
                            ByVal dblRightSideHSCW As Double?, _
                            ByVal dblHSCW As Double?, _
                            ByVal dblBrand As Double?, _
                            ByVal strDest As String, _
                            ByVal dblVersionNo As Double?, _
                            ByVal dblP8 As Double?, _
                            ByVal dblLot As Double?, _
                            ByVal strTBC As String, _
                            ByVal dblHumpCold As Double?, _
                            ByVal dblEMA As Double?, _
                            ByVal dblOSSCold As Double?, _
                            ByVal dblAUSMB As Double?, _
                            ByVal dblMSAMB As Double?, _
                            ByVal strMC As String, _
                            ByVal dblFC As Double?, _
                            ByVal dblRFTCold As Double?, _
                            ByVal dblPH As Double?, _
                            ByVal dblLoinTEMP As Double?, _
                            ByVal strMFV As String, _
                            ByVal strRinse As String, _
                            ByVal strSaleYard As String, _
                            ByVal dblRIB As Double?, _
                            ByVal dblGradeCode As Double?, _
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
                            ByVal strRMP005RST As String)

        ' The Try covers building the SQL, creating the command, adding parameters and executing.
        ' An error at any of these steps, such as a closed connection, a timeout or a constraint
        ' violation, reaches one of the two Catch blocks below. The Catch blocks decide whether
        ' the error is passed on unchanged or wrapped.
        Try
            ' The SQL text is built from constant pieces only, so it is the same on every call.
            ' Only the parameter values change from row to row.
            Dim strSQL As String
            ' SQL Server pairs the column list with the VALUES list by position, so the nth
            ' bracketed column receives the nth placeholder. Both lists follow the order of the
            ' method's argument list. To add a field, add the column name and its placeholder at
            ' the same position in both lists, add a matching argument and add one Parameters.Add
            ' block. The brackets keep each column name literal even if it clashes with a reserved
            ' word. Values travel only as parameters, so an apostrophe inside a string argument is
            ' stored as text and never changes the statement.
            strSQL = "INSERT INTO [MSAMasterTestFile] ([EQSREF], [Plant], " & _
                    "[Killdate], [BodyNo], [Producer], [StratCode], " & _
                    "[BoningGroup], [DaysAge], [Grader], [GradeDate], " & _
                    "[LeftSideScanTime], [RightSideScanTime], [Hang], " & _
                    "[HGP], [Sex], [Dent], [LeftSideHSCW], " & _
                    "[RightSideHSCW], [HSCW], [Brand], [Dest], " & _
                    "[VersionNo], [P8], [Lot], [TBC], " & _
                    "[HumpCold], [EMA], [OSSCold], [AUSMB], " & _
                    "[MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], " & _
                    "[MFV], [Rinse], [SaleYard], [RIB], [GradeCode], " & _
                    "[SPN081GRL], " & _
                    "[TDR062GRL], [CUB045GRL], [STA045GRL], " & _
                    "[STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], " & _
                    "[RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], " & _
                    "[TOP001GRL], [TOP033GRL], [TOP073GRL], " & _
                    "[SPN081RST], [TDR062RST], [CUB045RST], " & _
                    "[STA045RST], [STP045RST], [OYS036RST], " & _
                    "[BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], " & _
                    "[KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], " & _
                    "[TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], " & _
                    "[TDR062SFR], " & _
                    "[CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], " & _
                    "[BLD095SFR], [BLD096SFR], [CTR085SFR], " & _
                    "[RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], " & _
                    "[RMP087SFR], [KNU066SFR], [KNU098SFR], " & _
                    "[KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], " & _
                    "[EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], " & _
                    "[CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], " & _
                    "[CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], " & _
                    "[RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], " & _
                    "[SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], " & _
                    "[OYS036TSL], [BLD096TSL], [CTR085TSL], " & _
                    "[RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], " & _
                    "[KNU098TSL], [KNU099TSL], [KNU100TSL], " & _
                    "[OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], " & _
                    "[TOP033TSL], [TOP073TSL], [CHK068TSL], " & _
                    "[CHK074TSL], [CHK078TSL], [BRI056TSL], " & _
                    "[BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], " & _
                    "[KNU098SC], [KNU099SC], [KNU100SC], " & _
                    "[OUT005SC], [OUT029SC], [EYE075SC], " & _
                    "[TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], " & _
                    "[TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], " & _
                    "[FQshinSC], [HQshinSC], [OUT005CN], " & _
                    "[EYE075CN], [BRI056CN], [TDR034GRL], " & _
                    "[TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], " & _
                    "[RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], " & _
                    "[RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], " & _
                    "[TFL064TSL], [RMP131SC], [RMP087SC], " & _
                    "[CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], " & _
                    "[NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], " & _
                    "[RFTHot], [OUT005GRL], " & _
                    "[RMP005RST]) VALUES (@EQSREF, @Plant, @Killdate, " & _
                    "@BodyNo, @Producer, @StratCode, @BoningGroup, " & _
                    "@DaysAge, @Grader, @GradeDate, @LeftSideScanTime, " & _
                    "@RightSideScanTime, @Hang, @HGP, @Sex, @Dent, " & _
                    "@LeftSideHSCW, @RightSideHSCW, @HSCW, @Brand, @Dest, " & _
                    "@VersionNo, @P8, @Lot, @TBC, @HumpCold, @EMA, " & _
                    "@OSSCold, @AUSMB, @MSAMB, @MC, @FC, @RFTCold, " & _
                    "@PH, @LoinTEMP, @MFV, @Rinse, @SaleYard, @RIB, " & _
                    "@GradeCode, @SPN081GRL, @TDR062GRL, " & _
                    "@CUB045GRL, @STA045GRL, @STP045GRL, @OYS036GRL, " & _
                    "@BLD096GRL, @RMP131GRL, @RMP231GRL, @KNU066GRL, " & _
                    "@KNU099GRL, @EYE075GRL, @TOP001GRL, @TOP033GRL, " & _
                    "@TOP073GRL, @SPN081RST, @TDR062RST, @CUB045RST, " & _
                    "@STA045RST, @STP045RST, @OYS036RST, @BLD096RST, " & _
                    "@CTR085RST, @RMP131RST, @RMP231RST, @KNU066RST, " & _
                    "@KNU099RST, @OUT005RST, @EYE075RST, @TOP073RST, " & _
                    "@CHK078RST, @SPN081SFR, @TDR034SFR, @TDR062SFR, " & _
                    "@CUB045SFR, @STA045SFR, @STP045SFR, @OYS036SFR, " & _
                    "@BLD095SFR, @BLD096SFR, @CTR085SFR, @RMP131SFR, " & _
                    "@RMP231SFR, @RMP005SFR, @RMP032SFR, @RMP087SFR, " & _
                    "@KNU066SFR, @KNU098SFR, @KNU099SFR, " & _
                    "@KNU100SFR, @OUT005SFR, @OUT029SFR, @EYE075SFR, " & _
                    "@TOP001SFR, @TOP033SFR, @TOP073SFR, @CHK068SFR, " & _
                    "@CHK074SFR, @CHK078SFR, @CHK081SFR, @CHK082SFR, " & _
                    "@TFL051SFR, @TFL052SFR, @TFL064SFR, @RIB041SFR, " & _
                    "@BRI056SFR, @BRI057SFR, @INT037SFR, @SPN081TSL, " & _
                    "@CUB045TSL, @STA045TSL, @STP045TSL, @OYS036TSL, " & _
                    "@BLD096TSL, @CTR085TSL, @RMP131TSL, @RMP231TSL, " & _
                    "@RMP005TSL, @KNU066TSL, @KNU098TSL, @KNU099TSL, " & _
                    "@KNU100TSL, @OUT005TSL, @OUT029TSL, @EYE075TSL, " & _
                    "@TOP001TSL, @TOP033TSL, @TOP073TSL, @CHK068TSL, " & _
                    "@CHK074TSL, @CHK078TSL, @BRI056TSL, @BRI057TSL, " & _
                    "@BLD096SC, @CTR085SC, @KNU066SC, @KNU098SC, " & _
                    "@KNU099SC, @KNU100SC, @OUT005SC, @OUT029SC, " & _
                    "@EYE075SC, @TOP001SC, @TOP033SC, @TOP073SC, " & _
                    "@CHK078SC, @TFL051SC, @TFL064SC, @BRI056SC, " & _
                    "@BRI057SC, @FQshinSC, @HQshinSC, @OUT005CN, " & _
                    "@EYE075CN, @BRI056CN, @TDR034GRL, @TDR063GRL, " & _
                    "@RMP005GRL, @CHK074GRL, @CHK078GRL, @RMP087RST, " & _
                    "@CHK074RST, @TDR062TSL, @RMP032TSL, @RMP087TSL, " & _
                    "@CHK081TSL, @CHK082TSL, @TFL052TSL, @TFL064TSL, " & _
                    "@RMP131SC, @RMP087SC, @CHK068SC, @CHK074SC, " & _
                    "@CHK081SC, @TFL052SC, @NLIS, @Yield, @GradeMethod, " & _
                    "@HumpHot, @OSSHot, @RFTHot, @OUT005GRL, @RMP005RST)"

            ' The Using block disposes the command when the block exits, even after an exception,
            ' but leaves scConnection open for the caller. The connection must already be open, or
            ' ExecuteNonQuery throws InvalidOperationException, which is then wrapped below. The
            ' command's Transaction property is never set. If the caller has started a local
            ' SqlTransaction on this connection, SqlClient therefore refuses to execute. Without
            ' MARS, the call also fails while a SqlDataReader is still open on the same
            ' connection.
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add parameters
                If Not dblEQSREF.HasValue Then
                    ' Absent values are sent as DBNull.Value rather than left as Nothing. A
                    ' parameter whose Value is Nothing is not sent at all, and SQL Server then
                    ' fails the statement with an error that the query expects a parameter that
                    ' was not supplied. Mapping HasValue = False to DBNull.Value writes an
                    ' explicit NULL instead. Because the column is named in the INSERT list, any
                    ' default defined on the column is not applied in its place. A NOT NULL column
                    ' that receives this NULL makes the insert fail, and the error comes back
                    ' wrapped.
                    scCommand.Parameters.Add("@EQSREF", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    ' Assigning a Double? that has a value stores the boxed Double in Value, so
                    ' SqlClient sees a plain number. SQL Server float cannot hold NaN or
                    ' infinities, so passing Double.NaN or Double.PositiveInfinity here makes the
                    ' insert fail rather than store a special marker.
                    scCommand.Parameters.Add("@EQSREF", _
                      SqlDbType.Float).Value = dblEQSREF
                End If
                ' SqlDbType.Float is SQL Server's 8-byte float, the same width as a .NET Double.
                ' The number is therefore not narrowed on the way to the column.
                If Not dblPlant.HasValue Then
                    scCommand.Parameters.Add("@Plant", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Plant", _
                      SqlDbType.Float).Value = dblPlant
                End If
                ' No date handling happens here. Whatever numeric form the caller puts in
                ' dblKilldate is written unchanged to the float column, so any conversion to or
                ' from a calendar date is the job of the code on either side of this table.
                If Not dblKilldate.HasValue Then
                    scCommand.Parameters.Add("@Killdate", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Killdate", _
                      SqlDbType.Float).Value = dblKilldate
                End If
                ' Zero and absence are different cases. dblBodyNo = 0 is stored as 0, while a
                ' Double? with no value is stored as NULL. Callers that use 0 to mean "unknown"
                ' will see 0 in the table, not NULL.
                If Not dblBodyNo.HasValue Then
                    scCommand.Parameters.Add("@BodyNo", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BodyNo", _
                      SqlDbType.Float).Value = dblBodyNo
                End If
                ' SqlClient matches parameters to placeholders by name, not by the order of Add
                ' calls. Reordering these blocks changes nothing, but each name must match its
                ' placeholder exactly. Adding the same name twice makes the server report that the
                ' variable is already declared.
                If Not dblProducer.HasValue Then
                    scCommand.Parameters.Add("@Producer", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Producer", _
                      SqlDbType.Float).Value = dblProducer
                End If
                ' Each block looks only at its own argument. No rule here ties one field to
                ' another, so any mix of present and absent values is accepted and written as
                ' given.
                If Not dblStratCode.HasValue Then
                    scCommand.Parameters.Add("@StratCode", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StratCode", _
                      SqlDbType.Float).Value = dblStratCode
                End If
                ' For strings, only Nothing becomes NULL. An empty string "" is not Nothing, so it
                ' is stored as an empty string. A caller that wants NULL in BoningGroup must pass
                ' Nothing, not "". Leading and trailing spaces are kept as well, because nothing
                ' trims the text.
                If strBoningGroup Is Nothing Then
                    scCommand.Parameters.Add("@BoningGroup", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    ' No size is given to NVarChar, so SqlClient infers the parameter length from
                    ' the string itself: "AB" is sent as length 2, and very long text is sent as
                    ' nvarchar(max). If the text is longer than the column allows, SQL Server with
                    ' default settings rejects the insert with a truncation error rather than
                    ' cutting the text.
                    scCommand.Parameters.Add("@BoningGroup", _
                     SqlDbType.NVarChar).Value = strBoningGroup
                End If
                ' Numeric and text fields are mixed freely in the argument list. The type of each
                ' parameter is fixed by its own block, not by its position, so moving a field
                ' between the Float and NVarChar groups means changing only that block and its
                ' argument type.
                If Not dblDaysAge.HasValue Then
                    scCommand.Parameters.Add("@DaysAge", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@DaysAge", _
                      SqlDbType.Float).Value = dblDaysAge
                End If
                ' Grader is sent as Unicode text. Names with accented letters or an apostrophe
                ' reach the column exactly as written, provided the column type itself can hold
                ' them.
                If strGrader Is Nothing Then
                    scCommand.Parameters.Add("@Grader", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Grader", _
                     SqlDbType.NVarChar).Value = strGrader
                End If
                ' Like Killdate, this value is written to a float column exactly as received.
                ' Comparing or ordering rows by it follows numeric order of whatever encoding the
                ' caller chose.
                If Not dblGradeDate.HasValue Then
                    scCommand.Parameters.Add("@GradeDate", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@GradeDate", _
                      SqlDbType.Float).Value = dblGradeDate
                End If
                ' The left and right scan values are checked separately. A row may carry a left
                ' value with a NULL right value, or the reverse, and nothing here rejects that.
                If Not dblLeftSideScanTime.HasValue Then
                    scCommand.Parameters.Add("@LeftSideScanTime", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LeftSideScanTime", _
                      SqlDbType.Float).Value = dblLeftSideScanTime
                End If
                ' With dblLeftSideScanTime = 5 and dblRightSideScanTime = Nothing, the row gets 5
                ' in LeftSideScanTime and NULL in RightSideScanTime.
                If Not dblRightSideScanTime.HasValue Then
                    scCommand.Parameters.Add("@RightSideScanTime", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RightSideScanTime", _
                      SqlDbType.Float).Value = dblRightSideScanTime
                End If
                ' Hang, HGP and Sex are free text here. No list of allowed values is checked
                ' before sending. A value the table rejects through a constraint fails at
                ' ExecuteNonQuery and comes back as the wrapped exception.
                If strHang Is Nothing Then
                    scCommand.Parameters.Add("@Hang", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Hang", _
                     SqlDbType.NVarChar).Value = strHang
                End If
                If strHGP Is Nothing Then
                    scCommand.Parameters.Add("@HGP", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@HGP", _
                     SqlDbType.NVarChar).Value = strHGP
                End If
                ' Case is kept as given: "m" and "M" are sent as different strings. Whether they
                ' compare equal later depends on the column's collation, not on this code.
                If strSex Is Nothing Then
                    scCommand.Parameters.Add("@Sex", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Sex", _
                     SqlDbType.NVarChar).Value = strSex
                End If
                If Not dblDent.HasValue Then
                    scCommand.Parameters.Add("@Dent", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Dent", _
                      SqlDbType.Float).Value = dblDent
                End If
                ' The two side weights and the total are independent inputs. Nothing adds the
                ' sides together or checks them against the total.
                If Not dblLeftSideHSCW.HasValue Then
                    scCommand.Parameters.Add("@LeftSideHSCW", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LeftSideHSCW", _
                      SqlDbType.Float).Value = dblLeftSideHSCW
                End If
                ' Example: left 150.5, right 149.5 and dblHSCW = Nothing store 150.5, 149.5 and
                ' NULL. The total is not filled in from the sides.
                If Not dblRightSideHSCW.HasValue Then
                    scCommand.Parameters.Add("@RightSideHSCW", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RightSideHSCW", _
                      SqlDbType.Float).Value = dblRightSideHSCW
                End If
                ' Because dblHSCW is taken as passed, a total that differs from the sum of the
                ' sides, for example 310 against 150.5 + 149.5 = 300, is stored as it is.
                If Not dblHSCW.HasValue Then
                    scCommand.Parameters.Add("@HSCW", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@HSCW", _
                      SqlDbType.Float).Value = dblHSCW
                End If
                ' Whole-number values such as a brand code of 12 are stored as the float 12.
                ' Integers up to 2^53 (9,007,199,254,740,992) are held exactly, and larger ones
                ' can lose their last digits.
                If Not dblBrand.HasValue Then
                    scCommand.Parameters.Add("@Brand", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Brand", _
                      SqlDbType.Float).Value = dblBrand
                End If
                If strDest Is Nothing Then
                    scCommand.Parameters.Add("@Dest", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Dest", _
                     SqlDbType.NVarChar).Value = strDest
                End If
                ' VersionNo is stored as a float like the other numeric fields. A value such as
                ' 1.10 is stored as the number 1.1, so any trailing zeros a caller meant to keep
                ' are lost.
                If Not dblVersionNo.HasValue Then
                    scCommand.Parameters.Add("@VersionNo", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@VersionNo", _
                      SqlDbType.Float).Value = dblVersionNo
                End If
                ' Negative values pass straight through. There is no range check on any numeric
                ' field here, so -3 for P8 is sent as -3 and only a table constraint could refuse
                ' it.
                If Not dblP8.HasValue Then
                    scCommand.Parameters.Add("@P8", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@P8", _
                      SqlDbType.Float).Value = dblP8
                End If
                ' Lot follows the same zero-versus-NULL rule: a Lot of 0 is a stored number, while
                ' an empty Double? is NULL.
                If Not dblLot.HasValue Then
                    scCommand.Parameters.Add("@Lot", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Lot", _
                      SqlDbType.Float).Value = dblLot
                End If
                ' TBC is sent as text, so a value such as "007" keeps its leading zeros. A float
                ' column would store it as 7.
                If strTBC Is Nothing Then
                    scCommand.Parameters.Add("@TBC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TBC", _
                     SqlDbType.NVarChar).Value = strTBC
                End If
                ' HumpCold is numeric (Float) here, while HumpHot further down is text (NVarChar).
                ' The cold value must be parsed by the caller, and the hot value is stored as the
                ' caller's string.
                If Not dblHumpCold.HasValue Then
                    scCommand.Parameters.Add("@HumpCold", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@HumpCold", _
                      SqlDbType.Float).Value = dblHumpCold
                End If
                ' The decimal value is not rounded here. 78.25 is sent as the nearest double to
                ' 78.25, and any rounding for display belongs to readers of the table.
                If Not dblEMA.HasValue Then
                    scCommand.Parameters.Add("@EMA", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EMA", _
                      SqlDbType.Float).Value = dblEMA
                End If
                ' OSSCold, like HumpCold and RFTCold, is a Float while its Hot counterpart is
                ' NVarChar. Code that reads the table back must expect different types for the two
                ' readings.
                If Not dblOSSCold.HasValue Then
                    scCommand.Parameters.Add("@OSSCold", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OSSCold", _
                      SqlDbType.Float).Value = dblOSSCold
                End If
                ' AUSMB and MSAMB are bound as separate floats with no link between them. Either,
                ' both or neither may be NULL in the stored row.
                If Not dblAUSMB.HasValue Then
                    scCommand.Parameters.Add("@AUSMB", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@AUSMB", _
                      SqlDbType.Float).Value = dblAUSMB
                End If
                If Not dblMSAMB.HasValue Then
                    scCommand.Parameters.Add("@MSAMB", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@MSAMB", _
                      SqlDbType.Float).Value = dblMSAMB
                End If
                ' MC is text while FC, just below, is numeric. A caller that already holds MC as a
                ' number must format it into a string before calling, and that format is what the
                ' table stores.
                If strMC Is Nothing Then
                    scCommand.Parameters.Add("@MC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@MC", _
                     SqlDbType.NVarChar).Value = strMC
                End If
                If Not dblFC.HasValue Then
                    scCommand.Parameters.Add("@FC", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FC", _
                      SqlDbType.Float).Value = dblFC
                End If
                ' A Double? of 0.0 and one of -0.0 both have a value. Each is sent as a number,
                ' not as NULL.
                If Not dblRFTCold.HasValue Then
                    scCommand.Parameters.Add("@RFTCold", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RFTCold", _
                      SqlDbType.Float).Value = dblRFTCold
                End If
                ' pH values such as 5.6 have no exact binary form. The stored float is the nearest
                ' double, so an equality test against 5.6 in SQL may depend on how the other side
                ' was produced.
                If Not dblPH.HasValue Then
                    scCommand.Parameters.Add("@PH", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PH", _
                      SqlDbType.Float).Value = dblPH
                End If
                ' Temperatures below zero are valid doubles and are sent unchanged. Nothing here
                ' restricts the sign or the range.
                If Not dblLoinTEMP.HasValue Then
                    scCommand.Parameters.Add("@LoinTEMP", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LoinTEMP", _
                      SqlDbType.Float).Value = dblLoinTEMP
                End If
                ' The next three text fields follow the same rule as the other strings: Nothing
                ' becomes NULL, and any other string, including "", is stored as given.
                If strMFV Is Nothing Then
                    scCommand.Parameters.Add("@MFV", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@MFV", _
                     SqlDbType.NVarChar).Value = strMFV
                End If
                If strRinse Is Nothing Then
                    scCommand.Parameters.Add("@Rinse", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Rinse", _
                     SqlDbType.NVarChar).Value = strRinse
                End If
                ' SaleYard text is sent without trimming, so "X " and "X" arrive as different
                ' values in the column.
                If strSaleYard Is Nothing Then
                    scCommand.Parameters.Add("@SaleYard", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@SaleYard", _
                     SqlDbType.NVarChar).Value = strSaleYard
                End If
                ' RIB is numeric, while RIB041SFR further down is text. A shared prefix in two
                ' names does not mean a shared type.
                If Not dblRIB.HasValue Then
                    scCommand.Parameters.Add("@RIB", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RIB", _
                      SqlDbType.Float).Value = dblRIB
                End If
                ' GradeCode is a float, so a code such as 3 is stored as 3 with no leading zeros.
                ' Any code that needs its zeros kept has to travel as text in one of the string
                ' fields.
                If Not dblGradeCode.HasValue Then
                    scCommand.Parameters.Add("@GradeCode", _
                      SqlDbType.Float).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@GradeCode", _
                      SqlDbType.Float).Value = dblGradeCode
                End If
                ' From here on, the coded fields ending in GRL, RST, SFR, TSL, SC and CN are all
                ' bound as NVarChar. For each one, Nothing is stored as NULL and any other string
                ' is stored unchanged.
                If strSPN081GRL Is Nothing Then
                    scCommand.Parameters.Add("@SPN081GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@SPN081GRL", _
                     SqlDbType.NVarChar).Value = strSPN081GRL
                End If
                ' The code fields are handled one by one with no loop. Renaming a column means
                ' changing its entry in both SQL lists and the name string in its own two Add
                ' calls.
                If strTDR062GRL Is Nothing Then
                    scCommand.Parameters.Add("@TDR062GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TDR062GRL", _
                     SqlDbType.NVarChar).Value = strTDR062GRL
                End If
                If strCUB045GRL Is Nothing Then
                    scCommand.Parameters.Add("@CUB045GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CUB045GRL", _
                     SqlDbType.NVarChar).Value = strCUB045GRL
                End If
                If strSTA045GRL Is Nothing Then
                    scCommand.Parameters.Add("@STA045GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@STA045GRL", _
                     SqlDbType.NVarChar).Value = strSTA045GRL
                End If
                If strSTP045GRL Is Nothing Then
                    scCommand.Parameters.Add("@STP045GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@STP045GRL", _
                     SqlDbType.NVarChar).Value = strSTP045GRL
                End If
                If strOYS036GRL Is Nothing Then
                    scCommand.Parameters.Add("@OYS036GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OYS036GRL", _
                     SqlDbType.NVarChar).Value = strOYS036GRL
                End If
                If strBLD096GRL Is Nothing Then
                    scCommand.Parameters.Add("@BLD096GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BLD096GRL", _
                     SqlDbType.NVarChar).Value = strBLD096GRL
                End If
                If strRMP131GRL Is Nothing Then
                    scCommand.Parameters.Add("@RMP131GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP131GRL", _
                     SqlDbType.NVarChar).Value = strRMP131GRL
                End If
                If strRMP231GRL Is Nothing Then
                    scCommand.Parameters.Add("@RMP231GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP231GRL", _
                     SqlDbType.NVarChar).Value = strRMP231GRL
                End If
                If strKNU066GRL Is Nothing Then
                    scCommand.Parameters.Add("@KNU066GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@KNU066GRL", _
                     SqlDbType.NVarChar).Value = strKNU066GRL
                End If
                If strKNU099GRL Is Nothing Then
                    scCommand.Parameters.Add("@KNU099GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@KNU099GRL", _
                     SqlDbType.NVarChar).Value = strKNU099GRL
                End If
                If strEYE075GRL Is Nothing Then
                    scCommand.Parameters.Add("@EYE075GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EYE075GRL", _
                     SqlDbType.NVarChar).Value = strEYE075GRL
                End If
                If strTOP001GRL Is Nothing Then
                    scCommand.Parameters.Add("@TOP001GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TOP001GRL", _
                     SqlDbType.NVarChar).Value = strTOP001GRL
                End If
                If strTOP033GRL Is Nothing Then
                    scCommand.Parameters.Add("@TOP033GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TOP033GRL", _
                     SqlDbType.NVarChar).Value = strTOP033GRL
                End If
                If strTOP073GRL Is Nothing Then
                    scCommand.Parameters.Add("@TOP073GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TOP073GRL", _
                     SqlDbType.NVarChar).Value = strTOP073GRL
                End If
                ' The RST run starts here. As with GRL, each block reads only its own argument, so
                ' an absent RST value never affects the GRL value with the same prefix.
                If strSPN081RST Is Nothing Then
                    scCommand.Parameters.Add("@SPN081RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@SPN081RST", _
                     SqlDbType.NVarChar).Value = strSPN081RST
                End If
                If strTDR062RST Is Nothing Then
                    scCommand.Parameters.Add("@TDR062RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TDR062RST", _
                     SqlDbType.NVarChar).Value = strTDR062RST
                End If
                If strCUB045RST Is Nothing Then
                    scCommand.Parameters.Add("@CUB045RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CUB045RST", _
                     SqlDbType.NVarChar).Value = strCUB045RST
                End If
                If strSTA045RST Is Nothing Then
                    scCommand.Parameters.Add("@STA045RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@STA045RST", _
                     SqlDbType.NVarChar).Value = strSTA045RST
                End If
                If strSTP045RST Is Nothing Then
                    scCommand.Parameters.Add("@STP045RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@STP045RST", _
                     SqlDbType.NVarChar).Value = strSTP045RST
                End If
                If strOYS036RST Is Nothing Then
                    scCommand.Parameters.Add("@OYS036RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OYS036RST", _
                     SqlDbType.NVarChar).Value = strOYS036RST
                End If
                If strBLD096RST Is Nothing Then
                    scCommand.Parameters.Add("@BLD096RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BLD096RST", _
                     SqlDbType.NVarChar).Value = strBLD096RST
                End If
                ' CTR085RST has no GRL counterpart earlier in the list. The prefixes in each
                ' suffix run differ, so no field can be assumed to exist in another run.
                If strCTR085RST Is Nothing Then
                    scCommand.Parameters.Add("@CTR085RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CTR085RST", _
                     SqlDbType.NVarChar).Value = strCTR085RST
                End If
                If strRMP131RST Is Nothing Then
                    scCommand.Parameters.Add("@RMP131RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP131RST", _
                     SqlDbType.NVarChar).Value = strRMP131RST
                End If
                If strRMP231RST Is Nothing Then
                    scCommand.Parameters.Add("@RMP231RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP231RST", _
                     SqlDbType.NVarChar).Value = strRMP231RST
                End If
                If strKNU066RST Is Nothing Then
                    scCommand.Parameters.Add("@KNU066RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@KNU066RST", _
                     SqlDbType.NVarChar).Value = strKNU066RST
                End If
                If strKNU099RST Is Nothing Then
                    scCommand.Parameters.Add("@KNU099RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@KNU099RST", _
                     SqlDbType.NVarChar).Value = strKNU099RST
                End If
                If strOUT005RST Is Nothing Then
                    scCommand.Parameters.Add("@OUT005RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OUT005RST", _
                     SqlDbType.NVarChar).Value = strOUT005RST
                End If
                If strEYE075RST Is Nothing Then
                    scCommand.Parameters.Add("@EYE075RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EYE075RST", _
                     SqlDbType.NVarChar).Value = strEYE075RST
                End If
                If strTOP073RST Is Nothing Then
                    scCommand.Parameters.Add("@TOP073RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TOP073RST", _
                     SqlDbType.NVarChar).Value = strTOP073RST
                End If
                If strCHK078RST Is Nothing Then
                    scCommand.Parameters.Add("@CHK078RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK078RST", _
                     SqlDbType.NVarChar).Value = strCHK078RST
                End If
                ' The SFR run is the longest group of text fields. Each is still an independent
                ' NVarChar parameter, and leaving all of them as Nothing simply stores NULL in
                ' each column.
                If strSPN081SFR Is Nothing Then
                    scCommand.Parameters.Add("@SPN081SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@SPN081SFR", _
                     SqlDbType.NVarChar).Value = strSPN081SFR
                End If
                If strTDR034SFR Is Nothing Then
                    scCommand.Parameters.Add("@TDR034SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TDR034SFR", _
                     SqlDbType.NVarChar).Value = strTDR034SFR
                End If
                If strTDR062SFR Is Nothing Then
                    scCommand.Parameters.Add("@TDR062SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TDR062SFR", _
                     SqlDbType.NVarChar).Value = strTDR062SFR
                End If
                If strCUB045SFR Is Nothing Then
                    scCommand.Parameters.Add("@CUB045SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CUB045SFR", _
                     SqlDbType.NVarChar).Value = strCUB045SFR
                End If
                If strSTA045SFR Is Nothing Then
                    scCommand.Parameters.Add("@STA045SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@STA045SFR", _
                     SqlDbType.NVarChar).Value = strSTA045SFR
                End If
                If strSTP045SFR Is Nothing Then
                    scCommand.Parameters.Add("@STP045SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@STP045SFR", _
                     SqlDbType.NVarChar).Value = strSTP045SFR
                End If
                If strOYS036SFR Is Nothing Then
                    scCommand.Parameters.Add("@OYS036SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OYS036SFR", _
                     SqlDbType.NVarChar).Value = strOYS036SFR
                End If
                ' BLD095SFR and BLD096SFR are different columns and different parameters. Mixing
                ' up their arguments would store each value under the other's column without any
                ' error.
                If strBLD095SFR Is Nothing Then
                    scCommand.Parameters.Add("@BLD095SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BLD095SFR", _
                     SqlDbType.NVarChar).Value = strBLD095SFR
                End If
                If strBLD096SFR Is Nothing Then
                    scCommand.Parameters.Add("@BLD096SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BLD096SFR", _
                     SqlDbType.NVarChar).Value = strBLD096SFR
                End If
                If strCTR085SFR Is Nothing Then
                    scCommand.Parameters.Add("@CTR085SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CTR085SFR", _
                     SqlDbType.NVarChar).Value = strCTR085SFR
                End If
                If strRMP131SFR Is Nothing Then
                    scCommand.Parameters.Add("@RMP131SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP131SFR", _
                     SqlDbType.NVarChar).Value = strRMP131SFR
                End If
                If strRMP231SFR Is Nothing Then
                    scCommand.Parameters.Add("@RMP231SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP231SFR", _
                     SqlDbType.NVarChar).Value = strRMP231SFR
                End If
                If strRMP005SFR Is Nothing Then
                    scCommand.Parameters.Add("@RMP005SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP005SFR", _
                     SqlDbType.NVarChar).Value = strRMP005SFR
                End If
                If strRMP032SFR Is Nothing Then
                    scCommand.Parameters.Add("@RMP032SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP032SFR", _
                     SqlDbType.NVarChar).Value = strRMP032SFR
                End If
                If strRMP087SFR Is Nothing Then
                    scCommand.Parameters.Add("@RMP087SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP087SFR", _
                     SqlDbType.NVarChar).Value = strRMP087SFR
                End If
                If strKNU066SFR Is Nothing Then
                    scCommand.Parameters.Add("@KNU066SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@KNU066SFR", _
                     SqlDbType.NVarChar).Value = strKNU066SFR
                End If
                If strKNU098SFR Is Nothing Then
                    scCommand.Parameters.Add("@KNU098SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@KNU098SFR", _
                     SqlDbType.NVarChar).Value = strKNU098SFR
                End If
                If strKNU099SFR Is Nothing Then
                    scCommand.Parameters.Add("@KNU099SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@KNU099SFR", _
                     SqlDbType.NVarChar).Value = strKNU099SFR
                End If
                If strKNU100SFR Is Nothing Then
                    scCommand.Parameters.Add("@KNU100SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@KNU100SFR", _
                     SqlDbType.NVarChar).Value = strKNU100SFR
                End If
                If strOUT005SFR Is Nothing Then
                    scCommand.Parameters.Add("@OUT005SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OUT005SFR", _
                     SqlDbType.NVarChar).Value = strOUT005SFR
                End If
                If strOUT029SFR Is Nothing Then
                    scCommand.Parameters.Add("@OUT029SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OUT029SFR", _
                     SqlDbType.NVarChar).Value = strOUT029SFR
                End If
                If strEYE075SFR Is Nothing Then
                    scCommand.Parameters.Add("@EYE075SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EYE075SFR", _
                     SqlDbType.NVarChar).Value = strEYE075SFR
                End If
                If strTOP001SFR Is Nothing Then
                    scCommand.Parameters.Add("@TOP001SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TOP001SFR", _
                     SqlDbType.NVarChar).Value = strTOP001SFR
                End If
                If strTOP033SFR Is Nothing Then
                    scCommand.Parameters.Add("@TOP033SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TOP033SFR", _
                     SqlDbType.NVarChar).Value = strTOP033SFR
                End If
                If strTOP073SFR Is Nothing Then
                    scCommand.Parameters.Add("@TOP073SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TOP073SFR", _
                     SqlDbType.NVarChar).Value = strTOP073SFR
                End If
                If strCHK068SFR Is Nothing Then
                    scCommand.Parameters.Add("@CHK068SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK068SFR", _
                     SqlDbType.NVarChar).Value = strCHK068SFR
                End If
                If strCHK074SFR Is Nothing Then
                    scCommand.Parameters.Add("@CHK074SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK074SFR", _
                     SqlDbType.NVarChar).Value = strCHK074SFR
                End If
                If strCHK078SFR Is Nothing Then
                    scCommand.Parameters.Add("@CHK078SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK078SFR", _
                     SqlDbType.NVarChar).Value = strCHK078SFR
                End If
                If strCHK081SFR Is Nothing Then
                    scCommand.Parameters.Add("@CHK081SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK081SFR", _
                     SqlDbType.NVarChar).Value = strCHK081SFR
                End If
                If strCHK082SFR Is Nothing Then
                    scCommand.Parameters.Add("@CHK082SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK082SFR", _
                     SqlDbType.NVarChar).Value = strCHK082SFR
                End If
                If strTFL051SFR Is Nothing Then
                    scCommand.Parameters.Add("@TFL051SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TFL051SFR", _
                     SqlDbType.NVarChar).Value = strTFL051SFR
                End If
                If strTFL052SFR Is Nothing Then
                    scCommand.Parameters.Add("@TFL052SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TFL052SFR", _
                     SqlDbType.NVarChar).Value = strTFL052SFR
                End If
                If strTFL064SFR Is Nothing Then
                    scCommand.Parameters.Add("@TFL064SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TFL064SFR", _
                     SqlDbType.NVarChar).Value = strTFL064SFR
                End If
                ' RIB041SFR, BRI056SFR, BRI057SFR and INT037SFR end this part of the SFR run in
                ' both SQL lists. The TSL run follows in the same order there.
                If strRIB041SFR Is Nothing Then
                    scCommand.Parameters.Add("@RIB041SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RIB041SFR", _
                     SqlDbType.NVarChar).Value = strRIB041SFR
                End If
                If strBRI056SFR Is Nothing Then
                    scCommand.Parameters.Add("@BRI056SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BRI056SFR", _
                     SqlDbType.NVarChar).Value = strBRI056SFR
                End If
                If strBRI057SFR Is Nothing Then
                    scCommand.Parameters.Add("@BRI057SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BRI057SFR", _
                     SqlDbType.NVarChar).Value = strBRI057SFR
                End If
                If strINT037SFR Is Nothing Then
                    scCommand.Parameters.Add("@INT037SFR", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@INT037SFR", _
                     SqlDbType.NVarChar).Value = strINT037SFR
                End If
                ' TSL fields start here. TDR062TSL is not in this run but further down in a later
                ' run. Since parameters are matched by name, its later Add still binds to the
                ' right placeholder.
                If strSPN081TSL Is Nothing Then
                    scCommand.Parameters.Add("@SPN081TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@SPN081TSL", _
                     SqlDbType.NVarChar).Value = strSPN081TSL
                End If
                If strCUB045TSL Is Nothing Then
                    scCommand.Parameters.Add("@CUB045TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CUB045TSL", _
                     SqlDbType.NVarChar).Value = strCUB045TSL
                End If
                If strSTA045TSL Is Nothing Then
                    scCommand.Parameters.Add("@STA045TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@STA045TSL", _
                     SqlDbType.NVarChar).Value = strSTA045TSL
                End If
                If strSTP045TSL Is Nothing Then
                    scCommand.Parameters.Add("@STP045TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@STP045TSL", _
                     SqlDbType.NVarChar).Value = strSTP045TSL
                End If
                If strOYS036TSL Is Nothing Then
                    scCommand.Parameters.Add("@OYS036TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OYS036TSL", _
                     SqlDbType.NVarChar).Value = strOYS036TSL
                End If
                If strBLD096TSL Is Nothing Then
                    scCommand.Parameters.Add("@BLD096TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BLD096TSL", _
                     SqlDbType.NVarChar).Value = strBLD096TSL
                End If
                If strCTR085TSL Is Nothing Then
                    scCommand.Parameters.Add("@CTR085TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CTR085TSL", _
                     SqlDbType.NVarChar).Value = strCTR085TSL
                End If
                If strRMP131TSL Is Nothing Then
                    scCommand.Parameters.Add("@RMP131TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP131TSL", _
                     SqlDbType.NVarChar).Value = strRMP131TSL
                End If
                If strRMP231TSL Is Nothing Then
                    scCommand.Parameters.Add("@RMP231TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP231TSL", _
                     SqlDbType.NVarChar).Value = strRMP231TSL
                End If
                If strRMP005TSL Is Nothing Then
                    scCommand.Parameters.Add("@RMP005TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP005TSL", _
                     SqlDbType.NVarChar).Value = strRMP005TSL
                End If
                If strKNU066TSL Is Nothing Then
                    scCommand.Parameters.Add("@KNU066TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@KNU066TSL", _
                     SqlDbType.NVarChar).Value = strKNU066TSL
                End If
                If strKNU098TSL Is Nothing Then
                    scCommand.Parameters.Add("@KNU098TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@KNU098TSL", _
                     SqlDbType.NVarChar).Value = strKNU098TSL
                End If
                If strKNU099TSL Is Nothing Then
                    scCommand.Parameters.Add("@KNU099TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@KNU099TSL", _
                     SqlDbType.NVarChar).Value = strKNU099TSL
                End If
                If strKNU100TSL Is Nothing Then
                    scCommand.Parameters.Add("@KNU100TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@KNU100TSL", _
                     SqlDbType.NVarChar).Value = strKNU100TSL
                End If
                If strOUT005TSL Is Nothing Then
                    scCommand.Parameters.Add("@OUT005TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OUT005TSL", _
                     SqlDbType.NVarChar).Value = strOUT005TSL
                End If
                If strOUT029TSL Is Nothing Then
                    scCommand.Parameters.Add("@OUT029TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OUT029TSL", _
                     SqlDbType.NVarChar).Value = strOUT029TSL
                End If
                If strEYE075TSL Is Nothing Then
                    scCommand.Parameters.Add("@EYE075TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EYE075TSL", _
                     SqlDbType.NVarChar).Value = strEYE075TSL
                End If
                If strTOP001TSL Is Nothing Then
                    scCommand.Parameters.Add("@TOP001TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TOP001TSL", _
                     SqlDbType.NVarChar).Value = strTOP001TSL
                End If
                If strTOP033TSL Is Nothing Then
                    scCommand.Parameters.Add("@TOP033TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TOP033TSL", _
                     SqlDbType.NVarChar).Value = strTOP033TSL
                End If
                If strTOP073TSL Is Nothing Then
                    scCommand.Parameters.Add("@TOP073TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TOP073TSL", _
                     SqlDbType.NVarChar).Value = strTOP073TSL
                End If
                If strCHK068TSL Is Nothing Then
                    scCommand.Parameters.Add("@CHK068TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK068TSL", _
                     SqlDbType.NVarChar).Value = strCHK068TSL
                End If
                If strCHK074TSL Is Nothing Then
                    scCommand.Parameters.Add("@CHK074TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK074TSL", _
                     SqlDbType.NVarChar).Value = strCHK074TSL
                End If
                If strCHK078TSL Is Nothing Then
                    scCommand.Parameters.Add("@CHK078TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK078TSL", _
                     SqlDbType.NVarChar).Value = strCHK078TSL
                End If
                If strBRI056TSL Is Nothing Then
                    scCommand.Parameters.Add("@BRI056TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BRI056TSL", _
                     SqlDbType.NVarChar).Value = strBRI056TSL
                End If
                If strBRI057TSL Is Nothing Then
                    scCommand.Parameters.Add("@BRI057TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BRI057TSL", _
                     SqlDbType.NVarChar).Value = strBRI057TSL
                End If
                ' The SC run begins here. Its later entries, such as RMP131SC and CHK068SC, are
                ' added further down. Every SC value is text, whatever the data looks like.
                If strBLD096SC Is Nothing Then
                    scCommand.Parameters.Add("@BLD096SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BLD096SC", _
                     SqlDbType.NVarChar).Value = strBLD096SC
                End If
                If strCTR085SC Is Nothing Then
                    scCommand.Parameters.Add("@CTR085SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CTR085SC", _
                     SqlDbType.NVarChar).Value = strCTR085SC
                End If
                If strKNU066SC Is Nothing Then
                    scCommand.Parameters.Add("@KNU066SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@KNU066SC", _
                     SqlDbType.NVarChar).Value = strKNU066SC
                End If
                If strKNU098SC Is Nothing Then
                    scCommand.Parameters.Add("@KNU098SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@KNU098SC", _
                     SqlDbType.NVarChar).Value = strKNU098SC
                End If
                If strKNU099SC Is Nothing Then
                    scCommand.Parameters.Add("@KNU099SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@KNU099SC", _
                     SqlDbType.NVarChar).Value = strKNU099SC
                End If
                If strKNU100SC Is Nothing Then
                    scCommand.Parameters.Add("@KNU100SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@KNU100SC", _
                     SqlDbType.NVarChar).Value = strKNU100SC
                End If
                If strOUT005SC Is Nothing Then
                    scCommand.Parameters.Add("@OUT005SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OUT005SC", _
                     SqlDbType.NVarChar).Value = strOUT005SC
                End If
                If strOUT029SC Is Nothing Then
                    scCommand.Parameters.Add("@OUT029SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OUT029SC", _
                     SqlDbType.NVarChar).Value = strOUT029SC
                End If
                If strEYE075SC Is Nothing Then
                    scCommand.Parameters.Add("@EYE075SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EYE075SC", _
                     SqlDbType.NVarChar).Value = strEYE075SC
                End If
                If strTOP001SC Is Nothing Then
                    scCommand.Parameters.Add("@TOP001SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TOP001SC", _
                     SqlDbType.NVarChar).Value = strTOP001SC
                End If
                If strTOP033SC Is Nothing Then
                    scCommand.Parameters.Add("@TOP033SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TOP033SC", _
                     SqlDbType.NVarChar).Value = strTOP033SC
                End If
                If strTOP073SC Is Nothing Then
                    scCommand.Parameters.Add("@TOP073SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TOP073SC", _
                     SqlDbType.NVarChar).Value = strTOP073SC
                End If
                If strCHK078SC Is Nothing Then
                    scCommand.Parameters.Add("@CHK078SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK078SC", _
                     SqlDbType.NVarChar).Value = strCHK078SC
                End If
                If strTFL051SC Is Nothing Then
                    scCommand.Parameters.Add("@TFL051SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TFL051SC", _
                     SqlDbType.NVarChar).Value = strTFL051SC
                End If
                If strTFL064SC Is Nothing Then
                    scCommand.Parameters.Add("@TFL064SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TFL064SC", _
                     SqlDbType.NVarChar).Value = strTFL064SC
                End If
                If strBRI056SC Is Nothing Then
                    scCommand.Parameters.Add("@BRI056SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BRI056SC", _
                     SqlDbType.NVarChar).Value = strBRI056SC
                End If
                If strBRI057SC Is Nothing Then
                    scCommand.Parameters.Add("@BRI057SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BRI057SC", _
                     SqlDbType.NVarChar).Value = strBRI057SC
                End If
                ' FQshinSC and HQshinSC keep a mixed-case style unlike the three-letter codes
                ' around them. The Add name must match the SQL placeholder exactly, including this
                ' spelling.
                If strFQshinSC Is Nothing Then
                    scCommand.Parameters.Add("@FQshinSC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@FQshinSC", _
                     SqlDbType.NVarChar).Value = strFQshinSC
                End If
                If strHQshinSC Is Nothing Then
                    scCommand.Parameters.Add("@HQshinSC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@HQshinSC", _
                     SqlDbType.NVarChar).Value = strHQshinSC
                End If
                ' The three CN fields are sent as text like the code fields before them, with the
                ' usual rule that only Nothing becomes NULL.
                If strOUT005CN Is Nothing Then
                    scCommand.Parameters.Add("@OUT005CN", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OUT005CN", _
                     SqlDbType.NVarChar).Value = strOUT005CN
                End If
                If strEYE075CN Is Nothing Then
                    scCommand.Parameters.Add("@EYE075CN", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EYE075CN", _
                     SqlDbType.NVarChar).Value = strEYE075CN
                End If
                If strBRI056CN Is Nothing Then
                    scCommand.Parameters.Add("@BRI056CN", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BRI056CN", _
                     SqlDbType.NVarChar).Value = strBRI056CN
                End If
                ' A second GRL run starts here, at the same place near the end of both SQL lists
                ' as in the argument list. New columns can be added at the end in the same way, as
                ' long as the column list, the VALUES list, the arguments and the Add blocks all
                ' grow together.
                If strTDR034GRL Is Nothing Then
                    scCommand.Parameters.Add("@TDR034GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TDR034GRL", _
                     SqlDbType.NVarChar).Value = strTDR034GRL
                End If
                If strTDR063GRL Is Nothing Then
                    scCommand.Parameters.Add("@TDR063GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TDR063GRL", _
                     SqlDbType.NVarChar).Value = strTDR063GRL
                End If
                If strRMP005GRL Is Nothing Then
                    scCommand.Parameters.Add("@RMP005GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP005GRL", _
                     SqlDbType.NVarChar).Value = strRMP005GRL
                End If
                If strCHK074GRL Is Nothing Then
                    scCommand.Parameters.Add("@CHK074GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK074GRL", _
                     SqlDbType.NVarChar).Value = strCHK074GRL
                End If
                If strCHK078GRL Is Nothing Then
                    scCommand.Parameters.Add("@CHK078GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK078GRL", _
                     SqlDbType.NVarChar).Value = strCHK078GRL
                End If
                ' RMP087RST and CHK074RST belong to the later RST run and sit with that run in
                ' both SQL lists, apart from the first RST run.
                If strRMP087RST Is Nothing Then
                    scCommand.Parameters.Add("@RMP087RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP087RST", _
                     SqlDbType.NVarChar).Value = strRMP087RST
                End If
                If strCHK074RST Is Nothing Then
                    scCommand.Parameters.Add("@CHK074RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK074RST", _
                     SqlDbType.NVarChar).Value = strCHK074RST
                End If
                ' The later TSL run adds the fields the first TSL run lacks, such as TDR062TSL. A
                ' TSL prefix appears in only one of the two runs.
                If strTDR062TSL Is Nothing Then
                    scCommand.Parameters.Add("@TDR062TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TDR062TSL", _
                     SqlDbType.NVarChar).Value = strTDR062TSL
                End If
                If strRMP032TSL Is Nothing Then
                    scCommand.Parameters.Add("@RMP032TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP032TSL", _
                     SqlDbType.NVarChar).Value = strRMP032TSL
                End If
                If strRMP087TSL Is Nothing Then
                    scCommand.Parameters.Add("@RMP087TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP087TSL", _
                     SqlDbType.NVarChar).Value = strRMP087TSL
                End If
                If strCHK081TSL Is Nothing Then
                    scCommand.Parameters.Add("@CHK081TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK081TSL", _
                     SqlDbType.NVarChar).Value = strCHK081TSL
                End If
                If strCHK082TSL Is Nothing Then
                    scCommand.Parameters.Add("@CHK082TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK082TSL", _
                     SqlDbType.NVarChar).Value = strCHK082TSL
                End If
                If strTFL052TSL Is Nothing Then
                    scCommand.Parameters.Add("@TFL052TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TFL052TSL", _
                     SqlDbType.NVarChar).Value = strTFL052TSL
                End If
                If strTFL064TSL Is Nothing Then
                    scCommand.Parameters.Add("@TFL064TSL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TFL064TSL", _
                     SqlDbType.NVarChar).Value = strTFL064TSL
                End If
                ' The last SC run, RMP131SC to TFL052SC, adds SC fields the first run lacks. As
                ' before, their position among the Add calls does not matter, only their names.
                If strRMP131SC Is Nothing Then
                    scCommand.Parameters.Add("@RMP131SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP131SC", _
                     SqlDbType.NVarChar).Value = strRMP131SC
                End If
                If strRMP087SC Is Nothing Then
                    scCommand.Parameters.Add("@RMP087SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RMP087SC", _
                     SqlDbType.NVarChar).Value = strRMP087SC
                End If
                If strCHK068SC Is Nothing Then
                    scCommand.Parameters.Add("@CHK068SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK068SC", _
                     SqlDbType.NVarChar).Value = strCHK068SC
                End If
                If strCHK074SC Is Nothing Then
                    scCommand.Parameters.Add("@CHK074SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK074SC", _
                     SqlDbType.NVarChar).Value = strCHK074SC
                End If
                If strCHK081SC Is Nothing Then
                    scCommand.Parameters.Add("@CHK081SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@CHK081SC", _
                     SqlDbType.NVarChar).Value = strCHK081SC
                End If
                If strTFL052SC Is Nothing Then
                    scCommand.Parameters.Add("@TFL052SC", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TFL052SC", _
                     SqlDbType.NVarChar).Value = strTFL052SC
                End If
                ' NLIS is stored as text, so a long identifier keeps every digit and any leading
                ' zeros or letters. A Double would not hold these reliably.
                If strNLIS Is Nothing Then
                    scCommand.Parameters.Add("@NLIS", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@NLIS", _
                     SqlDbType.NVarChar).Value = strNLIS
                End If
                ' Yield is text here, even though it may hold a number. A caller passing "52.3"
                ' stores that exact string, and no numeric check is made.
                If strYield Is Nothing Then
                    scCommand.Parameters.Add("@Yield", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@Yield", _
                     SqlDbType.NVarChar).Value = strYield
                End If
                ' GradeMethod is free text with no check against a list. The stored value is
                ' whatever string the caller supplies.
                If strGradeMethod Is Nothing Then
                    scCommand.Parameters.Add("@GradeMethod", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@GradeMethod", _
                     SqlDbType.NVarChar).Value = strGradeMethod
                End If
                ' The hot readings (HumpHot, OSSHot, RFTHot) are text while their cold
                ' counterparts are floats. Callers can store a reading here that would not parse
                ' as a number, and the table keeps the string.
                If strHumpHot Is Nothing Then
                    scCommand.Parameters.Add("@HumpHot", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@HumpHot", _
                     SqlDbType.NVarChar).Value = strHumpHot
                End If
                If strOSSHot Is Nothing Then
                    scCommand.Parameters.Add("@OSSHot", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OSSHot", _
                     SqlDbType.NVarChar).Value = strOSSHot
                End If
                If strRFTHot Is Nothing Then
                    scCommand.Parameters.Add("@RFTHot", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@RFTHot", _
                     SqlDbType.NVarChar).Value = strRFTHot
                End If
                ' OUT005GRL and RMP005RST are last in the argument list, the column list and the
                ' VALUES list alike. If a placeholder had no Add call, the server would fail the
                ' statement because the parameter was not supplied.
                If strOUT005GRL Is Nothing Then
                    scCommand.Parameters.Add("@OUT005GRL", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@OUT005GRL", _
                     SqlDbType.NVarChar).Value = strOUT005GRL
                End If
                ' RMP005RST is the last placeholder in the VALUES list. After its block, the
                ' command text and its parameters are complete and the statement is sent.
                If strRMP005RST Is Nothing Then
                    scCommand.Parameters.Add("@RMP005RST", _
                     SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    ' ExecuteNonQuery then runs the INSERT on the caller's connection with the
                    ' 30-second limit set above. It returns the number of affected rows, and that
                    ' number is discarded. A timeout raises a SqlException, which is wrapped by
                    ' the general Catch.
                    scCommand.Parameters.Add("@RMP005RST", _
                     SqlDbType.NVarChar).Value = strRMP005RST
                End If

                ' Execute query
                scCommand.ExecuteNonQuery()

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' A ThreadAbortException is passed on unchanged rather than wrapped. VB tries Catch
            ' blocks in order, so this one must stay above the general Exception catch, which
            ' would otherwise take the abort and turn it into an ApplicationException.
            Throw

        Catch ex As Exception
            ' Wraps any other failure, keeping the original as InnerException so SqlException
            ' details such as the error number remain reachable. The doubled quotes give literal
            ' quote marks. If ex.Message is "Timeout expired.", the new message reads
            ' clsDbMSAMasterTestFile.Insert: Error inserting record to table "MSAMasterTestFile":
            ' Timeout expired. Callers that need the SqlException must look at InnerException, not
            ' at the caught type.
            Throw New ApplicationException("clsDbMSAMasterTestFile.Insert: " & _
        "Error inserting record to table ""MSAMasterTestFile"": " & _
        ex.Message, ex)
        End Try

    End Sub
#End Region

End Class
