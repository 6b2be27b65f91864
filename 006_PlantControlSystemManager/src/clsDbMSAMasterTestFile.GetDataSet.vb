' Reads rows of the MSAMasterTestFile table into a new clsDsMSAMasterTestFile typed DataSet in
' five forms: all rows sorted, rows filtered by equality, filtered and sorted, filtered with LIKE
' for string values, and LIKE-filtered and sorted. Each method builds its SQL text from the same
' fixed column list. It turns each SqlParameter into a WHERE term by using the parameter's name,
' without the "@", as the column name, and joins the terms with AND. The parameter objects are
' then attached to the command, so values travel as parameters and only names and the sort text
' enter the SQL. Every method opens its own connection from Connection.PcsConnectionString and
' fills the table named "MSAMasterTestFile"; any failure other than a thread abort is rethrown as
' an ApplicationException wrapping the original.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region "Table Access Methods"
    ''' <summary>
    ''' Returns every row of MSAMasterTestFile sorted by strOrderBy, which is appended verbatim
    ''' after ORDER BY, e.g. "[Killdate] DESC, [BodyNo]". An empty string leaves the rows
    ''' unsorted. This column list is repeated in the other three queries and is matched
    ''' by name to the typed table, so a column change goes into all four.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String) As clsDsMSAMasterTestFile

        ' The SQL build, including the call to OrderByTerm, sits inside the Try, so a failure
        ' there reaches the caller wrapped in the same ApplicationException as a database error.
        Try

            'Build the SQL String:
            Dim strSqlString As String = "SELECT " _
                & "[EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " _
                & "FROM [MSAMasterTestFile] " _
                & "ORDER BY " & OrderByTerm(strOrderBy)

            'Execute Query (return DataSet):
            Using mpConnection = New SqlConnection(Connection.PcsConnectionString)

                ' The connection is opened before the adapter runs, so Fill finds it open and
                ' leaves it open; the enclosing Using still closes and disposes it when Fill
                ' throws.
                mpConnection.Open()

                ' This overload takes no parameters, so the command text is the whole statement
                ' and nothing is attached to the command.
                Using mpCommand = New SqlCommand(strSqlString, mpConnection)

                    ' The limit is in seconds; a query that runs longer raises a SqlException,
                    ' which the general catch below wraps.
                    mpCommand.CommandTimeout = 30

                    Using mpDataAdapter = New SqlDataAdapter(mpCommand)

                        ' Assigning to the function name sets the return value, and a fresh set is
                        ' made on each call; if Fill throws, the exception leaves the function and
                        ' no partly filled set is returned.
                        GetDataSetSort = New clsDsMSAMasterTestFile()
                        ' Rows go into the typed table named "MSAMasterTestFile", with result
                        ' columns matched to the table's columns by name.
                        mpDataAdapter.Fill(GetDataSetSort, "MSAMasterTestFile")

                    End Using

                End Using

                ' Reached only when Fill succeeds; on an exception the Using block alone closes
                ' the connection.
                mpConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as itself rather than wrapped, and this catch has to stay
            ' above the general Exception catch to take effect.
            Throw

        Catch ex As Exception
            ' The original exception, such as a SqlException for a bad column name, is kept as
            ' InnerException with its stack; its message is also copied into the new text.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataSet: Error retrieving data from table ""MSAMasterTestFile"": " & ex.Message(), ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the rows whose columns equal the given parameter values, in no stated order. With no
    ''' arguments the ParamArray is empty, no WHERE is added, and every row comes back. Each
    ''' parameter name minus its "@" must be a column of MSAMasterTestFile, or the server rejects
    ''' the query and the caller gets the wrapped error.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMasterTestFile

        Try

            ' Collects one "[Column] = @Name" term per parameter, in the order the arguments were
            ' passed.
            Dim lasWhereClauses As New List(Of String)

            'Build the SQL String:
            Dim lsbSqlString As String = "SELECT " _
                & "[EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " _
                & "FROM [MSAMasterTestFile]"

            'Add a WHERE clause if SqlParameters where passed into this function:
            For Each spParameter As SqlParameter In aspParams
                ' The name is used both as the placeholder and, once trimmed, as the column.
                ' Without the leading "@", a name "Plant" would give "[Plant] = Plant", which
                ' compares the column with itself instead of with the value. This throw happens
                ' inside the Try, so the caller gets it wrapped again by the outer
                ' ApplicationException.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' Trim("@"c) removes "@" from both ends of the name. For @Plant holding 5 the term
                ' is "[Plant] = @Plant", and the 5 is sent only through the parameter.
                lasWhereClauses.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next spParameter
            ' Every term must hold for a row to be returned; for example, @Plant and @BodyNo give
            ' " WHERE [Plant] = @Plant AND [BodyNo] = @BodyNo".
            If lasWhereClauses.Count > 0 Then lsbSqlString &= " WHERE " & Join(lasWhereClauses.ToArray, " AND ")

            'Execute Query (return DataSet):
            Using mpConnection = New SqlConnection(Connection.PcsConnectionString)

                mpConnection.Open()

                Using mpCommand = New SqlCommand(lsbSqlString, mpConnection)

                    mpCommand.CommandTimeout = 30

                    ' The same objects that named the WHERE terms are attached here, so each
                    ' "@Name" in the text finds its value. A SqlParameter can belong to only one
                    ' command's parameter collection at a time, so these objects can't be added to
                    ' another command while this one holds them.
                    mpCommand.Parameters.AddRange(aspParams)

                    Using mpDataAdapter = New SqlDataAdapter(mpCommand)

                        ' As in GetDataSetSort, the new set becomes the result only if Fill
                        ' completes.
                        GetDataSet = New clsDsMSAMasterTestFile()
                        mpDataAdapter.Fill(GetDataSet, "MSAMasterTestFile")

                    End Using

                End Using

                mpConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped here too.
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataSet: Error retrieving data from table ""MSAMasterTestFile"": " & ex.Message(), ex)

        End Try

    End Function

    ''' <summary>
    ''' Combines the equality filter of GetDataSet with a sort. The sort text comes first because a
    ''' ParamArray must be the last parameter. A call with only the sort text, such as
    ''' GetDataSetSort("[BodyNo]"), resolves to the one-argument overload, which returns the same
    ''' rows.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMasterTestFile

        Try

            Dim lasWhereClauses As New List(Of String)

            'Build the SQL String:
            Dim strSqlString As String = "SELECT " _
                & "[EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " _
                & "FROM [MSAMasterTestFile]"

            'Add a WHERE clause if SqlParameters where passed into this function:
            For Each spParamerter As SqlParameter In aspParams
                ' Same leading "@" rule as in GetDataSet, for the same reason.
                If Not spParamerter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParamerter.ParameterName)
                lasWhereClauses.Add("[" & spParamerter.ParameterName.Trim("@"c) & "] = " & spParamerter.ParameterName)
            Next spParamerter
            ' For @Lot = 7 this appends " WHERE [Lot] = @Lot", and the sort below goes after it.
            If lasWhereClauses.Count > 0 Then strSqlString &= " WHERE " & Join(lasWhereClauses.ToArray, " AND ")

            ' ORDER BY must follow WHERE in the statement, so this line stays after the filter is
            ' built. With @Lot and "[BodyNo]" the tail reads " WHERE [Lot] = @Lot ORDER BY "
            ' followed by whatever OrderByTerm returns for "[BodyNo]". The sort text is not bound
            ' as a parameter.
            strSqlString &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute Query (return DataSet):
            Using mpConnection = New SqlConnection(Connection.PcsConnectionString)

                mpConnection.Open()

                Using mpCommand = New SqlCommand(strSqlString, mpConnection)

                    mpCommand.CommandTimeout = 30

                    ' Attaching the parameters must happen on this command before Fill runs, or
                    ' the placeholders in the WHERE text have no values and the server rejects the
                    ' query.
                    mpCommand.Parameters.AddRange(aspParams)

                    Using mpDataAdapter = New SqlDataAdapter(mpCommand)

                        ' Returned only if Fill completes, as in the other methods.
                        GetDataSetSort = New clsDsMSAMasterTestFile()
                        mpDataAdapter.Fill(GetDataSetSort, "MSAMasterTestFile")

                    End Using

                End Using

                ' Reached only on success; the Using block closes the connection on an exception.
                mpConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataSet: Error retrieving data from table ""MSAMasterTestFile"": " & ex.Message(), ex)

        End Try

    End Function

    Friend Shared Overloads Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMasterTestFile

        Try

            ' Collects one LIKE or "=" term per parameter, in argument order.
            Dim lasWhereClauses As New List(Of String)

            'Build the SQL String:
            Dim strSqlString As String = "SELECT " _
                & "[EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " _
                & "FROM [MSAMasterTestFile]"

            'Add a WHERE clause if SqlParameters where passed into this function:
            For Each spParamerter As SqlParameter In aspParams
                If Not spParamerter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParamerter.ParameterName)
                ' The choice is made on the runtime type of Value, not on the parameter's DbType.
                ' A number passed as the string "5" is therefore matched with LIKE. A String with
                ' no "%", "_" or "[" in it behaves much like equality.
                If TypeOf spParamerter.Value Is String Then
                    ' For @Brand = "AB%" the term is "[Brand] LIKE @Brand", and the pattern itself
                    ' travels as the parameter value.
                    lasWhereClauses.Add("[" & spParamerter.ParameterName.Trim("@"c) & "] LIKE " & spParamerter.ParameterName)
                Else
                    ' For @Plant = 5, an Integer, the term is "[Plant] = @Plant", the same term
                    ' GetDataSet builds.
                    lasWhereClauses.Add("[" & spParamerter.ParameterName.Trim("@"c) & "] = " & spParamerter.ParameterName)
                End If
            Next spParamerter
            ' Mixed types are joined the same way: @Brand = "AB%" with @Plant = 5 gives " WHERE
            ' [Brand] LIKE @Brand AND [Plant] = @Plant".
            If lasWhereClauses.Count > 0 Then strSqlString &= " WHERE " & Join(lasWhereClauses.ToArray, " AND ")

            'Execute Query (return DataSet):
            Using mpConnection = New SqlConnection(Connection.PcsConnectionString)

                mpConnection.Open()

                Using mpCommand = New SqlCommand(strSqlString, mpConnection)

                    mpCommand.CommandTimeout = 30

                    ' The LIKE and "=" terms both refer to these parameters by name, so the names
                    ' checked above are the ones the server resolves.
                    mpCommand.Parameters.AddRange(aspParams)

                    Using mpDataAdapter = New SqlDataAdapter(mpCommand)

                        ' Assigned only after the command is ready; if Fill throws, the caller
                        ' gets the wrapped exception and no set.
                        GetDataSetLike = New clsDsMSAMasterTestFile()
                        mpDataAdapter.Fill(GetDataSetLike, "MSAMasterTestFile")

                    End Using

                End Using

                mpConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Errors in the LIKE query, such as a name that isn't a column, come back wrapped with
            ' the original as InnerException.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataSet: Error retrieving data from table ""MSAMasterTestFile"": " & ex.Message(), ex)

        End Try

    End Function

    ''' <summary>
    ''' Applies the LIKE rule of GetDataSetLike and then sorts the rows. With no parameters it
    ''' returns every row in the requested order, the same rows as the one-argument GetDataSetSort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSAMasterTestFile

        Try

            Dim lasWhereClauses As New List(Of String)

            'Build the SQL String:
            Dim strSqlString As String = "SELECT " _
                & "[EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] " _
                & "FROM [MSAMasterTestFile]"

            'Add a WHERE clause if SqlParameters where passed into this function:
            For Each spParamerter As SqlParameter In aspParams
                If Not spParamerter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParamerter.ParameterName)
                ' String values get LIKE and all other values get "=", decided by the runtime type
                ' of Value as in GetDataSetLike.
                If TypeOf spParamerter.Value Is String Then
                    lasWhereClauses.Add("[" & spParamerter.ParameterName.Trim("@"c) & "] LIKE " & spParamerter.ParameterName)
                Else
                    lasWhereClauses.Add("[" & spParamerter.ParameterName.Trim("@"c) & "] = " & spParamerter.ParameterName)
                End If
            Next spParamerter
            ' For @Brand = "AB%" this appends " WHERE [Brand] LIKE @Brand", ahead of the ORDER BY
            ' added next.
            If lasWhereClauses.Count > 0 Then strSqlString &= " WHERE " & Join(lasWhereClauses.ToArray, " AND ")

            ' This stays after the WHERE clause. An empty strOrderBy leaves the rows unsorted.
            strSqlString &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute Query (return DataSet):
            Using mpConnection = New SqlConnection(Connection.PcsConnectionString)

                mpConnection.Open()

                Using mpCommand = New SqlCommand(strSqlString, mpConnection)

                    mpCommand.CommandTimeout = 30

                    ' These values fill the placeholders in both LIKE and "=" terms; the sort text
                    ' has no placeholders.
                    mpCommand.Parameters.AddRange(aspParams)

                    Using mpDataAdapter = New SqlDataAdapter(mpCommand)

                        ' Returned only when Fill finishes; the rows arrive in the order the
                        ' server returned them for the ORDER BY text.
                        GetDataSetLikeSort = New clsDsMSAMasterTestFile()
                        mpDataAdapter.Fill(GetDataSetLikeSort, "MSAMasterTestFile")

                    End Using

                End Using

                ' Reached only on success; the Using block covers the failure path.
                mpConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Any SqlException, such as a timeout after 30 seconds or an invalid column or sort
            ' name, reaches the caller as an ApplicationException with that exception as
            ' InnerException.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataSet: Error retrieving data from table ""MSAMasterTestFile"": " & ex.Message(), ex)

        End Try

    End Function

#End Region

End Class
