' Copies one Lot row into the Lot table while keeping its existing fldLotID, instead of letting
' SQL Server assign a new identity value. InsertManualKeys sends a single batch that turns
' IDENTITY_INSERT on, inserts sixty-one columns from typed parameters, and turns it off again, all
' on a connection it opens and disposes itself. Each parameter value is read straight from the
' clsDrLot row through its field-name constant, so the row must expose every one of those fields.
' Any failure other than a thread abort reaches the caller as an ApplicationException that wraps
' the original exception.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbLot

	''' <summary>
	''' drRow supplies every column, including the key, so the caller decides the identity value. If
	''' the server rejects the row, for example through a constraint violation, nothing is inserted
	''' and the caller gets the wrapped exception.
	''' </summary>
	Friend Shared Sub InsertManualKeys(drRow As clsDrLot)
		Try
			' SQL Server accepts an explicit identity value only when IDENTITY_INSERT is ON for
			' that table in the same session and the INSERT names its columns. That is why the
			' setting, the full column list and the insert travel together in one batch on one
			' connection. The trailing OFF restores normal identity generation. The column list
			' and the VALUES list are matched by position, so adding a column means editing both
			' lists and adding a parameter below.
			Dim sqlCommand As String = "SET IDENTITY_INSERT [Lot] ON; INSERT INTO [Lot] ([fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit]) VALUES (@fldLotID, @fldDate, @fldLotNumber, @fldDeliveryDate, @fldPen, @fldProducerID, @fldAgentID, @fldNLISMode, @fldSpecieCode, @fldGradeFedCode, @fldHeadCount, @fldHeadCondemned, @fldHeadDOA, @fldTailtag, @fldTrim, @fldNote, @fldDefaultPriceKG, @fldGSTExempt, @fldLevyPerHead, @fldWeighBillNo, @fldMSANo, @fldMSABreedPerc, @fldMSAHGPStatus, @fldMSARinseFlush, @fldMSAMilkFedVealer, @fldMSAHungMethod, @fldLotProcessed, @fldLevyPecentage, @fldMSRequired, @fldLevyPerKilo, @fldTest, @fldComment, @fldLevyPHD, @fldHideCompanyID, @fldMSASaleyard, @fldProcessorID, @fldPrivateKill, @fldFemalePricePenalty, @fldLotOrganicRegistrtionNo, @fldLotServiceKill, @fldLotOrderNo, @fldLotAdjustmentNote, @fldLotAdjustmentPrice, @fldLotAdjustmentGST, @fldPricingCode, @fldLotFileMSA, @fldLotFileNVD, @fldLotFileOrganic, @fldLotLevyBIO, @fldLotExport, @fldLotTimeOwned, @fldLotVendorBread, @fldLotBrand, @fldLotNLISUploaded, @fldMSAFeedType, @fldMSANoDaysOnFeed, @fldMSAVendorDecCount, @fldMSAVendorDecSerial, @fldMSANVDSNPrefix, @fldLotLineNo, @fldEnableHideCredit); SET IDENTITY_INSERT [Lot] OFF"

			' The connection lives only for this one insert, so the IDENTITY_INSERT setting cannot
			' leak to other commands run elsewhere on this object.
			Using oConn As New SqlConnection(Connection.PcsConnectionString)
				oConn.Open()

				' CommandTimeout is in seconds. If the batch runs longer than 30 seconds, the
				' resulting SqlException is wrapped by the handler at the end.
				Using oComm = New SqlCommand(sqlCommand, oConn) With {.CommandTimeout = 30}
					' Each value is assigned as an Object with no conversion here. A value that
					' cannot be converted to the declared SqlDbType fails only when
					' ExecuteNonQuery runs, not when it is assigned. The BigInt type must match
					' the column that holds the identity.
					oComm.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldLotID)
					oComm.Parameters.Add("@fldDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldDate)
					oComm.Parameters.Add("@fldLotNumber", SqlDbType.Int).Value = drRow.Item(FieldNamefldLotNumber)
					oComm.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldDeliveryDate)
					' VarChar parameters are added without a size, so ADO.NET takes the size from
					' each value's length. Over-long text is therefore rejected by the server
					' rather than cut short on the client.
					oComm.Parameters.Add("@fldPen", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPen)
					oComm.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProducerID)
					oComm.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldAgentID)
					oComm.Parameters.Add("@fldNLISMode", SqlDbType.Bit).Value = drRow.Item(FieldNamefldNLISMode)
					oComm.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldSpecieCode)
					oComm.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldGradeFedCode)
					oComm.Parameters.Add("@fldHeadCount", SqlDbType.Int).Value = drRow.Item(FieldNamefldHeadCount)
					oComm.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = drRow.Item(FieldNamefldHeadCondemned)
					oComm.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = drRow.Item(FieldNamefldHeadDOA)
					oComm.Parameters.Add("@fldTailtag", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldTailtag)
					oComm.Parameters.Add("@fldTrim", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldTrim)
					oComm.Parameters.Add("@fldNote", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNote)
					' Money parameters carry decimal amounts. A fractional value such as 4.125
					' reaches the server, which stores Money to four decimal places.
					oComm.Parameters.Add("@fldDefaultPriceKG", SqlDbType.Money).Value = drRow.Item(FieldNamefldDefaultPriceKG)
					oComm.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = drRow.Item(FieldNamefldGSTExempt)
					oComm.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = drRow.Item(FieldNamefldLevyPerHead)
					oComm.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = drRow.Item(FieldNamefldWeighBillNo)
					oComm.Parameters.Add("@fldMSANo", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSANo)
					oComm.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldMSABreedPerc)
					oComm.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSAHGPStatus)
					oComm.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSARinseFlush)
					oComm.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSAMilkFedVealer)
					oComm.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAHungMethod)
					oComm.Parameters.Add("@fldLotProcessed", SqlDbType.Bit).Value = drRow.Item(FieldNamefldLotProcessed)
					oComm.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = drRow.Item(FieldNamefldLevyPecentage)
					oComm.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSRequired)
					oComm.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = drRow.Item(FieldNamefldLevyPerKilo)
					oComm.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldTest)
					oComm.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldComment)
					oComm.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = drRow.Item(FieldNamefldLevyPHD)
					oComm.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldHideCompanyID)

					' bit in lower case refers to the same SqlDbType.Bit member, because Visual
					' Basic identifiers are case-insensitive.
					oComm.Parameters.Add("@fldMSASaleyard", SqlDbType.bit).Value = drRow.Item(FieldNamefldMSASaleyard)
					oComm.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProcessorID)
					oComm.Parameters.Add("@fldPrivateKill", SqlDbType.bit).Value = drRow.Item(FieldNamefldPrivateKill)
					oComm.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = drRow.Item(FieldNamefldFemalePricePenalty)
					oComm.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotOrganicRegistrtionNo)
					oComm.Parameters.Add("@fldLotServiceKill", SqlDbType.bit).Value = drRow.Item(FieldNamefldLotServiceKill)
					oComm.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotOrderNo)
					oComm.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotAdjustmentNote)
					oComm.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = drRow.Item(FieldNamefldLotAdjustmentPrice)
					oComm.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.bit).Value = drRow.Item(FieldNamefldLotAdjustmentGST)
					oComm.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPricingCode)
					oComm.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotFileMSA)
					oComm.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotFileNVD)
					oComm.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotFileOrganic)
					oComm.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = drRow.Item(FieldNamefldLotLevyBIO)
					oComm.Parameters.Add("@fldLotExport", SqlDbType.bit).Value = drRow.Item(FieldNamefldLotExport)
					oComm.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotTimeOwned)
					oComm.Parameters.Add("@fldLotVendorBread", SqlDbType.bit).Value = drRow.Item(FieldNamefldLotVendorBread)
					oComm.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotBrand)
					oComm.Parameters.Add("@fldLotNLISUploaded", SqlDbType.bit).Value = drRow.Item(FieldNamefldLotNLISUploaded)
					oComm.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAFeedType)
					oComm.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSANoDaysOnFeed)
					oComm.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSAVendorDecCount)
					oComm.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAVendorDecSerial)
					oComm.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSANVDSNPrefix)
					oComm.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = drRow.Item(FieldNamefldLotLineNo)
					oComm.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = drRow.Item(FieldNamefldEnableHideCredit)

					' The affected-row count returned here is ignored, so success is judged only
					' by the absence of an exception.
					oComm.ExecuteNonQuery()
				End Using

				' Disposing the connection at End Using would also close it. Closing it explicitly
				' first has no further effect on the result.
				oConn.Close()
			End Using

		Catch ex As ThreadAbortException
			' Rethrowing keeps a thread abort as it is, so it is not turned into an
			' ApplicationException by the general handler that follows.
			Throw
		Catch ex As system.exception
			' Every other exception, whether it comes from SqlClient or from reading drRow, is
			' wrapped with the table name and the original message. The original stays available
			' as InnerException, so callers can still inspect the SqlException details, such as
			' its error number.
			Throw New ApplicationException("clsDbLot.Insert: Error inserting record to table ""Lot"": " & ex.Message, ex)
		End Try
	End Sub

End Class
