' Inserts one Lot record from a typed row object into SQL Server, using a connection and
' transaction the caller supplies, then writes the key the server generated back into that row. It
' builds a parameterized INSERT over sixty columns named by the class's FieldName constants and
' binds each one to the matching row value with an explicit SQL type. After running it, it queries
' @@Identity on the same connection and transaction and stores the result in the row's LotID
' field. The caller must open the connection and begin the transaction first, and then commit or
' roll back. Errors reach the caller as ApplicationException, except thread aborts.
Option Explicit On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLot


    ''' <summary>
    ''' The LotID field is left out of the column list and filled in afterwards from the server's
    ''' identity value. The row is read only by field-name indexing, so each named field must exist
    ''' in drRow or the indexer fails before anything is sent.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal drRow As clsDbLot.clsDrLot)
        ' Any failure while building, binding, executing or reading the identity is caught below.
        ' The ThreadAbortException clause comes first because the first matching Catch wins; in
        ' the other order, the general clause would wrap the abort.
        Try
            ' Column names are concatenated in brackets so they are treated as identifiers, but
            ' every value goes through an @ parameter and never into the SQL text. The column list
            ' and the VALUES list pair up only by position. For example, HeadCount is the tenth
            ' column and @fldHeadCount is the tenth value, so adding or moving a column means
            ' editing both lists in the same place and adding its parameter below.
            Dim strCommand As String = "INSERT INTO [Lot] ([" & _
                clsDbLot.FieldNamefldDate & _
                "], [" & clsDbLot.FieldNamefldLotNumber & _
                "], [" & clsDbLot.FieldNamefldDeliveryDate & _
                "], [" & clsDbLot.FieldNamefldPen & _
                "], [" & clsDbLot.FieldNamefldProducerID & _
                "], [" & clsDbLot.FieldNamefldAgentID & _
                "], [" & clsDbLot.FieldNamefldNLISMode & _
                "], [" & clsDbLot.FieldNamefldSpecieCode & _
                "], [" & clsDbLot.FieldNamefldGradeFedCode & _
                "], [" & clsDbLot.FieldNamefldHeadCount & _
                "], [" & clsDbLot.FieldNamefldHeadCondemned & _
                "], [" & clsDbLot.FieldNamefldHeadDOA & _
                "], [" & clsDbLot.FieldNamefldTailtag & _
                "], [" & clsDbLot.FieldNamefldTrim & _
                "], [" & clsDbLot.FieldNamefldNote & _
                "], [" & clsDbLot.FieldNamefldDefaultPriceKG & _
                "], [" & clsDbLot.FieldNamefldGSTExempt & _
                "], [" & clsDbLot.FieldNamefldLevyPerHead & _
                "], [" & clsDbLot.FieldNamefldWeighBillNo & _
                "], [" & clsDbLot.FieldNamefldMSANo & _
                "], [" & clsDbLot.FieldNamefldMSABreedPerc & _
                "], [" & clsDbLot.FieldNamefldMSAHGPStatus & _
                "], [" & clsDbLot.FieldNamefldMSARinseFlush & _
                "], [" & clsDbLot.FieldNamefldMSAMilkFedVealer & _
                "], [" & clsDbLot.FieldNamefldMSAHungMethod & _
                "], [" & clsDbLot.FieldNamefldLotProcessed & _
                "], [" & clsDbLot.FieldNamefldLevyPecentage & _
                "], [" & clsDbLot.FieldNamefldMSRequired & _
                "], [" & clsDbLot.FieldNamefldLevyPerKilo & _
                "], [" & clsDbLot.FieldNamefldTest & _
                "], [" & clsDbLot.FieldNamefldComment & _
                "], [" & clsDbLot.FieldNamefldLevyPHD & _
                "], [" & clsDbLot.FieldNamefldHideCompanyID & _
                "], [" & clsDbLot.FieldNamefldMSASaleyard & _
                "], [" & clsDbLot.FieldNamefldProcessorID & _
                "], [" & clsDbLot.FieldNamefldPrivateKill & _
                "], [" & clsDbLot.FieldNamefldFemalePricePenalty & _
                "], [" & clsDbLot.FieldNamefldLotOrganicRegistrtionNo & _
                "], [" & clsDbLot.FieldNamefldLotServiceKill & _
                "], [" & clsDbLot.FieldNamefldLotOrderNo & _
                "], [" & clsDbLot.FieldNamefldLotAdjustmentNote & _
                "], [" & clsDbLot.FieldNamefldLotAdjustmentPrice & _
                "], [" & clsDbLot.FieldNamefldLotAdjustmentGST & _
                "], [" & clsDbLot.FieldNamefldPricingCode & _
                "], [" & clsDbLot.FieldNamefldLotFileMSA & _
                "], [" & clsDbLot.FieldNamefldLotFileNVD & _
                "], [" & clsDbLot.FieldNamefldLotFileOrganic & _
                "], [" & clsDbLot.FieldNamefldLotLevyBIO & _
                "], [" & clsDbLot.FieldNamefldLotExport & _
                "], [" & clsDbLot.FieldNamefldLotTimeOwned & _
                "], [" & clsDbLot.FieldNamefldLotVendorBread & _
                "], [" & clsDbLot.FieldNamefldLotBrand & _
                "], [" & clsDbLot.FieldNamefldLotNLISUploaded & _
                "], [" & clsDbLot.FieldNamefldMSAFeedType & _
                "], [" & clsDbLot.FieldNamefldMSANoDaysOnFeed & _
                "], [" & clsDbLot.FieldNamefldMSAVendorDecCount & _
                "], [" & clsDbLot.FieldNamefldMSAVendorDecSerial & _
                "], [" & clsDbLot.FieldNamefldMSANVDSNPrefix & _
                "], [" & clsDbLot.FieldNamefldLotLineNo & _
                "], [" & clsDbLot.FieldNamefldEnableHideCredit & _
                "]) VALUES (@fldDate, @fldLotNumber, @fldDeliveryDate, @fldPen, @fldProducerID, @fldAgentID, @fldNLISMode, @fldSpecieCode, @fldGradeFedCode, @fldHeadCount, @fldHeadCondemned, @fldHeadDOA, @fldTailtag, @fldTrim, @fldNote, @fldDefaultPriceKG, @fldGSTExempt, @fldLevyPerHead, @fldWeighBillNo, @fldMSANo, @fldMSABreedPerc, @fldMSAHGPStatus, @fldMSARinseFlush, @fldMSAMilkFedVealer, @fldMSAHungMethod, @fldLotProcessed, @fldLevyPecentage, @fldMSRequired, @fldLevyPerKilo, @fldTest, @fldComment, @fldLevyPHD, @fldHideCompanyID, @fldMSASaleyard, @fldProcessorID, @fldPrivateKill, @fldFemalePricePenalty, @fldLotOrganicRegistrtionNo, @fldLotServiceKill, @fldLotOrderNo, @fldLotAdjustmentNote, @fldLotAdjustmentPrice, @fldLotAdjustmentGST, @fldPricingCode, @fldLotFileMSA, @fldLotFileNVD, @fldLotFileOrganic, @fldLotLevyBIO, @fldLotExport, @fldLotTimeOwned, @fldLotVendorBread, @fldLotBrand, @fldLotNLISUploaded, @fldMSAFeedType, @fldMSANoDaysOnFeed, @fldMSAVendorDecCount, @fldMSAVendorDecSerial, @fldMSANVDSNPrefix, @fldLotLineNo, @fldEnableHideCredit)"


            ' The command is created with the transaction as well as the connection. SqlClient
            ' refuses to execute a command on a connection with a pending transaction unless the
            ' command is enlisted in it. The Using block disposes the command even if execution
            ' throws.
            Using cmdToExecute As SqlCommand = New SqlCommand(strCommand, scConnection, stTransaction)
                ' Thirty seconds matches SqlCommand's own default. A timeout surfaces as a
                ' SqlException and is wrapped by the general catch below.
                cmdToExecute.CommandTimeout = 30
                ' Every parameter is declared with an explicit SqlDbType instead of letting
                ' SqlClient infer one from the value. A row value of DBNull.Value is sent as SQL
                ' NULL.
                cmdToExecute.Parameters.Add("@fldDate", SqlDbType.DateTime).Value = drRow(FieldNamefldDate)
                cmdToExecute.Parameters.Add("@fldLotNumber", SqlDbType.Int).Value = drRow(FieldNamefldLotNumber)
                cmdToExecute.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldDeliveryDate)
                ' VarChar parameters are added without a size, so SqlClient sizes each one from
                ' the length of the string it is given. Too-long text is therefore rejected by the
                ' column, not cut off here.
                cmdToExecute.Parameters.Add("@fldPen", SqlDbType.VarChar).Value = drRow(FieldNamefldPen)
                ' BigInt parameters carry 64-bit integers, so the producer, agent, hide company,
                ' processor and vendor-declaration serial values must fit in Int64.
                cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(FieldNamefldProducerID)
                cmdToExecute.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow(FieldNamefldAgentID)
                ' Bit parameters take the row's Boolean values, with True sent as 1 and False as
                ' 0.
                cmdToExecute.Parameters.Add("@fldNLISMode", SqlDbType.Bit).Value = drRow(FieldNamefldNLISMode)
                cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                cmdToExecute.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)
                cmdToExecute.Parameters.Add("@fldHeadCount", SqlDbType.Int).Value = drRow(FieldNamefldHeadCount)
                cmdToExecute.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = drRow(FieldNamefldHeadCondemned)
                cmdToExecute.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = drRow(FieldNamefldHeadDOA)
                cmdToExecute.Parameters.Add("@fldTailtag", SqlDbType.VarChar).Value = drRow(FieldNamefldTailtag)
                cmdToExecute.Parameters.Add("@fldTrim", SqlDbType.SmallInt).Value = drRow(FieldNamefldTrim)
                cmdToExecute.Parameters.Add("@fldNote", SqlDbType.VarChar).Value = drRow(FieldNamefldNote)
                ' Money parameters are sent as decimals with the money type's four fractional
                ' digits. This applies to the price, levy, penalty and adjustment amounts.
                cmdToExecute.Parameters.Add("@fldDefaultPriceKG", SqlDbType.Money).Value = drRow(FieldNamefldDefaultPriceKG)
                cmdToExecute.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = drRow(FieldNamefldGSTExempt)
                cmdToExecute.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = drRow(FieldNamefldLevyPerHead)
                cmdToExecute.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = drRow(FieldNamefldWeighBillNo)
                cmdToExecute.Parameters.Add("@fldMSANo", SqlDbType.VarChar).Value = drRow(FieldNamefldMSANo)
                cmdToExecute.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSABreedPerc)
                cmdToExecute.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = drRow(FieldNamefldMSAHGPStatus)
                cmdToExecute.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = drRow(FieldNamefldMSARinseFlush)
                cmdToExecute.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = drRow(FieldNamefldMSAMilkFedVealer)
                cmdToExecute.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAHungMethod)
                cmdToExecute.Parameters.Add("@fldLotProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldLotProcessed)
                cmdToExecute.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = drRow(FieldNamefldLevyPecentage)
                cmdToExecute.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = drRow(FieldNamefldMSRequired)
                cmdToExecute.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = drRow(FieldNamefldLevyPerKilo)
                cmdToExecute.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = drRow(FieldNamefldTest)
                cmdToExecute.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = drRow(FieldNamefldComment)
                cmdToExecute.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = drRow(FieldNamefldLevyPHD)
                cmdToExecute.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldHideCompanyID)
                cmdToExecute.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = drRow(FieldNamefldMSASaleyard)
                cmdToExecute.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow(FieldNamefldProcessorID)
                cmdToExecute.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = drRow(FieldNamefldPrivateKill)
                cmdToExecute.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = drRow(FieldNamefldFemalePricePenalty)
                cmdToExecute.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = drRow(FieldNamefldLotOrganicRegistrtionNo)
                cmdToExecute.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = drRow(FieldNamefldLotServiceKill)
                cmdToExecute.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldLotOrderNo)
                cmdToExecute.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = drRow(FieldNamefldLotAdjustmentNote)
                cmdToExecute.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = drRow(FieldNamefldLotAdjustmentPrice)
                cmdToExecute.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = drRow(FieldNamefldLotAdjustmentGST)
                cmdToExecute.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingCode)
                cmdToExecute.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = drRow(FieldNamefldLotFileMSA)
                cmdToExecute.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = drRow(FieldNamefldLotFileNVD)
                cmdToExecute.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = drRow(FieldNamefldLotFileOrganic)
                cmdToExecute.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = drRow(FieldNamefldLotLevyBIO)
                cmdToExecute.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = drRow(FieldNamefldLotExport)
                cmdToExecute.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = drRow(FieldNamefldLotTimeOwned)
                cmdToExecute.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = drRow(FieldNamefldLotVendorBread)
                cmdToExecute.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = drRow(FieldNamefldLotBrand)
                cmdToExecute.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = drRow(FieldNamefldLotNLISUploaded)
                cmdToExecute.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAFeedType)
                cmdToExecute.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = drRow(FieldNamefldMSANoDaysOnFeed)
                cmdToExecute.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = drRow(FieldNamefldMSAVendorDecCount)
                cmdToExecute.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAVendorDecSerial)
                cmdToExecute.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = drRow(FieldNamefldMSANVDSNPrefix)
                cmdToExecute.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = drRow(FieldNamefldLotLineNo)
                cmdToExecute.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = drRow(FieldNamefldEnableHideCredit)
                ' The affected-row count is ignored. A constraint or conversion failure throws
                ' here instead, so the identity step below is skipped and the transaction is left
                ' for the caller to roll back.
                cmdToExecute.ExecuteNonQuery()
            End Using

            ' This must run on the same connection and transaction and straight after the insert.
            ' @@Identity returns the last identity value generated in the session, so any other
            ' identity-generating statement run in between would change the value read.
            Using cmdIdentity As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The same thirty-second limit applies to the identity query as to the insert.
                cmdIdentity.CommandTimeout = 30
                ' ExecuteScalar returns the first column of the first row as an Object, and that
                ' Object is assigned into the row's LotID field. If the insert generated 1234, for
                ' example, the in-memory row now holds 1234, and the caller reads the new key from
                ' the same row object it passed in.
                drRow(FieldNamefldLotID) = cmdIdentity.ExecuteScalar
            End Using
        Catch ex As Threading.ThreadAbortException
            ' The abort is rethrown unchanged and not wrapped, so it keeps its own type for
            ' callers that test for it. The next clause wraps every other exception in an
            ' ApplicationException. That message names the method and the Lot table, appends the
            ' original message and keeps the original exception as InnerException.
            Throw
        Catch ex As Exception : Throw New ApplicationException("clsDbLot.InsertAutoKeys: Error inserting record to table ""Lot"": " & ex.Message, ex)
        End Try
    End Sub

End Class
