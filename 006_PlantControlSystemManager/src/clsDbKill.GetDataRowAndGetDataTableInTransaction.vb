' Reads rows of the SQL Server table [Kill] into the typed table clsDtKill or its row type
' clsDrKill, always on a connection and transaction that the caller supplies. Every method builds
' the same SELECT column list and may then add a WHERE clause: either a fixed match on
' fldKillNumber, or conditions derived from the names of caller-supplied SqlParameters, with LIKE
' for string values in the Like variants. The Sort variants then append an ORDER BY taken from
' OrderByTerm, and a SqlDataAdapter fills a new clsDtKill. The row methods return the first filled
' row or Nothing, while the table methods hand the whole table to the caller. Every method
' rethrows ThreadAbortException untouched and wraps any other failure in an ApplicationException
' that keeps the original as InnerException.
Imports PlantControlSystemManager.clsDbKill.clsDtKill
Imports PlantControlSystemManager.clsDbKill.clsDrKill

Partial Friend NotInheritable Class clsDbKill

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                        As clsDrKill

        ' Preset so that a query which succeeds but matches no row yields Nothing; failures leave
        ' through the Catch blocks as exceptions instead.
        GetDataRowLike = Nothing
        Try
            Dim strSql As String
            ' The same column list is repeated verbatim in every method of this file, so a column
            ' added to or dropped from [Kill] has to be changed in each copy to keep the results
            ' of all methods alike.
            strSql = _
                "SELECT " & _
                    "[fldKillNumber], " & _
                    "[fldKillNLISNo], " & _
                    "[fldKillDate], " & _
                    "[fldKillWeight], " & _
                    "[fldKillFatScore], " & _
                    "[fldOperatorCode], " & _
                    "[fldKillNLISExported], " & _
                    "[fldRFID], " & _
                    "[fldGradeCode], " & _
                    "[fldBruiseRight], " & _
                    "[fldBruiseLeft], " & _
                    "[fldBodyNo], " & _
                    "[fldMSAOSS], " & _
                    "[fldMSAFatDist], " & _
                    "[fldMSAHumpHeight], " & _
                    "[fldMSADNABarcode], " & _
                    "[fldMSAMeatColour], " & _
                    "[fldMSAPHU], " & _
                    "[fldMSAAUSMB], " & _
                    "[fldMSAMB], " & _
                    "[fldKillTrim], " & _
                    "[fldKillDentition], " & _
                    "[fldKillNote], " & _
                    "[fldPriceAdjust], " & _
                    "[fldMuscleScore], " & _
                    "[fldLotID], " & _
                    "[fldKillRightSideWeight], " & _
                    "[fldKillLeftSideWeight], " & _
                    "[fldMSABoningGroup], " & _
                    "[fldEarTag], " & _
                    "[fldKillNLISUploadNo], " & _
                    "[fldKillLeftCondemedReason], " & _
                    "[fldKillLeftCondemed], " & _
                    "[fldKillRightCondemedReason], " & _
                    "[fldKillRightCondemed], " & _
                    "[fldKillTailtag], " & _
                    "[fldKillTareWeight], " & _
                    "[fldKillDataModified], " & _
                    "[fldMSAGradeCode], " & _
                    "[fldMSARib], " & _
                    "[fldMSARibFat], " & _
                    "[fldMSAEMA], " & _
                    "[fldMSAFatColour], " & _
                    "[fldMSALoinTemp], " & _
                    "[fldMSAGrader], " & _
                    "[fldKillSex], " & _
                    "[fldMSAChainNo], " & _
                    "[fldMSAHidePullerDamage], " & _
                    "[fldMSAFailMisc], " & _
                    "[fldMSAButtShape], " & _
                    "[fldMSAWeightClass], " & _
                    "[fldMSAIndex], " & _
                    "[fldMSAFatClass], " & _
                    "[fldKillDamageNote], " & _
                    "[fldKillDestinationID], " & _
                    "[fldKillLiveWgt], " & _
                    "[KillRFIDRight], " & _
                    "[KillRFIDLeft], " & _
                    "[fldKillStampHalal], " & _
                    "[fldKillStampAA], " & _
                    "[fldKillGroupCode] " & _
                    "FROM [Kill]"

            ' Check parameter format and add the corresponding LIKE condition
            ' to the WHERE clause, or if the parameter value is not a string, then add
            ' an equality condition. All conditions are then joined with ANDs.
            Dim listWhere As New List(Of String)
            ' Each SqlParameter becomes exactly one condition, in the order the caller passed
            ' them.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The condition text uses the parameter name itself as the SQL variable, so a name
                ' without the leading '@' is rejected before any SQL is sent. Because this throw
                ' sits inside the Try, the caller receives it wrapped by the general handler at
                ' the end.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' Trim("@") strips '@' characters from both ends of the name to get the
                    ' column. For example, "@fldEarTag" with the value "AU%" becomes "[fldEarTag]
                    ' LIKE @fldEarTag" and matches tags beginning with AU.
                    listWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    ' A value that is not a string, such as a Long or a Date, gets an exact
                    ' comparison: "@fldLotID" = 7 gives "[fldLotID] = @fldLotID". The test looks
                    ' at the runtime type of Value, so a parameter whose Value is Nothing or
                    ' DBNull also lands here.
                    listWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so a row must satisfy all of them. Two parameters
            ' give "... FROM [Kill] WHERE [fldEarTag] LIKE @fldEarTag AND [fldLotID] = @fldLotID".
            ' With no parameters the statement stays unfiltered.
            If listWhere.Count > 0 Then strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")

            ' The command is bound to the caller's connection and transaction, so the read sees
            ' changes made earlier in that transaction. SqlClient requires stTransaction to be the
            ' transaction currently open on scConnection, or Nothing when none is; otherwise
            ' executing throws InvalidOperationException, which the handler wraps.
            Using scmCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' 30 seconds command timeout
                scmCmd.CommandTimeout = 30
                ' The same parameter objects that produced the WHERE text also supply the values,
                ' so the names in the SQL and in the collection always line up. A SqlParameter can
                ' belong to only one command's collection at a time, so each call needs parameter
                ' objects that are not already attached to another command.
                scmCmd.Parameters.AddRange(aspParams)

                ' The adapter only runs the select command. Fill opens a closed connection and
                ' closes it again afterwards, but leaves an already open one open, which is always
                ' the case when a transaction is passed.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    ' The table serves only as storage for this read: it is disposed when the
                    ' block ends, and only its first row is handed back.
                    Using dtTable As New clsDtKill
                        ' Fill loads every matching row, not just the first, so a broad LIKE
                        ' pattern still transfers all matches even though only one row is
                        ' returned.
                        sdaAdapter.Fill(dtTable)

                        ' Rows(0) is narrowed to clsDrKill for the result; with zero rows, the
                        ' Nothing preset at the start stands. Which row comes first is not fixed,
                        ' because the statement has no ORDER BY.
                        If dtTable.Rows.Count > 0 Then GetDataRowLike = dtTable.Rows(0)

                    End Using
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            ' Rethrown bare so that an aborting thread keeps its own exception type instead of
            ' being wrapped by the general handler as a data error.
            Throw
        Catch ex As Exception
            ' Any other failure, whether the missing-'@' check, a command timeout or a SQL error,
            ' is wrapped with the table name in the message. The original is kept as
            ' InnerException.
            Throw New ApplicationException("clsDbKill.GetDataRow: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads a [Kill] row by its fldKillNumber through a fixed, parameterised WHERE clause. It
    ''' returns Nothing when no row has that number, and the first row the server sends if several
    ''' do.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction, _
                                        ByVal lngfldKillNumber As Long) As clsDrKill

        ' Nothing is the answer for an absent key, so callers test the result instead of catching
        ' an exception.
        GetDataRow = Nothing
        Try
            Dim strSql As String
            ' Unlike the parameter-driven methods, the filter is fixed in the text here, and only
            ' the value bound to @fldKillNumber changes between calls.
            strSql = _
                "SELECT " & _
                    "[fldKillNumber], " & _
                    "[fldKillNLISNo], " & _
                    "[fldKillDate], " & _
                    "[fldKillWeight], " & _
                    "[fldKillFatScore], " & _
                    "[fldOperatorCode], " & _
                    "[fldKillNLISExported], " & _
                    "[fldRFID], " & _
                    "[fldGradeCode], " & _
                    "[fldBruiseRight], " & _
                    "[fldBruiseLeft], " & _
                    "[fldBodyNo], " & _
                    "[fldMSAOSS], " & _
                    "[fldMSAFatDist], " & _
                    "[fldMSAHumpHeight], " & _
                    "[fldMSADNABarcode], " & _
                    "[fldMSAMeatColour], " & _
                    "[fldMSAPHU], " & _
                    "[fldMSAAUSMB], " & _
                    "[fldMSAMB], " & _
                    "[fldKillTrim], " & _
                    "[fldKillDentition], " & _
                    "[fldKillNote], " & _
                    "[fldPriceAdjust], " & _
                    "[fldMuscleScore], " & _
                    "[fldLotID], " & _
                    "[fldKillRightSideWeight], " & _
                    "[fldKillLeftSideWeight], " & _
                    "[fldMSABoningGroup], " & _
                    "[fldEarTag], " & _
                    "[fldKillNLISUploadNo], " & _
                    "[fldKillLeftCondemedReason], " & _
                    "[fldKillLeftCondemed], " & _
                    "[fldKillRightCondemedReason], " & _
                    "[fldKillRightCondemed], " & _
                    "[fldKillTailtag], " & _
                    "[fldKillTareWeight], " & _
                    "[fldKillDataModified], " & _
                    "[fldMSAGradeCode], " & _
                    "[fldMSARib], " & _
                    "[fldMSARibFat], " & _
                    "[fldMSAEMA], " & _
                    "[fldMSAFatColour], " & _
                    "[fldMSALoinTemp], " & _
                    "[fldMSAGrader], " & _
                    "[fldKillSex], " & _
                    "[fldMSAChainNo], " & _
                    "[fldMSAHidePullerDamage], " & _
                    "[fldMSAFailMisc], " & _
                    "[fldMSAButtShape], " & _
                    "[fldMSAWeightClass], " & _
                    "[fldMSAIndex], " & _
                    "[fldMSAFatClass], " & _
                    "[fldKillDamageNote], " & _
                    "[fldKillDestinationID], " & _
                    "[fldKillLiveWgt], " & _
                    "[KillRFIDRight], " & _
                    "[KillRFIDLeft], " & _
                    "[fldKillStampHalal], " & _
                    "[fldKillStampAA], " & _
                    "[fldKillGroupCode] " & _
                    "FROM [Kill] " & _
                    "WHERE " & _
                        "[fldKillNumber] = @fldKillNumber"

            ' Runs inside the caller's transaction, so a row inserted earlier in that same
            ' transaction but not yet committed is found. The transaction must belong to
            ' scConnection, or be Nothing when none is open.
            Using scmCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' 30 seconds command timeout
                scmCmd.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument as bigint. A kill number
                ' such as 1045 travels as a typed value and is never pasted into the SQL text.
                scmCmd.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    Using dtTable As New clsDtKill
                        ' The scratch table is disposed when its Using block ends; only the first
                        ' filled row leaves the method.
                        sdaAdapter.Fill(dtTable)

                        ' Rows(0) is narrowed to clsDrKill; an empty result keeps the Nothing
                        ' preset at the start of the function.
                        If dtTable.Rows.Count > 0 Then GetDataRow = dtTable.Rows(0)

                    End Using
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Timeouts, connection problems and SQL errors all surface as one ApplicationException
            ' carrying the table name, with the original kept as InnerException.
            Throw New ApplicationException("clsDbKill.GetDataRow: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads every row of [Kill] with no filter and no ORDER BY. Row order is whatever the server
    ''' returns, and the whole table is held in memory at once. A call with only a connection and a
    ''' transaction binds to this overload, not to the ParamArray overload with an empty array.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction) _
                                        As clsDtKill

        Try
            Dim strSql As String
            ' Same column list as the other methods; the query ends at FROM, so nothing limits the
            ' number of rows read.
            strSql = _
                "SELECT " & _
                    "[fldKillNumber], " & _
                    "[fldKillNLISNo], " & _
                    "[fldKillDate], " & _
                    "[fldKillWeight], " & _
                    "[fldKillFatScore], " & _
                    "[fldOperatorCode], " & _
                    "[fldKillNLISExported], " & _
                    "[fldRFID], " & _
                    "[fldGradeCode], " & _
                    "[fldBruiseRight], " & _
                    "[fldBruiseLeft], " & _
                    "[fldBodyNo], " & _
                    "[fldMSAOSS], " & _
                    "[fldMSAFatDist], " & _
                    "[fldMSAHumpHeight], " & _
                    "[fldMSADNABarcode], " & _
                    "[fldMSAMeatColour], " & _
                    "[fldMSAPHU], " & _
                    "[fldMSAAUSMB], " & _
                    "[fldMSAMB], " & _
                    "[fldKillTrim], " & _
                    "[fldKillDentition], " & _
                    "[fldKillNote], " & _
                    "[fldPriceAdjust], " & _
                    "[fldMuscleScore], " & _
                    "[fldLotID], " & _
                    "[fldKillRightSideWeight], " & _
                    "[fldKillLeftSideWeight], " & _
                    "[fldMSABoningGroup], " & _
                    "[fldEarTag], " & _
                    "[fldKillNLISUploadNo], " & _
                    "[fldKillLeftCondemedReason], " & _
                    "[fldKillLeftCondemed], " & _
                    "[fldKillRightCondemedReason], " & _
                    "[fldKillRightCondemed], " & _
                    "[fldKillTailtag], " & _
                    "[fldKillTareWeight], " & _
                    "[fldKillDataModified], " & _
                    "[fldMSAGradeCode], " & _
                    "[fldMSARib], " & _
                    "[fldMSARibFat], " & _
                    "[fldMSAEMA], " & _
                    "[fldMSAFatColour], " & _
                    "[fldMSALoinTemp], " & _
                    "[fldMSAGrader], " & _
                    "[fldKillSex], " & _
                    "[fldMSAChainNo], " & _
                    "[fldMSAHidePullerDamage], " & _
                    "[fldMSAFailMisc], " & _
                    "[fldMSAButtShape], " & _
                    "[fldMSAWeightClass], " & _
                    "[fldMSAIndex], " & _
                    "[fldMSAFatClass], " & _
                    "[fldKillDamageNote], " & _
                    "[fldKillDestinationID], " & _
                    "[fldKillLiveWgt], " & _
                    "[KillRFIDRight], " & _
                    "[KillRFIDLeft], " & _
                    "[fldKillStampHalal], " & _
                    "[fldKillStampAA], " & _
                    "[fldKillGroupCode] " & _
                    "FROM [Kill]"

            ' The 30-second limit covers the whole read. A table that takes longer fails with a
            ' SqlException, which the handler wraps.
            Using scmCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' 30 seconds command timeout
                scmCmd.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    ' The new table is assigned to the function result before Fill, so Fill writes
                    ' straight into the object that is returned. It is not disposed here because
                    ' the caller takes ownership of it.
                    GetDataTable = New clsDtKill
                    ' If Fill fails part way, the exception is wrapped and the partly filled table
                    ' is never returned.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps every failure except a thread abort, keeping the original exception as
            ' InnerException.
            Throw New ApplicationException("clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of [Kill], sorted by strOrderBy. That text goes into the SQL unchanged, so
    ''' it must be a full ORDER BY list in SQL Server syntax, such as "[fldKillDate] DESC,
    ''' [fldKillNumber]". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlClient.SqlTransaction) _
                                            As clsDtKill

        ' Same read as the unfiltered GetDataTable with an ORDER BY added. Sorting happens on the
        ' server before rows reach the table, so the DataTable keeps that order.
        Try
            Dim strSql As String
            ' The result of OrderByTerm is concatenated into the SQL text after a literal "ORDER
            ' BY " rather than passed as a parameter, so whatever it yields must already be valid
            ' T-SQL in that position.
            strSql = _
                "SELECT " & _
                    "[fldKillNumber], " & _
                    "[fldKillNLISNo], " & _
                    "[fldKillDate], " & _
                    "[fldKillWeight], " & _
                    "[fldKillFatScore], " & _
                    "[fldOperatorCode], " & _
                    "[fldKillNLISExported], " & _
                    "[fldRFID], " & _
                    "[fldGradeCode], " & _
                    "[fldBruiseRight], " & _
                    "[fldBruiseLeft], " & _
                    "[fldBodyNo], " & _
                    "[fldMSAOSS], " & _
                    "[fldMSAFatDist], " & _
                    "[fldMSAHumpHeight], " & _
                    "[fldMSADNABarcode], " & _
                    "[fldMSAMeatColour], " & _
                    "[fldMSAPHU], " & _
                    "[fldMSAAUSMB], " & _
                    "[fldMSAMB], " & _
                    "[fldKillTrim], " & _
                    "[fldKillDentition], " & _
                    "[fldKillNote], " & _
                    "[fldPriceAdjust], " & _
                    "[fldMuscleScore], " & _
                    "[fldLotID], " & _
                    "[fldKillRightSideWeight], " & _
                    "[fldKillLeftSideWeight], " & _
                    "[fldMSABoningGroup], " & _
                    "[fldEarTag], " & _
                    "[fldKillNLISUploadNo], " & _
                    "[fldKillLeftCondemedReason], " & _
                    "[fldKillLeftCondemed], " & _
                    "[fldKillRightCondemedReason], " & _
                    "[fldKillRightCondemed], " & _
                    "[fldKillTailtag], " & _
                    "[fldKillTareWeight], " & _
                    "[fldKillDataModified], " & _
                    "[fldMSAGradeCode], " & _
                    "[fldMSARib], " & _
                    "[fldMSARibFat], " & _
                    "[fldMSAEMA], " & _
                    "[fldMSAFatColour], " & _
                    "[fldMSALoinTemp], " & _
                    "[fldMSAGrader], " & _
                    "[fldKillSex], " & _
                    "[fldMSAChainNo], " & _
                    "[fldMSAHidePullerDamage], " & _
                    "[fldMSAFailMisc], " & _
                    "[fldMSAButtShape], " & _
                    "[fldMSAWeightClass], " & _
                    "[fldMSAIndex], " & _
                    "[fldMSAFatClass], " & _
                    "[fldKillDamageNote], " & _
                    "[fldKillDestinationID], " & _
                    "[fldKillLiveWgt], " & _
                    "[KillRFIDRight], " & _
                    "[KillRFIDLeft], " & _
                    "[fldKillStampHalal], " & _
                    "[fldKillStampAA], " & _
                    "[fldKillGroupCode] " & _
                    "FROM [Kill] " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)

            ' Without a WHERE clause there is nothing to bind; the command runs with an empty
            ' parameter collection.
            Using scmCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' 30 seconds command timeout
                scmCmd.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    ' Assigned before Fill so the rows land directly in the returned table, in
                    ' server order.
                    GetDataTableSort = New clsDtKill
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A malformed sort text shows up here as a wrapped SQL error, with the server's
            ' message kept in InnerException.
            Throw New ApplicationException("clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                        As clsDtKill

        Try
            Dim strSql As String
            strSql = _
                "SELECT " & _
                    "[fldKillNumber], " & _
                    "[fldKillNLISNo], " & _
                    "[fldKillDate], " & _
                    "[fldKillWeight], " & _
                    "[fldKillFatScore], " & _
                    "[fldOperatorCode], " & _
                    "[fldKillNLISExported], " & _
                    "[fldRFID], " & _
                    "[fldGradeCode], " & _
                    "[fldBruiseRight], " & _
                    "[fldBruiseLeft], " & _
                    "[fldBodyNo], " & _
                    "[fldMSAOSS], " & _
                    "[fldMSAFatDist], " & _
                    "[fldMSAHumpHeight], " & _
                    "[fldMSADNABarcode], " & _
                    "[fldMSAMeatColour], " & _
                    "[fldMSAPHU], " & _
                    "[fldMSAAUSMB], " & _
                    "[fldMSAMB], " & _
                    "[fldKillTrim], " & _
                    "[fldKillDentition], " & _
                    "[fldKillNote], " & _
                    "[fldPriceAdjust], " & _
                    "[fldMuscleScore], " & _
                    "[fldLotID], " & _
                    "[fldKillRightSideWeight], " & _
                    "[fldKillLeftSideWeight], " & _
                    "[fldMSABoningGroup], " & _
                    "[fldEarTag], " & _
                    "[fldKillNLISUploadNo], " & _
                    "[fldKillLeftCondemedReason], " & _
                    "[fldKillLeftCondemed], " & _
                    "[fldKillRightCondemedReason], " & _
                    "[fldKillRightCondemed], " & _
                    "[fldKillTailtag], " & _
                    "[fldKillTareWeight], " & _
                    "[fldKillDataModified], " & _
                    "[fldMSAGradeCode], " & _
                    "[fldMSARib], " & _
                    "[fldMSARibFat], " & _
                    "[fldMSAEMA], " & _
                    "[fldMSAFatColour], " & _
                    "[fldMSALoinTemp], " & _
                    "[fldMSAGrader], " & _
                    "[fldKillSex], " & _
                    "[fldMSAChainNo], " & _
                    "[fldMSAHidePullerDamage], " & _
                    "[fldMSAFailMisc], " & _
                    "[fldMSAButtShape], " & _
                    "[fldMSAWeightClass], " & _
                    "[fldMSAIndex], " & _
                    "[fldMSAFatClass], " & _
                    "[fldKillDamageNote], " & _
                    "[fldKillDestinationID], " & _
                    "[fldKillLiveWgt], " & _
                    "[KillRFIDRight], " & _
                    "[KillRFIDLeft], " & _
                    "[fldKillStampHalal], " & _
                    "[fldKillStampAA], " & _
                    "[fldKillGroupCode] " & _
                    "FROM [Kill]"

            ' Check parameter format and add equality condition to the WHERE clause.
            ' All conditions are then joined with ANDs.
            Dim listWhere As New List(Of String)
            ' One equality condition per parameter, kept in argument order.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Rejected before any SQL is built, because the name is used verbatim as the
                    ' SQL variable; the general handler wraps this exception.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The column name comes from the parameter name with its '@' trimmed off, so
                    ' the parameter must be named exactly after an existing [Kill] column, or the
                    ' server reports an invalid column.
                    listWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so all must hold. An empty parameter array leaves
            ' the statement without a WHERE clause and returns every row.
            If listWhere.Count > 0 Then strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")

            Using scmCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' 30 seconds command timeout
                scmCmd.CommandTimeout = 30
                ' Binds the caller's parameter objects to this command. They cannot already sit in
                ' another command's collection.
                scmCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    ' The caller owns the returned table; it is assigned before Fill so the rows
                    ' go straight into it.
                    GetDataTable = New clsDtKill
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Both the '@' check and SQL errors arrive here and are wrapped with the table name.
            Throw New ApplicationException("clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlClient.SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                            As clsDtKill

        Try
            Dim strSql As String
            strSql = _
                "SELECT " & _
                    "[fldKillNumber], " & _
                    "[fldKillNLISNo], " & _
                    "[fldKillDate], " & _
                    "[fldKillWeight], " & _
                    "[fldKillFatScore], " & _
                    "[fldOperatorCode], " & _
                    "[fldKillNLISExported], " & _
                    "[fldRFID], " & _
                    "[fldGradeCode], " & _
                    "[fldBruiseRight], " & _
                    "[fldBruiseLeft], " & _
                    "[fldBodyNo], " & _
                    "[fldMSAOSS], " & _
                    "[fldMSAFatDist], " & _
                    "[fldMSAHumpHeight], " & _
                    "[fldMSADNABarcode], " & _
                    "[fldMSAMeatColour], " & _
                    "[fldMSAPHU], " & _
                    "[fldMSAAUSMB], " & _
                    "[fldMSAMB], " & _
                    "[fldKillTrim], " & _
                    "[fldKillDentition], " & _
                    "[fldKillNote], " & _
                    "[fldPriceAdjust], " & _
                    "[fldMuscleScore], " & _
                    "[fldLotID], " & _
                    "[fldKillRightSideWeight], " & _
                    "[fldKillLeftSideWeight], " & _
                    "[fldMSABoningGroup], " & _
                    "[fldEarTag], " & _
                    "[fldKillNLISUploadNo], " & _
                    "[fldKillLeftCondemedReason], " & _
                    "[fldKillLeftCondemed], " & _
                    "[fldKillRightCondemedReason], " & _
                    "[fldKillRightCondemed], " & _
                    "[fldKillTailtag], " & _
                    "[fldKillTareWeight], " & _
                    "[fldKillDataModified], " & _
                    "[fldMSAGradeCode], " & _
                    "[fldMSARib], " & _
                    "[fldMSARibFat], " & _
                    "[fldMSAEMA], " & _
                    "[fldMSAFatColour], " & _
                    "[fldMSALoinTemp], " & _
                    "[fldMSAGrader], " & _
                    "[fldKillSex], " & _
                    "[fldMSAChainNo], " & _
                    "[fldMSAHidePullerDamage], " & _
                    "[fldMSAFailMisc], " & _
                    "[fldMSAButtShape], " & _
                    "[fldMSAWeightClass], " & _
                    "[fldMSAIndex], " & _
                    "[fldMSAFatClass], " & _
                    "[fldKillDamageNote], " & _
                    "[fldKillDestinationID], " & _
                    "[fldKillLiveWgt], " & _
                    "[KillRFIDRight], " & _
                    "[KillRFIDLeft], " & _
                    "[fldKillStampHalal], " & _
                    "[fldKillStampAA], " & _
                    "[fldKillGroupCode] " & _
                    "FROM [Kill]"

            ' Check parameter format and add equality condition to the WHERE clause.
            ' All conditions are then joined with ANDs.
            Dim listWhere As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Same derivation as the other filtered methods: the parameter name minus '@'
                    ' is the column, compared with '='.
                    listWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            ' Added before the sort clause, because the finished statement must read SELECT, FROM,
            ' WHERE, ORDER BY in that order.
            If listWhere.Count > 0 Then strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")

            ' Appended only after the optional WHERE clause; reversing the two appends would
            ' produce invalid T-SQL. With no parameters this gives "... FROM [Kill] ORDER BY "
            ' plus the OrderByTerm text.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' 30 seconds command timeout
                scmCmd.CommandTimeout = 30
                ' The values behind the WHERE conditions; the ORDER BY text uses no parameters.
                scmCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    GetDataTableSort = New clsDtKill
                    ' Rows arrive already sorted, so the table keeps the server's order.
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Table version of GetDataRowLike: the same LIKE-or-equality filter, but every matching row is
    ''' returned instead of only the first. An empty parameter array returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
                                            ByVal stTransaction As SqlClient.SqlTransaction, _
                                            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                            As clsDtKill

        Try
            Dim strSql As String
            strSql = _
                "SELECT " & _
                    "[fldKillNumber], " & _
                    "[fldKillNLISNo], " & _
                    "[fldKillDate], " & _
                    "[fldKillWeight], " & _
                    "[fldKillFatScore], " & _
                    "[fldOperatorCode], " & _
                    "[fldKillNLISExported], " & _
                    "[fldRFID], " & _
                    "[fldGradeCode], " & _
                    "[fldBruiseRight], " & _
                    "[fldBruiseLeft], " & _
                    "[fldBodyNo], " & _
                    "[fldMSAOSS], " & _
                    "[fldMSAFatDist], " & _
                    "[fldMSAHumpHeight], " & _
                    "[fldMSADNABarcode], " & _
                    "[fldMSAMeatColour], " & _
                    "[fldMSAPHU], " & _
                    "[fldMSAAUSMB], " & _
                    "[fldMSAMB], " & _
                    "[fldKillTrim], " & _
                    "[fldKillDentition], " & _
                    "[fldKillNote], " & _
                    "[fldPriceAdjust], " & _
                    "[fldMuscleScore], " & _
                    "[fldLotID], " & _
                    "[fldKillRightSideWeight], " & _
                    "[fldKillLeftSideWeight], " & _
                    "[fldMSABoningGroup], " & _
                    "[fldEarTag], " & _
                    "[fldKillNLISUploadNo], " & _
                    "[fldKillLeftCondemedReason], " & _
                    "[fldKillLeftCondemed], " & _
                    "[fldKillRightCondemedReason], " & _
                    "[fldKillRightCondemed], " & _
                    "[fldKillTailtag], " & _
                    "[fldKillTareWeight], " & _
                    "[fldKillDataModified], " & _
                    "[fldMSAGradeCode], " & _
                    "[fldMSARib], " & _
                    "[fldMSARibFat], " & _
                    "[fldMSAEMA], " & _
                    "[fldMSAFatColour], " & _
                    "[fldMSALoinTemp], " & _
                    "[fldMSAGrader], " & _
                    "[fldKillSex], " & _
                    "[fldMSAChainNo], " & _
                    "[fldMSAHidePullerDamage], " & _
                    "[fldMSAFailMisc], " & _
                    "[fldMSAButtShape], " & _
                    "[fldMSAWeightClass], " & _
                    "[fldMSAIndex], " & _
                    "[fldMSAFatClass], " & _
                    "[fldKillDamageNote], " & _
                    "[fldKillDestinationID], " & _
                    "[fldKillLiveWgt], " & _
                    "[KillRFIDRight], " & _
                    "[KillRFIDLeft], " & _
                    "[fldKillStampHalal], " & _
                    "[fldKillStampAA], " & _
                    "[fldKillGroupCode] " & _
                    "FROM [Kill]"

            ' Check parameter format and add the corresponding LIKE condition
            ' to the WHERE clause, or if the parameter value is not a string, then add
            ' an equality condition. All conditions are then joined with ANDs.
            Dim listWhere As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' A string value gets LIKE, so "%" matches any text and "12_" matches
                    ' three-character values starting with 12.
                    listWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    ' Dates, numbers and values that are Nothing or DBNull fall through to '=',
                    ' because only a runtime String type selects LIKE.
                    listWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            ' Every condition must hold, so mixing a LIKE pattern with an exact number narrows the
            ' result to rows meeting both.
            If listWhere.Count > 0 Then strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")

            Using scmCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' 30 seconds command timeout
                scmCmd.CommandTimeout = 30
                ' Binds the parameters whose names were just written into the WHERE text.
                scmCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    ' Returned to the caller, who owns and disposes it.
                    GetDataTableLike = New clsDtKill
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Any failure other than a thread abort is rethrown as an ApplicationException with
            ' the original kept as InnerException.
            Throw New ApplicationException("clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                                As clsDtKill

        Try
            Dim strSql As String
            strSql = _
                "SELECT " & _
                    "[fldKillNumber], " & _
                    "[fldKillNLISNo], " & _
                    "[fldKillDate], " & _
                    "[fldKillWeight], " & _
                    "[fldKillFatScore], " & _
                    "[fldOperatorCode], " & _
                    "[fldKillNLISExported], " & _
                    "[fldRFID], " & _
                    "[fldGradeCode], " & _
                    "[fldBruiseRight], " & _
                    "[fldBruiseLeft], " & _
                    "[fldBodyNo], " & _
                    "[fldMSAOSS], " & _
                    "[fldMSAFatDist], " & _
                    "[fldMSAHumpHeight], " & _
                    "[fldMSADNABarcode], " & _
                    "[fldMSAMeatColour], " & _
                    "[fldMSAPHU], " & _
                    "[fldMSAAUSMB], " & _
                    "[fldMSAMB], " & _
                    "[fldKillTrim], " & _
                    "[fldKillDentition], " & _
                    "[fldKillNote], " & _
                    "[fldPriceAdjust], " & _
                    "[fldMuscleScore], " & _
                    "[fldLotID], " & _
                    "[fldKillRightSideWeight], " & _
                    "[fldKillLeftSideWeight], " & _
                    "[fldMSABoningGroup], " & _
                    "[fldEarTag], " & _
                    "[fldKillNLISUploadNo], " & _
                    "[fldKillLeftCondemedReason], " & _
                    "[fldKillLeftCondemed], " & _
                    "[fldKillRightCondemedReason], " & _
                    "[fldKillRightCondemed], " & _
                    "[fldKillTailtag], " & _
                    "[fldKillTareWeight], " & _
                    "[fldKillDataModified], " & _
                    "[fldMSAGradeCode], " & _
                    "[fldMSARib], " & _
                    "[fldMSARibFat], " & _
                    "[fldMSAEMA], " & _
                    "[fldMSAFatColour], " & _
                    "[fldMSALoinTemp], " & _
                    "[fldMSAGrader], " & _
                    "[fldKillSex], " & _
                    "[fldMSAChainNo], " & _
                    "[fldMSAHidePullerDamage], " & _
                    "[fldMSAFailMisc], " & _
                    "[fldMSAButtShape], " & _
                    "[fldMSAWeightClass], " & _
                    "[fldMSAIndex], " & _
                    "[fldMSAFatClass], " & _
                    "[fldKillDamageNote], " & _
                    "[fldKillDestinationID], " & _
                    "[fldKillLiveWgt], " & _
                    "[KillRFIDRight], " & _
                    "[KillRFIDLeft], " & _
                    "[fldKillStampHalal], " & _
                    "[fldKillStampAA], " & _
                    "[fldKillGroupCode] " & _
                    "FROM [Kill]"

            ' Check parameter format and add the corresponding LIKE condition
            ' to the WHERE clause, or if the parameter value is not a string, then add
            ' an equality condition. All conditions are then joined with ANDs.
            Dim listWhere As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' Trimming '@' turns the parameter name into the bracketed column name, and
                    ' the value's runtime String type selects LIKE.
                    listWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, including Nothing and DBNull, get an exact '='
                    ' comparison.
                    listWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            ' Built before the sort so that the WHERE clause precedes ORDER BY in the final
            ' statement.
            If listWhere.Count > 0 Then strSql &= " WHERE " & Join(listWhere.ToArray, " AND ")

            ' The sort text is concatenated rather than bound as a parameter, so it must be valid
            ' T-SQL after "ORDER BY ".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' 30 seconds command timeout
                scmCmd.CommandTimeout = 30
                ' Only the filter values are parameters; nothing in the ORDER BY is bound.
                scmCmd.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    ' Filled in server order and handed to the caller, who then owns it.
                    GetDataTableLikeSort = New clsDtKill
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps the '@' check, SQL errors and timeouts alike, keeping the original as
            ' InnerException.
            Throw New ApplicationException("clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Same key lookup as GetDataRow, but it returns the whole filled table. An absent
    ''' fldKillNumber gives an empty table rather than Nothing, so the caller checks Rows.Count
    ''' instead of testing for Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal stTransaction As SqlClient.SqlTransaction, _
                                        ByVal lngfldKillNumber As Long) As clsDtKill

        Try
            Dim strSql As String
            ' The WHERE clause is fixed text, so only the bound key value differs from call to
            ' call.
            strSql = _
                "SELECT " & _
                    "[fldKillNumber], " & _
                    "[fldKillNLISNo], " & _
                    "[fldKillDate], " & _
                    "[fldKillWeight], " & _
                    "[fldKillFatScore], " & _
                    "[fldOperatorCode], " & _
                    "[fldKillNLISExported], " & _
                    "[fldRFID], " & _
                    "[fldGradeCode], " & _
                    "[fldBruiseRight], " & _
                    "[fldBruiseLeft], " & _
                    "[fldBodyNo], " & _
                    "[fldMSAOSS], " & _
                    "[fldMSAFatDist], " & _
                    "[fldMSAHumpHeight], " & _
                    "[fldMSADNABarcode], " & _
                    "[fldMSAMeatColour], " & _
                    "[fldMSAPHU], " & _
                    "[fldMSAAUSMB], " & _
                    "[fldMSAMB], " & _
                    "[fldKillTrim], " & _
                    "[fldKillDentition], " & _
                    "[fldKillNote], " & _
                    "[fldPriceAdjust], " & _
                    "[fldMuscleScore], " & _
                    "[fldLotID], " & _
                    "[fldKillRightSideWeight], " & _
                    "[fldKillLeftSideWeight], " & _
                    "[fldMSABoningGroup], " & _
                    "[fldEarTag], " & _
                    "[fldKillNLISUploadNo], " & _
                    "[fldKillLeftCondemedReason], " & _
                    "[fldKillLeftCondemed], " & _
                    "[fldKillRightCondemedReason], " & _
                    "[fldKillRightCondemed], " & _
                    "[fldKillTailtag], " & _
                    "[fldKillTareWeight], " & _
                    "[fldKillDataModified], " & _
                    "[fldMSAGradeCode], " & _
                    "[fldMSARib], " & _
                    "[fldMSARibFat], " & _
                    "[fldMSAEMA], " & _
                    "[fldMSAFatColour], " & _
                    "[fldMSALoinTemp], " & _
                    "[fldMSAGrader], " & _
                    "[fldKillSex], " & _
                    "[fldMSAChainNo], " & _
                    "[fldMSAHidePullerDamage], " & _
                    "[fldMSAFailMisc], " & _
                    "[fldMSAButtShape], " & _
                    "[fldMSAWeightClass], " & _
                    "[fldMSAIndex], " & _
                    "[fldMSAFatClass], " & _
                    "[fldKillDamageNote], " & _
                    "[fldKillDestinationID], " & _
                    "[fldKillLiveWgt], " & _
                    "[KillRFIDRight], " & _
                    "[KillRFIDLeft], " & _
                    "[fldKillStampHalal], " & _
                    "[fldKillStampAA], " & _
                    "[fldKillGroupCode] " & _
                    "FROM [Kill] " & _
                    "WHERE " & _
                        "[fldKillNumber] = @fldKillNumber"

            ' Runs within the caller's transaction, so keys inserted earlier in that transaction
            ' are visible.
            Using scmCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' 30 seconds command timeout
                scmCmd.CommandTimeout = 30
                ' The Long is sent as a bigint parameter named exactly as in the WHERE text; a
                ' mismatch in the name would make the server reject the statement.
                scmCmd.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCmd)
                    GetDataTable = New clsDtKill
                    ' Zero or more rows are loaded, and the table is returned even when it is
                    ' empty.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures reach the caller as an ApplicationException with the table name, and the
            ' original stays in InnerException.
            Throw New ApplicationException("clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " & ex.Message, ex)
        End Try
    End Function

End Class
