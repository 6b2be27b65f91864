' Reads rows of the [State] table (columns StateID and StateName) over a caller-supplied
' SqlConnection and returns them as a typed table, a typed dataset or a single typed row. Every
' method builds a SELECT text, may add a WHERE clause and an ORDER BY fragment from CheckOrderBy,
' and runs it through a SqlDataAdapter with a 15-second command timeout. Filter overloads take
' SqlParameter objects whose names also serve as column names. The "Like" variants compare string
' values with LIKE instead of =, and the GetDataRow family runs inside a caller's transaction.
' Failures other than thread aborts are rethrown as ApplicationException wrapping the original
' error.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbState


	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtState

		Try

			Dim strSelect As String
			Dim lstWhere As New List(Of String)

			strSelect = "SELECT [StateID], [StateName] FROM [State]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				' This check throws inside the Try, so the Catch below wraps it again. The caller
				' sees the method's error prefix followed by this message.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' A value of Nothing or DBNull is not a String, so it falls to the = branch.
				If TypeOf spParam.Value Is String Then
					' Trim removes '@' from both ends of the name for the column part, while the
					' untrimmed name is bound as the parameter. The column and the parameter
					' therefore always come from the same name.
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				' Conditions are joined with AND only, so every supplied parameter must match for
				' a row to be returned.
				strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			' The sort text is appended after any WHERE clause, the position SQL requires.
			strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				' CommandTimeout is in seconds. A query running longer raises a SqlException,
				' which the Catch below wraps.
				scmCommand.CommandTimeout = 15
				' The caller's own parameter objects are attached to this command. The library
				' refuses a parameter that already belongs to another command's collection, so
				' callers should pass new instances for each call.
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dtData As New clsRalbetoDtState
					' Fill opens the connection itself when it is closed and closes it again
					' afterwards. An already open connection stays open, so the connection is left
					' in the state the caller passed it.
					sdaAdapter.Fill(dtData)
					Return dtData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown as-is so the handler below does not turn it into an
			' ApplicationException. This Catch must stay ahead of the general one, which would
			' otherwise catch it first.
			Throw

		Catch ex As Exception
			' The original exception is kept as InnerException, so the SQL error details and stack
			' trace remain available to the caller.
			Throw New ApplicationException("clsRalbetoDbState.GetDataTable: Error retrieving data from table ""State"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Returns a typed table holding the State rows whose StateID equals intStateID. The table is
	''' empty when nothing matches, and a missing ID raises no error.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal intStateID As Integer) As clsRalbetoDtState

		Try

			Dim strSelect As String
			strSelect = "SELECT [StateID], [StateName] FROM [State] WHERE [StateID] = @StateID"

			Using scmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scmCommand.CommandTimeout = 15
				With scmCommand.Parameters
					' AddWithValue infers the SQL type from the Integer, so @StateID is sent as an
					' int.
					.AddWithValue("@StateID", intStateID)
				End With
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dtData As New clsRalbetoDtState
					sdaAdapter.Fill(dtData)
					Return dtData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbState.GetDataTable: Error retrieving data from table ""State"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Same ID lookup as GetDataTable, with CheckOrderBy's result appended as an ORDER BY clause
	''' after the WHERE clause.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intStateID As Integer) As clsRalbetoDtState

		Try

			Dim strSelect As String
			strSelect = "SELECT [StateID], [StateName] FROM [State] WHERE [StateID] = @StateID ORDER BY " & CheckOrderBy(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scmCommand.CommandTimeout = 15
				With scmCommand.Parameters
					.AddWithValue("@StateID", intStateID)
				End With
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dtData As New clsRalbetoDtState
					sdaAdapter.Fill(dtData)
					Return dtData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbState.GetDataTable: Error retrieving data from table ""State"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Loads every State row, unfiltered and unsorted, into a new typed dataset under the table
	''' name "State". Row order is whatever the server returns.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsState

		Try

			Dim strSelect As String
			strSelect = "SELECT [StateID], [StateName] FROM [State]"

			Using scmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scmCommand.CommandTimeout = 15

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dsData As New clsRalbetoDsState
					' Passing "State" makes Fill load into the dataset table of that name,
					' creating it if the dataset has none.
					sdaAdapter.Fill(dsData, "State")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Returns all State rows in a typed dataset, ordered by CheckOrderBy's result. No WHERE clause
	''' is ever added.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsState

		Try

			Dim strSelect As String
			strSelect = "SELECT [StateID], [StateName] FROM [State] ORDER BY " & CheckOrderBy(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scmCommand.CommandTimeout = 15

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dsData As New clsRalbetoDsState
					sdaAdapter.Fill(dsData, "State")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & ex.Message, ex)
		End Try

	End Function


	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsState

		Try

			Dim strSelect As String
			Dim lstWhere As New List(Of String)

			strSelect = "SELECT [StateID], [StateName] FROM [State]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Example: one parameter @StateName = "Idle" gives "SELECT [StateID], [StateName]
				' FROM [State] WHERE [StateName] = @StateName".
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scmCommand.CommandTimeout = 15
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dsData As New clsRalbetoDsState
					sdaAdapter.Fill(dsData, "State")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Uses the same equality filter as the ParamArray GetDataSet, followed by an ORDER BY clause
	''' from CheckOrderBy.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsState

		Try

			Dim strSelect As String
			Dim lstWhere As New List(Of String)

			strSelect = "SELECT [StateID], [StateName] FROM [State]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			' Example: a single @StateID = 2 gives "... WHERE [StateID] = @StateID ORDER BY " plus
			' the sort text. With no parameters only the ORDER BY clause follows the FROM.
			strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scmCommand.CommandTimeout = 15
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dsData As New clsRalbetoDsState
					sdaAdapter.Fill(dsData, "State")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Loads a pattern-filtered result into a typed dataset. The WHERE clause is built the same way
	''' as in GetDataTableLikeSort, but no sort is applied.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsState

		Try

			Dim strSelect As String
			Dim lstWhere As New List(Of String)

			strSelect = "SELECT [StateID], [StateName] FROM [State]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only the runtime type of Value picks the operator. A number passed as the String
				' "5" is therefore compared with LIKE, while the Integer 5 is compared with =.
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scmCommand.CommandTimeout = 15
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dsData As New clsRalbetoDsState
					sdaAdapter.Fill(dsData, "State")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Applies a pattern filter plus ORDER BY, the dataset counterpart of GetDataTableLikeSort.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsState

		Try

			Dim strSelect As String
			Dim lstWhere As New List(Of String)

			strSelect = "SELECT [StateID], [StateName] FROM [State]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			' ORDER BY is added even when no parameters were given, giving a sorted read of the
			' whole table.
			strSelect &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scmCommand.CommandTimeout = 15
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dsData As New clsRalbetoDsState
					sdaAdapter.Fill(dsData, "State")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Looks up a single ID into a typed dataset. The "State" table holds the matching rows, or
	''' none when the ID is absent.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal intStateID As Integer) As clsRalbetoDsState

		Try

			Dim strSelect As String
			strSelect = "SELECT [StateID], [StateName] FROM [State] WHERE [StateID] = @StateID"

			Using scmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scmCommand.CommandTimeout = 15
				With scmCommand.Parameters
					.AddWithValue("@StateID", intStateID)
				End With
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dsData As New clsRalbetoDsState
					sdaAdapter.Fill(dsData, "State")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Looks up a single ID into a typed dataset, with the sort text appended after the WHERE
	''' clause.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intStateID As Integer) As clsRalbetoDsState

		Try

			Dim strSelect As String
			strSelect = "SELECT [StateID], [StateName] FROM [State] WHERE [StateID] = @StateID ORDER BY " & CheckOrderBy(strOrderBy)

			Using scmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scmCommand.CommandTimeout = 15
				With scmCommand.Parameters
					.AddWithValue("@StateID", intStateID)
				End With
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dsData As New clsRalbetoDsState
					sdaAdapter.Fill(dsData, "State")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbState.GetDataSet: Error retrieving data from table ""State"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Builds the same query and result as GetDataSet(connection, ID); only the prefix in the error
	''' message differs.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal intStateID As Integer) As clsRalbetoDsState

		Try

			Dim strSelect As String
			strSelect = "SELECT [StateID], [StateName] FROM [State] WHERE [StateID] = @StateID"

			Using scmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scmCommand.CommandTimeout = 15
				With scmCommand.Parameters
					.AddWithValue("@StateID", intStateID)
				End With
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dsData As New clsRalbetoDsState
					sdaAdapter.Fill(dsData, "State")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbState.GetRecord: Error retrieving data from table ""State"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Applies an equality filter into a typed dataset, as GetDataSet with parameters does, apart
	''' from the error-message prefix. Callers read the "State" table of the result, which can hold
	''' several rows when the filter is not unique and none when nothing matches.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsState

		Try

			Dim strSelect As String
			Dim lstWhere As New List(Of String)

			strSelect = "SELECT [StateID], [StateName] FROM [State]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scmCommand.CommandTimeout = 15
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dsData As New clsRalbetoDsState
					sdaAdapter.Fill(dsData, "State")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbState.GetRecord: Error retrieving data from table ""State"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Pattern variant of GetRecord: string values use LIKE and others use =, with the result in
	''' the dataset's "State" table.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsState

		Try

			Dim strSelect As String
			Dim lstWhere As New List(Of String)

			strSelect = "SELECT [StateID], [StateName] FROM [State]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scmCommand.CommandTimeout = 15
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Dim dsData As New clsRalbetoDsState
					sdaAdapter.Fill(dsData, "State")
					Return dsData
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbState.GetRecord: Error retrieving data from table ""State"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Returns the first State row from an unfiltered read, or Nothing when the table is empty. No
	''' ORDER BY is sent, so which row comes first is up to the server. The command is bound to
	''' stTransaction, which lets the read run on a connection holding an open local transaction;
	''' pass Nothing when there is none.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDbState.clsRalbetoDrState

		Dim drState As clsRalbetoDbState.clsRalbetoDrState = Nothing

		Try

			Dim strSelect As String
			strSelect = "SELECT [StateID], [StateName] FROM [State]"

			' Passing the transaction to the command constructor enlists this SELECT in it, so it
			' sees that transaction's uncommitted changes.
			Using scmCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
				scmCommand.CommandTimeout = 15

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Using dtData As New clsRalbetoDbState.clsRalbetoDtState
						sdaAdapter.Fill(dtData)
						If dtData.Rows.Count > 0 Then
							' Rows of the typed table are clsRalbetoDrState, so the cast holds for any
							' row Fill adds.
							drState = CType(dtData.Rows(0), clsRalbetoDbState.clsRalbetoDrState)
						End If
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbState.GetDataRow: Error retrieving data from table ""State"": " & ex.Message, ex)
		End Try

		' Return sits after the Try, so the found and not-found cases both pass through drState,
		' which stays Nothing unless a row was read.
		Return drState

	End Function


	''' <summary>
	''' Returns the first row matching an equality filter built from the parameters, read within
	''' stTransaction. It returns Nothing when no row matches. With no parameters it behaves like
	''' the unfiltered GetDataRow.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbState.clsRalbetoDrState

		Dim drState As clsRalbetoDbState.clsRalbetoDrState = Nothing

		Try

			Dim strSelect As String
			Dim lstWhere As New List(Of String)

			strSelect = "SELECT [StateID], [StateName] FROM [State]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
				scmCommand.CommandTimeout = 15
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Using dtData As New clsRalbetoDbState.clsRalbetoDtState
						sdaAdapter.Fill(dtData)
						' Only the first matching row is kept. Extra rows from a non-unique filter
						' are dropped without error.
						If dtData.Rows.Count > 0 Then
							drState = CType(dtData.Rows(0), clsRalbetoDbState.clsRalbetoDrState)
						End If
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbState.GetDataRow: Error retrieving data from table ""State"": " & ex.Message, ex)
		End Try

		Return drState

	End Function


	''' <summary>
	''' Returns the first row matching a LIKE-or-= filter built as in GetDataSetLike, read within
	''' stTransaction. It returns Nothing when nothing matches, so callers must test for Nothing
	''' before using the row.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbState.clsRalbetoDrState

		Dim drState As clsRalbetoDbState.clsRalbetoDrState = Nothing

		Try

			Dim strSelect As String
			Dim lstWhere As New List(Of String)

			strSelect = "SELECT [StateID], [StateName] FROM [State]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using scmCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
				scmCommand.CommandTimeout = 15
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
					Using dtData As New clsRalbetoDbState.clsRalbetoDtState
						sdaAdapter.Fill(dtData)
						' The Count test keeps Rows(0) from being read on an empty result, which
						' would throw instead of returning Nothing.
						If dtData.Rows.Count > 0 Then
							drState = CType(dtData.Rows(0), clsRalbetoDbState.clsRalbetoDrState)
						End If
					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbState.GetDataRow: Error retrieving data from table ""State"": " & ex.Message, ex)
		End Try

		Return drState

	End Function

End Class
