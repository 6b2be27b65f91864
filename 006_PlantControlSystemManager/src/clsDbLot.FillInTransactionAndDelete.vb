' Reads rows of the Lot table into a caller's DataSet and deletes Lot rows, using SQL text built
' at run time and run through SqlCommand. The Fill methods share one fixed column list and differ
' in two ways: how they build the WHERE clause, and whether they append an ORDER BY taken from
' OrderByTerm. The WHERE clause is either absent, an equality test per SqlParameter, a LIKE test
' for string values, or a test on the single fldLotID value. Each Fill method loads the DataSet
' table named "Lot" through a SqlDataAdapter on the caller's connection and transaction. The
' Delete overloads either open their own connection from Connection.PcsConnectionString or use the
' caller's open connection, with or without a transaction. Every method passes
' ThreadAbortException through unchanged and wraps any other failure in an ApplicationException
' that keeps the original as InnerException.
Option Explicit On
Option Strict On

Imports System.Windows.Forms
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLot

#Region "Fill methods"

''' -----------------------------------------------------------------------------
''' <summary>
''' Reads all records from the table "Lot" into the provided DataSet.
''' </summary>
''' <param name="dsDataSet">The DataSet to fill.</param>
''' <param name="strOrderBy">The column to sort by.</param>
''' <param name="scConnection">A valid and open connection to the database.</param>
''' <param name="stTransaction">A valid SQL Transaction.</param>
''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' Reads every row of Lot with no WHERE clause, sorted by whatever OrderByTerm returns for
        ' strOrderBy. scConnection must already be open, because a transaction only exists on an
        ' open connection. If scConnection has a pending transaction, stTransaction must be that
        ' transaction, or SqlCommand throws and the Catch below wraps the error.
        Try
            ' It can name several columns or add ASC or DESC, for example "[fldDate] DESC,
            ' [fldLotNumber]". This column list is repeated in every Fill method, and the DataSet
            ' table "Lot" receives exactly these columns, so a change to it has to be made in each
            ' method.
            Dim strQuery As String = "SELECT " & _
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
                        "ORDER BY " & OrderByTerm(strOrderBy)

            ' Binding the command to stTransaction makes the SELECT run inside the caller's unit
            ' of work, so it sees changes that transaction has made but not yet committed.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                ' 30 seconds is also the SqlCommand default, but it is set explicitly in every
                ' method here. A query that runs longer fails with a timeout, which the generic
                ' Catch wraps.
                scCommand.CommandTimeout = 30
                ' SqlDataAdapter.Fill creates the "Lot" table in the DataSet if it is missing,
                ' otherwise it adds to it. If that table has no primary key, filling twice leaves
                ' duplicate rows, so clear it first when a fresh read is wanted. With a key,
                ' matching rows are refreshed instead.
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Fill the DataSet.
                    sdaAdapter.Fill(dsDataSet, "Lot")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed on as it is rather than being reported as a data error. The
            ' runtime would re-raise it at the end of the Catch anyway.
            Throw
        Catch ex As Exception
            ' Any other failure, such as an unknown column from the ORDER BY term or a timeout,
            ' becomes an ApplicationException with the original kept as InnerException. Every Fill
            ' variant uses the same "clsDbLot.Fill" label, so only the stack trace shows which
            ' overload failed.
            Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Reads all records from the table "Lot" into the provided DataSet that meet the
    ''' conditions specified in the parameter list.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="scConnection">A valid and open connection to the database.</param>
    ''' <param name="stTransaction">A valid SQL Transaction.</param>
    ''' <param name="aspParams">An array of valid SqlParameters. The colum name must immediately follow the leading "@".</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        ' Builds one equality test per parameter and joins them with AND, so a row is read only
        ' when it matches all of them. For example, @fldProducerID = 12 and @fldLotProcessed =
        ' False give WHERE [fldProducerID] = @fldProducerID AND [fldLotProcessed] =
        ' @fldLotProcessed. With no parameters the array is empty and every row is read. A Long
        ' argument selects the key overload further down, not this one.
        Try
            Dim strQuery As String
            ' Holds the conditions in the caller's parameter order; they are joined once, after
            ' the loop.
            Dim aconCriteria As New List(Of String)
            'Start building the query.
            strQuery = "SELECT " & _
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
            'Add the WHERE criteria
            For Each spParam As SqlParameter In aspParams
                ' Each name is used twice: once without "@" as the column and once as the SQL
                ' placeholder. A name without the prefix is not a valid T-SQL variable, so it is
                ' rejected here. The throw is inside the Try, so the caller receives it wrapped by
                ' the Catch below, with a message such as "clsDbLot.Fill: Error retrieving data
                ' from table "Lot": Parameter name missing leading '@'. Parameter: fldPen".
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim strips "@" from both ends of the name, so "@fldPen" yields "[fldPen] =
                    ' @fldPen". The name goes into the SQL text without being checked against the
                    ' column list, so it must match a Lot column exactly; an unknown name comes
                    ' back as a server error. Duplicate names are not merged.
                    aconCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Strings.Join puts " AND " between the conditions. When there are none, the WHERE
            ' keyword is left out entirely so the statement stays valid.
            If aconCriteria.Count > 0 Then strQuery = strQuery & " WHERE " & Join(aconCriteria.ToArray, " AND ")
            'Execute the query
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects to this command. ADO.NET
                ' rejects a parameter that already belongs to another command's collection, so the
                ' same objects can be passed to a second call only after they are removed from the
                ' first.
                scCommand.Parameters.AddRange(aspParams)
                ' The adapter uses scCommand as its select command. Fill leaves an already open
                ' connection open, so scConnection stays usable by the caller afterwards.
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Fill the DataSet.
                    sdaAdapter.Fill(dsDataSet, "Lot")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Same pass-through as in the other methods, so a thread abort keeps its type.
            Throw
        Catch ex As Exception
            ' The ApplicationException raised for a missing "@" is wrapped here a second time, so
            ' its text follows the "clsDbLot.Fill" prefix.
            Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Reads all records from the table "Lot" into the provided DataSet that meet the
    ''' conditions specified in the parameter list.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="strOrderBy">The column to sort by.</param>
    ''' <param name="scConnection">A valid and open connection to the database.</param>
    ''' <param name="stTransaction">A valid SQL Transaction.</param>
    ''' <param name="aspParams">An array of valid SqlParameters. The colum name must immediately follow the leading "@".</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        ' Applies the same equality filter as Fill with parameters, then adds ORDER BY. The WHERE
        ' part has to be appended first because SQL requires WHERE before ORDER BY. With no
        ' parameters, the result is the same as the FillSort overload that takes none.
        Try
            Dim strQuery As String
            Dim aconCriteria As New List(Of String)
            'Start building the query.
            strQuery = "SELECT " & _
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
            'Add the WHERE criteria
            For Each spParam As SqlParameter In aspParams
                ' Checked before any SQL is sent, so a wrongly named parameter fails without
                ' touching the database.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The column name comes from the parameter name alone; the parameter's Value
                    ' and SqlDbType play no part in building the text.
                    aconCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Appended before the ORDER BY so the final shape is SELECT … FROM [Lot] WHERE … ORDER
            ' BY ….
            If aconCriteria.Count > 0 Then strQuery = strQuery & " WHERE " & Join(aconCriteria.ToArray, " AND ")
            ' Add the ORDER BY
            strQuery = strQuery & " ORDER BY " & OrderByTerm(strOrderBy)
            'Execute the query
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The parameters are added after the text is complete. Only the placeholders
                ' appear in the SQL, and the values travel separately.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Fill the DataSet.
                    sdaAdapter.Fill(dsDataSet, "Lot")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Shares the "clsDbLot.Fill" label, so a failure here reads the same as one from Fill.
            Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Reads all records from the table "Lot" into the provided DataSet that meet the
    ''' conditions specified in the parameter list by using the LIKE operator on all
    ''' string parameters.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="scConnection">A valid and open connection to the database.</param>
    ''' <param name="stTransaction">A valid SQL Transaction.</param>
    ''' <param name="aspParams">An array of valid SqlParameters. The colum name must immediately follow the leading "@".</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        ' Works like Fill with parameters, except that a parameter whose Value is a String is
        ' compared with LIKE. No wildcards are added, so the caller puts % or _ into the value:
        ' "12%" matches values starting with 12, while "12" alone matches only 12. Numbers, dates,
        ' booleans, DBNull and Nothing keep the = test.
        Try
            Dim strQuery As String
            Dim aconCriteria As New List(Of String)
            'Start building the query.
            strQuery = "SELECT " & _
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
            'Add the WHERE criteria
            For Each spParam As SqlParameter In aspParams
                ' Same prefix rule as in Fill, and the same wrapping of the resulting exception.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The test looks at the .NET type of Value, not at SqlDbType. A parameter
                    ' declared as a text type but holding an Integer still gets =, and a Value of
                    ' Nothing is not a String, so it also gets =.
                    If TypeOf spParam.Value Is String Then
                        ' The LIKE pattern is the parameter value itself, so a literal % or _ in a
                        ' search text acts as a wildcard unless the caller escapes it.
                        aconCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Under SQL Server's default ANSI_NULLS setting, [col] = @p is never true
                        ' when the value is DBNull, so these equality filters do not select rows
                        ' whose column is NULL.
                        aconCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            ' Mixed conditions are still joined with AND; one LIKE and one equality test must both
            ' hold for a row to be read.
            If aconCriteria.Count > 0 Then strQuery = strQuery & " WHERE " & Join(aconCriteria.ToArray, " AND ")
            'Execute the query
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The values are sent as they are, with no added wildcards or trimming, so the
                ' server sees exactly what the caller set.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Fill the DataSet.
                    sdaAdapter.Fill(dsDataSet, "Lot")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Reports under the same "clsDbLot.Fill" label as the other Fill variants.
            Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Reads all records from the table "Lot" into the provided DataSet that meet the
    ''' conditions specified in the parameter list by using the LIKE operator on all
    ''' string parameters.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="strOrderBy">The column to sort by.</param>
    ''' <param name="scConnection">A valid and open connection to the database.</param>
    ''' <param name="stTransaction">A valid SQL Transaction.</param>
    ''' <param name="aspParams">An array of valid SqlParameters. The colum name must immediately follow the leading "@".</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        ' Combines FillLike's filter with FillSort's ordering. For example, @fldLotNumber = "12%"
        ' and @fldPen = 3 produce WHERE [fldLotNumber] LIKE @fldLotNumber AND [fldPen] = @fldPen,
        ' followed by ORDER BY and the OrderByTerm result.
        Try
            Dim strQuery As String
            Dim aconCriteria As New List(Of String)
            'Start building the query.
            strQuery = "SELECT " & _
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
            'Add the WHERE criteria
            For Each spParam As SqlParameter In aspParams
                ' A name without "@" stops the method before any SQL is built or sent.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Only the Value's runtime type decides between LIKE and =, exactly as in
                    ' FillLike.
                    If TypeOf spParam.Value Is String Then
                        aconCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                    Else
                        aconCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            ' The WHERE part is appended before ORDER BY, and is left out entirely when no
            ' parameters are given.
            If aconCriteria.Count > 0 Then strQuery = strQuery & " WHERE " & Join(aconCriteria.ToArray, " AND ")
            ' Add the ORDER BY
            strQuery = strQuery & " ORDER BY " & OrderByTerm(strOrderBy)
            'Execute the query
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The caller's parameter objects become part of this command, with the same
                ' single-owner rule as in Fill.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Fill the DataSet.
                    sdaAdapter.Fill(dsDataSet, "Lot")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Also reports as "clsDbLot.Fill"; the inner exception holds the server's message.
            Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Reads a record from the table "Lot" into the provided DataSet based on the
    ''' primarykey parameters.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="scConnection">A valid and open connection to the database.</param>
    ''' <param name="stTransaction">A valid SQL Transaction.</param>
    ''' <param name="lngfldLotID">A valid fldLotID.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLotID As Long)
        ' Reads the row whose fldLotID equals lngfldLotID, which is at most one row when fldLotID
        ' is the primary key as the summary states. If no row has that ID, the "Lot" table is
        ' still created in the DataSet if it was missing but gets no rows, and no error is raised.
        Try
            ' Set up the query.
            Dim strQuery As String = "SELECT " & _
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

            ' Here the command is created with scConnection.CreateCommand and the transaction is
            ' assigned afterwards. The binding to connection and transaction is the same as in the
            ' constructor form used above.
            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strQuery
                cmdToExecute.CommandTimeout = 30
                ' Has to be set before the adapter runs. Leaving it out while scConnection has a
                ' pending transaction makes the SELECT fail.
                cmdToExecute.Transaction = stTransaction

                ' Add parameters. 
                cmdToExecute.Parameters.AddWithValue("@fldLotID", lngfldLotID)

                'Execute the query
                Using sdaAdapter As New SqlDataAdapter(cmdToExecute)
                    ' AddWithValue with a Long infers a bigint parameter, so the key is compared
                    ' as a number.
                    sdaAdapter.Fill(dsDataSet, "Lot")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A key that matches no row is not an error, so only real failures reach this wrapper.
            Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Delete commands"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes an entire record from the table "Lot" based on the specified
    ''' primary key values.
    ''' </summary>
    ''' <param name="lngfldLotID">fldLotID</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal lngfldLotID As Long)
        ' Runs on its own new connection with no transaction, so the DELETE commits at once and no
        ' caller's transaction can roll it back. If no row has the ID, ExecuteNonQuery affects 0
        ' rows and the method returns normally; the affected count is discarded.
        Try
            ' Set up the DELETE query.
            Dim strQuery As String = "DELETE FROM [Lot] WHERE [fldLotID] = @fldLotID"

            ' Connection.PcsConnectionString supplies the connection string. The Using disposes
            ' the connection even when an exception leaves the block.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Opened explicitly because ExecuteNonQuery, unlike an adapter's Fill, needs an
                ' open connection.
                scConnection.Open()
                Using scCommand As SqlCommand = scConnection.CreateCommand
                    scCommand.CommandText = strQuery
                    scCommand.CommandTimeout = 30

                    ' Add parameters.
                    scCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)

                    ' Execute the query.
                    scCommand.ExecuteNonQuery()
                End Using
                ' The connection is closed explicitly before disposal; End Using would also close
                ' it.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps under the "clsDbLot.Delete" label, with the server error kept as
            ' InnerException.
            Throw New ApplicationException("clsDbLot.Delete: Error deleting data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes records from the table "Lot" that meet the conditions specified in
    ''' the parameter list.
    ''' </summary>
    ''' <param name="aspParams">An array of valid SqlParameters. The colum name must immediately follow the leading "@".</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())
        ' Deletes every row that matches all the parameters with =, on a new connection that
        ' commits at once. For example, @fldProducerID = 12 with @fldLotProcessed = False removes
        ' only rows having both values. Called with no parameters, no WHERE is added and the
        ' statement removes every row in Lot.
        Try
            ' Set up the DELETE query.
            Dim strQuery As String
            Dim aconCriteria As New List(Of String)
            'Start building the query.
            strQuery = "DELETE FROM [Lot]"

            ' The connection is opened before the criteria are built, so a bad parameter name is
            ' detected only after opening. The Using still closes the connection when that
            ' exception is thrown.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                For Each spParam As SqlParameter In aspParams
                    ' The name's prefix is checked the same way as in the Fill methods, and the
                    ' exception is wrapped by this method's Catch.
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    Else
                        aconCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                    End If
                Next
                ' An empty parameter list leaves "DELETE FROM [Lot]" without any condition.
                If aconCriteria.Count > 0 Then strQuery = strQuery & " WHERE " & Join(aconCriteria.ToArray, " AND ")

                Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                    ' Execute the query.
                    cmdToExecute.CommandText = strQuery
                    cmdToExecute.CommandTimeout = 30
                    ' The caller's parameter objects are attached to this command, so they cannot
                    ' be added to another command until this one releases them.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    ' ExecuteNonQuery returns the number of rows removed, but it is not passed
                    ' back; matching nothing is not an error.
                    cmdToExecute.ExecuteNonQuery()
                End Using
                ' Closes before disposal, as in the key-based overload.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLot.Delete: Error deleting data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes an entire record from the table "Lot" based on the specified
    ''' primary key values.
    ''' </summary>
    ''' <param name="scConnection">A valid and open connection.</param>
    ''' <param name="lngfldLotID">fldLotID</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldLotID As Long)
        ' Uses the caller's connection, which must already be open, and sets no Transaction. It
        ' therefore works only while scConnection has no pending transaction; otherwise SqlCommand
        ' throws and the error is wrapped below. The caller keeps ownership of the connection,
        ' which is neither opened nor closed here.
        Try
            ' Set up the DELETE query.
            Dim strQuery As String = "DELETE FROM [Lot] WHERE [fldLotID] = @fldLotID"

            ' Disposing the command at End Using leaves scConnection open for the caller.
            Using scCommand As SqlCommand = scConnection.CreateCommand
                scCommand.CommandText = strQuery
                scCommand.CommandTimeout = 30

                ' Add parameters.
                scCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)

                ' Execute the query.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through; everything else is reported as a delete error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLot.Delete: Error deleting data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes records from the table "Lot" that meet the conditions specified in
    ''' the parameter list.
    ''' </summary>
    ''' <param name="scConnection">A valid and open connection.</param>
    ''' <param name="aspParams">An array of valid SqlParameters. The colum name must immediately follow the leading "@".</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        ' Builds the same AND-joined equality filter as the standalone parameter Delete, on the
        ' caller's open connection and without a transaction. With no parameters, every row in Lot
        ' is removed.
        Try
            ' Set up the DELETE query.
            Dim strQuery As String
            Dim aconCriteria As New List(Of String)
            'Start building the query.
            strQuery = "DELETE FROM [Lot]"
            ' Criteria are built before a command exists, so a bad name is rejected before
            ' anything runs on the connection.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aconCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aconCriteria.Count > 0 Then strQuery = strQuery & " WHERE " & Join(aconCriteria.ToArray, " AND ")

            ' No Transaction is set, so this fails if scConnection has a pending transaction.
            Using scCommand As SqlCommand = scConnection.CreateCommand
                ' Execute the query.
                scCommand.CommandText = strQuery
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' The row count is ignored, and zero matches return normally.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLot.Delete: Error deleting data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes an entire record from the table "Lot" based on the specified
    ''' primary key values.
    ''' </summary>
    ''' <param name="scConnection">A valid and open connection.</param>
    ''' <param name="stTransaction">A valid SQL Transaction.</param>
    ''' <param name="lngfldLotID">fldLotID</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLotID As Long)
        ' This is the form to use inside a caller's transaction. The row disappears for that
        ' transaction at once, but the removal becomes permanent only when the caller commits, and
        ' a rollback restores it.
        Try
            ' Set up the DELETE query.
            Dim strQuery As String = "DELETE FROM [Lot] WHERE [fldLotID] = @fldLotID"

            Using scCommand As SqlCommand = scConnection.CreateCommand
                scCommand.CommandText = strQuery
                scCommand.CommandTimeout = 30
                ' Must belong to scConnection. Without it, the DELETE is rejected whenever the
                ' connection has a pending transaction.
                scCommand.Transaction = stTransaction

                ' Add parameters.
                scCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)

                ' Execute the query.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLot.Delete: Error deleting data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes records from the table "Lot" that meet the conditions specified in
    ''' the parameter list.
    ''' </summary>
    ''' <param name="scConnection">A valid and open connection.</param>
    ''' <param name="stTransaction">A valid SQL Transaction.</param>
    ''' <param name="aspParams">An array of valid SqlParameters. The colum name must immediately follow the leading "@".</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        ' Applies the parameter-based equality filter inside the caller's transaction, so the
        ' caller decides whether the deletions are kept. An empty parameter list deletes every row
        ' in Lot, and that too can be undone by a rollback.
        Try
            ' Set up the DELETE query.
            Dim strQuery As String
            Dim aconCriteria As New List(Of String)
            'Start building the query.
            strQuery = "DELETE FROM [Lot]"
            ' Each parameter adds one condition. A name without "@" throws before the command is
            ' created, and the transaction is left untouched.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aconCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' The conditions are joined with AND. The WHERE keyword is added only when at least
            ' one condition exists.
            If aconCriteria.Count > 0 Then strQuery = strQuery & " WHERE " & Join(aconCriteria.ToArray, " AND ")

            Using scCommand As SqlCommand = scConnection.CreateCommand
                ' Execute the query.
                scCommand.CommandText = strQuery
                scCommand.CommandTimeout = 30
                ' Assigned before execution. stTransaction has to be the pending transaction on
                ' scConnection, or SqlCommand refuses to run.
                scCommand.Transaction = stTransaction
                scCommand.Parameters.AddRange(aspParams)
                ' The affected row count is discarded. Commit and rollback stay with the caller
                ' that owns stTransaction.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapped error leaves stTransaction open; ending it after a failure is up to the
            ' caller.
            Throw New ApplicationException("clsDbLot.Delete: Error deleting data from table ""Lot"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
