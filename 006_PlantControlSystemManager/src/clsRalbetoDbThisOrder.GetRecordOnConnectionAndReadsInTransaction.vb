' Reads rows of the ThisOrder table through SqlClient and returns them as a typed data set, a
' typed table or a single typed row, always selecting the same fixed list of thirty-seven columns.
' Filtered variants turn each SqlParameter's name into a column reference and join the conditions
' with AND, so a row must match all of them. The Like variants compare string-valued parameters
' with LIKE and all other values with equality. Sort variants append an ORDER BY built by
' OrderByTerm after any WHERE clause. Each method builds its SQL, runs it through a SqlDataAdapter
' with a fifteen-second timeout, and rewraps any failure other than a thread abort as an
' ApplicationException.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbThisOrder
	''-------------------------------------------------------------------------
	'' GetRecordLike(scSqlConnectionObject, ParamArray asp() As SqlParameter) As clsRalbetoDsThisOrder
	''-------------------------------------------------------------------------
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsThisOrder

		' ds is assigned only after the command and adapter are built, and any earlier failure
		' throws out of the method, so the Return below runs only with a filled data set.
		Dim ds As clsRalbetoDsThisOrder

		Try
			Dim sSql As String
			' Collects one condition per parameter; the conditions are joined with AND once the
			' loop ends.
			Dim sWhereClause As New List(Of String)
			' The same SELECT list is repeated in every method here, so a column added to or
			' renamed in ThisOrder must be changed in each copy and must still match the typed
			' data set and table that Fill writes into.
			sSql = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			Dim spParam As SqlParameter
			' An empty ParamArray leaves sWhereClause empty, and the query then returns every row
			' of ThisOrder.
			For Each spParam In aspParams
				' This check throws inside the Try, so the generic handler below wraps it again
				' and the caller receives this message as the inner exception.
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Only a value that is a String at run time takes LIKE; Nothing, DBNull and
				' numeric values fall through to the equality branch.
				If TypeOf spParam.Value Is String Then
					' Trim removes '@' from both ends of the name to get the column. For example,
					' "@bfcomment" with the value "%late%" yields "[bfcomment] LIKE @bfcomment".
					' The caller supplies any % or _ wildcards, and a pattern without them behaves
					' much like equality.
					sWhereClause.Add("[" + spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					' A DBNull value produces "= @name", which under the default ANSI_NULLS
					' setting matches no row, not even rows where the column is NULL.
					sWhereClause.Add("[" + spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If sWhereClause.Count > 0 Then
				' Two parameters, @bfqty = 2 and @bfcomment = "%late%", give " WHERE [bfqty] =
				' @bfqty AND [bfcomment] LIKE @bfcomment", so every condition must hold for a row
				' to be returned.
				sSql &= " WHERE " & Join(sWhereClause.ToArray(), " AND ")
			End If

			' No transaction is attached here, so this method suits a connection without a pending
			' local transaction. On such a connection SqlClient rejects the command, and the error
			' arrives wrapped.
			Using cmdToExecute As SqlCommand = New SqlCommand(sSql, scConnection)
				' The timeout is in seconds; a query that runs longer raises a SqlException, which
				' the handler below wraps.
				cmdToExecute.CommandTimeout = 15
				' The same SqlParameter objects whose names formed the WHERE text are bound here.
				' SqlClient lets a parameter belong to only one command's collection, so pass
				' instances that are not attached to another command.
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					ds = New clsRalbetoDsThisOrder()
					' Fill opens a closed connection and closes it again afterwards, and leaves an
					' already open connection open.
					adapter.Fill(ds, "ThisOrder")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged rather than wrapped, so abort handling further
			' up still sees the original exception type.
			Throw
		Catch ex As Exception
			' Every other failure, including the '@' check and any timeout, becomes an
			' ApplicationException whose InnerException is the original and whose text ends with
			' the original message.
			Throw New ApplicationException("clsRalbetoDbThisOrder.GetRecord: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

		' Reached only after a successful Fill; the data set holds every row that met all the
		' conditions.
		Return ds

	End Function



	''-------------------------------------------------------------------------
	'' GetDataRow(scSqlConnectionObject, stTransaction) As clsRalbetoDbThisOrder.clsRalbetoDrThisOrder
	''-------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
 ByVal stTransaction As SqlTransaction) As clsRalbetoDrThisOrder

		' Stays Nothing when the query returns no rows, which is how callers learn that nothing
		' was found.
		Dim dr As clsRalbetoDrThisOrder = Nothing

		Try
			Dim sSql As String = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			' stTransaction must be the transaction pending on scConnection, or Nothing when none
			' is open; SqlClient refuses a command whose transaction does not match its
			' connection.
			Using cmdToExecute As SqlCommand = New SqlCommand(sSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					Using dt As clsRalbetoDtThisOrder = New clsRalbetoDtThisOrder()
						' Fill maps the result columns onto the typed table's columns by name.
						adapter.Fill(dt)

						' With no WHERE or ORDER BY, and ThisOrder holding several rows, the row
						' kept is whichever the server sends first; the others are discarded.
						If dt.Rows.Count > 0 Then
							' The cast needs the typed table to create rows of the typed row
							' class. A plain DataRow would raise InvalidCastException, which the
							' handler wraps.
							dr = CType(dt.Rows(0), clsRalbetoDrThisOrder)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataRow: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

		' Nothing when the table was empty, otherwise the first row read.
		Return dr

	End Function

	''-------------------------------------------------------------------------
	'' GetDataRow(scSqlConnectionObject, stTransaction, ParamArray asp() As SqlParameter) As clsRalbetoDbThisOrder.clsRalbetoDrThisOrder
	''-------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
 ByVal stTransaction As SqlTransaction, _
 ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrThisOrder

		Dim dr As clsRalbetoDrThisOrder = Nothing

		Try
			Dim sSql As String
			Dim sWhereClause As New List(Of String)
			' Same column list as the other methods; only the WHERE clause built below differs.
			sSql = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Unlike the Like variants, every parameter here becomes an equality test, so a
				' string such as "%late%" is compared literally, wildcards included.
				sWhereClause.Add("[" + spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If sWhereClause.Count > 0 Then
				sSql &= " WHERE " & Join(sWhereClause.ToArray(), " AND ")
			End If

			Using cmdToExecute As SqlCommand = New SqlCommand(sSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					Using dt As clsRalbetoDtThisOrder = New clsRalbetoDtThisOrder()
						adapter.Fill(dt)

						If dt.Rows.Count > 0 Then
							' When several rows meet all the conditions, only the first one
							' returned is kept, and which one that is stays unspecified because
							' the query has no ORDER BY.
							dr = CType(dt.Rows(0), clsRalbetoDrThisOrder)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataRow: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

		' Nothing when no row matched, which callers must test before reading columns.
		Return dr

	End Function

	''-------------------------------------------------------------------------
	'' GetDataRowLike(scSqlConnectionObject, stTransaction, ParamArray asp() As SqlParameter) As clsRalbetoDbThisOrder.clsRalbetoDrThisOrder
	''-------------------------------------------------------------------------
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
 ByVal stTransaction As SqlTransaction, _
 ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrThisOrder

		Dim dr As clsRalbetoDrThisOrder = Nothing

		Try
			Dim sSql As String
			Dim sWhereClause As New List(Of String)
			sSql = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					' String values take LIKE here, so @plucodes = "A%" returns the first row
					' whose plucodes starts with A, in no guaranteed order.
					sWhereClause.Add("[" + spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					sWhereClause.Add("[" + spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If sWhereClause.Count > 0 Then
				sSql &= " WHERE " & Join(sWhereClause.ToArray(), " AND ")
			End If

			Using cmdToExecute As SqlCommand = New SqlCommand(sSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					Using dt As clsRalbetoDtThisOrder = New clsRalbetoDtThisOrder()
						adapter.Fill(dt)

						If dt.Rows.Count > 0 Then
							' Later matching rows are dropped along with the table when the Using
							' block ends.
							dr = CType(dt.Rows(0), clsRalbetoDrThisOrder)
						End If
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataRow: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

		Return dr

	End Function

	''-------------------------------------------------------------------------
	'' GetDataTable(scSqlConnectionObject, stTransaction) As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
	''-------------------------------------------------------------------------
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
 ByVal stTransaction As SqlTransaction) As clsRalbetoDtThisOrder

		Dim dt As clsRalbetoDtThisOrder

		Try
			Dim sSql As String = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			Using cmdToExecute As SqlCommand = New SqlCommand(sSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dt = New clsRalbetoDtThisOrder()
					' Returns every row of ThisOrder in server order; an empty table gives an
					' empty typed table, not Nothing.
					adapter.Fill(dt)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

		Return dt

	End Function

	''-------------------------------------------------------------------------
	'' GetDataTableSort(strOrderBy, scSqlConnectionObject, stTransaction) As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
	''-------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
 ByVal scConnection As SqlConnection, _
 ByVal stTransaction As SqlTransaction) As clsRalbetoDtThisOrder

		' strOrderBy is appended to the SQL text as is. It must be a valid ORDER BY list of
		' columns from the select list, such as "[plucodes] DESC". An empty value leaves the rows
		' unsorted; a malformed value fails at execution and surfaces as the ApplicationException
		' below.
		Dim dt As clsRalbetoDtThisOrder

		Try
			' The sort term comes from OrderByTerm applied to the caller's text. There is no WHERE
			' clause, so the whole table comes back in that order.
			Dim sSql As String = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder] ORDER BY " & OrderByTerm(strOrderBy)

			Using cmdToExecute As SqlCommand = New SqlCommand(sSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dt = New clsRalbetoDtThisOrder()
					' As in GetDataTable, an empty ThisOrder yields an empty table rather than
					' Nothing.
					adapter.Fill(dt)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

		Return dt

	End Function

	''-------------------------------------------------------------------------
	'' GetDataTable(scSqlConnectionObject, stTransaction, ParamArray asp() As SqlParameter) As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
	''-------------------------------------------------------------------------
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
 ByVal stTransaction As SqlTransaction, _
 ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtThisOrder

		Dim dt As clsRalbetoDtThisOrder

		Try
			Dim sSql As String
			Dim sWhereClause As New List(Of String)
			sSql = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Each parameter becomes an equality condition whatever its value type. Its name
				' without '@' must be a column of ThisOrder, or the server reports an invalid
				' column name when the command runs.
				sWhereClause.Add("[" + spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If sWhereClause.Count > 0 Then
				sSql &= " WHERE " & Join(sWhereClause.ToArray(), " AND ")
			End If

			Using cmdToExecute As SqlCommand = New SqlCommand(sSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dt = New clsRalbetoDtThisOrder()
					' A filter that matches nothing leaves the typed table empty, and the method
					' still returns it.
					adapter.Fill(dt)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

		Return dt

	End Function

	''-------------------------------------------------------------------------
	'' GetDataTableSort(strOrderBy, scSqlConnectionObject, stTransaction, ParamArray asp() As SqlParameter) As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
	''-------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
 ByVal scConnection As SqlConnection, _
 ByVal stTransaction As SqlTransaction, _
 ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtThisOrder

		' Exact-match filter plus caller-supplied sort order.
		Dim dt As clsRalbetoDtThisOrder

		Try
			Dim sSql As String
			Dim sWhereClause As New List(Of String)
			sSql = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Equality only, as in GetDataTable; string values are not treated as patterns.
				sWhereClause.Add("[" + spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next

			If sWhereClause.Count > 0 Then
				sSql &= " WHERE " & Join(sWhereClause.ToArray(), " AND ")
			End If

			' ORDER BY is appended after the optional WHERE because SQL requires that order. With
			' no parameters, the statement becomes a sorted select of the whole table.
			sSql &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cmdToExecute As SqlCommand = New SqlCommand(sSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dt = New clsRalbetoDtThisOrder()
					' Rows arrive in the order the ORDER BY sets, and the typed table keeps that
					' order.
					adapter.Fill(dt)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

		Return dt

	End Function

	''-------------------------------------------------------------------------
	'' GetDataTableLike(scSqlConnectionObject, stTransaction, ParamArray asp() As SqlParameter) As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
	''-------------------------------------------------------------------------
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
 ByVal stTransaction As SqlTransaction, _
 ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtThisOrder

		Dim dt As clsRalbetoDtThisOrder

		Try
			Dim sSql As String
			Dim sWhereClause As New List(Of String)
			sSql = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' String values use LIKE, so @plucodes = "%12%" keeps rows whose plucodes contain
				' 12, while a numeric parameter still needs an exact match.
				If TypeOf spParam.Value Is String Then
					sWhereClause.Add("[" + spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					sWhereClause.Add("[" + spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If sWhereClause.Count > 0 Then
				sSql &= " WHERE " & Join(sWhereClause.ToArray(), " AND ")
			End If

			Using cmdToExecute As SqlCommand = New SqlCommand(sSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dt = New clsRalbetoDtThisOrder()
					' Unlike GetDataRowLike, every matching row is kept, not only the first.
					adapter.Fill(dt)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

		Return dt

	End Function

	''-------------------------------------------------------------------------
	'' GetDataTableLikeSort(strOrderBy, scSqlConnectionObject, stTransaction, ParamArray asp() As SqlParameter) As clsRalbetoDbThisOrder.clsRalbetoDtThisOrder
	''-------------------------------------------------------------------------
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
 ByVal scConnection As SqlConnection, _
 ByVal stTransaction As SqlTransaction, _
 ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtThisOrder

		' LIKE filter plus caller-supplied sort order.
		Dim dt As clsRalbetoDtThisOrder

		Try
			Dim sSql As String
			Dim sWhereClause As New List(Of String)
			sSql = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					sWhereClause.Add("[" + spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					sWhereClause.Add("[" + spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next

			If sWhereClause.Count > 0 Then
				sSql &= " WHERE " & Join(sWhereClause.ToArray(), " AND ")
			End If

			' Combines the Like filter with sorting. For @birdqty = 3, the statement ends with "
			' WHERE [birdqty] = @birdqty ORDER BY " followed by the text OrderByTerm returns.
			sSql &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using cmdToExecute As SqlCommand = New SqlCommand(sSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				cmdToExecute.Parameters.AddRange(aspParams)
				Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					dt = New clsRalbetoDtThisOrder()
					adapter.Fill(dt)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataTable: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

		Return dt

	End Function

	''-------------------------------------------------------------------------
	'' GetDataSet(scSqlConnectionObject, stTransaction) As clsRalbetoDsThisOrder
	''-------------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
 ByVal stTransaction As SqlTransaction) As clsRalbetoDsThisOrder

		Dim ds As clsRalbetoDsThisOrder

		Try
			' Unlike GetRecordLike, this method takes a transaction but no filter, so it reads the
			' whole table inside the caller's transaction.
			Dim sSql As String = "SELECT [bfqty], [bfcomment], [bfhalfqty], [bfhalfcomment], [tloinqty], [tloincomment], [tloinhalfqty], [tloinhalfcomment], [dsqty], [dscomment], [dshalfqty], [dshalfcomment], [wqty], [wcomment], [whalfqty], [whalfcomment], [saqty], [sacomment], [sahalfqty], [sahalfcomment], [thfqty], [thfcomment], [thfhalfqty], [thfhalfcomment], [dicedqty], [dicedcomment], [dicedhalfqty], [dicehalfcomment], [birdqty], [birdcomment], [birdhalfqty], [birdhalfcomment], [birdsqty], [birdscomment], [birdshalfqty], [birdshalfcomment], [plucodes] FROM [ThisOrder]"

			Using cmdToExecute As SqlCommand = New SqlCommand(sSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 15
				Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
					ds = New clsRalbetoDsThisOrder()
					' Rows go into the data set's table named ThisOrder. The name must match that
					' table for the rows to reach it; otherwise Fill creates a separate table
					' under this name.
					adapter.Fill(ds, "ThisOrder")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbThisOrder.GetDataSet: Error retrieving data from table ""ThisOrder"": " & ex.Message, ex)
		End Try

		' Reached only after Fill succeeds; the data set holds all rows of ThisOrder.
		Return ds

	End Function

End Class
