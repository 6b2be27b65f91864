Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbLot

#Region "Methods"

    ''' <summary>
    ''' Inserts a record into the Lot table.
    ''' </summary>
    ''' <param name="lngfldLotID">Record parameter.</param>
    ''' <param name="dtfldDate">Record parameter.</param>
    ''' <param name="intfldLotNumber">Record parameter.</param>
    ''' <param name="dtfldDeliveryDate">Record parameter.</param>
    ''' <param name="strfldPen">Record parameter.</param>
    ''' <param name="lngfldProducerID">Record parameter.</param>
    ''' <param name="lngfldAgentID">Record parameter.</param>
    ''' <param name="blnfldNLISMode">Record parameter.</param>
    ''' <param name="shtfldSpecieCode">Record parameter.</param>
    ''' <param name="strfldGradeFedCode">Record parameter.</param>
    ''' <param name="intfldHeadCount">Record parameter.</param>
    ''' <param name="intfldHeadCondemned">Record parameter.</param>
    ''' <param name="intfldHeadDOA">Record parameter.</param>
    ''' <param name="strfldTailtag">Record parameter.</param>
    ''' <param name="shtfldTrim">Record parameter.</param>
    ''' <param name="strfldNote">Record parameter.</param>
    ''' <param name="decfldDefaultPriceKG">Record parameter.</param>
    ''' <param name="blnfldGSTExempt">Record parameter.</param>
    ''' <param name="decfldLevyPerHead">Record parameter.</param>
    ''' <param name="intfldWeighBillNo">Record parameter.</param>
    Friend Shared Sub Insert(ByVal lngfldLotID As Int64, ByVal dtfldDate As DateTime, ByVal intfldLotNumber As Int32, ByVal dtfldDeliveryDate As Nullable(Of DateTime), ByVal strfldPen As String, ByVal lngfldProducerID As Nullable(Of Int64), ByVal lngfldAgentID As Nullable(Of Int64), ByVal blnfldNLISMode As Boolean, ByVal shtfldSpecieCode As Int16, ByVal strfldGradeFedCode As String, ByVal intfldHeadCount As Int32, ByVal intfldHeadCondemned As Nullable(Of Int32), ByVal intfldHeadDOA As Nullable(Of Int32), ByVal strfldTailtag As String, ByVal shtfldTrim As Int16, ByVal strfldNote As String, ByVal decfldDefaultPriceKG As Decimal, ByVal blnfldGSTExempt As Nullable(Of Boolean), ByVal decfldLevyPerHead As Nullable(Of Decimal), ByVal intfldWeighBillNo As Nullable(Of Int32), ByVal strfldMSANo As String, ByVal shtfldMSABreedPerc As Nullable(Of Int16), ByVal blnfldMSAHGPStatus As Nullable(Of Boolean), ByVal blnfldMSARinseFlush As Nullable(Of Boolean), ByVal blnfldMSAMilkFedVealer As Nullable(Of Boolean), ByVal strfldMSAHungMethod As String, ByVal blnfldLotProcessed As Boolean, ByVal decfldLevyPecentage As Nullable(Of Decimal), ByVal blnfldMSRequired As Nullable(Of Boolean), ByVal decfldLevyPerKilo As Nullable(Of Decimal), ByVal strfldTest As String, ByVal strfldComment As String, ByVal decfldLevyPHD As Nullable(Of Decimal), ByVal lngfldHideCompanyID As Nullable(Of Int64), ByVal blnfldMSASaleyard As Nullable(Of Boolean), ByVal lngfldProcessorID As Nullable(Of Int64), ByVal blnfldPrivateKill As Nullable(Of Boolean), ByVal decfldFemalePricePenalty As Nullable(Of Decimal), ByVal strfldLotOrganicRegistrtionNo As String, ByVal blnfldLotServiceKill As Nullable(Of Boolean), ByVal strfldLotOrderNo As String, ByVal strfldLotAdjustmentNote As String, ByVal decfldLotAdjustmentPrice As Nullable(Of Decimal), ByVal blnfldLotAdjustmentGST As Nullable(Of Boolean), ByVal strfldPricingCode As String, ByVal strfldLotFileMSA As String, ByVal strfldLotFileNVD As String, ByVal strfldLotFileOrganic As String, ByVal decfldLotLevyBIO As Nullable(Of Decimal), ByVal blnfldLotExport As Nullable(Of Boolean), ByVal strfldLotTimeOwned As String, ByVal blnfldLotVendorBread As Nullable(Of Boolean), ByVal strfldLotBrand As String, ByVal blnfldLotNLISUploaded As Nullable(Of Boolean), ByVal strfldMSAFeedType As String, ByVal intfldMSANoDaysOnFeed As Nullable(Of Int32), ByVal intfldMSAVendorDecCount As Nullable(Of Int32), ByVal lngfldMSAVendorDecSerial As Nullable(Of Int64), ByVal strfldMSANVDSNPrefix As String, ByVal intfldLotLineNo As Nullable(Of Int32), ByVal blnfldEnableHideCredit As Nullable(Of Boolean))

        ' Every failure below, including opening the connection, reaches the caller as an
        ' ApplicationException that wraps the original. A thread abort is the one exception that
        ' passes through unchanged.
        Try
            ' The column list and the VALUES list must keep the same count and order, 61 entries
            ' each, matching the 61 arguments of Insert. Each @name must also match a parameter
            ' added below, because SqlClient binds parameters by name, not by position.
            Const strSQL As String = _
                "SET IDENTITY_INSERT [Lot] ON; INSERT INTO [Lot] " & _
                    "([fldLotID], " & _
                    "[fldDate], " & _
                    "[fldLotNumber], " & _
                    "[fldDeliveryDate], " & _
                    "[fldPen], " & _
                    "[fldProducerID], " & _
                    "[fldAgentID], " & _
                    "[fldNLISMode], " & _
                    "[fldSpecieCode], " & _
                    "[fldGradeFedCode], " & _
                    "[fldHeadCount], " & _
                    "[fldHeadCondemned], " & _
                    "[fldHeadDOA], " & _
                    "[fldTailtag], " & _
                    "[fldTrim], " & _
                    "[fldNote], " & _
                    "[fldDefaultPriceKG], " & _
                    "[fldGSTExempt], " & _
                    "[fldLevyPerHead], " & _
                    "[fldWeighBillNo], " & _
                    "[fldMSANo], " & _
                    "[fldMSABreedPerc], " & _
                    "[fldMSAHGPStatus], " & _
                    "[fldMSARinseFlush], " & _
                    "[fldMSAMilkFedVealer], " & _
                    "[fldMSAHungMethod], " & _
                    "[fldLotProcessed], " & _
                    "[fldLevyPecentage], " & _
                    "[fldMSRequired], " & _
                    "[fldLevyPerKilo], " & _
                    "[fldTest], " & _
                    "[fldComment], " & _
                    "[fldLevyPHD], " & _
                    "[fldHideCompanyID], " & _
                    "[fldMSASaleyard], " & _
                    "[fldProcessorID], " & _
                    "[fldPrivateKill], " & _
                    "[fldFemalePricePenalty], " & _
                    "[fldLotOrganicRegistrtionNo], " & _
                    "[fldLotServiceKill], " & _
                    "[fldLotOrderNo], " & _
                    "[fldLotAdjustmentNote], " & _
                    "[fldLotAdjustmentPrice], " & _
                    "[fldLotAdjustmentGST], " & _
                    "[fldPricingCode], " & _
                    "[fldLotFileMSA], " & _
                    "[fldLotFileNVD], " & _
                    "[fldLotFileOrganic], " & _
                    "[fldLotLevyBIO], " & _
                    "[fldLotExport], " & _
                    "[fldLotTimeOwned], " & _
                    "[fldLotVendorBread], " & _
                    "[fldLotBrand], " & _
                    "[fldLotNLISUploaded], " & _
                    "[fldMSAFeedType], " & _
                    "[fldMSANoDaysOnFeed], " & _
                    "[fldMSAVendorDecCount], " & _
                    "[fldMSAVendorDecSerial], " & _
                    "[fldMSANVDSNPrefix], " & _
                    "[fldLotLineNo], " & _
                    "[fldEnableHideCredit]) " & _
                "VALUES " & _
                    "(@fldLotID, " & _
                    "@fldDate, " & _
                    "@fldLotNumber, " & _
                    "@fldDeliveryDate, " & _
                    "@fldPen, " & _
                    "@fldProducerID, " & _
                    "@fldAgentID, " & _
                    "@fldNLISMode, " & _
                    "@fldSpecieCode, " & _
                    "@fldGradeFedCode, " & _
                    "@fldHeadCount, " & _
                    "@fldHeadCondemned, " & _
                    "@fldHeadDOA, " & _
                    "@fldTailtag, " & _
                    "@fldTrim, " & _
                    "@fldNote, " & _
                    "@fldDefaultPriceKG, " & _
                    "@fldGSTExempt, " & _
                    "@fldLevyPerHead, " & _
                    "@fldWeighBillNo, " & _
                    "@fldMSANo, " & _
                    "@fldMSABreedPerc, " & _
                    "@fldMSAHGPStatus, " & _
                    "@fldMSARinseFlush, " & _
                    "@fldMSAMilkFedVealer, " & _
                    "@fldMSAHungMethod, " & _
                    "@fldLotProcessed, " & _
                    "@fldLevyPecentage, " & _
                    "@fldMSRequired, " & _
                    "@fldLevyPerKilo, " & _
                    "@fldTest, " & _
                    "@fldComment, " & _
                    "@fldLevyPHD, " & _
                    "@fldHideCompanyID, " & _
                    "@fldMSASaleyard, " & _
                    "@fldProcessorID, " & _
                    "@fldPrivateKill, " & _
                    "@fldFemalePricePenalty, " & _
                    "@fldLotOrganicRegistrtionNo, " & _
                    "@fldLotServiceKill, " & _
                    "@fldLotOrderNo, " & _
                    "@fldLotAdjustmentNote, " & _
                    "@fldLotAdjustmentPrice, " & _
                    "@fldLotAdjustmentGST, " & _
                    "@fldPricingCode, " & _
                    "@fldLotFileMSA, " & _
                    "@fldLotFileNVD, " & _
                    "@fldLotFileOrganic, " & _
                    "@fldLotLevyBIO, " & _
                    "@fldLotExport, " & _
                    "@fldLotTimeOwned, " & _
                    "@fldLotVendorBread, " & _
                    "@fldLotBrand, " & _
                    "@fldLotNLISUploaded, " & _
                    "@fldMSAFeedType, " & _
                    "@fldMSANoDaysOnFeed, " & _
                    "@fldMSAVendorDecCount, " & _
                    "@fldMSAVendorDecSerial, " & _
                    "@fldMSANVDSNPrefix, " & _
                    "@fldLotLineNo, " & _
                    "@fldEnableHideCredit); SET IDENTITY_INSERT [Lot] OFF"

            ' Each call opens its own connection and runs one INSERT with no explicit transaction.
            ' The row is therefore committed as soon as the statement succeeds, and nothing here
            ' can roll it back.
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Open runs before the command and its parameters exist, so an unreachable server
                ' or a malformed connection string fails here, and the general Catch wraps that
                ' error like any SQL error. Connection.PcsConnectionString is read on every call,
                ' so a changed value is used by the next insert.
                sqlConnection.Open()

                ' The nested Using disposes the command before the connection.
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    ' 30 seconds is also the SqlCommand default. A slower insert raises a timeout
                    ' SqlException, which the general Catch below wraps.
                    sqlCommand.CommandTimeout = 30
                    ' The lot ID comes from the caller. This statement neither generates nor
                    ' returns a key.
                    Dim sqlParameterfldLotID As SqlParameter = sqlCommand.Parameters.Add("@fldLotID", SqlDbType.BigInt)
                    ' Int64 and BigInt share the same range, so every lngfldLotID can be sent
                    ' without overflow. The SQL text turns IDENTITY_INSERT on for Lot before the
                    ' INSERT, which is what allows an explicit value in fldLotID. Without it, SQL
                    ' Server refuses an explicit value for an identity column. With it, the SET
                    ' itself fails if Lot has no identity column. This method does not check
                    ' whether the ID is already taken.
                    sqlParameterfldLotID.Value = lngfldLotID
                    ' SqlDbType.DateTime only accepts dates from 1753-01-01 to 9999-12-31, so
                    ' DateTime.MinValue or any earlier date fails when the command runs. Times are
                    ' rounded to steps of about 3 ms, so 10:15:00.001 is stored as 10:15:00.000.
                    Dim sqlParameterfldDate As SqlParameter = sqlCommand.Parameters.Add("@fldDate", SqlDbType.DateTime)
                    ' The DateTime is sent as it stands: its Kind is ignored and no time-zone
                    ' conversion takes place, so 08:00 UTC and 08:00 local time are stored as the
                    ' same value.
                    sqlParameterfldDate.Value = dtfldDate
                    Dim sqlParameterfldLotNumber As SqlParameter = sqlCommand.Parameters.Add("@fldLotNumber", SqlDbType.Int)
                    ' Every Int32 fits the Int column. The lot number is sent as given, for
                    ' example 0 or -3, and nothing here compares it with lots already in the
                    ' table.
                    sqlParameterfldLotNumber.Value = intfldLotNumber
                    ' The same 1753 to 9999 range applies to the delivery date when it has a
                    ' value.
                    Dim sqlParameterfldDeliveryDate As SqlParameter = sqlCommand.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime)
                    ' A Nullable with no value boxes to Nothing, and SqlClient treats a parameter
                    ' whose Value is Nothing as not supplied, so the INSERT would fail.
                    ' DBNull.Value is what writes SQL NULL. Every optional argument below follows
                    ' this pattern.
                    If (dtfldDeliveryDate.HasValue = False) Then
                        ' This branch only succeeds if fldDeliveryDate accepts NULL. A NOT NULL
                        ' column makes SQL Server reject the INSERT, so no row is written and the
                        ' error reaches the general Catch.
                        sqlParameterfldDeliveryDate.Value = DBNull.Value
                    Else
                        ' With a value, the Nullable is boxed as its underlying DateTime.
                        sqlParameterfldDeliveryDate.Value = dtfldDeliveryDate
                    End If
                    ' There is no Nothing check here, unlike the later strings. fldPen,
                    ' fldGradeFedCode, fldTailtag, fldNote and fldMSANo must be passed as strings,
                    ' because Nothing leaves the parameter unsupplied. An empty string is written
                    ' as an empty value, not NULL. A VarChar parameter without a size takes its
                    ' length from the value.
                    Dim sqlParameterfldPen As SqlParameter = sqlCommand.Parameters.Add("@fldPen", SqlDbType.VarChar)
                    ' VarChar is a non-Unicode type, so the text is converted to the column's code
                    ' page, and characters that page lacks may not survive. Because the parameter
                    ' size follows the string, a value longer than the column's width is not cut
                    ' short here; SQL Server rejects the INSERT instead.
                    sqlParameterfldPen.Value = strfldPen
                    Dim sqlParameterfldProducerID As SqlParameter = sqlCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt)
                    ' A producer or agent ID with no value is stored as NULL. An ID of 0 is stored
                    ' as 0, not as NULL.
                    If (lngfldProducerID.HasValue = False) Then
                        sqlParameterfldProducerID.Value = DBNull.Value
                    Else
                        ' The boxed Int64 is sent unchanged. A producer ID of 42 goes out as 42
                        ' whether or not any producer row holds that key, because this method
                        ' reads no other table.
                        sqlParameterfldProducerID.Value = lngfldProducerID
                    End If
                    Dim sqlParameterfldAgentID As SqlParameter = sqlCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt)
                    If (lngfldAgentID.HasValue = False) Then
                        sqlParameterfldAgentID.Value = DBNull.Value
                    Else
                        ' The agent ID is handled separately from the producer ID, so a lot may
                        ' carry an agent with no producer, a producer with no agent, both or
                        ' neither.
                        sqlParameterfldAgentID.Value = lngfldAgentID
                    End If
                    ' NLISMode and LotProcessed are plain Booleans, so they are always written as
                    ' 0 or 1 and never NULL.
                    Dim sqlParameterfldNLISMode As SqlParameter = sqlCommand.Parameters.Add("@fldNLISMode", SqlDbType.Bit)
                    ' The Bit parameter receives the Boolean directly, so True arrives as 1.
                    ' NLISMode is separate from fldLotNLISUploaded, which is optional and set near
                    ' the end.
                    sqlParameterfldNLISMode.Value = blnfldNLISMode
                    Dim sqlParameterfldSpecieCode As SqlParameter = sqlCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt)
                    ' Int16 and SmallInt share the range -32768 to 32767, so every specie code
                    ' fits, and no list of allowed codes is consulted before sending.
                    sqlParameterfldSpecieCode.Value = shtfldSpecieCode
                    Dim sqlParameterfldGradeFedCode As SqlParameter = sqlCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar)
                    ' The grade-fed code is sent without trimming or case change, so " A" and "a"
                    ' reach the table as values different from "A".
                    sqlParameterfldGradeFedCode.Value = strfldGradeFedCode
                    ' HeadCount is always written, while HeadCondemned and HeadDOA may be NULL.
                    ' Nothing here checks that condemned plus DOA stays within the head count: a
                    ' count of 10 with 12 condemned is stored as given.
                    Dim sqlParameterfldHeadCount As SqlParameter = sqlCommand.Parameters.Add("@fldHeadCount", SqlDbType.Int)
                    ' HeadCount is not range-checked here either, so -5 is sent as -5.
                    sqlParameterfldHeadCount.Value = intfldHeadCount
                    Dim sqlParameterfldHeadCondemned As SqlParameter = sqlCommand.Parameters.Add("@fldHeadCondemned", SqlDbType.Int)
                    If (intfldHeadCondemned.HasValue = False) Then
                        ' Storing NULL rather than 0 keeps "not recorded" apart from "none
                        ' condemned". SQL aggregates such as SUM skip NULL rows, so a total over
                        ' this column covers only lots that supplied a figure.
                        sqlParameterfldHeadCondemned.Value = DBNull.Value
                    Else
                        ' The condemned and DOA counts are set separately, so one can be NULL
                        ' while the other holds 0.
                        sqlParameterfldHeadCondemned.Value = intfldHeadCondemned
                    End If
                    Dim sqlParameterfldHeadDOA As SqlParameter = sqlCommand.Parameters.Add("@fldHeadDOA", SqlDbType.Int)
                    If (intfldHeadDOA.HasValue = False) Then
                        ' Passing Nothing from VB for a Nullable(Of Int32) argument gives HasValue
                        ' False and lands here, so callers need no sentinel number to mean
                        ' unknown.
                        sqlParameterfldHeadDOA.Value = DBNull.Value
                    Else
                        sqlParameterfldHeadDOA.Value = intfldHeadDOA
                    End If
                    Dim sqlParameterfldTailtag As SqlParameter = sqlCommand.Parameters.Add("@fldTailtag", SqlDbType.VarChar)
                    ' Like fldPen, the tail tag is written without a Nothing check. Because it
                    ' stays a string, a tag such as 00123 keeps its leading zeros.
                    sqlParameterfldTailtag.Value = strfldTailtag
                    Dim sqlParameterfldTrim As SqlParameter = sqlCommand.Parameters.Add("@fldTrim", SqlDbType.SmallInt)
                    ' Trim is a plain Int16, so it is always written. A caller with no trim figure
                    ' must still pick a number such as 0, because this method cannot produce NULL
                    ' for it.
                    sqlParameterfldTrim.Value = shtfldTrim
                    Dim sqlParameterfldNote As SqlParameter = sqlCommand.Parameters.Add("@fldNote", SqlDbType.VarChar)
                    ' No length limit is applied before sending, so a 5,000-character note goes
                    ' out whole.
                    sqlParameterfldNote.Value = strfldNote
                    ' Money keeps four decimal places and ranges roughly ±922 trillion. A Decimal
                    ' outside that range fails on execution.
                    Dim sqlParameterfldDefaultPriceKG As SqlParameter = sqlCommand.Parameters.Add("@fldDefaultPriceKG", SqlDbType.Money)
                    ' The default price is not optional, so every lot row gets one: 3.25 is stored
                    ' as 3.2500, and a price of 0 is written as 0, not NULL.
                    sqlParameterfldDefaultPriceKG.Value = decfldDefaultPriceKG
                    Dim sqlParameterfldGSTExempt As SqlParameter = sqlCommand.Parameters.Add("@fldGSTExempt", SqlDbType.Bit)
                    If (blnfldGSTExempt.HasValue = False) Then
                        ' The GST-exempt column can end up 1, 0 or NULL. A reader that treats NULL
                        ' as not exempt has to make that mapping itself.
                        sqlParameterfldGSTExempt.Value = DBNull.Value
                    Else
                        sqlParameterfldGSTExempt.Value = blnfldGSTExempt
                    End If
                    ' Each levy is optional, and a missing levy is stored as NULL, not 0. A reader
                    ' has to handle NULL apart from a zero levy.
                    Dim sqlParameterfldLevyPerHead As SqlParameter = sqlCommand.Parameters.Add("@fldLevyPerHead", SqlDbType.Money)
                    If (decfldLevyPerHead.HasValue = False) Then
                        ' A NULL levy also makes SQL arithmetic on that row NULL. For example, 10
                        ' head times a NULL levy per head gives NULL, not 0.
                        sqlParameterfldLevyPerHead.Value = DBNull.Value
                    Else
                        ' A levy of 1.5 is stored as 1.5000 under the Money type.
                        sqlParameterfldLevyPerHead.Value = decfldLevyPerHead
                    End If
                    Dim sqlParameterfldWeighBillNo As SqlParameter = sqlCommand.Parameters.Add("@fldWeighBillNo", SqlDbType.Int)
                    If (intfldWeighBillNo.HasValue = False) Then
                        sqlParameterfldWeighBillNo.Value = DBNull.Value
                    Else
                        ' The weigh bill number is sent separately from fldLotNumber, and nothing
                        ' here ties the two together or checks either for reuse.
                        sqlParameterfldWeighBillNo.Value = intfldWeighBillNo
                    End If
                    Dim sqlParameterfldMSANo As SqlParameter = sqlCommand.Parameters.Add("@fldMSANo", SqlDbType.VarChar)
                    ' Because the MSA number is text, leading zeros such as 0123 are kept exactly
                    ' as passed.
                    sqlParameterfldMSANo.Value = strfldMSANo
                    ' SmallInt takes any Int16, from -32768 to 32767, so every value the caller
                    ' can pass fits. No 0 to 100 check is made here.
                    Dim sqlParameterfldMSABreedPerc As SqlParameter = sqlCommand.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt)
                    If (shtfldMSABreedPerc.HasValue = False) Then
                        ' NULL means no breed percentage was given, while 0 is stored as a real 0,
                        ' so readers can tell the two apart.
                        sqlParameterfldMSABreedPerc.Value = DBNull.Value
                    Else
                        sqlParameterfldMSABreedPerc.Value = shtfldMSABreedPerc
                    End If
                    Dim sqlParameterfldMSAHGPStatus As SqlParameter = sqlCommand.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit)
                    If (blnfldMSAHGPStatus.HasValue = False) Then
                        sqlParameterfldMSAHGPStatus.Value = DBNull.Value
                    Else
                        ' Each MSA flag from HGP status through milk-fed vealer is tri-state: True
                        ' is 1, False is 0 and a missing value is NULL. Each flag is set whether
                        ' or not fldMSANo is filled.
                        sqlParameterfldMSAHGPStatus.Value = blnfldMSAHGPStatus
                    End If
                    Dim sqlParameterfldMSARinseFlush As SqlParameter = sqlCommand.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit)
                    If (blnfldMSARinseFlush.HasValue = False) Then
                        sqlParameterfldMSARinseFlush.Value = DBNull.Value
                    Else
                        sqlParameterfldMSARinseFlush.Value = blnfldMSARinseFlush
                    End If
                    Dim sqlParameterfldMSAMilkFedVealer As SqlParameter = sqlCommand.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit)
                    If (blnfldMSAMilkFedVealer.HasValue = False) Then
                        sqlParameterfldMSAMilkFedVealer.Value = DBNull.Value
                    Else
                        sqlParameterfldMSAMilkFedVealer.Value = blnfldMSAMilkFedVealer
                    End If
                    Dim sqlParameterfldMSAHungMethod As SqlParameter = sqlCommand.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar)
                    ' From here on, strings are checked for Nothing. Nothing becomes NULL, while
                    ' an empty string is still stored as empty.
                    If (strfldMSAHungMethod Is Nothing) Then
                        ' A caller that wants NULL for a blank entry must pass Nothing, not
                        ' String.Empty. The test is Is Nothing, so text made only of spaces is
                        ' also stored as text.
                        sqlParameterfldMSAHungMethod.Value = DBNull.Value
                    Else
                        sqlParameterfldMSAHungMethod.Value = strfldMSAHungMethod
                    End If
                    Dim sqlParameterfldLotProcessed As SqlParameter = sqlCommand.Parameters.Add("@fldLotProcessed", SqlDbType.Bit)
                    ' A lot inserted with False stores 0 and one inserted with True stores 1. This
                    ' method takes no other action based on the flag.
                    sqlParameterfldLotProcessed.Value = blnfldLotProcessed
                    ' The levy percentage goes in as Money, so it keeps four decimal places: 2.5
                    ' is stored as 2.5000.
                    Dim sqlParameterfldLevyPecentage As SqlParameter = sqlCommand.Parameters.Add("@fldLevyPecentage", SqlDbType.Money)
                    If (decfldLevyPecentage.HasValue = False) Then
                        sqlParameterfldLevyPecentage.Value = DBNull.Value
                    Else
                        ' Because the percentage shares the Money type with the levy amounts,
                        ' digits past the fourth decimal place are not kept, so a rate entered
                        ' with six decimals loses its last two.
                        sqlParameterfldLevyPecentage.Value = decfldLevyPecentage
                    End If
                    Dim sqlParameterfldMSRequired As SqlParameter = sqlCommand.Parameters.Add("@fldMSRequired", SqlDbType.Bit)
                    If (blnfldMSRequired.HasValue = False) Then
                        sqlParameterfldMSRequired.Value = DBNull.Value
                    Else
                        ' MSRequired is separate from the MSA fields above. Setting it True does
                        ' not require fldMSANo or any MSA flag to be filled in this method.
                        sqlParameterfldMSRequired.Value = blnfldMSRequired
                    End If
                    Dim sqlParameterfldLevyPerKilo As SqlParameter = sqlCommand.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money)
                    If (decfldLevyPerKilo.HasValue = False) Then
                        sqlParameterfldLevyPerKilo.Value = DBNull.Value
                    Else
                        ' Levy per kilo is stored only as a rate. No weight is read or multiplied
                        ' here.
                        sqlParameterfldLevyPerKilo.Value = decfldLevyPerKilo
                    End If
                    Dim sqlParameterfldTest As SqlParameter = sqlCommand.Parameters.Add("@fldTest", SqlDbType.VarChar)
                    If (strfldTest Is Nothing) Then
                        sqlParameterfldTest.Value = DBNull.Value
                    Else
                        sqlParameterfldTest.Value = strfldTest
                    End If
                    Dim sqlParameterfldComment As SqlParameter = sqlCommand.Parameters.Add("@fldComment", SqlDbType.VarChar)
                    If (strfldComment Is Nothing) Then
                        sqlParameterfldComment.Value = DBNull.Value
                    Else
                        ' fldComment and fldNote are separate columns with different rules: a
                        ' Nothing note leaves its parameter unsupplied and the command fails,
                        ' while a Nothing comment is stored as NULL.
                        sqlParameterfldComment.Value = strfldComment
                    End If
                    Dim sqlParameterfldLevyPHD As SqlParameter = sqlCommand.Parameters.Add("@fldLevyPHD", SqlDbType.Money)
                    If (decfldLevyPHD.HasValue = False) Then
                        sqlParameterfldLevyPHD.Value = DBNull.Value
                    Else
                        ' LevyPHD is one more optional Money value next to LevyPerHead,
                        ' LevyPecentage, LevyPerKilo and LotLevyBIO. Each is stored on its own,
                        ' and this method computes none of them from another.
                        sqlParameterfldLevyPHD.Value = decfldLevyPHD
                    End If
                    Dim sqlParameterfldHideCompanyID As SqlParameter = sqlCommand.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt)
                    If (lngfldHideCompanyID.HasValue = False) Then
                        sqlParameterfldHideCompanyID.Value = DBNull.Value
                    Else
                        ' The hide company ID takes the same nullable BigInt path as the producer
                        ' and agent IDs. It is not checked against fldEnableHideCredit, which is
                        ' set by itself at the end.
                        sqlParameterfldHideCompanyID.Value = lngfldHideCompanyID
                    End If
                    Dim sqlParameterfldMSASaleyard As SqlParameter = sqlCommand.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit)
                    If (blnfldMSASaleyard.HasValue = False) Then
                        sqlParameterfldMSASaleyard.Value = DBNull.Value
                    Else
                        ' Saleyard is tri-state like the other MSA flags, so an unknown value is
                        ' stored as NULL rather than False.
                        sqlParameterfldMSASaleyard.Value = blnfldMSASaleyard
                    End If
                    Dim sqlParameterfldProcessorID As SqlParameter = sqlCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt)
                    If (lngfldProcessorID.HasValue = False) Then
                        sqlParameterfldProcessorID.Value = DBNull.Value
                    Else
                        ' A processor ID of 0 is sent as 0, so a caller must pass a Nullable with
                        ' no value, not 0, to record that no processor is known.
                        sqlParameterfldProcessorID.Value = lngfldProcessorID
                    End If
                    Dim sqlParameterfldPrivateKill As SqlParameter = sqlCommand.Parameters.Add("@fldPrivateKill", SqlDbType.Bit)
                    If (blnfldPrivateKill.HasValue = False) Then
                        sqlParameterfldPrivateKill.Value = DBNull.Value
                    Else
                        sqlParameterfldPrivateKill.Value = blnfldPrivateKill
                    End If
                    Dim sqlParameterfldFemalePricePenalty As SqlParameter = sqlCommand.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money)
                    If (decfldFemalePricePenalty.HasValue = False) Then
                        sqlParameterfldFemalePricePenalty.Value = DBNull.Value
                    Else
                        ' The penalty is stored with its sign as passed. This method does not
                        ' decide whether a penalty is given as a positive or a negative amount, so
                        ' -0.2 and 0.2 are stored differently.
                        sqlParameterfldFemalePricePenalty.Value = decfldFemalePricePenalty
                    End If
                    Dim sqlParameterfldLotOrganicRegistrtionNo As SqlParameter = sqlCommand.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar)
                    If (strfldLotOrganicRegistrtionNo Is Nothing) Then
                        sqlParameterfldLotOrganicRegistrtionNo.Value = DBNull.Value
                    Else
                        ' This Add call names @fldLotOrganicRegistrtionNo, which must match the
                        ' VALUES list letter for letter, spelling included. A name that differs
                        ' leaves the SQL variable undeclared and the INSERT fails. The same exact
                        ' match applies to @fldLevyPecentage.
                        sqlParameterfldLotOrganicRegistrtionNo.Value = strfldLotOrganicRegistrtionNo
                    End If
                    Dim sqlParameterfldLotServiceKill As SqlParameter = sqlCommand.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit)
                    If (blnfldLotServiceKill.HasValue = False) Then
                        sqlParameterfldLotServiceKill.Value = DBNull.Value
                    Else
                        ' Private kill and service kill are separate flags. Both True, both False,
                        ' or either NULL is stored as passed, and no rule here ties them together.
                        sqlParameterfldLotServiceKill.Value = blnfldLotServiceKill
                    End If
                    Dim sqlParameterfldLotOrderNo As SqlParameter = sqlCommand.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar)
                    If (strfldLotOrderNo Is Nothing) Then
                        sqlParameterfldLotOrderNo.Value = DBNull.Value
                    Else
                        ' The order number is text, so a value like PO-0042 keeps its letters,
                        ' dash and leading zeros.
                        sqlParameterfldLotOrderNo.Value = strfldLotOrderNo
                    End If
                    Dim sqlParameterfldLotAdjustmentNote As SqlParameter = sqlCommand.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar)
                    If (strfldLotAdjustmentNote Is Nothing) Then
                        sqlParameterfldLotAdjustmentNote.Value = DBNull.Value
                    Else
                        ' The adjustment note, price and GST flag are sent separately. A price
                        ' with no note, a note with no price, or a GST flag with neither is stored
                        ' exactly as passed.
                        sqlParameterfldLotAdjustmentNote.Value = strfldLotAdjustmentNote
                    End If
                    Dim sqlParameterfldLotAdjustmentPrice As SqlParameter = sqlCommand.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money)
                    If (decfldLotAdjustmentPrice.HasValue = False) Then
                        sqlParameterfldLotAdjustmentPrice.Value = DBNull.Value
                    Else
                        ' The adjustment price keeps its sign: -50 is stored as -50.0000 and 50 as
                        ' 50.0000.
                        sqlParameterfldLotAdjustmentPrice.Value = decfldLotAdjustmentPrice
                    End If
                    Dim sqlParameterfldLotAdjustmentGST As SqlParameter = sqlCommand.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit)
                    If (blnfldLotAdjustmentGST.HasValue = False) Then
                        sqlParameterfldLotAdjustmentGST.Value = DBNull.Value
                    Else
                        ' The adjustment GST flag is separate from fldGSTExempt near the top, and
                        ' each is stored as passed, so an exempt lot can still carry True here.
                        sqlParameterfldLotAdjustmentGST.Value = blnfldLotAdjustmentGST
                    End If
                    Dim sqlParameterfldPricingCode As SqlParameter = sqlCommand.Parameters.Add("@fldPricingCode", SqlDbType.VarChar)
                    If (strfldPricingCode Is Nothing) Then
                        sqlParameterfldPricingCode.Value = DBNull.Value
                    Else
                        ' The pricing code is sent as text alongside fldDefaultPriceKG and the
                        ' levies, but nothing here uses it to pick or check any price.
                        sqlParameterfldPricingCode.Value = strfldPricingCode
                    End If
                    ' The three file fields are stored as strings only. No file is opened or
                    ' checked here.
                    Dim sqlParameterfldLotFileMSA As SqlParameter = sqlCommand.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar)
                    If (strfldLotFileMSA Is Nothing) Then
                        sqlParameterfldLotFileMSA.Value = DBNull.Value
                    Else
                        ' Whatever path or name the caller passes is stored verbatim, relative or
                        ' absolute, with no change to separators or case.
                        sqlParameterfldLotFileMSA.Value = strfldLotFileMSA
                    End If
                    Dim sqlParameterfldLotFileNVD As SqlParameter = sqlCommand.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar)
                    If (strfldLotFileNVD Is Nothing) Then
                        sqlParameterfldLotFileNVD.Value = DBNull.Value
                    Else
                        sqlParameterfldLotFileNVD.Value = strfldLotFileNVD
                    End If
                    Dim sqlParameterfldLotFileOrganic As SqlParameter = sqlCommand.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar)
                    If (strfldLotFileOrganic Is Nothing) Then
                        sqlParameterfldLotFileOrganic.Value = DBNull.Value
                    Else
                        ' The organic file field is not checked against
                        ' fldLotOrganicRegistrtionNo, so either may be NULL while the other holds
                        ' text.
                        sqlParameterfldLotFileOrganic.Value = strfldLotFileOrganic
                    End If
                    Dim sqlParameterfldLotLevyBIO As SqlParameter = sqlCommand.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money)
                    If (decfldLotLevyBIO.HasValue = False) Then
                        sqlParameterfldLotLevyBIO.Value = DBNull.Value
                    Else
                        ' A BIO levy of 0 is stored as 0.0000, not NULL. Only a Nullable with no
                        ' value produces NULL.
                        sqlParameterfldLotLevyBIO.Value = decfldLotLevyBIO
                    End If
                    Dim sqlParameterfldLotExport As SqlParameter = sqlCommand.Parameters.Add("@fldLotExport", SqlDbType.Bit)
                    If (blnfldLotExport.HasValue = False) Then
                        sqlParameterfldLotExport.Value = DBNull.Value
                    Else
                        ' Export is written as 1, 0 or NULL, and no other field is changed or
                        ' checked based on it here.
                        sqlParameterfldLotExport.Value = blnfldLotExport
                    End If
                    Dim sqlParameterfldLotTimeOwned As SqlParameter = sqlCommand.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar)
                    If (strfldLotTimeOwned Is Nothing) Then
                        sqlParameterfldLotTimeOwned.Value = DBNull.Value
                    Else
                        ' Time owned is kept as text, not as a number or date, so whatever the
                        ' caller passes is stored literally and never parsed.
                        sqlParameterfldLotTimeOwned.Value = strfldLotTimeOwned
                    End If
                    Dim sqlParameterfldLotVendorBread As SqlParameter = sqlCommand.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit)
                    If (blnfldLotVendorBread.HasValue = False) Then
                        sqlParameterfldLotVendorBread.Value = DBNull.Value
                    Else
                        ' The VendorBread flag is separate from the breed percentage above, so a
                        ' True flag with a NULL percentage is stored as passed.
                        sqlParameterfldLotVendorBread.Value = blnfldLotVendorBread
                    End If
                    Dim sqlParameterfldLotBrand As SqlParameter = sqlCommand.Parameters.Add("@fldLotBrand", SqlDbType.VarChar)
                    If (strfldLotBrand Is Nothing) Then
                        sqlParameterfldLotBrand.Value = DBNull.Value
                    Else
                        ' The brand is stored as passed, with no trimming or case change.
                        sqlParameterfldLotBrand.Value = strfldLotBrand
                    End If
                    Dim sqlParameterfldLotNLISUploaded As SqlParameter = sqlCommand.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit)
                    If (blnfldLotNLISUploaded.HasValue = False) Then
                        sqlParameterfldLotNLISUploaded.Value = DBNull.Value
                    Else
                        ' Setting this flag only records a value. Inserting the row does not
                        ' upload or send anything to an outside service.
                        sqlParameterfldLotNLISUploaded.Value = blnfldLotNLISUploaded
                    End If
                    Dim sqlParameterfldMSAFeedType As SqlParameter = sqlCommand.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar)
                    If (strfldMSAFeedType Is Nothing) Then
                        sqlParameterfldMSAFeedType.Value = DBNull.Value
                    Else
                        ' The feed type and the days-on-feed count below are set separately, so
                        ' either may be NULL while the other has a value.
                        sqlParameterfldMSAFeedType.Value = strfldMSAFeedType
                    End If
                    Dim sqlParameterfldMSANoDaysOnFeed As SqlParameter = sqlCommand.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int)
                    If (intfldMSANoDaysOnFeed.HasValue = False) Then
                        sqlParameterfldMSANoDaysOnFeed.Value = DBNull.Value
                    Else
                        ' Zero days on feed is stored as 0 and stays distinct from NULL, which
                        ' records that no figure was given.
                        sqlParameterfldMSANoDaysOnFeed.Value = intfldMSANoDaysOnFeed
                    End If
                    Dim sqlParameterfldMSAVendorDecCount As SqlParameter = sqlCommand.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int)
                    If (intfldMSAVendorDecCount.HasValue = False) Then
                        sqlParameterfldMSAVendorDecCount.Value = DBNull.Value
                    Else
                        ' The vendor dec count is an Int and is not compared with any other field,
                        ' such as fldHeadCount, before sending.
                        sqlParameterfldMSAVendorDecCount.Value = intfldMSAVendorDecCount
                    End If
                    Dim sqlParameterfldMSAVendorDecSerial As SqlParameter = sqlCommand.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt)
                    If (lngfldMSAVendorDecSerial.HasValue = False) Then
                        sqlParameterfldMSAVendorDecSerial.Value = DBNull.Value
                    Else
                        ' The serial is BigInt while the count above is Int, so a serial such as
                        ' 3000000000, past the Int32 limit of 2147483647, still fits.
                        sqlParameterfldMSAVendorDecSerial.Value = lngfldMSAVendorDecSerial
                    End If
                    Dim sqlParameterfldMSANVDSNPrefix As SqlParameter = sqlCommand.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar)
                    If (strfldMSANVDSNPrefix Is Nothing) Then
                        sqlParameterfldMSANVDSNPrefix.Value = DBNull.Value
                    Else
                        ' The prefix and the serial above are separate columns, and the two are
                        ' never joined into one string here.
                        sqlParameterfldMSANVDSNPrefix.Value = strfldMSANVDSNPrefix
                    End If
                    Dim sqlParameterfldLotLineNo As SqlParameter = sqlCommand.Parameters.Add("@fldLotLineNo", SqlDbType.Int)
                    If (intfldLotLineNo.HasValue = False) Then
                        sqlParameterfldLotLineNo.Value = DBNull.Value
                    Else
                        ' A line number of 0 and a missing one are stored differently: 0 as 0,
                        ' missing as NULL.
                        sqlParameterfldLotLineNo.Value = intfldLotLineNo
                    End If
                    ' A new column needs matching edits in four places: the column list, the
                    ' VALUES list, a parameter block here, and a new argument on Insert.
                    Dim sqlParameterfldEnableHideCredit As SqlParameter = sqlCommand.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit)
                    If (blnfldEnableHideCredit.HasValue = False) Then
                        sqlParameterfldEnableHideCredit.Value = DBNull.Value
                    Else
                        ' This is the last of the 61 parameters. Once it is set, every @name in
                        ' the VALUES list has a matching entry, which ExecuteNonQuery needs before
                        ' it can run the batch.
                        sqlParameterfldEnableHideCredit.Value = blnfldEnableHideCredit
                    End If

                    ' The affected-row count is ignored. Success is simply the absence of an
                    ' exception.
                    sqlCommand.ExecuteNonQuery()
                End Using

                ' If ExecuteNonQuery throws, this line is skipped, and End Using still closes the
                ' connection.
                sqlConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A bare Throw keeps the original stack trace. This Catch must stay ahead of the
            ' general one, because VB tries Catch clauses in order and the general clause would
            ' otherwise wrap the abort.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended. For
            ' example, a timeout reads "clsDbLot.Insert: Error inserting record to table "Lot": "
            ' followed by the SqlClient text. Callers matching on type see ApplicationException,
            ' not SqlException.
            Throw New ApplicationException("clsDbLot.Insert: Error inserting record to table ""Lot"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
