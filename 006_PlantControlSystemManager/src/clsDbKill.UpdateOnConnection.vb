' Overwrites one row of the Kill table, found by its kill number, with the caller's values, over a
' SQL Server connection the caller supplies. The method builds one parameterized UPDATE, adds one
' typed parameter for each column, and runs it once. A Nothing argument becomes DBNull, so that
' column is set to NULL. The caller owns the connection: it must already be open, and it is
' neither opened nor closed here. Any failure except a thread abort comes back as an
' ApplicationException, with the original exception as its InnerException.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Friend NotInheritable Class clsDbKill

  #Region "Methods"

  ''' <summary>
  ''' Every column in the SET list is written on every call. Passing Nothing for an optional
  ''' argument clears that column to NULL; it does not leave the stored value unchanged. A caller
  ''' that wants to change one field must first read the row and then pass all the current values
  ''' back. The four non-nullable arguments after the date are always written as given. The
  ''' command's Transaction property is never set. If the connection has a pending local
  ''' transaction, SqlClient refuses to execute, and the call fails through the wrapping catch
  ''' below.
  ''' </summary>
  Friend Shared Sub Update( _
   ByVal scConnection As SqlConnection, _
   ByVal lngfldKillNumber As Long, _
   ByVal strfldKillNLISNo As String, _
   ByVal dtfldKillDate As DateTime, _
   ByVal decfldKillWeight As Decimal, _
   ByVal shtfldKillFatScore As Int16, _
   ByVal shtfldOperatorCode As Int16, _
   ByVal blnfldKillNLISExported As System.Nullable(Of Boolean), _
   ByVal strfldRFID As String, _
   ByVal strfldGradeCode As String, _
   ByVal strfldBruiseRight As String, _
   ByVal strfldBruiseLeft As String, _
   ByVal intfldBodyNo As System.Nullable(Of Int32), _
   ByVal shtfldMSAOSS As System.Nullable(Of Int16), _
   ByVal blnfldMSAFatDist As System.Nullable(Of Boolean), _
   ByVal shtfldMSAHumpHeight As System.Nullable(Of Int16), _
   ByVal strfldMSADNABarcode As String, _
   ByVal strfldMSAMeatColour As String, _
   ByVal decfldMSAPHU As System.Nullable(Of Decimal), _
   ByVal decfldMSAAUSMB As System.Nullable(Of Decimal), _
   ByVal intfldMSAMB As System.Nullable(Of Int32), _
   ByVal intfldKillTrim As System.Nullable(Of Int32), _
   ByVal intfldKillDentition As System.Nullable(Of Int32), _
   ByVal strfldKillNote As String, _
   ByVal decfldPriceAdjust As System.Nullable(Of Decimal), _
   ByVal strfldMuscleScore As String, _
   ByVal lngfldLotID As System.Nullable(Of Int64), _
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
   ByVal shtfldMSAGradeCode As System.Nullable(Of Int16), _
   ByVal shtfldMSARib As System.Nullable(Of Int16), _
   ByVal shtfldMSARibFat As System.Nullable(Of Int16), _
   ByVal shtfldMSAEMA As System.Nullable(Of Int16), _
   ByVal shtfldMSAFatColour As System.Nullable(Of Int16), _
   ByVal decfldMSALoinTemp As System.Nullable(Of Decimal), _
   ByVal strfldMSAGrader As String, _
   ByVal strfldKillSex As String, _
   ByVal intfldMSAChainNo As System.Nullable(Of Int32), _
   ByVal intfldMSAHidePullerDamage As System.Nullable(Of Int32), _
   ByVal intfldMSAFailMisc As System.Nullable(Of Int32), _
   ByVal strfldMSAButtShape As String, _
   ByVal intfldMSAWeightClass As System.Nullable(Of Int32), _
   ByVal intfldMSAIndex As System.Nullable(Of Int32), _
   ByVal strfldMSAFatClass As String, _
   ByVal strfldKillDamageNote As String, _
   ByVal lngfldKillDestinationID As System.Nullable(Of Int64), _
   ByVal decfldKillLiveWgt As System.Nullable(Of Decimal), _
   ByVal strKillRFIDRight As String, _
   ByVal strKillRFIDLeft As String, _
   ByVal blnfldKillStampHalal As System.Nullable(Of Boolean), _
   ByVal blnfldKillStampAA As System.Nullable(Of Boolean), _
   ByVal strfldKillGroupCode As String)
    ' The Try covers building the command as well as executing it, so errors from adding
    ' parameters are wrapped the same way as database errors.
    Try
      ' fldKillNumber appears only in the WHERE clause, so this method can never change a row's
      ' key. Every @name in this text must have a parameter of the same name added below, or the
      ' server rejects the batch. KillRFIDRight and KillRFIDLeft have no fld prefix, and their
      ' parameter names follow that spelling. Adding a column means changing this string, the
      ' argument list and the parameter block together.
      Dim strSQL As String = "UPDATE [Kill] SET [fldKillNLISNo] = @fldKillNLISNo, [fldKillDate] = @fldKillDate, [fldKillWeight] = @fldKillWeight, [fldKillFatScore] = @fldKillFatScore, [fldOperatorCode] = @fldOperatorCode, [fldKillNLISExported] = @fldKillNLISExported, [fldRFID] = @fldRFID, [fldGradeCode] = @fldGradeCode, [fldBruiseRight] = @fldBruiseRight, [fldBruiseLeft] = @fldBruiseLeft, [fldBodyNo] = @fldBodyNo, [fldMSAOSS] = @fldMSAOSS, [fldMSAFatDist] = @fldMSAFatDist, [fldMSAHumpHeight] = @fldMSAHumpHeight, [fldMSADNABarcode] = @fldMSADNABarcode, [fldMSAMeatColour] = @fldMSAMeatColour, [fldMSAPHU] = @fldMSAPHU, [fldMSAAUSMB] = @fldMSAAUSMB, [fldMSAMB] = @fldMSAMB, [fldKillTrim] = @fldKillTrim, [fldKillDentition] = @fldKillDentition, [fldKillNote] = @fldKillNote, [fldPriceAdjust] = @fldPriceAdjust, [fldMuscleScore] = @fldMuscleScore, [fldLotID] = @fldLotID, [fldKillRightSideWeight] = @fldKillRightSideWeight, [fldKillLeftSideWeight] = @fldKillLeftSideWeight, [fldMSABoningGroup] = @fldMSABoningGroup, [fldEarTag] = @fldEarTag, [fldKillNLISUploadNo] = @fldKillNLISUploadNo, [fldKillLeftCondemedReason] = @fldKillLeftCondemedReason, [fldKillLeftCondemed] = @fldKillLeftCondemed, [fldKillRightCondemedReason] = @fldKillRightCondemedReason, [fldKillRightCondemed] = @fldKillRightCondemed, [fldKillTailtag] = @fldKillTailtag, [fldKillTareWeight] = @fldKillTareWeight, [fldKillDataModified] = @fldKillDataModified, [fldMSAGradeCode] = @fldMSAGradeCode, [fldMSARib] = @fldMSARib, [fldMSARibFat] = @fldMSARibFat, [fldMSAEMA] = @fldMSAEMA, [fldMSAFatColour] = @fldMSAFatColour, [fldMSALoinTemp] = @fldMSALoinTemp, [fldMSAGrader] = @fldMSAGrader, [fldKillSex] = @fldKillSex, [fldMSAChainNo] = @fldMSAChainNo, [fldMSAHidePullerDamage] = @fldMSAHidePullerDamage, [fldMSAFailMisc] = @fldMSAFailMisc, [fldMSAButtShape] = @fldMSAButtShape, [fldMSAWeightClass] = @fldMSAWeightClass, [fldMSAIndex] = @fldMSAIndex, [fldMSAFatClass] = @fldMSAFatClass, [fldKillDamageNote] = @fldKillDamageNote, [fldKillDestinationID] = @fldKillDestinationID, [fldKillLiveWgt] = @fldKillLiveWgt, [KillRFIDRight] = @KillRFIDRight, [KillRFIDLeft] = @KillRFIDLeft, [fldKillStampHalal] = @fldKillStampHalal, [fldKillStampAA] = @fldKillStampAA, [fldKillGroupCode] = @fldKillGroupCode WHERE [fldKillNumber] = @fldKillNumber"
      ' Using disposes only the command when the block ends. The borrowed connection stays open
      ' for the caller.
      Using scParameterized As New SqlCommand(strSQL, scConnection)
        ' If the statement runs longer than 30 seconds, SqlClient raises a SqlException, which
        ' reaches the generic catch and is wrapped.
        scParameterized.CommandTimeout = 30
        ' SqlClient binds parameters by name, not by position. The order of these Add calls
        ' therefore does not need to match the order of the SET list. BigInt matches the Long key.
        scParameterized.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
        ' The explicit DBNull is needed. A SqlParameter whose Value is Nothing counts as not
        ' supplied, and the query then fails instead of storing NULL. An empty string is not
        ' Nothing, so "" is stored as an empty string rather than NULL. The same pattern repeats
        ' for every optional argument below.
        If strfldKillNLISNo Is Nothing Then
         ' No Size is given for VarChar parameters, so SqlClient infers the length from each
         ' value.
         scParameterized.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = strfldKillNLISNo
        End If
        ' This argument is a non-nullable DateTime, so it is always written. A value outside the
        ' SQL datetime range, such as DateTime.MinValue, fails when the command executes.
        scParameterized.Parameters.Add("@fldKillDate", SqlDbType.DateTime).Value = dtfldKillDate
        ' Money keeps four decimal places. Weights are sent with that scale, not with the full
        ' Decimal precision.
        scParameterized.Parameters.Add("@fldKillWeight", SqlDbType.Money).Value = decfldKillWeight
        ' Int16 maps directly to SmallInt. This argument and the next cannot be NULL from this
        ' method.
        scParameterized.Parameters.Add("@fldKillFatScore", SqlDbType.SmallInt).Value = shtfldKillFatScore
        scParameterized.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
        ' For a Nullable argument, Is Nothing is true exactly when it has no value, so that case
        ' becomes NULL.
        If blnfldKillNLISExported Is Nothing Then
         scParameterized.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = DBNull.Value
        Else
         ' Assigning a Nullable with a value boxes it as the underlying Boolean, which the Bit
         ' parameter accepts.
         scParameterized.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = blnfldKillNLISExported
        End If
        ' RFID, grade code and the two bruise fields are plain VarChar strings. Nothing becomes
        ' NULL; any other string, empty ones included, is stored as given.
        If strfldRFID Is Nothing Then
         scParameterized.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = strfldRFID
        End If
        If strfldGradeCode Is Nothing Then
         scParameterized.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode
        End If
        If strfldBruiseRight Is Nothing Then
         scParameterized.Parameters.Add("@fldBruiseRight", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldBruiseRight", SqlDbType.VarChar).Value = strfldBruiseRight
        End If
        If strfldBruiseLeft Is Nothing Then
         scParameterized.Parameters.Add("@fldBruiseLeft", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldBruiseLeft", SqlDbType.VarChar).Value = strfldBruiseLeft
        End If
        ' Nullable integers follow the same rule: no value gives NULL, and a present value is sent
        ' as Int.
        If intfldBodyNo Is Nothing Then
         scParameterized.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = intfldBodyNo
        End If
        ' The MSA score fields use SmallInt to match their Int16 arguments. An absent value clears
        ' the stored one.
        If shtfldMSAOSS Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = shtfldMSAOSS
        End If
        If blnfldMSAFatDist Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = blnfldMSAFatDist
        End If
        If shtfldMSAHumpHeight Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = shtfldMSAHumpHeight
        End If
        If strfldMSADNABarcode Is Nothing Then
         scParameterized.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = strfldMSADNABarcode
        End If
        If strfldMSAMeatColour Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = strfldMSAMeatColour
        End If
        ' Optional decimal measurements use Money as well, so each is sent with four decimal
        ' places when present.
        If decfldMSAPHU Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = decfldMSAPHU
        End If
        If decfldMSAAUSMB Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = decfldMSAAUSMB
        End If
        If intfldMSAMB Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = intfldMSAMB
        End If
        ' Trim and dentition are optional Int values. No value sets the column to NULL.
        If intfldKillTrim Is Nothing Then
         scParameterized.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = intfldKillTrim
        End If
        If intfldKillDentition Is Nothing Then
         scParameterized.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = intfldKillDentition
        End If
        ' The note is sent as NVarChar, unlike most text here. Unicode characters survive, whereas
        ' VarChar parameters carry text in a non-Unicode form.
        If strfldKillNote Is Nothing Then
         scParameterized.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = strfldKillNote
        End If
        ' The price adjustment is optional Money. NULL, not zero, is stored when no value is
        ' supplied.
        If decfldPriceAdjust Is Nothing Then
         scParameterized.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = decfldPriceAdjust
        End If
        If strfldMuscleScore Is Nothing Then
         scParameterized.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = strfldMuscleScore
        End If
        ' The lot id is an optional Int64, sent as BigInt. No value leaves the row without a lot
        ' reference.
        If lngfldLotID Is Nothing Then
         scParameterized.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
        End If
        ' The side weights are separate optional Money values. One can be NULL while the other is
        ' set.
        If decfldKillRightSideWeight Is Nothing Then
         scParameterized.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = decfldKillRightSideWeight
        End If
        If decfldKillLeftSideWeight Is Nothing Then
         scParameterized.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = decfldKillLeftSideWeight
        End If
        If strfldMSABoningGroup Is Nothing Then
         scParameterized.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = strfldMSABoningGroup
        End If
        ' The ear tag and NLIS upload number are optional VarChar, handled the same way as the
        ' other string fields.
        If strfldEarTag Is Nothing Then
         scParameterized.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = strfldEarTag
        End If
        If strfldKillNLISUploadNo Is Nothing Then
         scParameterized.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = strfldKillNLISUploadNo
        End If
        ' Each side has a condemned flag and a reason, both stored as VarChar strings. The method
        ' does not check that they agree.
        If strfldKillLeftCondemedReason Is Nothing Then
         scParameterized.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = strfldKillLeftCondemedReason
        End If
        If strfldKillLeftCondemed Is Nothing Then
         scParameterized.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = strfldKillLeftCondemed
        End If
        If strfldKillRightCondemedReason Is Nothing Then
         scParameterized.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = strfldKillRightCondemedReason
        End If
        If strfldKillRightCondemed Is Nothing Then
         scParameterized.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = strfldKillRightCondemed
        End If
        If strfldKillTailtag Is Nothing Then
         scParameterized.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = strfldKillTailtag
        End If
        ' The tare weight is optional Money, stored with four decimal places when present.
        If decfldKillTareWeight Is Nothing Then
         scParameterized.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = decfldKillTareWeight
        End If
        ' The modified flag is written exactly as passed. This method does not set it to True on
        ' its own.
        If blnfldKillDataModified Is Nothing Then
         scParameterized.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = blnfldKillDataModified
        End If
        ' These grading fields are optional Int16 values, sent as SmallInt. Values outside the
        ' Int16 range cannot reach here because of the argument type.
        If shtfldMSAGradeCode Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = shtfldMSAGradeCode
        End If
        If shtfldMSARib Is Nothing Then
         scParameterized.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = shtfldMSARib
        End If
        If shtfldMSARibFat Is Nothing Then
         scParameterized.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = shtfldMSARibFat
        End If
        If shtfldMSAEMA Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = shtfldMSAEMA
        End If
        If shtfldMSAFatColour Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = shtfldMSAFatColour
        End If
        ' The loin temperature travels as Money. It keeps four decimal places, and NULL is stored
        ' when it is absent.
        If decfldMSALoinTemp Is Nothing Then
         scParameterized.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = decfldMSALoinTemp
        End If
        ' The grader and sex codes are optional VarChar strings.
        If strfldMSAGrader Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = strfldMSAGrader
        End If
        If strfldKillSex Is Nothing Then
         scParameterized.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = strfldKillSex
        End If
        ' The chain number, hide puller damage and misc fail counts are optional Int values.
        If intfldMSAChainNo Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = intfldMSAChainNo
        End If
        If intfldMSAHidePullerDamage Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = intfldMSAHidePullerDamage
        End If
        If intfldMSAFailMisc Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = intfldMSAFailMisc
        End If
        ' The butt shape and fat class are VarChar text, while the weight class and index between
        ' them are Int.
        If strfldMSAButtShape Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = strfldMSAButtShape
        End If
        If intfldMSAWeightClass Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = intfldMSAWeightClass
        End If
        If intfldMSAIndex Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = intfldMSAIndex
        End If
        If strfldMSAFatClass Is Nothing Then
         scParameterized.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = strfldMSAFatClass
        End If
        ' The damage note is VarChar, unlike the NVarChar kill note, so it does not carry Unicode
        ' the same way.
        If strfldKillDamageNote Is Nothing Then
         scParameterized.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = strfldKillDamageNote
        End If

        ' The destination id is an optional Int64, sent as BigInt.
        If lngfldKillDestinationID Is Nothing Then
         scParameterized.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = lngfldKillDestinationID
        End If
        ' Live weight uses Decimal rather than Money. With no Precision or Scale set, SqlClient
        ' takes both from the value supplied.
        If decfldKillLiveWgt Is Nothing Then
         scParameterized.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = decfldKillLiveWgt
        End If

        ' These parameter names lack the fld prefix, to match the KillRFIDRight and KillRFIDLeft
        ' columns named in the SET clause.
        If strKillRFIDRight Is Nothing Then
         scParameterized.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = strKillRFIDRight
        End If
        ' The left-side RFID is NVarChar like the right. Nothing clears it.
        If strKillRFIDLeft Is Nothing Then
         scParameterized.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = strKillRFIDLeft
        End If
        ' The halal and AA stamp flags are optional Bit values. No value gives NULL, which is
        ' distinct from False.
        If blnfldKillStampHalal Is Nothing Then
         scParameterized.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = blnfldKillStampHalal
        End If
        If blnfldKillStampAA Is Nothing Then
         scParameterized.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = blnfldKillStampAA
        End If
        ' The group code is NVarChar. It is the last parameter, and with it every placeholder in
        ' the SQL text has a value.
        If strfldKillGroupCode Is Nothing Then
         scParameterized.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = DBNull.Value
        Else
         scParameterized.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = strfldKillGroupCode
        End If
        ' The affected-row count is discarded. A kill number that matches no row updates nothing
        ' and still returns normally. A closed connection makes this call throw, and that
        ' exception is wrapped below.
        scParameterized.ExecuteNonQuery()
      End Using
    Catch eException As Threading.ThreadAbortException
      ' A thread abort is rethrown as itself, so it is not turned into an ApplicationException by
      ' the next catch.
      Throw
    Catch eException As Exception
      ' The wrapper's message names the method and the table, and the original exception is kept
      ' as InnerException. Callers that want to react to a SqlException must look at
      ' InnerException rather than catch SqlException directly.
      Throw New ApplicationException("clsDbKill.Update: Error updating record in table ""Kill"": " & eException.Message, eException)
    End Try
  End Sub

#End Region

End Class
