Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Partial Friend NotInheritable Class clsDbMSAMasterTestFile


	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
		, ByVal dblEQSREF As Nullable(Of Double), ByVal dblPlant As Nullable(Of Double), ByVal dblKilldate As Nullable(Of Double) _
			, ByVal dblBodyNo As Nullable(Of Double), ByVal dblProducer As Nullable(Of Double), ByVal dblStratCode As Nullable(Of Double) _
			, ByVal strBoningGroup As String, ByVal dblDaysAge As Nullable(Of Double) _
			, ByVal strGrader As String, ByVal dblGradeDate As Nullable(Of Double), ByVal dblLeftSideScanTime As Nullable(Of Double) _
			, ByVal dblRightSideScanTime As Nullable(Of Double), ByVal strHang As String, ByVal strHGP As String _
			, ByVal strSex As String, ByVal dblDent As Nullable(Of Double), ByVal dblLeftSideHSCW As Nullable(Of Double) _
			, ByVal dblRightSideHSCW As Nullable(Of Double), ByVal dblHSCW As Nullable(Of Double), ByVal dblBrand As Nullable(Of Double) _
			, ByVal strDest As String, ByVal dblVersionNo As Nullable(Of Double), ByVal dblP8 As Nullable(Of Double) _
			, ByVal dblLot As Nullable(Of Double), ByVal strTBC As String, ByVal dblHumpCold As Nullable(Of Double), ByVal dblEMA As Nullable(Of Double) _
			, ByVal dblOSSCold As Nullable(Of Double), ByVal dblAUSMB As Nullable(Of Double), ByVal dblMSAMB As Nullable(Of Double) _
			, ByVal strMC As String, ByVal dblFC As Nullable(Of Double), ByVal dblRFTCold As Nullable(Of Double), ByVal dblPH As Nullable(Of Double) _
			, ByVal dblLoinTEMP As Nullable(Of Double), ByVal strMFV As String, ByVal strRinse As String, ByVal strSaleYard As String _
			, ByVal dblRIB As Nullable(Of Double), ByVal dblGradeCode As Nullable(Of Double), ByVal strSPN081GRL As String, ByVal strTDR062GRL As String _
			, ByVal strCUB045GRL As String, ByVal strSTA045GRL As String, ByVal strSTP045GRL As String, ByVal strOYS036GRL As String _
			, ByVal strBLD096GRL As String, ByVal strRMP131GRL As String, ByVal strRMP231GRL As String, ByVal strKNU066GRL As String _
			, ByVal strKNU099GRL As String, ByVal strEYE075GRL As String, ByVal strTOP001GRL As String, ByVal strTOP033GRL As String _
			, ByVal strTOP073GRL As String, ByVal strSPN081RST As String, ByVal strTDR062RST As String, ByVal strCUB045RST As String _
			, ByVal strSTA045RST As String, ByVal strSTP045RST As String, ByVal strOYS036RST As String, ByVal strBLD096RST As String _
			, ByVal strCTR085RST As String, ByVal strRMP131RST As String, ByVal strRMP231RST As String _
			, ByVal strKNU066RST As String, ByVal strKNU099RST As String, ByVal strOUT005RST As String, ByVal strEYE075RST As String _
			, ByVal strTOP073RST As String, ByVal strCHK078RST As String, ByVal strSPN081SFR As String _
			, ByVal strTDR034SFR As String, ByVal strTDR062SFR As String, ByVal strCUB045SFR As String, ByVal strSTA045SFR As String _
			, ByVal strSTP045SFR As String, ByVal strOYS036SFR As String, ByVal strBLD095SFR As String, ByVal strBLD096SFR As String _
			, ByVal strCTR085SFR As String, ByVal strRMP131SFR As String, ByVal strRMP231SFR As String, ByVal strRMP005SFR As String _
			, ByVal strRMP032SFR As String, ByVal strRMP087SFR As String, ByVal strKNU066SFR As String, ByVal strKNU098SFR As String _
			, ByVal strKNU099SFR As String, ByVal strKNU100SFR As String, ByVal strOUT005SFR As String, ByVal strOUT029SFR As String _
			, ByVal strEYE075SFR As String, ByVal strTOP001SFR As String, ByVal strTOP033SFR As String, ByVal strTOP073SFR As String _
			, ByVal strCHK068SFR As String, ByVal strCHK074SFR As String, ByVal strCHK078SFR As String, ByVal strCHK081SFR As String _
			, ByVal strCHK082SFR As String, ByVal strTFL051SFR As String, ByVal strTFL052SFR As String, ByVal strTFL064SFR As String _
			, ByVal strRIB041SFR As String, ByVal strBRI056SFR As String, ByVal strBRI057SFR As String, ByVal strINT037SFR As String _
			, ByVal strSPN081TSL As String, ByVal strCUB045TSL As String, ByVal strSTA045TSL As String _
			, ByVal strSTP045TSL As String, ByVal strOYS036TSL As String, ByVal strBLD096TSL As String, ByVal strCTR085TSL As String _
			, ByVal strRMP131TSL As String, ByVal strRMP231TSL As String, ByVal strRMP005TSL As String, ByVal strKNU066TSL As String _
			, ByVal strKNU098TSL As String, ByVal strKNU099TSL As String, ByVal strKNU100TSL As String, ByVal strOUT005TSL As String _
			, ByVal strOUT029TSL As String, ByVal strEYE075TSL As String, ByVal strTOP001TSL As String, ByVal strTOP033TSL As String _
			, ByVal strTOP073TSL As String, ByVal strCHK068TSL As String, ByVal strCHK074TSL As String, ByVal strCHK078TSL As String _
			, ByVal strBRI056TSL As String, ByVal strBRI057TSL As String, ByVal strBLD096SC As String, ByVal strCTR085SC As String _
			, ByVal strKNU066SC As String, ByVal strKNU098SC As String, ByVal strKNU099SC As String, ByVal strKNU100SC As String _
			, ByVal strOUT005SC As String, ByVal strOUT029SC As String, ByVal strEYE075SC As String, ByVal strTOP001SC As String _
			, ByVal strTOP033SC As String, ByVal strTOP073SC As String, ByVal strCHK078SC As String, ByVal strTFL051SC As String _
			, ByVal strTFL064SC As String, ByVal strBRI056SC As String, ByVal strBRI057SC As String _
			, ByVal strFQshinSC As String, ByVal strHQshinSC As String, ByVal strOUT005CN As String _
			, ByVal strEYE075CN As String, ByVal strBRI056CN As String, ByVal strTDR034GRL As String _
			, ByVal strTDR063GRL As String, ByVal strRMP005GRL As String, ByVal strCHK074GRL As String _
			, ByVal strCHK078GRL As String, ByVal strRMP087RST As String, ByVal strCHK074RST As String _
			, ByVal strTDR062TSL As String, ByVal strRMP032TSL As String, ByVal strRMP087TSL As String _
			, ByVal strCHK081TSL As String, ByVal strCHK082TSL As String, ByVal strTFL052TSL As String _
			, ByVal strTFL064TSL As String, ByVal strRMP131SC As String, ByVal strRMP087SC As String _
			, ByVal strCHK068SC As String, ByVal strCHK074SC As String, ByVal strCHK081SC As String, ByVal strTFL052SC As String _
			, ByVal strNLIS As String, ByVal strYield As String, ByVal strGradeMethod As String, ByVal strHumpHot As String, ByVal strOSSHot As String, ByVal strRFTHot As String, ByVal strOUT005GRL As String, ByVal strRMP005RST As String _
			)
		' The Try covers building the parameters as well as running the statement. An error raised
		' while adding a parameter is therefore wrapped the same way as one from the server.
		Try

			' Every @name in this text must have a matching Parameters.Add below. SqlClient binds
			' parameters by name, so the order of the Add calls does not matter. A name used here
			' but never added makes SQL Server reject the statement as referring to an undeclared
			' variable. The SET items are separated by commas, with none after the last one,
			' RMP005RST. A new column therefore needs a comma added to the end of the preceding
			' literal as well as its own Add. The text is built only from literals, which is what
			' lets it be a Const, and no argument value is ever spliced into it.
			Const strSql As String = "UPDATE [MSAMasterTestFile] " & _
					"SET [EQSREF] = @EQSREF, [Plant] = @Plant, [Killdate] = @Killdate, [BodyNo] = @BodyNo, [Producer] = @Producer, [StratCode] = @StratCode, " & _
					"[BoningGroup] = @BoningGroup, [DaysAge] = @DaysAge, [Grader] = @Grader, [GradeDate] = @GradeDate, " & _
					"[LeftSideScanTime] = @LeftSideScanTime, [RightSideScanTime] = @RightSideScanTime, [Hang] = @Hang, [HGP] = @HGP, " & _
					"[Sex] = @Sex, [Dent] = @Dent, [LeftSideHSCW] = @LeftSideHSCW, [RightSideHSCW] = @RightSideHSCW, [HSCW] = @HSCW, " & _
					"[Brand] = @Brand, [Dest] = @Dest, [VersionNo] = @VersionNo, [P8] = @P8, [Lot] = @Lot, [TBC] = @TBC, " & _
					"[HumpCold] = @HumpCold, [EMA] = @EMA, [OSSCold] = @OSSCold, [AUSMB] = @AUSMB, [MSAMB] = @MSAMB, [MC] = @MC, [FC] = @FC, " & _
					"[RFTCold] = @RFTCold, [PH] = @PH, [LoinTEMP] = @LoinTEMP, [MFV] = @MFV, [Rinse] = @Rinse, [SaleYard] = @SaleYard, [RIB] = @RIB, " & _
					"[GradeCode] = @GradeCode, [SPN081GRL] = @SPN081GRL, [TDR062GRL] = @TDR062GRL, [CUB045GRL] = @CUB045GRL, [STA045GRL] = @STA045GRL, " & _
					"[STP045GRL] = @STP045GRL, [OYS036GRL] = @OYS036GRL, [BLD096GRL] = @BLD096GRL, [RMP131GRL] = @RMP131GRL, [RMP231GRL] = @RMP231GRL, " & _
					"[KNU066GRL] = @KNU066GRL, [KNU099GRL] = @KNU099GRL, [EYE075GRL] = @EYE075GRL, [TOP001GRL] = @TOP001GRL, [TOP033GRL] = @TOP033GRL, " & _
					"[TOP073GRL] = @TOP073GRL, [SPN081RST] = @SPN081RST, [TDR062RST] = @TDR062RST, [CUB045RST] = @CUB045RST, [STA045RST] = @STA045RST, " & _
					"[STP045RST] = @STP045RST, [OYS036RST] = @OYS036RST, [BLD096RST] = @BLD096RST, [CTR085RST] = @CTR085RST, [RMP131RST] = @RMP131RST, " & _
					"[RMP231RST] = @RMP231RST, [KNU066RST] = @KNU066RST, [KNU099RST] = @KNU099RST, [OUT005RST] = @OUT005RST, [EYE075RST] = @EYE075RST, " & _
					"[TOP073RST] = @TOP073RST, [CHK078RST] = @CHK078RST, [SPN081SFR] = @SPN081SFR, [TDR034SFR] = @TDR034SFR, [TDR062SFR] = @TDR062SFR, " & _
					"[CUB045SFR] = @CUB045SFR, [STA045SFR] = @STA045SFR, [STP045SFR] = @STP045SFR, [OYS036SFR] = @OYS036SFR, [BLD095SFR] = @BLD095SFR, " & _
					"[BLD096SFR] = @BLD096SFR, [CTR085SFR] = @CTR085SFR, [RMP131SFR] = @RMP131SFR, [RMP231SFR] = @RMP231SFR, [RMP005SFR] = @RMP005SFR, " & _
					"[RMP032SFR] = @RMP032SFR, [RMP087SFR] = @RMP087SFR, [KNU066SFR] = @KNU066SFR, [KNU098SFR] = @KNU098SFR, [KNU099SFR] = @KNU099SFR, " & _
					"[KNU100SFR] = @KNU100SFR, [OUT005SFR] = @OUT005SFR, [OUT029SFR] = @OUT029SFR, [EYE075SFR] = @EYE075SFR, [TOP001SFR] = @TOP001SFR, " & _
					"[TOP033SFR] = @TOP033SFR, [TOP073SFR] = @TOP073SFR, [CHK068SFR] = @CHK068SFR, [CHK074SFR] = @CHK074SFR, [CHK078SFR] = @CHK078SFR, " & _
					"[CHK081SFR] = @CHK081SFR, [CHK082SFR] = @CHK082SFR, [TFL051SFR] = @TFL051SFR, [TFL052SFR] = @TFL052SFR, [TFL064SFR] = @TFL064SFR, " & _
					"[RIB041SFR] = @RIB041SFR, [BRI056SFR] = @BRI056SFR, [BRI057SFR] = @BRI057SFR, [INT037SFR] = @INT037SFR, [SPN081TSL] = @SPN081TSL, " & _
					"[CUB045TSL] = @CUB045TSL, [STA045TSL] = @STA045TSL, [STP045TSL] = @STP045TSL, [OYS036TSL] = @OYS036TSL, [BLD096TSL] = @BLD096TSL, " & _
					"[CTR085TSL] = @CTR085TSL, [RMP131TSL] = @RMP131TSL, [RMP231TSL] = @RMP231TSL, [RMP005TSL] = @RMP005TSL, [KNU066TSL] = @KNU066TSL, " & _
					"[KNU098TSL] = @KNU098TSL, [KNU099TSL] = @KNU099TSL, [KNU100TSL] = @KNU100TSL, [OUT005TSL] = @OUT005TSL, [OUT029TSL] = @OUT029TSL, " & _
					"[EYE075TSL] = @EYE075TSL, [TOP001TSL] = @TOP001TSL, [TOP033TSL] = @TOP033TSL, [TOP073TSL] = @TOP073TSL, [CHK068TSL] = @CHK068TSL, " & _
					"[CHK074TSL] = @CHK074TSL, [CHK078TSL] = @CHK078TSL, [BRI056TSL] = @BRI056TSL, [BRI057TSL] = @BRI057TSL, [BLD096SC] = @BLD096SC, " & _
					"[CTR085SC] = @CTR085SC, [KNU066SC] = @KNU066SC, [KNU098SC] = @KNU098SC, [KNU099SC] = @KNU099SC, [KNU100SC] = @KNU100SC, " & _
					"[OUT005SC] = @OUT005SC, [OUT029SC] = @OUT029SC, [EYE075SC] = @EYE075SC, [TOP001SC] = @TOP001SC, [TOP033SC] = @TOP033SC, " & _
					"[TOP073SC] = @TOP073SC, [CHK078SC] = @CHK078SC, [TFL051SC] = @TFL051SC, [TFL064SC] = @TFL064SC, [BRI056SC] = @BRI056SC, " & _
					"[BRI057SC] = @BRI057SC, [FQshinSC] = @FQshinSC, [HQshinSC] = @HQshinSC, " & _
					"[OUT005CN] = @OUT005CN, [EYE075CN] = @EYE075CN, [BRI056CN] = @BRI056CN, [TDR034GRL] = @TDR034GRL, [TDR063GRL] = @TDR063GRL, " & _
					"[RMP005GRL] = @RMP005GRL, [CHK074GRL] = @CHK074GRL, [CHK078GRL] = @CHK078GRL, [RMP087RST] = @RMP087RST, [CHK074RST] = @CHK074RST, " & _
					"[TDR062TSL] = @TDR062TSL, [RMP032TSL] = @RMP032TSL, [RMP087TSL] = @RMP087TSL, [CHK081TSL] = @CHK081TSL, [CHK082TSL] = @CHK082TSL, " & _
					"[TFL052TSL] = @TFL052TSL, [TFL064TSL] = @TFL064TSL, [RMP131SC] = @RMP131SC, [RMP087SC] = @RMP087SC, [CHK068SC] = @CHK068SC, " & _
					"[CHK074SC] = @CHK074SC, [CHK081SC] = @CHK081SC, [TFL052SC] = @TFL052SC, [NLIS] = @NLIS, [Yield] = @Yield, [GradeMethod] = @GradeMethod, " & _
					"[HumpHot] = @HumpHot, [OSSHot] = @OSSHot, [RFTHot] = @RFTHot, [OUT005GRL] = @OUT005GRL, [RMP005RST] = @RMP005RST"


			' Using disposes the command even when ExecuteNonQuery throws. The connection and
			' transaction passed in are left open for the caller.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

				' Thirty seconds, the same value SqlCommand uses by default. When the limit is
				' reached, the SqlException it raises is wrapped by the general handler below like
				' any other failure.
				cmdToExecute.CommandTimeout = 30
				' Pattern for every numeric field: a Nullable(Of Double) with no value is sent as
				' DBNull, so the column becomes NULL, not 0. When it has a value, the boxed
				' Nullable arrives as a plain Double and is sent as an 8-byte SQL float. NaN or an
				' infinity is not a valid SQL float, so the server rejects it and the whole UPDATE
				' fails through the wrapped error below.
				If dblEQSREF.HasValue = False Then
					' Parameters.Add(name, SqlDbType) creates the parameter, appends it to the
					' command's collection and returns it, which is what lets Value be set on the
					' same line. No size, precision or direction is given, so the parameter stays
					' an Input one and nothing is read back from it after the statement runs.
					cmdToExecute.Parameters.Add("@EQSREF", SqlDbType.Float).Value = DBNull.Value
				Else
					' Worked example: a caller passing 1234.0 takes this branch because HasValue
					' is True, and @EQSREF carries 1234 as a float. Passing Nothing, or a
					' Nullable(Of Double) that was declared and never assigned, takes the branch
					' above instead, and the column becomes NULL.
					cmdToExecute.Parameters.Add("@EQSREF", SqlDbType.Float).Value = dblEQSREF
				End If
				' Both branches of each If call Add with the same name and the same SqlDbType, so
				' exactly one parameter per name is added whichever way the test goes. Any new
				' field should keep that shape: one name, one Add per branch, and the same type in
				' both.
				If dblPlant.HasValue = False Then
					cmdToExecute.Parameters.Add("@Plant", SqlDbType.Float).Value = DBNull.Value
				Else
					' Zero counts as a value: a Plant of 0.0 has HasValue True and is written as
					' 0. Only an empty Nullable clears the column, so a caller must not pass 0 to
					' mean unknown unless 0 is what should be stored.
					cmdToExecute.Parameters.Add("@Plant", SqlDbType.Float).Value = dblPlant
				End If
				' Killdate, like GradeDate and the two scan times, is sent as a Float number
				' rather than as a date type. The value is stored exactly as given, with no
				' conversion here.
				If dblKilldate.HasValue = False Then
					' The SET list assigns Killdate on every call, so passing Nothing here does
					' not mean leave it alone. It overwrites the stored Killdate with NULL, and a
					' caller that is only changing other fields has to pass the current Killdate
					' back in.
					cmdToExecute.Parameters.Add("@Killdate", SqlDbType.Float).Value = DBNull.Value
				Else
					' The Double goes out as it arrives, so whatever numeric scheme the caller
					' uses for this date is what the column receives. For example, 45000.5 is
					' stored as 45000.5, and nothing here checks that the value falls in any
					' range.
					cmdToExecute.Parameters.Add("@Killdate", SqlDbType.Float).Value = dblKilldate
				End If
				' BodyNo is carried as a Double, so nothing here requires a whole number. 17.5
				' would be written as 17.5, and 17 is sent as the float 17.
				If dblBodyNo.HasValue = False Then
					' The null branch and the value branch both declare SqlDbType.Float, so the
					' parameter type sent to the server is float whether or not a value is
					' present. A NULL here is a typed float NULL.
					cmdToExecute.Parameters.Add("@BodyNo", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@BodyNo", SqlDbType.Float).Value = dblBodyNo
				End If
				' A Double holds every whole number exactly only up to 2^53, which is
				' 9,007,199,254,740,992. A numeric identifier above that may already have lost its
				' low digits in the caller's Double before this method binds it.
				If dblProducer.HasValue = False Then
					cmdToExecute.Parameters.Add("@Producer", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@Producer", SqlDbType.Float).Value = dblProducer
				End If
				' The stored and new values are never compared. Passing the StratCode that is
				' already stored still rewrites the column, the same as for every other field in
				' the SET list.
				If dblStratCode.HasValue = False Then
					cmdToExecute.Parameters.Add("@StratCode", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@StratCode", SqlDbType.Float).Value = dblStratCode
				End If
				' Pattern for every text field: only Nothing becomes NULL. An empty or all-space
				' string is not Nothing, so it is stored exactly as passed. Callers that want NULL
				' for a blank entry must pass Nothing themselves.
				If strBoningGroup Is Nothing Then
					' DBNull.Value is what turns a parameter into SQL NULL. Setting Value to
					' Nothing would not do the same: SqlClient treats a parameter whose Value is
					' Nothing as not supplied, and the server then refuses the statement for a
					' missing parameter.
					cmdToExecute.Parameters.Add("@BoningGroup", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					' No Size is set on the NVarChar parameters, so SqlClient takes each one's
					' length from the value itself. A value longer than its column is therefore
					' not cut short here. Under SQL Server's default settings, it makes the
					' statement fail with a truncation error.
					cmdToExecute.Parameters.Add("@BoningGroup", SqlDbType.NVarChar).Value = strBoningGroup
				End If
				' A negative number is not rejected here. -3.0 has a value and is written as -3,
				' so any range rule for DaysAge has to be enforced by the caller or by the table.
				If dblDaysAge.HasValue = False Then
					cmdToExecute.Parameters.Add("@DaysAge", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@DaysAge", SqlDbType.Float).Value = dblDaysAge
				End If
				' Grader is neither trimmed nor case-folded before binding. " ab " and "AB" are
				' sent as two different strings, and whether they later compare equal depends on
				' the column's collation, not on this code.
				If strGrader Is Nothing Then
					cmdToExecute.Parameters.Add("@Grader", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@Grader", SqlDbType.NVarChar).Value = strGrader
				End If
				' GradeDate and Killdate are bound independently and nothing here relates them, so
				' a GradeDate numerically smaller than Killdate is written exactly as given.
				If dblGradeDate.HasValue = False Then
					cmdToExecute.Parameters.Add("@GradeDate", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@GradeDate", SqlDbType.Float).Value = dblGradeDate
				End If
				' The two scan times are separate parameters, and either can be NULL while the
				' other has a value. For example, Left 3.5 with Right empty writes 3.5 and NULL.
				If dblLeftSideScanTime.HasValue = False Then
					cmdToExecute.Parameters.Add("@LeftSideScanTime", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@LeftSideScanTime", SqlDbType.Float).Value = dblLeftSideScanTime
				End If
				If dblRightSideScanTime.HasValue = False Then
					cmdToExecute.Parameters.Add("@RightSideScanTime", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RightSideScanTime", SqlDbType.Float).Value = dblRightSideScanTime
				End If
				' Hang, HGP and Sex take any string. No set of allowed codes is checked here, so
				' an unexpected code reaches the column unchanged and fails only if the table
				' itself rejects it.
				If strHang Is Nothing Then
					cmdToExecute.Parameters.Add("@Hang", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@Hang", SqlDbType.NVarChar).Value = strHang
				End If
				If strHGP Is Nothing Then
					cmdToExecute.Parameters.Add("@HGP", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@HGP", SqlDbType.NVarChar).Value = strHGP
				End If
				If strSex Is Nothing Then
					cmdToExecute.Parameters.Add("@Sex", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					' Nothing pads or trims a short code. "X " with a trailing space is sent with
					' the space, and whether it survives depends on the column type.
					cmdToExecute.Parameters.Add("@Sex", SqlDbType.NVarChar).Value = strSex
				End If
				' An Integer argument is widened to Double before it reaches this parameter, so 4
				' becomes 4.0 and is sent as the float 4.
				If dblDent.HasValue = False Then
					cmdToExecute.Parameters.Add("@Dent", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@Dent", SqlDbType.Float).Value = dblDent
				End If
				' LeftSideHSCW and RightSideHSCW are sent as two independent floats. A missing
				' left side does not stop the right side from being written.
				If dblLeftSideHSCW.HasValue = False Then
					cmdToExecute.Parameters.Add("@LeftSideHSCW", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@LeftSideHSCW", SqlDbType.Float).Value = dblLeftSideHSCW
				End If
				If dblRightSideHSCW.HasValue = False Then
					cmdToExecute.Parameters.Add("@RightSideHSCW", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RightSideHSCW", SqlDbType.Float).Value = dblRightSideHSCW
				End If
				' HSCW is taken as passed and is not worked out here from LeftSideHSCW and
				' RightSideHSCW. Nothing in this method makes the three values agree.
				If dblHSCW.HasValue = False Then
					cmdToExecute.Parameters.Add("@HSCW", SqlDbType.Float).Value = DBNull.Value
				Else
					' For example, Left 150.2, Right 149.8 and HSCW 300.0 are stored as 150.2,
					' 149.8 and 300.0. Passing HSCW as Nothing stores NULL even though both sides
					' have values.
					cmdToExecute.Parameters.Add("@HSCW", SqlDbType.Float).Value = dblHSCW
				End If
				' Brand is numeric here, so a brand the caller holds as text must be converted to
				' a Double before the call. A value that is not a number cannot be passed through
				' this argument at all.
				If dblBrand.HasValue = False Then
					cmdToExecute.Parameters.Add("@Brand", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@Brand", SqlDbType.Float).Value = dblBrand
				End If
				' Dest is text, unlike the numeric fields around it. The test is therefore Is
				' Nothing, not HasValue, because a String has no HasValue to check.
				If strDest Is Nothing Then
					cmdToExecute.Parameters.Add("@Dest", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@Dest", SqlDbType.NVarChar).Value = strDest
				End If
				' VersionNo is written as passed. This method neither increments it nor compares
				' it with the stored value.
				If dblVersionNo.HasValue = False Then
					cmdToExecute.Parameters.Add("@VersionNo", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@VersionNo", SqlDbType.Float).Value = dblVersionNo
				End If
				If dblP8.HasValue = False Then
					cmdToExecute.Parameters.Add("@P8", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@P8", SqlDbType.Float).Value = dblP8
				End If
				' Lot, like P8 before it, uses the Float pattern. A missing Lot clears the stored
				' one instead of keeping it.
				If dblLot.HasValue = False Then
					cmdToExecute.Parameters.Add("@Lot", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@Lot", SqlDbType.Float).Value = dblLot
				End If
				' TBC must stay NVarChar to match its String argument. If it were declared as
				' Float, SqlClient would have to convert the string when the statement runs, and
				' text that is not a number would then fail the whole call.
				If strTBC Is Nothing Then
					cmdToExecute.Parameters.Add("@TBC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TBC", SqlDbType.NVarChar).Value = strTBC
				End If
				' HumpCold, OSSCold and RFTCold are sent as Float. Their counterparts HumpHot,
				' OSSHot and RFTHot further down are sent as text, so the two groups reach the
				' server in different forms.
				If dblHumpCold.HasValue = False Then
					cmdToExecute.Parameters.Add("@HumpCold", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@HumpCold", SqlDbType.Float).Value = dblHumpCold
				End If
				If dblEMA.HasValue = False Then
					cmdToExecute.Parameters.Add("@EMA", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@EMA", SqlDbType.Float).Value = dblEMA
				End If
				If dblOSSCold.HasValue = False Then
					cmdToExecute.Parameters.Add("@OSSCold", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@OSSCold", SqlDbType.Float).Value = dblOSSCold
				End If
				' AUSMB and MSAMB are two separate Float columns with no link between them here.
				' Each can be set, left empty or zero on its own.
				If dblAUSMB.HasValue = False Then
					cmdToExecute.Parameters.Add("@AUSMB", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@AUSMB", SqlDbType.Float).Value = dblAUSMB
				End If
				If dblMSAMB.HasValue = False Then
					cmdToExecute.Parameters.Add("@MSAMB", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@MSAMB", SqlDbType.Float).Value = dblMSAMB
				End If
				If strMC Is Nothing Then
					cmdToExecute.Parameters.Add("@MC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@MC", SqlDbType.NVarChar).Value = strMC
				End If
				' MC above arrives as text, while FC arrives as a Float. The argument's type
				' decides which SqlDbType is used, so switching a column between text and number
				' means changing the parameter declaration and both branches of its If together.
				If dblFC.HasValue = False Then
					cmdToExecute.Parameters.Add("@FC", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@FC", SqlDbType.Float).Value = dblFC
				End If
				If dblRFTCold.HasValue = False Then
					cmdToExecute.Parameters.Add("@RFTCold", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RFTCold", SqlDbType.Float).Value = dblRFTCold
				End If
				' The value is not rounded here. 5.6 leaves as the nearest Double to 5.6, and any
				' rounding to fewer decimal places depends on the column's type, not on this
				' method.
				If dblPH.HasValue = False Then
					cmdToExecute.Parameters.Add("@PH", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@PH", SqlDbType.Float).Value = dblPH
				End If
				If dblLoinTEMP.HasValue = False Then
					cmdToExecute.Parameters.Add("@LoinTEMP", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@LoinTEMP", SqlDbType.Float).Value = dblLoinTEMP
				End If
				If strMFV Is Nothing Then
					cmdToExecute.Parameters.Add("@MFV", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					' Line breaks and tabs inside the string are sent as part of the value. No
					' characters are filtered out.
					cmdToExecute.Parameters.Add("@MFV", SqlDbType.NVarChar).Value = strMFV
				End If
				If strRinse Is Nothing Then
					cmdToExecute.Parameters.Add("@Rinse", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@Rinse", SqlDbType.NVarChar).Value = strRinse
				End If
				' NVarChar carries Unicode, so characters outside ASCII are passed to the server
				' as they are. Any narrowing to a code page happens only if the column itself is
				' not a Unicode type.
				If strSaleYard Is Nothing Then
					cmdToExecute.Parameters.Add("@SaleYard", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@SaleYard", SqlDbType.NVarChar).Value = strSaleYard
				End If
				' RIB is a Float column. RIB041SFR further down is a separate text column, and
				' neither value is worked out from the other.
				If dblRIB.HasValue = False Then
					cmdToExecute.Parameters.Add("@RIB", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RIB", SqlDbType.Float).Value = dblRIB
				End If
				' GradeCode is the last Float parameter. Every Add from here to the end of the
				' method is NVarChar and follows the string pattern, testing Is Nothing rather
				' than HasValue.
				If dblGradeCode.HasValue = False Then
					cmdToExecute.Parameters.Add("@GradeCode", SqlDbType.Float).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@GradeCode", SqlDbType.Float).Value = dblGradeCode
				End If
				' From here on, the Add calls follow the same sequence as the SET list, group by
				' suffix: GRL, then RST, SFR, TSL, SC and CN. Further GRL, RST, TSL and SC
				' columns, such as TDR034GRL, RMP087RST, TDR062TSL and RMP131SC, appear again near
				' the end of both lists, so a group is not always in one run.
				If strSPN081GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@SPN081GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@SPN081GRL", SqlDbType.NVarChar).Value = strSPN081GRL
				End If
				' TDR062GRL and TDR063GRL, which is bound much further down, are different
				' columns. Swapping the two argument names in a copied block would still compile
				' and would quietly store each value in the other's column.
				If strTDR062GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@TDR062GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TDR062GRL", SqlDbType.NVarChar).Value = strTDR062GRL
				End If
				If strCUB045GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@CUB045GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CUB045GRL", SqlDbType.NVarChar).Value = strCUB045GRL
				End If
				If strSTA045GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@STA045GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@STA045GRL", SqlDbType.NVarChar).Value = strSTA045GRL
				End If
				' STA045GRL and STP045GRL differ by one letter. Nothing checks that the name in
				' Add matches the argument in the same block, so a block copied from its neighbour
				' must have both the @name and the argument changed.
				If strSTP045GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@STP045GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@STP045GRL", SqlDbType.NVarChar).Value = strSTP045GRL
				End If
				If strOYS036GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@OYS036GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@OYS036GRL", SqlDbType.NVarChar).Value = strOYS036GRL
				End If
				' Only BLD096 has a GRL column. BLD095 appears solely in the SFR group, so there
				' is no @BLD095GRL to bind.
				If strBLD096GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@BLD096GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@BLD096GRL", SqlDbType.NVarChar).Value = strBLD096GRL
				End If
				If strRMP131GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP131GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP131GRL", SqlDbType.NVarChar).Value = strRMP131GRL
				End If
				' RMP231GRL is a different column from RMP131GRL above, though the names differ by
				' one digit. Each has its own argument and its own parameter.
				If strRMP231GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP231GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP231GRL", SqlDbType.NVarChar).Value = strRMP231GRL
				End If
				If strKNU066GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@KNU066GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KNU066GRL", SqlDbType.NVarChar).Value = strKNU066GRL
				End If
				' A value such as 5'A is sent as parameter data and is not spliced into the SQL
				' text. Its apostrophe therefore needs no escaping and cannot end the statement
				' early.
				If strKNU099GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@KNU099GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KNU099GRL", SqlDbType.NVarChar).Value = strKNU099GRL
				End If
				If strEYE075GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@EYE075GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@EYE075GRL", SqlDbType.NVarChar).Value = strEYE075GRL
				End If
				If strTOP001GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@TOP001GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TOP001GRL", SqlDbType.NVarChar).Value = strTOP001GRL
				End If
				If strTOP033GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@TOP033GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TOP033GRL", SqlDbType.NVarChar).Value = strTOP033GRL
				End If
				' TOP073GRL ends the first GRL run. The next GRL columns, from TDR034GRL on, are
				' bound after BRI056CN, matching where they sit in the SET text.
				If strTOP073GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@TOP073GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TOP073GRL", SqlDbType.NVarChar).Value = strTOP073GRL
				End If
				' The first RST run starts here and goes as far as CHK078RST. RMP087RST, CHK074RST
				' and RMP005RST are bound later, at the same places where the SET list names them.
				If strSPN081RST Is Nothing Then
					cmdToExecute.Parameters.Add("@SPN081RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@SPN081RST", SqlDbType.NVarChar).Value = strSPN081RST
				End If
				' TDR062 appears in four groups: GRL, RST, SFR and TSL. Its TSL column is one of
				' the late ones, bound after CHK074RST.
				If strTDR062RST Is Nothing Then
					cmdToExecute.Parameters.Add("@TDR062RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TDR062RST", SqlDbType.NVarChar).Value = strTDR062RST
				End If
				If strCUB045RST Is Nothing Then
					cmdToExecute.Parameters.Add("@CUB045RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CUB045RST", SqlDbType.NVarChar).Value = strCUB045RST
				End If
				' CUB045, STA045, STP045 and OYS036 each have GRL, RST, SFR and TSL columns, and
				' none of them has an SC column.
				If strSTA045RST Is Nothing Then
					cmdToExecute.Parameters.Add("@STA045RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@STA045RST", SqlDbType.NVarChar).Value = strSTA045RST
				End If
				If strSTP045RST Is Nothing Then
					cmdToExecute.Parameters.Add("@STP045RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@STP045RST", SqlDbType.NVarChar).Value = strSTP045RST
				End If
				If strOYS036RST Is Nothing Then
					cmdToExecute.Parameters.Add("@OYS036RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@OYS036RST", SqlDbType.NVarChar).Value = strOYS036RST
				End If
				' Text is stored as passed. A value of "0" is the one-character string 0, not a
				' number and not NULL.
				If strBLD096RST Is Nothing Then
					cmdToExecute.Parameters.Add("@BLD096RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@BLD096RST", SqlDbType.NVarChar).Value = strBLD096RST
				End If
				' CTR085RST has no GRL partner, because CTR085 is bound only as RST, SFR, TSL and
				' SC. Adding a CTR085GRL would need a new argument, a new SET item and a new Add.
				If strCTR085RST Is Nothing Then
					cmdToExecute.Parameters.Add("@CTR085RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CTR085RST", SqlDbType.NVarChar).Value = strCTR085RST
				End If
				' RMP131 is bound in every group except CN. Its SC column comes late, after
				' TFL064TSL.
				If strRMP131RST Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP131RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP131RST", SqlDbType.NVarChar).Value = strRMP131RST
				End If
				If strRMP231RST Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP231RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP231RST", SqlDbType.NVarChar).Value = strRMP231RST
				End If
				If strKNU066RST Is Nothing Then
					cmdToExecute.Parameters.Add("@KNU066RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KNU066RST", SqlDbType.NVarChar).Value = strKNU066RST
				End If
				If strKNU099RST Is Nothing Then
					cmdToExecute.Parameters.Add("@KNU099RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KNU099RST", SqlDbType.NVarChar).Value = strKNU099RST
				End If
				' OUT005 is bound in all six suffix groups: GRL near the end, then RST, SFR, TSL,
				' SC and CN. Each of the six parameters takes its value from its own argument.
				If strOUT005RST Is Nothing Then
					cmdToExecute.Parameters.Add("@OUT005RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@OUT005RST", SqlDbType.NVarChar).Value = strOUT005RST
				End If
				If strEYE075RST Is Nothing Then
					cmdToExecute.Parameters.Add("@EYE075RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@EYE075RST", SqlDbType.NVarChar).Value = strEYE075RST
				End If
				If strTOP073RST Is Nothing Then
					cmdToExecute.Parameters.Add("@TOP073RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TOP073RST", SqlDbType.NVarChar).Value = strTOP073RST
				End If
				' CHK078RST ends the first RST run. CHK078 is also bound as SFR, TSL and SC, and
				' later as GRL.
				If strCHK078RST Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK078RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK078RST", SqlDbType.NVarChar).Value = strCHK078RST
				End If
				' All 37 SFR columns are bound in one unbroken run from here to INT037SFR. The
				' GRL, RST, TSL and SC groups, by contrast, each have members bound again near the
				' end.
				If strSPN081SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@SPN081SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@SPN081SFR", SqlDbType.NVarChar).Value = strSPN081SFR
				End If
				' TDR034 appears only as SFR here and as TDR034GRL later. There is no TDR034RST or
				' TDR034TSL to bind.
				If strTDR034SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@TDR034SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TDR034SFR", SqlDbType.NVarChar).Value = strTDR034SFR
				End If
				If strTDR062SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@TDR062SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TDR062SFR", SqlDbType.NVarChar).Value = strTDR062SFR
				End If
				If strCUB045SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@CUB045SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CUB045SFR", SqlDbType.NVarChar).Value = strCUB045SFR
				End If
				If strSTA045SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@STA045SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@STA045SFR", SqlDbType.NVarChar).Value = strSTA045SFR
				End If
				If strSTP045SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@STP045SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@STP045SFR", SqlDbType.NVarChar).Value = strSTP045SFR
				End If
				If strOYS036SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@OYS036SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@OYS036SFR", SqlDbType.NVarChar).Value = strOYS036SFR
				End If
				If strBLD095SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@BLD095SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@BLD095SFR", SqlDbType.NVarChar).Value = strBLD095SFR
				End If
				If strBLD096SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@BLD096SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@BLD096SFR", SqlDbType.NVarChar).Value = strBLD096SFR
				End If
				If strCTR085SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@CTR085SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CTR085SFR", SqlDbType.NVarChar).Value = strCTR085SFR
				End If
				If strRMP131SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP131SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP131SFR", SqlDbType.NVarChar).Value = strRMP131SFR
				End If
				' RMP231 has GRL, RST, SFR and TSL columns. Unlike RMP131, it has no SC column.
				If strRMP231SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP231SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP231SFR", SqlDbType.NVarChar).Value = strRMP231SFR
				End If
				' RMP005 is bound as SFR here, as TSL further on, and as GRL and RST near the end.
				' RMP005RST is the very last Add.
				If strRMP005SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP005SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP005SFR", SqlDbType.NVarChar).Value = strRMP005SFR
				End If
				' RMP032 is bound only as SFR here and as one of the late TSL columns.
				If strRMP032SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP032SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP032SFR", SqlDbType.NVarChar).Value = strRMP032SFR
				End If
				If strRMP087SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP087SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP087SFR", SqlDbType.NVarChar).Value = strRMP087SFR
				End If
				' KNU066 has a column in each of GRL, RST, SFR, TSL and SC.
				If strKNU066SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@KNU066SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KNU066SFR", SqlDbType.NVarChar).Value = strKNU066SFR
				End If
				' KNU098, KNU099 and KNU100 are three distinct columns in every group where they
				' appear. KNU099 also has GRL and RST columns, which KNU098 and KNU100 lack.
				If strKNU098SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@KNU098SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KNU098SFR", SqlDbType.NVarChar).Value = strKNU098SFR
				End If
				If strKNU099SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@KNU099SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KNU099SFR", SqlDbType.NVarChar).Value = strKNU099SFR
				End If
				If strKNU100SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@KNU100SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KNU100SFR", SqlDbType.NVarChar).Value = strKNU100SFR
				End If
				If strOUT005SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@OUT005SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@OUT005SFR", SqlDbType.NVarChar).Value = strOUT005SFR
				End If
				If strOUT029SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@OUT029SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@OUT029SFR", SqlDbType.NVarChar).Value = strOUT029SFR
				End If
				If strEYE075SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@EYE075SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@EYE075SFR", SqlDbType.NVarChar).Value = strEYE075SFR
				End If
				If strTOP001SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@TOP001SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TOP001SFR", SqlDbType.NVarChar).Value = strTOP001SFR
				End If
				If strTOP033SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@TOP033SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TOP033SFR", SqlDbType.NVarChar).Value = strTOP033SFR
				End If
				If strTOP073SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@TOP073SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TOP073SFR", SqlDbType.NVarChar).Value = strTOP073SFR
				End If
				' CHK068 through CHK082 are bound here in ascending order, matching the SET text.
				' Keeping the two orders the same makes a missing or extra block easy to spot,
				' even though SqlClient would accept the Add calls in any order.
				If strCHK068SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK068SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK068SFR", SqlDbType.NVarChar).Value = strCHK068SFR
				End If
				If strCHK074SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK074SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK074SFR", SqlDbType.NVarChar).Value = strCHK074SFR
				End If
				If strCHK078SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK078SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK078SFR", SqlDbType.NVarChar).Value = strCHK078SFR
				End If
				' CHK081 and CHK082 are bound as SFR here and, late in the method, as TSL. Only
				' CHK081 also has an SC column.
				If strCHK081SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK081SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK081SFR", SqlDbType.NVarChar).Value = strCHK081SFR
				End If
				If strCHK082SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK082SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK082SFR", SqlDbType.NVarChar).Value = strCHK082SFR
				End If
				If strTFL051SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@TFL051SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TFL051SFR", SqlDbType.NVarChar).Value = strTFL051SFR
				End If
				' TFL051, TFL052 and TFL064 are each bound as SFR and SC. TFL052 and TFL064 also
				' have TSL columns, and both are among the late ones.
				If strTFL052SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@TFL052SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TFL052SFR", SqlDbType.NVarChar).Value = strTFL052SFR
				End If
				If strTFL064SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@TFL064SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TFL064SFR", SqlDbType.NVarChar).Value = strTFL064SFR
				End If
				If strRIB041SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@RIB041SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RIB041SFR", SqlDbType.NVarChar).Value = strRIB041SFR
				End If
				If strBRI056SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@BRI056SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@BRI056SFR", SqlDbType.NVarChar).Value = strBRI056SFR
				End If
				If strBRI057SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@BRI057SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@BRI057SFR", SqlDbType.NVarChar).Value = strBRI057SFR
				End If
				' INT037SFR is the last SFR column, and INT037 appears in no other group, so this
				' is its only parameter.
				If strINT037SFR Is Nothing Then
					cmdToExecute.Parameters.Add("@INT037SFR", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@INT037SFR", SqlDbType.NVarChar).Value = strINT037SFR
				End If
				' The first TSL run starts here. TDR062TSL, RMP032TSL, RMP087TSL, CHK081TSL,
				' CHK082TSL, TFL052TSL and TFL064TSL are bound later, after CHK074RST, in step
				' with the SET list.
				If strSPN081TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@SPN081TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@SPN081TSL", SqlDbType.NVarChar).Value = strSPN081TSL
				End If
				If strCUB045TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@CUB045TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CUB045TSL", SqlDbType.NVarChar).Value = strCUB045TSL
				End If
				If strSTA045TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@STA045TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@STA045TSL", SqlDbType.NVarChar).Value = strSTA045TSL
				End If
				If strSTP045TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@STP045TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@STP045TSL", SqlDbType.NVarChar).Value = strSTP045TSL
				End If
				If strOYS036TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@OYS036TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@OYS036TSL", SqlDbType.NVarChar).Value = strOYS036TSL
				End If
				If strBLD096TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@BLD096TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@BLD096TSL", SqlDbType.NVarChar).Value = strBLD096TSL
				End If
				If strCTR085TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@CTR085TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CTR085TSL", SqlDbType.NVarChar).Value = strCTR085TSL
				End If
				If strRMP131TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP131TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP131TSL", SqlDbType.NVarChar).Value = strRMP131TSL
				End If
				If strRMP231TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP231TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP231TSL", SqlDbType.NVarChar).Value = strRMP231TSL
				End If
				If strRMP005TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP005TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP005TSL", SqlDbType.NVarChar).Value = strRMP005TSL
				End If
				If strKNU066TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@KNU066TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KNU066TSL", SqlDbType.NVarChar).Value = strKNU066TSL
				End If
				If strKNU098TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@KNU098TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KNU098TSL", SqlDbType.NVarChar).Value = strKNU098TSL
				End If
				If strKNU099TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@KNU099TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KNU099TSL", SqlDbType.NVarChar).Value = strKNU099TSL
				End If
				If strKNU100TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@KNU100TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KNU100TSL", SqlDbType.NVarChar).Value = strKNU100TSL
				End If
				If strOUT005TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@OUT005TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@OUT005TSL", SqlDbType.NVarChar).Value = strOUT005TSL
				End If
				' OUT029 has SFR, TSL and SC columns, but no GRL, RST or CN column.
				If strOUT029TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@OUT029TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@OUT029TSL", SqlDbType.NVarChar).Value = strOUT029TSL
				End If
				If strEYE075TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@EYE075TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@EYE075TSL", SqlDbType.NVarChar).Value = strEYE075TSL
				End If
				If strTOP001TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@TOP001TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TOP001TSL", SqlDbType.NVarChar).Value = strTOP001TSL
				End If
				If strTOP033TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@TOP033TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TOP033TSL", SqlDbType.NVarChar).Value = strTOP033TSL
				End If
				If strTOP073TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@TOP073TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TOP073TSL", SqlDbType.NVarChar).Value = strTOP073TSL
				End If
				' CHK068 has SFR and TSL columns and a late SC column. CHK074 has all of those,
				' plus late GRL and RST columns.
				If strCHK068TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK068TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK068TSL", SqlDbType.NVarChar).Value = strCHK068TSL
				End If
				If strCHK074TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK074TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK074TSL", SqlDbType.NVarChar).Value = strCHK074TSL
				End If
				If strCHK078TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK078TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK078TSL", SqlDbType.NVarChar).Value = strCHK078TSL
				End If
				' BRI056 is bound as SFR, TSL, SC and CN. Its neighbour BRI057 has SFR, TSL and SC
				' columns but no CN column.
				If strBRI056TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@BRI056TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@BRI056TSL", SqlDbType.NVarChar).Value = strBRI056TSL
				End If
				If strBRI057TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@BRI057TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@BRI057TSL", SqlDbType.NVarChar).Value = strBRI057TSL
				End If
				' The first SC run starts here. Its later members, RMP131SC, RMP087SC, CHK068SC,
				' CHK074SC, CHK081SC and TFL052SC, are bound after TFL064TSL, again mirroring the
				' SET text.
				If strBLD096SC Is Nothing Then
					cmdToExecute.Parameters.Add("@BLD096SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@BLD096SC", SqlDbType.NVarChar).Value = strBLD096SC
				End If
				If strCTR085SC Is Nothing Then
					cmdToExecute.Parameters.Add("@CTR085SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CTR085SC", SqlDbType.NVarChar).Value = strCTR085SC
				End If
				If strKNU066SC Is Nothing Then
					cmdToExecute.Parameters.Add("@KNU066SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KNU066SC", SqlDbType.NVarChar).Value = strKNU066SC
				End If
				If strKNU098SC Is Nothing Then
					cmdToExecute.Parameters.Add("@KNU098SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KNU098SC", SqlDbType.NVarChar).Value = strKNU098SC
				End If
				If strKNU099SC Is Nothing Then
					cmdToExecute.Parameters.Add("@KNU099SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KNU099SC", SqlDbType.NVarChar).Value = strKNU099SC
				End If
				If strKNU100SC Is Nothing Then
					cmdToExecute.Parameters.Add("@KNU100SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KNU100SC", SqlDbType.NVarChar).Value = strKNU100SC
				End If
				If strOUT005SC Is Nothing Then
					cmdToExecute.Parameters.Add("@OUT005SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@OUT005SC", SqlDbType.NVarChar).Value = strOUT005SC
				End If
				If strOUT029SC Is Nothing Then
					cmdToExecute.Parameters.Add("@OUT029SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@OUT029SC", SqlDbType.NVarChar).Value = strOUT029SC
				End If
				' EYE075 is bound in all six groups: GRL, RST, SFR, TSL, SC and CN.
				If strEYE075SC Is Nothing Then
					cmdToExecute.Parameters.Add("@EYE075SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@EYE075SC", SqlDbType.NVarChar).Value = strEYE075SC
				End If
				If strTOP001SC Is Nothing Then
					cmdToExecute.Parameters.Add("@TOP001SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TOP001SC", SqlDbType.NVarChar).Value = strTOP001SC
				End If
				If strTOP033SC Is Nothing Then
					cmdToExecute.Parameters.Add("@TOP033SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TOP033SC", SqlDbType.NVarChar).Value = strTOP033SC
				End If
				' TOP073 has a parameter in every group except CN.
				If strTOP073SC Is Nothing Then
					cmdToExecute.Parameters.Add("@TOP073SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TOP073SC", SqlDbType.NVarChar).Value = strTOP073SC
				End If
				If strCHK078SC Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK078SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK078SC", SqlDbType.NVarChar).Value = strCHK078SC
				End If
				If strTFL051SC Is Nothing Then
					cmdToExecute.Parameters.Add("@TFL051SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TFL051SC", SqlDbType.NVarChar).Value = strTFL051SC
				End If
				If strTFL064SC Is Nothing Then
					cmdToExecute.Parameters.Add("@TFL064SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TFL064SC", SqlDbType.NVarChar).Value = strTFL064SC
				End If
				If strBRI056SC Is Nothing Then
					cmdToExecute.Parameters.Add("@BRI056SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@BRI056SC", SqlDbType.NVarChar).Value = strBRI056SC
				End If
				If strBRI057SC Is Nothing Then
					cmdToExecute.Parameters.Add("@BRI057SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@BRI057SC", SqlDbType.NVarChar).Value = strBRI057SC
				End If
				' FQshinSC and HQshinSC do not follow the letters-plus-number pattern of their
				' neighbours, but they are bound the same way. Each @name must match the SET text
				' exactly.
				If strFQshinSC Is Nothing Then
					cmdToExecute.Parameters.Add("@FQshinSC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@FQshinSC", SqlDbType.NVarChar).Value = strFQshinSC
				End If
				If strHQshinSC Is Nothing Then
					cmdToExecute.Parameters.Add("@HQshinSC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@HQshinSC", SqlDbType.NVarChar).Value = strHQshinSC
				End If
				' The CN group has only three columns, OUT005CN, EYE075CN and BRI056CN, bound here
				' in the order the SET list gives them.
				If strOUT005CN Is Nothing Then
					cmdToExecute.Parameters.Add("@OUT005CN", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@OUT005CN", SqlDbType.NVarChar).Value = strOUT005CN
				End If
				If strEYE075CN Is Nothing Then
					cmdToExecute.Parameters.Add("@EYE075CN", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@EYE075CN", SqlDbType.NVarChar).Value = strEYE075CN
				End If
				If strBRI056CN Is Nothing Then
					cmdToExecute.Parameters.Add("@BRI056CN", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@BRI056CN", SqlDbType.NVarChar).Value = strBRI056CN
				End If
				' The late GRL columns start here and run from TDR034GRL to CHK078GRL. OUT005GRL
				' comes later still, as the second-last Add in the method.
				If strTDR034GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@TDR034GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TDR034GRL", SqlDbType.NVarChar).Value = strTDR034GRL
				End If
				' TDR063 appears only here. Every other TDR column uses 034 or 062.
				If strTDR063GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@TDR063GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TDR063GRL", SqlDbType.NVarChar).Value = strTDR063GRL
				End If
				If strRMP005GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP005GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP005GRL", SqlDbType.NVarChar).Value = strRMP005GRL
				End If
				If strCHK074GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK074GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK074GRL", SqlDbType.NVarChar).Value = strCHK074GRL
				End If
				If strCHK078GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK078GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK078GRL", SqlDbType.NVarChar).Value = strCHK078GRL
				End If
				' RMP087RST and CHK074RST are the late RST columns. Together with RMP005RST at the
				' very end, they are the three RST columns bound outside the first RST run.
				If strRMP087RST Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP087RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP087RST", SqlDbType.NVarChar).Value = strRMP087RST
				End If
				If strCHK074RST Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK074RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK074RST", SqlDbType.NVarChar).Value = strCHK074RST
				End If
				If strTDR062TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@TDR062TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TDR062TSL", SqlDbType.NVarChar).Value = strTDR062TSL
				End If
				If strRMP032TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP032TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP032TSL", SqlDbType.NVarChar).Value = strRMP032TSL
				End If
				' RMP087 has SFR, RST, TSL and SC columns. Its RST, TSL and SC columns all fall in
				' the late part of the list.
				If strRMP087TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP087TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP087TSL", SqlDbType.NVarChar).Value = strRMP087TSL
				End If
				If strCHK081TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK081TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK081TSL", SqlDbType.NVarChar).Value = strCHK081TSL
				End If
				If strCHK082TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK082TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK082TSL", SqlDbType.NVarChar).Value = strCHK082TSL
				End If
				If strTFL052TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@TFL052TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TFL052TSL", SqlDbType.NVarChar).Value = strTFL052TSL
				End If
				If strTFL064TSL Is Nothing Then
					cmdToExecute.Parameters.Add("@TFL064TSL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TFL064TSL", SqlDbType.NVarChar).Value = strTFL064TSL
				End If
				' Each new column adds one more parameter to this single request. SQL Server
				' accepts at most 2,100 parameters per request, which limits how far this
				' one-statement form can grow.
				If strRMP131SC Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP131SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP131SC", SqlDbType.NVarChar).Value = strRMP131SC
				End If
				If strRMP087SC Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP087SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP087SC", SqlDbType.NVarChar).Value = strRMP087SC
				End If
				If strCHK068SC Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK068SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK068SC", SqlDbType.NVarChar).Value = strCHK068SC
				End If
				If strCHK074SC Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK074SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK074SC", SqlDbType.NVarChar).Value = strCHK074SC
				End If
				If strCHK081SC Is Nothing Then
					cmdToExecute.Parameters.Add("@CHK081SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@CHK081SC", SqlDbType.NVarChar).Value = strCHK081SC
				End If
				' TFL052SC is the last of the suffix-grouped SC columns. After it come NLIS,
				' Yield, GradeMethod, the three Hot values, OUT005GRL and RMP005RST.
				If strTFL052SC Is Nothing Then
					cmdToExecute.Parameters.Add("@TFL052SC", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@TFL052SC", SqlDbType.NVarChar).Value = strTFL052SC
				End If
				' NLIS is bound as NVarChar, so a value made only of digits is still sent as text
				' with any leading zeros kept. For example, "00123" stays 00123 and does not
				' become 123, as long as the column is a text type.
				If strNLIS Is Nothing Then
					cmdToExecute.Parameters.Add("@NLIS", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@NLIS", SqlDbType.NVarChar).Value = strNLIS
				End If
				' Yield is also sent as NVarChar text, so any conversion to a numeric column
				' happens on the server.
				If strYield Is Nothing Then
					cmdToExecute.Parameters.Add("@Yield", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@Yield", SqlDbType.NVarChar).Value = strYield
				End If
				' GradeMethod is text, unlike GradeCode, which was bound as a Float much earlier.
				' They are separate columns, and neither is set from the other here.
				If strGradeMethod Is Nothing Then
					cmdToExecute.Parameters.Add("@GradeMethod", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@GradeMethod", SqlDbType.NVarChar).Value = strGradeMethod
				End If
				' Unlike HumpCold, this reading is sent as NVarChar text. Any conversion to the
				' column's type happens on the server, and a value it cannot convert fails the
				' whole UPDATE, not just this field.
				If strHumpHot Is Nothing Then
					cmdToExecute.Parameters.Add("@HumpHot", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@HumpHot", SqlDbType.NVarChar).Value = strHumpHot
				End If
				' OSSCold went out as a Float earlier, but OSSHot goes out as text. A caller
				' holding a Double must turn it into a String first, for example 12.5 into "12.5",
				' and the decimal separator then depends on how the caller formats it.
				If strOSSHot Is Nothing Then
					cmdToExecute.Parameters.Add("@OSSHot", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@OSSHot", SqlDbType.NVarChar).Value = strOSSHot
				End If
				If strRFTHot Is Nothing Then
					cmdToExecute.Parameters.Add("@RFTHot", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RFTHot", SqlDbType.NVarChar).Value = strRFTHot
				End If
				' OUT005GRL is bound here, apart from the other GRL columns, because that is where
				' the SET list names it. Its position has no effect on binding.
				If strOUT005GRL Is Nothing Then
					cmdToExecute.Parameters.Add("@OUT005GRL", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@OUT005GRL", SqlDbType.NVarChar).Value = strOUT005GRL
				End If
				' Every Add, including this last one, must come before ExecuteNonQuery, because a
				' parameter added after the statement has run has no effect. A @name with no Add
				' shows up only when the statement executes, not while the parameters are being
				' built.
				If strRMP005RST Is Nothing Then
					cmdToExecute.Parameters.Add("@RMP005RST", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@RMP005RST", SqlDbType.NVarChar).Value = strRMP005RST
				End If

				' Runs the single UPDATE once, with every column bound above, so its column
				' changes either all apply or none do. The returned row count is discarded, so an
				' update that changes no rows returns normally with nothing to show for it. A
				' closed connection, a transaction that does not belong to the connection, a
				' timeout or a server rejection all raise an exception here and end up in the
				' handlers below.
				cmdToExecute.ExecuteNonQuery()

			End Using
		Catch exCause As System.Threading.ThreadAbortException
			' Caught ahead of the general Exception handler so that a thread abort passes through
			' with its own type. Otherwise it would be wrapped in an ApplicationException.
			Throw

		Catch exCause As Exception
			' Every other failure is rethrown as ApplicationException. The message carries the
			' method, the table name and the original message, and the original exception is kept
			' as InnerException. A caller that needs the SqlException number or class has to read
			' it from InnerException. Nothing is rolled back here, so after this error it is up to
			' the caller's transaction whether earlier work in it survives.
			Throw New ApplicationException("clsDbMSAMasterTestFile.Update: Error updating record in table ""MSAMasterTestFile"": " & exCause.Message, exCause)

		End Try
	End Sub


End Class
