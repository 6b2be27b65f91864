' Builds and runs SQL against table MSAMasterTestFile, and filters copies of it already loaded in
' memory, using SqlParameter objects whose names also serve as column names. The Param* and
' LikeParam* factories make these parameters, named '@' plus the column, with DBNull for a Nothing
' argument. The Fill, Delete and Lookup methods turn each parameter name back into a column and
' join the conditions with AND. FillLike and FillLikeSort load rows through the caller's
' connection and transaction; some Delete overloads open their own connection and others use the
' caller's; the two Lookup methods filter a clsDtMSAMasterTestFile with DataTable.Select and never
' contact the server. Apart from the factories, every method wraps failures in
' ApplicationException and lets ThreadAbortException pass unchanged.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMasterTestFile

#Region " FillLike: Load a DataTable from table MSAMasterTestFile. "

	''' <summary>
	''' Selects a fixed list of columns and narrows it with one condition per parameter. With no
	''' parameters the WHERE clause is left off and every row is loaded. The command runs on the
	''' caller's connection and inside the caller's transaction.
	''' </summary>
	Friend Shared Sub FillLike( ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter )
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim astrWhere As New List(Of String)

			strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"

			' The parameter name without its '@' becomes the bracketed column, so '@Grader'
			' holding a string gives '[Grader] LIKE @Grader'. Because string values use LIKE, any
			' %, _ or [ in them acts as a wildcard. Every other value, DBNull included, uses '='.
			' Under SQL Server's default ANSI_NULLS setting, a comparison with NULL matches no
			' row.
			For Each aspParam In aspParams
				' The check runs before the command is built, so one badly named parameter aborts
				' the whole call, and the outer Catch wraps the error.
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					' Trim('@'c) removes '@' from both ends of the name, so '@Plant' becomes
					' 'Plant'; the lookup methods below remove only the first character instead.
					astrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & _
					 "] LIKE " & aspParam.ParameterName)
				Else
					astrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & _
					 "] = " & aspParam.ParameterName)
				End If
			Next
			If astrWhere.Count > 0 Then
				' Example: parameters @Plant = 3.0 and @Grader = "AB" give ' WHERE [Plant] =
				' @Plant AND [Grader] LIKE @Grader'.
				strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			End If

			Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				cmSelect.CommandTimeout = 30
				' The caller's SqlParameter objects are attached here as they are. A SqlParameter
				' can belong to only one parameter collection at a time, so adding the same
				' objects to another command while this one holds them throws.
				cmSelect.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter( cmSelect )
					' Fill creates a table named MSAMasterTestFile in the DataSet if there is none
					' and otherwise adds rows to it. If the connection is closed, Fill opens it
					' and closes it again afterwards.
					daAdapter.Fill( dsDataSet, "MSAMasterTestFile" )
				End Using
			End Using
		Catch excpThrown As System.Threading.ThreadAbortException
			' The runtime raises ThreadAbortException again at the end of any Catch, so it is
			' passed on as it is rather than wrapped.
			Throw

		Catch excpThrown As Exception
			' All other failures, including the missing-'@' check, are wrapped with the table
			' name, and the original exception is kept as InnerException.
			Throw New ApplicationException( _
			 "clsDbMSAMasterTestFile.Fill: Error retrieving data from table """ & _
			 "MSAMasterTestFile" & """: " & _
			 excpThrown.Message, excpThrown)
		End Try
	End Sub

#End Region

#Region " FillLikeSort: Load a DataTable from table MSAMasterTestFile, with SQL ORDER BY. "

    ''' <summary>
    ''' Uses the same query and WHERE rules as FillLike, then appends an ORDER BY built from
    ''' strOrderBy.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [EQSREF], [Plant], [Killdate], [BodyNo], [Producer], [StratCode], [BoningGroup], [DaysAge], [Grader], [GradeDate], [LeftSideScanTime], [RightSideScanTime], [Hang], [HGP], [Sex], [Dent], [LeftSideHSCW], [RightSideHSCW], [HSCW], [Brand], [Dest], [VersionNo], [P8], [Lot], [TBC], [HumpCold], [EMA], [OSSCold], [AUSMB], [MSAMB], [MC], [FC], [RFTCold], [PH], [LoinTEMP], [MFV], [Rinse], [SaleYard], [RIB], [GradeCode], [SPN081GRL], [TDR062GRL], [CUB045GRL], [STA045GRL], [STP045GRL], [OYS036GRL], [BLD096GRL], [RMP131GRL], [RMP231GRL], [KNU066GRL], [KNU099GRL], [EYE075GRL], [TOP001GRL], [TOP033GRL], [TOP073GRL], [SPN081RST], [TDR062RST], [CUB045RST], [STA045RST], [STP045RST], [OYS036RST], [BLD096RST], [CTR085RST], [RMP131RST], [RMP231RST], [KNU066RST], [KNU099RST], [OUT005RST], [EYE075RST], [TOP073RST], [CHK078RST], [SPN081SFR], [TDR034SFR], [TDR062SFR], [CUB045SFR], [STA045SFR], [STP045SFR], [OYS036SFR], [BLD095SFR], [BLD096SFR], [CTR085SFR], [RMP131SFR], [RMP231SFR], [RMP005SFR], [RMP032SFR], [RMP087SFR], [KNU066SFR], [KNU098SFR], [KNU099SFR], [KNU100SFR], [OUT005SFR], [OUT029SFR], [EYE075SFR], [TOP001SFR], [TOP033SFR], [TOP073SFR], [CHK068SFR], [CHK074SFR], [CHK078SFR], [CHK081SFR], [CHK082SFR], [TFL051SFR], [TFL052SFR], [TFL064SFR], [RIB041SFR], [BRI056SFR], [BRI057SFR], [INT037SFR], [SPN081TSL], [CUB045TSL], [STA045TSL], [STP045TSL], [OYS036TSL], [BLD096TSL], [CTR085TSL], [RMP131TSL], [RMP231TSL], [RMP005TSL], [KNU066TSL], [KNU098TSL], [KNU099TSL], [KNU100TSL], [OUT005TSL], [OUT029TSL], [EYE075TSL], [TOP001TSL], [TOP033TSL], [TOP073TSL], [CHK068TSL], [CHK074TSL], [CHK078TSL], [BRI056TSL], [BRI057TSL], [BLD096SC], [CTR085SC], [KNU066SC], [KNU098SC], [KNU099SC], [KNU100SC], [OUT005SC], [OUT029SC], [EYE075SC], [TOP001SC], [TOP033SC], [TOP073SC], [CHK078SC], [TFL051SC], [TFL064SC], [BRI056SC], [BRI057SC], [FQshinSC], [HQshinSC], [OUT005CN], [EYE075CN], [BRI056CN], [TDR034GRL], [TDR063GRL], [RMP005GRL], [CHK074GRL], [CHK078GRL], [RMP087RST], [CHK074RST], [TDR062TSL], [RMP032TSL], [RMP087TSL], [CHK081TSL], [CHK082TSL], [TFL052TSL], [TFL064TSL], [RMP131SC], [RMP087SC], [CHK068SC], [CHK074SC], [CHK081SC], [TFL052SC], [NLIS], [Yield], [GradeMethod], [HumpHot], [OSSHot], [RFTHot], [OUT005GRL], [RMP005RST] FROM [MSAMasterTestFile]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    astrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & _
                     "] LIKE " & aspParam.ParameterName)
                Else
                    astrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & _
                     "] = " & aspParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' Only a comma-separated list of column names, each optionally followed by ASC or
            ' DESC, is let through; it is appended as it stands.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' OrderByTerm produces the sort text. A Nothing strOrderBy skips the pattern check and
            ' is passed to OrderByTerm as it is.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmSelect)
                    daAdapter.Fill(dsDataSet, "MSAMasterTestFile")
                End Using
            End Using
        Catch excpThrown As Threading.ThreadAbortException
            Throw

        Catch excpThrown As Exception
            ' The wrapped message uses the same 'Fill' text as FillLike, so the two methods cannot
            ' be told apart by the message.
            Throw New ApplicationException( _
             "clsDbMSAMasterTestFile.Fill: Error retrieving data from table """ & _
             "MSAMasterTestFile" & """: " & _
             excpThrown.Message, excpThrown)
        End Try
    End Sub

#End Region


#Region " Delete: Delete rows from table MSAMasterTestFile. "

    ''' <summary>
    ''' Removes every row of the table on a connection opened here from
    ''' Connection.PcsConnectionString. It therefore cannot take part in a SqlTransaction the caller
    ''' has open on another connection.
    ''' </summary>
    Friend Shared Sub Delete()
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [MSAMasterTestFile]"

            Using cnSQLConnection As New SqlConnection(Connection.PcsConnectionString)
                cnSQLConnection.Open()
                Using cmDelete As New SqlCommand(strSQL, cnSQLConnection)
                    cmDelete.CommandTimeout = 30
                    cmDelete.ExecuteNonQuery()
                End Using
                cnSQLConnection.Close()
            End Using
        Catch excpThrown As System.Threading.ThreadAbortException
            Throw

        Catch excpThrown As Exception
            Throw New ApplicationException( _
                "clsDbMSAMasterTestFile.Delete: Error deleting data from table """ & _
                "MSAMasterTestFile" & """: " & _
                    excpThrown.Message, excpThrown)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes only rows where each parameter's column equals its value. Unlike FillLike, strings
    ''' are compared with '=' as well, so % and _ are matched literally. With no parameters the
    ''' WHERE clause is left off and every row is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "DELETE FROM [MSAMasterTestFile]"

            Using cnSQLConnection As New SqlConnection(Connection.PcsConnectionString)
                cnSQLConnection.Open()

                ' The name check runs after the connection has been opened. A throw here leaves
                ' the Using block, which disposes the connection before the Catch wraps the error.
                For Each aspParam In aspParams
                    If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    astrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & _
                        "] = " & aspParam.ParameterName)
                Next
                If astrWhere.Count > 0 Then
                    strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
                End If

                Using cmDelete As New SqlCommand(strSQL, cnSQLConnection)
                    cmDelete.CommandTimeout = 30
                    cmDelete.Parameters.AddRange(aspParams)
                    ' The count of affected rows that ExecuteNonQuery returns is discarded, so
                    ' callers cannot tell whether any row matched.
                    cmDelete.ExecuteNonQuery()
                End Using
                cnSQLConnection.Close()
            End Using
        Catch excpThrown As System.Threading.ThreadAbortException
            Throw

        Catch excpThrown As Exception
            Throw New ApplicationException( _
                "clsDbMSAMasterTestFile.Delete: Error deleting data from table """ & _
                "MSAMasterTestFile" & """: " & _
                    excpThrown.Message, excpThrown)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the caller's connection, which must already be open because ExecuteNonQuery does not
    ''' open it. The command has no transaction set, and SqlClient will not run it while the
    ''' connection has a pending local transaction. In that case, use the overload that takes
    ''' stTransaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [MSAMasterTestFile]"

            Using cmDelete As New SqlCommand(strSQL, scConnection)
                cmDelete.CommandTimeout = 30
                cmDelete.ExecuteNonQuery()
            End Using
        Catch excpThrown As System.Threading.ThreadAbortException
            Throw

        Catch excpThrown As Exception
            Throw New ApplicationException( _
                "clsDbMSAMasterTestFile.Delete: Error deleting data from table """ & _
                "MSAMasterTestFile" & """: " & _
                    excpThrown.Message, excpThrown)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the caller's open connection with the same '=' WHERE rules as the parameter-only
    ''' overload; an empty parameter list deletes every row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "DELETE FROM [MSAMasterTestFile]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                astrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & _
                    "] = " & aspParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cmDelete As New SqlCommand(strSQL, scConnection)
                cmDelete.CommandTimeout = 30
                cmDelete.Parameters.AddRange(aspParams)
                cmDelete.ExecuteNonQuery()
            End Using
        Catch excpThrown As System.Threading.ThreadAbortException
            Throw

        Catch excpThrown As Exception
            Throw New ApplicationException( _
                "clsDbMSAMasterTestFile.Delete: Error deleting data from table """ & _
                "MSAMasterTestFile" & """: " & _
                    excpThrown.Message, excpThrown)
        End Try
    End Sub


    ''' <summary>
    ''' Deletes every row inside the caller's transaction, so the delete is undone if that
    ''' transaction is rolled back.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [MSAMasterTestFile]"

            Using cmDelete As New SqlCommand(strSQL, scConnection, stTransaction)
                cmDelete.CommandTimeout = 30
                cmDelete.ExecuteNonQuery()
            End Using
        Catch excpThrown As System.Threading.ThreadAbortException
            Throw

        Catch excpThrown As Exception
            Throw New ApplicationException( _
                "clsDbMSAMasterTestFile.Delete: Error deleting data from table """ & _
                "MSAMasterTestFile" & """: " & _
                    excpThrown.Message, excpThrown)
        End Try
    End Sub

    ''' <summary>
    ''' Filtered delete inside the caller's transaction; the connection, transaction and '=' WHERE
    ''' rules are the same as in the overloads above.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "DELETE FROM [MSAMasterTestFile]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                astrWhere.Add("[" & aspParam.ParameterName.Trim("@"c) & _
                    "] = " & aspParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cmDelete As New SqlCommand(strSQL, scConnection, stTransaction)
                cmDelete.CommandTimeout = 30
                cmDelete.Parameters.AddRange(aspParams)
                cmDelete.ExecuteNonQuery()
            End Using
        Catch excpThrown As System.Threading.ThreadAbortException
            Throw

        Catch excpThrown As Exception
            Throw New ApplicationException( _
                "clsDbMSAMasterTestFile.Delete: Error deleting data from table """ & _
                "MSAMasterTestFile" & """: " & _
                    excpThrown.Message, excpThrown)
        End Try
    End Sub


#End Region


#Region " LookupDataRowFromTable: Find a row in this table; no round-trip to database server. "

	''' <summary>
	''' Builds a DataTable filter expression, not SQL, and returns the first matching row of
	''' dtTable, or Nothing when no row matches. Values are written into the expression as literals
	''' because DataTable.Select takes no parameters. With no parameters the filter is empty, Select
	''' returns every row, and the table's first row comes back.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable( _
	   ByVal dtTable As clsDtMSAMasterTestFile, _
	   ParamArray aspParams() As SqlParameter) As clsDrMSAMasterTestFile

		Dim aspParam As SqlParameter
		Dim strSQLWhere As New List(Of String)

		Try
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' String is tested first, so a string that looks like a number, such as '12', is
				' still quoted. Single quotes are doubled: O'Brien becomes Grader = 'O''Brien'.
				' This is an exact match, so a LikeParam value such as '%A[%]1%' is compared as
				' that literal text.
				If TypeOf aspParam.Value Is String Then
					strSQLWhere.Add(aspParam.ParameterName.Substring(1) & _
					 " = '" & CStr(aspParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf aspParam.Value Is Boolean Then
					' CStr of a Boolean gives True or False, which the expression parser reads as
					' Boolean literals. Dates are written month first between # marks with seven
					' fraction digits. Numbers use the invariant format, so 12.5 stays '12.5' even
					' under a culture with a decimal comma.
					strSQLWhere.Add(aspParam.ParameterName.Substring(1) & _
					  " = " & CStr(CBool(aspParam.Value)))
				ElseIf TypeOf aspParam.Value Is Date Then
					' Use InvariantCulture when filtering DataTables.
					strSQLWhere.Add(String.Format( _
					 System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
					 aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
				ElseIf IsNumeric(aspParam.Value) Then
					' Use InvariantCulture when filtering DataTables.
					strSQLWhere.Add(String.Format( _
					 System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
					 aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
				ElseIf TypeOf aspParam.Value Is Guid Then
					' A Guid is written as its ToString text inside single quotes.
					strSQLWhere.Add(aspParam.ParameterName.Substring(1) & _
					 " = '" & aspParam.Value.ToString & "'")
				Else
					' Any other type throws, DBNull included: a Param* factory called with Nothing
					' stores DBNull, which fits none of the branches above, so a null lookup fails
					' here.
					Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
				End If
			Next
			' Conditions are joined with AND, and the column names are not bracketed. Example:
			' @Plant = 3.0 and @Grader = "AB" give 'Plant = 3 AND Grader = 'AB''.
			Dim adrResults() As clsDrMSAMasterTestFile = dtTable.Select(String.Join(" AND ", strSQLWhere.ToArray))
			' When nothing matches, callers get Nothing rather than an exception and must test for
			' it.
			If adrResults Is Nothing OrElse adrResults.Length = 0 Then Return Nothing

			' When several rows match, only the first in Select's result order is returned.
			Return adrResults(0)
		Catch excpThrown As System.Threading.ThreadAbortException
			Throw

		Catch excpThrown As Exception
			Throw New ApplicationException( _
			  "clsDbMSAMasterTestFile.LookupDataRowFromTable: Error filtering data in table """ & _
			  "MSAMasterTestFile" & """: " & _
			  excpThrown.Message, excpThrown)
		End Try
	End Function

	' Duplicate version of LookupDataRowFromTable, but returns the datatable 
	' containing the datarows found - useful for datatable changes
	Friend Shared Function LookupDataTableFromTable( _
		ByVal dtTable As clsDtMSAMasterTestFile, _
		ParamArray aspParams() As SqlParameter) As clsDtMSAMasterTestFile

		Dim aspParam As SqlParameter
		Dim strSQLWhere As New List(Of String)
		Dim adrResults() As clsDrMSAMasterTestFile
		Dim drResults As clsDrMSAMasterTestFile
		Dim dtResults As clsDtMSAMasterTestFile

		Try
			' A new table is made on each call. ImportRow copies each row's values and RowState,
			' so edits to the returned rows leave dtTable unchanged.
			dtResults = New clsDtMSAMasterTestFile
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					strSQLWhere.Add(aspParam.ParameterName.Substring(1) & _
					 " = '" & CStr(aspParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf aspParam.Value Is Boolean Then
					strSQLWhere.Add(aspParam.ParameterName.Substring(1) & _
					  " = " & CStr(CBool(aspParam.Value)))
				ElseIf TypeOf aspParam.Value Is Date Then
					' Use InvariantCulture when filtering DataTables.
					strSQLWhere.Add(String.Format( _
					 System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
					 aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
				ElseIf IsNumeric(aspParam.Value) Then
					' Use InvariantCulture when filtering DataTables.
					strSQLWhere.Add(String.Format( _
					 System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
					 aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
				ElseIf TypeOf aspParam.Value Is Guid Then
					strSQLWhere.Add(aspParam.ParameterName.Substring(1) & _
					 " = '" & aspParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
				End If
			Next
			' The filter is built exactly as in LookupDataRowFromTable; an empty parameter list
			' gives an empty filter, so every row of dtTable is copied.
			adrResults = dtTable.Select(String.Join(" AND ", strSQLWhere.ToArray))
			If Not adrResults Is Nothing Then
				For Each drResults In adrResults
					dtResults.ImportRow(drResults)
				Next
			End If

		Catch excpThrown As System.Threading.ThreadAbortException
			Throw

		Catch excpThrown As Exception
			Throw New ApplicationException( _
			  "clsDbMSAMasterTestFile.LookupDataTableFromTable: Error filtering data in table """ & _
			  "MSAMasterTestFile" & """: " & _
			  excpThrown.Message, excpThrown)
		End Try

		' This is reached only on success. When nothing matches, the result is an empty table,
		' never Nothing.
		Return dtResults
	End Function

#End Region

#Region " Parameters: Return a parameter to filter by field EQSREF in MSAMasterTestFile. "

	''' <summary>
	''' Each Param* factory names its parameter '@' plus the column, and the methods above read the
	''' column back from that name, so changing the name changes which column is filtered. A Nothing
	''' argument becomes DBNull. Otherwise the Nullable is boxed as a plain Double, so FillLike
	''' compares it with '=' and the lookups take the numeric branch.
	''' </summary>
	Friend Shared Function ParamEQSREF( _
		ByVal dblEQSREF As System.Nullable(Of Double)) As SqlParameter

		Dim aspParam As New SqlParameter
		aspParam.ParameterName = "@EQSREF"
		aspParam.SqlDbType = SqlDbType.Float
		If dblEQSREF Is Nothing Then
			aspParam.Value = System.DBNull.Value
		Else
			aspParam.Value = dblEQSREF
		End If
		Return aspParam
	End Function

#End Region

#Region " Parameters: Return a parameter to filter by field Plant in MSAMasterTestFile. "

	Friend Shared Function ParamPlant( _
		ByVal dblPlant As System.Nullable(Of Double)) As SqlParameter

		Dim aspParam As New SqlParameter
		aspParam.ParameterName = "@Plant"
		aspParam.SqlDbType = SqlDbType.Float
		If dblPlant Is Nothing Then
			aspParam.Value = System.DBNull.Value
		Else
			aspParam.Value = dblPlant
		End If
		Return aspParam
	End Function

#End Region

#Region " Parameters: Return a parameter to filter by field Killdate in MSAMasterTestFile. "

	''' <summary>
	''' Killdate is passed as a Double, not a Date, so the lookups write it as a number and never as
	''' a # date literal.
	''' </summary>
	Friend Shared Function ParamKilldate( _
		ByVal dblKilldate As System.Nullable(Of Double)) As SqlParameter

		Dim aspParam As New SqlParameter
		aspParam.ParameterName = "@Killdate"
		aspParam.SqlDbType = SqlDbType.Float
		If dblKilldate Is Nothing Then
			aspParam.Value = System.DBNull.Value
		Else
			aspParam.Value = dblKilldate
		End If
		Return aspParam
	End Function

#End Region

#Region " Parameters: Return a parameter to filter by field BodyNo in MSAMasterTestFile. "

	Friend Shared Function ParamBodyNo( _
		ByVal dblBodyNo As System.Nullable(Of Double)) As SqlParameter

		Dim aspParam As New SqlParameter
		aspParam.ParameterName = "@BodyNo"
		aspParam.SqlDbType = SqlDbType.Float
		If dblBodyNo Is Nothing Then
			aspParam.Value = System.DBNull.Value
		Else
			aspParam.Value = dblBodyNo
		End If
		Return aspParam
	End Function

#End Region

#Region " Parameters: Return a parameter to filter by field Producer in MSAMasterTestFile. "

	Friend Shared Function ParamProducer( _
		ByVal dblProducer As System.Nullable(Of Double)) As SqlParameter

		Dim aspParam As New SqlParameter
		aspParam.ParameterName = "@Producer"
		aspParam.SqlDbType = SqlDbType.Float
		If dblProducer Is Nothing Then
			aspParam.Value = System.DBNull.Value
		Else
			aspParam.Value = dblProducer
		End If
		Return aspParam
	End Function

#End Region

#Region " Parameters: Return a parameter to filter by field StratCode in MSAMasterTestFile. "

	Friend Shared Function ParamStratCode( _
		ByVal dblStratCode As System.Nullable(Of Double)) As SqlParameter

		Dim aspParam As New SqlParameter
		aspParam.ParameterName = "@StratCode"
		aspParam.SqlDbType = SqlDbType.Float
		If dblStratCode Is Nothing Then
			aspParam.Value = System.DBNull.Value
		Else
			aspParam.Value = dblStratCode
		End If
		Return aspParam
	End Function

#End Region

#Region " Parameters: Return a parameter to filter by field BoningGroup in MSAMasterTestFile. "

	''' <summary>
	''' A non-null string makes FillLike use LIKE with the text as given, so 'AB' matches only 'AB'
	''' while 'A%' matches values starting with A. Delete and the lookups use exact equality. No
	''' Size is set, so SqlClient infers it from the value.
	''' </summary>
	Friend Shared Function ParamBoningGroup( _
		ByVal strBoningGroup As System.String) As SqlParameter

		Dim aspParam As New SqlParameter
		aspParam.ParameterName = "@BoningGroup"
		aspParam.SqlDbType = SqlDbType.NVarChar
		If strBoningGroup Is Nothing Then
			aspParam.Value = System.DBNull.Value
		Else
			aspParam.Value = strBoningGroup
		End If
		Return aspParam
	End Function

	Friend Shared Function LikeParamBoningGroup( _
	ByVal strBoningGroup As String) As SqlParameter

		' The escaped text is wrapped in '%' on both sides, so FillLike finds it anywhere in the
		' column. Because the name is '@BoningGroup' as in ParamBoningGroup, passing both in one
		' call would declare that variable twice.
		Dim aspParam As New SqlParameter
		aspParam.ParameterName = "@BoningGroup"
		aspParam.SqlDbType = SqlDbType.NVarChar
		' A literal '%' is escaped as '[%]', so 'A%1' becomes '%A[%]1%'. '_' and '[' are
		' bracketed the same way. Nothing throws here because Replace is called on
		' it.
		aspParam.Value = "%" & EscapeLikeWildcards(strBoningGroup) & "%"
		Return aspParam
	End Function

#End Region

#Region " Parameters: Return a parameter to filter by field DaysAge in MSAMasterTestFile. "

	Friend Shared Function ParamDaysAge( _
		ByVal dblDaysAge As System.Nullable(Of Double)) As SqlParameter

		Dim aspParam As New SqlParameter
		aspParam.ParameterName = "@DaysAge"
		aspParam.SqlDbType = SqlDbType.Float
		If dblDaysAge Is Nothing Then
			aspParam.Value = System.DBNull.Value
		Else
			aspParam.Value = dblDaysAge
		End If
		Return aspParam
	End Function

#End Region

#Region " Parameters: Return a parameter to filter by field Grader in MSAMasterTestFile. "

	''' <summary>
	''' Follows the same rules as ParamBoningGroup. For a substring search through FillLike, the
	''' caller puts the % signs in the value, as in '%AB%'.
	''' </summary>
	Friend Shared Function ParamGrader( _
		ByVal strGrader As System.String) As SqlParameter

		Dim aspParam As New SqlParameter
		aspParam.ParameterName = "@Grader"
		aspParam.SqlDbType = SqlDbType.NVarChar
		If strGrader Is Nothing Then
			aspParam.Value = System.DBNull.Value
		Else
			aspParam.Value = strGrader
		End If
		Return aspParam
	End Function

#End Region

End Class
