' Loads rows of the MSAMasterTestFile table into a caller-supplied DataSet, always into a
' DataTable of that name and always with the same fixed column list. Each Fill variant builds its
' SELECT text, may add a WHERE clause derived from SqlParameter names and an ORDER BY clause from
' a caller string, and then runs it through a SqlDataAdapter on the caller's connection. A WHERE
' clause compares each parameter with the column named like the parameter minus its '@', so
' parameter names double as column names. Every failure, including the input checks, reaches the
' caller as an ApplicationException wrapping the original, except a thread abort, which passes
' through untouched.
Imports System.Collections.Generic
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region "Fill Methods"

	''' <summary>
	''' Loads every row with no filter or sort, so the row order is whatever SQL Server returns.
	''' SqlDataAdapter.Fill opens the connection if it is closed and closes it again afterwards, but
	''' leaves an already open connection open, so callers may pass it in either state.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

		Try

			' The column list is repeated verbatim in all five methods here. Adding or removing a
			' column means editing every copy, so that the DataTable schema stays the same
			' whichever method filled it.
			Dim strSQL As String = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"

			' The Using blocks dispose the command and the adapter even when Fill throws, before
			' the Catch below wraps the error.
			Using scCommand As New SqlCommand(strSQL, scConnection)

				' Thirty seconds is the SqlCommand default, set explicitly here. A read running
				' past it raises a SqlException, which the generic Catch wraps.
				scCommand.CommandTimeout = 30
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					' Rows go into the table named MSAMasterTestFile, which is created on first
					' use. If the DataSet already holds that table, rows are appended, or
					' refreshed by key when it has a primary key, rather than replacing its
					' contents.
					sdaDataAdapter.Fill(dsDataSet, "MSAMasterTestFile")
				End Using ' sdaDataAdapter

			End Using ' scCommand

		Catch exError As ThreadAbortException

			' ThreadAbortException is rethrown as is, so an abort is not reported to callers as a
			' data retrieval error.
			Throw

		Catch exError As Exception

			' The wrapper keeps the original exception as InnerException and prefixes its message.
			' Callers can catch one exception type while a SqlException's details stay reachable.
			Throw New System.ApplicationException("clsDbMSAMasterTestFile.Fill: Error retrieving data from table ""MSAMasterTestFile"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Runs the same query as Fill but always sorted. The order text is checked against the regex,
	''' then passed through OrderByTerm, whose result is placed straight after ORDER BY. Because
	''' that keyword is always emitted, OrderByTerm has to give a non-empty term. A Nothing order
	''' string skips the regex check and reaches OrderByTerm as Nothing.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

		Try

			' Only column names, each with an optional ASC or DESC, pass. For example
			' "[Killdate] DESC, [BodyNo]" is accepted, while any text containing quotes,
			' semicolons, dashes or parentheses is rejected before it reaches the SQL.
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				' This is thrown inside the Try, so the caller actually receives it wrapped by the
				' generic Catch, with the "Error retrieving data" prefix in front of this message.
				Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If

			' The sort text is concatenated rather than parameterised, because SQL parameters
			' cannot stand for column names. That is why the regex check has to run before this
			' line.
			Dim strSQL As String = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile] ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "MSAMasterTestFile")
				End Using ' sdaDataAdapter

			End Using ' scCommand

		Catch exError As ThreadAbortException

			Throw

		Catch exError As Exception

			Throw New System.ApplicationException("clsDbMSAMasterTestFile.Fill: Error retrieving data from table ""MSAMasterTestFile"": " & exError.Message, exError)

		End Try

	End Sub

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try


			Dim strSQL As String = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"

			'Dynamically create the WHERE SQL Statement
			Dim alFields As New List(Of String)
			For Each spParam As SqlParameter In aspParams

				' The '@' is required because the name appears twice in the SQL: once stripped, as
				' the column name, and once whole, as the placeholder SqlClient binds the value
				' to.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Trim strips '@' from both ends, so '@Plant' becomes [Plant], and the parameter
				' name must match a column exactly. A DBNull value produces "= @Plant" with a NULL
				' value, which matches no rows under SQL Server's default ANSI_NULLS setting.
				alFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			' The WHERE is added only when at least one parameter was given, since a bare WHERE
			' with nothing after it would not parse.
			If (alFields.Count > 0) Then
				strSQL &= " WHERE " & Join(alFields.ToArray(), " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				'Add the parameters that were passed in
				scCommand.Parameters.AddRange(aspParams)
				' The parameters were attached just above, after the text was built from the same
				' array. The placeholders in the WHERE clause and the bound values therefore
				' always correspond one to one.
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "MSAMasterTestFile")
				End Using ' sdaDataAdapter

			End Using ' scCommand

		Catch exError As ThreadAbortException

			Throw

		Catch exError As Exception

			Throw New System.ApplicationException("clsDbMSAMasterTestFile.Fill: Error retrieving data from table ""MSAMasterTestFile"": " & exError.Message, exError)

		End Try

	End Sub

	''' <summary>
	''' Combines the parameter filter with an optional sort. Unlike the other FillSort, a Nothing or
	''' blank order string is allowed and simply leaves the rows unsorted. The validated text is
	''' appended as given rather than through OrderByTerm.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try

			Dim strSQL As String = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"

			'Dynamically create the WHERE SQL Statement
			Dim alFields As New List(Of String)
			' Parameter names are checked before the order string is validated, so when both
			' inputs are bad, the parameter name error is the one reported.
			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				alFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			If (alFields.Count > 0) Then
				strSQL &= " WHERE " & Join(alFields.ToArray(), " AND ")
			End If

			' This is the same regex gate as in the other FillSort. It must stay ahead of the
			' concatenation below, because this text goes into the SQL unchanged.
			If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
				Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If

			' The sort is appended after the WHERE clause because SQL requires ORDER BY to follow
			' it. Whitespace-only input is treated like Nothing and adds no clause.
			If strOrderBy IsNot Nothing AndAlso strOrderBy.Trim().Length > 0 Then
				strSQL &= " ORDER BY " & strOrderBy
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				'Add the parameters that were passed in
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "MSAMasterTestFile")
				End Using ' sdaDataAdapter

			End Using ' scCommand

		Catch exError As ThreadAbortException

			Throw

		Catch exError As Exception

			Throw New System.ApplicationException("clsDbMSAMasterTestFile.Fill: Error retrieving data from table ""MSAMasterTestFile"": " & exError.Message, exError)

		End Try

	End Sub


	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try


			Dim strSQL As String = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"

			'Dynamically create the WHERE SQL Statement
			Dim alFields As New List(Of String)
			For Each spParam As SqlParameter In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' The test is on the runtime type of Value, not on SqlDbType. A string value still
				' gets LIKE whatever SqlDbType was set, and a DBNull value, not being a String,
				' falls to the equality branch.
				If TypeOf (spParam.Value) Is String Then
					' A string without % or _ makes LIKE act as an equality test, so plain values
					' still work through this method.
					alFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					alFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next

			' As in the other filters, the conditions are joined with AND, so a row must satisfy
			' every parameter, whether it is matched with LIKE or with =.
			If (alFields.Count > 0) Then
				strSQL &= " WHERE " & Join(alFields.ToArray(), " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 30
				'Add the parameters that were passed in
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "MSAMasterTestFile")
				End Using ' sdaDataAdapter

			End Using ' scCommand

		Catch exError As ThreadAbortException

			Throw

		Catch exError As Exception

			' This uses the same message prefix as the other methods. The InnerException carries
			' the SqlException or validation error that identifies the actual cause.
			Throw New System.ApplicationException("clsDbMSAMasterTestFile.Fill: Error retrieving data from table ""MSAMasterTestFile"": " & exError.Message, exError)

		End Try

	End Sub

#End Region


End Class ' clsDbMSAMasterTestFile
