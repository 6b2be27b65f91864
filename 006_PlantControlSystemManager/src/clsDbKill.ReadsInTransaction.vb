' Reads rows of the Kill table inside a connection and transaction that the caller supplies, and
' returns them as a clsDsKill data set or, for one kill number in sort order, as a clsDtKill.
' Every method builds the same column list, then may add a WHERE clause. That clause comes either
' from a fixed kill-number parameter or from caller SqlParameters whose names double as column
' names. A method may also append ORDER BY text passed through CheckOrderBy, and then fills the
' result with a SqlDataAdapter. The caller owns the connection and transaction, while each method
' creates and disposes only its own command and adapter. Failures come back as
' ApplicationException with the original kept as InnerException, except ThreadAbortException,
' which passes through untouched.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbKill

    ''' <summary>
    ''' Returns the rows for one kill number in the given sort order, filled straight into a
    ''' clsDtKill rather than a data set. An empty strOrderBy leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldKillNumber As Long) As clsDtKill
        Try
            ' The kill number is bound as a parameter, but the sort text is concatenated after
            ' ORDER BY. So the text returned by CheckOrderBy becomes part of the SQL exactly as
            ' returned.
            Dim strSelectQuery As String = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill] WHERE [fldKillNumber] = @fldKillNumber ORDER BY " & CheckOrderBy(strOrderBy)
            ' When the connection has a pending local transaction, SqlCommand requires that
            ' transaction to be set on the command, which is why every method passes stTransaction
            ' through. It may be Nothing when no transaction is open.
            Using scCommand As New SqlCommand(strSelectQuery, scConnection, stTransaction)
                ' Thirty seconds is the same as SqlCommand's default but is set explicitly here. A
                ' timeout surfaces as a SqlException and is wrapped by the general catch below.
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, giving a bigint
                ' parameter that matches the @fldKillNumber placeholder in the query text.
                scCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)
                ' SqlDataAdapter.Fill opens the connection itself if it is closed and closes it
                ' again afterwards. A connection that is already open, as one with an active
                ' transaction must be, is left open.
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' Assigning to the function name sets the return value before Fill runs. If
                    ' Fill throws, the wrapped exception propagates and the caller receives no
                    ' partly filled result.
                    GetDataTableSort = New clsDtKill
                    sdaDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so it is never wrapped. This catch must
            ' stay above the general Exception catch, which would otherwise take it first.
            Throw
        Catch exError As Exception
            ' Wrapping keeps the original exception as InnerException and prefixes its message. As
            ' a result, SqlException failures, timeouts and anything thrown by CheckOrderBy all
            ' reach the caller as one exception type.
            Throw New ApplicationException("clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of Kill, unfiltered and in whatever order the server produces. The rows
    ''' are loaded into the table named "Kill" of a new clsDsKill, and Fill creates that table if
    ''' the set has none by that name.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsKill
        Try
            Dim strSelectQuery As String = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"
            Using scCommand As New SqlCommand(strSelectQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsKill
                    sdaDataAdapter.Fill(GetDataSet, "Kill")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKill.GetDataSet: Error retrieving data from table ""Kill"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Performs the same unfiltered read as the two-argument GetDataSet, with the CheckOrderBy
    ''' result appended after ORDER BY, so the server decides row order before the rows are loaded.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsKill
        Try
            Dim strSelectQuery As String = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSelectQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsKill
                    sdaDataAdapter.Fill(GetDataSetSort, "Kill")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKill.GetDataSet: Error retrieving data from table ""Kill"": " & exError.Message, exError)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsKill
        Try
            Dim colConditions As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSelectQuery As String = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"
            ' With no parameters, aspParams is an empty array, so the loop adds no conditions, no
            ' WHERE clause is written and the query returns the whole table.
            For Each spParam In aspParams
                ' The name must start with @ because the same text serves as the SQL placeholder.
                ' A name such as fldLotID fails here before any SQL is sent, and this
                ' ApplicationException is itself wrapped by the outer catch.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes @ from both ends of the name, so @fldLotID yields the column
                ' fldLotID, which is then placed inside square brackets as an identifier. The
                ' parameter objects themselves are bound later by AddRange.
                colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If colConditions.Count > 0 Then
                ' For parameters @fldLotID and @fldKillSex, the appended text is " WHERE
                ' [fldLotID] = @fldLotID AND [fldKillSex] = @fldKillSex".
                strSelectQuery &= " WHERE " & Join(colConditions.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSelectQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects, whose names already
                ' match the placeholders built above. SqlParameterCollection rejects a parameter
                ' that is already held by another command's collection.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsKill
                    sdaDataAdapter.Fill(GetDataSet, "Kill")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKill.GetDataSet: Error retrieving data from table ""Kill"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Combines the parameter filter of the ParamArray GetDataSet with the server-side sort of
    ''' GetDataSetSort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsKill
        Try
            Dim colConditions As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSelectQuery As String = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"
            ' Uses the same name check and column mapping as the unsorted overload, so each
            ' parameter still adds one AND-joined equality test.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If colConditions.Count > 0 Then
                strSelectQuery &= " WHERE " & Join(colConditions.ToArray, " AND ")
            End If
            ' Appended only after the conditions, because SQL requires ORDER BY to follow WHERE.
            ' With no parameters, the query is just the full SELECT followed by ORDER BY.
            strSelectQuery &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSelectQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsKill
                    sdaDataAdapter.Fill(GetDataSetSort, "Kill")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKill.GetDataSet: Error retrieving data from table ""Kill"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Works like the parameter-filtered GetDataSet, except that a parameter holding a String value
    ''' is compared with LIKE, while all others still use =.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsKill
        Try
            Dim colConditions As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSelectQuery As String = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice rests on the runtime type of Value, not on the parameter's SqlDbType.
                ' A String "AB%" for @fldEarTag gives [fldEarTag] LIKE @fldEarTag, while a Long,
                ' or a Value of Nothing, gives =. No wildcards are added here, so the caller
                ' supplies any % or _ it wants; without them, the pattern must match the whole
                ' value.
                If TypeOf spParam.Value Is String Then
                    colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' Conditions of both kinds are joined with AND, so @fldEarTag = "AB%" and @fldLotID =
            ' 5 produce WHERE [fldEarTag] LIKE @fldEarTag AND [fldLotID] = @fldLotID.
            If colConditions.Count > 0 Then
                strSelectQuery &= " WHERE " & Join(colConditions.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSelectQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetLike = New clsDsKill
                    sdaDataAdapter.Fill(GetDataSetLike, "Kill")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKill.GetDataSet: Error retrieving data from table ""Kill"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Applies the String-aware filter of GetDataSetLike, then the CheckOrderBy sort, in one query.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsKill
        Try
            Dim colConditions As New List(Of String)
            Dim spParam As SqlParameter
            Dim strSelectQuery As String = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Uses the same String test as GetDataSetLike, so the same parameter set produces
                ' the same WHERE clause in both methods.
                If TypeOf spParam.Value Is String Then
                    colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    colConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If colConditions.Count > 0 Then
                strSelectQuery &= " WHERE " & Join(colConditions.ToArray, " AND ")
            End If
            ' As in GetDataSetSort, ORDER BY goes after the WHERE clause so that the statement
            ' stays valid whether or not any conditions were added.
            strSelectQuery &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSelectQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetLikeSort = New clsDsKill
                    sdaDataAdapter.Fill(GetDataSetLikeSort, "Kill")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKill.GetDataSet: Error retrieving data from table ""Kill"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Loads the rows whose fldKillNumber equals the given value into a new clsDsKill. When none
    ''' match, the call still succeeds and the result simply holds no rows.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldKillNumber As Long) As clsDsKill
        Try
            Dim strSelectQuery As String = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill] WHERE [fldKillNumber] = @fldKillNumber"
            Using scCommand As New SqlCommand(strSelectQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsKill
                    sdaDataAdapter.Fill(GetDataSet, "Kill")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKill.GetDataSet: Error retrieving data from table ""Kill"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same kill-number query as the Long overload of GetDataSet and returns the same
    ''' shape, a clsDsKill with its rows in the "Kill" table. Nothing here checks that exactly one
    ''' row came back, so callers must handle zero rows themselves.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldKillNumber As Long) As clsDsKill
        Try
            Dim strSelectQuery As String = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill] WHERE [fldKillNumber] = @fldKillNumber"
            Using scCommand As New SqlCommand(strSelectQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    GetRecord = New clsDsKill
                    sdaDataAdapter.Fill(GetRecord, "Kill")
                End Using
            End Using
        Catch exError As Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Only the message prefix differs from the other methods. The original exception is
            ' still kept as InnerException for the caller to inspect.
            Throw New ApplicationException("clsDbKill.GetRecord: Error retrieving data from table ""Kill"": " & exError.Message, exError)
        End Try
    End Function
End Class
