' Writes one record into the Kill table as a single parameterized INSERT, using a connection and
' transaction that the caller supplies and owns. The shared Insert method builds a statement whose
' column list and VALUES list pair up by position. It then binds one typed parameter per argument,
' turning Nothing strings and empty Nullable arguments into database NULLs. Nothing here opens the
' connection, begins the transaction, commits or rolls back, so the caller must do the setup first
' and decide the outcome afterwards. Any failure other than a thread abort comes back as an
' ApplicationException wrapping the original error.
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKill

#Region "Table Insert"

    ''' <summary>
    ''' Takes the connection and transaction first, then one argument per Kill column in the same
    ''' order as the column list below. The record number, date, weight, fat score and operator code
    ''' are plain value types, so they are always written and can never be NULL. A Date left at its
    ''' default value lies below the range of SQL DateTime, so such an insert fails. Nullable and
    ''' String arguments may be empty and then store NULL, except the grade code and the two bruise
    ''' strings. The method returns nothing, and success is signalled only by the absence of an
    ''' exception.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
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
      ByVal strfldKillGroupCode As String)

        ' The Try covers building the command, binding the parameters and running it. An error at
        ' any of these stages therefore ends in the same wrapped exception at the bottom of the
        ' method.
        Try
            ' SQL Server pairs the column list and the VALUES list by position, not by name, so
            ' both lists must keep the same order and length. Adding a column means adding it to
            ' both lists, adding an argument to the signature and binding a parameter of the same
            ' name below. The two RFID side columns and their parameters have no fld prefix, and
            ' they must be written exactly as shown.
            Dim strSQL As String = "INSERT INTO [Kill] (" & _
                "[fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], " & _
                "[fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], " & _
                "[fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], " & _
                 "[fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], " & _
                "[fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], " & _
                "[fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], " & _
                 "[fldPriceAdjust], [fldMuscleScore], [fldLotID], " & _
                "[fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], " & _
                "[fldEarTag], [fldKillNLISUploadNo], " & _
                "[fldKillLeftCondemedReason], " & _
                "[fldKillLeftCondemed], " & _
                "[fldKillRightCondemedReason], " & _
                 "[fldKillRightCondemed], " & _
                 "[fldKillTailtag], " & _
                 "[fldKillTareWeight], " & _
                "[fldKillDataModified], " & _
                 "[fldMSAGradeCode], [fldMSARib], " & _
                 "[fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], " & _
                "[fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], " & _
                "[fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], " & _
                "[fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], " & _
                  "[fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode]) " & _
                "VALUES (@fldKillNumber, @fldKillNLISNo, @fldKillDate, @fldKillWeight, " & _
                "@fldKillFatScore, @fldOperatorCode, @fldKillNLISExported, @fldRFID, " & _
                "@fldGradeCode, @fldBruiseRight, @fldBruiseLeft, " & _
                    "@fldBodyNo, @fldMSAOSS, @fldMSAFatDist, @fldMSAHumpHeight, " & _
                 "@fldMSADNABarcode, @fldMSAMeatColour, @fldMSAPHU, @fldMSAAUSMB, " & _
                "@fldMSAMB, @fldKillTrim, @fldKillDentition, " & _
                "@fldKillNote, @fldPriceAdjust, @fldMuscleScore, @fldLotID" & ", @fldKillRightSideWeight" & ", @fldKillLeftSideWeight" & ", @fldMSABoningGroup" & ", @fldEarTag" & ", @fldKillNLISUploadNo" _
                & ", @fldKillLeftCondemedReason" & ", @fldKillLeftCondemed" & ", @fldKillRightCondemedReason" & ", @fldKillRightCondemed" & ", @fldKillTailtag" & ", @fldKillTareWeight" & ", @fldKillDataModified" & ", @fldMSAGradeCode" & ", @fldMSARib" _
                & ", @fldMSARibFat" & ", @fldMSAEMA" & ", @fldMSAFatColour" & ", @fldMSALoinTemp" & ", @fldMSAGrader" & ", @fldKillSex" & ", @fldMSAChainNo" & ", @fldMSAHidePullerDamage" & ", @fldMSAFailMisc" _
                 & ", @fldMSAButtShape" & ", @fldMSAWeightClass" & ", @fldMSAIndex" & ", @fldMSAFatClass" & ", @fldKillDamageNote" & ", @fldKillDestinationID" & ", @fldKillLiveWgt" & ", @KillRFIDRight" & ", @KillRFIDLeft" & ", @fldKillStampHalal" & "" & ", @fldKillStampAA" & ", @fldKillGroupCode" & ")"

            ' Passing the transaction to the constructor enlists the statement in the caller's
            ' transaction. SqlClient refuses to run a command without it while the connection has
            ' a pending local transaction, and the connection must already be open. The Using
            ' block disposes the command on every exit, including the exception paths. The
            ' connection and transaction are left untouched.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' The limit is in seconds and applies to ExecuteNonQuery below. If the server
                ' takes longer, SqlClient raises a timeout error, which reaches the generic catch
                ' and is rethrown wrapped like any other failure.
                cmdToExecute.CommandTimeout = 30

                ' Long maps exactly onto BigInt's 64-bit range, so the record number is never
                ' truncated. It has no Nothing check because a Long always holds a value.
                cmdToExecute.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber

                'Kill NLIS No. field
                If strfldKillNLISNo Is Nothing Then
                    ' SqlClient treats a parameter whose Value is Nothing as not supplied, and the
                    ' statement then fails, so an absent string must be sent as DBNull.Value. Only
                    ' Nothing counts as absent here. A zero-length string passes the Is Nothing
                    ' test and is stored as a zero-length value rather than NULL.
                    cmdToExecute.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    ' No size is given for VarChar, so SqlClient sizes the parameter from the
                    ' string itself. The server then checks the text against the column's declared
                    ' length, and an over-long value makes the insert fail.
                    cmdToExecute.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = strfldKillNLISNo
                End If

                '(Mandatory fields)
                cmdToExecute.Parameters.Add("@fldKillDate", SqlDbType.DateTime).Value = dtfldKillDate
                ' Money keeps four decimal places, so a weight of 312.45678 is held as 312.4568,
                ' while 312.45 is stored unchanged.
                cmdToExecute.Parameters.Add("@fldKillWeight", SqlDbType.Money).Value = decfldKillWeight
                ' Short and SmallInt share the range -32768 to 32767, so fat score and operator
                ' code pass through without conversion loss.
                cmdToExecute.Parameters.Add("@fldKillFatScore", SqlDbType.SmallInt).Value = shtfldKillFatScore
                cmdToExecute.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode

                'MLA fields
                If Not blnfldKillNLISExported.HasValue Then
                    ' HasValue is False only when the caller passed Nothing. A supplied False is
                    ' stored as a 0 bit, so NULL and False stay distinct in the table.
                    cmdToExecute.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = DBNull.Value
                Else
                    ' Assigning the Nullable boxes its underlying Boolean, so the parameter
                    ' receives a plain True or False.
                    cmdToExecute.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = blnfldKillNLISExported
                End If
                If strfldRFID Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = strfldRFID
                End If
                ' These three strings are assigned with no Nothing check. If any of them is
                ' Nothing, SqlClient reports the parameter as not supplied and the whole insert
                ' fails with the wrapped exception. Callers must therefore pass a string, possibly
                ' zero-length, for the grade code and both bruise fields.
                cmdToExecute.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode
                cmdToExecute.Parameters.Add("@fldBruiseRight", SqlDbType.VarChar).Value = strfldBruiseRight
                cmdToExecute.Parameters.Add("@fldBruiseLeft", SqlDbType.VarChar).Value = strfldBruiseLeft
                If Not intfldBodyNo.HasValue Then
                    cmdToExecute.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = intfldBodyNo
                End If
                ' The MSA small-number fields follow the same rule as the Booleans. An empty
                ' Nullable stores NULL, and any supplied value, including 0, is stored as that
                ' number.
                If Not shtfldMSAOSS.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = shtfldMSAOSS
                End If

                If Not blnfldMSAFatDist.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = blnfldMSAFatDist
                End If
                If Not shtfldMSAHumpHeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = shtfldMSAHumpHeight
                End If
                If strfldMSADNABarcode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = strfldMSADNABarcode
                End If
                If strfldMSAMeatColour Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = strfldMSAMeatColour
                End If
                ' PHU and AUSMB are also bound as Money, so extra decimals are reduced to four
                ' places. For example, 5.623456 is held as 5.6235, while 5.62 is unchanged.
                If Not decfldMSAPHU.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = decfldMSAPHU
                End If
                If Not decfldMSAAUSMB.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = decfldMSAAUSMB
                End If

                ' Int parameters cover the full Integer range, so any value of a Nullable(Of
                ' Integer) fits without overflow.
                If Not intfldMSAMB.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = intfldMSAMB
                End If
                If Not intfldKillTrim.HasValue Then
                    cmdToExecute.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = intfldKillTrim
                End If
                If Not intfldKillDentition.HasValue Then
                    cmdToExecute.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = intfldKillDentition
                End If

                If strfldKillNote Is Nothing Then
                    ' The note is bound as NVarChar and keeps any Unicode text as given. The
                    ' VarChar fields around it are sent as non-Unicode text, so characters outside
                    ' the database code page may be altered.
                    cmdToExecute.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = strfldKillNote
                End If
                If Not decfldPriceAdjust.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = decfldPriceAdjust
                End If
                If strfldMuscleScore Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = strfldMuscleScore
                End If

                ' An absent lot ID is stored as NULL. A supplied 0 is a value and is written as 0,
                ' so callers must pass Nothing, not zero, to leave the lot unset.
                If Not lngfldLotID.HasValue Then
                    cmdToExecute.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                End If
                'ver:1.7.108
                If Not decfldKillRightSideWeight.HasValue Then
                    ' The side weights are bound independently of fldKillWeight. Nothing here
                    ' checks that left plus right matches the total weight, so such a check is
                    ' left to the caller or the database.
                    cmdToExecute.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = decfldKillRightSideWeight
                End If
                If Not decfldKillLeftSideWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = decfldKillLeftSideWeight
                End If
                If strfldMSABoningGroup Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = strfldMSABoningGroup
                End If
                If strfldEarTag Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = strfldEarTag
                End If
                If strfldKillNLISUploadNo Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = strfldKillNLISUploadNo
                End If
                'Left Condemned Reason
                If strfldKillLeftCondemedReason Is Nothing Then
                    ' Each side's condemned reason and condemned value are bound separately. A
                    ' reason can be stored for a side whose condemned value is NULL, or the other
                    ' way round, because no pairing check is made here.
                    cmdToExecute.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = strfldKillLeftCondemedReason
                End If

                'Left Condemed
                If strfldKillLeftCondemed Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = strfldKillLeftCondemed
                End If

                'KillRight Condemned Reason
                If strfldKillRightCondemedReason Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = strfldKillRightCondemedReason
                End If

                If strfldKillRightCondemed Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = strfldKillRightCondemed
                End If
                'end ver:1.7.108
                If strfldKillTailtag Is Nothing Then
                    ' The tail tag follows the general string rule: Nothing stores NULL, and
                    ' anything else, including a zero-length string, is stored as given.
                    cmdToExecute.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = strfldKillTailtag
                End If
                'Kill Tare Weight
                If Not decfldKillTareWeight.HasValue Then
                    ' Tare weight is stored as given, to four decimal places. It is not subtracted
                    ' from the kill weight here.
                    cmdToExecute.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = decfldKillTareWeight
                End If

                'Modified Flag
                If Not blnfldKillDataModified.HasValue Then
                    ' Every column appears in the INSERT list, so a default defined on the table
                    ' never applies to this row. Passing Nothing for the modified flag stores an
                    ' explicit NULL rather than any database default.
                    cmdToExecute.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = blnfldKillDataModified
                End If

                ' The MSA grade code here is a Nullable(Of Short) bound as SmallInt. It is
                ' separate from the string grade code bound earlier, and both are written
                ' independently.
                If Not shtfldMSAGradeCode.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = shtfldMSAGradeCode
                End If
                If Not shtfldMSARib.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = shtfldMSARib
                End If
                If Not shtfldMSARibFat.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = shtfldMSARibFat
                End If
                If Not shtfldMSAEMA.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = shtfldMSAEMA
                End If
                If Not shtfldMSAFatColour.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = shtfldMSAFatColour
                End If
                If Not decfldMSALoinTemp.HasValue Then
                    ' Loin temperature uses Money as well. A reading such as -1.23456 is held as
                    ' -1.2346, and negative values are accepted.
                    cmdToExecute.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = decfldMSALoinTemp
                End If
                If strfldMSAGrader Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = strfldMSAGrader
                End If
                If strfldKillSex Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = strfldKillSex
                End If

                ' The chain number, hide puller damage, fail and index fields are all Int. An
                ' empty argument stores NULL and a supplied 0 stores 0.
                If Not intfldMSAChainNo.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = intfldMSAChainNo
                End If
                If Not intfldMSAHidePullerDamage.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = intfldMSAHidePullerDamage
                End If
                If Not intfldMSAFailMisc.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = intfldMSAFailMisc
                End If
                If strfldMSAButtShape Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = strfldMSAButtShape
                End If

                If Not intfldMSAWeightClass.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = intfldMSAWeightClass
                End If
                If Not intfldMSAIndex.HasValue Then
                    cmdToExecute.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = intfldMSAIndex
                End If
                ' The fat class and damage note are VarChar like most text fields, so the same
                ' code-page and column-length rules apply.
                If strfldMSAFatClass Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = strfldMSAFatClass
                End If
                If strfldKillDamageNote Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = strfldKillDamageNote
                End If
                'Destination
                If Not lngfldKillDestinationID.HasValue Then
                    ' The destination ID is bound as BigInt to match its Nullable(Of Long)
                    ' argument. It stores NULL when absent.
                    cmdToExecute.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = lngfldKillDestinationID
                End If
                'Kill Live Weight
                If Not decfldKillLiveWgt.HasValue Then
                    ' Live weight is the one field bound as SqlDbType.Decimal, not Money, with no
                    ' precision or scale set, so SqlClient takes both from the value. The column's
                    ' own scale then decides the stored figure. For example, if the column had two
                    ' decimal places, 450.125 would be stored as 450.13.
                    cmdToExecute.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = decfldKillLiveWgt
                End If
                ' Kill RFIDRight.
                If strKillRFIDRight Is Nothing Then
                    ' Both RFID side values are bound as NVarChar, unlike the single fldRFID
                    ' field, which is VarChar.
                    cmdToExecute.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = strKillRFIDRight
                End If
                ' Kill RFIDLeft.
                If strKillRFIDLeft Is Nothing Then
                    cmdToExecute.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = strKillRFIDLeft
                End If
                ' Kill StampHalal.
                If Not blnfldKillStampHalal.HasValue Then
                    ' Both stamp flags are three-state: Nothing stores NULL, False stores 0 and
                    ' True stores 1.
                    cmdToExecute.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = blnfldKillStampHalal
                End If
                ' Kill StampAA.
                If Not blnfldKillStampAA.HasValue Then
                    cmdToExecute.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = blnfldKillStampAA
                End If
                ' Kill GroupingCode.
                If strfldKillGroupCode Is Nothing Then
                    ' The group code is the last parameter and matches the final entry of the
                    ' VALUES list. Any new column must be bound with a parameter name that also
                    ' appears in that list.
                    cmdToExecute.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = strfldKillGroupCode
                End If

                ' The statement runs once. The affected-row count returned by ExecuteNonQuery is
                ' discarded. A rejected row raises an exception rather than returning zero, for
                ' example on a key, constraint or length violation or a conversion error.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A plain Throw rethrows the abort unchanged, with its stack trace intact. This catch
            ' must stay above the general Exception catch, or the abort would be wrapped as an
            ' ApplicationException like any other error.
            Throw

        Catch ex As Exception
            ' Every other error is wrapped in an ApplicationException. The message names the
            ' method and table and appends the original message. The original is kept as
            ' InnerException, so a caller can still inspect it, for example a SqlException's error
            ' number. No rollback happens here; the caller owns the transaction and must end it.
            Throw New ApplicationException("clsDbKill.Insert: Error inserting record to table ""Kill"": " + ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
