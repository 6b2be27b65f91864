' Reads and writes rows of the MSAMasterTestFile table through ADO.NET, using parameter names as
' column names so callers pick columns by naming their SqlParameters. Update is the only member
' that writes; it runs on a connection and transaction the caller supplies and already has open.
' The read methods open their own connection from modGlobals.Connection.PcsConnectionString, fill
' a clsDtMSAMasterTestFile, and return either that table or its first row. The same fixed column
' list is repeated in every SELECT, so a column added to the table must be added to each copy and
' to the typed table. Every failure except a thread abort is rethrown as an ApplicationException
' that wraps the original error and names the method and table.
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region " Methods Database Access "

    ''' <summary>
    ''' Sets columns to the values of the given parameters, inside the caller's transaction. Each
    ''' parameter name, minus its '@', becomes the column it assigns, so names must match column
    ''' names exactly. The statement has no WHERE clause, so it writes the same values to every row
    ''' in the table. The connection must already be open and stTransaction must belong to it,
    ''' because SqlCommand rejects a command that has no transaction while its connection has one
    ''' pending. Opening, committing and closing are left to the caller.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    )
        ' Assembled from the parameter list below and never holds caller text other than parameter
        ' names.
        Dim strSQL As String
        ' One "[Column] = @Column" assignment per parameter, kept in the order the parameters were
        ' passed.
        Dim lstrFields As New List(Of String)

        ' Any exception raised here, including the missing '@' check, ends up wrapped by the
        ' general Catch below.
        Try
            For Each spParameter As SqlParameter In aspParams
                ' The '@' is needed twice: it is stripped to form the column name and kept as the
                ' placeholder, and SqlClient binds placeholders by that prefixed name.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' For @Plant this adds "[Plant] = @Plant"; TrimStart removes only leading '@'
                ' characters, so a name such as @@Lot still yields [Lot].
                lstrFields.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
            Next

            ' With @Plant and @Lot the text becomes "UPDATE [MSAMasterTestFile] SET [Plant] =
            ' @Plant, [Lot] = @Lot". An empty parameter array leaves nothing after SET, so the
            ' server rejects the statement and the call ends in an ApplicationException.
            strSQL = ("UPDATE [MSAMasterTestFile] SET " & String.Join(", ", lstrFields.ToArray)) & ""

            ' Passing stTransaction enlists the command in the caller's transaction, so the write
            ' becomes permanent or is undone along with the caller's other work.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds before the client gives up; a timeout surfaces here as a
                ' SqlException and is wrapped below.
                scmCommand.CommandTimeout = 30
                ' A SqlParameter can belong to only one parameter collection at a time, so the
                ' objects passed in cannot be reused in another command afterwards; callers should
                ' build fresh parameters for each call.
                scmCommand.Parameters.AddRange(aspParams)
                ' The affected row count returned by ExecuteNonQuery is discarded, so callers
                ' cannot tell whether any row changed.
                scmCommand.ExecuteNonQuery()
            End Using
        Catch err As ThreadAbortException
            ' Rethrown as-is so a thread abort stays a thread abort and is not turned into an
            ' ApplicationException by the next Catch.
            Throw
        Catch err As Exception
            ' The inner exception is kept, so the SqlException number and stack remain available
            ' to whoever handles this.
            Throw New ApplicationException("clsDbMSAMasterTestFile.Update: Error updating record in table ""MSAMasterTestFile"": " & err.Message, err)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. It runs on its
    ''' own connection outside any transaction, so it does not see uncommitted changes a caller has
    ''' made through Update.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrMSAMasterTestFile
        ' Stays Nothing unless at least one row comes back, which is how callers detect an empty
        ' table.
        Dim drHit As clsDrMSAMasterTestFile = Nothing

        Try
            ' Column list shared with every other SELECT in this class; the typed table is filled
            ' by column name, so these names must line up with its columns.
            Dim strSQL As String = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], " & _
                                            "[DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], " & _
                                            "[HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], " & _
                                            "[P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], " & _
                                            "[PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], " & _
                                            "[TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], " & _
                                            "[RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], " & _
                                            "[TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], " & _
                                            "[STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], " & _
                                            "[KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], " & _
                                            "[SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], " & _
                                            "[OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], " & _
                                            "[RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], " & _
                                            "[KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], " & _
                                            "[TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], " & _
                                            "[TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], " & _
                                            "[INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], " & _
                                            "[BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], " & _
                                            "[KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], " & _
                                            "[TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], " & _
                                            "[BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], " & _
                                            "[KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], " & _
                                            "[TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], " & _
                                            "[HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
                                            "[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], " & _
                                            "[RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], " & _
                                            "[RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], " & _
                                            "[Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
                                       "FROM [MSAMasterTestFile]"


            ' A new pooled connection per call; the Using blocks release it even when Fill throws.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                ' No ORDER BY, so when the table has several rows the server decides which one
                ' comes first.
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    scmCommand.CommandTimeout = 30
                    ' Fill opens and closes the connection itself only when it is closed; here it
                    ' is already open, so Fill leaves it open.
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' The typed table decides the row type created by Fill, which is what lets
                        ' the cast below succeed.
                        Using dtTable As New clsDtMSAMasterTestFile
                            sdaAdapter.Fill(dtTable)
                            ' Only the first row is kept; any others are loaded and then dropped
                            ' with the table. A row of another type would raise
                            ' InvalidCastException, which is wrapped below.
                            If dtTable.Rows.Count > 0 Then drHit = DirectCast(dtTable.Rows(0), clsDrMSAMasterTestFile)
                        End Using
                    End Using
                End Using
                ' Closing here returns the connection to the pool before the Using block disposes
                ' it; on an exception the Using block alone does this.
                scConnection.Close()
            End Using
        Catch err As ThreadAbortException
            ' Same thread-abort passthrough as in Update.
            Throw
        Catch err As Exception
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataRow: Error retrieving data from table ""MSAMasterTestFile"": " & err.Message, err)
        End Try

        ' Either Nothing or the first row read; exceptions leave the method before this point.
        Return drHit
    End Function

    ''' <summary>
    ''' Returns the first row whose columns equal the given parameter values, or Nothing when none
    ''' match. Each parameter name, without '@', names the column to test, and all tests must hold.
    ''' With no parameters it behaves like the parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDrMSAMasterTestFile
        ' Nothing means no row matched the filter.
        Dim drHit As clsDrMSAMasterTestFile = Nothing

        Try
            Dim strSQL As String
            ' Collects one equality test per parameter, later joined with AND.
            Dim lstrFields As New List(Of String)

            ' Same column list as the other reads; the WHERE clause is appended after FROM below.
            strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], " & _
                                    "[DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], " & _
                                    "[HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], " & _
                                    "[P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], " & _
                                    "[PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], " & _
                                    "[TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], " & _
                                    "[RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], " & _
                                    "[TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], " & _
                                    "[STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], " & _
                                    "[KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], " & _
                                    "[SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], " & _
                                    "[OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], " & _
                                    "[RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], " & _
                                    "[KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], " & _
                                    "[TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], " & _
                                    "[TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], " & _
                                    "[INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], " & _
                                    "[BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], " & _
                                    "[KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], " & _
                                    "[TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], " & _
                                    "[BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], " & _
                                    "[KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], " & _
                                    "[TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], " & _
                                    "[HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
                                    "[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], " & _
                                    "[RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], " & _
                                    "[RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], " & _
                                    "[Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
                               "FROM [MSAMasterTestFile]"

            For Each spParameter As SqlParameter In aspParams
                ' A name without '@' would become a placeholder the server cannot bind, so it is
                ' refused before any SQL is built.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Trim removes '@' from both ends, unlike Update's TrimStart, so @BodyNo gives
                ' "[BodyNo] = @BodyNo". A parameter holding DBNull produces "= NULL", which
                ' matches no rows under SQL Server's default null handling.
                lstrFields.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next

            ' With @Plant and @BodyNo this appends " WHERE [Plant] = @Plant AND [BodyNo] =
            ' @BodyNo"; with no parameters the WHERE clause is left off and every row qualifies.
            If lstrFields.Count > 0 Then strSQL &= " WHERE " & Join(lstrFields.ToArray, " AND ")

            ' Own connection, outside any caller transaction, as in the parameterless overload.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    scmCommand.CommandTimeout = 30
                    ' The parameters attached here are the same objects the caller passed in, so
                    ' they cannot be added to another command afterwards.
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        Using dtTable As New clsDtMSAMasterTestFile
                            sdaAdapter.Fill(dtTable)
                            ' Without ORDER BY, which of several matching rows comes back first is
                            ' up to the server.
                            If dtTable.Rows.Count > 0 Then drHit = DirectCast(dtTable.Rows(0), clsDrMSAMasterTestFile)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch err As ThreadAbortException
            ' Same thread-abort passthrough as the other methods.
            Throw
        Catch err As Exception
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataRow: Error retrieving data from table ""MSAMasterTestFile"": " & err.Message, err)
        End Try

        Return drHit
    End Function

    ''' <summary>
    ''' Like the filtered GetDataRow, except that string values are compared with LIKE, so a caller
    ''' can pass wildcards such as % or _ inside the value. Non-string values still use equality.
    ''' Returns the first matching row or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike( _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDrMSAMasterTestFile
        ' Nothing means no row met every condition.
        Dim drHit As clsDrMSAMasterTestFile = Nothing

        Try
            Dim strSQL As String
            ' One LIKE or equality test per parameter, later joined with AND.
            Dim lstrFields As New List(Of String)

            ' Same column list as the other reads, with the WHERE clause appended after FROM
            ' below.
            strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], " & _
                                    "[DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], " & _
                                    "[HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], " & _
                                    "[P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], " & _
                                    "[PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], " & _
                                    "[TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], " & _
                                    "[RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], " & _
                                    "[TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], " & _
                                    "[STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], " & _
                                    "[KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], " & _
                                    "[SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], " & _
                                    "[OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], " & _
                                    "[RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], " & _
                                    "[KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], " & _
                                    "[TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], " & _
                                    "[TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], " & _
                                    "[INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], " & _
                                    "[BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], " & _
                                    "[KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], " & _
                                    "[TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], " & _
                                    "[BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], " & _
                                    "[KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], " & _
                                    "[TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], " & _
                                    "[HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
                                    "[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], " & _
                                    "[RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], " & _
                                    "[RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], " & _
                                    "[Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
                               "FROM [MSAMasterTestFile]"

            For Each spParameter As SqlParameter In aspParams
                ' Same '@' requirement as the other methods, checked before any SQL is built.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on SqlDbType: a parameter
                ' typed as text whose Value is Nothing or DBNull is not a String, so it gets "="
                ' rather than LIKE.
                If TypeOf (spParameter.Value) Is String Then
                    ' For @Producer with value "SMI%" this adds "[Producer] LIKE @Producer",
                    ' matching every producer that starts with SMI. A string with no wildcard acts
                    ' as an equality test, apart from SQL Server's handling of trailing spaces and
                    ' '[' characters in patterns.
                    lstrFields.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    ' Numbers, dates and other non-string values get an exact equality test, as in
                    ' GetDataRow.
                    lstrFields.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next

            ' Joined with AND, so every condition must hold. An empty parameter list leaves the
            ' query unfiltered.
            If lstrFields.Count > 0 Then strSQL &= " WHERE " & Join(lstrFields.ToArray, " AND ")

            ' Own connection, outside any caller transaction.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    scmCommand.CommandTimeout = 30
                    ' The caller's parameter objects become owned by this command's collection.
                    scmCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        Using dtTable As New clsDtMSAMasterTestFile
                            sdaAdapter.Fill(dtTable)
                            ' Only the first of possibly many matches is returned, and without
                            ' ORDER BY the server decides which one.
                            If dtTable.Rows.Count > 0 Then drHit = DirectCast(dtTable.Rows(0), clsDrMSAMasterTestFile)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch err As ThreadAbortException
            ' Same thread-abort passthrough as the other methods.
            Throw
        Catch err As Exception
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataRow: Error retrieving data from table ""MSAMasterTestFile"": " & err.Message, err)
        End Try

        Return drHit
    End Function

    ''' <summary>
    ''' Loads every row of the table into a new typed table. An empty table comes back with no rows,
    ''' never as Nothing. The caller owns the returned table, and all rows are read into memory at
    ''' once.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtMSAMasterTestFile
        ' Assigned only inside the Using block; any failure before that throws, so Return never
        ' sees it unassigned.
        Dim dtTable As clsDtMSAMasterTestFile

        Try
            ' Same column list as the other reads, with no filter or ordering.
            Dim strSQL As String = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], " & _
                                            "[DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], " & _
                                            "[HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], " & _
                                            "[P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], " & _
                                            "[PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], " & _
                                            "[TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], " & _
                                            "[RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], " & _
                                            "[TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], " & _
                                            "[STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], " & _
                                            "[KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], " & _
                                            "[SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], " & _
                                            "[OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], " & _
                                            "[RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], " & _
                                            "[KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], " & _
                                            "[TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], " & _
                                            "[TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], " & _
                                            "[INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], " & _
                                            "[BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], " & _
                                            "[KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], " & _
                                            "[TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], " & _
                                            "[BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], " & _
                                            "[KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], " & _
                                            "[TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], " & _
                                            "[HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
                                            "[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], " & _
                                            "[RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], " & _
                                            "[RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], " & _
                                            "[Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
                                       "FROM [MSAMasterTestFile]"

            ' Own pooled connection, released by the Using block even if Fill throws.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' Created inside the adapter block but not disposed, because it is the
                        ' return value and outlives the connection.
                        dtTable = New clsDtMSAMasterTestFile
                        ' Adds one row per table row in server order, which is not guaranteed to
                        ' be stable between calls.
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                ' Returns the connection to the pool before the Using block disposes it.
                scConnection.Close()
            End Using
        Catch err As ThreadAbortException
            ' Same thread-abort passthrough as the other methods.
            Throw
        Catch err As Exception
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataTable: Error retrieving data from table ""MSAMasterTestFile"": " & err.Message, err)
        End Try

        ' Always a table, possibly empty, on any path that reaches here.
        Return dtTable
    End Function

    ''' <summary>
    ''' Loads every row, ordered by the caller's sort text, into a new typed table. The text is
    ''' checked against SortListOrBlankPattern before any SQL is built, then turned into the ORDER
    ''' BY term by OrderByTerm.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String _
    ) As clsDtMSAMasterTestFile
        ' Assigned only after the query text is built and the connection is open, so a rejected
        ' sort expression never creates a table.
        Dim dtTable As clsDtMSAMasterTestFile

        Try
            ' The sort text is concatenated into the SQL rather than passed as a parameter,
            ' because ORDER BY cannot be parameterised. Only column names, each with an optional
            ' ASC or DESC, are accepted. A semicolon, quote, dash or parenthesis makes the call
            ' throw before any SQL runs. An empty string passes this check.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                ' Thrown inside the Try, so the General Catch wraps this message in a second
                ' ApplicationException. A Nothing sort skips the check and goes straight to
                ' OrderByTerm.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' The ORDER BY clause always appears, so whatever OrderByTerm returns for the checked
            ' text becomes the sort.
            Dim strSQL As String = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], " & _
                                            "[DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], " & _
                                            "[HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], " & _
                                            "[P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], " & _
                                            "[PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], " & _
                                            "[TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], " & _
                                            "[RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], " & _
                                            "[TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], " & _
                                            "[STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], " & _
                                            "[KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], " & _
                                            "[SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], " & _
                                            "[OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], " & _
                                            "[RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], " & _
                                            "[KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], " & _
                                            "[TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], " & _
                                            "[TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], " & _
                                            "[INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], " & _
                                            "[BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], " & _
                                            "[KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], " & _
                                            "[TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], " & _
                                            "[BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], " & _
                                            "[KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], " & _
                                            "[TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], " & _
                                            "[HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], " & _
                                            "[RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], " & _
                                            "[RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], " & _
                                            "[RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], " & _
                                            "[Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " & _
                                       "FROM [MSAMasterTestFile] " & _
                                       "ORDER BY " & OrderByTerm(strOrderBy)

            ' Own pooled connection, released by the Using block even if the query or the sort
            ' term fails.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, scConnection)
                    scmCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scmCommand)
                        ' The caller owns the returned table, as in GetDataTable.
                        dtTable = New clsDtMSAMasterTestFile
                        ' Rows arrive in the order the ORDER BY produced, and the typed table
                        ' keeps that order.
                        sdaAdapter.Fill(dtTable)
                    End Using
                End Using
                ' Returns the connection to the pool before the Using block disposes it.
                scConnection.Close()
            End Using
        Catch err As ThreadAbortException
            ' Same thread-abort passthrough as the other methods.
            Throw
        Catch err As Exception
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataTable: Error retrieving data from table ""MSAMasterTestFile"": " & err.Message, err)
        End Try

        ' A table, possibly empty, in the requested order.
        Return dtTable
    End Function

#End Region

End Class
