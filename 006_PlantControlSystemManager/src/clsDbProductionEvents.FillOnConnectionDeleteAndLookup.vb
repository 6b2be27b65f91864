Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductionEvents

#Region " ProductionEvents Data Methods "

#Region " Select / Fill methods "

	''' <summary>
	''' Returns data from table "ProductionEvents" into a DataSet using SELECT command.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill with data.</param>
	''' <param name="strOrderBy">Sort order to apply to data selection for populating the dataset.</param>
	''' <param name="scConnection">An open database connection to be used to fill the dataset.</param>
	''' <param name="lngfldProductionEventID">Database table key field [fldProductionEventID].</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldProductionEventID As Long)
		' Loads only the rows with this key, sorted by strOrderBy, using scConnection outside any
		' transaction.
		Try
			' Create command to select from this table
			Dim strSQL As String = "SELECT " + _
			  "[fldProductionEventID], " + _
			  "[fldProductionEventDate], " + _
			  "[fldOperatorCode], " + _
			  "[fldProductionEventNote], " + _
			  "[fldProductionEventAcknowledged] " + _
			  "FROM [ProductionEvents] " + _
			  "WHERE [fldProductionEventID] = @fldProductionEventID ORDER BY " & OrderByTerm(strOrderBy)
			' This command is given no transaction. If scConnection has a pending local
			' transaction, SqlClient refuses to run the command, so use an overload that takes the
			' transaction in that case.
			Using SqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				' The timeout is in seconds. A slower query raises a SqlException, which the catch
				' below wraps.
				SqlCommand.CommandTimeout = 30
				' A VB Long is inferred as BigInt, the same type ParamfldProductionEventID sets
				' explicitly.
				SqlCommand.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)

				' Fill the data set with new data from this SqlCommand
				Using SqlDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)
					' Fill appends to the DataSet's "ProductionEvents" table and creates it if it
					' is absent. Rows already there stay. If the table has a primary key, incoming
					' rows with a matching key overwrite the old ones instead of being added
					' twice.
					SqlDataAdapter.Fill(dsDataSet, "ProductionEvents")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown as is so that an aborting thread is not reported as
			' a data error inside an ApplicationException.
			Throw
		Catch ex As Exception
			' Any other failure is wrapped with the table name, and the original exception stays
			' as InnerException for the SQL details.
			Throw New ApplicationException("clsDbProductionEvents.Fill: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Returns data from table "ProductionEvents" into a DataSet using SELECT command.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill with data.</param>
	''' <param name="scConnection">An open database connection to be used to fill the dataset.</param>
	''' <param name="stTransaction">An existing sql transaction in which to perform the action.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		' Loads every row of the table with no filter and no defined order.
		Try
			' Create command to select from this table
			Dim strSQL As String = "SELECT " + _
			  "[fldProductionEventID], " + _
			  "[fldProductionEventDate], " + _
			  "[fldOperatorCode], " + _
			  "[fldProductionEventNote], " + _
			  "[fldProductionEventAcknowledged] " + _
			  "FROM [ProductionEvents]"
			Using SqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				SqlCommand.CommandTimeout = 30

				' Fill the data set with new data from this SqlCommand
				Using SqlDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)
					SqlDataAdapter.Fill(dsDataSet, "ProductionEvents")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Fill: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Returns data from table "ProductionEvents" into a DataSet using SELECT command.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill with data.</param>
	''' <param name="strOrderBy">Sort order to apply to data selection for populating the dataset.</param>
	''' <param name="scConnection">An open database connection to be used to fill the dataset.</param>
	''' <param name="stTransaction">An existing sql transaction in which to perform the action.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		Try
			' Create command to select from this table
			Dim strSQL As String = "SELECT " + _
			  "[fldProductionEventID], " + _
			  "[fldProductionEventDate], " + _
			  "[fldOperatorCode], " + _
			  "[fldProductionEventNote], " + _
			  "[fldProductionEventAcknowledged] " + _
			  "FROM [ProductionEvents] " + _
			  "ORDER BY " & OrderByTerm(strOrderBy)
			Using SqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				SqlCommand.CommandTimeout = 30

				' Fill the data set with new data from this SqlCommand
				Using SqlDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)
					SqlDataAdapter.Fill(dsDataSet, "ProductionEvents")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Fill: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Returns data from table "ProductionEvents" into a DataSet using SELECT command.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill with data.</param>
	''' <param name="scConnection">An open database connection to be used to fill the dataset.</param>
	''' <param name="stTransaction">An existing sql transaction in which to perform the action.</param>
	''' <param name="aspParams">An array of sql parameters used to filter the data to be retrieved when populating the dataset.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Loads the rows whose columns equal every given parameter; the WHERE clause is built from
		' the parameter names at run time.
		Try
			Dim asClauses As New Generic.List(Of String)
			' Create command to select from this table
			Dim strSQL As String = "SELECT " + _
			  "[fldProductionEventID], " + _
			  "[fldProductionEventDate], " + _
			  "[fldOperatorCode], " + _
			  "[fldProductionEventNote], " + _
			  "[fldProductionEventAcknowledged] " + _
			  "FROM [ProductionEvents]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				' The name is pasted into the SQL as both the column and the placeholder, so a
				' name without '@' is rejected before any SQL is built.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If
				' The parameter name without its '@' doubles as the column name, so each parameter
				' must be named after a ProductionEvents column. For example "@fldOperatorCode"
				' becomes "[fldOperatorCode] = @fldOperatorCode", and several clauses are joined
				' with AND.
				asClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' Without parameters no WHERE clause is added and every row of the table is loaded.
			If asClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(asClauses.ToArray(), " AND ")
			End If
			Using SqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				SqlCommand.CommandTimeout = 30
				' The caller's parameter objects are attached to this command. A SqlParameter
				' already held by another command's collection is rejected, so pass new parameters
				' on each call.
				SqlCommand.Parameters.AddRange(aspParams)

				' Fill the data set with new data from this SqlCommand
				Using SqlDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)
					SqlDataAdapter.Fill(dsDataSet, "ProductionEvents")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Fill: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Returns data from table "ProductionEvents" into a DataSet using SELECT command.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill with data.</param>
	''' <param name="strOrderBy">Sort order to apply to data selection for populating the dataset.</param>
	''' <param name="scConnection">An open database connection to be used to fill the dataset.</param>
	''' <param name="stTransaction">An existing sql transaction in which to perform the action.</param>
	''' <param name="aspParams">An array of sql parameters used to filter the data to be retrieved when populating the dataset.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim asClauses As New Generic.List(Of String)
			' Create command to select from this table
			Dim strSQL As String = "SELECT " + _
			  "[fldProductionEventID], " + _
			  "[fldProductionEventDate], " + _
			  "[fldOperatorCode], " + _
			  "[fldProductionEventNote], " + _
			  "[fldProductionEventAcknowledged] " + _
			  "FROM [ProductionEvents]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If
				asClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If asClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(asClauses.ToArray(), " AND ")
			End If
			' strOrderBy is appended as raw SQL after the WHERE clause, so it must be a column
			' list valid for this SELECT.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using SqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				SqlCommand.CommandTimeout = 30
				SqlCommand.Parameters.AddRange(aspParams)

				' Fill the data set with new data from this SqlCommand
				Using SqlDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)
					SqlDataAdapter.Fill(dsDataSet, "ProductionEvents")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Fill: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Returns data from table "ProductionEvents" into a DataSet using SELECT command with the LIKE operator.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill with data.</param>
	''' <param name="scConnection">An open database connection to be used to fill the dataset.</param>
	''' <param name="stTransaction">An existing sql transaction in which to perform the action.</param>
	''' <param name="aspParams">An array of sql parameters used to filter the data to be retrieved when populating the dataset.</param>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Like Fill with parameters, except that string values are matched as LIKE patterns.
		Try
			Dim asClauses As New Generic.List(Of String)
			' Create command to select from this table
			Dim strSQL As String = "SELECT " + _
			  "[fldProductionEventID], " + _
			  "[fldProductionEventDate], " + _
			  "[fldOperatorCode], " + _
			  "[fldProductionEventNote], " + _
			  "[fldProductionEventAcknowledged] " + _
			  "FROM [ProductionEvents]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If
				' String values are compared with LIKE and all other types with =. A string built
				' with ParamfldProductionEventNote carries no % wildcards, so it matches only the
				' same note unless it contains LIKE pattern characters.
				' LikeParamfldProductionEventNote adds the wildcards.
				If TypeOf spParam.Value Is String Then
					asClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					asClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If asClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(asClauses.ToArray(), " AND ")
			End If
			Using SqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				SqlCommand.CommandTimeout = 30
				SqlCommand.Parameters.AddRange(aspParams)

				' Fill the data set with new data from this SqlCommand
				Using SqlDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)
					SqlDataAdapter.Fill(dsDataSet, "ProductionEvents")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Fill: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Returns data from table "ProductionEvents" into a DataSet using SELECT command with the LIKE operator.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill with data.</param>
	''' <param name="strOrderBy">Sort order to apply to data selection for populating the dataset.</param>
	''' <param name="scConnection">An open database connection to be used to fill the dataset.</param>
	''' <param name="stTransaction">An existing sql transaction in which to perform the action.</param>
	''' <param name="aspParams">An array of sql parameters used to filter the data to be retrieved when populating the dataset.</param>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim asClauses As New Generic.List(Of String)
			' Create command to select from this table
			Dim strSQL As String = "SELECT " + _
			  "[fldProductionEventID], " + _
			  "[fldProductionEventDate], " + _
			  "[fldOperatorCode], " + _
			  "[fldProductionEventNote], " + _
			  "[fldProductionEventAcknowledged] " + _
			  "FROM [ProductionEvents]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					asClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					asClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If asClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(asClauses.ToArray(), " AND ")
			End If
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using SqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				SqlCommand.CommandTimeout = 30
				SqlCommand.Parameters.AddRange(aspParams)

				' Fill the data set with new data from this SqlCommand
				Using SqlDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)
					SqlDataAdapter.Fill(dsDataSet, "ProductionEvents")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Fill: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Returns data from table "ProductionEvents" into a DataSet using SELECT command.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill with data.</param>
	''' <param name="scConnection">An open database connection to be used to fill the dataset.</param>
	''' <param name="stTransaction">An existing sql transaction in which to perform the action.</param>
	''' <param name="lngfldProductionEventID">Database table key field [fldProductionEventID].</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldProductionEventID As Long)
		Try
			' Create command to select from this table
			Dim strSQL As String = "SELECT " + _
			  "[fldProductionEventID], " + _
			  "[fldProductionEventDate], " + _
			  "[fldOperatorCode], " + _
			  "[fldProductionEventNote], " + _
			  "[fldProductionEventAcknowledged] " + _
			  "FROM [ProductionEvents] " + _
			  "WHERE [fldProductionEventID] = @fldProductionEventID"
			Using SqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				SqlCommand.CommandTimeout = 30
				SqlCommand.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)

				' Fill the data set with new data from this SqlCommand
				Using SqlDataAdapter As New SqlClient.SqlDataAdapter(SqlCommand)
					SqlDataAdapter.Fill(dsDataSet, "ProductionEvents")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Fill: Error retrieving data from table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

#End Region		' Fill methodes

#Region " Delete methods "

	''' <summary>
	''' Delete data from table "ProductionEvents" in database using DELETE command.
	''' </summary>
	''' <param name="lngfldProductionEventID">Database table key field [fldProductionEventID].</param>
	Friend Shared Sub Delete(ByVal lngfldProductionEventID As Long)
		' Deletes by key. A key that matches no row deletes nothing and raises no error.
		Try
			' Create command to delete from this table
			Dim strSQL As String = "DELETE FROM [ProductionEvents] " + _
			  "WHERE [fldProductionEventID] = @fldProductionEventID"
			' This overload opens its own connection from the global connection string. The delete
			' takes no part in any transaction the caller holds and is committed on its own.
			Using sqcnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				sqcnConnection.Open()

				Using SqlCommand As New SqlClient.SqlCommand(strSQL, sqcnConnection)
					SqlCommand.CommandTimeout = 30
					SqlCommand.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)
					SqlCommand.ExecuteNonQuery()
				End Using

				' The Using block closes the connection also when the delete throws; this explicit
				' Close runs only on success.
				sqcnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Delete: Error deleting data from table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Delete data from table "ProductionEvents" in database using DELETE command.
	''' </summary>
	''' <param name="aspParams">An array of sql parameters used to filter the data to be deleted.</param>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim asClauses As New Generic.List(Of String)
			' Create command to delete from this table
			Dim strSQL As String = "DELETE FROM [ProductionEvents]"
			Using sqcnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				' The connection is opened before the parameter names are checked. A bad name
				' throws after Open, and the Using block still closes the connection.
				sqcnConnection.Open()

				For Each spParam As SqlClient.SqlParameter In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
					End If
					asClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next
				' With no parameters no WHERE clause is added, so this statement deletes every row
				' in ProductionEvents.
				If asClauses.Count > 0 Then
					strSQL &= " WHERE " & Join(asClauses.ToArray(), " AND ")
				End If
				Using SqlCommand As New SqlClient.SqlCommand(strSQL, sqcnConnection)
					SqlCommand.CommandTimeout = 30
					SqlCommand.Parameters.AddRange(aspParams)
					SqlCommand.ExecuteNonQuery()
				End Using

				sqcnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Delete: Error deleting data from table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Delete data from table "ProductionEvents" in database using DELETE command.
	''' </summary>
	''' <param name="scConnection">An open database connection to use to delete the data.</param>
	''' <param name="lngfldProductionEventID">Database table key field [fldProductionEventID].</param>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldProductionEventID As Long)
		Try
			' Create command to delete from this table
			Dim strSQL As String = "DELETE FROM [ProductionEvents] " + _
			  "WHERE [fldProductionEventID] = @fldProductionEventID"
			' No transaction is set on this command. On a connection with a pending local
			' transaction it fails, so use the overload that takes stTransaction.
			Using SqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				SqlCommand.CommandTimeout = 30
				SqlCommand.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)
				' ExecuteNonQuery's row count is not checked, so deleting a missing key is silent.
				SqlCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Delete: Error deleting data from table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Delete data from table "ProductionEvents" in database using DELETE command.
	''' </summary>
	''' <param name="scConnection">An open database connection to use to delete the data.</param>
	''' <param name="aspParams">An array of sql parameters used to filter the data to be deleted.</param>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim asClauses As New Generic.List(Of String)
			' Create command to delete from this table
			Dim strSQL As String = "DELETE FROM [ProductionEvents]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If
				asClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' As in the other filtered deletes, an empty parameter list leaves the DELETE without
			' a WHERE clause and removes all rows.
			If asClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(asClauses.ToArray(), " AND ")
			End If
			' No transaction is set on this command. On a connection with a pending local
			' transaction it fails, so use the overload that takes stTransaction.
			Using SqlCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				SqlCommand.CommandTimeout = 30
				SqlCommand.Parameters.AddRange(aspParams)
				SqlCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Delete: Error deleting data from table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Delete data from table "ProductionEvents" in database using DELETE command.
	''' </summary>
	''' <param name="scConnection">An open database connection to use to delete the data.</param>
	''' <param name="stTransaction">An existing sql transaction in which to perform the action.</param>
	''' <param name="lngfldProductionEventID">Database table key field [fldProductionEventID].</param>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldProductionEventID As Long)
		Try
			' Create command to delete from this table
			Dim strSQL As String = "DELETE FROM [ProductionEvents] " + _
			  "WHERE [fldProductionEventID] = @fldProductionEventID"
			Using SqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				SqlCommand.CommandTimeout = 30
				SqlCommand.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)
				SqlCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Delete: Error deleting data from table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Delete data from table "ProductionEvents" in database using DELETE command.
	''' </summary>
	''' <param name="scConnection">An open database connection to use to delete the data.</param>
	''' <param name="stTransaction">An existing sql transaction in which to perform the action.</param>
	''' <param name="aspParams">An array of sql parameters used to filter the data to be deleted.</param>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim asClauses As New Generic.List(Of String)
			' Create command to delete from this table
			Dim strSQL As String = "DELETE FROM [ProductionEvents]"
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If
				asClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' As in the other filtered deletes, an empty parameter list leaves the DELETE without
			' a WHERE clause and removes all rows.
			If asClauses.Count > 0 Then
				strSQL &= " WHERE " & Join(asClauses.ToArray(), " AND ")
			End If
			Using SqlCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				SqlCommand.CommandTimeout = 30
				SqlCommand.Parameters.AddRange(aspParams)
				SqlCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.Delete: Error deleting data from table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Sub

#End Region		' Delete methods

#Region " LookupDataRow method "

	''' <summary>
	''' This function looks up a data row in a data table from table "ProductionEvents" using a filter query.
	''' </summary>
	''' <param name="dtTable">Data table instance to find row in.</param>
	''' <param name="aspParams">An array of sql parameters used to filter the data to be looked up.</param>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtProductionEvents, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrProductionEvents
		Dim asClauses As New Generic.List(Of String)
		' Finds a row in a table already loaded in memory; no database call is made.
		Try
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If
				' Strings are tested before IsNumeric so that numeric text such as "12" is still
				' quoted and compared as text.
				If TypeOf spParam.Value Is String Then
					' This builds a DataTable.Select filter expression, not SQL, so the column
					' name is bare. String values are put in single quotes with embedded quotes
					' doubled: it's becomes 'it''s'.
					asClauses.Add(spParam.ParameterName.Substring(1) + " = '" + CStr(spParam.Value).Replace("'", "''") + "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					asClauses.Add(spParam.ParameterName.Substring(1) + " = " + CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is Date Then
					asClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) + " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' The invariant culture keeps '.' as the decimal separator whatever the UI
					' culture is: 2.5 is written as "= 2.5", never "= 2,5".
					asClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) + " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					asClauses.Add(spParam.ParameterName.Substring(1) + " = '" + spParam.Value.ToString() + "'")
				Else
					' A null or DBNull value also ends up here, so these lookups cannot match on
					' null. Nothing fails on GetType and is reported through the outer catch.
					Throw New ApplicationException("Cannot select by data type '" + spParam.Value.GetType().ToString() + "' on field [" + spParam.ParameterName.Substring(1) + "]")
				End If
			Next
			' With no parameters the filter is empty and Select returns every row of the table.
			Dim adrResults() As clsDrProductionEvents = CType(dtTable.Select(String.Join(" AND ", asClauses.ToArray())), clsDrProductionEvents())
			If adrResults Is Nothing OrElse adrResults.Length = 0 Then
				Return Nothing
			Else
				' Only the first match is returned and any further matching rows are ignored. The
				' caller gets Nothing when no row matches.
				Return adrResults(0)
			End If
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.LookupDataRowFromTable: Error filtering data in table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Function

#End Region		' LookupDataRow method

#Region " LookupDataTable method "

	''' <summary>
	''' This function builds a data table from table "ProductionEvents" using a filter query.
	''' </summary>
	''' <param name="dtTable">Data table instance to build the filtered data table from.</param>
	''' <param name="aspParams">An array of sql parameters used to filter the data to be looked up.</param>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtProductionEvents, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtProductionEvents
		Dim asClauses As New Generic.List(Of String)
		Try
			' A new table is always returned, empty when nothing matches, never Nothing.
			Dim dtFiltered As New clsDtProductionEvents
			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					asClauses.Add(spParam.ParameterName.Substring(1) + " = '" + CStr(spParam.Value).Replace("'", "''") + "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					asClauses.Add(spParam.ParameterName.Substring(1) + " = " + CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is Date Then
					asClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) + " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					asClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) + " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					asClauses.Add(spParam.ParameterName.Substring(1) + " = '" + spParam.Value.ToString() + "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" + spParam.Value.GetType().ToString() + "' on field [" + spParam.ParameterName.Substring(1) + "]")
				End If
			Next
			' With no parameters the filter is empty and every row of dtTable is copied.
			Dim adrResults() As clsDrProductionEvents = CType(dtTable.Select(String.Join(" AND ", asClauses.ToArray())), clsDrProductionEvents())
			If Not adrResults Is Nothing Then
				Dim drSource As clsDrProductionEvents
				For Each drSource In adrResults
					' ImportRow copies each row with its values and row state into the new table,
					' so edits to the returned table leave dtTable unchanged.
					dtFiltered.ImportRow(drSource)
				Next
			End If
			Return dtFiltered
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbProductionEvents.LookupDataTableFromTable: Error filtering data in table ""ProductionEvents"": " & ex.Message, ex)
		End Try
	End Function

#End Region		' LookupDataTable method

#Region " SQL Parameter methods "

	''' <summary>
	''' Build an SQL Parameter for field [fldProductionEventID].
	''' </summary>
	Friend Shared Function ParamfldProductionEventID(ByVal lngfldProductionEventID As Long) As SqlClient.SqlParameter
		' SqlDbType is set explicitly, so the parameter type follows the column instead of being
		' inferred from the value.
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductionEventID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldProductionEventID}
	End Function

	''' <summary>
	''' Build an SQL Parameter for field [fldProductionEventDate].
	''' </summary>
	Friend Shared Function ParamfldProductionEventDate(ByVal dtfldProductionEventDate As Date) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductionEventDate", .SqlDbType = SqlDbType.DateTime, .Value = dtfldProductionEventDate}
	End Function

	''' <summary>
	''' Build an SQL Parameter for field [fldOperatorCode].
	''' </summary>
	Friend Shared Function ParamfldOperatorCode(ByVal shtfldOperatorCode As Short) As SqlClient.SqlParameter
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldOperatorCode", .SqlDbType = SqlDbType.SmallInt, .Value = shtfldOperatorCode}
	End Function

	''' <summary>
	''' Build an SQL Parameter for field [fldProductionEventNote].
	''' </summary>
	Friend Shared Function ParamfldProductionEventNote(ByVal strfldProductionEventNote As String) As SqlClient.SqlParameter
		' This parameter compares with = in Fill and Delete. In FillLike it is used as a LIKE
		' pattern without wildcards.
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductionEventNote", .SqlDbType = SqlDbType.VarChar, .Value = strfldProductionEventNote}
	End Function

	''' <summary>
	''' Build a LIKE SQL Parameter for field [fldProductionEventNote].
	''' </summary>
	Friend Shared Function LikeParamfldProductionEventNote(ByVal strfldProductionEventNote As String) As SqlClient.SqlParameter
		' Wrapping the text in % gives a contains-match. A literal %, _ or [ in the input is
		' bracketed so LIKE treats it as text: "5%" becomes "%5[%]%". This acts as a pattern only
		' in FillLike and FillLikeSort; the other methods compare it with =. A null note throws
		' on Replace.
		Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductionEventNote", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProductionEventNote) & "%"}
	End Function

#End Region		' SQL Parameter methods

#End Region		' ProductionEvents Data Methods

End Class
