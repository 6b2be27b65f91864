Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

#Region "Select Methods"

	''' <summary>
	''' Return a single clsDbSpotlessProcessedOrders data row from table SpotlessProcessedOrders.
	''' </summary>
	''' <param name="scConnection">Live SqlConnection</param>
	''' <param name="aspParams">Array of (named) SqlParameters containing WHERE condition(s)</param>
	''' <returns>clsDbSpotlessProcessedOrders data row or Nothing if record not found.</returns>
	''' <remarks>See MSDN documentation for SqlParameter constructor overloads.</remarks>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrSpotlessProcessedOrders
		' Stays Nothing when no row matches. Each error path throws instead of returning.
		Dim drReturn As clsRalbetoDrSpotlessProcessedOrders = Nothing	'Returned datarow
		Try
			Dim strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders]"
			Dim asClauses As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				' Every parameter name must start with "@" because the same name serves as the SQL
				' placeholder, and the column name is derived from it. This exception is thrown
				' inside the Try, so the caller receives it wrapped by the catch below.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName & "")
				' Trim removes "@" from both ends, so "@OrderID" becomes "[OrderID] = @OrderID".
				' The stripped name must match a column of the table, otherwise the query fails
				' with an invalid column error.
				asClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
			Next
			' With no parameters there is no WHERE clause, and the first row of the whole table is
			' returned. Several parameters are combined with AND, for example "@OrderID" and
			' "@PayloadID" give "WHERE [OrderID] = @OrderID AND [PayloadID] = @PayloadID".
			If asClauses.Count > 0 Then strSQL &= " WHERE " & Join(asClauses.ToArray, " AND ")
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				' A query running longer than 15 seconds ends with a SqlException, which reaches
				' the caller wrapped in an ApplicationException.
				scCommand.CommandTimeout = 15
				' The caller's parameter objects are attached to this command. A SqlParameter can
				' belong to only one parameter collection, so passing the same instance to a
				' second call raises an ArgumentException. Each call needs fresh parameter
				' objects.
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Using dtTable As New clsRalbetoDtSpotlessProcessedOrders
						' Fill opens a closed connection and closes it again afterwards. A
						' connection that is already open is left open.
						daAdapter.Fill(dtTable)
						' Only the first row is kept. The query has no ORDER BY, so when several
						' rows match, which one comes first is not defined.
						If dtTable.Rows.Count > 0 Then drReturn = CType(dtTable.Rows(0), clsRalbetoDrSpotlessProcessedOrders)
					End Using
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			' This catch comes before the general one so that a thread abort propagates as itself
			' rather than being wrapped in an ApplicationException.
			Throw
		Catch ex As Exception
			' Every other failure is wrapped here, including the missing "@" check above. The
			' original exception is kept as the inner exception.
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
		Return drReturn
	End Function

	''' <summary>
	''' Return a single clsDbSpotlessProcessedOrders data row from table SpotlessProcessedOrders
	''' using a fuzzy match for string values.
	''' </summary>
	''' <param name="scConnection">Live SqlConnection</param>
	''' <param name="aspParams">Array of (named) SqlParameters containing WHERE condition(s)</param>
	''' <returns>clsDbSpotlessProcessedOrders data row or Nothing if record not found.</returns>
	''' <remarks>
	''' String values use the LIKE operator instead of the equals operator which
	''' enables usage of wildcards.
	''' See MSDN documentation for LIKE operator and SqlParameter constructors.
	''' </remarks>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrSpotlessProcessedOrders
		Dim drReturn As clsRalbetoDrSpotlessProcessedOrders = Nothing	'Returned datarow
		Try
			Dim strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders]"
			Dim asClauses As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName & "")
				' Only a parameter whose Value is a .NET String is compared with LIKE. Numbers,
				' Guids, dates, Nothing and DBNull use "=". The caller supplies any wildcards, for
				' example "PO12%" on "@OrderID" matches every OrderID starting with "PO12". A
				' string without % or _ behaves as an exact match.
				If TypeOf (spParam.Value) Is String Then
					asClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
				Else
					' With the default ANSI_NULLS setting, "= @x" never matches when the value is
					' DBNull, because NULL = NULL is not true.
					asClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
				End If
			Next
			' Clauses are joined with AND, so LIKE and "=" conditions can be mixed in one query.
			If asClauses.Count > 0 Then strSQL &= " WHERE " & Join(asClauses.ToArray, " AND ")
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Using dtTable As New clsRalbetoDtSpotlessProcessedOrders
						daAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then drReturn = CType(dtTable.Rows(0), clsRalbetoDrSpotlessProcessedOrders)
					End Using
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
		Return drReturn
	End Function

	''' <summary>
	''' Return a single clsDbSpotlessProcessedOrders data row from table SpotlessProcessedOrders
	''' matching the primary key values.
	''' </summary>
	''' <param name="scConnection">Live SqlConnection</param>
	''' <param name="guidSpotlessOrderID">Matching column value(s)</param>
	''' <returns>clsDbSpotlessProcessedOrders data row or Nothing if record not found.</returns>
	Friend Shared Function GetDataRow( _
	 ByVal scConnection As SqlClient.SqlConnection _
	 , ByVal guidSpotlessOrderID As Guid _
	 ) As clsRalbetoDrSpotlessProcessedOrders
		Dim drReturn As clsRalbetoDrSpotlessProcessedOrders = Nothing	'Returned datarow
		Try
			Dim strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders] WHERE [SpotlessOrderID] = @SpotlessOrderID"
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				' AddWithValue infers uniqueidentifier from the Guid type. Guid.Empty is matched
				' literally like any other value.
				scCommand.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Using dtTable As New clsRalbetoDtSpotlessProcessedOrders
						daAdapter.Fill(dtTable)
						' The filter is on the primary key, so at most one row is expected.
						If dtTable.Rows.Count > 0 Then drReturn = CType(dtTable.Rows(0), clsRalbetoDrSpotlessProcessedOrders)
					End Using
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataRow: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
		Return drReturn
	End Function

	''' <summary>
	''' Return a clsDbSpotlessProcessedOrders data table from table SpotlessProcessedOrders
	''' containing all rows.
	''' </summary>
	''' <param name="scConnection">Live SqlConnection.</param>
	''' <returns>clsDbSpotlessProcessedOrders data table.</returns>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDtSpotlessProcessedOrders
		' This is assigned only after the SELECT text is built, but every failure path throws, so
		' Return is reached only after a successful Fill. On success the table is never Nothing;
		' it is empty when no rows exist.
		Dim dtReturnTable As clsRalbetoDtSpotlessProcessedOrders	'Returned table
		Try
			Dim strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders]"
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					' The table is created outside any Using block because the caller owns it and
					' must dispose it.
					dtReturnTable = New clsRalbetoDtSpotlessProcessedOrders
					daAdapter.Fill(dtReturnTable)
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
		Return dtReturnTable
	End Function

	''' <summary>
	''' Return a clsDbSpotlessProcessedOrders data table from table SpotlessProcessedOrders
	''' containing all rows sorted.
	''' </summary>
	''' <param name="strOrderBy">Sort command.</param>
	''' <param name="scConnection">Live SqlConnection.</param>
	''' <returns>clsDbSpotlessProcessedOrders data table.</returns>
	Friend Shared Function GetDataTableSort( _
	 ByVal strOrderBy As String _
	 , ByVal scConnection As SqlClient.SqlConnection _
	 ) As clsRalbetoDtSpotlessProcessedOrders
		Dim dtReturnTable As clsRalbetoDtSpotlessProcessedOrders	'Returned table
		Try
			' strOrderBy is appended as SQL text, so it must be a complete ORDER BY list such as
			' "[Created] DESC, [OrderID]".
			Dim strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders] ORDER BY " & OrderByTerm(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					dtReturnTable = New clsRalbetoDtSpotlessProcessedOrders
					daAdapter.Fill(dtReturnTable)
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' This message names GetDataTable for the sorted variant too, so the method text alone
			' does not separate sorted from unsorted calls.
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
		Return dtReturnTable
	End Function

	''' <summary>
	''' Return a clsDbSpotlessProcessedOrders data table from table SpotlessProcessedOrders.
	''' </summary>
	''' <param name="scConnection">Live SqlConnection</param>
	''' <param name="aspParams">Array of SqlParameter containing WHERE condition(s)</param>
	''' <returns>clsDbSpotlessProcessedOrders data table</returns>
	''' <remarks>See MSDN documentation for SqlParameter constructor overloads.</remarks>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtSpotlessProcessedOrders
		Dim dtReturnTable As clsRalbetoDtSpotlessProcessedOrders	'Returned table
		Try
			Dim strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders]"
			Dim asClauses As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName & "")
				' Same derivation as the single-row lookup. "@Created" filters on "[Created] =
				' @Created".
				asClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
			Next
			' No parameters means all rows are returned.
			If asClauses.Count > 0 Then strSQL &= " WHERE " & Join(asClauses.ToArray, " AND ")
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				' These parameter instances are bound to this command, so reusing them in another
				' call raises an ArgumentException.
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					dtReturnTable = New clsRalbetoDtSpotlessProcessedOrders
					daAdapter.Fill(dtReturnTable)
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
		Return dtReturnTable
	End Function

	''' <summary>
	''' Return a clsDbSpotlessProcessedOrders data table from table SpotlessProcessedOrders
	''' using SQL WHERE conditions and sorting.
	''' </summary>
	''' <param name="strOrderBy">Sort command.</param>
	''' <param name="scConnection">Live SqlConnection</param>
	''' <param name="aspParams">Array of SqlParameter containing WHERE condition(s)</param>
	''' <returns>clsDbSpotlessProcessedOrders data table</returns>
	''' <remarks>See MSDN documentation for SqlParameter constructor overloads.</remarks>
	Friend Shared Function GetDataTableSort( _
	 ByVal strOrderBy As String _
	 , ByVal scConnection As SqlClient.SqlConnection _
	 , ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	 ) As clsRalbetoDtSpotlessProcessedOrders
		Dim dtReturnTable As clsRalbetoDtSpotlessProcessedOrders	'Returned table
		Try
			Dim strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders]"
			Dim asClauses As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName & "")
				asClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
			Next
			If asClauses.Count > 0 Then strSQL &= " WHERE " & Join(asClauses.ToArray, " AND ")
			' ORDER BY must follow the WHERE clause, so it is appended only after the conditions
			' are added.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					dtReturnTable = New clsRalbetoDtSpotlessProcessedOrders
					daAdapter.Fill(dtReturnTable)
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
		Return dtReturnTable
	End Function

	''' <summary>
	''' Return a clsDbSpotlessProcessedOrders data table from table SpotlessProcessedOrders.
	''' </summary>
	''' <param name="scConnection">Live SqlConnection</param>
	''' <param name="aspParams">Array of SqlParameter containing WHERE condition(s).</param>
	''' <returns>clsDbSpotlessProcessedOrders data table</returns>
	''' <remarks>
	''' String values use the LIKE operator instead of the equals operator which
	''' enables usage of wildcards.
	''' See MSDN documentation for LIKE operator and SqlParameter constructors.
	''' </remarks>
	Friend Shared Function GetDataTableLike( _
	 ByVal scConnection As SqlClient.SqlConnection _
	 , ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	 ) As clsRalbetoDtSpotlessProcessedOrders
		Dim dtReturnTable As clsRalbetoDtSpotlessProcessedOrders	'Returned table
		Try
			Dim strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders]"
			Dim asClauses As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName & "")
				' String values switch to LIKE, and all other values use "=", as in
				' GetDataRowLike.
				If TypeOf (spParam.Value) Is String Then
					asClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
				Else
					asClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
				End If
			Next
			' An empty parameter list returns every row, with no filter at all.
			If asClauses.Count > 0 Then strSQL &= " WHERE " & Join(asClauses.ToArray, " AND ")
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					dtReturnTable = New clsRalbetoDtSpotlessProcessedOrders
					daAdapter.Fill(dtReturnTable)
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
		Return dtReturnTable
	End Function

	''' <summary>
	''' Return a clsDbSpotlessProcessedOrders data table from table SpotlessProcessedOrders
	''' using a fuzzy match for string values.
	''' </summary>
	''' <param name="strOrderBy">Sort command.</param>
	''' <param name="scConnection">Live SqlConnection</param>
	''' <param name="aspParams">Array of SqlParameter containing WHERE condition(s)</param>
	''' <returns>clsDbSpotlessProcessedOrders data table</returns>
	''' <remarks>
	''' String values use the LIKE operator instead of the equals operator which
	''' enables usage of wildcards.
	''' See MSDN documentation for LIKE operator and SqlParameter constructors.
	''' </remarks>
	Friend Shared Function GetDataTableLikeSort( _
	 ByVal strOrderBy As String _
	 , ByVal scConnection As SqlClient.SqlConnection _
	 , ByVal ParamArray aspParams() As SqlClient.SqlParameter _
	 ) As clsRalbetoDtSpotlessProcessedOrders
		Dim dtReturnTable As clsRalbetoDtSpotlessProcessedOrders	'Returned table
		Try
			Dim strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders]"
			Dim asClauses As New List(Of String)
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName & "")
				' String values use LIKE and others use "="; the sort text is then appended after
				' the WHERE clause.
				If TypeOf (spParam.Value) Is String Then
					asClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
				Else
					asClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
				End If
			Next
			If asClauses.Count > 0 Then strSQL &= " WHERE " & Join(asClauses.ToArray, " AND ")
			' Appended last because ORDER BY has to come after WHERE. The text is inserted as
			' given.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					dtReturnTable = New clsRalbetoDtSpotlessProcessedOrders
					daAdapter.Fill(dtReturnTable)
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
		Return dtReturnTable
	End Function

	''' <summary>
	''' Return a clsDbSpotlessProcessedOrders data table from table SpotlessProcessedOrders
	''' matching the primary key value.
	''' </summary>
	''' <param name="scConnection">Live SqlConnection</param>
	''' <param name="guidSpotlessOrderID">Matching column value(s)</param>
	''' <returns>clsDbSpotlessProcessedOrders data table.</returns>
	Friend Shared Function GetDataTable( _
	 ByVal scConnection As SqlClient.SqlConnection _
	 , ByVal guidSpotlessOrderID As Guid _
	 ) As clsRalbetoDtSpotlessProcessedOrders
		Dim dtReturnTable As clsRalbetoDtSpotlessProcessedOrders	'Returned table
		Try
			Dim strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders] WHERE [SpotlessOrderID] = @SpotlessOrderID"
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				' The Guid maps to uniqueidentifier. The result holds zero or one row, because the
				' filter is on the primary key.
				scCommand.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					dtReturnTable = New clsRalbetoDtSpotlessProcessedOrders
					daAdapter.Fill(dtReturnTable)
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
		Return dtReturnTable
	End Function

	''' <summary>
	''' Return a clsDbSpotlessProcessedOrders data table from table SpotlessProcessedOrders
	''' matching the primary key values, sorted.
	''' </summary>
	''' <param name="strOrderBy">Sort command.</param>
	''' <param name="scConnection">Live SqlConnection</param>
	''' <param name="guidSpotlessOrderID">Matching column value(s)</param>
	''' <returns>clsDbSpotlessProcessedOrders data table.</returns>
	Friend Shared Function GetDataTableSort( _
	 ByVal strOrderBy As String _
	 , ByVal scConnection As SqlClient.SqlConnection _
	 , ByVal guidSpotlessOrderID As Guid _
	 ) As clsRalbetoDtSpotlessProcessedOrders
		Dim dtReturnTable As clsRalbetoDtSpotlessProcessedOrders	'Returned table
		Try
			' Sorting a primary key match affects order only when more than one row could match.
			' The sort text follows the fixed WHERE clause.
			Dim strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders] WHERE [SpotlessOrderID] = @SpotlessOrderID ORDER BY " & OrderByTerm(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					dtReturnTable = New clsRalbetoDtSpotlessProcessedOrders
					daAdapter.Fill(dtReturnTable)
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataTable: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
		Return dtReturnTable
	End Function

	''' <summary>
	''' Return a clsDbSpotlessProcessedOrders data set from table SpotlessProcessedOrders
	''' containing all rows.
	''' </summary>
	''' <param name="scConnection">Live SqlConnection</param>
	''' <returns>clsDbSpotlessProcessedOrders data set</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsSpotlessProcessedOrders
		' Returned only after a successful Fill. Failures throw, so a caller never receives an
		' unfilled dataset.
		Dim dsReturnSet As clsRalbetoDsSpotlessProcessedOrders	'Returned dataset
		Try
			Dim strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders]"
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					dsReturnSet = New clsRalbetoDsSpotlessProcessedOrders
					daAdapter.Fill(dsReturnSet, "SpotlessProcessedOrders")
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
		Return dsReturnSet
	End Function

	''' <summary>
	''' Return a clsDbSpotlessProcessedOrders data set from table SpotlessProcessedOrders
	''' containing all rows sorted.
	''' </summary>
	''' <param name="strOrderBy">Sort command.</param>
	''' <param name="scConnection">Live SqlConnection</param>
	''' <returns>clsDbSpotlessProcessedOrders data set</returns>
	Friend Shared Function GetDataSetSort( _
	 ByVal strOrderBy As String _
	 , ByVal scConnection As SqlClient.SqlConnection _
	 ) As clsRalbetoDsSpotlessProcessedOrders
		Dim dsReturnSet As clsRalbetoDsSpotlessProcessedOrders	'Returned dataset
		Try
			' strOrderBy is appended as SQL text and must hold a valid ORDER BY list. An empty
			' value leaves the rows unsorted.
			Dim strSQL As String = "SELECT [SpotlessID], [PayloadID], [OrderID], [BuyerOrderID], [SpotlessOrderID], [From_SpotlessBranchID], [From_SupplierCustNo], [From_MincomAxis], [To_SpotlessSAPSupplierID], [To_SpotlessSupplierID], [To_MincomAxis], [Sender_SpotlessBranchID], [Sender_MincomAxisTPID], [Sender_UserAgent], [Created] FROM [SpotlessProcessedOrders] ORDER BY " & OrderByTerm(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 15
				Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
					dsReturnSet = New clsRalbetoDsSpotlessProcessedOrders
					' Same table name as GetDataSet, so both methods fill the same table of the
					' dataset.
					daAdapter.Fill(dsReturnSet, "SpotlessProcessedOrders")
				End Using
			End Using
		Catch exThreadAbort As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.GetDataSet: Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
		End Try
		Return dsReturnSet
	End Function

#End Region

End Class
