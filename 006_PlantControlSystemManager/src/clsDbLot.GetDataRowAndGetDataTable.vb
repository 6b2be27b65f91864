' Reads rows of the [Lot] table into a new clsDtLot for each call, using its own connection from
' modGlobals.Connection.PcsConnectionString, one SELECT over the same fixed column list and a
' SqlDataAdapter. The methods differ only in how they build the WHERE and ORDER BY clauses. A
' method may use no filter, a single fldLotID parameter, or equality or LIKE tests built from the
' names of SqlParameter objects the caller passes. The sort variants append the text OrderByTerm
' returns for the caller's order string. No state is shared between calls, so they can be made in
' any order. Any failure other than a thread abort is rethrown as an ApplicationException with a
' retrieval message prefix and the original exception as InnerException.
Partial Friend NotInheritable Class clsDbLot
	''' <summary>
	''' Returns the first row whose fldLotID equals the argument, or Nothing when no row matches.
	''' The ID travels as a query parameter, so its value never becomes part of the SQL text.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal lngfldLotID As Long) As clsDrLot
		Dim drItem As clsDrLot = Nothing
		Try
			' The column list is repeated word for word in every method of this class. A column
			' added to or removed from [Lot] must be changed in each copy, or the methods will
			' return tables of different shapes.
			Dim strSQL As String = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot] WHERE [fldLotID] = @fldLotID"

			' Each call opens a fresh connection. The nested Using blocks dispose the command,
			' adapter and connection even when Open or Fill throws.
			Using cnPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnPcs.Open()

				Using cmdPcs As New SqlClient.SqlCommand(strSQL, cnPcs)
					' The timeout is in seconds. A query that runs longer raises a SqlException,
					' which the generic catch below wraps.
					cmdPcs.CommandTimeout = 30
					' AddWithValue infers the SQL type from the .NET type, so a Long is sent as
					' bigint.
					cmdPcs.Parameters.AddWithValue("@fldLotID", lngfldLotID)

					Using daPcs As New SqlClient.SqlDataAdapter(cmdPcs)
						Using dtPcs As New clsDtLot
							' The connection is already open, so Fill leaves it open instead of
							' opening and closing it itself.
							daPcs.Fill(dtPcs)

							' With zero rows, drItem stays Nothing. With several matches only the
							' first is kept, and because there is no ORDER BY the server decides
							' which row comes first.
							If dtPcs.Rows.Count > 0 Then
								' The DataRow is converted to clsDrLot on assignment. A failed
								' conversion would land in the generic catch and be wrapped like a
								' database error.
								drItem = dtPcs.Rows(0)
							End If
						End Using
					End Using
				End Using

				' Only reached when nothing threw; on any error path the End Using disposal closes
				' the connection instead.
				cnPcs.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown unwrapped, so code further up still sees a
			' ThreadAbortException rather than an ApplicationException.
			Throw
		Catch ex As Exception
			' Callers must catch ApplicationException and read InnerException to get the
			' SqlException or other original cause.
			Throw New ApplicationException("clsDbLot.GetDataRow: Error retrieving data from table ""Lot"": " & ex.Message, ex)
		End Try

		Return drItem
	End Function
	''' <summary>
	''' Returns every row of [Lot] with no filter and no guaranteed order. A call with no arguments
	''' binds to this overload rather than the ParamArray one, which would build the same query.
	''' </summary>
	Friend Shared Function GetDataTable() As clsDtLot
		Dim dtItems As clsDtLot

		Try
			Dim strSQL As String = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot]"

			Using cnPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnPcs.Open()

				Using cmdPcs As New SqlClient.SqlCommand(strSQL, cnPcs)
					cmdPcs.CommandTimeout = 30

					Using daPcs As New SqlClient.SqlDataAdapter(cmdPcs)
						' dtItems is assigned only inside the Try. Any exception leaves through a
						' catch that rethrows, so the Return below never sees it unassigned.
						dtItems = New clsDtLot
						daPcs.Fill(dtItems)
					End Using
				End Using

				cnPcs.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " & ex.Message, ex)
		End Try

		Return dtItems
	End Function

	''' <summary>
	''' Same as the parameterless GetDataTable, but sorted by what OrderByTerm produces from
	''' strOrderBy. A call with a single string argument binds here, not to the ParamArray sort
	''' overload.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtLot
		Dim dtItems As clsDtLot

		Try
			' strOrderBy is inserted as SQL text, not as a parameter. It must be a valid ORDER BY
			' list of [Lot] columns, for example "[fldDate] DESC, [fldLotNumber]".
			Dim strSQL As String = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot] ORDER BY " & OrderByTerm(strOrderBy)

			' A bad order term fails only when the server parses the query at Fill, and the catch
			' below then wraps it.
			Using cnPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnPcs.Open()

				Using cmdPcs As New SqlClient.SqlCommand(strSQL, cnPcs)
					cmdPcs.CommandTimeout = 30

					Using daPcs As New SqlClient.SqlDataAdapter(cmdPcs)
						dtItems = New clsDtLot
						daPcs.Fill(dtItems)
					End Using
				End Using

				cnPcs.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " & ex.Message, ex)
		End Try

		Return dtItems
	End Function
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtLot
        Dim strSQL As String
        Dim dtItems As clsDtLot
        Dim spParam As SqlClient.SqlParameter
		Dim lstFields As New List(Of String)

		Try
			strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot]"
			' The conditions appear in the same order as the arguments. A Nothing element makes
			' the ParameterName access throw a NullReferenceException, which the catch wraps.
			For Each spParam In aspParams
				' This check runs inside the Try, so its ApplicationException is wrapped again
				' below. The caller sees the retrieval prefix followed by this message.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Trim strips '@' from both ends of the name, so what remains must be a [Lot]
				' column name. Any other name fails at Fill with an invalid column error from the
				' server.
				lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If lstFields.Count > 0 Then
				' Join is the Visual Basic string function. A single condition produces no " AND
				' ".
				strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
			End If

			Using cnPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnPcs.Open()

				Using cmdPcs As New SqlClient.SqlCommand(strSQL, cnPcs)
					cmdPcs.CommandTimeout = 30
                    ' The same SqlParameter objects named in the WHERE text are attached here, so
                    ' every placeholder gets its value and its name matches by construction.
                    cmdPcs.Parameters.AddRange(aspParams)

                    Using daPcs As New SqlClient.SqlDataAdapter(cmdPcs)
                        dtItems = New clsDtLot
                        daPcs.Fill(dtItems)
                    End Using
                End Using

                cnPcs.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " & ex.Message, ex)
		End Try

		Return dtItems
	End Function
	''' <summary>
	''' Combines the equality filter of the ParamArray GetDataTable with the ordering of
	''' GetDataTableSort. strOrderBy comes first because a ParamArray must be the last parameter.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtLot
        Dim strSQL As String
        Dim dtItems As clsDtLot
        Dim spParam As SqlClient.SqlParameter
		Dim lstFields As New List(Of String)

		Try
			strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' For example, @fldAgentID becomes "[fldAgentID] = @fldAgentID".
				lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If lstFields.Count > 0 Then
				strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
			End If
			' SQL requires ORDER BY after WHERE, so it is appended last. With no parameters the
			' query becomes "FROM [Lot] ORDER BY" followed by the term.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cnPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnPcs.Open()

				Using cmdPcs As New SqlClient.SqlCommand(strSQL, cnPcs)
					cmdPcs.CommandTimeout = 30
                    ' Parameter values are bound only here, never written into the SQL text. Only
                    ' the names and the order term shape the statement.
                    cmdPcs.Parameters.AddRange(aspParams)

                    Using daPcs As New SqlClient.SqlDataAdapter(cmdPcs)
                        dtItems = New clsDtLot
                        daPcs.Fill(dtItems)
                    End Using
                End Using

                cnPcs.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " & ex.Message, ex)
		End Try

		Return dtItems
	End Function
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtLot
        Dim strSQL As String
        Dim dtItems As clsDtLot
        Dim spParam As SqlClient.SqlParameter
		Dim lstFields As New List(Of String)

		Try
			strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' The test looks at the runtime Value, not at SqlDbType. DBNull.Value and Nothing
				' are not Strings, so they get = rather than LIKE.
				If TypeOf spParam.Value Is String Then
					lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					' Numbers, dates and Booleans keep exact equality, just as in the plain
					' GetDataTable overload.
					lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstFields.Count > 0 Then
				strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
			End If

			Using cnPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnPcs.Open()

				Using cmdPcs As New SqlClient.SqlCommand(strSQL, cnPcs)
					cmdPcs.CommandTimeout = 30
                    cmdPcs.Parameters.AddRange(aspParams)

                    Using daPcs As New SqlClient.SqlDataAdapter(cmdPcs)
                        dtItems = New clsDtLot
                        daPcs.Fill(dtItems)
                    End Using
                End Using

                cnPcs.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " & ex.Message, ex)
		End Try

		Return dtItems
	End Function
	''' <summary>
	''' The LIKE filter of GetDataTableLike followed by the ORDER BY term. The order string comes
	''' first because the ParamArray must be last.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtLot
        Dim strSQL As String
        Dim dtItems As clsDtLot
        Dim spParam As SqlClient.SqlParameter
        Dim lstFields As New List(Of String)

        Try
            strSQL = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Mixed arguments are allowed. For example, "@fldNote" = "%late%" and
                ' "@fldProducerID" = 7 give "[fldNote] LIKE @fldNote AND [fldProducerID] =
                ' @fldProducerID".
                If TypeOf spParam.Value Is String Then
                    lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If
            ' Appended after the WHERE clause, as SQL requires. The term comes from OrderByTerm
            ' and is not a bound parameter.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnPcs.Open()

                Using cmdPcs As New SqlClient.SqlCommand(strSQL, cnPcs)
                    cmdPcs.CommandTimeout = 30
                    cmdPcs.Parameters.AddRange(aspParams)

                    Using daPcs As New SqlClient.SqlDataAdapter(cmdPcs)
                        dtItems = New clsDtLot
                        daPcs.Fill(dtItems)
                    End Using
                End Using

                cnPcs.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try

        Return dtItems
    End Function
	''' <summary>
	''' Runs the same query as GetDataRow but returns the filled table itself. The table is empty,
	''' not Nothing, when no row has this fldLotID, so callers can test Rows.Count.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal lngfldLotID As Long) As clsDtLot
		Dim dtItems As clsDtLot

		Try
			Dim strSQL As String = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot] WHERE [fldLotID] = @fldLotID"

			Using cnPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnPcs.Open()

				Using cmdPcs As New SqlClient.SqlCommand(strSQL, cnPcs)
					cmdPcs.CommandTimeout = 30
					' Bound as bigint through AddWithValue, matching the @fldLotID placeholder in
					' the fixed WHERE text.
					cmdPcs.Parameters.AddWithValue("@fldLotID", lngfldLotID)

					Using daPcs As New SqlClient.SqlDataAdapter(cmdPcs)
						dtItems = New clsDtLot
						daPcs.Fill(dtItems)
					End Using
				End Using

				cnPcs.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " & ex.Message, ex)
		End Try

		Return dtItems
	End Function

	''' <summary>
	''' Filters on fldLotID like the Long GetDataTable overload and sorts the matches by the term
	''' OrderByTerm returns for strOrderBy. The order string is the first argument, the ID the
	''' second.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldLotID As Long) As clsDtLot
		Dim dtItems As clsDtLot

		Try
			Dim strSQL As String = "SELECT [fldLotID], [fldDate], [fldLotNumber], [fldDeliveryDate], [fldPen], [fldProducerID], [fldAgentID], [fldNLISMode], [fldSpecieCode], [fldGradeFedCode], [fldHeadCount], [fldHeadCondemned], [fldHeadDOA], [fldTailtag], [fldTrim], [fldNote], [fldDefaultPriceKG], [fldGSTExempt], [fldLevyPerHead], [fldWeighBillNo], [fldMSANo], [fldMSABreedPerc], [fldMSAHGPStatus], [fldMSARinseFlush], [fldMSAMilkFedVealer], [fldMSAHungMethod], [fldLotProcessed], [fldLevyPecentage], [fldMSRequired], [fldLevyPerKilo], [fldTest], [fldComment], [fldLevyPHD], [fldHideCompanyID], [fldMSASaleyard], [fldProcessorID], [fldPrivateKill], [fldFemalePricePenalty], [fldLotOrganicRegistrtionNo], [fldLotServiceKill], [fldLotOrderNo], [fldLotAdjustmentNote], [fldLotAdjustmentPrice], [fldLotAdjustmentGST], [fldPricingCode], [fldLotFileMSA], [fldLotFileNVD], [fldLotFileOrganic], [fldLotLevyBIO], [fldLotExport], [fldLotTimeOwned], [fldLotVendorBread], [fldLotBrand], [fldLotNLISUploaded], [fldMSAFeedType], [fldMSANoDaysOnFeed], [fldMSAVendorDecCount], [fldMSAVendorDecSerial], [fldMSANVDSNPrefix], [fldLotLineNo], [fldEnableHideCredit] FROM [Lot] WHERE [fldLotID] = @fldLotID ORDER BY " & OrderByTerm(strOrderBy)

			Using cnPcs As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnPcs.Open()

				Using cmdPcs As New SqlClient.SqlCommand(strSQL, cnPcs)
					cmdPcs.CommandTimeout = 30
					' Only the ID is parameterised; the order term was already concatenated into
					' strSQL above.
					cmdPcs.Parameters.AddWithValue("@fldLotID", lngfldLotID)

					Using daPcs As New SqlClient.SqlDataAdapter(cmdPcs)
						dtItems = New clsDtLot
						' An empty result comes back as an empty clsDtLot with no rows.
						daPcs.Fill(dtItems)
					End Using
				End Using

				cnPcs.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLot.GetDataTable: Error retrieving data from table ""Lot"": " & ex.Message, ex)
		End Try

		Return dtItems
	End Function

End Class
