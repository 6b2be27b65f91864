' Inserts a single kill record into the Kill table from a typed row object and then writes the
' database-generated key back into that same row. The 60 column values are read from the row
' through the class's FieldName constants and passed as typed SQL parameters, not joined into the
' SQL text. A second command on the same open connection reads back the new identity value. Any
' failure, except a thread abort, reaches the caller as an ApplicationException that names the
' method and the table and keeps the original error as its inner exception.
#Region " clsDbKill "

#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

#Region " Imports "

Imports System.Data.SqlClient

#End Region

#Region " clsDbKill "

Partial Friend NotInheritable Class clsDbKill

#Region " Field names for table: Kill "

#End Region

#Region " Insert "

	''' <summary>
	''' Callers must pass a fully populated row, because every column in the list is read from
	''' drRow. On success, the same row object also carries the new fldKillNumber, so the caller can
	''' use it straight after the call without a separate lookup.
	''' </summary>
	Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbKill.clsDrKill)
		Try
			' The VALUES list is matched to the column list by position, not by name, so a column
			' and its parameter must be added or removed at the same place in both lists.
			' fldKillNumber is left out because the database generates it and it is read back
			' after the insert.
			Dim sql As String = "INSERT INTO [Kill] ([fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode]) VALUES (@fldKillNLISNo, @fldKillDate, @fldKillWeight, @fldKillFatScore, @fldOperatorCode, @fldKillNLISExported, @fldRFID, @fldGradeCode, @fldBruiseRight, @fldBruiseLeft, @fldBodyNo, @fldMSAOSS, @fldMSAFatDist, @fldMSAHumpHeight, @fldMSADNABarcode, @fldMSAMeatColour, @fldMSAPHU, @fldMSAAUSMB, @fldMSAMB, @fldKillTrim, @fldKillDentition, @fldKillNote, @fldPriceAdjust, @fldMuscleScore, @fldLotID, @fldKillRightSideWeight, @fldKillLeftSideWeight, @fldMSABoningGroup, @fldEarTag, @fldKillNLISUploadNo, @fldKillLeftCondemedReason, @fldKillLeftCondemed, @fldKillRightCondemedReason, @fldKillRightCondemed, @fldKillTailtag, @fldKillTareWeight, @fldKillDataModified, @fldMSAGradeCode, @fldMSARib, @fldMSARibFat, @fldMSAEMA, @fldMSAFatColour, @fldMSALoinTemp, @fldMSAGrader, @fldKillSex, @fldMSAChainNo, @fldMSAHidePullerDamage, @fldMSAFailMisc, @fldMSAButtShape, @fldMSAWeightClass, @fldMSAIndex, @fldMSAFatClass, @fldKillDamageNote, @fldKillDestinationID, @fldKillLiveWgt, @KillRFIDRight, @KillRFIDLeft, @fldKillStampHalal, @fldKillStampAA, @fldKillGroupCode)"
			' Both commands run inside this single connection, which the identity read depends on.
			' The Using block disposes the connection even when an exception leaves the block
			' early.
			Using cn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cn.Open()
				Using cmd As New SqlCommand(sql, cn)
					' Sets a 30-second limit for the insert. A timeout raises an exception that
					' the general handler below wraps.
					cmd.CommandTimeout = 30
					' Each value is taken from the row as it stands and is converted to the
					' declared SqlDbType only when the command executes. A value that cannot
					' convert, such as text in the SmallInt or BigInt slots, therefore fails at
					' ExecuteNonQuery and not here.
					cmd.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = drRow(FieldNamefldKillNLISNo)
					cmd.Parameters.Add("@fldKillDate", SqlDbType.DateTime).Value = drRow(FieldNamefldKillDate)
					' Money columns keep four decimal places, so weights, prices and temperatures
					' sent through these parameters are held to that precision by the database.
					cmd.Parameters.Add("@fldKillWeight", SqlDbType.Money).Value = drRow(FieldNamefldKillWeight)
					cmd.Parameters.Add("@fldKillFatScore", SqlDbType.SmallInt).Value = drRow(FieldNamefldKillFatScore)
					cmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
					' The Bit parameters take the row's boolean values, and SQL Server stores True
					' as 1 and False as 0.
					cmd.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = drRow(FieldNamefldKillNLISExported)
					cmd.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = drRow(FieldNamefldRFID)
					cmd.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeCode)
					cmd.Parameters.Add("@fldBruiseRight", SqlDbType.VarChar).Value = drRow(FieldNamefldBruiseRight)
					cmd.Parameters.Add("@fldBruiseLeft", SqlDbType.VarChar).Value = drRow(FieldNamefldBruiseLeft)
					cmd.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = drRow(FieldNamefldBodyNo)
					cmd.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSAOSS)
					cmd.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = drRow(FieldNamefldMSAFatDist)
					cmd.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSAHumpHeight)
					cmd.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = drRow(FieldNamefldMSADNABarcode)
					cmd.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAMeatColour)
					cmd.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = drRow(FieldNamefldMSAPHU)
					cmd.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = drRow(FieldNamefldMSAAUSMB)
					cmd.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = drRow(FieldNamefldMSAMB)
					cmd.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = drRow(FieldNamefldKillTrim)
					cmd.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = drRow(FieldNamefldKillDentition)
					cmd.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = drRow(FieldNamefldKillNote)
					cmd.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = drRow(FieldNamefldPriceAdjust)
					cmd.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = drRow(FieldNamefldMuscleScore)
					cmd.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = drRow(FieldNamefldLotID)
					cmd.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = drRow(FieldNamefldKillRightSideWeight)
					cmd.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = drRow(FieldNamefldKillLeftSideWeight)
					cmd.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = drRow(FieldNamefldMSABoningGroup)
					cmd.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = drRow(FieldNamefldEarTag)
					cmd.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = drRow(FieldNamefldKillNLISUploadNo)
					cmd.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = drRow(FieldNamefldKillLeftCondemedReason)
					cmd.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = drRow(FieldNamefldKillLeftCondemed)
					cmd.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = drRow(FieldNamefldKillRightCondemedReason)
					cmd.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = drRow(FieldNamefldKillRightCondemed)
					cmd.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = drRow(FieldNamefldKillTailtag)
					cmd.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = drRow(FieldNamefldKillTareWeight)
					cmd.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = drRow(FieldNamefldKillDataModified)
					cmd.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSAGradeCode)
					cmd.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSARib)
					cmd.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSARibFat)
					cmd.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSAEMA)
					cmd.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSAFatColour)
					cmd.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = drRow(FieldNamefldMSALoinTemp)
					cmd.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAGrader)
					cmd.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = drRow(FieldNamefldKillSex)
					cmd.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = drRow(FieldNamefldMSAChainNo)
					cmd.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = drRow(FieldNamefldMSAHidePullerDamage)
					cmd.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = drRow(FieldNamefldMSAFailMisc)
					cmd.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAButtShape)
					cmd.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = drRow(FieldNamefldMSAWeightClass)
					cmd.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = drRow(FieldNamefldMSAIndex)
					cmd.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAFatClass)
					cmd.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = drRow(FieldNamefldKillDamageNote)
					cmd.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = drRow(FieldNamefldKillDestinationID)
					cmd.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = drRow(FieldNamefldKillLiveWgt)
					cmd.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = drRow(FieldNameKillRFIDRight)
					cmd.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = drRow(FieldNameKillRFIDLeft)
					cmd.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = drRow(FieldNamefldKillStampHalal)
					cmd.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = drRow(FieldNamefldKillStampAA)
					cmd.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = drRow(FieldNamefldKillGroupCode)
					' Runs the insert. The identity read below must come after this succeeds, or
					' it would return a key from an earlier statement on the session, or NULL.
					cmd.ExecuteNonQuery()
				End Using
				' @@Identity is kept per connection session, so this query must run on the same
				' open connection as the insert and before that connection is closed.
				Using cmdIdentity As New SqlCommand("SELECT @@Identity", cn)
					cmdIdentity.CommandTimeout = 30
					' @@Identity is typed numeric, so ExecuteScalar returns a boxed Decimal. For
					' example, if the insert produced key 1042, the row's fldKillNumber field
					' receives 1042D. If no identity value was generated on the session, the
					' result is DBNull.Value.
					drRow(FieldNamefldKillNumber) = cmdIdentity.ExecuteScalar()
				End Using
				' The connection is closed only after both commands have finished, so the insert
				' and the identity read share one session.
				cn.Close()
			End Using
		Catch exAbort As System.Threading.ThreadAbortException
			' This handler comes before the general one so that a thread abort is re-raised as
			' itself and not wrapped into an ApplicationException.
			Throw
		Catch ex As Exception
			' Covers failures from opening the connection, the insert and the identity read alike.
			' The message text tells the caller which table was affected, and the original
			' exception is kept as the inner exception for its stack trace and details.
			Throw New ApplicationException("clsDbKill.InsertAutoKeys: Error inserting record to table ""Kill"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

End Class

#End Region

#End Region
