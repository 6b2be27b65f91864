Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region "Select Functions"

    ''' <summary>
    ''' Gets a Add Data Table of type "clsDtMSAMasterTestFile"
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object.</param>
    ''' <param name="aspParams">List of acceptable parameters.  The parameter name (@ParamName) should match the column name it represents.</param>
    ''' <returns>A Data Table of type "clsDtMSAMasterTestFile"</returns>
    ''' <remarks>The SqlConnection object is provided by the Business Logic component; therefore, it is that component's
    ''' responsibility to close the connection.</remarks>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAMasterTestFile
        ' Every failure in this block, including the missing "@" check below, reaches the caller
        ' wrapped in an ApplicationException whose message begins with the method name.
        Try
            Dim strSQL As String                 ' String to hold the sql statement.
            Dim sprmLike As SqlClient.SqlParameter  ' Each sql parameter.
            ' Each entry is one complete condition. They are joined with AND, so a row must meet
            ' every condition.
            Dim alWhere As New List(Of String)   ' Holds set of expressions to be added to WHERE clause.

            ' Set up the basic command text.
            strSQL = "SELECT " & _
                        "[EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST]" & _
                        " FROM [MSAMasterTestFile]"

            ' Generate the WHERE clause based on the parameters.
            For Each sprmLike In aspParams
                ' The same name is both the placeholder and, once the "@" is stripped, the column
                ' name. Without the prefix the text would not reference the parameter at all.
                If Not sprmLike.ParameterName.StartsWith("@") Then
                    ' No leading "@" in parameter name; throw exception.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprmLike.ParameterName)
                End If

                ' Create a WHERE clause specification for the parameter/column.
                If TypeOf sprmLike.Value Is String Then
                    ' Use the LIKE keyword for string parameters.
                    alWhere.Add("[" & sprmLike.ParameterName.Trim("@") & "] LIKE " & sprmLike.ParameterName)
                Else
                    ' A non-string value, such as an Integer or a Date, gets an exact match. A
                    ' DBNull value yields "= NULL", which matches no rows while ANSI_NULLS is on.
                    alWhere.Add("[" & sprmLike.ParameterName.Trim("@") & "] = " & sprmLike.ParameterName)
                End If

            Next

            ' If we have any WHERE clauses, add them to the SQL statement.
            If alWhere.Count > 0 Then
                ' With no parameters there is no WHERE clause and the whole table is returned. For
                ' example, @Plant = 3 and @Producer = "AB%" give " WHERE [Plant] = @Plant AND
                ' [Producer] LIKE @Producer".
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            ' Create the SqlCommand object and connect it to the SQL statement.
            Using scmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Add timeout.
                scmSelect.CommandTimeout = 30

                ' Add parameters to the command.
                scmSelect.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataSet.
                Using sdaData As New SqlClient.SqlDataAdapter(scmSelect)
                    ' Fill the DataSet.
                    GetDataTableLike = New clsDtMSAMasterTestFile
                    ' Rows are matched to the typed table's columns by name, so the select list
                    ' must keep the same column names as clsDtMSAMasterTestFile. If the connection
                    ' is closed, Fill opens it and closes it again. An open connection is left
                    ' open for the caller.
                    sdaData.Fill(GetDataTableLike)
                End Using
            End Using

        Catch Threx As Threading.ThreadAbortException
            ' Thread is being aborted - simply rethrow.
            Throw

        Catch ex As Exception
            ' Pass the exception to the caller.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataTable: " & _
                "Error retrieving data from table ""MSAMasterTestFile"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a Add Data Table of type "clsDtMSAMasterTestFile" with the specified parameters.
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object.</param>
    ''' <param name="aspParams">List of acceptable parameters.  The parameter name (@ParamName) should match the column name it represents.</param>
    ''' <returns>A Data Table of type "clsDtMSAMasterTestFile"  The parameters result in a WHERE clause.</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAMasterTestFile
        ' Returns the selected data as a clsDtMSAMasterTestFile object.
        ' The parameters result in a WHERE clause.
        Try
            ' This method builds the same SELECT and WHERE text as GetDataTableLike. The only
            ' difference is the ORDER BY appended afterwards.
            Dim strSQL As String                    ' String to hold the sql statement.
            Dim sprmLike As SqlClient.SqlParameter  ' Each sql parameter.
            Dim alWhere As New List(Of String)      ' Holds set of expressions to be added to WHERE clause.

            ' Set up the basic command text.
            strSQL = "SELECT " & _
                        "[EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST]" & _
                        " FROM [MSAMasterTestFile]"

            ' Generate the WHERE clause based on the parameters.
            For Each sprmLike In aspParams
                ' Trim("@") removes "@" from both ends of the name. For example, "@BodyNo" becomes
                ' "[BodyNo]". The prefix is required because the name must also act as the
                ' placeholder.
                If Not sprmLike.ParameterName.StartsWith("@") Then
                    ' No leading "@" in parameter name; throw exception.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprmLike.ParameterName)
                End If

                ' Create a WHERE clause specification for the parameter/column.
                If TypeOf sprmLike.Value Is String Then
                    ' Use the LIKE keyword for string parameters.
                    alWhere.Add("[" & sprmLike.ParameterName.Trim("@") & "] LIKE " & sprmLike.ParameterName)
                Else
                    ' String values take the LIKE branch above, so the caller supplies any "%" or
                    ' "_" wildcards. A string with no wildcards matches only its exact value.
                    alWhere.Add("[" & sprmLike.ParameterName.Trim("@") & "] = " & sprmLike.ParameterName)
                End If
            Next

            ' If we have any WHERE clauses, add them to the SQL statement.
            If alWhere.Count > 0 Then
                ' The WHERE clause must come before ORDER BY. That is why the sort is appended
                ' only after this step.
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the SqlCommand object and connect it to the SQL statement.
            Using scmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Add timeout.
                scmSelect.CommandTimeout = 30

                ' Add parameters to the command.
                scmSelect.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataSet.
                Using sdaData As New SqlClient.SqlDataAdapter(scmSelect)
                    ' Fill the DataSet.
                    GetDataTableLikeSort = New clsDtMSAMasterTestFile
                    ' The parameters are added to this command's collection and that collection is
                    ' not cleared here. A SqlParameter can belong to only one collection at a
                    ' time, so callers should pass fresh parameter objects on each call.
                    sdaData.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch Threx As Threading.ThreadAbortException
            ' Thread is being aborted - simply rethrow.
            Throw

        Catch ex As Exception
            ' Pass the exception to the caller.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataTable: " & _
                "Error retrieving data from table ""MSAMasterTestFile"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a Add Data Set of type "clsDsMSAMasterTestFile"
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object.</param>
    ''' <remarks>The SqlConnection object is provided by the Business Logic component; therefore, it is that component's
    ''' responsibility to close the connection.</remarks>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsMSAMasterTestFile
        ' This overload has no filter and returns every row of the table.
        Try
            Dim strSQL As String     ' String to hold the sql statement.

            ' Keep this column list identical to the other three methods. Callers expect the same
            ' columns whichever method fills the data.
            strSQL = "SELECT " & _
                        "[EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST]" & _
                        " FROM [MSAMasterTestFile]"

            ' Create the SqlCommand object and connect it to the SQL statement.
            Using scmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Thirty seconds is the same as the SqlCommand default. A query that runs longer
                ' raises a SqlException, which is wrapped below.
                scmSelect.CommandTimeout = 30

                ' Create the DataAdapter & DataSet.
                Using sdaData As New SqlClient.SqlDataAdapter(scmSelect)

                    ' Fill the DataSet.
                    GetDataSet = New clsDsMSAMasterTestFile
                    ' The name "MSAMasterTestFile" decides which table in the typed data set
                    ' receives the rows. It must match the typed table's name, or Fill adds a
                    ' separate untyped table.
                    sdaData.Fill(GetDataSet, "MSAMasterTestFile")
                End Using
            End Using

        Catch Threx As Threading.ThreadAbortException
            ' Thread is being aborted - simply rethrow.
            Throw

        Catch ex As Exception
            ' Pass the exception to the caller.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataSet: " & _
                "Error retrieving data from table ""MSAMasterTestFile"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a Add Data Set of type "clsDsMSAMasterTestFile" with the specified parameters in order by.
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object.</param>
    ''' <param name="strOrderBy">Order by string.</param>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsMSAMasterTestFile
        ' Returns the selected data as a clsDsMSAMasterTestFile object.
        ' No parameters; returns all data.
        Try
            ' The sort is the only input, so the statement has no parameters.
            Dim strSQL As String     ' String to hold the sql statement.

            ' strOrderBy is inserted into the text as given. It must be valid ORDER BY syntax over
            ' the selected columns, for example "[Killdate], [BodyNo] DESC".
            strSQL = "SELECT " & _
                        "[EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST]" & _
                        " FROM [MSAMasterTestFile]" & _
                        " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the SqlCommand object and connect it to the SQL statement.
            Using scmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Thirty seconds matches the SqlCommand default. A sorted full-table read that
                ' runs longer raises a SqlException.
                scmSelect.CommandTimeout = 30

                ' Create the DataAdapter & DataSet.
                Using sdaData As New SqlClient.SqlDataAdapter(scmSelect)

                    ' Fill the DataSet.
                    GetDataSetSort = New clsDsMSAMasterTestFile
                    ' Rows load into the table named "MSAMasterTestFile". This name must match the
                    ' typed data set's table, as in GetDataSet.
                    sdaData.Fill(GetDataSetSort, "MSAMasterTestFile")
                End Using
            End Using

        Catch Threx As Threading.ThreadAbortException
            ' Thread is being aborted - simply rethrow.
            Throw

        Catch ex As Exception
            ' Pass the exception to the caller.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataSet: " & _
                    "Error retrieving data from table ""MSAMasterTestFile"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a Add Data Set of type "clsDsMSAMasterTestFile" with the specified parameters.
    ''' </summary>
    ''' <param name="scConnection">An open SqlConnection object.</param>
    ''' <param name="aspParams">List of acceptable parameters.  The parameter name (@ParamName) should match the column name it represents.</param>
    ''' <returns>A Add Data Set of type "clsDsMSAMasterTestFile"  The parameters result in a WHERE clause.</returns>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAMasterTestFile
        ' Returns the selected data as a clsDsMSAMasterTestFile object.
        ' The parameters result in a WHERE clause.
        Try
            ' Unlike the Like methods, this overload compares every parameter by equality,
            ' whatever the type of its value.
            Dim strSQL As String                 ' String to hold the sql statement.
            Dim sprmEquality As SqlClient.SqlParameter  ' Each sql parameter.
            ' Each entry is one "[Column] = @Column" condition. The entries are combined with AND.
            Dim alWhere As New List(Of String)   ' Holds set of expressions to be added to WHERE clause.

            ' Set up the basic command text.
            strSQL = "SELECT " & _
                        "[EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST]" & _
                        " FROM [MSAMasterTestFile]"

            ' Generate the WHERE clause based on the fields.
            For Each sprmEquality In aspParams
                ' Trim("@") strips the prefix to form the column name. For example, "@Producer"
                ' becomes "[Producer] = @Producer".
                If Not sprmEquality.ParameterName.StartsWith("@") Then
                    ' No leading "@" in parameter name; throw exception.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sprmEquality.ParameterName)
                End If

                ' Create a WHERE clause specification for the parameter/column.
                ' Use the given parameter/column name and value; assume equality.
                alWhere.Add("[" & sprmEquality.ParameterName.Trim("@") & "] = " & sprmEquality.ParameterName)
            Next

            ' If we have any WHERE clauses, add them to the SQL statement.
            If alWhere.Count > 0 Then
                ' With no parameters the statement has no WHERE clause and the whole table is
                ' read. Each added parameter narrows the result.
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            ' Create the SqlCommand object and connect it to the SQL statement.
            Using scmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Thirty seconds matches the SqlCommand default. A query that runs longer raises a
                ' SqlException, wrapped below.
                scmSelect.CommandTimeout = 30

                ' Add parameters to the command.
                scmSelect.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataSet.
                Using sdaData As New SqlClient.SqlDataAdapter(scmSelect)
                    ' Fill the DataSet.
                    GetDataSet = New clsDsMSAMasterTestFile
                    ' The table name must match the typed data set's table so the rows land in it.
                    ' Because strings are compared with "=", a "%" in a value is matched as a
                    ' literal character.
                    sdaData.Fill(GetDataSet, "MSAMasterTestFile")
                End Using
            End Using
        Catch Threx As Threading.ThreadAbortException
            ' Thread is being aborted - simply rethrow.
            Throw

        Catch ex As Exception
            ' Pass the exception to the caller.
            Throw New ApplicationException("clsDbMSAMasterTestFile.GetDataSet: " & _
                    "Error retrieving data from table ""MSAMasterTestFile"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
