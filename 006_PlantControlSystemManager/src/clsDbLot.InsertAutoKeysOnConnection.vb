' Inserts one row into the Lot table from the values held in a clsDrLot record, then writes the
' key the database generated back into that same record. The caller supplies the SqlConnection,
' and this method never opens or closes it. The insert and the key lookup both run on that one
' connection, so the identity value read back is the one produced by the insert just made. Each
' column is sent as a typed SqlParameter, filled by indexing the record with a field-name
' constant. Any failure other than a thread abort is rethrown as an ApplicationException that
' names the method and the table.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbLot

#Region "Field Name"








#End Region

    ' Methods
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrLot)
        ' One Try covers both the insert and the identity read, so a failure in either step
        ' reaches the caller in the same wrapped form.
        Try
            Dim sqlSqlCommand As String
            ' The column list and the VALUES list must match in count and order. Parameters are
            ' bound by name, so the order of the Add calls below does not matter, but every @name
            ' needs exactly one Add. The lot ID column is left out because the database generates
            ' it and it is read back afterwards. Adding a column takes three edits: the column
            ' list, the VALUES placeholder and a Parameters.Add line.
            sqlSqlCommand = "INSERT INTO [Lot] ([fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit]) VALUES (@fldDate, @fldLotNumber, @fldDeliveryDate, @fldPen, @fldProducerID, @fldAgentID, @fldNLISMode, @fldSpecieCode, @fldGradeFedCode, @fldHeadCount, @fldHeadCondemned, @fldHeadDOA, @fldTailtag, @fldTrim, @fldNote, @fldDefaultPriceKG, @fldGSTExempt, @fldLevyPerHead, @fldWeighBillNo, @fldMSANo, @fldMSABreedPerc, @fldMSAHGPStatus, @fldMSARinseFlush, @fldMSAMilkFedVealer, @fldMSAHungMethod, @fldLotProcessed, @fldLevyPecentage, @fldMSRequired, @fldLevyPerKilo, @fldTest, @fldComment, @fldLevyPHD, @fldHideCompanyID, @fldMSASaleyard, @fldProcessorID, @fldPrivateKill, @fldFemalePricePenalty, @fldLotOrganicRegistrtionNo, @fldLotServiceKill, @fldLotOrderNo, @fldLotAdjustmentNote, @fldLotAdjustmentPrice, @fldLotAdjustmentGST, @fldPricingCode, @fldLotFileMSA, @fldLotFileNVD, @fldLotFileOrganic, @fldLotLevyBIO, @fldLotExport, @fldLotTimeOwned, @fldLotVendorBread, @fldLotBrand, @fldLotNLISUploaded, @fldMSAFeedType, @fldMSANoDaysOnFeed, @fldMSAVendorDecCount, @fldMSAVendorDecSerial, @fldMSANVDSNPrefix, @fldLotLineNo, @fldEnableHideCredit)"

            ' Using disposes the command when the block ends, even on an exception, and leaves the
            ' connection open for the identity query that follows.
            Using scCommand As New SqlCommand(sqlSqlCommand, scConnection)
                ' 30 seconds per command; a value of 0 would make ADO.NET wait without limit.
                scCommand.CommandTimeout = 30
                ' Add(name, type) fixes the SQL type instead of letting ADO.NET infer it. The
                ' record value is passed as it is: DBNull.Value is written as NULL, while a value
                ' that cannot convert to the declared type fails at ExecuteNonQuery and ends up in
                ' the general Catch.
                scCommand.Parameters.Add("@fldDate", system.data.sqldbtype.datetime).Value = drRow(FieldNamefldDate)
                scCommand.Parameters.Add("@fldLotNumber", system.data.sqldbtype.int).Value = drRow(FieldNamefldLotNumber)
                scCommand.Parameters.Add("@fldDeliveryDate", system.data.sqldbtype.datetime).Value = drRow(FieldNamefldDeliveryDate)
                ' A varchar parameter added without a size takes its size from the length of each
                ' value it is given.
                scCommand.Parameters.Add("@fldPen", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldPen)
                scCommand.Parameters.Add("@fldProducerID", system.data.sqldbtype.bigint).Value = drRow(FieldNamefldProducerID)
                scCommand.Parameters.Add("@fldAgentID", system.data.sqldbtype.bigint).Value = drRow(FieldNamefldAgentID)
                ' Bit parameters take Boolean values, with True stored as 1 and False as 0.
                scCommand.Parameters.Add("@fldNLISMode", system.data.sqldbtype.bit).Value = drRow(FieldNamefldNLISMode)
                scCommand.Parameters.Add("@fldSpecieCode", system.data.sqldbtype.smallint).Value = drRow(FieldNamefldSpecieCode)
                scCommand.Parameters.Add("@fldGradeFedCode", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldGradeFedCode)
                scCommand.Parameters.Add("@fldHeadCount", system.data.sqldbtype.int).Value = drRow(FieldNamefldHeadCount)
                scCommand.Parameters.Add("@fldHeadCondemned", system.data.sqldbtype.int).Value = drRow(FieldNamefldHeadCondemned)
                scCommand.Parameters.Add("@fldHeadDOA", system.data.sqldbtype.int).Value = drRow(FieldNamefldHeadDOA)
                scCommand.Parameters.Add("@fldTailtag", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldTailtag)
                scCommand.Parameters.Add("@fldTrim", system.data.sqldbtype.smallint).Value = drRow(FieldNamefldTrim)
                scCommand.Parameters.Add("@fldNote", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldNote)
                ' Money parameters carry Decimal values.
                scCommand.Parameters.Add("@fldDefaultPriceKG", system.data.sqldbtype.money).Value = drRow(FieldNamefldDefaultPriceKG)
                scCommand.Parameters.Add("@fldGSTExempt", system.data.sqldbtype.bit).Value = drRow(FieldNamefldGSTExempt)
                scCommand.Parameters.Add("@fldLevyPerHead", system.data.sqldbtype.money).Value = drRow(FieldNamefldLevyPerHead)
                scCommand.Parameters.Add("@fldWeighBillNo", system.data.sqldbtype.int).Value = drRow(FieldNamefldWeighBillNo)
                scCommand.Parameters.Add("@fldMSANo", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldMSANo)
                scCommand.Parameters.Add("@fldMSABreedPerc", system.data.sqldbtype.smallint).Value = drRow(FieldNamefldMSABreedPerc)
                scCommand.Parameters.Add("@fldMSAHGPStatus", system.data.sqldbtype.bit).Value = drRow(FieldNamefldMSAHGPStatus)
                scCommand.Parameters.Add("@fldMSARinseFlush", system.data.sqldbtype.bit).Value = drRow(FieldNamefldMSARinseFlush)
                scCommand.Parameters.Add("@fldMSAMilkFedVealer", system.data.sqldbtype.bit).Value = drRow(FieldNamefldMSAMilkFedVealer)
                scCommand.Parameters.Add("@fldMSAHungMethod", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldMSAHungMethod)
                scCommand.Parameters.Add("@fldLotProcessed", system.data.sqldbtype.bit).Value = drRow(FieldNamefldLotProcessed)
                scCommand.Parameters.Add("@fldLevyPecentage", system.data.sqldbtype.money).Value = drRow(FieldNamefldLevyPecentage)
                scCommand.Parameters.Add("@fldMSRequired", system.data.sqldbtype.bit).Value = drRow(FieldNamefldMSRequired)
                scCommand.Parameters.Add("@fldLevyPerKilo", system.data.sqldbtype.money).Value = drRow(FieldNamefldLevyPerKilo)
                scCommand.Parameters.Add("@fldTest", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldTest)
                scCommand.Parameters.Add("@fldComment", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldComment)
                scCommand.Parameters.Add("@fldLevyPHD", system.data.sqldbtype.money).Value = drRow(FieldNamefldLevyPHD)
                scCommand.Parameters.Add("@fldHideCompanyID", system.data.sqldbtype.bigint).Value = drRow(FieldNamefldHideCompanyID)
                scCommand.Parameters.Add("@fldMSASaleyard", system.data.sqldbtype.bit).Value = drRow(FieldNamefldMSASaleyard)
                scCommand.Parameters.Add("@fldProcessorID", system.data.sqldbtype.bigint).Value = drRow(FieldNamefldProcessorID)
                scCommand.Parameters.Add("@fldPrivateKill", system.data.sqldbtype.bit).Value = drRow(FieldNamefldPrivateKill)
                scCommand.Parameters.Add("@fldFemalePricePenalty", system.data.sqldbtype.money).Value = drRow(FieldNamefldFemalePricePenalty)
                scCommand.Parameters.Add("@fldLotOrganicRegistrtionNo", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldLotOrganicRegistrtionNo)
                scCommand.Parameters.Add("@fldLotServiceKill", system.data.sqldbtype.bit).Value = drRow(FieldNamefldLotServiceKill)
                scCommand.Parameters.Add("@fldLotOrderNo", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldLotOrderNo)
                scCommand.Parameters.Add("@fldLotAdjustmentNote", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldLotAdjustmentNote)
                scCommand.Parameters.Add("@fldLotAdjustmentPrice", system.data.sqldbtype.money).Value = drRow(FieldNamefldLotAdjustmentPrice)
                scCommand.Parameters.Add("@fldLotAdjustmentGST", system.data.sqldbtype.bit).Value = drRow(FieldNamefldLotAdjustmentGST)
                scCommand.Parameters.Add("@fldPricingCode", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldPricingCode)
                scCommand.Parameters.Add("@fldLotFileMSA", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldLotFileMSA)
                scCommand.Parameters.Add("@fldLotFileNVD", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldLotFileNVD)
                scCommand.Parameters.Add("@fldLotFileOrganic", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldLotFileOrganic)
                scCommand.Parameters.Add("@fldLotLevyBIO", system.data.sqldbtype.money).Value = drRow(FieldNamefldLotLevyBIO)
                scCommand.Parameters.Add("@fldLotExport", system.data.sqldbtype.bit).Value = drRow(FieldNamefldLotExport)
                scCommand.Parameters.Add("@fldLotTimeOwned", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldLotTimeOwned)
                scCommand.Parameters.Add("@fldLotVendorBread", system.data.sqldbtype.bit).Value = drRow(FieldNamefldLotVendorBread)
                scCommand.Parameters.Add("@fldLotBrand", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldLotBrand)
                scCommand.Parameters.Add("@fldLotNLISUploaded", system.data.sqldbtype.bit).Value = drRow(FieldNamefldLotNLISUploaded)
                scCommand.Parameters.Add("@fldMSAFeedType", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldMSAFeedType)
                scCommand.Parameters.Add("@fldMSANoDaysOnFeed", system.data.sqldbtype.int).Value = drRow(FieldNamefldMSANoDaysOnFeed)
                scCommand.Parameters.Add("@fldMSAVendorDecCount", system.data.sqldbtype.int).Value = drRow(FieldNamefldMSAVendorDecCount)
                scCommand.Parameters.Add("@fldMSAVendorDecSerial", system.data.sqldbtype.bigint).Value = drRow(FieldNamefldMSAVendorDecSerial)
                scCommand.Parameters.Add("@fldMSANVDSNPrefix", system.data.sqldbtype.varchar).Value = drRow(FieldNamefldMSANVDSNPrefix)
                scCommand.Parameters.Add("@fldLotLineNo", system.data.sqldbtype.int).Value = drRow(FieldNamefldLotLineNo)
                scCommand.Parameters.Add("@fldEnableHideCredit", system.data.sqldbtype.bit).Value = drRow(FieldNamefldEnableHideCredit)
                ' The row count that ExecuteNonQuery returns is not used. Constraint or type
                ' errors are raised here as SqlException.
                scCommand.ExecuteNonQuery()
            End Using
            ' @@IDENTITY returns the last identity value generated in this connection's session.
            ' It must therefore run on the same connection as the insert, and before any other
            ' insert is made on that connection.
            Using selectCommand As New sqlclient.SqlCommand("SELECT @@Identity", scConnection)
                selectCommand.CommandTimeout = 30
                ' ExecuteScalar returns the first column of the first row as an Object. For
                ' @@IDENTITY that value is a Decimal, because the function returns numeric(38,0),
                ' or DBNull if no identity was generated. The value is stored in the record
                ' without conversion. This assignment is the last step, so the record's lot ID
                ' stays unchanged whenever anything before it fails.
                drRow(FieldNamefldLotID) = selectCommand.ExecuteScalar()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A bare Throw re-raises the abort with its stack intact, so a thread abort is not
            ' reported as a database error. This Catch must stay above the general one, because VB
            ' uses the first Catch that matches.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended, for
            ' example: clsDbLot.InsertAutoKeys: Error inserting record to table "Lot": <inner
            ' message>. If the insert succeeded but the identity read failed, nothing in this
            ' method removes the inserted row.
            Throw New ApplicationException("clsDbLot.InsertAutoKeys: Error inserting record to table ""Lot"": " & ex.Message, ex)
        End Try
    End Sub

End Class
