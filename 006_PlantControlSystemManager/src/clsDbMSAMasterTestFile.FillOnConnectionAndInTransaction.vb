' Loads rows of the MSAMasterTestFile table into a DataSet table named "MSAMasterTestFile". Each
' method runs the same fixed column list and differs only in whether it filters, whether it sorts,
' and whether the command joins a caller's transaction. Filters come from SqlParameter objects:
' each parameter's name, without its leading "@", is used as the column name, and the parameter
' itself supplies the value, so a parameter name must match a column name. The caller owns the
' connection and any transaction. Every failure except a thread abort is rethrown as an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region "Fill Functions"

	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Try

			Dim strSQLCmd As String
			' Holds one predicate per parameter, in argument order; the predicates are later
			' joined with AND, so every condition must hold.
			Dim asWhere As New List(Of String)
			'-----------------------------------------------------------------------------------------
			strSQLCmd = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], " _
								& "[DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], " _
								& "[Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], " _
								& "[Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], " _
								& "[AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], " _
								& "[RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], " _
								& "[STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], " _
								& "[KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], " _
								& "[SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], " _
								& "[BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], " _
								& "[KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], " _
								& "[CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], " _
								& "[STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], " _
								& "[RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], " _
								& "[KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], " _
								& "[TOP033SFR], [TOP073SFR], " _
								& "[CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], " _
								& "[TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], " _
								& "[INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], " _
								& "[OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], " _
								& "[KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], " _
								& "[TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], " _
								& "[BRI057TSL], [BLD096SC], " _
								& "[CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], " _
								& "[KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], " _
								& "[CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], " _
								& "[BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], " _
								& "[TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], " _
								& "[TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], " _
								& "[TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], " _
								& "[Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " _
								& "FROM [MSAMasterTestFile]"
			'Add the WHERE clause:
			'-----------------------------------------------------------------------------------------

			For Each spParameter As SqlClient.SqlParameter In aspParams
				' The column name is derived by stripping "@", and the placeholder written into
				' the SQL must start with "@" to refer to the parameter. A name such as "Plant" is
				' therefore rejected before any SQL is built. The outer Catch wraps this exception
				' a second time.
				If spParameter.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If

				' A Nothing or DBNull value is not a String, so it takes the "=" branch. Under SQL
				' Server's default ANSI_NULLS setting, a comparison with NULL matches no rows.
				If TypeOf spParameter.Value Is String Then
					' Trim strips "@" from both ends of the name, so "@Plant" gives the column
					' "[Plant]" and the untrimmed name stays as the placeholder.
					asWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
				Else
					' Equality branch for numbers, dates and any other value that is not a String.
					asWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
				End If
			Next spParameter

			' With parameters @Plant and @Killdate this appends " WHERE [Plant] LIKE @Plant AND
			' [Killdate] = @Killdate". With no parameters, no WHERE is added and every row is
			' loaded.
			If asWhere.Count > 0 Then strSQLCmd &= " WHERE " & Join(asWhere.ToArray, " AND ")

			' strOrderBy is inserted as it stands.
			strSQLCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

			' The command is created without a transaction. ADO.NET refuses to run it on a
			' connection that has a pending local transaction, so callers inside a transaction
			' must use the overloads that take stTransaction.
			Using scCommand As New SqlClient.SqlCommand(strSQLCmd, scConnection)
				' Thirty seconds, after which SqlClient cancels the query and throws; the Catch
				' below then wraps that error.
				scCommand.CommandTimeout = 30
				' The placeholders in the WHERE text and the parameters added here both come from
				' aspParams, so they correspond one to one.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' SqlDataAdapter.Fill opens a closed connection and closes it again
					' afterwards, but leaves an already-open connection open. If the DataSet
					' already holds a "MSAMasterTestFile" table, rows are added to it; rows with a
					' matching primary key, if one is defined, are updated instead.
					sdaAdapter.Fill(dsDataSet, "MSAMasterTestFile")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unwrapped so that a thread abort is not turned into an ApplicationException
			' by the general handler below.
			Throw
		Catch Ex As Exception
			' Wraps every other error, including the missing-"@" check above, with the table name
			' and keeps the original as InnerException for diagnosis.
			Throw New ApplicationException("clsDbMSAMasterTestFile.Fill: Error retrieving data from table ""MSAMasterTestFile"": " & Ex.Message, Ex)
		End Try

	End Sub


	''' <summary>
	''' Loads the whole table with no filter and no ORDER BY, so the database decides the row order.
	''' The command is enlisted in stTransaction, which must belong to scConnection. With an open
	''' transaction the connection is already open, so Fill leaves it open.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

		Try

			Dim strSQLCmd As String
			'-----------------------------------------------------------------------------------------
			strSQLCmd = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], " _
								& "[DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], " _
								& "[Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], " _
								& "[Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], " _
								& "[AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], " _
								& "[RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], " _
								& "[STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], " _
								& "[KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], " _
								& "[SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], " _
								& "[BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], " _
								& "[KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], " _
								& "[CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], " _
								& "[STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], " _
								& "[RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], " _
								& "[KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], " _
								& "[TOP033SFR], [TOP073SFR], " _
								& "[CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], " _
								& "[TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], " _
								& "[INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], " _
								& "[OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], " _
								& "[KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], " _
								& "[TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], " _
								& "[BRI057TSL], [BLD096SC], " _
								& "[CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], " _
								& "[KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], " _
								& "[CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], " _
								& "[BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], " _
								& "[TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], " _
								& "[TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], " _
								& "[TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], " _
								& "[HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " _
								& "FROM [MSAMasterTestFile]"

			'-----------------------------------------------------------------------------------------

			Using scCommand As New SqlClient.SqlCommand(strSQLCmd, scConnection, stTransaction)
				' Same thirty-second limit as the other fills; a timeout surfaces through the
				' wrapped exception.
				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' Appends to or merges into the DataSet table in the same way as the other
					' fills, within the caller's transaction.
					sdaAdapter.Fill(dsDataSet, "MSAMasterTestFile")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Thread aborts pass through unchanged, as in the other fills.
			Throw
		Catch Ex As Exception
			' All other errors are wrapped with the table name and the original kept as the inner
			' exception.
			Throw New ApplicationException("clsDbMSAMasterTestFile.Fill: Error retrieving data from table ""MSAMasterTestFile"": " & Ex.Message, Ex)
		End Try

	End Sub


	''' <summary>
	''' Loads the whole table inside stTransaction, ordered by the term that OrderByTerm returns for
	''' strOrderBy. There is no filter, so ORDER BY follows FROM directly.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

		Try

			Dim strSQLCmd As String
			'-----------------------------------------------------------------------------------------
			strSQLCmd = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], " _
								& "[DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], " _
								& "[Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], " _
								& "[Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], " _
								& "[AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], " _
								& "[RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], " _
								& "[STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], " _
								& "[KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], " _
								& "[SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], " _
								& "[BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], " _
								& "[KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], " _
								& "[CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], " _
								& "[STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], " _
								& "[RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], " _
								& "[KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], " _
								& "[TOP033SFR], [TOP073SFR], " _
								& "[CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], " _
								& "[TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], " _
								& "[INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], " _
								& "[OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], " _
								& "[KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], " _
								& "[TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], " _
								& "[BRI057TSL], [BLD096SC], " _
								& "[CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], " _
								& "[KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], " _
								& "[CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], " _
								& "[BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], " _
								& "[TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], " _
								& "[TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], " _
								& "[TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], " _
								& "[Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " _
								& "FROM [MSAMasterTestFile] ORDER BY " & OrderByTerm(strOrderBy)


			'-----------------------------------------------------------------------------------------

			Using scCommand As New SqlClient.SqlCommand(strSQLCmd, scConnection, stTransaction)
				' Thirty-second limit, as in the other fills.
				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' Rows arrive in the ORDER BY sequence and are added to the DataSet table in
					' that order.
					sdaAdapter.Fill(dsDataSet, "MSAMasterTestFile")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Thread aborts are rethrown without wrapping.
			Throw
		Catch Ex As Exception
			' Other errors are wrapped with the table name, keeping the original.
			Throw New ApplicationException("clsDbMSAMasterTestFile.Fill: Error retrieving data from table ""MSAMasterTestFile"": " & Ex.Message, Ex)
		End Try

	End Sub


	''' <summary>
	''' Filters inside stTransaction, without sorting. Unlike FillLikeSort, every parameter uses
	''' "=", including strings. A value of "12%" therefore matches only the literal text 12%, not
	''' values that start with 12.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Try

			Dim strSQLCmd As String
			' Collects one equality predicate per parameter; they are joined with AND below.
			Dim asWhere As New List(Of String)
			'-----------------------------------------------------------------------------------------
			strSQLCmd = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], " _
								& "[DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], " _
								& "[Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], " _
								& "[Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], " _
								& "[AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], " _
								& "[RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], " _
								& "[STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], " _
								& "[KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], " _
								& "[SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], " _
								& "[BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], " _
								& "[KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], " _
								& "[CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], " _
								& "[STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], " _
								& "[RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], " _
								& "[KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], " _
								& "[TOP033SFR], [TOP073SFR], " _
								& "[CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], " _
								& "[TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], " _
								& "[INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], " _
								& "[OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], " _
								& "[KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], " _
								& "[TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], " _
								& "[BRI057TSL], [BLD096SC], " _
								& "[CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], " _
								& "[KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], " _
								& "[CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], " _
								& "[BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], " _
								& "[TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], " _
								& "[TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], " _
								& "[TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], " _
								& "[Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " _
								& "FROM [MSAMasterTestFile]"
			'Add the WHERE clause:
			'-----------------------------------------------------------------------------------------

			For Each spParameter As SqlClient.SqlParameter In aspParams
				' The name must begin with "@" because it is both the placeholder in the SQL and,
				' once "@" is stripped, the column name. Otherwise the method stops before
				' querying.
				If spParameter.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If

				' "@Lot" becomes "[Lot] = @Lot"; the same parameter object supplies the value
				' through the command's collection.
				asWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next spParameter

			' With no parameters the WHERE clause is skipped and the whole table is loaded within
			' the transaction.
			If asWhere.Count > 0 Then strSQLCmd &= " WHERE " & Join(asWhere.ToArray, " AND ")

			' Passing stTransaction lets the command run on a connection that has an open local
			' transaction, so it can read rows that transaction has changed but not yet committed.
			Using scCommand As New SqlClient.SqlCommand(strSQLCmd, scConnection, stTransaction)
				' Thirty-second limit, as in the other fills.
				scCommand.CommandTimeout = 30
				' Adds the same parameters that named the placeholders, so each placeholder in the
				' WHERE text has a matching value.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' The filtered rows are added to or merged into the "MSAMasterTestFile" table
					' of the DataSet.
					sdaAdapter.Fill(dsDataSet, "MSAMasterTestFile")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Thread aborts are rethrown without wrapping.
			Throw
		Catch Ex As Exception
			' Other errors, including a missing "@", are wrapped with the table name and the
			' original kept as the inner exception.
			Throw New ApplicationException("clsDbMSAMasterTestFile.Fill: Error retrieving data from table ""MSAMasterTestFile"": " & Ex.Message, Ex)
		End Try

	End Sub


	''' <summary>
	''' Combines the equality filter with sorting inside stTransaction. It builds SELECT, then
	''' WHERE, then ORDER BY, which is the order SQL requires.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Try

			Dim strSQLCmd As String
			' One equality predicate per parameter, joined with AND below.
			Dim asWhere As New List(Of String)
			'-----------------------------------------------------------------------------------------
			strSQLCmd = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], " _
								& "[DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], " _
								& "[Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], " _
								& "[Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], " _
								& "[AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], " _
								& "[RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], " _
								& "[STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], " _
								& "[KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], " _
								& "[SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], " _
								& "[BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], " _
								& "[KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], " _
								& "[CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], " _
								& "[STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], " _
								& "[RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], " _
								& "[KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], " _
								& "[TOP033SFR], [TOP073SFR], " _
								& "[CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], " _
								& "[TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], " _
								& "[INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], " _
								& "[OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], " _
								& "[KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], " _
								& "[TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], " _
								& "[BRI057TSL], [BLD096SC], " _
								& "[CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], " _
								& "[KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], " _
								& "[CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], " _
								& "[BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], " _
								& "[TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], " _
								& "[TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], " _
								& "[TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], " _
								& "[Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " _
								& "FROM [MSAMasterTestFile]"
			'Add the WHERE clause:
			'-----------------------------------------------------------------------------------------

			For Each spParameter As SqlClient.SqlParameter In aspParams
				' Rejects names without "@" for the same reason as the other filtering overloads:
				' the name serves both as the placeholder and, once stripped, as the column name.
				If spParameter.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If

				' Strings are compared with "=" here as well; only FillLikeSort uses LIKE.
				asWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next spParameter

			' With no parameters, the result is a sorted load of the whole table.
			If asWhere.Count > 0 Then strSQLCmd &= " WHERE " & Join(asWhere.ToArray, " AND ")

			' Appended only after any WHERE clause, because ORDER BY must follow WHERE. For
			' example: "... WHERE [Plant] = @Plant ORDER BY " followed by the OrderByTerm result.
			strSQLCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Enlisted in the caller's transaction, like the other transaction overloads.
			Using scCommand As New SqlClient.SqlCommand(strSQLCmd, scConnection, stTransaction)
				' Thirty-second limit, as in the other fills.
				scCommand.CommandTimeout = 30
				' The placeholders and the parameter collection both come from aspParams, so they
				' match one to one.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' Filtered, sorted rows are added to or merged into the DataSet's
					' "MSAMasterTestFile" table.
					sdaAdapter.Fill(dsDataSet, "MSAMasterTestFile")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Thread aborts are rethrown without wrapping.
			Throw
		Catch Ex As Exception
			' Other errors are wrapped with the table name, and the original is kept as the inner
			' exception.
			Throw New ApplicationException("clsDbMSAMasterTestFile.Fill: Error retrieving data from table ""MSAMasterTestFile"": " & Ex.Message, Ex)
		End Try

	End Sub

#End Region

End Class
