' Loads rows of the MSAMasterTestFile table into a typed table (clsDtMSAMasterTestFile) or a typed
' dataset (clsDsMSAMasterTestFile). The four table queries share one column list and one pattern:
' each supplied SqlParameter becomes a test on the column named by the parameter without its '@',
' the tests are joined with AND, and the same parameter objects are attached to the command so
' values reach the server as parameters rather than as SQL text. The two sort variants append an
' ORDER BY that BuildOrderBy rebuilds from column names checked against a new
' clsDtMSAMasterTestFile. Each call opens its own connection from Connection.PcsConnectionString,
' fills a new result object and disposes the connection, command and adapter before returning.
' Failures other than thread aborts come back as ApplicationException with the original as inner
' exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region " Public methods "
	'' <summary>Retrieves the data for the table "MSAMasterTestFile" using SqlParameters for the where clause.</summary>
	'' <param name="aspParams">Array of SqlParameter types used to build the where clause.</param>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) _
	As clsDtMSAMasterTestFile
		' Assigned only inside the innermost Using, so it is set only once the connection has
		' opened and the command has been built without error.
		Dim dtReturnValue As clsDtMSAMasterTestFile
		Try
			Dim strSql As String
			' One "[Column] = @Column" entry per parameter, in the order the caller passed them.
			Dim alWhere As New List(Of String)
			' Columns are listed explicitly rather than with *, so the filled table gets exactly
			' these columns in this order. The same list is repeated in every query in this class
			' and must be edited in all of them together.
			strSql = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"
			' With no parameters the loop does nothing and the query returns every row of the
			' table.
			For Each sp As SqlParameter In aspParams
				' Build WHERE clause.
				If sp.ParameterName.StartsWith("@") = False Then _
				Throw New ApplicationException( _
					"Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' The column name is the parameter name with '@' characters trimmed from both
				' ends. For example, parameters @Plant and @BodyNo give "[Plant] = @Plant AND
				' [BodyNo] = @BodyNo". The name is not checked against the table here, so a name
				' with no matching column fails on the server and is wrapped by the Catch below.
				alWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next

			' The WHERE keyword is added only when there is at least one condition, since a bare
			' WHERE would be invalid SQL.
			If alWhere.Count > 0 Then
				strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
			End If

			' Each call opens and disposes its own connection, so no connection state is shared
			' between calls or between threads.
			Using cn As New SqlConnection(Connection.PcsConnectionString)
				cn.Open()
				Using cm As New SqlCommand(strSql, cn)
					' The timeout is in seconds; a query that runs longer raises a SqlException,
					' which the Catch below rewraps.
					cm.CommandTimeout = 30
					' The parameter names must match the placeholders written into the WHERE
					' clause above, which holds because both come from the same ParameterName.
					cm.Parameters.AddRange(aspParams)
					Using da As New SqlDataAdapter(cm)
						dtReturnValue = New clsDtMSAMasterTestFile
						' Fill adds the returned rows to the typed table, matching result columns
						' to its columns by name.
						da.Fill(dtReturnValue)
					End Using
				End Using
				cn.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged rather than rewrapped, so it keeps its own type
			' for callers and the runtime.
			Throw
		Catch ex As Exception
			' Any other failure, including the missing '@' check above, is rewrapped with the
			' table name, and the original exception is kept as InnerException.
			Throw New ApplicationException( _
				"clsDbMSAMasterTestFile.GetDataTable: Error retrieving data from table ""MSAMasterTestFile"": " & _
				ex.Message, ex)
		End Try
		' Reached only after a successful Fill, because every failure path above throws.
		Return dtReturnValue
	End Function
    ''' <summary>
    ''' Same filter as GetDataTable, plus an ORDER BY built from strOrderBy. An empty or malformed
    ''' sort string makes BuildOrderBy throw, and that exception is rewrapped by this method's
    ''' Catch.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) _
    As clsDtMSAMasterTestFile
        Dim dtReturnValue As clsDtMSAMasterTestFile
        Try
            Dim strSql As String
            Dim alWhere As New List(Of String)
            strSql = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"
            ' Builds the WHERE conditions exactly as GetDataTable does: one equality test per
            ' parameter, joined with AND.
            For Each sp As SqlParameter In aspParams
                ' Build WHERE clause.
                If sp.ParameterName.StartsWith("@") = False Then _
                Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                alWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
            Next

            If alWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            ' ORDER BY must come after WHERE in the SQL, so it is appended only once the filter is
            ' complete. The text comes from BuildOrderBy, not directly from the caller, so only
            ' table column names and ASC or DESC reach the query.
            strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

            ' From here on the code matches GetDataTable: a new connection, a 30-second timeout,
            ' the same parameters, and a Fill into a new typed table.
            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        dtReturnValue = New clsDtMSAMasterTestFile
                        da.Fill(dtReturnValue)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbMSAMasterTestFile.GetDataTable: Error retrieving data from table ""MSAMasterTestFile"": " & _
                ex.Message, ex)
        End Try
        Return dtReturnValue
    End Function
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) _
    As clsDtMSAMasterTestFile
        Dim dtReturnValue As clsDtMSAMasterTestFile
        Try
            Dim strSql As String
            Dim alWhere As New List(Of String)
            strSql = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"
            For Each sp As SqlParameter In aspParams
                ' Build WHERE clause.
                If sp.ParameterName.StartsWith("@") = False Then _
                Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The choice is made on the runtime type of Value. A string parameter gets LIKE,
                ' while numbers, dates, Nothing or DBNull get "=". A string value without
                ' wildcards behaves like an equality test under LIKE.
                If TypeOf sp.Value Is String Then
                    alWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    alWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If alWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        dtReturnValue = New clsDtMSAMasterTestFile
                        da.Fill(dtReturnValue)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbMSAMasterTestFile.GetDataTable: Error retrieving data from table ""MSAMasterTestFile"": " & _
                ex.Message, ex)
        End Try
        Return dtReturnValue
    End Function
    ''' <summary>
    ''' Combines GetDataTableLike's LIKE/equality filter with GetDataTableSort's validated ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) _
    As clsDtMSAMasterTestFile
        Dim dtReturnValue As clsDtMSAMasterTestFile
        Try
            Dim strSql As String
            Dim alWhere As New List(Of String)
            strSql = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"
            For Each sp As SqlParameter In aspParams
                ' Build WHERE clause.
                If sp.ParameterName.StartsWith("@") = False Then _
                Throw New ApplicationException( _
                    "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' Uses the same rule as GetDataTableLike: LIKE only when Value is a String,
                ' otherwise "=".
                If TypeOf sp.Value Is String Then
                    alWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    alWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next

            If alWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            ' The sort string is validated here, after the WHERE clause is built but before any
            ' connection is opened, so a bad sort fails without touching the database.
            strSql &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using cn As New SqlConnection(Connection.PcsConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSql, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        dtReturnValue = New clsDtMSAMasterTestFile
                        da.Fill(dtReturnValue)
                    End Using
                End Using
                cn.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbMSAMasterTestFile.GetDataTable: Error retrieving data from table ""MSAMasterTestFile"": " & _
                ex.Message, ex)
        End Try
        Return dtReturnValue
    End Function
#End Region

#Region " Private methods "
    '' <summary>Rebuilds an ORDER BY list from column names of the table, each optionally followed by ASC or DESC.</summary>
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
        ' Collects one validated "[Column] [ASC|DESC]" term for each comma-separated part of the
        ' input.
        Dim alTerms As New List(Of String)
        ' A new typed table is created only for its column collection, which serves as the list of
        ' allowed sort columns. It is disposed once validation ends.
        Using dtColumns As New clsDtMSAMasterTestFile
            ' An empty string, or a trailing comma as in "Plant,", yields an empty term. Such a
            ' term splits into zero parts and throws below.
            For Each strTerm As String In strOrderBy.Split(","c)
                ' Splitting on spaces, tabs and line breaks with empty entries removed allows
                ' extra whitespace, so "  Plant   DESC " gives the two parts "Plant" and "DESC".
                Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                ' A term must have one part (a column) or two parts (a column and a direction).
                ' Anything else, such as "Plant DESC X", is rejected rather than passed into the
                ' SQL.
                If astrParts.Length < 1 OrElse astrParts.Length > 2 Then _
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
                Dim strColumn As String = astrParts(0)
                ' Removes one pair of surrounding brackets, so "[BodyNo]" and "BodyNo" are treated
                ' the same. The length check leaves "[]" as it is, and the lookup below then
                ' rejects it.
                If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then
                    strColumn = strColumn.Substring(1, strColumn.Length - 2)
                End If
                ' A name that is not a column of the typed table is rejected before any SQL is
                ' built.
                If Not dtColumns.Columns.Contains(strColumn) Then _
                Throw New ApplicationException("Invalid sort column: " & strColumn)
                ' The emitted name is the column's own ColumnName from the table schema, not the
                ' caller's text, so only schema names are placed inside the brackets.
                Dim strTermSql As String = "[" & dtColumns.Columns(strColumn).ColumnName & "]"
                ' With no direction given the term is emitted bare and the server applies its
                ' default order.
                If astrParts.Length = 2 Then
                    ' The direction is compared without regard to case, so "desc" and "Desc" both
                    ' become " DESC". Any other word throws.
                    If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                        strTermSql &= " ASC"
                    ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                        strTermSql &= " DESC"
                    Else
                        Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
                    End If
                End If
                ' Terms keep the caller's order, which decides sort priority. For example, "Plant
                ' DESC, [BodyNo]" gives "[Plant] DESC, [BodyNo]".
                alTerms.Add(strTermSql)
            Next
        End Using
        ' Never returns an empty string, because an empty input throws in the loop above.
        Return Join(alTerms.ToArray, ", ")
    End Function
#End Region

#Region " DataSet "
	'' <summary>Retrieves all data for the "MSAMasterTestFile" table.</summary>
	Friend Shared Overloads Function GetDataSet() As clsDsMSAMasterTestFile
		' Returned only after a successful Fill, because every failure path throws.
		Dim dsReturnValue As clsDsMSAMasterTestFile
		Try

			Dim strSql As String
			' The same column list as the table queries, with no WHERE and no ORDER BY, so every
			' row is returned in whatever order the server chooses.
			strSql = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"
			Using cn As New SqlConnection(Connection.PcsConnectionString)
				cn.Open()
				Using cm As New SqlCommand(strSql, cn)
					cm.CommandTimeout = 30
					Using da As New SqlDataAdapter(cm)
						dsReturnValue = New clsDsMSAMasterTestFile
						' The table name passed to Fill directs the rows into the dataset's table
						' of that name rather than into a table created under the default name
						' "Table".
						da.Fill(dsReturnValue, "MSAMasterTestFile")
					End Using
				End Using
				cn.Close()
			End Using

		Catch exThread As Threading.ThreadAbortException
			' A thread abort is rethrown as is, the same as in the table queries.
			Throw
		Catch ex As Exception
			' Rewraps the error with this method's name, keeping the original as InnerException.
			Throw New ApplicationException( _
				"clsDbMSAMasterTestFile.GetDataSet: Error retrieving data from table ""MSAMasterTestFile"": " & _
				ex.Message, ex)
		End Try
		' The caller gets a new dataset on each call; nothing is cached between calls.
		Return dsReturnValue
	End Function
#End Region

End Class
