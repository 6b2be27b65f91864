Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLot

#Region " Public Methods & Functions "

    ''' <summary>
    ''' Overwrites every listed column of the Lot row whose fldLotID matches; fldLotID itself is
    ''' never changed. The connection must already be open, and it is neither opened nor closed
    ''' here. If no row has that ID, the statement affects zero rows and no error is raised, because
    ''' the row count from ExecuteNonQuery is not checked.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldLotID As Long, ByVal dtfldDate As Date, ByVal intfldLotNumber As Integer, ByVal dtfldDeliveryDate As Nullable(Of Date), ByVal strfldPen As String, ByVal lngfldProducerID As Nullable(Of Long), ByVal lngfldAgentID As Nullable(Of Long), ByVal blnfldNLISMode As Boolean, ByVal shtfldSpecieCode As Short, ByVal strfldGradeFedCode As String, ByVal intfldHeadCount As Integer, ByVal intfldHeadCondemned As Nullable(Of Integer), ByVal intfldHeadDOA As Nullable(Of Integer), ByVal strfldTailtag As String, ByVal shtfldTrim As Short, ByVal strfldNote As String, ByVal decfldDefaultPriceKG As Decimal, ByVal blnfldGSTExempt As Nullable(Of Boolean), ByVal decfldLevyPerHead As Nullable(Of Decimal), ByVal intfldWeighBillNo As Nullable(Of Integer), ByVal strfldMSANo As String, ByVal shtfldMSABreedPerc As Nullable(Of Short), ByVal blnfldMSAHGPStatus As Nullable(Of Boolean), ByVal blnfldMSARinseFlush As Nullable(Of Boolean), ByVal blnfldMSAMilkFedVealer As Nullable(Of Boolean), ByVal strfldMSAHungMethod As String, ByVal blnfldLotProcessed As Boolean, ByVal decfldLevyPecentage As Nullable(Of Decimal), ByVal blnfldMSRequired As Nullable(Of Boolean), ByVal decfldLevyPerKilo As Nullable(Of Decimal), ByVal strfldTest As String, ByVal strfldComment As String, ByVal decfldLevyPHD As Nullable(Of Decimal), ByVal lngfldHideCompanyID As Nullable(Of Long), ByVal blnfldMSASaleyard As Nullable(Of Boolean), ByVal lngfldProcessorID As Nullable(Of Long), ByVal blnfldPrivateKill As Nullable(Of Boolean), ByVal decfldFemalePricePenalty As Nullable(Of Decimal), ByVal strfldLotOrganicRegistrtionNo As String, ByVal blnfldLotServiceKill As Nullable(Of Boolean), ByVal strfldLotOrderNo As String, ByVal strfldLotAdjustmentNote As String, ByVal decfldLotAdjustmentPrice As Nullable(Of Decimal), ByVal blnfldLotAdjustmentGST As Nullable(Of Boolean), ByVal strfldPricingCode As String, ByVal strfldLotFileMSA As String, ByVal strfldLotFileNVD As String, ByVal strfldLotFileOrganic As String, ByVal decfldLotLevyBIO As Nullable(Of Decimal), ByVal blnfldLotExport As Nullable(Of Boolean), ByVal strfldLotTimeOwned As String, ByVal blnfldLotVendorBread As Nullable(Of Boolean), ByVal strfldLotBrand As String, ByVal blnfldLotNLISUploaded As Nullable(Of Boolean), ByVal strfldMSAFeedType As String, ByVal intfldMSANoDaysOnFeed As Nullable(Of Integer), ByVal intfldMSAVendorDecCount As Nullable(Of Integer), ByVal lngfldMSAVendorDecSerial As Nullable(Of Long), ByVal strfldMSANVDSNPrefix As String, ByVal intfldLotLineNo As Nullable(Of Integer), ByVal blnfldEnableHideCredit As Nullable(Of Boolean))

        ' The SQL text is fixed, and every value travels as a typed parameter. The command is
        ' given no transaction, so if the caller has begun a SqlTransaction on this connection,
        ' SqlClient refuses to run it.
        Try
            ' build the sql statement
            Dim strSql As String = "UPDATE [Lot] SET " & _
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
             "WHERE " & _
             "[fldLotID] = @fldLotID"

            ' create the command object and parameters
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Thirty seconds is also SqlClient's default. A timeout surfaces as a
                ' SqlException, which the handler below wraps.
                scCommand.CommandTimeout = 30

                ' Parameters bind by name, so the order of the Add calls need not follow the SQL
                ' text. Every @name in the statement still needs exactly one Add, or the server
                ' rejects the command. The ID only selects the row.
                scCommand.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                ' SQL datetime starts at 1 January 1753, so an unset Date (1 January 0001) cannot
                ' be sent and the command fails. Times are also rounded to steps of about 3 ms.
                scCommand.Parameters.Add("@fldDate", SqlDbType.DateTime).Value = dtfldDate
                ' The lot number is a plain Integer, so it can never be empty. The column is
                ' overwritten on every call, and a zero from an unset caller variable is written
                ' as 0. Int on the server covers the full Integer range, so no lot number
                ' overflows on the way.
                scCommand.Parameters.Add("@fldLotNumber", SqlDbType.Int).Value = intfldLotNumber
                ' An empty Nullable gets NULL assigned explicitly. Boxing an empty Nullable gives
                ' Nothing, and SqlClient treats a parameter whose Value is Nothing as not
                ' supplied, so the server would reject the whole statement. The same If/Else
                ' pattern is used for every optional value below.
                If dtfldDeliveryDate.HasValue = False Then
                    ' The statement sets every column, so an empty delivery date clears any date
                    ' already stored. A caller that changes only one field must first load the row
                    ' and pass back all its current values, or the other columns are lost.
                    scCommand.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    ' A filled Nullable boxes to its plain Date, so the parameter receives an
                    ' ordinary date. The 1753 floor applies here too, so a delivery date earlier
                    ' than that makes the whole update fail.
                    scCommand.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = dtfldDeliveryDate
                End If
                ' strfldPen has no Nothing check, and neither do the grade code, tailtag, note and
                ' MSA number below. Callers must pass a string, using String.Empty for none.
                ' Nothing here leaves the parameter unsupplied and the update fails.
                scCommand.Parameters.Add("@fldPen", SqlDbType.VarChar).Value = strfldPen
                ' Only an empty Nullable becomes NULL here. A producer ID of 0 is sent as the
                ' number 0, and nothing in this method checks the ID against any other table.
                If lngfldProducerID.HasValue = False Then
                    scCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    ' BigInt and Long share the same 64-bit range, so any producer ID the caller
                    ' holds reaches the server unchanged.
                    scCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
                End If
                ' The agent follows the same rule as the producer. Empty clears the stored agent,
                ' and any number, including 0 or a negative value, is written as given.
                If lngfldAgentID.HasValue = False Then
                    scCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
                End If
                ' NLIS mode is a plain Boolean, so it is never NULL. True is stored as bit 1 and
                ' False as bit 0 on every call.
                scCommand.Parameters.Add("@fldNLISMode", SqlDbType.Bit).Value = blnfldNLISMode
                ' SmallInt holds exactly the range of Short (-32,768 to 32,767), so a Short value
                ' cannot overflow on the way to the server.
                scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                ' No size is given, so SqlClient sizes each VarChar parameter from its value. A
                ' string longer than its column makes the server fail the whole update.
                scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
                ' The head count is required and written on every call. Nothing here keeps it
                ' positive or compares it with the condemned and DOA counts that follow, so 10
                ' head with 12 condemned is accepted by this method.
                scCommand.Parameters.Add("@fldHeadCount", SqlDbType.Int).Value = intfldHeadCount
                ' The condemned and DOA counts are optional. Empty stores NULL, which reads back
                ' differently from a count of 0.
                If intfldHeadCondemned.HasValue = False Then
                    scCommand.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = intfldHeadCondemned
                End If
                If intfldHeadDOA.HasValue = False Then
                    scCommand.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = intfldHeadDOA
                End If
                ' VarChar sends non-Unicode text, so characters outside the database code page may
                ' be replaced when the tailtag is stored.
                scCommand.Parameters.Add("@fldTailtag", SqlDbType.VarChar).Value = strfldTailtag
                ' Trim is a required Short, so 0 is stored as 0 and never as NULL. Every value
                ' from -32,768 to 32,767 is accepted with no range check here.
                scCommand.Parameters.Add("@fldTrim", SqlDbType.SmallInt).Value = shtfldTrim
                ' The note is written as given, so an empty string replaces any existing note with
                ' an empty string.
                scCommand.Parameters.Add("@fldNote", SqlDbType.VarChar).Value = strfldNote
                ' Money keeps four decimal places, so a price of 2.34567 is stored as 2.3457.
                ' Values beyond about ±922 trillion overflow and the update fails.
                scCommand.Parameters.Add("@fldDefaultPriceKG", SqlDbType.Money).Value = decfldDefaultPriceKG
                ' GST exempt has three states: True stores 1, False stores 0, and empty stores
                ' NULL. When the row is read back, NULL is not the same as False.
                If blnfldGSTExempt.HasValue = False Then
                    scCommand.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = blnfldGSTExempt
                End If
                ' An empty levy per head stores NULL, while 0 stores 0.0000. The two values read
                ' back differently.
                If decfldLevyPerHead.HasValue = False Then
                    scCommand.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = decfldLevyPerHead
                End If
                ' The weigh bill number is an optional Int. A value of 0 is stored as 0, and only
                ' an empty Nullable clears the column.
                If intfldWeighBillNo.HasValue = False Then
                    scCommand.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = intfldWeighBillNo
                End If
                scCommand.Parameters.Add("@fldMSANo", SqlDbType.VarChar).Value = strfldMSANo
                ' The breed percentage goes as SmallInt with no bounds check here, so 150 or -5
                ' would be stored exactly as given.
                If shtfldMSABreedPerc.HasValue = False Then
                    scCommand.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = shtfldMSABreedPerc
                End If
                ' The HGP, rinse-flush and milk-fed flags that follow each keep three states
                ' (True, False or NULL), unlike the required Boolean flags in this method.
                If blnfldMSAHGPStatus.HasValue = False Then
                    scCommand.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = blnfldMSAHGPStatus
                End If
                If blnfldMSARinseFlush.HasValue = False Then
                    scCommand.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = blnfldMSARinseFlush
                End If
                If blnfldMSAMilkFedVealer.HasValue = False Then
                    scCommand.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = blnfldMSAMilkFedVealer
                End If
                ' In this pattern only Nothing becomes NULL. An empty string is stored as an empty
                ' string, not as NULL.
                If strfldMSAHungMethod Is Nothing Then
                    ' Unlike the pen, grade code and note above, this string may be Nothing
                    ' without failing the update, because this branch sends DBNull instead.
                    scCommand.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = strfldMSAHungMethod
                End If
                ' Processed is a required Boolean and is overwritten on every call. A caller that
                ' passes False for a lot already marked processed resets its flag to 0.
                scCommand.Parameters.Add("@fldLotProcessed", SqlDbType.Bit).Value = blnfldLotProcessed
                ' This percentage is sent as Money like the levies, so it keeps four decimals:
                ' 12.5 is stored as 12.5000.
                If decfldLevyPecentage.HasValue = False Then
                    ' The parameter name keeps the column's spelling, Pecentage. Parameters bind
                    ' by name, so renaming it here without changing the SQL text, or the reverse,
                    ' leaves @fldLevyPecentage unsupplied and the update fails.
                    scCommand.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = decfldLevyPecentage
                End If
                ' MS required is optional and has three states, like the MSA flags above.
                If blnfldMSRequired.HasValue = False Then
                    scCommand.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = blnfldMSRequired
                End If
                ' The levy per kilo follows the levy per head: it is sent as Money with four
                ' decimals, NULL when empty and 0.0000 when zero.
                If decfldLevyPerKilo.HasValue = False Then
                    scCommand.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = decfldLevyPerKilo
                End If
                ' Test and comment are among the strings that accept Nothing. The group of strings
                ' near the top of this method does not.
                If strfldTest Is Nothing Then
                    scCommand.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = strfldTest
                End If
                If strfldComment Is Nothing Then
                    scCommand.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = strfldComment
                End If
                ' The PHD levy uses Money like the other levies, so the same four-decimal rounding
                ' and the same NULL-for-empty rule apply.
                If decfldLevyPHD.HasValue = False Then
                    scCommand.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = decfldLevyPHD
                End If
                ' The hide company ID is an optional BigInt. An empty value clears the stored ID,
                ' and 0 is sent as the number 0.
                If lngfldHideCompanyID.HasValue = False Then
                    scCommand.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = lngfldHideCompanyID
                End If
                If blnfldMSASaleyard.HasValue = False Then
                    scCommand.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = blnfldMSASaleyard
                End If
                ' The processor ID is handled like the producer and hide company IDs: empty clears
                ' it, and any Long, including 0, is written as given.
                If lngfldProcessorID.HasValue = False Then
                    scCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
                End If
                If blnfldPrivateKill.HasValue = False Then
                    scCommand.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = blnfldPrivateKill
                End If
                ' The female price penalty is sent unchecked, so a negative value is stored as
                ' negative. Money rounds it to four decimals, as it does the price per kilogram.
                If decfldFemalePricePenalty.HasValue = False Then
                    scCommand.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = decfldFemalePricePenalty
                End If
                ' As with Pecentage, this @name must match the SQL text character for character,
                ' including the Registrtion spelling, or the parameter goes unsupplied and the
                ' server rejects the statement.
                If strfldLotOrganicRegistrtionNo Is Nothing Then
                    scCommand.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = strfldLotOrganicRegistrtionNo
                End If
                ' Service kill, like private kill above, is a three-state flag, so empty stores
                ' NULL rather than False.
                If blnfldLotServiceKill.HasValue = False Then
                    scCommand.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = blnfldLotServiceKill
                End If
                ' The order number and the adjustment note accept Nothing and store NULL for it.
                If strfldLotOrderNo Is Nothing Then
                    scCommand.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = strfldLotOrderNo
                End If
                If strfldLotAdjustmentNote Is Nothing Then
                    scCommand.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = strfldLotAdjustmentNote
                End If
                ' The adjustment price and its GST flag are set independently. Nothing here
                ' requires one when the other is given, so a price with an empty GST flag stores
                ' the price alongside a NULL flag.
                If decfldLotAdjustmentPrice.HasValue = False Then
                    scCommand.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = decfldLotAdjustmentPrice
                End If
                If blnfldLotAdjustmentGST.HasValue = False Then
                    scCommand.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = blnfldLotAdjustmentGST
                End If
                ' A Nothing pricing code stores NULL. Any other value is written without being
                ' checked against a list of codes.
                If strfldPricingCode Is Nothing Then
                    scCommand.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = strfldPricingCode
                End If
                ' The three file strings for MSA, NVD and organic are stored as text only. Nothing
                ' here opens or checks a file, so any string is written as given.
                If strfldLotFileMSA Is Nothing Then
                    scCommand.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = strfldLotFileMSA
                End If
                If strfldLotFileNVD Is Nothing Then
                    scCommand.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = strfldLotFileNVD
                End If
                If strfldLotFileOrganic Is Nothing Then
                    scCommand.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = strfldLotFileOrganic
                End If
                ' The BIO levy is Money like the other levies, so 1.23456, for example, is stored
                ' as 1.2346.
                If decfldLotLevyBIO.HasValue = False Then
                    scCommand.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = decfldLotLevyBIO
                End If
                ' Export has three states, and an empty value stores NULL rather than False.
                If blnfldLotExport.HasValue = False Then
                    scCommand.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = blnfldLotExport
                End If
                ' Time owned is passed as a string rather than a number or date, so no parsing or
                ' range check happens before it is stored.
                If strfldLotTimeOwned Is Nothing Then
                    scCommand.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = strfldLotTimeOwned
                End If
                ' VendorBread is spelled the same way in the signature, the parameter name and the
                ' SQL text. The @name here must stay matched to the SET list.
                If blnfldLotVendorBread.HasValue = False Then
                    scCommand.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = blnfldLotVendorBread
                End If
                If strfldLotBrand Is Nothing Then
                    scCommand.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = strfldLotBrand
                End If
                ' NLIS uploaded is optional, unlike the required NLIS mode flag above, so an empty
                ' value clears it to NULL.
                If blnfldLotNLISUploaded.HasValue = False Then
                    scCommand.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = blnfldLotNLISUploaded
                End If
                If strfldMSAFeedType Is Nothing Then
                    scCommand.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = strfldMSAFeedType
                End If
                ' Days on feed and the vendor declaration count are optional Ints with no range
                ' check, so -1 would be stored as -1.
                If intfldMSANoDaysOnFeed.HasValue = False Then
                    scCommand.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = intfldMSANoDaysOnFeed
                End If
                If intfldMSAVendorDecCount.HasValue = False Then
                    scCommand.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = intfldMSAVendorDecCount
                End If
                ' The declaration serial goes as BigInt, so serials above 2,147,483,647 (the Int
                ' limit) still fit.
                If lngfldMSAVendorDecSerial.HasValue = False Then
                    scCommand.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = lngfldMSAVendorDecSerial
                End If
                ' The serial prefix accepts Nothing and stores NULL for it. Any other string is
                ' written as given, with the parameter sized from its value.
                If strfldMSANVDSNPrefix Is Nothing Then
                    scCommand.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = strfldMSANVDSNPrefix
                End If
                ' The line number is an optional Int. Empty clears it, and 0 is stored as 0.
                If intfldLotLineNo.HasValue = False Then
                    scCommand.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = intfldLotLineNo
                End If
                ' This is the last column in the SET list, the one with no trailing comma before
                ' WHERE. Adding a column means changing three places together: a new argument in
                ' the signature, a SET entry plus a comma on the entry before it, and one Add here
                ' with the same @name.
                If blnfldEnableHideCredit.HasValue = False Then
                    scCommand.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = DBNull.Value
                Else
                    ' Exactly one branch of each If/Else runs, so every @name is added once. The
                    ' single UPDATE then succeeds or fails as a whole, so a rejected value leaves
                    ' none of the row's columns half-written.
                    scCommand.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = blnfldEnableHideCredit
                End If

                ' update the database
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that an aborted thread is not reported
            ' as an update error. This Catch must stay above the general one, because VB checks
            ' Catch clauses in order.
            Throw

        Catch ex As Exception
            ' The message names the method and the Lot table. The original exception, for example
            ' a SqlException with its error number, stays reachable through InnerException.
            Throw New System.ApplicationException("clsDbLot.Update: " & _
             "Error updating record in table ""Lot"": " & ex.Message, ex)
        End Try
    End Sub

#End Region


End Class
