Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbAccess

	Friend Shared Function GetDataSetLike(ByVal [scConnection] As SqlConnection, ByVal [stTransaction] As SqlTransaction, ParamArray ByVal [aspParams]() As SqlParameter) As clsDsAccess

		Try
			Dim sSQL As String
			Dim asClauses As List(Of String)
			Dim spParam As SQLParameter
			Dim sRet As clsDsAccess


			asClauses = New List(Of String)
			' Build the SQL statement and parameters
			sSQL = "SELECT [fldAccessID], [fldAccessDescription], " & _
				"[fldAccessActive] " & _
				"FROM [Access]"
			' Each parameter adds one clause, and the clauses are joined with AND. For example, a
			' string "@fldAccessDescription" plus a Boolean "@fldAccessActive" give "WHERE
			' [fldAccessDescription] LIKE @fldAccessDescription AND [fldAccessActive] =
			' @fldAccessActive".
			For Each spParam In [aspParams]
				' This exception is raised inside the Try, so the catch below wraps it again.
				' Callers see the "Error retrieving data" prefix in front of this message.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Only String values get LIKE, and any wildcards must be in the value itself. For
				' example, "Eng%" matches every description that starts with "Eng". A DBNull value
				' is not a String, so it gets "=", and under default ANSI_NULLS that matches no
				' row.
				If TypeOf spParam.Value Is String Then
					asClauses.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
				Else
					asClauses.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
				End If
			Next
			' With no parameters there is no WHERE clause, and every row of [Access] is returned.
			If asClauses.Count > 0 Then
				sSQL = sSQL & " WHERE " & Join(asClauses.ToArray, " AND ")
			End If

			'' Create the command object and parameters

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, [scConnection], [stTransaction])
				' Seconds. A query that runs longer raises a SqlException, which the catch below
				' wraps.
				cmdToExecute.CommandTimeout = 30
				' A SqlParameter can belong to only one command's collection at a time. Callers
				' should pass new parameter objects on each call rather than reusing ones already
				' added to another command.
				cmdToExecute.Parameters.AddRange([aspParams])

				' Create the data adapter and fill the data set
				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					sRet = New clsDsAccess()
					' If the caller's connection is closed, Fill opens it and then closes it
					' again. If the connection is open, Fill leaves it open.
					daAdapter.Fill(sRet, "Access")
					Return sRet
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			' Rethrown as is, so a thread abort is not wrapped in an ApplicationException.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException, so the SqlException details are
			' still there.
			Throw New ApplicationException("clsDbAccess.GetDataSet: Error retrieving data from table ""Access"": " & ex.Message, ex)
		End Try

	End Function
	''' <summary>
	''' Same as GetDataSetLike, but the rows are sorted by strOrderBy, which must be a list of
	''' column names with optional ASC or DESC; an empty one leaves the rows unsorted.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal [strOrderBy] As String, ByVal [scConnection] As SqlConnection, ByVal [stTransaction] As SqlTransaction, ParamArray ByVal [aspParams]() As SqlParameter) As clsDsAccess

		Try
			Dim sSQL As String
			Dim asClauses As List(Of String)
			Dim spParam As SQLParameter
			Dim sRet As clsDsAccess


			asClauses = New List(Of String)
			' Build the SQL statement and parameters
			sSQL = "SELECT [fldAccessID], [fldAccessDescription], " & _
				"[fldAccessActive] " & _
				"FROM [Access]"
			For Each spParam In [aspParams]
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					asClauses.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
				Else
					asClauses.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
				End If
			Next
			If asClauses.Count > 0 Then
				sSQL = sSQL & " WHERE " & Join(asClauses.ToArray, " AND ")
			End If
			' CheckOrderBy turns null or empty input into a term that leaves the rows unsorted.
			sSQL = sSQL & " ORDER BY " & CheckOrderBy([strOrderBy])

			'' Create the command object and parameters

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, [scConnection], [stTransaction])
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange([aspParams])

				' Create the data adapter and fill the data set
				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					sRet = New clsDsAccess()
					daAdapter.Fill(sRet, "Access")
					Return sRet
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbAccess.GetDataSet: Error retrieving data from table ""Access"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Loads the row with the given fldAccessID into a new clsDsAccess, on the caller's connection
	''' and transaction.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal [scConnection] As SqlConnection, ByVal [stTransaction] As SqlTransaction, ByVal [lngfldAccessID]  As Long) As clsDsAccess

		Try
			' Build the SQL statement and parameters
			Dim sSQL As String
			sSQL = "SELECT [fldAccessID], [fldAccessDescription], " & _
				"[fldAccessActive] " & _
				"FROM [Access] WHERE [fldAccessID] = @fldAccessID"
			' Create the command object and parameters
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, [scConnection], [stTransaction])
				cmdToExecute.CommandTimeout = 30
				' AddWithValue infers the parameter type from the Long, so it is sent as bigint.
				cmdToExecute.Parameters.AddWithValue("@fldAccessID", [lngfldAccessID])
				' Create the data adapter and fill the data set
				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					Dim sRet As clsDsAccess = New clsDsAccess()
					daAdapter.Fill(sRet, "Access")
					' An ID with no match gives a data set with no rows, not Nothing.
					Return sRet
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbAccess.GetDataSet: Error retrieving data from table ""Access"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Runs the same query as GetDataSet(connection, transaction, ID). Only the method name in the
	''' error message differs.
	''' </summary>
	Friend Shared Function GetRecord(ByVal [scConnection] As SqlConnection, ByVal [stTransaction] As SqlTransaction, ByVal [lngfldAccessID]  As Long) As clsDsAccess

		Try
			' Build the SQL statement and parameters
			Dim sSQL As String
			sSQL = "SELECT [fldAccessID], [fldAccessDescription], " & _
				"[fldAccessActive] " & _
				"FROM [Access] WHERE [fldAccessID] = @fldAccessID"
			' Create the command object and parameters
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, [scConnection], [stTransaction])
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddWithValue("@fldAccessID", [lngfldAccessID])
				' Create the data adapter and fill the data set
				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					Dim sRet As clsDsAccess = New clsDsAccess()
					daAdapter.Fill(sRet, "Access")
					Return sRet
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbAccess.GetRecord: Error retrieving data from table ""Access"": " & ex.Message, ex)
		End Try

	End Function
	''' <summary>
	''' Exact-match lookup on the caller's connection and transaction. Every parameter compares with
	''' "=", including String values.
	''' </summary>
	Friend Shared Function GetRecord(ByVal [scConnection] As SqlConnection, ByVal [stTransaction] As SqlTransaction, ParamArray ByVal [aspParams]() As SqlParameter) As clsDsAccess

		Try
			Dim sSQL As String
			Dim asClauses As List(Of String)
			Dim spParam As SQLParameter
			Dim sRet As clsDsAccess


			asClauses = New List(Of String)
			' Build the SQL statement and parameters
			sSQL = "SELECT [fldAccessID], [fldAccessDescription], " & _
				"[fldAccessActive] " & _
				"FROM [Access]"
			For Each spParam In [aspParams]
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' String values are compared with "=" too, so "Eng%" only matches the literal text
				' "Eng%". Use GetRecordLike for pattern matching.
				asClauses.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
			Next
			If asClauses.Count > 0 Then
				sSQL = sSQL & " WHERE " & Join(asClauses.ToArray, " AND ")
			End If

			'' Create the command object and parameters

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, [scConnection], [stTransaction])
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange([aspParams])

				' Create the data adapter and fill the data set
				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					sRet = New clsDsAccess()
					daAdapter.Fill(sRet, "Access")
					Return sRet
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbAccess.GetRecord: Error retrieving data from table ""Access"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Same filter rules as GetDataSetLike: String values use LIKE and all other values use "=".
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal [scConnection] As SqlConnection, ByVal [stTransaction] As SqlTransaction, ParamArray ByVal [aspParams]() As SqlParameter) As clsDsAccess

		Try
			Dim sSQL As String
			Dim asClauses As List(Of String)
			Dim spParam As SQLParameter
			Dim sRet As clsDsAccess


			asClauses = New List(Of String)
			' Build the SQL statement and parameters
			sSQL = "SELECT [fldAccessID], [fldAccessDescription], " & _
				"[fldAccessActive] " & _
				"FROM [Access]"
			For Each spParam In [aspParams]
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					asClauses.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
				Else
					asClauses.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
				End If
			Next
			If asClauses.Count > 0 Then
				sSQL = sSQL & " WHERE " & Join(asClauses.ToArray, " AND ")
			End If

			'' Create the command object and parameters

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, [scConnection], [stTransaction])
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange([aspParams])

				' Create the data adapter and fill the data set
				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					sRet = New clsDsAccess()
					daAdapter.Fill(sRet, "Access")
					Return sRet
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbAccess.GetRecord: Error retrieving data from table ""Access"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Loads every Access row into the given data set, using a connection opened and closed by this
	''' call.
	''' </summary>
	Friend Shared Sub Fill(ByVal [dsDataSet] As Data.DataSet)

		Try
			' Build the SQL statement and parameters
			Dim sSQL As String
			sSQL = "SELECT [fldAccessID], [fldAccessDescription], " & _
				"[fldAccessActive] " & _
				"FROM [Access]"
			' Create the connection, command, and parameters
			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' Each call opens its own connection from
				' modGlobals.Connection.PcsConnectionString. The Using block disposes it even when
				' Fill throws.
				cnConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					' Create the data adapter and fill the data set
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						' Rows are added to any "Access" table already in the data set. Without a
						' primary key on that table, calling this twice on the same data set
						' duplicates the rows.
						daAdapter.Fill([dsDataSet], "Access")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & ex.Message, ex)
		End Try

	End Sub
	''' <summary>
	''' Loads every Access row sorted by strOrderBy, on a connection opened by this call. An empty
	''' strOrderBy leaves the rows unsorted.
	''' </summary>
	Friend Shared Sub FillSort(ByVal [dsDataSet] As Data.DataSet, ByVal [strOrderBy] As String)

		Try
			' Build the SQL statement and parameters
			Dim sSQL As String
			sSQL = "SELECT [fldAccessID], [fldAccessDescription], " & _
				"[fldAccessActive] " & _
				"FROM [Access]" & _
				" ORDER BY " & CheckOrderBy([strOrderBy])
			' Create the connection, command, and parameters
			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					' Create the data adapter and fill the data set
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						daAdapter.Fill([dsDataSet], "Access")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Exact-match filter on a connection opened by this call. Every parameter, including a String
	''' one, compares with "=".
	''' </summary>
	Friend Shared Sub Fill(ByVal [dsDataSet] As Data.DataSet, ParamArray ByVal [aspParams]() As SqlParameter)

		Try
			Dim sSQL As String
			Dim asClauses As List(Of String)
			Dim spParam As SQLParameter

			asClauses = New List(Of String)
			' Build the SQL statement and parameters
			sSQL = "SELECT [fldAccessID], [fldAccessDescription], " & _
				"[fldAccessActive] " & _
				"FROM [Access]"
			For Each spParam In [aspParams]
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				asClauses.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
			Next
			If asClauses.Count > 0 Then
				sSQL = sSQL & " WHERE " & Join(asClauses.ToArray, " AND ")
			End If
			' Create the connection, command, and parameters
			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange([aspParams])
					' Create the data adapter and fill the data set
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						daAdapter.Fill([dsDataSet], "Access")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & ex.Message, ex)
		End Try

	End Sub
	''' <summary>
	''' Exact-match filter with a sort, on a connection opened by this call. An empty strOrderBy
	''' leaves the rows unsorted.
	''' </summary>
	Friend Shared Sub FillSort(ByVal [dsDataSet] As Data.DataSet, ByVal [strOrderBy] As String, ParamArray ByVal [aspParams]() As SqlParameter)

		Try
			Dim sSQL As String
			Dim asClauses As List(Of String)
			Dim spParam As SQLParameter

			asClauses = New List(Of String)
			' Build the SQL statement and parameters
			sSQL = "SELECT [fldAccessID], [fldAccessDescription], " & _
				"[fldAccessActive] " & _
				"FROM [Access]"
			For Each spParam In [aspParams]
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				asClauses.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
			Next
			If asClauses.Count > 0 Then
				sSQL = sSQL & " WHERE " & Join(asClauses.ToArray, " AND ")
			End If
			sSQL = sSQL & " ORDER BY " & CheckOrderBy([strOrderBy])
			' Create the connection, command, and parameters
			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange([aspParams])
					' Create the data adapter and fill the data set
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						daAdapter.Fill([dsDataSet], "Access")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & ex.Message, ex)
		End Try

	End Sub



	''' <summary>
	''' Pattern filter on a connection opened by this call. String values use LIKE and all other
	''' values use "=".
	''' </summary>
	Friend Shared Sub FillLike(ByVal [dsDataSet] As Data.DataSet, ParamArray ByVal [aspParams]() As SqlParameter)

		Try
			Dim sSQL As String
			Dim asClauses As List(Of String)
			Dim spParam As SQLParameter

			asClauses = New List(Of String)
			' Build the SQL statement and parameters
			sSQL = "SELECT [fldAccessID], [fldAccessDescription], " & _
				"[fldAccessActive] " & _
				"FROM [Access]"
			For Each spParam In [aspParams]
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					asClauses.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
				Else
					asClauses.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
				End If
			Next
			If asClauses.Count > 0 Then
				sSQL = sSQL & " WHERE " & Join(asClauses.ToArray, " AND ")
			End If
			' Create the connection, command, and parameters
			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange([aspParams])
					' Create the data adapter and fill the data set
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						daAdapter.Fill([dsDataSet], "Access")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & ex.Message, ex)
		End Try

	End Sub
	''' <summary>
	''' Pattern filter with a sort, on a connection opened by this call. An empty strOrderBy
	''' leaves the rows unsorted.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal [dsDataSet] As Data.DataSet, ByVal [strOrderBy] As String, ParamArray ByVal [aspParams]() As SqlParameter)

		Try
			Dim sSQL As String
			Dim asClauses As List(Of String)
			Dim spParam As SQLParameter

			asClauses = New List(Of String)
			' Build the SQL statement and parameters
			sSQL = "SELECT [fldAccessID], [fldAccessDescription], " & _
				"[fldAccessActive] " & _
				"FROM [Access]"
			For Each spParam In [aspParams]
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					asClauses.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
				Else
					asClauses.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
				End If
			Next
			If asClauses.Count > 0 Then
				sSQL = sSQL & " WHERE " & Join(asClauses.ToArray, " AND ")
			End If
			sSQL = sSQL & " ORDER BY " & CheckOrderBy([strOrderBy])
			' Create the connection, command, and parameters
			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange([aspParams])
					' Create the data adapter and fill the data set
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						daAdapter.Fill([dsDataSet], "Access")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Loads the row with the given fldAccessID into the given data set, using a connection opened
	''' by this call.
	''' </summary>
	Friend Shared Sub Fill(ByVal [dsDataSet] As Data.DataSet, ByVal [lngfldAccessID]  As Long)

		Try
			' Build the SQL statement and parameters
			Dim sSQL As String
			sSQL = "SELECT [fldAccessID], [fldAccessDescription], " & _
				"[fldAccessActive] " & _
				"FROM [Access] WHERE [fldAccessID] = @fldAccessID"
			' Create the connection, command, and parameters
			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddWithValue("@fldAccessID", [lngfldAccessID])
					' Create the data adapter and fill the data set
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						daAdapter.Fill([dsDataSet], "Access")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & ex.Message, ex)
		End Try

	End Sub
	''' <summary>
	''' Same as the ID Fill, with the ORDER BY applied to the rows matching that ID.
	''' </summary>
	Friend Shared Sub FillSort(ByVal [dsDataSet] As Data.DataSet, ByVal [strOrderBy] As String, ByVal [lngfldAccessID]  As Long)

		Try
			' Build the SQL statement and parameters
			Dim sSQL As String
			sSQL = "SELECT [fldAccessID], [fldAccessDescription], " & _
				"[fldAccessActive] " & _
				"FROM [Access] WHERE [fldAccessID] = @fldAccessID" & _
				" ORDER BY " & CheckOrderBy([strOrderBy])
			' Create the connection, command, and parameters
			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, cnConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddWithValue("@fldAccessID", [lngfldAccessID])
					' Create the data adapter and fill the data set
					Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
						daAdapter.Fill([dsDataSet], "Access")
					End Using
				End Using
				cnConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Uses the caller's connection with no transaction. If that connection has a pending
	''' SqlTransaction, SqlClient refuses to run the command. Use the overloads that take a
	''' transaction instead.
	''' </summary>
	Friend Shared Sub Fill(ByVal [dsDataSet] As Data.DataSet, ByVal [scConnection] As SqlConnection)

		Try
			' Build the SQL statement and parameters
			Dim sSQL As String
			sSQL = "SELECT [fldAccessID], [fldAccessDescription], " & _
				"[fldAccessActive] " & _
				"FROM [Access]"
			' Create the command object and parameters
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, [scConnection])
				cmdToExecute.CommandTimeout = 30
				' Create the data adapter and fill the data set
				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					daAdapter.Fill([dsDataSet], "Access")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & ex.Message, ex)
		End Try

	End Sub
	''' <summary>
	''' Sorted load on the caller's connection, with no transaction. An empty strOrderBy leaves the
	''' rows unsorted.
	''' </summary>
	Friend Shared Sub FillSort(ByVal [dsDataSet] As Data.DataSet, ByVal [strOrderBy] As String, ByVal [scConnection] As SqlConnection)

		Try
			' Build the SQL statement and parameters
			Dim sSQL As String
			sSQL = "SELECT [fldAccessID], [fldAccessDescription], " & _
				"[fldAccessActive] " & _
				"FROM [Access]" & _
				" ORDER BY " & CheckOrderBy([strOrderBy])
			' Create the command object and parameters
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, [scConnection])
				cmdToExecute.CommandTimeout = 30
				' Create the data adapter and fill the data set
				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					daAdapter.Fill([dsDataSet], "Access")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Exact-match filter on the caller's connection, with no transaction. Every parameter compares
	''' with "=".
	''' </summary>
	Friend Shared Sub Fill(ByVal [dsDataSet] As Data.DataSet, ByVal [scConnection] As SqlConnection, ParamArray ByVal [aspParams]() As SqlParameter)

		Try
			Dim sSQL As String
			Dim asClauses As List(Of String)
			Dim spParam As SQLParameter

			asClauses = New List(Of String)
			' Build the SQL statement and parameters
			sSQL = "SELECT [fldAccessID], [fldAccessDescription], " & _
				"[fldAccessActive] " & _
				"FROM [Access]"
			For Each spParam In [aspParams]
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				asClauses.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
			Next
			If asClauses.Count > 0 Then
				sSQL = sSQL & " WHERE " & Join(asClauses.ToArray, " AND ")
			End If
			' Create the command object and parameters
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, [scConnection])
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.AddRange([aspParams])
				' Create the data adapter and fill the data set
				Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
					daAdapter.Fill([dsDataSet], "Access")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & ex.Message, ex)
		End Try

	End Sub

	' Allows only column names, brackets, commas, periods and spaces (ASC/DESC) in a sort clause
	Private Shared Function CheckOrderBy(ByVal [strOrderBy] As String) As String
		' Null or empty text gives a term that leaves the rows unsorted.
		If String.IsNullOrEmpty([strOrderBy]) Then Return "(SELECT NULL)"
		' \w in .NET also matches Unicode letters, digits and underscore. "[fldAccessDescription]
		' DESC, fldAccessID" passes. Any semicolon, quote, dash or parenthesis fails and raises an
		' ApplicationException.
		If Not Regex.IsMatch([strOrderBy], SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & [strOrderBy])
		Return [strOrderBy]
	End Function


End Class
