' Loads rows of the Lot table into a table named "Lot" in a caller's DataSet. Every method selects
' the same fixed column list and differs only in how rows are chosen, how they are sorted and
' which connection runs the query. Rows are chosen in one of three ways: no filter, one lot ID, or
' an array of SqlParameters whose names, minus the leading "@", become the column names of an
' AND-joined WHERE clause. Those columns are compared with =, or with LIKE for string values in
' the Like variants. Every sorted variant passes its sort text through ValidateOrderBy while the
' SQL is built, so a rejected sort fails before any query runs. Only one overload opens its own
' connection; the others use the caller's connection, and one also enlists the caller's
' transaction.
Partial Friend NotInheritable Class clsDbLot

#Region " Fill Methods "

    ''' <summary>
    ''' Reads the lot whose fldLotID equals lngfldLotID, sorted by strOrderBy, on a connection this
    ''' method opens and disposes itself, so the caller needs no connection at all. Rows are added
    ''' to the DataSet's "Lot" table. Calling it again for another ID adds to the rows already there
    ''' rather than replacing them, unless that DataTable has a primary key, in which case rows with
    ''' matching keys are refreshed instead of duplicated.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldLotID As Long)

        Try
            ' ValidateOrderBy runs while this string is built, so a bad sort throws
            ' ArgumentException before any connection is opened. The general Catch below then
            ' wraps it in an ApplicationException, keeping the ArgumentException as the inner
            ' exception.
            Dim strSQL As String = _
              "SELECT " & _
                "[fldLotID], " & _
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
                "[fldEnableHideCredit] " & _
              "FROM [Lot] " & _
              "WHERE [fldLotID] = @fldLotID " & _
              "ORDER BY " & ValidateOrderBy(strOrderBy)


            ' The connection string comes from the shared modGlobals settings rather than from the
            ' caller, so this overload always reads from that configured database and cannot take
            ' part in a caller's transaction.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opening here means a server or login failure surfaces from Open rather than from
                ' Fill; either way it reaches the Catch below and is wrapped.
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Gives the query 30 seconds; a slower query raises a SqlException, which the
                    ' Catch wraps like any other error.
                    scCommand.CommandTimeout = 30

                    ' The ID travels as a parameter, not as text inside the SQL. AddWithValue
                    ' infers the SQL type from the .NET type, so the Long is sent as bigint; an ID
                    ' of 1042 binds @fldLotID to 1042 and the WHERE keeps only rows with that
                    ' value.
                    scCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)


                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Fill creates the "Lot" DataTable if the DataSet lacks one and names its
                        ' columns after the SELECT list. An ID with no matching row adds nothing
                        ' and raises no exception, so callers must check the row count themselves.
                        sdaDataAdapter.Fill(dsDataSet, "Lot")
                    End Using
                End Using
                ' End Using would also close the connection; if anything above throws, only the
                ' Using disposal runs, and the connection is still released.
                scConnection.Close()
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            ' Rethrown as is so a thread abort keeps its own type instead of being caught by the
            ' general handler below and turned into an ApplicationException.
            Throw
        Catch eExcept As Exception
            ' SQL errors, timeouts and a rejected ORDER BY are all wrapped here, with the table
            ' name in the message and the original kept as the inner exception. The message text
            ' names Fill for every overload in this file, so the inner exception's stack trace is
            ' what shows which method was running.
            Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & eExcept.Message, eExcept)
        End Try

    End Sub

    ''' <summary>
    ''' Fills DataSet with all rows from 'Lot' table
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to hold returned data</param>
    ''' <param name="scConnection">SqlConnection to read data from</param>
    ''' <remarks>Throws Exception if error in SQL string</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)

        Try
            ' No WHERE and no ORDER BY, so every row of Lot is read, in whatever order the server
            ' returns them.
            Dim strSQL As String = _
              "SELECT " & _
                "[fldLotID], " & _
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
                "[fldEnableHideCredit] " & _
              "FROM [Lot]"

            ' The caller owns scConnection: this method neither opens, closes nor disposes it. If
            ' it is closed, SqlDataAdapter.Fill opens it for the read and closes it again; if it
            ' is open, it stays open. A connection with a pending local transaction needs the
            ' transaction-taking overload, because SqlCommand refuses to run on such a connection
            ' without its Transaction set.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Reloading into the same DataSet without clearing the "Lot" table first
                    ' leaves the earlier rows in place, and without a primary key on the table
                    ' each reload appends a second copy of every row.
                    sdaDataAdapter.Fill(dsDataSet, "Lot")
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & eExcept.Message, eExcept)
        End Try

    End Sub


    ''' <summary>
    ''' Loads all lots ordered by strOrderBy on the caller's connection. An empty string or
    ''' Nothing leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)

        Try
            ' Same column list as the unfiltered Fill, with the checked strOrderBy as the whole
            ' ORDER BY clause. For strOrderBy "[fldDeliveryDate] DESC, [fldPen]" the query ends in
            ' "FROM [Lot] ORDER BY [fldDeliveryDate] DESC, [fldPen]".
            Dim strSQL As String = _
              "SELECT " & _
                "[fldLotID], " & _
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
                "[fldEnableHideCredit] " & _
              "FROM [Lot] " & _
              "ORDER BY " & ValidateOrderBy(strOrderBy)

            ' Runs on the caller's connection exactly as the unfiltered Fill does, so the same
            ' open, closed and transaction rules apply.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The DataTable keeps rows in the order they arrive, so its row order matches
                    ' the ORDER BY until the caller re-sorts or filters it.
                    sdaDataAdapter.Fill(dsDataSet, "Lot")
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & eExcept.Message, eExcept)
        End Try

    End Sub

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            ' Holds one condition per parameter, in the order the parameters were passed, which is
            ' also their order in the WHERE clause.
            Dim colConditions As New List(Of String)
            Dim pCur As SqlClient.SqlParameter

            ' Build SELECT
            strSQL = _
              "SELECT " & _
                "[fldLotID], " & _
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
                "[fldEnableHideCredit] " & _
              "FROM [Lot]"

            ' Add any parameters as conditions
            For Each pCur In aspParams
                ' The name must start with "@" because the same name serves both as the
                ' placeholder in the SQL and, with the "@" removed, as the column name. Without
                ' the "@" the text would be a bare identifier instead of a placeholder. The check
                ' throws before any SQL runs, and the Catch wraps it.
                If Not pCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pCur.ParameterName)
                End If
                ' Trim strips "@" from both ends, so "@fldPen" yields "[fldPen] = @fldPen". The
                ' column comes only from the parameter name, so the name must match a Lot column
                ' or the server rejects the query. A DBNull value compared with = matches no row,
                ' so this overload cannot select rows where a column is null.
                colConditions.Add("[" & pCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & pCur.ParameterName)
            Next

            ' Add the WHERE clause
            If colConditions.Count > 0 Then
                ' For @fldProducerID and @fldSpecieCode this appends " WHERE [fldProducerID] =
                ' @fldProducerID AND [fldSpecieCode] = @fldSpecieCode". The leading space keeps it
                ' apart from "FROM [Lot]", which has no trailing space.
                strSQL &= " WHERE " & Join(colConditions.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' The caller's SqlParameter objects are attached to this command as they are, so
                ' their values, types and sizes reach the server unchanged. A SqlParameter can
                ' belong to only one SqlParameterCollection, so objects already attached to
                ' another command are refused here. The resulting exception is wrapped by the
                ' Catch.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The placeholder names in the WHERE text and the names in the parameter
                    ' collection are the same strings, which is what binds each value to its
                    ' condition.
                    sdaDataAdapter.Fill(dsDataSet, "Lot")
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            ' A missing "@", an unknown column name and a server error all end up here as the
            ' inner exception of the same kind of ApplicationException.
            Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & eExcept.Message, eExcept)
        End Try

    End Sub


    ''' <summary>
    ''' Same filtering as the equality Fill overload, plus a sort. An empty strOrderBy leaves the
    ''' rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            ' Builds the same AND-joined equality WHERE as the parameter Fill, then appends ORDER
            ' BY after it, since SQL only accepts ORDER BY after the WHERE clause.
            Dim strSQL As String
            Dim colConditions As New List(Of String)
            Dim pCur As SqlClient.SqlParameter

            ' Build SELECT
            strSQL = _
              "SELECT " & _
                "[fldLotID], " & _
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
                "[fldEnableHideCredit] " & _
              "FROM [Lot]"

            ' Add any parameters as conditions
            For Each pCur In aspParams
                ' Checked before the name is used, for the same reason as in the parameter Fill:
                ' the one name is both placeholder and column.
                If Not pCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pCur.ParameterName)
                End If
                ' Parameters are compared with = even when their value is a string, so a % in a
                ' value is matched literally here. FillLikeSort is the sorting variant that treats
                ' string values as patterns.
                colConditions.Add("[" & pCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & pCur.ParameterName)
            Next

            ' Add the WHERE clause
            If colConditions.Count > 0 Then
                ' When no parameters are passed there is no WHERE, and the ORDER BY follows FROM
                ' [Lot] directly, giving every row, sorted.
                strSQL &= " WHERE " & Join(colConditions.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Added after the SQL text is final; each value binds by name, so the order of the
                ' parameters does not affect the binding.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Lot")
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & eExcept.Message, eExcept)
        End Try

    End Sub

    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            Dim colConditions As New List(Of String)
            Dim pCur As SqlClient.SqlParameter

            strSQL = _
              "SELECT " & _
                "[fldLotID], " & _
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
                "[fldEnableHideCredit] " & _
              "FROM [Lot]"

            ' Add any parameters as conditions
            For Each pCur In aspParams
                If Not pCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pCur.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A parameter typed as NVarChar but holding Nothing or DBNull.Value is
                ' not a String, so it gets =; a number held in a string, such as "5", gets LIKE.
                If TypeOf pCur.Value Is String Then
                    ' For @fldPen holding "B%" this adds "[fldPen] LIKE @fldPen". In SQL Server
                    ' the underscore and square brackets are also LIKE wildcards, so a value
                    ' containing them can match more than its literal text.
                    colConditions.Add("[" & pCur.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pCur.ParameterName)
                Else
                    ' For @fldProducerID holding the Long 17 this adds "[fldProducerID] =
                    ' @fldProducerID".
                    colConditions.Add("[" & pCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & pCur.ParameterName)
                End If
            Next

            ' Add the WHERE clause
            If colConditions.Count > 0 Then
                ' Both kinds of condition are joined the same way, for example " WHERE [fldPen]
                ' LIKE @fldPen AND [fldProducerID] = @fldProducerID".
                strSQL &= " WHERE " & Join(colConditions.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Each value is sent as a typed parameter, so pattern text is never pasted into
                ' the SQL; only the wildcard meaning of its characters applies.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Lot")
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & eExcept.Message, eExcept)
        End Try

    End Sub

    ''' <summary>
    ''' Pattern filter as in FillLike, followed by the ORDER BY built from strOrderBy. strOrderBy
    ''' may be empty, which leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Combines FillLike's conditions with a sort. ValidateOrderBy is called only after the
        ' conditions are built, so when both a parameter name and the sort are wrong, the missing
        ' "@" is the error reported.
        Try
            Dim strSQL As String
            Dim colConditions As New List(Of String)
            Dim pCur As SqlClient.SqlParameter

            strSQL = _
              "SELECT " & _
                "[fldLotID], " & _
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
                "[fldEnableHideCredit] " & _
              "FROM [Lot]"

            ' Add any parameters as conditions
            For Each pCur In aspParams
                If Not pCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pCur.ParameterName)
                End If
                If TypeOf pCur.Value Is String Then
                    colConditions.Add("[" & pCur.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pCur.ParameterName)
                Else
                    colConditions.Add("[" & pCur.ParameterName.Trim(New Char() {"@"c}) & "] = " & pCur.ParameterName)
                End If
            Next

            ' Add the WHERE clause
            If colConditions.Count > 0 Then
                ' The ORDER BY is appended whether or not a WHERE was added, so with no parameters
                ' every row comes back, sorted.
                strSQL &= " WHERE " & Join(colConditions.ToArray, " AND ")
            End If

            ' Add the ORDER BY clause
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Lot")
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            ' A parameter-name error, an ORDER BY rejection and a SQL error all reach this
            ' handler, each kept as the inner exception.
            Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & eExcept.Message, eExcept)
        End Try

    End Sub


    ''' <summary>
    ''' Reads the lot with the given fldLotID on the caller's connection with no ORDER BY. It is the
    ''' unsorted counterpart of the FillSort overload that takes both a connection and an ID.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldLotID As Long)

        Try
            Dim strSQL As String = _
              "SELECT " & _
                "[fldLotID], " & _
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
                "[fldEnableHideCredit] " & _
              "FROM [Lot] " & _
              "WHERE [fldLotID] = @fldLotID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' Binds as in the self-connecting FillSort: the Long becomes a bigint parameter,
                ' and an ID with no row gives an empty result rather than an error.
                scCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Lot")
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & eExcept.Message, eExcept)
        End Try

    End Sub

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldLotID As Long)

        Try
            Dim strSQL As String = _
              "SELECT " & _
                "[fldLotID], " & _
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
                "[fldEnableHideCredit] " & _
              "FROM [Lot] " & _
              "WHERE [fldLotID] = @fldLotID " & _
              "ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                ' The parameter is added after the SQL text, including the checked ORDER BY, is
                ' complete; only the ID is parameterised, while the sort text goes into the SQL as
                ' it stands.
                scCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "Lot")
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & eExcept.Message, eExcept)
        End Try

    End Sub

    ''' <summary>
    ''' Fills DataSet with rows from 'Lot' table using supplied transaction
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to hold returned data</param>
    ''' <param name="scConnection">SqlConnection to read data from</param>
    ''' <param name="stTransaction">SqlTransaction to execute select within</param>
    ''' <remarks>Throws Exception if error in SQL string</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        Try
            ' Reads every Lot row inside the caller's transaction, so rows that transaction has
            ' inserted or changed but not yet committed are visible to this read.
            Dim strSQL As String = _
              "SELECT " & _
                "[fldLotID], " & _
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
                "[fldEnableHideCredit] " & _
              "FROM [Lot]"

            ' The transaction must belong to scConnection, or SqlCommand refuses to run. On a
            ' connection with a pending local transaction, this is the overload that can read,
            ' since the plain Fill's command carries no transaction. Committing or rolling back
            ' stays with the caller.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' A later rollback by the caller does not touch the DataSet, so rows loaded
                    ' here stay in it even if the transaction that produced them is undone.
                    sdaDataAdapter.Fill(dsDataSet, "Lot")
                End Using
            End Using

        Catch eExcept As System.Threading.ThreadAbortException
            ' Rethrown unchanged, as in the other overloads, so a thread abort is never disguised
            ' as a data error.
            Throw
        Catch eExcept As Exception
            Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & eExcept.Message, eExcept)
        End Try

    End Sub

    ''' <summary>
    ''' Accepts only column names, brackets, commas, spaces and sort keywords in an ORDER BY list
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' The pattern accepts a comma-separated list of column names, plain or bracketed and
        ' optionally dot-qualified, each followed by an optional ASC or DESC. For example,
        ' "[fldDate] DESC, fldLotNumber" passes, while anything with a quote, semicolon, dash,
        ' parenthesis or further words after a column is rejected.
        Dim strIdent As String = "(?:\[[\w\s]+\]|\w+)"
        ' strIdent matches one name part: either bracketed word characters and spaces, such as
        ' [Lot Date], or a run of word characters, such as fldPen. strItem allows dot-joined
        ' parts, so Lot.fldPen and [Lot].[fldPen] each count as one column, followed by an
        ' optional ASC or DESC after at least one whitespace character.
        Dim strItem As String = strIdent & "(?:\." & strIdent & ")*(?:\s+(?:ASC|DESC))?"
        ' The pattern is anchored at both ends and its outer group is optional, so an empty or
        ' all-blank string matches, while any disallowed character fails the whole match. Nothing
        ' skips the test entirely. IgnoreCase lets "desc" and "Asc" pass. For example, "fldDate
        ' desc,fldPen" matches as two items, and "fldDate DESC DESC" fails because only one
        ' keyword may follow a column.
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:" & strItem & "\s*(?:,\s*" & strItem & "\s*)*)?$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' This is thrown inside each caller's Try block. Callers therefore receive an
            ' ApplicationException whose inner exception is this ArgumentException, and no query
            ' has run at that point.
            Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The text is returned unchanged, so letter case and spacing reach the SQL exactly as
        ' given. Nothing or blank text becomes "(SELECT NULL)".
        Return OrderByTerm(strOrderBy)
    End Function
#End Region

End Class
