' Writes one lot record into the Lot table with a parameterised INSERT whose column list includes
' the lot ID, so the key comes from the caller's row rather than being generated by the database.
' InsertManualKeys reads each value from a clsDrLot row through the class's field-name constants,
' binds it to a typed SQL parameter and runs the statement on the connection it is given. The
' caller owns that connection: it must already be open, and the method neither opens nor closes
' it. Failures other than thread aborts come back wrapped in an ApplicationException.
Partial Friend NotInheritable Class clsDbLot

    'Constants for the field names


    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, drRow As clsDbLot.clsDrLot)
        ' The Try covers both building and executing the command, so a bad row value, a closed
        ' connection or a server-side rejection all reach the same Catch blocks.
        Try
            Dim sqlText As String
            ' Each column in this list needs a matching @ placeholder in VALUES and a matching
            ' Parameters.Add call below with the same name. Adding or removing a column means
            ' editing all three places. A placeholder with no added parameter makes SQL Server
            ' reject the statement. Row values are only ever bound as parameters, never
            ' concatenated into this text.
            sqlText = "INSERT INTO [Lot] ([fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], " & _
                "[fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], " & _
                "[fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " & _
                "[fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " & _
                "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], " & _
                "[fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], " & _
                "[fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], " & _
                "[fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], " & _
                "[fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit]) " & _
                "VALUES (@fldLotID, @fldDate, @fldLotNumber, @fldDeliveryDate, @fldPen, @fldProducerID, @fldAgentID, @fldNLISMode, @fldSpecieCode, " & _
                "@fldGradeFedCode, @fldHeadCount, @fldHeadCondemned, @fldHeadDOA, @fldTailtag, @fldTrim, @fldNote, @fldDefaultPriceKG, @fldGSTExempt, @fldLevyPerHead, " & _
                "@fldWeighBillNo, @fldMSANo, @fldMSABreedPerc, @fldMSAHGPStatus, @fldMSARinseFlush, @fldMSAMilkFedVealer, " & _
                "@fldMSAHungMethod, @fldLotProcessed, @fldLevyPecentage, @fldMSRequired, @fldLevyPerKilo, @fldTest, @fldComment, @fldLevyPHD, @fldHideCompanyID, @fldMSASaleyard, " & _
                "@fldProcessorID, @fldPrivateKill, @fldFemalePricePenalty, @fldLotOrganicRegistrtionNo, @fldLotServiceKill, @fldLotOrderNo, " & _
                "@fldLotAdjustmentNote, @fldLotAdjustmentPrice, @fldLotAdjustmentGST, @fldPricingCode, " & _
                "@fldLotFileMSA, @fldLotFileNVD, @fldLotFileOrganic, @fldLotLevyBIO, @fldLotExport, @fldLotTimeOwned, @fldLotVendorBread, @fldLotBrand, @fldLotNLISUploaded, @fldMSAFeedType, " & _
                "@fldMSANoDaysOnFeed, @fldMSAVendorDecCount, @fldMSAVendorDecSerial, @fldMSANVDSNPrefix, @fldLotLineNo, @fldEnableHideCredit)"

            ' Using disposes the command when the block exits, including when an exception is
            ' thrown. The connection is only referenced here, so it stays open for the caller to
            ' reuse or close.
            Using scCommand As New SqlClient.SqlCommand(sqlText, scConnection)
                ' If the insert runs longer than 30 seconds, SqlClient abandons it and throws a
                ' SqlException, which the generic Catch below wraps.
                scCommand.CommandTimeout = 30
                ' SqlClient matches parameters to placeholders by name, so these Add calls need
                ' not follow the column order. Each value is whatever object the row item holds,
                ' and a DBNull there is sent as SQL NULL. A value that cannot convert to the
                ' declared SqlDbType fails only when the command executes, and is then wrapped by
                ' the Catch.
                scCommand.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldLotID)
                scCommand.Parameters.Add("@fldDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldDate)
                scCommand.Parameters.Add("@fldLotNumber", SqlDbType.Int).Value = drRow.Item(FieldNamefldLotNumber)
                scCommand.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldDeliveryDate)
                ' No size is given for VarChar parameters, so SqlClient sizes each one from the
                ' length of the string it receives on that call.
                scCommand.Parameters.Add("@fldPen", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPen)
                scCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProducerID)
                scCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldAgentID)
                ' Bit parameters expect a Boolean, or a value convertible to one, from the row.
                scCommand.Parameters.Add("@fldNLISMode", SqlDbType.Bit).Value = drRow.Item(FieldNamefldNLISMode)
                scCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldSpecieCode)
                scCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldGradeFedCode)
                scCommand.Parameters.Add("@fldHeadCount", SqlDbType.Int).Value = drRow.Item(FieldNamefldHeadCount)
                scCommand.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = drRow.Item(FieldNamefldHeadCondemned)
                scCommand.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = drRow.Item(FieldNamefldHeadDOA)
                scCommand.Parameters.Add("@fldTailtag", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldTailtag)
                scCommand.Parameters.Add("@fldTrim", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldTrim)
                scCommand.Parameters.Add("@fldNote", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNote)
                ' Money parameters need a value convertible to Decimal that lies within the money
                ' range. A Double or a string holding a number converts, but non-numeric text
                ' fails at execution.
                scCommand.Parameters.Add("@fldDefaultPriceKG", SqlDbType.Money).Value = drRow.Item(FieldNamefldDefaultPriceKG)
                scCommand.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = drRow.Item(FieldNamefldGSTExempt)
                scCommand.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = drRow.Item(FieldNamefldLevyPerHead)
                scCommand.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = drRow.Item(FieldNamefldWeighBillNo)
                scCommand.Parameters.Add("@fldMSANo", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSANo)
                scCommand.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldMSABreedPerc)
                scCommand.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSAHGPStatus)
                scCommand.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSARinseFlush)
                scCommand.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSAMilkFedVealer)
                scCommand.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAHungMethod)
                scCommand.Parameters.Add("@fldLotProcessed", SqlDbType.Bit).Value = drRow.Item(FieldNamefldLotProcessed)
                scCommand.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = drRow.Item(FieldNamefldLevyPecentage)
                scCommand.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSRequired)
                scCommand.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = drRow.Item(FieldNamefldLevyPerKilo)
                scCommand.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldTest)
                scCommand.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldComment)
                scCommand.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = drRow.Item(FieldNamefldLevyPHD)
                scCommand.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldHideCompanyID)
                scCommand.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSASaleyard)
                scCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProcessorID)
                scCommand.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = drRow.Item(FieldNamefldPrivateKill)
                scCommand.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = drRow.Item(FieldNamefldFemalePricePenalty)
                scCommand.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotOrganicRegistrtionNo)
                scCommand.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = drRow.Item(FieldNamefldLotServiceKill)
                scCommand.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotOrderNo)
                scCommand.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotAdjustmentNote)
                scCommand.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = drRow.Item(FieldNamefldLotAdjustmentPrice)
                scCommand.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = drRow.Item(FieldNamefldLotAdjustmentGST)
                scCommand.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPricingCode)
                scCommand.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotFileMSA)
                scCommand.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotFileNVD)
                scCommand.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotFileOrganic)
                scCommand.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = drRow.Item(FieldNamefldLotLevyBIO)
                scCommand.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = drRow.Item(FieldNamefldLotExport)
                scCommand.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotTimeOwned)
                scCommand.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = drRow.Item(FieldNamefldLotVendorBread)
                scCommand.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotBrand)
                scCommand.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = drRow.Item(FieldNamefldLotNLISUploaded)
                scCommand.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAFeedType)
                scCommand.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSANoDaysOnFeed)
                scCommand.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSAVendorDecCount)
                ' The vendor declaration serial is bound as BigInt, so the row value must fit a
                ' 64-bit integer, not just a 32-bit one.
                scCommand.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAVendorDecSerial)
                scCommand.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSANVDSNPrefix)
                scCommand.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = drRow.Item(FieldNamefldLotLineNo)
                ' This is the last of the bound values. Any column added to the statement needs
                ' its own line in this block before ExecuteNonQuery runs.
                scCommand.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = drRow.Item(FieldNamefldEnableHideCredit)

                ' The affected-row count returned here is discarded, so a successful return just
                ' means no exception was raised. A closed connection makes this call throw an
                ' InvalidOperationException. Because no Transaction is assigned to the command,
                ' calling this while the connection has a pending local transaction also throws.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException  'This Catch stops ThreadAbortExceptions being caught by the next Catch.
            ' The bare Throw re-raises the abort with its original stack trace. Because this Catch
            ' comes first, the abort never reaches the generic Catch and is never wrapped into an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' The wrapped exception's message names the table and appends the original message.
            ' The original exception is kept as InnerException, so callers can still inspect a
            ' SqlException number, for example to tell a constraint violation from a timeout.
            Throw New ApplicationException("clsDbLot.Insert: Error inserting record to table ""Lot"": " & ex.Message, ex)
        End Try
    End Sub

End Class
