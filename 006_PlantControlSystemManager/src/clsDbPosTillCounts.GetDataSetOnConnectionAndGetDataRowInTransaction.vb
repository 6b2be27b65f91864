Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbPosTillCounts

#Region "Data Access Methods"

	''' <summary>Selects rows from the database into a typed dataset.</summary>
	''' <returns>
	''' 	A <see cref="clsDsPosTillCounts"/> object containing the selected rows.
	''' </returns>
	''' <param name="strOrderBy">Use this string to order the items inside the PosTillCounts table.</param>
	''' <param name="scConnection">A valid <see cref="System.Data.SqlClient.SqlConnection">SqlConnection</see> object.</param>
	''' <param name="aspParams">An array of <see cref="System.Data.SqlClient.SqlParameter"/> used to query the rows in the table.</param>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsPosTillCounts
		' Every step runs inside the Try, so any failure, including the parameter-name check,
		' reaches the caller as an ApplicationException with the original error as InnerException.
		Try
			Dim lcolParams As New List(Of String)
			Dim lstrSql As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"
			For Each lspParam As SqlParameter In aspParams
				' Each parameter name also names the column it filters. It must start with '@',
				' and the rest must match a column of PosTillCounts.
				If Not lspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				End If
				' Trim removes '@' from both ends of the name. For example, "@DenominationID"
				' gives "[DenominationID] = @DenominationID".
				lcolParams.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
			Next
			' With an empty parameter array no WHERE clause is added, and every row of the table
			' is returned.
			If lcolParams.Count > 0 Then _
				lstrSql &= " WHERE " & Join(lcolParams.ToArray, " AND ")
			' ORDER BY must follow the WHERE clause. strOrderBy is used as written, so it must be
			' a valid ORDER BY list such as "[DenominationID] DESC", or the query fails.
			lstrSql &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using lcmdCommand As New SqlCommand(lstrSql, scConnection)
				' The timeout is in seconds. A longer query raises a SqlException, which the
				' handler below wraps.
				lcmdCommand.CommandTimeout = 30
				' The caller's SqlParameter objects join this command's collection. ADO.NET
				' refuses a parameter that already belongs to another collection, so each call
				' needs its own parameter objects.
				lcmdCommand.Parameters.AddRange(aspParams)
				Using ldaAdapter As New System.Data.SqlClient.SqlDataAdapter(lcmdCommand)
					Dim dsDataSet As New clsDsPosTillCounts
					' The name sends the rows into the dataset's PosTillCounts table. Fill opens a
					' closed connection and closes it again, and leaves an open connection open.
					ldaAdapter.Fill(dsDataSet, "PosTillCounts")
					Return dsDataSet
				End Using
			End Using
		Catch exThreadAbort As ThreadAbortException
			' A thread abort is rethrown as is, so the general handler below does not wrap it in
			' an ApplicationException.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException, so the SQL Server error number and
			' message survive the wrapping.
			Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Selects rows from the database into a typed dataset.</summary>
	''' <returns>
	''' 	A <see cref="clsDsPosTillCounts"/> object containing the selected rows.
	''' </returns>
	''' <param name="scConnection">A valid <see cref="System.Data.SqlClient.SqlConnection">SqlConnection</see> object.</param>
	''' <param name="aspParams">An array of <see cref="System.Data.SqlClient.SqlParameter"/> used to query the rows in the table.</param>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsPosTillCounts
		Try
			Dim lcolParams As New List(Of String)
			Dim lstrSql As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"
			For Each lspParam As SqlParameter In aspParams
				If Not lspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				End If
				' Only String values are matched with LIKE, so the caller puts any % or _
				' wildcards into the value. For example, a String "1%" gives "[Col] LIKE @Col",
				' while an Integer 1 gives "[Col] = @Col".
				If TypeOf lspParam.Value Is String Then
					lcolParams.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lspParam.ParameterName)
				Else
					' Non-string values, including Nothing and DBNull, use equality. Under the
					' default ANSI_NULLS setting, "= NULL" matches no row.
					lcolParams.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
				End If
			Next
			If lcolParams.Count > 0 Then _
				lstrSql &= " WHERE " & Join(lcolParams.ToArray, " AND ")
			' There is no ORDER BY here, so row order is whatever SQL Server returns.
			Using lcmdCommand As New SqlCommand(lstrSql, scConnection)
				lcmdCommand.CommandTimeout = 30
				lcmdCommand.Parameters.AddRange(aspParams)
				Using ldaAdapter As New System.Data.SqlClient.SqlDataAdapter(lcmdCommand)
					Dim dsDataSet As New clsDsPosTillCounts
					ldaAdapter.Fill(dsDataSet, "PosTillCounts")
					Return dsDataSet
				End Using
			End Using
		Catch exThreadAbort As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Selects rows from the database into a typed dataset.</summary>
	''' <returns>
	''' 	A <see cref="clsDsPosTillCounts"/> object containing the selected rows.
	''' </returns>
	''' <param name="strOrderBy">Use this string to order the items inside the PosTillCounts table.</param>
	''' <param name="scConnection">A valid <see cref="System.Data.SqlClient.SqlConnection">SqlConnection</see> object.</param>
	''' <param name="aspParams">An array of <see cref="System.Data.SqlClient.SqlParameter"/> used to query the rows in the table.</param>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsPosTillCounts
		Try
			Dim lcolParams As New List(Of String)
			Dim lstrSql As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"
			For Each lspParam As SqlParameter In aspParams
				If Not lspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				End If
				' This follows the same rule as GetDataSetLike: String values use LIKE and all
				' other values use equality.
				If TypeOf lspParam.Value Is String Then
					lcolParams.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lspParam.ParameterName)
				Else
					lcolParams.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
				End If
			Next
			If lcolParams.Count > 0 Then _
				lstrSql &= " WHERE " & Join(lcolParams.ToArray, " AND ")
			' The ORDER BY is added only after every filter has been joined into the WHERE clause.
			lstrSql &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using lcmdCommand As New SqlCommand(lstrSql, scConnection)
				lcmdCommand.CommandTimeout = 30
				lcmdCommand.Parameters.AddRange(aspParams)
				Using ldaAdapter As New System.Data.SqlClient.SqlDataAdapter(lcmdCommand)
					Dim dsDataSet As New clsDsPosTillCounts
					ldaAdapter.Fill(dsDataSet, "PosTillCounts")
					Return dsDataSet
				End Using
			End Using
		Catch exThreadAbort As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Selects a single record from the database into a typed dataset.</summary>
	''' <returns>
	''' 	A <see cref="clsDsPosTillCounts"/> object containing the selected rows.
	''' </returns>
	''' <param name="scConnection">A valid <see cref="System.Data.SqlClient.SqlConnection">SqlConnection</see> object.</param>
	''' <param name="intTillCountID">Parameter used to select the row: [TillCountID] = intTillCountID.</param>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intTillCountID As Integer) As clsDsPosTillCounts
		Try
			' This filters on the record ID alone. A missing ID gives a dataset with an empty
			' PosTillCounts table, not Nothing.
			Dim lstrSql As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts] WHERE [TillCountID] = @TillCountID"
			Using lcmdCommand As New SqlCommand(lstrSql, scConnection)
				lcmdCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the Integer argument, so the parameter is
				' sent as int.
				lcmdCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)
				Using ldaAdapter As New System.Data.SqlClient.SqlDataAdapter(lcmdCommand)
					Dim dsDataSet As New clsDsPosTillCounts
					ldaAdapter.Fill(dsDataSet, "PosTillCounts")
					Return dsDataSet
				End Using
			End Using
		Catch exThreadAbort As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Selects a single record from the database into a typed dataset.</summary>
	''' <returns>
	''' 	A <see cref="clsDsPosTillCounts"/> object containing the selected rows.
	''' </returns>
	''' <param name="strOrderBy">Use this string to order the items inside the PosTillCounts table.</param>
	''' <param name="scConnection">A valid <see cref="System.Data.SqlClient.SqlConnection">SqlConnection</see> object.</param>
	''' <param name="intTillCountID">Parameter used to select the row: [TillCountID] = intTillCountID.</param>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intTillCountID As Integer) As clsDsPosTillCounts
		Try
			' Here strOrderBy is appended after the fixed ID filter and follows the same rule as
			' the parameter-array overload.
			Dim lstrSql As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts] WHERE [TillCountID] = @TillCountID ORDER BY " & OrderByTerm(strOrderBy)
			Using lcmdCommand As New SqlCommand(lstrSql, scConnection)
				lcmdCommand.CommandTimeout = 30
				lcmdCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)
				Using ldaAdapter As New System.Data.SqlClient.SqlDataAdapter(lcmdCommand)
					Dim dsDataSet As New clsDsPosTillCounts
					ldaAdapter.Fill(dsDataSet, "PosTillCounts")
					Return dsDataSet
				End Using
			End Using
		Catch exThreadAbort As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataSet: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Selects a single record from the database into a typed dataset.</summary>
	''' <returns>
	''' 	A <see cref="clsDsPosTillCounts"/> object containing the selected rows.
	''' </returns>
	''' <param name="scConnection">A valid <see cref="System.Data.SqlClient.SqlConnection">SqlConnection</see> object.</param>
	''' <param name="intTillCountID">Parameter used to select the row: [TillCountID] = intTillCountID.</param>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intTillCountID As Integer) As clsDsPosTillCounts
		Try
			' This runs the same query as GetDataSet(scConnection, intTillCountID) and returns the
			' same result.
			Dim lstrSql As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts] WHERE [TillCountID] = @TillCountID"
			Using lcmdCommand As New SqlCommand(lstrSql, scConnection)
				lcmdCommand.CommandTimeout = 30
				lcmdCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)
				Using ldaAdapter As New System.Data.SqlClient.SqlDataAdapter(lcmdCommand)
					Dim dsDataSet As New clsDsPosTillCounts
					ldaAdapter.Fill(dsDataSet, "PosTillCounts")
					Return dsDataSet
				End Using
			End Using
		Catch exThreadAbort As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetRecord: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Selects records from the database into a typed dataset.</summary>
	''' <returns>
	''' 	A <see cref="clsDsPosTillCounts"/> object containing the selected rows.
	''' </returns>
	''' <param name="scConnection">A valid <see cref="System.Data.SqlClient.SqlConnection">SqlConnection</see> object.</param>
	''' <param name="aspParams">An array of <see cref="System.Data.SqlClient.SqlParameter"/> used to query the rows in the table.</param>
	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsPosTillCounts
		Try
			Dim lcolParams As New List(Of String)
			Dim lstrSql As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"
			For Each lspParam As SqlParameter In aspParams
				If Not lspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				End If
				' Every parameter is matched with equality, even when its value is a String.
				lcolParams.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
			Next
			' Several parameters are joined with AND, so a row must satisfy all of them.
			If lcolParams.Count > 0 Then _
				lstrSql &= " WHERE " & Join(lcolParams.ToArray, " AND ")
			Using lcmdCommand As New SqlCommand(lstrSql, scConnection)
				lcmdCommand.CommandTimeout = 30
				lcmdCommand.Parameters.AddRange(aspParams)
				Using ldaAdapter As New System.Data.SqlClient.SqlDataAdapter(lcmdCommand)
					Dim dsDataSet As New clsDsPosTillCounts
					ldaAdapter.Fill(dsDataSet, "PosTillCounts")
					Return dsDataSet
				End Using
			End Using
		Catch exThreadAbort As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetRecord: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Selects records from the database into a typed dataset.</summary>
	''' <returns>
	''' 	A <see cref="clsDsPosTillCounts"/> object containing the selected rows.
	''' </returns>
	''' <param name="scConnection">A valid <see cref="System.Data.SqlClient.SqlConnection">SqlConnection</see> object.</param>
	''' <param name="aspParams">An array of <see cref="System.Data.SqlClient.SqlParameter"/> used to query the rows in the table.</param>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsPosTillCounts
		Try
			Dim lcolParams As New List(Of String)
			Dim lstrSql As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"
			For Each lspParam As SqlParameter In aspParams
				If Not lspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				End If
				' String values use LIKE, as in GetDataSetLike, so the caller supplies any
				' wildcards.
				If TypeOf lspParam.Value Is String Then
					lcolParams.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lspParam.ParameterName)
				Else
					lcolParams.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
				End If
			Next
			If lcolParams.Count > 0 Then _
				lstrSql &= " WHERE " & Join(lcolParams.ToArray, " AND ")
			Using lcmdCommand As New SqlCommand(lstrSql, scConnection)
				lcmdCommand.CommandTimeout = 30
				lcmdCommand.Parameters.AddRange(aspParams)
				Using ldaAdapter As New System.Data.SqlClient.SqlDataAdapter(lcmdCommand)
					Dim dsDataSet As New clsDsPosTillCounts
					ldaAdapter.Fill(dsDataSet, "PosTillCounts")
					Return dsDataSet
				End Using
			End Using
		Catch exThreadAbort As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetRecord: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Selects the first row into a data row object.</summary>
	''' <returns>
	''' 	A <see cref="clsDbPosTillCounts.clsDrPosTillCounts"/> object corresponding to the selected row.
	'''		<para>Nothing is returned when the row does not exist.</para>
	''' </returns>
	''' <param name="scConnection">A valid <see cref="System.Data.SqlClient.SqlConnection">SqlConnection</see> object.</param>
	''' <param name="stTransaction">A valid <see cref="System.Data.SqlClient.SqlTransaction"/> object.</param>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbPosTillCounts.clsDrPosTillCounts
		Dim drReturn As clsDbPosTillCounts.clsDrPosTillCounts = Nothing
		Try
			' There is no WHERE and no ORDER BY here, so the row returned is whichever row SQL
			' Server sends first, and that is not fixed.
			Dim lstrSql As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"
			' If the connection has a pending local transaction, the command must carry it or
			' ADO.NET refuses to run the query. Pass Nothing when no transaction is open.
			Using lcmdCommand As New SqlCommand(lstrSql, scConnection, stTransaction)
				lcmdCommand.CommandTimeout = 30
				Using ldaAdapter As New System.Data.SqlClient.SqlDataAdapter(lcmdCommand)
					Using dtTable As New clsDbPosTillCounts.clsDtPosTillCounts
						' Filling a typed table directly needs no table name. The rows go into
						' dtTable itself.
						ldaAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then
							' Option Strict Off lets the DataRow from Rows(0) be narrowed to the
							' typed row without an explicit cast.
							drReturn = dtTable.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch exThreadAbort As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataRow: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
		End Try
		' drReturn is still Nothing here when no row matched, so callers must test for Nothing
		' before reading columns.
		Return drReturn
	End Function

	''' <summary>Selects a single row into a data row object.</summary>
	''' <returns>
	''' 	A <see cref="clsDbPosTillCounts.clsDrPosTillCounts"/> object corresponding to the selected row.
	'''		<para>Nothing is returned when the row does not exist.</para>
	''' </returns>
	''' <param name="scConnection">A valid <see cref="System.Data.SqlClient.SqlConnection">SqlConnection</see> object.</param>
	''' <param name="stTransaction">A valid <see cref="System.Data.SqlClient.SqlTransaction"/> object.</param>
	''' <param name="aspParams">An array of <see cref="System.Data.SqlClient.SqlParameter"/> used to query the rows in the table.</param>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDbPosTillCounts.clsDrPosTillCounts
		Dim drReturn As clsDbPosTillCounts.clsDrPosTillCounts = Nothing
		Try
			Dim lcolParams As New List(Of String)
			Dim lstrSql As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"
			For Each lspParam As SqlParameter In aspParams
				If Not lspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				End If
				' Every parameter uses equality, as in GetRecord with a parameter array.
				lcolParams.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
			Next
			If lcolParams.Count > 0 Then _
				lstrSql &= " WHERE " & Join(lcolParams.ToArray, " AND ")
			Using lcmdCommand As New SqlCommand(lstrSql, scConnection, stTransaction)
				lcmdCommand.CommandTimeout = 30
				lcmdCommand.Parameters.AddRange(aspParams)
				Using ldaAdapter As New System.Data.SqlClient.SqlDataAdapter(lcmdCommand)
					Using dtTable As New clsDbPosTillCounts.clsDtPosTillCounts
						' All matching rows are fetched into dtTable, but only the first one is
						' returned.
						ldaAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then
							' If several rows match, the others are dropped. Without an ORDER BY,
							' which row comes first is not fixed.
							drReturn = dtTable.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch exThreadAbort As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataRow: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
		End Try
		Return drReturn
	End Function

	''' <summary>Selects a single row into a data row object.</summary>
	''' <returns>
	''' 	A <see cref="clsDbPosTillCounts.clsDrPosTillCounts"/> object corresponding to the selected row.
	'''		<para>Nothing is returned when the row does not exist.</para>
	''' </returns>
	''' <param name="scConnection">A valid <see cref="System.Data.SqlClient.SqlConnection">SqlConnection</see> object.</param>
	''' <param name="stTransaction">A valid <see cref="System.Data.SqlClient.SqlTransaction"/> object.</param>
	''' <param name="aspParams">An array of <see cref="System.Data.SqlClient.SqlParameter"/> used to query the rows in the table.</param>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDbPosTillCounts.clsDrPosTillCounts
		Dim drReturn As clsDbPosTillCounts.clsDrPosTillCounts = Nothing
		Try
			Dim lcolParams As New List(Of String)
			Dim lstrSql As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"
			For Each lspParam As SqlParameter In aspParams
				If Not lspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				End If
				' String values use LIKE, so a pattern can match many rows, and only the first one
				' is kept.
				If TypeOf lspParam.Value Is String Then
					lcolParams.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lspParam.ParameterName)
				Else
					lcolParams.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
				End If
			Next
			If lcolParams.Count > 0 Then _
				lstrSql &= " WHERE " & Join(lcolParams.ToArray, " AND ")
			Using lcmdCommand As New SqlCommand(lstrSql, scConnection, stTransaction)
				lcmdCommand.CommandTimeout = 30
				lcmdCommand.Parameters.AddRange(aspParams)
				Using ldaAdapter As New System.Data.SqlClient.SqlDataAdapter(lcmdCommand)
					Using dtTable As New clsDbPosTillCounts.clsDtPosTillCounts
						ldaAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then
							' This is the first of possibly several pattern matches, in whatever
							' order SQL Server returns them.
							drReturn = dtTable.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch exThreadAbort As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataRow: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
		End Try
		Return drReturn
	End Function

	''' <summary>Selects a single row into a data row object.</summary>
	''' <returns>
	''' 	A <see cref="clsDbPosTillCounts.clsDrPosTillCounts"/> object corresponding to the selected row.
	'''		<para>Nothing is returned when the row does not exist.</para>
	''' </returns>
	''' <param name="scConnection">A valid <see cref="System.Data.SqlClient.SqlConnection">SqlConnection</see> object.</param>
	''' <param name="stTransaction">A valid <see cref="System.Data.SqlClient.SqlTransaction"/> object.</param>
	''' <param name="intTillCountID">Parameter used to select the row: [TillCountID] = intTillCountID.</param>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intTillCountID As Integer) As clsDbPosTillCounts.clsDrPosTillCounts
		Dim drReturn As clsDbPosTillCounts.clsDrPosTillCounts = Nothing
		Try
			' At most one row is expected, since the filter is on the record ID alone.
			Dim lstrSql As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts] WHERE [TillCountID] = @TillCountID"
			Using lcmdCommand As New SqlCommand(lstrSql, scConnection, stTransaction)
				lcmdCommand.CommandTimeout = 30
				' The ID is sent as an int parameter, so it is never built into the SQL text.
				lcmdCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)
				Using ldaAdapter As New System.Data.SqlClient.SqlDataAdapter(lcmdCommand)
					Using dtTable As New clsDbPosTillCounts.clsDtPosTillCounts
						ldaAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then
							' If the ID does not exist, this line is skipped and Nothing is
							' returned.
							drReturn = dtTable.Rows(0)
						End If
					End Using
				End Using
			End Using
		Catch exThreadAbort As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataRow: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
		End Try
		Return drReturn
	End Function

	''' <summary>Selects rows from the database into a typed table.</summary>
	''' <returns>
	''' 	A <see cref="clsDbPosTillCounts.clsDtPosTillCounts"/> object containing the selected rows.
	''' </returns>
	''' <param name="scConnection">A valid <see cref="System.Data.SqlClient.SqlConnection">SqlConnection</see> object.</param>
	''' <param name="stTransaction">A valid <see cref="System.Data.SqlClient.SqlTransaction"/> object.</param>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbPosTillCounts.clsDtPosTillCounts
		Try
			' This returns every row of PosTillCounts, in no fixed order.
			Dim lstrSql As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"
			Using lcmdCommand As New SqlCommand(lstrSql, scConnection, stTransaction)
				lcmdCommand.CommandTimeout = 30
				Using ldaAdapter As New System.Data.SqlClient.SqlDataAdapter(lcmdCommand)
					Dim dtDataTable As New clsDbPosTillCounts.clsDtPosTillCounts
					' An empty result gives an empty typed table, not Nothing.
					ldaAdapter.Fill(dtDataTable)
					Return dtDataTable
				End Using
			End Using
		Catch exThreadAbort As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Selects rows from the database into a typed table.</summary>
	''' <returns>
	''' 	A <see cref="clsDbPosTillCounts.clsDtPosTillCounts"/> object containing the selected rows.
	''' </returns>
	''' <param name="strOrderBy">Use this string to order the items inside the PosTillCounts table.</param>
	''' <param name="scConnection">A valid <see cref="System.Data.SqlClient.SqlConnection">SqlConnection</see> object.</param>
	''' <param name="stTransaction">A valid <see cref="System.Data.SqlClient.SqlTransaction"/> object.</param>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbPosTillCounts.clsDtPosTillCounts
		Try
			' strOrderBy is appended as written and must be a valid ORDER BY list.
			Dim lstrSql As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts] ORDER BY " & OrderByTerm(strOrderBy)
			Using lcmdCommand As New SqlCommand(lstrSql, scConnection, stTransaction)
				lcmdCommand.CommandTimeout = 30
				Using ldaAdapter As New System.Data.SqlClient.SqlDataAdapter(lcmdCommand)
					Dim dtDataTable As New clsDbPosTillCounts.clsDtPosTillCounts
					ldaAdapter.Fill(dtDataTable)
					Return dtDataTable
				End Using
			End Using
		Catch exThreadAbort As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Selects rows from the database into a typed table.</summary>
	''' <returns>
	''' 	A <see cref="clsDbPosTillCounts.clsDtPosTillCounts"/> object containing the selected rows.
	''' </returns>
	''' <param name="scConnection">A valid <see cref="System.Data.SqlClient.SqlConnection">SqlConnection</see> object.</param>
	''' <param name="stTransaction">A valid <see cref="System.Data.SqlClient.SqlTransaction"/> object.</param>
	''' <param name="aspParams">An array of <see cref="System.Data.SqlClient.SqlParameter"/> used to query the rows in the table.</param>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDbPosTillCounts.clsDtPosTillCounts
		Try
			Dim lcolParams As New List(Of String)
			Dim lstrSql As String = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] FROM [PosTillCounts]"
			For Each lspParam As SqlParameter In aspParams
				If Not lspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				End If
				' Every parameter uses equality, and the filters are joined with AND below.
				lcolParams.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
			Next
			If lcolParams.Count > 0 Then _
				lstrSql &= " WHERE " & Join(lcolParams.ToArray, " AND ")
			Using lcmdCommand As New SqlCommand(lstrSql, scConnection, stTransaction)
				lcmdCommand.CommandTimeout = 30
				' As in the dataset overloads, the parameter objects become owned by this
				' command's collection.
				lcmdCommand.Parameters.AddRange(aspParams)
				Using ldaAdapter As New System.Data.SqlClient.SqlDataAdapter(lcmdCommand)
					Dim dtTable As New clsDbPosTillCounts.clsDtPosTillCounts
					ldaAdapter.Fill(dtTable)
					Return dtTable
				End Using
			End Using
		Catch exThreadAbort As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCounts.GetDataTable: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
		End Try
	End Function

#End Region

End Class
