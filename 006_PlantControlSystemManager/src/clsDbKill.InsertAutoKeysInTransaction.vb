' Inserts one record into the Kill table from a typed data row, then reads back the key the
' database generated for it and stores that key in the same row. The statement text is built from
' the class's field-name constants, so each column name also serves as its parameter name once an
' "@" is put in front of it. The values are bound as typed parameters read from the row under
' those same names. The insert and the key read both run on the caller's connection and
' transaction, and the read must follow the insert directly. Any failure other than a thread abort
' is rethrown as one wrapped exception that names the table.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbKill

    'Database field name constants


#Region " Insert Sub with auto key retrieval "

    '''**********************************************************************
    ''' <summary>
    '''  Procedure:       InsertAutoKeys  
    ''' </summary>
    ''' <param name="scConnection">The sql connection to use.</param>
    ''' <param name="stTransaction">Transaction in which to execute this data modification, if any.</param>
    ''' <param name="drRow">Row record in dataset, it must have 
    '''             a corresponding dbase record.</param>
    '''***********************************************************************
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDbKill.clsDrKill)

        ' Holds the complete INSERT text. It is built fresh on every call, but only from the
        ' class's name constants and never from row data.
        Dim sSql As String

        ' One Try covers both commands, so a failure in the insert or in the key read reaches the
        ' caller in the same wrapped form.
        Try

            ' The column list and the VALUES list must keep the same 60 names in the same order,
            ' because SQL pairs them by position. A name added to one list and not the other fails
            ' at execution. The key column FieldNamefldKillNumber is left out because the database
            ' assigns it, and it is read back afterwards. Brackets let column names that are
            ' reserved words work. For example, if a constant held "KillDate", its two fragments
            ' would be "[KillDate], " in the column list and "@KillDate, " in the VALUES list.
            sSql = "INSERT INTO [Kill] (" & _
              "[" & clsDbKill.FieldNamefldKillNLISNo & "], " & _
              "[" & clsDbKill.FieldNamefldKillDate & "], " & _
              "[" & clsDbKill.FieldNamefldKillWeight & "], " & _
              "[" & clsDbKill.FieldNamefldKillFatScore & "], " & _
              "[" & clsDbKill.FieldNamefldOperatorCode & "], " & _
              "[" & clsDbKill.FieldNamefldKillNLISExported & "], " & _
              "[" & clsDbKill.FieldNamefldRFID & "], " & _
              "[" & clsDbKill.FieldNamefldGradeCode & "], " & _
              "[" & clsDbKill.FieldNamefldBruiseRight & "], " & _
              "[" & clsDbKill.FieldNamefldBruiseLeft & "], " & _
              "[" & clsDbKill.FieldNamefldBodyNo & "], " & _
              "[" & clsDbKill.FieldNamefldMSAOSS & "], " & _
              "[" & clsDbKill.FieldNamefldMSAFatDist & "], " & _
              "[" & clsDbKill.FieldNamefldMSAHumpHeight & "], " & _
              "[" & clsDbKill.FieldNamefldMSADNABarcode & "], " & _
              "[" & clsDbKill.FieldNamefldMSAMeatColour & "], " & _
              "[" & clsDbKill.FieldNamefldMSAPHU & "], " & _
              "[" & clsDbKill.FieldNamefldMSAAUSMB & "], " & _
              "[" & clsDbKill.FieldNamefldMSAMB & "], " & _
              "[" & clsDbKill.FieldNamefldKillTrim & "], " & _
              "[" & clsDbKill.FieldNamefldKillDentition & "], " & _
              "[" & clsDbKill.FieldNamefldKillNote & "], " & _
              "[" & clsDbKill.FieldNamefldPriceAdjust & "], " & _
              "[" & clsDbKill.FieldNamefldMuscleScore & "], " & _
              "[" & clsDbKill.FieldNamefldLotID & "], " & _
              "[" & clsDbKill.FieldNamefldKillRightSideWeight & "], " & _
              "[" & clsDbKill.FieldNamefldKillLeftSideWeight & "], " & _
              "[" & clsDbKill.FieldNamefldMSABoningGroup & "], " & _
              "[" & clsDbKill.FieldNamefldEarTag & "], " & _
              "[" & clsDbKill.FieldNamefldKillNLISUploadNo & "], " & _
              "[" & clsDbKill.FieldNamefldKillLeftCondemedReason & "], " & _
              "[" & clsDbKill.FieldNamefldKillLeftCondemed & "], " & _
              "[" & clsDbKill.FieldNamefldKillRightCondemedReason & "], " & _
              "[" & clsDbKill.FieldNamefldKillRightCondemed & "], " & _
              "[" & clsDbKill.FieldNamefldKillTailtag & "], " & _
              "[" & clsDbKill.FieldNamefldKillTareWeight & "], " & _
              "[" & clsDbKill.FieldNamefldKillDataModified & "], " & _
              "[" & clsDbKill.FieldNamefldMSAGradeCode & "], " & _
              "[" & clsDbKill.FieldNamefldMSARib & "], " & _
              "[" & clsDbKill.FieldNamefldMSARibFat & "], " & _
              "[" & clsDbKill.FieldNamefldMSAEMA & "], " & _
              "[" & clsDbKill.FieldNamefldMSAFatColour & "], " & _
              "[" & clsDbKill.FieldNamefldMSALoinTemp & "], " & _
              "[" & clsDbKill.FieldNamefldMSAGrader & "], " & _
              "[" & clsDbKill.FieldNamefldKillSex & "], " & _
              "[" & clsDbKill.FieldNamefldMSAChainNo & "], " & _
              "[" & clsDbKill.FieldNamefldMSAHidePullerDamage & "], " & _
              "[" & clsDbKill.FieldNamefldMSAFailMisc & "], " & _
              "[" & clsDbKill.FieldNamefldMSAButtShape & "], " & _
              "[" & clsDbKill.FieldNamefldMSAWeightClass & "], " & _
              "[" & clsDbKill.FieldNamefldMSAIndex & "], " & _
              "[" & clsDbKill.FieldNamefldMSAFatClass & "], " & _
              "[" & clsDbKill.FieldNamefldKillDamageNote & "], " & _
              "[" & clsDbKill.FieldNamefldKillDestinationID & "], " & _
              "[" & clsDbKill.FieldNamefldKillLiveWgt & "], " & _
              "[" & clsDbKill.FieldNameKillRFIDRight & "], " & _
              "[" & clsDbKill.FieldNameKillRFIDLeft & "], " & _
              "[" & clsDbKill.FieldNamefldKillStampHalal & "], " & _
              "[" & clsDbKill.FieldNamefldKillStampAA & "], " & _
              "[" & clsDbKill.FieldNamefldKillGroupCode & "]) VALUES (" & _
              "@" & clsDbKill.FieldNamefldKillNLISNo & ", " & _
              "@" & clsDbKill.FieldNamefldKillDate & ", " & _
              "@" & clsDbKill.FieldNamefldKillWeight & ", " & _
              "@" & clsDbKill.FieldNamefldKillFatScore & ", " & _
              "@" & clsDbKill.FieldNamefldOperatorCode & ", " & _
              "@" & clsDbKill.FieldNamefldKillNLISExported & ", " & _
              "@" & clsDbKill.FieldNamefldRFID & ", " & _
              "@" & clsDbKill.FieldNamefldGradeCode & ", " & _
              "@" & clsDbKill.FieldNamefldBruiseRight & ", " & _
              "@" & clsDbKill.FieldNamefldBruiseLeft & ", " & _
              "@" & clsDbKill.FieldNamefldBodyNo & ", " & _
              "@" & clsDbKill.FieldNamefldMSAOSS & ", " & _
              "@" & clsDbKill.FieldNamefldMSAFatDist & ", " & _
              "@" & clsDbKill.FieldNamefldMSAHumpHeight & ", " & _
              "@" & clsDbKill.FieldNamefldMSADNABarcode & ", " & _
              "@" & clsDbKill.FieldNamefldMSAMeatColour & ", " & _
              "@" & clsDbKill.FieldNamefldMSAPHU & ", " & _
              "@" & clsDbKill.FieldNamefldMSAAUSMB & ", " & _
              "@" & clsDbKill.FieldNamefldMSAMB & ", " & _
              "@" & clsDbKill.FieldNamefldKillTrim & ", " & _
              "@" & clsDbKill.FieldNamefldKillDentition & ", " & _
              "@" & clsDbKill.FieldNamefldKillNote & ", " & _
              "@" & clsDbKill.FieldNamefldPriceAdjust & ", " & _
              "@" & clsDbKill.FieldNamefldMuscleScore & ", " & _
              "@" & clsDbKill.FieldNamefldLotID & ", " & _
              "@" & clsDbKill.FieldNamefldKillRightSideWeight & ", " & _
              "@" & clsDbKill.FieldNamefldKillLeftSideWeight & ", " & _
              "@" & clsDbKill.FieldNamefldMSABoningGroup & ", " & _
              "@" & clsDbKill.FieldNamefldEarTag & ", " & _
              "@" & clsDbKill.FieldNamefldKillNLISUploadNo & ", " & _
              "@" & clsDbKill.FieldNamefldKillLeftCondemedReason & ", " & _
              "@" & clsDbKill.FieldNamefldKillLeftCondemed & ", " & _
              "@" & clsDbKill.FieldNamefldKillRightCondemedReason & ", " & _
              "@" & clsDbKill.FieldNamefldKillRightCondemed & ", " & _
              "@" & clsDbKill.FieldNamefldKillTailtag & ", " & _
              "@" & clsDbKill.FieldNamefldKillTareWeight & ", " & _
              "@" & clsDbKill.FieldNamefldKillDataModified & ", " & _
              "@" & clsDbKill.FieldNamefldMSAGradeCode & ", " & _
              "@" & clsDbKill.FieldNamefldMSARib & ", " & _
              "@" & clsDbKill.FieldNamefldMSARibFat & ", " & _
              "@" & clsDbKill.FieldNamefldMSAEMA & ", " & _
              "@" & clsDbKill.FieldNamefldMSAFatColour & ", " & _
              "@" & clsDbKill.FieldNamefldMSALoinTemp & ", " & _
              "@" & clsDbKill.FieldNamefldMSAGrader & ", " & _
              "@" & clsDbKill.FieldNamefldKillSex & ", " & _
              "@" & clsDbKill.FieldNamefldMSAChainNo & ", " & _
              "@" & clsDbKill.FieldNamefldMSAHidePullerDamage & ", " & _
              "@" & clsDbKill.FieldNamefldMSAFailMisc & ", " & _
              "@" & clsDbKill.FieldNamefldMSAButtShape & ", " & _
              "@" & clsDbKill.FieldNamefldMSAWeightClass & ", " & _
              "@" & clsDbKill.FieldNamefldMSAIndex & ", " & _
              "@" & clsDbKill.FieldNamefldMSAFatClass & ", " & _
              "@" & clsDbKill.FieldNamefldKillDamageNote & ", " & _
              "@" & clsDbKill.FieldNamefldKillDestinationID & ", " & _
              "@" & clsDbKill.FieldNamefldKillLiveWgt & ", " & _
              "@" & clsDbKill.FieldNameKillRFIDRight & ", " & _
              "@" & clsDbKill.FieldNameKillRFIDLeft & ", " & _
              "@" & clsDbKill.FieldNamefldKillStampHalal & ", " & _
              "@" & clsDbKill.FieldNamefldKillStampAA & ", " & _
              "@" & clsDbKill.FieldNamefldKillGroupCode & ")"

            ' The connection must already be open, because this method never opens it. Passing
            ' stTransaction puts the insert inside the caller's transaction. SqlClient rejects a
            ' command that leaves this out while the connection has a pending transaction. When
            ' stTransaction is Nothing, the statement runs on its own.
            Using cmdSQL As New SqlClient.SqlCommand(sSql, scConnection, stTransaction)
                ' The command gets 30 seconds to finish. If it runs longer, SqlClient raises a
                ' timeout exception, and the Catch below wraps it.
                cmdSQL.CommandTimeout = 30

                ' There are 60 parameters, one for each placeholder. Each name must match its
                ' placeholder exactly, or the server reports an undeclared variable.
                With cmdSQL
                    ' Each value is copied straight from drRow with no conversion. A DBNull in the
                    ' row is sent as SQL NULL, so the table's column rules decide whether an empty
                    ' field is accepted. The SqlDbType fixes the type sent to the server instead
                    ' of inferring it from the value.
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillNLISNo, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillNLISNo)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillDate, SqlDbType.DateTime).Value = drRow.Item(clsDbKill.FieldNamefldKillDate)
                    ' Weights are sent as Money, which keeps four decimal places. A weight such as
                    ' 312.45 therefore arrives unchanged.
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillWeight, SqlDbType.Money).Value = drRow.Item(clsDbKill.FieldNamefldKillWeight)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillFatScore, SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldKillFatScore)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldOperatorCode, SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldOperatorCode)
                    ' Bit parameters take the row's Boolean value, where True is sent as 1 and
                    ' False as 0.
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillNLISExported, SqlDbType.Bit).Value = drRow.Item(clsDbKill.FieldNamefldKillNLISExported)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldRFID, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldRFID)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldGradeCode, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldGradeCode)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldBruiseRight, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldBruiseRight)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldBruiseLeft, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldBruiseLeft)
                    ' Int parameters carry 32-bit values. A row value outside that range makes
                    ' ExecuteNonQuery fail, and the failure is wrapped below.
                    .Parameters.Add("@" & clsDbKill.FieldNamefldBodyNo, SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldBodyNo)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAOSS, SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldMSAOSS)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAFatDist, SqlDbType.Bit).Value = drRow.Item(clsDbKill.FieldNamefldMSAFatDist)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAHumpHeight, SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldMSAHumpHeight)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSADNABarcode, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldMSADNABarcode)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAMeatColour, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldMSAMeatColour)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAPHU, SqlDbType.Money).Value = drRow.Item(clsDbKill.FieldNamefldMSAPHU)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAAUSMB, SqlDbType.Money).Value = drRow.Item(clsDbKill.FieldNamefldMSAAUSMB)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAMB, SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldMSAMB)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillTrim, SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldKillTrim)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillDentition, SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldKillDentition)
                    ' The note is sent as NVarChar, which is Unicode. The text columns bound as
                    ' VarChar use the server's non-Unicode code page instead.
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillNote, SqlDbType.NVarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillNote)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldPriceAdjust, SqlDbType.Money).Value = drRow.Item(clsDbKill.FieldNamefldPriceAdjust)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMuscleScore, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldMuscleScore)
                    ' The lot identifier is bound as BigInt, a 64-bit integer, as is the
                    ' destination identifier further down.
                    .Parameters.Add("@" & clsDbKill.FieldNamefldLotID, SqlDbType.BigInt).Value = drRow.Item(clsDbKill.FieldNamefldLotID)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillRightSideWeight, SqlDbType.Money).Value = drRow.Item(clsDbKill.FieldNamefldKillRightSideWeight)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillLeftSideWeight, SqlDbType.Money).Value = drRow.Item(clsDbKill.FieldNamefldKillLeftSideWeight)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSABoningGroup, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldMSABoningGroup)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldEarTag, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldEarTag)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillNLISUploadNo, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillNLISUploadNo)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillLeftCondemedReason, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillLeftCondemedReason)
                    ' The condemned flags for each side are bound as VarChar text, not Bit, unlike
                    ' the other yes/no style fields. The row must hold values that the table's
                    ' column accepts.
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillLeftCondemed, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillLeftCondemed)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillRightCondemedReason, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillRightCondemedReason)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillRightCondemed, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillRightCondemed)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillTailtag, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillTailtag)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillTareWeight, SqlDbType.Money).Value = drRow.Item(clsDbKill.FieldNamefldKillTareWeight)
                    ' This flag is written exactly as the row holds it. The insert does not set or
                    ' clear it itself.
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillDataModified, SqlDbType.Bit).Value = drRow.Item(clsDbKill.FieldNamefldKillDataModified)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAGradeCode, SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldMSAGradeCode)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSARib, SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldMSARib)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSARibFat, SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldMSARibFat)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAEMA, SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldMSAEMA)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAFatColour, SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldMSAFatColour)
                    ' Loin temperature is also sent as Money, so it keeps four decimal places like
                    ' the weights.
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSALoinTemp, SqlDbType.Money).Value = drRow.Item(clsDbKill.FieldNamefldMSALoinTemp)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAGrader, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldMSAGrader)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillSex, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillSex)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAChainNo, SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldMSAChainNo)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAHidePullerDamage, SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldMSAHidePullerDamage)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAFailMisc, SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldMSAFailMisc)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAButtShape, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldMSAButtShape)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAWeightClass, SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldMSAWeightClass)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAIndex, SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldMSAIndex)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldMSAFatClass, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldMSAFatClass)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillDamageNote, SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillDamageNote)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillDestinationID, SqlDbType.BigInt).Value = drRow.Item(clsDbKill.FieldNamefldKillDestinationID)
                    ' Live weight is bound as Decimal with no precision or scale set here.
                    ' SqlClient takes these from the value it is given.
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillLiveWgt, SqlDbType.Decimal).Value = drRow.Item(clsDbKill.FieldNamefldKillLiveWgt)
                    ' Both side RFID values are bound as NVarChar, while the main RFID field above
                    ' is bound as VarChar.
                    .Parameters.Add("@" & clsDbKill.FieldNameKillRFIDRight, SqlDbType.NVarChar).Value = drRow.Item(clsDbKill.FieldNameKillRFIDRight)
                    .Parameters.Add("@" & clsDbKill.FieldNameKillRFIDLeft, SqlDbType.NVarChar).Value = drRow.Item(clsDbKill.FieldNameKillRFIDLeft)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillStampHalal, SqlDbType.Bit).Value = drRow.Item(clsDbKill.FieldNamefldKillStampHalal)
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillStampAA, SqlDbType.Bit).Value = drRow.Item(clsDbKill.FieldNamefldKillStampAA)
                    ' The group code is the last parameter. It matches the last placeholder, which
                    ' is the one before the closing bracket in the VALUES list.
                    .Parameters.Add("@" & clsDbKill.FieldNamefldKillGroupCode, SqlDbType.NVarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillGroupCode)
                    ' Runs the insert. The count of rows affected is ignored. Any server error,
                    ' such as a constraint or type failure, throws and goes to the Catch blocks.
                    .ExecuteNonQuery()
                End With
            End Using

            ' Reads @@IDENTITY, the last identity value produced in this session. It must run on
            ' the same connection and transaction, straight after the insert and before any other
            ' insert on that connection, or it returns some other row's value.
            Using cmdSQL As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The key read gets the same 30-second limit as the insert.
                cmdSQL.CommandTimeout = 30

                ' ExecuteScalar returns the single value as an Object. Storing it in the key
                ' column means the caller's row holds the new key once the method returns. If no
                ' identity was produced, the value stored is DBNull.
                drRow.Item(clsDbKill.FieldNamefldKillNumber) = cmdSQL.ExecuteScalar
            End Using

        Catch exp As Threading.ThreadAbortException
            ' A thread abort is caught first and rethrown unchanged, so it is not turned into an
            ' ApplicationException by the general handler below.
            Throw
        Catch exp As Exception
            ' Wraps the failure with the method and table name, and keeps the original exception
            ' as InnerException so SQL error details and the stack stay available. Rolling back is
            ' left to the caller, who owns stTransaction.
            Throw New ApplicationException("clsDbKill.InsertAutoKeys: Error inserting record to table ""Kill"": " & exp.Message, exp)
        End Try

    End Sub

#End Region

End Class
