' Reads rows of the MSAMasterTestFile table through a connection and transaction that the caller
' supplies, and returns them in a new, filled clsDtMSAMasterTestFile. Each function builds the
' same fixed SELECT column list. It may then add a WHERE clause built from the names and values of
' the SqlParameters passed in, and may add an ORDER BY clause produced by OrderByTerm, before
' running the text through a SqlDataAdapter. Filter conditions are joined with AND: GetDataTable
' and GetDataTableSort use equality, while GetDataTableLike and GetDataTableLikeSort use LIKE for
' string values. No state is kept between calls, and the connection and transaction stay owned by
' the caller.
Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region " Public Functions "

    ''' <summary>
    ''' strOrderBy is appended to the SQL text as it is. It must be a valid ORDER BY list of this
    ''' table's columns, such as "[Killdate], [BodyNo] DESC". An empty string leaves the rows
    ''' unsorted. This overload has no filter and returns every row, sorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlClient.SqlTransaction) _
                                            As clsDtMSAMasterTestFile
        ' Building the SQL also sits inside the Try, so any failure, including the SQL text being
        ' rejected by the server, reaches the caller as one ApplicationException whose
        ' InnerException holds the original error.
        Try
            ' This column list is kept word for word the same in all five functions, so every
            ' returned table has the same columns in the same order. A column added to or removed
            ' from the query must be changed in every copy. No WHERE is built here, so ORDER BY
            ' follows FROM directly.
            Dim strSQL As String = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], " & _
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
                        "[OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
                        "[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], " & _
                        "[TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], " & _
                        "[TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], " & _
                        "[CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], " & _
                        "[HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
                        "FROM [MSAMasterTestFile] ORDER BY " & OrderByTerm(strOrderBy)
            ' The command is enlisted in stTransaction, which must belong to scConnection. If
            ' scConnection has a pending local transaction, ADO.NET refuses a command that is not
            ' given that transaction, and the resulting InvalidOperationException is wrapped by
            ' the handler below.
            Using sqlComm As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds is the same as the SqlCommand default. A query that runs longer,
                ' for example over a large unfiltered table, is cancelled, and its SqlException
                ' arrives wrapped in an ApplicationException.
                sqlComm.CommandTimeout = 30
                ' The Using blocks dispose the adapter and the command when Fill returns or
                ' throws. Disposing them does not close scConnection or end stTransaction; both
                ' stay with the caller.
                Using sdaAdapt As New SqlClient.SqlDataAdapter(sqlComm)
                    ' The result is created before Fill runs. If Fill throws, control leaves
                    ' through the Catch clauses, so a partly filled table is never returned.
                    GetDataTableSort = New clsDtMSAMasterTestFile
                    ' Fill adds one row per result row and returns a count, which is discarded
                    ' here. When no rows match, the caller gets an empty table rather than
                    ' Nothing.
                    sdaAdapt.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' The abort is rethrown unchanged so it is not hidden inside an ApplicationException.
            ' This Catch must stay before the general Exception clause, because Visual Basic tests
            ' Catch clauses in order.
            Throw
        Catch ex As Exception
            ' This message prefix is the same text in all five functions. Use the stack trace of
            ' the wrapped InnerException to tell which query failed.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataTable: Error retrieving data from table ""MSAMasterTestFile"": " & _
                            ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose columns equal the given parameter values. With no parameters there is
    ''' no WHERE clause and no ORDER BY, so every row is returned in whatever order the server
    ''' produces.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                        As clsDtMSAMasterTestFile
        ' As in the other functions, the parameter-name check below also runs inside this Try, so
        ' its exception is wrapped too.
        Try
            Dim strSQL As String
            Dim sqlParam As SqlClient.SqlParameter
            ' Collects one condition string per parameter, in the order the caller passed the
            ' parameters.
            Dim strParamNames As New List(Of String)
            ' This is the same column list as in the other functions. No ORDER BY is added in this
            ' function, so the WHERE clause can simply be appended to the end of this text.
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
                       "[OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
                       "[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], " & _
                       "[TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], " & _
                       "[TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], " & _
                       "[CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], " & _
                       "[HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
                       "FROM [MSAMasterTestFile]"

            ' Calling with no parameters gives an empty array and skips the loop. Passing Nothing
            ' explicitly as the array makes For Each throw a NullReferenceException, which is then
            ' wrapped below.
            For Each sqlParam In aspParams
                ' The check is needed because the name is used twice: without its '@' as the
                ' column name, and in full as the placeholder. An empty name also fails here, and
                ' the caller sees this message after the generic prefix added by the Catch below.
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so "@BodyNo" becomes "[BodyNo] =
                ' @BodyNo". The name text is written into the SQL, so it must match a column of
                ' MSAMasterTestFile exactly or the server rejects the query. The value is sent as
                ' a parameter, not as SQL text.
                strParamNames.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
            Next
            ' With @Plant and @BodyNo this appends " WHERE [Plant] = @Plant AND [BodyNo] =
            ' @BodyNo". A parameter whose Value is DBNull is compared with =, which matches no
            ' rows under the default ANSI_NULLS setting.
            If strParamNames.Count > 0 Then strSQL &= " WHERE " & Join(strParamNames.ToArray, " AND ")

            ' The command is bound to the caller's connection and transaction exactly as in the
            ' unfiltered sort function, with the same transaction rule.
            Using sqlComm As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30
                ' The caller's own SqlParameter objects are added to the command, so their names
                ' match the placeholders written into the WHERE clause above.
                sqlComm.Parameters.AddRange(aspParams)
                Using sdaAdapt As New SqlClient.SqlDataAdapter(sqlComm)
                    GetDataTable = New clsDtMSAMasterTestFile
                    ' When no rows match, the table comes back empty rather than Nothing, and the
                    ' count returned by Fill is discarded.
                    sdaAdapt.Fill(GetDataTable)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' The abort is rethrown unchanged, ahead of the general handler, so it is never
            ' wrapped.
            Throw
        Catch ex As Exception
            ' The same generic prefix is used as in the other functions, and the original
            ' exception is kept as InnerException.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataTable: Error retrieving data from table ""MSAMasterTestFile"": " & _
                            ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the same equality filter as GetDataTable and then appends ORDER BY. With no
    ''' parameters, the query differs from the first GetDataTableSort only in being built in two
    ''' steps.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlClient.SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                        As clsDtMSAMasterTestFile
        Try
            Dim strSQL As String
            Dim sqlParam As SqlClient.SqlParameter
            Dim strParamNames As New List(Of String)
            ' This is the same column list again. It must stay in step with the other four copies
            ' so the returned tables keep the same shape.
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
                       "[OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
                       "[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], " & _
                       "[TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], " & _
                       "[TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], " & _
                       "[CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], " & _
                       "[HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
                       "FROM [MSAMasterTestFile]"

            ' This loop is identical to the one in GetDataTable: it checks each name for a leading
            ' '@' and builds one equality condition per parameter.
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' For example, "@Lot" becomes "[Lot] = @Lot"; the column name comes from the
                ' parameter name with its '@' characters trimmed.
                strParamNames.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
            Next
            ' The conditions are joined with AND, so a row must satisfy every parameter to be
            ' returned.
            If strParamNames.Count > 0 Then strSQL &= " WHERE " & Join(strParamNames.ToArray, " AND ")
            ' ORDER BY must follow WHERE in SQL, so it is appended last. With @Plant and
            ' strOrderBy "[BodyNo]", the text ends " WHERE [Plant] = @Plant ORDER BY " followed by
            ' whatever OrderByTerm returns for "[BodyNo]".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using sqlComm As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30
                ' The parameters are added after the text is complete, and their names line up
                ' with the placeholders in the WHERE clause.
                sqlComm.Parameters.AddRange(aspParams)
                Using sdaAdapt As New SqlClient.SqlDataAdapter(sqlComm)
                    GetDataTableSort = New clsDtMSAMasterTestFile
                    ' The sorted rows are added to the new table in the order the query returns
                    ' them.
                    sdaAdapt.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Any failure, including a rejected ORDER BY list, is wrapped with the same generic
            ' prefix used by all five functions.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataTable: Error retrieving data from table ""MSAMasterTestFile"": " & _
                            ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like GetDataTable, except that string-valued parameters are matched with LIKE, so the
    ''' caller can pass patterns in place of exact text.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlClient.SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                            As clsDtMSAMasterTestFile
        Try
            Dim strSQL As String
            Dim sqlParam As SqlClient.SqlParameter
            Dim strParamNames As New List(Of String)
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
                       "[OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
                       "[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], " & _
                       "[TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], " & _
                       "[TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], " & _
                       "[CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], " & _
                       "[HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
                       "FROM [MSAMasterTestFile]"

            ' This loop uses the same '@' check as the other loops, and its exception is wrapped
            ' below in the same way.
            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' The operator is chosen by the runtime type of Value alone: a String gets LIKE,
                ' and anything else, such as numbers, dates, DBNull or Nothing, gets =. The
                ' parameter's SqlDbType is not consulted, so a string value given for a numeric
                ' column still gets LIKE.
                If TypeOf sqlParam.Value Is String Then
                    ' With LIKE, the characters %, _ and [ ] in the value act as wildcards. For
                    ' example, @Producer set to "SMI%" matches every Producer that starts with
                    ' SMI. A value with no wildcard characters acts as a plain match.
                    strParamNames.Add("[" & sqlParam.ParameterName.Trim("@") & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' Non-string values keep exact equality, so "@Plant" with value 3 becomes
                    ' "[Plant] = @Plant".
                    strParamNames.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
                End If
            Next
            ' With @Producer "SMI%" and @Plant 3, this appends " WHERE [Producer] LIKE @Producer
            ' AND [Plant] = @Plant".
            If strParamNames.Count > 0 Then strSQL &= " WHERE " & Join(strParamNames.ToArray, " AND ")

            Using sqlComm As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30
                ' The values are sent as parameters, so a pattern such as "SMI%" is never written
                ' into the SQL text itself.
                sqlComm.Parameters.AddRange(aspParams)
                Using sdaAdapt As New SqlClient.SqlDataAdapter(sqlComm)
                    GetDataTableLike = New clsDtMSAMasterTestFile
                    ' When nothing matches the patterns, the table comes back empty rather than
                    ' Nothing.
                    sdaAdapt.Fill(GetDataTableLike)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message again starts with the generic GetDataTable prefix, and the original
            ' error is kept as InnerException.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataTable: Error retrieving data from table ""MSAMasterTestFile"": " & _
                            ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataTableLike with the ordering of GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlClient.SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                            As clsDtMSAMasterTestFile
        Try
            Dim strSQL As String
            Dim sqlParam As SqlClient.SqlParameter
            Dim strParamNames As New List(Of String)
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
                       "[OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
                       "[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], " & _
                       "[TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], " & _
                       "[TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], " & _
                       "[CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], " & _
                       "[HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
                       "FROM [MSAMasterTestFile]"

            For Each sqlParam In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                End If
                ' Here too, only a Value whose runtime type is String switches the condition to
                ' LIKE; all other values use =.
                If TypeOf sqlParam.Value Is String Then
                    strParamNames.Add("[" & sqlParam.ParameterName.Trim("@") & "] LIKE " & sqlParam.ParameterName)
                Else
                    strParamNames.Add("[" & sqlParam.ParameterName.Trim("@") & "] = " & sqlParam.ParameterName)
                End If
            Next
            ' The conditions are joined with AND, so a row must match every pattern and every
            ' exact value.
            If strParamNames.Count > 0 Then strSQL &= " WHERE " & Join(strParamNames.ToArray, " AND ")
            ' ORDER BY comes after the WHERE clause, as SQL requires, and is built by the same
            ' OrderByTerm call used by the other sort functions.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using sqlComm As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                sqlComm.CommandTimeout = 30
                ' The caller's parameters are added with names matching the placeholders, and
                ' their values, including any wildcards, are sent unchanged.
                sqlComm.Parameters.AddRange(aspParams)
                Using sdaAdapt As New SqlClient.SqlDataAdapter(sqlComm)
                    GetDataTableLikeSort = New clsDtMSAMasterTestFile
                    sdaAdapt.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Like every other failure in this class, the error is wrapped with the same generic
            ' prefix, with the original kept as InnerException.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataTable: Error retrieving data from table ""MSAMasterTestFile"": " & _
                            ex.Message, ex)
        End Try
    End Function

#End Region

End Class
