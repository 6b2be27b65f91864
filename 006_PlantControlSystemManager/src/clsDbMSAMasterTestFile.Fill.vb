' Reads rows of the MSAMasterTestFile table into a table of the same name in a caller's DataSet,
' through five shared variants that share one fixed column list and differ only in how they filter
' and sort. Filters come from SqlParameter objects: each parameter's name, minus its '@', is taken
' as a column name, and the conditions are joined with AND. Fill and FillSort always test with =,
' while FillLike and FillLikeSort use LIKE for string values. Sort text passes through OrderByTerm
' and is appended after any WHERE clause. Each call opens and disposes its own connection, so
' calls share no state beyond the DataSet passed in, and every failure other than a thread abort
' reaches the caller as an ApplicationException wrapping the original error.
Option Strict On
Option Explicit On


Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region "Fill"
  ''' <summary>
  ''' Loads every row of MSAMasterTestFile, sorted by strOrderBy. strOrderBy goes into the SQL
  ''' text exactly as given, so it must be a valid ORDER BY list for this table, e.g. "[Killdate]
  ''' DESC, [BodyNo]". An empty string or Nothing leaves the rows unsorted.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
    ' Any exception inside this Try, including a failure to open the connection, is rethrown below
    ' as an ApplicationException, so callers only need to catch that type and can read the
    ' original through InnerException.
    Try
      ' The column list is repeated verbatim in every method of this file, so a column added to or
      ' renamed in the table has to be edited in all five copies to keep the variants returning
      ' the same columns into the same DataSet table.
      Dim strSql As String = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], " & _
"[LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], " & _
"[Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], " & _
"[FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], " & _
"[CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], " & _
"[KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], " & _
"[STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], " & _
"[KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], " & _
"[CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], " & _
"[RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], " & _
"[OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], " & _
"[CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], " & _
"[BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], " & _
"[CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], " & _
"[OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], " & _
"[CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], " & _
"[OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], " & _
"[BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
"[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], " & _
"[CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], " & _
"[TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
"FROM [MSAMasterTestFile] ORDER BY " & OrderByTerm(strOrderBy)

      ' The connection is created per call and disposed by the Using block, which also closes it
      ' when Fill throws, so no connection is held between calls.
      Using cnCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnCon.Open()
        Using cmCom As New SqlClient.SqlCommand(strSql, cnCon)
          ' CommandTimeout is in seconds, so a query running past 30 seconds fails and is reported
          ' through the ApplicationException below.
          cmCom.CommandTimeout = 30
          Using daDad As New SqlClient.SqlDataAdapter(cmCom)
            ' The connection is already open, so the adapter uses it as is and leaves it open.
            ' Rows go into the DataSet table named MSAMasterTestFile, which is created on first
            ' use. If that table has no primary key, a second call on the same DataSet appends
            ' duplicate rows rather than replacing them, so clear the table first when reloading.
            daDad.Fill(dsDataSet, "MSAMasterTestFile")
          End Using
        End Using
        ' Only reached on success; on the failure path, the Using block's dispose closes the
        ' connection instead.
        cnCon.Close()
      End Using
    Catch exExcp As Threading.ThreadAbortException
      ' do not report ThreadAbortException errors
      Throw
    Catch exExcp As Exception
      ' Every variant in this file uses this same Fill prefix, so the method that failed has to be
      ' found from the stack trace rather than from the message.
      Throw New ApplicationException("clsDbMSAMasterTestFile.Fill: Error retrieving data from table ""MSAMasterTestFile"": " & exExcp.Message, exExcp)
    End Try
  End Sub

  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      ' The statement starts with no WHERE clause; conditions built from the parameters are
      ' appended after FROM below.
      Dim strSql As String = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], " & _
"[LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], " & _
"[Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], " & _
"[FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], " & _
"[CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], " & _
"[KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], " & _
"[STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], " & _
"[KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], " & _
"[CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], " & _
"[RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], " & _
"[OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], " & _
"[CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], " & _
"[BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], " & _
"[CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], " & _
"[OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], " & _
"[CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], " & _
"[OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], " & _
"[BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
"[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], " & _
"[CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], " & _
"[TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
"FROM [MSAMasterTestFile]"
      ' Holds one condition per parameter, in the order the parameters were passed.
      Dim alsFields As New List(Of String)

      For Each spParam As SqlClient.SqlParameter In aspParams
        ' The check runs before any SQL is sent, but because it sits inside the Try, the caller
        ' receives it wrapped in the ApplicationException below, with this message appended.
        If Not spParam.ParameterName.StartsWith("@") Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Trim strips '@' from both ends of the name, so '@Killdate' becomes [Killdate]. The
        ' parameter name must therefore match a column of the table, apart from the '@', or the
        ' server rejects the query as naming an invalid column.
        alsFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      ' Joining with ' AND ' means every condition must hold at once; no OR can be expressed
      ' through this method. A parameter whose Value is DBNull gives '= NULL', which under SQL
      ' Server's default ANSI_NULLS setting matches no row.
      If alsFields.Count > 0 Then strSql &= " WHERE " & Join(alsFields.ToArray, " AND ")

      Using cnCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnCon.Open()
        Using cmCom As New SqlClient.SqlCommand(strSql, cnCon)
          cmCom.CommandTimeout = 30
          ' The same parameter objects named in the WHERE text are attached here, so names and
          ' values stay paired. A SqlParameter can belong to only one parameter collection, so
          ' each call needs parameter objects that are not already attached to another command.
          cmCom.Parameters.AddRange(aspParams)
          Using daDad As New SqlClient.SqlDataAdapter(cmCom)
            daDad.Fill(dsDataSet, "MSAMasterTestFile")
          End Using
        End Using
        cnCon.Close()
      End Using
    Catch exExcp As Threading.ThreadAbortException
      ' do not report ThreadAbortException errors
      Throw
    Catch exExcp As Exception
      Throw New ApplicationException("clsDbMSAMasterTestFile.Fill: Error retrieving data from table ""MSAMasterTestFile"": " & exExcp.Message, exExcp)
    End Try
  End Sub

  ''' <summary>
  ''' Combines Fill's equality filter with a sort. The WHERE conditions are built first and ORDER BY
  ''' is appended after them, the order that SQL grammar requires.
  ''' </summary>
  Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], " & _
"[LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], " & _
"[Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], " & _
"[FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], " & _
"[CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], " & _
"[KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], " & _
"[STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], " & _
"[KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], " & _
"[CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], " & _
"[RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], " & _
"[OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], " & _
"[CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], " & _
"[BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], " & _
"[CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], " & _
"[OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], " & _
"[CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], " & _
"[OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], " & _
"[BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
"[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], " & _
"[CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], " & _
"[TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
"FROM [MSAMasterTestFile]"
      Dim alsFields As New List(Of String)

      ' Parameters are validated and turned into conditions exactly as in Fill; a change to that
      ' rule there must be copied here and into both Like variants.
      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        alsFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      If alsFields.Count > 0 Then strSql &= " WHERE " & Join(alsFields.ToArray, " AND ")
      ' Appended after any WHERE clause; with no parameters, the statement goes straight from FROM
      ' to ORDER BY.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cnCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnCon.Open()
        Using cmCom As New SqlClient.SqlCommand(strSql, cnCon)
          cmCom.CommandTimeout = 30
          cmCom.Parameters.AddRange(aspParams)
          Using daDad As New SqlClient.SqlDataAdapter(cmCom)
            daDad.Fill(dsDataSet, "MSAMasterTestFile")
          End Using
        End Using
        cnCon.Close()
      End Using
    Catch exExcp As Threading.ThreadAbortException
      ' do not report ThreadAbortException errors
      Throw
    Catch exExcp As Exception
      Throw New ApplicationException("clsDbMSAMasterTestFile.Fill: Error retrieving data from table ""MSAMasterTestFile"": " & exExcp.Message, exExcp)
    End Try
  End Sub

  ''' <summary>
  ''' Works like Fill, except that each parameter whose Value is a String is matched with LIKE
  ''' instead of =, so the caller supplies the pattern. A value of 'AB%' selects rows whose column
  ''' starts with AB, while a value with no wildcard matches only the whole text. Values of any
  ''' other type, including Nothing and DBNull, keep the equality test.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], " & _
"[LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], " & _
"[Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], " & _
"[FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], " & _
"[CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], " & _
"[KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], " & _
"[STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], " & _
"[KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], " & _
"[CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], " & _
"[RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], " & _
"[OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], " & _
"[CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], " & _
"[BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], " & _
"[CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], " & _
"[OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], " & _
"[CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], " & _
"[OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], " & _
"[BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
"[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], " & _
"[CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], " & _
"[TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
"FROM [MSAMasterTestFile]"
      Dim alsFields As New List(Of String)

      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' The test looks at the runtime type of Value, not at the parameter's SqlDbType, so a
        ' parameter declared as VarChar but holding a Char or a number still gets '='.
        If TypeOf spParam.Value Is String Then
          alsFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          alsFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      ' Mixed conditions are still joined with AND. For example, @Brand holding 'X%' and @Plant
      ' holding 2 give WHERE [Brand] LIKE @Brand AND [Plant] = @Plant.
      If alsFields.Count > 0 Then strSql &= " WHERE " & Join(alsFields.ToArray, " AND ")

      Using cnCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnCon.Open()
        Using cmCom As New SqlClient.SqlCommand(strSql, cnCon)
          cmCom.CommandTimeout = 30
          cmCom.Parameters.AddRange(aspParams)
          Using daDad As New SqlClient.SqlDataAdapter(cmCom)
            daDad.Fill(dsDataSet, "MSAMasterTestFile")
          End Using
        End Using
        cnCon.Close()
      End Using
    Catch exExcp As Threading.ThreadAbortException
      ' do not report ThreadAbortException errors
      Throw
    Catch exExcp As Exception
      Throw New ApplicationException("clsDbMSAMasterTestFile.Fill: Error retrieving data from table ""MSAMasterTestFile"": " & exExcp.Message, exExcp)
    End Try
  End Sub

  ''' <summary>
  ''' Combines FillLike's filter with a sort. The WHERE clause is built from the parameters first,
  ''' and the OrderByTerm result is appended last.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
    Try
      Dim strSql As String = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], " & _
"[LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], " & _
"[Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], " & _
"[FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], " & _
"[CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], " & _
"[KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], " & _
"[STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], " & _
"[KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], " & _
"[CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], " & _
"[RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], " & _
"[OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], " & _
"[CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], " & _
"[BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], " & _
"[CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], " & _
"[OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], " & _
"[CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], " & _
"[OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], " & _
"[BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
"[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], " & _
"[CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], " & _
"[TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
"FROM [MSAMasterTestFile]"
      Dim alsFields As New List(Of String)

      For Each spParam As SqlClient.SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then _
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Applies the same rule as FillLike, LIKE for a String value and = for anything else; keep
        ' the two methods in step when changing either.
        If TypeOf spParam.Value Is String Then
          alsFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          alsFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next
      If alsFields.Count > 0 Then strSql &= " WHERE " & Join(alsFields.ToArray, " AND ")
      ' ORDER BY must follow WHERE in the statement, so this append has to stay after the filter
      ' is built.
      strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

      Using cnCon As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnCon.Open()
        Using cmCom As New SqlClient.SqlCommand(strSql, cnCon)
          cmCom.CommandTimeout = 30
          cmCom.Parameters.AddRange(aspParams)
          Using daDad As New SqlClient.SqlDataAdapter(cmCom)
            ' Newly added rows enter the DataSet table in the order the query returns them; if the
            ' table already has a primary key, rows matching existing keys update those rows in
            ' place instead.
            daDad.Fill(dsDataSet, "MSAMasterTestFile")
          End Using
        End Using
        cnCon.Close()
      End Using
    Catch exExcp As Threading.ThreadAbortException
      ' do not report ThreadAbortException errors
      Throw
    Catch exExcp As Exception
      ' The original exception is kept as InnerException, so details such as a SqlException's
      ' server error number remain available to callers.
      Throw New ApplicationException("clsDbMSAMasterTestFile.Fill: Error retrieving data from table ""MSAMasterTestFile"": " & exExcp.Message, exExcp)
    End Try
  End Sub

#End Region

End Class
