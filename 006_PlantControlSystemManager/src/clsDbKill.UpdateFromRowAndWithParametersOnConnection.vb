' Writes changes to one row of the SQL Server table Kill, found by its fldKillNumber, over a
' connection the caller supplies. One Update overload copies every listed column from a clsDrKill
' row into typed parameters of a fixed UPDATE statement. The other builds its SET list from the
' SqlParameter objects the caller passes, taking each column name from the parameter name. Both
' run the statement once with ExecuteNonQuery and leave the connection's lifetime to the caller.
' Both wrap any failure except a thread abort in an ApplicationException that keeps the original
' as its inner exception.
Option Explicit On
Option Strict On

#Region " Imports "

Imports System.Data.SqlClient

#End Region

Partial Friend NotInheritable Class clsDbKill

    ' Field names

    Friend Shared Sub Update(ByVal scConnection As SqlConnection,
                                       ByVal drRow As clsDbKill.clsDrKill)
        Try

            ' The statement overwrites every listed column, not just changed ones, so drRow must
            ' hold complete current values; any stale value in it is written back as is.
            ' fldKillNumber appears only in the WHERE clause, so the key itself is never changed
            ' by this method.
            Const strSQL As String = "UPDATE [Kill] SET " &
                "[fldKillNLISNo] = @fldKillNLISNo, " &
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

            ' The Using block disposes the command even when binding or execution throws. The
            ' connection is not disposed here and must already be open, since ExecuteNonQuery does
            ' not open it.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' 30 seconds is the same as the SqlCommand default; it is stated explicitly here.
                scCommand.CommandTimeout = 30
                ' SqlClient binds parameters by name, so adding the key first while it sits last
                ' in the SQL is fine. Each value is read from drRow through the class's field-name
                ' constants, and a DBNull.Value held there is sent as NULL.
                scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldKillNumber)
                ' No Size is set on the VarChar and NVarChar parameters, so SqlClient takes each
                ' size from the length of the value.
                scCommand.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = drRow(FieldNamefldKillNLISNo)
                scCommand.Parameters.Add("@fldKillDate", SqlDbType.DateTime).Value = drRow(FieldNamefldKillDate)
                ' Weights and similar fractional values go as Money, which keeps four decimal
                ' places, so any finer fraction is rounded to that scale by the server type.
                scCommand.Parameters.Add("@fldKillWeight", SqlDbType.Money).Value = drRow(FieldNamefldKillWeight)
                scCommand.Parameters.Add("@fldKillFatScore", SqlDbType.SmallInt).Value = drRow(FieldNamefldKillFatScore)
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                scCommand.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = drRow(FieldNamefldKillNLISExported)
                scCommand.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = drRow(FieldNamefldRFID)
                scCommand.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeCode)
                scCommand.Parameters.Add("@fldBruiseRight", SqlDbType.VarChar).Value = drRow(FieldNamefldBruiseRight)
                scCommand.Parameters.Add("@fldBruiseLeft", SqlDbType.VarChar).Value = drRow(FieldNamefldBruiseLeft)
                scCommand.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = drRow(FieldNamefldBodyNo)
                scCommand.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSAOSS)
                scCommand.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = drRow(FieldNamefldMSAFatDist)
                scCommand.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSAHumpHeight)
                scCommand.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = drRow(FieldNamefldMSADNABarcode)
                scCommand.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAMeatColour)
                scCommand.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = drRow(FieldNamefldMSAPHU)
                scCommand.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = drRow(FieldNamefldMSAAUSMB)
                scCommand.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = drRow(FieldNamefldMSAMB)
                scCommand.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = drRow(FieldNamefldKillTrim)
                scCommand.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = drRow(FieldNamefldKillDentition)
                ' fldKillNote, KillRFIDRight, KillRFIDLeft and fldKillGroupCode are the text
                ' columns sent as NVarChar (Unicode); all other text columns go as VarChar.
                scCommand.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = drRow(FieldNamefldKillNote)
                scCommand.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = drRow(FieldNamefldPriceAdjust)
                scCommand.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = drRow(FieldNamefldMuscleScore)
                scCommand.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = drRow(FieldNamefldLotID)
                scCommand.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = drRow(FieldNamefldKillRightSideWeight)
                scCommand.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = drRow(FieldNamefldKillLeftSideWeight)
                scCommand.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = drRow(FieldNamefldMSABoningGroup)
                scCommand.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = drRow(FieldNamefldEarTag)
                scCommand.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = drRow(FieldNamefldKillNLISUploadNo)
                scCommand.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = drRow(FieldNamefldKillLeftCondemedReason)
                scCommand.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = drRow(FieldNamefldKillLeftCondemed)
                scCommand.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = drRow(FieldNamefldKillRightCondemedReason)
                scCommand.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = drRow(FieldNamefldKillRightCondemed)
                scCommand.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = drRow(FieldNamefldKillTailtag)
                scCommand.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = drRow(FieldNamefldKillTareWeight)
                scCommand.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = drRow(FieldNamefldKillDataModified)
                scCommand.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSAGradeCode)
                scCommand.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSARib)
                scCommand.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSARibFat)
                scCommand.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSAEMA)
                scCommand.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSAFatColour)
                scCommand.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = drRow(FieldNamefldMSALoinTemp)
                scCommand.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAGrader)
                scCommand.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = drRow(FieldNamefldKillSex)
                scCommand.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = drRow(FieldNamefldMSAChainNo)
                scCommand.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = drRow(FieldNamefldMSAHidePullerDamage)
                scCommand.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = drRow(FieldNamefldMSAFailMisc)
                scCommand.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAButtShape)
                scCommand.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = drRow(FieldNamefldMSAWeightClass)
                scCommand.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = drRow(FieldNamefldMSAIndex)
                scCommand.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAFatClass)
                scCommand.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDamageNote)
                scCommand.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = drRow(FieldNamefldKillDestinationID)
                ' fldKillLiveWgt is the only value sent as Decimal rather than Money. Because no
                ' Precision or Scale is set, SqlClient infers them from the value.
                scCommand.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = drRow(FieldNamefldKillLiveWgt)
                scCommand.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = drRow(FieldNameKillRFIDRight)
                scCommand.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = drRow(FieldNameKillRFIDLeft)
                scCommand.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = drRow(FieldNamefldKillStampHalal)
                scCommand.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = drRow(FieldNamefldKillStampAA)
                scCommand.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldKillGroupCode)
                ' The affected-row count is discarded, so a fldKillNumber with no matching row
                ' completes without any error or signal to the caller.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException

            ' A thread abort is rethrown unchanged instead of being wrapped like other errors.
            Throw
        Catch ex As Exception

            ' Every other failure, whether from reading drRow, binding or the server, becomes an
            ' ApplicationException. Its message carries the method name and the original message,
            ' and the original is kept as InnerException for callers that need the SqlException
            ' details.
            Throw New ApplicationException("clsDbKill.Update: Error updating record in table ""Kill"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlConnection,
                                       ByVal lngfldKillNumber As Long,
                                       ByVal ParamArray aspParams() As SqlParameter)

        Try
            ' Collects one "[column] = @param" fragment per parameter, kept in the order the
            ' parameters were passed.
            Dim aList = New List(Of String)
            For Each sp As SqlParameter In aspParams
                ' The check runs inside Try, so its ApplicationException is caught below and
                ' wrapped again. The caller then sees a message that starts with
                ' "clsDbKill.Update: Error updating record" followed by this text.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' TrimStart strips every leading '@', so a name such as "@@x" maps to column [x]
                ' while still binding as @@x.
                aList.Add("[" & sp.ParameterName.TrimStart("@"c) & "]" & " = " & sp.ParameterName)
            Next

            ' With no parameters the SET list is empty, so the server rejects the statement. That
            ' error reaches the caller wrapped by the general catch below.
            Dim strSQL As String = "UPDATE [Kill] SET " & String.Join(", ", aList.ToArray) &
                " WHERE [fldKillNumber] = @fldKillNumber"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The key is bound from lngfldKillNumber as BigInt to match the WHERE clause
                ' appended above; it is not taken from aspParams.
                scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
                ' AddRange puts the caller's own parameter objects into this command's collection.
                ' SqlClient throws if a SqlParameter already belongs to another command's
                ' collection, so each call needs fresh instances.
                scCommand.Parameters.AddRange(aspParams)
                ' As with the row overload, the affected-row count is ignored, so a missing row
                ' raises no error.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException

            ' A thread abort passes through unwrapped, matching the row overload.
            Throw
        Catch ex As Exception

            ' Any other error, including the missing '@' check above, is wrapped with the same
            ' message prefix and keeps the original as InnerException.
            Throw New ApplicationException("clsDbKill.Update: Error updating record in table ""Kill"": " & ex.Message, ex)
        End Try
    End Sub

End Class
