' Reads rows of the MSAMasterTestFile table into a new clsDsMSAMasterTestFile DataSet, filtered by
' any SqlParameters the caller passes. Each method builds a fixed SELECT with the same column list
' and adds a WHERE clause, joined with AND, when parameters are given. The two sorting variants
' then add an ORDER BY from OrderByTerm, and every method ends with one SqlDataAdapter.Fill into
' the table named MSAMasterTestFile. The variants differ only in whether string values match with
' LIKE and whether a sort is added. The methods share no state: each builds and disposes its own
' command and adapter, while the connection stays the caller's and may be open or closed, since
' Fill opens a closed connection and closes it again afterwards. Any failure except a thread abort
' reaches the caller as an ApplicationException wrapping the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region " Get DataSet "

    ' Returns the contents of the MSAMasterTestFile table.
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMasterTestFile

        ' Each parameter becomes an exact-match condition on the column with the same name, so
        ' "@Plant" filters [Plant]. strOrderBy is appended after ORDER BY as it is and must be a
        ' valid sort list such as "[Killdate], [BodyNo] DESC".
        Try
            ' Load output table.
            Dim strSQL As String
            ' Declared outside the loop and reused as the For Each variable; each SqlParameter
            ' supplies both the column name and the placeholder text for its own condition.
            Dim aspParam As SqlParameter
            ' Holds one condition per parameter, in the order the caller passed them, and that
            ' order is kept in the WHERE clause. A ParamArray call with no parameters leaves it
            ' empty.
            Dim alstrCriteria As List(Of String) = New List(Of String)

            ' Create command string.
            strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"

            ' Add search criteria.
            For Each aspParam In aspParams

                ' Make sure parameter is valid.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    ' Thrown inside the Try, so the general Catch below wraps it: the caller gets
                    ' an ApplicationException whose message starts with the method prefix and
                    ' whose InnerException is this one. Nothing reaches the server because the
                    ' command is not built yet. The '@' is required since the same name is used
                    ' verbatim as the placeholder in the SQL text.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Add to search criteria.
                alstrCriteria.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            ' Conditions are joined with AND only, so every parameter must match. Example:
            ' parameters @Plant and @Killdate give " WHERE [Plant] = @Plant AND [Killdate] =
            ' @Killdate". With no parameters no WHERE is added and every row is read. Trim removes
            ' each leading and trailing '@', and what remains must be an existing column name, or
            ' the server rejects the query and the error comes back wrapped.
            If alstrCriteria.Count > 0 Then strSQL &= " WHERE " & Join(alstrCriteria.ToArray, " AND ")

            ' Add Sort ORDER.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create command.
            Using sqlCommand As New SqlCommand(strSQL, scConnection)

                ' Set command timeout.
                sqlCommand.CommandTimeout = 30

                ' Get parameters.
                sqlCommand.Parameters.AddRange(aspParams)

                ' Create DataAdapter.
                Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' Create DataSet.
                    GetDataSetSort = New clsDsMSAMasterTestFile()

                    ' Fill DataSet.
                    sdaDataAdapter.Fill(GetDataSetSort, "MSAMasterTestFile")
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, with its stack trace, instead of being wrapped
            ' by the general Catch below; the order of the two Catch blocks matters, since the
            ' first matching one wins.
            Throw
        Catch myException As Exception

            ' Some other problem. Throw exception to caller.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataSet: Error retrieving data from table ""MSAMasterTestFile"": " & myException.Message, myException)
        End Try
    End Function

    ' Returns the contents of the MSAMasterTestFile table.
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMasterTestFile

        ' Unlike GetDataSetSort, no ORDER BY is added, so the row order is whatever SQL Server
        ' returns and is not guaranteed between calls. String-valued parameters are matched with
        ' LIKE, all others with =.
        Try
            ' Load output table.
            Dim strSQL As String
            Dim aspParam As SqlParameter
            ' Collects the conditions in parameter order; the choice between LIKE and = for each
            ' entry is made from the runtime type of the parameter's Value, not from its
            ' SqlDbType.
            Dim alstrCriteria As List(Of String) = New List(Of String)

            ' Create command string.
            strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"

            ' Add search criteria.
            For Each aspParam In aspParams

                ' Make sure parameter is valid.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    ' Same check as in GetDataSetSort; the exception is wrapped by the general
                    ' Catch, and no query is sent.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Add to search criteria.
                If TypeOf aspParam.Value Is String Then
                    ' A String value turns the condition into a pattern match, so % and _ in the
                    ' value act as wildcards. Example: @Brand with Value "A%" gives "[Brand] LIKE
                    ' @Brand" and matches every Brand beginning with A, while a value with no
                    ' wildcard matches much as = would. The test is on the value, so a string
                    ' passed for a numeric column also uses LIKE.
                    alstrCriteria.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Numbers, dates, booleans and DBNull.Value all land here. Under the usual
                    ' ANSI_NULLS setting, a DBNull value compared with = matches no rows,
                    ' including rows where the column is NULL.
                    alstrCriteria.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' The SQL text ends here with no sort. The SqlParameter objects are added to the
            ' command below, and ADO.NET refuses a parameter that another command's collection
            ' already holds, so passing the same parameter objects to a second call can fail with
            ' an ArgumentException, which is wrapped like any other error.
            If alstrCriteria.Count > 0 Then strSQL &= " WHERE " & Join(alstrCriteria.ToArray, " AND ")

            ' Create command.
            Using sqlCommand As New SqlCommand(strSQL, scConnection)

                ' Set command timeout.
                sqlCommand.CommandTimeout = 30

                ' Get parameters.
                sqlCommand.Parameters.AddRange(aspParams)

                ' Create DataAdapter.
                Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' Create DataSet.
                    GetDataSetLike = New clsDsMSAMasterTestFile()

                    ' Fill DataSet.
                    sdaDataAdapter.Fill(GetDataSetLike, "MSAMasterTestFile")
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            ' Keeps a thread abort out of the wrapping below, as in the other methods.
            Throw
        Catch myException As Exception

            ' Some other problem. Throw exception to caller.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataSet: Error retrieving data from table ""MSAMasterTestFile"": " & myException.Message, myException)
        End Try
    End Function

    ' Returns the contents of the MSAMasterTestFile table.
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMasterTestFile

        ' This combines the LIKE and = matching of GetDataSetLike with the raw ORDER BY of
        ' GetDataSetSort. strOrderBy is not checked, so an invalid sort list fails at the server
        ' and is returned wrapped; an empty one leaves the rows unsorted.
        Try
            ' Load output table.
            Dim strSQL As String
            Dim aspParam As SqlParameter
            ' Filled exactly as in GetDataSetLike: LIKE for String values, = otherwise, in the
            ' caller's order.
            Dim alstrCriteria As List(Of String) = New List(Of String)

            ' Create command string.
            strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"

            ' Add search criteria.
            For Each aspParam In aspParams

                ' Make sure parameter is valid.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    ' A name without a leading '@' stops the build before the sort text is
                    ' processed or a command is created; the caller sees it wrapped in the
                    ' ApplicationException from the general Catch.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Add to search criteria.
                If TypeOf aspParam.Value Is String Then
                    ' Example: @Lot with Value "12_" gives "[Lot] LIKE @Lot", where _ matches any
                    ' single character, so values such as 120 or 12A match but 1200 does not.
                    alstrCriteria.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Non-string values, DBNull.Value included, use =; a parameter whose Value is
                    ' Nothing also takes this branch, because TypeOf Nothing Is String is False.
                    alstrCriteria.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' The WHERE text is appended before the ORDER BY text, the order SQL requires;
            ' swapping the two steps would give a query the server rejects. Whatever OrderByTerm
            ' returns for strOrderBy follows ORDER BY directly, and any error the server reports
            ' for that sort text comes back wrapped.
            If alstrCriteria.Count > 0 Then strSQL &= " WHERE " & Join(alstrCriteria.ToArray, " AND ")

            ' Add Sort ORDER.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create command.
            Using sqlCommand As New SqlCommand(strSQL, scConnection)

                ' Set command timeout.
                sqlCommand.CommandTimeout = 30

                ' Get parameters.
                sqlCommand.Parameters.AddRange(aspParams)

                ' Create DataAdapter.
                Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' Create DataSet.
                    GetDataSetLikeSort = New clsDsMSAMasterTestFile()

                    ' Fill DataSet.
                    sdaDataAdapter.Fill(GetDataSetLikeSort, "MSAMasterTestFile")
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            ' Rethrows the abort unchanged, keeping it out of the wrapped error below.
            Throw
        Catch myException As Exception

            ' Some other problem. Throw exception to caller.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataSet: Error retrieving data from table ""MSAMasterTestFile"": " & myException.Message, myException)
        End Try
    End Function

#End Region

#Region " Get Record "

    ' Returns the contents of the MSAMasterTestFile table.
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection) As clsDsMSAMasterTestFile

        ' With no parameters and no sort, this reads every row of the table, in no defined order,
        ' into memory in one Fill. Zero rows give an empty MSAMasterTestFile table, not Nothing. A
        ' call passing only the connection binds to this overload, since Visual Basic prefers a
        ' candidate that needs no ParamArray expansion; the overload below would build the same
        ' query in that case anyway.
        Try
            ' Load output table.
            Dim strSQL As String

            ' Create command string.
            strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"

            ' Create command.
            Using sqlCommand As New SqlCommand(strSQL, scConnection)

                ' Set command timeout.
                sqlCommand.CommandTimeout = 30

                ' Create DataAdapter.
                Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' Create DataSet.
                    GetRecord = New clsDsMSAMasterTestFile()

                    ' Fill DataSet.
                    sdaDataAdapter.Fill(GetRecord, "MSAMasterTestFile")
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            ' Lets a thread abort through unwrapped; the message below names GetRecord for both
            ' overloads.
            Throw
        Catch myException As Exception

            ' Some other problem. Throw exception to caller.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetRecord: Error retrieving data from table ""MSAMasterTestFile"": " & myException.Message, myException)
        End Try
    End Function

    ' Returns the contents of a single record in the MSAMasterTestFile table.
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMasterTestFile

        ' Builds the same exact-match filter as GetDataSetSort but without ORDER BY. The result
        ' holds every matching row, so it is a single record only when the parameters pick out one
        ' row. No match gives an empty table, not an error, and multiple matches are all returned.
        Try
            ' Load output table.
            Dim strSQL As String
            Dim aspParam As SqlParameter
            ' Criteria keep the caller's parameter order, and all of them use =, even for string
            ' values, so % and _ are compared literally here.
            Dim alstrCriteria As List(Of String) = New List(Of String)

            ' Create command string.
            strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"

            ' Add search criteria.
            For Each aspParam In aspParams

                ' Make sure parameter is valid.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    ' Wrapped by the general Catch below into an ApplicationException whose
                    ' message begins with clsDbMSAMasterTestFile.GetRecord, with this exception as
                    ' its InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Add to search criteria.
                alstrCriteria.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            ' Example: a single @EQSREF parameter gives " WHERE [EQSREF] = @EQSREF". The same
            ' names appear in this text and in the parameter collection added below, which is how
            ' the server binds each placeholder to its value.
            If alstrCriteria.Count > 0 Then strSQL &= " WHERE " & Join(alstrCriteria.ToArray, " AND ")

            ' Create command.
            Using sqlCommand As New SqlCommand(strSQL, scConnection)

                ' Set command timeout.
                sqlCommand.CommandTimeout = 30

                ' Get parameters.
                sqlCommand.Parameters.AddRange(aspParams)

                ' Create DataAdapter.
                Using sdaDataAdapter As New SqlDataAdapter(sqlCommand)

                    ' Create DataSet.
                    GetRecord = New clsDsMSAMasterTestFile()

                    ' Fill DataSet.
                    sdaDataAdapter.Fill(GetRecord, "MSAMasterTestFile")
                End Using
            End Using

        Catch myException As System.Threading.ThreadAbortException
            ' Keeps a thread abort unwrapped, as in the other methods.
            Throw
        Catch myException As Exception

            ' Some other problem. Throw exception to caller.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetRecord: Error retrieving data from table ""MSAMasterTestFile"": " & myException.Message, myException)
        End Try
    End Function

#End Region

End Class
