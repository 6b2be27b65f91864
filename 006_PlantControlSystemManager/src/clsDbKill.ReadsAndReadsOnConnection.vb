Option Explicit On
Option Infer Off
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbKill
	''' <summary>
	''' Gets a filled clsDsKill typed dataset with records from the table 'Kill' filtered on aspParams 
	''' </summary>
	''' <param name="aspParams">List of db parameter to the given query.</param>
	''' <returns>Filled clsDsKill</returns>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsKill

		' local variables
		Dim strSQLCmd As String				'	SQL query/command to get data from the db table
		Dim lstrLogicalOperator As New List(Of String)
		Dim scDbConnection As SqlConnection
		Dim dsKill As clsDsKill

		Try
			' The typed table's columns are matched to this list by name. A name not in the typed
			' table is added to it as an extra untyped column, and the typed one stays empty. The
			' same list is repeated in every method here, so an added or renamed column must
			' change in all of them to keep the returned shape the same.
			strSQLCmd = _
				"SELECT [fldKillNumber], " & _
				"[fldKillNLISNo], " & _
				"[fldKillDate], " & _
				"[fldKillWeight], " & _
				"[fldKillFatScore], " & _
				"[fldOperatorCode], " & _
				"[fldKillNLISExported], " & _
				"[fldRFID], " & _
				"[fldGradeCode], " & _
				"[fldBruiseRight], " & _
				"[fldBruiseLeft], " & _
				"[fldBodyNo], " & _
				"[fldMSAOSS], " & _
				"[fldMSAFatDist], " & _
				"[fldMSAHumpHeight], " & _
				"[fldMSADNABarcode], " & _
				"[fldMSAMeatColour], " & _
				"[fldMSAPHU], " & _
				"[fldMSAAUSMB], " & _
				"[fldMSAMB], " & _
				"[fldKillTrim], " & _
				"[fldKillDentition], " & _
				"[fldKillNote], " & _
				"[fldPriceAdjust], " & _
				"[fldMuscleScore], " & _
				"[fldLotID], " & _
				"[fldKillRightSideWeight], " & _
				"[fldKillLeftSideWeight], " & _
				"[fldMSABoningGroup], " & _
				"[fldEarTag], " & _
				"[fldKillNLISUploadNo], " & _
				"[fldKillLeftCondemedReason], " & _
				"[fldKillLeftCondemed], " & _
				"[fldKillRightCondemedReason], " & _
				"[fldKillRightCondemed], " & _
				"[fldKillTailtag], " & _
				"[fldKillTareWeight], " & _
				"[fldKillDataModified], " & _
				"[fldMSAGradeCode], " & _
				"[fldMSARib], " & _
				"[fldMSARibFat], " & _
				"[fldMSAEMA], " & _
				"[fldMSAFatColour], " & _
				"[fldMSALoinTemp], " & _
				"[fldMSAGrader], " & _
				"[fldKillSex], " & _
				"[fldMSAChainNo], " & _
				"[fldMSAHidePullerDamage], " & _
				"[fldMSAFailMisc], " & _
				"[fldMSAButtShape], " & _
				"[fldMSAWeightClass], " & _
				"[fldMSAIndex], " & _
				"[fldMSAFatClass], " & _
				"[fldKillDamageNote], " & _
				"[fldKillDestinationID], " & _
				"[fldKillLiveWgt], " & _
				"[KillRFIDRight], " & _
				"[KillRFIDLeft], " & _
				"[fldKillStampHalal], " & _
				"[fldKillStampAA], " & _
				"[fldKillGroupCode] " & _
			"FROM [Kill]"
			
			' append any passed parameters to the query
			For Each spParam As SqlParameter In aspParams
				' This check runs inside the Try, so the ApplicationException is caught below and
				' thrown again, wrapped, with the method prefix in front of its message.
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The parameter name is also the column name: "@fldLotID" becomes "[fldLotID] =
				' @fldLotID". Trim removes '@' from both ends, and the rest must match a column of
				' Kill exactly, or the server rejects the query.
				lstrLogicalOperator.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					spParam.ParameterName)
			Next
			If (lstrLogicalOperator.Count > 0) Then
				' Each parameter adds one condition, and all of them must hold. With no parameters
				' there is no WHERE, and every row of Kill is returned. A DBNull value never
				' matches under "=" with the default ANSI_NULLS setting, so it cannot select rows
				' whose column is NULL.
				strSQLCmd &= " WHERE " & Join(lstrLogicalOperator.ToArray(), " AND ")
			End If

			' open the connection and get the data
			scDbConnection = New SqlConnection(Connection.PcsConnectionString)
			' Using closes and disposes the connection even when Open or Fill throws. The explicit
			' Close below only runs on the normal path.
			Using (scDbConnection)

				scDbConnection.Open()

				Using scCommand As New SqlCommand(strSQLCmd, scDbConnection)

					' set the time out to 30 seconds
					scCommand.CommandTimeout = 30

					' A SqlParameter can sit in only one parameter collection at a time. AddRange
					' throws ArgumentException for a parameter still held by another command's
					' collection, so build the parameter objects for each call.
					scCommand.Parameters.AddRange(aspParams)

					' Rows go into the dataset table named "Kill". If clsDsKill had no table of
					' that name, Fill would add a new untyped one instead.
					Using daKill As New SqlDataAdapter(scCommand)

						' create dataset
						dsKill = New clsDsKill

						' fill the dataset
						daKill.Fill(dsKill, "Kill")

					End Using

				End Using

				scDbConnection.Close()

			End Using

		Catch exError As System.Threading.ThreadAbortException
			' pass thread aborts on unchanged
			Throw

		Catch exError As Exception
			' The ThreadAbortException Catch has to stay before this one, because the first
			' matching Catch wins and moving it after would wrap thread aborts too. The original
			' exception is kept as InnerException, so callers read the real cause there.
			Throw New System.ApplicationException( _
				"clsDbKill.GetRecord: Error retrieving data from table ""Kill"": " & exError.Message, exError)

		End Try

		' This line is reached only when the Try completes, since every Catch throws, so dsKill is
		' always assigned here.
		Return (dsKill)

	End Function
	''' <summary>
	''' Gets a filled clsDsKill typed dataset with records from the table 'Kill' filtered on aspParams 
	''' </summary>
	''' <param name="aspParams">List of db parameter to the given query.</param>
	''' <remarks>String parameters uses the LIKE operator.</remarks>
	''' <returns>Filled clsDsKill</returns>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsKill

		' local variables
		Dim strSQLCmd As String				'	SQL query/command to get data from the db table
		Dim lstrLogicalOperator As New List(Of String)
		Dim scDbConnection As SqlConnection
		Dim dsKill As clsDsKill

		Try
			strSQLCmd = _
				"SELECT [fldKillNumber], " & _
				"[fldKillNLISNo], " & _
				"[fldKillDate], " & _
				"[fldKillWeight], " & _
				"[fldKillFatScore], " & _
				"[fldOperatorCode], " & _
				"[fldKillNLISExported], " & _
				"[fldRFID], " & _
				"[fldGradeCode], " & _
				"[fldBruiseRight], " & _
				"[fldBruiseLeft], " & _
				"[fldBodyNo], " & _
				"[fldMSAOSS], " & _
				"[fldMSAFatDist], " & _
				"[fldMSAHumpHeight], " & _
				"[fldMSADNABarcode], " & _
				"[fldMSAMeatColour], " & _
				"[fldMSAPHU], " & _
				"[fldMSAAUSMB], " & _
				"[fldMSAMB], " & _
				"[fldKillTrim], " & _
				"[fldKillDentition], " & _
				"[fldKillNote], " & _
				"[fldPriceAdjust], " & _
				"[fldMuscleScore], " & _
				"[fldLotID], " & _
				"[fldKillRightSideWeight], " & _
				"[fldKillLeftSideWeight], " & _
				"[fldMSABoningGroup], " & _
				"[fldEarTag], " & _
				"[fldKillNLISUploadNo], " & _
				"[fldKillLeftCondemedReason], " & _
				"[fldKillLeftCondemed], " & _
				"[fldKillRightCondemedReason], " & _
				"[fldKillRightCondemed], " & _
				"[fldKillTailtag], " & _
				"[fldKillTareWeight], " & _
				"[fldKillDataModified], " & _
				"[fldMSAGradeCode], " & _
				"[fldMSARib], " & _
				"[fldMSARibFat], " & _
				"[fldMSAEMA], " & _
				"[fldMSAFatColour], " & _
				"[fldMSALoinTemp], " & _
				"[fldMSAGrader], " & _
				"[fldKillSex], " & _
				"[fldMSAChainNo], " & _
				"[fldMSAHidePullerDamage], " & _
				"[fldMSAFailMisc], " & _
				"[fldMSAButtShape], " & _
				"[fldMSAWeightClass], " & _
				"[fldMSAIndex], " & _
				"[fldMSAFatClass], " & _
				"[fldKillDamageNote], " & _
				"[fldKillDestinationID], " & _
				"[fldKillLiveWgt], " & _
				"[KillRFIDRight], " & _
				"[KillRFIDLeft], " & _
				"[fldKillStampHalal], " & _
				"[fldKillStampAA], " & _
				"[fldKillGroupCode] " & _
			"FROM [Kill]"
			
			' append any passed parameters to the query
			For Each spParam As SqlParameter In aspParams
				' The same '@' rule as GetRecord applies here. The error is also wrapped by the
				' general Catch below.
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' string types get like-ed
				If (TypeOf (spParam.Value) Is String) Then
					' Only a Value of type String uses LIKE. The caller supplies any wildcards:
					' "AB%" matches values starting with AB, while "AB" alone matches only AB. A
					' '_', '%' or '[' inside the value is read as a pattern character. A Nothing
					' or DBNull value is not a String, so it falls back to "=".
					lstrLogicalOperator.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
						spParam.ParameterName)
				Else
					lstrLogicalOperator.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
						spParam.ParameterName)
				End If
			Next
			If (lstrLogicalOperator.Count > 0) Then
				strSQLCmd &= " WHERE " & Join(lstrLogicalOperator.ToArray(), " AND ")
			End If

			' open the connection and get the data
			scDbConnection = New SqlConnection(Connection.PcsConnectionString)
			' Using closes the connection even when Open or Fill throws.
			Using (scDbConnection)

				scDbConnection.Open()

				Using scCommand As New SqlCommand(strSQLCmd, scDbConnection)

					' set the time out to 30 seconds
					scCommand.CommandTimeout = 30

					' The same one-collection rule applies: a parameter already held by another
					' command makes AddRange throw.
					scCommand.Parameters.AddRange(aspParams)

					Using daKill As New SqlDataAdapter(scCommand)

						' create dataset
						dsKill = New clsDsKill

						' fill the dataset
						daKill.Fill(dsKill, "Kill")

					End Using

				End Using

				scDbConnection.Close()

			End Using

		Catch exError As System.Threading.ThreadAbortException
			' pass thread aborts on unchanged
			Throw

		Catch exError As Exception
			Throw New System.ApplicationException( _
				"clsDbKill.GetRecord: Error retrieving data from table ""Kill"": " & exError.Message, exError)

		End Try

		Return (dsKill)

	End Function

	''' <summary>
	''' Extracts one record from the table 'Kill'
	''' </summary>
	''' <param name="scConnection">Active SqlConnection to use for the retrieval</param>
	''' <remarks>Only the first record returned by the table query will be returned</remarks>
	''' <returns>Returns one record from the table as a clsDrKill</returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrKill

		' local variables
		Dim drReturn As clsDrKill = Nothing				'	Datarow to be returned
		Dim strSQLCmd As String							'	SQL query/command to get data from the db table

		Try
			' There is no WHERE and no ORDER BY. Every row of Kill is read into the table, and the
			' row kept is whichever one SQL Server returns first, which is not a fixed order.
			strSQLCmd = _
				"SELECT [fldKillNumber], " & _
				"[fldKillNLISNo], " & _
				"[fldKillDate], " & _
				"[fldKillWeight], " & _
				"[fldKillFatScore], " & _
				"[fldOperatorCode], " & _
				"[fldKillNLISExported], " & _
				"[fldRFID], " & _
				"[fldGradeCode], " & _
				"[fldBruiseRight], " & _
				"[fldBruiseLeft], " & _
				"[fldBodyNo], " & _
				"[fldMSAOSS], " & _
				"[fldMSAFatDist], " & _
				"[fldMSAHumpHeight], " & _
				"[fldMSADNABarcode], " & _
				"[fldMSAMeatColour], " & _
				"[fldMSAPHU], " & _
				"[fldMSAAUSMB], " & _
				"[fldMSAMB], " & _
				"[fldKillTrim], " & _
				"[fldKillDentition], " & _
				"[fldKillNote], " & _
				"[fldPriceAdjust], " & _
				"[fldMuscleScore], " & _
				"[fldLotID], " & _
				"[fldKillRightSideWeight], " & _
				"[fldKillLeftSideWeight], " & _
				"[fldMSABoningGroup], " & _
				"[fldEarTag], " & _
				"[fldKillNLISUploadNo], " & _
				"[fldKillLeftCondemedReason], " & _
				"[fldKillLeftCondemed], " & _
				"[fldKillRightCondemedReason], " & _
				"[fldKillRightCondemed], " & _
				"[fldKillTailtag], " & _
				"[fldKillTareWeight], " & _
				"[fldKillDataModified], " & _
				"[fldMSAGradeCode], " & _
				"[fldMSARib], " & _
				"[fldMSARibFat], " & _
				"[fldMSAEMA], " & _
				"[fldMSAFatColour], " & _
				"[fldMSALoinTemp], " & _
				"[fldMSAGrader], " & _
				"[fldKillSex], " & _
				"[fldMSAChainNo], " & _
				"[fldMSAHidePullerDamage], " & _
				"[fldMSAFailMisc], " & _
				"[fldMSAButtShape], " & _
				"[fldMSAWeightClass], " & _
				"[fldMSAIndex], " & _
				"[fldMSAFatClass], " & _
				"[fldKillDamageNote], " & _
				"[fldKillDestinationID], " & _
				"[fldKillLiveWgt], " & _
				"[KillRFIDRight], " & _
				"[KillRFIDLeft], " & _
				"[fldKillStampHalal], " & _
				"[fldKillStampAA], " & _
				"[fldKillGroupCode] " & _
			"FROM [Kill]"


			' create command
			Using scCommand As New SqlCommand(strSQLCmd, scConnection)

				' set the time out to 30 seconds
				scCommand.CommandTimeout = 30

				' create dataadapter
				Using daKill As New SqlDataAdapter(scCommand)

					' create datatable and fill it
					Using dtKill As New clsDtKill
						' If scConnection is closed, Fill opens it and closes it again afterwards.
						' An already open connection is left open, so callers may pass either
						' state.
						daKill.Fill(dtKill)

						' if row exists, set the datarow
						If (dtKill.Rows.Count > 0) Then
							drReturn = CType(dtKill.Rows(0), clsDrKill)
						End If

					End Using

				End Using

			End Using

		Catch exError As System.Threading.ThreadAbortException
			' pass thread aborts on unchanged
			Throw

		Catch exError As Exception
			Throw New System.ApplicationException( _
				"clsDbKill.GetDataRow: Error retrieving data from table ""Kill"": " & exError.Message, exError)

		End Try

		Return (drReturn)

	End Function
	''' <summary>
	''' Extracts one record from the table 'Kill' filtered on aspParams
	''' </summary>
	''' <param name="scConnection">Active SqlConnection to use for the retrieval</param>
	''' <param name="aspParams">List of db parameter to the given query.</param>
	''' <remarks>Only the first record returned by the table query will be returned</remarks>
	''' <returns>Returns one record from the table as a clsDrKill</returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter) As clsDrKill

		' local variables
		Dim drReturn As clsDrKill = Nothing				'	Datarow to be returned
		Dim strSQLCmd As String							'	SQL query/command to get data from the db table
		Dim lstrLogicalOperator As New List(Of String)

		Try
			strSQLCmd = _
				"SELECT [fldKillNumber], " & _
				"[fldKillNLISNo], " & _
				"[fldKillDate], " & _
				"[fldKillWeight], " & _
				"[fldKillFatScore], " & _
				"[fldOperatorCode], " & _
				"[fldKillNLISExported], " & _
				"[fldRFID], " & _
				"[fldGradeCode], " & _
				"[fldBruiseRight], " & _
				"[fldBruiseLeft], " & _
				"[fldBodyNo], " & _
				"[fldMSAOSS], " & _
				"[fldMSAFatDist], " & _
				"[fldMSAHumpHeight], " & _
				"[fldMSADNABarcode], " & _
				"[fldMSAMeatColour], " & _
				"[fldMSAPHU], " & _
				"[fldMSAAUSMB], " & _
				"[fldMSAMB], " & _
				"[fldKillTrim], " & _
				"[fldKillDentition], " & _
				"[fldKillNote], " & _
				"[fldPriceAdjust], " & _
				"[fldMuscleScore], " & _
				"[fldLotID], " & _
				"[fldKillRightSideWeight], " & _
				"[fldKillLeftSideWeight], " & _
				"[fldMSABoningGroup], " & _
				"[fldEarTag], " & _
				"[fldKillNLISUploadNo], " & _
				"[fldKillLeftCondemedReason], " & _
				"[fldKillLeftCondemed], " & _
				"[fldKillRightCondemedReason], " & _
				"[fldKillRightCondemed], " & _
				"[fldKillTailtag], " & _
				"[fldKillTareWeight], " & _
				"[fldKillDataModified], " & _
				"[fldMSAGradeCode], " & _
				"[fldMSARib], " & _
				"[fldMSARibFat], " & _
				"[fldMSAEMA], " & _
				"[fldMSAFatColour], " & _
				"[fldMSALoinTemp], " & _
				"[fldMSAGrader], " & _
				"[fldKillSex], " & _
				"[fldMSAChainNo], " & _
				"[fldMSAHidePullerDamage], " & _
				"[fldMSAFailMisc], " & _
				"[fldMSAButtShape], " & _
				"[fldMSAWeightClass], " & _
				"[fldMSAIndex], " & _
				"[fldMSAFatClass], " & _
				"[fldKillDamageNote], " & _
				"[fldKillDestinationID], " & _
				"[fldKillLiveWgt], " & _
				"[KillRFIDRight], " & _
				"[KillRFIDLeft], " & _
				"[fldKillStampHalal], " & _
				"[fldKillStampAA], " & _
				"[fldKillGroupCode] " & _
			"FROM [Kill]"

			' append any passed parameters to the query
			For Each spParam As SqlParameter In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstrLogicalOperator.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					spParam.ParameterName)
			Next
			If (lstrLogicalOperator.Count > 0) Then
				strSQLCmd &= " WHERE " & Join(lstrLogicalOperator.ToArray(), " AND ")
			End If

			' create command
			Using scCommand As New SqlCommand(strSQLCmd, scConnection)

				' set the time out to 30 seconds
				scCommand.CommandTimeout = 30

				' The parameter names here must match the names used in the WHERE text built
				' above. Both come from the same ParameterName, so editing one without the other
				' breaks the query.
				scCommand.Parameters.AddRange(aspParams)

				' create dataadapter
				Using daKill As New SqlDataAdapter(scCommand)

					' create datatable and fill it
					Using dtKill As New clsDtKill
						daKill.Fill(dtKill)

						' if row exists, set the datarow
						If (dtKill.Rows.Count > 0) Then
							' Any further matching rows are read but dropped. Without ORDER BY,
							' which match comes first is not fixed. Nothing is returned when no
							' row matches.
							drReturn = CType(dtKill.Rows(0), clsDrKill)
						End If

					End Using

				End Using

			End Using

		Catch exError As System.Threading.ThreadAbortException
			' pass thread aborts on unchanged
			Throw

		Catch exError As Exception
			Throw New System.ApplicationException( _
				"clsDbKill.GetDataRow: Error retrieving data from table ""Kill"": " & exError.Message, exError)

		End Try

		Return (drReturn)

	End Function
	''' <summary>
	''' Extracts one record from the table 'Kill' filtered on aspParams
	''' </summary>
	''' <param name="scConnection">Active SqlConnection to use for the retrieval</param>
	''' <param name="aspParams">List of db parameter to the given query.</param>
	''' <remarks>String parameters uses the LIKE operator. Only the first record returned by the table query will be returned</remarks>
	''' <returns>Returns one record from the table as a clsDrKill</returns>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter) As clsDrKill

		' local variables
		Dim drReturn As clsDrKill = Nothing				'	Datarow to be returned
		Dim strSQLCmd As String							'	SQL query/command to get data from the db table
		Dim lstrLogicalOperator As New List(Of String)

		Try
			strSQLCmd = _
				"SELECT [fldKillNumber], " & _
				"[fldKillNLISNo], " & _
				"[fldKillDate], " & _
				"[fldKillWeight], " & _
				"[fldKillFatScore], " & _
				"[fldOperatorCode], " & _
				"[fldKillNLISExported], " & _
				"[fldRFID], " & _
				"[fldGradeCode], " & _
				"[fldBruiseRight], " & _
				"[fldBruiseLeft], " & _
				"[fldBodyNo], " & _
				"[fldMSAOSS], " & _
				"[fldMSAFatDist], " & _
				"[fldMSAHumpHeight], " & _
				"[fldMSADNABarcode], " & _
				"[fldMSAMeatColour], " & _
				"[fldMSAPHU], " & _
				"[fldMSAAUSMB], " & _
				"[fldMSAMB], " & _
				"[fldKillTrim], " & _
				"[fldKillDentition], " & _
				"[fldKillNote], " & _
				"[fldPriceAdjust], " & _
				"[fldMuscleScore], " & _
				"[fldLotID], " & _
				"[fldKillRightSideWeight], " & _
				"[fldKillLeftSideWeight], " & _
				"[fldMSABoningGroup], " & _
				"[fldEarTag], " & _
				"[fldKillNLISUploadNo], " & _
				"[fldKillLeftCondemedReason], " & _
				"[fldKillLeftCondemed], " & _
				"[fldKillRightCondemedReason], " & _
				"[fldKillRightCondemed], " & _
				"[fldKillTailtag], " & _
				"[fldKillTareWeight], " & _
				"[fldKillDataModified], " & _
				"[fldMSAGradeCode], " & _
				"[fldMSARib], " & _
				"[fldMSARibFat], " & _
				"[fldMSAEMA], " & _
				"[fldMSAFatColour], " & _
				"[fldMSALoinTemp], " & _
				"[fldMSAGrader], " & _
				"[fldKillSex], " & _
				"[fldMSAChainNo], " & _
				"[fldMSAHidePullerDamage], " & _
				"[fldMSAFailMisc], " & _
				"[fldMSAButtShape], " & _
				"[fldMSAWeightClass], " & _
				"[fldMSAIndex], " & _
				"[fldMSAFatClass], " & _
				"[fldKillDamageNote], " & _
				"[fldKillDestinationID], " & _
				"[fldKillLiveWgt], " & _
				"[KillRFIDRight], " & _
				"[KillRFIDLeft], " & _
				"[fldKillStampHalal], " & _
				"[fldKillStampAA], " & _
				"[fldKillGroupCode] " & _
			"FROM [Kill]"

			' append any passed parameters to the query
			For Each spParam As SqlParameter In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' string types get like-ed
				If (TypeOf (spParam.Value) Is String) Then
					' As in GetRecordLike, only String values use LIKE, and the caller adds any
					' wildcards.
					lstrLogicalOperator.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
						spParam.ParameterName)
				Else
					lstrLogicalOperator.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
						spParam.ParameterName)
				End If
			Next
			If (lstrLogicalOperator.Count > 0) Then
				strSQLCmd &= " WHERE " & Join(lstrLogicalOperator.ToArray(), " AND ")
			End If

			' create command
			Using scCommand As New SqlCommand(strSQLCmd, scConnection)

				' set the time out to 30 seconds
				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddRange(aspParams)

				' create dataadapter
				Using daKill As New SqlDataAdapter(scCommand)

					' create datatable and fill it
					Using dtKill As New clsDtKill
						daKill.Fill(dtKill)

						' if row exists, set the datarow
						If (dtKill.Rows.Count > 0) Then
							' Same rule as the equality overload: only the first match is kept,
							' its order is not fixed, and Nothing is returned when no row matches.
							drReturn = CType(dtKill.Rows(0), clsDrKill)
						End If

					End Using

				End Using

			End Using

		Catch exError As System.Threading.ThreadAbortException
			' pass thread aborts on unchanged
			Throw

		Catch exError As Exception
			Throw New System.ApplicationException( _
				"clsDbKill.GetDataRow: Error retrieving data from table ""Kill"": " & exError.Message, exError)

		End Try

		Return (drReturn)

	End Function
	''' <summary>
	''' Extracts one record from the table 'Kill'
	''' </summary>
	''' <param name="scConnection">Active SqlConnection to use for the retrieval</param>
	''' <param name="lngfldKillNumber">Required Kill.fldKillNumber value to be used as the primary key</param>
	''' <remarks>Only the first record returned by the table query will be returned</remarks>
	''' <returns>Returns one record from the table as a clsDrKill</returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
		ByVal lngfldKillNumber As Int64) As clsDrKill

		' local variables
		Dim drReturn As clsDrKill = Nothing				'	Datarow to be returned
		Dim strSQLCmd As String							'	SQL query/command to get data from the db table

		Try
			' AddWithValue infers BigInt from the Int64 argument. Only the first row is kept, so
			' if fldKillNumber were not unique, which duplicate comes back would not be fixed.
			strSQLCmd = _
				"SELECT [fldKillNumber], " & _
				"[fldKillNLISNo], " & _
				"[fldKillDate], " & _
				"[fldKillWeight], " & _
				"[fldKillFatScore], " & _
				"[fldOperatorCode], " & _
				"[fldKillNLISExported], " & _
				"[fldRFID], " & _
				"[fldGradeCode], " & _
				"[fldBruiseRight], " & _
				"[fldBruiseLeft], " & _
				"[fldBodyNo], " & _
				"[fldMSAOSS], " & _
				"[fldMSAFatDist], " & _
				"[fldMSAHumpHeight], " & _
				"[fldMSADNABarcode], " & _
				"[fldMSAMeatColour], " & _
				"[fldMSAPHU], " & _
				"[fldMSAAUSMB], " & _
				"[fldMSAMB], " & _
				"[fldKillTrim], " & _
				"[fldKillDentition], " & _
				"[fldKillNote], " & _
				"[fldPriceAdjust], " & _
				"[fldMuscleScore], " & _
				"[fldLotID], " & _
				"[fldKillRightSideWeight], " & _
				"[fldKillLeftSideWeight], " & _
				"[fldMSABoningGroup], " & _
				"[fldEarTag], " & _
				"[fldKillNLISUploadNo], " & _
				"[fldKillLeftCondemedReason], " & _
				"[fldKillLeftCondemed], " & _
				"[fldKillRightCondemedReason], " & _
				"[fldKillRightCondemed], " & _
				"[fldKillTailtag], " & _
				"[fldKillTareWeight], " & _
				"[fldKillDataModified], " & _
				"[fldMSAGradeCode], " & _
				"[fldMSARib], " & _
				"[fldMSARibFat], " & _
				"[fldMSAEMA], " & _
				"[fldMSAFatColour], " & _
				"[fldMSALoinTemp], " & _
				"[fldMSAGrader], " & _
				"[fldKillSex], " & _
				"[fldMSAChainNo], " & _
				"[fldMSAHidePullerDamage], " & _
				"[fldMSAFailMisc], " & _
				"[fldMSAButtShape], " & _
				"[fldMSAWeightClass], " & _
				"[fldMSAIndex], " & _
				"[fldMSAFatClass], " & _
				"[fldKillDamageNote], " & _
				"[fldKillDestinationID], " & _
				"[fldKillLiveWgt], " & _
				"[KillRFIDRight], " & _
				"[KillRFIDLeft], " & _
				"[fldKillStampHalal], " & _
				"[fldKillStampAA], " & _
				"[fldKillGroupCode] " & _
			"FROM [Kill] " & _
			"WHERE [fldKillNumber] = @fldKillNumber"

			' create command
			Using scCommand As New SqlCommand(strSQLCmd, scConnection)

				' set the time out to 30 seconds
				scCommand.CommandTimeout = 30

				' add parameters
				scCommand.Parameters.AddWithValue("@fldKillNumber", lngfldKillNumber)

				' create dataadapter
				Using daKill As New SqlDataAdapter(scCommand)

					' create datatable and fill it
					Using dtKill As New clsDtKill
						daKill.Fill(dtKill)

						' if row exists, set the datarow
						If (dtKill.Rows.Count > 0) Then
							drReturn = CType(dtKill.Rows(0), clsDrKill)
						End If

					End Using

				End Using

			End Using

		Catch exError As System.Threading.ThreadAbortException
			' pass thread aborts on unchanged
			Throw

		Catch exError As Exception
			Throw New System.ApplicationException( _
				"clsDbKill.GetDataRow: Error retrieving data from table ""Kill"": " & exError.Message, exError)

		End Try

		Return (drReturn)

	End Function
	''' <summary>
	''' Extracts multiple records from the table 'Kill'
	''' </summary>
	''' <param name="scConnection">Active SqlConnection to use for the retrieval</param>
	''' <returns>Returns a clsDtKill containing the selected records</returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtKill

		' local variables
		Dim dtKill As clsDtKill							'	DataTable to be returned
		Dim strSQLCmd As String				'	SQL query/command to get data from the db table

		Try
			' Every row of Kill is loaded, with no filter and no limit on row count. An empty
			' table gives an empty clsDtKill, not Nothing.
			strSQLCmd = _
				"SELECT [fldKillNumber], " & _
				"[fldKillNLISNo], " & _
				"[fldKillDate], " & _
				"[fldKillWeight], " & _
				"[fldKillFatScore], " & _
				"[fldOperatorCode], " & _
				"[fldKillNLISExported], " & _
				"[fldRFID], " & _
				"[fldGradeCode], " & _
				"[fldBruiseRight], " & _
				"[fldBruiseLeft], " & _
				"[fldBodyNo], " & _
				"[fldMSAOSS], " & _
				"[fldMSAFatDist], " & _
				"[fldMSAHumpHeight], " & _
				"[fldMSADNABarcode], " & _
				"[fldMSAMeatColour], " & _
				"[fldMSAPHU], " & _
				"[fldMSAAUSMB], " & _
				"[fldMSAMB], " & _
				"[fldKillTrim], " & _
				"[fldKillDentition], " & _
				"[fldKillNote], " & _
				"[fldPriceAdjust], " & _
				"[fldMuscleScore], " & _
				"[fldLotID], " & _
				"[fldKillRightSideWeight], " & _
				"[fldKillLeftSideWeight], " & _
				"[fldMSABoningGroup], " & _
				"[fldEarTag], " & _
				"[fldKillNLISUploadNo], " & _
				"[fldKillLeftCondemedReason], " & _
				"[fldKillLeftCondemed], " & _
				"[fldKillRightCondemedReason], " & _
				"[fldKillRightCondemed], " & _
				"[fldKillTailtag], " & _
				"[fldKillTareWeight], " & _
				"[fldKillDataModified], " & _
				"[fldMSAGradeCode], " & _
				"[fldMSARib], " & _
				"[fldMSARibFat], " & _
				"[fldMSAEMA], " & _
				"[fldMSAFatColour], " & _
				"[fldMSALoinTemp], " & _
				"[fldMSAGrader], " & _
				"[fldKillSex], " & _
				"[fldMSAChainNo], " & _
				"[fldMSAHidePullerDamage], " & _
				"[fldMSAFailMisc], " & _
				"[fldMSAButtShape], " & _
				"[fldMSAWeightClass], " & _
				"[fldMSAIndex], " & _
				"[fldMSAFatClass], " & _
				"[fldKillDamageNote], " & _
				"[fldKillDestinationID], " & _
				"[fldKillLiveWgt], " & _
				"[KillRFIDRight], " & _
				"[KillRFIDLeft], " & _
				"[fldKillStampHalal], " & _
				"[fldKillStampAA], " & _
				"[fldKillGroupCode] " & _
			"FROM [Kill]"


			' create command
			Using scCommand As New SqlCommand(strSQLCmd, scConnection)

				' set the time out to 30 seconds
				scCommand.CommandTimeout = 30

				' create dataadapter
				Using daKill As New SqlDataAdapter(scCommand)

					' create datatable
					dtKill = New clsDtKill

					' fill the data table
					daKill.Fill(dtKill)

				End Using

			End Using

		Catch exError As System.Threading.ThreadAbortException
			' pass thread aborts on unchanged
			Throw

		Catch exError As Exception
			Throw New System.ApplicationException( _
				"clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " & exError.Message, exError)

		End Try

		' Reached only when the Try completes, so dtKill always holds a table, possibly with no
		' rows.
		Return (dtKill)

	End Function
	''' <summary>
	''' Extracts multiple records from the table 'Kill', sorted by the specified order
	''' </summary>
	''' <param name="strOrderBy">Sort order for resulting datatable</param>
	''' <param name="scConnection">Active SqlConnection to use for the retrieval</param>
	''' <returns>Returns a clsDtKill containing the selected records</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection) As clsDtKill

		' local variables
		Dim dtKill As clsDtKill							'	DataTable to be returned
		Dim strSQLCmd As String				'	SQL query/command to get data from the db table

		' strOrderBy is appended to the query text as it stands, so it is checked before the query
		' is built. The pattern accepts comma-separated names made of word characters, brackets
		' and dots, each with an optional ASC or DESC. "fldKillDate DESC, [fldKillNumber]" and
		' "[Kill].[fldLotID]" pass. An empty string, quotes, parentheses, semicolons or
		' expressions fail.
		Try
			' only column names with an optional sort direction are accepted
			If Not Regex.IsMatch(strOrderBy, _
				"^\s*[\w\[\]\.]+(\s+(ASC|DESC))?(\s*,\s*[\w\[\]\.]+(\s+(ASC|DESC))?)*\s*$", _
				RegexOptions.IgnoreCase) Then
				' Names are not checked against the table, so an unknown column passes here and
				' fails at the server. A bare number also passes and sorts by column position: "2
				' DESC" orders by fldKillNLISNo. A Nothing strOrderBy makes Regex.IsMatch throw
				' ArgumentNullException. That exception, like this one, is wrapped by the general
				' Catch below.
				Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			' The validated strOrderBy goes in unchanged after ORDER BY, so any change to this
			' text must keep the check above it.
			strSQLCmd = _
				"SELECT [fldKillNumber], " & _
				"[fldKillNLISNo], " & _
				"[fldKillDate], " & _
				"[fldKillWeight], " & _
				"[fldKillFatScore], " & _
				"[fldOperatorCode], " & _
				"[fldKillNLISExported], " & _
				"[fldRFID], " & _
				"[fldGradeCode], " & _
				"[fldBruiseRight], " & _
				"[fldBruiseLeft], " & _
				"[fldBodyNo], " & _
				"[fldMSAOSS], " & _
				"[fldMSAFatDist], " & _
				"[fldMSAHumpHeight], " & _
				"[fldMSADNABarcode], " & _
				"[fldMSAMeatColour], " & _
				"[fldMSAPHU], " & _
				"[fldMSAAUSMB], " & _
				"[fldMSAMB], " & _
				"[fldKillTrim], " & _
				"[fldKillDentition], " & _
				"[fldKillNote], " & _
				"[fldPriceAdjust], " & _
				"[fldMuscleScore], " & _
				"[fldLotID], " & _
				"[fldKillRightSideWeight], " & _
				"[fldKillLeftSideWeight], " & _
				"[fldMSABoningGroup], " & _
				"[fldEarTag], " & _
				"[fldKillNLISUploadNo], " & _
				"[fldKillLeftCondemedReason], " & _
				"[fldKillLeftCondemed], " & _
				"[fldKillRightCondemedReason], " & _
				"[fldKillRightCondemed], " & _
				"[fldKillTailtag], " & _
				"[fldKillTareWeight], " & _
				"[fldKillDataModified], " & _
				"[fldMSAGradeCode], " & _
				"[fldMSARib], " & _
				"[fldMSARibFat], " & _
				"[fldMSAEMA], " & _
				"[fldMSAFatColour], " & _
				"[fldMSALoinTemp], " & _
				"[fldMSAGrader], " & _
				"[fldKillSex], " & _
				"[fldMSAChainNo], " & _
				"[fldMSAHidePullerDamage], " & _
				"[fldMSAFailMisc], " & _
				"[fldMSAButtShape], " & _
				"[fldMSAWeightClass], " & _
				"[fldMSAIndex], " & _
				"[fldMSAFatClass], " & _
				"[fldKillDamageNote], " & _
				"[fldKillDestinationID], " & _
				"[fldKillLiveWgt], " & _
				"[KillRFIDRight], " & _
				"[KillRFIDLeft], " & _
				"[fldKillStampHalal], " & _
				"[fldKillStampAA], " & _
				"[fldKillGroupCode] " & _
			"FROM [Kill] ORDER BY " & strOrderBy

			' create command
			Using scCommand As New SqlCommand(strSQLCmd, scConnection)

				' set the time out to 30 seconds
				scCommand.CommandTimeout = 30

				' create dataadapter
				Using daKill As New SqlDataAdapter(scCommand)

					' create datatable
					dtKill = New clsDtKill

					' fill the data table
					daKill.Fill(dtKill)

				End Using

			End Using

		Catch exError As System.Threading.ThreadAbortException
			' pass thread aborts on unchanged
			Throw

		Catch exError As Exception
			Throw New System.ApplicationException( _
				"clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " & exError.Message, exError)

		End Try

		' Reached only when the Try completes, since every Catch throws.
		Return (dtKill)

	End Function

	''' <summary>
	''' Extracts multiple records from the table 'Kill' filtered on aspParams 
	''' </summary>
	''' <param name="scConnection">Active SqlConnection to use for the retrieval</param>
	''' <param name="aspParams">List of db parameter to the given query.</param>
	''' <returns>Returns a clsDtKill containing the selected records</returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams() As SqlParameter) As clsDtKill

		' local variables
		Dim dtKill As clsDtKill							'	DataTable to be returned
		Dim strSQLCmd As String				'	SQL query/command to get data from the db table
		Dim lstrLogicalOperator As New List(Of String)

		Try
			strSQLCmd = _
				"SELECT [fldKillNumber], " & _
				"[fldKillNLISNo], " & _
				"[fldKillDate], " & _
				"[fldKillWeight], " & _
				"[fldKillFatScore], " & _
				"[fldOperatorCode], " & _
				"[fldKillNLISExported], " & _
				"[fldRFID], " & _
				"[fldGradeCode], " & _
				"[fldBruiseRight], " & _
				"[fldBruiseLeft], " & _
				"[fldBodyNo], " & _
				"[fldMSAOSS], " & _
				"[fldMSAFatDist], " & _
				"[fldMSAHumpHeight], " & _
				"[fldMSADNABarcode], " & _
				"[fldMSAMeatColour], " & _
				"[fldMSAPHU], " & _
				"[fldMSAAUSMB], " & _
				"[fldMSAMB], " & _
				"[fldKillTrim], " & _
				"[fldKillDentition], " & _
				"[fldKillNote], " & _
				"[fldPriceAdjust], " & _
				"[fldMuscleScore], " & _
				"[fldLotID], " & _
				"[fldKillRightSideWeight], " & _
				"[fldKillLeftSideWeight], " & _
				"[fldMSABoningGroup], " & _
				"[fldEarTag], " & _
				"[fldKillNLISUploadNo], " & _
				"[fldKillLeftCondemedReason], " & _
				"[fldKillLeftCondemed], " & _
				"[fldKillRightCondemedReason], " & _
				"[fldKillRightCondemed], " & _
				"[fldKillTailtag], " & _
				"[fldKillTareWeight], " & _
				"[fldKillDataModified], " & _
				"[fldMSAGradeCode], " & _
				"[fldMSARib], " & _
				"[fldMSARibFat], " & _
				"[fldMSAEMA], " & _
				"[fldMSAFatColour], " & _
				"[fldMSALoinTemp], " & _
				"[fldMSAGrader], " & _
				"[fldKillSex], " & _
				"[fldMSAChainNo], " & _
				"[fldMSAHidePullerDamage], " & _
				"[fldMSAFailMisc], " & _
				"[fldMSAButtShape], " & _
				"[fldMSAWeightClass], " & _
				"[fldMSAIndex], " & _
				"[fldMSAFatClass], " & _
				"[fldKillDamageNote], " & _
				"[fldKillDestinationID], " & _
				"[fldKillLiveWgt], " & _
				"[KillRFIDRight], " & _
				"[KillRFIDLeft], " & _
				"[fldKillStampHalal], " & _
				"[fldKillStampAA], " & _
				"[fldKillGroupCode] " & _
			"FROM [Kill]"

			' append any passed parameters to the query
			For Each spParam As SqlParameter In aspParams
				If Not (spParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstrLogicalOperator.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
					spParam.ParameterName)
			Next
			If (lstrLogicalOperator.Count > 0) Then
				' With no parameters this returns the whole table, the same as the overload
				' without parameters.
				strSQLCmd &= " WHERE " & Join(lstrLogicalOperator.ToArray(), " AND ")
			End If

			' create command
			Using scCommand As New SqlCommand(strSQLCmd, scConnection)

				' set the time out to 30 seconds
				scCommand.CommandTimeout = 30

				' Parameters must be fresh objects or ones removed from earlier commands, because
				' AddRange refuses a parameter held by another collection.
				scCommand.Parameters.AddRange(aspParams)

				' create dataadapter
				Using daKill As New SqlDataAdapter(scCommand)

					' create datatable
					dtKill = New clsDtKill

					' fill the data table
					daKill.Fill(dtKill)

				End Using

			End Using

		Catch exError As System.Threading.ThreadAbortException
			' pass thread aborts on unchanged
			Throw

		Catch exError As Exception
			Throw New System.ApplicationException( _
				"clsDbKill.GetDataTable: Error retrieving data from table ""Kill"": " & exError.Message, exError)

		End Try

		Return (dtKill)

	End Function

End Class
