Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbProductGroup

#Region " Methods: Fill "

#Region " Fill All "

	' Fill all rows, only one SqlConnection needed
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
		' Reads every row of ProductGroup on the caller's connection, without a transaction.
		Try

			' Build SQL statement including selected fields only
			Dim strSQLStatement As String = _
				"SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

			' The connection's state stays the caller's. If it is closed, the adapter opens it and
			' closes it again around the fill. If it is open, it stays open.
			Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
				' The timeout is in seconds. An expired timeout arrives as a SqlException and is
				' wrapped below like any other error.
				scmCommand.CommandTimeout = 15
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductGroup")
				End Using
			End Using


		Catch tae As Threading.ThreadAbortException
			' A thread abort is rethrown as is, so the catch below does not wrap it into an
			' ApplicationException.
			Throw
		Catch ex As Exception
			' Other errors are wrapped with the original as InnerException. The message says Fill
			' for every overload in this region, including the Sort and Like ones.
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Fill: Error retrieving data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & ex.Message, ex)
		End Try
	End Sub
	' Fill all rows, only one SqlConnection needed Sorted
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
		' Same as Fill, but sorted. ValidateOrderBy runs while the statement is built, so a bad
		' sort throws before any database call.
		Try

			' Build SQL statement including selected fields only
			Dim strSQLStatement As String = _
				"SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] ORDER BY " & ValidateOrderBy(strOrderBy)

			Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
				scmCommand.CommandTimeout = 15
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductGroup")
				End Using
			End Using


		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Fill: Error retrieving data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & ex.Message, ex)
		End Try
	End Sub
	' Fill all rows, using transaction
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		' Reads every row inside the caller's transaction.
		Try

			' Build SQL statement including selected fields only
			Dim strSQLStatement As String = _
				"SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

			' A command on a connection with a pending local transaction must carry that
			' transaction, or executing it throws InvalidOperationException. stTransaction must
			' belong to scConnection.
			Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection, stTransaction)
				scmCommand.CommandTimeout = 15
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductGroup")
				End Using
			End Using


		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Fill: Error retrieving data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & ex.Message, ex)
		End Try
	End Sub
	' Fill all rows, using transaction Sorted
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		' Sorted variant of the transactional read, with the same ORDER BY check.
		Try

			' Build SQL statement including selected fields only
			Dim strSQLStatement As String = _
				"SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] ORDER BY " & ValidateOrderBy(strOrderBy)

			Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection, stTransaction)
				scmCommand.CommandTimeout = 15
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductGroup")
				End Using
			End Using


		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Fill: Error retrieving data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#Region " Fill by WHERE "

	' Fill by specific BINARY BOOLEAN MODE physical table fields
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Reads rows whose columns equal every given parameter, on the caller's connection.
		Try

			' Add bit fields to list
			Dim aclsBooleanFields As New List(Of String)

			' Build SQL statement including selected fields only
			Dim strSQLStatement As String = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

			' Verify necessary parameters were passed
			' Add parameters to WHERE string if any passed
			For Each spParam As SqlParameter In aspParams
				' Names must start with '@' because each name is both the column name and the
				' placeholder. For example, "@ProductGroupActive" becomes "[ProductGroupActive] =
				' @ProductGroupActive".
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim removes '@' from both ends of the name, so the column is the name without
				' any leading or trailing '@'.
				aclsBooleanFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' Conditions are joined with AND, so a row must match every parameter. With no
			' parameters there is no WHERE, and all rows are read.
			If aclsBooleanFields.Count > 0 Then strSQLStatement &= " WHERE " & Join(aclsBooleanFields.ToArray, " AND ")

			' Execute SQL statement and fill DataSet with retrieved values
			Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
				scmCommand.CommandTimeout = 15
				' Add parameters to Command
				scmCommand.Parameters.AddRange(aspParams)
				' AddRange puts the caller's SqlParameter objects into this command's collection.
				' A SqlParameter can belong to only one collection, so passing the same objects to
				' another command throws until they are removed from this one.
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
					' Rows are added to the "ProductGroup" table, which is created if absent, and
					' existing rows stay. Repeated calls append duplicates unless the table has a
					' primary key, in which case matching rows are updated.
					sdaDataAdapter.Fill(dsDataSet, "ProductGroup")
				End Using
			End Using


		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Fill: " & _
			 "Error retrieving data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & _
			 ex.Message, ex)
		End Try
	End Sub
	' Fill by specific BINARY BOOLEAN MODE physical table fields Sorted
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Sorted variant of the parameter match. An invalid parameter name is reported before an
		' invalid sort.
		Try

			' Add bit fields to list
			Dim aclsBooleanFields As New List(Of String)

			' Build SQL statement including selected fields only
			Dim strSQLStatement As String = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

			' Verify necessary parameters were passed
			' Add parameters to WHERE string if any passed
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				aclsBooleanFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If aclsBooleanFields.Count > 0 Then strSQLStatement &= " WHERE " & Join(aclsBooleanFields.ToArray, " AND ")

			' ORDER BY must follow the WHERE clause, so it is appended last.
			strSQLStatement &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			' Execute SQL statement and fill DataSet with retrieved values
			Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
				scmCommand.CommandTimeout = 15
				' Add parameters to Command
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductGroup")
				End Using
			End Using


		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Fill: " & _
			 "Error retrieving data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & _
			 ex.Message, ex)
		End Try
	End Sub
	' Fill by specific BINARY BOOLEAN MODE physical table fields Like
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Like the parameter match, but String values are compared with LIKE, so the caller
		' supplies the wildcards. For example, "Pump%" matches "Pump A", while "Pump" matches only
		' "Pump". Other values, DBNull included, use =.
		Try

			' Add bit fields to list
			Dim aclsBooleanFields As New List(Of String)

			' Build SQL statement including selected fields only
			Dim strSQLStatement As String = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

			' Verify necessary parameters were passed
			' Add parameters to WHERE string if any passed
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The choice between LIKE and = follows the runtime type of Value, not the
				' parameter's SqlDbType.
				If TypeOf spParam.Value Is String Then
					aclsBooleanFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aclsBooleanFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If aclsBooleanFields.Count > 0 Then strSQLStatement &= " WHERE " & Join(aclsBooleanFields.ToArray, " AND ")

			' Execute SQL statement and fill DataSet with retrieved values
			Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
				scmCommand.CommandTimeout = 15
				' Add parameters to Command
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductGroup")
				End Using
			End Using


		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Fill: " & _
			 "Error retrieving data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & _
			 ex.Message, ex)
		End Try
	End Sub
	' Fill by specific BINARY BOOLEAN MODE physical table fields Like Sorted
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Sorted variant of the LIKE match. ORDER BY is appended after WHERE.
		Try

			' Add bit fields to list
			Dim aclsBooleanFields As New List(Of String)

			' Build SQL statement including selected fields only
			Dim strSQLStatement As String = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

			' Verify necessary parameters were passed
			' Add parameters to WHERE string if any passed
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					aclsBooleanFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aclsBooleanFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If aclsBooleanFields.Count > 0 Then strSQLStatement &= " WHERE " & Join(aclsBooleanFields.ToArray, " AND ")

			strSQLStatement &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			' Execute SQL statement and fill DataSet with retrieved values
			Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
				scmCommand.CommandTimeout = 15
				' Add parameters to Command
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductGroup")
				End Using
			End Using


		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Fill: " & _
			 "Error retrieving data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & _
			 ex.Message, ex)
		End Try
	End Sub

#End Region

#Region " Fill by WHERE Primary Key Only "

#Region " Do NOT add bit fields to WHERE "

	' Fill by specific primary key, Smart Mobile System will build connection string
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intProductGroupID As Integer)
		' Opens its own connection from modGlobals.Connection.RalbetoConnectionString. The Using block
		' closes it even when the fill throws.
		Try

			' Build SQL statement including selected fields only
			Dim strSQLStatement As String = _
			"SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] WHERE [ProductGroupID] = @ProductGroupID ORDER BY " & ValidateOrderBy(strOrderBy)

			' Execute SQL statement and fill DataSet with retrieved values
			Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
					scmCommand.CommandTimeout = 15
					' AddWithValue with an Integer sends the key as a SQL int.
					scmCommand.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)

					Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
						sdaDataAdapter.Fill(dsDataSet, "ProductGroup")
					End Using
				End Using

				scConnection.Close()
			End Using


		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Fill: " & _
			 "Error retrieving data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & ex.Message, ex)
		End Try
	End Sub
	' Fill by specific primary key, only one SqlConnection needed
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intProductGroupID As Integer)
		' Reads the row with the given id on the caller's connection. An id with no row leaves the
		' table unchanged and raises no error.
		Try

			' Build SQL statement including selected fields only
			Dim strSQLStatement As String = _
				"SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] WHERE [ProductGroupID] = @ProductGroupID"

			Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
				scmCommand.CommandTimeout = 15
				scmCommand.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductGroup")
				End Using
			End Using


		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Fill: Error retrieving data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & ex.Message, ex)
		End Try
	End Sub
	' Fill by specific primary key, only one SqlConnection needed Sorted
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intProductGroupID As Integer)
		' Sorted variant of the id lookup on the caller's connection.
		Try

			' Build SQL statement including selected fields only
			Dim strSQLStatement As String = _
				"SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] WHERE [ProductGroupID] = @ProductGroupID ORDER BY " & ValidateOrderBy(strOrderBy)

			Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
				scmCommand.CommandTimeout = 15
				scmCommand.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductGroup")
				End Using
			End Using


		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Fill: Error retrieving data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & ex.Message, ex)
		End Try
	End Sub
	' Fill by specific primary key, using transaction
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intProductGroupID As Integer)
		' Id lookup inside the caller's transaction, so rows written but not yet committed in that
		' transaction are visible.
		Try

			' Build SQL statement including selected fields only
			Dim strSQLStatement As String = _
				"SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup] WHERE [ProductGroupID] = @ProductGroupID"

			Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection, stTransaction)
				scmCommand.CommandTimeout = 15
				scmCommand.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductGroup")
				End Using
			End Using


		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Fill: Error retrieving data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#Region " ADD bit fields to WHERE "

	' Fill by specific physical table fields, using transaction
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' Parameter match inside the caller's transaction. The same naming rule applies: each '@'
		' name is also the column.
		Try

			' Add bit fields to list
			Dim aclsBooleanFields As New List(Of String)

			' Build SQL statement including selected fields only
			Dim strSQLStatement As String = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

			' Verify necessary parameters were passed
			' Add parameters to WHERE string if any passed
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				aclsBooleanFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If aclsBooleanFields.Count > 0 Then strSQLStatement &= " WHERE " & Join(aclsBooleanFields.ToArray, " AND ")

			' Execute SQL statement and fill DataSet with retrieved values
			Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection, stTransaction)
				scmCommand.CommandTimeout = 15
				' Add parameters to Command
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductGroup")
				End Using
			End Using


		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Fill: " & _
			 "Error retrieving data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & _
			 ex.Message, ex)
		End Try
	End Sub
	' Fill by specific physical table fields, using transaction Sorted
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' Sorted variant of the transactional parameter match.
		Try

			' Add bit fields to list
			Dim aclsBooleanFields As New List(Of String)

			' Build SQL statement including selected fields only
			Dim strSQLStatement As String = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

			' Verify necessary parameters were passed
			' Add parameters to WHERE string if any passed
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				aclsBooleanFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If aclsBooleanFields.Count > 0 Then strSQLStatement &= " WHERE " & Join(aclsBooleanFields.ToArray, " AND ")

			strSQLStatement &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			' Execute SQL statement and fill DataSet with retrieved values
			Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection, stTransaction)
				scmCommand.CommandTimeout = 15
				' Add parameters to Command
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductGroup")
				End Using
			End Using


		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Fill: " & _
			 "Error retrieving data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & _
			 ex.Message, ex)
		End Try
	End Sub
	' Fill Like by specific physical table fields, using transaction
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' LIKE match inside the caller's transaction. String values use LIKE, and all other values
		' use =.
		Try

			' Add bit fields to list
			Dim aclsBooleanFields As New List(Of String)

			' Build SQL statement including selected fields only
			Dim strSQLStatement As String = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

			' Verify necessary parameters were passed
			' Add parameters to WHERE string if any passed
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					aclsBooleanFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aclsBooleanFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If aclsBooleanFields.Count > 0 Then strSQLStatement &= " WHERE " & Join(aclsBooleanFields.ToArray, " AND ")

			' Execute SQL statement and fill DataSet with retrieved values
			Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection, stTransaction)
				scmCommand.CommandTimeout = 15
				' Add parameters to Command
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductGroup")
				End Using
			End Using


		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Fill: " & _
			 "Error retrieving data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & _
			 ex.Message, ex)
		End Try
	End Sub
	' Fill Like by specific physical table fields, using transaction Sorted
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' Sorted variant of the transactional LIKE match.
		Try

			' Add bit fields to list
			Dim aclsBooleanFields As New List(Of String)

			' Build SQL statement including selected fields only
			Dim strSQLStatement As String = "SELECT [ProductGroupID], [ProductGroupDescription], [ProductGroupActive] FROM [ProductGroup]"

			' Verify necessary parameters were passed
			' Add parameters to WHERE string if any passed
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					aclsBooleanFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					aclsBooleanFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If aclsBooleanFields.Count > 0 Then strSQLStatement &= " WHERE " & Join(aclsBooleanFields.ToArray, " AND ")

			strSQLStatement &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			' Execute SQL statement and fill DataSet with retrieved values
			Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection, stTransaction)
				scmCommand.CommandTimeout = 15
				' Add parameters to Command
				scmCommand.Parameters.AddRange(aspParams)
				Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
					sdaDataAdapter.Fill(dsDataSet, "ProductGroup")
				End Using
			End Using


		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Fill: " & _
			 "Error retrieving data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & _
			 ex.Message, ex)
		End Try
	End Sub

#End Region


#End Region

	' Allow only known columns with an optional sort direction in ORDER BY
	Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
		' The ORDER BY text is concatenated into the statement because it cannot be passed as a
		' SqlParameter, so it is checked against the column names here. Nothing throws here, and
		' an empty string fails the pattern below, so every sorted overload requires at least one
		' term.
		If strOrderBy Is Nothing Then Throw New ApplicationException("Invalid ORDER BY clause.")
		' Each comma-separated term must be one of the three columns, with or without brackets,
		' optionally followed by ASC or DESC, in any case. "ProductGroupDescription desc,
		' [ProductGroupID]" passes. "ProductGroupID," fails because the empty term after the comma
		' does not match.
		For Each strTerm As String In strOrderBy.Split(","c)
			If Not Regex.IsMatch(strTerm, "^\s*\[?(ProductGroupID|ProductGroupDescription|ProductGroupActive)\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
		Next
		' The input is returned unchanged, so accepted text goes into the statement exactly as the
		' caller wrote it.
		Return strOrderBy
	End Function


#End Region

#Region " Methods: Delete "

	Friend Overloads Shared Sub Delete(ByVal intProductGroupID As Integer)
		' Deletes the row with the given id on its own connection, outside any caller transaction,
		' so the delete commits at once. An id with no row affects nothing and raises no error,
		' because the count from ExecuteNonQuery is ignored.
		Try

			' Build SQL statement including selected fields only
			Dim strSQLStatement As String = "DELETE FROM [ProductGroup] WHERE [ProductGroupID] = @ProductGroupID"

			Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()

				Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
					scmCommand.CommandTimeout = 15
					scmCommand.Parameters.AddWithValue("@ProductGroupID", intProductGroupID)
					scmCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using


		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Delete: " & _
			 "Error deleting data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & ex.Message, ex)
		End Try
	End Sub

	Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
		' Deletes rows whose columns equal every given parameter, on its own connection.
		Try
			' Add bit fields to list
			Dim aclsBooleanFields As New List(Of String)

			' Build SQL statement
			Dim strSQLStatement As String = "DELETE FROM [ProductGroup]"

			Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()

				' Verify necessary parameters were passed
				' Add parameters to WHERE string if any passed
				For Each spParam As SqlParameter In aspParams
					' A bad name throws after the connection is opened. The Using block still
					' closes it.
					If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					aclsBooleanFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next
				' With no parameters there is no WHERE, so the statement removes every row in the
				' table.
				If aclsBooleanFields.Count > 0 Then strSQLStatement &= " WHERE " & Join(aclsBooleanFields.ToArray, " AND ")

				' Execute SQL statement
				Using scmCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
					scmCommand.CommandTimeout = 15
					' Add parameters to Command
					scmCommand.Parameters.AddRange(aspParams)
					scmCommand.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using


		Catch tae As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The original error is kept as InnerException, and the message says Delete for both
			' overloads.
			Throw New ApplicationException( _
			 "clsRalbetoDbProductGroup.Delete: " & _
			 "Error deleting data from table " & Chr(34) & "ProductGroup" & Chr(34) & ": " & _
			 ex.Message, ex)
		End Try
	End Sub

#End Region

End Class
