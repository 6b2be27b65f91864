' Writes one lot record into the Lot table, taking every column value from a caller-supplied
' clsDrLot row, including its lot ID, so the caller chooses the key rather than the database. The
' caller passes a connection that is already open and, when one is active on it, the transaction,
' so this insert can commit or roll back together with other writes. This code never opens,
' commits or closes anything itself. Each value is bound as a typed parameter, read from the row
' through a field-name constant, and then a single ExecuteNonQuery runs the statement. Failures
' come back as an ApplicationException that holds the original error, except thread aborts, which
' pass through untouched.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLot


    '--------------------------------------------------------------------------------------------------
    'method: InsertManualKeys
    'Purpose: Add a fully populated data row to the table
    'Input: connection, transaction if needed, data row
    'Output: none
    '--------------------------------------------------------------------------------------------------
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrLot)

        ' The whole insert sits in one Try, so errors from binding and from executing all reach
        ' the same handler below, and the Using block still disposes the command on the way out.
        Try

            ' The column list and the VALUES list are matched by position: the Nth column receives
            ' the Nth placeholder. Adding, removing or reordering a column therefore means editing
            ' both lists and the matching Parameters.Add below. The names here must match the
            ' table's columns and the placeholder names used in the Add calls exactly as spelled.
            Dim strSQL As String = "INSERT INTO [Lot] ([fldLotID], " &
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
                "[fldEnableHideCredit]) " &
                "VALUES (@fldLotID, @fldDate, @fldLotNumber, @fldDeliveryDate, @fldPen, @fldProducerID, @fldAgentID, @fldNLISMode, @fldSpecieCode, @fldGradeFedCode, @fldHeadCount, @fldHeadCondemned, @fldHeadDOA, @fldTailtag, @fldTrim, @fldNote, @fldDefaultPriceKG, @fldGSTExempt, @fldLevyPerHead, @fldWeighBillNo, @fldMSANo, @fldMSABreedPerc, @fldMSAHGPStatus, @fldMSARinseFlush, @fldMSAMilkFedVealer, @fldMSAHungMethod, @fldLotProcessed, @fldLevyPecentage, @fldMSRequired, @fldLevyPerKilo, @fldTest, @fldComment, @fldLevyPHD, @fldHideCompanyID, @fldMSASaleyard, @fldProcessorID, @fldPrivateKill, @fldFemalePricePenalty, @fldLotOrganicRegistrtionNo, @fldLotServiceKill, @fldLotOrderNo, @fldLotAdjustmentNote, @fldLotAdjustmentPrice, @fldLotAdjustmentGST, @fldPricingCode, @fldLotFileMSA, @fldLotFileNVD, @fldLotFileOrganic, @fldLotLevyBIO, @fldLotExport, @fldLotTimeOwned, @fldLotVendorBread, @fldLotBrand, @fldLotNLISUploaded, @fldMSAFeedType, @fldMSANoDaysOnFeed, @fldMSAVendorDecCount, @fldMSAVendorDecSerial, @fldMSANVDSNPrefix, @fldLotLineNo, @fldEnableHideCredit)"

            ' The command is tied to the caller's connection and transaction. In SqlClient, if the
            ' connection has a pending transaction, a command given Nothing for it is refused at
            ' execution with an InvalidOperationException. The connection must already be open.
            ' Using disposes only the command; the connection and the transaction stay with the
            ' caller.
            Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Changed all the .Add to Add with .Value for security reasons. This may change the behavior of blank query boxes.

                ' If the application bombs here just set a field to nothing and step through each line until there is a error.

                ' --> if the Value of a .Add() command is nothing, we crash with a non-specific error, 
                ' -->    so you have to find the offending .Add()
                ' -->    using Add with .Value yields a more descriptive error message
                ' -->    so that you can find the offending Add()

                cmdTemp.CommandTimeout = 30

                ' Each Add pairs a placeholder with an explicit SqlDbType and gives it the row's
                ' value for that column, fetched through Item by field-name constant. The value is
                ' held as an Object and converted to the declared type only at execution, so a
                ' Long becomes a BigInt and DBNull.Value in the row is sent as SQL NULL. The lot
                ' ID is bound like any other column, which is what lets the caller choose the key.
                cmdTemp.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldLotID)
                ' SQL datetime covers a narrower range than .NET DateTime, so an unset DateTime in
                ' the row, which holds the .NET minimum value, is rejected at execution rather
                ' than stored.
                cmdTemp.Parameters.Add("@fldDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldDate)
                cmdTemp.Parameters.Add("@fldLotNumber", SqlDbType.Int).Value = drRow.Item(FieldNamefldLotNumber)
                cmdTemp.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldDeliveryDate)
                ' No Size is given for VarChar parameters, so SqlClient sizes each one from the
                ' length of its value. Text longer than the column is rejected by the server and
                ' is not checked here.
                cmdTemp.Parameters.Add("@fldPen", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPen)
                cmdTemp.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProducerID)
                cmdTemp.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldAgentID)
                ' Bit parameters take the row's Boolean values, sending True as 1 and False as 0.
                cmdTemp.Parameters.Add("@fldNLISMode", SqlDbType.Bit).Value = drRow.Item(FieldNamefldNLISMode)
                ' SmallInt only holds -32768 to 32767, so a larger number in the row fails when
                ' the command executes, not when it is assigned here.
                cmdTemp.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldSpecieCode)
                cmdTemp.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldGradeFedCode)
                cmdTemp.Parameters.Add("@fldHeadCount", SqlDbType.Int).Value = drRow.Item(FieldNamefldHeadCount)
                cmdTemp.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = drRow.Item(FieldNamefldHeadCondemned)
                cmdTemp.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = drRow.Item(FieldNamefldHeadDOA)
                cmdTemp.Parameters.Add("@fldTailtag", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldTailtag)
                cmdTemp.Parameters.Add("@fldTrim", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldTrim)
                cmdTemp.Parameters.Add("@fldNote", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldNote)
                ' Money parameters carry decimal values, and the money type keeps four decimal
                ' places, so any digits beyond the fourth place are not stored.
                cmdTemp.Parameters.Add("@fldDefaultPriceKG", SqlDbType.Money).Value = drRow.Item(FieldNamefldDefaultPriceKG)
                cmdTemp.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = drRow.Item(FieldNamefldGSTExempt)
                cmdTemp.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = drRow.Item(FieldNamefldLevyPerHead)
                cmdTemp.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = drRow.Item(FieldNamefldWeighBillNo)
                cmdTemp.Parameters.Add("@fldMSANo", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSANo)
                cmdTemp.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldMSABreedPerc)
                cmdTemp.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSAHGPStatus)
                cmdTemp.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSARinseFlush)
                cmdTemp.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSAMilkFedVealer)
                cmdTemp.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAHungMethod)
                cmdTemp.Parameters.Add("@fldLotProcessed", SqlDbType.Bit).Value = drRow.Item(FieldNamefldLotProcessed)
                cmdTemp.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = drRow.Item(FieldNamefldLevyPecentage)
                cmdTemp.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSRequired)
                cmdTemp.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = drRow.Item(FieldNamefldLevyPerKilo)
                cmdTemp.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldTest)
                cmdTemp.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldComment)
                cmdTemp.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = drRow.Item(FieldNamefldLevyPHD)
                cmdTemp.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldHideCompanyID)
                cmdTemp.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSASaleyard)
                cmdTemp.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProcessorID)
                cmdTemp.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = drRow.Item(FieldNamefldPrivateKill)
                cmdTemp.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = drRow.Item(FieldNamefldFemalePricePenalty)
                cmdTemp.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotOrganicRegistrtionNo)
                cmdTemp.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = drRow.Item(FieldNamefldLotServiceKill)
                cmdTemp.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotOrderNo)
                cmdTemp.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotAdjustmentNote)
                cmdTemp.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = drRow.Item(FieldNamefldLotAdjustmentPrice)
                cmdTemp.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = drRow.Item(FieldNamefldLotAdjustmentGST)
                cmdTemp.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPricingCode)
                cmdTemp.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotFileMSA)
                cmdTemp.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotFileNVD)
                cmdTemp.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotFileOrganic)
                cmdTemp.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = drRow.Item(FieldNamefldLotLevyBIO)
                cmdTemp.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = drRow.Item(FieldNamefldLotExport)
                cmdTemp.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotTimeOwned)
                cmdTemp.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = drRow.Item(FieldNamefldLotVendorBread)
                cmdTemp.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldLotBrand)
                cmdTemp.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = drRow.Item(FieldNamefldLotNLISUploaded)
                cmdTemp.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAFeedType)
                cmdTemp.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSANoDaysOnFeed)
                cmdTemp.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = drRow.Item(FieldNamefldMSAVendorDecCount)
                ' This serial is bound as BigInt, unlike the Int count fields around it, so it
                ' accepts values beyond the Int limit of about 2.1 billion.
                cmdTemp.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAVendorDecSerial)
                cmdTemp.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSANVDSNPrefix)
                cmdTemp.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = drRow.Item(FieldNamefldLotLineNo)
                ' This is the last bound value and must stay matched with the final column and
                ' placeholder in strSQL. Every placeholder there needs exactly one Add, or the
                ' statement fails at execution.
                cmdTemp.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = drRow.Item(FieldNamefldEnableHideCredit)

                ' Runs the single INSERT. The returned count of affected rows is not used, so
                ' success is judged only by the absence of an exception. A constraint violation, a
                ' failed conversion of any parameter above, or a timeout after the 30 seconds set
                ' earlier all arrive here as exceptions.
                cmdTemp.ExecuteNonQuery()

            End Using

        Catch excError As Threading.ThreadAbortException

            ' A thread abort is rethrown as it is, ahead of the general handler, so it is not
            ' wrapped. The runtime would raise it again at the end of the catch block anyway.
            Throw

        Catch excError As Exception

            ' Every other failure is wrapped, with the table name placed before the original
            ' message. The original is kept as InnerException, so callers can still read details
            ' such as the SqlException number. Nothing is rolled back here; that is left to
            ' whoever owns the transaction.
            Throw New ApplicationException("clsDbLot.Insert: Error inserting record to table ""Lot"": " & excError.Message, excError)

        Finally

        End Try

    End Sub

End Class
