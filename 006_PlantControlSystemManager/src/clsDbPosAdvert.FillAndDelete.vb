' Reads rows of the PosAdvert table into a caller's DataSet and deletes a row by its AdvertGuid,
' all through shared methods of a partial class. Every Fill-family overload selects the same six
' columns into a DataTable named "PosAdvert". The overloads differ in three ways. The first is
' where the connection comes from: opened here from Connection.PcsConnectionString, passed in, or
' passed in with a transaction. The second is how rows are filtered: not at all, by AdvertGuid, or
' by a list of SqlParameters turned into a WHERE clause of = or LIKE tests. The third is whether
' an ORDER BY is appended, and any ORDER BY text must first pass CheckOrderBy. Every failure
' except a thread abort comes back as an ApplicationException that wraps the original error.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbPosAdvert

#Region "Public Methods"

#Region "Fill Methods"

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.Fill
	'	This function fills a dataset with the specified columns from table 'PosAdvert' 
	'	WHERE [AdvertGuid] = @AdvertGuid
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal guidAdvertGuid As Guid)

		' Both building the SQL and the database work sit inside the Try, so any failure,
		' including a bad connection string or a timeout, reaches the caller as the
		' ApplicationException thrown below.
		Try
			Dim strSQLQuery As String
			' The column list is repeated literally in each overload, and it decides which columns
			' the adapter adds to the PosAdvert DataTable. Changing one query without the others
			' gives a differently shaped table depending on which overload filled it.
			strSQLQuery = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName]" & _
				", [AdvertEnabled] FROM [PosAdvert] WHERE [AdvertGuid] = @AdvertGuid"

			' This overload owns its connection: it opens one from Connection.PcsConnectionString,
			' and the Using block disposes it on every exit path, including exceptions, so the
			' caller needs no connection of its own.
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdCommand As SqlCommand = cnConnection.CreateCommand
					cmdCommand.CommandText = strSQLQuery
					' CommandTimeout is in seconds; a query running longer than 30 raises a
					' SqlException, which the Catch below wraps.
					cmdCommand.CommandTimeout = 30
					' The Guid travels as a parameter, so AddWithValue infers a uniqueidentifier
					' type and the value never becomes part of the SQL text.
					cmdCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

					Using daDataAdapter As New SqlDataAdapter(cmdCommand)
						' The adapter appends the result rows to the DataSet's "PosAdvert" table,
						' creating it on first use. Rows already there stay, so filling the same
						' DataSet twice without a primary key on that table leaves duplicates. A
						' Guid that matches nothing adds no rows and raises no error.
						daDataAdapter.Fill(dsDataSet, "PosAdvert")
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			' A ThreadAbortException is rethrown unchanged so a thread abort keeps its own type
			' instead of being wrapped as an ApplicationException by the next Catch.
			Throw

		Catch oExcept As Exception
			' Wrapping keeps the original exception as InnerException, and the message adds the
			' method and table so a logged error shows which query failed.
			Throw New ApplicationException("clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & oExcept.Message, oExcept)
		End Try

	End Sub

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.FillSort
	'	This function fills a dataset with the specified columns from table 'PosAdvert' 
	'	WHERE [AdvertGuid] = @AdvertGuid ORDER BY
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal guidAdvertGuid As Guid)

		Try
			Dim strSQLQuery As String
			' Only the ORDER BY text is concatenated into the SQL. CheckOrderBy runs while the
			' string is built, before any connection opens, so a rejected clause costs no round
			' trip to the server.
			strSQLQuery = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName]" & _
				", [AdvertEnabled] FROM [PosAdvert] WHERE [AdvertGuid] = @AdvertGuid ORDER BY " & CheckOrderBy(strOrderBy)

			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdCommand As SqlCommand = cnConnection.CreateCommand
					cmdCommand.CommandText = strSQLQuery
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

					Using daDataAdapter As New SqlDataAdapter(cmdCommand)
						daDataAdapter.Fill(dsDataSet, "PosAdvert")
					End Using
				End Using
				cnConnection.Close()
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw

		Catch oExcept As Exception
			' An invalid ORDER BY thrown by CheckOrderBy lands here as well, so callers see "Error
			' retrieving data ... Invalid ORDER BY clause: ..." with the original as
			' InnerException.
			Throw New ApplicationException("clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert""" & ": " & oExcept.Message, oExcept)
		End Try
	End Sub

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.Fill
	'	This function fills a dataset with the specified columns from table 'PosAdvert' 
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

		Try
			Dim strSQLQuery As String
			strSQLQuery = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName]" & _
				", [AdvertEnabled] FROM [PosAdvert]"

			' Here the caller owns the connection, and this method neither opens nor closes it.
			' SqlDataAdapter.Fill opens a closed connection for the call and closes it again, but
			' leaves an already open one open, so callers may pass either state. If the caller has
			' begun a transaction on this connection, SqlClient refuses a command that is not
			' enlisted in it; use the overloads taking a SqlTransaction in that case.
			Using cmdCommand As SqlCommand = scConnection.CreateCommand
				cmdCommand.CommandText = strSQLQuery
				cmdCommand.CommandTimeout = 30

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					' With no WHERE clause, every row of PosAdvert is loaded.
					daDataAdapter.Fill(dsDataSet, "PosAdvert")
				End Using
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw

		Catch oExcept As Exception
			Throw New ApplicationException("clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & oExcept.Message, oExcept)
		End Try
	End Sub

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.FillSort
	'	This function fills a dataset with the specified columns from table 'PosAdvert' 
	'	ORDER BY
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

		Try
			Dim strSQLQuery As String
			' For example, strOrderBy "AdvertFileName DESC" yields "... FROM [PosAdvert] ORDER BY
			' AdvertFileName DESC", while Nothing or an empty string is rejected before any query
			' runs.
			strSQLQuery = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName]" & _
				", [AdvertEnabled] FROM [PosAdvert] ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdCommand As SqlCommand = scConnection.CreateCommand
				cmdCommand.CommandText = strSQLQuery
				cmdCommand.CommandTimeout = 30

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					daDataAdapter.Fill(dsDataSet, "PosAdvert")
				End Using
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw

		Catch oExcept As Exception
			Throw New ApplicationException("clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert""" & ": " & oExcept.Message, oExcept)
		End Try
	End Sub

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.Fill
	'	This function fills a dataset with the specified columns from table 'PosAdvert' 
	'	Generated WHERE clause using requested columns
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aspParam As SqlParameter
			Dim lstWhereClauses As New List(Of String)
			Dim strSQLQuery As String
			strSQLQuery = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName]" & _
				", [AdvertEnabled] FROM [PosAdvert]"

			' Each parameter becomes one condition on the column named after it. An empty array
			' builds no WHERE clause and so loads the whole table, as the parameterless overload
			' does.
			For Each aspParam In aspParams

				' The leading '@' is required because the name serves both as the SQL placeholder
				' and, with '@' removed, as the column name. This throw is caught by the outer
				' Catch and rethrown wrapped, so callers see an ApplicationException inside an
				' ApplicationException.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' For example, a parameter named "@AdvertEnabled" produces "[AdvertEnabled] =
				' @AdvertEnabled". Trim strips '@' from both ends of the name, and the bracketed
				' name is not checked against the table, so a name that is not a PosAdvert column
				' fails only when the query runs.
				lstWhereClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
			Next

			' For example, parameters "@AdvertEnabled" and "@AdvertLength" give " WHERE
			' [AdvertEnabled] = @AdvertEnabled AND [AdvertLength] = @AdvertLength". A row is
			' loaded only if every condition holds.
			If lstWhereClauses.Count > 0 Then
				strSQLQuery = strSQLQuery + " WHERE " + Join(lstWhereClauses.ToArray(), " AND ")
			End If

			Using cmdCommand As SqlCommand = scConnection.CreateCommand
				cmdCommand.CommandText = strSQLQuery
				cmdCommand.CommandTimeout = 30

				' The same parameter objects that named the columns also supply the values. A
				' SqlParameter can belong to only one command's parameter collection, so each call
				' needs parameter objects not already held by another command.
				cmdCommand.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					daDataAdapter.Fill(dsDataSet, "PosAdvert")
				End Using
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw

		Catch oExcept As Exception
			Throw New ApplicationException("clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & oExcept.Message, oExcept)
		End Try
	End Sub

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.FillSort
	'	This function fills a dataset with the specified columns from table 'PosAdvert' 
	'	Generated WHERE clause using requested columns
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aspParam As SqlParameter
			Dim lstWhereClauses As New List(Of String)
			Dim strSQLQuery As String
			strSQLQuery = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName]" & _
				", [AdvertEnabled] FROM [PosAdvert]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				lstWhereClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
			Next

			If lstWhereClauses.Count > 0 Then
				strSQLQuery = strSQLQuery + " WHERE " + Join(lstWhereClauses.ToArray(), " AND ")
			End If

			' ORDER BY is appended after the WHERE clause, as SQL requires; with no parameters it
			' follows the FROM clause directly.
			strSQLQuery = strSQLQuery + " ORDER BY " + CheckOrderBy(strOrderBy)

			Using cmdCommand As SqlCommand = scConnection.CreateCommand
				cmdCommand.CommandText = strSQLQuery
				cmdCommand.CommandTimeout = 30

				cmdCommand.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					daDataAdapter.Fill(dsDataSet, "PosAdvert")
				End Using
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw

		Catch oExcept As Exception
			Throw New ApplicationException("clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & oExcept.Message, oExcept)
		End Try
	End Sub

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.FillLike
	'	This function fills a dataset with the specified columns from table 'PosAdvert' 
	'	Generated WHERE clause using LIKE
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aspParam As SqlParameter
			Dim lstWhereClauses As New List(Of String)
			Dim strSQLQuery As String
			strSQLQuery = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName]" & _
				", [AdvertEnabled] FROM [PosAdvert]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' Only values whose runtime type is String are matched with LIKE, so the caller
				' supplies any wildcards. For example, Value "%promo%" on "@AdvertFileName" gives
				' "[AdvertFileName] LIKE @AdvertFileName" and matches any file name containing
				' "promo". A Value of Nothing or DBNull is not a String and falls to the = branch.
				If TypeOf aspParam.Value Is String Then
					lstWhereClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					' Numbers, Booleans, Guids and other non-string values are compared with =, so
					' one call can mix pattern and exact conditions in the same AND chain.
					lstWhereClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next

			If lstWhereClauses.Count > 0 Then
				strSQLQuery = strSQLQuery + " WHERE " + Join(lstWhereClauses.ToArray(), " AND ")
			End If

			Using cmdCommand As SqlCommand = scConnection.CreateCommand
				cmdCommand.CommandText = strSQLQuery
				cmdCommand.CommandTimeout = 30

				cmdCommand.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					daDataAdapter.Fill(dsDataSet, "PosAdvert")
				End Using
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw

		Catch oExcept As Exception
			Throw New ApplicationException("clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & oExcept.Message, oExcept)
		End Try
	End Sub

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.FillLikeSort
	'	This function fills a dataset with the specified columns from table 'PosAdvert' 
	'	Generated WHERE clause using LIKE
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aspParam As SqlParameter
			Dim lstWhereClauses As New List(Of String)
			Dim strSQLQuery As String
			strSQLQuery = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName]" & _
				", [AdvertEnabled] FROM [PosAdvert]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				If TypeOf aspParam.Value Is String Then
					lstWhereClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					lstWhereClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next

			If lstWhereClauses.Count > 0 Then
				strSQLQuery = strSQLQuery + " WHERE " + Join(lstWhereClauses.ToArray(), " AND ")
			End If

			' For example, one string parameter "@AdvertFileName" with strOrderBy "AdvertLength
			' DESC" gives "... WHERE [AdvertFileName] LIKE @AdvertFileName ORDER BY AdvertLength
			' DESC".
			strSQLQuery = strSQLQuery + " ORDER BY " + CheckOrderBy(strOrderBy)

			Using cmdCommand As SqlCommand = scConnection.CreateCommand
				cmdCommand.CommandText = strSQLQuery
				cmdCommand.CommandTimeout = 30

				cmdCommand.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					daDataAdapter.Fill(dsDataSet, "PosAdvert")
				End Using
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw

		Catch oExcept As Exception
			Throw New ApplicationException("clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & oExcept.Message, oExcept)
		End Try
	End Sub

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.Fill
	'	This function fills a dataset with the specified columns from table 'PosAdvert' 
	'	WHERE [AdvertGuid] = @AdvertGuid
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal guidAdvertGuid As Guid)

		Try
			Dim strSQLQuery As String
			strSQLQuery = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName]" & _
				", [AdvertEnabled] FROM [PosAdvert] WHERE [AdvertGuid] = @AdvertGuid"

			' This runs the same query as the Fill that opens its own connection, but it leaves
			' the connection's lifetime to the caller.
			Using cmdCommand As SqlCommand = scConnection.CreateCommand
				cmdCommand.CommandText = strSQLQuery
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					daDataAdapter.Fill(dsDataSet, "PosAdvert")
				End Using
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw

		Catch oExcept As Exception
			Throw New ApplicationException("clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & oExcept.Message, oExcept)
		End Try
	End Sub

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.FillSort
	'	This function fills a dataset with the specified columns from table 'PosAdvert' 
	'	WHERE [AdvertGuid] = @AdvertGuid ORDER BY
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidAdvertGuid As Guid)

		Try
			Dim strSQLQuery As String
			strSQLQuery = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName]" & _
				", [AdvertEnabled] FROM [PosAdvert] WHERE [AdvertGuid] = @AdvertGuid ORDER BY " & CheckOrderBy(strOrderBy)

			Using cmdCommand As SqlCommand = scConnection.CreateCommand
				cmdCommand.CommandText = strSQLQuery
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					daDataAdapter.Fill(dsDataSet, "PosAdvert")
				End Using
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw

		Catch oExcept As Exception
			Throw New ApplicationException("clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert""" & ": " & oExcept.Message, oExcept)
		End Try
	End Sub

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.Fill
	'	This function fills a dataset with the specified columns from table 'PosAdvert' 
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try
			Dim strSQLQuery As String
			strSQLQuery = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName]" & _
				", [AdvertEnabled] FROM [PosAdvert]"

			' The command is created with the caller's transaction, so it runs inside it and sees
			' rows that transaction has written but not yet committed. The connection must already
			' be open, since a transaction exists only on an open connection.
			Using cmdCommand As New SqlCommand(strSQLQuery, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					daDataAdapter.Fill(dsDataSet, "PosAdvert")
				End Using
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw

		Catch oExcept As Exception
			Throw New ApplicationException("clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & oExcept.Message, oExcept)
		End Try
	End Sub

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.FillSort
	'	This function fills a dataset with the specified columns from table 'PosAdvert' 
	'	ORDER BY
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try
			Dim strSQLQuery As String
			strSQLQuery = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName]" & _
				", [AdvertEnabled] FROM [PosAdvert] ORDER BY " & CheckOrderBy(strOrderBy)

			' A rejected ORDER BY throws before the command is built, so nothing is sent on the
			' caller's transaction.
			Using cmdCommand As New SqlCommand(strSQLQuery, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					daDataAdapter.Fill(dsDataSet, "PosAdvert")
				End Using
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw

		Catch oExcept As Exception
			Throw New ApplicationException("clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert""" & ": " & oExcept.Message, oExcept)
		End Try
	End Sub

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.Fill
	'	This function fills a dataset with the specified columns from table 'PosAdvert' 
	'	Generated WHERE clause using requested columns
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aspParam As SqlParameter
			Dim lstWhereClauses As New List(Of String)
			Dim strSQLQuery As String
			strSQLQuery = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName]" & _
				", [AdvertEnabled] FROM [PosAdvert]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				lstWhereClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
			Next

			If lstWhereClauses.Count > 0 Then
				strSQLQuery = strSQLQuery + " WHERE " + Join(lstWhereClauses.ToArray(), " AND ")
			End If

			Using cmdCommand As New SqlCommand(strSQLQuery, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30

				cmdCommand.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					daDataAdapter.Fill(dsDataSet, "PosAdvert")
				End Using
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw

		Catch oExcept As Exception
			Throw New ApplicationException("clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & oExcept.Message, oExcept)
		End Try
	End Sub

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.FillSort
	'	This function fills a dataset with the specified columns from table 'PosAdvert' 
	'	Generated WHERE clause using requested columns
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aspParam As SqlParameter
			Dim lstWhereClauses As New List(Of String)
			Dim strSQLQuery As String
			strSQLQuery = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName]" & _
				", [AdvertEnabled] FROM [PosAdvert]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				lstWhereClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
			Next

			If lstWhereClauses.Count > 0 Then
				strSQLQuery = strSQLQuery + " WHERE " + Join(lstWhereClauses.ToArray(), " AND ")
			End If

			strSQLQuery = strSQLQuery + " ORDER BY " + CheckOrderBy(strOrderBy)

			Using cmdCommand As New SqlCommand(strSQLQuery, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30

				cmdCommand.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					daDataAdapter.Fill(dsDataSet, "PosAdvert")
				End Using
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw

		Catch oExcept As Exception
			Throw New ApplicationException("clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & oExcept.Message, oExcept)
		End Try
	End Sub

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.FillLike
	'	This function fills a dataset with the specified columns from table 'PosAdvert' 
	'	Generated WHERE clause using LIKE
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aspParam As SqlParameter
			Dim lstWhereClauses As New List(Of String)
			Dim strSQLQuery As String
			strSQLQuery = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName]" & _
				", [AdvertEnabled] FROM [PosAdvert]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' LIKE is chosen for String values and = for all others, exactly as in the
				' connection-only FillLike; the transaction only changes which command runs the
				' query.
				If TypeOf aspParam.Value Is String Then
					lstWhereClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					lstWhereClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next

			If lstWhereClauses.Count > 0 Then
				strSQLQuery = strSQLQuery + " WHERE " + Join(lstWhereClauses.ToArray(), " AND ")
			End If

			Using cmdCommand As New SqlCommand(strSQLQuery, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30

				cmdCommand.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					daDataAdapter.Fill(dsDataSet, "PosAdvert")
				End Using
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw

		Catch oExcept As Exception
			Throw New ApplicationException("clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & oExcept.Message, oExcept)
		End Try
	End Sub

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.FillLikeSort
	'	This function fills a dataset with the specified columns from table 'PosAdvert' 
	'	Generated WHERE clause using LIKE
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aspParam As SqlParameter
			Dim lstWhereClauses As New List(Of String)
			Dim strSQLQuery As String
			strSQLQuery = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName]" & _
				", [AdvertEnabled] FROM [PosAdvert]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				If TypeOf aspParam.Value Is String Then
					lstWhereClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
				Else
					lstWhereClauses.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
				End If
			Next

			If lstWhereClauses.Count > 0 Then
				strSQLQuery = strSQLQuery + " WHERE " + Join(lstWhereClauses.ToArray(), " AND ")
			End If

			strSQLQuery = strSQLQuery + " ORDER BY " + CheckOrderBy(strOrderBy)

			Using cmdCommand As New SqlCommand(strSQLQuery, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30

				cmdCommand.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					daDataAdapter.Fill(dsDataSet, "PosAdvert")
				End Using
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw

		Catch oExcept As Exception
			Throw New ApplicationException("clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & oExcept.Message, oExcept)
		End Try
	End Sub

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.Fill
	'	This function fills a dataset with the specified columns from table 'PosAdvert' 
	'	WHERE [AdvertGuid] = @AdvertGuid
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidAdvertGuid As Guid)

		Try
			Dim strSQLQuery As String
			strSQLQuery = "SELECT [AdvertGuid], [AdvertLength], [AdvertFrequency], [AdvertDisplayCount], [AdvertFileName]" & _
				", [AdvertEnabled] FROM [PosAdvert] WHERE [AdvertGuid] = @AdvertGuid"

			' This uses the same AdvertGuid filter as the first Fill, but the command is enlisted
			' in the caller's transaction on the caller's connection.
			Using cmdCommand As New SqlCommand(strSQLQuery, scConnection, stTransaction)
				cmdCommand.CommandTimeout = 30
				cmdCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

				Using daDataAdapter As New SqlDataAdapter(cmdCommand)
					daDataAdapter.Fill(dsDataSet, "PosAdvert")
				End Using
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw

		Catch oExcept As Exception
			Throw New ApplicationException("clsDbPosAdvert.Fill: Error retrieving data from table ""PosAdvert"": " & oExcept.Message, oExcept)
		End Try
	End Sub

#End Region

#Region "Delete Methods"

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.Delete
	'	This method deletes records from the table 'PosAdvert'.
	'	WHERE [AdvertGuid] = @AdvertGuid
	'   ------------------------------------------------------------------------------------
	Friend Shared Sub Delete(ByVal guidAdvertGuid As Guid)

		Try
			Dim strSQLQuery As String
			' Removes every row whose AdvertGuid equals the argument; this statement touches no
			' other table.
			strSQLQuery = "DELETE FROM [PosAdvert] WHERE [AdvertGuid] = @AdvertGuid"

			' Unlike the Fill overloads, Delete takes no connection or transaction, so it always
			' runs on a connection of its own, outside any transaction the caller holds.
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()

				Using cmdCommand As SqlCommand = cnConnection.CreateCommand
					cmdCommand.CommandText = strSQLQuery
					cmdCommand.CommandTimeout = 30
					cmdCommand.Parameters.AddWithValue("@AdvertGuid", guidAdvertGuid)

					' The row count returned by ExecuteNonQuery is discarded, so deleting a Guid
					' that has no row completes without error. Success only means the statement
					' ran.
					cmdCommand.ExecuteNonQuery()
				End Using
				cnConnection.Close()
			End Using

		Catch oExcept As System.Threading.ThreadAbortException
			Throw

		Catch oExcept As Exception
			' Database errors, for instance a constraint that refuses the delete, arrive as a
			' SqlException and are rethrown wrapped with this method's name.
			Throw New ApplicationException("clsDbPosAdvert.Delete: Error deleting data from table ""PosAdvert"": " & oExcept.Message, oExcept)
		End Try
	End Sub

#End Region

#End Region

#Region "Private Methods"

	'   ------------------------------------------------------------------------------------
	'	clsDbPosAdvert.CheckOrderBy
	'	Accepts only a list of column names, each optionally followed by ASC or DESC
	'   ------------------------------------------------------------------------------------
	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

		' One column reference is either a bracketed name (any characters except ']') or a plain
		' identifier starting with a letter or underscore. It may be joined by dots into a
		' multi-part name and followed by whitespace and ASC or DESC.
		Const strColumn As String = "(\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*)(\.(\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*))*(\s+(ASC|DESC))?"

		' The whole string must be one or more column references separated by commas, with
		' surrounding whitespace allowed and case ignored, so "asc" passes. "AdvertFileName DESC,
		' [AdvertLength]" is accepted, while Nothing, an empty string, "1", "AdvertLength;" and
		' "LEN(AdvertFileName)" are rejected. Because the result is pasted into the SQL text, this
		' check is what limits ORDER BY to column references.
		If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", RegexOptions.IgnoreCase) Then
			Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		End If

		' The input is returned unchanged rather than rebuilt, so the caller's exact casing and
		' spacing end up in the query.
		Return strOrderBy
	End Function

#End Region

End Class
