' Writes one new row to the Lot table and returns the identity value the database assigned to it.
' Insert builds a parameterised INSERT that names every column, opens its own connection, binds
' each argument to a typed parameter, and runs the statement. Along the way it turns every unset
' nullable argument, and most unset strings, into SQL NULL. On that same connection it then reads
' @@Identity and returns it as a Long. The method keeps no state between calls, and any failure
' other than a thread abort reaches the caller wrapped in an ApplicationException that names the
' method and table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLot

#Region "Publics Methods"


	''' <summary>
	''' Insert new record to table "Lot"
	''' </summary>
	Friend Shared Function Insert(
			ByVal dtfldDate As Date,
			ByVal intfldLotNumber As Int32,
			ByVal dtfldDeliveryDate As Date?,
			ByVal strfldPen As String,
			ByVal lngfldProducerID As Int64?,
			ByVal lngfldAgentID As Int64?,
			ByVal blnfldNLISMode As Boolean,
			ByVal shtfldSpecieCode As Int16,
			ByVal strfldGradeFedCode As String,
			ByVal intfldHeadCount As Int32,
			ByVal intfldHeadCondemned As Int32?,
			ByVal intfldHeadDOA As Int32?,
			ByVal strfldTailtag As String,
			ByVal shtfldTrim As Int16,
			ByVal strfldNote As String,
			ByVal decfldDefaultPriceKG As Decimal,
			ByVal blnfldGSTExempt As Boolean?,
			ByVal decfldLevyPerHead As Decimal?,
			ByVal intfldWeighBillNo As Int32?,
			ByVal strfldMSANo As String,
			ByVal shtfldMSABreedPerc As Int16?,
			ByVal blnfldMSAHGPStatus As Boolean?,
			ByVal blnfldMSARinseFlush As Boolean?,
			ByVal blnfldMSAMilkFedVealer As Boolean?,
			ByVal strfldMSAHungMethod As String,
			ByVal blnfldLotProcessed As Boolean,
			ByVal decfldLevyPecentage As Decimal?,
			ByVal blnfldMSRequired As Boolean?,
			ByVal decfldLevyPerKilo As Decimal?,
			ByVal strfldTest As String,
			ByVal strfldComment As String,
			ByVal decfldLevyPHD As Decimal?,
			ByVal lngfldHideCompanyID As Int64?,
			ByVal blnfldMSASaleyard As Boolean?,
			ByVal lngfldProcessorID As Int64?,
			ByVal blnfldPrivateKill As Boolean?,
			ByVal decfldFemalePricePenalty As Decimal?,
			ByVal strfldLotOrganicRegistrtionNo As String,
			ByVal blnfldLotServiceKill As Boolean?,
			ByVal strfldLotOrderNo As String,
			ByVal strfldLotAdjustmentNote As String,
			ByVal decfldLotAdjustmentPrice As Decimal?,
			ByVal blnfldLotAdjustmentGST As Boolean?,
			ByVal strfldPricingCode As String,
			ByVal strfldLotFileMSA As String,
			ByVal strfldLotFileNVD As String,
			ByVal strfldLotFileOrganic As String,
			ByVal decfldLotLevyBIO As Decimal?,
			ByVal blnfldLotExport As Boolean?,
			ByVal strfldLotTimeOwned As String,
			ByVal blnfldLotVendorBread As Boolean?,
			ByVal strfldLotBrand As String,
			ByVal blnfldLotNLISUploaded As Boolean?,
			ByVal strfldMSAFeedType As String,
			ByVal intfldMSANoDaysOnFeed As Int32?,
			ByVal intfldMSAVendorDecCount As Int32?,
			ByVal lngfldMSAVendorDecSerial As Int64?,
			ByVal strfldMSANVDSNPrefix As String,
			ByVal intfldLotLineNo As Int32?,
			ByVal blnfldEnableHideCredit As Boolean?) As Int64

        Dim pstrSQL As String
        ' The Try spans building the SQL, connecting, inserting and reading the identity, so a
        ' failure at any of those steps reaches the caller through the same wrapping below.
        Try
            ' Column names and @ placeholders are listed in the same order, and every placeholder
            ' here must get exactly one Parameters.Add below with the same name. SqlClient matches
            ' parameters by name, so the order of the Add calls does not matter, but a placeholder
            ' left without a parameter makes the insert fail. Values never enter the SQL text
            ' itself, so apostrophes in notes or comments need no escaping. Adding a column means
            ' editing the column list, the VALUES list, the signature and the binding block
            ' together.
            pstrSQL = "INSERT INTO [Lot] " & _
                    "([fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], " & _
                    "[fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], " & _
                    "[fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], " & _
                    "[fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], " & _
                    "[fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], " & _
                    "[fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], " & _
                    "[fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " & _
                    "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], " & _
                    "[fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], " & _
                    "[fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], " & _
                    "[fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], " & _
                    "[fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit]) " & _
                    "VALUES (@fldDate, @fldLotNumber, @fldDeliveryDate, @fldPen, @fldProducerID, @fldAgentID, " & _
                    "@fldNLISMode, @fldSpecieCode, @fldGradeFedCode, @fldHeadCount, @fldHeadCondemned, " & _
                    "@fldHeadDOA, @fldTailtag, @fldTrim, @fldNote, @fldDefaultPriceKG, @fldGSTExempt, " & _
                    "@fldLevyPerHead, @fldWeighBillNo, @fldMSANo, @fldMSABreedPerc, @fldMSAHGPStatus, " & _
                    "@fldMSARinseFlush, @fldMSAMilkFedVealer, @fldMSAHungMethod, @fldLotProcessed, " & _
                    "@fldLevyPecentage, @fldMSRequired, @fldLevyPerKilo, @fldTest, @fldComment, @fldLevyPHD, " & _
                    "@fldHideCompanyID, @fldMSASaleyard, @fldProcessorID, @fldPrivateKill, @fldFemalePricePenalty, " & _
                    "@fldLotOrganicRegistrtionNo, @fldLotServiceKill, @fldLotOrderNo, @fldLotAdjustmentNote, " & _
                    "@fldLotAdjustmentPrice, @fldLotAdjustmentGST, @fldPricingCode, @fldLotFileMSA, " & _
                    "@fldLotFileNVD, @fldLotFileOrganic, @fldLotLevyBIO, @fldLotExport, @fldLotTimeOwned, " & _
                    "@fldLotVendorBread, @fldLotBrand, @fldLotNLISUploaded, @fldMSAFeedType, " & _
                    "@fldMSANoDaysOnFeed, @fldMSAVendorDecCount, @fldMSAVendorDecSerial, @fldMSANVDSNPrefix, @fldLotLineNo, @fldEnableHideCredit)"

            ' Each call opens its own connection from the shared connection string, and the Using
            ' block disposes it on every path, including when an exception escapes. The identity
            ' read below depends on the insert and the SELECT running on this one connection,
            ' since @@Identity is scoped to the session.
            Using p_oSQLConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' Open the connection
                p_oSQLConnection.Open()

                ' Insert new record to the table
                Using p_oSqlCommand As New SqlClient.SqlCommand(pstrSQL, p_oSQLConnection)
                    ' Thirty seconds applies to the insert alone; the identity query sets its own
                    ' timeout further down.
                    p_oSqlCommand.CommandTimeout = 30
                    ' Value-type arguments that cannot be unset are bound directly with no NULL
                    ' branch, so these columns always receive a value from this method. They are
                    ' the date, lot number, NLIS mode, species code, head count, trim, default
                    ' price and processed flag.
                    p_oSqlCommand.Parameters.Add("@fldDate", SqlDbType.DateTime).Value = dtfldDate
                    p_oSqlCommand.Parameters.Add("@fldLotNumber", SqlDbType.Int).Value = intfldLotNumber
                    ' A Nullable argument with no value is boxed to Nothing when assigned to
                    ' Value, and SqlClient treats a Nothing value as a parameter that was not
                    ' supplied. Each optional argument is therefore turned into DBNull.Value so
                    ' that SQL NULL is stored instead; for example, a lot with no delivery date
                    ' yet passes Nothing and the column is written as NULL.
                    If dtfldDeliveryDate Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = dtfldDeliveryDate
                    End If
                    ' Pen, grade fed code, tail tag, note and MSA number are bound without the
                    ' Nothing-to-DBNull step used for the later strings, so callers must pass a
                    ' string for them; an empty string is stored as an empty value, not NULL.
                    ' VarChar with no size lets SqlClient size the parameter from the string it is
                    ' given.
                    p_oSqlCommand.Parameters.Add("@fldPen", SqlDbType.VarChar).Value = strfldPen
                    ' Producer and agent are optional references held as BigInt; an unset ID is
                    ' written as NULL, and this method never substitutes zero for a missing party.
                    If lngfldProducerID Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
                    End If
                    If lngfldAgentID Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
                    End If
                    ' Booleans are sent as Bit, so True is stored as 1 and False as 0.
                    p_oSqlCommand.Parameters.Add("@fldNLISMode", SqlDbType.Bit).Value = blnfldNLISMode
                    ' Int16 arguments go to SmallInt columns, so the type system already limits
                    ' species code and trim to -32768 through 32767 before the database sees them.
                    p_oSqlCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                    p_oSqlCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
                    p_oSqlCommand.Parameters.Add("@fldHeadCount", SqlDbType.Int).Value = intfldHeadCount
                    ' Condemned and dead-on-arrival counts are optional and separate from the head
                    ' count; this method does not compare them with it, so any relation between
                    ' the three is left to callers or the database.
                    If intfldHeadCondemned Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = intfldHeadCondemned
                    End If
                    If intfldHeadDOA Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = intfldHeadDOA
                    End If
                    p_oSqlCommand.Parameters.Add("@fldTailtag", SqlDbType.VarChar).Value = strfldTailtag
                    p_oSqlCommand.Parameters.Add("@fldTrim", SqlDbType.SmallInt).Value = shtfldTrim
                    p_oSqlCommand.Parameters.Add("@fldNote", SqlDbType.VarChar).Value = strfldNote
                    ' Decimal amounts are sent as Money, which keeps four decimal places, so a
                    ' price of 5.25 is stored as 5.2500 and digits beyond the fourth decimal place
                    ' are not kept.
                    p_oSqlCommand.Parameters.Add("@fldDefaultPriceKG", SqlDbType.Money).Value = decfldDefaultPriceKG
                    If blnfldGSTExempt Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = blnfldGSTExempt
                    End If
                    If decfldLevyPerHead Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = decfldLevyPerHead
                    End If
                    If intfldWeighBillNo Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = intfldWeighBillNo
                    End If
                    p_oSqlCommand.Parameters.Add("@fldMSANo", SqlDbType.VarChar).Value = strfldMSANo
                    If shtfldMSABreedPerc Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = shtfldMSABreedPerc
                    End If
                    If blnfldMSAHGPStatus Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = blnfldMSAHGPStatus
                    End If
                    If blnfldMSARinseFlush Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = blnfldMSARinseFlush
                    End If
                    If blnfldMSAMilkFedVealer Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = blnfldMSAMilkFedVealer
                    End If
                    ' From this string onward, every optional text argument gets the same Nothing
                    ' check as the nullable values, so passing Nothing stores NULL while passing
                    ' an empty string stores an empty value.
                    If strfldMSAHungMethod Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = strfldMSAHungMethod
                    End If
                    ' Whether the lot has been processed is a required flag here, so every new row
                    ' records it explicitly as 1 or 0.
                    p_oSqlCommand.Parameters.Add("@fldLotProcessed", SqlDbType.Bit).Value = blnfldLotProcessed
                    ' The percentage levy shares the Money type with the per-head, per-kilo and
                    ' PHD levies, so all levy values are held at the same four-decimal scale.
                    If decfldLevyPecentage Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = decfldLevyPecentage
                    End If
                    If blnfldMSRequired Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = blnfldMSRequired
                    End If
                    If decfldLevyPerKilo Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = decfldLevyPerKilo
                    End If
                    If strfldTest Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = strfldTest
                    End If
                    If strfldComment Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = strfldComment
                    End If
                    If decfldLevyPHD Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = decfldLevyPHD
                    End If
                    ' Hide company and processor IDs follow the same rule as producer and agent:
                    ' unset means NULL in a BigInt column.
                    If lngfldHideCompanyID Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = lngfldHideCompanyID
                    End If
                    If blnfldMSASaleyard Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = blnfldMSASaleyard
                    End If
                    If lngfldProcessorID Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
                    End If
                    If blnfldPrivateKill Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = blnfldPrivateKill
                    End If
                    If decfldFemalePricePenalty Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = decfldFemalePricePenalty
                    End If
                    If strfldLotOrganicRegistrtionNo Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = strfldLotOrganicRegistrtionNo
                    End If
                    If blnfldLotServiceKill Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = blnfldLotServiceKill
                    End If
                    If strfldLotOrderNo Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = strfldLotOrderNo
                    End If
                    If strfldLotAdjustmentNote Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = strfldLotAdjustmentNote
                    End If
                    If decfldLotAdjustmentPrice Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = decfldLotAdjustmentPrice
                    End If
                    If blnfldLotAdjustmentGST Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = blnfldLotAdjustmentGST
                    End If
                    If strfldPricingCode Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = strfldPricingCode
                    End If
                    ' The three file fields are plain VarChar text; this method only stores
                    ' whatever string it is given and does not read or check any file.
                    If strfldLotFileMSA Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = strfldLotFileMSA
                    End If
                    If strfldLotFileNVD Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = strfldLotFileNVD
                    End If
                    If strfldLotFileOrganic Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = strfldLotFileOrganic
                    End If
                    ' The BIO levy is optional Money like the other levies; unset stores NULL
                    ' rather than 0.0000, so a lot with no such levy stays distinguishable from
                    ' one with a zero levy.
                    If decfldLotLevyBIO Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = decfldLotLevyBIO
                    End If
                    If blnfldLotExport Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = blnfldLotExport
                    End If
                    If strfldLotTimeOwned Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = strfldLotTimeOwned
                    End If
                    If blnfldLotVendorBread Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = blnfldLotVendorBread
                    End If
                    If strfldLotBrand Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = strfldLotBrand
                    End If
                    If blnfldLotNLISUploaded Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = blnfldLotNLISUploaded
                    End If
                    If strfldMSAFeedType Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = strfldMSAFeedType
                    End If
                    If intfldMSANoDaysOnFeed Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = intfldMSANoDaysOnFeed
                    End If
                    If intfldMSAVendorDecCount Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = intfldMSAVendorDecCount
                    End If
                    ' The vendor declaration serial is an Int64 bound as BigInt, while the
                    ' declaration count beside it is an Int32 bound as Int.
                    If lngfldMSAVendorDecSerial Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = lngfldMSAVendorDecSerial
                    End If
                    If strfldMSANVDSNPrefix Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = strfldMSANVDSNPrefix
                    End If
                    If intfldLotLineNo Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = intfldLotLineNo
                    End If
                    ' This is the last placeholder in the VALUES list; a new column needs its
                    ' binding added alongside it and its name in both lists above.
                    If blnfldEnableHideCredit Is Nothing Then
                        p_oSqlCommand.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        p_oSqlCommand.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = blnfldEnableHideCredit
                    End If
                    ' Runs the insert, which SqlClient commits at once because no transaction is
                    ' opened, so from here on the row exists even if the identity read below
                    ' fails. Errors such as a key or constraint violation surface here and go to
                    ' the general handler below.
                    p_oSqlCommand.ExecuteNonQuery()
                End Using      ' p_oSqlCommand

                ' Get the inserted identity value
                Using p_oSqlCommand As New SqlClient.SqlCommand("SELECT @@Identity", p_oSQLConnection)
                    ' The identity query is a separate round trip, so it must follow
                    ' ExecuteNonQuery on this same connection; on another connection @@Identity
                    ' would not reflect this insert.
                    p_oSqlCommand.CommandTimeout = 30
                    ' @@Identity returns the last identity generated in this session in any scope,
                    ' so a trigger on Lot that inserts into another table with an identity column
                    ' would make this return that table's value. If no identity was generated,
                    ' ExecuteScalar returns DBNull and CLng throws, which the general handler
                    ' wraps. For example, a new lot given ID 1042 comes back as 1042L. Assigning
                    ' to Insert sets the function's return value.
                    Insert = CLng(p_oSqlCommand.ExecuteScalar())
                End Using

                ' Closing here releases the connection once the identity is in hand; on an
                ' exception path, the end of the Using block disposes it instead.
                p_oSQLConnection.Close()
            End Using      ' p_oSQLConnection

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that the handler below does not wrap it into
            ' an ApplicationException.
            Throw

        Catch ex As Exception
            ' Every other failure becomes an ApplicationException whose message starts with the
            ' method and table name and whose InnerException keeps the original. That covers an
            ' unreachable server, a timeout, a SQL error or the failed cast of a NULL identity.
            ' Callers needing the SQL error number must look at InnerException.
            Throw New System.ApplicationException("clsDbLot.Insert: Error inserting record to table ""Lot"": " & ex.Message, ex)

        End Try

	End Function

#End Region

End Class
