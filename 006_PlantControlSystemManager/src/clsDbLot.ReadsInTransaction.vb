' Reads rows of the Lot table through a connection and transaction that the caller supplies and
' owns, returning them as a clsDtLot table or a clsDsLot dataset. Every method sends the same
' fixed column list and differs only in the WHERE and ORDER BY clauses it adds. Filters come from
' a lot ID or from caller-built SqlParameter objects, whose names double as column names. Any sort
' text is first checked by IsValidOrderBy, because it is spliced into the SQL as raw text.
' Failures come back as ApplicationException with the cause kept as InnerException, except
' ThreadAbortException, which passes through.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbLot

#Region "Methods"

    ''' <summary>
    ''' The Nothing test short-circuits before Regex.IsMatch, which would throw
    ''' ArgumentNullException on a null input. A failed check therefore always reaches the caller's
    ''' own ArgumentException path instead.
    ''' </summary>
    Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean
        ' Only column names, each with an optional ASC or DESC, are allowed. An empty string
        ' fails because the pattern needs at least one character. For example "[fldLotNumber]
        ' DESC, fldDate" passes, while "fldDate;" fails on the ';'. The names are not checked
        ' against the table, so an unknown column passes here and fails at the server.
        Return strOrderBy IsNot Nothing AndAlso Regex.IsMatch(strOrderBy, SortListPattern)
    End Function

    ''' <summary>
    ''' Returns the rows whose fldLotID equals the given ID, sorted by strOrderBy, in a typed
    ''' clsDtLot table rather than a dataset. If no row matches, the table is returned empty and no
    ''' error is raised.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLotID As Long) As clsDtLot
        Try
            ' The check runs inside the Try, so the ArgumentException is caught below and reaches
            ' the caller wrapped in an ApplicationException, with the ArgumentException as its
            ' InnerException.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            Dim strSQL As String
            ' The sort text is appended as-is after the parameterised WHERE clause. Only text that
            ' passed IsValidOrderBy reaches this line, so the check above must stay before it.
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot] WHERE [fldLotID] = @fldLotID ORDER BY " & strOrderBy
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds. A query running longer fails with a SqlException,
                ' which the generic Catch wraps like any other error.
                cmdToExecute.CommandTimeout = 30
                ' A Long value makes AddWithValue infer a bigint parameter for @fldLotID.
                cmdToExecute.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim dtToReturn As New clsDtLot
                    ' Fill loads the rows straight into the clsDtLot instance, so the caller
                    ' receives the same object that was filled.
                    adpToFill.Fill(dtToReturn)
                    Return dtToReturn
                End Using
            End Using
        Catch exb As System.Threading.ThreadAbortException
            ' Rethrowing here keeps ThreadAbortException unwrapped; without this clause the
            ' generic Catch below would turn it into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Wraps every other failure, including the ArgumentException from a bad sort order,
            ' and passes the original exception as InnerException so its details and stack are
            ' kept.
            Throw New System.ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads every row of Lot with no filter or sort, so the size of the result grows with the
    ''' whole table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsLot
        ' Declared outside the Try so that it can be returned after End Try. Every exception path
        ' rethrows, so the Return is reached only after Fill has succeeded.
        Dim dsToReturn As clsDsLot
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot]"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    dsToReturn = New clsDsLot
                    ' Rows go into the dataset table named "Lot", which the adapter adds if the
                    ' dataset has none. A different name here would leave the rows in a table
                    ' other than the one the caller reads.
                    adpToFill.Fill(dsToReturn, "Lot")
                End Using
            End Using
        Catch exb As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbLot.GetDataSet: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
        ' Returns the filled dataset; its Lot table is empty when the table holds no rows.
        Return dsToReturn
    End Function

    ''' <summary>
    ''' Same as the unfiltered GetDataSet, but appends ORDER BY with the caller's sort text after it
    ''' passes IsValidOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsLot
        Dim dsToReturn As clsDsLot
        Try
            ' As in GetDataTableSort, a rejected sort order is raised inside the Try and reaches
            ' the caller wrapped in ApplicationException. No SQL is sent in that case.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            Dim strSQL As String
            ' The sort text is concatenated, not parameterised. SQL Server does not accept a
            ' column list as a parameter value, so the regex check is the only gate on this text.
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot] ORDER BY " & strOrderBy
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    dsToReturn = New clsDsLot
                    adpToFill.Fill(dsToReturn, "Lot")
                End Using
            End Using
        Catch exb As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbLot.GetDataSet: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
        Return dsToReturn
    End Function

    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsLot
        Dim dsToReturn As clsDsLot
        Try
            Dim strSQL As String
            Dim spToUse As SqlParameter
            Dim lsParts As New List(Of String)
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot]"
            ' Parameter objects are used in the order given, and the SQL conditions follow that
            ' order. A Nothing element fails on ParameterName and comes back wrapped in
            ' ApplicationException.
            For Each spToUse In aspParams
                ' The leading '@' is required because the same name is written into the SQL as the
                ' placeholder. A name without it could not be matched to its value when the
                ' command runs.
                If Not spToUse.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spToUse.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so "@fldLotNumber" becomes
                ' "[fldLotNumber] = @fldLotNumber". A name that is not a Lot column passes this
                ' loop and fails only at the server.
                lsParts.Add("[" & spToUse.ParameterName.Trim(New Char() {"@"c}) & "] = " & spToUse.ParameterName)
            Next spToUse
            ' With no parameters the list stays empty and no WHERE is added, so the call returns
            ' the whole table, the same as the unfiltered GetDataSet.
            If lsParts.Count > 0 Then
                strSQL &= " WHERE " & Join(lsParts.ToArray, " AND ")
            End If
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached to this command, so their
                ' values and types are sent exactly as the caller set them.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    dsToReturn = New clsDsLot
                    adpToFill.Fill(dsToReturn, "Lot")
                End Using
            End Using
        Catch exb As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbLot.GetDataSet: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
        Return dsToReturn
    End Function

    ''' <summary>
    ''' Combines the equality filter of the ParamArray GetDataSet with a caller-supplied sort. The
    ''' SQL is built as SELECT, then WHERE, then ORDER BY, which is the order SQL Server requires.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsLot
        Dim dsToReturn As clsDsLot
        Try
            Dim strSQL As String
            Dim spToUse As SqlParameter
            Dim lsParts As New List(Of String)
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot]"
            For Each spToUse In aspParams
                If Not spToUse.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spToUse.ParameterName)
                End If
                lsParts.Add("[" & spToUse.ParameterName.Trim(New Char() {"@"c}) & "] = " & spToUse.ParameterName)
            Next spToUse
            If lsParts.Count > 0 Then
                strSQL &= " WHERE " & Join(lsParts.ToArray, " AND ")
            End If
            ' The sort check comes after the WHERE text is built but before anything runs. A
            ' parameter lacking '@' is therefore reported before a bad sort order, and either
            ' failure stops the query from being sent.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            ' This is appended last, so the ORDER BY follows the optional WHERE whether or not any
            ' parameters were given.
            strSQL &= " ORDER BY " & strOrderBy
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    dsToReturn = New clsDsLot
                    adpToFill.Fill(dsToReturn, "Lot")
                End Using
            End Using
        Catch exb As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbLot.GetDataSet: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
        Return dsToReturn
    End Function

    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsLot
        Dim dsToReturn As clsDsLot
        Try
            Dim strSQL As String
            Dim spToUse As SqlParameter
            Dim lsParts As New List(Of String)
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot]"
            For Each spToUse In aspParams
                If Not spToUse.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spToUse.ParameterName)
                End If
                ' The choice depends on the runtime type of Value. A Nothing or DBNull value, or
                ' any number or date, is not a String, so it takes the = branch.
                If TypeOf spToUse.Value Is String Then
                    ' A string with no wildcard characters matches the same rows = would, apart
                    ' from trailing-space handling. A value containing '%' or '_' is treated as a
                    ' pattern, not as literal text.
                    lsParts.Add("[" & spToUse.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spToUse.ParameterName)
                Else
                    lsParts.Add("[" & spToUse.ParameterName.Trim(New Char() {"@"c}) & "] = " & spToUse.ParameterName)
                End If
            Next spToUse
            If lsParts.Count > 0 Then
                strSQL &= " WHERE " & Join(lsParts.ToArray, " AND ")
            End If
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    dsToReturn = New clsDsLot
                    adpToFill.Fill(dsToReturn, "Lot")
                End Using
            End Using
        Catch exb As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbLot.GetDataSet: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
        Return dsToReturn
    End Function

    ''' <summary>
    ''' Applies the same LIKE-or-equals filter as GetDataSetLike and then appends a validated ORDER
    ''' BY. Zero parameters mean every row, sorted.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsLot
        Dim dsToReturn As clsDsLot
        Try
            Dim strSQL As String
            Dim spToUse As SqlParameter
            Dim lsParts As New List(Of String)
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot]"
            For Each spToUse In aspParams
                If Not spToUse.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spToUse.ParameterName)
                End If
                ' Each parameter is treated the same way as in GetDataSetLike, so a mixed call
                ' such as a string @fldPen with a numeric @fldAgentID gives "[fldPen] LIKE @fldPen
                ' AND [fldAgentID] = @fldAgentID".
                If TypeOf spToUse.Value Is String Then
                    lsParts.Add("[" & spToUse.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spToUse.ParameterName)
                Else
                    lsParts.Add("[" & spToUse.ParameterName.Trim(New Char() {"@"c}) & "] = " & spToUse.ParameterName)
                End If
            Next spToUse
            If lsParts.Count > 0 Then
                strSQL &= " WHERE " & Join(lsParts.ToArray, " AND ")
            End If
            ' The sort check comes after the filter loop, as in GetDataSetSort, so a missing '@'
            ' is reported first and neither failure sends any SQL.
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If
            ' Appended after the optional WHERE, keeping SELECT, WHERE and ORDER BY in the order
            ' the server expects.
            strSQL &= " ORDER BY " & strOrderBy
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    dsToReturn = New clsDsLot
                    adpToFill.Fill(dsToReturn, "Lot")
                End Using
            End Using
        Catch exb As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbLot.GetDataSet: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
        Return dsToReturn
    End Function

    ''' <summary>
    ''' Filters on a single lot ID and returns a dataset. If the ID matches nothing, the dataset's
    ''' Lot table is empty and no exception is raised.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLotID As Long) As clsDsLot
        Dim dsToReturn As clsDsLot
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot] WHERE [fldLotID] = @fldLotID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Only the ID travels as a parameter; the rest of the statement is fixed text, and
                ' no sort is applied.
                cmdToExecute.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    dsToReturn = New clsDsLot
                    adpToFill.Fill(dsToReturn, "Lot")
                End Using
            End Using
        Catch exb As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbLot.GetDataSet: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
        Return dsToReturn
    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet with a lot ID and returns the same dataset shape. Only the
    ''' method name in the error message differs, so callers can tell which entry point failed.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLotID As Long) As clsDsLot
        Dim dsToReturn As clsDsLot
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot] WHERE [fldLotID] = @fldLotID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    dsToReturn = New clsDsLot
                    adpToFill.Fill(dsToReturn, "Lot")
                End Using
            End Using
        Catch exb As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' As elsewhere, the server or connection error is kept as InnerException beneath this
            ' message.
            Throw New System.ApplicationException("clsDbLot.GetRecord: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
        ' Callers must check the row count of the Lot table themselves, because an absent lot
        ' gives an empty table, not an error or Nothing.
        Return dsToReturn
    End Function

#End Region

End Class
