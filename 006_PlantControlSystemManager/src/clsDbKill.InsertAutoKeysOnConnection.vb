' Inserts one kill record into the Kill table over a connection the caller supplies, then reads
' back the identity value the database generated and stores it in the row's kill number field. The
' INSERT lists every stored column except the auto-key. Each column takes its value from the row
' through a named parameter with an explicit SQL type. Two commands run in strict sequence on the
' same connection: the insert first, then a SELECT @@Identity, so the second can report the key
' produced by the first. Any failure except a thread abort comes back to the caller as an
' ApplicationException that names this method and the table and keeps the original error as its
' inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKill

#Region "Field names"
    ' NOTE: Keep same order as physical table
    'v2.0.69
    'v2.1.0
    'v2.1.7t
    'v2.8.3.2
    'v2.9.5.2
    'v2.9.6.2m
    'v2.9.9.3
    'v2.9.9.4
    'v2.9.9.5
    'v2.9.9.6
    'v2.9.9.7
    'v2.9.9.9
#End Region

#Region "Insert/update"

    '##ModelId=3CD5E83A02BC
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbKill.clsDrKill)

        ' One Try covers building the SQL, binding all parameters, the insert and the identity
        ' read. A failure at any of these steps, such as a bad value conversion, a server
        ' rejection or a timeout, ends the method before the kill number is written back. The
        ' caller then gets an exception instead of a partly updated row.
        Try

            'v2.9.5.2 Modify SQL command to exclude autokey
            Dim sSQL As String
            'v2.0.69 Add GradeCode, BruiseLeft & BruiseRight
            'v2.5.41.0 Add MSAOSS, HumpHeight, DNABarcode, MeatColour, PHU, AUSMB, MB
            sSQL = _
                "INSERT INTO [Kill] (" & _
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
                "[fldKillGroupCode]" & _
                ") VALUES (" & _
                "@fldKillNLISNo, " & _
                "@fldKillDate, " & _
                "@fldKillWeight, " & _
                "@fldKillFatScore, " & _
                "@fldOperatorCode, " & _
                "@fldKillNLISExported, " & _
                "@fldRFID, " & _
                "@fldGradeCode, " & _
                "@fldBruiseRight, " & _
                "@fldBruiseLeft, " & _
                "@fldBodyNo, " & _
                "@fldMSAOSS, " & _
                "@fldMSAFatDist, " & _
                "@fldMSAHumpHeight, " & _
                "@fldMSADNABarcode, " & _
                "@fldMSAMeatColour, " & _
                "@fldMSAPHU, " & _
                "@fldMSAAUSMB, " & _
                "@fldMSAMB, " & _
                "@fldKillTrim, " & _
                "@fldKillDentition, " & _
                "@fldKillNote, " & _
                "@fldPriceAdjust, " & _
                "@fldMuscleScore, " & _
                "@fldLotID, " & _
                "@fldKillRightSideWeight, " & _
                "@fldKillLeftSideWeight, " & _
                "@fldMSABoningGroup, " & _
                "@fldEarTag, " & _
                "@fldKillNLISUploadNo, " & _
                "@fldKillLeftCondemedReason, " & _
                "@fldKillLeftCondemed, " & _
                "@fldKillRightCondemedReason, " & _
                "@fldKillRightCondemed, " & _
                "@fldKillTailtag, " & _
                "@fldKillTareWeight, " & _
                "@fldKillDataModified, " & _
                "@fldMSAGradeCode, " & _
                "@fldMSARib, " & _
                "@fldMSARibFat, " & _
                "@fldMSAEMA, " & _
                "@fldMSAFatColour, " & _
                "@fldMSALoinTemp, " & _
                "@fldMSAGrader, " & _
                "@fldKillSex, " & _
                "@fldMSAChainNo, " & _
                "@fldMSAHidePullerDamage, " & _
                "@fldMSAFailMisc, " & _
                "@fldMSAButtShape, " & _
                "@fldMSAWeightClass, " & _
                "@fldMSAIndex, " & _
                "@fldMSAFatClass, " & _
                "@fldKillDamageNote, " & _
                "@fldKillDestinationID, " & _
                "@fldKillLiveWgt, " & _
                "@KillRFIDRight, " & _
                "@KillRFIDLeft, " & _
                "@fldKillStampHalal, " & _
                "@fldKillStampAA, " & _
                "@fldKillGroupCode" & _
                ")"
            'v2.0.69 Add GradeCode, BruiseLeft & BruiseRight
            'v2.1.0 Add Trim & Dentition
            'v2.1.7t Add PriceAdjust
            'v2.8.3.2 Add MuscleScore
            'v2.9.5.3 Add LotID
            'v2.9.9.3 Add LeftWeight & RightWeight
            'v2.9.9.5 Add KillSex
            'v2.9.9.6 Add ChainNo, HidePullerDamage, FailMisc, ButtShape, WeightClass, 
            '         KillIndex, FatClass, DamageNote
            'v2.9.9.7 Add DestinationID
            'v2.9.67.13 Add StampHalal, StampAA

            'v2.0.69
            Using cmd As New SqlClient.SqlCommand(sSQL, scConnection)
                ' The timeout is in seconds and applies to the insert alone. The identity read
                ' below sets its own timeout.
                cmd.CommandTimeout = 30
                ' Each placeholder in the VALUES list must have a parameter of exactly the same
                ' name, and each parameter needs a placeholder. SqlClient binds them by name, so
                ' the order they are added in does not matter, but a placeholder with no parameter
                ' makes the server reject the whole statement. Values are read from the row by
                ' field-name constants, and a DBNull in the row is sent as SQL NULL. VarChar
                ' parameters are given no size, so SqlClient sizes each one from the string it
                ' carries.
                cmd.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillNLISNo)
                cmd.Parameters.Add("@fldKillDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldKillDate)
                ' Money keeps four decimal places. A weight of 123.45678 is therefore stored as
                ' 123.4568, and the same applies to the other Money parameters below.
                cmd.Parameters.Add("@fldKillWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldKillWeight)
                ' SmallInt holds only -32768 to 32767. A row value outside that range fails when
                ' the command executes, and that error reaches the caller wrapped by the catch at
                ' the end.
                cmd.Parameters.Add("@fldKillFatScore", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldKillFatScore)
                cmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldOperatorCode)
                ' A Bit parameter sends a Boolean as 1 for True and 0 for False. The other Bit
                ' flags below behave the same way.
                cmd.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = drRow.Item(FieldNamefldKillNLISExported)
                cmd.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldRFID)
                cmd.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldGradeCode)
                cmd.Parameters.Add("@fldBruiseRight", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldBruiseRight)
                cmd.Parameters.Add("@fldBruiseLeft", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldBruiseLeft)
                ' Int parameters take 32-bit whole numbers. A row value that cannot convert to one
                ' fails at execute and is reported through the wrapping catch.
                cmd.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = drRow.Item(FieldNamefldBodyNo)
                cmd.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldMSAOSS)
                cmd.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSAFatDist)
                cmd.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldMSAHumpHeight)
                cmd.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSADNABarcode)
                cmd.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAMeatColour)
                cmd.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = drRow.Item(FieldNamefldMSAPHU)
                cmd.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = drRow.Item(FieldNamefldMSAAUSMB)
                cmd.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSAMB)
                cmd.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = drRow.Item(FieldNamefldKillTrim)
                cmd.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = drRow.Item(FieldNamefldKillDentition)
                ' NVarChar sends the note as Unicode text. The VarChar parameters are sent as
                ' non-Unicode strings, which is why the SQL types here must match the column types
                ' when columns are added or changed.
                cmd.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = drRow.Item(FieldNamefldKillNote)
                cmd.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceAdjust)
                cmd.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMuscleScore)
                ' The lot ID is bound as BigInt, a 64-bit value, unlike the Int identifiers above.
                cmd.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldLotID)
                cmd.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldKillRightSideWeight)
                cmd.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldKillLeftSideWeight)
                cmd.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSABoningGroup)
                cmd.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldEarTag)
                cmd.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillNLISUploadNo)
                cmd.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillLeftCondemedReason)
                cmd.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillLeftCondemed)
                cmd.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillRightCondemedReason)
                cmd.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillRightCondemed)
                cmd.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillTailtag)
                cmd.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldKillTareWeight)
                cmd.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = drRow.Item(FieldNamefldKillDataModified)
                cmd.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldMSAGradeCode)
                cmd.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldMSARib)
                cmd.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldMSARibFat)
                cmd.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldMSAEMA)
                cmd.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldMSAFatColour)
                cmd.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = drRow.Item(FieldNamefldMSALoinTemp)
                cmd.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAGrader)
                cmd.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillSex)
                cmd.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSAChainNo)
                cmd.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSAHidePullerDamage)
                cmd.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSAFailMisc)
                cmd.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAButtShape)
                cmd.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSAWeightClass)
                cmd.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSAIndex)
                cmd.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAFatClass)
                cmd.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillDamageNote)
                cmd.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldKillDestinationID)
                ' No precision or scale is set on this Decimal parameter, so SqlClient takes both
                ' from the value supplied for each call.
                cmd.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldKillLiveWgt)
                ' The two side RFID columns have no fld prefix in the column list, the placeholder
                ' names or the field-name constants. All three spellings must stay in step.
                cmd.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKillRFIDRight)
                cmd.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKillRFIDLeft)
                cmd.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = drRow.Item(FieldNamefldKillStampHalal)    'v2.9.67.13
                cmd.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = drRow.Item(FieldNamefldKillStampAA)    'v2.9.67.13
                ' This is the final column. Its column name and its placeholder are the only
                ' entries in their lists without a trailing comma, so any new column must add that
                ' comma here.
                cmd.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNamefldKillGroupCode)
                ' The insert runs here. The affected-row count it returns is not used; success is
                ' judged only by the absence of an exception.
                cmd.ExecuteNonQuery()
            End Using

            ' Get autokey
            Using cmd As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                ' The identity read has its own 30-second timeout. It runs on the same connection
                ' straight after the insert, because @@Identity reports the last identity value
                ' generated on that session in any scope. Any statement placed between the two
                ' that generates an identity value, including one fired by a trigger, would change
                ' the number returned.
                cmd.CommandTimeout = 30
                ' ExecuteScalar returns the first column of the first row as an Object. That value
                ' is written straight into the row's kill number field, so the caller's row holds
                ' the new key once this method returns normally.
                drRow.Item(FieldNamefldKillNumber) = cmd.ExecuteScalar
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is re-thrown unchanged rather than wrapped. It then stays
            ' distinguishable from ordinary data errors for whatever code is handling the abort.
            Throw
        Catch ex As Exception
            ' Every other exception becomes an ApplicationException. Its message names the method
            ' and the Kill table, and the original exception is kept as the inner exception so the
            ' server or conversion detail is still available. Callers only need to catch this one
            ' type to handle failures from either the insert or the identity read.
            Throw New ApplicationException("clsDbKill.InsertAutoKeys: Error inserting record to table ""Kill"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
