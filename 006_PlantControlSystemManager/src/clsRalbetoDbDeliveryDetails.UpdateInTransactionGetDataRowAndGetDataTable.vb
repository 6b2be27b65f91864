Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDeliveryDetails

	' /---------------------------------------------------------------------------------------------------------------------------------------------------\ '
	' |	 ' UpdateData																																		| '
	' \---------------------------------------------------------------------------------------------------------------------------------------------------/ '
	''' <summary>
	''' Update DeliveryDetails record.
	''' </summary>
	Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, intDeliveryID As Int32, intOrderID As Int32, shtDeliveryPriority As Int16, strDeliveryInstructions As String, blnUploaded As Boolean, intDeliveryDetailsID As Int32, blnUpdated As Boolean)

		' Any failure, including a command that runs past the 15-second timeout, reaches the
		' caller as an ApplicationException with the original as InnerException; only
		' ThreadAbortException passes through unwrapped.
		Try

			' SQL Update statement
			Dim strSQL As String = "UPDATE [DeliveryDetails] SET [DeliveryPriority] = @DeliveryPriority, [DeliveryInstructions] = @DeliveryInstructions, [Uploaded] = @Uploaded, [DeliveryDetailsID] = @DeliveryDetailsID, [Updated] = @Updated " +
			 "WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

			' Create Command
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				' Set Timeout
				scCommand.CommandTimeout = 15

				' Add Parameters and set values (Except Timestamp field)
				scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
				' DeliveryID and OrderID together select the record. When no record matches,
				' nothing is written and no error is raised, because the affected-row count is
				' discarded.
				scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
				scCommand.Parameters.Add("@DeliveryPriority", SqlDbType.SmallInt).Value = shtDeliveryPriority
				' A Nothing value is not sent as NULL; pass DBNull.Value for that.
				scCommand.Parameters.Add("@DeliveryInstructions", SqlDbType.VarChar).Value = strDeliveryInstructions
				scCommand.Parameters.Add("@Uploaded", SqlDbType.Bit).Value = blnUploaded
				' DeliveryDetailsID is only written here, never used to find the record.
				scCommand.Parameters.Add("@DeliveryDetailsID", SqlDbType.Int).Value = intDeliveryDetailsID
				scCommand.Parameters.Add("@Updated", SqlDbType.Bit).Value = blnUpdated

				' Execute Update Command
				scCommand.ExecuteNonQuery()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' A ThreadAbortException is raised on runtime exit - This is OK
			Throw

		Catch e As Exception
			' Error updating record in table "DeliveryDetails"
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Update: Error updating record in table ""DeliveryDetails"": " & e.Message, e)

		End Try

	End Sub
	''' <summary>
	''' Update DeliveryDetails record.
	''' </summary>
	Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDrDeliveryDetails)

		' Values come from the row by column name, so a DBNull in the row writes NULL; a deleted
		' row throws when read.
		Try

			' SQL Update statement
			Dim strSQL As String = "UPDATE [DeliveryDetails] SET [DeliveryPriority] = @DeliveryPriority, [DeliveryInstructions] = @DeliveryInstructions, [Uploaded] = @Uploaded, [DeliveryDetailsID] = @DeliveryDetailsID, [Updated] = @Updated " +
			 "WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

			' Create Command
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				' Set Timeout
				scCommand.CommandTimeout = 15

				' Add Parameters and set values (Except Timestamp field)
				scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow(FieldNameDeliveryID)
				' The key is read from the row's current values, so a row whose DeliveryID or
				' OrderID was edited in memory updates the record that matches the edited values.
				scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
				scCommand.Parameters.Add("@DeliveryPriority", SqlDbType.SmallInt).Value = drRow(FieldNameDeliveryPriority)
				scCommand.Parameters.Add("@DeliveryInstructions", SqlDbType.VarChar).Value = drRow(FieldNameDeliveryInstructions)
				scCommand.Parameters.Add("@Uploaded", SqlDbType.Bit).Value = drRow(FieldNameUploaded)
				scCommand.Parameters.Add("@DeliveryDetailsID", SqlDbType.Int).Value = drRow(FieldNameDeliveryDetailsID)
				scCommand.Parameters.Add("@Updated", SqlDbType.Bit).Value = drRow(FieldNameUpdated)

				' Execute Update Command
				scCommand.ExecuteNonQuery()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' A ThreadAbortException is raised on runtime exit - This is OK
			Throw

		Catch e As Exception
			' Error updating record in table "DeliveryDetails"
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Update: Error updating record in table ""DeliveryDetails"": " & e.Message, e)

		End Try

	End Sub
	''' <summary>
	''' Update DeliveryDetails record in database.
	''' </summary>
	Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, intDeliveryID As Int32, intOrderID As Int32, ParamArray aspParams() As SqlParameter)

		' With no parameters the SET list is empty, the statement is rejected by the server, and
		' the caller gets the wrapped ApplicationException.
		Dim astrParamStrings As New List(Of String) ' String array to hold parameter strings
		' Each parameter name, minus its leading "@", is used as the column name:
		' "@DeliveryPriority" becomes "[DeliveryPriority] = @DeliveryPriority". A name that is not
		' a column fails at the server.
		Dim strSQL As String ' SQL Update statement text

		Try

			' Add the column name parameters
			For Each spParam As SqlParameter In aspParams
				' Check for leading "@"
				If Not spParam.ParameterName.StartsWith("@") Then
					' This is thrown inside the Try, so the caller sees it wrapped a second time
					' with the Update prefix; no command has been run yet.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Add column name and parameter name to array
					astrParamStrings.Add("[" & spParam.ParameterName.TrimStart("@") & "] = " & spParam.ParameterName)
				End If
			Next

			' SQL Update statement
			strSQL = "UPDATE [DeliveryDetails] SET " & String.Join(", ", astrParamStrings.ToArray()) & " WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

			' Create Command
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				' Set Timeout
				scCommand.CommandTimeout = 15

				' Add Parameters and set values (Except Timestamp field)
				scCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
				' The key parameters are added first, so aspParams must not contain "@DeliveryID"
				' or "@OrderID". Those names would be declared twice and the statement rejected,
				' which means the key columns cannot be changed through this overload.
				scCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
				' After this call the caller's SqlParameter objects belong to this command's
				' collection. Passing the same instances to a later call throws, so build new
				' parameters for each call.
				scCommand.Parameters.AddRange(aspParams)

				' Execute Update Command
				scCommand.ExecuteNonQuery()

			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' A ThreadAbortException is raised on runtime exit - This is OK
			Throw

		Catch e As Exception
			' Error updating record in table "DeliveryDetails"
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Update: Error updating record in table ""DeliveryDetails"": " & e.Message, e)

		End Try

	End Sub

	' /---------------------------------------------------------------------------------------------------------------------------------------------------\ '
	' |	 ' Get DataRow																																		| '
	' \---------------------------------------------------------------------------------------------------------------------------------------------------/ '
	''' <summary>
	''' Gets the first DeliveryDetails DataRow.
	''' </summary>
	''' <returns>DataRow</returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataRow() As clsRalbetoDrDeliveryDetails

		' The first row is converted to clsRalbetoDrDeliveryDetails, so the table's rows must be of
		' that type. Nothing is returned when the table is empty.
		Dim drReturn As clsRalbetoDrDeliveryDetails = Nothing	' Return value
		Dim strSQL As String								' SQL Select statement text

		Try

			' SQL Select statement
			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"

			' Open Connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Create Command
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					' Set Timeout
					scCommand.CommandTimeout = 15

					' Create DataAdapter
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create DataTable
						Using dtDataTable As New clsRalbetoDtDeliveryDetails()
							' Fill Table
							sdaDataAdapter.Fill(dtDataTable)

							' Pick first DataRow from Table
							If dtDataTable.Rows.Count > 0 Then drReturn = dtDataTable.Rows(0)

						End Using
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' A ThreadAbortException is raised on runtime exit - This is OK
			Throw

		Catch e As Exception
			' Error retrieving data from table "DeliveryDetails"
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataRow: Error retrieving data from table ""DeliveryDetails"": " & e.Message, e)

		End Try

		' Return value from temp variable
		Return drReturn

	End Function
	''' <summary>
	''' Gets the first DeliveryDetails DataRow.
	''' </summary>
	''' <returns>DataRow</returns>
	''' <remarks>
	''' Searches using AND logic and Equals (=) comparison.
	''' </remarks>
	Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsRalbetoDrDeliveryDetails

		' With no ORDER BY, which matching row comes first is up to the server. Nothing is
		' returned when no row matches.
		Dim drReturn As clsRalbetoDrDeliveryDetails = Nothing ' Return value
		' Trim("@") removes "@" from both ends of the name, so "@OrderID" gives "[OrderID] =
		' @OrderID". With no parameters, the whole table is read.
		Dim astrParamStrings As New List(Of String)	' String array to hold parameter strings
		Dim strSQL As String						' SQL Select statement text

		Try

			' Add the column name parameters and, if necessary, the Where clause.
			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
			' The parameters are added to this command's collection further down, so the same
			' SqlParameter instances cannot be passed to another call.
			For Each spParam As SqlClient.SqlParameter In aspParams
				' Check for leading "@"
				If Not spParam.ParameterName.StartsWith("@") Then
					' Bad names are rejected before any connection is opened, and the caller sees
					' this message wrapped with the GetDataRow prefix.
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Add column name and parameter name to array
					astrParamStrings.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
				End If
			Next

			' Add params to Where clause string, if exist
			If astrParamStrings.Count > 0 Then strSQL = strSQL & " WHERE " & Join(astrParamStrings.ToArray, " AND ")

			' Open Connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Create Command
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					' Set Timeout
					scCommand.CommandTimeout = 15

					' Load parameter array into command's parameter collection
					scCommand.Parameters.AddRange(aspParams)

					' Create DataAdapter
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create DataTable
						Using dtDataTable As New clsRalbetoDtDeliveryDetails()
							' Fill Table
							sdaDataAdapter.Fill(dtDataTable)

							' Pick first DataRow from Table
							If dtDataTable.Rows.Count > 0 Then drReturn = dtDataTable.Rows(0)

						End Using
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' A ThreadAbortException is raised on runtime exit - This is OK
			Throw

		Catch e As Exception
			' Error retrieving data from table "DeliveryDetails"
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataRow: Error retrieving data from table ""DeliveryDetails"": " & e.Message, e)

		End Try

		' Return value from temp variable
		Return drReturn

	End Function
	''' <summary>
	''' Gets the first DeliveryDetails DataRow.
	''' </summary>
	''' <returns>DataRow</returns>
	''' <remarks>
	''' Searches using AND logic and uses the Like comparison for string values and Equals (=) for all other types..
	''' </remarks>
	Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsRalbetoDrDeliveryDetails

		' Only parameters whose Value is a String get LIKE; every other type, including DBNull,
		' gets "=". No wildcards are added, so the caller puts them in the value, for example
		' "%fragile%". A value without wildcards matches much like "=".
		Dim drReturn As clsRalbetoDrDeliveryDetails = Nothing ' Return value
		Dim astrParamStrings As New List(Of String)	' String array to hold parameter strings
		Dim strSQL As String						' SQL Select statement text

		Try

			' Add the column name parameters and, if necessary, the Where clause.
			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
			' A parameter typed as VarChar but holding DBNull.Value falls to "=" against NULL,
			' which matches nothing under the default ANSI_NULLS setting.
			For Each spParam As SqlClient.SqlParameter In aspParams
				' Check for leading "@"
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Use LIKE comparison for Strings and Equals for other
					If TypeOf spParam.Value Is String Then
						' Add column name and parameter name to array
						astrParamStrings.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
					Else
						' Add column name and parameter name to array
						astrParamStrings.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
					End If
				End If
			Next

			' Add params to Where clause string, if exist
			If astrParamStrings.Count > 0 Then strSQL = strSQL & " WHERE " & Join(astrParamStrings.ToArray, " AND ")

			' Open Connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Create Command
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					' Set Timeout
					scCommand.CommandTimeout = 15

					' Load parameter array into command's parameter collection
					scCommand.Parameters.AddRange(aspParams)

					' Create DataAdapter
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create DataTable
						Using dtDataTable As New clsRalbetoDtDeliveryDetails()
							' Fill Table
							sdaDataAdapter.Fill(dtDataTable)

							' Pick first DataRow from Table
							If dtDataTable.Rows.Count > 0 Then drReturn = dtDataTable.Rows(0)

						End Using
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' A ThreadAbortException is raised on runtime exit - This is OK
			Throw

		Catch e As Exception
			' Error retrieving data from table "DeliveryDetails"
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataRow: Error retrieving data from table ""DeliveryDetails"": " & e.Message, e)

		End Try

		' Return value from temp variable
		Return drReturn

	End Function
	''' <summary>
	''' Gets specific DeliveryDetails DataRow identified by DeliveryID and OrderID.
	''' </summary>
	''' <returns>DataRow</returns>
	Friend Shared Function GetDataRow(intDeliveryID As Int32, intOrderID As Int32) As clsRalbetoDrDeliveryDetails

		' Nothing is returned when no record has this DeliveryID and OrderID pair; if more than
		' one does, only the first is returned.
		Dim drReturn As clsRalbetoDrDeliveryDetails = Nothing	' Return value
		Dim strSQL As String								' SQL Select statement text

		Try

			' SQL Select statement
			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails] WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

			' Open Connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Create Command
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					' Set Timeout
					scCommand.CommandTimeout = 15

					' Add Parameters
					scCommand.Parameters.AddWithValue("@DeliveryID", intDeliveryID)
					scCommand.Parameters.AddWithValue("@OrderID", intOrderID)

					' Create DataAdapter
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create DataTable
						Using dtDataTable As New clsRalbetoDtDeliveryDetails()

							' Fill Table
							sdaDataAdapter.Fill(dtDataTable)

							' Pick first DataRow from Table
							If dtDataTable.Rows.Count > 0 Then drReturn = dtDataTable.Rows(0)

						End Using
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' A ThreadAbortException is raised on runtime exit - This is OK
			Throw

		Catch e As Exception
			' Error retrieving data from table "DeliveryDetails"
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataRow: Error retrieving data from table ""DeliveryDetails"": " & e.Message, e)

		End Try

		' Return value from temp variable
		Return drReturn

	End Function

	' /---------------------------------------------------------------------------------------------------------------------------------------------------\ '
	' |	 ' Get DataTable																																		| '
	' \---------------------------------------------------------------------------------------------------------------------------------------------------/ '
	''' <summary>
	''' Gets a collection of DeliveryDetails DataRow objects.
	''' </summary>
	''' <returns>DataTable</returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataTable() As clsRalbetoDtDeliveryDetails

		' When no rows exist, an empty table is returned, not Nothing.
		Dim dtDataTable As clsRalbetoDtDeliveryDetails	' DataTable to hold data rows
		Dim strSQL As String						' SQL Select statement text

		Try

			' SQL Select statement
			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"

			' Open Connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Create Command
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					' Set Timeout
					scCommand.CommandTimeout = 15

					' Create DataAdapter
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create DataTable
						dtDataTable = New clsRalbetoDtDeliveryDetails()
						' Fill Table
						sdaDataAdapter.Fill(dtDataTable)

					End Using
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' A ThreadAbortException is raised on runtime exit - This is OK
			Throw

		Catch e As Exception
			' Error retrieving data from table "DeliveryDetails"
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table ""DeliveryDetails"": " & e.Message, e)

		End Try

		Return dtDataTable

	End Function
	''' <summary>
	''' Gets a collection of DeliveryDetails DataRow objects.
	''' </summary>
	''' <returns>DataTable</returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function GetDataTableSort(strOrderBy As String) As clsRalbetoDtDeliveryDetails

		' strOrderBy must pass ValidateOrderBy, so Nothing or "" throws rather than returning the
		' rows unsorted.
		Dim dtDataTable As clsRalbetoDtDeliveryDetails	' DataTable to hold data rows
		Dim strSQL As String						' SQL Select statement text

		Try

			' SQL Select statement
			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails] ORDER BY " & ValidateOrderBy(strOrderBy)

			' Open Connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Create Command
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					' Set Timeout
					scCommand.CommandTimeout = 15

					' Create DataAdapter
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create DataTable
						dtDataTable = New clsRalbetoDtDeliveryDetails()
						' Fill Table
						sdaDataAdapter.Fill(dtDataTable)

					End Using
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' A ThreadAbortException is raised on runtime exit - This is OK
			Throw

		Catch e As Exception
			' Error retrieving data from table "DeliveryDetails"
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table ""DeliveryDetails"": " & e.Message, e)

		End Try

		Return dtDataTable

	End Function
	''' <summary>
	''' Gets a collection of DeliveryDetails DataRow objects.
	''' </summary>
	''' <returns>DataTable</returns>
	''' <remarks>
	''' Searches using AND logic and Equals (=) comparison.
	''' </remarks>
	Friend Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsRalbetoDtDeliveryDetails

		Dim dtDataTable As clsRalbetoDtDeliveryDetails	' DataTable to hold data rows
		Dim astrParamStrings As New List(Of String)	' String array to hold parameter strings
		Dim strSQL As String						' SQL Select statement text

		Try

			' Add the column name parameters and, if necessary, the Where clause.
			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				' Check for leading "@"
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Add column name and parameter name to array
					astrParamStrings.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
				End If
			Next

			' Add params to Where clause string, if exist
			If astrParamStrings.Count > 0 Then strSQL = strSQL & " WHERE " & Join(astrParamStrings.ToArray, " AND ")

			' Open Connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Create Command
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					' Set Timeout
					scCommand.CommandTimeout = 15

					' Load parameter array into command's parameter collection
					scCommand.Parameters.AddRange(aspParams)

					' Create DataAdapter
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create DataTable
						dtDataTable = New clsRalbetoDtDeliveryDetails()
						' Fill Table
						sdaDataAdapter.Fill(dtDataTable)

					End Using
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' A ThreadAbortException is raised on runtime exit - This is OK
			Throw

		Catch e As Exception
			' Error retrieving data from table "DeliveryDetails"
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table ""DeliveryDetails"": " & e.Message, e)

		End Try

		Return dtDataTable

	End Function
	''' <summary>
	''' Gets a collection of DeliveryDetails DataRow objects and/or order by columns.
	''' </summary>
	''' <returns>DataTable</returns>
	''' <remarks>
	''' Searches using AND logic and Equals (=) comparison.
	''' </remarks>
	Friend Shared Function GetDataTableSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsRalbetoDtDeliveryDetails

		' Parameters build the WHERE clause exactly as in GetDataTable, and the sort is validated
		' the same way as in GetDataTableSort.
		Dim dtDataTable As clsRalbetoDtDeliveryDetails	' DataTable to hold data rows
		Dim astrParamStrings As New List(Of String)	' String array to hold parameter strings
		Dim strSQL As String						' SQL Select statement text

		Try

			' Add the column name parameters and, if necessary, the Where clause.
			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				' Check for leading "@"
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Add column name and parameter name to array
					astrParamStrings.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
				End If
			Next

			' Add params to Where clause string, if exist
			If astrParamStrings.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(astrParamStrings.ToArray, " AND ")
			End If

			' ORDER BY has to follow the WHERE clause, so it is appended last. An invalid sort
			' throws here, before any connection is opened.
			strSQL = strSQL & " ORDER BY " & ValidateOrderBy(strOrderBy)

			' Open Connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Create Command
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					' Set Timeout
					scCommand.CommandTimeout = 15

					' Load parameter array into command's parameter collection
					scCommand.Parameters.AddRange(aspParams)

					' Create DataAdapter
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create DataTable
						dtDataTable = New clsRalbetoDtDeliveryDetails()
						' Fill Table
						sdaDataAdapter.Fill(dtDataTable)

					End Using
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' A ThreadAbortException is raised on runtime exit - This is OK
			Throw

		Catch e As Exception
			' Error retrieving data from table "DeliveryDetails"
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table ""DeliveryDetails"": " & e.Message, e)

		End Try

		Return dtDataTable

	End Function
	''' <summary>
	''' Gets a collection of DeliveryDetails DataRow objects.
	''' </summary>
	''' <returns>DataTable</returns>
	''' <remarks>
	''' Searches using AND logic and uses the Like comparison for string values and Equals (=) for all other types..
	''' </remarks>
	Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsRalbetoDtDeliveryDetails

		' Matching rules are the same as in GetDataRowLike, but all matching rows are returned, in
		' the order the server gives.
		Dim dtDataTable As clsRalbetoDtDeliveryDetails	' DataTable to hold data rows
		Dim astrParamStrings As New List(Of String)	' String array to hold parameter strings
		Dim strSQL As String						' SQL Select statement text

		Try

			' Add the column name parameters and, if necessary, the Where clause.
			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				' Check for leading "@"
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Use LIKE comparison for Strings and Equals for other
					If TypeOf spParam.Value Is String Then
						' Add column name and parameter name to array
						astrParamStrings.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
					Else
						' Add column name and parameter name to array
						astrParamStrings.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
					End If
				End If
			Next

			' Add params to Where clause string, if exist
			If astrParamStrings.Count > 0 Then strSQL = strSQL & " WHERE " & Join(astrParamStrings.ToArray, " AND ")

			' Open Connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Create Command
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					' Set Timeout
					scCommand.CommandTimeout = 15

					' Load parameter array into command's parameter collection
					scCommand.Parameters.AddRange(aspParams)

					' Create DataAdapter
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create DataTable
						dtDataTable = New clsRalbetoDtDeliveryDetails()
						' Fill Table
						sdaDataAdapter.Fill(dtDataTable)

					End Using
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' A ThreadAbortException is raised on runtime exit - This is OK
			Throw

		Catch e As Exception
			' Error retrieving data from table "DeliveryDetails"
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table ""DeliveryDetails"": " & e.Message, e)

		End Try

		Return dtDataTable

	End Function
	''' <summary>
	''' Gets a collection of DeliveryDetails DataRow objects and/or order by columns.
	''' </summary>
	''' <returns>DataTable</returns>
	''' <remarks>
	''' Searches using AND logic and uses the Like comparison for string values and Equals (=) for all other types..
	''' </remarks>
	Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsRalbetoDtDeliveryDetails

		' String parameters use LIKE and others use "="; the sort then follows the WHERE clause
		' and must pass ValidateOrderBy, so Nothing or "" throws.
		Dim dtDataTable As clsRalbetoDtDeliveryDetails	' DataTable to hold data rows
		Dim astrParamStrings As New List(Of String)	' String array to hold parameter strings
		Dim strSQL As String						' SQL Select statement text

		Try

			' Add the column name parameters and, if necessary, the Where clause.
			strSQL = "SELECT [DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated] FROM [DeliveryDetails]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				' Check for leading "@"
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				Else
					' Use LIKE comparison for Strings and Equals for other
					If TypeOf spParam.Value Is String Then
						' Add column name and parameter name to array
						astrParamStrings.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
					Else
						' Add column name and parameter name to array
						astrParamStrings.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
					End If
				End If
			Next

			' Add params to Where clause string, if exist
			If astrParamStrings.Count > 0 Then strSQL = strSQL & " WHERE " & Join(astrParamStrings.ToArray, " AND ")

			' Add OrderBy string
			strSQL = strSQL & " ORDER BY " & ValidateOrderBy(strOrderBy)

			' Open Connection
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				' Create Command
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					' Set Timeout
					scCommand.CommandTimeout = 15

					' Load parameter array into command's parameter collection
					scCommand.Parameters.AddRange(aspParams)

					' Create DataAdapter
					Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

						' Create DataTable
						dtDataTable = New clsRalbetoDtDeliveryDetails()
						' Fill Table
						sdaDataAdapter.Fill(dtDataTable)

					End Using
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' A ThreadAbortException is raised on runtime exit - This is OK
			Throw

		Catch e As Exception
			' Error retrieving data from table "DeliveryDetails"
			Throw New ApplicationException("clsRalbetoDbDeliveryDetails.GetDataTable: Error retrieving data from table ""DeliveryDetails"": " & e.Message, e)

		End Try

		Return dtDataTable

	End Function

	''' <summary>
	''' Checks that an ORDER BY list names only DeliveryDetails columns, each optionally followed by ASC or DESC.
	''' </summary>
	Private Shared Function ValidateOrderBy(strOrderBy As String) As String

		' This list must hold the same columns as the SELECT statements; a column added to the
		' SELECT but not here makes any ORDER BY on it throw.
		Dim astrColumns() As String = {FieldNameDeliveryID, FieldNameOrderID, FieldNameDeliveryPriority, FieldNameDeliveryInstructions, FieldNameUploaded, FieldNameDeliveryDetailsID, FieldNameUpdated}

		' Nothing and "" both become one empty term with no words, so an absent sort always
		' throws; a trailing or doubled comma throws the same way. For example, "DeliveryPriority
		' DESC, [OrderID]" splits into two terms, and both are accepted.
		For Each strTerm As String In If(strOrderBy, "").Split(","c)
			' Tabs and runs of spaces count as one separator, so "OrderID  desc" is two words; a
			' term of three or more words is rejected.
			Dim astrWords() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
			Dim blnValid As Boolean = astrWords.Length = 1 OrElse (astrWords.Length = 2 AndAlso (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)))

			If blnValid Then
				' Brackets are stripped only when something lies between them, so "[]" is compared
				' as is and fails; the column match below ignores case.
				Dim strColumn As String = astrWords(0)
				' Remove surrounding brackets
				If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
				blnValid = Array.Exists(astrColumns, Function(strName) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase))
			End If

			If Not blnValid Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		Next

		' The caller's text is returned unchanged, not rebuilt, so its casing, brackets and
		' spacing reach the SQL; only text that passed every check above gets this far.
		Return strOrderBy

	End Function

End Class
