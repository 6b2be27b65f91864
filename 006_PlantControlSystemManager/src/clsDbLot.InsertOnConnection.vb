' Adds one row to the Lot table on a connection the caller supplies, then returns the identity
' value the database assigned to that row. The single Insert function builds one parameterized
' INSERT statement and binds each argument to a typed SqlClient parameter. Nullable arguments with
' no value, and optional strings that are Nothing, become SQL NULL. After the insert runs, a
' second command on the same connection reads @@Identity and converts it to Long. Both commands
' must run on one open connection in that order, and any failure except a thread abort is rethrown
' as an ApplicationException that keeps the original as its inner exception.
Option Explicit On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLot

#Region "  Insert Method  "
  '*********************************************************************
  '*  Inserts a record into the "Lot" table.
  '*  
  '*  Return Value:  Identity of the inserted row
  '*  
  '*********************************************************************
  Friend Shared Function Insert( _
    ByVal scConnection As SqlConnection, _
    ByVal dtfldDate As DateTime, _
    ByVal intfldLotNumber As Integer, _
    ByVal dtfldDeliveryDate As Nullable(Of DateTime), _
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
    ByVal blnfldEnableHideCredit As System.Nullable(Of Boolean) _
      ) As Long

    ' One Try covers building, binding and running both commands, so a failure in any of them
    ' reaches the same handlers below and the caller sees one exception type for every database
    ' error.
    Try

      ' The column list and the VALUES list pair up by position, and each @name placeholder must
      ' match, letter for letter, a parameter added below. Adding a column therefore takes four
      ' matching edits: the column name, the placeholder, the Parameters.Add call and the function
      ' argument. Brackets quote the table and column names. Values travel only as parameters and
      ' never as text joined into the statement, so quotes or other SQL characters inside argument
      ' strings cannot change the statement.
      Const strINSERT_STATEMENT As String = _
          "INSERT INTO [Lot] " & _
          "([fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], " & _
          "[fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], " & _
          "[fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], " & _
          "[fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], " & _
          "[fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " & _
          "[fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], " & _
          "[fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " & _
          "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], " & _
          "[fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " & _
          "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], " & _
          "[fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " & _
          "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit]) " & _
            "VALUES (@fldDate, @fldLotNumber, @fldDeliveryDate, @fldPen, @fldProducerID, " & _
          "@fldAgentID, @fldNLISMode, @fldSpecieCode, @fldGradeFedCode, @fldHeadCount, " & _
          "@fldHeadCondemned, @fldHeadDOA, @fldTailtag, @fldTrim, @fldNote, " & _
          "@fldDefaultPriceKG, @fldGSTExempt, @fldLevyPerHead, @fldWeighBillNo, @fldMSANo, " & _
          "@fldMSABreedPerc, @fldMSAHGPStatus, @fldMSARinseFlush, @fldMSAMilkFedVealer, @fldMSAHungMethod, " & _
          "@fldLotProcessed, @fldLevyPecentage, @fldMSRequired, @fldLevyPerKilo, @fldTest, @fldComment, @fldLevyPHD, " & _
          "@fldHideCompanyID, @fldMSASaleyard, @fldProcessorID, @fldPrivateKill, @fldFemalePricePenalty, " & _
          "@fldLotOrganicRegistrtionNo, @fldLotServiceKill, @fldLotOrderNo, @fldLotAdjustmentNote, @fldLotAdjustmentPrice, " & _
          "@fldLotAdjustmentGST, @fldPricingCode, @fldLotFileMSA, @fldLotFileNVD, @fldLotFileOrganic, " & _
          "@fldLotLevyBIO, @fldLotExport, @fldLotTimeOwned, @fldLotVendorBread, @fldLotBrand, " & _
          "@fldLotNLISUploaded, @fldMSAFeedType, @fldMSANoDaysOnFeed, @fldMSAVendorDecCount, @fldMSAVendorDecSerial, " & _
          "@fldMSANVDSNPrefix, @fldLotLineNo, @fldEnableHideCredit)"

      ' The Using block disposes the command even when binding or executing throws. The connection
      ' itself is never opened, closed or disposed here. It must already be open, because
      ' SqlClient throws InvalidOperationException on a closed connection. If the caller has begun
      ' a local transaction on it, SqlClient also refuses to run this command, because no
      ' Transaction is assigned to it.
      Using cmdToExecute As SqlCommand = New SqlCommand(strINSERT_STATEMENT, scConnection)

        'Increase the time-out. Default = 30 seconds.
        ' ----------------------------------------------
        cmdToExecute.CommandTimeout = 30

        ' Arguments typed as plain values, not Nullable, are always bound directly.
        ' SqlDbType.DateTime only accepts dates from 1 January 1753, so a DateTime.MinValue
        ' argument fails when the command runs and is wrapped by the catch below.
        cmdToExecute.Parameters.Add("@fldDate", SqlDbType.DateTime).Value = dtfldDate
        ' SqlClient matches parameters by name, so the order of these Add calls does not have to
        ' follow the column order in the statement.
        cmdToExecute.Parameters.Add("@fldLotNumber", SqlDbType.Int).Value = intfldLotNumber
        ' This is the pattern for each Nullable argument: with no value, DBNull.Value is bound so
        ' the column receives SQL NULL. For example, Nothing for the delivery date stores NULL,
        ' while a supplied date is bound in the Else branch.
        If dtfldDeliveryDate.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = DBNull.Value
        Else
          ' Assigning a Nullable that has a value boxes only the underlying DateTime, so the
          ' parameter receives an ordinary date value.
          cmdToExecute.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = dtfldDeliveryDate
        End If
        ' This string, like the grade, tail tag, note and MSA number strings, is bound without a
        ' Nothing check. Callers must pass a string here, because a parameter whose Value is
        ' Nothing counts as not supplied and the insert then fails. No Size is set, so SqlClient
        ' takes the VarChar length from the value itself.
        cmdToExecute.Parameters.Add("@fldPen", SqlDbType.VarChar).Value = strfldPen
        ' ID arguments are Long and bind as BigInt. A missing ID stores NULL rather than zero, so
        ' a zero ID is written as the number 0.
        If lngfldProducerID.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
        End If
        If lngfldAgentID.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
        End If
        ' Bit parameters store True as 1 and False as 0. This Boolean is not Nullable, so the
        ' column always gets one of those two values.
        cmdToExecute.Parameters.Add("@fldNLISMode", SqlDbType.Bit).Value = blnfldNLISMode
        ' Short arguments bind as SmallInt, whose range (-32768 to 32767) matches the .NET Short
        ' type, so no value can overflow the parameter.
        cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
        cmdToExecute.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
        cmdToExecute.Parameters.Add("@fldHeadCount", SqlDbType.Int).Value = intfldHeadCount
        If intfldHeadCondemned.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = intfldHeadCondemned
        End If
        If intfldHeadDOA.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = intfldHeadDOA
        End If
        cmdToExecute.Parameters.Add("@fldTailtag", SqlDbType.VarChar).Value = strfldTailtag
        cmdToExecute.Parameters.Add("@fldTrim", SqlDbType.SmallInt).Value = shtfldTrim
        cmdToExecute.Parameters.Add("@fldNote", SqlDbType.VarChar).Value = strfldNote
        ' The price is bound as Money, a type with four decimal places. Every other decimal
        ' argument in this method also uses Money, and this one is the only one that is not
        ' Nullable.
        cmdToExecute.Parameters.Add("@fldDefaultPriceKG", SqlDbType.Money).Value = decfldDefaultPriceKG
        If blnfldGSTExempt.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = blnfldGSTExempt
        End If
        If decfldLevyPerHead.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = decfldLevyPerHead
        End If
        If intfldWeighBillNo.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = intfldWeighBillNo
        End If
        cmdToExecute.Parameters.Add("@fldMSANo", SqlDbType.VarChar).Value = strfldMSANo
        If shtfldMSABreedPerc.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = shtfldMSABreedPerc
        End If
        If blnfldMSAHGPStatus.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = blnfldMSAHGPStatus
        End If
        If blnfldMSARinseFlush.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = blnfldMSARinseFlush
        End If
        If blnfldMSAMilkFedVealer.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = blnfldMSAMilkFedVealer
        End If
        ' Optional strings use an Is Nothing test instead of HasValue. Nothing stores NULL, and
        ' any other string is stored as given.
        If strfldMSAHungMethod Is Nothing Then
          cmdToExecute.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = strfldMSAHungMethod
        End If
        ' This flag is a plain Boolean, so it is always written as 0 or 1 and never as NULL.
        cmdToExecute.Parameters.Add("@fldLotProcessed", SqlDbType.Bit).Value = blnfldLotProcessed
        ' Despite its percentage name, this value is bound as Money like the levy values, so it is
        ' kept to four decimal places.
        If decfldLevyPecentage.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = decfldLevyPecentage
        End If
        If blnfldMSRequired.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = blnfldMSRequired
        End If
        If decfldLevyPerKilo.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = decfldLevyPerKilo
        End If
        ' Same Nothing-to-NULL rule as the other optional strings.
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
        ' Another optional levy amount: with no value it stores NULL, not 0.
        If decfldLevyPHD.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = decfldLevyPHD
        End If
        ' An optional ID follows the same rule as the producer and agent IDs: Nothing stores NULL.
        If lngfldHideCompanyID.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = lngfldHideCompanyID
        End If
        If blnfldMSASaleyard.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = blnfldMSASaleyard
        End If
        If lngfldProcessorID.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
        End If
        If blnfldPrivateKill.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = blnfldPrivateKill
        End If
        ' With no value the penalty stores NULL, so reading code must tell a NULL apart from a
        ' zero penalty.
        If decfldFemalePricePenalty.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = decfldFemalePricePenalty
        End If
        If strfldLotOrganicRegistrtionNo Is Nothing Then
          cmdToExecute.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = strfldLotOrganicRegistrtionNo
        End If
        If blnfldLotServiceKill.HasValue = False Then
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
        If decfldLotAdjustmentPrice.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = decfldLotAdjustmentPrice
        End If
        If blnfldLotAdjustmentGST.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = blnfldLotAdjustmentGST
        End If
        If strfldPricingCode Is Nothing Then
          cmdToExecute.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = strfldPricingCode
        End If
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
        ' Optional Money value bound the same way as the other levy amounts.
        If decfldLotLevyBIO.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = decfldLotLevyBIO
        End If
        If blnfldLotExport.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = blnfldLotExport
        End If
        If strfldLotTimeOwned Is Nothing Then
          cmdToExecute.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = strfldLotTimeOwned
        End If
        If blnfldLotVendorBread.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = blnfldLotVendorBread
        End If
        If strfldLotBrand Is Nothing Then
          cmdToExecute.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = strfldLotBrand
        End If
        If blnfldLotNLISUploaded.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = blnfldLotNLISUploaded
        End If
        If strfldMSAFeedType Is Nothing Then
          cmdToExecute.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = strfldMSAFeedType
        End If
        ' Optional integers store NULL with no value. For example, Nothing for days on feed stores
        ' NULL, while 0 stores 0.
        If intfldMSANoDaysOnFeed.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = intfldMSANoDaysOnFeed
        End If
        If intfldMSAVendorDecCount.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = intfldMSAVendorDecCount
        End If
        ' This serial is Long, so it binds as BigInt even though the neighbouring count binds as
        ' Int.
        If lngfldMSAVendorDecSerial.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = lngfldMSAVendorDecSerial
        End If
        If strfldMSANVDSNPrefix Is Nothing Then
          cmdToExecute.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = strfldMSANVDSNPrefix
        End If
        ' Optional line number: with no value the column is NULL.
        If intfldLotLineNo.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = intfldLotLineNo
        End If
        ' This is the last parameter. Every placeholder in the statement must have been added by
        ' this point, or execution fails with a missing-parameter error.
        If blnfldEnableHideCredit.HasValue = False Then
          cmdToExecute.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = blnfldEnableHideCredit
        End If
        ' Runs the insert. The affected-row count it returns is ignored. A constraint violation or
        ' conversion error raises SqlException, which the generic catch below wraps. The command
        ' is disposed when the Using ends, before the identity is read.
        cmdToExecute.ExecuteNonQuery()
      End Using

      'Finally retrieve the Identity column value assigned to the new record.
      ' ----------------------------------------------------------------------
      Using cmdToGetIdentity As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)

        'Increase the time-out. Default = 30 seconds.
        ' ----------------------------------------------
        cmdToGetIdentity.CommandTimeout = 30

        ' @@Identity gives the last identity value generated on this connection's session in any
        ' scope, so it must run on the same connection right after the insert. ExecuteScalar
        ' returns it as a boxed Decimal. For example, a new row numbered 1234 comes back as
        ' Decimal 1234 and CLng makes it 1234L. If the session generated no identity, the result
        ' is DBNull, CLng throws InvalidCastException, and the catch wraps that too.
        Return CLng(cmdToGetIdentity.ExecuteScalar())
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged so it is not wrapped as an ApplicationException. The
      ' runtime would raise it again at the end of any catch block anyway.
      Throw
    Catch ex As Exception
      ' Every other failure, whether from SqlClient, a timeout or the identity conversion, is
      ' rethrown with the method and table named in the message. The original exception is kept as
      ' InnerException, so callers can still inspect SqlException details such as the error
      ' number.
      Throw New System.ApplicationException( _
          "clsDbLot.Insert: Error inserting record to table ""Lot"": " & _
          ex.Message, ex)
    End Try
  End Function
#End Region

End Class
