' Writes one row into the Kill table over a connection the caller supplies, and returns the
' identity value the server gave that row. The single function builds a parameterised INSERT whose
' column list and VALUES list pair up by position. It binds each argument to its named
' placeholder, turning Nothing into DBNull so the column stores NULL, and runs the statement. It
' then reads @@Identity on the same connection; that value is tracked per session, so both
' commands must share scConnection. Any failure except a thread abort reaches the caller as an
' ApplicationException that holds the original exception as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKill

    ''' <summary>
    ''' Inserts a record into the database.
    ''' </summary>
    ''' <param name="dtfldKillDate">[IN] New fldKillDate value.</param>
    ''' <returns>The IDENTITY created.</returns>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
          ByVal strfldKillNLISNo As String, _
          ByVal dtfldKillDate As Date, _
          ByVal decfldKillWeight As Decimal, _
          ByVal shtfldKillFatScore As Short, _
          ByVal shtfldOperatorCode As Short, _
          ByVal blnfldKillNLISExported As Nullable(Of Boolean), _
          ByVal strfldRFID As String, _
          ByVal strfldGradeCode As String, _
          ByVal strfldBruiseRight As String, _
          ByVal strfldBruiseLeft As String, _
          ByVal intfldBodyNo As Nullable(Of Integer), _
          ByVal shtfldMSAOSS As Nullable(Of Short), _
          ByVal blnfldMSAFatDist As Nullable(Of Boolean), _
          ByVal shtfldMSAHumpHeight As Nullable(Of Short), _
          ByVal strfldMSADNABarcode As String, _
          ByVal strfldMSAMeatColour As String, _
          ByVal decfldMSAPHU As Nullable(Of Decimal), _
          ByVal decfldMSAAUSMB As Nullable(Of Decimal), _
          ByVal intfldMSAMB As Nullable(Of Integer), _
          ByVal intfldKillTrim As Nullable(Of Integer), _
          ByVal intfldKillDentition As Nullable(Of Integer), _
          ByVal strfldKillNote As String, _
          ByVal decfldPriceAdjust As Nullable(Of Decimal), _
          ByVal strfldMuscleScore As String, _
          ByVal lngfldLotID As Nullable(Of Long), _
          ByVal decfldKillRightSideWeight As Nullable(Of Decimal), _
          ByVal decfldKillLeftSideWeight As Nullable(Of Decimal), _
          ByVal strfldMSABoningGroup As String, _
          ByVal strfldEarTag As String, _
          ByVal strfldKillNLISUploadNo As String, _
          ByVal strfldKillLeftCondemedReason As String, _
          ByVal strfldKillLeftCondemed As String, _
          ByVal strfldKillRightCondemedReason As String, _
          ByVal strfldKillRightCondemed As String, _
          ByVal strfldKillTailtag As String, _
          ByVal decfldKillTareWeight As Nullable(Of Decimal), _
          ByVal blnfldKillDataModified As Nullable(Of Boolean), _
          ByVal shtfldMSAGradeCode As Nullable(Of Short), _
          ByVal shtfldMSARib As Nullable(Of Short), _
          ByVal shtfldMSARibFat As Nullable(Of Short), _
          ByVal shtfldMSAEMA As Nullable(Of Short), _
          ByVal shtfldMSAFatColour As Nullable(Of Short), _
          ByVal decfldMSALoinTemp As Nullable(Of Decimal), _
          ByVal strfldMSAGrader As String, _
          ByVal strfldKillSex As String, _
          ByVal intfldMSAChainNo As Nullable(Of Integer), _
          ByVal intfldMSAHidePullerDamage As Nullable(Of Integer), _
          ByVal intfldMSAFailMisc As Nullable(Of Integer), _
          ByVal strfldMSAButtShape As String, _
          ByVal intfldMSAWeightClass As Nullable(Of Integer), _
          ByVal intfldMSAIndex As Nullable(Of Integer), _
          ByVal strfldMSAFatClass As String, _
          ByVal strfldKillDamageNote As String, _
          ByVal lngfldKillDestinationID As Nullable(Of Long), _
          ByVal decfldKillLiveWgt As Nullable(Of Decimal), _
        ByVal strKillRFIDRight As String, _
        ByVal strKillRFIDLeft As String, _
          ByVal blnfldKillStampHalal As Nullable(Of Boolean), _
        ByVal blnfldKillStampAA As Nullable(Of Boolean), _
        ByVal strfldKillGroupCode As String _
          ) As Long
        ' One Try spans both commands, so a failure in the insert or in the identity read reaches
        ' the same catch clauses. This method never opens or closes scConnection. The caller must
        ' pass an open connection and stays responsible for it. Neither command has its
        ' Transaction property set. If the caller has begun a local SqlTransaction on this
        ' connection, SqlClient will not run these commands, so this method is only usable where
        ' no such transaction is pending.
        Try

            ' Insert the record.
            Using cmdInsert As New SqlCommand("INSERT INTO [Kill] " & _
                "([fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], " & _
                "[fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], " & _
                "[fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], " & _
                "[fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], " & _
                "[fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], " & _
                "[fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], " & _
                "[fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], " & _
                "[fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], " & _
                "[fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], " & _
                "[fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], " & _
                "[fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], " & _
                "[fldKillDestinationID], " & _
                "[fldKillLiveWgt], " & _
            "[KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode]" & _
                ") VALUES " & _
                "(" & _
                "@fldKillNLISNo, @fldKillDate, @fldKillWeight, @fldKillFatScore, @fldOperatorCode, " & _
                "@fldKillNLISExported, @fldRFID, @fldGradeCode, @fldBruiseRight, " & _
                "@fldBruiseLeft, @fldBodyNo, @fldMSAOSS, @fldMSAFatDist, @fldMSAHumpHeight, " & _
                "@fldMSADNABarcode, @fldMSAMeatColour, @fldMSAPHU, @fldMSAAUSMB, @fldMSAMB, " & _
                "@fldKillTrim, @fldKillDentition, @fldKillNote, @fldPriceAdjust, @fldMuscleScore, " & _
                "@fldLotID, @fldKillRightSideWeight, @fldKillLeftSideWeight, @fldMSABoningGroup, @fldEarTag, " & _
                "@fldKillNLISUploadNo, @fldKillLeftCondemedReason, @fldKillLeftCondemed, @fldKillRightCondemedReason, @fldKillRightCondemed, " & _
                "@fldKillTailtag, @fldKillTareWeight, @fldKillDataModified, @fldMSAGradeCode, @fldMSARib, " & _
                "@fldMSARibFat, @fldMSAEMA, @fldMSAFatColour, @fldMSALoinTemp, @fldMSAGrader, " & _
                "@fldKillSex, @fldMSAChainNo, @fldMSAHidePullerDamage, @fldMSAFailMisc, @fldMSAButtShape, " & _
                "@fldMSAWeightClass, @fldMSAIndex, @fldMSAFatClass, @fldKillDamageNote, " & _
                "@fldKillDestinationID, " & _
                "@fldKillLiveWgt, " & _
                "@KillRFIDRight, @KillRFIDLeft, @fldKillStampHalal, @fldKillStampAA, @fldKillGroupCode" & _
                ")", scConnection)
                ' The INSERT text above pairs each bracketed column with the placeholder in the
                ' same position of the VALUES list. To add a column, put its name and its
                ' @placeholder at matching positions, add a method argument, and add one parameter
                ' below. Column names such as KillRFIDRight and fldKillLeftCondemed must match the
                ' table exactly as written. A statement that runs past 30 seconds raises a
                ' SqlException, which the general catch wraps.
                cmdInsert.CommandTimeout = 30

                ' Add parameters.
                If strfldKillNLISNo Is Nothing Then
                    ' SqlClient matches parameters to placeholders by name, so the order of these
                    ' Add calls does not matter. Each placeholder still needs exactly one
                    ' parameter, or the server rejects the statement. Every nullable argument
                    ' follows the same pattern: Nothing is bound as DBNull.Value so the column
                    ' gets NULL, and anything else is bound as the value itself.
                    cmdInsert.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = strfldKillNLISNo
                End If

                ' The kill date is a plain Date with no NULL branch, so a value is always sent. An
                ' unset Date holds the type's minimum value, which lies below the range of the SQL
                ' DateTime type, so the insert fails and the error comes back wrapped.
                cmdInsert.Parameters.Add("@fldKillDate", SqlDbType.DateTime).Value = dtfldKillDate
                ' Weight, fat score and operator code are non-nullable, so they are always stored
                ' as values and never as NULL. A weight of 0 is stored as 0. Money keeps four
                ' decimal places, so 245.5 fits, while digits beyond the fourth decimal place are
                ' not kept.
                cmdInsert.Parameters.Add("@fldKillWeight", SqlDbType.Money).Value = decfldKillWeight
                ' A Short always fits SmallInt's range of -32768 to 32767, so this binding cannot
                ' overflow.
                cmdInsert.Parameters.Add("@fldKillFatScore", SqlDbType.SmallInt).Value = shtfldKillFatScore
                cmdInsert.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                ' For a Nullable(Of Boolean), Is Nothing is True exactly when it has no value. In
                ' the Else branch the assignment to Object boxes the underlying Boolean, so True
                ' is stored as bit 1 and False as bit 0.
                If blnfldKillNLISExported Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = blnfldKillNLISExported
                End If

                ' Only Nothing becomes NULL. An empty string passes the test and is stored as an
                ' empty string, which queries checking IS NULL will not match. VarChar parameters
                ' are sent as non-Unicode text, so characters the database code page cannot
                ' represent may not survive.
                If strfldRFID Is Nothing Then
                    cmdInsert.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = strfldRFID
                End If
                ' These three strings store Nothing as NULL, like their neighbours.
                ' A value of Nothing would make SqlClient treat the parameter as not supplied,
                ' so it is replaced with DBNull inline.
                cmdInsert.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = If(CObj(strfldGradeCode), DBNull.Value)
                ' CObj gives both operands of the two-argument If the type Object, so either the
                ' string or DBNull.Value can be the result. For example, "L2" is stored as "L2",
                ' and Nothing is stored as NULL.
                cmdInsert.Parameters.Add("@fldBruiseRight", SqlDbType.VarChar).Value = If(CObj(strfldBruiseRight), DBNull.Value)
                cmdInsert.Parameters.Add("@fldBruiseLeft", SqlDbType.VarChar).Value = If(CObj(strfldBruiseLeft), DBNull.Value)
                ' Body number 17 is stored as 17. A Nullable(Of Integer) with no value takes the
                ' Nothing branch and becomes NULL.
                If intfldBodyNo Is Nothing Then
                    cmdInsert.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = intfldBodyNo
                End If
                If shtfldMSAOSS Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = shtfldMSAOSS
                End If
                If blnfldMSAFatDist Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = blnfldMSAFatDist
                End If
                If shtfldMSAHumpHeight Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = shtfldMSAHumpHeight
                End If
                If strfldMSADNABarcode Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = strfldMSADNABarcode
                End If
                If strfldMSAMeatColour Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = strfldMSAMeatColour
                End If
                ' The MSA decimal measures are bound as Money like the weights, so each is held to
                ' four decimal places. A measure of 5.55 goes through unchanged.
                If decfldMSAPHU Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = decfldMSAPHU
                End If
                If decfldMSAAUSMB Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = decfldMSAAUSMB
                End If
                If intfldMSAMB Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = intfldMSAMB
                End If
                If intfldKillTrim Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = intfldKillTrim
                End If
                If intfldKillDentition Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = intfldKillDentition
                End If
                ' The kill note is sent as NVarChar, unlike most of the other strings here, so any
                ' Unicode text is passed to the server as it is.
                If strfldKillNote Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = strfldKillNote
                End If
                If decfldPriceAdjust Is Nothing Then
                    cmdInsert.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = decfldPriceAdjust
                End If
                If strfldMuscleScore Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = strfldMuscleScore
                End If
                ' A lot ID is a Nullable(Of Long) bound as BigInt. The two types have the same
                ' 64-bit range, so any present value fits.
                If lngfldLotID Is Nothing Then
                    cmdInsert.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                End If
                ' The side weights are optional, unlike the main kill weight bound earlier. A
                ' carcass record can therefore be inserted with NULL side weights and a real total
                ' weight.
                If decfldKillRightSideWeight Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = decfldKillRightSideWeight
                End If
                If decfldKillLeftSideWeight Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = decfldKillLeftSideWeight
                End If
                If strfldMSABoningGroup Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = strfldMSABoningGroup
                End If
                If strfldEarTag Is Nothing Then
                    cmdInsert.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = strfldEarTag
                End If
                If strfldKillNLISUploadNo Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = strfldKillNLISUploadNo
                End If
                If strfldKillLeftCondemedReason Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = strfldKillLeftCondemedReason
                End If
                If strfldKillLeftCondemed Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = strfldKillLeftCondemed
                End If
                If strfldKillRightCondemedReason Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = strfldKillRightCondemedReason
                End If
                If strfldKillRightCondemed Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = strfldKillRightCondemed
                End If
                If strfldKillTailtag Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = strfldKillTailtag
                End If
                ' Tare weight follows the same Money binding and NULL rule as the side weights.
                If decfldKillTareWeight Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = decfldKillTareWeight
                End If
                If blnfldKillDataModified Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = blnfldKillDataModified
                End If
                If shtfldMSAGradeCode Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = shtfldMSAGradeCode
                End If
                If shtfldMSARib Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = shtfldMSARib
                End If
                If shtfldMSARibFat Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = shtfldMSARibFat
                End If
                If shtfldMSAEMA Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = shtfldMSAEMA
                End If
                If shtfldMSAFatColour Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = shtfldMSAFatColour
                End If
                ' Loin temperature is bound as Money too, so it keeps four decimal places.
                ' Negative readings are within the Money range.
                If decfldMSALoinTemp Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = decfldMSALoinTemp
                End If
                If strfldMSAGrader Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = strfldMSAGrader
                End If
                If strfldKillSex Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = strfldKillSex
                End If
                If intfldMSAChainNo Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = intfldMSAChainNo
                End If
                If intfldMSAHidePullerDamage Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = intfldMSAHidePullerDamage
                End If
                If intfldMSAFailMisc Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = intfldMSAFailMisc
                End If
                If strfldMSAButtShape Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = strfldMSAButtShape
                End If
                If intfldMSAWeightClass Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = intfldMSAWeightClass
                End If
                If intfldMSAIndex Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = DBNull.Value
                Else

                    ' Index, weight class and chain number are plain Int parameters. A Nullable(Of
                    ' Integer) value always fits their range.
                    cmdInsert.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = intfldMSAIndex
                End If
                If strfldMSAFatClass Is Nothing Then
                    cmdInsert.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = DBNull.Value
                Else

                    cmdInsert.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = strfldMSAFatClass
                End If
                If strfldKillDamageNote Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = DBNull.Value
                Else

                    cmdInsert.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = strfldKillDamageNote
                End If
                If lngfldKillDestinationID Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = DBNull.Value
                Else

                    cmdInsert.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = lngfldKillDestinationID
                End If
                ' Live weight is the only decimal bound as SqlDbType.Decimal rather than Money. No
                ' precision or scale is set, so SqlClient takes them from the value itself. For
                ' example, 512.5 is sent with scale 1, and the server then converts it to the
                ' column's own type.
                If decfldKillLiveWgt Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = DBNull.Value
                Else

                    cmdInsert.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = decfldKillLiveWgt
                End If
                ' The left and right RFID strings are sent as NVarChar. Their columns have no fld
                ' prefix, so the names in the statement must stay as they are.
                If strKillRFIDRight Is Nothing Then
                    cmdInsert.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = DBNull.Value
                Else

                    cmdInsert.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = strKillRFIDRight
                End If

                If strKillRFIDLeft Is Nothing Then
                    cmdInsert.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = DBNull.Value
                Else

                    cmdInsert.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = strKillRFIDLeft
                End If

                ' The Halal and AA stamp flags use the same three-way rule as the other Bit
                ' columns: no value gives NULL, True gives 1 and False gives 0.
                If blnfldKillStampHalal Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = DBNull.Value
                Else

                    cmdInsert.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = blnfldKillStampHalal
                End If

                If blnfldKillStampAA Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = DBNull.Value
                Else

                    cmdInsert.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = blnfldKillStampAA
                End If
                ' The group code is the last placeholder in the VALUES list. It is sent as
                ' NVarChar, so, as with the note, Unicode text is passed through as it is.
                If strfldKillGroupCode Is Nothing Then
                    cmdInsert.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else

                    cmdInsert.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = strfldKillGroupCode
                End If

                ' The returned row count is ignored. A constraint or type-conversion error from
                ' the server arrives here as a SqlException. The Using block still disposes the
                ' command, and the general catch wraps the error.
                cmdInsert.ExecuteNonQuery()

            End Using

            ' Return the Identity of the new record.
            Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection)
                ' The identity query runs on the same scConnection because @@Identity is tracked
                ' per session. On a different connection it would not see the row just inserted.
                cmdIdentity.CommandTimeout = 30

                ' @@Identity comes back as numeric(38,0), so ExecuteScalar returns a Decimal and
                ' CLng narrows it; a new key of 1045 returns 1045L. @@Identity reports the last
                ' identity made in the session in any scope, so an identity made by a trigger
                ' during this insert would be the value returned. If nothing in the session has
                ' made an identity, the query yields NULL and CLng of DBNull throws an
                ' InvalidCastException, which is wrapped below.
                Return CLng(cmdIdentity.ExecuteScalar())
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' This clause must stay ahead of the System.Exception clause, because VB uses the
            ' first catch whose type matches. A bare Throw re-raises the abort with its original
            ' stack instead of wrapping it.
            Throw  'Let this one through - it's from closing the form suddenly.

        Catch exp As System.Exception
            ' Every other failure, whether a SqlException, a timeout or a cast error, is wrapped
            ' with the method and table named in the message. Callers that want the SqlClient
            ' detail must read InnerException, because a Catch for SqlException around this call
            ' will not match the ApplicationException.
            Throw New System.ApplicationException("clsDbKill.Insert: Error inserting record to table ""Kill"": " & exp.Message, exp)
        End Try

    End Function

End Class
