' Reads rows of the MSAMasterTestFile table into the typed table clsDtMSAMasterTestFile through
' SqlDataAdapter.Fill. It can return the first LIKE-matched row, or all rows or equality-filtered
' rows, each with or without a sort. Every method builds the same explicit column list and turns
' each SqlParameter's name, minus its leading '@', into a bracketed column in an AND-joined WHERE
' clause bound to that same parameter. The sort methods vet the sort text with substring checks
' and IsPlainOrderBy before handing it to OrderByTerm. Failures, including the methods' own
' validation errors, reach callers wrapped in ApplicationException, while ThreadAbortException
' passes through unwrapped.
Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region " Methods for Querying Data "

#Region " GetData "

#Region " GetDataRowLike "

    Friend Shared Function GetDataRowLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDrMSAMasterTestFile
        ' Stays Nothing unless Fill brings back at least one row; it is returned only after the
        ' Try block finishes without an exception.
        Dim oRet As clsDrMSAMasterTestFile = Nothing

        ' Everything, including the '@' check on parameter names, runs inside this Try. The
        ' method's own ApplicationException is therefore caught by the general Catch as well and
        ' reaches the caller wrapped, with its text appended to the outer message.
        Try
            Dim strSelect As String
            Dim splParam As SqlClient.SqlParameter
            ' Holds one condition per parameter, in the order the parameters were passed. Because
            ' the conditions are joined with AND, a row must satisfy all of them.
            Dim strarWhere As New List(Of String)
            ' The columns are named one by one rather than with *, and the other four methods here
            ' build the same list in the same order, so adding or removing a column means changing
            ' every copy. Fill matches result columns to the table's columns by name, and under
            ' its default schema handling it adds any result column the table lacks as a new
            ' column.
            strSelect = "SELECT "
            strSelect = strSelect & "[EQSREF], "
            strSelect = strSelect & "[Plant], "
            strSelect = strSelect & "[Killdate], "
            strSelect = strSelect & "[BodyNo], "
            strSelect = strSelect & "[Producer], "
            strSelect = strSelect & "[StratCode], "
            strSelect = strSelect & "[BoningGroup], "
            strSelect = strSelect & "[DaysAge], "
            strSelect = strSelect & "[Grader], "
            strSelect = strSelect & "[GradeDate], "
            strSelect = strSelect & "[LeftSideScanTime], "
            strSelect = strSelect & "[RightSideScanTime], "
            strSelect = strSelect & "[Hang], "
            strSelect = strSelect & "[HGP], "
            strSelect = strSelect & "[Sex], "
            strSelect = strSelect & "[Dent], "
            strSelect = strSelect & "[LeftSideHSCW], "
            strSelect = strSelect & "[RightSideHSCW], "
            strSelect = strSelect & "[HSCW], "
            strSelect = strSelect & "[Brand], "
            strSelect = strSelect & "[Dest], "
            strSelect = strSelect & "[VersionNo], "
            strSelect = strSelect & "[P8], "
            strSelect = strSelect & "[Lot], "
            strSelect = strSelect & "[TBC], "
            strSelect = strSelect & "[HumpCold], "
            strSelect = strSelect & "[EMA], "
            strSelect = strSelect & "[OSSCold], "
            strSelect = strSelect & "[AUSMB], "
            strSelect = strSelect & "[MSAMB], "
            strSelect = strSelect & "[MC], "
            strSelect = strSelect & "[FC], "
            strSelect = strSelect & "[RFTCold], "
            strSelect = strSelect & "[PH], "
            strSelect = strSelect & "[LoinTEMP], "
            strSelect = strSelect & "[MFV], "
            strSelect = strSelect & "[Rinse], "
            strSelect = strSelect & "[SaleYard], "
            strSelect = strSelect & "[RIB], "
            strSelect = strSelect & "[GradeCode], "
            strSelect = strSelect & "[SPN081GRL], "
            strSelect = strSelect & "[TDR062GRL], "
            strSelect = strSelect & "[CUB045GRL], "
            strSelect = strSelect & "[STA045GRL], "
            strSelect = strSelect & "[STP045GRL], "
            strSelect = strSelect & "[OYS036GRL], "
            strSelect = strSelect & "[BLD096GRL], "
            strSelect = strSelect & "[RMP131GRL], "
            strSelect = strSelect & "[RMP231GRL], "
            strSelect = strSelect & "[KNU066GRL], "
            strSelect = strSelect & "[KNU099GRL], "
            strSelect = strSelect & "[EYE075GRL], "
            strSelect = strSelect & "[TOP001GRL], "
            strSelect = strSelect & "[TOP033GRL], "
            strSelect = strSelect & "[TOP073GRL], "
            strSelect = strSelect & "[SPN081RST], "
            strSelect = strSelect & "[TDR062RST], "
            strSelect = strSelect & "[CUB045RST], "
            strSelect = strSelect & "[STA045RST], "
            strSelect = strSelect & "[STP045RST], "
            strSelect = strSelect & "[OYS036RST], "
            strSelect = strSelect & "[BLD096RST], "
            strSelect = strSelect & "[CTR085RST], "
            strSelect = strSelect & "[RMP131RST], "
            strSelect = strSelect & "[RMP231RST], "
            strSelect = strSelect & "[KNU066RST], "
            strSelect = strSelect & "[KNU099RST], "
            strSelect = strSelect & "[OUT005RST], "
            strSelect = strSelect & "[EYE075RST], "
            strSelect = strSelect & "[TOP073RST], "
            strSelect = strSelect & "[CHK078RST], "
            strSelect = strSelect & "[SPN081SFR], "
            strSelect = strSelect & "[TDR034SFR], "
            strSelect = strSelect & "[TDR062SFR], "
            strSelect = strSelect & "[CUB045SFR], "
            strSelect = strSelect & "[STA045SFR], "
            strSelect = strSelect & "[STP045SFR], "
            strSelect = strSelect & "[OYS036SFR], "
            strSelect = strSelect & "[BLD095SFR], "
            strSelect = strSelect & "[BLD096SFR], "
            strSelect = strSelect & "[CTR085SFR], "
            strSelect = strSelect & "[RMP131SFR], "
            strSelect = strSelect & "[RMP231SFR], "
            strSelect = strSelect & "[RMP005SFR], "
            strSelect = strSelect & "[RMP032SFR], "
            strSelect = strSelect & "[RMP087SFR], "
            strSelect = strSelect & "[KNU066SFR], "
            strSelect = strSelect & "[KNU098SFR], "
            strSelect = strSelect & "[KNU099SFR], "
            strSelect = strSelect & "[KNU100SFR], "
            strSelect = strSelect & "[OUT005SFR], "
            strSelect = strSelect & "[OUT029SFR], "
            strSelect = strSelect & "[EYE075SFR], "
            strSelect = strSelect & "[TOP001SFR], "
            strSelect = strSelect & "[TOP033SFR], "
            strSelect = strSelect & "[TOP073SFR], "
            strSelect = strSelect & "[CHK068SFR], "
            strSelect = strSelect & "[CHK074SFR], "
            strSelect = strSelect & "[CHK078SFR], "
            strSelect = strSelect & "[CHK081SFR], "
            strSelect = strSelect & "[CHK082SFR], "
            strSelect = strSelect & "[TFL051SFR], "
            strSelect = strSelect & "[TFL052SFR], "
            strSelect = strSelect & "[TFL064SFR], "
            strSelect = strSelect & "[RIB041SFR], "
            strSelect = strSelect & "[BRI056SFR], "
            strSelect = strSelect & "[BRI057SFR], "
            strSelect = strSelect & "[INT037SFR], "
            strSelect = strSelect & "[SPN081TSL], "
            strSelect = strSelect & "[CUB045TSL], "
            strSelect = strSelect & "[STA045TSL], "
            strSelect = strSelect & "[STP045TSL], "
            strSelect = strSelect & "[OYS036TSL], "
            strSelect = strSelect & "[BLD096TSL], "
            strSelect = strSelect & "[CTR085TSL], "
            strSelect = strSelect & "[RMP131TSL], "
            strSelect = strSelect & "[RMP231TSL], "
            strSelect = strSelect & "[RMP005TSL], "
            strSelect = strSelect & "[KNU066TSL], "
            strSelect = strSelect & "[KNU098TSL], "
            strSelect = strSelect & "[KNU099TSL], "
            strSelect = strSelect & "[KNU100TSL], "
            strSelect = strSelect & "[OUT005TSL], "
            strSelect = strSelect & "[OUT029TSL], "
            strSelect = strSelect & "[EYE075TSL], "
            strSelect = strSelect & "[TOP001TSL], "
            strSelect = strSelect & "[TOP033TSL], "
            strSelect = strSelect & "[TOP073TSL], "
            strSelect = strSelect & "[CHK068TSL], "
            strSelect = strSelect & "[CHK074TSL], "
            strSelect = strSelect & "[CHK078TSL], "
            strSelect = strSelect & "[BRI056TSL], "
            strSelect = strSelect & "[BRI057TSL], "
            strSelect = strSelect & "[BLD096SC], "
            strSelect = strSelect & "[CTR085SC], "
            strSelect = strSelect & "[KNU066SC], "
            strSelect = strSelect & "[KNU098SC], "
            strSelect = strSelect & "[KNU099SC], "
            strSelect = strSelect & "[KNU100SC], "
            strSelect = strSelect & "[OUT005SC], "
            strSelect = strSelect & "[OUT029SC], "
            strSelect = strSelect & "[EYE075SC], "
            strSelect = strSelect & "[TOP001SC], "
            strSelect = strSelect & "[TOP033SC], "
            strSelect = strSelect & "[TOP073SC], "
            strSelect = strSelect & "[CHK078SC], "
            strSelect = strSelect & "[TFL051SC], "
            strSelect = strSelect & "[TFL064SC], "
            strSelect = strSelect & "[BRI056SC], "
            strSelect = strSelect & "[BRI057SC], "
            strSelect = strSelect & "[FQshinSC], "
            strSelect = strSelect & "[HQshinSC], "
            strSelect = strSelect & "[OUT005CN], "
            strSelect = strSelect & "[EYE075CN], "
            strSelect = strSelect & "[BRI056CN], "
            strSelect = strSelect & "[TDR034GRL], "
            strSelect = strSelect & "[TDR063GRL], "
            strSelect = strSelect & "[RMP005GRL], "
            strSelect = strSelect & "[CHK074GRL], "
            strSelect = strSelect & "[CHK078GRL], "
            strSelect = strSelect & "[RMP087RST], "
            strSelect = strSelect & "[CHK074RST], "
            strSelect = strSelect & "[TDR062TSL], "
            strSelect = strSelect & "[RMP032TSL], "
            strSelect = strSelect & "[RMP087TSL], "
            strSelect = strSelect & "[CHK081TSL], "
            strSelect = strSelect & "[CHK082TSL], "
            strSelect = strSelect & "[TFL052TSL], "
            strSelect = strSelect & "[TFL064TSL], "
            strSelect = strSelect & "[RMP131SC], "
            strSelect = strSelect & "[RMP087SC], "
            strSelect = strSelect & "[CHK068SC], "
            strSelect = strSelect & "[CHK074SC], "
            strSelect = strSelect & "[CHK081SC], "
            strSelect = strSelect & "[TFL052SC], "
            strSelect = strSelect & "[NLIS], "
            strSelect = strSelect & "[Yield], "
            strSelect = strSelect & "[GradeMethod], "
            strSelect = strSelect & "[HumpHot], "
            strSelect = strSelect & "[OSSHot], "
            strSelect = strSelect & "[RFTHot], "
            strSelect = strSelect & "[OUT005GRL], "
            ' The last column ends in a space instead of a comma. A comma before FROM would be a
            ' syntax error, and without the space the bracketed name would run straight into the
            ' FROM keyword.
            strSelect = strSelect & "[RMP005RST] "
            ' No trailing space here, because the WHERE text appended below starts with its own
            ' space and nothing else follows when there are no parameters.
            strSelect = strSelect & "FROM [MSAMasterTestFile]"
            ' The parameter name doubles as the column name, so it must spell a column of
            ' MSAMasterTestFile exactly. Any other name makes the server reject the query with an
            ' invalid column error, which then surfaces wrapped in ApplicationException.
            For Each splParam In aspParams
                ' The '@' is required because the same name is written into the SQL as the
                ' placeholder. Without it, "Plant" would produce [Plant] LIKE Plant, comparing the
                ' column with itself instead of with the parameter value.
                If splParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                End If
                ' TypeOf ... Is String is False for Nothing, DBNull.Value and every non-string
                ' type, so only an actual String value selects LIKE. A Char, a SqlString, a number
                ' or a date all fall to the = branch.
                If TypeOf splParam.Value Is String Then
                    ' Trim strips every '@' from both ends of the name, so @Killdate gives
                    ' [Killdate] LIKE @Killdate, with the column on the left and the placeholder
                    ' on the right.
                    strarWhere.Add("[" & splParam.ParameterName.Trim(CChar("@")) & "] LIKE " & splParam.ParameterName)
                Else
                    ' An Integer @DaysAge, for example, gives [DaysAge] = @DaysAge. A DBNull value
                    ' in this branch matches no rows under SQL Server's default ANSI_NULLS
                    ' setting, because a comparison with NULL is never true.
                    strarWhere.Add("[" & splParam.ParameterName.Trim(CChar("@")) & "] = " & splParam.ParameterName)
                End If
            Next

            ' An empty ParamArray leaves the list empty, so the query reads the whole table and
            ' only its first row is kept.
            If strarWhere.Count > 0 Then
                ' Join puts " AND " between the conditions. For example, a String @Plant and an
                ' Integer @BodyNo give " WHERE [Plant] LIKE @Plant AND [BodyNo] = @BodyNo".
                strSelect = strSelect & " WHERE " & Join(strarWhere.ToArray, " AND ")
            End If

            ' The caller's connection is used as given. Fill opens it if it is closed and closes
            ' it again afterwards, and it leaves an already open connection open, so either state
            ' is accepted here.
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSelect, scConnection)
                ' CommandTimeout is in seconds, so a query still running after 30 seconds fails
                ' with a timeout, which the general Catch wraps like any other error.
                scCommand.CommandTimeout = 30

                ' The same parameter objects that produced the WHERE text supply the values, so
                ' every placeholder in the SQL has a matching parameter. An empty array adds
                ' nothing.
                scCommand.Parameters.AddRange(aspParams)

                ' Disposing the adapter and the command when these Using blocks end does not close
                ' the caller's connection; only Fill's own open-and-close handling changes its
                ' state.
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The table is disposed when this block ends, but the returned row keeps its
                    ' link to it through DataRow.Table.
                    Using dt As New clsDtMSAMasterTestFile
                        ' Fill loads every matching row even though only the first is kept, so a
                        ' broad pattern such as "%" transfers the whole match set.
                        daAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' The cast relies on clsDtMSAMasterTestFile creating its rows as
                            ' clsDrMSAMasterTestFile; if it does not, the InvalidCastException is
                            ' wrapped by the Catch below. Rows(0) is the first row in the order
                            ' the server returned them.
                            oRet = CType(dt.Rows(0), clsDrMSAMasterTestFile)
                        End If
                    End Using
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            ' Only the first matching Catch runs, so this clause keeps ThreadAbortException away
            ' from the general handler and stops it being wrapped. A bare Throw also keeps its
            ' original stack trace.
            Throw
        Catch ex As Exception
            ' Every other failure, whether from the connection, the SQL or the '@' check, is
            ' rethrown with the table name and the original message, and the original exception is
            ' kept as InnerException.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataRow: Error retrieving data from table ""MSAMasterTestFile"": " & ex.Message, ex)
        End Try

        ' Reached only when nothing was thrown; the value is either the first row or Nothing when
        ' the query matched no rows.
        Return oRet
    End Function

#End Region

#Region " GetDataTable "

    ''' <summary>
    ''' Loads the whole table with no filter and no sort, so the rows arrive in whatever order the
    ''' server chooses. The returned table is not disposed here, and the caller owns it.
    ''' </summary>
    Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection) As clsDtMSAMasterTestFile

        ' This overload has no validation step, so only connection, SQL or timeout errors reach
        ' the Catch below.
        Try
            Dim strSelect As String

            ' Same column list, in the same order and with the same trailing space before FROM, as
            ' in GetDataRowLike.
            strSelect = "SELECT "
            strSelect = strSelect & "[EQSREF], "
            strSelect = strSelect & "[Plant], "
            strSelect = strSelect & "[Killdate], "
            strSelect = strSelect & "[BodyNo], "
            strSelect = strSelect & "[Producer], "
            strSelect = strSelect & "[StratCode], "
            strSelect = strSelect & "[BoningGroup], "
            strSelect = strSelect & "[DaysAge], "
            strSelect = strSelect & "[Grader], "
            strSelect = strSelect & "[GradeDate], "
            strSelect = strSelect & "[LeftSideScanTime], "
            strSelect = strSelect & "[RightSideScanTime], "
            strSelect = strSelect & "[Hang], "
            strSelect = strSelect & "[HGP], "
            strSelect = strSelect & "[Sex], "
            strSelect = strSelect & "[Dent], "
            strSelect = strSelect & "[LeftSideHSCW], "
            strSelect = strSelect & "[RightSideHSCW], "
            strSelect = strSelect & "[HSCW], "
            strSelect = strSelect & "[Brand], "
            strSelect = strSelect & "[Dest], "
            strSelect = strSelect & "[VersionNo], "
            strSelect = strSelect & "[P8], "
            strSelect = strSelect & "[Lot], "
            strSelect = strSelect & "[TBC], "
            strSelect = strSelect & "[HumpCold], "
            strSelect = strSelect & "[EMA], "
            strSelect = strSelect & "[OSSCold], "
            strSelect = strSelect & "[AUSMB], "
            strSelect = strSelect & "[MSAMB], "
            strSelect = strSelect & "[MC], "
            strSelect = strSelect & "[FC], "
            strSelect = strSelect & "[RFTCold], "
            strSelect = strSelect & "[PH], "
            strSelect = strSelect & "[LoinTEMP], "
            strSelect = strSelect & "[MFV], "
            strSelect = strSelect & "[Rinse], "
            strSelect = strSelect & "[SaleYard], "
            strSelect = strSelect & "[RIB], "
            strSelect = strSelect & "[GradeCode], "
            strSelect = strSelect & "[SPN081GRL], "
            strSelect = strSelect & "[TDR062GRL], "
            strSelect = strSelect & "[CUB045GRL], "
            strSelect = strSelect & "[STA045GRL], "
            strSelect = strSelect & "[STP045GRL], "
            strSelect = strSelect & "[OYS036GRL], "
            strSelect = strSelect & "[BLD096GRL], "
            strSelect = strSelect & "[RMP131GRL], "
            strSelect = strSelect & "[RMP231GRL], "
            strSelect = strSelect & "[KNU066GRL], "
            strSelect = strSelect & "[KNU099GRL], "
            strSelect = strSelect & "[EYE075GRL], "
            strSelect = strSelect & "[TOP001GRL], "
            strSelect = strSelect & "[TOP033GRL], "
            strSelect = strSelect & "[TOP073GRL], "
            strSelect = strSelect & "[SPN081RST], "
            strSelect = strSelect & "[TDR062RST], "
            strSelect = strSelect & "[CUB045RST], "
            strSelect = strSelect & "[STA045RST], "
            strSelect = strSelect & "[STP045RST], "
            strSelect = strSelect & "[OYS036RST], "
            strSelect = strSelect & "[BLD096RST], "
            strSelect = strSelect & "[CTR085RST], "
            strSelect = strSelect & "[RMP131RST], "
            strSelect = strSelect & "[RMP231RST], "
            strSelect = strSelect & "[KNU066RST], "
            strSelect = strSelect & "[KNU099RST], "
            strSelect = strSelect & "[OUT005RST], "
            strSelect = strSelect & "[EYE075RST], "
            strSelect = strSelect & "[TOP073RST], "
            strSelect = strSelect & "[CHK078RST], "
            strSelect = strSelect & "[SPN081SFR], "
            strSelect = strSelect & "[TDR034SFR], "
            strSelect = strSelect & "[TDR062SFR], "
            strSelect = strSelect & "[CUB045SFR], "
            strSelect = strSelect & "[STA045SFR], "
            strSelect = strSelect & "[STP045SFR], "
            strSelect = strSelect & "[OYS036SFR], "
            strSelect = strSelect & "[BLD095SFR], "
            strSelect = strSelect & "[BLD096SFR], "
            strSelect = strSelect & "[CTR085SFR], "
            strSelect = strSelect & "[RMP131SFR], "
            strSelect = strSelect & "[RMP231SFR], "
            strSelect = strSelect & "[RMP005SFR], "
            strSelect = strSelect & "[RMP032SFR], "
            strSelect = strSelect & "[RMP087SFR], "
            strSelect = strSelect & "[KNU066SFR], "
            strSelect = strSelect & "[KNU098SFR], "
            strSelect = strSelect & "[KNU099SFR], "
            strSelect = strSelect & "[KNU100SFR], "
            strSelect = strSelect & "[OUT005SFR], "
            strSelect = strSelect & "[OUT029SFR], "
            strSelect = strSelect & "[EYE075SFR], "
            strSelect = strSelect & "[TOP001SFR], "
            strSelect = strSelect & "[TOP033SFR], "
            strSelect = strSelect & "[TOP073SFR], "
            strSelect = strSelect & "[CHK068SFR], "
            strSelect = strSelect & "[CHK074SFR], "
            strSelect = strSelect & "[CHK078SFR], "
            strSelect = strSelect & "[CHK081SFR], "
            strSelect = strSelect & "[CHK082SFR], "
            strSelect = strSelect & "[TFL051SFR], "
            strSelect = strSelect & "[TFL052SFR], "
            strSelect = strSelect & "[TFL064SFR], "
            strSelect = strSelect & "[RIB041SFR], "
            strSelect = strSelect & "[BRI056SFR], "
            strSelect = strSelect & "[BRI057SFR], "
            strSelect = strSelect & "[INT037SFR], "
            strSelect = strSelect & "[SPN081TSL], "
            strSelect = strSelect & "[CUB045TSL], "
            strSelect = strSelect & "[STA045TSL], "
            strSelect = strSelect & "[STP045TSL], "
            strSelect = strSelect & "[OYS036TSL], "
            strSelect = strSelect & "[BLD096TSL], "
            strSelect = strSelect & "[CTR085TSL], "
            strSelect = strSelect & "[RMP131TSL], "
            strSelect = strSelect & "[RMP231TSL], "
            strSelect = strSelect & "[RMP005TSL], "
            strSelect = strSelect & "[KNU066TSL], "
            strSelect = strSelect & "[KNU098TSL], "
            strSelect = strSelect & "[KNU099TSL], "
            strSelect = strSelect & "[KNU100TSL], "
            strSelect = strSelect & "[OUT005TSL], "
            strSelect = strSelect & "[OUT029TSL], "
            strSelect = strSelect & "[EYE075TSL], "
            strSelect = strSelect & "[TOP001TSL], "
            strSelect = strSelect & "[TOP033TSL], "
            strSelect = strSelect & "[TOP073TSL], "
            strSelect = strSelect & "[CHK068TSL], "
            strSelect = strSelect & "[CHK074TSL], "
            strSelect = strSelect & "[CHK078TSL], "
            strSelect = strSelect & "[BRI056TSL], "
            strSelect = strSelect & "[BRI057TSL], "
            strSelect = strSelect & "[BLD096SC], "
            strSelect = strSelect & "[CTR085SC], "
            strSelect = strSelect & "[KNU066SC], "
            strSelect = strSelect & "[KNU098SC], "
            strSelect = strSelect & "[KNU099SC], "
            strSelect = strSelect & "[KNU100SC], "
            strSelect = strSelect & "[OUT005SC], "
            strSelect = strSelect & "[OUT029SC], "
            strSelect = strSelect & "[EYE075SC], "
            strSelect = strSelect & "[TOP001SC], "
            strSelect = strSelect & "[TOP033SC], "
            strSelect = strSelect & "[TOP073SC], "
            strSelect = strSelect & "[CHK078SC], "
            strSelect = strSelect & "[TFL051SC], "
            strSelect = strSelect & "[TFL064SC], "
            strSelect = strSelect & "[BRI056SC], "
            strSelect = strSelect & "[BRI057SC], "
            strSelect = strSelect & "[FQshinSC], "
            strSelect = strSelect & "[HQshinSC], "
            strSelect = strSelect & "[OUT005CN], "
            strSelect = strSelect & "[EYE075CN], "
            strSelect = strSelect & "[BRI056CN], "
            strSelect = strSelect & "[TDR034GRL], "
            strSelect = strSelect & "[TDR063GRL], "
            strSelect = strSelect & "[RMP005GRL], "
            strSelect = strSelect & "[CHK074GRL], "
            strSelect = strSelect & "[CHK078GRL], "
            strSelect = strSelect & "[RMP087RST], "
            strSelect = strSelect & "[CHK074RST], "
            strSelect = strSelect & "[TDR062TSL], "
            strSelect = strSelect & "[RMP032TSL], "
            strSelect = strSelect & "[RMP087TSL], "
            strSelect = strSelect & "[CHK081TSL], "
            strSelect = strSelect & "[CHK082TSL], "
            strSelect = strSelect & "[TFL052TSL], "
            strSelect = strSelect & "[TFL064TSL], "
            strSelect = strSelect & "[RMP131SC], "
            strSelect = strSelect & "[RMP087SC], "
            strSelect = strSelect & "[CHK068SC], "
            strSelect = strSelect & "[CHK074SC], "
            strSelect = strSelect & "[CHK081SC], "
            strSelect = strSelect & "[TFL052SC], "
            strSelect = strSelect & "[NLIS], "
            strSelect = strSelect & "[Yield], "
            strSelect = strSelect & "[GradeMethod], "
            strSelect = strSelect & "[HumpHot], "
            strSelect = strSelect & "[OSSHot], "
            strSelect = strSelect & "[RFTHot], "
            strSelect = strSelect & "[OUT005GRL], "
            ' The trailing space here keeps the last column name apart from the FROM keyword.
            strSelect = strSelect & "[RMP005RST] "
            ' With no WHERE or ORDER BY clause to follow, this text is the complete query.
            strSelect = strSelect & "FROM [MSAMasterTestFile]"

            ' As in the other methods, Fill opens and closes a closed connection itself, and an
            ' open one stays open.
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Created without Using because it is the return value. Leaving the nested
                    ' Using blocks through Return disposes the adapter and command but hands the
                    ' table to the caller intact.
                    Dim taData As New clsDtMSAMasterTestFile
                    ' When no rows exist the result is an empty table rather than Nothing, which
                    ' differs from GetDataRowLike.
                    daAdapter.Fill(taData)
                    Return taData
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            ' Passes ThreadAbortException through unchanged, as in GetDataRowLike.
            Throw
        Catch ex As Exception
            ' The sort and filtered overloads below use this same message text, so the inner
            ' exception shows the actual cause.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataTable: Error retrieving data from table ""MSAMasterTestFile"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads every row sorted by strOrderBy, which is an ORDER BY expression such as
    ''' "[GradeDate] DESC". The expression must be a comma-separated list of column names, each
    ''' optionally followed by ASC or DESC.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection) As clsDtMSAMasterTestFile

        ' The sort check runs inside this Try. An invalid sort text therefore reaches the caller
        ' wrapped in the GetDataTable error message, with "Invalid sort expression." as the inner
        ' exception.
        Try
            Dim strSelect As String

            If strOrderBy IsNot Nothing AndAlso (strOrderBy.Contains(";") OrElse strOrderBy.Contains("--") OrElse strOrderBy.Contains("/*") OrElse strOrderBy.Contains("'") OrElse Not IsPlainOrderBy(strOrderBy)) Then
                ' Thrown before any SQL is built, so no command runs for a rejected sort text.
                Throw New ApplicationException("Invalid sort expression.")
            End If

            ' Same column list again, in the same order as the other methods.
            strSelect = "SELECT "
            strSelect = strSelect & "[EQSREF], "
            strSelect = strSelect & "[Plant], "
            strSelect = strSelect & "[Killdate], "
            strSelect = strSelect & "[BodyNo], "
            strSelect = strSelect & "[Producer], "
            strSelect = strSelect & "[StratCode], "
            strSelect = strSelect & "[BoningGroup], "
            strSelect = strSelect & "[DaysAge], "
            strSelect = strSelect & "[Grader], "
            strSelect = strSelect & "[GradeDate], "
            strSelect = strSelect & "[LeftSideScanTime], "
            strSelect = strSelect & "[RightSideScanTime], "
            strSelect = strSelect & "[Hang], "
            strSelect = strSelect & "[HGP], "
            strSelect = strSelect & "[Sex], "
            strSelect = strSelect & "[Dent], "
            strSelect = strSelect & "[LeftSideHSCW], "
            strSelect = strSelect & "[RightSideHSCW], "
            strSelect = strSelect & "[HSCW], "
            strSelect = strSelect & "[Brand], "
            strSelect = strSelect & "[Dest], "
            strSelect = strSelect & "[VersionNo], "
            strSelect = strSelect & "[P8], "
            strSelect = strSelect & "[Lot], "
            strSelect = strSelect & "[TBC], "
            strSelect = strSelect & "[HumpCold], "
            strSelect = strSelect & "[EMA], "
            strSelect = strSelect & "[OSSCold], "
            strSelect = strSelect & "[AUSMB], "
            strSelect = strSelect & "[MSAMB], "
            strSelect = strSelect & "[MC], "
            strSelect = strSelect & "[FC], "
            strSelect = strSelect & "[RFTCold], "
            strSelect = strSelect & "[PH], "
            strSelect = strSelect & "[LoinTEMP], "
            strSelect = strSelect & "[MFV], "
            strSelect = strSelect & "[Rinse], "
            strSelect = strSelect & "[SaleYard], "
            strSelect = strSelect & "[RIB], "
            strSelect = strSelect & "[GradeCode], "
            strSelect = strSelect & "[SPN081GRL], "
            strSelect = strSelect & "[TDR062GRL], "
            strSelect = strSelect & "[CUB045GRL], "
            strSelect = strSelect & "[STA045GRL], "
            strSelect = strSelect & "[STP045GRL], "
            strSelect = strSelect & "[OYS036GRL], "
            strSelect = strSelect & "[BLD096GRL], "
            strSelect = strSelect & "[RMP131GRL], "
            strSelect = strSelect & "[RMP231GRL], "
            strSelect = strSelect & "[KNU066GRL], "
            strSelect = strSelect & "[KNU099GRL], "
            strSelect = strSelect & "[EYE075GRL], "
            strSelect = strSelect & "[TOP001GRL], "
            strSelect = strSelect & "[TOP033GRL], "
            strSelect = strSelect & "[TOP073GRL], "
            strSelect = strSelect & "[SPN081RST], "
            strSelect = strSelect & "[TDR062RST], "
            strSelect = strSelect & "[CUB045RST], "
            strSelect = strSelect & "[STA045RST], "
            strSelect = strSelect & "[STP045RST], "
            strSelect = strSelect & "[OYS036RST], "
            strSelect = strSelect & "[BLD096RST], "
            strSelect = strSelect & "[CTR085RST], "
            strSelect = strSelect & "[RMP131RST], "
            strSelect = strSelect & "[RMP231RST], "
            strSelect = strSelect & "[KNU066RST], "
            strSelect = strSelect & "[KNU099RST], "
            strSelect = strSelect & "[OUT005RST], "
            strSelect = strSelect & "[EYE075RST], "
            strSelect = strSelect & "[TOP073RST], "
            strSelect = strSelect & "[CHK078RST], "
            strSelect = strSelect & "[SPN081SFR], "
            strSelect = strSelect & "[TDR034SFR], "
            strSelect = strSelect & "[TDR062SFR], "
            strSelect = strSelect & "[CUB045SFR], "
            strSelect = strSelect & "[STA045SFR], "
            strSelect = strSelect & "[STP045SFR], "
            strSelect = strSelect & "[OYS036SFR], "
            strSelect = strSelect & "[BLD095SFR], "
            strSelect = strSelect & "[BLD096SFR], "
            strSelect = strSelect & "[CTR085SFR], "
            strSelect = strSelect & "[RMP131SFR], "
            strSelect = strSelect & "[RMP231SFR], "
            strSelect = strSelect & "[RMP005SFR], "
            strSelect = strSelect & "[RMP032SFR], "
            strSelect = strSelect & "[RMP087SFR], "
            strSelect = strSelect & "[KNU066SFR], "
            strSelect = strSelect & "[KNU098SFR], "
            strSelect = strSelect & "[KNU099SFR], "
            strSelect = strSelect & "[KNU100SFR], "
            strSelect = strSelect & "[OUT005SFR], "
            strSelect = strSelect & "[OUT029SFR], "
            strSelect = strSelect & "[EYE075SFR], "
            strSelect = strSelect & "[TOP001SFR], "
            strSelect = strSelect & "[TOP033SFR], "
            strSelect = strSelect & "[TOP073SFR], "
            strSelect = strSelect & "[CHK068SFR], "
            strSelect = strSelect & "[CHK074SFR], "
            strSelect = strSelect & "[CHK078SFR], "
            strSelect = strSelect & "[CHK081SFR], "
            strSelect = strSelect & "[CHK082SFR], "
            strSelect = strSelect & "[TFL051SFR], "
            strSelect = strSelect & "[TFL052SFR], "
            strSelect = strSelect & "[TFL064SFR], "
            strSelect = strSelect & "[RIB041SFR], "
            strSelect = strSelect & "[BRI056SFR], "
            strSelect = strSelect & "[BRI057SFR], "
            strSelect = strSelect & "[INT037SFR], "
            strSelect = strSelect & "[SPN081TSL], "
            strSelect = strSelect & "[CUB045TSL], "
            strSelect = strSelect & "[STA045TSL], "
            strSelect = strSelect & "[STP045TSL], "
            strSelect = strSelect & "[OYS036TSL], "
            strSelect = strSelect & "[BLD096TSL], "
            strSelect = strSelect & "[CTR085TSL], "
            strSelect = strSelect & "[RMP131TSL], "
            strSelect = strSelect & "[RMP231TSL], "
            strSelect = strSelect & "[RMP005TSL], "
            strSelect = strSelect & "[KNU066TSL], "
            strSelect = strSelect & "[KNU098TSL], "
            strSelect = strSelect & "[KNU099TSL], "
            strSelect = strSelect & "[KNU100TSL], "
            strSelect = strSelect & "[OUT005TSL], "
            strSelect = strSelect & "[OUT029TSL], "
            strSelect = strSelect & "[EYE075TSL], "
            strSelect = strSelect & "[TOP001TSL], "
            strSelect = strSelect & "[TOP033TSL], "
            strSelect = strSelect & "[TOP073TSL], "
            strSelect = strSelect & "[CHK068TSL], "
            strSelect = strSelect & "[CHK074TSL], "
            strSelect = strSelect & "[CHK078TSL], "
            strSelect = strSelect & "[BRI056TSL], "
            strSelect = strSelect & "[BRI057TSL], "
            strSelect = strSelect & "[BLD096SC], "
            strSelect = strSelect & "[CTR085SC], "
            strSelect = strSelect & "[KNU066SC], "
            strSelect = strSelect & "[KNU098SC], "
            strSelect = strSelect & "[KNU099SC], "
            strSelect = strSelect & "[KNU100SC], "
            strSelect = strSelect & "[OUT005SC], "
            strSelect = strSelect & "[OUT029SC], "
            strSelect = strSelect & "[EYE075SC], "
            strSelect = strSelect & "[TOP001SC], "
            strSelect = strSelect & "[TOP033SC], "
            strSelect = strSelect & "[TOP073SC], "
            strSelect = strSelect & "[CHK078SC], "
            strSelect = strSelect & "[TFL051SC], "
            strSelect = strSelect & "[TFL064SC], "
            strSelect = strSelect & "[BRI056SC], "
            strSelect = strSelect & "[BRI057SC], "
            strSelect = strSelect & "[FQshinSC], "
            strSelect = strSelect & "[HQshinSC], "
            strSelect = strSelect & "[OUT005CN], "
            strSelect = strSelect & "[EYE075CN], "
            strSelect = strSelect & "[BRI056CN], "
            strSelect = strSelect & "[TDR034GRL], "
            strSelect = strSelect & "[TDR063GRL], "
            strSelect = strSelect & "[RMP005GRL], "
            strSelect = strSelect & "[CHK074GRL], "
            strSelect = strSelect & "[CHK078GRL], "
            strSelect = strSelect & "[RMP087RST], "
            strSelect = strSelect & "[CHK074RST], "
            strSelect = strSelect & "[TDR062TSL], "
            strSelect = strSelect & "[RMP032TSL], "
            strSelect = strSelect & "[RMP087TSL], "
            strSelect = strSelect & "[CHK081TSL], "
            strSelect = strSelect & "[CHK082TSL], "
            strSelect = strSelect & "[TFL052TSL], "
            strSelect = strSelect & "[TFL064TSL], "
            strSelect = strSelect & "[RMP131SC], "
            strSelect = strSelect & "[RMP087SC], "
            strSelect = strSelect & "[CHK068SC], "
            strSelect = strSelect & "[CHK074SC], "
            strSelect = strSelect & "[CHK081SC], "
            strSelect = strSelect & "[TFL052SC], "
            strSelect = strSelect & "[NLIS], "
            strSelect = strSelect & "[Yield], "
            strSelect = strSelect & "[GradeMethod], "
            strSelect = strSelect & "[HumpHot], "
            strSelect = strSelect & "[OSSHot], "
            strSelect = strSelect & "[RFTHot], "
            strSelect = strSelect & "[OUT005GRL], "
            strSelect = strSelect & "[RMP005RST] "
            ' Unlike the other lists, FROM ends in a space here because ORDER BY is appended
            ' directly with no leading space.
            strSelect = strSelect & "FROM [MSAMasterTestFile] "
            ' Nothing or an empty string passes the check above and leaves the table unsorted.
            strSelect = strSelect & "ORDER BY " & OrderByTerm(strOrderBy)

            ' The validated sort text is part of the command text itself, while this command
            ' carries no parameters.
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' An empty table, not Nothing, is returned when the table has no rows, and the
                    ' caller owns the returned table.
                    Dim taData As New clsDtMSAMasterTestFile
                    daAdapter.Fill(taData)
                    Return taData
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The same wrapping as the other methods, including for the "Invalid sort expression."
            ' error thrown inside this Try.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataTable: Error retrieving data from table ""MSAMasterTestFile"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row in which each column named by a parameter equals that parameter's value.
    ''' Unlike GetDataRowLike, strings are compared with = as well, so % and _ are matched
    ''' literally. A call with only a connection builds the same text as the parameterless overload,
    ''' with no WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAMasterTestFile

        ' Both the '@' check and the database work run inside this Try, so both kinds of failure
        ' arrive wrapped.
        Try
            Dim strSelect As String
            Dim splParam As SqlClient.SqlParameter
            ' One equality condition per parameter, in the order passed, later joined with AND.
            Dim strarWhere As New List(Of String)
            ' Same column list as the other methods; any column change must be repeated here.
            strSelect = "SELECT "
            strSelect = strSelect & "[EQSREF], "
            strSelect = strSelect & "[Plant], "
            strSelect = strSelect & "[Killdate], "
            strSelect = strSelect & "[BodyNo], "
            strSelect = strSelect & "[Producer], "
            strSelect = strSelect & "[StratCode], "
            strSelect = strSelect & "[BoningGroup], "
            strSelect = strSelect & "[DaysAge], "
            strSelect = strSelect & "[Grader], "
            strSelect = strSelect & "[GradeDate], "
            strSelect = strSelect & "[LeftSideScanTime], "
            strSelect = strSelect & "[RightSideScanTime], "
            strSelect = strSelect & "[Hang], "
            strSelect = strSelect & "[HGP], "
            strSelect = strSelect & "[Sex], "
            strSelect = strSelect & "[Dent], "
            strSelect = strSelect & "[LeftSideHSCW], "
            strSelect = strSelect & "[RightSideHSCW], "
            strSelect = strSelect & "[HSCW], "
            strSelect = strSelect & "[Brand], "
            strSelect = strSelect & "[Dest], "
            strSelect = strSelect & "[VersionNo], "
            strSelect = strSelect & "[P8], "
            strSelect = strSelect & "[Lot], "
            strSelect = strSelect & "[TBC], "
            strSelect = strSelect & "[HumpCold], "
            strSelect = strSelect & "[EMA], "
            strSelect = strSelect & "[OSSCold], "
            strSelect = strSelect & "[AUSMB], "
            strSelect = strSelect & "[MSAMB], "
            strSelect = strSelect & "[MC], "
            strSelect = strSelect & "[FC], "
            strSelect = strSelect & "[RFTCold], "
            strSelect = strSelect & "[PH], "
            strSelect = strSelect & "[LoinTEMP], "
            strSelect = strSelect & "[MFV], "
            strSelect = strSelect & "[Rinse], "
            strSelect = strSelect & "[SaleYard], "
            strSelect = strSelect & "[RIB], "
            strSelect = strSelect & "[GradeCode], "
            strSelect = strSelect & "[SPN081GRL], "
            strSelect = strSelect & "[TDR062GRL], "
            strSelect = strSelect & "[CUB045GRL], "
            strSelect = strSelect & "[STA045GRL], "
            strSelect = strSelect & "[STP045GRL], "
            strSelect = strSelect & "[OYS036GRL], "
            strSelect = strSelect & "[BLD096GRL], "
            strSelect = strSelect & "[RMP131GRL], "
            strSelect = strSelect & "[RMP231GRL], "
            strSelect = strSelect & "[KNU066GRL], "
            strSelect = strSelect & "[KNU099GRL], "
            strSelect = strSelect & "[EYE075GRL], "
            strSelect = strSelect & "[TOP001GRL], "
            strSelect = strSelect & "[TOP033GRL], "
            strSelect = strSelect & "[TOP073GRL], "
            strSelect = strSelect & "[SPN081RST], "
            strSelect = strSelect & "[TDR062RST], "
            strSelect = strSelect & "[CUB045RST], "
            strSelect = strSelect & "[STA045RST], "
            strSelect = strSelect & "[STP045RST], "
            strSelect = strSelect & "[OYS036RST], "
            strSelect = strSelect & "[BLD096RST], "
            strSelect = strSelect & "[CTR085RST], "
            strSelect = strSelect & "[RMP131RST], "
            strSelect = strSelect & "[RMP231RST], "
            strSelect = strSelect & "[KNU066RST], "
            strSelect = strSelect & "[KNU099RST], "
            strSelect = strSelect & "[OUT005RST], "
            strSelect = strSelect & "[EYE075RST], "
            strSelect = strSelect & "[TOP073RST], "
            strSelect = strSelect & "[CHK078RST], "
            strSelect = strSelect & "[SPN081SFR], "
            strSelect = strSelect & "[TDR034SFR], "
            strSelect = strSelect & "[TDR062SFR], "
            strSelect = strSelect & "[CUB045SFR], "
            strSelect = strSelect & "[STA045SFR], "
            strSelect = strSelect & "[STP045SFR], "
            strSelect = strSelect & "[OYS036SFR], "
            strSelect = strSelect & "[BLD095SFR], "
            strSelect = strSelect & "[BLD096SFR], "
            strSelect = strSelect & "[CTR085SFR], "
            strSelect = strSelect & "[RMP131SFR], "
            strSelect = strSelect & "[RMP231SFR], "
            strSelect = strSelect & "[RMP005SFR], "
            strSelect = strSelect & "[RMP032SFR], "
            strSelect = strSelect & "[RMP087SFR], "
            strSelect = strSelect & "[KNU066SFR], "
            strSelect = strSelect & "[KNU098SFR], "
            strSelect = strSelect & "[KNU099SFR], "
            strSelect = strSelect & "[KNU100SFR], "
            strSelect = strSelect & "[OUT005SFR], "
            strSelect = strSelect & "[OUT029SFR], "
            strSelect = strSelect & "[EYE075SFR], "
            strSelect = strSelect & "[TOP001SFR], "
            strSelect = strSelect & "[TOP033SFR], "
            strSelect = strSelect & "[TOP073SFR], "
            strSelect = strSelect & "[CHK068SFR], "
            strSelect = strSelect & "[CHK074SFR], "
            strSelect = strSelect & "[CHK078SFR], "
            strSelect = strSelect & "[CHK081SFR], "
            strSelect = strSelect & "[CHK082SFR], "
            strSelect = strSelect & "[TFL051SFR], "
            strSelect = strSelect & "[TFL052SFR], "
            strSelect = strSelect & "[TFL064SFR], "
            strSelect = strSelect & "[RIB041SFR], "
            strSelect = strSelect & "[BRI056SFR], "
            strSelect = strSelect & "[BRI057SFR], "
            strSelect = strSelect & "[INT037SFR], "
            strSelect = strSelect & "[SPN081TSL], "
            strSelect = strSelect & "[CUB045TSL], "
            strSelect = strSelect & "[STA045TSL], "
            strSelect = strSelect & "[STP045TSL], "
            strSelect = strSelect & "[OYS036TSL], "
            strSelect = strSelect & "[BLD096TSL], "
            strSelect = strSelect & "[CTR085TSL], "
            strSelect = strSelect & "[RMP131TSL], "
            strSelect = strSelect & "[RMP231TSL], "
            strSelect = strSelect & "[RMP005TSL], "
            strSelect = strSelect & "[KNU066TSL], "
            strSelect = strSelect & "[KNU098TSL], "
            strSelect = strSelect & "[KNU099TSL], "
            strSelect = strSelect & "[KNU100TSL], "
            strSelect = strSelect & "[OUT005TSL], "
            strSelect = strSelect & "[OUT029TSL], "
            strSelect = strSelect & "[EYE075TSL], "
            strSelect = strSelect & "[TOP001TSL], "
            strSelect = strSelect & "[TOP033TSL], "
            strSelect = strSelect & "[TOP073TSL], "
            strSelect = strSelect & "[CHK068TSL], "
            strSelect = strSelect & "[CHK074TSL], "
            strSelect = strSelect & "[CHK078TSL], "
            strSelect = strSelect & "[BRI056TSL], "
            strSelect = strSelect & "[BRI057TSL], "
            strSelect = strSelect & "[BLD096SC], "
            strSelect = strSelect & "[CTR085SC], "
            strSelect = strSelect & "[KNU066SC], "
            strSelect = strSelect & "[KNU098SC], "
            strSelect = strSelect & "[KNU099SC], "
            strSelect = strSelect & "[KNU100SC], "
            strSelect = strSelect & "[OUT005SC], "
            strSelect = strSelect & "[OUT029SC], "
            strSelect = strSelect & "[EYE075SC], "
            strSelect = strSelect & "[TOP001SC], "
            strSelect = strSelect & "[TOP033SC], "
            strSelect = strSelect & "[TOP073SC], "
            strSelect = strSelect & "[CHK078SC], "
            strSelect = strSelect & "[TFL051SC], "
            strSelect = strSelect & "[TFL064SC], "
            strSelect = strSelect & "[BRI056SC], "
            strSelect = strSelect & "[BRI057SC], "
            strSelect = strSelect & "[FQshinSC], "
            strSelect = strSelect & "[HQshinSC], "
            strSelect = strSelect & "[OUT005CN], "
            strSelect = strSelect & "[EYE075CN], "
            strSelect = strSelect & "[BRI056CN], "
            strSelect = strSelect & "[TDR034GRL], "
            strSelect = strSelect & "[TDR063GRL], "
            strSelect = strSelect & "[RMP005GRL], "
            strSelect = strSelect & "[CHK074GRL], "
            strSelect = strSelect & "[CHK078GRL], "
            strSelect = strSelect & "[RMP087RST], "
            strSelect = strSelect & "[CHK074RST], "
            strSelect = strSelect & "[TDR062TSL], "
            strSelect = strSelect & "[RMP032TSL], "
            strSelect = strSelect & "[RMP087TSL], "
            strSelect = strSelect & "[CHK081TSL], "
            strSelect = strSelect & "[CHK082TSL], "
            strSelect = strSelect & "[TFL052TSL], "
            strSelect = strSelect & "[TFL064TSL], "
            strSelect = strSelect & "[RMP131SC], "
            strSelect = strSelect & "[RMP087SC], "
            strSelect = strSelect & "[CHK068SC], "
            strSelect = strSelect & "[CHK074SC], "
            strSelect = strSelect & "[CHK081SC], "
            strSelect = strSelect & "[TFL052SC], "
            strSelect = strSelect & "[NLIS], "
            strSelect = strSelect & "[Yield], "
            strSelect = strSelect & "[GradeMethod], "
            strSelect = strSelect & "[HumpHot], "
            strSelect = strSelect & "[OSSHot], "
            strSelect = strSelect & "[RFTHot], "
            strSelect = strSelect & "[OUT005GRL], "
            strSelect = strSelect & "[RMP005RST] "
            ' No trailing space, because " WHERE " carries its own leading space.
            strSelect = strSelect & "FROM [MSAMasterTestFile]"
            ' Each parameter adds "[name] = @name". For example, @Plant and @Killdate give " WHERE
            ' [Plant] = @Plant AND [Killdate] = @Killdate", and a DBNull value matches no rows
            ' under the default ANSI_NULLS setting.
            For Each splParam In aspParams
                ' The trailing underscore makes this a single-line If, so only the Throw depends
                ' on the test, and the Add below runs for every parameter that passes it. A second
                ' conditional statement would need the block form.
                If splParam.ParameterName.StartsWith("@") = False Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                ' The value's type plays no part here: the same "=" text is built for strings,
                ' numbers and dates alike, and Trim removes '@' from both ends of the name.
                strarWhere.Add("[" & splParam.ParameterName.Trim(CChar("@")) & "] = " & splParam.ParameterName)
            Next

            ' With no parameters nothing is appended, and the whole table is read.
            If strarWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(strarWhere.ToArray, " AND ")
            End If

            ' As elsewhere, a closed connection is opened and closed by Fill, and an open one is
            ' left open.
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' Binds the values for the placeholders written into the WHERE clause; both come
                ' from the same array, so every placeholder has a matching parameter.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim taData As New clsDtMSAMasterTestFile
                    ' Fills a new table that the caller owns; when nothing matches, it is empty
                    ' rather than Nothing.
                    daAdapter.Fill(taData)
                    Return taData
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The same wrapped message as the other GetDataTable overloads.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataTable: Error retrieving data from table ""MSAMasterTestFile"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter of the overload above with the sort of the two-argument
    ''' GetDataTableSort. With no parameters it produces the same SQL text as that overload, because
    ''' " ORDER BY " then follows the FROM text directly.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAMasterTestFile

        ' Sort validation, the '@' check and the query all run inside this Try, so each failure
        ' arrives wrapped in the same ApplicationException message.
        Try
            Dim strSelect As String
            Dim splParam As SqlClient.SqlParameter
            Dim strarWhere As New List(Of String)

            ' The same vetting as the other sort overload, done before the parameters are
            ' examined. A bad sort text is therefore the error reported even when a parameter name
            ' also lacks '@', and Nothing skips the check entirely.
            If strOrderBy IsNot Nothing AndAlso (strOrderBy.Contains(";") OrElse strOrderBy.Contains("--") OrElse strOrderBy.Contains("/*") OrElse strOrderBy.Contains("'") OrElse Not IsPlainOrderBy(strOrderBy)) Then
                Throw New ApplicationException("Invalid sort expression.")
            End If

            ' Same column list as the other methods, in the same order.
            strSelect = "SELECT "
            strSelect = strSelect & "[EQSREF], "
            strSelect = strSelect & "[Plant], "
            strSelect = strSelect & "[Killdate], "
            strSelect = strSelect & "[BodyNo], "
            strSelect = strSelect & "[Producer], "
            strSelect = strSelect & "[StratCode], "
            strSelect = strSelect & "[BoningGroup], "
            strSelect = strSelect & "[DaysAge], "
            strSelect = strSelect & "[Grader], "
            strSelect = strSelect & "[GradeDate], "
            strSelect = strSelect & "[LeftSideScanTime], "
            strSelect = strSelect & "[RightSideScanTime], "
            strSelect = strSelect & "[Hang], "
            strSelect = strSelect & "[HGP], "
            strSelect = strSelect & "[Sex], "
            strSelect = strSelect & "[Dent], "
            strSelect = strSelect & "[LeftSideHSCW], "
            strSelect = strSelect & "[RightSideHSCW], "
            strSelect = strSelect & "[HSCW], "
            strSelect = strSelect & "[Brand], "
            strSelect = strSelect & "[Dest], "
            strSelect = strSelect & "[VersionNo], "
            strSelect = strSelect & "[P8], "
            strSelect = strSelect & "[Lot], "
            strSelect = strSelect & "[TBC], "
            strSelect = strSelect & "[HumpCold], "
            strSelect = strSelect & "[EMA], "
            strSelect = strSelect & "[OSSCold], "
            strSelect = strSelect & "[AUSMB], "
            strSelect = strSelect & "[MSAMB], "
            strSelect = strSelect & "[MC], "
            strSelect = strSelect & "[FC], "
            strSelect = strSelect & "[RFTCold], "
            strSelect = strSelect & "[PH], "
            strSelect = strSelect & "[LoinTEMP], "
            strSelect = strSelect & "[MFV], "
            strSelect = strSelect & "[Rinse], "
            strSelect = strSelect & "[SaleYard], "
            strSelect = strSelect & "[RIB], "
            strSelect = strSelect & "[GradeCode], "
            strSelect = strSelect & "[SPN081GRL], "
            strSelect = strSelect & "[TDR062GRL], "
            strSelect = strSelect & "[CUB045GRL], "
            strSelect = strSelect & "[STA045GRL], "
            strSelect = strSelect & "[STP045GRL], "
            strSelect = strSelect & "[OYS036GRL], "
            strSelect = strSelect & "[BLD096GRL], "
            strSelect = strSelect & "[RMP131GRL], "
            strSelect = strSelect & "[RMP231GRL], "
            strSelect = strSelect & "[KNU066GRL], "
            strSelect = strSelect & "[KNU099GRL], "
            strSelect = strSelect & "[EYE075GRL], "
            strSelect = strSelect & "[TOP001GRL], "
            strSelect = strSelect & "[TOP033GRL], "
            strSelect = strSelect & "[TOP073GRL], "
            strSelect = strSelect & "[SPN081RST], "
            strSelect = strSelect & "[TDR062RST], "
            strSelect = strSelect & "[CUB045RST], "
            strSelect = strSelect & "[STA045RST], "
            strSelect = strSelect & "[STP045RST], "
            strSelect = strSelect & "[OYS036RST], "
            strSelect = strSelect & "[BLD096RST], "
            strSelect = strSelect & "[CTR085RST], "
            strSelect = strSelect & "[RMP131RST], "
            strSelect = strSelect & "[RMP231RST], "
            strSelect = strSelect & "[KNU066RST], "
            strSelect = strSelect & "[KNU099RST], "
            strSelect = strSelect & "[OUT005RST], "
            strSelect = strSelect & "[EYE075RST], "
            strSelect = strSelect & "[TOP073RST], "
            strSelect = strSelect & "[CHK078RST], "
            strSelect = strSelect & "[SPN081SFR], "
            strSelect = strSelect & "[TDR034SFR], "
            strSelect = strSelect & "[TDR062SFR], "
            strSelect = strSelect & "[CUB045SFR], "
            strSelect = strSelect & "[STA045SFR], "
            strSelect = strSelect & "[STP045SFR], "
            strSelect = strSelect & "[OYS036SFR], "
            strSelect = strSelect & "[BLD095SFR], "
            strSelect = strSelect & "[BLD096SFR], "
            strSelect = strSelect & "[CTR085SFR], "
            strSelect = strSelect & "[RMP131SFR], "
            strSelect = strSelect & "[RMP231SFR], "
            strSelect = strSelect & "[RMP005SFR], "
            strSelect = strSelect & "[RMP032SFR], "
            strSelect = strSelect & "[RMP087SFR], "
            strSelect = strSelect & "[KNU066SFR], "
            strSelect = strSelect & "[KNU098SFR], "
            strSelect = strSelect & "[KNU099SFR], "
            strSelect = strSelect & "[KNU100SFR], "
            strSelect = strSelect & "[OUT005SFR], "
            strSelect = strSelect & "[OUT029SFR], "
            strSelect = strSelect & "[EYE075SFR], "
            strSelect = strSelect & "[TOP001SFR], "
            strSelect = strSelect & "[TOP033SFR], "
            strSelect = strSelect & "[TOP073SFR], "
            strSelect = strSelect & "[CHK068SFR], "
            strSelect = strSelect & "[CHK074SFR], "
            strSelect = strSelect & "[CHK078SFR], "
            strSelect = strSelect & "[CHK081SFR], "
            strSelect = strSelect & "[CHK082SFR], "
            strSelect = strSelect & "[TFL051SFR], "
            strSelect = strSelect & "[TFL052SFR], "
            strSelect = strSelect & "[TFL064SFR], "
            strSelect = strSelect & "[RIB041SFR], "
            strSelect = strSelect & "[BRI056SFR], "
            strSelect = strSelect & "[BRI057SFR], "
            strSelect = strSelect & "[INT037SFR], "
            strSelect = strSelect & "[SPN081TSL], "
            strSelect = strSelect & "[CUB045TSL], "
            strSelect = strSelect & "[STA045TSL], "
            strSelect = strSelect & "[STP045TSL], "
            strSelect = strSelect & "[OYS036TSL], "
            strSelect = strSelect & "[BLD096TSL], "
            strSelect = strSelect & "[CTR085TSL], "
            strSelect = strSelect & "[RMP131TSL], "
            strSelect = strSelect & "[RMP231TSL], "
            strSelect = strSelect & "[RMP005TSL], "
            strSelect = strSelect & "[KNU066TSL], "
            strSelect = strSelect & "[KNU098TSL], "
            strSelect = strSelect & "[KNU099TSL], "
            strSelect = strSelect & "[KNU100TSL], "
            strSelect = strSelect & "[OUT005TSL], "
            strSelect = strSelect & "[OUT029TSL], "
            strSelect = strSelect & "[EYE075TSL], "
            strSelect = strSelect & "[TOP001TSL], "
            strSelect = strSelect & "[TOP033TSL], "
            strSelect = strSelect & "[TOP073TSL], "
            strSelect = strSelect & "[CHK068TSL], "
            strSelect = strSelect & "[CHK074TSL], "
            strSelect = strSelect & "[CHK078TSL], "
            strSelect = strSelect & "[BRI056TSL], "
            strSelect = strSelect & "[BRI057TSL], "
            strSelect = strSelect & "[BLD096SC], "
            strSelect = strSelect & "[CTR085SC], "
            strSelect = strSelect & "[KNU066SC], "
            strSelect = strSelect & "[KNU098SC], "
            strSelect = strSelect & "[KNU099SC], "
            strSelect = strSelect & "[KNU100SC], "
            strSelect = strSelect & "[OUT005SC], "
            strSelect = strSelect & "[OUT029SC], "
            strSelect = strSelect & "[EYE075SC], "
            strSelect = strSelect & "[TOP001SC], "
            strSelect = strSelect & "[TOP033SC], "
            strSelect = strSelect & "[TOP073SC], "
            strSelect = strSelect & "[CHK078SC], "
            strSelect = strSelect & "[TFL051SC], "
            strSelect = strSelect & "[TFL064SC], "
            strSelect = strSelect & "[BRI056SC], "
            strSelect = strSelect & "[BRI057SC], "
            strSelect = strSelect & "[FQshinSC], "
            strSelect = strSelect & "[HQshinSC], "
            strSelect = strSelect & "[OUT005CN], "
            strSelect = strSelect & "[EYE075CN], "
            strSelect = strSelect & "[BRI056CN], "
            strSelect = strSelect & "[TDR034GRL], "
            strSelect = strSelect & "[TDR063GRL], "
            strSelect = strSelect & "[RMP005GRL], "
            strSelect = strSelect & "[CHK074GRL], "
            strSelect = strSelect & "[CHK078GRL], "
            strSelect = strSelect & "[RMP087RST], "
            strSelect = strSelect & "[CHK074RST], "
            strSelect = strSelect & "[TDR062TSL], "
            strSelect = strSelect & "[RMP032TSL], "
            strSelect = strSelect & "[RMP087TSL], "
            strSelect = strSelect & "[CHK081TSL], "
            strSelect = strSelect & "[CHK082TSL], "
            strSelect = strSelect & "[TFL052TSL], "
            strSelect = strSelect & "[TFL064TSL], "
            strSelect = strSelect & "[RMP131SC], "
            strSelect = strSelect & "[RMP087SC], "
            strSelect = strSelect & "[CHK068SC], "
            strSelect = strSelect & "[CHK074SC], "
            strSelect = strSelect & "[CHK081SC], "
            strSelect = strSelect & "[TFL052SC], "
            strSelect = strSelect & "[NLIS], "
            strSelect = strSelect & "[Yield], "
            strSelect = strSelect & "[GradeMethod], "
            strSelect = strSelect & "[HumpHot], "
            strSelect = strSelect & "[OSSHot], "
            strSelect = strSelect & "[RFTHot], "
            strSelect = strSelect & "[OUT005GRL], "
            strSelect = strSelect & "[RMP005RST] "
            ' No trailing space, because both " WHERE " and " ORDER BY " supply their own leading
            ' space.
            strSelect = strSelect & "FROM [MSAMasterTestFile]"
            ' Each parameter must carry a leading '@' and name a column, exactly as in the
            ' unsorted filtered overload.
            For Each splParam In aspParams
                If splParam.ParameterName.StartsWith("@") = False Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & splParam.ParameterName)
                ' For example, @Plant gives [Plant] = @Plant, because Trim removes '@' from both
                ' ends of the name.
                strarWhere.Add("[" & splParam.ParameterName.Trim(CChar("@")) & "] = " & splParam.ParameterName)
            Next

            ' Conditions are joined with AND, so a row must satisfy every parameter before it is
            ' sorted.
            If strarWhere.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(strarWhere.ToArray, " AND ")
            End If
            ' ORDER BY must come after the WHERE clause, so it is appended last. The leading space
            ' is needed because both the FROM text and the WHERE text end without one. Nothing or
            ' an empty strOrderBy leaves the rows unsorted.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)

            ' The sort text is part of the command text, while the filter values travel as
            ' parameters.
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30

                ' Binds the values for the placeholders in the WHERE clause; the ORDER BY text
                ' needs no parameters.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The returned table is owned by the caller, and it is empty rather than
                    ' Nothing when no rows match.
                    Dim taData As New clsDtMSAMasterTestFile
                    daAdapter.Fill(taData)
                    Return taData
                End Using
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps everything except ThreadAbortException, including a rejected sort text or a
            ' parameter name without '@'.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataTable: Error retrieving data from table ""MSAMasterTestFile"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' True when the sort text is blank or a comma-separated list of plain, bracketed or dotted
    ''' column names, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function IsPlainOrderBy(strOrderBy As String) As Boolean
        ' Whitespace-only text counts as plain, so the sort methods accept it just as they accept
        ' an empty string. Callers never pass Nothing, because both check IsNot Nothing first.
        If strOrderBy.Trim().Length = 0 Then Return True
        ' Each item is either a bracketed name of letters, digits, underscores and spaces or a
        ' bare word, optionally dot-qualified and optionally followed by ASC or DESC in any case,
        ' with commas and optional spaces between items. For example, "[GradeDate] DESC, Plant
        ' asc" and "dbo.[Kill date]" match, while "[Grade-Date]", "Killdate + 1" and "GradeDate
        ' DESC NULLS" fail. A bare number such as 1 also matches as a word, and SQL Server reads
        ' it as a column position.
        Return System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

#End Region

#End Region

#End Region

End Class
