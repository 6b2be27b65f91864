' Writes changes to one row of the Lot table in SQL Server, found by its fldLotID, in two ways.
' One overload copies every listed column from an in-memory row object into a fixed UPDATE
' statement. The other builds the SET list from the parameters the caller passes, so only those
' columns change. Both open a new connection from Connection.PcsConnectionString on each call and
' run one non-query with a 30-second timeout. Any failure other than a thread abort is rethrown as
' an ApplicationException that names the method and table and keeps the original as its inner
' exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLot

#Region " Field Names "

#End Region

	''' <summary>
	''' Overwrites every column in the SET list below with the values held in drRow, on the Lot row
	''' whose fldLotID equals drRow's own fldLotID. Values are read through the class's FieldName
	''' constants. Columns the caller did not change are written back with their current values, so
	''' the row object must hold the full, current record.
	''' </summary>
	Friend Shared Sub Update(
	 ByVal drRow As clsDbLot.clsDrLot)
		Try
			Dim strSQL As String
			' Every @name in this text needs a matching parameter added below, or SQL Server
			' rejects the command and the catch wraps the error. Column names must match the
			' table's columns character for character, as they are spelled here.
			strSQL = "UPDATE [Lot] SET [fldDate] = @fldDate, [fldLotNumber] = @fldLotNumber, [fldDeliveryDate] = @fldDeliveryDate, [fldPen] = @fldPen, [fldProducerID] = @fldProducerID, [fldAgentID] = @fldAgentID, [fldNLISMode] = @fldNLISMode, [fldSpecieCode] = @fldSpecieCode, [fldGradeFedCode] = @fldGradeFedCode, [fldHeadCount] = @fldHeadCount, [fldHeadCondemned] = @fldHeadCondemned, [fldHeadDOA] = @fldHeadDOA, [fldTailtag] = @fldTailtag, [fldTrim] = @fldTrim, [fldNote] = @fldNote, [fldDefaultPriceKG] = @fldDefaultPriceKG, [fldGSTExempt] = @fldGSTExempt, [fldLevyPerHead] = @fldLevyPerHead, [fldWeighBillNo] = @fldWeighBillNo, [fldMSANo] = @fldMSANo, [fldMSABreedPerc] = @fldMSABreedPerc, [fldMSAHGPStatus] = @fldMSAHGPStatus, [fldMSARinseFlush] = @fldMSARinseFlush, [fldMSAMilkFedVealer] = @fldMSAMilkFedVealer, [fldMSAHungMethod] = @fldMSAHungMethod, [fldLotProcessed] = @fldLotProcessed, [fldLevyPecentage] = @fldLevyPecentage, [fldMSRequired] = @fldMSRequired, [fldLevyPerKilo] = @fldLevyPerKilo, [fldTest] = @fldTest, [fldComment] = @fldComment, [fldLevyPHD] = @fldLevyPHD, [fldHideCompanyID] = @fldHideCompanyID, [fldMSASaleyard] = @fldMSASaleyard, [fldProcessorID] = @fldProcessorID, [fldPrivateKill] = @fldPrivateKill, [fldFemalePricePenalty] = @fldFemalePricePenalty, [fldLotOrganicRegistrtionNo] = @fldLotOrganicRegistrtionNo, [fldLotServiceKill] = @fldLotServiceKill, [fldLotOrderNo] = @fldLotOrderNo, [fldLotAdjustmentNote] = @fldLotAdjustmentNote, [fldLotAdjustmentPrice] = @fldLotAdjustmentPrice, [fldLotAdjustmentGST] = @fldLotAdjustmentGST, [fldPricingCode] = @fldPricingCode, [fldLotFileMSA] = @fldLotFileMSA, [fldLotFileNVD] = @fldLotFileNVD, [fldLotFileOrganic] = @fldLotFileOrganic, [fldLotLevyBIO] = @fldLotLevyBIO, [fldLotExport] = @fldLotExport, [fldLotTimeOwned] = @fldLotTimeOwned, [fldLotVendorBread] = @fldLotVendorBread, [fldLotBrand] = @fldLotBrand, [fldLotNLISUploaded] = @fldLotNLISUploaded, [fldMSAFeedType] = @fldMSAFeedType, [fldMSANoDaysOnFeed] = @fldMSANoDaysOnFeed, [fldMSAVendorDecCount] = @fldMSAVendorDecCount, [fldMSAVendorDecSerial] = @fldMSAVendorDecSerial, [fldMSANVDSNPrefix] = @fldMSANVDSNPrefix, [fldLotLineNo] = @fldLotLineNo, [fldEnableHideCredit] = @fldEnableHideCredit WHERE [fldLotID] = @fldLotID"
			' Using disposes the connection even when the command throws, so no connection is left
			' open after a failure.
			Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnn.Open()
				Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
					' When the 30 seconds run out, a SqlException is raised, and the generic catch
					' below wraps it.
					cmd.CommandTimeout = 30
					' Parameters are matched by name, not by position, so adding @fldLotID first
					' while it appears last in the SQL is fine. Each value is passed as drRow
					' returns it, and a DBNull.Value becomes NULL in the column. VarChar
					' parameters are given no size, so the length is taken from each value.
					cmd.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = drRow(clsDbLot.FieldNamefldLotID)
					cmd.Parameters.Add("@fldDate", SqlDbType.DateTime).Value = drRow(clsDbLot.FieldNamefldDate)
					cmd.Parameters.Add("@fldLotNumber", SqlDbType.Int).Value = drRow(clsDbLot.FieldNamefldLotNumber)
					cmd.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = drRow(clsDbLot.FieldNamefldDeliveryDate)
					cmd.Parameters.Add("@fldPen", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldPen)
					cmd.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(clsDbLot.FieldNamefldProducerID)
					cmd.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow(clsDbLot.FieldNamefldAgentID)
					cmd.Parameters.Add("@fldNLISMode", SqlDbType.Bit).Value = drRow(clsDbLot.FieldNamefldNLISMode)
					cmd.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(clsDbLot.FieldNamefldSpecieCode)
					cmd.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldGradeFedCode)
					cmd.Parameters.Add("@fldHeadCount", SqlDbType.Int).Value = drRow(clsDbLot.FieldNamefldHeadCount)
					cmd.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = drRow(clsDbLot.FieldNamefldHeadCondemned)
					cmd.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = drRow(clsDbLot.FieldNamefldHeadDOA)
					cmd.Parameters.Add("@fldTailtag", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldTailtag)
					cmd.Parameters.Add("@fldTrim", SqlDbType.SmallInt).Value = drRow(clsDbLot.FieldNamefldTrim)
					cmd.Parameters.Add("@fldNote", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldNote)
					' The Money type decides how the value is sent, with up to four decimal
					' places; for example, 12.5 is stored as 12.5000.
					cmd.Parameters.Add("@fldDefaultPriceKG", SqlDbType.Money).Value = drRow(clsDbLot.FieldNamefldDefaultPriceKG)
					cmd.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = drRow(clsDbLot.FieldNamefldGSTExempt)
					cmd.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = drRow(clsDbLot.FieldNamefldLevyPerHead)
					cmd.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = drRow(clsDbLot.FieldNamefldWeighBillNo)
					cmd.Parameters.Add("@fldMSANo", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldMSANo)
					cmd.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = drRow(clsDbLot.FieldNamefldMSABreedPerc)
					cmd.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = drRow(clsDbLot.FieldNamefldMSAHGPStatus)
					cmd.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = drRow(clsDbLot.FieldNamefldMSARinseFlush)
					cmd.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = drRow(clsDbLot.FieldNamefldMSAMilkFedVealer)
					cmd.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldMSAHungMethod)
					cmd.Parameters.Add("@fldLotProcessed", SqlDbType.Bit).Value = drRow(clsDbLot.FieldNamefldLotProcessed)
					cmd.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = drRow(clsDbLot.FieldNamefldLevyPecentage)
					cmd.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = drRow(clsDbLot.FieldNamefldMSRequired)
					cmd.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = drRow(clsDbLot.FieldNamefldLevyPerKilo)
					cmd.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldTest)
					cmd.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldComment)
					cmd.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = drRow(clsDbLot.FieldNamefldLevyPHD)
					cmd.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = drRow(clsDbLot.FieldNamefldHideCompanyID)
					cmd.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = drRow(clsDbLot.FieldNamefldMSASaleyard)
					cmd.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow(clsDbLot.FieldNamefldProcessorID)
					cmd.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = drRow(clsDbLot.FieldNamefldPrivateKill)
					cmd.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = drRow(clsDbLot.FieldNamefldFemalePricePenalty)
					cmd.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldLotOrganicRegistrtionNo)
					cmd.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = drRow(clsDbLot.FieldNamefldLotServiceKill)
					cmd.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldLotOrderNo)
					cmd.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldLotAdjustmentNote)
					cmd.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = drRow(clsDbLot.FieldNamefldLotAdjustmentPrice)
					cmd.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = drRow(clsDbLot.FieldNamefldLotAdjustmentGST)
					cmd.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldPricingCode)
					cmd.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldLotFileMSA)
					cmd.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldLotFileNVD)
					cmd.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldLotFileOrganic)
					cmd.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = drRow(clsDbLot.FieldNamefldLotLevyBIO)
					cmd.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = drRow(clsDbLot.FieldNamefldLotExport)
					cmd.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldLotTimeOwned)
					cmd.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = drRow(clsDbLot.FieldNamefldLotVendorBread)
					cmd.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldLotBrand)
					cmd.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = drRow(clsDbLot.FieldNamefldLotNLISUploaded)
					cmd.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldMSAFeedType)
					cmd.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = drRow(clsDbLot.FieldNamefldMSANoDaysOnFeed)
					cmd.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = drRow(clsDbLot.FieldNamefldMSAVendorDecCount)
					cmd.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = drRow(clsDbLot.FieldNamefldMSAVendorDecSerial)
					cmd.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = drRow(clsDbLot.FieldNamefldMSANVDSNPrefix)
					cmd.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = drRow(clsDbLot.FieldNamefldLotLineNo)
					cmd.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = drRow(clsDbLot.FieldNamefldEnableHideCredit)
					' The affected-row count is discarded, so an fldLotID that matches no row
					' completes without error.
					cmd.ExecuteNonQuery()
				End Using
				' Closes the connection before the Using block disposes it.
				cnn.Close()
			End Using

		Catch threadEx As Threading.ThreadAbortException
			' Rethrown unchanged so that the generic handler below does not wrap a thread abort in
			' an ApplicationException.
			Throw

		Catch ex As Exception
			' The message is prefixed with the method and table names, and ex is kept as the inner
			' exception so the original SQL error is not lost.
			Throw New ApplicationException("clsDbLot.Update: Error updating record in table ""Lot"": " & ex.Message, ex)

		End Try
	End Sub

    Friend Shared Sub Update(ByVal lngfldLotID As Long, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim colUpdateSnippets As New List(Of String)
            ' With no parameters, String.Join yields an empty string and the statement becomes
            ' "UPDATE [Lot] SET  WHERE ...". SQL Server rejects this as a syntax error, which ends
            ' up as the ApplicationException below.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name is used both as the placeholder and, after trimming, as the column
                ' name, so it must start with '@' for both to line up.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, "@fldPen" becomes "[fldPen] = @fldPen". TrimStart removes all
                ' leading '@' characters, not just one.
                colUpdateSnippets.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With @fldPen and @fldNote, the result is "UPDATE [Lot] SET [fldPen] = @fldPen,
            ' [fldNote] = @fldNote WHERE [fldLotID] = @fldLotID".
            Dim strSQL As String = "UPDATE [Lot] SET " & String.Join(", ", colUpdateSnippets.ToArray) & " WHERE [fldLotID] = @fldLotID"
            Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' The key is always bound here as BigInt from lngfldLotID, separately from the
                    ' caller's parameters, which only ever feed the SET list.
                    cmd.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                    ' The caller's own SqlParameter objects are added, not copies, so their types,
                    ' sizes and values are used exactly as the caller set them.
                    cmd.Parameters.AddRange(aspParams)
                    ' As in the full-row overload, the affected-row count is not checked.
                    cmd.ExecuteNonQuery()
                End Using
                ' Closes the connection before the Using block disposes it.
                cnn.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' Lets a thread abort pass through unwrapped, as in the full-row overload.
            Throw

        Catch ex As Exception
            ' Uses the same message format as the full-row overload, so callers cannot tell from
            ' the message which overload failed; the inner exception holds the detail.
            Throw New ApplicationException("clsDbLot.Update: Error updating record in table ""Lot"": " & ex.Message, ex)

        End Try
    End Sub

End Class
