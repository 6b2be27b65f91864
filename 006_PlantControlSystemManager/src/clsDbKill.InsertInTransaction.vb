' Adds one row to the Kill table and returns the identity value the database gives it, working
' entirely inside a connection and transaction supplied by the caller. Each argument becomes a
' named SQL parameter, and each nullable or string argument that is Nothing is sent as
' DBNull.Value so the column receives NULL. The INSERT runs first, then a separate SELECT
' @@Identity runs on the same connection and transaction to read the new key. The connection must
' already be open and the transaction already begun, and committing or rolling back is left to the
' caller. Any error except a thread abort is rethrown as an ApplicationException that wraps the
' original exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKill

	'*****************************************************************************
	'
	' NAME:		Insert
	'
	' DESCRIPTION:	Insert a record into the Kill Table
	'
	' INPUTS:	scConnection 	 - SQL connection to the database
	'			stTransaction	 - SQL Transaction to roll back changes if error occurs
	'			All fields except Kill ID
	'
	' RETURNS:	lngKillID	 - if = 0, no record was inserted
	'				   if > 0 create was successful
	'
	' MODIFICATIONS: 09Dec2004  Removed SexCode as it is now a lookup field
	'*****************************************************************************
	Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
								 ByVal stTransaction As SqlTransaction, _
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
								 ByVal strfldKillGroupCode As String) As Long
		' Stays at 0 until the identity read succeeds; every error path throws, so the Return at
		' the end is only reached after that read.
		Dim lngKillID As Long				' ID of inserted record
		' Built once as a single statement with every column and its parameter placeholder, and
		' never altered by the argument values, which reach the server only as parameters.
		Dim strSQL As String				' Insert statement

		' Covers both commands, so a failure in either the insert or the identity read reaches the
		' same handlers below.
		Try
			' The column list and the VALUES list are matched by position: the Nth column receives
			' the Nth placeholder. Adding, removing or reordering a field means changing both
			' lists in the same order and adding a matching Parameters.Add below, with the same
			' name spelled exactly as here. Kill is a reserved word in T-SQL, so the table name
			' has to stay in brackets. KillRFIDRight and KillRFIDLeft are written without the fld
			' prefix in both lists and in their parameter names, so they must stay that way.
			strSQL = "INSERT INTO [Kill] (" & _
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
						  "@fldKillGroupCode)"

			' Both the connection and the transaction are passed. While a local transaction is
			' pending on a SqlConnection, SqlClient refuses to execute a command that is not
			' enlisted in it. This also makes the row part of the caller's unit of work. Using
			' disposes the command even when ExecuteNonQuery throws.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				' Thirty seconds is the same as the SqlCommand default, so this line makes the
				' limit visible rather than changing it. A timeout raises a SqlException, which
				' ends up in the wrapper below.
				cmdToExecute.CommandTimeout = 30
				' This Nothing-to-DBNull pattern repeats for almost every optional field. If a
				' SqlParameter's Value is left as Nothing, SqlClient treats the parameter as not
				' supplied and the statement fails. DBNull.Value instead sends an explicit NULL.
				' An empty string is not Nothing, so it is stored as an empty string, not NULL.
				If strfldKillNLISNo Is Nothing Then
					cmdToExecute.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = strfldKillNLISNo
				End If
				' Date, weight, fat score and operator code are non-nullable arguments, so they
				' are always sent as values and these columns never receive NULL from this method.
				cmdToExecute.Parameters.Add("@fldKillDate", SqlDbType.DateTime).Value = dtfldKillDate
				' SqlDbType.Money keeps four decimal places, so a weight with more decimal digits
				' than that is not stored exactly as passed.
				cmdToExecute.Parameters.Add("@fldKillWeight", SqlDbType.Money).Value = decfldKillWeight
				cmdToExecute.Parameters.Add("@fldKillFatScore", SqlDbType.SmallInt).Value = shtfldKillFatScore
				cmdToExecute.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
				' For Nullable(Of T) arguments, Is Nothing is true when HasValue is False.
				' Otherwise assigning the Nullable to the Object-typed Value boxes the underlying
				' value, here a plain Boolean sent as a Bit.
				If blnfldKillNLISExported Is Nothing Then
					cmdToExecute.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = blnfldKillNLISExported
				End If
				If strfldRFID Is Nothing Then
					cmdToExecute.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = strfldRFID
				End If
				' Grade code and the two bruise strings are added without a Nothing check, unlike
				' the strings around them, so the caller must pass a string for each of these
				' three arguments.
				cmdToExecute.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode
				cmdToExecute.Parameters.Add("@fldBruiseRight", SqlDbType.VarChar).Value = strfldBruiseRight
				cmdToExecute.Parameters.Add("@fldBruiseLeft", SqlDbType.VarChar).Value = strfldBruiseLeft
				If intfldBodyNo Is Nothing Then
					cmdToExecute.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = DBNull.Value
				Else
					' A set Nullable(Of Integer) boxes as an ordinary Integer. For example, a body
					' number of 57 is sent as Int 57, and an unset one goes through the DBNull
					' branch above.
					cmdToExecute.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = intfldBodyNo
				End If
				If shtfldMSAOSS Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = shtfldMSAOSS
				End If
				If blnfldMSAFatDist Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = blnfldMSAFatDist
				End If
				If shtfldMSAHumpHeight Is Nothing Then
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
				' The MSA decimal measurements below (PHU, AUSMB) and price adjust, side weights,
				' tare weight and loin temperature all travel as Money. Each is therefore limited
				' to four decimal places in the same way as the kill weight.
				If decfldMSAPHU Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = decfldMSAPHU
				End If
				If decfldMSAAUSMB Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = decfldMSAAUSMB
				End If
				If intfldMSAMB Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = intfldMSAMB
				End If
				If intfldKillTrim Is Nothing Then
					cmdToExecute.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = intfldKillTrim
				End If
				If intfldKillDentition Is Nothing Then
					cmdToExecute.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = intfldKillDentition
				End If
				' The note uses NVarChar, so any Unicode text in it is kept. VarChar parameters
				' elsewhere are limited to the characters of the database code page.
				If strfldKillNote Is Nothing Then
					cmdToExecute.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = strfldKillNote
				End If
				If decfldPriceAdjust Is Nothing Then
					cmdToExecute.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = decfldPriceAdjust
				End If
				If strfldMuscleScore Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = strfldMuscleScore
				End If
				' Long maps to BigInt, so the full 64-bit range of the lot ID is carried without
				' narrowing. The destination ID further down follows the same mapping.
				If lngfldLotID Is Nothing Then
					cmdToExecute.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
				End If
				If decfldKillRightSideWeight Is Nothing Then
					cmdToExecute.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = decfldKillRightSideWeight
				End If
				If decfldKillLeftSideWeight Is Nothing Then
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
				' The four condemned fields form left and right pairs of flag and reason. Each
				' string is checked on its own, so either side may be NULL independently of the
				' other.
				If strfldKillLeftCondemedReason Is Nothing Then
					cmdToExecute.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = strfldKillLeftCondemedReason
				End If
				If strfldKillLeftCondemed Is Nothing Then
					cmdToExecute.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = strfldKillLeftCondemed
				End If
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
				If strfldKillTailtag Is Nothing Then
					cmdToExecute.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = strfldKillTailtag
				End If
				If decfldKillTareWeight Is Nothing Then
					cmdToExecute.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = decfldKillTareWeight
				End If
				' Like every Boolean field here, an unset Nullable(Of Boolean) becomes NULL, not
				' False. Bit columns stored this way can therefore hold three states.
				If blnfldKillDataModified Is Nothing Then
					cmdToExecute.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = blnfldKillDataModified
				End If
				If shtfldMSAGradeCode Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = shtfldMSAGradeCode
				End If
				If shtfldMSARib Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = shtfldMSARib
				End If
				If shtfldMSARibFat Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = shtfldMSARibFat
				End If
				If shtfldMSAEMA Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = shtfldMSAEMA
				End If
				If shtfldMSAFatColour Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = shtfldMSAFatColour
				End If
				If decfldMSALoinTemp Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = decfldMSALoinTemp
				End If
				If strfldMSAGrader Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = strfldMSAGrader
				End If
				' Sex is taken as a plain string and stored in its own column alongside the other
				' kill attributes.
				If strfldKillSex Is Nothing Then
					cmdToExecute.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = strfldKillSex
				End If
				If intfldMSAChainNo Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = intfldMSAChainNo
				End If
				If intfldMSAHidePullerDamage Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = intfldMSAHidePullerDamage
				End If
				If intfldMSAFailMisc Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = intfldMSAFailMisc
				End If
				If strfldMSAButtShape Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = strfldMSAButtShape
				End If
				If intfldMSAWeightClass Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = intfldMSAWeightClass
				End If
				If intfldMSAIndex Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = intfldMSAIndex
				End If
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
				If lngfldKillDestinationID Is Nothing Then
					cmdToExecute.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = lngfldKillDestinationID
				End If
				' Live weight is the only decimal sent as SqlDbType.Decimal rather than Money.
				' Because no Precision or Scale is set on the parameter, SqlClient infers them
				' from the value. For example, 512.5 goes out with scale 1.
				If decfldKillLiveWgt Is Nothing Then
					cmdToExecute.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = decfldKillLiveWgt
				End If
				' Both RFID side tags are NVarChar and bind to the unprefixed column names listed
				' in the statement above.
				If strKillRFIDRight Is Nothing Then
					cmdToExecute.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = strKillRFIDRight
				End If
				If strKillRFIDLeft Is Nothing Then
					cmdToExecute.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = strKillRFIDLeft
				End If
				' The two stamp flags and the group code at the end are the last three columns and
				' placeholders in the statement, and their parameters are added last to match.
				If blnfldKillStampHalal Is Nothing Then
					cmdToExecute.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = blnfldKillStampHalal
				End If
				If blnfldKillStampAA Is Nothing Then
					cmdToExecute.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = blnfldKillStampAA
				End If
				If strfldKillGroupCode Is Nothing Then
					cmdToExecute.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = strfldKillGroupCode
				End If

				' The affected-row count that ExecuteNonQuery returns is not used. A constraint,
				' type or timeout error throws here instead, so control jumps to the Catch and the
				' identity query never runs.
				cmdToExecute.ExecuteNonQuery()
			End Using

			'	Get the ID of the inserted record
			Using cmdToExecute As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				' @@Identity is scoped to the session, so it is read on the same connection and
				' inside the same transaction, straight after the insert. Running any other insert
				' on this connection in between would change the value read.
				cmdToExecute.CommandTimeout = 30
				' ExecuteScalar returns an Object. @@Identity comes back as a numeric(38,0), which
				' arrives as a Decimal, and CType converts it to Long. For example, Decimal 10452
				' becomes 10452L. If the value were NULL it would arrive as DBNull, CType would
				' raise an InvalidCastException, and the Catch below would wrap it.
				lngKillID = CType(cmdToExecute.ExecuteScalar, Long)
			End Using

		Catch excAbort As Threading.ThreadAbortException
			' This Catch must stay above the general Exception handler, because handlers are tried
			' in order and the general one would otherwise catch the abort. The bare Throw
			' re-raises it with its original type, so callers that test for a thread abort still
			' see it rather than an ApplicationException.
			Throw
		Catch excDb As Exception
			' The message names the method and table and appends the original message. The
			' original exception is kept as InnerException, so a SqlException's number and details
			' remain available. Nothing is rolled back here, so the caller's handler has to roll
			' back stTransaction, which still holds any partial work from this call.
			Throw New ApplicationException("clsDbKill.Insert: Error inserting record to table ""Kill"": " & excDb.Message, excDb)
		End Try

		' This line is only reached after both commands have succeeded, so it returns the identity
		' read back for this insert.
		Return lngKillID

	End Function
End Class
