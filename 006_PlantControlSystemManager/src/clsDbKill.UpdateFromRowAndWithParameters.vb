' Writes changes to rows of the Kill table keyed by fldKillNumber, through two overloads of the
' shared Update method. The first overload sends every listed column from a clsDrKill row in one
' fixed UPDATE statement. The second builds its SET clause from whatever SqlParameter objects the
' caller passes, so only those columns change. Both open their own connection from
' Connection.PcsConnectionString, run a single non-query, and turn any failure other than a thread
' abort into an ApplicationException that keeps the original exception as its inner exception.
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKill

#Region "Public Constants"
#End Region




#Region "Update"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Updates the selected record(s) with values supplied in the drRow parameter.
    ''' </summary>
    ''' <param name="drRow">clsDrKill object containing target values.</param>
    ''' <remarks>Updated values are selected on value in fldKillNumber field.</remarks>
    ''' --------------------------------------------------------------------------------
    Friend Shared Sub Update(ByVal drRow As clsDbKill.clsDrKill)

        ' Everything that can fail sits inside this Try, from building the command to running it,
        ' so the Catch clauses below see every error.
        Try
            ' Every column except the key is overwritten, so the row in drRow must hold the full
            ' intended state of the record, not just the changed fields. The key column appears
            ' only in the WHERE clause, so this statement never changes fldKillNumber itself. Any
            ' column added here also needs a matching parameter below, or the server reports an
            ' undeclared variable.
            Const SQL As String = "UPDATE [Kill] " &
                                  "SET [fldKillNLISNo] = @fldKillNLISNo, " &
                                        "[fldKillDate] = @fldKillDate, " &
                                        "[fldKillWeight] = @fldKillWeight, " &
                                        "[fldKillFatScore] = @fldKillFatScore, " &
                                        "[fldOperatorCode] = @fldOperatorCode, " &
                                        "[fldKillNLISExported] = @fldKillNLISExported, " &
                                        "[fldRFID] = @fldRFID, " &
                                        "[fldGradeCode] = @fldGradeCode, " &
                                        "[fldBruiseRight] = @fldBruiseRight, " &
                                        "[fldBruiseLeft] = @fldBruiseLeft, " &
                                        "[fldBodyNo] = @fldBodyNo, " &
                                        "[fldMSAOSS] = @fldMSAOSS, " &
                                        "[fldMSAFatDist] = @fldMSAFatDist, " &
                                        "[fldMSAHumpHeight] = @fldMSAHumpHeight, " &
                                        "[fldMSADNABarcode] = @fldMSADNABarcode, " &
                                        "[fldMSAMeatColour] = @fldMSAMeatColour, " &
                                        "[fldMSAPHU] = @fldMSAPHU, " &
                                        "[fldMSAAUSMB] = @fldMSAAUSMB, " &
                                        "[fldMSAMB] = @fldMSAMB, " &
                                        "[fldKillTrim] = @fldKillTrim, " &
                                        "[fldKillDentition] = @fldKillDentition, " &
                                        "[fldKillNote] = @fldKillNote, " &
                                        "[fldPriceAdjust] = @fldPriceAdjust, " &
                                        "[fldMuscleScore] = @fldMuscleScore, " &
                                        "[fldLotID] = @fldLotID, " &
                                        "[fldKillRightSideWeight] = @fldKillRightSideWeight, " &
                                        "[fldKillLeftSideWeight] = @fldKillLeftSideWeight, " &
                                        "[fldMSABoningGroup] = @fldMSABoningGroup, " &
                                        "[fldEarTag] = @fldEarTag, " &
                                        "[fldKillNLISUploadNo] = @fldKillNLISUploadNo, " &
                                        "[fldKillLeftCondemedReason] = @fldKillLeftCondemedReason, " &
                                        "[fldKillLeftCondemed] = @fldKillLeftCondemed, " &
                                        "[fldKillRightCondemedReason] = @fldKillRightCondemedReason, " &
                                        "[fldKillRightCondemed] = @fldKillRightCondemed, " &
                                        "[fldKillTailtag] = @fldKillTailtag, " &
                                        "[fldKillTareWeight] = @fldKillTareWeight, " &
                                        "[fldKillDataModified] = @fldKillDataModified, " &
                                        "[fldMSAGradeCode] = @fldMSAGradeCode, " &
                                        "[fldMSARib] = @fldMSARib, " &
                                        "[fldMSARibFat] = @fldMSARibFat, " &
                                        "[fldMSAEMA] = @fldMSAEMA, " &
                                        "[fldMSAFatColour] = @fldMSAFatColour, " &
                                        "[fldMSALoinTemp] = @fldMSALoinTemp, " &
                                        "[fldMSAGrader] = @fldMSAGrader, " &
                                        "[fldKillSex] = @fldKillSex, " &
                                        "[fldMSAChainNo] = @fldMSAChainNo, " &
                                        "[fldMSAHidePullerDamage] = @fldMSAHidePullerDamage, " &
                                        "[fldMSAFailMisc] = @fldMSAFailMisc, " &
                                        "[fldMSAButtShape] = @fldMSAButtShape, " &
                                        "[fldMSAWeightClass] = @fldMSAWeightClass, " &
                                        "[fldMSAIndex] = @fldMSAIndex, " &
                                        "[fldMSAFatClass] = @fldMSAFatClass, " &
                                        "[fldKillDamageNote] = @fldKillDamageNote, " &
                                        "[fldKillDestinationID] = @fldKillDestinationID, " &
                                        "[fldKillLiveWgt] = @fldKillLiveWgt, " &
                                        "[KillRFIDRight] = @KillRFIDRight, " &
                                        "[KillRFIDLeft] = @KillRFIDLeft, " &
                                        "[fldKillStampHalal] = @fldKillStampHalal, " &
                                        "[fldKillStampAA] = @fldKillStampAA, " &
                                        "[fldKillGroupCode] = @fldKillGroupCode " &
                                  "WHERE [fldKillNumber] = @fldKillNumber"

            ' Each call opens and disposes its own connection, so no connection or transaction is
            ' shared between calls or with other methods.
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As New SqlCommand(SQL, cnDb)
                    ' The command waits at most 30 seconds. A timeout raises an exception that the
                    ' general Catch wraps like any other error.
                    cmDb.CommandTimeout = 30
                    ' Parameters are matched to the SQL by name, not by position, so the order of
                    ' these Add calls does not need to follow the SET list. The key is sent as
                    ' BigInt to match the Long used by the other overload.
                    cmDb.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldKillNumber)
                    ' No sizes are given for the VarChar and NVarChar parameters, so ADO.NET takes
                    ' each size from the value assigned.
                    cmDb.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillNLISNo)
                    cmDb.Parameters.Add("@fldKillDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldKillDate)
                    ' Weights and other measured values use Money, so they reach the server with
                    ' at most four decimal places.
                    cmDb.Parameters.Add("@fldKillWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldKillWeight)
                    cmDb.Parameters.Add("@fldKillFatScore", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldKillFatScore)
                    cmDb.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldOperatorCode)
                    ' Bit parameters carry the row's Boolean flags. This one and
                    ' fldKillDataModified are written back exactly as the row holds them, with
                    ' nothing here setting or clearing them.
                    cmDb.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = drRow.Item(FieldNamefldKillNLISExported)
                    cmDb.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldRFID)
                    cmDb.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldGradeCode)
                    cmDb.Parameters.Add("@fldBruiseRight", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldBruiseRight)
                    cmDb.Parameters.Add("@fldBruiseLeft", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldBruiseLeft)
                    cmDb.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = drRow.Item(FieldNamefldBodyNo)
                    cmDb.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldMSAOSS)
                    cmDb.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSAFatDist)
                    cmDb.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldMSAHumpHeight)
                    cmDb.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSADNABarcode)
                    cmDb.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAMeatColour)
                    cmDb.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = drRow.Item(FieldNamefldMSAPHU)
                    cmDb.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = drRow.Item(FieldNamefldMSAAUSMB)
                    cmDb.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSAMB)
                    cmDb.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = drRow.Item(FieldNamefldKillTrim)
                    cmDb.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = drRow.Item(FieldNamefldKillDentition)
                    cmDb.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = drRow.Item(FieldNamefldKillNote)
                    cmDb.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceAdjust)
                    cmDb.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMuscleScore)
                    cmDb.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldLotID)
                    cmDb.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldKillRightSideWeight)
                    cmDb.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldKillLeftSideWeight)
                    cmDb.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSABoningGroup)
                    cmDb.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldEarTag)
                    cmDb.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillNLISUploadNo)
                    cmDb.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillLeftCondemedReason)
                    cmDb.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillLeftCondemed)
                    cmDb.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillRightCondemedReason)
                    cmDb.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillRightCondemed)
                    cmDb.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillTailtag)
                    cmDb.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldKillTareWeight)
                    cmDb.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = drRow.Item(FieldNamefldKillDataModified)
                    cmDb.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldMSAGradeCode)
                    cmDb.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldMSARib)
                    cmDb.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldMSARibFat)
                    cmDb.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldMSAEMA)
                    cmDb.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldMSAFatColour)
                    cmDb.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = drRow.Item(FieldNamefldMSALoinTemp)
                    cmDb.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAGrader)
                    cmDb.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillSex)
                    cmDb.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSAChainNo)
                    cmDb.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSAHidePullerDamage)
                    cmDb.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSAFailMisc)
                    cmDb.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAButtShape)
                    cmDb.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSAWeightClass)
                    cmDb.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSAIndex)
                    cmDb.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAFatClass)
                    cmDb.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillDamageNote)
                    cmDb.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldKillDestinationID)
                    ' Only this parameter uses Decimal. No precision or scale is set here, so both
                    ' are taken from the value assigned.
                    cmDb.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldKillLiveWgt)
                    ' The two side RFID columns have no fld prefix, unlike the other columns.
                    ' Their parameter names, field-name constants and SQL must keep that spelling.
                    cmDb.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKillRFIDRight)
                    cmDb.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKillRFIDLeft)
                    cmDb.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = drRow.Item(FieldNamefldKillStampHalal)
                    cmDb.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = drRow.Item(FieldNamefldKillStampAA)
                    cmDb.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNamefldKillGroupCode)
                    ' The count of affected rows is discarded. A fldKillNumber that matches no row
                    ' completes without error, and one that matches several updates them all
                    ' alike.
                    cmDb.ExecuteNonQuery()
                End Using
                ' The connection is closed explicitly on success. If an exception skips this line,
                ' the enclosing Using still disposes the connection.
                cnDb.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged, so the caller sees the original exception type
            ' instead of an ApplicationException.
            Throw
        Catch Ex As Exception
            ' Every other error, whether SQL, conversion or timeout, is wrapped with a prefix
            ' naming the method and table. The original exception stays available as
            ' InnerException.
            Throw New ApplicationException("clsDbKill.Update: Error updating record in table ""Kill"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' Updates fields for the selected record(s).
    ''' </summary>
    ''' <param name="lngfldKillNumber">Primary Key value of target record.</param>
    ''' <param name="aspParams">Array of options SqlParameter objects containing strParameterName 
    ''' (with leading '@') and varValue parameters for field(s) being updated</param>
    ''' <remarks>
    ''' <example>This example shows how to call the Update method.
    ''' <code>Call Update(lngfldKillNumber,
    '''                  New SqlParameter("@strParameterName", varValue),
    '''                  New SqlParameter("@strParameterName2", varValue))</code>
    ''' </example>
    ''' <br/>Note the format of the SqlParameter parameter:<br/>
    ''' <code>New SqlParameter("@strParameterName", varValue)</code> where:<br/>
    ''' <code>      strParameterName = Name of the field being updated</code><br/>
    ''' <code>              varValue = New value of the field being updated</code><br/>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Friend Shared Sub Update(ByVal lngfldKillNumber As Long, ByVal ParamArray aspParams() As SqlParameter)

        ' The statement text is built at run time from the caller's parameter names, so it cannot
        ' be a constant like the one in the overload above.
        Dim SQL As String
        Dim strParams As New List(Of String)    ' Array list object to store SQL field update statements

        ' The name checks below throw inside this Try, so their messages also reach the caller
        ' wrapped by the general Catch, after the method prefix.
        Try
            ' Each supplied parameter becomes one assignment in the SET clause, in the order
            ' given. For example, passing "@fldKillWeight" and "@fldKillNote" yields
            ' "[fldKillWeight] = @fldKillWeight, [fldKillNote] = @fldKillNote".
            For Each spCurParam As SqlParameter In aspParams
                ' This check gives a distinct message when the "@" is absent. The regular
                ' expression below would reject such a name too.
                If Not spCurParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurParam.ParameterName)
                End If
                ' The name becomes a column identifier in the statement text, so only letters,
                ' digits and underscores are allowed after the "@". For example, "@fldKillWeight"
                ' passes, while "@fld Kill" or "@fld]" is rejected before any SQL is built.
                If Not Regex.IsMatch(spCurParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name is not a valid field name. Parameter: " & spCurParam.ParameterName)
                End If
                ' The column name is the parameter name minus its leading "@", wrapped in
                ' brackets, and the value is still sent as a parameter, not written into the text.
                ' So a parameter's name must match a Kill column exactly.
                strParams.Add("[" & spCurParam.ParameterName.TrimStart("@"c) & "] = " & spCurParam.ParameterName)
            Next spCurParam

            ' With an empty parameter array the SET clause has no assignments. The server then
            ' rejects the statement, and that error arrives wrapped by the general Catch.
            SQL = "UPDATE [Kill] " &
                  "SET " & String.Join(", ", strParams.ToArray) & " " &
                  "WHERE [fldKillNumber] = @fldKillNumber"

            ' As in the other overload, a fresh connection is opened and disposed for this one
            ' statement.
            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmDb As New SqlCommand(SQL, cnDb)
                    cmDb.CommandTimeout = 30
                    ' The key is added first and typed as BigInt. It comes only from the
                    ' lngfldKillNumber argument, so the caller's parameters supply field values
                    ' only.
                    cmDb.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
                    ' The caller's SqlParameter objects are added as they are. A SqlParameter that
                    ' already belongs to another SqlParameterCollection cannot be added, and the
                    ' resulting exception is wrapped below. Types not set by the caller are
                    ' inferred from each value.
                    cmDb.Parameters.AddRange(aspParams)
                    ' As above, the number of rows affected is not checked. A key with no matching
                    ' row leaves the table unchanged and raises no error.
                    cmDb.ExecuteNonQuery()
                End Using
                ' The connection is closed explicitly on success. The Using block still disposes
                ' it on any path that skips this line.
                cnDb.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' As in the other overload, thread aborts pass through unwrapped.
            Throw
        Catch Ex As Exception
            ' The message matches the other overload's, so a caller cannot tell from the text
            ' alone which overload failed. The inner exception holds the detail, including
            ' name-check failures raised above.
            Throw New ApplicationException("clsDbKill.Update: Error updating record in table ""Kill"": " & Ex.Message, Ex)
        End Try
    End Sub
#End Region


End Class
