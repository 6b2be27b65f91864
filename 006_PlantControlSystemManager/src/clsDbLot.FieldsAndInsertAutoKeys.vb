' Adds one record to the Lot table from a clsDrLot row and writes the new key back into that row.
' The string constants name the table's columns and are used as the keys for reading the row.
' InsertAutoKeys opens its own connection and runs a parameterized INSERT that binds every
' constant's column except fldLotID. On that same connection it then reads @@Identity and stores
' the result in the row's fldLotID. Any failure except a thread abort reaches the caller as an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLot
   Public Const FieldNamefldLotID As String = "fldLotID"
   Public Const FieldNamefldDate As String = "fldDate"
   Public Const FieldNamefldLotNumber As String = "fldLotNumber"
   Public Const FieldNamefldDeliveryDate As String = "fldDeliveryDate"
   Public Const FieldNamefldPen As String = "fldPen"
   Public Const FieldNamefldProducerID As String = "fldProducerID"
   Public Const FieldNamefldAgentID As String = "fldAgentID"
   Public Const FieldNamefldNLISMode As String = "fldNLISMode"
   Public Const FieldNamefldSpecieCode As String = "fldSpecieCode"
   Public Const FieldNamefldGradeFedCode As String = "fldGradeFedCode"
   Public Const FieldNamefldHeadCount As String = "fldHeadCount"
   Public Const FieldNamefldHeadCondemned As String = "fldHeadCondemned"
   Public Const FieldNamefldHeadDOA As String = "fldHeadDOA"
   Public Const FieldNamefldTailtag As String = "fldTailtag"
   Public Const FieldNamefldTrim As String = "fldTrim"
   Public Const FieldNamefldNote As String = "fldNote"
   Public Const FieldNamefldDefaultPriceKG As String = "fldDefaultPriceKG"
   Public Const FieldNamefldGSTExempt As String = "fldGSTExempt"
   Public Const FieldNamefldLevyPerHead As String = "fldLevyPerHead"
   Public Const FieldNamefldWeighBillNo As String = "fldWeighBillNo"
   Public Const FieldNamefldMSANo As String = "fldMSANo"
   Public Const FieldNamefldMSABreedPerc As String = "fldMSABreedPerc"
   Public Const FieldNamefldMSAHGPStatus As String = "fldMSAHGPStatus"
   Public Const FieldNamefldMSARinseFlush As String = "fldMSARinseFlush"
   Public Const FieldNamefldMSAMilkFedVealer As String = "fldMSAMilkFedVealer"
   Public Const FieldNamefldMSAHungMethod As String = "fldMSAHungMethod"
   Public Const FieldNamefldLotProcessed As String = "fldLotProcessed"
   Public Const FieldNamefldLevyPecentage As String = "fldLevyPecentage"
   Public Const FieldNamefldMSRequired As String = "fldMSRequired"
   Public Const FieldNamefldLevyPerKilo As String = "fldLevyPerKilo"
   Public Const FieldNamefldTest As String = "fldTest"
   Public Const FieldNamefldComment As String = "fldComment"
   Public Const FieldNamefldLevyPHD As String = "fldLevyPHD"
   Public Const FieldNamefldHideCompanyID As String = "fldHideCompanyID"
   Public Const FieldNamefldMSASaleyard As String = "fldMSASaleyard"
   Public Const FieldNamefldProcessorID As String = "fldProcessorID"
   Public Const FieldNamefldPrivateKill As String = "fldPrivateKill"
   Public Const FieldNamefldFemalePricePenalty As String = "fldFemalePricePenalty"
   Public Const FieldNamefldLotOrganicRegistrtionNo As String = "fldLotOrganicRegistrtionNo"
   Public Const FieldNamefldLotServiceKill As String = "fldLotServiceKill"
   Public Const FieldNamefldLotOrderNo As String = "fldLotOrderNo"
   Public Const FieldNamefldLotAdjustmentNote As String = "fldLotAdjustmentNote"
   Public Const FieldNamefldLotAdjustmentPrice As String = "fldLotAdjustmentPrice"
   Public Const FieldNamefldLotAdjustmentGST As String = "fldLotAdjustmentGST"
   Public Const FieldNamefldPricingCode As String = "fldPricingCode"
   Public Const FieldNamefldLotFileMSA As String = "fldLotFileMSA"
   Public Const FieldNamefldLotFileNVD As String = "fldLotFileNVD"
   Public Const FieldNamefldLotFileOrganic As String = "fldLotFileOrganic"
   Public Const FieldNamefldLotLevyBIO As String = "fldLotLevyBIO"
   Public Const FieldNamefldLotExport As String = "fldLotExport"
   Public Const FieldNamefldLotTimeOwned As String = "fldLotTimeOwned"
   Public Const FieldNamefldLotVendorBread As String = "fldLotVendorBread"
   Public Const FieldNamefldLotBrand As String = "fldLotBrand"
   Public Const FieldNamefldLotNLISUploaded As String = "fldLotNLISUploaded"
   Public Const FieldNamefldMSAFeedType As String = "fldMSAFeedType"
   Public Const FieldNamefldMSANoDaysOnFeed As String = "fldMSANoDaysOnFeed"
   Public Const FieldNamefldMSAVendorDecCount As String = "fldMSAVendorDecCount"
   Public Const FieldNamefldMSAVendorDecSerial As String = "fldMSAVendorDecSerial"
   Public Const FieldNamefldMSANVDSNPrefix As String = "fldMSANVDSNPrefix"
   Public Const FieldNamefldLotLineNo As String = "fldLotLineNo"
   Public Const FieldNamefldEnableHideCredit As String = "fldEnableHideCredit"
   ''' <summary>
   ''' Precondition: drRow must give a value for each of the 59 columns read below. Those values are
   ''' read by name through the FieldName constants. On success the only change made to drRow is its
   ''' fldLotID, which holds the new identity when the method returns. Each call opens and closes
   ''' its own connection.
   ''' </summary>
   Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrLot)
      Try
         ' The column list and the VALUES list pair up by position, so a column added to one list
         ' must go in at the same place in the other. Parameters bind by name, so the order of the
         ' Add calls below does not matter. However, every @name in VALUES needs a matching Add,
         ' or SQL Server rejects the command for a parameter that was not supplied.
         Dim strSql As String = "INSERT INTO [Lot] ([fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], " &
          "[fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], " &
          "[fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], " &
          "[fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], " &
          "[fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], " &
          "[fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], " &
          "[fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " &
          "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], " &
          "[fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], " &
          "[fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], " &
          "[fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], " &
          "[fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], " &
          "[fldEnableHideCredit]) VALUES (@fldDate, @fldLotNumber, @fldDeliveryDate, @fldPen, " &
          "@fldProducerID, @fldAgentID, @fldNLISMode, @fldSpecieCode, @fldGradeFedCode, @fldHeadCount, " &
          "@fldHeadCondemned, @fldHeadDOA, @fldTailtag, @fldTrim, @fldNote, @fldDefaultPriceKG, @fldGSTExempt, " &
          "@fldLevyPerHead, @fldWeighBillNo, @fldMSANo, @fldMSABreedPerc, @fldMSAHGPStatus, @fldMSARinseFlush, " &
          "@fldMSAMilkFedVealer, @fldMSAHungMethod, @fldLotProcessed, @fldLevyPecentage, @fldMSRequired, " &
          "@fldLevyPerKilo, @fldTest, @fldComment, @fldLevyPHD, @fldHideCompanyID, @fldMSASaleyard, " &
          "@fldProcessorID, @fldPrivateKill, @fldFemalePricePenalty, @fldLotOrganicRegistrtionNo, " &
          "@fldLotServiceKill, @fldLotOrderNo, @fldLotAdjustmentNote, @fldLotAdjustmentPrice, " &
          "@fldLotAdjustmentGST, @fldPricingCode, @fldLotFileMSA, @fldLotFileNVD, @fldLotFileOrganic, " &
          "@fldLotLevyBIO, @fldLotExport, @fldLotTimeOwned, @fldLotVendorBread, @fldLotBrand, " &
          "@fldLotNLISUploaded, @fldMSAFeedType, @fldMSANoDaysOnFeed, @fldMSAVendorDecCount, @fldMSAVendorDecSerial, " &
          "@fldMSANVDSNPrefix, @fldLotLineNo, @fldEnableHideCredit)"
         ' The insert and the identity query must share this one connection. @@Identity is tracked
         ' per session, and a second connection would not see the value produced here.
         Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand(strSql, cnn)
               ' The timeout is in seconds. A timeout raises a SqlException, which the general
               ' Catch below wraps like any other error.
               cmd.CommandTimeout = 30

               ' Each value is taken from the row as it stands, with no conversion here. ADO.NET
               ' converts it to the declared SqlDbType when the command runs. To store NULL the
               ' row must give DBNull.Value, because a parameter whose Value is Nothing counts as
               ' not supplied.
               cmd.Parameters.Add("@fldDate", SqlDbType.DateTime).Value = drRow(FieldNamefldDate)
               cmd.Parameters.Add("@fldLotNumber", SqlDbType.Int).Value = drRow(FieldNamefldLotNumber)
               cmd.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldDeliveryDate)
               ' The VarChar parameters are given no size, so ADO.NET infers the size from the
               ' length of each value. The column's own width still decides whether a long string
               ' is accepted.
               cmd.Parameters.Add("@fldPen", SqlDbType.VarChar).Value = drRow(FieldNamefldPen)
               ' The ID columns are BigInt. The row's value must therefore fit in a 64-bit
               ' integer, or the conversion fails before the statement is sent.
               cmd.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(FieldNamefldProducerID)
               cmd.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow(FieldNamefldAgentID)
               ' Bit parameters take Boolean values, with True sent as 1 and False as 0.
               cmd.Parameters.Add("@fldNLISMode", SqlDbType.Bit).Value = drRow(FieldNamefldNLISMode)
               cmd.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
               cmd.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)
               cmd.Parameters.Add("@fldHeadCount", SqlDbType.Int).Value = drRow(FieldNamefldHeadCount)
               cmd.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = drRow(FieldNamefldHeadCondemned)
               cmd.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = drRow(FieldNamefldHeadDOA)
               cmd.Parameters.Add("@fldTailtag", SqlDbType.VarChar).Value = drRow(FieldNamefldTailtag)
               cmd.Parameters.Add("@fldTrim", SqlDbType.SmallInt).Value = drRow(FieldNamefldTrim)
               cmd.Parameters.Add("@fldNote", SqlDbType.VarChar).Value = drRow(FieldNamefldNote)
               ' Money columns hold four decimal places, so prices and levies go through as
               ' Decimal values at that scale.
               cmd.Parameters.Add("@fldDefaultPriceKG", SqlDbType.Money).Value = drRow(FieldNamefldDefaultPriceKG)
               cmd.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = drRow(FieldNamefldGSTExempt)
               cmd.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = drRow(FieldNamefldLevyPerHead)
               cmd.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = drRow(FieldNamefldWeighBillNo)
               cmd.Parameters.Add("@fldMSANo", SqlDbType.VarChar).Value = drRow(FieldNamefldMSANo)
               cmd.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSABreedPerc)
               cmd.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = drRow(FieldNamefldMSAHGPStatus)
               cmd.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = drRow(FieldNamefldMSARinseFlush)
               cmd.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = drRow(FieldNamefldMSAMilkFedVealer)
               cmd.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAHungMethod)
               cmd.Parameters.Add("@fldLotProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldLotProcessed)
               cmd.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = drRow(FieldNamefldLevyPecentage)
               cmd.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = drRow(FieldNamefldMSRequired)
               cmd.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = drRow(FieldNamefldLevyPerKilo)
               cmd.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = drRow(FieldNamefldTest)
               cmd.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = drRow(FieldNamefldComment)
               cmd.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = drRow(FieldNamefldLevyPHD)
               cmd.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldHideCompanyID)
               cmd.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = drRow(FieldNamefldMSASaleyard)
               cmd.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow(FieldNamefldProcessorID)
               cmd.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = drRow(FieldNamefldPrivateKill)
               cmd.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = drRow(FieldNamefldFemalePricePenalty)
               cmd.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = drRow(FieldNamefldLotOrganicRegistrtionNo)
               cmd.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = drRow(FieldNamefldLotServiceKill)
               cmd.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldLotOrderNo)
               cmd.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = drRow(FieldNamefldLotAdjustmentNote)
               cmd.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = drRow(FieldNamefldLotAdjustmentPrice)
               cmd.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = drRow(FieldNamefldLotAdjustmentGST)
               cmd.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingCode)
               cmd.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = drRow(FieldNamefldLotFileMSA)
               cmd.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = drRow(FieldNamefldLotFileNVD)
               cmd.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = drRow(FieldNamefldLotFileOrganic)
               cmd.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = drRow(FieldNamefldLotLevyBIO)
               cmd.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = drRow(FieldNamefldLotExport)
               cmd.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = drRow(FieldNamefldLotTimeOwned)
               cmd.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = drRow(FieldNamefldLotVendorBread)
               cmd.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = drRow(FieldNamefldLotBrand)
               cmd.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = drRow(FieldNamefldLotNLISUploaded)
               cmd.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAFeedType)
               cmd.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = drRow(FieldNamefldMSANoDaysOnFeed)
               cmd.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = drRow(FieldNamefldMSAVendorDecCount)
               cmd.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAVendorDecSerial)
               cmd.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = drRow(FieldNamefldMSANVDSNPrefix)
               cmd.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = drRow(FieldNamefldLotLineNo)
               cmd.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = drRow(FieldNamefldEnableHideCredit)

               ' The affected-row count is not checked. If the INSERT throws, control jumps to the
               ' Catch blocks, the identity query never runs and drRow's fldLotID is left
               ' unchanged.
               cmd.ExecuteNonQuery()
            End Using

            ' @@Identity gives the last identity value created on this session in any scope. The
            ' value read here therefore comes from whatever statement last generated an identity
            ' on this connection, which is the INSERT above unless something else produced one in
            ' between.
            Using cmd As New SqlClient.SqlCommand("SELECT @@Identity", cnn)
               cmd.CommandTimeout = 30

               ' ExecuteScalar returns an Object, and the row's fldLotID column decides how it is
               ' stored. For example, if the INSERT produced key 1052, fldLotID becomes 1052 and
               ' the caller can go on to use the row as the saved record. If no identity value
               ' exists on the session, the result is DBNull.
               drRow(FieldNamefldLotID) = cmd.ExecuteScalar
            End Using
            ' The explicit Close runs only on the success path. When an exception is thrown,
            ' disposal at End Using closes the connection instead.
            cnn.Close()
         End Using

      Catch ex As System.Threading.ThreadAbortException
         ' A thread abort is rethrown without wrapping, so callers see the abort itself and not an
         ' ApplicationException.
         Throw

      Catch ex As Exception
         ' Every other error is wrapped with the method and table name in front of the original
         ' message. This covers failures while opening the connection, running the INSERT or
         ' reading the identity, and the original exception is kept as the inner exception for
         ' diagnosis.
         Throw New ApplicationException(
            "clsDbLot.InsertAutoKeys: Error inserting record to table ""Lot"": " & ex.Message, ex)
      End Try
   End Sub

End Class
