Partial Friend NotInheritable Class clsDbProductExpiry

#Region "Fill"
	''' <summary>
	''' Loads the expiry rule that matches all three key values, sorted by strOrderBy. Unlike the
	''' overloads that take a connection, this one opens and owns its own connection from the global
	''' connection string, so it never joins a caller's transaction.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
    ByVal strOrderBy As String, ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String)
		' *** 28/04/2013 Change to ProductExpiry table to accommodate other 
        ' expiry methods (from product code to best before offset).
		' Returns DataSet containing matching rows from the ProductExpiry table.
		' The DataSet must include a table named "ProductExpiry"
		' *** 2012-07-17 Support for removing package
		Try

		' Initialise the command text
		Dim strSql As String = "SELECT [fldProductCode]," & _
				" [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]" & _
				   " WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode" & _
				   " ORDER BY " & SafeOrderBy(strOrderBy)

            ' Open the data connection
            Using cnConnection As New SqlClient.SqlConnection( _
            modGlobals.Connection.PcsConnectionString)
                ' Opened explicitly because this method owns the connection. The Using block still
                ' closes it if Fill throws.
                cnConnection.Open()

                ' Initialise the command object
                Using Command As New SqlClient.SqlCommand(strSql, cnConnection)

                    ' Set the command timeout
                    Command.CommandTimeout = 30

                    ' Add parameters
                    Command.Parameters.AddWithValue("@fldProductCode", _
                     strfldProductCode)
                    ' The Boolean is sent as a bit. Freshness is part of the match, so fresh and
                    ' non-fresh rules for the same product and package are separate rows.
                    Command.Parameters.AddWithValue("@fldProductFresh", _
                     blnfldProductFresh)
                    ' AddWithValue infers the SQL type from the value. A Nothing string leaves the
                    ' parameter unsent, the query then fails for the missing parameter, and the
                    ' failure is wrapped below.
                    Command.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
                    ' Initialise the DataAdapter and fill the dataset
                    Using DataAdapter As New SqlClient.SqlDataAdapter(Command)
                        ' Rows go into the dataset's "ProductExpiry" table, which Fill creates if
                        ' it is absent. Repeated calls append rows unless that table has a primary
                        ' key, in which case matching rows are refreshed instead.
                        DataAdapter.Fill(dsDataSet, "ProductExpiry")
                    End Using
                End Using

                cnConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException
			' Caught first so a thread abort propagates as itself instead of being wrapped by the
			' general handler below.
			Throw

		Catch Ex As Exception
			' Every failure, including an ORDER BY rejected by SafeOrderBy, reaches callers as an
			' ApplicationException with the original error kept as InnerException.
			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & Ex.Message(), Ex)

		End Try
		
	End Sub


	''' <summary>
	''' Loads every row using the caller's connection. If that connection is closed, Fill opens it
	''' and closes it again; if it is already open, it is left open. The caller keeps ownership of
	''' the connection.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
		' *** 28/04/2013 Change to ProductExpiry table to accommodate other 
        ' expiry methods (from product code to best before offset).
		' Returns DataSet containing matching rows from the ProductExpiry table.
		' The DataSet must include a table named "ProductExpiry"
		
		Try

			' Initialise the command text
			Dim strSql As String = "SELECT [fldProductCode]," & _
				" [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

			' Initialise the command object
			Using Command As New SqlClient.SqlCommand(strSql, scConnection)

				' Set the command timeout
				Command.CommandTimeout = 30
				
				' Initialise the DataAdapter and fill the dataset
				Using DataAdapter As New SqlClient.SqlDataAdapter(Command)
					DataAdapter.Fill(dsDataSet, "ProductExpiry")
				End Using
			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & Ex.Message(), Ex)

		End Try

	End Sub


	''' <summary>
	''' Loads every row in the order given by strOrderBy, on the caller's connection. The order text
	''' must pass SafeOrderBy.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
		' *** 28/04/2013 Change to ProductExpiry table to accommodate other 
        ' expiry methods (from product code to best before offset).
		' Returns DataSet containing matching rows from the ProductExpiry table.
		' The DataSet must include a table named "ProductExpiry"
		
		Try

			' Initialise the command text
			Dim strSql As String = "SELECT [fldProductCode]," & _
				" [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]" & _
				   " ORDER BY " & SafeOrderBy(strOrderBy)

			' Initialise the command object
			Using Command As New SqlClient.SqlCommand(strSql, scConnection)
				
				' Set the command timeout
				Command.CommandTimeout = 30
				
				' Initialise the DataAdapter and fill the dataset
				Using DataAdapter As New SqlClient.SqlDataAdapter(Command)
					DataAdapter.Fill(dsDataSet, "ProductExpiry")
				End Using
			End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & Ex.Message(), Ex)

		End Try
		
	End Sub


	''' <summary>
	''' Loads rows where each supplied parameter equals the column of the same name, with the
	''' conditions joined by AND. Calling it with no parameters loads every row.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' *** 28/04/2013 Change to ProductExpiry table to accommodate other 
        ' expiry methods (from product code to best before offset).
		' Returns DataSet containing matching rows from the ProductExpiry table.
		' The DataSet must include a table named "ProductExpiry"
		Try

		Dim aryClauses As New List(Of String)

		' Initialise the command text
		Dim strSql As String = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

		' Build the WHERE clause, including a matching WHERE condition for each supplied sql parameter
		For Each spParam As SqlClient.SqlParameter In aspParams
			' The parameter name serves twice: as the placeholder, and with '@' trimmed as the
			' column name. "@fldPackageCode" becomes "[fldPackageCode] = @fldPackageCode". Without
			' the leading '@', the placeholder would not match any parameter.
			If Not spParam.ParameterName.StartsWith("@") Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			End If
			' Add the bracketed field name:
			aryClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
		Next

		' With no parameters no WHERE is written, so every row of the table is loaded. This guard
		' prevents a bare " WHERE " being left in the statement.
		If aryClauses.Count > 0 Then
			strSql &= " WHERE " & Join(aryClauses.ToArray, " AND ")
		End If

		' Initialise the command object
		Using Command As New SqlClient.SqlCommand(strSql, scConnection)

			' Set the command timeout
			Command.CommandTimeout = 30

			' Initialise the DataAdapter and fill the dataset
			Command.Parameters.AddRange(aspParams)
			' AddRange attaches the caller's SqlParameter objects to this command. A SqlParameter
			' can belong to only one parameter collection, so callers should pass new instances to
			' each call.
			Using DataAdapter As New SqlClient.SqlDataAdapter(Command)
				DataAdapter.Fill(dsDataSet, "ProductExpiry")
			End Using
		End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & Ex.Message(), Ex)

		End Try
		
	End Sub


	''' <summary>
	''' Same filtering as the Fill overload with parameters, with the result sorted by strOrderBy.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' *** 28/04/2013 Change to ProductExpiry table to accommodate other 
        ' expiry methods (from product code to best before offset).
		' Returns DataSet containing matching rows from the ProductExpiry table.
		' The DataSet must include a table named "ProductExpiry"
		Try

		Dim aryClauses As New List(Of String)

		' Initialise the command text
		Dim strSql As String = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

		' Build the WHERE clause, including a matching WHERE condition for each supplied sql parameter
		For Each spParam As SqlClient.SqlParameter In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			End If
			' Add the bracketed field name:
			aryClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
		Next

		If aryClauses.Count > 0 Then
			strSql &= " WHERE " & Join(aryClauses.ToArray, " AND ")
		End If

		' The ORDER BY must be appended after the optional WHERE clause, because SQL Server
		' rejects the two in the opposite order.
		strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)
		' Initialise the command object
		Using Command As New SqlClient.SqlCommand(strSql, scConnection)

		' Set the command timeout
		Command.CommandTimeout = 30

		' Initialise the DataAdapter and fill the dataset
		Command.Parameters.AddRange(aspParams)
		Using DataAdapter As New SqlClient.SqlDataAdapter(Command)
			DataAdapter.Fill(dsDataSet, "ProductExpiry")
		End Using
		End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & Ex.Message(), Ex)

		End Try
		
	End Sub


	''' <summary>
	''' Filters on each supplied parameter, using LIKE for string values and equality for any other
	''' type. No wildcard is added here, so the caller's string must contain '%' or '_' itself. For
	''' example, "AB%" matches codes starting with AB; plain "AB" matches only "AB".
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' *** 28/04/2013 Change to ProductExpiry table to accommodate other 
        ' expiry methods (from product code to best before offset).
		' Returns DataSet containing matching rows from the ProductExpiry table.
		' The DataSet must include a table named "ProductExpiry"
		Try

		Dim aryClauses As New List(Of String)

		' Initialise the command text
		Dim strSql As String = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

		' Build the WHERE clause, including a matching WHERE condition for each supplied sql parameter
		For Each spParam As SqlClient.SqlParameter In aspParams
			' A DBNull or Nothing value is not a String, so it gets "= @name". Under standard NULL
			' comparison that clause matches no rows.
			If Not spParam.ParameterName.StartsWith("@") Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			End If

			' Check whether the parameter value is a string
			If TypeOf spParam.Value Is String Then
				' Use LIKE to find fields beginning with the specified search string:
				aryClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
			Else
				' Not a string, so don't use LIKE to find fields beginning with the specified search string:
				aryClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
			End If
		Next

		If aryClauses.Count > 0 Then
			strSql &= " WHERE " & Join(aryClauses.ToArray, " AND ")
		End If

		' Initialise the command object
		Using Command As New SqlClient.SqlCommand(strSql, scConnection)

		' Set the command timeout
		Command.CommandTimeout = 30
		' Initialise the DataAdapter and fill the dataset
		Command.Parameters.AddRange(aspParams)
		Using DataAdapter As New SqlClient.SqlDataAdapter(Command)
			DataAdapter.Fill(dsDataSet, "ProductExpiry")
		End Using
		End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & Ex.Message(), Ex)

		End Try
		
	End Sub


	''' <summary>
	''' Same LIKE and equality filtering as FillLike, with the result sorted by strOrderBy.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' *** 28/04/2013 Change to ProductExpiry table to accommodate other 
        ' expiry methods (from product code to best before offset).
		' Returns DataSet containing matching rows from the ProductExpiry table.
		' The DataSet must include a table named "ProductExpiry"
		Try

		Dim aryClauses As New List(Of String)

		' Initialise the command text
		Dim strSql As String = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

		' Build the WHERE clause, including a matching WHERE condition for each supplied sql parameter
		For Each spParam As SqlClient.SqlParameter In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			End If

			' Check whether the parameter value is a string
			If TypeOf spParam.Value Is String Then
				' Use LIKE to find fields beginning with the specified search string:
				aryClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
			Else
				' Not a string, so don't use LIKE to find fields beginning with the specified search string:
				aryClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
			End If
		Next

		If aryClauses.Count > 0 Then
			strSql &= " WHERE " & Join(aryClauses.ToArray, " AND ")
		End If

		' Appended after the WHERE clause, which SQL Server requires.
		strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)
		' Initialise the command object
		Using Command As New SqlClient.SqlCommand(strSql, scConnection)

		' Set the command timeout
		Command.CommandTimeout = 30
		' Initialise the DataAdapter and fill the dataset
		Command.Parameters.AddRange(aspParams)
		Using DataAdapter As New SqlClient.SqlDataAdapter(Command)
			DataAdapter.Fill(dsDataSet, "ProductExpiry")
		End Using
		End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & Ex.Message(), Ex)

		End Try
		
	End Sub


	''' <summary>
	''' Loads the rule matching all three key values on the caller's connection. The connection's
	''' open or closed state is handled as in the other caller-connection overloads.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlClient.SqlConnection, ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String)
		' *** 28/04/2013 Change to ProductExpiry table to accommodate other 
        ' expiry methods (from product code to best before offset).
		' Returns DataSet containing matching rows from the ProductExpiry table.
		' The DataSet must include a table named "ProductExpiry"
		' *** 2012-07-17 Support for removing package
		Try

		' Initialise the command text
		Dim strSql As String = "SELECT [fldProductCode]," & _
				" [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]" & _
				   " WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

		' Initialise the command object
		Using Command As New SqlClient.SqlCommand(strSql, scConnection)

		' Set the command timeout
		Command.CommandTimeout = 30
		' Add parameters
		Command.Parameters.AddWithValue("@fldProductCode", _
		 strfldProductCode)
			Command.Parameters.AddWithValue("@fldProductFresh", _
		 blnfldProductFresh)
		Command.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
		' Initialise the DataAdapter and fill the dataset
		Using DataAdapter As New SqlClient.SqlDataAdapter(Command)
			DataAdapter.Fill(dsDataSet, "ProductExpiry")
		End Using
		End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & Ex.Message(), Ex)

		End Try
		
	End Sub


	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlClient.SqlConnection, ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String)
		' *** 28/04/2013 Change to ProductExpiry table to accommodate other 
        ' expiry methods (from product code to best before offset).
		' Returns DataSet containing matching rows from the ProductExpiry table.
		' The DataSet must include a table named "ProductExpiry"
		' *** 2012-07-17 Support for removing package
		Try

		' Initialise the command text
		Dim strSql As String = "SELECT [fldProductCode]," & _
				" [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]" & _
				   " WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode" & _
				   " ORDER BY " & SafeOrderBy(strOrderBy)

		' Initialise the command object
		Using Command As New SqlClient.SqlCommand(strSql, scConnection)

		' Set the command timeout
		Command.CommandTimeout = 30
		' Add parameters
		Command.Parameters.AddWithValue("@fldProductCode", _
		 strfldProductCode)
		Command.Parameters.AddWithValue("@fldProductFresh", _
		 blnfldProductFresh)
		Command.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
		' Initialise the DataAdapter and fill the dataset
		Using DataAdapter As New SqlClient.SqlDataAdapter(Command)
			DataAdapter.Fill(dsDataSet, "ProductExpiry")
		End Using
		End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & Ex.Message(), Ex)

		End Try
		
	End Sub


	''' <summary>
	''' Loads every row on the caller's connection inside stTransaction. When the connection has an
	''' active transaction, SqlCommand must be given that transaction or the query fails, so
	''' stTransaction must belong to scConnection.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		' *** 28/04/2013 Change to ProductExpiry table to accommodate other 
        ' expiry methods (from product code to best before offset).
		' Returns DataSet containing matching rows from the ProductExpiry table.
		' The DataSet must include a table named "ProductExpiry"
		
		Try

		' Initialise the command text
		Dim strSql As String = "SELECT [fldProductCode]," & _
				" [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

		' Initialise the command object
		Using Command As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

		' Set the command timeout
		Command.CommandTimeout = 30
		' Initialise the DataAdapter and fill the dataset
		Using DataAdapter As New SqlClient.SqlDataAdapter(Command)
			DataAdapter.Fill(dsDataSet, "ProductExpiry")
		End Using
		End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & Ex.Message(), Ex)

		End Try
		
	End Sub


	''' <summary>
	''' Transactional variant of the sorted load of every row.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		' *** 28/04/2013 Change to ProductExpiry table to accommodate other 
        ' expiry methods (from product code to best before offset).
		' Returns DataSet containing matching rows from the ProductExpiry table.
		' The DataSet must include a table named "ProductExpiry"
		
		Try

		' Initialise the command text
		Dim strSql As String = "SELECT [fldProductCode]," & _
				" [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]" & _
				   " ORDER BY " & SafeOrderBy(strOrderBy)

		' Initialise the command object
		Using Command As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
		' Set the command timeout
		Command.CommandTimeout = 30

		' Initialise the DataAdapter and fill the dataset
		Using DataAdapter As New SqlClient.SqlDataAdapter(Command)
			DataAdapter.Fill(dsDataSet, "ProductExpiry")
		End Using
		End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & Ex.Message(), Ex)

		End Try
		
	End Sub


	''' <summary>
	''' Transactional variant of the equality filter built from the supplied parameters.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' *** 28/04/2013 Change to ProductExpiry table to accommodate other 
        ' expiry methods (from product code to best before offset).
		' Returns DataSet containing matching rows from the ProductExpiry table.
		' The DataSet must include a table named "ProductExpiry"
		Try

		Dim aryClauses As New List(Of String)

		' Initialise the command text
		Dim strSql As String = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

		' Build the WHERE clause, including a matching WHERE condition for each supplied sql parameter
		For Each spParam As SqlClient.SqlParameter In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			End If
			' Add the bracketed field name:
			aryClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
		Next

		If aryClauses.Count > 0 Then
			strSql &= " WHERE " & Join(aryClauses.ToArray, " AND ")
		End If

		' Initialise the command object
		Using Command As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

		' Set the command timeout
		Command.CommandTimeout = 30
		' Initialise the DataAdapter and fill the dataset
		Command.Parameters.AddRange(aspParams)
		Using DataAdapter As New SqlClient.SqlDataAdapter(Command)
			DataAdapter.Fill(dsDataSet, "ProductExpiry")
		End Using
		End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & Ex.Message(), Ex)

		End Try
		
	End Sub


	''' <summary>
	''' Transactional variant of the filtered and sorted load.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' *** 28/04/2013 Change to ProductExpiry table to accommodate other 
        ' expiry methods (from product code to best before offset).
		' Returns DataSet containing matching rows from the ProductExpiry table.
		' The DataSet must include a table named "ProductExpiry"
		Try

		Dim aryClauses As New List(Of String)

		' Initialise the command text
		Dim strSql As String = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

		' Build the WHERE clause, including a matching WHERE condition for each supplied sql parameter
		For Each spParam As SqlClient.SqlParameter In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			End If
			' Add the bracketed field name:
			aryClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
		Next

		If aryClauses.Count > 0 Then
			strSql &= " WHERE " & Join(aryClauses.ToArray, " AND ")
		End If

		strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)
		' Initialise the command object
		Using Command As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

		' Set the command timeout
		Command.CommandTimeout = 30
		' Initialise the DataAdapter and fill the dataset
		Command.Parameters.AddRange(aspParams)
		Using DataAdapter As New SqlClient.SqlDataAdapter(Command)
			DataAdapter.Fill(dsDataSet, "ProductExpiry")
		End Using
		End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & Ex.Message(), Ex)

		End Try
		
	End Sub


	''' <summary>
	''' Transactional variant of FillLike. String values still need their own wildcards.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' *** 28/04/2013 Change to ProductExpiry table to accommodate other 
        ' expiry methods (from product code to best before offset).
		' Returns DataSet containing matching rows from the ProductExpiry table.
		' The DataSet must include a table named "ProductExpiry"
		
		Try

		Dim aryClauses As New List(Of String)

		' Initialise the command text
		Dim strSql As String = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

		' Build the WHERE clause, including a matching WHERE condition for each supplied sql parameter
		For Each spParam As SqlClient.SqlParameter In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			End If

			' Check whether the parameter value is a string
			If TypeOf spParam.Value Is String Then
				' Use LIKE to find fields beginning with the specified search string:
				aryClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
			Else
				' Not a string, so don't use LIKE to find fields beginning with the specified search string:
				aryClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
			End If
		Next

		If aryClauses.Count > 0 Then
			strSql &= " WHERE " & Join(aryClauses.ToArray, " AND ")
		End If

		' Initialise the command object
		Using Command As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

		' Set the command timeout
		Command.CommandTimeout = 30
		' Initialise the DataAdapter and fill the dataset
		Command.Parameters.AddRange(aspParams)
		Using DataAdapter As New SqlClient.SqlDataAdapter(Command)
			DataAdapter.Fill(dsDataSet, "ProductExpiry")
		End Using
		End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & Ex.Message(), Ex)

		End Try
		
	End Sub


	''' <summary>
	''' Transactional variant of FillLikeSort.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' *** 28/04/2013 Change to ProductExpiry table to accommodate other 
        ' expiry methods (from product code to best before offset).
		' Returns DataSet containing matching rows from the ProductExpiry table.
		' The DataSet must include a table named "ProductExpiry"
		
		Try

		Dim aryClauses As New List(Of String)

		' Initialise the command text
		Dim strSql As String = "SELECT [fldProductCode], [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]"

		' Build the WHERE clause, including a matching WHERE condition for each supplied sql parameter
		For Each spParam As SqlClient.SqlParameter In aspParams
			If Not spParam.ParameterName.StartsWith("@") Then
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			End If

			' Check whether the parameter value is a string
			If TypeOf spParam.Value Is String Then
				' Use LIKE to find fields beginning with the specified search string:
				aryClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & spParam.ParameterName)
			Else
				' Not a string, so don't use LIKE to find fields beginning with the specified search string:
				aryClauses.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
			End If
		Next

		If aryClauses.Count > 0 Then
			strSql &= " WHERE " & Join(aryClauses.ToArray, " AND ")
		End If

		strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)
		' Initialise the command object
		Using Command As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

		' Set the command timeout
		Command.CommandTimeout = 30
		' Initialise the DataAdapter and fill the dataset
		Command.Parameters.AddRange(aspParams)
		Using DataAdapter As New SqlClient.SqlDataAdapter(Command)
			DataAdapter.Fill(dsDataSet, "ProductExpiry")
		End Using
		End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & Ex.Message(), Ex)

		End Try
		
	End Sub


	''' <summary>
	''' Transactional variant of the three-key load.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String)
		' *** 28/04/2013 Change to ProductExpiry table to accommodate other 
        ' expiry methods (from product code to best before offset).
		' Returns DataSet containing matching rows from the ProductExpiry table.
		' The DataSet must include a table named "ProductExpiry"
		' *** 2012-07-17 Support for removing package
		Try

		' Initialise the command text
		Dim strSql As String = "SELECT [fldProductCode]," & _
				" [fldProductFresh], [fldPackageCode], [fldProductBestBeforeOffset] FROM [ProductExpiry]" & _
				   " WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"

		' Initialise the command object
		Using Command As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

		' Set the command timeout
		Command.CommandTimeout = 30
		' Add parameters
		Command.Parameters.AddWithValue("@fldProductCode", _
		 strfldProductCode)
			Command.Parameters.AddWithValue("@fldProductFresh", _
		 blnfldProductFresh)
		Command.Parameters.AddWithValue("@fldPackageCode", strfldPackageCode)
		' Initialise the DataAdapter and fill the dataset
		Using DataAdapter As New SqlClient.SqlDataAdapter(Command)
			DataAdapter.Fill(dsDataSet, "ProductExpiry")
		End Using
		End Using

		Catch Ex As System.Threading.ThreadAbortException
			Throw

		Catch Ex As Exception
			Throw New ApplicationException("clsDbProductExpiry.Fill: Error retrieving data from table ""ProductExpiry"": " & Ex.Message(), Ex)

		End Try
		
	End Sub


	''' <summary>
	''' Checks the ORDER BY text against a column-list pattern, because ORDER BY cannot be passed as
	''' a SQL parameter and this text is concatenated straight into the statement. Allowed are
	''' column names, each with an optional ASC or DESC. So "[fldProductCode] ASC, fldPackageCode
	''' DESC" passes, but "fldProductCode; x" fails on the ';'. Quotes, hyphens and parentheses are
	''' rejected the same way.
	''' </summary>
	Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
		' Only allow column names, brackets, commas and sort directions in the ORDER BY clause
		If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
			' This exception is raised inside each caller's Try, so callers receive it wrapped in
			' their ApplicationException, not as an ArgumentException.
			Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
		End If
		' Nothing and "" both pass, and because every caller has already written " ORDER BY "
		' before this text, they come back as a term that leaves the rows unsorted.
		Return OrderByTerm(strOrderBy)
	End Function

#End Region

#Region " Delete "

	''' <summary>
	''' Deletes the rule matching all three key values. When no row matches, ExecuteNonQuery affects
	''' nothing, and because its count is discarded the call returns without error.
	''' </summary>
	Friend Shared Overloads Sub Delete(ByVal strfldProductCode As String, ByVal blnfldProductFresh As Boolean, ByVal strfldPackageCode As String)
	' Delete fields from the ProductExpiry table where the primary key field(s)
	' match those specified
        Try
            ' *** 2017-05-26 Incident 20325
            Dim strSQLTemp As String = _
             "DELETE FROM [ProductExpiry] WHERE [fldProductCode] = @fldProductCode AND [fldProductFresh] = @fldProductFresh AND [fldPackageCode] = @fldPackageCode"


            ' Open the data connection
            Using cnConnection As New SqlClient.SqlConnection( _
             modGlobals.Connection.PcsConnectionString)
                ' This method opens its own connection, so the delete commits on its own and
                ' cannot take part in a caller's transaction.
                cnConnection.Open()

                ' Initialise the command object for this data connection
                Using cmdDelete As New SqlClient.SqlCommand( _
                 strSQLTemp, cnConnection)

                    ' Set the command timeout
                    cmdDelete.CommandTimeout = 30

                    ' Add parameters
                    cmdDelete.Parameters.AddWithValue( _
                     "@fldProductCode", strfldProductCode)
                    cmdDelete.Parameters.AddWithValue( _
                     "@fldProductFresh", blnfldProductFresh)
                    cmdDelete.Parameters.AddWithValue( _
                     "@fldPackageCode", strfldPackageCode)

                    ' Delete the record from the data table
                    cmdDelete.ExecuteNonQuery()

                End Using

                cnConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' Let thread aborts pass through without wrapping, as in the Fill methods.
            Throw

        Catch Ex As Exception
            ' Any database failure reaches callers as an ApplicationException, with the original
            ' error kept as InnerException.
            Throw New ApplicationException( _
             "clsDbProductExpiry.Delete: Error deleting data from table ""ProductExpiry"": " & _
             Ex.Message(), Ex)

        End Try

    End Sub

#End Region

End Class
