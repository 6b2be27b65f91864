' Reads rows of the MSAMasterTestFile table into data sets, using one fixed column list that is
' repeated in every query. Four functions run on the caller's connection and transaction: three of
' them turn SqlParameter names into a WHERE clause, and one also adds a checked ORDER BY. Fill
' instead opens its own connection and fills a data set that the caller supplies. Each parameter
' name without its '@', and each sort column, must appear in that column list. IsColumnName reads
' the list back out of the query text, so it depends on each query starting with "SELECT " and
' containing " FROM ". Failures in the public methods are rethrown as ApplicationException with a
' prefix and the original as inner exception, except thread aborts, which pass through unchanged.
Partial Friend NotInheritable Class clsDbMSAMasterTestFile


#Region "Data Methods"

	''' <summary>
	''' Retrieves data from table "MSAMasterTestFile" and fills a data set.
	''' </summary>
	''' <param name="strOrderBy">Name of column to sort.</param>
	''' <param name="aspParams">Use name/value pair to specify selection criteria for SQL query.</param>
    ''' <returns>Data set filled with data requested.</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAMasterTestFile

        ' The parameter and sort checks below throw their own ApplicationException inside this
        ' Try. The general Catch then wraps those again, so the caller sees the check's message
        ' after the method prefix, and the check's exception becomes the InnerException.
        Try

            Dim dsDataSet As clsDsMSAMasterTestFile
            Dim strSQL As String
            ' Holds one condition per parameter. They are later joined with AND, so a row is
            ' returned only when every criterion holds.
            Dim lstrWhereClauses As New Generic.List(Of String)

            ' This column list also serves as the whitelist. IsColumnName and GetOrderByClause
            ' read it back from this string, so a column added here becomes usable as a filter or
            ' sort key, and a column removed stops being accepted.
            strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"
            '  If selection criteria supplied, add SQL "WHERE" clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The same name is written into the SQL as the placeholder. Without the '@', a
                ' name such as Plant would produce [Plant] = Plant, which compares the column with
                ' itself instead of with a value.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(
                     "Parameter name missing leading '@'. Parameter: " _
                     & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends, so '@Plant' is checked as Plant, ignoring case.
                ' Only names found in the SELECT list reach the SQL text; the values travel only
                ' as parameters.
                If Not IsColumnName(strSQL, spParam.ParameterName.Trim(New Char() {"@"c})) Then
                    Throw New ApplicationException(
                     "Parameter name does not match a column. Parameter: " _
                     & spParam.ParameterName)
                End If
                ' String values get LIKE, so callers can put % or _ wildcards in the value, and
                ' nothing is added around it. 'AB%' matches values starting with AB, while 'AB'
                ' matches only AB. Any other type, including Nothing, gets =. For example, @Plant
                ' = 3 and @Brand = "X%" give [Plant] = @Plant AND [Brand] LIKE @Brand.
                If TypeOf spParam.Value Is String Then
                    lstrWhereClauses.Add(
                     "[" & spParam.ParameterName.Trim( _
                     New Char() {"@"c}) & "] LIKE " _
                     & spParam.ParameterName)
                Else
                    lstrWhereClauses.Add(
                     "[" & spParam.ParameterName.Trim( _
                     New Char() {"@"c}) & "] = " _
                     & spParam.ParameterName)
                End If
            Next
            ' With no parameters the WHERE clause is left out and every row is returned.
            If lstrWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If
            ' GetOrderByClause checks columns against strSQL, which may already contain the WHERE
            ' text. It still finds the column list because it reads only up to the first ' FROM '.
            ' An empty or null strOrderBy fails there, so this method always needs at least one
            ' sort column.
            strSQL = strSQL & " ORDER BY " & GetOrderByClause(strSQL, strOrderBy)
            ' The caller's transaction must be passed because SqlClient will not run a command on
            ' a connection with a pending local transaction unless the command is enlisted in it.
            ' The read then also sees that transaction's uncommitted changes.
            Using cmdGet As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' The timeout is thirty seconds. A query still running then fails, and the Catch
                ' below wraps the error.
                cmdGet.CommandTimeout = 30
                ' Attaches the same parameter objects whose names were just written into the SQL,
                ' so each @name placeholder resolves to its value.
                cmdGet.Parameters.AddRange(aspParams)
                Using daAdapater As New SqlClient.SqlDataAdapter(cmdGet)

                    dsDataSet = New clsDsMSAMasterTestFile
                    ' Rows land in a table named MSAMasterTestFile inside the new data set. An
                    ' empty result still returns the data set, never Nothing.
                    daAdapater.Fill(dsDataSet, "MSAMasterTestFile")
                End Using
            End Using

            Return dsDataSet

        Catch ex As Threading.ThreadAbortException

            ' Rethrown unchanged so that a thread abort is not wrapped into the
            ' ApplicationException below.
            Throw

        Catch ex As Exception
            ' The original exception stays as InnerException. Its message is also copied into the
            ' new message, so a log holding only the outer message still shows the cause.
            Throw New ApplicationException( _
             "clsDbMSAMasterTestFile.GetDataSet: " _
             & "Error retrieving data from table ""MSAMasterTestFile"": " _
             & ex.Message, ex)


        End Try

    End Function

	''' <summary>
	''' Retrieves data from table "MSAMasterTestFile" and fills a data set.
	''' </summary>
	''' <returns>Data set filled with data requested.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsMSAMasterTestFile

        Try

            Dim dsDataSet As clsDsMSAMasterTestFile
            Dim strSQL As String

            ' Uses the same column list as the other queries but adds no WHERE or ORDER BY, so
            ' every row comes back in whatever order the server returns.
            strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"
            ' Runs on the caller's connection, enlisted in the caller's transaction, as the
            ' filtered overloads do.
            Using cmdGet As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdGet.CommandTimeout = 30
                Using daAdapater As New SqlClient.SqlDataAdapter(cmdGet)

                    dsDataSet = New clsDsMSAMasterTestFile
                    daAdapater.Fill(dsDataSet, "MSAMasterTestFile")
                End Using
            End Using

            ' dsDataSet is assigned before Fill, so on success this is never Nothing; an empty
            ' table just yields no rows.
            Return dsDataSet

        Catch ex As Threading.ThreadAbortException

            ' Passes a thread abort through without wrapping it.
            Throw

        Catch ex As Exception
            ' Wraps any other failure, keeping the original as InnerException.
            Throw New ApplicationException( _
             "clsDbMSAMasterTestFile.GetRecord: " _
             & "Error retrieving data from table ""MSAMasterTestFile"": " _
             & ex.Message, ex)


        End Try

    End Function

	''' <summary>
	''' Retrieves data from table "MSAMasterTestFile" and fills a data set.
	''' </summary>
	''' <param name="aspParams">Use name/value pair to specify selection criteria for SQL query.</param>
	''' <returns>Data set filled with data requested.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAMasterTestFile

        ' Validation failures for parameter names are thrown inside this Try and wrapped by the
        ' general Catch, just as in the other filtered methods.
        Try

            Dim dsDataSet As clsDsMSAMasterTestFile
            Dim strSQL As String
            Dim lstrWhereClauses As New Generic.List(Of String)

            strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"
            '  If selection criteria supplied, add SQL "WHERE" clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & spParam.ParameterName)
                End If
                ' Only names present in the SELECT list reach the SQL text; the '@' is trimmed
                ' before the comparison.
                If Not IsColumnName(strSQL, spParam.ParameterName.Trim(New Char() {"@"c})) Then
                    Throw New ApplicationException( _
                     "Parameter name does not match a column. Parameter: " _
                     & spParam.ParameterName)
                End If
                ' Unlike GetRecordLike, every parameter becomes an equality test, strings
                ' included. A value such as 'AB%' matches only that literal text. For example,
                ' @Plant = 3 and @BodyNo = 12 give [Plant] = @Plant AND [BodyNo] = @BodyNo.
                lstrWhereClauses.Add( _
                 "[" & spParam.ParameterName.Trim( _
                  New Char() {"@"c}) & "] = " _
                  & spParam.ParameterName)
            Next
            ' With no parameters this overload returns every row, like the one without a
            ' ParamArray.
            If lstrWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If
            Using cmdGet As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdGet.CommandTimeout = 30
                ' The parameter objects supply the values for the @name placeholders written
                ' above.
                cmdGet.Parameters.AddRange(aspParams)
                Using daAdapater As New SqlClient.SqlDataAdapter(cmdGet)

                    dsDataSet = New clsDsMSAMasterTestFile
                    daAdapater.Fill(dsDataSet, "MSAMasterTestFile")
                End Using
            End Using

            ' Returns the filled data set; when no row matches, the table is simply empty.
            Return dsDataSet

        Catch ex As Threading.ThreadAbortException

            ' Passes a thread abort through without wrapping it.
            Throw

        Catch ex As Exception
            ' Wraps any other failure, including the name checks above, with the original as
            ' InnerException.
            Throw New ApplicationException( _
             "clsDbMSAMasterTestFile.GetRecord: " _
             & "Error retrieving data from table ""MSAMasterTestFile"": " _
             & ex.Message, ex)


        End Try

    End Function

	''' <summary>
	''' Retrieves data from table "MSAMasterTestFile" and fills a data set.
	''' </summary>
	''' <param name="aspParams">Use name/value pair to specify selection criteria for SQL query.</param>
	''' <returns>Data set filled with data requested.</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAMasterTestFile

        ' Name-check failures thrown inside this Try come back wrapped by the general Catch.
        Try

            Dim dsDataSet As clsDsMSAMasterTestFile
            Dim strSQL As String
            Dim lstrWhereClauses As New Generic.List(Of String)

            strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"
            '  If selection criteria supplied, add SQL "WHERE" clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & spParam.ParameterName)
                End If
                ' A name must match a listed column, ignoring case, after its '@' is trimmed.
                If Not IsColumnName(strSQL, spParam.ParameterName.Trim(New Char() {"@"c})) Then
                    Throw New ApplicationException( _
                     "Parameter name does not match a column. Parameter: " _
                     & spParam.ParameterName)
                End If
                ' String values get LIKE and all other values get =, the same rule as
                ' GetDataSetLikeSort. No ORDER BY is added here, so row order is left to the
                ' server.
                If TypeOf spParam.Value Is String Then
                    lstrWhereClauses.Add( _
                     "[" & spParam.ParameterName.Trim( _
                      New Char() {"@"c}) & "] LIKE " _
                      & spParam.ParameterName)
                Else
                    lstrWhereClauses.Add( _
                     "[" & spParam.ParameterName.Trim( _
                      New Char() {"@"c}) & "] = " _
                      & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND; with no parameters every row is returned.
            If lstrWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If
            Using cmdGet As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdGet.CommandTimeout = 30
                ' Binds each @name placeholder to the value of the parameter carrying that name.
                cmdGet.Parameters.AddRange(aspParams)
                Using daAdapater As New SqlClient.SqlDataAdapter(cmdGet)

                    dsDataSet = New clsDsMSAMasterTestFile
                    daAdapater.Fill(dsDataSet, "MSAMasterTestFile")
                End Using
            End Using

            ' Never Nothing on success, because the data set is created before Fill.
            Return dsDataSet

        Catch ex As Threading.ThreadAbortException

            ' Passes a thread abort through without wrapping it.
            Throw

        Catch ex As Exception
            ' Wraps any other failure, with the original as InnerException.
            Throw New ApplicationException( _
             "clsDbMSAMasterTestFile.GetRecord: " _
             & "Error retrieving data from table ""MSAMasterTestFile"": " _
             & ex.Message, ex)


        End Try

    End Function



	''' <summary>
	''' Fills a data set with data from table "MSAMasterTestFile".
	''' </summary>
    ''' <param name="dsDataSet">Reference to data set to fill,</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        ' Unlike the other methods, this one takes no connection or transaction and returns
        ' nothing; it fills the data set the caller passes in.
        Try

            Dim strSQL As String

            strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"

            ' Opens its own connection from the shared connection string, so the read takes part
            ' in no caller transaction.
            Using cnConnection As New SqlClient.SqlConnection( _
             modGlobals.Connection.PcsConnectionString)

                ' The connection is opened explicitly before the command runs on it.
                cnConnection.Open()
                Using cmdGet As New SqlClient.SqlCommand(strSQL, cnConnection)

                    cmdGet.CommandTimeout = 30
                    Using daAdapater As New SqlClient.SqlDataAdapter(cmdGet)

                        ' The caller's data set may be any DataSet type. Rows in its
                        ' MSAMasterTestFile table are added or, where a primary key matches,
                        ' refreshed; the table is not cleared first.
                        daAdapater.Fill(dsDataSet, "MSAMasterTestFile")
                    End Using
                End Using

                ' The Using block disposes the connection in every case; this explicit Close runs
                ' only when the fill succeeded.
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            ' Passes a thread abort through without wrapping it.
            Throw

        Catch ex As Exception
            ' Wraps connection, query and fill failures, with the original as InnerException.
            Throw New ApplicationException( _
             "clsDbMSAMasterTestFile.Fill: " _
             & "Error retrieving data from table ""MSAMasterTestFile"": " _
             & ex.Message, ex)


        End Try

    End Sub

    ''' <summary>
    ''' Reads the column list back out of a query. It takes the text between the 7-character 'SELECT
    ''' ' and the first ' FROM ', splits it on commas, and trims spaces and brackets from each item.
    ''' For example, 'SELECT [EQSREF], [Plant] FROM [T]' yields EQSREF and Plant, so 'plant' matches
    ''' because the comparison ignores case.
    ''' </summary>
    Private Shared Function IsColumnName(ByVal strSQL As String, ByVal strName As String) As Boolean
        ' If ' FROM ' were missing, intFrom would be -1 and Substring would throw. Every query in
        ' this class contains it.
        Dim intFrom As Integer = strSQL.IndexOf(" FROM ")
        For Each strColumn As String In strSQL.Substring(7, intFrom - 7).Split(","c)
            ' Only the column's brackets are trimmed, not strName's, so callers must pass the bare
            ' name. A name passed as '[Plant]' returns False, which is why GetOrderByClause strips
            ' brackets first.
            If String.Equals(strColumn.Trim().Trim("["c, "]"c), strName, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next
        ' No listed column matched, so the callers throw.
        Return False
    End Function

    ''' <summary>
    ''' Rebuilds the caller's sort text item by item instead of passing it through, so only listed
    ''' columns plus ASC or DESC reach the SQL. For example, 'Plant desc, [BodyNo]' becomes '[Plant]
    ''' desc, [BodyNo]'. The direction keeps the caller's casing.
    ''' </summary>
    Private Shared Function GetOrderByClause(ByVal strSQL As String, ByVal strOrderBy As String) As String
        Dim lstrItems As New Generic.List(Of String)
        ' A null strOrderBy throws here. An empty one, or a trailing comma as in 'Plant,',
        ' produces an item with no parts, which fails the check below.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Splits on spaces and tabs and drops empty entries, so 'Plant   DESC' still gives
            ' exactly two parts.
            Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' One part is a column and two parts are a column and a direction. Anything else, such
            ' as 'Plant DESC X' with three parts, is rejected.
            If astrParts.Length = 0 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' Brackets are trimmed from the ends so that '[Plant]' and 'Plant' are checked alike.
            Dim strColumn As String = astrParts(0).Trim("["c, "]"c)
            If Not IsColumnName(strSQL, strColumn) Then
                Throw New ApplicationException("Invalid sort column: " & astrParts(0))
            End If
            ' The direction is optional and compared ignoring case; an item without one sorts
            ' ascending by default.
            If astrParts.Length = 2 AndAlso Not ( _
             String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
             String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
                Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
            End If
            ' The column is re-bracketed here, so the output is the same whether or not the caller
            ' wrote brackets.
            lstrItems.Add("[" & strColumn & "]" & If(astrParts.Length = 2, " " & astrParts(1), ""))
        Next
        ' Items keep the caller's order and are joined with commas, so the first item is the
        ' primary sort.
        Return Join(lstrItems.ToArray, ", ")
    End Function

#End Region

End Class
