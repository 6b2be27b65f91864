Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region " Get Methods "
    ''' <summary>
    ''' Reads every row of MSAMasterTestFile into a new typed dataset. stTransaction may be
    ''' Nothing. When it is given, it must belong to scConnection, and the read then runs inside
    ''' it, so it sees that transaction's uncommitted changes.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction) As clsDsMSAMasterTestFile

        ' Everything from building the SQL to filling the dataset sits inside this Try, so a
        ' SqlException from the server, a timeout or a wrong transaction all leave through the
        ' same two catches below.
        Try

            ' This column list is repeated word for word in all four query methods and is read
            ' into the typed dataset's MSAMasterTestFile table, so a column added or renamed
            ' here must be changed in every copy.
            Dim strSql As String = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"

            ' The three-argument constructor sets the command's Transaction. SqlClient will not
            ' run a command that has no transaction on a connection with a pending local
            ' transaction, so passing Nothing in that state makes Fill throw
            ' InvalidOperationException, which is then wrapped.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                ' Thirty seconds. A longer query raises SqlException, which the catch below
                ' wraps.
                cmdToExecute.CommandTimeout = 30
                ' Both Using blocks dispose the adapter and the command even when Fill throws. The
                ' filled dataset is not disposed and passes to the caller.
                Using adpToExecute As New SqlDataAdapter(cmdToExecute)
                    'Fill the dataset.
                    GetDataSet = New clsDsMSAMasterTestFile
                    ' The table name maps the result onto the typed table of the same name.
                    ' With another name, Fill would add a separate untyped table and the typed
                    ' one would stay empty. Fill opens scConnection if it is closed and closes
                    ' it again afterwards, but leaves an open connection open.
                    adpToExecute.Fill(GetDataSet, "MSAMasterTestFile")
                End Using

            End Using

        Catch myException As System.Threading.ThreadAbortException
            ' Rethrown unwrapped so a thread abort is not reported as a data error.
            Throw
        Catch myException As Exception
            ' Any other failure is wrapped with the table name, and the original exception is
            ' kept as InnerException.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataSet: Error retrieving data from table """ & "MSAMasterTestFile" & """: " & myException.Message, myException)
        End Try

    End Function

    ''' <summary>
    ''' Like GetDataSet, but appends strOrderBy as raw text after ORDER BY, e.g. "Killdate DESC,
    ''' [BodyNo]".
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction) As clsDsMSAMasterTestFile

        ' The sort check below runs inside this Try, so a rejected strOrderBy reaches the caller
        ' as the InnerException of the wrapped ApplicationException rather than on its own.
        Try

            ' An ORDER BY list cannot be sent as a parameter, so strOrderBy is limited to
            ' column names, each with an optional ASC or DESC. "[Plant], Killdate DESC"
            ' passes, while text containing quotes, semicolons, dashes or parentheses is
            ' refused before any SQL is built.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            ' There is no WHERE here, so the sort text follows FROM directly. A strOrderBy of
            ' Nothing skips the pattern check above and is still handed to OrderByTerm, whose
            ' result is appended here.
            Dim strSql As String = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile] ORDER BY " & OrderByTerm(strOrderBy)

            ' Same transaction rule as GetDataSet: stTransaction is either Nothing or a
            ' transaction of scConnection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                ' Thirty seconds, the same limit as every other read in this class. A timeout
                ' surfaces as a wrapped SqlException.
                cmdToExecute.CommandTimeout = 30
                Using adpToExecute As New SqlDataAdapter(cmdToExecute)
                    'Fill the dataset.
                    GetDataSetSort = New clsDsMSAMasterTestFile
                    ' If Fill throws part way, the catch below always throws, so the caller never
                    ' receives a partly filled dataset.
                    adpToExecute.Fill(GetDataSetSort, "MSAMasterTestFile")
                End Using

            End Using

        Catch myException As System.Threading.ThreadAbortException
            ' A bare Throw keeps the original stack trace. The runtime would raise a thread abort
            ' again at the end of the catch anyway.
            Throw
        Catch myException As Exception
            ' The message names the table and copies the inner message. The original exception
            ' stays as InnerException, so a caller can still read a SqlException's Number and
            ' Errors from it.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataSet: Error retrieving data from table """ & "MSAMasterTestFile" & """: " & myException.Message, myException)
        End Try

    End Function

    ''' <summary>
    ''' Returns the rows whose columns equal the given parameters, inside stTransaction when one is
    ''' passed. Each parameter name without its @ must be a column of MSAMasterTestFile, and
    ''' conditions are combined with AND. With no parameters the whole table is read, as in the
    ''' two-argument GetDataSet.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMasterTestFile

        ' The @ check inside the loop throws within this Try, so a badly named parameter reaches
        ' the caller wrapped with the table name and no SQL is sent.
        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            ' Holds one condition per parameter, in the order the parameters were passed. That is
            ' also the order of the AND terms.
            Dim astrWhere As New List(Of String)

            ' The same column list as the other query methods, so a column change must be made
            ' here too.
            strSql = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"

            ' A ParamArray called with no arguments gives an empty array and the loop is skipped.
            ' An explicit Nothing for the array, or a Nothing element in it, raises
            ' NullReferenceException, which the catch below wraps.
            For Each aspParam In aspParams
                ' The parameter name serves as both the column name and the placeholder, so
                ' the leading @ is required.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Trim strips @ from both ends, so "@Plant" yields "[Plant] = @Plant".
                astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' Conditions are joined with AND, e.g. @Plant and @Killdate give "WHERE [Plant] =
            ' @Plant AND [Killdate] = @Killdate".
            If astrWhere.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", astrWhere.ToArray)

            ' The command carries stTransaction, so the filtered read sees rows written earlier in
            ' that same, still uncommitted transaction.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                ' Same thirty-second limit as the unfiltered reads.
                cmdToExecute.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command. A parameter
                ' that is already in another command's collection raises ArgumentException, so
                ' callers pass fresh objects on each call.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' The adapter uses the command above as its select command. Disposing the adapter
                ' does not close scConnection.
                Using adpToExecute As New SqlDataAdapter(cmdToExecute)
                    'Fill the dataset.
                    GetDataSet = New clsDsMSAMasterTestFile
                    ' When no row matches, the typed table is empty rather than the result being
                    ' Nothing, so a caller checks the row count, not for Nothing.
                    adpToExecute.Fill(GetDataSet, "MSAMasterTestFile")
                End Using

            End Using

        Catch myException As System.Threading.ThreadAbortException
            ' Bare Throw keeps the abort unwrapped, with its stack trace.
            Throw
        Catch myException As Exception
            ' Wrapped like every other failure here, with the original exception kept as
            ' InnerException.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataSet: Error retrieving data from table """ & "MSAMasterTestFile" & """: " & myException.Message, myException)
        End Try

    End Function

    ''' <summary>
    ''' Combines the equality filter with a sort order given by the caller. The WHERE text must
    ''' come before ORDER BY.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMasterTestFile

        ' The @ check, the sort check and the query all run inside this Try, so a failure in any
        ' of them arrives as the InnerException of a single wrapped ApplicationException.
        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            ' One equality condition per parameter, joined with AND further down.
            Dim astrWhere As New List(Of String)

            ' Same column list as the other readers.
            strSql = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"

            ' The WHERE terms are built before the sort text is checked, so a bad parameter name
            ' is reported ahead of a bad sort list.
            For Each aspParam In aspParams
                ' A name such as "Plant" with no @ is refused here.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Example: @BodyNo gives "[BodyNo] = @BodyNo". The same name is later added to the
                ' command, so each placeholder has exactly the parameter that produced it.
                astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' With no parameters no WHERE is added, and the text runs from FROM straight into
            ' ORDER BY.
            If astrWhere.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", astrWhere.ToArray)
            ' Same character check as the unfiltered GetDataSetSort.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' Appended last, after any WHERE text, because in this SELECT the ORDER BY clause must
            ' close the statement.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Same transaction rule as the other overloads.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                ' Same thirty-second limit as the other reads.
                cmdToExecute.CommandTimeout = 30
                ' The collection now holds exactly the names written into the WHERE text above,
                ' one each.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToExecute As New SqlDataAdapter(cmdToExecute)
                    'Fill the dataset.
                    GetDataSetSort = New clsDsMSAMasterTestFile
                    ' Loaded into the typed table of the same name, as in GetDataSet.
                    adpToExecute.Fill(GetDataSetSort, "MSAMasterTestFile")
                End Using

            End Using

        Catch myException As System.Threading.ThreadAbortException
            ' Bare Throw keeps the abort unwrapped.
            Throw
        Catch myException As Exception
            ' Wrapped with the table name, with the original exception kept as InnerException.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataSet: Error retrieving data from table """ & "MSAMasterTestFile" & """: " & myException.Message, myException)
        End Try

    End Function

    ''' <summary>
    ''' Reads filtered rows inside stTransaction, matching string values with LIKE and every other
    ''' value with =. There is no ORDER BY, so row order is whatever the server returns.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMasterTestFile

        ' The @ check and the query both throw inside this Try and reach the caller wrapped.
        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            ' A mix of LIKE and = conditions, joined with AND so a row has to satisfy each one.
            Dim astrWhere As New List(Of String)

            ' Same column list as the other readers.
            strSql = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"

            ' Each parameter picks its operator from its Value at call time, so the same name can
            ' filter with LIKE in one call and with = in another.
            For Each aspParam In aspParams
                ' Names without a leading @ are refused before any SQL is sent.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' The test is on the .NET type of Value, not on the parameter's SqlDbType, so
                ' a string-typed parameter whose Value is DBNull.Value or Nothing falls
                ' through to =.
                If TypeOf (aspParam.Value) Is String Then
                    ' Wildcards come only from the caller's value. "%07" matches every value
                    ' ending in 07. A value without % or _ compares as a plain match, though "["
                    ' in it is still read as a pattern character.
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Numbers, dates and other non-string values keep exact equality. With
                    ' DBNull.Value, = matches no rows under SQL Server's default ANSI_NULLS
                    ' behaviour.
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND. When no parameter was passed, no WHERE is added and
            ' the whole table is read.
            If astrWhere.Count > 0 Then strSql &= " WHERE " & String.Join(" AND ", astrWhere.ToArray)

            ' Same transaction rule as the other overloads.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                ' Same thirty-second limit as the other reads.
                cmdToExecute.CommandTimeout = 30
                ' The pattern stays inside the parameter value and is sent as data, so its % and _
                ' act on the LIKE match and never become part of the SQL text.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToExecute As New SqlDataAdapter(cmdToExecute)
                    'Fill the dataset.
                    GetDataSetLike = New clsDsMSAMasterTestFile
                    ' Loaded into the typed table of the same name, as in GetDataSet.
                    adpToExecute.Fill(GetDataSetLike, "MSAMasterTestFile")
                End Using

            End Using

        Catch myException As System.Threading.ThreadAbortException
            ' Bare Throw keeps the abort unwrapped.
            Throw
        Catch myException As Exception
            ' Wrapped with the table name, with the original exception kept as InnerException.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataSet: Error retrieving data from table """ & "MSAMasterTestFile" & """: " & myException.Message, myException)
        End Try

    End Function

#End Region

End Class
