' Writes changes to rows of the Lot table, matched by fldLotID, using a connection the caller
' supplies and keeps open. One overload copies every column from a typed row into a fixed UPDATE
' statement. The other builds the SET list from whatever SqlParameters the caller passes, so only
' those columns change. Both rethrow ThreadAbortException untouched and wrap every other failure
' in an ApplicationException that names the method and table and keeps the original as
' InnerException.
Option Explicit On
Option Strict On

Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLot

#Region "Declarations"

#End Region

	''' <summary>
	''' Full-row update: every listed column is overwritten with the value held in drRow, so columns
	''' the caller did not touch are written back with whatever the row currently holds. Each value
	''' is passed through as the object returned by the row indexer. A DBNull value in the row is
	''' therefore sent as SQL NULL.
	''' </summary>
	Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsDbLot.clsDrLot)
		Try
			' fldLotID appears only in the WHERE clause and is never changed. Adding a column
			' means editing both this string and a matching Parameters.Add below, because a
			' placeholder with no parameter fails when the command executes.
			Dim strSQL As String = "UPDATE [Lot] SET [fldDate] = @fldDate, [fldLotNumber] = @fldLotNumber, [fldDeliveryDate] = @fldDeliveryDate, [fldPen] = @fldPen, [fldProducerID] = @fldProducerID, [fldAgentID] = @fldAgentID, [fldNLISMode] = @fldNLISMode, [fldSpecieCode] = @fldSpecieCode, [fldGradeFedCode] = @fldGradeFedCode, [fldHeadCount] = @fldHeadCount, [fldHeadCondemned] = @fldHeadCondemned, [fldHeadDOA] = @fldHeadDOA, [fldTailtag] = @fldTailtag, [fldTrim] = @fldTrim, [fldNote] = @fldNote, [fldDefaultPriceKG] = @fldDefaultPriceKG, [fldGSTExempt] = @fldGSTExempt, [fldLevyPerHead] = @fldLevyPerHead, [fldWeighBillNo] = @fldWeighBillNo, [fldMSANo] = @fldMSANo, [fldMSABreedPerc] = @fldMSABreedPerc, [fldMSAHGPStatus] = @fldMSAHGPStatus, [fldMSARinseFlush] = @fldMSARinseFlush, [fldMSAMilkFedVealer] = @fldMSAMilkFedVealer, [fldMSAHungMethod] = @fldMSAHungMethod, [fldLotProcessed] = @fldLotProcessed, [fldLevyPecentage] = @fldLevyPecentage, [fldMSRequired] = @fldMSRequired, [fldLevyPerKilo] = @fldLevyPerKilo, [fldTest] = @fldTest, [fldComment] = @fldComment, [fldLevyPHD] = @fldLevyPHD, [fldHideCompanyID] = @fldHideCompanyID, [fldMSASaleyard] = @fldMSASaleyard, [fldProcessorID] = @fldProcessorID, [fldPrivateKill] = @fldPrivateKill, [fldFemalePricePenalty] = @fldFemalePricePenalty, [fldLotOrganicRegistrtionNo] = @fldLotOrganicRegistrtionNo, [fldLotServiceKill] = @fldLotServiceKill, [fldLotOrderNo] = @fldLotOrderNo, [fldLotAdjustmentNote] = @fldLotAdjustmentNote, [fldLotAdjustmentPrice] = @fldLotAdjustmentPrice, [fldLotAdjustmentGST] = @fldLotAdjustmentGST, [fldPricingCode] = @fldPricingCode, [fldLotFileMSA] = @fldLotFileMSA, [fldLotFileNVD] = @fldLotFileNVD, [fldLotFileOrganic] = @fldLotFileOrganic, [fldLotLevyBIO] = @fldLotLevyBIO, [fldLotExport] = @fldLotExport, [fldLotTimeOwned] = @fldLotTimeOwned, [fldLotVendorBread] = @fldLotVendorBread, [fldLotBrand] = @fldLotBrand, [fldLotNLISUploaded] = @fldLotNLISUploaded, [fldMSAFeedType] = @fldMSAFeedType, [fldMSANoDaysOnFeed] = @fldMSANoDaysOnFeed, [fldMSAVendorDecCount] = @fldMSAVendorDecCount, [fldMSAVendorDecSerial] = @fldMSAVendorDecSerial, [fldMSANVDSNPrefix] = @fldMSANVDSNPrefix, [fldLotLineNo] = @fldLotLineNo, [fldEnableHideCredit] = @fldEnableHideCredit WHERE [fldLotID] = @fldLotID"
			Using scCommand As New SqlCommand(strSQL, scConnection)
				' Thirty seconds matches the SqlCommand default and is set explicitly here.
				scCommand.CommandTimeout = 30
				' Parameters bind by name, so the order of these Add calls does not have to follow
				' the order of the SQL text. VarChar parameters get no explicit size, so the
				' length is taken from each value.
				scCommand.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = drRow(FieldNamefldLotID)
				scCommand.Parameters.Add("@fldDate", SqlDbType.DateTime).Value = drRow(FieldNamefldDate)
				scCommand.Parameters.Add("@fldLotNumber", SqlDbType.Int).Value = drRow(FieldNamefldLotNumber)
				scCommand.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldDeliveryDate)
				scCommand.Parameters.Add("@fldPen", SqlDbType.VarChar).Value = drRow(FieldNamefldPen)
				scCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(FieldNamefldProducerID)
				scCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow(FieldNamefldAgentID)
				scCommand.Parameters.Add("@fldNLISMode", SqlDbType.Bit).Value = drRow(FieldNamefldNLISMode)
				scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
				scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)
				scCommand.Parameters.Add("@fldHeadCount", SqlDbType.Int).Value = drRow(FieldNamefldHeadCount)
				scCommand.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = drRow(FieldNamefldHeadCondemned)
				scCommand.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = drRow(FieldNamefldHeadDOA)
				scCommand.Parameters.Add("@fldTailtag", SqlDbType.VarChar).Value = drRow(FieldNamefldTailtag)
				scCommand.Parameters.Add("@fldTrim", SqlDbType.SmallInt).Value = drRow(FieldNamefldTrim)
				scCommand.Parameters.Add("@fldNote", SqlDbType.VarChar).Value = drRow(FieldNamefldNote)
				' Price and levy columns are typed as Money, so the row values must convert to a
				' decimal-compatible type.
				scCommand.Parameters.Add("@fldDefaultPriceKG", SqlDbType.Money).Value = drRow(FieldNamefldDefaultPriceKG)
				scCommand.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = drRow(FieldNamefldGSTExempt)
				scCommand.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = drRow(FieldNamefldLevyPerHead)
				scCommand.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = drRow(FieldNamefldWeighBillNo)
				scCommand.Parameters.Add("@fldMSANo", SqlDbType.VarChar).Value = drRow(FieldNamefldMSANo)
				scCommand.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSABreedPerc)
				scCommand.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = drRow(FieldNamefldMSAHGPStatus)
				scCommand.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = drRow(FieldNamefldMSARinseFlush)
				scCommand.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = drRow(FieldNamefldMSAMilkFedVealer)
				scCommand.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAHungMethod)
				scCommand.Parameters.Add("@fldLotProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldLotProcessed)
				scCommand.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = drRow(FieldNamefldLevyPecentage)
				scCommand.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = drRow(FieldNamefldMSRequired)
				scCommand.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = drRow(FieldNamefldLevyPerKilo)
				scCommand.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = drRow(FieldNamefldTest)
				scCommand.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = drRow(FieldNamefldComment)
				scCommand.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = drRow(FieldNamefldLevyPHD)
				scCommand.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldHideCompanyID)
				scCommand.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = drRow(FieldNamefldMSASaleyard)
				scCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow(FieldNamefldProcessorID)
				scCommand.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = drRow(FieldNamefldPrivateKill)
				scCommand.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = drRow(FieldNamefldFemalePricePenalty)
				scCommand.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = drRow(FieldNamefldLotOrganicRegistrtionNo)
				scCommand.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = drRow(FieldNamefldLotServiceKill)
				scCommand.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldLotOrderNo)
				scCommand.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = drRow(FieldNamefldLotAdjustmentNote)
				scCommand.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = drRow(FieldNamefldLotAdjustmentPrice)
				scCommand.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = drRow(FieldNamefldLotAdjustmentGST)
				scCommand.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingCode)
				scCommand.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = drRow(FieldNamefldLotFileMSA)
				scCommand.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = drRow(FieldNamefldLotFileNVD)
				scCommand.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = drRow(FieldNamefldLotFileOrganic)
				scCommand.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = drRow(FieldNamefldLotLevyBIO)
				scCommand.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = drRow(FieldNamefldLotExport)
				scCommand.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = drRow(FieldNamefldLotTimeOwned)
				scCommand.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = drRow(FieldNamefldLotVendorBread)
				scCommand.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = drRow(FieldNamefldLotBrand)
				scCommand.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = drRow(FieldNamefldLotNLISUploaded)
				scCommand.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAFeedType)
				scCommand.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = drRow(FieldNamefldMSANoDaysOnFeed)
				scCommand.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = drRow(FieldNamefldMSAVendorDecCount)
				scCommand.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAVendorDecSerial)
				scCommand.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = drRow(FieldNamefldMSANVDSNPrefix)
				scCommand.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = drRow(FieldNamefldLotLineNo)
				scCommand.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = drRow(FieldNamefldEnableHideCredit)
				' The affected-row count is discarded, so a fldLotID that matches no row completes
				' without any error.
				scCommand.ExecuteNonQuery()
			End Using
		Catch xThreadAbort As Threading.ThreadAbortException
			' Rethrown bare so that the abort is not turned into an ApplicationException and keeps
			' its original stack trace.
			Throw
		Catch ex As Exception
			' Catches SQL errors as well as failures reading drRow, such as an unknown field name.
			' The message is prefixed so the caller can tell which table failed.
			Throw New ApplicationException("clsDbLot.Update: Error updating record in table ""Lot"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub Update(scConnection As SqlConnection, lngfldLotID As Int64, ParamArray aspParams() As SqlParameter)
		Dim strSQL As String
		Dim lstParams As New List(Of String)
		Try
			For Each spParam As SqlParameter In aspParams
				' Validation runs before any SQL is built. This exception is caught by the general
				' Catch below, so the caller sees its message nested inside the Update error text.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The column name is copied into the SQL text inside brackets, so each parameter
				' name must match an existing Lot column exactly. TrimStart removes every leading
				' @, so "@@fldPen" also maps to fldPen.
				lstParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' String.Join puts ", " between entries, so a single parameter produces no separator.
			' The key is always a separate @fldLotID parameter and never comes from the caller's
			' list.
			strSQL = "UPDATE [Lot] SET " & String.Join(", ", lstParams.ToArray) & " WHERE [fldLotID] = @fldLotID"
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				' The key is added before the caller's parameters, but binding is by name, so the
				' order carries no meaning.
				scCommand.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
				' The caller's SqlParameter objects are attached as they are, carrying whatever
				' type, size and value the caller gave them. Nothing here imposes a type on them.
				scCommand.Parameters.AddRange(aspParams)
				' As in the full-row overload, the count of rows changed is ignored.
				scCommand.ExecuteNonQuery()
			End Using
		Catch xThreadAbort As Threading.ThreadAbortException
			' Kept separate from the general Catch so that thread aborts are not wrapped.
			Throw
		Catch ex As Exception
			' Uses the same message as the full-row overload, so callers cannot tell from the text
			' which overload failed. InnerException still holds the original error.
			Throw New ApplicationException("clsDbLot.Update: Error updating record in table ""Lot"": " & ex.Message, ex)
		End Try
	End Sub

End Class
