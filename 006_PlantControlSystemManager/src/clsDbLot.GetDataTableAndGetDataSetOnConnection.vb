' Reads rows of the Lot table over a caller-supplied SqlConnection into either a clsDtLot table or
' a clsDsLot dataset. Each method builds a SELECT over the same fixed column list. It then adds
' either no filter, a filter on one fldLotID, or a WHERE clause built from the names of the
' SqlParameters passed in, and in the Sort variants it appends an ORDER BY produced by
' OrderByTerm. The query runs through a SqlDataAdapter with a 30-second timeout. No state is kept
' between calls, and any failure other than a thread abort reaches the caller as an
' ApplicationException that wraps the original.
Imports System.Collections.Generic
Imports System
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports PlantControlSystemManager.clsEnum
Partial Friend NotInheritable Class clsDbLot

    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtLot

        ''Retrieves Data from database for the specified Criteria
        Try
            Dim strSQL As String
            Dim Param As SqlParameter
            ' Collects one condition per parameter; they are later joined with AND, so a row is
            ' returned only if it meets every supplied criterion.
            Dim lstrWhere As New List(Of String)
            ' Every method in this class selects this same column list, so a column added to one
            ' copy must be added to all of them to keep the results alike.
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot]"

            ' An empty ParamArray leaves lstrWhere empty, so the query returns every row of Lot,
            ' sorted.
            For Each Param In aspParams

                ' The leading '@' is required because each name serves both as the SQL placeholder
                ' and, once stripped, as the column name.
                If Not Param.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the caller receives it wrapped in the
                    ' outer ApplicationException below, with this text inside that message.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                Else
                    ' Worked example: a parameter named "@fldPen" produces "[fldPen] = @fldPen".
                    ' Trim strips '@' from both ends, so what remains must match a Lot column
                    ' exactly; otherwise SQL Server rejects the query with an invalid column
                    ' error.
                    lstrWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
                End If

            Next

            ' The count check keeps a bare WHERE out of the text, which would be invalid SQL when
            ' no parameters are given.
            If (lstrWhere.Count > 0) Then
                ' Two parameters "@fldPen" and "@fldAgentID" give " WHERE [fldPen] = @fldPen AND
                ' [fldAgentID] = @fldAgentID".
                strSQL = strSQL & " WHERE " & Microsoft.VisualBasic.Join(lstrWhere.ToArray, " AND ")
            End If

            ' strOrderBy is appended as written, so it must be a valid ORDER BY list such as
            ' "fldLotNumber DESC".
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)
            ''Time out
            Using comGeneric As New SqlCommand(strSQL, scConnection)
                ' A query running longer than 30 seconds fails with a SqlException, which the
                ' catch below wraps.
                comGeneric.CommandTimeout = 30

                ' The caller's SqlParameter objects are attached to this command as they are.
                ' ADO.NET lets a parameter belong to only one collection at a time, so callers
                ' should build fresh parameters for each call.
                comGeneric.Parameters.AddRange(aspParams)

                ' Fill opens the connection if it is closed and closes it again afterwards; an
                ' already open connection is left open, so the caller keeps ownership of it.
                Using adpGeneric As New SqlDataAdapter(comGeneric)
                    ' If Fill throws, the catch rethrows, so a partly filled table never reaches
                    ' the caller.
                    GetDataTableSort = New clsDtLot

                    ' When no rows match, the result is an empty clsDtLot, not Nothing.
                    adpGeneric.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' This catch must stay ahead of the general Exception catch; otherwise thread aborts
            ' would be wrapped like ordinary errors.
            Throw ''Ignore any thread abortion exceptions
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended, so SQL
            ' Server's error text survives the wrap.
            Throw New System.ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtLot

        ''Retrieves Data from database for the specified Criteria
        Try
            Dim strSQL As String
            Dim Param As SqlParameter
            Dim lstrWhere As New List(Of String)
            ' There is no ORDER BY in this method, so the row order is whatever SQL Server
            ' returns.
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot]"

            ' Each parameter becomes a condition, and its operator depends on the runtime type of
            ' the parameter's value.
            For Each Param In aspParams

                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                ElseIf TypeOf (Param.Value) Is String Then
                    ' A string value is compared with LIKE, so the caller puts any wildcards in
                    ' the value itself. For example, "@fldLotNumber" with the value "12%" matches
                    ' lot numbers that start with 12.
                    lstrWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & Param.ParameterName)
                Else
                    ' Non-string values, including Nothing and DBNull.Value, land here and use
                    ' '='. Under SQL Server's default null handling, a DBNull value therefore
                    ' matches no rows.
                    lstrWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
                End If

            Next

            If (lstrWhere.Count > 0) Then
                ' Mixed value types give mixed operators joined by AND, for example " WHERE
                ' [fldNote] LIKE @fldNote AND [fldProducerID] = @fldProducerID".
                strSQL = strSQL & " WHERE " & Microsoft.VisualBasic.Join(lstrWhere.ToArray, " AND ")
            End If


            Using comGeneric As New SqlCommand(strSQL, scConnection)
                ' The timeout is the same 30 seconds as the other methods; a timeout surfaces as
                ' the wrapped exception.
                comGeneric.CommandTimeout = 30

                ' The placeholder names in the SQL text match the collection because the text was
                ' built from these very names.
                comGeneric.Parameters.AddRange(aspParams)

                Using adpGeneric As New SqlDataAdapter(comGeneric)
                    GetDataTableLike = New clsDtLot

                    ' Fill adds rows to a clsDtLot created just above, so the result holds only
                    ' this query's rows.
                    adpGeneric.Fill(GetDataTableLike)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged, ahead of the general catch, so an abort is not turned into an
            ' ApplicationException.
            Throw ''Ignore any thread abortion exceptions
        Catch ex As Exception
            ' The inner exception carries the original error, for example an invalid column name
            ' from a mistyped parameter.
            Throw New System.ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtLot

        ''Retrieves Data from database for the specified Criteria
        Try
            Dim strSQL As String
            Dim Param As SqlParameter
            Dim lstrWhere As New List(Of String)
            ' This method combines the LIKE/= choice of GetDataTableLike with the ordering of
            ' GetDataTableSort; the steps differ only in the sort clause.
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot]"

            ' An empty ParamArray gives an unfiltered but sorted read of the whole table.
            For Each Param In aspParams

                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                ElseIf TypeOf (Param.Value) Is String Then
                    ' As in GetDataTableLike, wildcards come from the string value, so "@fldPen"
                    ' with the value "%" matches every row whose fldPen is not null.
                    lstrWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & Param.ParameterName)
                Else
                    ' Numeric, date and boolean values use exact equality even in this Like
                    ' variant.
                    lstrWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
                End If

            Next

            If (lstrWhere.Count > 0) Then
                ' Conditions are joined with AND only; this method cannot express OR between
                ' criteria.
                strSQL = strSQL & " WHERE " & Microsoft.VisualBasic.Join(lstrWhere.ToArray, " AND ")
            End If

            ' ORDER BY must follow WHERE, so it is appended only after the conditions are in
            ' place. strOrderBy goes through OrderByTerm before it is joined to the text.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using comGeneric As New SqlCommand(strSQL, scConnection)
                ' A slow query, often a LIKE with a leading wildcard over many rows, can hit this
                ' 30-second limit.
                comGeneric.CommandTimeout = 30

                ' Attached after the text is final; the parameter values never enter the SQL text,
                ' only their names do.
                comGeneric.Parameters.AddRange(aspParams)

                Using adpGeneric As New SqlDataAdapter(comGeneric)
                    GetDataTableLikeSort = New clsDtLot

                    ' When no rows match, the result is an empty table.
                    adpGeneric.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Kept before the general catch for the same reason as in the methods above.
            Throw ''Ignore any thread abortion exceptions
        Catch ex As Exception
            ' Any failure, including a bad sort term from strOrderBy, arrives wrapped with the
            ' table name in the message.
            Throw New System.ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldLotID As Long) As clsDtLot

        ''Retrieves Data from database for the specified Criteria
        Try
            Dim strSQL As String
            ' The filter on fldLotID is fixed, so the name checks of the ParamArray overloads are
            ' not needed here. If no row has this ID, the returned table is empty.
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot] WHERE [fldLotID] = @fldLotID"

            ''Time out
            Using comGeneric As New SqlCommand(strSQL, scConnection)
                ' Same 30-second limit as the other methods.
                comGeneric.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the Long argument, so @fldLotID is sent as
                ' bigint.
                comGeneric.Parameters.AddWithValue("@fldLotID", lngfldLotID)

                Using adpGeneric As New SqlDataAdapter(comGeneric)
                    GetDataTable = New clsDtLot

                    ' Rows fill a new clsDtLot; the returned object is never shared with earlier
                    ' calls.
                    adpGeneric.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown as is, so callers that handle thread aborts still see the original
            ' exception.
            Throw ''Ignore any thread abortion exceptions
        Catch ex As Exception
            ' The inner exception keeps the SqlException, for example a timeout or a connection
            ' failure.
            Throw New System.ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------------------
    ''sorted data table 
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldLotID As Long) As clsDtLot

        ''Retrieves Data from database for the specified Criteria
        Try
            Dim strSQL As String
            ' Overload resolution picks this version when the third argument is a Long; passing
            ' SqlParameter objects binds to the ParamArray overload at the top. The sort clause is
            ' joined directly after the fldLotID filter.
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot] WHERE [fldLotID] = @fldLotID ORDER BY " & OrderByTerm(strOrderBy)

            ''Time out
            Using comGeneric As New SqlCommand(strSQL, scConnection)
                comGeneric.CommandTimeout = 30

                ' The value is typed as bigint, the same as in GetDataTable.
                comGeneric.Parameters.AddWithValue("@fldLotID", lngfldLotID)

                Using adpGeneric As New SqlDataAdapter(comGeneric)
                    GetDataTableSort = New clsDtLot

                    ' The result holds only the rows for this ID, in the order given by the sort
                    ' clause.
                    adpGeneric.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Must precede the general catch so that an abort is not wrapped.
            Throw ''Ignore any thread abortion exceptions
        Catch ex As Exception
            ' The message and the original exception are both preserved for the caller.
            Throw New System.ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsLot

        ''Retrieves Data from database for the specified Criteria
        Try
            Dim strSQL As String
            ' There is no WHERE and no ORDER BY, so every Lot row comes back in the server's
            ' order.
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot]"

            ''Time out
            Using comGeneric As New SqlCommand(strSQL, scConnection)
                ' A full-table read can exceed 30 seconds on a large table; the timeout then
                ' surfaces as the wrapped exception.
                comGeneric.CommandTimeout = 30

                Using adpGeneric As New SqlDataAdapter(comGeneric)
                    ' A new dataset is created on each call, so rows from earlier calls never mix
                    ' in.
                    GetDataSet = New clsDsLot

                    ' The name "Lot" tells Fill which table of the dataset receives the rows; if
                    ' the dataset has no table of that name, one is created.
                    adpGeneric.Fill(GetDataSet, "Lot")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged, as in the table methods.
            Throw ''Ignore any thread abortion exceptions
        Catch ex As Exception
            ' The original exception stays available as InnerException.
            Throw New System.ApplicationException("clsDbLot.GetDataSet: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsLot

        ''Retrieves Data from database for the specified Criteria
        Try
            Dim strSQL As String
            ' All rows are read, ordered by the term that OrderByTerm builds from strOrderBy.
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot] ORDER BY " & OrderByTerm(strOrderBy)

            ''Time out
            Using comGeneric As New SqlCommand(strSQL, scConnection)
                comGeneric.CommandTimeout = 30

                Using adpGeneric As New SqlDataAdapter(comGeneric)
                    GetDataSetSort = New clsDsLot

                    ' The rows go into the dataset's "Lot" table, the same target as in
                    ' GetDataSet.
                    adpGeneric.Fill(GetDataSetSort, "Lot")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Kept ahead of the general catch so that an abort is not wrapped.
            Throw ''Ignore any thread abortion exceptions
        Catch ex As Exception
            ' The wrap keeps SQL Server's message, which reports any problem in the sort clause.
            Throw New System.ApplicationException("clsDbLot.GetDataSet: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Function


    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsLot

        ''Retrieves Data from database for the specified Criteria
        Try
            Dim strSQL As String
            Dim Param As SqlParameter
            Dim lstrWhere As New List(Of String)
            ' A call with only a connection binds to the overload without parameters above,
            ' because Visual Basic prefers a candidate that needs no ParamArray expansion; this
            ' overload receives an empty array only if the caller passes one explicitly.
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot]"

            For Each Param In aspParams

                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                Else
                    ' This always uses exact equality, even for strings, so "@fldLotNumber" with
                    ' the value "12%" matches only the literal text 12%.
                    lstrWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
                End If

            Next

            If (lstrWhere.Count > 0) Then
                ' With several parameters, a row must satisfy all of the conditions.
                strSQL = strSQL & " WHERE " & Microsoft.VisualBasic.Join(lstrWhere.ToArray, " AND ")
            End If


            Using comGeneric As New SqlCommand(strSQL, scConnection)
                comGeneric.CommandTimeout = 30

                ' The parameters now belong to this command's collection; pass new ones on each
                ' call.
                comGeneric.Parameters.AddRange(aspParams)

                Using adpGeneric As New SqlDataAdapter(comGeneric)
                    GetDataSet = New clsDsLot

                    ' The filtered rows go into the "Lot" table of a new clsDsLot.
                    adpGeneric.Fill(GetDataSet, "Lot")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort keeps its type.
            Throw ''Ignore any thread abortion exceptions
        Catch ex As Exception
            ' The wrap includes the inner exception's message, for example an invalid column name
            ' built from a mistyped parameter.
            Throw New System.ApplicationException("clsDbLot.GetDataSet: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Function

    '-------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsLot

        ''Retrieves Data from database for the specified Criteria
        Try
            Dim strSQL As String
            Dim Param As SqlParameter
            Dim lstrWhere As New List(Of String)
            ' This is the dataset version of GetDataTableSort with parameters: an equality filter
            ' from parameter names, then ORDER BY.
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot]"

            For Each Param In aspParams

                If Not Param.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & Param.ParameterName)
                Else
                    ' Example: "@fldProducerID" with the value 7 becomes "[fldProducerID] =
                    ' @fldProducerID", and 7 is sent as the parameter value.
                    lstrWhere.Add("[" & Param.ParameterName.Trim(New Char() {"@"c}) & "] = " & Param.ParameterName)
                End If

            Next

            If (lstrWhere.Count > 0) Then
                strSQL = strSQL & " WHERE " & Microsoft.VisualBasic.Join(lstrWhere.ToArray, " AND ")
            End If

            ' The sort clause goes last, after any WHERE; with no parameters, the whole table is
            ' returned sorted.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using comGeneric As New SqlCommand(strSQL, scConnection)
                comGeneric.CommandTimeout = 30

                ' Added only after every name has passed the '@' check; a bad name throws before
                ' anything is attached.
                comGeneric.Parameters.AddRange(aspParams)

                Using adpGeneric As New SqlDataAdapter(comGeneric)
                    GetDataSetSort = New clsDsLot

                    ' The dataset's "Lot" table receives the rows in the order set by the sort
                    ' clause.
                    adpGeneric.Fill(GetDataSetSort, "Lot")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Must stay ahead of the general catch.
            Throw ''Ignore any thread abortion exceptions
        Catch ex As Exception
            ' Every other failure, including the missing-'@' error raised above, arrives wrapped
            ' in this ApplicationException.
            Throw New System.ApplicationException("clsDbLot.GetDataSet: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Function
End Class
