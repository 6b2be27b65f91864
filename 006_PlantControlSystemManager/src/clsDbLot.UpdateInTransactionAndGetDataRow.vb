' Reads and writes rows of the Lot table through shared helpers. Both Update overloads run a
' parameterised UPDATE keyed on fldLotID. They use a connection and transaction that the caller
' owns and has opened, so the write commits or rolls back with the caller's other work. One
' overload writes every column from a clsDrLot row, the other only the columns named by the
' supplied parameters. The GetDataRow overloads and GetDataRowLike each open their own connection
' from Connection.PcsConnectionString, fill a clsDtLot with a SELECT of every column (optionally
' filtered by parameters) and return the first row or Nothing. Every method rethrows
' ThreadAbortException untouched and wraps any other failure in an ApplicationException that keeps
' the original as its inner exception.
Option Explicit On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLot

#Region "CRUD Methods"

	''' <summary>
	''' Writes every non-key column of the Lot row whose fldLotID equals the row's own fldLotID,
	''' overwriting whatever the database holds with the values in drRow. A caller changing one
	''' field must therefore pass a row that still carries all the other fields. The connection must
	''' already be open and stTransaction must belong to it; this method neither opens, commits nor
	''' rolls back. The affected row count is not checked, so an ID that matches nothing completes
	''' without error.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal drRow As clsDrLot)
		Try
			'---- create query with parameters
			Const strSql As String = "UPDATE [Lot] SET " & _
			 "[fldDate] = @fldDate, " & _
			 "[fldLotNumber] = @fldLotNumber, " & _
			 "[fldDeliveryDate] = @fldDeliveryDate, " & _
			 "[fldPen] = @fldPen, " & _
			 "[fldProducerID] = @fldProducerID, " & _
			 "[fldAgentID] = @fldAgentID, " & _
			 "[fldNLISMode] = @fldNLISMode, " & _
			 "[fldSpecieCode] = @fldSpecieCode, " & _
			 "[fldGradeFedCode] = @fldGradeFedCode, " & _
			 "[fldHeadCount] = @fldHeadCount, " & _
			 "[fldHeadCondemned] = @fldHeadCondemned, " & _
			 "[fldHeadDOA] = @fldHeadDOA, " & _
			 "[fldTailtag] = @fldTailtag, " & _
			 "[fldTrim] = @fldTrim, " & _
			 "[fldNote] = @fldNote, " & _
			 "[fldDefaultPriceKG] = @fldDefaultPriceKG, " & _
			 "[fldGSTExempt] = @fldGSTExempt, " & _
			 "[fldLevyPerHead] = @fldLevyPerHead, " & _
			 "[fldWeighBillNo] = @fldWeighBillNo, " & _
			 "[fldMSANo] = @fldMSANo, " & _
			 "[fldMSABreedPerc] = @fldMSABreedPerc, " & _
			 "[fldMSAHGPStatus] = @fldMSAHGPStatus, " & _
			 "[fldMSARinseFlush] = @fldMSARinseFlush, " & _
			 "[fldMSAMilkFedVealer] = @fldMSAMilkFedVealer, " & _
			 "[fldMSAHungMethod] = @fldMSAHungMethod, " & _
			 "[fldLotProcessed] = @fldLotProcessed, " & _
			 "[fldLevyPecentage] = @fldLevyPecentage, " & _
			 "[fldMSRequired] = @fldMSRequired, " & _
			 "[fldLevyPerKilo] = @fldLevyPerKilo, " & _
			 "[fldTest] = @fldTest, " & _
			 "[fldComment] = @fldComment, " & _
			 "[fldLevyPHD] = @fldLevyPHD, " & _
			 "[fldHideCompanyID] = @fldHideCompanyID, " & _
			 "[fldMSASaleyard] = @fldMSASaleyard, " & _
			 "[fldProcessorID] = @fldProcessorID, " & _
			 "[fldPrivateKill] = @fldPrivateKill, " & _
			 "[fldFemalePricePenalty] = @fldFemalePricePenalty, " & _
			 "[fldLotOrganicRegistrtionNo] = @fldLotOrganicRegistrtionNo, " & _
			 "[fldLotServiceKill] = @fldLotServiceKill, " & _
			 "[fldLotOrderNo] = @fldLotOrderNo, " & _
			 "[fldLotAdjustmentNote] = @fldLotAdjustmentNote, " & _
			 "[fldLotAdjustmentPrice] = @fldLotAdjustmentPrice, " & _
			 "[fldLotAdjustmentGST] = @fldLotAdjustmentGST, " & _
			 "[fldPricingCode] = @fldPricingCode, " & _
			 "[fldLotFileMSA] = @fldLotFileMSA, " & _
			 "[fldLotFileNVD] = @fldLotFileNVD, " & _
			 "[fldLotFileOrganic] = @fldLotFileOrganic, " & _
			 "[fldLotLevyBIO] = @fldLotLevyBIO, " & _
			 "[fldLotExport] = @fldLotExport, " & _
			 "[fldLotTimeOwned] = @fldLotTimeOwned, " & _
			 "[fldLotVendorBread] = @fldLotVendorBread, " & _
			 "[fldLotBrand] = @fldLotBrand, " & _
			 "[fldLotNLISUploaded] = @fldLotNLISUploaded, " & _
			 "[fldMSAFeedType] = @fldMSAFeedType, " & _
			 "[fldMSANoDaysOnFeed] = @fldMSANoDaysOnFeed, " & _
			 "[fldMSAVendorDecCount] = @fldMSAVendorDecCount, " & _
			 "[fldMSAVendorDecSerial] = @fldMSAVendorDecSerial, " & _
			 "[fldMSANVDSNPrefix] = @fldMSANVDSNPrefix, " & _
			 "[fldLotLineNo] = @fldLotLineNo, " & _
			 "[fldEnableHideCredit] = @fldEnableHideCredit " & _
			 "WHERE [fldLotID] = @fldLotID"
            '-------------------------------------------------------
            Using cmdTemp As New SqlCommand(strSql, scConnection, stTransaction)
                ' Thirty seconds, the limit used by every method here; a timeout raises a
                ' SqlException that the general catch below wraps.
                cmdTemp.CommandTimeout = 30

                '---- add parameters and values
                cmdTemp.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = drRow(FieldNamefldLotID)
                ' SqlClient binds parameters by name, so @fldLotID can be added first even though
                ' it appears last in the SQL. Each SqlDbType must suit its column, and a
                ' DBNull.Value in drRow is sent as NULL.
                cmdTemp.Parameters.Add("@fldDate", SqlDbType.DateTime).Value = drRow(FieldNamefldDate)
                cmdTemp.Parameters.Add("@fldLotNumber", SqlDbType.Int).Value = drRow(FieldNamefldLotNumber)
                cmdTemp.Parameters.Add("@fldDeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldDeliveryDate)
                cmdTemp.Parameters.Add("@fldPen", SqlDbType.VarChar).Value = drRow(FieldNamefldPen)
                cmdTemp.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(FieldNamefldProducerID)
                cmdTemp.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow(FieldNamefldAgentID)
                cmdTemp.Parameters.Add("@fldNLISMode", SqlDbType.Bit).Value = drRow(FieldNamefldNLISMode)
                cmdTemp.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                cmdTemp.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)
                cmdTemp.Parameters.Add("@fldHeadCount", SqlDbType.Int).Value = drRow(FieldNamefldHeadCount)
                cmdTemp.Parameters.Add("@fldHeadCondemned", SqlDbType.Int).Value = drRow(FieldNamefldHeadCondemned)
                cmdTemp.Parameters.Add("@fldHeadDOA", SqlDbType.Int).Value = drRow(FieldNamefldHeadDOA)
                cmdTemp.Parameters.Add("@fldTailtag", SqlDbType.VarChar).Value = drRow(FieldNamefldTailtag)
                cmdTemp.Parameters.Add("@fldTrim", SqlDbType.SmallInt).Value = drRow(FieldNamefldTrim)
                cmdTemp.Parameters.Add("@fldNote", SqlDbType.VarChar).Value = drRow(FieldNamefldNote)
                cmdTemp.Parameters.Add("@fldDefaultPriceKG", SqlDbType.Money).Value = drRow(FieldNamefldDefaultPriceKG)
                cmdTemp.Parameters.Add("@fldGSTExempt", SqlDbType.Bit).Value = drRow(FieldNamefldGSTExempt)
                cmdTemp.Parameters.Add("@fldLevyPerHead", SqlDbType.Money).Value = drRow(FieldNamefldLevyPerHead)
                cmdTemp.Parameters.Add("@fldWeighBillNo", SqlDbType.Int).Value = drRow(FieldNamefldWeighBillNo)
                cmdTemp.Parameters.Add("@fldMSANo", SqlDbType.VarChar).Value = drRow(FieldNamefldMSANo)
                cmdTemp.Parameters.Add("@fldMSABreedPerc", SqlDbType.SmallInt).Value = drRow(FieldNamefldMSABreedPerc)
                cmdTemp.Parameters.Add("@fldMSAHGPStatus", SqlDbType.Bit).Value = drRow(FieldNamefldMSAHGPStatus)
                cmdTemp.Parameters.Add("@fldMSARinseFlush", SqlDbType.Bit).Value = drRow(FieldNamefldMSARinseFlush)
                cmdTemp.Parameters.Add("@fldMSAMilkFedVealer", SqlDbType.Bit).Value = drRow(FieldNamefldMSAMilkFedVealer)
                cmdTemp.Parameters.Add("@fldMSAHungMethod", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAHungMethod)
                cmdTemp.Parameters.Add("@fldLotProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldLotProcessed)
                cmdTemp.Parameters.Add("@fldLevyPecentage", SqlDbType.Money).Value = drRow(FieldNamefldLevyPecentage)
                cmdTemp.Parameters.Add("@fldMSRequired", SqlDbType.Bit).Value = drRow(FieldNamefldMSRequired)
                cmdTemp.Parameters.Add("@fldLevyPerKilo", SqlDbType.Money).Value = drRow(FieldNamefldLevyPerKilo)
                cmdTemp.Parameters.Add("@fldTest", SqlDbType.VarChar).Value = drRow(FieldNamefldTest)
                cmdTemp.Parameters.Add("@fldComment", SqlDbType.VarChar).Value = drRow(FieldNamefldComment)
                cmdTemp.Parameters.Add("@fldLevyPHD", SqlDbType.Money).Value = drRow(FieldNamefldLevyPHD)
                cmdTemp.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldHideCompanyID)
                cmdTemp.Parameters.Add("@fldMSASaleyard", SqlDbType.Bit).Value = drRow(FieldNamefldMSASaleyard)
                cmdTemp.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow(FieldNamefldProcessorID)
                cmdTemp.Parameters.Add("@fldPrivateKill", SqlDbType.Bit).Value = drRow(FieldNamefldPrivateKill)
                cmdTemp.Parameters.Add("@fldFemalePricePenalty", SqlDbType.Money).Value = drRow(FieldNamefldFemalePricePenalty)
                cmdTemp.Parameters.Add("@fldLotOrganicRegistrtionNo", SqlDbType.VarChar).Value = drRow(FieldNamefldLotOrganicRegistrtionNo)
                cmdTemp.Parameters.Add("@fldLotServiceKill", SqlDbType.Bit).Value = drRow(FieldNamefldLotServiceKill)
                cmdTemp.Parameters.Add("@fldLotOrderNo", SqlDbType.VarChar).Value = drRow(FieldNamefldLotOrderNo)
                cmdTemp.Parameters.Add("@fldLotAdjustmentNote", SqlDbType.VarChar).Value = drRow(FieldNamefldLotAdjustmentNote)
                cmdTemp.Parameters.Add("@fldLotAdjustmentPrice", SqlDbType.Money).Value = drRow(FieldNamefldLotAdjustmentPrice)
                cmdTemp.Parameters.Add("@fldLotAdjustmentGST", SqlDbType.Bit).Value = drRow(FieldNamefldLotAdjustmentGST)
                cmdTemp.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingCode)
                cmdTemp.Parameters.Add("@fldLotFileMSA", SqlDbType.VarChar).Value = drRow(FieldNamefldLotFileMSA)
                cmdTemp.Parameters.Add("@fldLotFileNVD", SqlDbType.VarChar).Value = drRow(FieldNamefldLotFileNVD)
                cmdTemp.Parameters.Add("@fldLotFileOrganic", SqlDbType.VarChar).Value = drRow(FieldNamefldLotFileOrganic)
                cmdTemp.Parameters.Add("@fldLotLevyBIO", SqlDbType.Money).Value = drRow(FieldNamefldLotLevyBIO)
                cmdTemp.Parameters.Add("@fldLotExport", SqlDbType.Bit).Value = drRow(FieldNamefldLotExport)
                cmdTemp.Parameters.Add("@fldLotTimeOwned", SqlDbType.VarChar).Value = drRow(FieldNamefldLotTimeOwned)
                cmdTemp.Parameters.Add("@fldLotVendorBread", SqlDbType.Bit).Value = drRow(FieldNamefldLotVendorBread)
                cmdTemp.Parameters.Add("@fldLotBrand", SqlDbType.VarChar).Value = drRow(FieldNamefldLotBrand)
                cmdTemp.Parameters.Add("@fldLotNLISUploaded", SqlDbType.Bit).Value = drRow(FieldNamefldLotNLISUploaded)
                cmdTemp.Parameters.Add("@fldMSAFeedType", SqlDbType.VarChar).Value = drRow(FieldNamefldMSAFeedType)
                cmdTemp.Parameters.Add("@fldMSANoDaysOnFeed", SqlDbType.Int).Value = drRow(FieldNamefldMSANoDaysOnFeed)
                cmdTemp.Parameters.Add("@fldMSAVendorDecCount", SqlDbType.Int).Value = drRow(FieldNamefldMSAVendorDecCount)
                cmdTemp.Parameters.Add("@fldMSAVendorDecSerial", SqlDbType.BigInt).Value = drRow(FieldNamefldMSAVendorDecSerial)
                cmdTemp.Parameters.Add("@fldMSANVDSNPrefix", SqlDbType.VarChar).Value = drRow(FieldNamefldMSANVDSNPrefix)
                cmdTemp.Parameters.Add("@fldLotLineNo", SqlDbType.Int).Value = drRow(FieldNamefldLotLineNo)
                ' Adding, removing or renaming a column means changing the SET list above, this
                ' parameter list and the SELECT lists of the read methods together, because names
                ' are only matched when the statement runs.
                cmdTemp.Parameters.Add("@fldEnableHideCredit", SqlDbType.Bit).Value = drRow(FieldNamefldEnableHideCredit)

                '---- execute
                cmdTemp.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
			' Re-raised bare so a thread abort is not hidden inside an ApplicationException; this
			' catch must stay before the general one, which would otherwise take it.
			Throw

		Catch ex As Exception
			' Any other failure, such as an SQL error or a failure reading drRow, becomes an
			' ApplicationException whose message starts with the method and table and whose inner
			' exception keeps the original.
			Throw New ApplicationException("clsDbLot.Update: Error updating record in table ""Lot"": " & ex.Message, ex)

		End Try

	End Sub

	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal lngfldLotID As Long, _
	 ByVal ParamArray aspParams() As SqlParameter)
		' Built at run time because the SET list depends on which parameters the caller passes.
		Dim strSql As String
		' Holds one "[column] = @parameter" fragment per supplied parameter, in the order given.
		Dim strUpdateList As New List(Of String)

		Try
			'---- build list of parameters
			For Each spParam As SqlParameter In aspParams
				'---- enforce use of named parameters
				If Not spParam.ParameterName.StartsWith("@") Then
					' Raised before anything is sent, so a bad name leaves the database untouched;
					' because it is inside the Try, the caller receives it wrapped in the outer
					' ApplicationException.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' TrimStart removes every leading '@', so @fldPen gives the column text [fldPen]
				' while the placeholder keeps its '@'. The name goes into the SQL text as given,
				' so it must match a real Lot column.
				strUpdateList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			'---- create query with parameters
			strSql = "UPDATE [Lot] SET " & String.Join(", ", strUpdateList.ToArray) & " WHERE [fldLotID] = @fldLotID"
            '-------------------------------------------------------
            Using cmdTemp As New SqlCommand(strSql, scConnection, stTransaction)
                ' Same thirty-second limit as the full-row Update.
                cmdTemp.CommandTimeout = 30

                '---- add parameters
                cmdTemp.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                ' The caller's own SqlParameter objects, with their types and values, are attached
                ' to this command alongside the key parameter added just above.
                cmdTemp.Parameters.AddRange(aspParams)

                '---- execute
                cmdTemp.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
			' Kept unwrapped for the same reason as in the full-row Update.
			Throw

		Catch ex As Exception
			' Wraps SQL errors and the missing-'@' check alike, so callers see one exception type
			' for every failure of this overload.
			Throw New ApplicationException("clsDbLot.Update: Error updating record in table ""Lot"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Returns the first row that an unfiltered SELECT of the whole Lot table yields, or Nothing
	''' when the table is empty. With no ORDER BY, the server decides which row comes first, and
	''' every row is read into the local table before the first is kept.
	''' </summary>
	Friend Shared Function GetDataRow() As clsDrLot
		' Stays Nothing unless a row is found, which is how callers learn that nothing matched.
		Dim drReturn As clsDrLot = Nothing

		Try
			'---- create query
			Const strSql As String = "SELECT " & _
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
			'-------------------------------------------------------

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Uses a fresh connection of its own rather than a caller's, so this read is not
                ' part of any transaction an Update call may have open.
                scConnection.Open()

                '---- execute query
                Using cmdTemp As New SqlCommand(strSql, scConnection)
                    cmdTemp.CommandTimeout = 30

                    ' Because the connection is already open, Fill leaves it open afterwards. Fill
                    ' maps the result columns onto the columns of clsDtLot by name.
                    Using daTemp As New SqlDataAdapter(cmdTemp)
                        Using dtTemp As New clsDtLot
                            daTemp.Fill(dtTemp)

                            '---- return first row in table
                            If dtTemp.Rows.Count > 0 Then
                                ' Rows(0) is typed as DataRow. The implicit conversion to clsDrLot
                                ' works only if clsDtLot produces rows of that type; otherwise an
                                ' InvalidCastException is raised and wrapped below.
                                drReturn = dtTemp.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                '---- close connection
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
			' Kept unwrapped so a thread abort is not reported as a data error.
			Throw

		Catch ex As Exception
			' The inner exception carries the original SqlException or cast failure; the message
			' adds the method and table for logs.
			Throw New ApplicationException("clsDbLot.GetDataRow: Error retrieving data from table ""Lot"": " & ex.Message, ex)

		End Try

		'---- success
		Return drReturn
	End Function

	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrLot
		Dim drReturn As clsDrLot = Nothing

		Try
			'---- create query
			Dim strSql As String = "SELECT " & _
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
            '-------------------------------------------------------

            Dim strWhereList As New List(Of String)
			' Each parameter becomes an equality test, and the tests are joined with AND, so every
			' extra parameter can only narrow the match.
			For Each spParam As SqlParameter In aspParams
				'---- enforce use of named parameters
				If Not spParam.ParameterName.StartsWith("@") Then
					' Raised inside the Try, so callers receive it wrapped in the GetDataRow
					' ApplicationException.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				'---- add to list
				strWhereList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			'---- add search parameters
			If strWhereList.Count > 0 Then
				' Trim above strips '@' from both ends of the name, unlike the TrimStart in
				' Update. A parameter whose value is DBNull.Value is still compared with '=', and
				' under the default ANSI_NULLS setting that matches no row.
				strSql &= " WHERE " & Join(strWhereList.ToArray, " AND ")
			End If

			'---- execute query
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' A new connection per call, outside any caller transaction, as in the unfiltered
                ' overload.
                scConnection.Open()
                Using cmdTemp As New SqlCommand(strSql, scConnection)
                    cmdTemp.CommandTimeout = 30
                    ' The same SqlParameter objects whose names formed the WHERE text supply the
                    ' values, so each placeholder has a matching parameter.
                    cmdTemp.Parameters.AddRange(aspParams)

                    Using daTemp As New SqlDataAdapter(cmdTemp)
                        Using dtTemp As New clsDtLot
                            daTemp.Fill(dtTemp)

                            '---- return first row in table
                            If dtTemp.Rows.Count > 0 Then
                                drReturn = dtTemp.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                ' An explicit close before End Using; disposal also closes the connection, which
                ' is what releases it if anything above throws.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
			' Kept unwrapped for the same reason as in the other read methods.
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbLot.GetDataRow: Error retrieving data from table ""Lot"": " & ex.Message, ex)
        End Try

        '---- success
        Return drReturn
	End Function

	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrLot
		Dim drReturn As clsDrLot = Nothing

		Try
			'---- create query
			Dim strSql As String = "SELECT " & _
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
            '-------------------------------------------------------

            Dim strWhereList As New List(Of String)
			' Builds the WHERE fragments one per parameter in the order given, joined with AND
			' further down.
			For Each spParam As SqlParameter In aspParams
				'---- enforce use of named parameters
				If Not spParam.ParameterName.StartsWith("@") Then
					' Same naming rule as the other methods; the exception is wrapped by the outer
					' catch.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				'---- add to list
				If TypeOf spParam.Value Is String Then
					' The runtime type of the value decides the operator, not the declared
					' SqlDbType, so a VarChar parameter holding a number still uses '='.
					strWhereList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			'---- add search parameters
			If strWhereList.Count > 0 Then
				strSql &= " WHERE " & Join(strWhereList.ToArray, " AND ")
			End If

			'---- execute query
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' Like the other reads, this runs on its own new connection outside any caller
                ' transaction.
                Using cmdTemp As New SqlCommand(strSql, scConnection)
                    cmdTemp.CommandTimeout = 30
                    ' The caller's parameter objects supply the LIKE patterns and equality values
                    ' named in the WHERE text.
                    cmdTemp.Parameters.AddRange(aspParams)

                    Using daTemp As New SqlDataAdapter(cmdTemp)
                        Using dtTemp As New clsDtLot
                            daTemp.Fill(dtTemp)

                            '---- return first row in table
                            If dtTemp.Rows.Count > 0 Then
                                drReturn = dtTemp.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                ' Disposal at End Using would also close the connection, including when an
                ' exception leaves the block early.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
			' Kept unwrapped so a thread abort is not reported as a data error.
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbLot.GetDataRow: Error retrieving data from table ""Lot"": " & ex.Message, ex)
		End Try

		'---- success
		Return drReturn
	End Function

#End Region

End Class
