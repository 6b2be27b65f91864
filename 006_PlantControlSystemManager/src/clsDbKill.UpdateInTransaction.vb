Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKill

#Region "Table \Kill\"

#Region "Public Methods"

    ''' <summary>
    ''' Overwrites every column of one Kill row, found by lngfldKillNumber, with the values passed
    ''' in. There is no partial update. A caller changing one field must pass the current values of
    ''' all the others, or those are replaced too. For the Nullable and String arguments, Nothing is
    ''' written as SQL NULL, while the non-nullable arguments are always written as given.
    ''' </summary>
    Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal lngfldKillNumber As Long, _
    ByVal strfldKillNLISNo As String, _
    ByVal dtfldKillDate As Date, _
    ByVal decfldKillWeight As Decimal, _
    ByVal shtfldKillFatScore As Short, _
    ByVal shtfldOperatorCode As Short, _
    ByVal blnfldKillNLISExported As System.Nullable(Of Boolean), _
    ByVal strfldRFID As String, _
    ByVal strfldGradeCode As String, _
    ByVal strfldBruiseRight As String, _
    ByVal strfldBruiseLeft As String, _
    ByVal intfldBodyNo As System.Nullable(Of Integer), _
    ByVal shtfldMSAOSS As System.Nullable(Of Short), _
    ByVal blnfldMSAFatDist As System.Nullable(Of Boolean), _
    ByVal shtfldMSAHumpHeight As System.Nullable(Of Short), _
    ByVal strfldMSADNABarcode As String, _
    ByVal strfldMSAMeatColour As String, _
    ByVal decfldMSAPHU As System.Nullable(Of Decimal), _
    ByVal decfldMSAAUSMB As System.Nullable(Of Decimal), _
    ByVal intfldMSAMB As System.Nullable(Of Integer), _
    ByVal intfldKillTrim As System.Nullable(Of Integer), _
    ByVal intfldKillDentition As System.Nullable(Of Integer), _
    ByVal strfldKillNote As String, _
    ByVal decfldPriceAdjust As System.Nullable(Of Decimal), _
    ByVal strfldMuscleScore As String, _
    ByVal lngfldLotID As System.Nullable(Of Long), _
    ByVal decfldKillRightSideWeight As System.Nullable(Of Decimal), _
    ByVal decfldKillLeftSideWeight As System.Nullable(Of Decimal), _
    ByVal strfldMSABoningGroup As String, _
    ByVal strfldEarTag As String, _
    ByVal strfldKillNLISUploadNo As String, _
    ByVal strfldKillLeftCondemedReason As String, _
    ByVal strfldKillLeftCondemed As String, _
    ByVal strfldKillRightCondemedReason As String, _
    ByVal strfldKillRightCondemed As String, _
    ByVal strfldKillTailtag As String, _
    ByVal decfldKillTareWeight As System.Nullable(Of Decimal), _
    ByVal blnfldKillDataModified As System.Nullable(Of Boolean), _
    ByVal shtfldMSAGradeCode As System.Nullable(Of Short), _
    ByVal shtfldMSARib As System.Nullable(Of Short), _
    ByVal shtfldMSARibFat As System.Nullable(Of Short), _
    ByVal shtfldMSAEMA As System.Nullable(Of Short), _
    ByVal shtfldMSAFatColour As System.Nullable(Of Short), _
    ByVal decfldMSALoinTemp As System.Nullable(Of Decimal), _
    ByVal strfldMSAGrader As String, _
    ByVal strfldKillSex As String, _
    ByVal intfldMSAChainNo As System.Nullable(Of Integer), _
    ByVal intfldMSAHidePullerDamage As System.Nullable(Of Integer), _
    ByVal intfldMSAFailMisc As System.Nullable(Of Integer), _
    ByVal strfldMSAButtShape As String, _
    ByVal intfldMSAWeightClass As System.Nullable(Of Integer), _
    ByVal intfldMSAIndex As System.Nullable(Of Integer), _
    ByVal strfldMSAFatClass As String, _
    ByVal strfldKillDamageNote As String, _
    ByVal lngfldKillDestinationID As System.Nullable(Of Long), _
    ByVal decfldKillLiveWgt As System.Nullable(Of Decimal), _
    ByVal strKillRFIDRight As String, _
    ByVal strKillRFIDLeft As String, _
    ByVal blnfldKillStampHalal As System.Nullable(Of Boolean), _
    ByVal blnfldKillStampAA As System.Nullable(Of Boolean), _
    ByVal strfldKillGroupCode As String _
    )
        ' The Try wraps building the command, binding every parameter and running it. A failure at
        ' any of these stages reaches the same two Catch blocks at the end, and the Using still
        ' disposes the command on the way out.
        Try
            ' The statement text holds only column names and @ placeholders, and no argument value
            ' is joined into it. Every value reaches the server through the parameters added
            ' below, so the text is the same on every call whatever the arguments contain.
            Dim strSQL As String
            ' The SET list names each column once, and the WHERE clause matches only
            ' fldKillNumber, so the kill number itself is never altered here. A column added to
            ' this list needs its parameter added below as well, or execution fails because the
            ' parameter is not declared.
            strSQL = _
            "UPDATE [Kill] " & _
            "SET " & _
            "[fldKillNLISNo] = @fldKillNLISNo, " & _
            "[fldKillDate] = @fldKillDate, " & _
            "[fldKillWeight] = @fldKillWeight, " & _
            "[fldKillFatScore] = @fldKillFatScore, " & _
            "[fldOperatorCode] = @fldOperatorCode, " & _
            "[fldKillNLISExported] = @fldKillNLISExported, " & _
            "[fldRFID] = @fldRFID, " & _
            "[fldGradeCode] = @fldGradeCode, " & _
            "[fldBruiseRight] = @fldBruiseRight, " & _
            "[fldBruiseLeft] = @fldBruiseLeft, " & _
            "[fldBodyNo] = @fldBodyNo, " & _
            "[fldMSAOSS] = @fldMSAOSS, " & _
            "[fldMSAFatDist] = @fldMSAFatDist, " & _
            "[fldMSAHumpHeight] = @fldMSAHumpHeight, " & _
            "[fldMSADNABarcode] = @fldMSADNABarcode, " & _
            "[fldMSAMeatColour] = @fldMSAMeatColour, " & _
            "[fldMSAPHU] = @fldMSAPHU, " & _
            "[fldMSAAUSMB] = @fldMSAAUSMB, " & _
            "[fldMSAMB] = @fldMSAMB, " & _
            "[fldKillTrim] = @fldKillTrim, " & _
            "[fldKillDentition] = @fldKillDentition, " & _
            "[fldKillNote] = @fldKillNote, " & _
            "[fldPriceAdjust] = @fldPriceAdjust, " & _
            "[fldMuscleScore] = @fldMuscleScore, " & _
            "[fldLotID] = @fldLotID, " & _
            "[fldKillRightSideWeight] = @fldKillRightSideWeight, " & _
            "[fldKillLeftSideWeight] = @fldKillLeftSideWeight, " & _
            "[fldMSABoningGroup] = @fldMSABoningGroup, " & _
            "[fldEarTag] = @fldEarTag, " & _
            "[fldKillNLISUploadNo] = @fldKillNLISUploadNo, " & _
            "[fldKillLeftCondemedReason] = @fldKillLeftCondemedReason, " & _
            "[fldKillLeftCondemed] = @fldKillLeftCondemed, " & _
            "[fldKillRightCondemedReason] = @fldKillRightCondemedReason, " & _
            "[fldKillRightCondemed] = @fldKillRightCondemed, " & _
            "[fldKillTailtag] = @fldKillTailtag, " & _
            "[fldKillTareWeight] = @fldKillTareWeight, " & _
            "[fldKillDataModified] = @fldKillDataModified, " & _
            "[fldMSAGradeCode] = @fldMSAGradeCode, " & _
            "[fldMSARib] = @fldMSARib, " & _
            "[fldMSARibFat] = @fldMSARibFat, " & _
            "[fldMSAEMA] = @fldMSAEMA, " & _
            "[fldMSAFatColour] = @fldMSAFatColour, " & _
            "[fldMSALoinTemp] = @fldMSALoinTemp, " & _
            "[fldMSAGrader] = @fldMSAGrader, " & _
            "[fldKillSex] = @fldKillSex, " & _
            "[fldMSAChainNo] = @fldMSAChainNo, " & _
            "[fldMSAHidePullerDamage] = @fldMSAHidePullerDamage, " & _
            "[fldMSAFailMisc] = @fldMSAFailMisc, " & _
            "[fldMSAButtShape] = @fldMSAButtShape, " & _
            "[fldMSAWeightClass] = @fldMSAWeightClass, " & _
            "[fldMSAIndex] = @fldMSAIndex, " & _
            "[fldMSAFatClass] = @fldMSAFatClass, " & _
            "[fldKillDamageNote] = @fldKillDamageNote, " & _
            "[fldKillDestinationID] = @fldKillDestinationID, " & _
            "[fldKillLiveWgt] = @fldKillLiveWgt, " & _
            "[KillRFIDRight] = @KillRFIDRight, " & _
            "[KillRFIDLeft] = @KillRFIDLeft, " & _
            "[fldKillStampHalal] = @fldKillStampHalal, " & _
            "[fldKillStampAA] = @fldKillStampAA, " & _
            "[fldKillGroupCode] = @fldKillGroupCode " & _
            "WHERE " & _
            "[fldKillNumber] = @fldKillNumber"
            ' The connection must already be open. This method never opens, closes, commits or
            ' rolls back; the Using disposes only the command. stTransaction must be the
            ' transaction pending on scConnection, or Nothing when none is pending, since
            ' SqlClient refuses a command whose transaction does not match its connection.
            Using cmdUpdate As New SqlCommand(strSQL, scConnection, stTransaction)
                ' After 30 seconds the call is cancelled, and the resulting SqlException leaves
                ' through the wrapping catch below. The caller's transaction is left open for the
                ' caller to roll back.
                cmdUpdate.CommandTimeout = 30
                ' Parameters are matched to the SQL by name, not position, so adding the key first
                ' does not matter even though WHERE comes last. Each name must still be added
                ' exactly once.
                cmdUpdate.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
                ' Only Nothing becomes NULL. An empty string is a real value and is stored as an
                ' empty string, so a caller wanting a blank rather than NULL must pass "" and not
                ' Nothing.
                If strfldKillNLISNo Is Nothing Then
                    ' The parameter is still declared as VarChar when its value is DBNull, so the
                    ' server receives a typed varchar NULL rather than an untyped one.
                    cmdUpdate.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    ' The text is passed through unchanged, with no trimming or case change. For
                    ' example, " 9820" is stored with its leading space, and "" is stored as an
                    ' empty string.
                    cmdUpdate.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = strfldKillNLISNo
                End If
                ' Date, weight, fat score and operator code have no Nothing branch, so these
                ' columns always receive a value and cannot be cleared through this method.
                ' Date.MinValue lies outside the SQL datetime range and makes the update fail.
                cmdUpdate.Parameters.Add("@fldKillDate", SqlDbType.DateTime).Value = dtfldKillDate
                ' Money keeps four decimal places, and the same applies to PHU, AUSMB, both side
                ' weights, tare weight and loin temperature. For example, 312.45678 cannot be
                ' stored exactly and is kept to four places only.
                cmdUpdate.Parameters.Add("@fldKillWeight", SqlDbType.Money).Value = decfldKillWeight
                ' SmallInt spans -32768 to 32767, the same range as Short, so any fat score the
                ' caller can pass fits the parameter. A score of 3 is sent as 3.
                cmdUpdate.Parameters.Add("@fldKillFatScore", SqlDbType.SmallInt).Value = shtfldKillFatScore
                ' Any Short operator code is accepted here without a lookup. If the database
                ' refuses the value, the SqlException is wrapped by the generic Catch below.
                cmdUpdate.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                ' The Else branch is reached only when the Nullable has a value, so the CType
                ' conversion there cannot fail for lack of one.
                If blnfldKillNLISExported Is Nothing Then
                    ' A Nullable Boolean gives three distinct stored states: NULL when it has no
                    ' value, 0 for False and 1 for True.
                    cmdUpdate.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = DBNull.Value
                Else
                    ' A value of True reaches the bit column as 1 and False as 0.
                    cmdUpdate.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = CType(blnfldKillNLISExported, Boolean)
                End If
                ' The RFID is not checked for length or format here. Whatever text the caller
                ' holds is written as is, or NULL when the argument is Nothing.
                If strfldRFID Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = strfldRFID
                End If
                ' The grade code is text and is written independently of fldMSAGradeCode further
                ' down. That one is a SmallInt, and neither value is derived from the other.
                If strfldGradeCode Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    ' CType to String leaves the text exactly as passed, so this branch sends the
                    ' same value that a plain assignment would.
                    cmdUpdate.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = CType(strfldGradeCode, String)
                End If
                ' The right and left bruise values are separate arguments and separate columns.
                ' Setting one to Nothing clears only that side.
                If strfldBruiseRight Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldBruiseRight", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldBruiseRight", SqlDbType.VarChar).Value = CType(strfldBruiseRight, String)
                End If
                If strfldBruiseLeft Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldBruiseLeft", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldBruiseLeft", SqlDbType.VarChar).Value = CType(strfldBruiseLeft, String)
                End If
                ' SQL int has the same range as Integer, so a body number present in the Nullable
                ' never overflows the parameter. For example, 1047 is sent as 1047.
                If intfldBodyNo Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = DBNull.Value
                Else
                    ' Only this branch reads the Nullable's value, so a body number of 0 is stored
                    ' as 0 and is not confused with NULL.
                    cmdUpdate.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = CType(intfldBodyNo, Integer)
                End If
                ' This SmallInt follows the same rule as the other MSA scores below. No value
                ' becomes NULL, and a present Short is sent unchanged.
                If shtfldMSAOSS Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = CType(shtfldMSAOSS, Short)
                End If
                ' Fat distribution is a Nullable Boolean, so NULL, False and True are stored as
                ' three different states.
                If blnfldMSAFatDist Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = CType(blnfldMSAFatDist, Boolean)
                End If
                ' No range check is made on hump height. Any Short, negative values included, is
                ' written as given.
                If shtfldMSAHumpHeight Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = CType(shtfldMSAHumpHeight, Short)
                End If
                ' The DNA barcode is VarChar text, so characters outside the server code page may
                ' not be stored as passed.
                If strfldMSADNABarcode Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = strfldMSADNABarcode
                End If
                If strfldMSAMeatColour Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = strfldMSAMeatColour
                End If
                ' PHU is bound as Money. A reading of 5.72 is stored as 5.7200, and a missing
                ' reading becomes NULL rather than 0.
                If decfldMSAPHU Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = CType(decfldMSAPHU, Decimal)
                End If
                ' AUSMB uses the same Money binding as PHU. A Decimal beyond Money's range of
                ' about plus or minus 922 trillion fails at execution, and that failure is wrapped
                ' below.
                If decfldMSAAUSMB Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = CType(decfldMSAAUSMB, Decimal)
                End If
                ' The Int value of MB is written independently of the AUSMB Money value above.
                ' Neither is derived from the other in this method.
                If intfldMSAMB Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = CType(intfldMSAMB, Integer)
                End If
                ' Trim is an Int. A present value of 0 is stored as 0, and only a Nullable without
                ' a value becomes NULL.
                If intfldKillTrim Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = CType(intfldKillTrim, Integer)
                End If
                ' Dentition follows the same Int pattern. For example, 2 is sent as 2 and no value
                ' becomes NULL.
                If intfldKillDentition Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = CType(intfldKillDentition, Integer)
                End If
                ' The note, both side RFID values and the group code are sent as NVarChar, so any
                ' Unicode text survives. The VarChar fields are sent as non-Unicode, and
                ' characters outside the server's code page may not be kept. No Size is set, so
                ' the length is taken from each value; text longer than its column raises a
                ' truncation error at execution.
                If strfldKillNote Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = strfldKillNote
                End If
                ' The price adjustment is Money. A Decimal such as -12.5 is stored as -12.5000, so
                ' a negative adjustment is kept as negative.
                If decfldPriceAdjust Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = CType(decfldPriceAdjust, Decimal)
                End If
                ' The muscle score is text rather than a number, so values such as "C" or "" are
                ' stored exactly as passed.
                If strfldMuscleScore Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = strfldMuscleScore
                End If
                ' BigInt matches Long's range exactly. A lot ID is written as given, and no value
                ' clears the row's lot link to NULL.
                If lngfldLotID Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = CType(lngfldLotID, Long)
                End If
                ' The side weights are not compared with decfldKillWeight. For example, 150 and
                ' 148 with a total of 300 are all stored as passed.
                If decfldKillRightSideWeight Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = CType(decfldKillRightSideWeight, Decimal)
                End If
                ' The left side weight is independent of the right. Passing Nothing for one side
                ' clears only that column.
                If decfldKillLeftSideWeight Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = CType(decfldKillLeftSideWeight, Decimal)
                End If
                ' The boning group is VarChar text with no length set, so its declared size
                ' follows each value.
                If strfldMSABoningGroup Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = strfldMSABoningGroup
                End If
                ' The ear tag is written separately from the RFID fields. None of these values is
                ' derived from another here.
                If strfldEarTag Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = strfldEarTag
                End If
                ' The NLIS upload number is text and is written independently of the NLIS exported
                ' flag above. Neither value is set from the other.
                If strfldKillNLISUploadNo Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = strfldKillNLISUploadNo
                End If
                ' Each condemned reason and flag pair is written from four separate arguments.
                ' Clearing the left flag does not clear the left reason unless Nothing is also
                ' passed for it.
                If strfldKillLeftCondemedReason Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = strfldKillLeftCondemedReason
                End If
                ' The left condemned value is text, not a Boolean, so it is stored exactly as the
                ' caller passes it.
                If strfldKillLeftCondemed Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = strfldKillLeftCondemed
                End If
                ' The right reason follows the same rule as the left one. Nothing becomes NULL,
                ' and any other text is stored unchanged.
                If strfldKillRightCondemedReason Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = strfldKillRightCondemedReason
                End If
                ' The right condemned value is text, written independently of the left side.
                If strfldKillRightCondemed Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = strfldKillRightCondemed
                End If
                ' The tail tag is VarChar text. An empty string is kept as an empty string and is
                ' not turned into NULL.
                If strfldKillTailtag Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = strfldKillTailtag
                End If
                ' The tare weight is stored as passed. This method does not subtract it from any
                ' other weight it writes.
                If decfldKillTareWeight Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = CType(decfldKillTareWeight, Decimal)
                End If
                ' The modified flag is written exactly as passed. This method does not set or
                ' clear it itself, so a caller recording an edit must supply True.
                If blnfldKillDataModified Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = CType(blnfldKillDataModified, Boolean)
                End If
                ' The MSA grade code is numeric, sent as SmallInt. It sits beside the text
                ' fldGradeCode, and each is overwritten from its own argument.
                If shtfldMSAGradeCode Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = CType(shtfldMSAGradeCode, Short)
                End If
                ' Rib, rib fat, EMA and fat colour below all use the same SmallInt pattern. A
                ' present Short is sent unchanged, and no value becomes NULL.
                If shtfldMSARib Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = CType(shtfldMSARib, Short)
                End If
                ' Rib fat is written independently of the rib value above. One can be NULL while
                ' the other holds a number.
                If shtfldMSARibFat Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = CType(shtfldMSARibFat, Short)
                End If
                ' EMA follows the SmallInt pattern with no range check, so any Short is written as
                ' given.
                If shtfldMSAEMA Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = CType(shtfldMSAEMA, Short)
                End If
                ' Fat colour is a SmallInt score and is separate from the text fat class written
                ' further down.
                If shtfldMSAFatColour Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = CType(shtfldMSAFatColour, Short)
                End If
                ' Loin temperature is bound as Money. A reading of -1.5 is stored as -1.5000, so
                ' readings below zero keep their sign.
                If decfldMSALoinTemp Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = CType(decfldMSALoinTemp, Decimal)
                End If
                ' The grader is VarChar text, and no lookup or check against other data happens
                ' here.
                If strfldMSAGrader Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = strfldMSAGrader
                End If
                ' The sex value is text and is stored exactly as passed, with no mapping of codes.
                If strfldKillSex Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = strfldKillSex
                End If
                ' The chain number is an Int, and a chain number of 0 is stored as 0 rather than
                ' as NULL.
                If intfldMSAChainNo Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = CType(intfldMSAChainNo, Integer)
                End If
                ' Hide puller damage is an Int count or code, written as given with no range
                ' check.
                If intfldMSAHidePullerDamage Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = CType(intfldMSAHidePullerDamage, Integer)
                End If
                ' The misc-fail value follows the same Int pattern. No value becomes NULL.
                If intfldMSAFailMisc Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = CType(intfldMSAFailMisc, Integer)
                End If
                ' The butt shape is text. Any string, including an empty one, is written
                ' unchanged.
                If strfldMSAButtShape Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = strfldMSAButtShape
                End If
                ' The weight class is an Int passed in by the caller. It is not worked out here
                ' from any weight argument.
                If intfldMSAWeightClass Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = CType(intfldMSAWeightClass, Integer)
                End If
                ' The MSA index is likewise taken as given and not computed from the other MSA
                ' fields.
                If intfldMSAIndex Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = CType(intfldMSAIndex, Integer)
                End If
                ' The fat class is text, distinct from the numeric fat colour and the fat score
                ' above.
                If strfldMSAFatClass Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = strfldMSAFatClass
                End If
                ' The damage note is VarChar, unlike the kill note, which is NVarChar. Text
                ' outside the code page may therefore survive in the kill note but not in this
                ' one.
                If strfldKillDamageNote Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = strfldKillDamageNote
                End If
                ' The destination ID is BigInt, the same range as Long. No value clears the
                ' destination to NULL.
                If lngfldKillDestinationID Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = CType(lngfldKillDestinationID, Long)
                End If
                ' The live weight is not checked against the carcass weights. For example, a live
                ' weight of 520 with a carcass weight of 300 is stored as passed.
                If decfldKillLiveWgt Is Nothing Then
                    ' The live weight goes as Decimal, unlike the other weights which go as Money.
                    ' No precision or scale is set, so both are taken from the value passed.
                    cmdUpdate.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    ' .NET Decimal keeps trailing zeros, so 512.3 carries scale 1 and 512.30
                    ' carries scale 2. The inferred parameter scale can therefore differ between
                    ' equal values.
                    cmdUpdate.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = CType(decfldKillLiveWgt, Decimal)
                End If
                ' The right and left RFID columns are separate from fldRFID above. All three are
                ' overwritten on every call from their own arguments.
                If strKillRFIDRight Is Nothing Then
                    cmdUpdate.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = strKillRFIDRight
                End If
                ' The left RFID follows the same NVarChar rule as the right. Nothing becomes NULL,
                ' and other text is stored with any Unicode intact.
                If strKillRFIDLeft Is Nothing Then
                    cmdUpdate.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = strKillRFIDLeft
                End If
                ' The Halal stamp is a Nullable Boolean, so NULL, False and True are stored as
                ' three different values.
                If blnfldKillStampHalal Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = CType(blnfldKillStampHalal, Boolean)
                End If
                ' The AA stamp is written independently of the Halal stamp. Setting one leaves the
                ' other to its own argument.
                If blnfldKillStampAA Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdUpdate.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = CType(blnfldKillStampAA, Boolean)
                End If
                ' This is the last parameter bound before execution. With it, every placeholder in
                ' the SET list and the WHERE key has a matching parameter.
                If strfldKillGroupCode Is Nothing Then
                    cmdUpdate.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    ' The group code is NVarChar like the note, so Unicode text is kept. An empty
                    ' string is stored as empty and not as NULL.
                    cmdUpdate.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = strfldKillGroupCode
                End If
                ' The affected-row count is discarded. A kill number that matches no row changes
                ' nothing and raises no error.
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not turned into the ApplicationException
            ' below and still ends the thread.
            Throw
        Catch Ex As Exception
            ' Every other failure is wrapped with the method and table named in the message,
            ' including a timeout, a constraint violation, a truncation or a parameter problem.
            ' The original exception, such as a SqlException with its error number, stays
            ' available as InnerException.
            Throw New ApplicationException("clsDbKill.Update: Error updating record in table ""Kill"": " & Ex.Message, Ex)
        End Try
    End Sub

#End Region

#End Region

End Class
