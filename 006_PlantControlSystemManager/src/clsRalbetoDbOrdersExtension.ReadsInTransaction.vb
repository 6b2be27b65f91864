' Reads rows of the OrdersExtension table through a connection and transaction the caller already
' holds, and returns them as a single typed row, a typed table or a typed dataset. Each method
' builds a SELECT of the three columns and may add a WHERE clause. That clause is either the key
' column or one condition per supplied SqlParameter joined with AND. In the Sort variants the text
' returned by ValidateOrderBy is added after ORDER BY. The statement then runs through a
' SqlDataAdapter with a 15-second timeout, which fills a new typed container. Failures other than
' a thread abort come back as an ApplicationException wrapping the original.
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrdersExtension

#Region "Methods to get data from table OrdersExtension"

	''' <summary>
	''' Builds the same LIKE-or-equals filter as GetDataTableLike, but returns only the first row of
	''' the result, or Nothing when no row matches. There is no ORDER BY, so when several rows
	''' match, the server decides which one comes first. With no parameters, the query has no WHERE
	''' clause and yields the first row of the whole table.
	''' </summary>
	Friend Shared Function GetDataRowLike( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrdersExtension

		'**********************************************************************************
		'Get a row from table OrdersExtension that matches supplied parameters values.
		'**********************************************************************************

		Dim drRet As clsRalbetoDrOrdersExtension = Nothing

		Try

			Dim strSelect As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

			' Each parameter adds one condition, in array order. Only its name is written into the
			' SQL text, while its value travels separately as a real SQL parameter.
			For Each spParam In aspParams

				' This check runs before any command exists, so a badly named parameter fails
				' without a database round trip. The ApplicationException thrown here is caught by
				' the generic handler below and wrapped in a second ApplicationException.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Only values whose runtime type is String use LIKE, so '%' and '_' inside them
				' act as wildcards. For example, @OrderSource = "WEB%" yields [OrderSource] LIKE
				' @OrderSource and matches every source starting with WEB. Integers, dates and
				' DBNull.Value take the equality branch.
				If TypeOf (spParam.Value) Is String Then
					' Trim strips '@' from both ends of the name, so "@OrderSource" becomes the
					' bracketed column [OrderSource]. The parameter name must therefore spell a
					' column of the table.
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next

			' With an empty ParamArray no WHERE is added and the whole table is read. With
			' @OrderID = 5 and @OrderSource = "A%", the text becomes WHERE [OrderID] = @OrderID
			' AND [OrderSource] LIKE @OrderSource.
			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Handing stTransaction to the command runs the read inside the caller's transaction
			' on scConnection, so it sees that transaction's own uncommitted changes. SqlCommand
			' refuses to execute on a connection with a pending local transaction unless that
			' transaction is assigned.
			Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

				' A query that runs longer than 15 seconds raises a SqlException, which the
				' handler below wraps like any other failure.
				cmdSelect.CommandTimeout = 15
				' AddRange attaches the caller's own SqlParameter objects to this command. A
				' SqlParameter can belong to only one parameter collection at a time, so each call
				' needs parameter objects that no other command has taken.
				cmdSelect.Parameters.AddRange(aspParams)

				Using daTable As New SqlDataAdapter(cmdSelect)
					Using dtTable As New clsRalbetoDtOrdersExtension

						' Fill matches the selected columns to the typed table's columns by name,
						' so the three column names in the SELECT must match the typed table's
						' columns.
						daTable.Fill(dtTable)

						' Only Rows(0) is kept, and the DirectCast depends on the typed table
						' creating clsRalbetoDrOrdersExtension rows.
						If dtTable.Rows.Count > 0 Then drRet = DirectCast(dtTable.Rows(0), clsRalbetoDrOrdersExtension)

					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown untouched so its type still reaches callers. Every other
			' exception becomes an ApplicationException, with the original as InnerException and
			' its message appended to the text.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataRow: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
		End Try

		' Nothing here means the query ran and matched no row. A failure never yields Nothing; it
		' always throws.
		Return drRet

	End Function

	''' <summary>
	''' Looks up rows whose OrderExtensionID equals the given value and returns the first, or
	''' Nothing if none has it. The value is bound as a parameter, not concatenated into the text.
	''' </summary>
	Friend Shared Function GetDataRow( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal intOrderExtensionID As Integer) As clsRalbetoDrOrdersExtension

		'**********************************************************************************
		'Get a row from table OrdersExtension based on the primary key.
		'**********************************************************************************

		Dim drRet As clsRalbetoDrOrdersExtension = Nothing

		Try

			Dim strSelect As String

			strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension] WHERE [OrderExtensionID] = @OrderExtensionID"

			Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 15
				' AddWithValue infers the SQL type from the Integer argument, so the key is sent
				' as an int.
				cmdSelect.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)

				Using daTable As New SqlDataAdapter(cmdSelect)
					Using dtTable As New clsRalbetoDtOrdersExtension

						daTable.Fill(dtTable)

						If dtTable.Rows.Count > 0 Then drRet = DirectCast(dtTable.Rows(0), clsRalbetoDrOrdersExtension)

					End Using
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataRow: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
		End Try

		Return drRet

	End Function

	''' <summary>
	''' Returns every row of the table, unfiltered and unsorted, in a new typed table. An empty
	''' table gives a table with zero rows, not Nothing. A call that passes only connection and
	''' transaction binds to this overload rather than the ParamArray one, which would build the
	''' same query anyway.
	''' </summary>
	Friend Shared Function GetDataTable( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction) As clsRalbetoDtOrdersExtension

		'**********************************************************************************
		'Get an OrdersExtension table object with all the table rows.
		'**********************************************************************************

		Dim dtTable As clsRalbetoDtOrdersExtension

		Try

			Dim strSelect As String

			strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

			Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 15

				Using daTable As New SqlDataAdapter(cmdSelect)

					' The table is created inside the adapter's Using but is not itself disposed,
					' unlike in GetDataRow. It is the return value and belongs to the caller from
					' here on.
					dtTable = New clsRalbetoDtOrdersExtension

					daTable.Fill(dtTable)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
		End Try

		' dtTable is always assigned before this point, because every path that skips the
		' assignment leaves through an exception.
		Return dtTable

	End Function

	''' <summary>
	''' Same read as the unfiltered GetDataTable, with the validated sort clause appended. As in
	''' every Sort variant, strOrderBy is the first argument.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction) As clsRalbetoDtOrdersExtension

		'**********************************************************************************
		'Get an OrdersExtension table object with all the table rows.
		'**********************************************************************************

		Dim dtTable As clsRalbetoDtOrdersExtension

		Try

			Dim strSelect As String

			' ValidateOrderBy runs inside the Try, so a rejected sort clause reaches the
			' caller as an ApplicationException wrapping the one it threw. An empty clause
			' leaves the rows unsorted.
			strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension] ORDER BY " & ValidateOrderBy(strOrderBy)

			Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 15

				Using daTable As New SqlDataAdapter(cmdSelect)

					dtTable = New clsRalbetoDtOrdersExtension

					daTable.Fill(dtTable)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
		End Try

		Return dtTable

	End Function

	''' <summary>
	''' Equality-only filter. Unlike GetDataTableLike, a string value here is compared with =, so a
	''' '%' in it is a literal character rather than a wildcard. Conditions are joined with AND, so
	''' each extra parameter narrows the result.
	''' </summary>
	Friend Shared Function GetDataTable( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrdersExtension

		'**********************************************************************************
		'Get an OrdersExtension table object with the table rows that match supplied
		'parameters values, The tables condition is formed with an AND operand over 
		'the equality of the parameter values.
		'**********************************************************************************

		Dim dtTable As clsRalbetoDtOrdersExtension

		Try

			Dim strSelect As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Every parameter, whatever its type, produces [column] = @name; for example,
				' @OrderID becomes [OrderID] = @OrderID.
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using daTable As New SqlDataAdapter(cmdSelect)

					dtTable = New clsRalbetoDtOrdersExtension

					daTable.Fill(dtTable)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
		End Try

		Return dtTable

	End Function

	''' <summary>
	''' Combines the equality filter of the ParamArray GetDataTable with a sort. strOrderBy sits
	''' before the connection because a ParamArray must be the last parameter.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrdersExtension

		'**********************************************************************************
		'Get an OrdersExtension table object with the table rows that match supplied
		'parameters values, The tables condition is formed with an AND operand over 
		'the equality of the parameter values.
		'**********************************************************************************

		Dim dtTable As clsRalbetoDtOrdersExtension

		Try

			Dim strSelect As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' ORDER BY must follow WHERE in the statement, so it is appended only after the
			' conditions are joined. With no parameters the text goes straight from FROM
			' [OrdersExtension] to ORDER BY.
			strSelect &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using daTable As New SqlDataAdapter(cmdSelect)

					dtTable = New clsRalbetoDtOrdersExtension

					daTable.Fill(dtTable)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
		End Try

		Return dtTable

	End Function

	''' <summary>
	''' Table counterpart of GetDataRowLike. It returns every row that satisfies all conditions,
	''' using LIKE for String values and = for the rest.
	''' </summary>
	Friend Shared Function GetDataTableLike( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrdersExtension

		'**********************************************************************************
		'Get an OrdersExtension table object with the table rows that match supplied 
		'parameters values, The tables condition is formed with an AND operand over 
		'the match (LIKE for string values) of the parameter values.
		'**********************************************************************************

		Dim dtTable As clsRalbetoDtOrdersExtension

		Try

			Dim strSelect As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' A String value with no wildcard characters still goes through LIKE, so it acts
				' as a direct comparison.
				If TypeOf (spParam.Value) Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next

			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using daTable As New SqlDataAdapter(cmdSelect)

					dtTable = New clsRalbetoDtOrdersExtension

					daTable.Fill(dtTable)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
		End Try

		Return dtTable

	End Function

	''' <summary>
	''' GetDataTableLike with an added sort. ValidateOrderBy is called only after the parameter
	''' loop, so a badly named parameter is reported before any problem with the sort clause.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort( _
       ByVal strOrderBy As String, _
       ByVal scConnection As SqlConnection, _
       ByVal stTransaction As SqlTransaction, _
       ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrdersExtension

		'**********************************************************************************
		'Get an OrdersExtension table object with the table rows that match supplied 
		'parameters values, The tables condition is formed with an AND operand over 
		'the match (LIKE for string values) of the parameter values.
		'**********************************************************************************

		Dim dtTable As clsRalbetoDtOrdersExtension

		Try

			Dim strSelect As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf (spParam.Value) Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next

			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' Everything after ORDER BY comes from ValidateOrderBy. It is the only part of the
			' statement not built from fixed text, bracketed column names or parameter
			' placeholders.
			strSelect &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using daTable As New SqlDataAdapter(cmdSelect)

					dtTable = New clsRalbetoDtOrdersExtension

					daTable.Fill(dtTable)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
		End Try

		Return dtTable

	End Function

	''' <summary>
	''' Key lookup returned as a table instead of a row. A missing key yields an empty table rather
	''' than Nothing, so callers can iterate the result without a null check.
	''' </summary>
	Friend Shared Function GetDataTable( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal intOrderExtensionID As Integer) As clsRalbetoDtOrdersExtension

		'**********************************************************************************
		'Get an OrdersExtension table object with the table rows that match the 
		'primary key.
		'**********************************************************************************

		Dim dtTable As clsRalbetoDtOrdersExtension

		Try

			Dim strSelect As String

			strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension] WHERE [OrderExtensionID] = @OrderExtensionID"

			Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)

				Using daTable As New SqlDataAdapter(cmdSelect)

					dtTable = New clsRalbetoDtOrdersExtension

					daTable.Fill(dtTable)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
		End Try

		Return dtTable

	End Function

	''' <summary>
	''' The same key lookup as the GetDataTable overload above, with the validated sort clause
	''' appended after the WHERE condition.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
       ByVal strOrderBy As String, _
       ByVal scConnection As SqlConnection, _
       ByVal stTransaction As SqlTransaction, _
       ByVal intOrderExtensionID As Integer) As clsRalbetoDtOrdersExtension

		'**********************************************************************************
		'Get an OrdersExtension table object with the table rows that match the 
		'primary key.
		'**********************************************************************************

		Dim dtTable As clsRalbetoDtOrdersExtension

		Try

			Dim strSelect As String

			' ValidateOrderBy is evaluated while the string is built, before the command is
			' created or any parameter is added.
			strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension] WHERE [OrderExtensionID] = @OrderExtensionID ORDER BY " & ValidateOrderBy(strOrderBy)

			Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)

				Using daTable As New SqlDataAdapter(cmdSelect)

					dtTable = New clsRalbetoDtOrdersExtension

					daTable.Fill(dtTable)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
		End Try

		Return dtTable

	End Function

	''' <summary>
	''' Loads all rows into a new clsRalbetoDsOrdersExtension.
	''' </summary>
	Friend Shared Function GetDataSet( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction) As clsRalbetoDsOrdersExtension

		'**********************************************************************************
		'Get a dataset with all children dataTables.
		'**********************************************************************************

		Dim dsDataSet As clsRalbetoDsOrdersExtension

		Try

			Dim strSelect As String

			' The dataset variants run the same statements as the matching table variants; only
			' the container that receives the rows differs.
			strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

			Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 15

				Using daAdapter As New SqlDataAdapter(cmdSelect)

					dsDataSet = New clsRalbetoDsOrdersExtension
					' Passing a source-table name makes Fill put the rows into the dataset table
					' named OrdersExtension, creating it if none exists. The typed dataset's table
					' must carry that exact name, or the rows land in a new untyped table.
					daAdapter.Fill(dsDataSet, "OrdersExtension")

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
		End Try

		' dsDataSet is assigned on every path that reaches this line, because any failure before
		' the assignment leaves through the Catch blocks.
		Return dsDataSet

	End Function

	''' <summary>
	''' Whole table, sorted by the validated clause, in a new typed dataset.
	''' </summary>
	Friend Shared Function GetDataSetSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction) As clsRalbetoDsOrdersExtension

		'**********************************************************************************
		'Get a dataset with all children dataTables.
		'**********************************************************************************

		Dim dsDataSet As clsRalbetoDsOrdersExtension

		Try

			Dim strSelect As String

			strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension] ORDER BY " & ValidateOrderBy(strOrderBy)

			Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 15

				Using daAdapter As New SqlDataAdapter(cmdSelect)

					dsDataSet = New clsRalbetoDsOrdersExtension
					daAdapter.Fill(dsDataSet, "OrdersExtension")

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
		End Try

		Return dsDataSet

	End Function

	''' <summary>
	''' Equality filter into a dataset, built as in the ParamArray GetDataTable. With no parameters
	''' it reads the same rows as the unfiltered GetDataSet.
	''' </summary>
	Friend Shared Function GetDataSet( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersExtension

		'**********************************************************************************
		'Get a dataset with all children dataTables.
		'**********************************************************************************

		Dim dsDataSet As clsRalbetoDsOrdersExtension

		Try

			Dim strSelect As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' As in the table variants, a String value here is compared with =, not LIKE.
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmdSelect)

					dsDataSet = New clsRalbetoDsOrdersExtension
					daAdapter.Fill(dsDataSet, "OrdersExtension")

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
		End Try

		Return dsDataSet

	End Function

	''' <summary>
	''' Equality filter plus sort into a dataset. The statement is built in the same order as in the
	''' ParamArray GetDataTableSort: base SELECT, optional WHERE, then ORDER BY.
	''' </summary>
	Friend Shared Function GetDataSetSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersExtension

		'**********************************************************************************
		'Get a dataset with all children dataTables.
		'**********************************************************************************

		Dim dsDataSet As clsRalbetoDsOrdersExtension

		Try

			Dim strSelect As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

			Next

			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			' The sort clause is validated only after the WHERE list is complete, so a
			' parameter-name error is reported first.
			strSelect &= " ORDER BY " & ValidateOrderBy(strOrderBy)

			Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmdSelect)

					dsDataSet = New clsRalbetoDsOrdersExtension
					daAdapter.Fill(dsDataSet, "OrdersExtension")

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
		End Try

		Return dsDataSet

	End Function

	''' <summary>
	''' LIKE-for-strings filter into a dataset, built as in GetDataTableLike. No ORDER BY is added,
	''' so the row order is left to the server.
	''' </summary>
	Friend Shared Function GetDataSetLike( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersExtension

		'**********************************************************************************
		'Get a dataset with all children dataTables.
		'**********************************************************************************

		Dim dsDataSet As clsRalbetoDsOrdersExtension

		Try

			Dim strSelect As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)

			strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

			For Each spParam In aspParams

				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The same type test as in GetDataRowLike: only String values switch to LIKE, and
				' DBNull.Value and other types stay on =.
				If TypeOf (spParam.Value) Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If

			Next

			If lstWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
			End If

			Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddRange(aspParams)

				Using daAdapter As New SqlDataAdapter(cmdSelect)

					dsDataSet = New clsRalbetoDsOrdersExtension
					' The filtered rows go into the dataset's OrdersExtension table, exactly as in
					' GetDataSet.
					daAdapter.Fill(dsDataSet, "OrdersExtension")

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
		End Try

		Return dsDataSet

	End Function

#End Region


End Class
