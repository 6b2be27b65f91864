' Reads rows of the DeliveryEventItems table (DeliveryEventItemID, DeliveryEventID,
' ItemIdentifier) into a caller's DataSet through a family of shared overloads that differ only in
' how the query is narrowed, ordered and connected. Each overload builds one SELECT string, binds
' its parameters, runs it through a SqlDataAdapter and turns any failure other than a thread abort
' into an ApplicationException that keeps the original as InnerException. There are three
' connection styles: overloads that open and dispose their own connection, overloads that run on a
' caller-owned connection, and overloads that also enlist a caller's transaction. Sorted overloads
' pass strOrderBy through OrderByTerm before appending it after any WHERE clause.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDeliveryEventItems

#Region " Shared Methods "

	''' <summary>
	''' Each shared method here runs one SELECT of the three DeliveryEventItems columns and adds the
	''' rows to the "DeliveryEventItems" table in dsDataSet, creating that table if it is absent.
	''' Rows already in the table are kept, so repeated calls accumulate unless the caller clears it
	''' first. This overload opens its own connection from Connection.RalbetoConnectionString and
	''' filters on every parameter passed.
	''' </summary>
	Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, ParamArray aspParams() As SqlParameter)
		Try
			Dim strSqlCmd As String
			Dim aspParam As SqlParameter

			' Each parameter adds one condition, and the list is joined with AND, so a row is
			' returned only when every condition holds.
			Dim aWhere As New List(Of String)()

			' Generate the select command
			strSqlCmd = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			' For a parameter named "@DeliveryEventID" the loop emits "[DeliveryEventID] =
			' @DeliveryEventID", so each parameter name without its '@' must be a column of the
			' table.
			For Each aspParam In aspParams
				' This exception is thrown inside the Try, so the caller receives it wrapped by
				' the generic Catch below, with this text appended to the outer message.
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

				' Only the parameter name enters the SQL text, and Trim strips '@' from both ends
				' of it; the value travels separately through the command's parameter collection.
				aWhere.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			' With no parameters aWhere stays empty and the query returns every row, sorted but
			' unfiltered.
			If aWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(aWhere.ToArray(), " AND ")

			' strOrderBy is appended verbatim after the WHERE clause, so it must be a valid ORDER
			' BY list such as "[ItemIdentifier] DESC".
			strSqlCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

			' The Using disposes the connection even when Fill throws, so the explicit Close below
			' runs only on success.
			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSqlCmd, scConnection)
					' Fifteen seconds, half the SqlCommand default of 30; a timeout surfaces as a
					' SqlException and is wrapped by the Catch below.
					scCommand.CommandTimeout = 15
					' The caller's SqlParameter objects are attached to this command, and ADO.NET
					' lets a parameter belong to only one collection at a time, so callers should
					' pass fresh instances on each call instead of reusing ones from an earlier
					' command.
					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so the next Catch does not convert it into an
			' ApplicationException.
			Throw
		Catch ex As Exception
			' The message names Fill whichever overload failed; the original exception is kept as
			' InnerException.
			Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
		End Try
	End Sub	 ' FillSort

	''' <summary>
	''' Works like the parameter FillSort but unsorted, and string-valued parameters match with LIKE
	''' instead of =, so the caller puts the % or _ wildcards inside the value; a string with no
	''' wildcard matches only that text.
	''' </summary>
	Friend Shared Sub FillLike(dsDataSet As DataSet, ParamArray aspParams() As SqlParameter)
		Try
			Dim strSqlCmd As String
			Dim aspParam As SqlParameter

			Dim aWhere As New List(Of String)()

			' Generate the select command
			strSqlCmd = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

				' The branch depends on the runtime type of Value: Nothing or DBNull is not a
				' String and takes the = branch. Example: Value "AB%" gives "[ItemIdentifier] LIKE
				' @ItemIdentifier", matching identifiers that start with AB, while Value 7 gives
				' "[DeliveryEventID] = @DeliveryEventID".
				If TypeOf aspParam.Value Is [String] Then
					aWhere.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					aWhere.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			' No ORDER BY is appended, so row order is whatever the server returns.
			If aWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(aWhere.ToArray(), " AND ")

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSqlCmd, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
		End Try
	End Sub	 ' FillLike

	''' <summary>
	''' Combines the LIKE rules of FillLike with the ORDER BY of FillSort, on a connection it opens
	''' itself.
	''' </summary>
	Friend Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, ParamArray aspParams() As SqlParameter)
		Try
			Dim strSqlCmd As String
			Dim aspParam As SqlParameter

			Dim aWhere As New List(Of String)()

			' Generate the select command
			strSqlCmd = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

				If TypeOf aspParam.Value Is [String] Then
					aWhere.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					aWhere.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If aWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(aWhere.ToArray(), " AND ")

			' ORDER BY must follow the WHERE clause; appending it before the filter would produce
			' invalid SQL.
			strSqlCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSqlCmd, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)

					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
		End Try
	End Sub	 ' FillLikeSort

	''' <summary>
	''' Reads by key value alone, so there are no parameter-name checks or WHERE assembly; the
	''' result holds the rows whose DeliveryEventItemID equals the argument.
	''' </summary>
	Friend Shared Sub Fill(dsDataSet As DataSet, intDeliveryEventItemID As Int32)
		Try
			Dim strSqlCmd As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSqlCmd, scConnection)
					scCommand.CommandTimeout = 15
					' AddWithValue infers SqlDbType.Int from the Int32 argument, and the name
					' matches the placeholder in strSqlCmd.
					scCommand.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)

					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
		End Try
	End Sub	 ' Fill

	''' <summary>
	''' Same key filter as the Fill by ID, with ORDER BY placed straight after the WHERE in one
	''' literal; ordering affects the result only when more than one row shares the ID.
	''' </summary>
	Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, intDeliveryEventItemID As Int32)
		Try
			Dim strSqlCmd As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID ORDER BY " & OrderByTerm(strOrderBy)

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSqlCmd, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)

					Using sdaDataAdapter As New SqlDataAdapter(scCommand)
						sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")
					End Using
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
		End Try
	End Sub	 ' FillSort

	''' <summary>
	''' Runs on a caller-owned connection that is never opened, closed or disposed here;
	''' SqlDataAdapter.Fill opens a closed connection for the fill and closes it again, but leaves
	''' an already open one open.
	''' </summary>
	Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection)
		Try
			Dim strSqlCmd As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			' Disposing the command and adapter leaves scConnection with the caller.
			Using scCommand As New SqlCommand(strSqlCmd, scConnection)
				scCommand.CommandTimeout = 15

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
		End Try
	End Sub	 ' Fill

	''' <summary>
	''' Unfiltered read of the whole table on the caller's connection, in the order given by the
	''' OrderByTerm result.
	''' </summary>
	Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection)
		Try
			Dim strSqlCmd As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSqlCmd, scConnection)
				scCommand.CommandTimeout = 15

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
		End Try
	End Sub	 ' FillSort

	''' <summary>
	''' Equality-filtered read on the caller's connection; the WHERE is built as in the first
	''' FillSort overload, with no ORDER BY.
	''' </summary>
	Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
		Try
			Dim strSqlCmd As String
			Dim aspParam As SqlParameter

			Dim aWhere As New List(Of String)()

			' Generate the select command
			strSqlCmd = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			For Each aspParam In aspParams
				' An unprefixed name stops the method before any SQL is sent, and the exception is
				' rewrapped by the generic Catch.
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

				aWhere.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If aWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(aWhere.ToArray(), " AND ")

			Using scCommand As New SqlCommand(strSqlCmd, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
		End Try
	End Sub	 ' Fill

	''' <summary>
	''' Equality filter plus ORDER BY on the caller's connection; ORDER BY is appended after the
	''' WHERE, as in the self-connecting FillSort.
	''' </summary>
	Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
		Try
			Dim strSqlCmd As String
			Dim aspParam As SqlParameter

			Dim aWhere As New List(Of String)()

			' Generate the select command
			strSqlCmd = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

				aWhere.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If aWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(aWhere.ToArray(), " AND ")

			strSqlCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSqlCmd, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
		End Try
	End Sub	 ' FillSort

	''' <summary>
	''' FillLike on the caller's connection, with the same string-versus-other choice between LIKE
	''' and =.
	''' </summary>
	Friend Shared Sub FillLike(dsDataSet As DataSet, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
		Try
			Dim strSqlCmd As String
			Dim aspParam As SqlParameter

			Dim aWhere As New List(Of String)()

			' Generate the select command
			strSqlCmd = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

				If TypeOf aspParam.Value Is [String] Then
					aWhere.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					aWhere.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If aWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(aWhere.ToArray(), " AND ")

			Using scCommand As New SqlCommand(strSqlCmd, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
		End Try
	End Sub	 ' FillLike

	''' <summary>
	''' FillLikeSort on the caller's connection; the LIKE choice and ORDER BY placement match the
	''' self-connecting version.
	''' </summary>
	Friend Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
		Try
			Dim strSqlCmd As String
			Dim aspParam As SqlParameter

			Dim aWhere As New List(Of String)()

			' Generate the select command
			strSqlCmd = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

				If TypeOf aspParam.Value Is [String] Then
					aWhere.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					aWhere.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If aWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(aWhere.ToArray(), " AND ")

			strSqlCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSqlCmd, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
		End Try
	End Sub	 ' FillLikeSort

	''' <summary>
	''' Key lookup on the caller's connection; the connection's open or closed state is handled by
	''' SqlDataAdapter.Fill as described above.
	''' </summary>
	Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, intDeliveryEventItemID As Int32)
		Try
			Dim strSqlCmd As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

			Using scCommand As New SqlCommand(strSqlCmd, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
		End Try
	End Sub	 ' Fill

	''' <summary>
	''' Sorted key lookup on the caller's connection.
	''' </summary>
	Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, intDeliveryEventItemID As Int32)
		Try
			Dim strSqlCmd As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSqlCmd, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
		End Try
	End Sub	 ' FillSort

	''' <summary>
	''' The transactional overloads pass stTransaction to the SqlCommand constructor; while the
	''' connection has a pending local transaction, SqlClient requires every command on it to carry
	''' that transaction, which must belong to scConnection.
	''' </summary>
	Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction)
		Try
			Dim strSqlCmd As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			' Because the read runs inside the caller's transaction, it sees rows that the same
			' transaction has written but not yet committed.
			Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
		End Try
	End Sub	 ' Fill

	''' <summary>
	''' Sorted full-table read inside the caller's transaction.
	''' </summary>
	Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction)
		Try
			Dim strSqlCmd As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
		End Try
	End Sub	 ' FillSort

	''' <summary>
	''' Equality-filtered read inside the caller's transaction, built by the same loop as the other
	''' equality overloads.
	''' </summary>
	Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)
		Try
			Dim strSqlCmd As String
			Dim aspParam As SqlParameter

			Dim aWhere As New List(Of String)()

			' Generate the select command
			strSqlCmd = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

				aWhere.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If aWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(aWhere.ToArray(), " AND ")

			' Connection and transaction both come from the caller, so an open transaction stays
			' open after this read and the caller still commits or rolls it back.
			Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
		End Try
	End Sub	 ' Fill

	''' <summary>
	''' Equality filter plus ORDER BY inside the caller's transaction.
	''' </summary>
	Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)
		Try
			Dim strSqlCmd As String
			Dim aspParam As SqlParameter

			Dim aWhere As New List(Of String)()

			' Generate the select command
			strSqlCmd = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)

				aWhere.Add("[" & aspParam.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If aWhere.Count > 0 Then strSqlCmd &= " WHERE " & Join(aWhere.ToArray(), " AND ")

			' With no parameters this produces the same query as the transactional FillSort
			' without a filter.
			strSqlCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New SqlCommand(strSqlCmd, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				Using sdaDataAdapter As New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "DeliveryEventItems")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.Fill: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
		End Try
	End Sub	 ' FillSort

#End Region

End Class	 ' clsRalbetoDbDeliveryEventItems
