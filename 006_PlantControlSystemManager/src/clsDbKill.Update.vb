' Overwrites one row of the Kill table, matched on its kill number, with the values the caller
' passes in. The shared Update sub builds a fixed parameterised UPDATE statement and opens a fresh
' SQL Server connection from modGlobals.Connection.PcsConnectionString. It binds one typed
' parameter per column and runs the statement once. Every column in the SET list is written on
' each call, and a Nothing argument stores NULL, so a caller who wants to keep a stored value must
' pass it back in. Any failure other than a thread abort reaches the caller as an
' ApplicationException that holds the original exception.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKill
	
	'*******************************************************************************
	'
	' Summary of :  Update method.
	'
	' Updates record values into table "Kill".
	'
	'*******************************************************************************
    Friend Shared Sub Update(ByVal lngfldKillNumber As long,ByVal strfldKillNLISNo As string,ByVal dtfldKillDate As date,ByVal decfldKillWeight As decimal,ByVal shtfldKillFatScore As short,ByVal shtfldOperatorCode As short,ByVal blnfldKillNLISExported As boolean?,ByVal strfldRFID As string,ByVal strfldGradeCode As string,ByVal strfldBruiseRight As string,ByVal strfldBruiseLeft As string,ByVal intfldBodyNo As Integer?,ByVal shtfldMSAOSS As short?,ByVal blnfldMSAFatDist As boolean?,ByVal shtfldMSAHumpHeight As short?,ByVal strfldMSADNABarcode As string,ByVal strfldMSAMeatColour As string,ByVal decfldMSAPHU As decimal?,ByVal decfldMSAAUSMB As decimal?,ByVal intfldMSAMB As Integer?,ByVal intfldKillTrim As Integer?,ByVal intfldKillDentition As Integer?,ByVal strfldKillNote As string,ByVal decfldPriceAdjust As decimal?,ByVal strfldMuscleScore As string,ByVal lngfldLotID As long?,ByVal decfldKillRightSideWeight As decimal?,ByVal decfldKillLeftSideWeight As decimal?,ByVal strfldMSABoningGroup As string,ByVal strfldEarTag As string,ByVal strfldKillNLISUploadNo As string,ByVal strfldKillLeftCondemedReason As string,ByVal strfldKillLeftCondemed As string,ByVal strfldKillRightCondemedReason As string,ByVal strfldKillRightCondemed As string,ByVal strfldKillTailtag As string,ByVal decfldKillTareWeight As decimal?,ByVal blnfldKillDataModified As boolean?,ByVal shtfldMSAGradeCode As short?,ByVal shtfldMSARib As short?,ByVal shtfldMSARibFat As short?,ByVal shtfldMSAEMA As short?,ByVal shtfldMSAFatColour As short?,ByVal decfldMSALoinTemp As decimal?,ByVal strfldMSAGrader As string,ByVal strfldKillSex As string,ByVal intfldMSAChainNo As Integer?,ByVal intfldMSAHidePullerDamage As Integer?,ByVal intfldMSAFailMisc As Integer?,ByVal strfldMSAButtShape As string,ByVal intfldMSAWeightClass As Integer?,ByVal intfldMSAIndex As Integer?,ByVal strfldMSAFatClass As string,ByVal strfldKillDamageNote As string,ByVal lngfldKillDestinationID As long?,ByVal decfldKillLiveWgt As decimal?,ByVal strKillRFIDRight As String,ByVal strKillRFIDLeft As String,ByVal blnfldKillStampHalal As Boolean?,ByVal blnfldKillStampAA As Boolean?,ByVal strfldKillGroupCode As String)
		
		' Only the statement text goes in this string, and no caller value is ever joined into it.
		' Values travel as parameters, so quotes or brackets in notes or tags cannot change the
		' SQL.
		Dim Sql As string
		
		' The Try also covers building and opening the connection. A bad connection string or an
		' unreachable server is therefore wrapped the same way as a failing UPDATE.
		Try 
			
			' SqlClient binds parameters by name, so the order of the Add calls below does not
			' matter. Each @name in this text still needs exactly one matching parameter, or SQL
			' Server rejects the batch because the variable is not declared. The WHERE clause
			' changes every row whose fldKillNumber equals the key, and a key that matches nothing
			' changes no row and raises no error. KillRFIDRight and KillRFIDLeft have no fld
			' prefix, and renaming either column means editing both this text and its parameter.
			Sql = "UPDATE [Kill] SET [fldKillNLISNo] = @fldKillNLISNo, [fldKillDate] = @fldKillDate, [fldKillWeight] = @fldKillWeight, [fldKillFatScore] = @fldKillFatScore, [fldOperatorCode] = @fldOperatorCode, [fldKillNLISExported] = @fldKillNLISExported, [fldRFID] = @fldRFID, [fldGradeCode] = @fldGradeCode, [fldBruiseRight] = @fldBruiseRight, [fldBruiseLeft] = @fldBruiseLeft, [fldBodyNo] = @fldBodyNo, [fldMSAOSS] = @fldMSAOSS, [fldMSAFatDist] = @fldMSAFatDist, [fldMSAHumpHeight] = @fldMSAHumpHeight, [fldMSADNABarcode] = @fldMSADNABarcode, [fldMSAMeatColour] = @fldMSAMeatColour, [fldMSAPHU] = @fldMSAPHU, [fldMSAAUSMB] = @fldMSAAUSMB, [fldMSAMB] = @fldMSAMB, [fldKillTrim] = @fldKillTrim, [fldKillDentition] = @fldKillDentition, [fldKillNote] = @fldKillNote, [fldPriceAdjust] = @fldPriceAdjust, [fldMuscleScore] = @fldMuscleScore, [fldLotID] = @fldLotID, [fldKillRightSideWeight] = @fldKillRightSideWeight, [fldKillLeftSideWeight] = @fldKillLeftSideWeight, [fldMSABoningGroup] = @fldMSABoningGroup, [fldEarTag] = @fldEarTag, [fldKillNLISUploadNo] = @fldKillNLISUploadNo, [fldKillLeftCondemedReason] = @fldKillLeftCondemedReason, [fldKillLeftCondemed] = @fldKillLeftCondemed, [fldKillRightCondemedReason] = @fldKillRightCondemedReason, [fldKillRightCondemed] = @fldKillRightCondemed, [fldKillTailtag] = @fldKillTailtag, [fldKillTareWeight] = @fldKillTareWeight, [fldKillDataModified] = @fldKillDataModified, [fldMSAGradeCode] = @fldMSAGradeCode, [fldMSARib] = @fldMSARib, [fldMSARibFat] = @fldMSARibFat, [fldMSAEMA] = @fldMSAEMA, [fldMSAFatColour] = @fldMSAFatColour, [fldMSALoinTemp] = @fldMSALoinTemp, [fldMSAGrader] = @fldMSAGrader, [fldKillSex] = @fldKillSex, [fldMSAChainNo] = @fldMSAChainNo, [fldMSAHidePullerDamage] = @fldMSAHidePullerDamage, [fldMSAFailMisc] = @fldMSAFailMisc, [fldMSAButtShape] = @fldMSAButtShape, [fldMSAWeightClass] = @fldMSAWeightClass, [fldMSAIndex] = @fldMSAIndex, [fldMSAFatClass] = @fldMSAFatClass, [fldKillDamageNote] = @fldKillDamageNote, [fldKillDestinationID] = @fldKillDestinationID, [fldKillLiveWgt] = @fldKillLiveWgt, [KillRFIDRight] = @KillRFIDRight, [KillRFIDLeft] = @KillRFIDLeft, [fldKillStampHalal] = @fldKillStampHalal, [fldKillStampAA] = @fldKillStampAA, [fldKillGroupCode] = @fldKillGroupCode WHERE [fldKillNumber] = @fldKillNumber"
			
			' A new connection is made on every call, and the Using blocks dispose the connection
			' and the command even when an exception leaves early.
			Using Conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				Conn.Open()
				Using Cmd As New SqlCommand(Sql, Conn)
					' A statement still running after 30 seconds raises a SqlException, which the
					' general Catch below wraps like any other failure.
					Cmd.CommandTimeout = 30
					
					' The key is a plain Long, so it is always bound and can never be NULL.
					Cmd.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
					' A parameter whose Value is Nothing counts as not supplied, and the command
					' then fails. Each nullable argument is therefore tested, and DBNull.Value is
					' sent to store SQL NULL. An empty string is not Nothing, so "" is stored as
					' an empty string rather than NULL.
					If strfldKillNLISNo Is Nothing Then
						Cmd.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						' Only one branch runs for each name, so every parameter is added exactly
						' once.
						Cmd.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = CType(strfldKillNLISNo, [String])
					End If
					' The kill date cannot be Nothing. SQL DateTime starts at the year 1753, so an
					' unset Date (year 1) is out of range and makes the call fail.
					Cmd.Parameters.Add("@fldKillDate", SqlDbType.DateTime).Value = dtfldKillDate
					' Decimals sent as Money keep four decimal places. For example, a weight of
					' 245.12345 does not reach the row with all five of its digits.
					Cmd.Parameters.Add("@fldKillWeight", SqlDbType.Money).Value = decfldKillWeight
					' Fat score and operator code are plain Shorts, so a value is always written
					' and these two columns never get NULL from this method.
					Cmd.Parameters.Add("@fldKillFatScore", SqlDbType.SmallInt).Value = shtfldKillFatScore
					Cmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
					' For a Boolean?, Is Nothing is true when it has no value. Otherwise CType
					' unwraps the value, and Bit stores True as 1 and False as 0.
					If blnfldKillNLISExported Is Nothing Then
						Cmd.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = CType(blnfldKillNLISExported, [Boolean])
					End If
					If strfldRFID Is Nothing Then
						Cmd.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = CType(strfldRFID, [String])
					End If
					' These three are written in one line each, and a Nothing becomes NULL as for
					' the other strings.
					Cmd.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = If(CObj(strfldGradeCode), DBNull.Value)
					' CObj gives both operands of If the type Object, so String and DBNull can
					' share one expression. A Nothing string falls through to DBNull.Value.
					Cmd.Parameters.Add("@fldBruiseRight", SqlDbType.VarChar).Value = If(CObj(strfldBruiseRight), DBNull.Value)
					Cmd.Parameters.Add("@fldBruiseLeft", SqlDbType.VarChar).Value = If(CObj(strfldBruiseLeft), DBNull.Value)
					' Nullable Integers follow the same pattern. With no value the column gets
					' NULL, and otherwise the unwrapped Int32 is sent as Int.
					If intfldBodyNo Is Nothing Then
						Cmd.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = CType(intfldBodyNo, [Int32])
					End If
					' Nullable Shorts are sent as SmallInt, which covers the whole Short range, so
					' no value is cut on the way.
					If shtfldMSAOSS Is Nothing Then
						Cmd.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = CType(shtfldMSAOSS, [Int16])
					End If
					If blnfldMSAFatDist Is Nothing Then
						Cmd.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = CType(blnfldMSAFatDist, [Boolean])
					End If
					If shtfldMSAHumpHeight Is Nothing Then
						Cmd.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = CType(shtfldMSAHumpHeight, [Int16])
					End If
					If strfldMSADNABarcode Is Nothing Then
						Cmd.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = CType(strfldMSADNABarcode, [String])
					End If
					If strfldMSAMeatColour Is Nothing Then
						Cmd.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = CType(strfldMSAMeatColour, [String])
					End If
					' This nullable decimal also goes as Money and loses digits past the fourth
					' decimal place, just like the kill weight.
					If decfldMSAPHU Is Nothing Then
						Cmd.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = CType(decfldMSAPHU, [Decimal])
					End If
					If decfldMSAAUSMB Is Nothing Then
						Cmd.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = CType(decfldMSAAUSMB, [Decimal])
					End If
					If intfldMSAMB Is Nothing Then
						Cmd.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = CType(intfldMSAMB, [Int32])
					End If
					If intfldKillTrim Is Nothing Then
						Cmd.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = CType(intfldKillTrim, [Int32])
					End If
					If intfldKillDentition Is Nothing Then
						Cmd.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = CType(intfldKillDentition, [Int32])
					End If
					' The note is sent as NVarChar and keeps any Unicode text the caller passes.
					' VarChar parameters elsewhere are limited to the column's code page.
					If strfldKillNote Is Nothing Then
						Cmd.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = CType(strfldKillNote, [String])
					End If
					If decfldPriceAdjust Is Nothing Then
						Cmd.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = CType(decfldPriceAdjust, [Decimal])
					End If
					If strfldMuscleScore Is Nothing Then
						Cmd.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = CType(strfldMuscleScore, [String])
					End If
					' Lot ID is a Long? sent as BigInt, and NULL is stored when it has no value.
					If lngfldLotID Is Nothing Then
						Cmd.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = CType(lngfldLotID, [Int64])
					End If
					' The right-side and left-side weights are written on their own. Nothing here
					' checks them against the total kill weight.
					If decfldKillRightSideWeight Is Nothing Then
						Cmd.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = CType(decfldKillRightSideWeight, [Decimal])
					End If
					If decfldKillLeftSideWeight Is Nothing Then
						Cmd.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = CType(decfldKillLeftSideWeight, [Decimal])
					End If
					If strfldMSABoningGroup Is Nothing Then
						Cmd.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = CType(strfldMSABoningGroup, [String])
					End If
					If strfldEarTag Is Nothing Then
						Cmd.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = CType(strfldEarTag, [String])
					End If
					If strfldKillNLISUploadNo Is Nothing Then
						Cmd.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = CType(strfldKillNLISUploadNo, [String])
					End If
					' The condemned flags and reasons for each side are separate strings. Each is
					' stored as given, or as NULL, with no check that a reason matches its flag.
					If strfldKillLeftCondemedReason Is Nothing Then
						Cmd.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = CType(strfldKillLeftCondemedReason, [String])
					End If
					If strfldKillLeftCondemed Is Nothing Then
						Cmd.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = CType(strfldKillLeftCondemed, [String])
					End If
					If strfldKillRightCondemedReason Is Nothing Then
						Cmd.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = CType(strfldKillRightCondemedReason, [String])
					End If
					If strfldKillRightCondemed Is Nothing Then
						Cmd.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = CType(strfldKillRightCondemed, [String])
					End If
					If strfldKillTailtag Is Nothing Then
						Cmd.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = CType(strfldKillTailtag, [String])
					End If
					If decfldKillTareWeight Is Nothing Then
						Cmd.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = CType(decfldKillTareWeight, [Decimal])
					End If
					' This flag is stored exactly as passed. The method never sets or clears it by
					' itself, so marking the row as changed is up to the caller.
					If blnfldKillDataModified Is Nothing Then
						Cmd.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = CType(blnfldKillDataModified, [Boolean])
					End If
					' The MSA small-integer fields below all bind as SmallInt with the same NULL
					' handling.
					If shtfldMSAGradeCode Is Nothing Then
						Cmd.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = CType(shtfldMSAGradeCode, [Int16])
					End If
					If shtfldMSARib Is Nothing Then
						Cmd.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = CType(shtfldMSARib, [Int16])
					End If
					If shtfldMSARibFat Is Nothing Then
						Cmd.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = CType(shtfldMSARibFat, [Int16])
					End If
					If shtfldMSAEMA Is Nothing Then
						Cmd.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = CType(shtfldMSAEMA, [Int16])
					End If
					If shtfldMSAFatColour Is Nothing Then
						Cmd.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = CType(shtfldMSAFatColour, [Int16])
					End If
					' The loin temperature is a decimal sent as Money, so it keeps at most four
					' decimal places.
					If decfldMSALoinTemp Is Nothing Then
						Cmd.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = CType(decfldMSALoinTemp, [Decimal])
					End If
					If strfldMSAGrader Is Nothing Then
						Cmd.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = CType(strfldMSAGrader, [String])
					End If
					If strfldKillSex Is Nothing Then
						Cmd.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = CType(strfldKillSex, [String])
					End If
					' These MSA integer fields bind as Int and become NULL when the Integer? has
					' no value.
					If intfldMSAChainNo Is Nothing Then
						Cmd.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = CType(intfldMSAChainNo, [Int32])
					End If
					If intfldMSAHidePullerDamage Is Nothing Then
						Cmd.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = CType(intfldMSAHidePullerDamage, [Int32])
					End If
					If intfldMSAFailMisc Is Nothing Then
						Cmd.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = CType(intfldMSAFailMisc, [Int32])
					End If
					If strfldMSAButtShape Is Nothing Then
						Cmd.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = CType(strfldMSAButtShape, [String])
					End If
					If intfldMSAWeightClass Is Nothing Then
						Cmd.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = CType(intfldMSAWeightClass, [Int32])
					End If
					If intfldMSAIndex Is Nothing Then
						Cmd.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = CType(intfldMSAIndex, [Int32])
					End If
					If strfldMSAFatClass Is Nothing Then
						Cmd.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = CType(strfldMSAFatClass, [String])
					End If
					If strfldKillDamageNote Is Nothing Then
						Cmd.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = CType(strfldKillDamageNote, [String])
					End If
					' The destination ID is a Long? bound as BigInt, following the same pattern as
					' the lot ID.
					If lngfldKillDestinationID Is Nothing Then
						Cmd.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = CType(lngfldKillDestinationID, [Int64])
					End If
					' Unlike the other decimals, live weight is sent as Decimal rather than Money.
					' No precision or scale is set here, so SqlClient takes them from the value
					' passed.
					If decfldKillLiveWgt Is Nothing Then
						Cmd.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = CType(decfldKillLiveWgt, [Decimal])
					End If
					' Both per-side RFID values bind as NVarChar to the unprefixed columns named
					' in the statement.
					If strKillRFIDRight Is Nothing Then
						Cmd.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = CType(strKillRFIDRight, [String])
					End If
					If strKillRFIDLeft Is Nothing Then
						Cmd.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = CType(strKillRFIDLeft, [String])
					End If
					' The two stamp flags are nullable Bits. Passing Nothing clears the stored
					' flag to NULL, which is not the same as storing False.
					If blnfldKillStampHalal Is Nothing Then
						Cmd.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = CType(blnfldKillStampHalal, [Boolean])
					End If
					If blnfldKillStampAA Is Nothing Then
						Cmd.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = CType(blnfldKillStampAA, [Boolean])
					End If
					' The group code is the last column in the SET list, and it binds as NVarChar
					' like the note and the RFID sides.
					If strfldKillGroupCode Is Nothing Then
						Cmd.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = DBNull.Value
					Else 
						Cmd.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = CType(strfldKillGroupCode, [String])
					End If
					
					' ExecuteNonQuery returns the number of rows changed, and that number is
					' discarded. The caller gets no sign of whether the kill number matched a row.
					Cmd.ExecuteNonQuery()
				End Using
				
				' The connection is closed here on success. On failure this line is skipped, and
				' the End Using below still disposes the connection.
				Conn.Close()
			End Using
			
		Catch ex As System.Threading.ThreadAbortException
			' Catch clauses are tested in order, so this one must come before Catch ex As
			' Exception. Otherwise a thread abort would be wrapped. A bare Throw rethrows the same
			' exception with its stack trace unchanged.
			Throw 
			
		Catch ex As Exception
			' The message gets a fixed prefix naming the method and table, followed by the
			' original text. For example, a timeout reads "clsDbKill.Update: Error updating record
			' in table "Kill": " and then SqlClient's timeout message. The original exception,
			' with its SQL error number, stays available as InnerException.
			Throw New ApplicationException("clsDbKill.Update: Error updating record in table ""Kill"": " & ex.Message, ex)
			
		End Try
		
	End Sub
	
End Class
