' Reads rows of the Lot table into a clsDsLot, a clsDtLot or a single clsDrLot, and every query
' selects the same fixed column list. The filtered variants build a WHERE clause from the
' SqlParameter names: each name without its '@' is used as the column, and the tests are joined
' with AND. The Like variants use LIKE instead of = whenever a parameter's value is a String.
' GetRecord and GetRecordLike open and close their own connection from
' modGlobals.Connection.PcsConnectionString, while the other methods run their command on the
' connection the caller passes in. Each method lets ThreadAbortException through unchanged and
' wraps any other failure in an ApplicationException that names the Lot table and carries the
' original as InnerException.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbLot

    '''-----------------------------------------------------------------------------
    ''' <summary>Returns a DataSet filled with records from the Lot table.</summary>
    '''-----------------------------------------------------------------------------
    Friend Shared Function GetRecord(ParamArray aspParams As SqlParameter()) As clsDsLot
        ' The caller needs no connection, because this method opens its own. With no parameters it
        ' returns every Lot row, and each parameter adds one equality test on the column that has
        ' the same name.
        Try
            Dim strSelect As String
            Dim liParameters As New List(Of String)

            strSelect = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate]," & _
                    " [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode]," & _
                    " [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag]," & _
                    " [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead]," & _
                    " [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush]," & _
                    " [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage]," & _
                    " [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID]," & _
                    " [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty]," & _
                    " [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote]," & _
                    " [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA]," & _
                    " [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned]," & _
                    " [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed]," & _
                    " [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit]" & _
                    " FROM [Lot]"

            ' Each parameter does two jobs: its name, stripped of '@', becomes the column in the
            ' WHERE text, and the same object is then bound to the command as the value for that
            ' placeholder.
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' could not be used as a SQL placeholder, so it is rejected
                ' before any SQL runs. Because this Throw is inside the Try, the general Catch
                ' below wraps it again, and the caller sees an outer ApplicationException whose
                ' InnerException holds this message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name. For example, @fldPen with value
                ' "A1" gives "[fldPen] = @fldPen", and adding @fldProducerID = 12 gives "WHERE
                ' [fldPen] = @fldPen AND [fldProducerID] = @fldProducerID".
                liParameters.Add("[" & spParam.ParameterName.Trim("@"c) & _
                        "] = " & spParam.ParameterName)
            Next
            ' With an empty ParamArray no WHERE is added, so the query returns the whole table
            ' instead of failing on a dangling "WHERE".
            If liParameters.Count > 0 Then
                strSelect &= " WHERE " & Join(liParameters.ToArray, " AND ")
            End If

            ' The Using blocks close the connection and dispose the command and adapter even when
            ' Open or Fill throws, before the Catch below wraps the error.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                    ' Sets a 30-second limit on the query; a slower query raises a SqlException
                    ' that the Catch turns into an ApplicationException.
                    scCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached to this command's
                    ' collection. Because a SqlParameter can belong to only one collection, the
                    ' same objects can't be passed into a second call; build new ones each time.
                    scCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The dataset is created just before Fill, so if Fill throws, the function
                        ' exits through the Catch and never returns a partly built result.
                        GetRecord = New clsDsLot
                        ' Fill puts the rows into the DataSet table named "Lot". If the query
                        ' matches nothing, that table is simply empty and the method still returns
                        ' a dataset rather than Nothing.
                        daAdapter.Fill(CType(GetRecord, DataSet), "Lot")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, not wrapped, so it keeps its own type as it
            ' travels up the call stack.
            Throw
        Catch exp As Exception
            ' Any other failure, including SQL errors, timeouts and the '@' check above, reaches
            ' the caller as an ApplicationException with the original kept as InnerException.
            Throw New ApplicationException( _
                    "clsDbLot.GetRecord: Error retrieving data from table ""Lot"": " & exp.Message, exp)
        End Try

    End Function 'GetRecord
    '''-----------------------------------------------------------------------------
    ''' <summary>Returns a DataSet filled with records from the Lot table.</summary>
    '''-----------------------------------------------------------------------------
    Friend Shared Function GetRecordLike(ParamArray aspParams As SqlParameter()) As clsDsLot
        ' Works the same way as GetRecord, with its own connection and parameter checks. The one
        ' difference is that a parameter whose value is a String is matched with LIKE instead of
        ' =.
        Try
            Dim strSelect As String
            Dim liParameters As New List(Of String)

            strSelect = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate]," & _
                    " [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode]," & _
                    " [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag]," & _
                    " [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead]," & _
                    " [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush]," & _
                    " [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage]," & _
                    " [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID]," & _
                    " [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty]," & _
                    " [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote]," & _
                    " [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA]," & _
                    " [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned]," & _
                    " [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed]," & _
                    " [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit]" & _
                    " FROM [Lot]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on SqlDbType. For example,
                ' @fldLotNumber = "12%" gives "[fldLotNumber] LIKE @fldLotNumber" and matches lot
                ' numbers that start with 12, while a String with no wildcard behaves almost like
                ' equality.
                If TypeOf spParam.Value Is String Then
                    liParameters.Add("[" & spParam.ParameterName.Trim("@"c) & _
                            "] LIKE " & spParam.ParameterName)
                Else
                    ' Any Value that is not a String uses equality, for example an Int64, a Date
                    ' or DBNull.Value. For DBNull this means "= NULL", which in SQL matches no
                    ' row.
                    liParameters.Add("[" & spParam.ParameterName.Trim("@"c) & _
                            "] = " & spParam.ParameterName)
                End If
            Next
            If liParameters.Count > 0 Then
                strSelect &= " WHERE " & Join(liParameters.ToArray, " AND ")
            End If

            ' Opens its own connection from the shared connection string, exactly as GetRecord
            ' does.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The result is created just before Fill, so on failure nothing partial is
                        ' returned; a query with no matches gives an empty "Lot" table.
                        GetRecordLike = New clsDsLot
                        daAdapter.Fill(CType(GetRecordLike, DataSet), "Lot")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
                    "clsDbLot.GetRecord: Error retrieving data from table ""Lot"": " & exp.Message, exp)
        End Try

    End Function 'GetRecordLike

    '''-----------------------------------------------------------------------------
    ''' <summary>This routine returns the first clsDrLot from the database that
    ''' matches the specified selection criteria.</summary>
    ''' <returns>Returns DataRow if successful or Nothing if no records pass
    ''' the selection criteria.</returns>
    ''' <remarks>There are no input parameters, so it returns the first
    ''' record from the Lot table. This is primarily to
    ''' return a DataRow with valid default values to support adding of
    ''' records by the calling application.</remarks>
    '''-----------------------------------------------------------------------------
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection) _
            As clsDrLot
        ' Starts as Nothing, so when the table is empty the method returns Nothing instead of
        ' throwing.
        GetDataRow = Nothing
        Try
            Dim strSelect As String

            strSelect = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate]," & _
                    " [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode]," & _
                    " [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag]," & _
                    " [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead]," & _
                    " [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush]," & _
                    " [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage]," & _
                    " [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID]," & _
                    " [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty]," & _
                    " [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote]," & _
                    " [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA]," & _
                    " [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned]," & _
                    " [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed]," & _
                    " [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit]" & _
                    " FROM [Lot]"

            ' The command runs on the caller's connection. Fill opens a closed connection and
            ' closes it again afterwards, and leaves an already open connection open.
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtLot
                        ' With no WHERE clause, Fill loads every row of the Lot table into memory,
                        ' even though only one row is returned.
                        daAdapter.Fill(dtTable)
                        ' The query has no ORDER BY, so which row comes first depends on the
                        ' server and is not fixed from one call to the next.
                        If dtTable.Rows.Count > 0 Then
                            ' DirectCast works only because the rows of clsDtLot are clsDrLot; any
                            ' other row type would raise InvalidCastException, which the Catch
                            ' wraps.
                            GetDataRow = DirectCast(dtTable.Rows(0), clsDrLot)
                        End If
                    End Using
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
                    "clsDbLot.GetDataRow: Error retrieving data from table ""Lot"": " & exp.Message, exp)
        End Try
    End Function 'fcGet_DataRow (1 of 5)
    '''-----------------------------------------------------------------------------
    ''' <summary>This routine returns the first clsDrLot from the database that
    ''' matches the specified selection criteria.</summary>
    ''' <returns>Returns DataRow if successful or Nothing if no records pass
    ''' the selection criteria.</returns>
    ''' <remarks>There are one or more input parameters, so it returns the first
    ''' matching record from the Lot table.</remarks>
    '''-----------------------------------------------------------------------------
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ParamArray aspParams As SqlParameter()) As clsDrLot
        ' Without a match the method returns Nothing; when it finds one, it returns the first
        ' matching row.
        GetDataRow = Nothing
        Try
            Dim strSelect As String
            Dim liParameters As New List(Of String)

            strSelect = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate]," & _
                    " [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode]," & _
                    " [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag]," & _
                    " [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead]," & _
                    " [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush]," & _
                    " [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage]," & _
                    " [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID]," & _
                    " [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty]," & _
                    " [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote]," & _
                    " [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA]," & _
                    " [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned]," & _
                    " [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed]," & _
                    " [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit]" & _
                    " FROM [Lot]"

            ' The WHERE clause is built as in GetRecord: each name must begin with '@', and its
            ' stripped form is used as the column for an equality test.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                liParameters.Add("[" & spParam.ParameterName.Trim("@"c) & _
                        "] = " & spParam.ParameterName)
            Next
            ' If the ParamArray is empty, no filter is added and this overload behaves like the
            ' one that takes only a connection.
            If liParameters.Count > 0 Then
                strSelect &= " WHERE " & Join(liParameters.ToArray, " AND ")
            End If
            ' The command runs on the caller's connection; as above, Fill opens and closes it only
            ' if it was closed.
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command, so each call
                ' needs its own objects.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtLot
                        daAdapter.Fill(dtTable)
                        ' If several rows match, only the first one Fill returns is kept. With no
                        ' ORDER BY, that row is not a fixed choice.
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dtTable.Rows(0), clsDrLot)
                        End If
                    End Using
                End Using 'daAdapter
            End Using 'scCommand
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
                    "clsDbLot.GetDataRow: Error retrieving data from table ""Lot"": " & exp.Message, exp)
        End Try
    End Function 'fcGet_DataRow (2 of 5)
    '''-----------------------------------------------------------------------------
    ''' <summary>This routine returns the first clsDrLot from the database that
    ''' matches the specified selection criteria.</summary>
    ''' <returns>Returns DataRow if successful or Nothing if no records pass
    ''' the selection criteria.</returns>
    ''' <remarks>There are one or more input parameters, so it returns the first
    ''' matching record from the Lot table.</remarks>
    '''-----------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike( _
            ByVal scConnection As SqlConnection, _
            ParamArray aspParams As SqlParameter()) As clsDrLot
        ' Like the parameter overload of GetDataRow, except that String values are compared with
        ' LIKE. It returns Nothing when nothing matches.
        GetDataRowLike = Nothing
        Try
            Dim strSelect As String
            Dim liParameters As New List(Of String)

            strSelect = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate]," & _
                    " [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode]," & _
                    " [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag]," & _
                    " [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead]," & _
                    " [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush]," & _
                    " [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage]," & _
                    " [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID]," & _
                    " [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty]," & _
                    " [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote]," & _
                    " [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA]," & _
                    " [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned]," & _
                    " [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed]," & _
                    " [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit]" & _
                    " FROM [Lot]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value gives a LIKE test, so the caller supplies wildcards such as "%"
                ' in the value itself; other value types fall through to =.
                If TypeOf spParam.Value Is String Then
                    liParameters.Add("[" & spParam.ParameterName.Trim("@"c) & _
                            "] LIKE " & spParam.ParameterName)
                Else
                    liParameters.Add("[" & spParam.ParameterName.Trim("@"c) & _
                            "] = " & spParam.ParameterName)
                End If
            Next
            If liParameters.Count > 0 Then
                strSelect &= " WHERE " & Join(liParameters.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtLot
                        daAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' Only the first matching row is returned, and the rest of the filled
                            ' rows are dropped.
                            GetDataRowLike = DirectCast(dtTable.Rows(0), clsDrLot)
                        End If
                    End Using
                End Using 'daAdapter
            End Using 'scCommand
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
                    "clsDbLot.GetDataRow: Error retrieving data from table ""Lot"": " & exp.Message, exp)
        End Try
    End Function 'fcGet_DataRow (3 of 5)
    '''-----------------------------------------------------------------------------
    ''' <summary>This routine returns the specified clsDrLot from the 
    ''' database.</summary>
    ''' <param name="scConnection">The database connection.  This connection must
    ''' be oped before the call to this routine and should be closed after the
    ''' call.</param>
    ''' <param name="lngfldLotID">The lngfldLotID record to be returned.</param>
    ''' <returns>Returns DataRow if successful or Nothing if the record wasn't found.</returns>
    '''-----------------------------------------------------------------------------
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldLotID As Int64) _
            As clsDrLot
        ' Returns Nothing when no Lot row has the given ID.
        GetDataRow = Nothing
        Try
            Dim strSelect As String

            ' The ID filter is written into the SQL text, and its value is bound below as a
            ' parameter rather than joined into the string.
            strSelect = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate]," & _
                    " [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode]," & _
                    " [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag]," & _
                    " [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead]," & _
                    " [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush]," & _
                    " [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage]," & _
                    " [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID]," & _
                    " [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty]," & _
                    " [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote]," & _
                    " [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA]," & _
                    " [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned]," & _
                    " [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed]," & _
                    " [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit]" & _
                    " FROM [Lot] WHERE [fldLotID] = @fldLotID"

            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Int64 argument, so the value is sent
                ' as bigint. A new parameter is created on each call, so the caller does not need
                ' to supply one.
                scCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtLot
                        daAdapter.Fill(dtTable)
                        ' If more than one row had this fldLotID, only the first one returned
                        ' would be used.
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dtTable.Rows(0), clsDrLot)
                        End If
                    End Using
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
                    "clsDbLot.GetDataRow: Error retrieving data from table ""Lot"": " & exp.Message, exp)
        End Try
    End Function 'fcGet_DataRow (4 of 5)

    '''-----------------------------------------------------------------------------
    ''' <summary>Returns a DataTable filled with the records from the Lot table.</summary>
    '''-----------------------------------------------------------------------------
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection) _
            As clsDtLot
        ' Returns every Lot row with no filter or order. An empty table gives an empty clsDtLot,
        ' not Nothing; errors are thrown, not returned.
        Try
            Dim strSelect As String

            strSelect = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate]," & _
                    " [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode]," & _
                    " [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag]," & _
                    " [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead]," & _
                    " [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush]," & _
                    " [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage]," & _
                    " [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID]," & _
                    " [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty]," & _
                    " [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote]," & _
                    " [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA]," & _
                    " [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned]," & _
                    " [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed]," & _
                    " [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit]" & _
                    " FROM [Lot]"

            ' The command uses the caller's connection; Fill opens it only if it is closed and
            ' then restores its state.
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The table is created just before Fill, so a failed Fill never returns a
                    ' partly filled table.
                    GetDataTable = New clsDtLot
                    ' Filling the clsDtLot as a plain DataTable loads the rows straight into the
                    ' typed table that is returned.
                    daAdapter.Fill(CType(GetDataTable, DataTable))
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
                    "clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " & exp.Message, exp)
        End Try

    End Function 'fcGet_DataTable (1 of 3)

    '''-----------------------------------------------------------------------------
    ''' <summary>Returns a DataTable filled with the records from the Lot table.</summary>
    '''-----------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection) _
            As clsDtLot
        ' Returns every Lot row in the order given by the ORDER BY text. Errors are wrapped with a
        ' message that names GetDataTable.
        Try
            Dim strSelect As String

            ' The text after ORDER BY is whatever OrderByTerm returns for strOrderBy, so that
            ' result must be a valid ORDER BY list for this SELECT, or the query fails and the
            ' Catch wraps the SqlException.
            strSelect = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate]," & _
                    " [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode]," & _
                    " [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag]," & _
                    " [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead]," & _
                    " [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush]," & _
                    " [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage]," & _
                    " [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID]," & _
                    " [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty]," & _
                    " [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote]," & _
                    " [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA]," & _
                    " [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned]," & _
                    " [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed]," & _
                    " [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit]" & _
                    " FROM [Lot] ORDER BY " & OrderByTerm(strOrderBy)

            ' strOrderBy is appended exactly as given, for example "[fldDate] DESC,
            ' [fldLotNumber]". It must be a complete ORDER BY list.
            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                ' Uses the same 30-second limit as the other reads; sorting a large table counts
                ' against that time.
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' As in the unsorted overload, the table is created just before Fill and holds
                    ' the rows in the order the server returned them.
                    GetDataTableSort = New clsDtLot
                    daAdapter.Fill(CType(GetDataTableSort, DataTable))
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
                    "clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " & exp.Message, exp)
        End Try

    End Function 'fcGet_DataTable (2 of 3)

    '''-----------------------------------------------------------------------------
    ''' <summary>This function returns a filtered data table from the Lot
    ''' datebase table.</summary>
    ''' <remarks>The input paramters filter the records that are loaded into the
    ''' data table.</remarks>
    ''' <returns>Returns the filled Datatable.</returns>
    '''-----------------------------------------------------------------------------
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ParamArray aspParams As SqlParameter()) As clsDtLot
        ' Returns all rows that pass every parameter's equality test. An empty ParamArray returns
        ' the whole table, and no match gives an empty table.
        Try
            Dim strSelect As String
            Dim liParameters As New List(Of String)

            strSelect = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate]," & _
                    " [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode]," & _
                    " [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag]," & _
                    " [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead]," & _
                    " [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush]," & _
                    " [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage]," & _
                    " [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID]," & _
                    " [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty]," & _
                    " [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote]," & _
                    " [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA]," & _
                    " [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned]," & _
                    " [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed]," & _
                    " [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit]" & _
                    " FROM [Lot]"

            ' The WHERE clause is built exactly as in GetRecord. A name without '@' is rejected
            ' before the command is created.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, @fldLotProcessed = True together with @fldSpecieCode = "C" gives
                ' "[fldLotProcessed] = @fldLotProcessed AND [fldSpecieCode] = @fldSpecieCode".
                liParameters.Add("[" & spParam.ParameterName.Trim("@"c) & _
                        "] = " & spParam.ParameterName)
            Next
            ' The WHERE keyword is added only when at least one parameter exists, because an empty
            ' list would leave invalid SQL.
            If liParameters.Count > 0 Then
                strSelect &= " WHERE " & Join(liParameters.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 30
                ' Binds the caller's SqlParameter objects to this command; since they now belong
                ' to its collection, pass new objects on each call.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The typed table is created just before Fill and filled in place, so on
                    ' failure the Catch throws instead of returning a partial result.
                    GetDataTable = New clsDtLot
                    daAdapter.Fill(CType(GetDataTable, DataTable))
                End Using 'daAdapter
            End Using 'scCommand
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException( _
                    "clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " & exp.Message, exp)
        End Try

    End Function 'fcGet_DataTable (3 of 3)

End Class 'clsDbLot
