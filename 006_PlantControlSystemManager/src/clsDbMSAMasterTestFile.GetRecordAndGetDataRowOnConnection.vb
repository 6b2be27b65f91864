' Reads rows of the MSAMasterTestFile SQL Server table in two ways: into a new typed DataSet over
' a connection each call opens and closes itself, or as a single typed row over a connection the
' caller supplies and keeps. Every method runs one fixed SELECT over the full column list. The
' parameterised overloads add a WHERE clause whose column names come from the SqlParameter names
' with the '@' stripped, so a parameter named @Plant filters on [Plant]. GetRecordLike differs
' only in comparing string values with LIKE instead of =. Every method rethrows any failure other
' than a thread abort as an ApplicationException that carries the original exception as
' InnerException.
Partial Friend Class clsDbMSAMasterTestFile

#Region "Database Functions"


#Region "GetRecord"

	''' <summary>
	''' Retrieves the contents of the database table as a DataSet.
	''' </summary>
	''' <returns>clsDsMSAMasterTestFile</returns>
	''' <remarks>This function retrieves all the rows and columns of the database table.</remarks>
	Friend Shared Function GetRecord() As clsDsMSAMasterTestFile

		' Stays unassigned until the adapter fills it. Any failure before that point leaves by a
		' throw, so the Return below only runs after the set has been filled.
		Dim ds As clsDsMSAMasterTestFile

		Try
			Dim sSQL As String
			' Names each column explicitly, quoted in square brackets, and the other methods of
			' this file repeat this list, so adding or removing a column means editing each copy
			' to keep the returned shapes alike. No WHERE clause is added here, so every row of
			' the table is returned.
			sSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], " & _
			"[StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], " & _
			"[LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], " & _
			"[Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], " & _
			"[VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], " & _
			"[AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], " & _
			"[Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], " & _
			"[CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], " & _
			"[RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], " & _
			"[TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], " & _
			"[CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], " & _
			"[CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], " & _
			"[OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], " & _
			"[TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], " & _
			"[OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], " & _
			"[RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], " & _
			"[KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], " & _
			"[EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], " & _
			"[CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], " & _
			"[TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], " & _
			"[INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], " & _
			"[OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], " & _
			"[RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], " & _
			"[OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], " & _
			"[TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], " & _
			"[BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], " & _
			"[KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], " & _
			"[TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], " & _
			"[TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], " & _
			"[OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
			"[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], " & _
			"[TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], " & _
			"[TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], " & _
			"[CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], " & _
			"[HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM " & _
			"[MSAMasterTestFile]"

			' The connection is created and owned here. The Using block disposes it even when Open
			' or Fill throws, and disposing also returns it to the pool.
			Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlClient.SqlCommand(sSQL, cnConnection)
					' After thirty seconds the query is abandoned, and the resulting SqlException
					' is wrapped by the general catch below.
					cmdCommand.CommandTimeout = 30
					Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
						' A fresh typed set is built on every call, and nothing is cached between
						' calls.
						ds = New clsDsMSAMasterTestFile()

						' Rows go into the DataTable named MSAMasterTestFile inside the typed set.
						' Fill creates a table of that name if the set has none, so this name must
						' match the typed table's name for the rows to land in it.
						adpAdapter.Fill(ds, "MSAMasterTestFile")
					End Using
				End Using

				' Closes explicitly on the success path; on an exception the Using block's dispose
				' closes the connection instead.
				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' Rethrown unchanged so a thread abort keeps its own type instead of being wrapped as
			' an ApplicationException by the general catch below.
			Throw
		Catch ex As Exception
			' Wraps any other failure, keeping the original both as InnerException and in the
			' message text, so callers can catch a single exception type.
			Throw New ApplicationException("clsDbMSAMasterTestFile.GetRecord: Error retrieving data " & _
			 "from table ""MSAMasterTestFile"": " & ex.Message, ex)
		End Try

		' An empty result still yields a set containing an empty table, not Nothing.
		Return ds

	End Function

	''' <summary>
	''' <para>Retrieves the contents of the database table as a DataSet.</para>
	''' <para>Rows returned can be constrained by passing parameters as name-value pairs.</para>
	''' </summary>
	''' <param name="aspParams">An array of SqlParameter objects representing input parameters 
	''' to be used as criteria in the query.</param>
	''' <returns>clsDsMSAMasterTestFile</returns>
	''' <remarks>This function will return row(s) that match the criteria represented by the 
	''' input parameters.</remarks>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAMasterTestFile

		Dim ds As clsDsMSAMasterTestFile

		Try
			Dim sSQL As String
			' Collects one condition per parameter. The conditions are joined with AND, so every
			' one must hold for a row to be returned.
			Dim asWhereClauseElements As New List(Of String)()
			sSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], " & _
			"[StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], " & _
			"[LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], " & _
			"[Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], " & _
			"[VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], " & _
			"[AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], " & _
			"[Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], " & _
			"[CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], " & _
			"[RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], " & _
			"[TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], " & _
			"[CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], " & _
			"[CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], " & _
			"[OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], " & _
			"[TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], " & _
			"[OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], " & _
			"[RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], " & _
			"[KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], " & _
			"[EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], " & _
			"[CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], " & _
			"[TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], " & _
			"[INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], " & _
			"[OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], " & _
			"[RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], " & _
			"[OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], " & _
			"[TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], " & _
			"[BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], " & _
			"[KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], " & _
			"[TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], " & _
			"[TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], " & _
			"[OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
			"[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], " & _
			"[TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], " & _
			"[TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], " & _
			"[CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], " & _
			"[HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM " & _
			"[MSAMasterTestFile]"

			' Called with no arguments, the ParamArray is an empty array. The loop then does
			' nothing, no WHERE is added, and the whole table comes back, as with the
			' parameterless overload.
			For Each spParam As SqlClient.SqlParameter In aspParams
				' The name serves as both the column name and the placeholder, so it must start
				' with '@'. A name such as 'Plant' fails here, and the general catch then wraps
				' this ApplicationException in another one, so the missing '@' text appears in
				' both the outer message and InnerException.
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " _
					 & "Parameter: " & spParam.ParameterName)
				' Trim strips '@' from both ends to get the column, so @Plant becomes [Plant] =
				' @Plant. Only the name enters the SQL text; the value travels as a bound
				' parameter. Each parameter name must therefore equal a column name, or the server
				' rejects the query for naming an invalid column.
				asWhereClauseElements.Add("[" & spParam.ParameterName.Trim(New Char() _
				 {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' Example: parameters @Plant and @BodyNo give WHERE [Plant] = @Plant AND [BodyNo] =
			' @BodyNo. The conditions follow the order in which the arguments were passed.
			If asWhereClauseElements.Count > 0 Then _
			 sSQL &= " WHERE " & Join(asWhereClauseElements.ToArray(), " AND ")

			Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlClient.SqlCommand(sSQL, cnConnection)
					cmdCommand.CommandTimeout = 30
					' Binds the same parameter objects the caller passed, whose names match the
					' placeholders built above. A SqlParameter can belong to only one command's
					' collection at a time, so each call should be given its own parameter
					' instances.
					cmdCommand.Parameters.AddRange(aspParams)
					Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
						' Created only after the WHERE clause is built, so a bad parameter name
						' throws before any set exists.
						ds = New clsDsMSAMasterTestFile()

						' Uses the same table name as the parameterless overload, so callers read
						' results the same way whether or not they filter.
						adpAdapter.Fill(ds, "MSAMasterTestFile")
					End Using
				End Using

				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' Thread aborts pass through unwrapped, as in the parameterless overload.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAMasterTestFile.GetRecord: Error retrieving data " & _
			 "from table ""MSAMasterTestFile"": " & ex.Message, ex)
		End Try

		' When no rows match, the set holds an empty table rather than being Nothing.
		Return ds

	End Function

	''' <summary>
	''' <para>Retrieves the contents of the database table as a DataSet.</para>
	''' <para>Rows returned can be constrained by passing parameters as name-value pairs.</para>
	''' <para>This version, in contrast to GetRecord, supports 'like' semantics when comparing 
	''' string values.</para>
	''' </summary>
	''' <param name="aspParams">An array of SqlParameter objects representing input parameters 
	''' to be used as criteria in the query.</param>
	''' <returns>clsDsMSAMasterTestFile</returns>
	''' <remarks>This function will return row(s) that match the criteria represented by the 
	''' input parameters.</remarks>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAMasterTestFile

		Dim ds As clsDsMSAMasterTestFile

		Try
			Dim sSQL As String
			' One condition per parameter, joined with AND as in GetRecord. Only the comparison
			' operator depends on the parameter's value.
			Dim asWhereClauseElements As New List(Of String)()
			sSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], " & _
			"[StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], " & _
			"[LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], " & _
			"[Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], " & _
			"[VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], " & _
			"[AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], " & _
			"[Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], " & _
			"[CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], " & _
			"[RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], " & _
			"[TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], " & _
			"[CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], " & _
			"[CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], " & _
			"[OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], " & _
			"[TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], " & _
			"[OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], " & _
			"[RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], " & _
			"[KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], " & _
			"[EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], " & _
			"[CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], " & _
			"[TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], " & _
			"[INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], " & _
			"[OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], " & _
			"[RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], " & _
			"[OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], " & _
			"[TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], " & _
			"[BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], " & _
			"[KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], " & _
			"[TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], " & _
			"[TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], " & _
			"[OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
			"[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], " & _
			"[TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], " & _
			"[TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], " & _
			"[CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], " & _
			"[HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM " & _
			"[MSAMasterTestFile]"

			' Applies the same '@' check and column mapping as GetRecord.
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " _
					 & "Parameter: " & spParam.ParameterName)
				' The choice depends on the runtime type of Value. A String value such as 'AB%'
				' for @Plant gives [Plant] LIKE @Plant, so % and _ in the value act as wildcards,
				' matching Plant values that start with AB. A string with no wildcards compares
				' much as = would.
				If TypeOf spParam.Value Is String Then
					asWhereClauseElements.Add("[" & spParam.ParameterName.Trim(New Char() _
					 {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' Numbers, dates and other non-string values use plain equality. A DBNull
					' value also lands here, and = against NULL matches no row under SQL Server's
					' default ANSI null handling.
					asWhereClauseElements.Add("[" & spParam.ParameterName.Trim(New Char() _
					 {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Conditions of both kinds are joined with AND, for example [Plant] LIKE @Plant AND
			' [DaysAge] = @DaysAge.
			If asWhereClauseElements.Count > 0 Then _
			 sSQL &= " WHERE " & Join(asWhereClauseElements.ToArray(), " AND ")

			Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdCommand As New SqlClient.SqlCommand(sSQL, cnConnection)
					cmdCommand.CommandTimeout = 30
					' The bound values are the caller's own objects, so wildcards stay inside the
					' string values and the SQL text only ever holds the parameter names.
					cmdCommand.Parameters.AddRange(aspParams)
					Using adpAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
						ds = New clsDsMSAMasterTestFile()

						adpAdapter.Fill(ds, "MSAMasterTestFile")
					End Using
				End Using

				cnConnection.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbMSAMasterTestFile.GetRecord: Error retrieving data " & _
			 "from table ""MSAMasterTestFile"": " & ex.Message, ex)
		End Try

		' As with GetRecord, no match gives an empty table rather than Nothing.
		Return ds

	End Function


#End Region

#Region "Typed DataRow Retrieval"

	''' <summary>
	''' Retrieves the contents of the database table as a table-specific DataRow.
	''' </summary>
	''' <param name="scConnection">A SqlClient.SqlConnection that has already been
	''' opened.</param>
	''' <returns>clsDbMSAMasterTestFile.clsDrMSAMasterTestFile</returns>
	''' <remarks>This function retrieves all the rows and columns of the database table.
	''' If more than one row is returned, the first row will be returned.</remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsDrMSAMasterTestFile

		' Stays Nothing when the query returns no rows, and that is what the caller then receives.
		Dim drRow As clsDrMSAMasterTestFile = Nothing

		Try
			Dim sSQL As String
			' Selects the whole table with the same column list. Only the first row read is kept;
			' every other row is fetched and then discarded.
			sSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], " & _
			"[StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], " & _
			"[LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], " & _
			"[Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], " & _
			"[VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], " & _
			"[AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], " & _
			"[Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], " & _
			"[CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], " & _
			"[RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], " & _
			"[TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], " & _
			"[CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], " & _
			"[CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], " & _
			"[OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], " & _
			"[TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], " & _
			"[OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], " & _
			"[RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], " & _
			"[KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], " & _
			"[EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], " & _
			"[CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], " & _
			"[TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], " & _
			"[INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], " & _
			"[OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], " & _
			"[RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], " & _
			"[OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], " & _
			"[TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], " & _
			"[BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], " & _
			"[KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], " & _
			"[TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], " & _
			"[TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], " & _
			"[OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
			"[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], " & _
			"[TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], " & _
			"[TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], " & _
			"[CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], " & _
			"[HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM " & _
			"[MSAMasterTestFile]"

			' Runs on the caller's connection, which this method neither opens, closes nor
			' disposes, so the caller owns its lifetime. If the connection is passed in closed,
			' the adapter's Fill opens it and closes it again afterwards.
			Using cmdExecute As New SqlClient.SqlCommand(sSQL, scConnection)
				cmdExecute.CommandTimeout = 30

				Using adpRecord As New SqlClient.SqlDataAdapter(cmdExecute)
					' A typed table is filled directly instead of a DataSet, since only one row is
					' wanted.
					Using tblData As New clsDtMSAMasterTestFile()
						' With no ORDER BY, the server decides which row is read first, so the
						' query does not fix which row is returned.
						adpRecord.Fill(tblData)
						' Zero rows leave drRow as Nothing. The cast relies on
						' clsDtMSAMasterTestFile creating rows of the typed row class. The
						' returned row still refers to tblData as its Table after the Using block
						' ends.
						If tblData.Rows.Count > 0 Then _
						 drRow = CType(tblData.Rows(0), clsDbMSAMasterTestFile.clsDrMSAMasterTestFile)
					End Using
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			' Thread aborts keep their type here too.
			Throw
		Catch ex As Exception
			' Names GetDataRow in the message, so the failing method shows up in logs. The
			' original exception is kept as InnerException.
			Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataRow: Error retrieving " & _
			 "data from table ""MSAMasterTestFile"": " & ex.Message, ex)
		End Try

		' Returns either the first row or Nothing, so callers must test for Nothing before reading
		' any column.
		Return drRow

	End Function

	''' <summary>
	''' <para>Retrieves the contents of the database table as a table-specific DataRow.</para>
	''' <para>Rows returned can be constrained by passing parameters as name-value pairs.</para>
	''' </summary>
	''' <param name="scConnection">A SqlClient.SqlConnection that has already been
	''' opened.</param>
	''' <param name="aspParams">An array of SqlParameter objects representing input parameters 
	''' to be used as criteria in the query.</param>
	''' <returns>clsDbMSAMasterTestFile.clsDrMSAMasterTestFile</returns>
	''' <remarks>This function will return row(s) that match the criteria represented by the 
	''' input parameters. If more than one row is returned, the first row will be
	''' returned.</remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrMSAMasterTestFile

		' Nothing until a row is read from the filtered result.
		Dim drRow As clsDrMSAMasterTestFile = Nothing

		Try
			Dim sSQL As String
			Dim asWhereClauseElements As New List(Of String)()
			sSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], " & _
			"[StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], " & _
			"[LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], " & _
			"[Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], " & _
			"[VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], " & _
			"[AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], " & _
			"[Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], " & _
			"[CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], " & _
			"[RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], " & _
			"[TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], " & _
			"[CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], " & _
			"[CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], " & _
			"[OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], " & _
			"[TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], " & _
			"[OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], " & _
			"[RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], " & _
			"[KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], " & _
			"[EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], " & _
			"[CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], " & _
			"[TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], " & _
			"[INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], " & _
			"[OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], " & _
			"[RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], " & _
			"[OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], " & _
			"[TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], " & _
			"[BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], " & _
			"[KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], " & _
			"[TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], " & _
			"[TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], " & _
			"[OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
			"[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], " & _
			"[TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], " & _
			"[TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], " & _
			"[CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], " & _
			"[HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM " & _
			"[MSAMasterTestFile]"

			' Builds the filter exactly as the parameterised GetRecord does, with =, never LIKE,
			' and with the same '@' check.
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then _
					Throw New ApplicationException("Parameter name missing leading '@'. " _
					 & "Parameter: " & spParam.ParameterName)
				' Example: a parameter @EQSREF gives [EQSREF] = @EQSREF.
				asWhereClauseElements.Add("[" & spParam.ParameterName.Trim(New Char() _
				 {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' Each parameter narrows the match. If more than one row still qualifies, only the
			' first one read is returned.
			If asWhereClauseElements.Count > 0 Then _
			 sSQL &= " WHERE " & Join(asWhereClauseElements.ToArray(), " AND ")

			' Uses the caller's connection here as well and does not close it.
			Using cmdExecute As New SqlClient.SqlCommand(sSQL, scConnection)
				cmdExecute.CommandTimeout = 30
				' The parameter objects join this command's collection, so the same ownership rule
				' applies as in GetRecord.
				cmdExecute.Parameters.AddRange(aspParams)

				Using adpRecord As New SqlClient.SqlDataAdapter(cmdExecute)
					Using tblData As New clsDtMSAMasterTestFile()
						' A query that matches nothing leaves the table empty, and that is not an
						' error.
						adpRecord.Fill(tblData)
						' The same cast and first-row rule apply as in the unfiltered GetDataRow.
						If tblData.Rows.Count > 0 Then _
						 drRow = CType(tblData.Rows(0), clsDbMSAMasterTestFile.clsDrMSAMasterTestFile)
					End Using
				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Wraps failures the same way as the unfiltered overload, including a parameter name
			' without '@'.
			Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataRow: Error retrieving " & _
			 "data from table ""MSAMasterTestFile"": " & ex.Message, ex)
		End Try

		' Nothing here means no row matched the given parameters.
		Return drRow

	End Function


#End Region

#End Region

End Class
