' Inserts one row into the Kill table and keeps the key values the caller supplies instead of
' letting SQL Server generate the identity value. It wraps the INSERT between IDENTITY_INSERT ON
' and OFF statements in a single batch. Each column value is read from a clsDrKill row by its
' field-name constant and passed as a typed SQL parameter. Each call opens and disposes its own
' connection, built from the global PCS connection string. Failures come back to the caller as an
' ApplicationException that wraps the original error, except thread aborts, which pass through
' untouched.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKill

    ''' <summary>
    ''' The drRow argument must be able to return a value for every field-name constant used below.
    ''' A DBNull value is sent to the database as SQL NULL, so the table's own nullability and
    ''' constraints decide whether a missing value is accepted.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbKill.clsDrKill)
        ' The Try covers opening the connection, reading values from drRow and executing the
        ' batch, so a failure in any of these steps reaches the same handlers.
        Try
            ' All three statements run as one batch in the same session, which is what lets the
            ' IDENTITY_INSERT setting apply to the INSERT. SQL Server only accepts explicit
            ' identity values when a column list is given, so the list here must name the identity
            ' column. The column list, the VALUES list and the parameters added below line up by
            ' position and name. Adding a column therefore takes three matching edits. A key that
            ' already exists makes the INSERT fail, and that error is wrapped at the bottom.
            Dim strSQL As String = _
                                "SET IDENTITY_INSERT [Kill] ON; INSERT INTO [Kill] " & _
                                     "([fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], " & _
                                     "[fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], " & _
                                     "[fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], " & _
                                     "[fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], " & _
                                     "[fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], " & _
                                     "[fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], " & _
                                     "[fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], " & _
                                     "[fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], " & _
                                     "[fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], " & _
                                     "[KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode]) " & _
                                "VALUES (@fldKillNumber, @fldKillNLISNo, @fldKillDate, @fldKillWeight, @fldKillFatScore, @fldOperatorCode, @fldKillNLISExported, " & _
                                        "@fldRFID, @fldGradeCode, @fldBruiseRight, @fldBruiseLeft, @fldBodyNo, @fldMSAOSS, @fldMSAFatDist, " & _
                                        "@fldMSAHumpHeight, @fldMSADNABarcode, @fldMSAMeatColour, @fldMSAPHU, @fldMSAAUSMB, @fldMSAMB, @fldKillTrim, " & _
                                        "@fldKillDentition, @fldKillNote, @fldPriceAdjust, @fldMuscleScore, @fldLotID, @fldKillRightSideWeight, @fldKillLeftSideWeight, " & _
                                        "@fldMSABoningGroup, @fldEarTag, @fldKillNLISUploadNo, @fldKillLeftCondemedReason, @fldKillLeftCondemed, " & _
                                        "@fldKillRightCondemedReason, @fldKillRightCondemed, @fldKillTailtag, @fldKillTareWeight, @fldKillDataModified, " & _
                                        "@fldMSAGradeCode, @fldMSARib, @fldMSARibFat, @fldMSAEMA, @fldMSAFatColour, @fldMSALoinTemp, @fldMSAGrader, " & _
                                        "@fldKillSex, @fldMSAChainNo, @fldMSAHidePullerDamage, @fldMSAFailMisc, @fldMSAButtShape, @fldMSAWeightClass, " & _
                                        "@fldMSAIndex, @fldMSAFatClass, @fldKillDamageNote, @fldKillDestinationID, @fldKillLiveWgt, @KillRFIDRight, " & _
                                        "@KillRFIDLeft, @fldKillStampHalal, @fldKillStampAA, @fldKillGroupCode); SET IDENTITY_INSERT [Kill] OFF"
            ' The Using block disposes the connection on every path, including when the INSERT
            ' throws. This means a failed insert does not leave a connection open.
            Using sqlConnection1 As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConnection1.Open()
                Using cmd As New SqlCommand(strSQL, sqlConnection1)
                    ' Thirty seconds is also the SqlCommand default. A timeout raises a
                    ' SqlException, which the general handler below wraps.
                    cmd.CommandTimeout = 30
                    ' Each parameter has an explicit SqlDbType, and the provider converts the row
                    ' value to it when the command executes. A value that cannot convert, such as
                    ' non-numeric text for a BigInt, fails at ExecuteNonQuery and not here.
                    cmd.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldKillNumber)
                    ' VarChar parameters are added without a size, so the provider takes the size
                    ' from each value. Text longer than the column allows is rejected by the
                    ' server.
                    cmd.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldKillNLISNo)
                    cmd.Parameters.Add("@fldKillDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldKillDate)
                    ' The Money type carries exactly four decimal places. For example, a weight of
                    ' 212.34567 is stored as 212.3457.
                    cmd.Parameters.Add("@fldKillWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldKillWeight)
                    cmd.Parameters.Add("@fldKillFatScore", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldKillFatScore)
                    cmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldOperatorCode)
                    ' Bit parameters take Boolean values, with True stored as 1 and False stored
                    ' as 0.
                    cmd.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = drRow.Item(FieldNamefldKillNLISExported)
                    cmd.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldRFID)
                    cmd.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldGradeCode)
                    cmd.Parameters.Add("@fldBruiseRight", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldBruiseRight)
                    cmd.Parameters.Add("@fldBruiseLeft", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldBruiseLeft)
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
                    ' Only the NVarChar parameters, which are this note, both RFID side values and
                    ' the group code, are sent as Unicode. Characters in VarChar values that the
                    ' database's code page cannot represent may not survive.
                    cmd.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = drRow.Item(FieldNamefldKillNote)
                    cmd.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = drRow.Item(FieldNamefldPriceAdjust)
                    cmd.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMuscleScore)
                    ' The lot ID is passed as BigInt. It must therefore fit a 64-bit signed
                    ' integer, or the insert fails at execution.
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
                    ' No precision or scale is set for this Decimal parameter, so the provider
                    ' derives both from the value it is given.
                    cmd.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldKillLiveWgt)
                    ' These two names have no fld prefix, matching the KillRFIDRight and
                    ' KillRFIDLeft columns in the statement above.
                    cmd.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKillRFIDRight)
                    cmd.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = drRow.Item(FieldNameKillRFIDLeft)
                    cmd.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = drRow.Item(FieldNamefldKillStampHalal)
                    cmd.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = drRow.Item(FieldNamefldKillStampAA)
                    cmd.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = drRow.Item(FieldNamefldKillGroupCode)
                    ' The affected-row count is not checked. Success means only that no exception
                    ' was raised.
                    cmd.ExecuteNonQuery()
                End Using
                ' The connection is closed explicitly once the insert succeeds. On failure,
                ' disposal by the Using block closes it instead.
                sqlConnection1.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrowing keeps a thread abort as its own exception type, so callers still see an
            ' abort and not a wrapped database error.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with a message that names the Kill table. The
            ' original exception is kept as InnerException, so callers can still inspect details
            ' such as a SqlException error number. The message text says clsDbKill.Insert, which
            ' is worth knowing when searching logs for this method.
            Throw New ApplicationException("clsDbKill.Insert: Error inserting record to table ""Kill"": " & ex.Message, ex)
        End Try
    End Sub

End Class
