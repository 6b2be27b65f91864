' Writes one edited lot back to the Lot table of the plant database. Update receives every column
' value as an argument and builds a fixed, parameterised UPDATE keyed on the lot ID. It opens its
' own connection, binds each argument to a typed parameter and runs the statement once. An
' optional argument with no value is sent as DBNull, so its column becomes SQL NULL. Any failure
' other than a thread abort leaves the method as an ApplicationException that names the method and
' wraps the original exception.
Imports System.Data.SqlClient
Imports System.Xml.Serialization

Partial Friend NotInheritable Class clsDbLot


#Region "Methods to update this table's records in the database"

    '
    ' M e t h o d s   t o   u p d a t e   t h i s   t a b l e ' s   r e c o r d s   i n   t h e   d a t a b a s e 
    '

''' --- Update -------------------------------------------------------
''' <summary>
''' Updates a record in the table "Lot" in the database.
''' </summary>
Friend Shared Sub Update(ByVal lngfldLotID As Long, _
  ByVal dtfldDate As Date, _
  ByVal intfldLotNumber As Integer, _
  ByVal dtfldDeliveryDate As Date?, _
  ByVal strfldPen As String, _
  ByVal lngfldProducerID As Long?, _
  ByVal lngfldAgentID As Long?, _
  ByVal blnfldNLISMode As Boolean, _
  ByVal shtfldSpecieCode As Short, _
  ByVal strfldGradeFedCode As String, _
  ByVal intfldHeadCount As Integer, _
  ByVal intfldHeadCondemned As Integer?, _
  ByVal intfldHeadDOA As Integer?, _
  ByVal strfldTailtag As String, _
  ByVal shtfldTrim As Short, _
  ByVal strfldNote As String, _
  ByVal decfldDefaultPriceKG As Decimal, _
  ByVal blnfldGSTExempt As Boolean?, _
  ByVal decfldLevyPerHead As Decimal?, _
  ByVal intfldWeighBillNo As Integer?, _
  ByVal strfldMSANo As String, _
  ByVal shtfldMSABreedPerc As Short?, _
  ByVal blnfldMSAHGPStatus As Boolean?, _
  ByVal blnfldMSARinseFlush As Boolean?, _
  ByVal blnfldMSAMilkFedVealer As Boolean?, _
  ByVal strfldMSAHungMethod As String, _
  ByVal blnfldLotProcessed As Boolean, _
  ByVal decfldLevyPecentage As Decimal?, _
  ByVal blnfldMSRequired As Boolean?, _
  ByVal decfldLevyPerKilo As Decimal?, _
  ByVal strfldTest As String, _
  ByVal strfldComment As String, _
  ByVal decfldLevyPHD As Decimal?, _
  ByVal lngfldHideCompanyID As Long?, _
  ByVal blnfldMSASaleyard As Boolean?, _
  ByVal lngfldProcessorID As Long?, _
  ByVal blnfldPrivateKill As Boolean?, _
  ByVal decfldFemalePricePenalty As Decimal?, _
  ByVal strfldLotOrganicRegistrtionNo As String, _
  ByVal blnfldLotServiceKill As Boolean?, _
  ByVal strfldLotOrderNo As String, _
  ByVal strfldLotAdjustmentNote As String, _
  ByVal decfldLotAdjustmentPrice As Decimal?, _
  ByVal blnfldLotAdjustmentGST As Boolean?, _
  ByVal strfldPricingCode As String, _
  ByVal strfldLotFileMSA As String, _
  ByVal strfldLotFileNVD As String, _
  ByVal strfldLotFileOrganic As String, _
  ByVal decfldLotLevyBIO As Decimal?, _
  ByVal blnfldLotExport As Boolean?, _
  ByVal strfldLotTimeOwned As String, _
  ByVal blnfldLotVendorBread As Boolean?, _
  ByVal strfldLotBrand As String, _
  ByVal blnfldLotNLISUploaded As Boolean?, _
  ByVal strfldMSAFeedType As String, _
  ByVal intfldMSANoDaysOnFeed As Integer?, _
  ByVal intfldMSAVendorDecCount As Integer?, _
  ByVal lngfldMSAVendorDecSerial As Long?, _
  ByVal strfldMSANVDSNPrefix As String, _
  ByVal intfldLotLineNo As Integer?, _
  ByVal blnfldEnableHideCredit As Boolean?)

    ' Held as a local so the same text can be handed to the SqlCommand constructor below; it is
    ' built only from constant literals and never contains caller data.
    Dim strSQL As String
    ' Every listed column is overwritten on each call. A caller that wants to change one field
    ' must first read the row and pass the stored values for all the others, or defaults such as
    ' zero or False replace stored data. The final SET item has no trailing comma before WHERE, so
    ' a column added at the end needs a comma on the previous line. Each @ name here must have a
    ' matching Parameters.Add below, or SQL Server rejects the batch for using an undeclared
    ' variable.
    strSQL = "UPDATE [Lot] SET " & _
             "[fldDate] = @fldDate, " & _
             "[fldLotNumber] = @fldLotNumber, " & _
             "[fldDeliveryDate] = @fldDeliveryDate, " & _
             "[fldPen] = @fldPen, " & _
             "[fldProducerID] = @fldProducerID, " & _
             "[fldAgentID] = @fldAgentID, " & _
             "[fldNLISMode] = @fldNLISMode, " & _
             "[fldSpecieCode] = @fldSpecieCode, " & _
             "[fldGradeFedCode] = @fldGradeFedCode, " & _
             "[fldHeadCount] = @fldHeadCount, " & _
             "[fldHeadCondemned] = @fldHeadCondemned, " & _
             "[fldHeadDOA] = @fldHeadDOA, " & _
             "[fldTailtag] = @fldTailtag, " & _
             "[fldTrim] = @fldTrim, " & _
             "[fldNote] = @fldNote, " & _
             "[fldDefaultPriceKG] = @fldDefaultPriceKG, " & _
             "[fldGSTExempt] = @fldGSTExempt, " & _
             "[fldLevyPerHead] = @fldLevyPerHead, " & _
             "[fldWeighBillNo] = @fldWeighBillNo, " & _
             "[fldMSANo] = @fldMSANo, " & _
             "[fldMSABreedPerc] = @fldMSABreedPerc, " & _
             "[fldMSAHGPStatus] = @fldMSAHGPStatus, " & _
             "[fldMSARinseFlush] = @fldMSARinseFlush, " & _
             "[fldMSAMilkFedVealer] = @fldMSAMilkFedVealer, " & _
             "[fldMSAHungMethod] = @fldMSAHungMethod, " & _
             "[fldLotProcessed] = @fldLotProcessed, " & _
             "[fldLevyPecentage] = @fldLevyPecentage, " & _
             "[fldMSRequired] = @fldMSRequired, " & _
             "[fldLevyPerKilo] = @fldLevyPerKilo, " & _
             "[fldTest] = @fldTest, " & _
             "[fldComment] = @fldComment, " & _
             "[fldLevyPHD] = @fldLevyPHD, " & _
             "[fldHideCompanyID] = @fldHideCompanyID, " & _
             "[fldMSASaleyard] = @fldMSASaleyard, " & _
             "[fldProcessorID] = @fldProcessorID, " & _
             "[fldPrivateKill] = @fldPrivateKill, " & _
             "[fldFemalePricePenalty] = @fldFemalePricePenalty, " & _
             "[fldLotOrganicRegistrtionNo] = @fldLotOrganicRegistrtionNo, " & _
             "[fldLotServiceKill] = @fldLotServiceKill, " & _
             "[fldLotOrderNo] = @fldLotOrderNo, " & _
             "[fldLotAdjustmentNote] = @fldLotAdjustmentNote, " & _
             "[fldLotAdjustmentPrice] = @fldLotAdjustmentPrice, " & _
             "[fldLotAdjustmentGST] = @fldLotAdjustmentGST, " & _
             "[fldPricingCode] = @fldPricingCode, " & _
             "[fldLotFileMSA] = @fldLotFileMSA, " & _
             "[fldLotFileNVD] = @fldLotFileNVD, " & _
             "[fldLotFileOrganic] = @fldLotFileOrganic, " & _
             "[fldLotLevyBIO] = @fldLotLevyBIO, " & _
             "[fldLotExport] = @fldLotExport, " & _
             "[fldLotTimeOwned] = @fldLotTimeOwned, " & _
             "[fldLotVendorBread] = @fldLotVendorBread, " & _
             "[fldLotBrand] = @fldLotBrand, " & _
             "[fldLotNLISUploaded] = @fldLotNLISUploaded, " & _
             "[fldMSAFeedType] = @fldMSAFeedType, " & _
             "[fldMSANoDaysOnFeed] = @fldMSANoDaysOnFeed, " & _
             "[fldMSAVendorDecCount] = @fldMSAVendorDecCount, " & _
             "[fldMSAVendorDecSerial] = @fldMSAVendorDecSerial, " & _
             "[fldMSANVDSNPrefix] = @fldMSANVDSNPrefix, " & _
             "[fldLotLineNo] = @fldLotLineNo, " & _
             "[fldEnableHideCredit] = @fldEnableHideCredit " & _
             "WHERE [fldLotID] = @fldLotID"
    ' The Try spans opening, binding and executing, so a failure at any of those steps reaches the
    ' same handlers at the end.
    Try
      ' A new connection is created on each call from the shared connection string, so Update
      ' keeps no connection between calls. The Using block disposes the connection even when an
      ' exception escapes.
      Using objConnection As New SqlConnection(Connection.PcsConnectionString)
        ' The connection is opened before the command is built, so a server that cannot be reached
        ' throws here and is reported through the wrapping handler below.
        objConnection.Open()
        ' The command is bound to the open connection with the constant SQL text and no
        ' transaction, so the statement commits on its own as soon as it succeeds.
        Using objSQLCommand As New SqlCommand(strSQL, objConnection)
          ' The limit covers running the statement, not opening the connection. When it runs out,
          ' SqlClient throws a SqlException, which the general handler then wraps.
          objSQLCommand.CommandTimeout = 30 ' sec

          ' Add parameters and values
          objSQLCommand.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
          ' SqlClient matches parameters to the SQL text by name, so these Add calls need not
          ' follow the SET order; the ID used by WHERE is added first. An unset Date holds
          ' Date.MinValue, which lies outside the range SQL DateTime accepts, and the command
          ' fails for such a value.
          objSQLCommand.Parameters.Add("@fldDate", SqlDbType.DateTime).Value = dtfldDate
          ' Non-nullable arguments like this one are bound directly, so the column always receives
          ' a concrete value: zero is stored as zero, never as NULL.
          objSQLCommand.Parameters.Add("@fldLotNumber", SqlDbType.Int).Value = intfldLotNumber
          ' Nullable arguments follow one pattern: when HasValue is False the parameter gets
          ' DBNull.Value, which SqlClient sends as SQL NULL. Assigning an empty Nullable straight
          ' to Value would leave the parameter unsupplied and the command would fail, so the
          ' explicit DBNull branch is what lets a column be cleared.
          If dtfldDeliveryDate.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = DBNull.Value
          Else
            ' Assigning the Nullable to the Object-typed Value boxes only its inner Date, so the
            ' parameter receives a plain DateTime, not a Nullable wrapper.
            objSQLCommand.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = dtfldDeliveryDate
          End If
          ' No Size is given, so SqlClient takes the length from the string passed. VarChar sends
          ' the text as non-Unicode, so characters outside the server's code page are not kept as
          ' typed.
          objSQLCommand.Parameters.Add("@fldPen", SqlDbType.VarChar).Value = strfldPen
          ' An absent producer is stored as NULL rather than 0, so a lot with no producer stays
          ' distinct from a lot linked to ID 0.
          If lngfldProducerID.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
          End If
          If lngfldAgentID.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
          End If
          ' Bit takes the Boolean directly: True is stored as 1 and False as 0.
          objSQLCommand.Parameters.Add("@fldNLISMode", SqlDbType.Bit).Value = blnfldNLISMode
          ' SmallInt covers the full range of Short, -32768 to 32767, so any Short the caller
          ' passes fits without conversion.
          objSQLCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
          objSQLCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
          ' Head count has no null branch, so 0 is written as a real count and is never treated as
          ' missing.
          objSQLCommand.Parameters.Add("@fldHeadCount", SqlDbType.Int).Value = intfldHeadCount
          If intfldHeadCondemned.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = intfldHeadCondemned
          End If
          If intfldHeadDOA.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = intfldHeadDOA
          End If
          objSQLCommand.Parameters.Add("@fldTailtag", SqlDbType.VarChar).Value = strfldTailtag
          objSQLCommand.Parameters.Add("@fldTrim", SqlDbType.SmallInt).Value = shtfldTrim
          objSQLCommand.Parameters.Add("@fldNote", SqlDbType.VarChar).Value = strfldNote
          ' Money holds only four decimal places, so extra digits such as the fifth in 4.56789 are
          ' not kept. A value read back can differ from the one sent.
          objSQLCommand.Parameters.Add("@fldDefaultPriceKG", SqlDbType.Money).Value = decfldDefaultPriceKG
          If blnfldGSTExempt.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = blnfldGSTExempt
          End If
          If decfldLevyPerHead.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = decfldLevyPerHead
          End If
          If intfldWeighBillNo.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = intfldWeighBillNo
          End If
          objSQLCommand.Parameters.Add("@fldMSANo", SqlDbType.VarChar).Value = strfldMSANo
          If shtfldMSABreedPerc.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = shtfldMSABreedPerc
          End If
          If blnfldMSAHGPStatus.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = blnfldMSAHGPStatus
          End If
          If blnfldMSARinseFlush.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = blnfldMSARinseFlush
          End If
          If blnfldMSAMilkFedVealer.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = blnfldMSAMilkFedVealer
          End If
          ' Strings have no HasValue, so the null test here is Is Nothing. An empty string is not
          ' Nothing, so it is stored as an empty value, not as NULL.
          If strfldMSAHungMethod Is Nothing Then
            objSQLCommand.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = strfldMSAHungMethod
          End If
          ' The processed flag has no null branch, so every call sets it. Passing False for a lot
          ' already marked processed clears the mark.
          objSQLCommand.Parameters.Add("@fldLotProcessed", SqlDbType.Bit).Value = blnfldLotProcessed
          ' The parameter name keeps the exact spelling of its placeholder in the SQL text above.
          ' Changing the spelling on one side only breaks the match.
          If decfldLevyPecentage.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = decfldLevyPecentage
          End If
          If blnfldMSRequired.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = blnfldMSRequired
          End If
          If decfldLevyPerKilo.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = decfldLevyPerKilo
          End If
          If strfldTest Is Nothing Then
            objSQLCommand.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = strfldTest
          End If
          If strfldComment Is Nothing Then
            objSQLCommand.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = strfldComment
          End If
          If decfldLevyPHD.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = decfldLevyPHD
          End If
          If lngfldHideCompanyID.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = lngfldHideCompanyID
          End If
          If blnfldMSASaleyard.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = blnfldMSASaleyard
          End If
          If lngfldProcessorID.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
          End If
          If blnfldPrivateKill.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = blnfldPrivateKill
          End If
          If decfldFemalePricePenalty.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = decfldFemalePricePenalty
          End If
          ' This parameter also shares its spelling with the column and placeholder above, so
          ' renaming one side alone breaks the binding.
          If strfldLotOrganicRegistrtionNo Is Nothing Then
            objSQLCommand.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = strfldLotOrganicRegistrtionNo
          End If
          If blnfldLotServiceKill.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = blnfldLotServiceKill
          End If
          If strfldLotOrderNo Is Nothing Then
            objSQLCommand.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = strfldLotOrderNo
          End If
          If strfldLotAdjustmentNote Is Nothing Then
            objSQLCommand.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = strfldLotAdjustmentNote
          End If
          ' A missing adjustment price becomes NULL rather than zero, so no adjustment and an
          ' explicit 0.00 adjustment stay distinct in the table.
          If decfldLotAdjustmentPrice.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = decfldLotAdjustmentPrice
          End If
          If blnfldLotAdjustmentGST.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = blnfldLotAdjustmentGST
          End If
          If strfldPricingCode Is Nothing Then
            objSQLCommand.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = strfldPricingCode
          End If
          If strfldLotFileMSA Is Nothing Then
            objSQLCommand.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = strfldLotFileMSA
          End If
          If strfldLotFileNVD Is Nothing Then
            objSQLCommand.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = strfldLotFileNVD
          End If
          If strfldLotFileOrganic Is Nothing Then
            objSQLCommand.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = strfldLotFileOrganic
          End If
          If decfldLotLevyBIO.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = decfldLotLevyBIO
          End If
          If blnfldLotExport.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = blnfldLotExport
          End If
          If strfldLotTimeOwned Is Nothing Then
            objSQLCommand.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = strfldLotTimeOwned
          End If
          If blnfldLotVendorBread.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = blnfldLotVendorBread
          End If
          If strfldLotBrand Is Nothing Then
            objSQLCommand.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = strfldLotBrand
          End If
          ' An unset upload flag is written as NULL rather than False, so the column can hold
          ' three distinct states: NULL, 0 and 1.
          If blnfldLotNLISUploaded.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = blnfldLotNLISUploaded
          End If
          If strfldMSAFeedType Is Nothing Then
            objSQLCommand.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = strfldMSAFeedType
          End If
          If intfldMSANoDaysOnFeed.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = intfldMSANoDaysOnFeed
          End If
          If intfldMSAVendorDecCount.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = intfldMSAVendorDecCount
          End If
          ' BigInt holds the full Long range, so any serial the caller can pass, up to
          ' Long.MaxValue, is accepted without overflow.
          If lngfldMSAVendorDecSerial.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = lngfldMSAVendorDecSerial
          End If
          If strfldMSANVDSNPrefix Is Nothing Then
            objSQLCommand.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = strfldMSANVDSNPrefix
          End If
          If intfldLotLineNo.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = intfldLotLineNo
          End If
          ' This is the last parameter bound. It pairs with the final SET item, the one written
          ' without a trailing comma.
          If blnfldEnableHideCredit.HasValue = False Then
            objSQLCommand.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = DBNull.Value
          Else
            objSQLCommand.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = blnfldEnableHideCredit
          End If

          ' Runs the single UPDATE and discards the affected-row count it returns. An ID that
          ' matches no row finishes without error and changes nothing, and an ID matching several
          ' rows updates each of them. Any constraint the table enforces surfaces here as a
          ' SqlException.
          objSQLCommand.ExecuteNonQuery()

        End Using
        ' When ExecuteNonQuery throws, this line is skipped and the enclosing Using disposes the
        ' connection instead, so the connection is released either way.
        objConnection.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' Do not report this exception. It gets thrown when we automatically abort the thread.
      Throw
    Catch ex As Exception
      ' Any other failure while opening, binding or executing is rethrown as an
      ' ApplicationException. Its message starts with the method and table name, followed after
      ' the colon by the original message, such as a timeout text. The original exception is kept
      ' as InnerException, so callers can still read SqlException details such as the error
      ' number. The thread-abort handler must stay above this one, because this handler catches
      ' every Exception.
      Throw New ApplicationException("clsDbLot.Update: Error updating record in table ""Lot"": " + ex.Message, ex)
    End Try
  End Sub

#End Region

End Class
