' Reads rows of the Lot table on a connection and transaction the caller supplies. It returns
' either one typed clsDrLot row or a whole clsDtLot table. Every method selects the same fixed
' column list. They differ only in how the WHERE and ORDER BY parts are built: no filter, a single
' fldLotID key, or criteria derived from SqlParameter names, optionally with LIKE for string
' values and with caller ORDER BY text checked against SortListPattern. Each query runs through a
' SqlDataAdapter with a 30-second timeout. Any failure other than a thread abort is rethrown as an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLot

#Region " LINQ GET methods "
    ''' <summary>
    ''' Returns the first Lot row that matches all given parameters, or Nothing when none match.
    ''' Each parameter's name without its '@' must be a Lot column name. String values are compared
    ''' with LIKE and other values with =, and all conditions are joined with AND. With no
    ''' parameters there is no WHERE, and the first row of the whole table comes back. No ORDER BY
    ''' is sent, so when several rows match, the server decides which one comes first.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrLot
        Dim drRecord As clsDrLot = Nothing
        Dim strSQL As String
        Dim spParam As SqlParameter
        Try
            ' Holds one condition per parameter, in the order the parameters were passed; it stays
            ' empty when the ParamArray is empty.
            Dim astrCriteria As New List(Of String)
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], " _
                + "[fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " _
                + "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], " _
                + "[fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], " _
                + "[fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " _
                + "[fldLotProcessed], [fldLevyPecentage], " _
                + "[fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " _
                + "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], " _
                + "[fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " _
                + "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " _
                + "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], " _
                + "[fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], " _
                + "[fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
                + "FROM [Lot]"
            For Each spParam In aspParams
                ' The column name is derived by stripping '@' from the parameter name. A name
                ' without it, such as fldPen, would make the SQL text compare a column to itself
                ' instead of to a parameter. So it is rejected here, before any SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' A Value of "12%" for @fldLotNumber yields "[fldLotNumber] LIKE @fldLotNumber",
                ' which matches 12, 120 or 12A. A Long 7 for @fldProducerID yields
                ' "[fldProducerID] = @fldProducerID". The test uses the runtime type of Value, so
                ' Nothing or DBNull.Value takes the equality branch, and a number passed as text
                ' takes the LIKE branch.
                If TypeOf spParam.Value Is String Then
                    ' Build LIKE criteria against string fields for WILDCARD Expressions
                    astrCriteria.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] " _
                        + "LIKE " + spParam.ParameterName)
                Else
                    ' Build equalilty criteria
                    astrCriteria.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] " _
                        + "= " + spParam.ParameterName)
                End If
            Next ' Next SqlParam
            ' Two parameters @fldProducerID and @fldAgentID produce " WHERE [fldProducerID] =
            ' @fldProducerID AND [fldAgentID] = @fldAgentID".
            If astrCriteria.Count > 0 Then
                ' Add WHERE conditions with "AND" boolean operator
                strSQL += (" WHERE " + Join(astrCriteria.ToArray(), " AND "))
            End If

            ' stTransaction must belong to scConnection. SqlClient refuses to run a command on a
            ' connection with a pending local transaction unless the command is enlisted in that
            ' transaction, so Nothing is acceptable only when none is open.
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The value is in seconds. A slower query ends in a timeout SqlException, which
                ' the general catch below wraps.
                scmdSelect.CommandTimeout = 30
                ' The caller's own SqlParameter objects become members of this command's
                ' collection. The same instances therefore cannot be added to another command
                ' while they remain here, so pass fresh parameters on each call.
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    Using dtData As New clsDtLot()
                        ' Fill matches result columns to clsDtLot's columns by name.
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' The cast relies on clsDtLot creating its rows as clsDrLot. The
                            ' reference is taken before the Using block disposes the table, and
                            ' the row keeps its link to that table.
                            drRecord = CType(dtData.Rows(0), clsDrLot)
                        End If
                    End Using ' dtData
                End Using ' sdaAdapter
            End Using ' scmdSelect
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that the general handler below does not
            ' disguise it as a data-access error.
            Throw
        Catch ex As Exception
            ' This also catches the ApplicationException raised above for a missing '@'. Callers
            ' therefore always see one wrapper, with the original SqlException or
            ' ApplicationException as InnerException and its message appended after the table
            ' name.
            Throw New ApplicationException("clsDbLot.GetDataRow: Error retrieving data from table ""Lot"": " + ex.Message, ex)
        End Try
        ' Nothing here means no row matched, so callers must test for it before reading fields.
        Return drRecord
    End Function

    ''' <summary>
    ''' Looks up one Lot by fldLotID and returns it as a typed row, or Nothing when no row has that
    ''' ID. The criterion is fixed text, so none of the parameter-name rules of the Like variant
    ''' apply.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ByVal lngfldLotID As Long) As clsDrLot
        Dim drRecord As clsDrLot = Nothing
        Dim strSQL As String
        Try

            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], " _
                + "[fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " _
                + "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], " _
                + "[fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], " _
                + "[fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " _
                + "[fldLotProcessed], [fldLevyPecentage], " _
                + "[fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " _
                + "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], " _
                + "[fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " _
                + "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " _
                + "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], " _
                + "[fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], " _
                + "[fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
                + "FROM [Lot] " _
                + "WHERE [fldLotID] = @fldLotID"
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                ' AddWithValue infers BigInt from the Long argument. The key is therefore sent as
                ' a typed value and never spliced into the SQL text.
                scmdSelect.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    Using dtData As New clsDtLot()
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' If several rows ever share the ID, only the first one returned is
                            ' kept and the rest are discarded with the table.
                            drRecord = CType(dtData.Rows(0), clsDrLot)
                        End If
                    End Using ' dtData
                End Using ' sdaAdapter
            End Using ' scmdSelect

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLot.GetDataRow: Error retrieving data from table ""Lot"": " + ex.Message, ex)
        End Try
        Return drRecord
    End Function


    ''' <summary>
    ''' Returns every row of Lot as a new clsDtLot, unfiltered and in no guaranteed order. An empty
    ''' Lot table gives an empty clsDtLot, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction) As clsDtLot
        Dim dtDataTable As clsDtLot
        Dim strSQL As String

        Try
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], " _
                + "[fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " _
                + "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], " _
                + "[fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], " _
                + "[fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " _
                + "[fldLotProcessed], [fldLevyPecentage], " _
                + "[fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " _
                + "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], " _
                + "[fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " _
                + "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " _
                + "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], " _
                + "[fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], " _
                + "[fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
                + "FROM [Lot]"
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    ' The table is not in a Using block because ownership passes to the caller.
                    ' The Try is left only by returning this filled table or by throwing.
                    dtDataTable = New clsDtLot
                    sdaAdapter.Fill(dtDataTable)
                End Using ' sdaAdapter
            End Using ' scmdSelect

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " + ex.Message, ex)
        End Try
        ' Only reached after a successful Fill, so the returned table is never Nothing.
        Return dtDataTable
    End Function

    ''' <summary>
    ''' Same query as the unfiltered GetDataTable, with the caller's ORDER BY text appended once it
    ''' passes the pattern check.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction) As clsDtLot
        Dim dtDataTable As clsDtLot
        Dim strSQL As String

        Try
            ' strOrderBy is spliced into the SQL text unchanged, so it may hold only column
            ' names, each with an optional ASC or DESC. "[fldDate] DESC, [fldLotNumber]" passes.
            ' Nothing, an empty string, or text with a quote, semicolon, parenthesis or minus
            ' sign raises ApplicationException before any query is sent.
            If Not Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListPattern) Then
                ' Because this is thrown inside the Try, callers receive it wrapped in a second
                ' ApplicationException carrying the GetDataTable prefix.
                Throw New ApplicationException("Invalid ORDER BY clause: " + strOrderBy)
            End If
            ' With strOrderBy "[fldDate] DESC, [fldLotNumber]" the text ends "... FROM [Lot] ORDER
            ' BY [fldDate] DESC, [fldLotNumber]".
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], " _
                + "[fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " _
                + "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], " _
                + "[fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], " _
                + "[fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " _
                + "[fldLotProcessed], [fldLevyPecentage], " _
                + "[fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " _
                + "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], " _
                + "[fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " _
                + "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " _
                + "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], " _
                + "[fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], " _
                + "[fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
                + "FROM [Lot] ORDER BY " & strOrderBy
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dtDataTable = New clsDtLot
                    sdaAdapter.Fill(dtDataTable)
                End Using ' sdaAdapter
            End Using ' scmdSelect

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " + ex.Message, ex)
        End Try
        Return dtDataTable
    End Function

    ''' <summary>
    ''' Returns every Lot row whose columns equal all the given parameters, joined with AND. Unlike
    ''' the Like variants, strings are also compared with =, so '%' or '_' in a value matches only
    ''' that character literally. With no parameters the WHERE is omitted and the whole table is
    ''' returned.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtLot
        Dim dtDataTable As clsDtLot
        Dim strSQL As String
        Dim spParam As SqlParameter
        Try
            Dim astrCriteria As New List(Of String)
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], " _
                + "[fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " _
                + "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], " _
                + "[fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], " _
                + "[fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " _
                + "[fldLotProcessed], [fldLevyPecentage], " _
                + "[fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " _
                + "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], " _
                + "[fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " _
                + "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " _
                + "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], " _
                + "[fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], " _
                + "[fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
                + "FROM [Lot]"
            ' Parameter order fixes only the order of the AND terms, which does not change which
            ' rows match.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' Build equalilty criteria only, considereded not applicable for LIKE
                astrCriteria.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] " _
                    + "= " + spParam.ParameterName)
            Next ' Next SqlParam
            ' An empty criteria list leaves the statement without WHERE, so passing no parameters
            ' reads the whole table.
            If astrCriteria.Count > 0 Then
                ' Add WHERE conditions with "AND" boolean operator
                strSQL += (" WHERE " + Join(astrCriteria.ToArray(), " AND "))
            End If

            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                ' The names bound here are exactly those referenced in the WHERE text, because
                ' both come from the same array.
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dtDataTable = New clsDtLot
                    ' Fill on a fresh table appends only the rows this query returns.
                    sdaAdapter.Fill(dtDataTable)
                End Using ' sdaAdapter
            End Using ' scmdSelect
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " + ex.Message, ex)
        End Try
        Return dtDataTable
    End Function

    ''' <summary>
    ''' Combines the equality filter of the parameter GetDataTable with a checked ORDER BY. The
    ''' parameters are validated and the WHERE is built before strOrderBy is checked, so a bad
    ''' parameter name is reported before bad sort text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
      ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtLot
        Dim dtDataTable As clsDtLot
        Dim strSQL As String
        Dim spParam As SqlParameter
        Try
            Dim astrCriteria As New List(Of String)
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], " _
                + "[fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " _
                + "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], " _
                + "[fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], " _
                + "[fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " _
                + "[fldLotProcessed], [fldLevyPecentage], " _
                + "[fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " _
                + "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], " _
                + "[fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " _
                + "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " _
                + "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], " _
                + "[fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], " _
                + "[fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
                + "FROM [Lot]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' Build equalilty criteria only, considereded not applicable for LIKE
                astrCriteria.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] " _
                    + "= " + spParam.ParameterName)
            Next ' Next SqlParam
            If astrCriteria.Count > 0 Then
                ' Add WHERE conditions with "AND" boolean operator
                strSQL += (" WHERE " + Join(astrCriteria.ToArray(), " AND "))
            End If
            ' There is no default ordering. Nothing or empty text fails here, so a caller that
            ' wants a filtered but unsorted table must use GetDataTable instead.
            If Not Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " + strOrderBy)
            End If
            ' ORDER BY has to follow the WHERE, so it is appended only after the criteria.
            ' Example: @fldProducerID = 7 and "[fldDate] DESC" give "... FROM [Lot] WHERE
            ' [fldProducerID] = @fldProducerID ORDER BY [fldDate] DESC".
            strSQL = strSQL & " ORDER BY " & strOrderBy
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                ' The parameters are added after the full text is complete. Their names must match
                ' those in the WHERE, and the ORDER BY text references none of them.
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dtDataTable = New clsDtLot
                    sdaAdapter.Fill(dtDataTable)
                End Using ' sdaAdapter
            End Using ' scmdSelect
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " + ex.Message, ex)
        End Try
        Return dtDataTable
    End Function
    ''' <summary>
    ''' Returns every Lot row matching all the parameters, using LIKE for string values and =
    ''' otherwise, as GetDataRowLike does, but keeping every match instead of the first. A string
    ''' with no '%' or '_' still goes through LIKE and then behaves much like an equality test.
    ''' "A_1" matches AB1 or AC1, because '_' stands for any single character.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtLot
        Dim dtDataTable As clsDtLot
        Dim strSQL As String
        Dim spParam As SqlParameter
        Try
            Dim astrCriteria As New List(Of String)
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], " _
                + "[fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " _
                + "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], " _
                + "[fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], " _
                + "[fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " _
                + "[fldLotProcessed], [fldLevyPecentage], " _
                + "[fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " _
                + "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], " _
                + "[fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " _
                + "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " _
                + "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], " _
                + "[fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], " _
                + "[fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
                + "FROM [Lot]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' The branch follows the runtime type of Value, not the parameter's SqlDbType. So
                ' "7" passed as text is compared with LIKE, while 7 passed as an Integer is
                ' compared with =.
                If TypeOf spParam.Value Is String Then
                    ' Build LIKE criteria against string fields for WILDCARD Expressions
                    astrCriteria.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] " _
                        + "LIKE " + spParam.ParameterName)
                Else
                    ' Build equalilty criteria
                    astrCriteria.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] " _
                        + "= " + spParam.ParameterName)
                End If
            Next ' Next SqlParam
            ' Every condition must hold, so a LIKE term and an equality term together narrow the
            ' result rather than widen it.
            If astrCriteria.Count > 0 Then
                ' Add WHERE conditions with "AND" boolean operator
                strSQL += (" WHERE " + Join(astrCriteria.ToArray(), " AND "))
            End If

            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                ' The same instances were used above to build the text, so every name in the WHERE
                ' has a bound value.
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dtDataTable = New clsDtLot
                    sdaAdapter.Fill(dtDataTable)
                End Using ' sdaAdapter
            End Using ' scmdSelect
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " + ex.Message, ex)
        End Try
        Return dtDataTable
    End Function

    ''' <summary>
    ''' Works like GetDataTableLike, plus an ORDER BY that is checked against SortListPattern after
    ''' the WHERE has been built.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsDtLot
        Dim dtDataTable As clsDtLot
        Dim strSQL As String
        Dim spParam As SqlParameter
        Try
            Dim astrCriteria As New List(Of String)
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], " _
                + "[fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " _
                + "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], " _
                + "[fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], " _
                + "[fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " _
                + "[fldLotProcessed], [fldLevyPecentage], " _
                + "[fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " _
                + "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], " _
                + "[fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " _
                + "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " _
                + "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], " _
                + "[fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], " _
                + "[fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
                + "FROM [Lot]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    ' Build LIKE criteria against string fields for WILDCARD Expressions
                    astrCriteria.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] " _
                        + "LIKE " + spParam.ParameterName)
                Else
                    ' Build equalilty criteria
                    astrCriteria.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] " _
                        + "= " + spParam.ParameterName)
                End If
            Next ' Next SqlParam
            If astrCriteria.Count > 0 Then
                ' Add WHERE conditions with "AND" boolean operator
                strSQL += (" WHERE " + Join(astrCriteria.ToArray(), " AND "))
            End If
            ' Parameters cannot stand in for column names in ORDER BY, so the text is validated
            ' rather than bound. A failure here is raised only after every parameter name has
            ' passed its own check.
            If Not Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " + strOrderBy)
            End If
            ' @fldLotNumber = "12%" and "[fldLotNumber] ASC" give "... WHERE [fldLotNumber] LIKE
            ' @fldLotNumber ORDER BY [fldLotNumber] ASC".
            strSQL = strSQL & " ORDER BY " & strOrderBy
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dtDataTable = New clsDtLot
                    ' The caller owns the returned table and is responsible for disposing it.
                    sdaAdapter.Fill(dtDataTable)
                End Using ' sdaAdapter
            End Using ' scmdSelect
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " + ex.Message, ex)
        End Try
        Return dtDataTable
    End Function

    ''' <summary>
    ''' Returns the Lot rows with the given fldLotID as a table rather than a single row. A missing
    ''' ID gives an empty clsDtLot, whereas GetDataRow gives Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
    ByVal lngfldLotID As Long) As clsDtLot
        Dim dtDataTable As clsDtLot
        Dim strSQL As String
        Try

            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], " _
                + "[fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " _
                + "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], " _
                + "[fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], " _
                + "[fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " _
                + "[fldLotProcessed], [fldLevyPecentage], " _
                + "[fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " _
                + "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], " _
                + "[fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " _
                + "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " _
                + "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], " _
                + "[fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], " _
                + "[fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
                + "FROM [Lot] " _
                + "WHERE [fldLotID] = @fldLotID"
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.CommandTimeout = 30
                ' The key is bound as a BigInt parameter inferred from the Long, as in GetDataRow.
                scmdSelect.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    dtDataTable = New clsDtLot
                    ' Every row with that ID is kept, so callers should check Rows.Count instead
                    ' of assuming exactly one.
                    sdaAdapter.Fill(dtDataTable)
                End Using ' sdaAdapter
            End Using ' scmdSelect

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Any SqlException, including a timeout after the 30 seconds set above, arrives at the
            ' caller as this ApplicationException, with the original as InnerException.
            Throw New ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " + ex.Message, ex)
        End Try
        Return dtDataTable
    End Function

#End Region


End Class
