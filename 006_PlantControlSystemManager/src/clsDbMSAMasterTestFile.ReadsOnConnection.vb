' Runs read-only SELECTs against the MSAMasterTestFile table over a connection the caller already
' holds, and returns the rows as a typed DataSet, a single typed row or a whole typed table. Each
' method builds the same fixed column list and may append a WHERE clause derived from the
' SqlParameter names it is given. It then runs the query through a SqlDataAdapter with a 30-second
' timeout and wraps any failure in an ApplicationException that keeps the original as
' InnerException. Parameter names double as column names, so "@Plant" filters on [Plant]. The Like
' variants compare String values with LIKE and all other values with =, while the parameterised
' GetDataRow overload uses = throughout, and no method here disposes the connection or transaction
' it is passed.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region "GetRecordLike"

	''' ----------------------------------------------------------------------------------------
	''' <summary>Return typed DataSet of clsDsMSAMasterTestFile containing all 
	''' records from the table using a LIKE query based on the SqlParameters passed</summary>
	''' 
	''' <param name="scConnection">An open and configured SqlConnection.</param>
	''' <param name="aspParams">SqlParameter(s) containing the desired query parameters</param>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
						ParamArray ByVal aspParams As SqlParameter()) As clsDsMSAMasterTestFile

		' Everything runs inside this Try, including the parameter-name check below. That
		' validation error therefore reaches the caller wrapped by the generic Catch at the end,
		' not in the form in which it was thrown.
		Try
			Dim strSQL As String
			' Holds one predicate per parameter, in the order the parameters were passed; they are
			' joined with AND below.
			Dim asWhereParams As New List(Of String)

			' The same column list is repeated in every method of this file, so a column change
			' must be made in each copy to keep their results alike.
			strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], " & _
						"[BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], " & _
						"[RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], " & _
						"[RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], " & _
						"[TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], " & _
						"[RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], " & _
						"[GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], " & _
						"[STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], " & _
						"[KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], " & _
						"[TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], " & _
						"[STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], " & _
						"[RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], " & _
						"[TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], " & _
						"[CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], " & _
						"[BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], " & _
						"[RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], " & _
						"[KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], " & _
						"[TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], " & _
						"[CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], " & _
						"[RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], " & _
						"[CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], " & _
						"[CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], " & _
						"[KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], " & _
						"[EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], " & _
						"[CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], " & _
						"[CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], " & _
						"[OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], " & _
						"[TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], " & _
						"[OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], " & _
						"[CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], " & _
						"[RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], " & _
						"[RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], " & _
						"[GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
						"FROM [MSAMasterTestFile]"

			' An empty ParamArray skips this loop, adds no WHERE clause and returns every row of
			' the table.
			For Each sp As System.Data.SqlClient.SqlParameter In aspParams
				' The name is used both as the SQL placeholder and, with the '@' stripped, as the
				' column name, so it must be written exactly as "@ColumnName".
				If Not sp.ParameterName.StartsWith("@") Then
					' A name without '@' stops the call before any SQL is sent.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				' Only values whose runtime type is String get LIKE; Nothing, DBNull.Value,
				' numbers and dates fall to the equality branch. For example @Producer = "AB%"
				' gives "[Producer] LIKE @Producer", while @BodyNo = 42 gives "[BodyNo] =
				' @BodyNo".
				If TypeOf sp.Value Is String Then
					' Trim removes '@' from both ends, so "@Plant" becomes [Plant]. Any % or _
					' wildcard must already be in the value itself; without one, LIKE largely acts
					' as an exact match.
					asWhereParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
				Else
					' With DBNull.Value this produces "= NULL", which matches no rows under SQL
					' Server's default ANSI_NULLS setting.
					asWhereParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next sp

			If asWhereParams.Count > 0 Then
				' Two parameters give for example "FROM [MSAMasterTestFile] WHERE [Producer] LIKE
				' @Producer AND [BodyNo] = @BodyNo". Every condition must hold, and there is no OR
				' form.
				strSQL &= " WHERE " & Join(asWhereParams.ToArray, " AND ")
			End If

			' No transaction is given to this command, so it can only run on a connection with no
			' pending local transaction. SqlClient rejects such a command when a transaction is
			' open, and that error surfaces through the wrapping Catch below.
			Using scCmd As New SqlCommand(strSQL, scConnection)
				' The value is in seconds, and every query in this file uses the same value.
				scCmd.CommandTimeout = 30
				' The caller's parameter objects are attached directly, not copied. A SqlParameter
				' can belong to only one parameter collection at a time, so the same instances
				' cannot be added to another command while this one holds them.
				scCmd.Parameters.AddRange(aspParams)
				' Fill opens the connection itself if it is closed and closes it again afterwards,
				' but it leaves an already open connection open.
				Using daData As New SqlDataAdapter(scCmd)
					' A new DataSet is created on every call. The caller receives it only if Fill
					' completes, because any exception leaves through the Throw below.
					GetRecordLike = New clsDsMSAMasterTestFile
					' Rows go into the DataSet table named "MSAMasterTestFile"; Fill creates a
					' table of that name if the DataSet has none.
					daData.Fill(GetRecordLike, "MSAMasterTestFile")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			' A ThreadAbortException is rethrown as it is, so the abort is not turned into the
			' ApplicationException wrapper below.
			Throw
		Catch ex As Exception
			' The message text is prefixed, and the original exception is kept as InnerException,
			' so callers that need the SQL error details must look there.
			Throw New ApplicationException("clsDbMSAMasterTestFile.GetRecord: Error retrieving " & _
				"data from table ""MSAMasterTestFile"": " & ex.Message, ex)
		End Try

	End Function
#End Region

#Region "GetDataRow... Functions"
	''' ----------------------------------------------------------------------------------------
	''' <summary>Return the first typed DataRow of clsDsMSAMasterTestFile from the table, 
	''' or Nothing if the table is empty</summary>
	''' 
	''' <param name="scConnection">An open and configured SqlConnection.</param>
	''' <param name="stTransaction">An open and configured SqlTransaction, or Nothing</param>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDrMSAMasterTestFile

		' The result stays Nothing when the query returns no rows, which is how callers tell an
		' empty table from a found row.
		GetDataRow = Nothing

		Try
			Dim strSQL As String

			strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], " & _
						"[BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], " & _
						"[RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], " & _
						"[RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], " & _
						"[TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], " & _
						"[RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], " & _
						"[GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], " & _
						"[STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], " & _
						"[KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], " & _
						"[TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], " & _
						"[STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], " & _
						"[RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], " & _
						"[TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], " & _
						"[CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], " & _
						"[BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], " & _
						"[RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], " & _
						"[KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], " & _
						"[TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], " & _
						"[CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], " & _
						"[RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], " & _
						"[CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], " & _
						"[CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], " & _
						"[KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], " & _
						"[EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], " & _
						"[CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], " & _
						"[CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], " & _
						"[OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], " & _
						"[TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], " & _
						"[OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], " & _
						"[CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], " & _
						"[RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], " & _
						"[RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], " & _
						"[GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
						"FROM [MSAMasterTestFile]"
			' stTransaction may be Nothing. When the connection has an open local transaction,
			' this argument must be that transaction or SqlClient refuses to run the command.
			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				Using daTemp As New SqlDataAdapter(cmdTemp)
					Using dt As New clsDtMSAMasterTestFile
						' Without a WHERE clause this loads every row of the table into memory in
						' order to return one of them.
						daTemp.Fill(dt)
						' With no ORDER BY the server decides which row comes first, so repeated
						' calls need not return the same record when the table holds several.
						If dt.Rows.Count > 0 Then GetDataRow = dt.Rows(0)
					End Using
				End Using
			End Using

		Catch exThread As System.Threading.ThreadAbortException
			' As above, the abort propagates without being wrapped.
			Throw
		Catch ex As Exception
			' Any SQL or fill error arrives here and is rethrown with the original kept as
			' InnerException.
			Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataRow: Error retrieving " & _
				"data from table ""MSAMasterTestFile"": " & ex.Message, ex)
		End Try

	End Function
	''' ----------------------------------------------------------------------------------------
	''' <summary>Return a single typed DataRow of clsDsMSAMasterTestFile containing all 
	''' records with the Primary Key specified from the table using a standard EQUALITY query 
	''' based on the SqlParameters passed</summary>
	''' 
	''' <param name="scConnection">An open and configured SqlConnection.</param>
	''' <param name="stTransaction">An open and configured SqlTransaction, or Nothing</param>
	''' <param name="aspParams">SqlParameter(s) structured as name, datatype, value</param>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
						ParamArray ByVal aspParams As SqlParameter()) As clsDrMSAMasterTestFile

		' Nothing is returned only when no row matches; errors throw instead.
		GetDataRow = Nothing

		Try
			Dim strSQL As String
			Dim asWhereParams As New List(Of String)

			strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], " & _
						"[BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], " & _
						"[RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], " & _
						"[RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], " & _
						"[TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], " & _
						"[RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], " & _
						"[GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], " & _
						"[STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], " & _
						"[KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], " & _
						"[TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], " & _
						"[STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], " & _
						"[RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], " & _
						"[TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], " & _
						"[CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], " & _
						"[BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], " & _
						"[RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], " & _
						"[KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], " & _
						"[TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], " & _
						"[CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], " & _
						"[RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], " & _
						"[CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], " & _
						"[CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], " & _
						"[KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], " & _
						"[EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], " & _
						"[CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], " & _
						"[CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], " & _
						"[OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], " & _
						"[TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], " & _
						"[OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], " & _
						"[CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], " & _
						"[RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], " & _
						"[RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], " & _
						"[GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
						"FROM [MSAMasterTestFile]"

			' Unlike GetDataRowLike, every parameter here becomes an equality test whatever its
			' value type, so a String value containing '%' is compared literally.
			For Each sp As System.Data.SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					' As in GetRecordLike, this error is raised inside the Try and comes out
					' wrapped by the Catch below.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				' For example, @EQSREF = 1234 yields "[EQSREF] = @EQSREF".
				asWhereParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
			Next sp

			' Called with no parameters, this overload behaves like the one above and returns
			' whichever row comes first from the whole table.
			If asWhereParams.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhereParams.ToArray, " AND ")
			End If
			' The command is bound to stTransaction, so it can read inside a transaction that is
			' open on the connection.
			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				' The same attachment rule applies as in GetRecordLike: these parameter instances
				' become part of this command's collection.
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlDataAdapter(cmdTemp)
					Using dt As New clsDtMSAMasterTestFile
						daTemp.Fill(dt)
						' When several rows match, only the first is returned and the rest are
						' discarded; with no ORDER BY, the server decides which row that is.
						If dt.Rows.Count > 0 Then GetDataRow = dt.Rows(0)
					End Using
				End Using
			End Using

		Catch exThread As System.Threading.ThreadAbortException
			' The abort is rethrown unchanged.
			Throw
		Catch ex As Exception
			' Failures are rethrown with the original as InnerException, so no partial row is
			' returned.
			Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataRow: Error retrieving " & _
				"data from table ""MSAMasterTestFile"": " & ex.Message, ex)
		End Try

	End Function
	''' ----------------------------------------------------------------------------------------
	''' <summary>Return a single typed DataRow of clsDsMSAMasterTestFile from the table 
	''' using a LIKE query for string values and an EQUALITY query otherwise, 
	''' based on the SqlParameters passed</summary>
	''' 
	''' <param name="scConnection">An open and configured SqlConnection.</param>
	''' <param name="stTransaction">An open and configured SqlTransaction, or Nothing</param>
	''' <param name="aspParams">SqlParameter(s) containing the desired query parameters</param>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
						ParamArray ByVal aspParams As SqlParameter()) As clsDrMSAMasterTestFile

		' Nothing means no row matched the combined LIKE and equality filter.
		GetDataRowLike = Nothing

		Try
			Dim strSQL As String
			Dim asWhereParams As New List(Of String)

			strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], " & _
						"[BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], " & _
						"[RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], " & _
						"[RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], " & _
						"[TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], " & _
						"[RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], " & _
						"[GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], " & _
						"[STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], " & _
						"[KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], " & _
						"[TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], " & _
						"[STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], " & _
						"[RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], " & _
						"[TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], " & _
						"[CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], " & _
						"[BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], " & _
						"[RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], " & _
						"[KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], " & _
						"[TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], " & _
						"[CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], " & _
						"[RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], " & _
						"[CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], " & _
						"[CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], " & _
						"[KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], " & _
						"[EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], " & _
						"[CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], " & _
						"[CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], " & _
						"[OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], " & _
						"[TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], " & _
						"[OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], " & _
						"[CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], " & _
						"[RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], " & _
						"[RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], " & _
						"[GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
						"FROM [MSAMasterTestFile]"

			For Each sp As System.Data.SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If
				' This is the same choice as in GetRecordLike: String values use LIKE and all
				' others use =, so a '%' in a string value acts as a wildcard here.
				If TypeOf sp.Value Is String Then
					asWhereParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
				Else
					asWhereParams.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next sp

			' With no parameters, no filter is added and the first row of the whole table comes
			' back.
			If asWhereParams.Count > 0 Then
				strSQL &= " WHERE " & Join(asWhereParams.ToArray, " AND ")
			End If
			' Unlike GetRecordLike, this command is bound to stTransaction, so it can read inside
			' an open transaction on the connection.
			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlDataAdapter(cmdTemp)
					Using dt As New clsDtMSAMasterTestFile
						' The whole match set is loaded before the first row is taken, so a broad
						' pattern such as "%" fetches the entire table.
						daTemp.Fill(dt)
						' Only the first matching row is returned, chosen by the server because
						' there is no ORDER BY.
						If dt.Rows.Count > 0 Then GetDataRowLike = dt.Rows(0)
					End Using
				End Using
			End Using

		Catch exThread As System.Threading.ThreadAbortException
			' The abort is rethrown unchanged.
			Throw
		Catch ex As Exception
			' Any other failure, including a parameter name without '@', is wrapped here with the
			' original as InnerException.
			Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataRow: Error retrieving " & _
				"data from table ""MSAMasterTestFile"": " & ex.Message, ex)
		End Try

	End Function
#End Region

#Region "GetDataTable... Functions"
	''' ----------------------------------------------------------------------------------------
	''' <summary>Return a typed DataTable of clsDtMSAMasterTestFile containing all records 
	''' from the table</summary>
	''' 
	''' <param name="scConnection">An open and configured SqlConnection.</param>
	''' <param name="stTransaction">An open and configured SqlTransaction, or Nothing</param>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDtMSAMasterTestFile

		' This method has no parameters and no WHERE clause, so it returns every row of the table.
		Try
			Dim strSQL As String

			strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], " & _
						"[BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], " & _
						"[RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], " & _
						"[RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], " & _
						"[TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], " & _
						"[RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], " & _
						"[GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], " & _
						"[STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], " & _
						"[KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], " & _
						"[TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], " & _
						"[STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], " & _
						"[RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], " & _
						"[TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], " & _
						"[CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], " & _
						"[BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], " & _
						"[RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], " & _
						"[KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], " & _
						"[TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], " & _
						"[CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], " & _
						"[RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], " & _
						"[CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], " & _
						"[CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], " & _
						"[KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], " & _
						"[EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], " & _
						"[CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], " & _
						"[CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], " & _
						"[OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], " & _
						"[TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], " & _
						"[OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], " & _
						"[CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], " & _
						"[RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], " & _
						"[RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], " & _
						"[GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
						"FROM [MSAMasterTestFile]"
			' When stTransaction is Nothing, the query runs outside any transaction; otherwise it
			' reads within that transaction.
			Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				Using daTemp As New SqlDataAdapter(cmdTemp)
					' The table is created before Fill, so an empty table comes back as an empty
					' clsDtMSAMasterTestFile rather than Nothing.
					GetDataTable = New clsDtMSAMasterTestFile
					' Fill matches result columns to the typed table's columns by name and adds
					' any column it does not find.
					daTemp.Fill(GetDataTable)
				End Using
			End Using

		Catch exThread As System.Threading.ThreadAbortException
			' The abort is rethrown unchanged.
			Throw
		Catch ex As Exception
			' On failure the caller receives no table, only this wrapped exception with the
			' original as InnerException.
			Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataTable: Error retrieving " & _
				"data from table ""MSAMasterTestFile"": " & ex.Message, ex)
		End Try

	End Function
#End Region


End Class
