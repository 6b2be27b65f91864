' Reads rows of the Lot table, always with the same fixed column list, into ADO.NET DataSets.
' GetRecord and GetRecordLike run on a connection and transaction supplied by the caller and
' return a new clsDsLot. The Fill, FillSort, FillLike and FillLikeSort overloads open their own
' connection from modGlobals.Connection.PcsConnectionString and load rows into a DataSet the
' caller passes in. Filters are built from the SqlParameter names: each name without its '@' is
' used as the column name, and the conditions are joined with AND. The sorted variants append
' ORDER BY with the result of OrderByTerm. Every failure except a thread abort is re-thrown as an
' ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLot

	''' <summary>
	''' Returns data from table "Lot" with a WHERE clause.
	''' </summary>
	''' <param name="scConnection">An open Sql connection.</param>
	''' <param name="stTransaction">Transaction linked to Sql connection.</param>
	''' <returns>Filled dataset.</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsLot
		' No connection is opened or closed here, so scConnection's state, and whether
		' stTransaction commits or rolls back, stay with the caller. Because the query runs inside
		' that transaction, it sees changes the same transaction has made but not yet committed.
		Try
			Dim strSelectCommand As String
			Dim astrNames As New List(Of String)
			' Declared outside the Using blocks so the filled dataset is still reachable once the
			' command and adapter have been disposed.
			Dim dsDS As clsDsLot

			' SQL statement
			strSelectCommand = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], " _
			 & "[fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], " _
			 & "[fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], " _
			 & "[fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], " _
			 & "[fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], " _
			 & "[fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], " _
			 & "[fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " _
			 & "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], " _
			 & "[fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " _
			 & "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
			 & "FROM [Lot]"

			' Build WHERE clause
			For Each spParam As SqlParameter In aspParams
				' Each parameter name also serves as the column name, so it must be "@" plus an
				' existing Lot column. This Throw is inside the Try, so the caller receives it
				' wrapped a second time by the general Catch below.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim removes '@' from both ends of the name, so a parameter "@fldPen" produces
				' the condition "[fldPen] = @fldPen".
				astrNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' With no parameters, no WHERE clause is added and every row of Lot is returned.
			If astrNames.Count > 0 Then
				' Two parameters, "@fldPen" and "@fldAgentID", give " WHERE [fldPen] = @fldPen AND
				' [fldAgentID] = @fldAgentID", so a row must match all conditions.
				strSelectCommand &= " WHERE " & Join(astrNames.ToArray, " AND ")
			End If

			' SqlClient requires a command to carry the connection's pending local transaction, so
			' stTransaction must belong to scConnection, or be Nothing when no transaction is
			' open.
			Using scmSelect As New SqlCommand(strSelectCommand, scConnection, stTransaction)
				' Sets the timeout to 30 seconds; a slower query fails, and that failure reaches
				' the caller as a wrapped ApplicationException.
				scmSelect.CommandTimeout = 30
				' Supply parameters
				scmSelect.Parameters.AddRange(aspParams)

				' The adapter uses scmSelect as its SelectCommand, so the SQL and parameters built
				' above are exactly what Fill runs.
				Using sdaAdapter As New SqlDataAdapter(scmSelect)
					' Get the items
					dsDS = New clsDsLot
					' Loads the results into a table named "Lot" in the new dataset. When nothing
					' matches, the caller gets a dataset with no rows in that table, not Nothing.
					sdaAdapter.Fill(dsDS, "Lot")
				End Using
			End Using
			' The DataSet is disconnected, so it stays usable after the command, the adapter and
			' the caller's connection are gone.
			Return dsDS

		Catch exError As System.Threading.ThreadAbortException
			' Re-throws a thread abort unchanged, so it is never wrapped in an
			' ApplicationException like other errors.
			Throw
		Catch exError As Exception
			' Wraps the error in an ApplicationException with a method prefix and keeps the
			' original (for example a SqlException) as InnerException for callers that need the
			' details.
			Throw New ApplicationException("clsDbLot.GetRecord: Error retrieving data from table ""Lot"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Returns data from table "Lot" with a WHERE clause using LIKE for string fields.
	''' </summary>
	''' <param name="scConnection">An open Sql connection.</param>
	''' <param name="stTransaction">Transaction linked to Sql connection.</param>
	''' <returns>Filled dataset.</returns>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsLot
		' Works like GetRecord, except that string-valued parameters are compared with LIKE
		' instead of =, on the caller's connection and transaction.
		Try
			Dim strSelectCommand As String
			Dim astrNames As New List(Of String)
			Dim dsDS As clsDsLot

			' SQL statement
			strSelectCommand = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], " _
			 & "[fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], " _
			 & "[fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], " _
			 & "[fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], " _
			 & "[fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], " _
			 & "[fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], " _
			 & "[fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " _
			 & "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], " _
			 & "[fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " _
			 & "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
			 & "FROM [Lot]"

			' Build WHERE clause
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only a value whose runtime type is String takes the LIKE branch. Nothing,
				' DBNull, numbers and dates all fall through to =. The caller supplies any
				' wildcards: a value of "AB%" matches every entry that starts with AB, and a value
				' with no wildcard matches much as = does.
				If TypeOf spParam.Value Is String Then
					astrNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					astrNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If astrNames.Count > 0 Then
				' Mixed parameters such as "@fldNote" = "x%" and "@fldPen" = 3 give " WHERE
				' [fldNote] LIKE @fldNote AND [fldPen] = @fldPen".
				strSelectCommand &= " WHERE " & Join(astrNames.ToArray, " AND ")
			End If

			' Sends stTransaction with the command for the same reason as in GetRecord; the
			' transaction must belong to scConnection.
			Using scmSelect As New SqlCommand(strSelectCommand, scConnection, stTransaction)
				scmSelect.CommandTimeout = 30
				' Supply parameters
				scmSelect.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlDataAdapter(scmSelect)
					' Get the items
					dsDS = New clsDsLot
					' Fills a fresh clsDsLot, so rows from earlier calls never mix into the
					' result.
					sdaAdapter.Fill(dsDS, "Lot")
				End Using
			End Using
			Return dsDS

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbLot.GetRecord: Error retrieving data from table ""Lot"": " & exError.Message, exError)
		End Try

	End Function

	''' <summary>
	''' Fill a dataset with data from table "Lot".
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill (typed or untyped).</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		' Loads the entire Lot table, with no filter and no sort, using a connection of its own
		' instead of a caller's transaction.
		Try
			' SQL statement
			Dim strSelectCommand As String = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], " _
			 & "[fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], " _
			 & "[fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], " _
			 & "[fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], " _
			 & "[fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], " _
			 & "[fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], " _
			 & "[fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " _
			 & "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], " _
			 & "[fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " _
			 & "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
			 & "FROM [Lot]"

			' Opens a new connection for each call. The Using block disposes it even when Fill
			' throws, so an error never leaves a connection open.
			Using scDBConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scDBConnection.Open()
				' Fill dataset
				Using scmSelect As New SqlCommand(strSelectCommand, scDBConnection)
					scmSelect.CommandTimeout = 30

					Using sdaAdapter As New SqlDataAdapter(scmSelect)
						' Adds rows to the "Lot" table of the caller's dataset, creating that
						' table if it does not exist. Rows already in the table stay; when the
						' table has a primary key, incoming rows with matching keys update the
						' existing rows instead of being added twice.
						sdaAdapter.Fill(dsDataSet, "Lot")
					End Using
				End Using
				' Closes the connection explicitly on success; on failure, the End Using still
				' disposes it.
				scDBConnection.Close()
			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & exError.Message, exError)
		End Try

	End Sub

	''' <summary>
	''' Fill a dataset with data from table "Lot".
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill (typed or untyped).</param>
	''' <param name="strOrderBy">Data will be sorted by this statement.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		' strOrderBy is appended verbatim after "ORDER BY", so it must be a valid sort list such
		' as "[fldDate] DESC, [fldLotNumber]".
		Try
			' SQL statement
			Dim strSelectCommand As String = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], " _
			 & "[fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], " _
			 & "[fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], " _
			 & "[fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], " _
			 & "[fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], " _
			 & "[fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], " _
			 & "[fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " _
			 & "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], " _
			 & "[fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " _
			 & "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
			 & "FROM [Lot] ORDER BY " & OrderByTerm(strOrderBy)

			' The ORDER BY term in the query is whatever OrderByTerm returns for strOrderBy. No
			' WHERE clause is added, so every row is loaded, in the order the query returns them.
			Using scDBConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scDBConnection.Open()
				' Fill dataset
				Using scmSelect As New SqlCommand(strSelectCommand, scDBConnection)
					scmSelect.CommandTimeout = 30

					Using sdaAdapter As New SqlDataAdapter(scmSelect)
						' Sorting is done by the server only; if the "Lot" table already holds
						' rows, the new rows are merged into it under the same rules as Fill.
						sdaAdapter.Fill(dsDataSet, "Lot")
					End Using
				End Using
				scDBConnection.Close()
			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			' The error prefix names Fill, so errors from this overload cannot be told apart from
			' Fill's by their message alone.
			Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & exError.Message, exError)
		End Try

	End Sub

	''' <summary>
	''' Fill a dataset with data from table "Lot" with extended parameters.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill (typed or untyped).</param>
	''' <param name="aspParams">Comparisation parameters</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		' Like GetRecord, this builds an equality filter from the parameter names, but it runs on
		' a new connection with no transaction and fills the caller's dataset.
		Try
			' SQL statement
			Dim strSelectCommand As String = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], " _
			 & "[fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], " _
			 & "[fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], " _
			 & "[fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], " _
			 & "[fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], " _
			 & "[fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], " _
			 & "[fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " _
			 & "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], " _
			 & "[fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " _
			 & "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
			 & "FROM [Lot]"

			' Build WHERE clause
			Dim astrNames As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' A parameter whose value is DBNull gives "[col] = @col", which matches no rows
				' under SQL Server's default ANSI_NULLS setting.
				astrNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If astrNames.Count > 0 Then
				' An empty parameter array gives the same result as the unfiltered Fill overload.
				strSelectCommand &= " WHERE " & Join(astrNames.ToArray, " AND ")
			End If

			Using scCon As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scCon.Open()
				' Fill dataset
				Using scmSelect As New SqlCommand(strSelectCommand, scCon)
					' Uses the same 30-second timeout as every other query here.
					scmSelect.CommandTimeout = 30
					' Supply parameters
					scmSelect.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlDataAdapter(scmSelect)
						' The filtered rows are added to whatever the caller's "Lot" table already
						' holds; they do not replace it.
						sdaAdapter.Fill(dsDataSet, "Lot")
					End Using
				End Using
				scCon.Close()
			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & exError.Message, exError)
		End Try

	End Sub

	''' <summary>
	''' Fill a dataset with data from table "Lot" with extended parameters.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill (typed or untyped).</param>
	''' <param name="aspParams">Comparisation parameters</param>
	''' <param name="strOrderBy">Table will be sorted by this statement.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		' Combines the equality filter of the parameterised Fill with the ORDER BY term built by
		' OrderByTerm.
		Try
			' SQL statement
			Dim strSelectCommand As String = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], " _
			 & "[fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], " _
			 & "[fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], " _
			 & "[fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], " _
			 & "[fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], " _
			 & "[fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], " _
			 & "[fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " _
			 & "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], " _
			 & "[fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " _
			 & "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
			 & "FROM [Lot]"

			' Build WHERE clause
			Dim astrNames As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				astrNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' WHERE is appended first, because ORDER BY must come after it in the SQL statement;
			' the sort term is added just below.
			If astrNames.Count > 0 Then
				strSelectCommand &= " WHERE " & Join(astrNames.ToArray, " AND ")
			End If

			' Add Order By clause
			strSelectCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCon As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scCon.Open()
				' Fill dataset
				Using scmSelect As New SqlCommand(strSelectCommand, scCon)
					scmSelect.CommandTimeout = 30
					' A SqlParameter can belong to only one command's parameter collection, so
					' callers should pass new parameter objects on each call.
					scmSelect.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scmSelect)
						' Rows are loaded in the sorted order; if the caller's "Lot" table already
						' holds rows, the new rows are merged in after them.
						sdaAdapter.Fill(dsDataSet, "Lot")
					End Using
				End Using
				scCon.Close()
			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & exError.Message, exError)
		End Try

	End Sub

	''' <summary>
	''' Fill a dataset with data from table "Lot" with extended parameters.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill (typed or untyped).</param>
	''' <param name="aspParams">Comparisation parameters</param>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		' Combines the LIKE-for-strings filter of GetRecordLike with the self-managed connection
		' of the Fill overloads.
		Try
			' SQL statement
			Dim strSelectCommand As String = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], " _
			 & "[fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], " _
			 & "[fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], " _
			 & "[fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], " _
			 & "[fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], " _
			 & "[fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], " _
			 & "[fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " _
			 & "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], " _
			 & "[fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " _
			 & "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
			 & "FROM [Lot]"

			' Build WHERE clause
			Dim astrNames As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' As in GetRecordLike, the type of each value decides the operator: String gives
				' LIKE with caller-supplied wildcards, anything else gives =.
				If TypeOf spParam.Value Is String Then
					astrNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					astrNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If astrNames.Count > 0 Then
				' An empty parameter array gives no WHERE clause, so the whole table is loaded.
				strSelectCommand &= " WHERE " & Join(astrNames.ToArray, " AND ")
			End If

			Using scCon As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scCon.Open()
				' Fill dataset
				Using scmSelect As New SqlCommand(strSelectCommand, scCon)
					scmSelect.CommandTimeout = 30
					' Supply parameters
					scmSelect.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlDataAdapter(scmSelect)
						' Matching rows are added to the caller's "Lot" table, which is created if
						' the dataset does not have one yet.
						sdaAdapter.Fill(dsDataSet, "Lot")
					End Using
				End Using
				scCon.Close()
			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & exError.Message, exError)
		End Try

	End Sub

	''' <summary>
	''' Fill a dataset with data from table "Lot" with extended parameters.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill (typed or untyped).</param>
	''' <param name="aspParams">Comparisation parameters</param>
	''' <param name="strOrderBy">Table will be sorted by this statement.</param>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		' Combines FillLike's filter with an ORDER BY term from OrderByTerm; the sort term is the
		' first argument because the ParamArray has to come last.
		Try
			' SQL statement
			Dim strSelectCommand As String = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], " _
			 & "[fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], " _
			 & "[fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], " _
			 & "[fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], " _
			 & "[fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], " _
			 & "[fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], " _
			 & "[fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " _
			 & "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], " _
			 & "[fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " _
			 & "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
			 & "FROM [Lot]"

			' Build WHERE clause
			Dim astrNames As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' For example, "@fldLotNumber" set to "12%" becomes "[fldLotNumber] LIKE
				' @fldLotNumber", while an Integer value for the same name would use =.
				If TypeOf spParam.Value Is String Then
					astrNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					astrNames.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			' The WHERE clause goes in before ORDER BY is appended below; reversing the two steps
			' would produce invalid SQL.
			If astrNames.Count > 0 Then
				strSelectCommand &= " WHERE " & Join(astrNames.ToArray, " AND ")
			End If

			' Add Order By clause
			strSelectCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCon As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scCon.Open()
				' Fill dataset
				Using scmSelect As New SqlCommand(strSelectCommand, scCon)
					scmSelect.CommandTimeout = 30
					scmSelect.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scmSelect)
						' Rows come back filtered and sorted, and are added to the caller's "Lot"
						' table.
						sdaAdapter.Fill(dsDataSet, "Lot")
					End Using
				End Using
				scCon.Close()
			End Using

		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & exError.Message, exError)
		End Try

	End Sub

    ''' <summary>
    ''' Fill a dataset with data from table "Lot".
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill (typed or untyped).</param>
    ''' <param name="lngfldLotID">Table primary key.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldLotID As Long)
        ' Loads the Lot rows whose fldLotID equals lngfldLotID. The parameter name is fixed here,
        ' so no name check is needed.
        Try
            ' SQL statement
            Dim strSelectCommand As String = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], " _
             & "[fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], " _
             & "[fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], " _
             & "[fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], " _
             & "[fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], " _
             & "[fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], " _
             & "[fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], " _
             & "[fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], " _
             & "[fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], " _
             & "[fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] " _
             & "FROM [Lot] WHERE [fldLotID] = @fldLotID"

            ' Opens its own connection, just like the other Fill overloads, so it cannot see
            ' changes in another connection's transaction that is not yet committed.
            Using scDBConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scDBConnection.Open()
                Using scmSelect As New SqlCommand(strSelectCommand, scDBConnection)
                    ' Uses the same 30-second timeout; AddWithValue on the next line infers bigint
                    ' from the Long argument.
                    scmSelect.CommandTimeout = 30
                    ' Supply parameters
                    scmSelect.Parameters.AddWithValue("@fldLotID", lngfldLotID)

                    Using sdaAdapter As New SqlDataAdapter(scmSelect)
                        ' If no row has this ID, Fill adds nothing and the caller's "Lot" table
                        ' keeps its existing rows unchanged.
                        sdaAdapter.Fill(dsDataSet, "Lot")
                    End Using
                End Using
                scDBConnection.Close()
            End Using

        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Wraps any failure, including a failure to open the connection, with the same Fill
            ' prefix and keeps the original as InnerException.
            Throw New ApplicationException("clsDbLot.Fill: Error retrieving data from table ""Lot"": " & exError.Message, exError)
        End Try
    End Sub

End Class
