Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbKill
    'Purpose :  returns a DataSet with all records that look like the example record
	'Inputs :   the database connection to use
	'           array of column names that are not ranges
	'Returns :  a DataSet with all columns of all these records
	'Assumes :  Connection is already open, and a criterion of = is always OK
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsKill
        Dim strSql As String
        Dim strWhere As New List(Of String)
        Dim dsParams As clsDsKill
		
		Try
            strSql = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"

            'build the WHERE clauses
            For Each spParam As SqlParameter In aspParams
                'check the parameter name
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'add the appropriate clause - LIKE if string, otherwise =
                If TypeOf spParam.Value Is String Then
                    ' Trim strips every leading and trailing "@", so "@fldLotID" gives "[fldLotID]
                    ' LIKE @fldLotID". The name without "@" has to be a column of Kill. A string
                    ' value is a LIKE pattern, so the caller supplies any % or _ wildcards: "AB%"
                    ' matches "ABC", while "AB" matches only "AB".
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Any value that is not a String gets "=", including DBNull. Under the default
                    ' ANSI_NULLS setting, "= NULL" matches no row, so this cannot find rows where
                    ' a column is empty.
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' Criteria are joined with AND, so a row must meet all of them. With no parameters
            ' there is no WHERE, and every row of Kill is returned.
            If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection)
                ' 30 seconds. A timeout surfaces from Fill and is wrapped by the catch below.
                scCommand.CommandTimeout = 30
                ' These are the caller's own SqlParameter objects. A SqlParameter can belong to
                ' only one command's collection, so each call needs fresh parameter objects.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'get the data
                    dsParams = New clsDsKill
                    ' Fill leaves an already open connection open; a closed one it opens and
                    ' closes again. The rows go into the "Kill" table of the typed DataSet.
                    sdaAdapter.Fill(dsParams, "Kill")
                End Using
            End Using
            ' When nothing matches, the Kill table is empty; the DataSet itself is never Nothing
            ' on success.
            Return dsParams
		Catch Ex As System.Threading.ThreadAbortException
			' Rethrown as is so a thread abort is not turned into an ApplicationException.
			Throw
		Catch Ex As Exception
			' Everything is rewrapped here, including the missing "@" error thrown above. Callers
			' find the first message both in this text and in the inner exception.
			Throw New ApplicationException("clsDbKill.GetDataSet: Error retrieving data from table ""Kill"": " & Ex.Message, Ex)
		End Try
	End Function
	
	'Purpose :  returns a sorted DataSet with all records that look like the example record
	'Inputs :   the sort order
	'           the database connection to use
	'           array of column names that are not ranges
	'Returns :  a DataSet with all columns of all these records
	'Assumes :  Connection is already open, and a criterion of = is always OK
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsKill
        Dim strSql As String
        Dim strWhere As New List(Of String)
        Dim dsParams As clsDsKill
		
		Try
            strSql = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"

            'build the WHERE clauses
            For Each spParam As SqlParameter In aspParams
                'check the parameter name
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'add the appropriate clause - LIKE if string, otherwise =
                If TypeOf spParam.Value Is String Then
                    ' Same rule as GetDataSetLike: the parameter name minus "@" is the column, and
                    ' a string value is a LIKE pattern that carries its own wildcards.
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
            'only column names, directions and separators are allowed in the sort order
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' ORDER BY has to follow the WHERE clause, so it is appended only after the criteria
            ' are in place. The check above lets through only column names, each with an optional
            ' ASC or DESC, as in "[fldKillDate] DESC, fldKillNumber". An empty or Nothing sort
            ' order throws, and the catch below wraps that error.
            strSql &= " ORDER BY " & strOrderBy
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'get the data
                    dsParams = New clsDsKill
                    sdaAdapter.Fill(dsParams, "Kill")
                End Using
            End Using
            ' When nothing matches, the Kill table is empty but still returned.
            Return dsParams
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbKill.GetDataSet: Error retrieving data from table ""Kill"": " & Ex.Message, Ex)
		End Try
	End Function
	
	'Purpose :  returns a DataSet with all columns of a particular record
	'Inputs :   the database connection to use
	'           the primary key of the table (1 parameter for each primary key column)
	'Returns :  a DataSet
	'Assumes :  Connection is already open
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngfldKillNumber As Int64) As clsDsKill
		Dim strSql As String
        Dim dsParams As clsDsKill
		
		Try
            strSql = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill] WHERE [fldKillNumber] = @fldKillNumber"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers bigint from the Int64 argument.
                scCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'get the data
                    dsParams = New clsDsKill
                    ' Fill puts the rows into the "Kill" table of the typed DataSet and leaves an
                    ' open connection open.
                    sdaAdapter.Fill(dsParams, "Kill")
                End Using
            End Using
			
            ' When no row has this kill number, the DataSet comes back with an empty Kill table,
            ' not Nothing.
            Return dsParams
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			' Rewraps every failure, keeping the first exception as the inner one.
			Throw New ApplicationException("clsDbKill.GetDataSet: Error retrieving data from table ""Kill"": " & Ex.Message, Ex)
		End Try
	End Function
	
	
	'Purpose :  returns a sorted DataSet with all columns of a particular record
	'Inputs :   the sort order
	'           the database connection to use
	'           the primary key of the table (1 parameter for each primary key column)
	'Returns :  a DataSet
	'Assumes :  Connection is already open
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldKillNumber As Int64) As clsDsKill
		Dim strSql As String
        Dim dsParams As clsDsKill
		
		Try
            'only column names, directions and separators are allowed in the sort order
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' The sort order passes the same character check before it is joined to the SQL text.
            ' Only rows for this kill number are sorted.
            strSql = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill] WHERE [fldKillNumber] = @fldKillNumber ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'get the data
                    dsParams = New clsDsKill
                    sdaAdapter.Fill(dsParams, "Kill")
                End Using
            End Using
			
            Return dsParams
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbKill.GetDataSet: Error retrieving data from table ""Kill"": " & Ex.Message, Ex)
		End Try
	End Function
	
	'Purpose :  returns a DataSet with all columns of a particular record
	'Inputs :   the database connection to use
	'           the primary key of the table (1 parameter for each primary key column)
	'Returns :  a DataSet
	'Assumes :  Connection is already open
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngfldKillNumber As Int64) As clsDsKill
		Dim strSql As String
        Dim dsParams As clsDsKill

        Try
            strSql = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill] WHERE [fldKillNumber] = @fldKillNumber"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'get the data
                    dsParams = New clsDsKill
                    sdaAdapter.Fill(dsParams, "Kill")
                End Using
            End Using

            ' When no row has this kill number, the Kill table is empty.
            Return dsParams
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Apart from this message, the method returns the same data as GetDataSet for a kill
            ' number.
            Throw New ApplicationException("clsDbKill.GetRecord: Error retrieving data from table ""Kill"": " & Ex.Message, Ex)
        End Try
    End Function
	
	'Purpose :  returns a DataSet with all columns of selected records
	'Inputs :   the database connection to use
	'           array of column names that are not ranges
	'Returns :  a DataSet with all columns of all these records
	'Assumes :  Connection is already open, and a criterion of = is always OK
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsKill
        Dim strSql As String
        Dim strWhere As New List(Of String)
        Dim dsParams As clsDsKill
		
		Try
            strSql = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"

            'build the WHERE clauses
            For Each spParam As SqlParameter In aspParams
                'check the parameter name
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'add the appropriate equality test
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            ' Every criterion here is an equality test, strings included, so % and _ in a string
            ' value are matched literally. A row must meet all criteria, and with no parameters
            ' the whole table is returned.
            If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'get the data
                    dsParams = New clsDsKill
                    sdaAdapter.Fill(dsParams, "Kill")
                End Using
            End Using
            Return dsParams
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbKill.GetRecord: Error retrieving data from table ""Kill"": " & Ex.Message, Ex)
		End Try
	End Function

    'Purpose :  returns a DataSet with all records that look like the example record
	'Inputs :   the database connection to use
	'           array of column names that are not ranges
	'Returns :  a DataSet with all columns of all these records
	'Assumes :  Connection is already open, and a criterion of = is always OK
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsKill
        Dim strSql As String
        Dim strWhere As New List(Of String)
        Dim dsParams As clsDsKill
		
		Try
            strSql = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"

            'build the WHERE clauses
            For Each spParam As SqlParameter In aspParams
                'check the parameter name
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'add the appropriate clause - LIKE if string, otherwise =
                If TypeOf spParam.Value Is String Then
                    ' Same rule as GetDataSetLike: the parameter name minus "@" is the column, and
                    ' a string value is a LIKE pattern that carries its own wildcards.
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'get the data
                    dsParams = New clsDsKill
                    sdaAdapter.Fill(dsParams, "Kill")
                End Using
            End Using
            Return dsParams
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbKill.GetRecord: Error retrieving data from table ""Kill"": " & Ex.Message, Ex)
		End Try
	End Function
	
	'Purpose :  returns the first record of the table
	'Inputs :   the database connection to use
	'           the transaction to run in
	'Returns :  a DataRow, or Nothing if the table is empty
	'Assumes :  Connection is already open
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrKill
		Dim strSql As String
		Dim drParams As clsDrKill = Nothing
		
		Try
            ' There is no WHERE or ORDER BY, so "first" means whichever row the server sends
            ' first, which SQL does not fix.
            strSql = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"

            ' When the connection has a pending local transaction, SqlClient requires the command
            ' to carry it, or the read throws. Nothing is accepted when there is no transaction.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'get the data
                    Using dtParams As New clsDtKill
                        ' Fill without a table name loads straight into dtParams, whose columns
                        ' follow the typed table.
                        sdaAdapter.Fill(dtParams)
                        ' An empty result leaves drParams as Nothing, which is the documented "not
                        ' found" value.
                        If dtParams.Rows.Count > 0 Then
                            ' With Option Strict Off, this DataRow is converted to clsDrKill at
                            ' run time. The conversion holds only because the typed table creates
                            ' clsDrKill rows; otherwise an InvalidCastException is wrapped below.
                            drParams = dtParams.Rows(0)
                        End If
                    End Using
                End Using
            End Using
			
			' The row still belongs to dtParams, and leaving the Using block does not remove a
			' DataTable's rows. Nothing means the table had no rows.
			Return drParams
		Catch Ex As System.Threading.ThreadAbortException
			Throw
		Catch Ex As Exception
			Throw New ApplicationException("clsDbKill.GetDataRow: Error retrieving data from table ""Kill"": " & Ex.Message, Ex)
		End Try
	End Function

	'Purpose :  returns the first of the selected records
	'Inputs :   the database connection to use
	'           the transaction to run in
	'           array of column names that are not ranges
	'Returns :  a DataRow with all columns, or Nothing if no record matches
	'Assumes :  Connection is already open, and a criterion of = is always OK
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrKill
        Dim strSql As String
        Dim strWhere As New List(Of String)
		Dim drParams As clsDrKill = Nothing
		
		Try
            strSql = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"

            'build the WHERE clauses
            For Each spParam As SqlParameter In aspParams
                'check the parameter name
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                'add the appropriate equality test
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            ' Equality only, joined with AND, as in GetRecord. With no parameters, every row of
            ' Kill is a candidate for the first row.
            If strWhere.Count > 0 Then strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")

            ' The command must carry the connection's pending transaction, as in the other
            ' GetDataRow.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'get the data
                    Using dtParams As New clsDtKill
                        ' Without ORDER BY, which matching row comes first is not fixed.
                        sdaAdapter.Fill(dtParams)
                        If dtParams.Rows.Count > 0 Then
                            ' Converted to clsDrKill at run time, as in the other GetDataRow.
                            drParams = dtParams.Rows(0)
                        End If
                    End Using
                End Using
            End Using
            ' Nothing means no row met all the criteria.
            Return drParams
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbKill.GetDataRow: Error retrieving data from table ""Kill"": " & Ex.Message, Ex)
        End Try
    End Function
End Class
