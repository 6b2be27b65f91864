' Reads rows of the Lot table into a new clsDsLot through SqlClient, offering an unfiltered read,
' an equality filter, a LIKE filter for string values and a lookup by fldLotID, each with a sorted
' form. Every method builds the same fixed column list, appends any WHERE and ORDER BY text, then
' opens its own connection from Connection.PcsConnectionString, fills the dataset's "Lot" table
' and disposes everything before returning. Filter values travel only as SqlParameter objects, but
' the column names in the WHERE text come from the parameter names, and any caller-supplied sort
' text must first pass CheckedOrderBy. No state is shared between calls, so the methods can be
' called in any order. Failures other than a thread abort come back as ApplicationException, with
' the original exception as InnerException.
Partial Friend NotInheritable Class clsDbLot
#Region "Select"

	''' <summary>
	''' Select and return records from table "Lot" in data set form
	''' </summary>
	Friend Shared Function GetDataSet() As clsDsLot

		' Everything, including building the SQL, sits inside the Try, so any failure reaches the
		' caller in the single wrapped form below.
		Try

			' Set up the SQL Statement
			Dim strSql As String
			' DataAdapter.Fill matches result columns to the columns of the dataset's "Lot" table
			' by name. A column added, removed or renamed here must be changed the same way in
			' every other query of this class, or the filled tables will differ from call to call,
			' gaining extra columns or leaving some DBNull.
			strSql = "SELECT " & _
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
			' A fresh connection is made for each call and released by End Using even when Fill
			' throws; pooling keeps this cheap unless the connection string turns it off.
			Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' Because the connection is opened here, Fill finds it already open and leaves it
				' open, instead of opening and closing it itself.
				cnn.Open()
				Using cmd As New SqlClient.SqlCommand(strSql, cnn)
					' Thirty seconds, which is also SqlCommand's default; a read running longer
					' raises SqlException, which is wrapped below.
					cmd.CommandTimeout = 30
					Using da As New SqlClient.SqlDataAdapter(cmd)
						' Assigning to the function name sets the return value. A new dataset is
						' made on every call, so callers never share rows.
						GetDataSet = New clsDsLot
						' If no rows match, Fill still leaves an empty "Lot" table, so callers get
						' a dataset rather than Nothing and must check the row count.
						da.Fill(GetDataSet, "Lot")
					End Using
				End Using
				' Disposing at End Using would also close the connection; this explicit Close only
				' runs on the success path.
				cnn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is passed on unwrapped, so code that handles ThreadAbortException
			' still recognises it.
			Throw
		Catch ex As Exception
			' The method name and table go in front of the provider's message, and the original
			' exception is kept as InnerException, so the SqlException details stay reachable.
			Throw New ApplicationException _
				("clsDbLot.GetDataSet: " & _
				"Error retrieving data from table ""Lot"": " & _
				ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Select and return records from table "Lot" in data set form
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsLot

		' Same as GetDataSet() except that strOrderBy is validated and appended. An invalid or
		' Nothing sort raises ArgumentException inside this Try, before any connection is opened,
		' so the caller receives it wrapped in ApplicationException.
		Try

			' Set up the SQL Statement
			Dim strSql As String
			' The sort goes into the SQL text itself, not into a parameter, because SQL Server
			' cannot take column names as parameter values; CheckedOrderBy limits that text to
			' column names. For example, "fldDate DESC, fldLotNumber" yields "... FROM [Lot] ORDER
			' BY fldDate DESC, fldLotNumber".
			strSql = "SELECT " & _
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
							 "FROM [Lot]" & _
							 " ORDER BY " & CheckedOrderBy(strOrderBy)
			' Connection, command and adapter are nested Using blocks, so all three are disposed
			' in reverse order whatever happens during Fill.
			Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnn.Open()
				Using cmd As New SqlClient.SqlCommand(strSql, cnn)
					cmd.CommandTimeout = 30
					Using da As New SqlClient.SqlDataAdapter(cmd)
						GetDataSetSort = New clsDsLot
						da.Fill(GetDataSetSort, "Lot")
					End Using
				End Using
				cnn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbLot.GetDataSet: " & _
				"Error retrieving data from table ""Lot"": " & _
				ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Select and return records from table "Lot" in data set form. 
	''' Filter is built from specified parameters.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsLot
		' Each parameter becomes one equality test on the column of the same name. With no
		' parameters the WHERE clause is left out and every row is returned, as in GetDataSet(). A
		' Nothing entry in aspParams fails on its ParameterName and comes back wrapped.
		Try

			' Create an array to store query fields
			Dim aList As New List(Of String)

			' Append the source and parameters to the select command
			Dim strSql As String

			strSql = "SELECT " & _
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

			' For example, parameters @fldProducerID = 12 and @fldLotProcessed = True give
			' "[fldProducerID] = @fldProducerID" and "[fldLotProcessed] = @fldLotProcessed". The
			' parameter name serves as both column and placeholder, so it must be spelled exactly
			' as the column.
			For Each p As SqlClient.SqlParameter In aspParams
				' The name must start with "@" because it is written unchanged into the SQL as the
				' placeholder, and SqlClient binds each parameter to the placeholder of that name.
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				' Trim strips "@" from both ends to leave the bare column name inside brackets.
				' That name is put into the SQL text as it stands, so a name that is not a Lot
				' column fails at SQL Server, not here.
				aList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
			Next

			' The conditions are joined with AND, so a row must satisfy every parameter. The two
			' example parameters give "WHERE [fldProducerID] = @fldProducerID AND
			' [fldLotProcessed] = @fldLotProcessed".
			If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")

			Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnn.Open()
				Using cmd As New SqlClient.SqlCommand(strSql, cnn)
					' Add parameters to command
					cmd.CommandTimeout = 30
					' The caller's parameter objects are added to the command and supply the
					' values for the placeholders written above. A parameter whose Value is
					' DBNull.Value produces "= NULL", which matches no rows under SQL Server's
					' default ANSI_NULLS setting.
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						GetDataSet = New clsDsLot
						da.Fill(GetDataSet, "Lot")
					End Using
				End Using
				cnn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbLot.GetDataSet: " & _
				"Error retrieving data from table ""Lot"": " & _
				ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Select and return records from table "Lot" in data set form. 
	''' Filter is built from specified parameters.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsLot
		' Builds the WHERE text exactly as GetDataSet(ParamArray) does, then adds the validated
		' sort after it.
		Try

			' Create an array to store query fields
			Dim aList As New List(Of String)

			' Append the source and parameters to the select command
			Dim strSql As String

			strSql = "SELECT " & _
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

			For Each p As SqlClient.SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				aList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
			Next

			If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")
			' ORDER BY must follow WHERE in SQL, so this append stays after the WHERE step.
			' Parameter names are checked in the loop before CheckedOrderBy runs, so a bad name is
			' reported ahead of a bad sort.
			strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)

			Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnn.Open()
				Using cmd As New SqlClient.SqlCommand(strSql, cnn)
					' Add parameters to command
					cmd.CommandTimeout = 30
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						GetDataSetSort = New clsDsLot
						da.Fill(GetDataSetSort, "Lot")
					End Using
				End Using
				cnn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbLot.GetDataSet: " & _
				"Error retrieving data from table ""Lot"": " & _
				ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Select and return records from table "Lot" in data set form. 
	''' Filter is built from specified parameters.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsLot
		' Works like GetDataSet(ParamArray), except that a parameter holding a String value is
		' matched with LIKE, so callers can pass patterns.
		Try

			' Create an array to store query fields
			Dim aList As New List(Of String)

			' Append the source and parameters to the select command
			Dim strSql As String

			strSql = "SELECT " & _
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

			For Each p As SqlClient.SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				' The choice depends on the runtime type of Value, not on SqlDbType.
				' "@fldLotNumber" with Value "12%" gives "[fldLotNumber] LIKE @fldLotNumber" and
				' matches values beginning with 12, while Value 12 as an Integer gives "=
				' @fldLotNumber". A string with no wildcard still goes through LIKE, where "_",
				' "%" and "[" keep their pattern meaning.
				If TypeOf p.Value Is String Then
					aList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
				Else
					' Any non-string value, including DBNull.Value, falls back to equality, as in
					' GetDataSet(ParamArray).
					aList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
				End If
			Next

			If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")

			Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnn.Open()
				Using cmd As New SqlClient.SqlCommand(strSql, cnn)
					' Add parameters to command
					cmd.CommandTimeout = 30
					' Both branches bind values the same way; wildcard characters travel inside
					' the parameter Value and never become part of the SQL text.
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						GetDataSetLike = New clsDsLot
						da.Fill(GetDataSetLike, "Lot")
					End Using
				End Using
				cnn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbLot.GetDataSet: " & _
				"Error retrieving data from table ""Lot"": " & _
				ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Select and return records from table "Lot" in data set form. 
	''' Filter is built from specified parameters.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsLot
		' Applies the same filter rule as GetDataSetLike, then the validated ORDER BY.
		Try

			' Create an array to store query fields
			Dim aList As New List(Of String)

			' Append the source and parameters to the select command
			Dim strSql As String

			strSql = "SELECT " & _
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

			' The loop repeats GetDataSetLike's rule: a String Value chooses LIKE and anything
			' else chooses =.
			For Each p As SqlClient.SqlParameter In aspParams
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				If TypeOf p.Value Is String Then
					aList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
				Else
					aList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
				End If
			Next

			If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")
			strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)

			Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnn.Open()
				Using cmd As New SqlClient.SqlCommand(strSql, cnn)
					' Add parameters to command
					cmd.CommandTimeout = 30
					cmd.Parameters.AddRange(aspParams)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						GetDataSetLikeSort = New clsDsLot
						da.Fill(GetDataSetLikeSort, "Lot")
					End Using
				End Using
				cnn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbLot.GetDataSet: " & _
				"Error retrieving data from table ""Lot"": " & _
				ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns the sort clause unchanged if it only lists column names with an optional ASC or DESC
	''' </summary>
	Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String
		' Matches one sort column: an optional prefix word followed by a dot, such as "Lot." or
		' "[Lot].", then a column word in optional brackets, then optional whitespace and ASC or
		' DESC. Since \w covers only letters, digits and underscore, spaces inside names, quotes,
		' semicolons, parentheses, operators and comment marks are all rejected.
		Dim strColumn As String = "(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?"
		' The full pattern requires one or more such columns separated by commas, with surrounding
		' whitespace allowed, and IgnoreCase accepts "asc" or "Desc". "[fldDate] desc, Lot.fldPen"
		' passes, while "", "fldDate;" and "fldDate + 1" fail. Nothing is tested first because
		' Regex.IsMatch throws ArgumentNullException on a null input.
		If strOrderBy Is Nothing OrElse Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
			' The message repeats the rejected text; for Nothing it ends after the colon.
			Throw New ArgumentException("Invalid sort order: " & strOrderBy)
		End If
		' The text is returned unchanged rather than normalised, and column names are not checked
		' against Lot, so an unknown column passes here and fails at SQL Server.
		Return strOrderBy
	End Function

#End Region

#Region "Retrieve Record"

	''' <summary>
	''' Select and return one row from table "Lot" in data set form
	''' </summary>
	Friend Shared Function GetDataSet(ByVal lngfldLotID As Int64) As clsDsLot
		' Returns every row with this fldLotID, or an empty "Lot" table when none exists, so
		' callers test the row count rather than catching an error.
		Try

			' Set up the SQL Statement
			Dim strSql As String
			strSql = "SELECT " & _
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

			Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnn.Open()
				Using cmd As New SqlClient.SqlCommand(strSql, cnn)
					cmd.CommandTimeout = 30
					' AddWithValue takes its SQL type from the Int64 argument, which SqlClient
					' sends as bigint. The name must match the "@fldLotID" placeholder in the
					' WHERE text.
					cmd.Parameters.AddWithValue("@fldLotID", lngfldLotID)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						GetDataSet = New clsDsLot
						da.Fill(GetDataSet, "Lot")
					End Using
				End Using
				cnn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbLot.GetDataSet: " & _
				"Error retrieving data from table ""Lot"": " & _
				ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Select and return one row from table "Lot" in data set form. 
	''' Filter is built from specified parameters.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldLotID As Int64) As clsDsLot
		' Performs the same lookup as GetDataSet(Int64) with the validated sort appended; the
		' ORDER BY only changes the result when more than one row carries this fldLotID.
		Try

			' Set up the SQL Statement
			Dim strSql As String

			' WHERE comes before ORDER BY, and the sort is validated while this string is built,
			' so an invalid sort fails before the connection is opened.
			strSql = "SELECT " & _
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
							 "FROM [Lot]" & _
							 " WHERE [fldLotID] = @fldLotID" & _
							 " ORDER BY " & CheckedOrderBy(strOrderBy)
			Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnn.Open()
				Using cmd As New SqlClient.SqlCommand(strSql, cnn)
					' Add parameters to command
					cmd.CommandTimeout = 30
					cmd.Parameters.AddWithValue("@fldLotID", lngfldLotID)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						GetDataSetSort = New clsDsLot
						da.Fill(GetDataSetSort, "Lot")
					End Using
				End Using
				cnn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException _
				("clsDbLot.GetDataSet: " & _
				"Error retrieving data from table ""Lot"": " & _
				ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Select and return one row from table "Lot" in data set form
	''' </summary>
	Friend Shared Function GetRecord(ByVal lngfldLotID As Int64) As clsDsLot
		' Runs the same query and fill as GetDataSet(Int64); the only difference in this code is
		' the method name at the head of the error message.
		Try

			' Set up the SQL Statement
			Dim strSql As String
			strSql = "SELECT " & _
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

			Using cnn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cnn.Open()
				Using cmd As New SqlClient.SqlCommand(strSql, cnn)
					cmd.CommandTimeout = 30
					cmd.Parameters.AddWithValue("@fldLotID", lngfldLotID)
					Using da As New SqlClient.SqlDataAdapter(cmd)
						GetRecord = New clsDsLot
						da.Fill(GetRecord, "Lot")
					End Using
				End Using
				cnn.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' This prefix names GetRecord, so a log can tell this path apart from the other
			' overloads, whose messages all begin with "clsDbLot.GetDataSet".
			Throw New ApplicationException _
				("clsDbLot.GetRecord: " & _
				"Error retrieving data from table ""Lot"": " & _
				ex.Message, ex)
		End Try

	End Function

#End Region

End Class
