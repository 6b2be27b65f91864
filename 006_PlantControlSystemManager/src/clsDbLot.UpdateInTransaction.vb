' Writes one row of the Lot table back to SQL Server inside a transaction the caller already
' holds. The single Update method builds a fixed parameterized UPDATE that overwrites every listed
' column of the row whose fldLotID matches. It binds one typed parameter per column and runs the
' statement on the caller's open connection. Missing optional values are turned into database
' NULLs before binding. Any failure other than a thread abort reaches the caller as an
' ApplicationException naming the method, and commit or rollback of the shared transaction is left
' to the caller.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLot

	' --------------------------------------------------------------------------------
	' Updates a record in table "Lot"
	' --------------------------------------------------------------------------------
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, ByVal lngfldLotID As Long, _
			ByVal dtfldDate As DateTime, _
			ByVal intfldLotNumber As Integer, _
			ByVal dtfldDeliveryDate As System.Nullable(Of DateTime), _
			ByVal strfldPen As String, _
			ByVal lngfldProducerID As System.Nullable(Of Long), _
			ByVal lngfldAgentID As System.Nullable(Of Long), _
			ByVal blnfldNLISMode As Boolean, _
			ByVal shtfldSpecieCode As Short, _
			ByVal strfldGradeFedCode As String, _
			ByVal intfldHeadCount As Integer, _
			ByVal intfldHeadCondemned As System.Nullable(Of Integer), _
			ByVal intfldHeadDOA As System.Nullable(Of Integer), _
			ByVal strfldTailtag As String, _
			ByVal shtfldTrim As Short, _
			ByVal strfldNote As String, _
			ByVal decfldDefaultPriceKG As Decimal, _
			ByVal blnfldGSTExempt As System.Nullable(Of Boolean), _
			ByVal decfldLevyPerHead As System.Nullable(Of Decimal), _
			ByVal intfldWeighBillNo As System.Nullable(Of Integer), _
			ByVal strfldMSANo As String, _
			ByVal shtfldMSABreedPerc As System.Nullable(Of Short), _
			ByVal blnfldMSAHGPStatus As System.Nullable(Of Boolean), _
			ByVal blnfldMSARinseFlush As System.Nullable(Of Boolean), _
			ByVal blnfldMSAMilkFedVealer As System.Nullable(Of Boolean), _
			ByVal strfldMSAHungMethod As String, _
			ByVal blnfldLotProcessed As Boolean, _
			ByVal decfldLevyPecentage As System.Nullable(Of Decimal), _
			ByVal blnfldMSRequired As System.Nullable(Of Boolean), _
			ByVal decfldLevyPerKilo As System.Nullable(Of Decimal), _
			ByVal strfldTest As String, _
			ByVal strfldComment As String, _
			ByVal decfldLevyPHD As System.Nullable(Of Decimal), _
			ByVal lngfldHideCompanyID As System.Nullable(Of Long), _
			ByVal blnfldMSASaleyard As System.Nullable(Of Boolean), _
			ByVal lngfldProcessorID As System.Nullable(Of Long), _
			ByVal blnfldPrivateKill As System.Nullable(Of Boolean), _
			ByVal decfldFemalePricePenalty As System.Nullable(Of Decimal), _
			ByVal strfldLotOrganicRegistrtionNo As String, _
			ByVal blnfldLotServiceKill As System.Nullable(Of Boolean), _
			ByVal strfldLotOrderNo As String, _
			ByVal strfldLotAdjustmentNote As String, _
			ByVal decfldLotAdjustmentPrice As System.Nullable(Of Decimal), _
			ByVal blnfldLotAdjustmentGST As System.Nullable(Of Boolean), _
			ByVal strfldPricingCode As String, _
			ByVal strfldLotFileMSA As String, _
			ByVal strfldLotFileNVD As String, _
			ByVal strfldLotFileOrganic As String, _
			ByVal decfldLotLevyBIO As System.Nullable(Of Decimal), _
			ByVal blnfldLotExport As System.Nullable(Of Boolean), _
			ByVal strfldLotTimeOwned As String, _
			ByVal blnfldLotVendorBread As System.Nullable(Of Boolean), _
			ByVal strfldLotBrand As String, _
			ByVal blnfldLotNLISUploaded As System.Nullable(Of Boolean), _
			ByVal strfldMSAFeedType As String, _
			ByVal intfldMSANoDaysOnFeed As System.Nullable(Of Integer), _
			ByVal intfldMSAVendorDecCount As System.Nullable(Of Integer), _
			ByVal lngfldMSAVendorDecSerial As System.Nullable(Of Long), _
			ByVal strfldMSANVDSNPrefix As String, _
			ByVal intfldLotLineNo As System.Nullable(Of Integer), _
			ByVal blnfldEnableHideCredit As System.Nullable(Of Boolean))
		' Update overwrites the whole row: every column in the SET list receives the argument
		' passed in. A caller changing one field must first read the row and pass all other
		' current values back, or those values are replaced. The connection must already be open
		' and stTransaction must belong to it, because this method does not open, commit or roll
		' back anything.
		Try
			' Build SQL string
			Dim stSQL As String = "UPDATE [Lot] SET [fldDate] = @fldDate, [fldLotNumber] = @fldLotNumber, [fldDeliveryDate] = @fldDeliveryDate, [fldPen] = @fldPen, [fldProducerID] = @fldProducerID, [fldAgentID] = @fldAgentID, [fldNLISMode] = @fldNLISMode, [fldSpecieCode] = @fldSpecieCode, [fldGradeFedCode] = @fldGradeFedCode, [fldHeadCount] = @fldHeadCount, [fldHeadCondemned] = @fldHeadCondemned, [fldHeadDOA] = @fldHeadDOA, [fldTailtag] = @fldTailtag, [fldTrim] = @fldTrim, [fldNote] = @fldNote, [fldDefaultPriceKG] = @fldDefaultPriceKG, [fldGSTExempt] = @fldGSTExempt, [fldLevyPerHead] = @fldLevyPerHead, [fldWeighBillNo] = @fldWeighBillNo, [fldMSANo] = @fldMSANo, [fldMSABreedPerc] = @fldMSABreedPerc, [fldMSAHGPStatus] = @fldMSAHGPStatus, [fldMSARinseFlush] = @fldMSARinseFlush, [fldMSAMilkFedVealer] = @fldMSAMilkFedVealer, [fldMSAHungMethod] = @fldMSAHungMethod, [fldLotProcessed] = @fldLotProcessed, [fldLevyPecentage] = @fldLevyPecentage, [fldMSRequired] = @fldMSRequired, [fldLevyPerKilo] = @fldLevyPerKilo, [fldTest] = @fldTest, [fldComment] = @fldComment, [fldLevyPHD] = @fldLevyPHD, [fldHideCompanyID] = @fldHideCompanyID, [fldMSASaleyard] = @fldMSASaleyard, [fldProcessorID] = @fldProcessorID, [fldPrivateKill] = @fldPrivateKill, [fldFemalePricePenalty] = @fldFemalePricePenalty, [fldLotOrganicRegistrtionNo] = @fldLotOrganicRegistrtionNo, [fldLotServiceKill] = @fldLotServiceKill, [fldLotOrderNo] = @fldLotOrderNo, [fldLotAdjustmentNote] = @fldLotAdjustmentNote, [fldLotAdjustmentPrice] = @fldLotAdjustmentPrice, [fldLotAdjustmentGST] = @fldLotAdjustmentGST, [fldPricingCode] = @fldPricingCode, [fldLotFileMSA] = @fldLotFileMSA, [fldLotFileNVD] = @fldLotFileNVD, [fldLotFileOrganic] = @fldLotFileOrganic, [fldLotLevyBIO] = @fldLotLevyBIO, [fldLotExport] = @fldLotExport, [fldLotTimeOwned] = @fldLotTimeOwned, [fldLotVendorBread] = @fldLotVendorBread, [fldLotBrand] = @fldLotBrand, [fldLotNLISUploaded] = @fldLotNLISUploaded, [fldMSAFeedType] = @fldMSAFeedType, [fldMSANoDaysOnFeed] = @fldMSANoDaysOnFeed, [fldMSAVendorDecCount] = @fldMSAVendorDecCount, [fldMSAVendorDecSerial] = @fldMSAVendorDecSerial, [fldMSANVDSNPrefix] = @fldMSANVDSNPrefix, [fldLotLineNo] = @fldLotLineNo, [fldEnableHideCredit] = @fldEnableHideCredit WHERE [fldLotID] = @fldLotID"
			' Enlisting the command in stTransaction is required. SqlClient refuses to run a
			' command on a connection with a pending transaction unless the command carries that
			' same transaction. Parameters bind by name, so adding @fldLotID first, although it
			' comes last in the SQL, makes no difference. Using disposes only the command, and the
			' connection and transaction stay with the caller for further work.
			Using cmdToExecute As New SqlCommand(stSQL, scConnection, stTransaction)
				' After thirty seconds SqlClient abandons the call and raises a timeout
				' SqlException, which the Catch below wraps like any other error. Time spent
				' waiting on locks that another transaction holds on the same Lot row counts
				' against this limit.
				cmdToExecute.CommandTimeout = 30
				' Pass in values for parameters in SQL string
				cmdToExecute.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
				' dtfldDate has no null path. A default DateTime (DateTime.MinValue) lies below
				' the range of SqlDbType.DateTime and makes ExecuteNonQuery fail, and the caller
				' then sees it as the wrapped ApplicationException. Stored values are also rounded
				' to the datetime type's precision of roughly three milliseconds.
				cmdToExecute.Parameters.Add("@fldDate", SqlDbType.DateTime).Value = dtfldDate
				cmdToExecute.Parameters.Add("@fldLotNumber", SqlDbType.Int).Value = intfldLotNumber
				' Nullable arguments follow one pattern: when HasValue is False, the parameter
				' gets DBNull.Value so the column becomes NULL. Assigning the empty Nullable
				' itself would box to Nothing, and SqlClient treats a parameter whose Value is
				' Nothing as not supplied, so the statement would fail instead of writing NULL.
				' Example: dtfldDeliveryDate = Nothing gives fldDeliveryDate = NULL, while a set
				' value stores that date.
				If dtfldDeliveryDate.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = System.DBNull.Value
				Else
					' When a value is present, the Nullable boxes to its underlying DateTime, so
					' the parameter receives a plain date rather than the wrapper.
					cmdToExecute.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = dtfldDeliveryDate
				End If
				' strfldPen, like the other strings bound without an Is Nothing check (grade-fed
				' code, tail tag, note, MSA number), is expected to be an actual string. An empty
				' string is stored as an empty value, not as NULL. VarChar parameters declared
				' without a size take their length from the value they are given.
				cmdToExecute.Parameters.Add("@fldPen", SqlDbType.VarChar).Value = strfldPen
				' Producer, agent and the other nullable BigInt IDs below store a missing ID as
				' NULL rather than zero. This keeps "no producer" and an ID of 0 distinct in the
				' table.
				If lngfldProducerID.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
				End If
				If lngfldAgentID.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
				End If
				' Bit parameters store True as 1 and False as 0. blnfldNLISMode is a plain
				' Boolean, so this method never sets this column to NULL.
				cmdToExecute.Parameters.Add("@fldNLISMode", SqlDbType.Bit).Value = blnfldNLISMode
				' Short maps exactly onto SmallInt, so any value the caller can pass fits the
				' column type without conversion.
				cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
				cmdToExecute.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
				' Head count is required and written as given. It is not checked here against the
				' condemned or DOA counts bound next, so keeping those counts consistent is the
				' caller's job.
				cmdToExecute.Parameters.Add("@fldHeadCount", SqlDbType.Int).Value = intfldHeadCount
				If intfldHeadCondemned.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = intfldHeadCondemned
				End If
				If intfldHeadDOA.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = intfldHeadDOA
				End If
				cmdToExecute.Parameters.Add("@fldTailtag", SqlDbType.VarChar).Value = strfldTailtag
				cmdToExecute.Parameters.Add("@fldTrim", SqlDbType.SmallInt).Value = shtfldTrim
				cmdToExecute.Parameters.Add("@fldNote", SqlDbType.VarChar).Value = strfldNote
				' Money keeps four decimal places and has a range of about plus or minus 922
				' trillion; decimal arguments outside that range make the command fail. All levy,
				' price and penalty amounts below use the same type, including the levy
				' percentage.
				cmdToExecute.Parameters.Add("@fldDefaultPriceKG", SqlDbType.Money).Value = decfldDefaultPriceKG
				If blnfldGSTExempt.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = blnfldGSTExempt
				End If
				If decfldLevyPerHead.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = decfldLevyPerHead
				End If
				If intfldWeighBillNo.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = intfldWeighBillNo
				End If
				cmdToExecute.Parameters.Add("@fldMSANo", SqlDbType.VarChar).Value = strfldMSANo
				' Breed percentage is bound as a Short, so the parameter accepts anything from
				' -32768 to 32767. No 0 to 100 limit is applied here.
				If shtfldMSABreedPerc.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = shtfldMSABreedPerc
				End If
				If blnfldMSAHGPStatus.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = blnfldMSAHGPStatus
				End If
				If blnfldMSARinseFlush.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = blnfldMSARinseFlush
				End If
				If blnfldMSAMilkFedVealer.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = blnfldMSAMilkFedVealer
				End If
				' Optional strings use a reference check instead of HasValue: Nothing becomes
				' NULL, while an empty string is kept as an empty value. Example:
				' strfldMSAHungMethod = "" writes an empty string, and strfldMSAHungMethod =
				' Nothing writes NULL.
				If strfldMSAHungMethod Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = strfldMSAHungMethod
				End If
				' fldLotProcessed is a non-nullable Boolean, so every update sets it explicitly.
				' Passing False for a lot already marked processed clears the flag.
				cmdToExecute.Parameters.Add("@fldLotProcessed", SqlDbType.Bit).Value = blnfldLotProcessed
				If decfldLevyPecentage.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = decfldLevyPecentage
				End If
				If blnfldMSRequired.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = blnfldMSRequired
				End If
				If decfldLevyPerKilo.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = decfldLevyPerKilo
				End If
				If strfldTest Is Nothing Then
					cmdToExecute.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = strfldTest
				End If
				If strfldComment Is Nothing Then
					cmdToExecute.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = strfldComment
				End If
				If decfldLevyPHD.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = decfldLevyPHD
				End If
				If lngfldHideCompanyID.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = lngfldHideCompanyID
				End If
				If blnfldMSASaleyard.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = blnfldMSASaleyard
				End If
				If lngfldProcessorID.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
				End If
				If blnfldPrivateKill.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = blnfldPrivateKill
				End If
				If decfldFemalePricePenalty.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = decfldFemalePricePenalty
				End If
				If strfldLotOrganicRegistrtionNo Is Nothing Then
					cmdToExecute.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = strfldLotOrganicRegistrtionNo
				End If
				If blnfldLotServiceKill.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = blnfldLotServiceKill
				End If
				If strfldLotOrderNo Is Nothing Then
					cmdToExecute.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = strfldLotOrderNo
				End If
				If strfldLotAdjustmentNote Is Nothing Then
					cmdToExecute.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = strfldLotAdjustmentNote
				End If
				If decfldLotAdjustmentPrice.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = decfldLotAdjustmentPrice
				End If
				If blnfldLotAdjustmentGST.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = blnfldLotAdjustmentGST
				End If
				If strfldPricingCode Is Nothing Then
					cmdToExecute.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = strfldPricingCode
				End If
				If strfldLotFileMSA Is Nothing Then
					cmdToExecute.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = strfldLotFileMSA
				End If
				If strfldLotFileNVD Is Nothing Then
					cmdToExecute.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = strfldLotFileNVD
				End If
				If strfldLotFileOrganic Is Nothing Then
					cmdToExecute.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = strfldLotFileOrganic
				End If
				If decfldLotLevyBIO.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = decfldLotLevyBIO
				End If
				If blnfldLotExport.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = blnfldLotExport
				End If
				If strfldLotTimeOwned Is Nothing Then
					cmdToExecute.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = strfldLotTimeOwned
				End If
				If blnfldLotVendorBread.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = blnfldLotVendorBread
				End If
				If strfldLotBrand Is Nothing Then
					cmdToExecute.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = strfldLotBrand
				End If
				If blnfldLotNLISUploaded.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = blnfldLotNLISUploaded
				End If
				If strfldMSAFeedType Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = strfldMSAFeedType
				End If
				' Days on feed, vendor declaration count and vendor declaration serial follow the
				' same nullable pattern. The serial is a Long bound as BigInt, and the two counts
				' are bound as Int.
				If intfldMSANoDaysOnFeed.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = intfldMSANoDaysOnFeed
				End If
				If intfldMSAVendorDecCount.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = intfldMSAVendorDecCount
				End If
				If lngfldMSAVendorDecSerial.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = lngfldMSAVendorDecSerial
				End If
				If strfldMSANVDSNPrefix Is Nothing Then
					cmdToExecute.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = strfldMSANVDSNPrefix
				End If
				If intfldLotLineNo.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = intfldLotLineNo
				End If
				' This last Add completes the set of names used in stSQL. Every @name in the
				' string needs a matching Add, or SQL Server rejects the statement for an
				' undeclared variable before any row changes. Adding a column therefore means
				' editing both the SQL string and this list of parameters.
				If blnfldEnableHideCredit.HasValue = False Then
					cmdToExecute.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = System.DBNull.Value
				Else
					cmdToExecute.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = blnfldEnableHideCredit
				End If
				' The count of affected rows is discarded. If no row has the given fldLotID,
				' nothing changes and no error is raised, so callers cannot tell a missing lot
				' from a successful update. The change stays uncommitted until the caller commits
				' stTransaction.
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch e As System.Threading.ThreadAbortException
			' ThreadAbortException is caught ahead of the general handler and rethrown unchanged,
			' so an aborting thread is not reported as a database error. The bare Throw keeps the
			' original stack trace.
			Throw
		Catch ex As Exception
			' All other failures are wrapped with the method and table name, such as constraint
			' violations, timeouts, conversion errors or a closed connection. The original
			' exception stays available as InnerException. Nothing is rolled back here, so whether
			' to roll back or continue the transaction after a failure is the caller's decision.
			Throw New System.ApplicationException("clsDbLot.Update: " & "Error updating record in table ""Lot"": " & ex.Message, ex)
		End Try
	End Sub

End Class
