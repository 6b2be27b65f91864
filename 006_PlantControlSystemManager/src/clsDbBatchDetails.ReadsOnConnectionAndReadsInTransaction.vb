Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchDetails

	''' <summary>
	''' Only these names are accepted in a sort order. A column added to the SELECT lists below can
	''' only be sorted on once it is also listed here. Spellings must match the table exactly,
	''' including the two names without the fld prefix.
	''' </summary>
	Private Shared ReadOnly astrBatchDetailsSortColumns As String() = {"fldBatchDetailsID", "fldBatchDetailsDate", "fldKillNumber", _
		"fldSizeID", "fldBatchDetailsWeight", "fldBatchID", "fldBatchDetailsPrice", "fldBatchDetailsKillFee", "fldBatchDetailsBoningFee", _
		"fldBatchDetailsHideRabate", "fldBatchDetailsOffalCharge", "BatchDetailsStatus", "BatchDetailsHotWgt"}

	''' <summary>
	''' Checks that a sort order only names BatchDetails columns, each optionally followed by ASC or DESC.
	''' </summary>
	''' <returns>The unchanged sort order.</returns>
	Private Shared Function CheckBatchDetailsOrderBy(ByVal strOrderBy As String) As String
		' An empty or Nothing sort order never reaches the query. Splitting "" yields one part
		' with no words, which throws. Nothing fails on Split. Either way the caller's catch wraps
		' the error in an ApplicationException.
		For Each strPart As String In strOrderBy.Split(","c)
			Dim astrWords() As String = strPart.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
			' Each comma part must be one column name, optionally followed by ASC or DESC, in any
			' letter case. Surrounding brackets are stripped before the lookup, so
			' "[fldKillNumber] desc" passes. Runs of spaces pass because empty entries are
			' dropped. A tab is not a separator, so "fldKillNumber<tab>DESC" counts as one unknown
			' word and throws. A trailing comma leaves an empty part and throws.
			If astrWords.Length < 1 OrElse astrWords.Length > 2 OrElse _
					Not astrBatchDetailsSortColumns.Contains(astrWords(0).Trim("["c, "]"c), StringComparer.OrdinalIgnoreCase) OrElse _
					(astrWords.Length = 2 AndAlso Not astrWords(1).Equals("ASC", StringComparison.OrdinalIgnoreCase) _
						AndAlso Not astrWords(1).Equals("DESC", StringComparison.OrdinalIgnoreCase)) Then
				Throw New ArgumentException("Invalid sort order: " & strOrderBy)
			End If
		Next
		' The caller's string is returned as given, not rebuilt, and spliced straight into ORDER
		' BY. Any new accepted form must be checked above, because nothing after this point looks
		' at it again.
		Return strOrderBy
	End Function

#Region "Fill methods."
	''' <summary>
	''' Return a BatchDetails data table sorted according to the specified sort order.
	''' </summary>
	''' <returns>BatchDetails data table.</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal lngfldBatchDetailsID As Long) As clsDtBatchDetails
		' Filters on the primary key, so the sort order only matters if the key matches more than
		' one row.
		Dim dtBatchDetails As clsDtBatchDetails

		Dim strSQL As String
		Try
			' Initialize the SQL string.
			strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
				"[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
				"[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
				"FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID " & _
				"ORDER BY " & CheckBatchDetailsOrderBy(strOrderBy)
			' Initialize the SqlCommand ad set the parameter.
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				' 30 seconds. A query that runs longer raises a SqlException, which is wrapped
				' below.
				cmdSelect.CommandTimeout = 30
				' A Long value makes AddWithValue send the parameter as bigint.
				cmdSelect.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)
				' Execute the command.
				Using sdaAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the data table.
					dtBatchDetails = New clsDtBatchDetails
					' If the connection is closed, Fill opens it and closes it again when it
					' finishes. An already open connection is left open.
					sdaAdapter.Fill(dtBatchDetails)
				End Using
			End Using

			Return dtBatchDetails

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown as-is so a thread abort is not reported as a data retrieval error.
			Throw
		Catch ex As Exception
			' Every other failure, including the ArgumentException from the sort check, is wrapped
			' in an ApplicationException with the original kept as InnerException. Callers only
			' need to catch ApplicationException.
			Throw New ApplicationException("clsDbBatchDetails.GetDataTable: " & _
				"Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Return a BatchDetails data set.
	''' </summary>
	''' <returns>BatchDetails data set.</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsBatchDetails
		' Loads the whole BatchDetails table with no filter and no order, so the row order is
		' whatever the server returns.
		Dim dsBatchDetails As clsDsBatchDetails

		Dim strSQL As String
		Try
			' Initialize the SQL string.
			strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
				"[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
				"[BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"
			' Initialize the SqlCommand.
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				' Execute the command.
				Using sdaAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the data set.
					dsBatchDetails = New clsDsBatchDetails
					' Rows are loaded into the data set table named "BatchDetails". If the data
					' set had no table with that name, Fill would add a new one instead.
					sdaAdapter.Fill(dsBatchDetails, "BatchDetails")
				End Using
			End Using

			Return dsBatchDetails

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataSet: " & _
				"Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Return a BatchDetails data set ordered by the specified sort order.
	''' </summary>
	''' <returns>BatchDetails data set.</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsBatchDetails
		Dim dsBatchDetails As clsDsBatchDetails

		Dim strSQL As String
		Try
			' Initialize the SQL string.
			strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
				"[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
				"[BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] ORDER BY " & CheckBatchDetailsOrderBy(strOrderBy)
			' Initialize the SqlCommand.
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				' Execute the command.
				Using sdaAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the data set.
					dsBatchDetails = New clsDsBatchDetails
					sdaAdapter.Fill(dsBatchDetails, "BatchDetails")
				End Using
			End Using

			Return dsBatchDetails

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataSet: " & _
				"Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Return a BatchDetails data set.
	''' </summary>
	''' <returns>BatchDetails data set.</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchDetails
		Dim dsBatchDetails As clsDsBatchDetails

		Dim strSQL As String
		Try
			' Initialize the SQL string.
			Dim lstrsqlWhereList As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
				"[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
				"[BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

			' Each parameter name, minus its '@', is used as the column name. "@fldKillNumber"
			' becomes "[fldKillNumber] = @fldKillNumber", so names must match BatchDetails
			' columns. With no parameters there is no WHERE clause and every row is returned.
			' Several parameters are ANDed together.
			For Each spCurrent As SqlParameter In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)

				lstrsqlWhereList.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
			Next

			If lstrsqlWhereList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrsqlWhereList.ToArray, " AND ")
			End If

			' Initialize the SqlCommand and add the parameters.
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				' AddRange attaches the caller's SqlParameter objects to this command. A
				' SqlParameter can belong to only one parameter collection, so callers pass fresh
				' parameters on each call rather than reusing ones already used in an earlier
				' call.
				cmdSelect.Parameters.AddRange(aspParams)
				' Execute the command.
				Using sdaAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the data set.
					dsBatchDetails = New clsDsBatchDetails
					sdaAdapter.Fill(dsBatchDetails, "BatchDetails")
				End Using
			End Using

			Return dsBatchDetails

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataSet: " & _
				"Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Return a BatchDetails data set ordered by the specified sort order.
	''' </summary>
	''' <returns>BatchDetails data set.</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchDetails
		Dim dsBatchDetails As clsDsBatchDetails

		Dim strSQL As String
		Try
			' Initialize the SQL string.
			Dim lstrsqlWhereList As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
				"[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
				"[BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

			For Each spCurrent As SqlParameter In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)

				lstrsqlWhereList.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
			Next

			If lstrsqlWhereList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrsqlWhereList.ToArray, " AND ")
			End If

			' The sort order is checked after WHERE is built but before the command is created, so
			' a bad sort order throws before any query is sent.
			strSQL &= " ORDER BY " & CheckBatchDetailsOrderBy(strOrderBy)
			' Initialize the SqlCommand and add the parameters.
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				' Execute the command.
				Using sdaAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the data set.
					dsBatchDetails = New clsDsBatchDetails
					sdaAdapter.Fill(dsBatchDetails, "BatchDetails")
				End Using
			End Using

			Return dsBatchDetails

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataSet: " & _
				"Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Return a BatchDetails data set.
	''' </summary>
	''' <returns>BatchDetails data set.</returns>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchDetails
		Dim dsBatchDetails As clsDsBatchDetails

		Dim strSQL As String
		Try
			' Initialize the SQL string.
			Dim lstrsqlWhereList As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
				"[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
				"[BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

			For Each spCurrent As SqlParameter In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)

				' The test looks at the parameter's value, not its column. String values are
				' compared with LIKE, so callers supply their own % or _ wildcards, and a string
				' without wildcards behaves much like an equality test. All other values use "=".
				' A DBNull.Value compared with "=" matches no rows while ANSI_NULLS is on.
				If TypeOf spCurrent.Value Is String Then
					lstrsqlWhereList.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					lstrsqlWhereList.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If
			Next

			If lstrsqlWhereList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrsqlWhereList.ToArray, " AND ")
			End If

			' Initialize the SqlCommand and add the parameters.
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				' Execute the command.
				Using sdaAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the data set.
					dsBatchDetails = New clsDsBatchDetails
					sdaAdapter.Fill(dsBatchDetails, "BatchDetails")
				End Using
			End Using

			Return dsBatchDetails

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataSet: " & _
				"Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Return a BatchDetails data set ordered by the specified sort order.
	''' </summary>
	''' <returns>BatchDetails data set.</returns>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchDetails
		Dim dsBatchDetails As clsDsBatchDetails

		Dim strSQL As String
		Try
			' Initialize the SQL string.
			Dim lstrsqlWhereList As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
				"[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
				"[BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

			For Each spCurrent As SqlParameter In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)

				' As in GetDataSetLike, String values use LIKE and everything else uses "=".
				If TypeOf spCurrent.Value Is String Then
					lstrsqlWhereList.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					lstrsqlWhereList.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If
			Next

			If lstrsqlWhereList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrsqlWhereList.ToArray, " AND ")
			End If

			' The sort order is checked before the command exists, so an invalid one never reaches
			' the server.
			strSQL &= " ORDER BY " & CheckBatchDetailsOrderBy(strOrderBy)
			' Initialize the SqlCommand and add the parameters.
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				' Execute the command.
				Using sdaAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the data set.
					dsBatchDetails = New clsDsBatchDetails
					sdaAdapter.Fill(dsBatchDetails, "BatchDetails")
				End Using
			End Using

			Return dsBatchDetails

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataSet: " & _
				"Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Return a BatchDetails data set.
	''' </summary>
	''' <returns>BatchDetails data set.</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
			ByVal lngfldBatchDetailsID As Long) As clsDsBatchDetails
		Dim dsBatchDetails As clsDsBatchDetails

		Dim strSQL As String
		Try
			' Initialize the SQL string.
			strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
				"[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
				"[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
				"FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"
			' Initialize the SqlCommand ad set the parameter.
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)
				' Execute the command.
				Using sdaAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the data set.
					dsBatchDetails = New clsDsBatchDetails
					sdaAdapter.Fill(dsBatchDetails, "BatchDetails")
				End Using
			End Using

			Return dsBatchDetails

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataSet: " & _
				"Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Return a BatchDetails data set ordered by the specified sort order.
	''' </summary>
	''' <returns>BatchDetails data set.</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal lngfldBatchDetailsID As Long) As clsDsBatchDetails
		Dim dsBatchDetails As clsDsBatchDetails

		Dim strSQL As String
		Try
			' Initialize the SQL string.
			strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
				"[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
				"[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
				"FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID " & _
				"ORDER BY " & CheckBatchDetailsOrderBy(strOrderBy)
			' Initialize the SqlCommand ad set the parameter.
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)
				' Execute the command.
				Using sdaAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the data set.
					dsBatchDetails = New clsDsBatchDetails
					sdaAdapter.Fill(dsBatchDetails, "BatchDetails")
				End Using
			End Using

			Return dsBatchDetails

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataSet: " & _
				"Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Function
#End Region

#Region "Single record."
	''' <summary>
	''' Returns a single BatchDetails record data set based on a primary key.
	''' </summary>
	''' <returns>BatchDetailsDataSet object with single record. The record may not exist in the
	''' underlying database table.</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
			ByVal lngfldBatchDetailsID As Long) As clsDsBatchDetails
		' When no row has this key, the returned data set holds zero rows rather than Nothing.
		Dim dsBatchDetails As clsDsBatchDetails

		Dim strSQL As String
		Try
			' Initialize the SQL string.
			strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
				"[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
				"[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
				"FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"
			' Initialize the SqlCommand ad set the parameter.
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)
				' Execute the command.
				Using sdaAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the data set.
					dsBatchDetails = New clsDsBatchDetails
					sdaAdapter.Fill(dsBatchDetails, "BatchDetails")
				End Using
			End Using

			Return dsBatchDetails

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetRecord: " & _
				"Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns a single BatchDetails record data set based on a specified criteria.
	''' </summary>
	''' <returns>BatchDetailsDataSet object with single record. The record may not exist in the
	''' underlying database table.</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchDetails
		' Every row that matches the criteria is loaded, so the set can hold zero, one or several
		' rows. With no parameters it holds the whole table.
		Dim dsBatchDetails As clsDsBatchDetails

		Dim strSQL As String
		Try
			' Initialize the SQL string.
			Dim lstrsqlWhereList As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
				"[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
				"[BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

			For Each spCurrent As SqlParameter In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)

				lstrsqlWhereList.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
			Next

			If lstrsqlWhereList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrsqlWhereList.ToArray, " AND ")
			End If

			' Initialize the SqlCommand and add the parameters.
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				' Execute the command.
				Using sdaAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the data set.
					dsBatchDetails = New clsDsBatchDetails
					sdaAdapter.Fill(dsBatchDetails, "BatchDetails")
				End Using
			End Using

			Return dsBatchDetails

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetRecord: " & _
				"Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns a single BatchDetails record data set based on a specified criteria.
	''' </summary>
	''' <returns>BatchDetailsDataSet object with single record. The record may not exist in the
	''' underlying database table.</returns>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchDetails
		' As with GetRecord, zero or more matching rows are loaded. String criteria use LIKE, so
		' wildcards can widen the match.
		Dim dsBatchDetails As clsDsBatchDetails

		Dim strSQL As String
		Try
			' Initialize the SQL string.
			Dim lstrsqlWhereList As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
				"[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
				"[BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

			For Each spCurrent As SqlParameter In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)

				' As in GetDataSetLike, String values use LIKE and everything else uses "=".
				If TypeOf spCurrent.Value Is String Then
					lstrsqlWhereList.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
				Else
					lstrsqlWhereList.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
				End If
			Next

			If lstrsqlWhereList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrsqlWhereList.ToArray, " AND ")
			End If

			' Initialize the SqlCommand and add the parameters.
			Using cmdSelect As New SqlCommand(strSQL, scConnection)
				cmdSelect.CommandTimeout = 30
				cmdSelect.Parameters.AddRange(aspParams)
				' Execute the command.
				Using sdaAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the data set.
					dsBatchDetails = New clsDsBatchDetails
					sdaAdapter.Fill(dsBatchDetails, "BatchDetails")
				End Using
			End Using

			Return dsBatchDetails

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetRecord: " & _
				"Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns the first BatchDetails record as a data row.
	''' </summary>
	''' <returns>BatchDetails data row, or Nothing if the table holds no records.</returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction) As clsDrBatchDetails

		Dim drBatchDetails As clsDrBatchDetails = Nothing

		Dim strSQL As String
		Try
			' Initialize the SQL string.
			strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
				"[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
				"[BatchDetailsStatus], [BatchDetailsHotWgt] " & _
				"FROM [BatchDetails]"
			' Initialize the SqlCommand.
			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				' The command above is given stTransaction. When the connection has a pending
				' transaction, SqlCommand requires that transaction to be set or execution fails,
				' so callers pass it whenever one is open.
				cmdSelect.CommandTimeout = 30
				' Execute the command.
				Using sdaAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the data table.
					Using dtBatchDetails As New clsDtBatchDetails
						sdaAdapter.Fill(dtBatchDetails)
						' The SELECT has no ORDER BY, so which row comes first is not fixed. When
						' the table is empty, drBatchDetails stays Nothing.
						If dtBatchDetails.Rows.Count > 0 Then
							drBatchDetails = CType(dtBatchDetails.Rows(0), clsDrBatchDetails)
						End If
					End Using
				End Using
			End Using

			' Return the data row.
			Return drBatchDetails

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataRow: " & _
				"Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Returns the first BatchDetails record matching a parameterized criteria as a data row.
	''' </summary>
	''' <returns>BatchDetails data row, or Nothing if no record matches.</returns>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchDetails

		Dim drBatchDetails As clsDrBatchDetails = Nothing

		Dim strSQL As String
		Try
			' Initialize the SQL string.
			Dim lstrsqlWhereList As New System.Collections.Generic.List(Of String)

			strSQL = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], " & _
				"[fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], " & _
				"[BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

			For Each spCurrent As SqlParameter In aspParams
				If Not spCurrent.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)

				lstrsqlWhereList.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
			Next

			If lstrsqlWhereList.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrsqlWhereList.ToArray, " AND ")
			End If

			' Initialize the SqlCommand and SqlParameters.
			Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30
				' Same parameter rules as GetDataSet: names map to columns, values are compared
				' with "=", and parameters are attached to this command. With no parameters this
				' returns the first row of the whole table.
				cmdSelect.Parameters.AddRange(aspParams)
				' Execute the command.
				Using sdaAdapter As New SqlDataAdapter(cmdSelect)
					' Fill the data table.
					Using dtBatchDetails As New clsDtBatchDetails
						sdaAdapter.Fill(dtBatchDetails)
						' Only the first matching row is returned. Since there is no ORDER BY,
						' which one that is depends on the server when several rows match.
						If dtBatchDetails.Rows.Count > 0 Then
							drBatchDetails = CType(dtBatchDetails.Rows(0), clsDrBatchDetails)
						End If
					End Using
				End Using
			End Using

			' Return the data row.
			Return drBatchDetails

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.GetDataRow: " & _
				"Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Function
#End Region

End Class
