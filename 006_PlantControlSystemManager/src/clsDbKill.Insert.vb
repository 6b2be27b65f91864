' Inserts one row into the Kill table of the PCS database and returns the identity value that SQL
' Server generates for it. The shared Insert function builds a fixed INSERT statement with one
' named parameter per column. It binds every argument to its parameter with an explicit SQL type
' and executes the statement. Then, on the same open connection, it reads @@IDENTITY to get the
' new key. Nullable arguments and most string arguments that arrive as Nothing are stored as
' database NULL, and any failure except a thread abort is rethrown wrapped in an
' ApplicationException that names the table.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbKill

#Region " Data insert "

    ''' <summary>
    '''     Insert a new record into the table "Kill".
    ''' </summary>
    ''' <returns>The new keyfield value(s).</returns>
    Friend Shared Function Insert(ByVal strfldKillNLISNo As String, ByVal dtfldKillDate As Date, _
        ByVal decfldKillWeight As Decimal, ByVal shtfldKillFatScore As Short, ByVal shtfldOperatorCode As Short, _
        ByVal blnfldKillNLISExported As Nullable(Of Boolean), ByVal strfldRFID As String, _
        ByVal strfldGradeCode As String, ByVal strfldBruiseRight As String, ByVal strfldBruiseLeft As String, _
        ByVal intfldBodyNo As Nullable(Of Int32), ByVal shtfldMSAOSS As Nullable(Of Int16), ByVal blnfldMSAFatDist As Nullable(Of Boolean), _
        ByVal shtfldMSAHumpHeight As Nullable(Of Short), ByVal strfldMSADNABarcode As String, ByVal strfldMSAMeatColour As String, _
        ByVal decfldMSAPHU As Nullable(Of Decimal), ByVal decfldMSAAUSMB As Nullable(Of Decimal), _
        ByVal intfldMSAMB As Nullable(Of Int32), _
        ByVal intfldKillTrim As Nullable(Of Int32), ByVal intfldKillDentition As Nullable(Of Int32), _
        ByVal strfldKillNote As String, ByVal decfldPriceAdjust As Nullable(Of Decimal), ByVal strfldMuscleScore As String, _
        ByVal lngfldLotID As Nullable(Of Int64), _
        ByVal decfldKillRightSideWeight As Nullable(Of Decimal), ByVal decfldKillLeftSideWeight As Nullable(Of Decimal), _
        ByVal strfldMSABoningGroup As String,
        ByVal strfldEarTag As String, ByVal strfldKillNLISUploadNo As String,
        ByVal strfldKillLeftCondemedReason As String, ByVal strfldKillLeftCondemed As String,
        ByVal strfldKillRightCondemedReason As String, ByVal strfldKillRightCondemed As String,
        ByVal strfldKillTailtag As String, ByVal decfldKillTareWeight As Nullable(Of Decimal),
        ByVal blnfldKillDataModified As Nullable(Of Boolean),
        ByVal shtfldMSAGradeCode As Nullable(Of Short),
        ByVal shtfldMSARib As Nullable(Of Short), ByVal shtfldMSARibFat As Nullable(Of Short),
        ByVal shtfldMSAEMA As Nullable(Of Short), ByVal shtfldMSAFatColour As Nullable(Of Short),
        ByVal decfldMSALoinTemp As Nullable(Of Decimal), ByVal strfldMSAGrader As String,
        ByVal strfldKillSex As String,
        ByVal intfldMSAChainNo As Nullable(Of Int32), ByVal intfldMSAHidePullerDamage As Nullable(Of Int32),
        ByVal intfldMSAFailMisc As Nullable(Of Int32), ByVal strfldMSAButtShape As String,
        ByVal intfldMSAWeightClass As Nullable(Of Int32), ByVal intfldMSAIndex As Nullable(Of Int32),
        ByVal strfldMSAFatClass As String, ByVal strfldKillDamageNote As String,
        ByVal lngfldKillDestinationID As Nullable(Of Int64), ByVal decfldKillLiveWgt As Nullable(Of Decimal),
        ByVal strKillRFIDRight As String, ByVal strKillRFIDLeft As String,
        ByVal blnfldKillStampHalal As Nullable(Of Boolean), ByVal blnfldKillStampAA As Nullable(Of Boolean),
        ByVal strfldKillGroupCode As String
        ) As Long
        ' Insert data row
        Dim strSqlStatement As String = "INSERT INTO [Kill] ([fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], " & _
            "[fldOperatorCode], [fldKillNLISExported], [fldRFID], " & _
            "[fldGradeCode], [fldBruiseRight], [fldBruiseLeft], " & _
            "[fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], " & _
            "[fldMSADNABarcode], [fldMSAMeatColour], " & _
            "[fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], " & _
            "[fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], " & _
            "[fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], " & _
            "[fldEarTag], [fldKillNLISUploadNo], " & _
            "[fldKillLeftCondemedReason], [fldKillLeftCondemed], " & _
            "[fldKillRightCondemedReason], [fldKillRightCondemed], " & _
            "[fldKillTailtag], [fldKillTareWeight], " & _
            "[fldKillDataModified], " & _
            "[fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], " & _
            "[fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], " & _
            "[fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], " & _
            "[fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], " & _
            "[fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], " & _
            "[KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode]) " & _
            "VALUES (@fldKillNLISNo, @fldKillDate, @fldKillWeight, @fldKillFatScore, " & _
            "@fldOperatorCode, @fldKillNLISExported, @fldRFID, " & _
            "@fldGradeCode, @fldBruiseRight, @fldBruiseLeft, " & _
            "@fldBodyNo, @fldMSAOSS, @fldMSAFatDist, @fldMSAHumpHeight, " & _
            "@fldMSADNABarcode, @fldMSAMeatColour, " & _
            "@fldMSAPHU, @fldMSAAUSMB, @fldMSAMB, " & _
            "@fldKillTrim, @fldKillDentition, @fldKillNote, @fldPriceAdjust, @fldMuscleScore, " & _
            "@fldLotID, @fldKillRightSideWeight, @fldKillLeftSideWeight, @fldMSABoningGroup, " & _
            "@fldEarTag, @fldKillNLISUploadNo, " & _
            "@fldKillLeftCondemedReason, @fldKillLeftCondemed, " & _
            "@fldKillRightCondemedReason, @fldKillRightCondemed, " & _
            "@fldKillTailtag, @fldKillTareWeight, " & _
            "@fldKillDataModified, " & _
            "@fldMSAGradeCode, @fldMSARib, @fldMSARibFat, @fldMSAEMA, " & _
            "@fldMSAFatColour, @fldMSALoinTemp, @fldMSAGrader, " & _
            "@fldKillSex, @fldMSAChainNo, @fldMSAHidePullerDamage, @fldMSAFailMisc, " & _
            "@fldMSAButtShape, @fldMSAWeightClass, @fldMSAIndex, @fldMSAFatClass, " & _
            "@fldKillDamageNote, @fldKillDestinationID, @fldKillLiveWgt, " & _
            "@KillRFIDRight, @KillRFIDLeft, @fldKillStampHalal, @fldKillStampAA, @fldKillGroupCode)"

        ' Holds the key read back after the insert; the function only reaches the Return after the
        ' assignment at the identity query, because every failure path throws instead of falling
        ' through with the initial zero.
        Dim lngNewID As Long
        Try
            ' The Using block disposes the connection even when an exception escapes, so the
            ' connection is closed on every path, not only through the explicit Close further
            ' down.
            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                ' Opened once and shared by both commands; the identity query has to run on this
                ' same session, because @@IDENTITY only reports values generated within the
                ' current session.
                cnn.Open()

                ' The insert command is disposed before the identity query is built, but the
                ' connection stays open, so the session that produced the identity value is still
                ' the one that is queried.
                Using cmdTemp As New SqlCommand(strSqlStatement, cnn)
                    ' Thirty seconds matches the SqlCommand default, so this states the limit
                    ' explicitly; a slow insert raises a timeout SqlException that ends up wrapped
                    ' by the generic catch below.
                    cmdTemp.CommandTimeout = 30
                    ' SqlClient binds parameters by name, so every @name in the VALUES list needs
                    ' exactly one matching Add, whatever the order of the Add calls. A parameter
                    ' whose Value is left as Nothing counts as not supplied and makes execution
                    ' fail, which is why a Nothing argument is replaced with DBNull.Value, the
                    ' value that stores NULL.
                    If strfldKillNLISNo Is Nothing Then
                        ' With a Nothing NLIS number the row is still inserted, with NULL in that
                        ' column, unless the table itself forbids NULL there.
                        cmdTemp.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        ' VarChar parameters are sent as non-Unicode text, so characters outside
                        ' the database code page may not survive the conversion.
                        cmdTemp.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = strfldKillNLISNo
                    End If
                    ' A VB Date maps to SQL datetime, which only accepts dates from the year 1753
                    ' onward; a caller must not pass an unset Date, whose default of year 1 is
                    ' outside that range and makes the command fail.
                    cmdTemp.Parameters.Add("@fldKillDate", SqlDbType.DateTime).Value = dtfldKillDate
                    ' The kill weight is a non-nullable Decimal sent as money, a type that keeps
                    ' four decimal places, so any finer fraction in the argument is not kept as
                    ' given.
                    cmdTemp.Parameters.Add("@fldKillWeight", SqlDbType.Money).Value = decfldKillWeight
                    ' Fat score and operator code are non-nullable Shorts, so these two columns
                    ' always receive a value and can never be written as NULL through this method.
                    cmdTemp.Parameters.Add("@fldKillFatScore", SqlDbType.SmallInt).Value = shtfldKillFatScore
                    ' SmallInt matches the Short range of -32768 to 32767, so no narrowing happens
                    ' between the argument and the parameter.
                    cmdTemp.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    ' Is Nothing on a Nullable(Of Boolean) is true when it has no value, so an
                    ' unknown export flag is stored as NULL, not as False.
                    If blnfldKillNLISExported Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        ' Assigning a Nullable that has a value to the Object-typed Value boxes
                        ' the underlying Boolean, so the bit parameter receives plain True or
                        ' False.
                        cmdTemp.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = blnfldKillNLISExported
                    End If
                    ' The ear RFID follows the same rule as the NLIS number: Nothing becomes NULL,
                    ' and any other string, including an empty one, is stored as given.
                    If strfldRFID Is Nothing Then
                        cmdTemp.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = strfldRFID
                    End If
                    ' Grade code and both bruise strings are bound without the Nothing check used
                    ' elsewhere, so callers are expected to pass an actual string for these three;
                    ' an empty string is stored as an empty string, not NULL.
                    cmdTemp.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode
                    cmdTemp.Parameters.Add("@fldBruiseRight", SqlDbType.VarChar).Value = strfldBruiseRight
                    cmdTemp.Parameters.Add("@fldBruiseLeft", SqlDbType.VarChar).Value = strfldBruiseLeft
                    ' Worked case: intfldBodyNo = Nothing binds DBNull.Value, while intfldBodyNo =
                    ' 57 binds the boxed Integer 57 to an Int parameter.
                    If intfldBodyNo Is Nothing Then
                        cmdTemp.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = intfldBodyNo
                    End If
                    ' Short MSA measures (OSS here, hump height below) are bound as SmallInt, and
                    ' each one that is absent becomes NULL on its own.
                    If shtfldMSAOSS Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = shtfldMSAOSS
                    End If
                    ' The fat distribution flag is a tri-state value: True, False, or NULL when it
                    ' was not recorded.
                    If blnfldMSAFatDist Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = blnfldMSAFatDist
                    End If
                    If shtfldMSAHumpHeight Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = shtfldMSAHumpHeight
                    End If
                    ' The DNA barcode and meat colour are free text, bound as VarChar; Nothing
                    ' becomes NULL, while an empty string stays an empty string.
                    If strfldMSADNABarcode Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = strfldMSADNABarcode
                    End If
                    If strfldMSAMeatColour Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = strfldMSAMeatColour
                    End If
                    ' MSA 4.0
                    If decfldMSAPHU Is Nothing Then
                        ' PHU and AUSMB are decimals sent as money, so like the kill weight they
                        ' are held to four decimal places by the parameter type.
                        cmdTemp.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = decfldMSAPHU
                    End If
                    If decfldMSAAUSMB Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = decfldMSAAUSMB
                    End If
                    ' MB is a whole number here (Int), unlike the AUSMB value just above, which is
                    ' a decimal sent as money.
                    If intfldMSAMB Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = intfldMSAMB
                    End If
                    ' Trim and dentition are bound as Int, so the Nullable(Of Int32) values pass
                    ' through without any conversion.
                    If intfldKillTrim Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = intfldKillTrim
                    End If
                    If intfldKillDentition Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = intfldKillDentition
                    End If
                    If strfldKillNote Is Nothing Then
                        ' The kill note is bound as NVarChar, unlike most text fields here, so
                        ' Unicode characters in the note are sent intact.
                        cmdTemp.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = strfldKillNote
                    End If
                    ' A price adjustment that is absent is stored as NULL, which is different from
                    ' an adjustment of zero.
                    If decfldPriceAdjust Is Nothing Then
                        cmdTemp.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = decfldPriceAdjust
                    End If
                    If strfldMuscleScore Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = strfldMuscleScore
                    End If
                    ' The lot ID is a 64-bit value bound as BigInt, which matches Int64 exactly.
                    If lngfldLotID Is Nothing Then
                        cmdTemp.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                    End If
                    ' The right and left side weights are independent: either one can be NULL
                    ' while the other holds a value, and neither is checked against the total kill
                    ' weight.
                    If decfldKillRightSideWeight Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = decfldKillRightSideWeight
                    End If
                    If decfldKillLeftSideWeight Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = decfldKillLeftSideWeight
                    End If
                    ' The boning group is stored as text as passed; nothing here validates it
                    ' against other MSA fields.
                    If strfldMSABoningGroup Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = strfldMSABoningGroup
                    End If
                    ' Ear tag and NLIS upload number follow the same pattern as the other strings:
                    ' Nothing becomes NULL, anything else is stored as given.
                    If strfldEarTag Is Nothing Then
                        cmdTemp.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = strfldEarTag
                    End If
                    If strfldKillNLISUploadNo Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = strfldKillNLISUploadNo
                    End If
                    ' Each side carries a condemned value and a reason as separate strings, so a
                    ' reason can be stored without a condemned value or the other way round;
                    ' nothing here couples them.
                    If strfldKillLeftCondemedReason Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = strfldKillLeftCondemedReason
                    End If
                    If strfldKillLeftCondemed Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = strfldKillLeftCondemed
                    End If
                    If strfldKillRightCondemedReason Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = strfldKillRightCondemedReason
                    End If
                    If strfldKillRightCondemed Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = strfldKillRightCondemed
                    End If
                    ' The tail tag is stored as VarChar text, with Nothing stored as NULL.
                    If strfldKillTailtag Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = strfldKillTailtag
                    End If
                    ' The tare weight is bound as money like the other weights; nothing here
                    ' subtracts it from any other value.
                    If decfldKillTareWeight Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = decfldKillTareWeight
                    End If

                    ' The data-modified flag is written exactly as supplied, with no default;
                    ' Nothing stores NULL, not False.
                    If blnfldKillDataModified Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = blnfldKillDataModified
                    End If
                    'MSA Yield
                    If shtfldMSAGradeCode Is Nothing Then
                        ' Grade code, rib, rib fat, EMA and fat colour are all Nullable(Of Short)
                        ' bound as SmallInt, each becoming NULL on its own when absent.
                        cmdTemp.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = shtfldMSAGradeCode
                    End If
                    If shtfldMSARib Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = shtfldMSARib
                    End If
                    If shtfldMSARibFat Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = shtfldMSARibFat
                    End If
                    If shtfldMSAEMA Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = shtfldMSAEMA
                    End If
                    If shtfldMSAFatColour Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = shtfldMSAFatColour
                    End If
                    If decfldMSALoinTemp Is Nothing Then
                        ' The loin temperature is a decimal sent through the money type, so it
                        ' keeps at most four decimal places.
                        cmdTemp.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = decfldMSALoinTemp
                    End If
                    ' The grader and sex columns are bound as VarChar text, with Nothing stored as
                    ' NULL.
                    If strfldMSAGrader Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = strfldMSAGrader
                    End If
                    If strfldKillSex Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = strfldKillSex
                    End If
                    ' Chain number, hide puller damage and fail-misc are Nullable(Of Int32) bound
                    ' as Int, with no range checks.
                    If intfldMSAChainNo Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = intfldMSAChainNo
                    End If
                    If intfldMSAHidePullerDamage Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = intfldMSAHidePullerDamage
                    End If
                    If intfldMSAFailMisc Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = intfldMSAFailMisc
                    End If
                    ' The butt shape and fat class are plain VarChar strings, while the weight
                    ' class and index between them are integers.
                    If strfldMSAButtShape Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = strfldMSAButtShape
                    End If
                    If intfldMSAWeightClass Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = intfldMSAWeightClass
                    End If
                    If intfldMSAIndex Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = intfldMSAIndex
                    End If
                    If strfldMSAFatClass Is Nothing Then
                        cmdTemp.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = strfldMSAFatClass
                    End If
                    ' The damage note uses VarChar, unlike the kill note, which uses NVarChar, so
                    ' only the kill note keeps Unicode characters.
                    If strfldKillDamageNote Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = strfldKillDamageNote
                    End If
                    ' The destination ID is an Int64 bound as BigInt, the same as the lot ID.
                    If lngfldKillDestinationID Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = lngfldKillDestinationID
                    End If
                    If decfldKillLiveWgt Is Nothing Then
                        ' Live weight is the only weight sent as Decimal instead of money; with no
                        ' Precision or Scale set on the parameter, SqlClient takes them from the
                        ' value itself.
                        cmdTemp.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = decfldKillLiveWgt
                    End If
                    If strKillRFIDRight Is Nothing Then
                        ' These two parameter names have no fld prefix because the target columns
                        ' KillRFIDRight and KillRFIDLeft have none; the names must stay matched to
                        ' the VALUES list.
                        cmdTemp.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = strKillRFIDRight
                    End If
                    If strKillRFIDLeft Is Nothing Then
                        cmdTemp.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = strKillRFIDLeft
                    End If

                    ' The Halal and AA stamp flags are tri-state like the other Boolean arguments,
                    ' with NULL when unknown.
                    If blnfldKillStampHalal Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = blnfldKillStampHalal
                    End If
                    If blnfldKillStampAA Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = blnfldKillStampAA
                    End If

                    ' The group code is the last column in both the column list and the VALUES
                    ' list; any new column needs an entry in both lists plus its own Add.
                    If strfldKillGroupCode Is Nothing Then
                        cmdTemp.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = strfldKillGroupCode
                    End If

                    ' The affected-row count is ignored; a constraint or type violation raises a
                    ' SqlException here, and the generic catch below wraps it.
                    cmdTemp.ExecuteNonQuery()
                End Using
                ' Retrieve new record's ID
                Using cmdTemp As New SqlCommand("SELECT @@Identity", cnn)
                    ' @@IDENTITY returns the last identity value produced in this session in any
                    ' scope, triggers included, and it is read only after the insert has
                    ' completed.
                    cmdTemp.CommandTimeout = 30
                    ' SQL Server returns @@IDENTITY as numeric(38,0), which arrives as a Decimal,
                    ' so CType converts it to Long; for example 1024D becomes 1024L.
                    lngNewID = CType(cmdTemp.ExecuteScalar(), Long)
                End Using
                ' The explicit Close is followed by disposal at End Using, which also closes the
                ' connection, so both lead to the same state.
                cnn.Close()
            End Using
        Catch ex As ThreadAbortException
            ' A bare Throw keeps the abort's own type and stack trace, so callers see the abort
            ' itself instead of an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other exception is wrapped; for example, a SqlException with message "Timeout
            ' expired" becomes "clsDbKill.Insert: Error inserting record to table "Kill": Timeout
            ' expired", and the original is kept as the InnerException.
            Throw New ApplicationException("clsDbKill.Insert: Error inserting record to table ""Kill"": " & _
                ex.Message, ex)
        End Try

        ' Returns the identity value read from the same session that performed the insert.
        Return lngNewID
    End Function

#End Region

End Class
