' Loads rows from the GoodsDespatchedDetails table into a caller's DataSet, always into a
' DataTable named "GoodsDespatchedDetails", and always selecting the same six columns. The
' overloads differ in four ways: whether a sort is added, whether rows are filtered by the two key
' columns, by caller-built SqlParameters matched with equality, or by LIKE for string values,
' whether they use the caller's open connection or transaction, and whether they open their own
' connection. Every overload follows the same shape: build the SQL text, attach parameters, run a
' SqlDataAdapter, and wrap any failure in an ApplicationException.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGoodsDespatchedDetails

	''' <summary>
	''' Of all the overloads, only this one creates and opens its own connection, so it can be
	''' called without any connection or transaction in hand. It returns the rows matching one
	''' despatch ID and product code, in the order requested.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldGoodsDespatchedID As Long, ByVal strfldProductCode As String)

		Try
			' The key values are bound as parameters, but the sort text from OrderByTerm is
			' concatenated into the statement. SQL Server cannot take column names in ORDER BY as
			' parameters.
			Dim strSqlSelect As String = "SELECT [fldGoodsDespatchedID], " _
			 & "[fldProductCode], " _
			 & "[fldGoodsDespatchedType], " _
			 & "[fldGoodsDespatchedQty], " _
			 & "[fldGoodsDespatchedWeight], " _
			 & "[fldGoodsDespatchedItemProcessed] " _
			 & "FROM [GoodsDespatchedDetails] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode ORDER BY " & OrderByTerm(strOrderBy)

			' The Using block disposes the connection even when Fill throws, so a failed query
			' does not leave it open.
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

				scConnection.Open()

				Using scSelect As New SqlCommand(strSqlSelect, scConnection)

					scSelect.CommandTimeout = 30
					' AddWithValue infers the SQL type from the .NET value, so the Long binds as
					' bigint and the String as nvarchar. A strfldProductCode of Nothing leaves the
					' parameter without a value, SQL Server reports it as not supplied, and that
					' error is then wrapped by the catch below.
					scSelect.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
					scSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

					Using daDataAdapter As New SqlDataAdapter(scSelect)

						' DataAdapter.Fill adds the rows to the named table, creating the table if
						' the DataSet lacks it. Calling it twice appends again unless the table
						' has a primary key, in which case matching rows are refreshed instead.
						daDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")

					End Using

				End Using

				scConnection.Close()

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			' The ThreadAbortException is rethrown as-is so that the general handler below does
			' not turn a thread abort into an ApplicationException.
			Throw

		Catch Exp As Exception
			' The original exception is kept as InnerException. The message is the same text in
			' every overload, so the inner exception's stack trace is what shows which call
			' failed.
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' This overload uses the caller's connection. SqlDataAdapter.Fill opens that connection if it
	''' is closed and closes it again afterwards, but leaves an already open connection open.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

		Try
			' There is no WHERE clause, so every row of the table is loaded.
			Dim strSqlSelect As String = "SELECT [fldGoodsDespatchedID], " _
			 & "[fldProductCode], " _
			 & "[fldGoodsDespatchedType], " _
			 & "[fldGoodsDespatchedQty], " _
			 & "[fldGoodsDespatchedWeight], " _
			 & "[fldGoodsDespatchedItemProcessed] " _
			 & "FROM [GoodsDespatchedDetails]"

			Using scSelect As New SqlCommand(strSqlSelect, scConnection)

				scSelect.CommandTimeout = 30

				Using daDataAdapter As New SqlDataAdapter(scSelect)

					daDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Sorted version of the whole-table load on the caller's connection. The ORDER BY comes
	''' straight after FROM because there is no filter.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

		Try
			Dim strSqlSelect As String = "SELECT [fldGoodsDespatchedID], " _
			 & "[fldProductCode], " _
			 & "[fldGoodsDespatchedType], " _
			 & "[fldGoodsDespatchedQty], " _
			 & "[fldGoodsDespatchedWeight], " _
			 & "[fldGoodsDespatchedItemProcessed] " _
			 & "FROM [GoodsDespatchedDetails] ORDER BY " & OrderByTerm(strOrderBy)

			Using scSelect As New SqlCommand(strSqlSelect, scConnection)

				scSelect.CommandTimeout = 30

				Using daDataAdapter As New SqlDataAdapter(scSelect)

					daDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Each SqlParameter becomes an equality test on the column whose name equals the parameter
	''' name without "@". The tests are ANDed together. With no parameters passed, no WHERE is added
	''' and all rows are returned.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aspParam As SqlParameter
			Dim strSqlWhere As List(Of String) = New List(Of String)
			Dim strSqlSelect As String = "SELECT [fldGoodsDespatchedID], " _
			 & "[fldProductCode], " _
			 & "[fldGoodsDespatchedType], " _
			 & "[fldGoodsDespatchedQty], " _
			 & "[fldGoodsDespatchedWeight], " _
			 & "[fldGoodsDespatchedItemProcessed] " _
			 & "FROM [GoodsDespatchedDetails]"

			For Each aspParam In aspParams

				' This check runs inside the Try, so the ApplicationException thrown here is
				' caught below and wrapped in a second ApplicationException with the generic
				' message.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' Trim strips "@" from both ends of the name. For example, "@fldProductCode"
				' produces "[fldProductCode] = @fldProductCode", so the column and the placeholder
				' always share one name.
				strSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If strSqlWhere.Count > 0 Then
				' With parameters "@fldGoodsDespatchedID" and "@fldProductCode", this gives "
				' WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] =
				' @fldProductCode".
				strSqlSelect &= " WHERE " & Join(strSqlWhere.ToArray(), " AND ")
			End If

			Using scSelect As New SqlCommand(strSqlSelect, scConnection)

				scSelect.CommandTimeout = 30
				' The same parameter objects named in the WHERE text are attached here, so each
				' placeholder has a matching value when the command runs.
				scSelect.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(scSelect)

					daDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Combines the equality filter built from the ParamArray with a caller-chosen sort, still on
	''' the caller's connection.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aspParam As SqlParameter
			Dim strSqlWhere As List(Of String) = New List(Of String)
			Dim strSqlSelect As String = "SELECT [fldGoodsDespatchedID], " _
			 & "[fldProductCode], " _
			 & "[fldGoodsDespatchedType], " _
			 & "[fldGoodsDespatchedQty], " _
			 & "[fldGoodsDespatchedWeight], " _
			 & "[fldGoodsDespatchedItemProcessed] " _
			 & "FROM [GoodsDespatchedDetails]"

			For Each aspParam In aspParams

				' A name without "@" is rejected before any SQL is built, because the same name
				' doubles as the placeholder in the statement.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				strSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If strSqlWhere.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(strSqlWhere.ToArray(), " AND ")
			End If

			' ORDER BY has to follow the WHERE clause, so it is appended only after the filters.
			' strOrderBy is inserted as given and must be a valid ORDER BY list, e.g.
			' "[fldProductCode], [fldGoodsDespatchedQty] DESC".
			strSqlSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scSelect As New SqlCommand(strSqlSelect, scConnection)

				scSelect.CommandTimeout = 30
				scSelect.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(scSelect)

					daDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Like the equality filter, except that parameters holding a String are compared with LIKE,
	''' which allows pattern searches on text columns.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aspParam As SqlParameter
			Dim strSqlWhere As List(Of String) = New List(Of String)
			Dim strSqlSelect As String = "SELECT [fldGoodsDespatchedID], " _
			 & "[fldProductCode], " _
			 & "[fldGoodsDespatchedType], " _
			 & "[fldGoodsDespatchedQty], " _
			 & "[fldGoodsDespatchedWeight], " _
			 & "[fldGoodsDespatchedItemProcessed] " _
			 & "FROM [GoodsDespatchedDetails]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' Only the runtime type of Value decides the operator. A value such as "AB%"
				' matches every row whose column starts with "AB", while a string without
				' wildcards behaves much like equality.
				If TypeOf (aspParam.Value) Is String Then
					strSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					' Numbers and other non-string values use "=". A DBNull value also lands here,
					' and under SQL Server's default ANSI_NULLS setting "= NULL" matches no row.
					strSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If strSqlWhere.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(strSqlWhere.ToArray(), " AND ")
			End If

			Using scSelect As New SqlCommand(strSqlSelect, scConnection)

				scSelect.CommandTimeout = 30
				scSelect.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(scSelect)

					daDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' The LIKE/equality filter from FillLike, followed by the caller's sort.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aspParam As SqlParameter
			Dim strSqlWhere As List(Of String) = New List(Of String)
			Dim strSqlSelect As String = "SELECT [fldGoodsDespatchedID], " _
			 & "[fldProductCode], " _
			 & "[fldGoodsDespatchedType], " _
			 & "[fldGoodsDespatchedQty], " _
			 & "[fldGoodsDespatchedWeight], " _
			 & "[fldGoodsDespatchedItemProcessed] " _
			 & "FROM [GoodsDespatchedDetails]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' The test is repeated for each parameter, so one call can mix LIKE tests on
				' strings with exact tests on numbers. For example, ("@fldProductCode", "X%") and
				' ("@fldGoodsDespatchedID", 7L) give "[fldProductCode] LIKE @fldProductCode AND
				' [fldGoodsDespatchedID] = @fldGoodsDespatchedID".
				If TypeOf (aspParam.Value) Is String Then
					strSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					strSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If strSqlWhere.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(strSqlWhere.ToArray(), " AND ")
			End If

			' This line runs even when no WHERE was added, giving "FROM [GoodsDespatchedDetails]
			' ORDER BY ...".
			strSqlSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scSelect As New SqlCommand(strSqlSelect, scConnection)

				scSelect.CommandTimeout = 30
				scSelect.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(scSelect)

					daDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Key lookup on the caller's connection, with no transaction and no sort.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldGoodsDespatchedID As Long, ByVal strfldProductCode As String)

		Try
			Dim strSqlSelect As String = "SELECT [fldGoodsDespatchedID], " _
			 & "[fldProductCode], " _
			 & "[fldGoodsDespatchedType], " _
			 & "[fldGoodsDespatchedQty], " _
			 & "[fldGoodsDespatchedWeight], " _
			 & "[fldGoodsDespatchedItemProcessed] " _
			 & "FROM [GoodsDespatchedDetails] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"

			Using scSelect As New SqlCommand(strSqlSelect, scConnection)

				scSelect.CommandTimeout = 30
				' The same type inference applies here as in the self-connecting overload, so a
				' Long ID is compared as bigint.
				scSelect.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
				scSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

				Using daDataAdapter As New SqlDataAdapter(scSelect)

					daDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Sorted key lookup on the caller's connection. The WHERE is fixed text, so the sort is simply
	''' appended to it.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldGoodsDespatchedID As Long, ByVal strfldProductCode As String)

		Try
			Dim strSqlSelect As String = "SELECT [fldGoodsDespatchedID], " _
			 & "[fldProductCode], " _
			 & "[fldGoodsDespatchedType], " _
			 & "[fldGoodsDespatchedQty], " _
			 & "[fldGoodsDespatchedWeight], " _
			 & "[fldGoodsDespatchedItemProcessed] " _
			 & "FROM [GoodsDespatchedDetails] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode ORDER BY " & OrderByTerm(strOrderBy)

			Using scSelect As New SqlCommand(strSqlSelect, scConnection)

				scSelect.CommandTimeout = 30
				scSelect.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
				scSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

				Using daDataAdapter As New SqlDataAdapter(scSelect)

					daDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' The transaction overloads pass stTransaction to the SqlCommand. SqlClient refuses to run a
	''' command on a connection with a pending local transaction unless the command carries that
	''' transaction, so reads inside an open transaction must use these overloads.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try
			Dim strSqlSelect As String = "SELECT [fldGoodsDespatchedID], " _
			 & "[fldProductCode], " _
			 & "[fldGoodsDespatchedType], " _
			 & "[fldGoodsDespatchedQty], " _
			 & "[fldGoodsDespatchedWeight], " _
			 & "[fldGoodsDespatchedItemProcessed] " _
			 & "FROM [GoodsDespatchedDetails]"

			' Passing the transaction also lets this read see rows written earlier in the same
			' transaction and not yet committed.
			Using scSelect As New SqlCommand(strSqlSelect, scConnection, stTransaction)

				scSelect.CommandTimeout = 30

				Using daDataAdapter As New SqlDataAdapter(scSelect)

					daDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Whole-table sorted load inside the caller's transaction.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

		Try
			Dim strSqlSelect As String = "SELECT [fldGoodsDespatchedID], " _
			 & "[fldProductCode], " _
			 & "[fldGoodsDespatchedType], " _
			 & "[fldGoodsDespatchedQty], " _
			 & "[fldGoodsDespatchedWeight], " _
			 & "[fldGoodsDespatchedItemProcessed] " _
			 & "FROM [GoodsDespatchedDetails] ORDER BY " & OrderByTerm(strOrderBy)

			Using scSelect As New SqlCommand(strSqlSelect, scConnection, stTransaction)

				scSelect.CommandTimeout = 30

				Using daDataAdapter As New SqlDataAdapter(scSelect)

					daDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Equality filter from the ParamArray, run inside the caller's transaction. An empty
	''' ParamArray loads every row.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aspParam As SqlParameter
			Dim strSqlWhere As List(Of String) = New List(Of String)
			Dim strSqlSelect As String = "SELECT [fldGoodsDespatchedID], " _
			 & "[fldProductCode], " _
			 & "[fldGoodsDespatchedType], " _
			 & "[fldGoodsDespatchedQty], " _
			 & "[fldGoodsDespatchedWeight], " _
			 & "[fldGoodsDespatchedItemProcessed] " _
			 & "FROM [GoodsDespatchedDetails]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' Each parameter adds one ANDed condition. Repeating a name would produce two
				' identical conditions, and SqlClient's parameter collection would then hold the
				' same name twice.
				strSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If strSqlWhere.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(strSqlWhere.ToArray(), " AND ")
			End If

			Using scSelect As New SqlCommand(strSqlSelect, scConnection, stTransaction)

				scSelect.CommandTimeout = 30
				scSelect.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(scSelect)

					daDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Equality-filtered and sorted load inside the caller's transaction. The WHERE is built first,
	''' then the ORDER BY is appended.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aspParam As SqlParameter
			Dim strSqlWhere As List(Of String) = New List(Of String)
			Dim strSqlSelect As String = "SELECT [fldGoodsDespatchedID], " _
			 & "[fldProductCode], " _
			 & "[fldGoodsDespatchedType], " _
			 & "[fldGoodsDespatchedQty], " _
			 & "[fldGoodsDespatchedWeight], " _
			 & "[fldGoodsDespatchedItemProcessed] " _
			 & "FROM [GoodsDespatchedDetails]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				strSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next

			If strSqlWhere.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(strSqlWhere.ToArray(), " AND ")
			End If

			' The sort text goes after any WHERE clause, following the same order as the
			' non-transaction FillSort.
			strSqlSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scSelect As New SqlCommand(strSqlSelect, scConnection, stTransaction)

				scSelect.CommandTimeout = 30
				scSelect.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(scSelect)

					daDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' LIKE-for-strings filter run inside the caller's transaction, with no sort.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aspParam As SqlParameter
			Dim strSqlWhere As List(Of String) = New List(Of String)
			Dim strSqlSelect As String = "SELECT [fldGoodsDespatchedID], " _
			 & "[fldProductCode], " _
			 & "[fldGoodsDespatchedType], " _
			 & "[fldGoodsDespatchedQty], " _
			 & "[fldGoodsDespatchedWeight], " _
			 & "[fldGoodsDespatchedItemProcessed] " _
			 & "FROM [GoodsDespatchedDetails]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' A String value switches the condition to LIKE, and any other value type keeps
				' "=".
				If TypeOf (aspParam.Value) Is String Then
					strSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					strSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If strSqlWhere.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(strSqlWhere.ToArray(), " AND ")
			End If

			Using scSelect As New SqlCommand(strSqlSelect, scConnection, stTransaction)

				scSelect.CommandTimeout = 30
				scSelect.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(scSelect)

					daDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' LIKE-for-strings filter plus a sort, run inside the caller's transaction. This is the most
	''' general overload in the file.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim aspParam As SqlParameter
			Dim strSqlWhere As List(Of String) = New List(Of String)
			Dim strSqlSelect As String = "SELECT [fldGoodsDespatchedID], " _
			 & "[fldProductCode], " _
			 & "[fldGoodsDespatchedType], " _
			 & "[fldGoodsDespatchedQty], " _
			 & "[fldGoodsDespatchedWeight], " _
			 & "[fldGoodsDespatchedItemProcessed] " _
			 & "FROM [GoodsDespatchedDetails]"

			For Each aspParam In aspParams

				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If

				' The operator is chosen per parameter from the runtime type of its Value, not
				' from its declared SqlDbType.
				If TypeOf (aspParam.Value) Is String Then
					strSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					strSqlWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If strSqlWhere.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(strSqlWhere.ToArray(), " AND ")
			End If

			strSqlSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scSelect As New SqlCommand(strSqlSelect, scConnection, stTransaction)

				scSelect.CommandTimeout = 30
				scSelect.Parameters.AddRange(aspParams)

				Using daDataAdapter As New SqlDataAdapter(scSelect)

					daDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & Exp.Message, Exp)

		End Try

	End Sub

	''' <summary>
	''' Key lookup inside the caller's transaction. It returns at most the rows sharing this
	''' despatch ID and product code.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldGoodsDespatchedID As Long, ByVal strfldProductCode As String)

		Try
			Dim strSqlSelect As String = "SELECT [fldGoodsDespatchedID], " _
			 & "[fldProductCode], " _
			 & "[fldGoodsDespatchedType], " _
			 & "[fldGoodsDespatchedQty], " _
			 & "[fldGoodsDespatchedWeight], " _
			 & "[fldGoodsDespatchedItemProcessed] " _
			 & "FROM [GoodsDespatchedDetails] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"

			Using scSelect As New SqlCommand(strSqlSelect, scConnection, stTransaction)

				scSelect.CommandTimeout = 30
				' The key values are bound through AddWithValue just as in the other key
				' overloads, so the typing and Nothing behaviour described above apply here too.
				scSelect.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
				scSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

				Using daDataAdapter As New SqlDataAdapter(scSelect)

					daDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & Exp.Message, Exp)

		End Try

	End Sub

End Class
