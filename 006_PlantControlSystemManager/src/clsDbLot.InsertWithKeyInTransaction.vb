' Writes one new row into the Lot table inside a transaction the caller already owns, using a key
' the caller supplies rather than one the database generates. The shared Insert builds a fixed
' parameterised INSERT and binds each argument as a typed parameter, turning empty nullable values
' and Nothing strings into database NULLs. It then runs the statement on the given connection.
' Nothing is committed or rolled back here, so the caller must open the connection, begin the
' transaction, call Insert, and then commit or roll back. Failures other than a thread abort reach
' the caller wrapped in an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbLot

  ''' <summary>
  ''' Each argument maps to the Lot column named after it without its type prefix. Arguments
  ''' declared with ? are optional and become NULL when empty. The plain value-type arguments (ID,
  ''' date, lot number, NLIS mode, specie code, head count, trim, default price, processed flag) are
  ''' written exactly as given. stTransaction must be the transaction currently open on
  ''' scConnection, because SqlClient rejects a command that is not enlisted in a pending local
  ''' transaction on its connection.
  ''' </summary>
  Friend Shared Sub Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldLotID As Long, dtfldDate As Date, intfldLotNumber As Integer, dtfldDeliveryDate As Date?, strfldPen As String, lngfldProducerID As Long?, lngfldAgentID As Long?, blnfldNLISMode As Boolean, shtfldSpecieCode As Short, strfldGradeFedCode As String, intfldHeadCount As Integer, intfldHeadCondemned As Integer?, intfldHeadDOA As Integer?, strfldTailtag As String, shtfldTrim As Short, strfldNote As String, decfldDefaultPriceKG As Decimal, blnfldGSTExempt As Boolean?, decfldLevyPerHead As Decimal?, intfldWeighBillNo As Integer?, strfldMSANo As String, shtfldMSABreedPerc As Short?, blnfldMSAHGPStatus As Boolean?, blnfldMSARinseFlush As Boolean?, blnfldMSAMilkFedVealer As Boolean?, strfldMSAHungMethod As String, blnfldLotProcessed As Boolean, decfldLevyPecentage As Decimal?, blnfldMSRequired As Boolean?, decfldLevyPerKilo As Decimal?, strfldTest As String, strfldComment As String, decfldLevyPHD As Decimal?, lngfldHideCompanyID As Long?, blnfldMSASaleyard As Boolean?, lngfldProcessorID As Long?, blnfldPrivateKill As Boolean?, decfldFemalePricePenalty As Decimal?, strfldLotOrganicRegistrtionNo As String, blnfldLotServiceKill As Boolean?, strfldLotOrderNo As String, strfldLotAdjustmentNote As String, decfldLotAdjustmentPrice As Decimal?, blnfldLotAdjustmentGST As Boolean?, strfldPricingCode As String, strfldLotFileMSA As String, strfldLotFileNVD As String, strfldLotFileOrganic As String, decfldLotLevyBIO As Decimal?, blnfldLotExport As Boolean?, strfldLotTimeOwned As String, blnfldLotVendorBread As Boolean?, strfldLotBrand As String, blnfldLotNLISUploaded As Boolean?, strfldMSAFeedType As String, intfldMSANoDaysOnFeed As Integer?, intfldMSAVendorDecCount As Integer?, lngfldMSAVendorDecSerial As Long?, strfldMSANVDSNPrefix As String, intfldLotLineNo As Integer?, blnfldEnableHideCredit As Boolean?)

    ' The Try covers building, executing and disposing the command, so any failure along that path
    ' comes out through the handlers at the end.
    Try

      Dim strSQL As String
      ' The column list and the VALUES list are paired by position. Each @name needs exactly one
      ' matching Parameters.Add below, because SqlClient binds parameters by name, so adding a
      ' column means editing all three places. The SQL text is constant, so argument values are
      ' never concatenated into it.
      strSQL = "INSERT INTO [Lot] ([fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], " &
               "[fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], " &
               "[fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], " &
               "[fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " &
               "[fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], " &
               "[fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " &
               "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], " &
               "[fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], " &
               "[fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], " &
               "[fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit]) VALUES (" &
               "@fldLotID, @fldDate, @fldLotNumber, @fldDeliveryDate, @fldPen, @fldProducerID, @fldAgentID, @fldNLISMode, @fldSpecieCode, " &
               "@fldGradeFedCode, @fldHeadCount, @fldHeadCondemned, @fldHeadDOA, @fldTailtag, @fldTrim, @fldNote, @fldDefaultPriceKG, " &
               "@fldGSTExempt, @fldLevyPerHead, @fldWeighBillNo, @fldMSANo, @fldMSABreedPerc, @fldMSAHGPStatus, @fldMSARinseFlush, " &
               "@fldMSAMilkFedVealer, @fldMSAHungMethod, @fldLotProcessed, @fldLevyPecentage, @fldMSRequired, @fldLevyPerKilo, @fldTest, @fldComment, " &
               "@fldLevyPHD, @fldHideCompanyID, @fldMSASaleyard, @fldProcessorID, @fldPrivateKill, @fldFemalePricePenalty, " &
               "@fldLotOrganicRegistrtionNo, @fldLotServiceKill, @fldLotOrderNo, @fldLotAdjustmentNote, @fldLotAdjustmentPrice, " &
               "@fldLotAdjustmentGST, @fldPricingCode, @fldLotFileMSA, @fldLotFileNVD, @fldLotFileOrganic, @fldLotLevyBIO, " &
               "@fldLotExport, @fldLotTimeOwned, @fldLotVendorBread, @fldLotBrand, @fldLotNLISUploaded, @fldMSAFeedType, " &
               "@fldMSANoDaysOnFeed, @fldMSAVendorDecCount, @fldMSAVendorDecSerial, @fldMSANVDSNPrefix, @fldLotLineNo, " &
               "@fldEnableHideCredit)"

      ' Passing stTransaction makes the insert part of the caller's unit of work, so it becomes
      ' permanent only when the caller commits. The Using block disposes only the command; the
      ' connection and transaction stay with the caller.
      Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

        ' After thirty seconds SqlClient abandons the statement, and the resulting timeout
        ' SqlException is wrapped by the general Catch like any other failure.
        cmdToExecute.CommandTimeout = 30

        ' fldLotID is written exactly as given, so the caller chooses it and must make sure it is
        ' not already in use. If the table's own constraints reject the row, the error surfaces as
        ' the wrapped exception.
        cmdToExecute.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
        ' SqlDbType.DateTime carries SQL datetime's range, so a Date earlier than its minimum,
        ' such as an unset Date equal to Date.MinValue, fails with an overflow and nothing is
        ' written.
        cmdToExecute.Parameters.Add("@fldDate", SqlDbType.DateTime).Value = dtfldDate
        cmdToExecute.Parameters.Add("@fldLotNumber", SqlDbType.Int).Value = intfldLotNumber

        ' This pattern covers every nullable value type: an empty Nullable is bound as
        ' DBNull.Value, which stores NULL, and a Nullable holding a value is boxed as its
        ' underlying type. The explicit DBNull is needed because boxing an empty Nullable yields
        ' Nothing, and SqlClient treats a parameter whose Value is Nothing as not supplied, which
        ' makes the INSERT fail instead of storing NULL.
        If Not dtfldDeliveryDate.HasValue Then

          cmdToExecute.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = dtfldDeliveryDate

        End If

        ' strfldPen, like strfldGradeFedCode, strfldTailtag, strfldNote and strfldMSANo, is bound
        ' without a Nothing check. Passing Nothing for any of them leaves that parameter
        ' unsupplied and the insert fails, so callers must pass a real string. Only the strings
        ' tested with Is Nothing further down can become NULL.
        cmdToExecute.Parameters.Add("@fldPen", SqlDbType.VarChar).Value = strfldPen

        ' Producer and agent IDs may be absent. When present, they are written without checking
        ' that the referenced rows exist, so any such rule is enforced by the database, not here.
        If Not lngfldProducerID.HasValue Then

          cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID

        End If

        If Not lngfldAgentID.HasValue Then

          cmdToExecute.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID

        End If

        ' Boolean values bind to Bit, with True sent as 1 and False as 0.
        cmdToExecute.Parameters.Add("@fldNLISMode", SqlDbType.Bit).Value = blnfldNLISMode
        cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
        cmdToExecute.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
        cmdToExecute.Parameters.Add("@fldHeadCount", SqlDbType.Int).Value = intfldHeadCount

        If Not intfldHeadCondemned.HasValue Then

          cmdToExecute.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = intfldHeadCondemned

        End If

        If Not intfldHeadDOA.HasValue Then

          cmdToExecute.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = intfldHeadDOA

        End If

        cmdToExecute.Parameters.Add("@fldTailtag", SqlDbType.VarChar).Value = strfldTailtag
        cmdToExecute.Parameters.Add("@fldTrim", SqlDbType.SmallInt).Value = shtfldTrim
        cmdToExecute.Parameters.Add("@fldNote", SqlDbType.VarChar).Value = strfldNote
        ' Money is a fixed-point SQL type, so a Decimal outside its range cannot be converted and
        ' the whole insert fails at execution.
        cmdToExecute.Parameters.Add("@fldDefaultPriceKG", SqlDbType.Money).Value = decfldDefaultPriceKG

        If Not blnfldGSTExempt.HasValue Then

          cmdToExecute.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = blnfldGSTExempt

        End If

        If Not decfldLevyPerHead.HasValue Then

          cmdToExecute.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = decfldLevyPerHead

        End If

        If Not intfldWeighBillNo.HasValue Then

          cmdToExecute.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = intfldWeighBillNo

        End If

        cmdToExecute.Parameters.Add("@fldMSANo", SqlDbType.VarChar).Value = strfldMSANo

        If Not shtfldMSABreedPerc.HasValue Then

          cmdToExecute.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = shtfldMSABreedPerc

        End If

        If Not blnfldMSAHGPStatus.HasValue Then

          cmdToExecute.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = blnfldMSAHGPStatus

        End If

        If Not blnfldMSARinseFlush.HasValue Then

          cmdToExecute.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = blnfldMSARinseFlush

        End If

        If Not blnfldMSAMilkFedVealer.HasValue Then

          cmdToExecute.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = blnfldMSAMilkFedVealer

        End If

        ' Strings follow the same NULL rule as nullable values but are tested with Is Nothing.
        ' VarChar is added without a size, so SqlClient sizes each parameter from its value, and
        ' the column's own defined length decides whether a long value is accepted.
        If strfldMSAHungMethod Is Nothing Then

          cmdToExecute.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = strfldMSAHungMethod

        End If

        cmdToExecute.Parameters.Add("@fldLotProcessed", SqlDbType.Bit).Value = blnfldLotProcessed

        ' This value is bound as Money, the same type as the per-head and per-kilo levies, so the
        ' same range limit applies to it.
        If Not decfldLevyPecentage.HasValue Then

          cmdToExecute.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = decfldLevyPecentage

        End If

        If Not blnfldMSRequired.HasValue Then

          cmdToExecute.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = blnfldMSRequired

        End If

        If Not decfldLevyPerKilo.HasValue Then

          cmdToExecute.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = decfldLevyPerKilo

        End If

        If strfldTest Is Nothing Then

          cmdToExecute.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = strfldTest

        End If

        If strfldComment Is Nothing Then

          cmdToExecute.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = strfldComment

        End If

        If Not decfldLevyPHD.HasValue Then

          cmdToExecute.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = decfldLevyPHD

        End If

        ' As with producer and agent, an empty value stores NULL, and whether a non-NULL ID must
        ' match an existing row is left to the database.
        If Not lngfldHideCompanyID.HasValue Then

          cmdToExecute.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = lngfldHideCompanyID

        End If

        If Not blnfldMSASaleyard.HasValue Then

          cmdToExecute.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = blnfldMSASaleyard

        End If

        If Not lngfldProcessorID.HasValue Then

          cmdToExecute.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID

        End If

        If Not blnfldPrivateKill.HasValue Then

          cmdToExecute.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = blnfldPrivateKill

        End If

        If Not decfldFemalePricePenalty.HasValue Then

          cmdToExecute.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = decfldFemalePricePenalty

        End If

        ' The parameter name must match the @placeholder in strSQL character for character,
        ' spelling included, or named binding leaves the placeholder without a value.
        If strfldLotOrganicRegistrtionNo Is Nothing Then

          cmdToExecute.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = strfldLotOrganicRegistrtionNo

        End If

        If Not blnfldLotServiceKill.HasValue Then

          cmdToExecute.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = blnfldLotServiceKill

        End If

        If strfldLotOrderNo Is Nothing Then

          cmdToExecute.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = strfldLotOrderNo

        End If

        If strfldLotAdjustmentNote Is Nothing Then

          cmdToExecute.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = strfldLotAdjustmentNote

        End If

        If Not decfldLotAdjustmentPrice.HasValue Then

          cmdToExecute.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = decfldLotAdjustmentPrice

        End If

        If Not blnfldLotAdjustmentGST.HasValue Then

          cmdToExecute.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = blnfldLotAdjustmentGST

        End If

        If strfldPricingCode Is Nothing Then

          cmdToExecute.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = strfldPricingCode

        End If

        ' Each of the three LotFile values is checked on its own, so any combination of them may
        ' be NULL in the stored row.
        If strfldLotFileMSA Is Nothing Then

          cmdToExecute.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = strfldLotFileMSA

        End If

        If strfldLotFileNVD Is Nothing Then

          cmdToExecute.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = strfldLotFileNVD

        End If

        If strfldLotFileOrganic Is Nothing Then

          cmdToExecute.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = strfldLotFileOrganic

        End If

        If Not decfldLotLevyBIO.HasValue Then

          cmdToExecute.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = decfldLotLevyBIO

        End If

        If Not blnfldLotExport.HasValue Then

          cmdToExecute.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = blnfldLotExport

        End If

        If strfldLotTimeOwned Is Nothing Then

          cmdToExecute.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = strfldLotTimeOwned

        End If

        If Not blnfldLotVendorBread.HasValue Then

          cmdToExecute.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = blnfldLotVendorBread

        End If

        If strfldLotBrand Is Nothing Then

          cmdToExecute.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = strfldLotBrand

        End If

        If Not blnfldLotNLISUploaded.HasValue Then

          cmdToExecute.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = blnfldLotNLISUploaded

        End If

        If strfldMSAFeedType Is Nothing Then

          cmdToExecute.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = strfldMSAFeedType

        End If

        If Not intfldMSANoDaysOnFeed.HasValue Then

          cmdToExecute.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = intfldMSANoDaysOnFeed

        End If

        If Not intfldMSAVendorDecCount.HasValue Then

          cmdToExecute.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = intfldMSAVendorDecCount

        End If

        ' Long arguments bind to BigInt, Integer to Int and Short to SmallInt, so each .NET type's
        ' range matches its SQL type and no value is narrowed during binding.
        If Not lngfldMSAVendorDecSerial.HasValue Then

          cmdToExecute.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = lngfldMSAVendorDecSerial

        End If

        If strfldMSANVDSNPrefix Is Nothing Then

          cmdToExecute.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = strfldMSANVDSNPrefix

        End If

        If Not intfldLotLineNo.HasValue Then

          cmdToExecute.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = intfldLotLineNo

        End If

        ' This is the last binding before execution. Because parameters are matched by name, a
        ' parameter for a new column can be added anywhere before ExecuteNonQuery.
        If Not blnfldEnableHideCredit.HasValue Then

          cmdToExecute.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = DBNull.Value

        Else

          cmdToExecute.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = blnfldEnableHideCredit

        End If

        ' Runs the INSERT inside the caller's transaction. The returned row count is discarded, so
        ' success is signalled only by the absence of an exception, and the row becomes permanent
        ' only when the caller commits.
        cmdToExecute.ExecuteNonQuery()

      End Using

    Catch threadEx As ThreadAbortException

      ' Rethrown with a bare Throw so the abort keeps its type and stack trace instead of being
      ' turned into an ApplicationException by the general handler below.
      Throw

    Catch ex As Exception

      ' Every other failure, including SQL errors, timeouts, conversion overflows and unsupplied
      ' parameters, is wrapped with the method and table name prefixed to the original message.
      ' The original is kept as InnerException, so callers can still read SqlException details
      ' such as Number. The transaction is left as it is, and rolling back is the caller's job.
      Throw New ApplicationException("clsDbLot.Insert: Error inserting record to table ""Lot"": " & ex.Message, ex)

    End Try

  End Sub

End Class
