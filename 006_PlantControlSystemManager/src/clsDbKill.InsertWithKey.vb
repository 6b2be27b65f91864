' Inserts one row into the SQL Server table [Kill], with IDENTITY_INSERT switched on so that an
' explicit value can be written to the table's identity column. The single shared method takes one
' argument per column and opens its own connection from Connection.PcsConnectionString. It binds
' every argument to a named parameter and runs one batch that turns IDENTITY_INSERT on, inserts
' the row and turns it off again. Optional values arrive as Nothing or as empty Nullable values
' and are written as SQL NULL, and nothing is returned to the caller. Any failure other than a
' thread abort reaches the caller as an ApplicationException that wraps the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKill

    ''' <summary>
    ''' The arguments map one-to-one, in order, onto the column list in strSQL. The value-typed
    ''' arguments (number, date, weight, fat score and operator code) are always written. Empty
    ''' Nullable arguments and String arguments that are Nothing become NULL, except
    ''' strfldGradeCode, strfldBruiseRight and strfldBruiseLeft, which are bound exactly as given.
    ''' Because the list is long and positional, swapping two adjacent arguments of the same type
    ''' still compiles, so call sites need to be checked against the column order.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldKillNumber As Long, ByVal strfldKillNLISNo As String, ByVal dtfldKillDate As Date, ByVal decfldKillWeight As Decimal, ByVal shtfldKillFatScore As Short, ByVal shtfldOperatorCode As Short, ByVal blnfldKillNLISExported As System.Nullable(Of Boolean), ByVal strfldRFID As String, ByVal strfldGradeCode As String, ByVal strfldBruiseRight As String, ByVal strfldBruiseLeft As String, ByVal intfldBodyNo As System.Nullable(Of Integer), ByVal shtfldMSAOSS As System.Nullable(Of Short), ByVal blnfldMSAFatDist As System.Nullable(Of Boolean), ByVal shtfldMSAHumpHeight As System.Nullable(Of Short), ByVal strfldMSADNABarcode As String, ByVal strfldMSAMeatColour As String, ByVal decfldMSAPHU As System.Nullable(Of Decimal), ByVal decfldMSAAUSMB As System.Nullable(Of Decimal), ByVal intfldMSAMB As System.Nullable(Of Integer), ByVal intfldKillTrim As System.Nullable(Of Integer), ByVal intfldKillDentition As System.Nullable(Of Integer), ByVal strfldKillNote As String, ByVal decfldPriceAdjust As System.Nullable(Of Decimal), ByVal strfldMuscleScore As String, ByVal lngfldLotID As System.Nullable(Of Long), ByVal decfldKillRightSideWeight As System.Nullable(Of Decimal), ByVal decfldKillLeftSideWeight As System.Nullable(Of Decimal), ByVal strfldMSABoningGroup As String, ByVal strfldEarTag As String, ByVal strfldKillNLISUploadNo As String, ByVal strfldKillLeftCondemedReason As String, ByVal strfldKillLeftCondemed As String, ByVal strfldKillRightCondemedReason As String, ByVal strfldKillRightCondemed As String, ByVal strfldKillTailtag As String, ByVal decfldKillTareWeight As System.Nullable(Of Decimal), ByVal blnfldKillDataModified As System.Nullable(Of Boolean), ByVal shtfldMSAGradeCode As System.Nullable(Of Short), ByVal shtfldMSARib As System.Nullable(Of Short), ByVal shtfldMSARibFat As System.Nullable(Of Short), ByVal shtfldMSAEMA As System.Nullable(Of Short), ByVal shtfldMSAFatColour As System.Nullable(Of Short), ByVal decfldMSALoinTemp As System.Nullable(Of Decimal), ByVal strfldMSAGrader As String, ByVal strfldKillSex As String, ByVal intfldMSAChainNo As System.Nullable(Of Integer), ByVal intfldMSAHidePullerDamage As System.Nullable(Of Integer), ByVal intfldMSAFailMisc As System.Nullable(Of Integer), ByVal strfldMSAButtShape As String, ByVal intfldMSAWeightClass As System.Nullable(Of Integer), ByVal intfldMSAIndex As System.Nullable(Of Integer), ByVal strfldMSAFatClass As String, ByVal strfldKillDamageNote As String, ByVal lngfldKillDestinationID As System.Nullable(Of Long), ByVal decfldKillLiveWgt As System.Nullable(Of Decimal), ByVal strKillRFIDRight As String, ByVal strKillRFIDLeft As String, ByVal blnfldKillStampHalal As System.Nullable(Of Boolean), ByVal blnfldKillStampAA As System.Nullable(Of Boolean), ByVal strfldKillGroupCode As String)

        ' All three statements run as one batch on the same session. This matters because
        ' IDENTITY_INSERT is a per-session setting and must be ON in the session that performs the
        ' INSERT. SQL Server lets only one table per session have it ON at a time, so turning it
        ' OFF at the end returns the session to normal. The column list and the VALUES list are
        ' matched by position, not by name, so both lists and the Add calls below must stay in
        ' step. A placeholder with no matching parameter makes the server reject the batch.
        Const strSQL As String = "SET IDENTITY_INSERT [Kill] ON; INSERT INTO [Kill] (" & _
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
                                 "[fldKillGroupCode]) " & _
                                 "VALUES (" & _
                                 "@fldKillNumber, " & _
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
                                 "@fldKillGroupCode); SET IDENTITY_INSERT [Kill] OFF"
        ' The Try covers creating and opening the connection, building the command and executing
        ' it, so connection errors, timeouts and constraint violations all reach the same handlers
        ' at the end.
        Try
            'connect to database using using code block to ensure that connection is closed and disposed even if an error occurs
            Using cnn As New SqlConnection(Connection.PcsConnectionString)

                'open database connection
                cnn.Open()

                'create command using using code block to ensure that command is disposed even if an error occurs
                Using cmd As New SqlCommand(strSQL, cnn)

                    'set sql command timeout
                    cmd.CommandTimeout = 30

                    'add parameters and values
                    cmd.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
                    ' String arguments are tested only for Nothing. A zero-length string passes
                    ' the test and is stored as it is, not as NULL.
                    If strfldKillNLISNo Is Nothing Then
                        ' DBNull.Value is needed because SqlClient treats a parameter whose Value
                        ' is Nothing as not supplied, and the server then rejects the query.
                        ' DBNull sends an explicit SQL NULL instead.
                        cmd.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        ' VarChar carries non-Unicode text, so characters outside the database
                        ' code page may be altered on the way in. Size is left unset, so SqlClient
                        ' takes it from the length of the string.
                        cmd.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = strfldKillNLISNo
                    End If
                    ' SQL datetime has a much narrower range than a VB Date, so an uninitialised
                    ' Date (Date.MinValue) falls below its lower bound and the insert fails. Its
                    ' precision is about a three-hundredth of a second, so sub-second times may
                    ' shift slightly when stored.
                    cmd.Parameters.Add("@fldKillDate", SqlDbType.DateTime).Value = dtfldKillDate
                    ' Money keeps exactly four decimal places, so a Decimal such as 312.75 is
                    ' written as 312.7500. The same mapping is used below for the side weights,
                    ' the tare weight, the price adjustment and several MSA readings.
                    cmd.Parameters.Add("@fldKillWeight", SqlDbType.Money).Value = decfldKillWeight
                    ' Short maps directly onto SmallInt (-32768 to 32767), so this and every other
                    ' Short argument always fits without a range check.
                    cmd.Parameters.Add("@fldKillFatScore", SqlDbType.SmallInt).Value = shtfldKillFatScore
                    ' Like the number, date, weight and fat score, the operator code is a plain
                    ' value type, so it is always written and can never be NULL.
                    cmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    ' On a Nullable, Is Nothing is True when HasValue is False. When a value is
                    ' present, assigning the Nullable to Value boxes only the underlying Boolean,
                    ' so the parameter receives True or False.
                    If blnfldKillNLISExported Is Nothing Then
                        cmd.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = blnfldKillNLISExported
                    End If
                    ' This RFID is sent as VarChar, while the per-side RFID values further down
                    ' are sent as NVarChar, so text here goes to the server as non-Unicode and
                    ' those go as Unicode.
                    If strfldRFID Is Nothing Then
                        cmd.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = strfldRFID
                    End If
                    ' Unlike the surrounding columns, grade code and both bruise values are bound
                    ' without a Nothing check. The caller must therefore pass a String for each of
                    ' these three, so that every placeholder in the batch has a value.
                    cmd.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode
                    cmd.Parameters.Add("@fldBruiseRight", SqlDbType.VarChar).Value = strfldBruiseRight
                    cmd.Parameters.Add("@fldBruiseLeft", SqlDbType.VarChar).Value = strfldBruiseLeft
                    ' Integer optionals use Int, a 32-bit type that matches Integer, so any
                    ' Integer value fits.
                    If intfldBodyNo Is Nothing Then
                        cmd.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        ' HasValue is True in this branch, so the boxed Integer is written. The
                        ' same Else pattern holds for every Nullable argument below.
                        cmd.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = intfldBodyNo
                    End If
                    If shtfldMSAOSS Is Nothing Then
                        cmd.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = shtfldMSAOSS
                    End If
                    If blnfldMSAFatDist Is Nothing Then
                        cmd.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = blnfldMSAFatDist
                    End If
                    If shtfldMSAHumpHeight Is Nothing Then
                        cmd.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = shtfldMSAHumpHeight
                    End If
                    If strfldMSADNABarcode Is Nothing Then
                        cmd.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = strfldMSADNABarcode
                    End If
                    If strfldMSAMeatColour Is Nothing Then
                        cmd.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = strfldMSAMeatColour
                    End If
                    ' This reading and the next one go through Money, so they are fixed to four
                    ' decimal places: 5.56, for example, is sent as 5.5600.
                    If decfldMSAPHU Is Nothing Then
                        cmd.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = decfldMSAPHU
                    End If
                    If decfldMSAAUSMB Is Nothing Then
                        cmd.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = decfldMSAAUSMB
                    End If
                    ' Trim, dentition and the MSA counts share the Int mapping. Negative values
                    ' are not rejected here and go straight to the server.
                    If intfldMSAMB Is Nothing Then
                        cmd.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = intfldMSAMB
                    End If
                    If intfldKillTrim Is Nothing Then
                        cmd.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = intfldKillTrim
                    End If
                    If intfldKillDentition Is Nothing Then
                        cmd.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = intfldKillDentition
                    End If
                    ' The note is bound as NVarChar, so Unicode text reaches the server unchanged,
                    ' unlike the VarChar fields around it.
                    If strfldKillNote Is Nothing Then
                        cmd.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = strfldKillNote
                    End If
                    ' Only an empty Nullable turns into NULL. An adjustment of 0 is written as
                    ' 0.0000, so NULL and zero stay distinct in the column.
                    If decfldPriceAdjust Is Nothing Then
                        cmd.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = decfldPriceAdjust
                    End If
                    If strfldMuscleScore Is Nothing Then
                        cmd.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = strfldMuscleScore
                    End If
                    ' Lot and destination identifiers use BigInt to match Long. An empty Nullable
                    ' stores NULL, so the row then carries no lot reference.
                    If lngfldLotID Is Nothing Then
                        cmd.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                    End If
                    ' The side weights are independent optionals: either, both or neither may be
                    ' NULL. Nothing here checks them against the total weight or the tare weight.
                    If decfldKillRightSideWeight Is Nothing Then
                        cmd.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = decfldKillRightSideWeight
                    End If
                    If decfldKillLeftSideWeight Is Nothing Then
                        cmd.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = decfldKillLeftSideWeight
                    End If
                    ' Boning group, ear tag and NLIS upload number follow the same rule as the
                    ' NLIS number above: Nothing becomes NULL, and any other string is stored as
                    ' given.
                    If strfldMSABoningGroup Is Nothing Then
                        cmd.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = strfldMSABoningGroup
                    End If
                    If strfldEarTag Is Nothing Then
                        cmd.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = strfldEarTag
                    End If
                    If strfldKillNLISUploadNo Is Nothing Then
                        cmd.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = strfldKillNLISUploadNo
                    End If
                    ' Each side's condemned flag and condemned reason are separate VarChar
                    ' parameters, so a reason can be stored without a flag and a flag without a
                    ' reason. No consistency check is made here.
                    If strfldKillLeftCondemedReason Is Nothing Then
                        cmd.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = strfldKillLeftCondemedReason
                    End If
                    If strfldKillLeftCondemed Is Nothing Then
                        cmd.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = strfldKillLeftCondemed
                    End If
                    If strfldKillRightCondemedReason Is Nothing Then
                        cmd.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = strfldKillRightCondemedReason
                    End If
                    If strfldKillRightCondemed Is Nothing Then
                        cmd.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = strfldKillRightCondemed
                    End If
                    If strfldKillTailtag Is Nothing Then
                        cmd.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = strfldKillTailtag
                    End If
                    ' The tare weight goes through Money like the kill weight. It is stored
                    ' independently, and no subtraction from any weight happens here.
                    If decfldKillTareWeight Is Nothing Then
                        cmd.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = decfldKillTareWeight
                    End If
                    ' Bit stores True as 1 and False as 0. An empty Nullable gives NULL, which is
                    ' a third state distinct from False.
                    If blnfldKillDataModified Is Nothing Then
                        cmd.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = blnfldKillDataModified
                    End If
                    ' The MSA grading block that follows (grade code, rib, rib fat, EMA and fat
                    ' colour) uses SmallInt throughout, so each value must fit a Short, which the
                    ' VB parameter type already enforces.
                    If shtfldMSAGradeCode Is Nothing Then
                        cmd.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = shtfldMSAGradeCode
                    End If
                    If shtfldMSARib Is Nothing Then
                        cmd.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = shtfldMSARib
                    End If
                    If shtfldMSARibFat Is Nothing Then
                        cmd.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = shtfldMSARibFat
                    End If
                    If shtfldMSAEMA Is Nothing Then
                        cmd.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = shtfldMSAEMA
                    End If
                    If shtfldMSAFatColour Is Nothing Then
                        cmd.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = shtfldMSAFatColour
                    End If
                    ' Loin temperature also goes through Money, so it keeps four decimal places,
                    ' and negative values are accepted.
                    If decfldMSALoinTemp Is Nothing Then
                        cmd.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = decfldMSALoinTemp
                    End If
                    If strfldMSAGrader Is Nothing Then
                        cmd.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = strfldMSAGrader
                    End If
                    If strfldKillSex Is Nothing Then
                        cmd.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = strfldKillSex
                    End If
                    If intfldMSAChainNo Is Nothing Then
                        cmd.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = intfldMSAChainNo
                    End If
                    If intfldMSAHidePullerDamage Is Nothing Then
                        cmd.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = intfldMSAHidePullerDamage
                    End If
                    If intfldMSAFailMisc Is Nothing Then
                        cmd.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = intfldMSAFailMisc
                    End If
                    If strfldMSAButtShape Is Nothing Then
                        cmd.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = strfldMSAButtShape
                    End If
                    If intfldMSAWeightClass Is Nothing Then
                        cmd.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = intfldMSAWeightClass
                    End If
                    If intfldMSAIndex Is Nothing Then
                        cmd.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = intfldMSAIndex
                    End If
                    If strfldMSAFatClass Is Nothing Then
                        cmd.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = strfldMSAFatClass
                    End If
                    If strfldKillDamageNote Is Nothing Then
                        cmd.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = strfldKillDamageNote
                    End If
                    ' Destination is a BigInt like the lot ID. The value is neither looked up nor
                    ' validated here, so any check that it exists happens only on the server when
                    ' the batch runs.
                    If lngfldKillDestinationID Is Nothing Then
                        cmd.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = lngfldKillDestinationID
                    End If
                    ' Live weight is the only weight bound as Decimal rather than Money. With no
                    ' Precision or Scale set on the parameter, SqlClient derives them from the
                    ' value: 480.5, for example, is sent with scale 1, and the server converts it
                    ' to the column's own type.
                    If decfldKillLiveWgt Is Nothing Then
                        cmd.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = decfldKillLiveWgt
                    End If
                    ' The per-side RFID columns and parameters lack the fld prefix that the others
                    ' have. These names must match strSQL exactly, or the placeholder goes unbound
                    ' and the batch is rejected.
                    If strKillRFIDRight Is Nothing Then
                        cmd.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = strKillRFIDRight
                    End If
                    If strKillRFIDLeft Is Nothing Then
                        cmd.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = strKillRFIDLeft
                    End If
                    ' The two stamp flags are independent Bit values. A row can carry both, either
                    ' or neither of them, or NULL when the caller passes an empty Nullable.
                    If blnfldKillStampHalal Is Nothing Then
                        cmd.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = blnfldKillStampHalal
                    End If
                    If blnfldKillStampAA Is Nothing Then
                        cmd.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = blnfldKillStampAA
                    End If
                    ' Group code is the last column in strSQL. A new column added after it also
                    ' needs a placeholder before the closing parenthesis of VALUES and a matching
                    ' Add here.
                    If strfldKillGroupCode Is Nothing Then
                        cmd.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = strfldKillGroupCode
                    End If

                    'execute insert
                    cmd.ExecuteNonQuery()

                End Using

                'close database connection
                cnn.Close()

            End Using

        Catch exp As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged with Throw so that it keeps its type
            ' and stack trace instead of being wrapped by the general handler below. By the time
            ' it propagates, the Using blocks have already disposed the command and the
            ' connection.
            Throw
        Catch exp As Exception
            ' Every other failure is wrapped in an ApplicationException whose message names the
            ' method and the table. This includes a SqlException from a constraint violation, the
            ' 30-second command timeout or a bad connection string. InnerException keeps the
            ' original error, so callers can still reach the SQL error number.
            Throw New ApplicationException("clsDbKill.Insert: Error inserting record to table ""Kill"": " & exp.Message, exp)
        End Try

    End Sub

End Class
