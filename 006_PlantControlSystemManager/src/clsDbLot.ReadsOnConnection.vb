Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbLot

#Region " Public Methods "

    ''' <summary>
    ''' Retrieves a strongly-typed DataSet containing rows from table Lot
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to be used when communicating with 
    ''' the database</param>
    ''' <param name="aspParams">SqlParameters to be added to the SELECT command</param>
    ''' <returns>Strongly-typed DataSet containing rows requested</returns>
    ''' <remarks>Parameter names must be exactly the same as the fields that they relate to, 
    ''' but preceded by a "@". Due to ADO.NET connecting to the database with ANSI_Padding ON an 
    ''' implicit trim will occur with all string values therefore any trailing spaces will be removed. 
    ''' ADO.NET will automatically replace any NULL value inputs with DBNull.Value, so DO NOT USE 
    ''' DBNull.Value as the parameter value.
    ''' </remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsLot
        ' Returns every Lot row that satisfies all parameters together, with strings matched by
        ' pattern and other values matched exactly. Fill opens a closed connection and closes it
        ' again, and it leaves an already open connection open. No transaction is attached, so
        ' this cannot run on a connection with a pending local transaction, because SqlCommand
        ' then requires its Transaction to be set. Errors carry the "clsDbLot.GetDataSet" prefix.
        Try
            ' Variable to hold the SQL SELECT statement. We build this as we do to avoid
            ' complicating the SQL with a large amount of null/nothing checks.
            Dim strCommandText As String
            ' Holds one condition per parameter, in argument order, and the conditions are joined
            ' with AND.
            Dim asWhereCriteria As New List(Of String)

            ' Start building the SQL SELECT statement
            strCommandText = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], " & _
                    "[fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " & _
                    "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], " & _
                    "[fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], " & _
                    "[fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], " & _
                    "[fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " & _
                    "[fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], " & _
                    "[fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " & _
                    "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " & _
                    "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], " & _
                    "[fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " & _
                    "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " & _
                    "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], " & _
                    "[fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], " & _
                    "[fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " & _
                    "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " & _
                    "FROM [Lot]"

            ' Expand upon the SELECT statement to include the parameters that have been passed
            For Each spParam As SqlParameter In aspParams
                ' The column name is derived from the parameter name, so the name must be the
                ' column name with a leading "@". This Throw is inside the Try and is re-wrapped
                ' by the general Catch, so callers see an ApplicationException with this one as
                ' the InnerException. Nothing has been sent to the database at this point.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        ' String values are compared with LIKE, which puts matching under the
                        ' caller's control through wildcards. A value "AB%" matches fields
                        ' starting with AB, and a value with no % or _ acts as an equality test
                        ' under the column's collation. A literal % or _ must be escaped by the
                        ' caller, e.g. "[%]". Trim removes every '@' from both ends, so "@fldPen"
                        ' becomes "[fldPen] LIKE @fldPen".
                        asWhereCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Values that are not strings take the exact "=" comparison. This includes
                        ' Int64, Date and Boolean values, and also Nothing and DBNull.Value.
                        asWhereCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If asWhereCriteria.Count > 0 Then
                ' Example: @fldProducerID = 5 (Int64) and @fldPen = "A%" give " WHERE
                ' [fldProducerID] = @fldProducerID AND [fldPen] LIKE @fldPen". With no parameters
                ' there is no WHERE clause and every Lot row is returned.
                strCommandText &= " WHERE " & Join(asWhereCriteria.ToArray, " AND ")
            End If

            ' Create new SqlCommand
            Using sqlCommand As New SqlCommand(strCommandText, scConnection)
                ' Each execution is limited to 30 seconds, and on expiry the SqlException is
                ' wrapped below. The caller's SqlParameter objects are attached to this command's
                ' collection next and stay attached after the command is disposed. ADO.NET rejects
                ' a parameter already held by another collection, so the same instances cannot be
                ' passed to a second call. Fill below targets the table named "Lot". The selected
                ' column names must match that table's columns, because the adapter adds any
                ' unmatched column as a new one rather than failing.
                sqlCommand.CommandTimeout = 30
                ' Add the parameters passed
                sqlCommand.Parameters.AddRange(aspParams)

                ' Create new data access objects and fill the typed dataset
                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    ' Create new instance of DataSet
                    Dim dsLot As New clsDsLot
                    ' Fill the DataSet
                    sqlAdapter.Fill(dsLot, "Lot")

                    ' Return the filled DataSet
                    Return dsLot
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            ' A thread abort is passed on unchanged rather than being wrapped into the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' Failed to retrieve the data - throw an error message
            Throw New ApplicationException("clsDbLot.GetDataSet: Error retrieving data from table ""Lot"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed DataSet containing rows from table Lot
    ''' </summary>
    ''' <param name="strOrderBy">Field name(s) to order by</param>
    ''' <param name="scConnection">The SqlConnection object to be used when communicating with 
    ''' the database</param>
    ''' <param name="aspParams">SqlParameters to be added to the SELECT command</param>
    ''' <returns>Strongly-typed DataSet containing rows requested</returns>
    ''' <remarks>Parameter names must be exactly the same as the fields that they relate to, 
    ''' but preceded by a "@". Due to ADO.NET connecting to the database with ANSI_Padding ON an 
    ''' implicit trim will occur with all string values therefore any trailing spaces will be removed. 
    ''' ADO.NET will automatically replace any NULL value inputs with DBNull.Value, so DO NOT USE 
    ''' DBNull.Value as the parameter value.
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsLot
        ' Filters the same way as GetDataSetLike, then appends a validated ORDER BY after the
        ' WHERE clause. Errors also carry the "clsDbLot.GetDataSet" prefix.
        Try
            ' Variable to hold the SQL SELECT statement. We build this as we do to avoid
            ' complicating the SQL with a large amount of null/nothing checks.
            Dim strCommandText As String
            Dim asWhereCriteria As New List(Of String)

            ' Start building the SQL SELECT statement
            strCommandText = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], " & _
                    "[fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " & _
                    "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], " & _
                    "[fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], " & _
                    "[fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], " & _
                    "[fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " & _
                    "[fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], " & _
                    "[fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " & _
                    "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " & _
                    "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], " & _
                    "[fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " & _
                    "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " & _
                    "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], " & _
                    "[fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], " & _
                    "[fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " & _
                    "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " & _
                    "FROM [Lot]"

            ' Expand upon the SELECT statement to include the parameters that have been passed
            For Each spParam As SqlParameter In aspParams
                ' Same naming rule as GetDataSetLike. A name without "@" aborts the call before
                ' any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        ' Same LIKE-for-strings rule as GetDataSetLike: the caller's wildcards
                        ' decide the match.
                        asWhereCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                    Else
                        asWhereCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            If asWhereCriteria.Count > 0 Then
                strCommandText &= " WHERE " & Join(asWhereCriteria.ToArray, " AND ")
            End If

            ' The sort text is inserted into the SQL exactly as written, so it must pass
            ' CheckOrderBy before it is appended. An empty or Nothing value is rejected, so
            ' callers that want no ordering must use GetDataSetLike instead.
            CheckOrderBy(strOrderBy)
            strCommandText &= " ORDER BY " & strOrderBy

            ' Create new SqlCommand
            Using sqlCommand As New SqlCommand(strCommandText, scConnection)
                sqlCommand.CommandTimeout = 30
                ' Add the parameters passed
                sqlCommand.Parameters.AddRange(aspParams)

                ' Create new data access objects and fill the typed dataset
                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    ' Create new instance of DataSet
                    Dim dsLot As New clsDsLot
                    ' Fill the DataSet
                    sqlAdapter.Fill(dsLot, "Lot")

                    ' Return the filled DataSet
                    Return dsLot
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            ' A thread abort is passed on unchanged rather than being wrapped into the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' Failed to retrieve the data - throw an error message
            Throw New ApplicationException("clsDbLot.GetDataSet: Error retrieving data from table ""Lot"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed DataSet containing a single row from table Lot
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to be used when communicating with 
    ''' the database</param>
    ''' <param name="lngfldLotID">Value of Lot.fldLotID used to retrieve row</param>
    ''' <returns>Strongly-typed DataSet containing row requested</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngfldLotID As Int64) As clsDsLot
        ' Sends the ID as an Int64 parameter. The returned data set is never Nothing: its Lot
        ' table simply holds no rows when the ID is absent, so callers must check the row count.
        Try
            ' Variable to hold the SQL SELECT statement.
            Dim strCommandText As String

            ' Build the command text for the command
            strCommandText = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], " & _
                    "[fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " & _
                    "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], " & _
                    "[fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], " & _
                    "[fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], " & _
                    "[fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " & _
                    "[fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], " & _
                    "[fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " & _
                    "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " & _
                    "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], " & _
                    "[fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " & _
                    "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " & _
                    "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], " & _
                    "[fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], " & _
                    "[fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " & _
                    "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " & _
                    "FROM [Lot] " & _
                    "WHERE [fldLotID] = @fldLotID"

            ' Create new SqlCommand
            Using sqlCommand As New SqlCommand(strCommandText, scConnection)
                sqlCommand.CommandTimeout = 30
                ' Add the parameters
                sqlCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                ' Create new data access objects and fill the typed dataset
                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    ' Create new instance of DataSet
                    Dim dsLot As New clsDsLot
                    ' Fill the DataSet
                    sqlAdapter.Fill(dsLot, "Lot")

                    ' Return the filled DataSet
                    Return dsLot
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            ' A thread abort is passed on unchanged rather than being wrapped into the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' Failed to retrieve the data - throw an error message
            Throw New ApplicationException("clsDbLot.GetDataSet: Error retrieving data from table ""Lot"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed DataSet containing a single row from table Lot
    ''' </summary>
    ''' <param name="strOrderBy">Field name(s) to order by</param>
    ''' <param name="scConnection">The SqlConnection object to be used when communicating with 
    ''' the database</param>
    ''' <param name="lngfldLotID">Value of Lot.fldLotID used to retrieve row</param>
    ''' <returns>Strongly-typed DataSet containing row requested</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldLotID As Int64) As clsDsLot
        ' Same single-ID query as GetDataSet with a validated ORDER BY appended. Errors carry the
        ' "clsDbLot.GetDataSet" prefix.
        Try
            ' Variable to hold the SQL SELECT statement.
            Dim strCommandText As String

            ' Validated before the command text is built, so a rejected sort string is never sent
            ' to the server.
            CheckOrderBy(strOrderBy)

            ' Build the command text for the command
            strCommandText = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], " & _
                    "[fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " & _
                    "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], " & _
                    "[fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], " & _
                    "[fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], " & _
                    "[fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " & _
                    "[fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], " & _
                    "[fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " & _
                    "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " & _
                    "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], " & _
                    "[fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " & _
                    "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " & _
                    "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], " & _
                    "[fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], " & _
                    "[fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " & _
                    "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " & _
                    "FROM [Lot] " & _
                    "WHERE [fldLotID] = @fldLotID" & _
                    " ORDER BY " & strOrderBy

            ' Create new SqlCommand
            Using sqlCommand As New SqlCommand(strCommandText, scConnection)
                sqlCommand.CommandTimeout = 30
                ' Add the parameters
                sqlCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                ' Create new data access objects and fill the typed dataset
                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    ' Create new instance of DataSet
                    Dim dsLot As New clsDsLot
                    ' Fill the DataSet
                    sqlAdapter.Fill(dsLot, "Lot")

                    ' Return the filled DataSet
                    Return dsLot
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failed to retrieve the data - throw an error message
            Throw New ApplicationException("clsDbLot.GetDataSet: Error retrieving data from table ""Lot"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a strongly-typed DataSet containing a single row from table Lot
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to be used when communicating with 
    ''' the database</param>
    ''' <param name="lngfldLotID">Value of Lot.fldLotID used to retrieve row</param>
    ''' <returns>Strongly-typed DataSet containing row requested</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal lngfldLotID As Int64) As clsDsLot
        ' Runs the same query and returns the same result as GetDataSet for an ID. Only the error
        ' prefix differs, "clsDbLot.GetRecord".
        Try
            ' Variable to hold the SQL SELECT statement.
            Dim strCommandText As String

            ' Build the command text for the command
            strCommandText = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], " & _
                    "[fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " & _
                    "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], " & _
                    "[fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], " & _
                    "[fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], " & _
                    "[fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " & _
                    "[fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], " & _
                    "[fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " & _
                    "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " & _
                    "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], " & _
                    "[fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " & _
                    "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " & _
                    "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], " & _
                    "[fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], " & _
                    "[fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " & _
                    "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " & _
                    "FROM [Lot] " & _
                    "WHERE [fldLotID] = @fldLotID"

            ' Create new SqlCommand
            Using sqlCommand As New SqlCommand(strCommandText, scConnection)
                sqlCommand.CommandTimeout = 30
                ' Add the parameters
                sqlCommand.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                ' Create new data access objects and fill the typed dataset
                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    ' Create new instance of DataSet
                    Dim dsLot As New clsDsLot
                    ' Fill the DataSet
                    sqlAdapter.Fill(dsLot, "Lot")

                    ' Return the filled DataSet
                    Return dsLot
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failed to retrieve the data - throw an error message
            Throw New ApplicationException("clsDbLot.GetRecord: Error retrieving data from table ""Lot"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed DataSet containing a single row from table Lot
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to be used when communicating with 
    ''' the database</param>
    ''' <param name="aspParams">SqlParameters to be added to the SELECT command</param>
    ''' <returns>Strongly-typed DataSet containing row requested</returns>
    ''' <remarks>Parameter names must be exactly the same as the fields that they relate to, 
    ''' but preceded by a "@". Due to ADO.NET connecting to the database with ANSI_Padding ON an 
    ''' implicit trim will occur with all string values therefore any trailing spaces will be removed. 
    ''' ADO.NET will automatically replace any NULL value inputs with DBNull.Value, so DO NOT USE 
    ''' DBNull.Value as the parameter value.
    ''' </remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsLot
        ' Every parameter is compared with "=", strings included. The result holds one row only
        ' when the parameters identify one, and it may hold none or many.
        Try
            ' Variable to hold the SQL SELECT statement. We build this as we do to avoid
            ' complicating the SQL with a large amount of null/nothing checks.
            Dim strCommandText As String
            ' Holds one condition per parameter, in argument order, and the conditions are joined
            ' with AND.
            Dim asWhereCriteria As New List(Of String)

            ' Start building the SQL SELECT statement
            strCommandText = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], " & _
                    "[fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " & _
                    "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], " & _
                    "[fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], " & _
                    "[fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], " & _
                    "[fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " & _
                    "[fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], " & _
                    "[fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " & _
                    "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " & _
                    "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], " & _
                    "[fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " & _
                    "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " & _
                    "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], " & _
                    "[fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], " & _
                    "[fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " & _
                    "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " & _
                    "FROM [Lot]"

            ' Expand upon the SELECT statement to include the parameters that have been passed
            For Each spParam As SqlParameter In aspParams
                ' Same naming rule as GetDataSetLike. A name without "@" aborts the call before
                ' any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' There is no LIKE branch here. A string value "A%" matches only a field that
                    ' equals "A%" exactly.
                    asWhereCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE clause and the whole Lot table is returned.
            If asWhereCriteria.Count > 0 Then
                strCommandText &= " WHERE " & Join(asWhereCriteria.ToArray, " AND ")
            End If

            ' Create new SqlCommand
            Using sqlCommand As New SqlCommand(strCommandText, scConnection)
                sqlCommand.CommandTimeout = 30
                ' Add the parameters passed
                sqlCommand.Parameters.AddRange(aspParams)

                ' Create new data access objects and fill the typed dataset
                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    ' Create new instance of DataSet
                    Dim dsLot As New clsDsLot
                    ' Fill the DataSet
                    sqlAdapter.Fill(dsLot, "Lot")

                    ' Return the filled DataSet
                    Return dsLot
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failed to retrieve the data - throw an error message
            Throw New ApplicationException("clsDbLot.GetRecord: Error retrieving data from table ""Lot"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed DataSet containing a single row from table Lot
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to be used when communicating with 
    ''' the database</param>
    ''' <param name="aspParams">SqlParameters to be added to the SELECT command</param>
    ''' <returns>Strongly-typed DataSet containing row requested</returns>
    ''' <remarks>Parameter names must be exactly the same as the fields that they relate to, 
    ''' but preceded by a "@". Due to ADO.NET connecting to the database with ANSI_Padding ON an 
    ''' implicit trim will occur with all string values therefore any trailing spaces will be removed. 
    ''' ADO.NET will automatically replace any NULL value inputs with DBNull.Value, so DO NOT USE 
    ''' DBNull.Value as the parameter value.
    ''' </remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsLot
        ' Filters exactly as GetDataSetLike and can return many rows. Errors carry the
        ' "clsDbLot.GetRecord" prefix.
        Try
            ' Variable to hold the SQL SELECT statement. We build this as we do to avoid
            ' complicating the SQL with a large amount of null/nothing checks.
            Dim strCommandText As String
            Dim asWhereCriteria As New List(Of String)

            ' Start building the SQL SELECT statement
            strCommandText = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], " & _
                    "[fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " & _
                    "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], " & _
                    "[fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], " & _
                    "[fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], " & _
                    "[fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " & _
                    "[fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], " & _
                    "[fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " & _
                    "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " & _
                    "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], " & _
                    "[fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " & _
                    "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " & _
                    "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], " & _
                    "[fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], " & _
                    "[fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " & _
                    "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " & _
                    "FROM [Lot]"

            ' Expand upon the SELECT statement to include the parameters that have been passed
            For Each spParam As SqlParameter In aspParams
                ' Same naming rule as GetDataSetLike. A name without "@" aborts the call before
                ' any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        ' Same LIKE-for-strings rule as GetDataSetLike: the caller's wildcards
                        ' decide the match.
                        asWhereCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                    Else
                        asWhereCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next

            ' With no parameters there is no WHERE clause and the whole Lot table is returned.
            If asWhereCriteria.Count > 0 Then
                strCommandText &= " WHERE " & Join(asWhereCriteria.ToArray, " AND ")
            End If

            ' Create new SqlCommand
            Using sqlCommand As New SqlCommand(strCommandText, scConnection)
                sqlCommand.CommandTimeout = 30
                ' Add the parameters passed
                sqlCommand.Parameters.AddRange(aspParams)

                ' Create new data access objects and fill the typed dataset
                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    ' Create new instance of DataSet
                    Dim dsLot As New clsDsLot
                    ' Fill the DataSet
                    sqlAdapter.Fill(dsLot, "Lot")

                    ' Return the filled DataSet
                    Return dsLot
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failed to retrieve the data - throw an error message
            Throw New ApplicationException("clsDbLot.GetRecord: Error retrieving data from table ""Lot"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a single row as a clsDrLot (strongly-typed DataRow) from table Lot
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to be used when communicating with 
    ''' the database</param>
    ''' <param name="stTransaction">The SqlTransaction object that the command will execute under. 
    ''' Pass Nothing (null) of the command doesn't require a transaction.</param>
    ''' <returns>clsDrLot (strongly-typed DataRow) containing row requested</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrLot
        ' Stays Nothing when no row is read, so callers must test the result for Nothing.
        Dim rowData As clsDrLot = Nothing

        ' With no WHERE and no ORDER BY, the row returned is whichever Lot row the server sends
        ' first. That choice is not fixed between calls. stTransaction may be Nothing, but when it
        ' is set it must belong to scConnection. It must be set when scConnection has a pending
        ' local transaction.
        Try
            ' Variable to hold the SQL SELECT statement.
            Dim strCommandText As String

            ' Start building the SQL SELECT statement
            strCommandText = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], " & _
                    "[fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " & _
                    "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], " & _
                    "[fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], " & _
                    "[fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], " & _
                    "[fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " & _
                    "[fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], " & _
                    "[fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " & _
                    "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " & _
                    "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], " & _
                    "[fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " & _
                    "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " & _
                    "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], " & _
                    "[fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], " & _
                    "[fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " & _
                    "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " & _
                    "FROM [Lot]"

            ' Create new SqlCommand
            Using sqlCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                ' The transaction is neither committed nor rolled back here; that stays with the
                ' caller. A timeout after 30 seconds is wrapped below like any other failure.
                sqlCommand.CommandTimeout = 30

                ' Create new data access objects and fill the typed dataset
                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    ' Create a temporary DataTable to hold the data
                    Using dtLot As New clsDtLot
                        ' Fill the DataTable
                        sqlAdapter.Fill(dtLot)

                        ' If we got a row of data then set rowData to equal it
                        If dtLot.Rows.Count > 0 Then
                            ' The cast requires that clsDtLot rows are clsDrLot instances. A
                            ' failed cast surfaces as the wrapped ApplicationException below.
                            rowData = DirectCast(dtLot.Rows(0), clsDrLot)
                        End If
                    End Using
                End Using
            End Using

            ' Return the clsDrLot containing the data retrieved (or Nothing)
            Return rowData
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failed to retrieve the data - throw an error message
            Throw New ApplicationException("clsDbLot.GetDataRow: Error retrieving data from table ""Lot"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a single row as a clsDrLot (strongly-typed DataRow) from table Lot
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection object to be used when communicating with 
    ''' the database</param>
    ''' <param name="stTransaction">The SqlTransaction object that the command will execute under. 
    ''' Pass Nothing (null) of the command doesn't require a transaction.</param>
    ''' <param name="aspParams">SqlParameters to be added to the SELECT command</param>
    ''' <returns>clsDrLot (strongly-typed DataRow) containing row requested</returns>
    ''' <remarks>Parameter names must be exactly the same as the fields that they relate to, 
    ''' but preceded by a "@". Due to ADO.NET connecting to the database with ANSI_Padding ON an 
    ''' implicit trim will occur with all string values therefore any trailing spaces will be removed. 
    ''' ADO.NET will automatically replace any NULL value inputs with DBNull.Value, so DO NOT USE 
    ''' DBNull.Value as the parameter value.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrLot
        ' Stays Nothing when nothing matches, so callers must test the result for Nothing.
        Dim rowData As clsDrLot = Nothing

        ' Matches exactly on every parameter and runs under stTransaction when one is given.
        ' Commit and rollback stay with the caller.
        Try
            Dim strCommandText As String
            Dim asWhereCriteria As New List(Of String)

            ' Start building the SQL SELECT statement
            strCommandText = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], " & _
                    "[fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], " & _
                    "[fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], " & _
                    "[fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], " & _
                    "[fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], " & _
                    "[fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], " & _
                    "[fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], " & _
                    "[fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], " & _
                    "[fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " & _
                    "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], " & _
                    "[fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], " & _
                    "[fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], " & _
                    "[fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], " & _
                    "[fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], " & _
                    "[fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " & _
                    "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " & _
                    "FROM [Lot]"

            ' Expand upon the SELECT statement to include the parameters that have been passed
            For Each spParam As SqlParameter In aspParams
                ' Same naming rule as GetDataSetLike. A name without "@" aborts the call before
                ' any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Every value is compared with "=", strings included, so wildcard characters
                    ' in a string are matched literally.
                    asWhereCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE clause, giving the same whole-table read as the
            ' parameterless overload.
            If asWhereCriteria.Count > 0 Then
                strCommandText &= " WHERE " & Join(asWhereCriteria.ToArray, " AND ")
            End If

            ' Create new SqlCommand
            Using sqlCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                ' After 30 seconds a timeout is wrapped below. Parameter objects added next stay
                ' attached to this command, so fresh instances are needed for each call.
                sqlCommand.CommandTimeout = 30

                ' Add the parameters passed
                sqlCommand.Parameters.AddRange(aspParams)

                ' Create new data access objects and fill the typed dataset
                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    ' Create a temporary DataTable to hold the data
                    Using dtLot As New clsDtLot
                        ' Fill the DataTable
                        sqlAdapter.Fill(dtLot)

                        ' If we got a row of data then set rowData to equal it
                        If dtLot.Rows.Count > 0 Then
                            ' When several rows match, only the first one returned by the server
                            ' is kept. Without an ORDER BY that pick is not fixed.
                            rowData = DirectCast(dtLot.Rows(0), clsDrLot)
                        End If
                    End Using
                End Using
            End Using

            ' Return the clsDrLot containing the data retrieved (or Nothing)
            Return rowData
        Catch threadEx As Threading.ThreadAbortException
            ' A thread abort is passed on unchanged rather than being wrapped into the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' Failed to retrieve the data - throw an error message
            Throw New ApplicationException("clsDbLot.GetDataRow: Error retrieving data from table ""Lot"": " & _
                    ex.Message, ex)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Ensures that an ORDER BY clause holds only column names with an optional sort direction
    ''' </summary>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' The pattern accepts one or more comma-separated names. Each name is a word, optionally
        ' in square brackets and optionally qualified by one more such word after a dot, and may
        ' be followed by ASC or DESC in any case. For example "fldDate DESC, [fldLotNumber]" and
        ' "Lot.fldPen asc" pass, while an empty string, "fldDate;", "fldDate DESC NULLS" and names
        ' containing spaces fail. A Nothing argument makes Regex.IsMatch throw
        ' ArgumentNullException instead of the ArgumentException below.
        If Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            ' Both callers run this inside their Try blocks. The ArgumentException therefore
            ' reaches their callers wrapped in an ApplicationException, with this exception as the
            ' InnerException.
            Throw New ArgumentException("Invalid sort order: " & strOrderBy)
        End If
    End Sub

End Class
