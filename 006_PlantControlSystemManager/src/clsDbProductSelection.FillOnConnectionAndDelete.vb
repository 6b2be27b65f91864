' Reads rows of the ProductSelection table into a DataSet and deletes rows from it, through
' SqlClient commands built as text. Each Fill variant selects the same three columns, can add a
' WHERE clause built from the names of the supplied parameters, can add an ORDER BY that
' SafeOrderBy checks first, and loads the result into the DataSet table named ProductSelection.
' The overloads differ in whether a transaction is attached, whether strings are matched with
' LIKE, and whether the filter is a fixed pair of index and code values. The Delete overloads
' build their filters the same way and run either on a connection they open from
' modGlobals.Connection.PcsConnectionString or on one the caller supplies. All failures except
' thread aborts reach the caller as an ApplicationException that keeps the original as its
' InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductSelection
	
#Region " Fill functions and overloads"

	''' <summary>
	''' Fills the <see cref="ProductSelection"/> table in the supplied <see cref="DataSet"/>
	''' with the contents of the <c>ProductSelection</c> table in the
	''' database.
	''' </summary>
	''' <param name="dsDataSet">
	''' The <see cref="DataSet"/> to fill with records.
	''' </param>
	''' <param name="scConnection">
	''' The <c>SqlConnection</c> to execute the SQL query on.
	''' </param>
	''' <param name="aspParams">
	''' Array of <c>SqlParameters</c> to filter the records retrieved from the 
	''' database, i.e. this call will become part of the <c>WHERE [field] = @field</c>
	''' clause.
	''' </param>
	''' <remarks>
	''' If no parameters are supplied, the table will be completely
	''' filled with the records from the underlying <c>ProductSelection</c>,
	''' otherwise it will be filtered.
	''' </remarks>
	Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams As SqlParameter())
		' Parameter names double as column names: a parameter "@x" becomes the clause "[x] = @x",
		' so a caller filters on a column by naming a parameter after it. An empty array adds no
		' WHERE clause, so the whole table is read.
		Try
			' Build select query
			Dim strSQL As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

			Dim aList As New System.Collections.Generic.List(Of String)()
			For Each sp As SqlParameter In aspParams
				' This check throws inside the Try, so the general handler below wraps it again
				' and the caller sees this message in the InnerException.
				If Not sp.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

				' Trim removes every '@' at both ends of the name, so "@fldProductSelectionCode"
				' yields the column text "[fldProductSelectionCode]".
				aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next

			' Clauses are joined with AND, so every parameter must match. For example,
			' @fldProductSelectionIndex and @fldProductSelectionCode give "WHERE
			' [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode]
			' = @fldProductSelectionCode".
			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

			' No transaction is attached here. SqlClient rejects a command that lacks the pending
			' local transaction of its connection, so these overloads suit only connections
			' without one.
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
				' The timeout is in seconds. A query that runs longer raises a SqlException, which
				' the general handler wraps.
				scCommand.CommandTimeout = 30
				' The parameter objects that produced the clause text are added here, so the names
				' in the text and in the collection always agree. A SqlParameter that is already
				' held by another command's collection cannot be added and throws.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
					' DataAdapter.Fill opens a closed connection and closes it again afterwards,
					' but it leaves an already open connection open. If the ProductSelection table
					' has a primary key, rows with matching keys are refreshed; otherwise the new
					' rows are appended.
					sdaDataAdapter.Fill(dsDataSet, "ProductSelection")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			' The abort is rethrown unchanged so that the next handler does not wrap it into an
			' ApplicationException.
			Throw
		Catch exError As Exception
			' Every other failure, including a SqlException or a rejected parameter name, becomes
			' an ApplicationException. Its message carries the original text and its
			' InnerException keeps the original exception.
			Throw New System.ApplicationException("clsDbProductSelection.Fill: Error retrieving data from table ""ProductSelection"": " & exError.Message, exError)
		End Try
	End Sub	' Fill

	''' <overloads>
	''' Fills the <see cref="ProductSelection"/> table in the supplied <see cref="DataSet"/>
	''' with the contents of the underlying database table.
	''' </overloads>
	''' <param name="strOrderBy">
	''' Order clause for the select statement.
	''' </param>
	''' <param name="dsDataSet">
	''' The <c>DataSet</c> to fill with records.
	''' </param>
	''' <param name="scConnection">
	''' The <c>SqlConnection</c> to execute the SQL query on.
	''' </param>
	''' <param name="aspParams">
	''' Array of <c>SqlParameters</c> to filter the records retrieved from the 
	''' database, i.e. this call will become part of the <c>WHERE</c> clause.
	''' </param>
	''' <remarks>
	''' If no parameters are supplied, the table will be completely
	''' filled with the rows from the underlying table, otherwise it will be
	''' filtered.
	''' </remarks>
	Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams As SqlParameter())
		' Builds the same filter as the parameter Fill and then appends ORDER BY after the WHERE
		' clause, which is the order SQL syntax requires.
		Try
			' Build select query
			Dim strSQL As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

			Dim aList As New System.Collections.Generic.List(Of String)()
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

				aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next

			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

			' The sort text goes through SafeOrderBy before it is concatenated. Null or empty text
			' produces "ORDER BY (SELECT NULL)", so "" gives an unordered result. Text that
			' SafeOrderBy rejects throws here, and the general handler wraps it again.
			strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductSelection")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbProductSelection.Fill: Error retrieving data from table ""ProductSelection"": " & exError.Message, exError)
		End Try
	End Sub	' FillSort

	''' <summary>
	''' Works like the parameter Fill, except that a parameter whose Value is a String is compared
	''' with LIKE. The caller therefore puts any wildcards in the value itself: "AB%" matches every
	''' code that starts with AB. A value that is Nothing or DBNull is not a String, so it takes the
	''' equality branch.
	''' </summary>
	Friend Shared Overloads Sub FillLike(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams As SqlParameter())
		' Fills a data set with matching records from the database
		Try
			Dim strSQL As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

			Dim aList As New System.Collections.Generic.List(Of String)()
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

				' String values are matched with LIKE, all others with an equals comparison
				If TypeOf sp.Value Is String Then
					' For example, @fldProductSelectionCode with the value "AB%" produces
					' "[fldProductSelectionCode] LIKE @fldProductSelectionCode".
					aList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					' Integer and other non-string values, such as the index, keep the plain "="
					' comparison.
					aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next

			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductSelection")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbProductSelection.Fill: Error retrieving data from table ""ProductSelection"": " & exError.Message, exError)
		End Try
	End Sub	' FillLike

	''' <summary>
	''' Combines FillLike's choice of LIKE or "=" for each parameter with FillSort's checked ORDER
	''' BY, which is appended after the WHERE clause.
	''' </summary>
	Friend Shared Overloads Sub FillLikeSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams As SqlParameter())
		' Fills a data set with matching records from the database
		Try
			Dim strSQL As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

			Dim aList As New System.Collections.Generic.List(Of String)()
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

				' String values are matched with LIKE, all others with an equals comparison
				If TypeOf sp.Value Is String Then
					aList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next

			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

			' The ordering applies only to rows that passed the LIKE and equality clauses above.
			strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductSelection")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbProductSelection.Fill: Error retrieving data from table ""ProductSelection"": " & exError.Message, exError)
		End Try
	End Sub	' FillLikeSort

	''' <summary>
	''' Selects only rows whose index and code both equal the arguments. The query text is fixed,
	''' and the values are supplied through AddWithValue.
	''' </summary>
	Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, _
		ByVal intfldProductSelectionIndex As Integer, _
		ByVal strfldProductSelectionCode As String)
		Try
			' Build select query
			Dim strSQL As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection] WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the value, here int for the Integer index.
				scCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
				' A String value is sent as nvarchar. If the argument is Nothing, the parameter's
				' Value stays null, SqlClient does not send the parameter, and the server's error
				' reaches the caller wrapped in an ApplicationException.
				scCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductSelection")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbProductSelection.Fill: Error retrieving data from table ""ProductSelection"": " & exError.Message, exError)
		End Try
	End Sub	' PK Fill

	''' <summary>
	''' Does the same two-value lookup as the fixed-key Fill, with a checked ORDER BY that sorts
	''' only the rows matching both values.
	''' </summary>
	Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, _
		 ByVal strOrderBy As String, _
		 ByVal scConnection As SqlConnection, _
		 ByVal intfldProductSelectionIndex As Integer, _
		 ByVal strfldProductSelectionCode As String)
		Try
			' Build select query
			Dim strSQL As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection] WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode ORDER BY " & SafeOrderBy(strOrderBy)

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
				scCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductSelection")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbProductSelection.Fill: Error retrieving data from table ""ProductSelection"": " & exError.Message, exError)
		End Try
	End Sub	' PK FillSort

	''' <summary>
	''' Reads the whole table inside the caller's transaction. stTransaction must belong to
	''' scConnection, and reads made through it see that transaction's uncommitted changes.
	''' </summary>
	Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction)

		Try
			' Build select query
			Dim strSQL As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

			' If a local transaction is pending on the connection, SqlClient requires every
			' command to carry that transaction. Passing Nothing works only when no transaction is
			' pending.
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductSelection")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbProductSelection.Fill: Error retrieving data from table ""ProductSelection"": " & exError.Message, exError)
		End Try
	End Sub	' Fill

	''' <summary>
	''' Has no filter, so ORDER BY follows FROM directly.
	''' </summary>
	Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction)

		Try
			' Build select query
			Dim strSQL As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection] ORDER BY " & SafeOrderBy(strOrderBy)

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductSelection")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbProductSelection.Fill: Error retrieving data from table ""ProductSelection"": " & exError.Message, exError)
		End Try
	End Sub	' FillSort

	''' <summary>
	''' Is the transactional counterpart of the parameter Fill, with identical clause building, so a
	''' change to one filter loop needs the same change in the other.
	''' </summary>
	Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams As SqlParameter())
		Try
			' Build select query
			Dim strSQL As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

			Dim aList As New System.Collections.Generic.List(Of String)()
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

				aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next

			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

			' The command runs in stTransaction. Its parameters are still taken from aspParams, as
			' in the overload without a transaction.
			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductSelection")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbProductSelection.Fill: Error retrieving data from table ""ProductSelection"": " & exError.Message, exError)
		End Try
	End Sub	' Fill

	''' <summary>
	''' Adds stTransaction to FillSort; the WHERE clause comes first, then the ORDER BY checked by
	''' SafeOrderBy.
	''' </summary>
	Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, _
		 ByVal strOrderBy As String, _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams As SqlParameter())
		Try
			' Build select query
			Dim strSQL As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

			Dim aList As New System.Collections.Generic.List(Of String)()
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

				aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next

			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

			strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductSelection")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbProductSelection.Fill: Error retrieving data from table ""ProductSelection"": " & exError.Message, exError)
		End Try
	End Sub	' FillSort

	''' <summary>
	''' Is FillLike run inside stTransaction: string values use LIKE and all other values use "=".
	''' </summary>
	Friend Shared Overloads Sub FillLike(ByVal dsDataSet As DataSet, _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams As SqlParameter())
		' Fills a data set with matching records from the database
		Try
			Dim strSQL As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

			Dim aList As New System.Collections.Generic.List(Of String)()
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

				' String values are matched with LIKE, all others with an equals comparison
				If TypeOf sp.Value Is String Then
					aList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next

			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductSelection")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbProductSelection.Fill: Error retrieving data from table ""ProductSelection"": " & exError.Message, exError)
		End Try
	End Sub	' FillLike

	''' <summary>
	''' Is FillLikeSort run inside stTransaction; the ordering is applied after the LIKE and
	''' equality filter.
	''' </summary>
	Friend Shared Overloads Sub FillLikeSort(ByVal dsDataSet As DataSet, _
		 ByVal strOrderBy As String, _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams As SqlParameter())
		' Fills a data set with matching records from the database
		Try
			Dim strSQL As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection]"

			Dim aList As New System.Collections.Generic.List(Of String)()
			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

				' String values are matched with LIKE, all others with an equals comparison
				If TypeOf sp.Value Is String Then
					aList.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
				Else
					aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				End If
			Next

			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

			strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductSelection")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbProductSelection.Fill: Error retrieving data from table ""ProductSelection"": " & exError.Message, exError)
		End Try
	End Sub	' FillLikeSort

	''' <summary>
	''' Does the two-value lookup inside stTransaction, so it can find a row that the same
	''' transaction inserted but has not yet committed.
	''' </summary>
	Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, _
		 ByVal intfldProductSelectionIndex As Integer, _
		 ByVal strfldProductSelectionCode As String)

		Try
			' Build select query
			Dim strSQL As String = "SELECT [fldProductSelectionIndex], [fldProductSelectionCode], [fldProductSelectionDescription] FROM [ProductSelection] WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
				scCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductSelection")
				End Using
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbProductSelection.Fill: Error retrieving data from table ""ProductSelection"": " & exError.Message, exError)
		End Try
	End Sub	' PK Fill

	''' <summary>
	''' Accepts only plain column lists (names, brackets, dots, commas,
	''' spaces, ASC/DESC) as an ORDER BY clause.
	''' </summary>
	Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
		' Null or empty text gives a term that leaves the rows unsorted.
		If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
		' Only column names, each with an optional ASC or DESC, are allowed. For example,
		' "[fldProductSelectionCode] DESC, fldProductSelectionIndex" passes. Text with
		' parentheses, quotes, semicolons or hyphens throws before any query is built.
		If Not Regex.IsMatch(strOrderBy, SortListPattern) Then _
			Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		' Text that passes the check is spliced into the query exactly as given, without quoting
		' or trimming.
		Return strOrderBy
	End Function	' SafeOrderBy

#End Region

#Region " Delete functions and overloads"

	''' <summary>
	''' Deletes the rows that match both values on a connection of its own, opened from
	''' modGlobals.Connection.PcsConnectionString. The delete is outside any caller transaction and
	''' takes effect immediately. Matching no row is not an error, because the count from
	''' ExecuteNonQuery is discarded.
	''' </summary>
	Friend Shared Sub Delete(ByVal intfldProductSelectionIndex As Integer, _
		ByVal strfldProductSelectionCode As String)
		Try
			' Build delete query
			Dim strSQL As String = "DELETE FROM [ProductSelection] WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

			' The connection is closed by the explicit Close call on success, or by Dispose at End
			' Using when a step throws.
			Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
					scCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)
					' A null code argument fails here, as it does in the fixed-key Fill, and the
					' failure arrives wrapped in an ApplicationException.
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbProductSelection.Delete: Error deleting data from table ""ProductSelection"": " & exError.Message, exError)
		End Try
	End Sub	' PK Delete

	Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())
		Try
			' Build delete query
			Dim aList As New System.Collections.Generic.List(Of String)()
			Dim strSQL As String = "DELETE FROM [ProductSelection]"

			Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				' The connection is opened before the parameter names are checked, so a bad name
				' throws only after a connection has been opened. Dispose still releases that
				' connection.
				scConnection.Open()

				For Each sp As SqlParameter In aspParams
					If Not sp.ParameterName.StartsWith("@") Then _
						Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

					aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
				Next

				' With no parameters this line is skipped, and the statement stays as the
				' unfiltered "DELETE FROM [ProductSelection]".
				If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

				Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					' The number of affected rows is not returned, so callers cannot tell how many
					' rows were removed.
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbProductSelection.Delete: Error deleting data from table ""ProductSelection"": " & exError.Message, exError)
		End Try
	End Sub	' Delete

	''' <summary>
	''' Uses the caller's connection, which must already be open, because ExecuteNonQuery does not
	''' open it. A closed connection throws InvalidOperationException, which is wrapped below. No
	''' transaction is attached, so a connection with a pending local transaction is rejected.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
		ByVal intfldProductSelectionIndex As Integer, _
		ByVal strfldProductSelectionCode As String)
		Try
			' Build delete query
			Dim strSQL As String = "DELETE FROM [ProductSelection] WHERE [fldProductSelectionIndex] = @fldProductSelectionIndex AND [fldProductSelectionCode] = @fldProductSelectionCode"

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
				scCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)
				' The connection is left open and owned by the caller; this method never closes
				' it.
				scCommand.ExecuteNonQuery()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbProductSelection.Delete: Error deleting data from table ""ProductSelection"": " & exError.Message, exError)
		End Try
	End Sub	' PK Delete

	''' <summary>
	''' Applies the parameter-name filter on the caller's open connection. Here too, an empty array
	''' deletes every row in the table.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, _
		ByVal ParamArray aspParams As SqlParameter())
		Try
			' Build delete query
			Dim aList As New System.Collections.Generic.List(Of String)()
			Dim strSQL As String = "DELETE FROM [ProductSelection]"

			For Each sp As SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then _
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)

				aList.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
			Next

			' Clauses are joined with AND, so a row is deleted only when every named column equals
			' its parameter.
			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray(), " AND ")

			Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				' The statement runs in autocommit mode on the caller's connection, so the deleted
				' rows cannot be restored through this class.
				scCommand.ExecuteNonQuery()
			End Using
		Catch exThread As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New System.ApplicationException("clsDbProductSelection.Delete: Error deleting data from table ""ProductSelection"": " & exError.Message, exError)
		End Try
	End Sub	' Delete

#End Region

End Class	' clsDbProductSelection
