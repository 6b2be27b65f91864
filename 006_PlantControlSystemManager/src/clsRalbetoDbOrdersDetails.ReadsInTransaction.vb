Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

#Region " Methods "

	''' <summary>
	''' Checks the sort text that is pasted directly into the ORDER BY clause. Unlike filter values,
	''' it cannot be sent as a parameter, so its shape is limited instead. Each comma-separated item
	''' must be one column name, bare or in square brackets and optionally dotted, followed by an
	''' optional ASC or DESC, so "[ItemQuantity] DESC, OrderID" is accepted. Text containing a
	''' semicolon, quote, parenthesis, hyphen or further word is rejected. Column names are not checked here, so an unknown name fails only when SQL Server
	''' runs the query.
	''' </summary>
	Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String

		' Only allow column names, brackets, dots, commas and sort keywords.
		If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
			' This is raised inside the caller's Try block, so it reaches the caller wrapped in
			' the caller's own ApplicationException, with this message appended.
			Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		End If

		' Nothing and an empty string, which also matches the pattern, leave the rows unsorted.
		Return OrderByTerm(strOrderBy)

	End Function

	''' <summary>
	''' Returns the first row whose columns equal every parameter value, or Nothing when no row
	''' matches. Each parameter name without its "@" must be a column of OrdersDetails. With no
	''' parameters, every row qualifies. Because there is no ORDER BY, SQL Server does not guarantee
	''' which matching row comes first.
	''' </summary>
	Friend Shared Function GetDataRow( _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams() As SqlParameter _
	 ) As clsRalbetoDrOrdersDetails

		' This stays Nothing when the query returns no rows.
		Dim drOrdersDetails As clsRalbetoDrOrdersDetails = Nothing

		' If a transaction is pending on scConnection, it must be passed as stTransaction, because
		' SqlCommand will not run on that connection without it. Fill opens a closed connection
		' and closes it again afterwards, but leaves an already open connection open. The commands
		' below time out after 15 seconds. ThreadAbortException is caught before Exception so that
		' it is rethrown as is rather than wrapped.
		Try

			' Create Instance of Connection and Command Object
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], " & _
				"[ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], " & _
				"[PriceChangeReason], [OrderItemWeightBased], [InPickingList], " & _
				"[OrderItemNote], [OrderItemQuantity], [OrderDetailsID], " & _
				"[OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails]"

			' Build array list of parameters.
			Dim aryParams As New System.Collections.Generic.List(Of String)

			' Enumerate passed in parameter array and build select statement.
			Dim spParam As SqlParameter
			' Each parameter adds one condition, and the conditions are joined with AND. For
			' example, @OrderID = 5 and @ProductID = 7 give "WHERE [OrderID] = @OrderID AND
			' [ProductID] = @ProductID".
			For Each spParam In aspParams

				' Add field name to array list.
				If spParam.ParameterName.StartsWith("@") Then
					' Trim removes "@" from both ends, so "@OrderID" becomes "[OrderID] =
					' @OrderID". The parameter name is also the column name, so its spelling must
					' match the column exactly.
					aryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + _
						"] = " + spParam.ParameterName)
				Else
					' A name without "@" cannot serve as the SQL placeholder, so the whole call is
					' refused before any query is sent.
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If

			Next

			' Were any parameters found?
			If aryParams.Count > 0 Then

				' Append WHERE clause to SQL string and join parameters in array.
				strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")

			End If

			' Create a new instance of a command object.
			Using cmdGetRecord As New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout.
				cmdGetRecord.CommandTimeout = 15

				' Add parameters to command object.
				cmdGetRecord.Parameters.AddRange(aspParams)

				' Create a data adapter to fill our data table.
				Using daRecord As New SqlDataAdapter(cmdGetRecord)

					' Only the first row is kept and the rest are dropped. The returned row still
					' refers to this table after the Using block ends.
					Using dtRecord As New clsRalbetoDtOrdersDetails()

						' Fill data table.
						daRecord.Fill(dtRecord)

						' Were any records returned?
						If (dtRecord.Rows.Count > 0) Then

							' Assign data row.
							drOrdersDetails = dtRecord.Rows(0)

						End If

					End Using

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			' Do Nothing

			Throw

		Catch ex As Exception

			' Throw Data Access Exception
			Throw New ApplicationException( _
				"clsRalbetoDbOrdersDetails.GetDataRow: Error retrieving data from table """ & _
				"OrdersDetails" & """: " & ex.Message, ex)

		End Try

		' Return the newly created instance of our data row class.
		Return (drOrdersDetails)

	End Function

	''' <summary>
	''' This works like the parameter form of GetDataRow, except that String values are compared
	''' with LIKE. In those values %, _ and square brackets act as wildcards, so the caller supplies
	''' any pattern characters. Values of every other type, including Nothing and DBNull, are
	''' compared with "=".
	''' </summary>
	Friend Shared Function GetDataRowLike( _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams() As SqlParameter _
	 ) As clsRalbetoDrOrdersDetails

		Dim drOrdersDetails As clsRalbetoDrOrdersDetails = Nothing

		Try

			' Create Instance of Connection and Command Object
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], " & _
				"[ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], " & _
				"[PriceChangeReason], [OrderItemWeightBased], [InPickingList], " & _
				"[OrderItemNote], [OrderItemQuantity], [OrderDetailsID], " & _
				"[OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails]"

			' Build array list of parameters.
			Dim aryParams As New System.Collections.Generic.List(Of String)

			' Enumerate passed in parameter array and build select statement.
			Dim spParam As SqlParameter
			For Each spParam In aspParams

				' Add field name to array list.
				If spParam.ParameterName.StartsWith("@") Then

					' Determine if this is a string parameter and if so use LIKE operator instead.
					If TypeOf spParam.Value Is String Then
						' For example, @OrderItemNote = "%rush%" gives "[OrderItemNote] LIKE
						' @OrderItemNote".
						aryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + _
							"] LIKE " + spParam.ParameterName)
					Else
						' The choice depends on the runtime type of Value, so a number stored as a
						' String is matched with LIKE.
						aryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + _
							"] = " + spParam.ParameterName)
					End If

				Else
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If

			Next

			' Were any parameters found?
			If aryParams.Count > 0 Then

				' Append WHERE clause to SQL string and join parameters in array.
				strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")

			End If

			' Create a new instance of a command object.
			Using cmdGetRecord As New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout.
				cmdGetRecord.CommandTimeout = 15

				' Add parameters to command object.
				cmdGetRecord.Parameters.AddRange(aspParams)

				' Create a data adapter to fill our data table.
				Using daRecord As New SqlDataAdapter(cmdGetRecord)

					Using dtRecord As New clsRalbetoDtOrdersDetails()

						' Fill data table.
						daRecord.Fill(dtRecord)

						' Were any records returned?
						If (dtRecord.Rows.Count > 0) Then

							' Assign data row.
							drOrdersDetails = dtRecord.Rows(0)

						End If

					End Using

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			' Do Nothing

			Throw

		Catch ex As Exception

			' Throw Data Access Exception
			Throw New ApplicationException( _
				"clsRalbetoDbOrdersDetails.GetDataRow: Error retrieving data from table """ & _
				"OrdersDetails" & """: " & ex.Message, ex)

		End Try

		' Return the newly created instance of our data row class.
		Return (drOrdersDetails)

	End Function

	''' <summary>
	''' Looks up one line item by its OrderID and ProductID pair. The result is Nothing when the
	''' pair is absent, and only the first row when several rows share the pair.
	''' </summary>
	Friend Shared Function GetDataRow( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal intOrderID As Integer, _
		ByVal intProductID As Integer _
	) As clsRalbetoDrOrdersDetails

		Dim drOrdersDetails As clsRalbetoDrOrdersDetails = Nothing

		Try

			' Create Instance of Connection and Command Object
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], " & _
				"[ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], " & _
				"[PriceChangeReason], [OrderItemWeightBased], [InPickingList], " & _
				"[OrderItemNote], [OrderItemQuantity], [OrderDetailsID], " & _
				"[OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails] " & _
				"WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

			' Create a new instance of a command object.
			Using cmdGetRecord As New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout.
				cmdGetRecord.CommandTimeout = 15

				' Add Parameters to Command Object.
				cmdGetRecord.Parameters.AddWithValue("@OrderID", intOrderID)
				' AddWithValue infers SqlDbType.Int from the Integer arguments, so both keys reach
				' SQL Server as int values.
				cmdGetRecord.Parameters.AddWithValue("@ProductID", intProductID)

				' Create a data adapter to fill our data table.
				Using daRecord As New SqlDataAdapter(cmdGetRecord)

					Using dtRecord As New clsRalbetoDtOrdersDetails()

						' Fill data table.
						daRecord.Fill(dtRecord)

						' Were any records returned?
						If (dtRecord.Rows.Count > 0) Then

							' Assign data row.
							drOrdersDetails = dtRecord.Rows(0)

						End If

					End Using

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			' Do Nothing

			Throw

		Catch ex As Exception

			' Throw Data Access Exception
			Throw New ApplicationException( _
				"clsRalbetoDbOrdersDetails.GetDataRow: Error retrieving data from table """ & _
				"OrdersDetails" & """: " & ex.Message, ex)

		End Try

		' Return the newly created instance of our data row class.
		Return (drOrdersDetails)

	End Function

	''' <summary>
	''' Returns every row of OrdersDetails in no guaranteed order. When the table is empty the
	''' result is an empty table, never Nothing, because any failure throws instead of returning.
	''' </summary>
	Friend Shared Function GetDataTable( _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction _
	 ) As clsRalbetoDtOrdersDetails

		' This Nothing is never returned: either Fill replaces it or the catch below throws.
		Dim dtOrdersDetails As clsRalbetoDtOrdersDetails = Nothing

		Try

			' Create Instance of Connection and Command Object
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], " & _
				"[ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], " & _
				"[PriceChangeReason], [OrderItemWeightBased], [InPickingList], " & _
				"[OrderItemNote], [OrderItemQuantity], [OrderDetailsID], " & _
				"[OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails]"

			' Create a new instance of a command object.
			Using cmdGetRecords As New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout.
				cmdGetRecords.CommandTimeout = 15

				' Create a data adapter to fill our data table.
				Using daRecords As New SqlDataAdapter(cmdGetRecords)

					' Create a new instance of a data table.
					dtOrdersDetails = New clsRalbetoDtOrdersDetails()

					' Fill data table.
					daRecords.Fill(dtOrdersDetails)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			' Do Nothing

			Throw

		Catch ex As Exception

			' Throw Data Access Exception
			Throw New ApplicationException( _
				"clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table """ & _
				"OrdersDetails" & """: " & ex.Message, ex)

		End Try

		' Return the newly created instance of our data row class.
		Return (dtOrdersDetails)

	End Function

	''' <summary>
	''' Returns every row sorted by strOrderBy, which must pass CheckOrderByClause. The check runs
	''' while the SQL text is built, so rejected sort text sends no query.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
		 ByVal strOrderBy As String, _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction _
	 ) As clsRalbetoDtOrdersDetails

		Dim dtOrdersDetails As clsRalbetoDtOrdersDetails = Nothing

		Try

			' Create Instance of Connection and Command Object
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], " & _
				"[ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], " & _
				"[PriceChangeReason], [OrderItemWeightBased], [InPickingList], " & _
				"[OrderItemNote], [OrderItemQuantity], [OrderDetailsID], " & _
				"[OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails] " & _
				"ORDER BY " & CheckOrderByClause(strOrderBy)

			' Create a new instance of a command object.
			Using cmdGetRecords As New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout.
				cmdGetRecords.CommandTimeout = 15

				' Create a data adapter to fill our data table.
				Using daRecords As New SqlDataAdapter(cmdGetRecords)

					' Create a new instance of a data table.
					dtOrdersDetails = New clsRalbetoDtOrdersDetails()

					' Fill data table.
					daRecords.Fill(dtOrdersDetails)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			' Do Nothing

			Throw

		Catch ex As Exception

			' Throw Data Access Exception
			Throw New ApplicationException( _
				"clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table """ & _
				"OrdersDetails" & """: " & ex.Message, ex)

		End Try

		' Return the newly created instance of our data row class.
		Return (dtOrdersDetails)

	End Function

	''' <summary>
	''' Returns all rows whose columns equal every parameter value, using the same naming rule as
	''' GetDataRow. With no parameters, the whole table is returned. AddRange puts the caller's
	''' SqlParameter objects into this command's collection, and a SqlParameter can belong to only
	''' one collection, so each call needs its own parameter objects.
	''' </summary>
	Friend Shared Function GetDataTable( _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams() As SqlParameter _
	 ) As clsRalbetoDtOrdersDetails

		Dim dtOrdersDetails As clsRalbetoDtOrdersDetails = Nothing

		Try

			' Create Instance of Connection and Command Object
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], " & _
				"[ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], " & _
				"[PriceChangeReason], [OrderItemWeightBased], [InPickingList], " & _
				"[OrderItemNote], [OrderItemQuantity], [OrderDetailsID], " & _
				"[OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails]"

			' Build array list of parameters.
			Dim aryParams As New System.Collections.Generic.List(Of String)

			' Enumerate passed in parameter array and build select statement.
			Dim spParam As SqlParameter
			For Each spParam In aspParams

				' Add field name to array list.
				If spParam.ParameterName.StartsWith("@") Then
					aryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + _
						"] = " + spParam.ParameterName)
				Else
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If

			Next

			' Were any parameters found?
			If aryParams.Count > 0 Then

				' Append WHERE clause to SQL string and join parameters in array.
				strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")

			End If

			' Create a new instance of a command object.
			Using cmdGetRecords As New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout.
				cmdGetRecords.CommandTimeout = 15

				' Add parameters to command object.
				cmdGetRecords.Parameters.AddRange(aspParams)

				' Create a data adapter to fill our data table.
				Using daRecords As New SqlDataAdapter(cmdGetRecords)

					' Create a new instance of a data table.
					dtOrdersDetails = New clsRalbetoDtOrdersDetails()

					' Fill data table.
					daRecords.Fill(dtOrdersDetails)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			' Do Nothing

			Throw

		Catch ex As Exception

			' Throw Data Access Exception
			Throw New ApplicationException( _
				"clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table """ & _
				"OrdersDetails" & """: " & ex.Message, ex)

		End Try

		' Return the newly created instance of our data row class.
		Return (dtOrdersDetails)

	End Function

	''' <summary>
	''' Filters as GetDataTable does, then sorts. WHERE must come before ORDER BY in the SQL text,
	''' which is why the sort is appended only after the conditions.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
		 ByVal strOrderBy As String, _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams() As SqlParameter _
	 ) As clsRalbetoDtOrdersDetails

		Dim dtOrdersDetails As clsRalbetoDtOrdersDetails = Nothing

		Try

			' Create Instance of Connection and Command Object
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], " & _
				"[ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], " & _
				"[PriceChangeReason], [OrderItemWeightBased], [InPickingList], " & _
				"[OrderItemNote], [OrderItemQuantity], [OrderDetailsID], " & _
				"[OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails]"

			' Build array list of parameters.
			Dim aryParams As New System.Collections.Generic.List(Of String)

			' Enumerate passed in parameter array and build select statement.
			Dim spParam As SqlParameter
			For Each spParam In aspParams

				' Add field name to array list.
				If spParam.ParameterName.StartsWith("@") Then
					aryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + _
						"] = " + spParam.ParameterName)
				Else
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If

			Next

			' Were any parameters found?
			If aryParams.Count > 0 Then

				' Append WHERE clause to SQL string and join parameters in array.
				strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")

			End If

			' Append the ORDER BY statement to the SQL statement.
			strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)

			' Create a new instance of a command object.
			Using cmdGetRecords As New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout.
				cmdGetRecords.CommandTimeout = 15

				' Add parameters to command object.
				cmdGetRecords.Parameters.AddRange(aspParams)

				' Create a data adapter to fill our data table.
				Using daRecords As New SqlDataAdapter(cmdGetRecords)

					' Create a new instance of a data table.
					dtOrdersDetails = New clsRalbetoDtOrdersDetails()

					' Fill data table.
					daRecords.Fill(dtOrdersDetails)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			' Do Nothing

			Throw

		Catch ex As Exception

			' Throw Data Access Exception
			Throw New ApplicationException( _
				"clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table """ & _
				"OrdersDetails" & """: " & ex.Message, ex)

		End Try

		' Return the newly created instance of our data row class.
		Return (dtOrdersDetails)

	End Function

	''' <summary>
	''' Returns all matching rows, with String values compared by LIKE and all other values by "=".
	''' The caller's wildcards decide how broad the match is.
	''' </summary>
	Friend Shared Function GetDataTableLike( _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams() As SqlParameter _
	 ) As clsRalbetoDtOrdersDetails

		Dim dtOrdersDetails As clsRalbetoDtOrdersDetails = Nothing

		Try

			' Create Instance of Connection and Command Object
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], " & _
				"[ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], " & _
				"[PriceChangeReason], [OrderItemWeightBased], [InPickingList], " & _
				"[OrderItemNote], [OrderItemQuantity], [OrderDetailsID], " & _
				"[OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails]"

			' Build array list of parameters.
			Dim aryParams As New System.Collections.Generic.List(Of String)

			' Enumerate passed in parameter array and build select statement.
			Dim spParam As SqlParameter

			' Enumerate parameters and build select statement.
			For Each spParam In aspParams

				' Add field name to array list.
				If spParam.ParameterName.StartsWith("@") Then

					' Are we a string?
					If TypeOf spParam.Value Is String Then
						' For example, @OrderID = 5 and @OrderItemNote = "A%" give "[OrderID] =
						' @OrderID AND [OrderItemNote] LIKE @OrderItemNote".
						aryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + _
							"] LIKE " + spParam.ParameterName)
					Else
						aryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + _
							"] = " + spParam.ParameterName)
					End If

				Else
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If

			Next

			' Were any parameters found?
			If aryParams.Count > 0 Then

				' Append WHERE clause to SQL string and join parameters in array.
				strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")

			End If

			' Create a new instance of a command object.
			Using cmdGetRecords As New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout.
				cmdGetRecords.CommandTimeout = 15

				' Add parameters to command object.
				cmdGetRecords.Parameters.AddRange(aspParams)

				' Create a data adapter to fill our data table.
				Using daRecords As New SqlDataAdapter(cmdGetRecords)

					' Create a new instance of a data table.
					dtOrdersDetails = New clsRalbetoDtOrdersDetails()

					' Fill data table.
					daRecords.Fill(dtOrdersDetails)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			' Do Nothing

			Throw

		Catch ex As Exception

			' Throw Data Access Exception
			Throw New ApplicationException( _
				"clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table """ & _
				"OrdersDetails" & """: " & ex.Message, ex)

		End Try

		' Return the newly created instance of our data row class.
		Return (dtOrdersDetails)

	End Function

	''' <summary>
	''' Uses the LIKE filtering of GetDataTableLike followed by the checked sort. Both @-name and
	''' sort-text failures surface as a wrapped ApplicationException.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort( _
		 ByVal strOrderBy As String, _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction, _
		 ByVal ParamArray aspParams() As SqlParameter _
	 ) As clsRalbetoDtOrdersDetails

		Dim dtOrdersDetails As clsRalbetoDtOrdersDetails = Nothing

		Try

			' Create Instance of Connection and Command Object
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], " & _
				"[ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], " & _
				"[PriceChangeReason], [OrderItemWeightBased], [InPickingList], " & _
				"[OrderItemNote], [OrderItemQuantity], [OrderDetailsID], " & _
				"[OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails]"

			' Build array list of parameters.
			Dim aryParams As New System.Collections.Generic.List(Of String)

			' Enumerate passed in parameter array and build select statement.
			Dim spParam As SqlParameter

			' Enumerate parameters and build select statement.
			For Each spParam In aspParams

				' Add field name to array list.
				If spParam.ParameterName.StartsWith("@") Then

					' Are we a string?
					If TypeOf spParam.Value Is String Then
						aryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + _
							"] LIKE " + spParam.ParameterName)
					Else
						aryParams.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + _
							"] = " + spParam.ParameterName)
					End If

				Else
					Throw New ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				End If

			Next

			' Were any parameters found?
			If aryParams.Count > 0 Then

				' Append WHERE clause to SQL string and join parameters in array.
				strSQL &= " WHERE " & Join(aryParams.ToArray, " AND ")

			End If

			' Append the ORDER BY statement to the SQL statement.
			strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)

			' Create a new instance of a command object.
			Using cmdGetRecords As New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout.
				cmdGetRecords.CommandTimeout = 15

				' Add parameters to command object.
				cmdGetRecords.Parameters.AddRange(aspParams)

				' Create a data adapter to fill our data table.
				Using daRecords As New SqlDataAdapter(cmdGetRecords)

					' Create a new instance of a data table.
					dtOrdersDetails = New clsRalbetoDtOrdersDetails()

					' Fill data table.
					daRecords.Fill(dtOrdersDetails)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			' Do Nothing

			Throw

		Catch ex As Exception

			' Throw Data Access Exception
			Throw New ApplicationException( _
				"clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table """ & _
				"OrdersDetails" & """: " & ex.Message, ex)

		End Try

		' Return the newly created instance of our data row class.
		Return (dtOrdersDetails)

	End Function

	''' <summary>
	''' Returns every row with this OrderID and ProductID pair, keeping all rows that share it,
	''' unlike the GetDataRow form. The result is an empty table when there is none.
	''' </summary>
	Friend Shared Function GetDataTable( _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal intOrderID As Integer, _
		ByVal intProductID As Integer _
	) As clsRalbetoDtOrdersDetails

		Dim dtOrdersDetails As clsRalbetoDtOrdersDetails = Nothing

		Try

			' Create Instance of Connection and Command Object
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], " & _
				"[ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], " & _
				"[PriceChangeReason], [OrderItemWeightBased], [InPickingList], " & _
				"[OrderItemNote], [OrderItemQuantity], [OrderDetailsID], " & _
				"[OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails] " & _
				"WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

			' Create a new instance of a command object.
			Using cmdGetRecords As New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout.
				cmdGetRecords.CommandTimeout = 15

				' Add Parameters to Command Object.
				cmdGetRecords.Parameters.AddWithValue("@OrderID", intOrderID)
				cmdGetRecords.Parameters.AddWithValue("@ProductID", intProductID)

				' Create a data adapter to fill our data table.
				Using daRecords As New SqlDataAdapter(cmdGetRecords)

					' Create a new instance of a data table.
					dtOrdersDetails = New clsRalbetoDtOrdersDetails()

					' Fill data table.
					daRecords.Fill(dtOrdersDetails)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			' Do Nothing

			Throw

		Catch ex As Exception

			' Throw Data Access Exception
			Throw New ApplicationException( _
				"clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table """ & _
				"OrdersDetails" & """: " & ex.Message, ex)

		End Try

		' Return the newly created instance of our data row class.
		Return (dtOrdersDetails)

	End Function

	''' <summary>
	''' This is the same pair lookup as above, with the checked sort text appended after the fixed
	''' WHERE clause.
	''' </summary>
	Friend Shared Function GetDataTableSort( _
		ByVal strOrderBy As String, _
		ByVal scConnection As SqlConnection, _
		ByVal stTransaction As SqlTransaction, _
		ByVal intOrderID As Integer, _
		ByVal intProductID As Integer _
	) As clsRalbetoDtOrdersDetails

		Dim dtOrdersDetails As clsRalbetoDtOrdersDetails = Nothing

		Try

			' Create Instance of Connection and Command Object
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], " & _
				"[ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], " & _
				"[PriceChangeReason], [OrderItemWeightBased], [InPickingList], " & _
				"[OrderItemNote], [OrderItemQuantity], [OrderDetailsID], " & _
				"[OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails] " & _
				"WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID " & _
				"ORDER BY " & CheckOrderByClause(strOrderBy)

			' Create a new instance of a command object.
			Using cmdGetRecords As New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout.
				cmdGetRecords.CommandTimeout = 15

				' Add Parameters to Command Object.
				cmdGetRecords.Parameters.AddWithValue("@OrderID", intOrderID)
				cmdGetRecords.Parameters.AddWithValue("@ProductID", intProductID)

				' Create a data adapter to fill our data table.
				Using daRecords As New SqlDataAdapter(cmdGetRecords)

					' Create a new instance of a data table.
					dtOrdersDetails = New clsRalbetoDtOrdersDetails()

					' Fill data table.
					daRecords.Fill(dtOrdersDetails)

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			' Do Nothing

			Throw

		Catch ex As Exception

			' Throw Data Access Exception
			Throw New ApplicationException( _
				"clsRalbetoDbOrdersDetails.GetDataTable: Error retrieving data from table """ & _
				"OrdersDetails" & """: " & ex.Message, ex)

		End Try

		' Return the newly created instance of our data row class.
		Return (dtOrdersDetails)

	End Function

	''' <summary>
	''' Returns every row in a typed DataSet. The name "OrdersDetails" in Fill must match the typed
	''' set's table name; otherwise Fill adds a separate untyped table with that name and leaves the
	''' typed one empty.
	''' </summary>
	Friend Shared Function GetDataSet( _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction _
	 ) As clsRalbetoDsOrdersDetails

		' This needs no initial value because every path that reaches the Return has assigned it,
		' and failures throw.
		Dim dsOrdersDetails As clsRalbetoDsOrdersDetails

		Try

			' Create Instance of Connection and Command Object
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], " & _
				"[ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], " & _
				"[PriceChangeReason], [OrderItemWeightBased], [InPickingList], " & _
				"[OrderItemNote], [OrderItemQuantity], [OrderDetailsID], " & _
				"[OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails]"

			' Create a new instance of a command object.
			Using cmdGetRecords As New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout.
				cmdGetRecords.CommandTimeout = 15

				' Create a data adapter to fill our data table.
				Using daRecords As New SqlDataAdapter(cmdGetRecords)

					' Create a new instance of our typed DataSet.
					dsOrdersDetails = New clsRalbetoDsOrdersDetails()

					' Fill the DataSet.
					daRecords.Fill(dsOrdersDetails, "OrdersDetails")

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			' Do Nothing

			Throw

		Catch ex As Exception

			' Throw Data Access Exception
			Throw New ApplicationException( _
				"clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table """ & _
				"OrdersDetails" & """: " & ex.Message, ex)

		End Try

		' Return the newly created instance of our DataSet.
		Return dsOrdersDetails

	End Function

	''' <summary>
	''' This is the sorted form of GetDataSet. The sort text passes through CheckOrderByClause, and
	''' rows land in the table named "OrdersDetails".
	''' </summary>
	Friend Overloads Shared Function GetDataSetSort( _
		 ByVal strOrderBy As String, _
		 ByVal scConnection As SqlConnection, _
		 ByVal stTransaction As SqlTransaction _
	 ) As clsRalbetoDsOrdersDetails

		Dim dsOrdersDetails As clsRalbetoDsOrdersDetails

		Try

			' Create Instance of Connection and Command Object
			Dim strSQL As String = "SELECT [OrderID], [ProductID], [OrderItemType], " & _
				"[ItemUnitPrice], [ItemQuantity], [OrderItemWeight], [ProductPick], " & _
				"[PriceChangeReason], [OrderItemWeightBased], [InPickingList], " & _
				"[OrderItemNote], [OrderItemQuantity], [OrderDetailsID], " & _
				"[OrderItemPickInfo], [OrderItemStatusCode], [OrderItemReady] FROM [OrdersDetails] " & _
				"ORDER BY " & CheckOrderByClause(strOrderBy)

			' Create a new instance of a command object.
			Using cmdGetRecords As New SqlCommand(strSQL, scConnection, stTransaction)

				' Set command timeout.
				cmdGetRecords.CommandTimeout = 15

				' Create a data adapter to fill our data table.
				Using daRecords As New SqlDataAdapter(cmdGetRecords)

					' Create a new instance of our typed DataSet.
					dsOrdersDetails = New clsRalbetoDsOrdersDetails()

					' Fill the DataSet.
					daRecords.Fill(dsOrdersDetails, "OrdersDetails")

				End Using

			End Using

		Catch ex As Threading.ThreadAbortException

			' Do Nothing

			Throw

		Catch ex As Exception

			' Throw Data Access Exception
			Throw New ApplicationException( _
				"clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table """ & _
				"OrdersDetails" & """: " & ex.Message, ex)

		End Try

		' Return the newly created instance of our DataSet.
		Return dsOrdersDetails

	End Function

#End Region

End Class
