' Writes one row to the Kill table by running a single parameterised INSERT on a connection that
' the caller supplies and keeps ownership of. The only method is Shared, so it uses no instance
' state and each call stands alone. It maps every argument to a named SQL parameter with an
' explicit SqlDbType. For most optional fields it turns Nothing into DBNull so that the column
' receives NULL. Any failure other than a thread abort reaches the caller as an
' ApplicationException that names the method and table and keeps the original exception as its
' inner exception.
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKill
#Region "Member Functions - Public"


    ''' <summary>
    ''' Takes one argument for each column in the INSERT list, in the same order. The kill number,
    ''' date, weight, fat score and operator code are plain value types, so those five columns
    ''' always get a real value. Every other argument is a Nullable or a String and may be Nothing.
    ''' The connection must already be open when the method is called. The method neither opens nor
    ''' closes it, and it returns no generated key, because the kill number comes from the caller.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldKillNumber As Long, ByVal strfldKillNLISNo As String, ByVal dtfldKillDate As Date, ByVal decfldKillWeight As Decimal, ByVal shtfldKillFatScore As Short, ByVal shtfldOperatorCode As Short, ByVal blnfldKillNLISExported As Boolean?, ByVal strfldRFID As String, ByVal strfldGradeCode As String, ByVal strfldBruiseRight As String, ByVal strfldBruiseLeft As String, ByVal intfldBodyNo As Integer?, ByVal shtfldMSAOSS As Short?, ByVal blnfldMSAFatDist As Boolean?, ByVal shtfldMSAHumpHeight As Short?, ByVal strfldMSADNABarcode As String, ByVal strfldMSAMeatColour As String, ByVal decfldMSAPHU As Decimal?, ByVal decfldMSAAUSMB As Decimal?, ByVal intfldMSAMB As Integer?, ByVal intfldKillTrim As Integer?, ByVal intfldKillDentition As Integer?, ByVal strfldKillNote As String, ByVal decfldPriceAdjust As Decimal?, ByVal strfldMuscleScore As String, ByVal lngfldLotID As Long?, ByVal decfldKillRightSideWeight As Decimal?, ByVal decfldKillLeftSideWeight As Decimal?, ByVal strfldMSABoningGroup As String, ByVal strfldEarTag As String, ByVal strfldKillNLISUploadNo As String, ByVal strfldKillLeftCondemedReason As String, ByVal strfldKillLeftCondemed As String, ByVal strfldKillRightCondemedReason As String, ByVal strfldKillRightCondemed As String, ByVal strfldKillTailtag As String, ByVal decfldKillTareWeight As Decimal?, ByVal blnfldKillDataModified As Boolean?, ByVal shtfldMSAGradeCode As Short?, ByVal shtfldMSARib As Short?, ByVal shtfldMSARibFat As Short?, ByVal shtfldMSAEMA As Short?, ByVal shtfldMSAFatColour As Short?, ByVal decfldMSALoinTemp As Decimal?, ByVal strfldMSAGrader As String, ByVal strfldKillSex As String, ByVal intfldMSAChainNo As Integer?, ByVal intfldMSAHidePullerDamage As Integer?, ByVal intfldMSAFailMisc As Integer?, ByVal strfldMSAButtShape As String, ByVal intfldMSAWeightClass As Integer?, ByVal intfldMSAIndex As Integer?, ByVal strfldMSAFatClass As String, ByVal strfldKillDamageNote As String, ByVal lngfldKillDestinationID As Long?, ByVal decfldKillLiveWgt As Decimal?, ByVal strKillRFIDRight As String, ByVal strKillRFIDLeft As String, ByVal blnfldKillStampHalal As Boolean?, ByVal blnfldKillStampAA As Boolean?, ByVal strfldKillGroupCode As String)
        ' The Try covers both building the command and running it. Errors raised while parameter
        ' values are converted at execution time are therefore caught and wrapped by the handlers
        ' at the end, just like database errors.
        Try
            ' The column list and the VALUES list pair up by position: the nth column receives the
            ' nth placeholder. A new column must be added at the same position in both lists, with
            ' a matching Parameters.Add below. Placeholders bind to parameters by name, so the
            ' order of the Add calls does not matter. No Transaction is assigned to the command,
            ' so SqlClient will refuse it on a connection that has a pending local SqlTransaction.
            ' Using disposes the command even when the insert throws, and it leaves the connection
            ' as it was.
            Using cmdExecute As New SqlClient.SqlCommand("INSERT INTO [Kill] ([fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode]) VALUES (@fldKillNumber, @fldKillNLISNo, @fldKillDate, @fldKillWeight, @fldKillFatScore, @fldOperatorCode, @fldKillNLISExported, @fldRFID, @fldGradeCode, @fldBruiseRight, @fldBruiseLeft, @fldBodyNo, @fldMSAOSS, @fldMSAFatDist, @fldMSAHumpHeight, @fldMSADNABarcode, @fldMSAMeatColour, @fldMSAPHU, @fldMSAAUSMB, @fldMSAMB, @fldKillTrim, @fldKillDentition, @fldKillNote, @fldPriceAdjust, @fldMuscleScore, @fldLotID, @fldKillRightSideWeight, @fldKillLeftSideWeight, @fldMSABoningGroup, @fldEarTag, @fldKillNLISUploadNo, @fldKillLeftCondemedReason, @fldKillLeftCondemed, @fldKillRightCondemedReason, @fldKillRightCondemed, @fldKillTailtag, @fldKillTareWeight, @fldKillDataModified, @fldMSAGradeCode, @fldMSARib, @fldMSARibFat, @fldMSAEMA, @fldMSAFatColour, @fldMSALoinTemp, @fldMSAGrader, @fldKillSex, @fldMSAChainNo, @fldMSAHidePullerDamage, @fldMSAFailMisc, @fldMSAButtShape, @fldMSAWeightClass, @fldMSAIndex, @fldMSAFatClass, @fldKillDamageNote, @fldKillDestinationID, @fldKillLiveWgt, @KillRFIDRight, @KillRFIDLeft, @fldKillStampHalal, @fldKillStampAA, @fldKillGroupCode)", scConnection)
                With cmdExecute
                    ' The timeout is in seconds. A statement that runs longer than 30 seconds
                    ' raises a SqlException, which the general Catch at the end turns into an
                    ' ApplicationException.
                    .CommandTimeout = 30
                    ' The kill number is sent as BigInt, which matches the VB Long exactly. It is
                    ' not checked here for zero, for a negative value or for duplicates, so any
                    ' uniqueness or range rule is enforced only by the database, and its error
                    ' comes back wrapped.
                    .Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
                    ' Optional fields follow the same pattern throughout. A parameter whose Value
                    ' is a null reference is not sent as SQL NULL, so each optional argument is
                    ' tested first and DBNull.Value is stored when it is Nothing. Any other
                    ' string, including a zero-length one, is stored as given.
                    If (strfldKillNLISNo Is Nothing) Then
                        .Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = strfldKillNLISNo
                    End If
                    ' SqlDbType.DateTime only accepts dates from 1753-01-01 to 9999-12-31 and
                    ' rounds to about three milliseconds. A Date left at its default of 0001-01-01
                    ' falls outside that range, fails when the command executes, and surfaces as
                    ' the wrapped ApplicationException.
                    .Parameters.Add("@fldKillDate", SqlDbType.DateTime).Value = dtfldKillDate
                    ' The SQL money type keeps four decimal places, so a weight of 250.5 is sent
                    ' as 250.5000. The same type is used below for pH, AUS-MEAT marbling, the
                    ' price adjustment, the side weights, the tare weight and the loin
                    ' temperature.
                    .Parameters.Add("@fldKillWeight", SqlDbType.Money).Value = decfldKillWeight
                    .Parameters.Add("@fldKillFatScore", SqlDbType.SmallInt).Value = shtfldKillFatScore
                    .Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    ' For a Nullable(Of T), Is Nothing is true when HasValue is False. Otherwise,
                    ' assigning it to the Object-typed Value boxes the underlying Boolean, so the
                    ' parameter holds True or False rather than the Nullable wrapper.
                    If blnfldKillNLISExported Is Nothing Then
                        .Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = blnfldKillNLISExported
                    End If
                    If (strfldRFID Is Nothing) Then
                        .Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = strfldRFID
                    End If
                    ' Unlike the other optional strings, the grade code and the two bruise strings
                    ' are assigned directly with no Nothing test. A Nothing passed for any of
                    ' these three is therefore not converted to DBNull here, so pass a string for
                    ' each of them.
                    .Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode
                    .Parameters.Add("@fldBruiseRight", SqlDbType.VarChar).Value = strfldBruiseRight
                    .Parameters.Add("@fldBruiseLeft", SqlDbType.VarChar).Value = strfldBruiseLeft
                    If intfldBodyNo Is Nothing Then
                        .Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = intfldBodyNo
                    End If
                    If shtfldMSAOSS Is Nothing Then
                        .Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = shtfldMSAOSS
                    End If
                    If blnfldMSAFatDist Is Nothing Then
                        .Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = blnfldMSAFatDist
                    End If
                    If shtfldMSAHumpHeight Is Nothing Then
                        .Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = shtfldMSAHumpHeight
                    End If
                    If (strfldMSADNABarcode Is Nothing) Then
                        .Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = strfldMSADNABarcode
                    End If
                    If (strfldMSAMeatColour Is Nothing) Then
                        .Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = strfldMSAMeatColour
                    End If
                    If decfldMSAPHU Is Nothing Then
                        .Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = decfldMSAPHU
                    End If
                    If decfldMSAAUSMB Is Nothing Then
                        .Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = decfldMSAAUSMB
                    End If
                    If intfldMSAMB Is Nothing Then
                        .Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = intfldMSAMB
                    End If
                    If intfldKillTrim Is Nothing Then
                        .Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = intfldKillTrim
                    End If
                    If intfldKillDentition Is Nothing Then
                        .Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = intfldKillDentition
                    End If
                    ' The note goes as NVarChar, so Unicode text is kept. VarChar parameters
                    ' elsewhere are sent as non-Unicode, and characters outside the server's code
                    ' page may not survive. No Size is set on any string parameter, so SqlClient
                    ' takes each size from the length of the value sent.
                    If (strfldKillNote Is Nothing) Then
                        .Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = strfldKillNote
                    End If
                    If decfldPriceAdjust Is Nothing Then
                        .Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = decfldPriceAdjust
                    End If
                    If (strfldMuscleScore Is Nothing) Then
                        .Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = strfldMuscleScore
                    End If
                    ' The lot ID is passed through as a BigInt. Nothing here checks that the lot
                    ' exists, so a foreign key on the column, if there is one, is the only guard.
                    If lngfldLotID Is Nothing Then
                        .Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                    End If
                    If decfldKillRightSideWeight Is Nothing Then
                        .Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = decfldKillRightSideWeight
                    End If
                    If decfldKillLeftSideWeight Is Nothing Then
                        .Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = decfldKillLeftSideWeight
                    End If
                    If (strfldMSABoningGroup Is Nothing) Then
                        .Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = strfldMSABoningGroup
                    End If
                    If (strfldEarTag Is Nothing) Then
                        .Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = strfldEarTag
                    End If
                    If (strfldKillNLISUploadNo Is Nothing) Then
                        .Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = strfldKillNLISUploadNo
                    End If
                    If (strfldKillLeftCondemedReason Is Nothing) Then
                        .Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = strfldKillLeftCondemedReason
                    End If
                    If (strfldKillLeftCondemed Is Nothing) Then
                        .Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = strfldKillLeftCondemed
                    End If
                    If (strfldKillRightCondemedReason Is Nothing) Then
                        .Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = strfldKillRightCondemedReason
                    End If
                    If (strfldKillRightCondemed Is Nothing) Then
                        .Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = strfldKillRightCondemed
                    End If
                    If (strfldKillTailtag Is Nothing) Then
                        .Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = strfldKillTailtag
                    End If
                    If decfldKillTareWeight Is Nothing Then
                        .Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = decfldKillTareWeight
                    End If
                    ' Because Nothing becomes NULL, the table can tell "not recorded" (NULL) apart
                    ' from an explicit False. Callers that mean False must pass False, not
                    ' Nothing.
                    If blnfldKillDataModified Is Nothing Then
                        .Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = blnfldKillDataModified
                    End If
                    If shtfldMSAGradeCode Is Nothing Then
                        .Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = shtfldMSAGradeCode
                    End If
                    If shtfldMSARib Is Nothing Then
                        .Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = shtfldMSARib
                    End If
                    If shtfldMSARibFat Is Nothing Then
                        .Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = shtfldMSARibFat
                    End If
                    If shtfldMSAEMA Is Nothing Then
                        .Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = shtfldMSAEMA
                    End If
                    If shtfldMSAFatColour Is Nothing Then
                        .Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = shtfldMSAFatColour
                    End If
                    ' Loin temperature also goes as money, so it keeps four decimal places, and
                    ' negative readings fall within the range the type accepts.
                    If decfldMSALoinTemp Is Nothing Then
                        .Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = decfldMSALoinTemp
                    End If
                    If (strfldMSAGrader Is Nothing) Then
                        .Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = strfldMSAGrader
                    End If
                    If (strfldKillSex Is Nothing) Then
                        .Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = strfldKillSex
                    End If
                    If intfldMSAChainNo Is Nothing Then
                        .Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = intfldMSAChainNo
                    End If
                    If intfldMSAHidePullerDamage Is Nothing Then
                        .Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = intfldMSAHidePullerDamage
                    End If
                    If intfldMSAFailMisc Is Nothing Then
                        .Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = intfldMSAFailMisc
                    End If
                    If (strfldMSAButtShape Is Nothing) Then
                        .Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = strfldMSAButtShape
                    End If
                    If intfldMSAWeightClass Is Nothing Then
                        .Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = intfldMSAWeightClass
                    End If
                    If intfldMSAIndex Is Nothing Then
                        .Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = intfldMSAIndex
                    End If
                    If (strfldMSAFatClass Is Nothing) Then
                        .Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = strfldMSAFatClass
                    End If
                    If (strfldKillDamageNote Is Nothing) Then
                        .Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = strfldKillDamageNote
                    End If
                    ' The destination ID is nullable and is sent as BigInt. As with the lot ID,
                    ' this method only passes the value through and does not check that it refers
                    ' to an existing row.
                    If lngfldKillDestinationID Is Nothing Then
                        .Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = lngfldKillDestinationID
                    End If
                    If decfldKillLiveWgt Is Nothing Then
                        ' The live weight uses Decimal rather than Money. Precision and Scale are
                        ' not set, so SqlClient derives them from the value: 512.75 is sent with
                        ' precision 5 and scale 2, and the column's own definition then decides
                        ' how it is stored.
                        .Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = decfldKillLiveWgt
                    End If
                    ' The right and left RFID columns and their parameters lack the fld prefix
                    ' that the other columns have. The names here must match the table exactly, so
                    ' keep them as they stand when changing the statement.
                    If (strKillRFIDRight Is Nothing) Then
                        .Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = strKillRFIDRight
                    End If
                    If (strKillRFIDLeft Is Nothing) Then
                        .Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = strKillRFIDLeft
                    End If
                    If blnfldKillStampHalal Is Nothing Then
                        .Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = blnfldKillStampHalal
                    End If
                    If blnfldKillStampAA Is Nothing Then
                        .Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = blnfldKillStampAA
                    End If
                    ' The group code, like the note and the two RFID values, is sent as NVarChar.
                    ' A Nothing group code stores NULL, while any other string is stored
                    ' unchanged.
                    If (strfldKillGroupCode Is Nothing) Then
                        .Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = System.DBNull.Value
                    Else
                        .Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = strfldKillGroupCode
                    End If
                    ' Runs the INSERT. The affected-row count it returns is discarded, so success
                    ' is signalled only by the absence of an exception. A closed connection makes
                    ' this call throw InvalidOperationException, which is then wrapped like any
                    ' other failure.
                    .ExecuteNonQuery()
                End With
            End Using
        Catch eX As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged with a bare Throw, which keeps its stack trace,
            ' so it is never wrapped in an ApplicationException. This Catch must stay above the
            ' System.Exception one, because VB uses the first Catch whose type matches.
            Throw
        Catch eX As System.Exception
            ' Every other failure becomes an ApplicationException whose message starts with the
            ' method and table and ends with the original message. Such failures include a
            ' SqlException from a constraint, conversion or timeout, or an
            ' InvalidOperationException from the connection state. The original exception is kept
            ' as InnerException, so callers can still inspect details such as a SqlException's
            ' Number.
            Throw New ApplicationException("clsDbKill.Insert: Error inserting record to table ""Kill"": " + eX.Message, eX)
        End Try
    End Sub

#End Region
End Class
