' Reads rows of the TransactionPC table into typed row, table and dataset objects, each method
' building its own SELECT over the same four columns. The filtered methods turn each SqlParameter
' into a WHERE condition on the column named by the parameter, and join the conditions with AND.
' The "Like" methods use LIKE for string values. The "Sort" methods append an ORDER BY whose text
' CheckOrderByClause must accept first. Every method except GetRecordLike runs its command inside
' the caller's transaction. Each call creates and disposes its own command and adapter, so no
' state carries over between calls.
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbTransactionPC

#Region " Get Data "

	Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String
		' Only a comma-separated list of column names, each with an optional ASC or DESC, passes,
		' because this text is pasted into the SQL rather than sent as a parameter.
		' "[fldTransactionPCName] DESC, fldTransactionPC" passes; text holding a semicolon, quote,
		' dash or parenthesis throws below. Nothing or blank text leaves the rows unsorted.
		If strOrderBy Is Nothing OrElse Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
			Return OrderByTerm(strOrderBy)
		End If
		' This exception is raised while the calling method is still building its SQL, so no
		' command has been created yet; the caller's Catch rewraps it with its own method prefix.
		Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
	End Function

	''' <summary>
	''' Returns a clsDsTransactionPC whose "TransactionPC" table holds every row matching all the
	''' parameters. It takes no transaction, so the command is bound only to the connection.
	''' </summary>
	Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
			ByVal ParamArray aspParams() As SqlParameter _
	) As clsDsTransactionPC
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim strWhereParts As New List(Of String)

			Dim dsObj As clsDsTransactionPC

			strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]" & _
					" FROM [TransactionPC]"

			For Each spParam In aspParams
				' The parameter name also supplies the column name, so a name without "@" is
				' refused here. Trim("@"c) below strips any leading or trailing "@" to get the
				' column name.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only values of type String get LIKE, so the caller's % and _ wildcards take
				' effect. For example, @fldTransactionPCName = "PC%" becomes
				' "[fldTransactionPCName] LIKE @fldTransactionPCName", while a Boolean
				' @fldTransactionPCActive becomes "[fldTransactionPCActive] =
				' @fldTransactionPCActive".
				If TypeOf spParam.Value Is String Then
					strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' With no parameters the WHERE is left off and every row is returned. With two
			' parameters the text is "... WHERE [a] LIKE @a AND [b] = @b".
			If strWhereParts.Count > 0 Then
				strSql &= " WHERE " & Join(strWhereParts.ToArray, " AND ")
			End If

			Using cmdDb As New SqlCommand(strSql, scConnection)
				cmdDb.CommandTimeout = 30
				' A SqlParameter can belong to only one parameter collection at a time, so callers
				' should pass new SqlParameter objects on each call instead of reusing ones
				' already added to another command.
				cmdDb.Parameters.AddRange(aspParams)

				Using adapDb As New SqlDataAdapter(cmdDb)
					dsObj = New clsDsTransactionPC
					' Fill opens the connection if it is closed and closes it again afterwards; an
					' open connection is left open. The rows land in the dataset's table named
					' "TransactionPC".
					adapDb.Fill(dsObj, "TransactionPC")
				End Using
			End Using

			Return dsObj

		Catch exp As System.Threading.ThreadAbortException
			' A thread abort is rethrown as it is, not wrapped, so the abort is not hidden inside
			' an ApplicationException.
			Throw
		Catch exp As Exception
			' Every other failure is wrapped with the table name, and the original exception is
			' kept as InnerException for diagnosis.
			Throw New ApplicationException("clsDbTransactionPC.GetRecord: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Returns the first row of the unfiltered table, or Nothing when the table is empty. The query
	''' has no ORDER BY, so which row comes first is up to the server.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction _
	) As clsDrTransactionPC
		Try
			Dim strSql As String

			Dim drDataRow As clsDrTransactionPC = Nothing

			'Add the TransactionPC table columns
			strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]" & _
					" FROM [TransactionPC]"

			' The transaction must belong to scConnection; if it belongs to another connection,
			' SqlCommand refuses to execute, and that error comes back wrapped below.
			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30

				Using adapDb As New SqlDataAdapter(cmdDb)
					Using dtData As New clsDtTransactionPC
						adapDb.Fill(dtData)
						If dtData.Rows.Count > 0 Then
							' The cast relies on clsDtTransactionPC creating its rows as
							' clsDrTransactionPC; any other row type would raise
							' InvalidCastException, which would be wrapped below.
							drDataRow = CType(dtData.Rows(0), clsDrTransactionPC)
						End If
					End Using
				End Using
			End Using

			' Disposing dtData at End Using does not remove its rows, so the returned row still
			' holds its column values.
			Return drDataRow

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbTransactionPC.GetDataRow: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Same as the unfiltered GetDataRow, but every parameter becomes an exact "=" match joined
	''' with AND. With several matching rows, only the first one returned by the server is kept.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter _
	) As clsDrTransactionPC
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim strWhereParts As New List(Of String)

			Dim drDataRow As clsDrTransactionPC = Nothing

			'Add the TransactionPC table columns
			strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]" & _
					" FROM [TransactionPC]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Unlike the Like methods, strings are compared with "=" here too, so a value such
				' as "PC%" matches only the literal text "PC%".
				strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If strWhereParts.Count > 0 Then
				strSql &= " WHERE " & Join(strWhereParts.ToArray, " AND ")
			End If

			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.AddRange(aspParams)

				Using adapDb As New SqlDataAdapter(cmdDb)
					Using dtData As New clsDtTransactionPC
						adapDb.Fill(dtData)
						If dtData.Rows.Count > 0 Then
							drDataRow = CType(dtData.Rows(0), clsDrTransactionPC)
						End If
					End Using
				End Using
			End Using

			Return drDataRow

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbTransactionPC.GetDataRow: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Returns the first row matching the parameters, with LIKE for string values and "=" for the
	''' rest, or Nothing when nothing matches. Zero parameters means the first row of the whole
	''' table.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter _
	) As clsDrTransactionPC
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim strWhereParts As New List(Of String)

			Dim drDataRow As clsDrTransactionPC = Nothing

			'Add the TransactionPC table columns
			strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]" & _
					" FROM [TransactionPC]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhereParts.Count > 0 Then
				strSql &= " WHERE " & Join(strWhereParts.ToArray, " AND ")
			End If

			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.AddRange(aspParams)

				Using adapDb As New SqlDataAdapter(cmdDb)
					Using dtData As New clsDtTransactionPC
						adapDb.Fill(dtData)
						If dtData.Rows.Count > 0 Then
							drDataRow = CType(dtData.Rows(0), clsDrTransactionPC)
						End If
					End Using
				End Using
			End Using

			Return drDataRow

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbTransactionPC.GetDataRow: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Looks up one row by its fldTransactionPC value in the caller's transaction. It returns
	''' Nothing when no row has that value.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal strfldTransactionPC As String _
	) As clsDrTransactionPC
		Try
			Dim strSql As String

			Dim drDataRow As clsDrTransactionPC = Nothing

			'Add the TransactionPC table columns
			strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]" & _
					" FROM [TransactionPC]" & _
					" WHERE [fldTransactionPC] = @fldTransactionPC"

			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30
				' AddWithValue takes the type from the String argument. If strfldTransactionPC is
				' Nothing, the parameter carries no value, so the command fails and the error is
				' rethrown as ApplicationException.
				cmdDb.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)

				Using adapDb As New SqlDataAdapter(cmdDb)
					Using dtData As New clsDtTransactionPC
						adapDb.Fill(dtData)
						If dtData.Rows.Count > 0 Then
							drDataRow = CType(dtData.Rows(0), clsDrTransactionPC)
						End If
					End Using
				End Using
			End Using

			Return drDataRow

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbTransactionPC.GetDataRow: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Function


	''' <summary>
	''' Loads the whole TransactionPC table, unfiltered and unsorted, into a new clsDtTransactionPC.
	''' An empty table gives an empty but non-null result.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction _
	) As clsDtTransactionPC
		Try
			Dim strSql As String

			Dim dtDatatable As clsDtTransactionPC

			'Add the TransactionPC table columns
			strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]" & _
					" FROM [TransactionPC]"

			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30

				Using adapDb As New SqlDataAdapter(cmdDb)
					dtDatatable = New clsDtTransactionPC
					adapDb.Fill(dtDatatable)
				End Using
			End Using

			Return dtDatatable

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Loads the whole table in the order given by strOrderBy. The ORDER BY text is checked by
	''' CheckOrderByClause while the SQL string is built, so a rejected sort throws before any
	''' command runs.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction _
	) As clsDtTransactionPC
		Try
			Dim strSql As String

			Dim dtDatatable As clsDtTransactionPC

			'Add the TransactionPC table columns
			strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]" & _
					" FROM [TransactionPC]" & _
					" ORDER BY " & CheckOrderByClause(strOrderBy)

			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30

				Using adapDb As New SqlDataAdapter(cmdDb)
					dtDatatable = New clsDtTransactionPC
					adapDb.Fill(dtDatatable)
				End Using
			End Using

			Return dtDatatable

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Loads every row that equals all parameter values, joined with AND. No parameters returns the
	''' whole table, and no matches returns an empty table rather than Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter _
	) As clsDtTransactionPC
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim strWhereParts As New List(Of String)

			Dim dtDatatable As clsDtTransactionPC

			'Add the TransactionPC table columns
			strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]" & _
					" FROM [TransactionPC]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If strWhereParts.Count > 0 Then
				strSql &= " WHERE " & Join(strWhereParts.ToArray, " AND ")
			End If

			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.AddRange(aspParams)

				Using adapDb As New SqlDataAdapter(cmdDb)
					dtDatatable = New clsDtTransactionPC
					adapDb.Fill(dtDatatable)
				End Using
			End Using

			Return dtDatatable

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Function
	''' <summary>
	''' Combines the exact-match filter of GetDataTable with a checked ORDER BY. The order matters:
	''' WHERE is appended before ORDER BY, as SQL requires.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter _
	) As clsDtTransactionPC
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim strWhereParts As New List(Of String)

			Dim dtDatatable As clsDtTransactionPC

			'Add the TransactionPC table columns
			strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]" & _
					" FROM [TransactionPC]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If strWhereParts.Count > 0 Then
				strSql &= " WHERE " & Join(strWhereParts.ToArray, " AND ")
			End If

			' This line comes after the WHERE loop, so the ORDER BY clause always closes the
			' statement, even when no filter was added.
			strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.AddRange(aspParams)

				Using adapDb As New SqlDataAdapter(cmdDb)
					dtDatatable = New clsDtTransactionPC
					adapDb.Fill(dtDatatable)
				End Using
			End Using

			Return dtDatatable

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Table form of the LIKE search: string parameters use LIKE, all others use "=". All rows that
	''' match are returned, not just the first.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter _
	) As clsDtTransactionPC
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim strWhereParts As New List(Of String)

			Dim dtDatatable As clsDtTransactionPC

			'Add the TransactionPC table columns
			strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]" & _
					" FROM [TransactionPC]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhereParts.Count > 0 Then
				strSql &= " WHERE " & Join(strWhereParts.ToArray, " AND ")
			End If

			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.AddRange(aspParams)

				Using adapDb As New SqlDataAdapter(cmdDb)
					dtDatatable = New clsDtTransactionPC
					adapDb.Fill(dtDatatable)
				End Using
			End Using

			Return dtDatatable

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Function
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal ParamArray aspParams() As SqlParameter _
	) As clsDtTransactionPC
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim strWhereParts As New List(Of String)

			Dim dtDatatable As clsDtTransactionPC

			'Add the TransactionPC table columns
			strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]" & _
					" FROM [TransactionPC]"

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strWhereParts.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If strWhereParts.Count > 0 Then
				strSql &= " WHERE " & Join(strWhereParts.ToArray, " AND ")
			End If

			' The sort text is checked only after the parameter names pass, so a missing "@" is
			' reported before a bad ORDER BY.
			strSql &= " ORDER BY " & CheckOrderByClause(strOrderBy)

			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.AddRange(aspParams)

				Using adapDb As New SqlDataAdapter(cmdDb)
					dtDatatable = New clsDtTransactionPC
					adapDb.Fill(dtDatatable)
				End Using
			End Using

			Return dtDatatable

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Loads the rows whose fldTransactionPC equals the given value into a table. The result is
	''' empty rather than Nothing when there is no match, unlike the row-returning GetDataRow with
	''' the same parameters.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal strfldTransactionPC As String _
	) As clsDtTransactionPC
		Try
			Dim strSql As String

			Dim dtDatatable As clsDtTransactionPC

			'Add the TransactionPC table columns
			strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]" & _
					" FROM [TransactionPC]" & _
					" WHERE [fldTransactionPC] = @fldTransactionPC"

			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)

				Using adapDb As New SqlDataAdapter(cmdDb)
					dtDatatable = New clsDtTransactionPC
					adapDb.Fill(dtDatatable)
				End Using
			End Using

			Return dtDatatable

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Function
	''' <summary>
	''' Key lookup as in GetDataTable, followed by the checked ORDER BY. Sorting only decides the
	''' order among the rows that share the key.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal strfldTransactionPC As String _
	) As clsDtTransactionPC
		Try
			Dim strSql As String

			Dim dtDatatable As clsDtTransactionPC

			'Add the TransactionPC table columns
			strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]" & _
					" FROM [TransactionPC]" & _
					" WHERE [fldTransactionPC] = @fldTransactionPC" & _
					" ORDER BY " & CheckOrderByClause(strOrderBy)

			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30
				cmdDb.Parameters.AddWithValue("@fldTransactionPC", strfldTransactionPC)

				Using adapDb As New SqlDataAdapter(cmdDb)
					dtDatatable = New clsDtTransactionPC
					adapDb.Fill(dtDatatable)
				End Using
			End Using

			Return dtDatatable

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbTransactionPC.GetDataTable: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Function


	''' <summary>
	''' Fills a new clsDsTransactionPC with the whole table. Unlike GetRecordLike, it runs in the
	''' caller's transaction and applies no filter.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction _
	) As clsDsTransactionPC
		Try
			Dim strSql As String

			Dim dsObj As clsDsTransactionPC

			'Add the TransactionPC table columns
			strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]" & _
					" FROM [TransactionPC]"

			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30

				Using adapDb As New SqlDataAdapter(cmdDb)
					dsObj = New clsDsTransactionPC
					' Naming the source table "TransactionPC" maps the results into the dataset's
					' table of that name instead of a default "Table".
					adapDb.Fill(dsObj, "TransactionPC")
				End Using
			End Using

			Return dsObj

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbTransactionPC.GetDataSet: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Function

	''' <summary>
	''' Dataset form of the sorted full-table read. The ORDER BY text must pass CheckOrderByClause,
	''' and a rejection is rewrapped with the GetDataSet prefix.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction _
	) As clsDsTransactionPC
		Try
			Dim strSql As String

			Dim dsObj As clsDsTransactionPC

			'Add the TransactionPC table columns
			strSql = "SELECT [fldTransactionPC], [fldTransactionPCName], [fldTransactionPCActive], [fldTransactionPCIsRequestPC]" & _
					" FROM [TransactionPC]" & _
					" ORDER BY " & CheckOrderByClause(strOrderBy)

			Using cmdDb As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDb.CommandTimeout = 30

				Using adapDb As New SqlDataAdapter(cmdDb)
					dsObj = New clsDsTransactionPC
					adapDb.Fill(dsObj, "TransactionPC")
				End Using
			End Using

			Return dsObj

		Catch exp As System.Threading.ThreadAbortException
			Throw
		Catch exp As Exception
			Throw New ApplicationException("clsDbTransactionPC.GetDataSet: Error retrieving data from table ""TransactionPC"": " & exp.Message, exp)
		End Try
	End Function

#End Region

End Class
