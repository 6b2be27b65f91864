Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGoodsDespatched

#Region "Select"

#Region "GetRecordLike"

''' <summary>
''' Returns a new typed dataset whose table "GoodsDespatched" holds the rows matching every
''' parameter. It runs on the caller's connection and, when one is given, the caller's transaction.
''' If a local transaction is pending on that connection, stTransaction must be that transaction or
''' the command is rejected.
''' </summary>
Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatched
	Dim dsDataSet As clsDsGoodsDespatched
	Try
		' Only use the "like" clause when the filter parameter contains a string.
		Dim strSQL As String
		Dim spParam As SqlParameter

		' Build filter string
		Dim strFilter As New List(Of String)

		strSQL = _
		  "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
		  "FROM [GoodsDespatched]"

		' Each parameter object is later added to this command as it is. An SqlParameter can
		' belong to only one command's collection at a time, so an instance already attached to
		' another command is refused.
		For Each spParam In aspParams
			' Check parameter name
			If spParam.ParameterName.StartsWith("@") = False Then
				' The leading '@' is required because the same name is written into the SQL as the
				' placeholder. One bad name stops the whole query before any database work is
				' done.
				Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
			End If

			' String values become LIKE tests, so the caller supplies any wildcards. "AB%" matches
			' every value starting with AB, and a value with no wildcard acts as an exact match.
			If TypeOf spParam.Value Is String Then
				' The parameter name doubles as the column name, so "@fldOperatorCode" gives
				' "[fldOperatorCode] LIKE @fldOperatorCode". Trim strips '@' from both ends, and
				' what remains must be a column of GoodsDespatched.
				strFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
			Else
				' Every value that is not a String is compared with '=', including numbers, dates,
				' booleans and DBNull. Under ANSI null rules, a DBNull value matches no row.
				strFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			End If
		Next
		' End of build filter string

		' Use filter string, if applicable.
		If strFilter.Count > 0 Then
			' The conditions are joined with AND, so each extra parameter narrows the result. For
			' example, two parameters give "WHERE [a] LIKE @a AND [b] = @b". With no parameters
			' there is no WHERE clause and every row is returned.
			strSQL &= " WHERE " & Join(strFilter.ToArray(), " AND ")
		End If

		' The dataset to be filled with.

		' Create Instance of Connection and Command Object
		Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
			' Set the command timeout, otherwise the default (30 seconds) will be used.
			cmdCommand.CommandTimeout = 30

			' Add Parameters to Command Object.
			cmdCommand.Parameters.AddRange(aspParams)

			' Create the DataAdapter & DataSet.
			Using daAdapter As New SqlDataAdapter(cmdCommand)
				' Create an instance of a DataSet.
				dsDataSet = New clsDsGoodsDespatched()

				' Fill the DataSet.
				daAdapter.Fill(dsDataSet, "GoodsDespatched")
			End Using ' DataAdapater
		End Using ' Command

	Catch exError As System.Threading.ThreadAbortException
		' A thread abort is passed on unchanged rather than being wrapped as an
		' ApplicationException.
		Throw
	Catch exError As Exception
		' Any other failure, such as a bad parameter name or an unknown column, surfaces as an
		' ApplicationException. The original exception is kept as InnerException.
		Throw New ApplicationException("clsDbGoodsDespatched.GetRecord: Error retrieving data from table ""GoodsDespatched"": " & exError.Message, exError)
	End Try

	' This line is only reached when the fill succeeded. Every failure leaves by an exception, so
	' the result is never Nothing.
	Return dsDataSet
End Function ' GetRecord.

#End Region ' GetRecordLike

#Region "Fill - DataSet Only"
#Region "Fill - DataSet Only - All Records"

	''' <summary>
	''' Procedure to fill a DataSet with the specified records from the GoodsDespatched table.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		' Reads every row on a connection that is opened and disposed here. Rows go into the
		' caller's "GoodsDespatched" table. If that table has a primary key, rows with matching
		' keys are overwritten. Without one, each repeated call appends the rows again.
		Try
			Dim strSQL As String

			' The SQL SELECT statement.
			strSQL = _
			  "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
			  "FROM [GoodsDespatched]"
			' The connection to use.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' Open the connection.
				scConnection.Open()

				' Create Instance of Command Object
				Using cmdCommand As New SqlCommand(strSQL, scConnection)
					' Set the command timeout, otherwise the default (30 seconds) will be used.
					cmdCommand.CommandTimeout = 30
					' Create the DataAdapter & DataSet.
					Using daAdapter As New SqlDataAdapter(cmdCommand)
						' Fill the DataSet.
						daAdapter.Fill(dsDataSet, "GoodsDespatched")
					End Using ' daAdapater
				End Using ' cmdCommand
				' The Using block still disposes the connection if Fill throws before this line is
				' reached.
				scConnection.Close()
			End Using ' scConnection
		Catch exError As System.Threading.ThreadAbortException
			' A thread abort is passed on unchanged rather than being wrapped.
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & exError.Message, exError)
		End Try
	End Sub ' Fill.

	''' <summary>
	''' Procedure to fill a DataSet with all of the records from the GoodsDespatched table, in the specified order.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill.</param>
	''' <param name="strOrderBy">Order by clause</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		' strOrderBy is pasted into the SQL text, not sent as a parameter. It must therefore be a
		' valid ORDER BY list such as "[fldGoodsDespatchedDate] DESC".
		Try
			Dim strSQL As String

			' The SQL SELECT statement.
			strSQL = _
			  "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
			  "FROM [GoodsDespatched] " & _
			  "ORDER BY " & OrderByTerm(strOrderBy)
			' The connection to use.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' Open the connection.
				scConnection.Open()

				' Create Instance of Command Object
				Using cmdCommand As New SqlCommand(strSQL, scConnection)
					' Set the command timeout, otherwise the default (30 seconds) will be used.
					cmdCommand.CommandTimeout = 30
					' Create the DataAdapter & DataSet.
					Using daAdapter As New SqlDataAdapter(cmdCommand)
						' Fill the DataSet.
						daAdapter.Fill(dsDataSet, "GoodsDespatched")
					End Using ' daAdapater
				End Using ' cmdCommand
				scConnection.Close()
			End Using ' scConnection
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & exError.Message, exError)
		End Try
	End Sub ' FillSort.

#End Region ' All Records
#Region "Fill - DataSet Only - Criteria"

	''' <summary>
	''' Procedure to fill a DataSet with the specified records from the GoodsDespatched table.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill.</param>
	''' <param name="aspParams">List of parameters to filter the records.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		' Unlike FillLike, string values here are compared with '=', so '%' and '_' match only
		' themselves. Each parameter name, minus its '@', must be a column of GoodsDespatched.
		' With no parameters, every row is read.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter

			' Build filter string
			Dim strFilter As New List(Of String)

			strSQL = _
			  "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
			  "FROM [GoodsDespatched]"

			For Each spParam In aspParams
				' Check parameter name
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' This uses the same naming rule as the LIKE variants. For example,
				' "@fldGoodsDespatchedOrderNo" gives "[fldGoodsDespatchedOrderNo] =
				' @fldGoodsDespatchedOrderNo".
				strFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' End of build filter string

			' Use filter string, if applicable.
			If strFilter.Count > 0 Then
				strSQL &= " WHERE " & Join(strFilter.ToArray(), " AND ")
			End If

			' The connection to use.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' Open the connection.
				scConnection.Open()

				' Create Instance of Command Object
				Using cmdCommand As New SqlCommand(strSQL, scConnection)
					' Set the command timeout, otherwise the default (30 seconds) will be used.
					cmdCommand.CommandTimeout = 30

					' Add Parameters to Command Object.
					cmdCommand.Parameters.AddRange(aspParams)

					' Create the DataAdapter & DataSet.
					Using daAdapter As New SqlDataAdapter(cmdCommand)
						' Fill the DataSet.
						daAdapter.Fill(dsDataSet, "GoodsDespatched")
					End Using ' DataAdapater
				End Using ' Command
				scConnection.Close()
			End Using ' Connection
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & exError.Message, exError)
		End Try
	End Sub ' Fill.

	''' <summary>
	''' Procedure to fill a DataSet with the specified records from the GoodsDespatched table, in the specified order.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill.</param>
	''' <param name="strOrderBy">Order by clause</param>
	''' <param name="aspParams">List of parameters to filter the records.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		' This is an exact-match filter on its own connection, sorted by strOrderBy. The order
		' text is raw SQL and goes in unchecked.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter

			' Build filter string
			Dim strFilter As New List(Of String)

			strSQL = _
			  "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
			  "FROM [GoodsDespatched]"

			For Each spParam In aspParams
				' Check parameter name
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				strFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' End of build filter string

			' Use filter string, if applicable.
			If strFilter.Count > 0 Then
				' The WHERE clause must come before ORDER BY, so the filter is appended before the
				' order clause is added.
				strSQL &= " WHERE " & Join(strFilter.ToArray(), " AND ")
			End If

			' Add order by clause 
			strSQL = strSQL & _
			  " ORDER BY " & OrderByTerm(strOrderBy)

			' The connection to use.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' Open the connection.
				scConnection.Open()

				' Create Instance of Command Object
				Using cmdCommand As New SqlCommand(strSQL, scConnection)
					' Set the command timeout, otherwise the default (30 seconds) will be used.
					cmdCommand.CommandTimeout = 30

					' Add Parameters to Command Object.
					cmdCommand.Parameters.AddRange(aspParams)

					' Create the DataAdapter & DataSet.
					Using daAdapter As New SqlDataAdapter(cmdCommand)
						' Fill the DataSet.
						daAdapter.Fill(dsDataSet, "GoodsDespatched")
					End Using ' DataAdapater
				End Using ' Command
				scConnection.Close()
			End Using ' Connection
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & exError.Message, exError)
		End Try
	End Sub ' FillSort.

#End Region ' Criteria
#Region "FillLike - DataSet Only - Criteria"

	''' <summary>
	''' Procedure to fill a DataSet with the specified records from the GoodsDespatched table.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill.</param>
	''' <param name="aspParams">List of parameters to filter the records.</param>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		' Uses the same filter rules as GetRecordLike: LIKE for strings, '=' for everything else.
		' It runs on a connection of its own and fills the caller's dataset.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter

			' Build filter string
			Dim strFilter As New List(Of String)

			strSQL = _
			  "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
			  "FROM [GoodsDespatched]"

			For Each spParam In aspParams
				' Check parameter name
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					strFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' End of build filter string

			' Use filter string, if applicable.
			If strFilter.Count > 0 Then
				strSQL &= " WHERE " & Join(strFilter.ToArray(), " AND ")
			End If

			' The connection to use.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' Open the connection.
				scConnection.Open()

				' Create Instance of Command Object
				Using cmdCommand As New SqlCommand(strSQL, scConnection)
					' Set the command timeout, otherwise the default (30 seconds) will be used.
					cmdCommand.CommandTimeout = 30

					' Add Parameters to Command Object.
					cmdCommand.Parameters.AddRange(aspParams)

					' Create the DataAdapter & DataSet.
					Using daAdapter As New SqlDataAdapter(cmdCommand)
						' Fill the DataSet.
						daAdapter.Fill(dsDataSet, "GoodsDespatched")
					End Using ' DataAdapater
				End Using ' Command
				scConnection.Close()
			End Using ' Connection
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & exError.Message, exError)
		End Try
	End Sub ' Fill.

	''' <summary>
	''' Procedure to fill a DataSet with the specified records from the GoodsDespatched table, in the specified order.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill.</param>
	''' <param name="strOrderBy">Order by clause</param>
	''' <param name="aspParams">List of parameters to filter the records.</param>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		' Uses the LIKE filter rules, then ORDER BY strOrderBy. The WHERE clause is built first
		' because ORDER BY must follow it.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter

			' Build filter string
			Dim strFilter As New List(Of String)

			strSQL = _
			  "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
			  "FROM [GoodsDespatched]"

			For Each spParam In aspParams
				' Check parameter name
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					strFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' End of build filter string

			' Use filter string, if applicable.
			If strFilter.Count > 0 Then
				' With no parameters this is skipped, and the ORDER BY applies to every row.
				strSQL &= " WHERE " & Join(strFilter.ToArray(), " AND ")
			End If

			' Add order by clause 
			strSQL = strSQL & _
			  " ORDER BY " & OrderByTerm(strOrderBy)

			' The connection to use.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' Open the connection.
				scConnection.Open()

				' Create Instance of Command Object
				Using cmdCommand As New SqlCommand(strSQL, scConnection)
					' Set the command timeout, otherwise the default (30 seconds) will be used.
					cmdCommand.CommandTimeout = 30

					' Add Parameters to Command Object.
					cmdCommand.Parameters.AddRange(aspParams)

					' Create the DataAdapter & DataSet.
					Using daAdapter As New SqlDataAdapter(cmdCommand)
						' Fill the DataSet.
						daAdapter.Fill(dsDataSet, "GoodsDespatched")
					End Using ' DataAdapater
				End Using ' Command
				scConnection.Close()
			End Using ' Connection
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & exError.Message, exError)
		End Try
	End Sub ' FillSort.

#End Region ' Criteria
#End Region ' Fill - DataSet Only
#Region "Fill - DataSet and Open Connection"
#Region "Fill - DataSet and Open Connection - All Records"

	''' <summary>
	''' Procedure to fill a DataSet with the record from the GoodsDespatched table with the specified Primary Key.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill.</param>
	''' <param name="lngfldGoodsDespatchedID">fldGoodsDespatchedID value.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldGoodsDespatchedID As Long)
		' Looks up one record by fldGoodsDespatchedID. The Long value is sent as bigint. If no row
		' matches, nothing is added to the table.
		Try
			Dim strSQL As String

			' The SQL SELECT statement.
			strSQL = _
			  "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
			  "FROM [GoodsDespatched] " & _
			  "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID"

			' The connection to use.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' Open the connection.
				scConnection.Open()

				' Create Instance of Command Object
				Using cmdCommand As New SqlCommand(strSQL, scConnection)
					' Set the command timeout, otherwise the default (30 seconds) will be used.
					cmdCommand.CommandTimeout = 30

					' Add Parameters to Command Object.
					cmdCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)

					' Create the DataAdapter & DataSet.
					Using daAdapter As New SqlDataAdapter(cmdCommand)
						' Fill the DataSet.
						daAdapter.Fill(dsDataSet, "GoodsDespatched")
					End Using ' DataAdapter
				End Using ' Command
				scConnection.Close()
			End Using ' Connection
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & exError.Message, exError)
		End Try
	End Sub ' Fill.

	''' <summary>
	''' Procedure to fill a DataSet with the record from the GoodsDespatched table with the specified Primary Key, in the specified order.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill.</param>
	''' <param name="strOrderBy">Order by clause</param>
	''' <param name="lngfldGoodsDespatchedID">fldGoodsDespatchedID value.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldGoodsDespatchedID As Long)
		' A key match yields at most one row, so strOrderBy cannot change the result. It must
		' still be valid SQL text, or the query fails.
		Try
			Dim strSQL As String

			' The SQL SELECT statement.
			strSQL = _
			  "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
			  "FROM [GoodsDespatched] " & _
			  "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID" & _
			  " ORDER BY " & OrderByTerm(strOrderBy)

			' The connection to use.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				' Open the connection.
				scConnection.Open()

				' Create Instance of Command Object
				Using cmdCommand As New SqlCommand(strSQL, scConnection)
					' Set the command timeout, otherwise the default (30 seconds) will be used.
					cmdCommand.CommandTimeout = 30

					' Add Parameters to Command Object.
					cmdCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)

					' Create the DataAdapter & DataSet.
					Using daAdapter As New SqlDataAdapter(cmdCommand)
						' Fill the DataSet.
						daAdapter.Fill(dsDataSet, "GoodsDespatched")
					End Using ' DataAdapter
				End Using ' Command
				scConnection.Close()
			End Using ' Connection
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & exError.Message, exError)
		End Try
	End Sub ' FillSort.

#End Region ' All Records
#Region "Fill - DataSet and Open Connection - Criteria"

	''' <summary>
	''' Procedure to fill a DataSet with the specified records from the GoodsDespatched table.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill.</param>
	''' <param name="scConnection">SQL Connection</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
		' Runs on the caller's connection and never closes it. SqlDataAdapter.Fill opens a closed
		' connection and closes it again, so the connection's state is left as it was found. No
		' transaction is set, so this cannot run while a local transaction is pending on that
		' connection.
		Try
			Dim strSQL As String

			' The SQL SELECT statement.
			strSQL = _
			  "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
			  "FROM [GoodsDespatched]"

			' The connection to use.
			' Create Instance of Command Object
			Using cmdCommand As New SqlCommand(strSQL, scConnection)
				' Set the command timeout, otherwise the default (30 seconds) will be used.
				cmdCommand.CommandTimeout = 30

				' Create the DataAdapter & DataSet.
				Using daAdapter As New SqlDataAdapter(cmdCommand)
					' Fill the DataSet.
					daAdapter.Fill(dsDataSet, "GoodsDespatched")
				End Using ' daAdapater
			End Using ' cmdCommand
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & exError.Message, exError)
		End Try
	End Sub ' Fill.

	''' <summary>
	''' Procedure to fill a DataSet with the specified records from the GoodsDespatched table, in the specified order.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill.</param>
	''' <param name="strOrderBy">Order by clause</param>
	''' <param name="scConnection">SQL Connection</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
		' Same connection rules as the Fill overload above. strOrderBy is pasted into the SQL text
		' as it stands.
		Try
			Dim strSQL As String

			' The SQL SELECT statement.
			strSQL = _
			  "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
			  "FROM [GoodsDespatched] " & _
			  "ORDER BY " & OrderByTerm(strOrderBy)

			' The connection to use.
			Using cmdCommand As New SqlCommand(strSQL, scConnection)
				' Set the command timeout, otherwise the default (30 seconds) will be used.
				cmdCommand.CommandTimeout = 30

				' Create the DataAdapter & DataSet.
				Using daAdapter As New SqlDataAdapter(cmdCommand)
					' Fill the DataSet.
					daAdapter.Fill(dsDataSet, "GoodsDespatched")
				End Using ' daAdapater
			End Using ' cmdCommand
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & exError.Message, exError)
		End Try
	End Sub ' FillSort.

	''' <summary>
	''' Procedure to fill a DataSet with the specified records from the GoodsDespatched table.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill.</param>
	''' <param name="scConnection">SQL Connection</param>
	''' <param name="aspParams">List of parameters to filter the records.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Exact-match filter on the caller's connection. Both the connection rules of the
		' unfiltered overload and the naming rule for parameters apply.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter

			' Build filter string
			Dim strFilter As New List(Of String)

			strSQL = _
			  "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
			  "FROM [GoodsDespatched]"

			For Each spParam In aspParams
				' Check parameter name
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Every value is compared with '=' here, including strings.
				strFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' End of build filter string

			' Use filter string, if applicable.
			If strFilter.Count > 0 Then
				strSQL &= " WHERE " & Join(strFilter.ToArray(), " AND ")
			End If

			' The connection to use.
			' Create Instance of Command Object
			Using cmdCommand As New SqlCommand(strSQL, scConnection)
				' Set the command timeout, otherwise the default (30 seconds) will be used.
				cmdCommand.CommandTimeout = 30

				' Add Parameters to Command Object.
				cmdCommand.Parameters.AddRange(aspParams)

				' Create the DataAdapter & DataSet.
				Using daAdapter As New SqlDataAdapter(cmdCommand)
					' Fill the DataSet.
					daAdapter.Fill(dsDataSet, "GoodsDespatched")
				End Using ' DataAdapater
			End Using ' Command
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & exError.Message, exError)
		End Try
	End Sub ' Fill.

	''' <summary>
	''' Procedure to fill a DataSet with the specified records from the GoodsDespatched table, in the specified order.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill.</param>
	''' <param name="strOrderBy">Order by clause</param>
	''' <param name="scConnection">SQL Connection</param>
	''' <param name="aspParams">List of parameters to filter the records.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Exact-match filter on the caller's connection, then ORDER BY strOrderBy.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter

			' Build filter string
			Dim strFilter As New List(Of String)

			strSQL = _
			  "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
			  "FROM [GoodsDespatched]"

			For Each spParam In aspParams
				' Check parameter name
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				strFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' End of build filter string

			' Use filter string, if applicable.
			If strFilter.Count > 0 Then
				strSQL &= " WHERE " & Join(strFilter.ToArray(), " AND ")
			End If

			' Add order by clause 
			strSQL = strSQL & _
			  " ORDER BY " & OrderByTerm(strOrderBy)

			' The connection to use.
			Using cmdCommand As New SqlCommand(strSQL, scConnection)
				' Set the command timeout, otherwise the default (30 seconds) will be used.
				cmdCommand.CommandTimeout = 30

				' Add Parameters to Command Object.
				cmdCommand.Parameters.AddRange(aspParams)

				' Create the DataAdapter & DataSet.
				Using daAdapter As New SqlDataAdapter(cmdCommand)
					' Fill the DataSet.
					daAdapter.Fill(dsDataSet, "GoodsDespatched")
				End Using ' DataAdapater
			End Using ' Command
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & exError.Message, exError)
		End Try
	End Sub ' FillSort.

#End Region ' Criteria
#Region "FillLike - DataSet and Open Connection - Criteria"

	''' <summary>
	''' Procedure to fill a DataSet with the specified records from the GoodsDespatched table.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill.</param>
	''' <param name="scConnection">SQL Connection</param>
	''' <param name="aspParams">List of parameters to filter the records.</param>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Uses the LIKE filter rules on the caller's connection. A string value without wildcards
		' still matches exactly.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter

			' Build filter string
			Dim strFilter As New List(Of String)

			strSQL = _
			  "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
			  "FROM [GoodsDespatched]"

			For Each spParam In aspParams
				' Check parameter name
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Only values of type String switch to LIKE. A number passed as text also becomes
				' a LIKE test.
				If TypeOf spParam.Value Is String Then
					strFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' End of build filter string

			' Use filter string, if applicable.
			If strFilter.Count > 0 Then
				strSQL &= " WHERE " & Join(strFilter.ToArray(), " AND ")
			End If

			' The connection to use.
			Using cmdCommand As New SqlCommand(strSQL, scConnection)
				' Set the command timeout, otherwise the default (30 seconds) will be used.
				cmdCommand.CommandTimeout = 30

				' Add Parameters to Command Object.
				cmdCommand.Parameters.AddRange(aspParams)

				' Create the DataAdapter & DataSet.
				Using daAdapter As New SqlDataAdapter(cmdCommand)
					' Fill the DataSet.
					daAdapter.Fill(dsDataSet, "GoodsDespatched")
				End Using ' DataAdapater
			End Using ' Command
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & exError.Message, exError)
		End Try
	End Sub ' Fill.

	''' <summary>
	''' Procedure to fill a DataSet with the specified records from the GoodsDespatched table, in the specified order.
	''' </summary>
	''' <param name="dsDataSet">Dataset to fill.</param>
	''' <param name="strOrderBy">Order by clause</param>
	''' <param name="scConnection">SQL Connection</param>
	''' <param name="aspParams">List of parameters to filter the records.</param>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		' Uses the LIKE filter rules on the caller's connection, then ORDER BY strOrderBy. The
		' connection is left open or closed, as it was found.
		Try
			Dim strSQL As String
			Dim spParam As SqlParameter

			' Build filter string
			Dim strFilter As New List(Of String)

			strSQL = _
			  "SELECT [fldGoodsDespatchedID], [fldGoodsDespatchedDate], [fldGoodsDespatchedOrderNo], [fldGoodsDespatchedCustomerName], [fldGoodsDespatchedNote], [fldOperatorCode], [fldGoodsDespatchedProcessed] " & _
			  "FROM [GoodsDespatched]"

			For Each spParam In aspParams
				' Check parameter name
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					strFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					strFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			' End of build filter string

			' Use filter string, if applicable.
			If strFilter.Count > 0 Then
				' All conditions are joined with AND. This must come before the ORDER BY appended
				' below.
				strSQL &= " WHERE " & Join(strFilter.ToArray(), " AND ")
			End If

			' Add order by clause 
			strSQL = strSQL & _
			  " ORDER BY " & OrderByTerm(strOrderBy)

			' The connection to use.
			Using cmdCommand As New SqlCommand(strSQL, scConnection)
				' Set the command timeout, otherwise the default (30 seconds) will be used.
				cmdCommand.CommandTimeout = 30

				' Add Parameters to Command Object.
				cmdCommand.Parameters.AddRange(aspParams)

				' Create the DataAdapter & DataSet.
				Using daAdapter As New SqlDataAdapter(cmdCommand)
					' Fill the DataSet.
					daAdapter.Fill(dsDataSet, "GoodsDespatched")
				End Using ' DataAdapater
			End Using ' Command
		Catch exError As System.Threading.ThreadAbortException
			Throw
		Catch exError As Exception
			Throw New ApplicationException("clsDbGoodsDespatched.Fill: Error retrieving data from table ""GoodsDespatched"": " & exError.Message, exError)
		End Try
	End Sub ' FillSort.

#End Region ' Criteria
#End Region ' Fill - DataSet and Open Connection

#End Region ' Select
End Class ' clsDbGoodsDespatched
