' Inserts one row into the Lot table for a lot whose ID the caller has already chosen. It uses a
' connection that the caller has opened and goes on owning. Insert builds a single parameterised
' INSERT in which each listed column has an @ parameter of the same name. It binds every argument
' with an explicit SQL type and turns each Nothing held by a nullable argument into DBNull.Value,
' so that column receives NULL. The command runs once through ExecuteNonQuery and is then
' disposed, while the connection stays open for the caller. Any failure except a thread abort
' reaches the caller as an ApplicationException, with the original exception as its inner
' exception.
Partial Friend NotInheritable Class clsDbLot

    'Insert a new record (into the database) for this lot
    'Parameters: 'SqlConnection' object, fldLotID (Long)
    'Return: None
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal lngfldLotID As Long, _
                             ByVal dtfldDate As Date, _
                             ByVal intfldLotNumber As Integer, _
                             ByVal dtfldDeliveryDate As Date?, _
                             ByVal strfldPen As String, _
                             ByVal lngfldProducerID As Long?, _
                             ByVal lngfldAgentID As Long?, _
                             ByVal blnfldNLISMode As Boolean, _
                             ByVal shtfldSpecieCode As Int16, _
                             ByVal strfldGradeFedCode As String, _
                             ByVal intfldHeadCount As Integer, _
                             ByVal intfldHeadCondemned As Integer?, _
                             ByVal intfldHeadDOA As Integer?, _
                             ByVal strfldTailtag As String, _
                             ByVal shtfldTrim As Int16, _
                             ByVal strfldNote As String, _
                             ByVal decfldDefaultPriceKG As Decimal, _
                             ByVal blnfldGSTExempt As Boolean?, _
                             ByVal decfldLevyPerHead As Decimal?, _
                             ByVal intfldWeighBillNo As Int32?, _
                             ByVal strfldMSANo As String, _
                             ByVal shtfldMSABreedPerc As Int16?, _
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

        ' Everything that can fail, from building the command to running it, sits inside this Try
        ' so the caller sees one exception type. A closed connection, a key clash on fldLotID or
        ' an out-of-range value all end up in the general Catch below.
        Try

            ' Values never enter the SQL text; each goes in through a typed parameter, so quotes
            ' or other characters inside strfldNote, strfldComment and the like are stored as
            ' plain data. The column list and the VALUES list must stay in step: a new column
            ' needs an entry here, a placeholder in VALUES and a parameter with the same name
            ' below.
            Dim strSQL As String = "INSERT INTO [Lot] " _
                                   & "([fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], " _
                                   & "[fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " _
                                   & "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], " _
                                   & "[fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], " _
                                   & "[fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], " _
                                   & "[fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], " _
                                   & "[fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], " _
                                   & "[fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], " _
                                   & "[fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " _
                                   & "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], " _
                                   & "[fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " _
                                   & "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " _
                                   & "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], " _
                                   & "[fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], " _
                                   & "[fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], " _
                                   & "[fldLotLineNo], [fldEnableHideCredit]) " _
                                   & "VALUES (@fldLotID, @fldDate, @fldLotNumber, @fldDeliveryDate, @fldPen, " _
                                   & "@fldProducerID, @fldAgentID, @fldNLISMode, @fldSpecieCode, " _
                                   & "@fldGradeFedCode, @fldHeadCount, @fldHeadCondemned, @fldHeadDOA, " _
                                   & "@fldTailtag, @fldTrim, @fldNote, @fldDefaultPriceKG, @fldGSTExempt, " _
                                   & "@fldLevyPerHead, @fldWeighBillNo, @fldMSANo, @fldMSABreedPerc, " _
                                   & "@fldMSAHGPStatus, @fldMSARinseFlush, @fldMSAMilkFedVealer, " _
                                   & "@fldMSAHungMethod, @fldLotProcessed, @fldLevyPecentage, @fldMSRequired, " _
                                   & "@fldLevyPerKilo, @fldTest, @fldComment, @fldLevyPHD, @fldHideCompanyID, " _
                                   & "@fldMSASaleyard, @fldProcessorID, @fldPrivateKill, @fldFemalePricePenalty, " _
                                   & "@fldLotOrganicRegistrtionNo, @fldLotServiceKill, @fldLotOrderNo, " _
                                   & "@fldLotAdjustmentNote, @fldLotAdjustmentPrice, @fldLotAdjustmentGST, " _
                                   & "@fldPricingCode, @fldLotFileMSA, @fldLotFileNVD, @fldLotFileOrganic, " _
                                   & "@fldLotLevyBIO, @fldLotExport, @fldLotTimeOwned, @fldLotVendorBread, " _
                                   & "@fldLotBrand, @fldLotNLISUploaded, @fldMSAFeedType, @fldMSANoDaysOnFeed, " _
                                   & "@fldMSAVendorDecCount, @fldMSAVendorDecSerial, @fldMSANVDSNPrefix, " _
                                   & "@fldLotLineNo, @fldEnableHideCredit)"

            ' The command runs on the caller's connection, which must already be open. No
            ' Transaction is set on it, so it cannot run on a connection that has a local
            ' transaction pending from BeginTransaction. Leaving the Using disposes only the
            ' command, not the connection. The 30-second timeout set next applies to this single
            ' statement.
            Using oCmd As New SqlClient.SqlCommand(strSQL, scConnection)

                'Set standard command timeout
                oCmd.CommandTimeout = 30

                'Add SQL paramaters
                oCmd.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                ' A Date that still holds its default (zero) value lies below the range of the SQL
                ' datetime type, so dtfldDate must be a real date; otherwise execution fails and
                ' the error is wrapped in the Catch below.
                oCmd.Parameters.Add("@fldDate", SqlDbType.DateTime).Value = dtfldDate
                ' Non-nullable arguments such as this one are always written as given, so a lot
                ' number of 0 is stored as 0 and never as NULL.
                oCmd.Parameters.Add("@fldLotNumber", SqlDbType.Int).Value = intfldLotNumber
                ' From here on, nullable arguments follow one pattern: Nothing becomes
                ' DBNull.Value. SqlClient treats a parameter whose Value is left as Nothing as not
                ' supplied, and the statement then fails; DBNull.Value sends an explicit NULL
                ' instead.
                If dtfldDeliveryDate Is Nothing Then
                    ' A lot with no delivery date yet is stored with NULL in fldDeliveryDate.
                    oCmd.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    ' Value is an Object, so the nullable is boxed as its underlying Date, and the
                    ' same datetime range limit as fldDate applies.
                    oCmd.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = dtfldDeliveryDate
                End If
                ' This string, along with strfldGradeFedCode, strfldTailtag, strfldNote and
                ' strfldMSANo, is bound without a Nothing check, so callers pass a string for
                ' each; an empty string is stored as an empty value, not NULL. VarChar is a
                ' non-Unicode type, so the text is sent in the column's code page.
                oCmd.Parameters.Add("@fldPen", SqlDbType.VarChar).Value = strfldPen
                ' Producer and agent IDs are optional: Nothing leaves the column as NULL, whereas
                ' 0 would be stored as the number 0.
                If lngfldProducerID Is Nothing Then
                    oCmd.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
                End If
                If lngfldAgentID Is Nothing Then
                    oCmd.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
                End If
                ' Bit stores True as 1 and False as 0; this flag is not nullable, so it is always
                ' written.
                oCmd.Parameters.Add("@fldNLISMode", SqlDbType.Bit).Value = blnfldNLISMode
                ' SmallInt covers the same range as Int16, so any value the argument can hold fits
                ' the column type.
                oCmd.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                oCmd.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
                ' Head count is required and stored exactly as passed, while fldHeadCondemned and
                ' fldHeadDOA that follow may be NULL.
                oCmd.Parameters.Add("@fldHeadCount", SqlDbType.Int).Value = intfldHeadCount
                ' For example, intfldHeadCondemned = Nothing writes NULL, while
                ' intfldHeadCondemned = 0 writes 0, so the row keeps the difference between no
                ' value and zero.
                If intfldHeadCondemned Is Nothing Then
                    oCmd.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = intfldHeadCondemned
                End If
                If intfldHeadDOA Is Nothing Then
                    oCmd.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = intfldHeadDOA
                End If
                oCmd.Parameters.Add("@fldTailtag", SqlDbType.VarChar).Value = strfldTailtag
                ' shtfldTrim is a plain Int16 and is always written, so this method has no way to
                ' store NULL in fldTrim.
                oCmd.Parameters.Add("@fldTrim", SqlDbType.SmallInt).Value = shtfldTrim
                oCmd.Parameters.Add("@fldNote", SqlDbType.VarChar).Value = strfldNote
                ' Money keeps four decimal places, so 2.5D is stored as 2.5000. A Decimal outside
                ' the money range makes execution fail.
                oCmd.Parameters.Add("@fldDefaultPriceKG", SqlDbType.Money).Value = decfldDefaultPriceKG
                ' Nullable Booleans give the column three states: Nothing gives NULL, False gives
                ' 0 and True gives 1.
                If blnfldGSTExempt Is Nothing Then
                    oCmd.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = blnfldGSTExempt
                End If
                ' The levy columns (per head, percentage, per kilo, PHD and BIO) are all bound as
                ' Money, and each may be NULL independently of the others.
                If decfldLevyPerHead Is Nothing Then
                    oCmd.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = decfldLevyPerHead
                End If
                ' fldWeighBillNo is bound as a 32-bit Int; Nothing stores NULL.
                If intfldWeighBillNo Is Nothing Then
                    oCmd.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = intfldWeighBillNo
                End If
                oCmd.Parameters.Add("@fldMSANo", SqlDbType.VarChar).Value = strfldMSANo
                ' When the Int16? has a value it is boxed as a Short, which matches SmallInt.
                If shtfldMSABreedPerc Is Nothing Then
                    oCmd.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = shtfldMSABreedPerc
                End If
                If blnfldMSAHGPStatus Is Nothing Then
                    oCmd.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = blnfldMSAHGPStatus
                End If
                If blnfldMSARinseFlush Is Nothing Then
                    oCmd.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = blnfldMSARinseFlush
                End If
                If blnfldMSAMilkFedVealer Is Nothing Then
                    oCmd.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = blnfldMSAMilkFedVealer
                End If
                ' From here on, strings are also checked for Nothing: Nothing stores NULL while an
                ' empty string stores an empty value, and the two are kept apart.
                If strfldMSAHungMethod Is Nothing Then
                    oCmd.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = strfldMSAHungMethod
                End If
                ' fldLotProcessed is a plain Boolean and is always written as 0 or 1.
                oCmd.Parameters.Add("@fldLotProcessed", SqlDbType.Bit).Value = blnfldLotProcessed
                ' The value is bound as Money, so it keeps four decimal places; for example, 12.5D
                ' is stored as 12.5000.
                If decfldLevyPecentage Is Nothing Then
                    oCmd.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = decfldLevyPecentage
                End If
                If blnfldMSRequired Is Nothing Then
                    oCmd.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = blnfldMSRequired
                End If
                If decfldLevyPerKilo Is Nothing Then
                    oCmd.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = decfldLevyPerKilo
                End If
                If strfldTest Is Nothing Then
                    oCmd.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = strfldTest
                End If
                If strfldComment Is Nothing Then
                    oCmd.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = strfldComment
                End If
                If decfldLevyPHD Is Nothing Then
                    oCmd.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = decfldLevyPHD
                End If
                ' fldHideCompanyID, and fldProcessorID below, are optional BigInt columns written
                ' as NULL when the argument is Nothing.
                If lngfldHideCompanyID Is Nothing Then
                    oCmd.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = lngfldHideCompanyID
                End If
                If blnfldMSASaleyard Is Nothing Then
                    oCmd.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = blnfldMSASaleyard
                End If
                If lngfldProcessorID Is Nothing Then
                    oCmd.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
                End If
                If blnfldPrivateKill Is Nothing Then
                    oCmd.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = blnfldPrivateKill
                End If
                ' A Nothing penalty stores NULL, which differs from a penalty of 0.0000.
                If decfldFemalePricePenalty Is Nothing Then
                    oCmd.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = decfldFemalePricePenalty
                End If
                ' The parameter name must match the VALUES placeholder @fldLotOrganicRegistrtionNo
                ' character for character. SqlClient matches parameters by name, so any difference
                ' fails at execution with a missing-parameter error.
                If strfldLotOrganicRegistrtionNo Is Nothing Then
                    oCmd.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = strfldLotOrganicRegistrtionNo
                End If
                If blnfldLotServiceKill Is Nothing Then
                    oCmd.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = blnfldLotServiceKill
                End If
                If strfldLotOrderNo Is Nothing Then
                    oCmd.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = strfldLotOrderNo
                End If
                If strfldLotAdjustmentNote Is Nothing Then
                    oCmd.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = strfldLotAdjustmentNote
                End If
                ' The adjustment price and its GST flag are stored independently; nothing here
                ' ties a NULL price to a NULL flag.
                If decfldLotAdjustmentPrice Is Nothing Then
                    oCmd.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = decfldLotAdjustmentPrice
                End If
                If blnfldLotAdjustmentGST Is Nothing Then
                    oCmd.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = blnfldLotAdjustmentGST
                End If
                If strfldPricingCode Is Nothing Then
                    oCmd.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = strfldPricingCode
                End If
                ' The three file columns hold whatever string the caller passes; this method
                ' stores only the text and does not open or check any file.
                If strfldLotFileMSA Is Nothing Then
                    oCmd.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = strfldLotFileMSA
                End If
                If strfldLotFileNVD Is Nothing Then
                    oCmd.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = strfldLotFileNVD
                End If
                If strfldLotFileOrganic Is Nothing Then
                    oCmd.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = strfldLotFileOrganic
                End If
                ' Handled like the other levies: Money with four decimal places, or NULL when
                ' Nothing.
                If decfldLotLevyBIO Is Nothing Then
                    oCmd.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = decfldLotLevyBIO
                End If
                If blnfldLotExport Is Nothing Then
                    oCmd.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = blnfldLotExport
                End If
                ' fldLotTimeOwned is bound as text, not as a number or date, so no conversion or
                ' range check happens here.
                If strfldLotTimeOwned Is Nothing Then
                    oCmd.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = strfldLotTimeOwned
                End If
                If blnfldLotVendorBread Is Nothing Then
                    oCmd.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = blnfldLotVendorBread
                End If
                If strfldLotBrand Is Nothing Then
                    oCmd.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = strfldLotBrand
                End If
                ' Nothing stores NULL here, which a reader of the row can tell apart from False
                ' (0).
                If blnfldLotNLISUploaded Is Nothing Then
                    oCmd.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = blnfldLotNLISUploaded
                End If
                If strfldMSAFeedType Is Nothing Then
                    oCmd.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = strfldMSAFeedType
                End If
                ' fldMSANoDaysOnFeed and fldMSAVendorDecCount are optional Ints; a negative value
                ' is not rejected here and is stored as given.
                If intfldMSANoDaysOnFeed Is Nothing Then
                    oCmd.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = intfldMSANoDaysOnFeed
                End If
                If intfldMSAVendorDecCount Is Nothing Then
                    oCmd.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = intfldMSAVendorDecCount
                End If
                ' The serial is a Long? bound as BigInt, so values above the Int32 range still
                ' fit.
                If lngfldMSAVendorDecSerial Is Nothing Then
                    oCmd.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = lngfldMSAVendorDecSerial
                End If
                If strfldMSANVDSNPrefix Is Nothing Then
                    oCmd.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = strfldMSANVDSNPrefix
                End If
                ' Parameters are matched to placeholders by name, so adding them in a different
                ' order from the column list still works; only the names must agree.
                If intfldLotLineNo Is Nothing Then
                    oCmd.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = intfldLotLineNo
                End If
                ' This is the last parameter. ExecuteNonQuery runs next, inserts the single row,
                ' and its affected-row count is not used.
                If blnfldEnableHideCredit Is Nothing Then
                    oCmd.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = DBNull.Value
                Else
                    oCmd.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = blnfldEnableHideCredit
                End If
                'Execute non query
                oCmd.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' Throw with no argument rethrows the abort with its stack trace intact. This Catch
            ' must stay above the general one, because Catch clauses are tried in order and the
            ' Exception clause would otherwise wrap the abort.
            Throw
        Catch ex As Exception
            ' The message puts the method and table name in front of the original message. The
            ' original exception is kept as InnerException, so a SqlException from a duplicate
            ' fldLotID or a conversion error can still be inspected.
            Throw New ApplicationException("clsDbLot.Insert: Error inserting record to table ""Lot"": " _
                                           & ex.Message, ex)
        End Try

    End Sub

End Class
