Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosPriceBreak

#Region "Fill methods..."
#Region "Fill by fields"
	''' <summary>
	''' Every method in this class reads the same twelve columns into a DataSet table named
	''' "PosPriceBreak", so results from different overloads can be loaded into one table.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		' Fills a DataSet with rows that match the like conditions provided then sorted 
		' as specified in the Order By clause, querying with the default connection string 
		' and default select command.
		Try
			Dim sSQL As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] FROM [PosPriceBreak]"
			Dim arrWhere As New List(Of String)
			Dim aspParam As SqlParameter
			For Each aspParam In aspParams
				' This check runs before any SQL is built, so a bad name fails without touching
				' the database. An element that is Nothing throws here, and an array passed as
				' Nothing throws in the loop. Both are wrapped like any other error.
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					' The parameter name without its "@" is used as the column name, so "@Grade"
					' filters [Grade]. Only String values get LIKE; any other type, DBNull
					' included, gets an equality test. The caller supplies any % or _ wildcards; a
					' pattern without them must match the whole value.
					arrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					arrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			' With no parameters there is no WHERE clause and every row is returned. Several
			' parameters are joined with AND, so a row must match all of them.
			If arrWhere.Count > 0 Then sSQL &= " WHERE " & Join(arrWhere.ToArray, " AND ")
			' strOrderBy is placed after ORDER BY exactly as given. It must be a column list in
			' SQL syntax, e.g. "[Name], [StartDate] DESC", or the server rejects the query and the
			' ApplicationException below is raised. An empty value leaves the rows unsorted.
			sSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' This method opens and owns this connection. The Using block closes it even when
				' Fill throws, so no connection is left open.
				scConnection.Open()
				Using scCommand As New SqlCommand(sSQL, scConnection)
					' The limit is in seconds. A longer query ends with a SqlException, which is
					' wrapped below.
					scCommand.CommandTimeout = 30
					' AddRange attaches the caller's own SqlParameter objects to this command. A
					' parameter can belong to only one parameter collection, so passing the same
					' instances to a later call throws.
					scCommand.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(scCommand)
						' Fill adds rows to the "PosPriceBreak" table in the DataSet and creates
						' that table if it is absent. Rows already there are kept. A row with a
						' matching key replaces an existing row only when that DataTable has a
						' primary key; otherwise a repeat call adds duplicates.
						daAdapter.Fill(dsDataSet, "PosPriceBreak")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' The abort is rethrown unchanged so it keeps its type instead of being wrapped in
			' ApplicationException by the handler below.
			Throw
		Catch ex As Exception
			' Every other failure, such as an unknown column name, a timeout or bad ORDER BY text,
			' is wrapped with the table name. The original exception stays in InnerException.
			Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
		End Try
	End Sub
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal guidPriceBreakID As Guid)
		' Fills a DataSet with a row that matches the specified primary key, querying with
		' the default connection string and default select command.
		Try
			Dim sSQL As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] FROM [PosPriceBreak] WHERE [PriceBreakID] = @PriceBreakID"
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(sSQL, scConnection)
					scCommand.CommandTimeout = 30
					' AddWithValue infers the SQL type uniqueidentifier from the Guid.
					scCommand.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)
					Using daAdapter As New SqlDataAdapter(scCommand)
						daAdapter.Fill(dsDataSet, "PosPriceBreak")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
		End Try
	End Sub
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal guidPriceBreakID As Guid)
		' Fills a DataSet with a row that matches the specified primary key, querying with
		' the default connection string and default select command, and sorted alphabetically
		' as specified by Order By clause.
		Try
			' The ORDER BY follows the key filter, and strOrderBy has the same rules as in
			' FillLikeSort.
			Dim sSQL As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] FROM [PosPriceBreak] WHERE [PriceBreakID] = @PriceBreakID ORDER BY " & OrderByTerm(strOrderBy)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(sSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)
					Using daAdapter As New SqlDataAdapter(scCommand)
						daAdapter.Fill(dsDataSet, "PosPriceBreak")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
		End Try
	End Sub
#End Region ' Fill by fields

#Region "With supplied connection"
	''' <summary>
	''' There is no filter, so every row is returned, in no guaranteed order.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
		' Fills a DataSet with all rows in the base table, querying with the supplied 
		' connection and default select command.
		Try
			Dim sSQL As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] FROM [PosPriceBreak]"
			' The supplied connection is left in the state it arrived in. If it is closed,
			' SqlDataAdapter.Fill opens it and closes it again; if it is open, it stays open and
			' the caller keeps ownership. No transaction is set here, so this fails on a
			' connection with a pending transaction.
			Using scCommand As New SqlCommand(sSQL, scConnection)
				scCommand.CommandTimeout = 30
				Using daAdapter As New SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "PosPriceBreak")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
		End Try
	End Sub
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
		' Fills a DataSet with all the rows in the base table, querying with the specified
		' connection and the default select command, and sorted alphabetically 
		' as specified in the Order By clause.
		Try
			Dim sSQL As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] FROM [PosPriceBreak] ORDER BY " & OrderByTerm(strOrderBy)
			Using scCommand As New SqlCommand(sSQL, scConnection)
				scCommand.CommandTimeout = 30
				Using daAdapter As New SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "PosPriceBreak")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Unlike FillLike, every parameter here is compared with =, even a String value.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Fills a DataSet with rows that match the where conditions provided, querying with 
		' the supplied connection and the default select command.
		Try
			Dim sSQL As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] FROM [PosPriceBreak]"
			Dim arrWhere As New List(Of String)
			Dim aspParam As SqlParameter
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				' Every value, strings included, is compared with =. A DBNull value gives "=
				' NULL", which matches no row under SQL Server's default ANSI_NULLS setting.
				arrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If arrWhere.Count > 0 Then sSQL &= " WHERE " & Join(arrWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(sSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "PosPriceBreak")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
		End Try
	End Sub
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Fills a DataSet with rows that match the specified where conditions, querying with 
		' the supplied connection and the default select command, and sorted as 
		' specified in the Order By clause.
		Try
			Dim sSQL As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] FROM [PosPriceBreak]"
			Dim arrWhere As New List(Of String)
			Dim aspParam As SqlParameter
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				arrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If arrWhere.Count > 0 Then sSQL &= " WHERE " & Join(arrWhere.ToArray, " AND ")
			sSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using scCommand As New SqlCommand(sSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "PosPriceBreak")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Strings are matched with LIKE and other values with =, as in FillLikeSort. There is no ORDER
	''' BY here, so the server does not guarantee any row order.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Fills a DataSet with rows that match the like conditions provided, querying with 
		' the supplied connection and the default select command.
		Try
			Dim sSQL As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] FROM [PosPriceBreak]"
			Dim arrWhere As New List(Of String)
			Dim aspParam As SqlParameter
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					arrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					arrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If arrWhere.Count > 0 Then sSQL &= " WHERE " & Join(arrWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(sSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "PosPriceBreak")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
		End Try
	End Sub
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Fills a DataSet with rows that match the like conditions provided then sorted 
		' as specified in the Order By clause, querying with the supplied connection
		' and the default select command.
		Try
			Dim sSQL As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] FROM [PosPriceBreak]"
			Dim arrWhere As New List(Of String)
			Dim aspParam As SqlParameter
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					arrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					arrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If arrWhere.Count > 0 Then sSQL &= " WHERE " & Join(arrWhere.ToArray, " AND ")
			sSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using scCommand As New SqlCommand(sSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "PosPriceBreak")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' The key is matched with =. At most the rows holding that key are added, and an unknown key
	''' adds nothing without raising an error.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal guidPriceBreakID As Guid)
		' Fills a DataSet with a row that matches the specified primary key, querying with
		' the supplied connection and default select command.
		Try
			Dim sSQL As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] FROM [PosPriceBreak] WHERE [PriceBreakID] = @PriceBreakID"
			Using scCommand As New SqlCommand(sSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)
				Using daAdapter As New SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "PosPriceBreak")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
		End Try
	End Sub
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidPriceBreakID As Guid)
		' Fills a DataSet with a row that matches the specified primary key, querying with
		' the supplied connection and default select command, and sorted alphabetically
		' as specified by Order By clause.
		Try
			Dim sSQL As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] FROM [PosPriceBreak] WHERE [PriceBreakID] = @PriceBreakID ORDER BY " & OrderByTerm(strOrderBy)
			Using scCommand As New SqlCommand(sSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)
				Using daAdapter As New SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "PosPriceBreak")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
		End Try
	End Sub
#End Region ' With supplied connection

#Region "With transaction"
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		' Fills a DataSet with all rows in the base table, querying with the supplied 
		' transaction object and default select command.
		Try
			Dim sSQL As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] FROM [PosPriceBreak]"
			' A command on a connection with a pending local transaction must carry that
			' transaction, or executing it throws InvalidOperationException. stTransaction must
			' belong to scConnection.
			Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using daAdapter As New SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "PosPriceBreak")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
		End Try
	End Sub
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		' Fills a DataSet with all the rows in the base table, querying with the specified
		' transaction object and the default select command, and sorted alphabetically 
		' as specified in the Order By clause.
		Try
			Dim sSQL As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] FROM [PosPriceBreak] ORDER BY " & OrderByTerm(strOrderBy)
			Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using daAdapter As New SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "PosPriceBreak")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Like the supplied-connection overload, this uses equality only; the transaction is the only
	''' difference.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' Fills a DataSet with rows that match the where conditions provided, querying with 
		' the supplied transaction object and the default select command.
		Try
			Dim sSQL As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] FROM [PosPriceBreak]"
			Dim arrWhere As New List(Of String)
			Dim aspParam As SqlParameter
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				arrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If arrWhere.Count > 0 Then sSQL &= " WHERE " & Join(arrWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "PosPriceBreak")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
		End Try
	End Sub
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' Fills a DataSet with rows that match the specified where conditions, querying with 
		' the supplied transaction object and the default select command, and sorted as 
		' specified in the Order By clause.
		Try
			Dim sSQL As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] FROM [PosPriceBreak]"
			Dim arrWhere As New List(Of String)
			Dim aspParam As SqlParameter
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				arrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next
			If arrWhere.Count > 0 Then sSQL &= " WHERE " & Join(arrWhere.ToArray, " AND ")
			sSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "PosPriceBreak")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' String values use LIKE and other values use =, inside the caller's transaction, with no
	''' guaranteed row order.
	''' </summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		' Fills a DataSet with rows that match the like conditions provided, querying with 
		' the supplied transaction object and the default select command.
		Try
			Dim sSQL As String = "SELECT [PriceBreakID], [Name], [CategoryID], [TypeID], [LocationID], [Grade], [Package], [ShelfSize], [StartDate], [EndDate], [AvailableDays], [Active] FROM [PosPriceBreak]"
			Dim arrWhere As New List(Of String)
			Dim aspParam As SqlParameter
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				If TypeOf aspParam.Value Is String Then
					arrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					arrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next
			If arrWhere.Count > 0 Then sSQL &= " WHERE " & Join(arrWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(scCommand)
					daAdapter.Fill(dsDataSet, "PosPriceBreak")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & ex.Message, ex)
		End Try
	End Sub
#End Region ' With transaction
#End Region ' Fill methods...

End Class
