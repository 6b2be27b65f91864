Partial Friend NotInheritable Class clsDbOrder

#Region "Get Data Functions"

#Region "GetRecord"

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Returns a Dataset for the selected record.
	''' </summary>
	''' <param name="aspParams">SqlParameters containing search values.</param>
	''' <returns>Dataset containing results.</returns>
	''' <remarks></remarks>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetRecordLike( _
	 ByVal ParamArray aspParams As SqlClient.SqlParameter() _
	 ) As clsDsOrder

		' The Fill below targets the table named "Order". If clsDsOrder has no table of that name,
		' Fill adds a new untyped table instead of filling the typed one.
		Dim ds As clsDsOrder	' Dataset to return

		Try

			' initialise variables
			Dim strSql As String						' store the SQL string

			' Create list to store optional parameters
			Const strSelectFields As String = _
			  "SELECT " & _
			  "[OrderID], " & _
			  "[OrderDate], " & _
			  "[OrderRequiredDate], " & _
			  "[OrderReceivedDate], " & _
			  "[OperatorCode], " & _
			  "[OrderIsCompleted], " & _
			  "[OrderNote], " & _
			  "[OrderIsExported], " & _
			  "[OrderIsLocked], " & _
			  "[OrderLockDatetime], " & _
			  "[OrderIsInactive], " & _
			  "[SupplierCode], " & _
			  "[OrderNumber], " & _
			  "[OrderInvoiceNumber], " & _
			  "[OrderBillTo], " & _
			  "[OrderShipTo], " & _
			  "[OrderShippingCost], " & _
			  "[OrderOtherCost], " & _
			  "[OrderInternalNote], " & _
			  "[OrderShipTo1], " & _
			  "[OrderShipTo2], " & _
			  "[OrderShipTo3], " & _
			  "[OrderIsCollect], " & _
			  "[OrderTemperature] " & _
			  "FROM [Order]"

			Dim aryWhere As New List(Of String)

			strSql = strSelectFields

			Dim scParam As SqlClient.SqlParameter

			For Each scParam In aspParams
				' Each parameter name doubles as the column name: the text after '@' is put in
				' brackets as the column, so "@SupplierCode" filters on [SupplierCode]. Names must
				' therefore match columns of the Order table, and each parameter must name a
				' different column.
				If Not (scParam.ParameterName).StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				End If
				' Only String values are compared with LIKE, so they can carry % and _ wildcards.
				' For example "AB%" gives "[SupplierCode] LIKE @SupplierCode". Any other type,
				' DBNull included, is compared with "=".
				If TypeOf scParam.Value Is String Then
					aryWhere.Add("[" & scParam.ParameterName.Trim("@"c) & "] LIKE " & scParam.ParameterName)
				Else
					' Under the default ANSI_NULLS setting "= NULL" is never true, so a parameter
					' whose value is DBNull matches no rows.
					aryWhere.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
				End If
			Next

			If aryWhere.Count > 0 Then
				' Conditions are joined with AND, so a row must satisfy every parameter. Two
				' parameters give " WHERE [SupplierCode] LIKE @SupplierCode AND [OrderIsCompleted]
				' = @OrderIsCompleted". With no parameters the WHERE is left out and every order
				' is returned.
				strSql &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
			End If

			' create connection and command using the default Connection
			Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' This is the only method here that opens its own connection, from
				' Connection.PcsConnectionString. The other methods use the connection passed in
				' and never close it.
				scConnection.Open()
				' create a command object
				Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

					' set the Command Timeout
					scCommand.CommandTimeout = 30

					' add the where parameters
					scCommand.Parameters.AddRange(aspParams)

					' The parameters now belong to this command's collection. A SqlParameter can
					' be held by only one parameter collection at a time, so callers need new
					' SqlParameter objects for each call rather than passing the same ones again.
					Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)

						' instantiate the dataset to return
						ds = New clsDsOrder

						' fill the Adapter using the dataset
						sdaAdaptor.Fill(ds, "Order")

					End Using

				End Using
				' close the connection created in this function
				scConnection.Close()
			End Using

		Catch exThreadAbort As System.Threading.ThreadAbortException
			' to allow Response.Redirect to complete without throwing as an error
			Throw
		Catch ex As Exception
			' Every failure surfaces as an ApplicationException with the original as
			' InnerException. This includes the '@' check above, which is wrapped a second time
			' here. Only ThreadAbortException passes through unwrapped.
			Throw New ApplicationException("clsDbOrder.GetRecord: Error retrieving data from table ""Order"": " & ex.Message, ex)
		End Try

		' ds is always assigned when this line is reached, because every failure leaves by a
		' throw, so this never returns Nothing.
		Return ds

	End Function

#End Region

#Region "GetDataRow"

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Returns the data in a DataRow.
	''' </summary>
	''' <param name="scConnection">An active and open SqlConnection.</param>
	''' <returns>clsDrOrder object</returns>
	''' <remarks></remarks>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataRow( _
	 ByVal scConnection As SqlClient.SqlConnection _
	 ) As clsDbOrder.clsDrOrder

		' Stays Nothing when the table has no rows, so callers must test the result for Nothing.
		Dim dr As clsDrOrder = Nothing 	' use generic datarow and fill values from the table

		Try

			' assign the command SQL
			Dim strSql As String = _
			  "SELECT " & _
			  "[OrderID], " & _
			  "[OrderDate], " & _
			  "[OrderRequiredDate], " & _
			  "[OrderReceivedDate], " & _
			  "[OperatorCode], " & _
			  "[OrderIsCompleted], " & _
			  "[OrderNote], " & _
			  "[OrderIsExported], " & _
			  "[OrderIsLocked], " & _
			  "[OrderLockDatetime], " & _
			  "[OrderIsInactive], " & _
			  "[SupplierCode], " & _
			  "[OrderNumber], " & _
			  "[OrderInvoiceNumber], " & _
			  "[OrderBillTo], " & _
			  "[OrderShipTo], " & _
			  "[OrderShippingCost], " & _
			  "[OrderOtherCost], " & _
			  "[OrderInternalNote], " & _
			  "[OrderShipTo1], " & _
			  "[OrderShipTo2], " & _
			  "[OrderShipTo3], " & _
			  "[OrderIsCollect], " & _
			  "[OrderTemperature] " & _
			  "FROM [Order]"

			' create the command object
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

				' set the Command Timeout
				scCommand.CommandTimeout = 30

				' create the DataAdapter & DataTable
				Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)
					' This query has no WHERE and no ORDER BY, so SQL Server returns rows in no
					' guaranteed order. The row kept below is whichever comes first, not a
					' particular order.
					Using dt As New clsDtOrder
						' fill the DataTable
						sdaAdaptor.Fill(dt)

						' if we found a row then create a datarow object ready to return to the caller
						If dt.Rows.Count > 0 Then dr = CType(dt.Rows(0), clsDrOrder)
					End Using
				End Using
			End Using

		Catch e As System.Threading.ThreadAbortException
			' to allow Response.Redirect to complete without throwing as an error
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbOrder.GetDataRow: Error retrieving data from table ""Order"": " & e.Message, e)
		End Try

		' Nothing when no row was read; otherwise only the first of possibly many rows.
		Return dr

	End Function

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Returns the data in a DataRow for the given parameters.
	''' </summary>
	''' <returns>clsDrOrder object</returns>
	''' <remarks></remarks>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataRow( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal ParamArray aspParams As SqlClient.SqlParameter() _
	 ) As clsDbOrder.clsDrOrder

		' Stays Nothing when no row matches, and only the first matching row is kept. Unlike
		' GetDataRowLike, every value here, strings included, is compared with "=".
		Dim dr As clsDrOrder = Nothing 	' use generic datarow and fill values from the table

		Try

			' initialise variables
			Dim strSql As String						' store the SQL string

			' Create list to store optional parameters
			Const strSelectFields As String = _
			  "SELECT " & _
			  "[OrderID], " & _
			  "[OrderDate], " & _
			  "[OrderRequiredDate], " & _
			  "[OrderReceivedDate], " & _
			  "[OperatorCode], " & _
			  "[OrderIsCompleted], " & _
			  "[OrderNote], " & _
			  "[OrderIsExported], " & _
			  "[OrderIsLocked], " & _
			  "[OrderLockDatetime], " & _
			  "[OrderIsInactive], " & _
			  "[SupplierCode], " & _
			  "[OrderNumber], " & _
			  "[OrderInvoiceNumber], " & _
			  "[OrderBillTo], " & _
			  "[OrderShipTo], " & _
			  "[OrderShippingCost], " & _
			  "[OrderOtherCost], " & _
			  "[OrderInternalNote], " & _
			  "[OrderShipTo1], " & _
			  "[OrderShipTo2], " & _
			  "[OrderShipTo3], " & _
			  "[OrderIsCollect], " & _
			  "[OrderTemperature] " & _
			  "FROM [Order]"

			Dim aryWhere As New List(Of String)

			strSql = strSelectFields

			Dim scParam As SqlClient.SqlParameter

			For Each scParam In aspParams
				If Not (scParam.ParameterName).StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				End If
				' Always "=" here, so % and _ in a string value are matched as literal characters.
				' For example "@OrderNumber" gives "[OrderNumber] = @OrderNumber".
				aryWhere.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
			Next

			' With no parameters the whole table is read and the first row returned is in no
			' guaranteed order.
			If aryWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
			End If

			' create a command object
			Using sccmdCommand As New SqlClient.SqlCommand(strSql, scConnection)

				' set the Command Timeout
				sccmdCommand.CommandTimeout = 30

				' add the where parameters
				sccmdCommand.Parameters.AddRange(aspParams)

				Using sdaAdaptor As New SqlClient.SqlDataAdapter(sccmdCommand)
					' Only the first row of the result is kept. If several orders match, which one
					' comes first is not defined, since there is no ORDER BY.
					Using dt As New clsDtOrder
						' fill the DataTable
						sdaAdaptor.Fill(dt)

						' if we found a row then create a datarow object ready to return to the caller
						If dt.Rows.Count > 0 Then dr = CType(dt.Rows(0), clsDrOrder)
					End Using
				End Using
			End Using

		Catch e As System.Threading.ThreadAbortException
			' to allow Response.Redirect to complete without throwing as an error
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbOrder.GetDataRow: Error retrieving data from table ""Order"": " & e.Message, e)
		End Try

		Return dr

	End Function

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Returns the data in a DataRow for the given parameters, matching strings with LIKE.
	''' </summary>
	''' <returns>clsDrOrder object</returns>
	''' <remarks></remarks>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataRowLike( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal ParamArray aspParams As SqlClient.SqlParameter() _
	 ) As clsDbOrder.clsDrOrder

		' Stays Nothing when nothing matches. A LIKE pattern can match many orders, and only the
		' first row fetched is kept, in no guaranteed order.
		Dim dr As clsDrOrder = Nothing 	' use generic datarow and fill values from the table

		Try

			' initialise variables
			Dim strSql As String						' store the SQL string

			' Create list to store optional parameters
			Const strSelectFields As String = _
			  "SELECT " & _
			  "[OrderID], " & _
			  "[OrderDate], " & _
			  "[OrderRequiredDate], " & _
			  "[OrderReceivedDate], " & _
			  "[OperatorCode], " & _
			  "[OrderIsCompleted], " & _
			  "[OrderNote], " & _
			  "[OrderIsExported], " & _
			  "[OrderIsLocked], " & _
			  "[OrderLockDatetime], " & _
			  "[OrderIsInactive], " & _
			  "[SupplierCode], " & _
			  "[OrderNumber], " & _
			  "[OrderInvoiceNumber], " & _
			  "[OrderBillTo], " & _
			  "[OrderShipTo], " & _
			  "[OrderShippingCost], " & _
			  "[OrderOtherCost], " & _
			  "[OrderInternalNote], " & _
			  "[OrderShipTo1], " & _
			  "[OrderShipTo2], " & _
			  "[OrderShipTo3], " & _
			  "[OrderIsCollect], " & _
			  "[OrderTemperature] " & _
			  "FROM [Order]"

			Dim aryWhere As New List(Of String)

			strSql = strSelectFields

			Dim scParam As SqlClient.SqlParameter

			For Each scParam In aspParams
				If Not (scParam.ParameterName).StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				End If
				' Same LIKE rule as GetRecordLike: strings are matched as patterns, every other
				' type with "=".
				If TypeOf scParam.Value Is String Then
					aryWhere.Add("[" & scParam.ParameterName.Trim("@"c) & "] LIKE " & scParam.ParameterName)
				Else
					aryWhere.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
				End If
			Next

			If aryWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
			End If

			' create a command object
			Using sccmdCommand As New SqlClient.SqlCommand(strSql, scConnection)

				' set the Command Timeout
				sccmdCommand.CommandTimeout = 30

				' add the where parameters
				sccmdCommand.Parameters.AddRange(aspParams)

				Using sdaAdaptor As New SqlClient.SqlDataAdapter(sccmdCommand)
					' Only the first row is kept. With a wildcard pattern this is any one of the
					' matches.
					Using dt As New clsDtOrder
						' fill the DataTable
						sdaAdaptor.Fill(dt)

						' if we found a row then create a datarow object ready to return to the caller
						If dt.Rows.Count > 0 Then dr = CType(dt.Rows(0), clsDrOrder)
					End Using
				End Using
			End Using

		Catch e As System.Threading.ThreadAbortException
			' to allow Response.Redirect to complete without throwing as an error
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbOrder.GetDataRow: Error retrieving data from table ""Order"": " & e.Message, e)
		End Try

		' Nothing when no row matched the parameters.
		Return dr

	End Function

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Returns the data in a DataRow for primary key.
	''' </summary>
	''' <param name="guidOrderID">Key to search by</param>
	''' <returns>clsDrOrder object</returns>
	''' <remarks></remarks>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataRow( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal guidOrderID As Guid _
	 ) As clsDbOrder.clsDrOrder

		' Stays Nothing when no order has this OrderID.
		Dim dr As clsDrOrder = Nothing 	' use generic datarow and fill values from the table

		Try

			' assign the command SQL
			Dim strSql As String = _
			  "SELECT " & _
			  "[OrderID], " & _
			  "[OrderDate], " & _
			  "[OrderRequiredDate], " & _
			  "[OrderReceivedDate], " & _
			  "[OperatorCode], " & _
			  "[OrderIsCompleted], " & _
			  "[OrderNote], " & _
			  "[OrderIsExported], " & _
			  "[OrderIsLocked], " & _
			  "[OrderLockDatetime], " & _
			  "[OrderIsInactive], " & _
			  "[SupplierCode], " & _
			  "[OrderNumber], " & _
			  "[OrderInvoiceNumber], " & _
			  "[OrderBillTo], " & _
			  "[OrderShipTo], " & _
			  "[OrderShippingCost], " & _
			  "[OrderOtherCost], " & _
			  "[OrderInternalNote], " & _
			  "[OrderShipTo1], " & _
			  "[OrderShipTo2], " & _
			  "[OrderShipTo3], " & _
			  "[OrderIsCollect], " & _
			  "[OrderTemperature] " & _
			  "FROM [Order] " & _
			  "WHERE [OrderID] = @OrderID"

			' create the command object
			Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)

				' set the Command Timeout
				cmdCommand.CommandTimeout = 30

				' add the parameter for the selection
				cmdCommand.Parameters.AddWithValue("@OrderID", guidOrderID)

				' Create the DataAdapter
				Using sdaAdaptor As New SqlClient.SqlDataAdapter(cmdCommand)
					' Create the DataTable
					Using dt As New clsDtOrder
						' fill the DataTable
						sdaAdaptor.Fill(dt)

						' if we found a row then create a datarow object ready to return to the caller
						If dt.Rows.Count > 0 Then dr = CType(dt.Rows(0), clsDrOrder)
					End Using
				End Using
			End Using

		Catch e As System.Threading.ThreadAbortException
			' to allow Response.Redirect to complete without throwing as an error
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbOrder.GetDataRow: Error retrieving data from table ""Order"": " & e.Message, e)
		End Try

		' The first row with this OrderID, or Nothing.
		Return dr

	End Function

#End Region

#Region "GetDataTable"

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Returns the data in DataTable with no filtering, sorting etc.
	''' </summary>
	''' <param name="scConnection">An active and open SqlConnection.</param>
	''' <returns>clsDtOrder object.</returns>
	''' <remarks></remarks>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataTable( _
	 ByVal scConnection As SqlClient.SqlConnection _
	 ) As clsDbOrder.clsDtOrder

		' Set only inside the Try, so any failure leaves by a throw and this is never returned as
		' Nothing.
		Dim dt As clsDtOrder		' Datatable to return

		Try
			' assign the command SQL
			Dim strSql As String = _
			  "SELECT " & _
			  "[OrderID], " & _
			  "[OrderDate], " & _
			  "[OrderRequiredDate], " & _
			  "[OrderReceivedDate], " & _
			  "[OperatorCode], " & _
			  "[OrderIsCompleted], " & _
			  "[OrderNote], " & _
			  "[OrderIsExported], " & _
			  "[OrderIsLocked], " & _
			  "[OrderLockDatetime], " & _
			  "[OrderIsInactive], " & _
			  "[SupplierCode], " & _
			  "[OrderNumber], " & _
			  "[OrderInvoiceNumber], " & _
			  "[OrderBillTo], " & _
			  "[OrderShipTo], " & _
			  "[OrderShippingCost], " & _
			  "[OrderOtherCost], " & _
			  "[OrderInternalNote], " & _
			  "[OrderShipTo1], " & _
			  "[OrderShipTo2], " & _
			  "[OrderShipTo3], " & _
			  "[OrderIsCollect], " & _
			  "[OrderTemperature] " & _
			  "FROM [Order]"

			' create the command object
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

				' set the Command Timeout
				scCommand.CommandTimeout = 30

				' create the DataAdapter
				Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)

					' instantiate the data table to return
					dt = New clsDtOrder

					' fill the DataTable
					sdaAdaptor.Fill(dt)
				End Using

			End Using

		Catch e As System.Threading.ThreadAbortException
			' to allow Response.Redirect to complete without throwing as an error
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & e.Message, e)
		End Try

		' An empty table, not Nothing, when the Order table has no rows.
		Return dt

	End Function

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Returns the data in DataTable with no filtering, sorted by the given field(s).
	''' </summary>
	''' <param name="strOrderBy">The field(s) to sort by.</param>
	''' <param name="scConnection">An active and open SqlConnection.</param>
	''' <returns>clsDtOrder object.</returns>
	''' <remarks></remarks>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlClient.SqlConnection _
	 ) As clsDbOrder.clsDtOrder

		' strOrderBy goes into the SQL text unchanged after "ORDER BY", so it must be a valid sort
		' list such as "[OrderDate] DESC, [OrderNumber]". An empty value leaves the rows unsorted;
		' an invalid value fails at Fill and surfaces as an ApplicationException.
		Dim dt As clsDtOrder		' Datatable to return

		Try
			' assign the command SQL
			Dim strSql As String = _
			  "SELECT " & _
			  "[OrderID], " & _
			  "[OrderDate], " & _
			  "[OrderRequiredDate], " & _
			  "[OrderReceivedDate], " & _
			  "[OperatorCode], " & _
			  "[OrderIsCompleted], " & _
			  "[OrderNote], " & _
			  "[OrderIsExported], " & _
			  "[OrderIsLocked], " & _
			  "[OrderLockDatetime], " & _
			  "[OrderIsInactive], " & _
			  "[SupplierCode], " & _
			  "[OrderNumber], " & _
			  "[OrderInvoiceNumber], " & _
			  "[OrderBillTo], " & _
			  "[OrderShipTo], " & _
			  "[OrderShippingCost], " & _
			  "[OrderOtherCost], " & _
			  "[OrderInternalNote], " & _
			  "[OrderShipTo1], " & _
			  "[OrderShipTo2], " & _
			  "[OrderShipTo3], " & _
			  "[OrderIsCollect], " & _
			  "[OrderTemperature] " & _
			  "FROM [Order] " & _
			  "ORDER BY " & OrderByTerm(strOrderBy)

			' create the command object
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

				' set the Command Timeout
				scCommand.CommandTimeout = 30

				' create the DataAdapter
				Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)

					' instantiate the data table to return
					dt = New clsDtOrder

					' fill the DataTable
					sdaAdaptor.Fill(dt)
				End Using

			End Using

		Catch e As System.Threading.ThreadAbortException
			' to allow Response.Redirect to complete without throwing as an error
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & e.Message, e)
		End Try

		' An empty table, not Nothing, when there are no rows.
		Return dt

	End Function

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Returns the data in DataTable filtered by the given parameters.
	''' </summary>
	''' <returns>clsDtOrder object.</returns>
	''' <remarks></remarks>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataTable( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal ParamArray aspParams As SqlClient.SqlParameter() _
	 ) As clsDbOrder.clsDtOrder

		' Every value, strings included, is compared with "=" here, so wildcard characters match
		' literally. GetDataTableLike applies LIKE to strings instead.
		Dim dt As clsDtOrder		' Datatable to return

		Try

			' initialise variables
			Dim strSql As String						' store the SQL string

			' Create list to store optional parameters
			Const strSelectFields As String = _
			  "SELECT " & _
			  "[OrderID], " & _
			  "[OrderDate], " & _
			  "[OrderRequiredDate], " & _
			  "[OrderReceivedDate], " & _
			  "[OperatorCode], " & _
			  "[OrderIsCompleted], " & _
			  "[OrderNote], " & _
			  "[OrderIsExported], " & _
			  "[OrderIsLocked], " & _
			  "[OrderLockDatetime], " & _
			  "[OrderIsInactive], " & _
			  "[SupplierCode], " & _
			  "[OrderNumber], " & _
			  "[OrderInvoiceNumber], " & _
			  "[OrderBillTo], " & _
			  "[OrderShipTo], " & _
			  "[OrderShippingCost], " & _
			  "[OrderOtherCost], " & _
			  "[OrderInternalNote], " & _
			  "[OrderShipTo1], " & _
			  "[OrderShipTo2], " & _
			  "[OrderShipTo3], " & _
			  "[OrderIsCollect], " & _
			  "[OrderTemperature] " & _
			  "FROM [Order]"

			Dim aryWhere As New List(Of String)

			strSql = strSelectFields

			Dim scParam As SqlClient.SqlParameter

			For Each scParam In aspParams
				If Not (scParam.ParameterName).StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				End If
				' The column is the parameter name without '@', for example "@OperatorCode" gives
				' "[OperatorCode] = @OperatorCode".
				aryWhere.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
			Next

			' No parameters means no WHERE clause, and the whole table is returned.
			If aryWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
			End If

			' create a command object
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

				' set the Command Timeout
				scCommand.CommandTimeout = 30

				' add the where parameters
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)

					' instantiate the data table to return
					dt = New clsDtOrder

					' fill the DataTable
					sdaAdaptor.Fill(dt)

				End Using

			End Using

		Catch e As System.Threading.ThreadAbortException
			' to allow Response.Redirect to complete without throwing as an error
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & e.Message, e)
		End Try

		' An empty table, not Nothing, when nothing matches.
		Return dt

	End Function

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Returns the data in DataTable filtered by the given parameters and sorted.
	''' </summary>
	''' <param name="strOrderBy">The field(s) to sort by.</param>
	''' <returns>clsDtOrder object.</returns>
	''' <remarks></remarks>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal ParamArray aspParams As SqlClient.SqlParameter() _
	 ) As clsDbOrder.clsDtOrder

		' Filters like GetDataTable, with every value compared by "=", then sorts by strOrderBy.
		Dim dt As clsDtOrder		' Datatable to return

		Try

			' initialise variables
			Dim strSql As String						' store the SQL string

			' Create list to store optional parameters
			Const strSelectFields As String = _
			  "SELECT " & _
			  "[OrderID], " & _
			  "[OrderDate], " & _
			  "[OrderRequiredDate], " & _
			  "[OrderReceivedDate], " & _
			  "[OperatorCode], " & _
			  "[OrderIsCompleted], " & _
			  "[OrderNote], " & _
			  "[OrderIsExported], " & _
			  "[OrderIsLocked], " & _
			  "[OrderLockDatetime], " & _
			  "[OrderIsInactive], " & _
			  "[SupplierCode], " & _
			  "[OrderNumber], " & _
			  "[OrderInvoiceNumber], " & _
			  "[OrderBillTo], " & _
			  "[OrderShipTo], " & _
			  "[OrderShippingCost], " & _
			  "[OrderOtherCost], " & _
			  "[OrderInternalNote], " & _
			  "[OrderShipTo1], " & _
			  "[OrderShipTo2], " & _
			  "[OrderShipTo3], " & _
			  "[OrderIsCollect], " & _
			  "[OrderTemperature] " & _
			  "FROM [Order]"

			Dim aryWhere As New List(Of String)

			strSql = strSelectFields

			Dim scParam As SqlClient.SqlParameter

			For Each scParam In aspParams
				If Not (scParam.ParameterName).StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				End If
				' Always "=" here, even for strings.
				aryWhere.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
			Next

			If aryWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
			End If

			' ORDER BY is appended after the WHERE clause because SQL requires it to come last in
			' the statement.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' create a command object
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

				' set the Command Timeout
				scCommand.CommandTimeout = 30

				' add the where parameters
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)

					' instantiate the data table to return
					dt = New clsDtOrder

					' fill the DataTable
					sdaAdaptor.Fill(dt)

				End Using

			End Using

		Catch e As System.Threading.ThreadAbortException
			' to allow Response.Redirect to complete without throwing as an error
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & e.Message, e)
		End Try

		Return dt

	End Function

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Returns the data in DataTable filtered by the given parameters, matching strings with LIKE.
	''' </summary>
	''' <returns>clsDtOrder object.</returns>
	''' <remarks></remarks>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataTableLike( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal ParamArray aspParams As SqlClient.SqlParameter() _
	 ) As clsDbOrder.clsDtOrder

		' Filters like GetRecordLike but fills a single clsDtOrder using the caller's connection.
		Dim dt As clsDtOrder		' Datatable to return

		Try

			' initialise variables
			Dim strSql As String						' store the SQL string

			' Create list to store optional parameters
			Const strSelectFields As String = _
			  "SELECT " & _
			  "[OrderID], " & _
			  "[OrderDate], " & _
			  "[OrderRequiredDate], " & _
			  "[OrderReceivedDate], " & _
			  "[OperatorCode], " & _
			  "[OrderIsCompleted], " & _
			  "[OrderNote], " & _
			  "[OrderIsExported], " & _
			  "[OrderIsLocked], " & _
			  "[OrderLockDatetime], " & _
			  "[OrderIsInactive], " & _
			  "[SupplierCode], " & _
			  "[OrderNumber], " & _
			  "[OrderInvoiceNumber], " & _
			  "[OrderBillTo], " & _
			  "[OrderShipTo], " & _
			  "[OrderShippingCost], " & _
			  "[OrderOtherCost], " & _
			  "[OrderInternalNote], " & _
			  "[OrderShipTo1], " & _
			  "[OrderShipTo2], " & _
			  "[OrderShipTo3], " & _
			  "[OrderIsCollect], " & _
			  "[OrderTemperature] " & _
			  "FROM [Order]"

			Dim aryWhere As New List(Of String)

			strSql = strSelectFields

			Dim scParam As SqlClient.SqlParameter

			For Each scParam In aspParams
				If Not (scParam.ParameterName).StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				End If
				' Strings become LIKE patterns and other values use "="; see GetRecordLike for an
				' example.
				If TypeOf scParam.Value Is String Then
					aryWhere.Add("[" & scParam.ParameterName.Trim("@"c) & "] LIKE " & scParam.ParameterName)
				Else
					aryWhere.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
				End If
			Next

			If aryWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
			End If

			' create a command object
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

				' set the Command Timeout
				scCommand.CommandTimeout = 30

				' add the where parameters
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)

					' instantiate the data table to return
					dt = New clsDtOrder

					' fill the DataTable
					sdaAdaptor.Fill(dt)

				End Using

			End Using

		Catch e As System.Threading.ThreadAbortException
			' to allow Response.Redirect to complete without throwing as an error
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & e.Message, e)
		End Try

		' An empty table, not Nothing, when no row matches.
		Return dt

	End Function

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Returns the data in DataTable filtered by the given parameters, matching strings with LIKE, and sorted.
	''' </summary>
	''' <param name="strOrderBy">The field(s) to sort by.</param>
	''' <returns>clsDtOrder object.</returns>
	''' <remarks></remarks>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataTableLikeSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal ParamArray aspParams As SqlClient.SqlParameter() _
	 ) As clsDbOrder.clsDtOrder

		' Combines the LIKE filter of GetDataTableLike with the raw ORDER BY text of
		' GetDataTableSort.
		Dim dt As clsDtOrder		' Datatable to return

		Try

			' initialise variables
			Dim strSql As String						' store the SQL string

			' Create list to store optional parameters
			Const strSelectFields As String = _
			  "SELECT " & _
			  "[OrderID], " & _
			  "[OrderDate], " & _
			  "[OrderRequiredDate], " & _
			  "[OrderReceivedDate], " & _
			  "[OperatorCode], " & _
			  "[OrderIsCompleted], " & _
			  "[OrderNote], " & _
			  "[OrderIsExported], " & _
			  "[OrderIsLocked], " & _
			  "[OrderLockDatetime], " & _
			  "[OrderIsInactive], " & _
			  "[SupplierCode], " & _
			  "[OrderNumber], " & _
			  "[OrderInvoiceNumber], " & _
			  "[OrderBillTo], " & _
			  "[OrderShipTo], " & _
			  "[OrderShippingCost], " & _
			  "[OrderOtherCost], " & _
			  "[OrderInternalNote], " & _
			  "[OrderShipTo1], " & _
			  "[OrderShipTo2], " & _
			  "[OrderShipTo3], " & _
			  "[OrderIsCollect], " & _
			  "[OrderTemperature] " & _
			  "FROM [Order]"

			Dim aryWhere As New List(Of String)

			strSql = strSelectFields

			Dim scParam As SqlClient.SqlParameter

			For Each scParam In aspParams
				If Not (scParam.ParameterName).StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				End If
				' Strings are matched with LIKE, and all other types, DBNull included, with "=".
				If TypeOf scParam.Value Is String Then
					aryWhere.Add("[" & scParam.ParameterName.Trim("@"c) & "] LIKE " & scParam.ParameterName)
				Else
					aryWhere.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
				End If
			Next

			If aryWhere.Count > 0 Then
				strSql &= " WHERE " & Join(aryWhere.ToArray(), " AND ")
			End If

			' ORDER BY must follow the WHERE clause.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			' create a command object
			Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)

				' set the Command Timeout
				scCommand.CommandTimeout = 30

				' add the where parameters
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdaptor As New SqlClient.SqlDataAdapter(scCommand)

					' instantiate the data table to return
					dt = New clsDtOrder

					' fill the DataTable
					sdaAdaptor.Fill(dt)

				End Using

			End Using

		Catch e As System.Threading.ThreadAbortException
			' to allow Response.Redirect to complete without throwing as an error
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & e.Message, e)
		End Try

		Return dt

	End Function

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Returns the data in DataTable filtered by primary key.
	''' </summary>
	''' <param name="scConnection">An active and open SqlConnection.</param>
	''' <param name="guidOrderID">Key to search by</param>
	''' <returns>clsDtOrder object.</returns>
	''' <remarks></remarks>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataTable( _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal guidOrderID As Guid _
	 ) As clsDbOrder.clsDtOrder

		' Returns an empty table, not Nothing, when no order has this OrderID.
		Dim dt As clsDtOrder		' Datatable to return

		Try
			' assign the command SQL
			Dim strSql As String = _
			  "SELECT " & _
			  "[OrderID], " & _
			  "[OrderDate], " & _
			  "[OrderRequiredDate], " & _
			  "[OrderReceivedDate], " & _
			  "[OperatorCode], " & _
			  "[OrderIsCompleted], " & _
			  "[OrderNote], " & _
			  "[OrderIsExported], " & _
			  "[OrderIsLocked], " & _
			  "[OrderLockDatetime], " & _
			  "[OrderIsInactive], " & _
			  "[SupplierCode], " & _
			  "[OrderNumber], " & _
			  "[OrderInvoiceNumber], " & _
			  "[OrderBillTo], " & _
			  "[OrderShipTo], " & _
			  "[OrderShippingCost], " & _
			  "[OrderOtherCost], " & _
			  "[OrderInternalNote], " & _
			  "[OrderShipTo1], " & _
			  "[OrderShipTo2], " & _
			  "[OrderShipTo3], " & _
			  "[OrderIsCollect], " & _
			  "[OrderTemperature] " & _
			  "FROM [Order] " & _
			  "WHERE [OrderID] = @OrderID"

			' create the command object
			Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)

				' set the Command Timeout
				cmdToExecute.CommandTimeout = 30

				' add the parameter for the selection
				cmdToExecute.Parameters.AddWithValue("@OrderID", guidOrderID)

				' Create the DataAdapter & DataTable
				Using sdaAdaptor As New SqlClient.SqlDataAdapter(cmdToExecute)

					' instantiate the data table to return
					dt = New clsDtOrder

					' fill the DataTable
					sdaAdaptor.Fill(dt)
				End Using

			End Using

		Catch e As System.Threading.ThreadAbortException
			' to allow Response.Redirect to complete without throwing as an error
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & e.Message, e)
		End Try

		' May hold zero rows; callers must check Rows.Count rather than test for Nothing.
		Return dt

	End Function

	''' ----------------------------------------------------------------------------------------
	''' <summary>
	''' Returns the data in DataTable filtered by primary key.
	''' </summary>
	''' <param name="strOrderBy">The field(s) to sort by.</param>
	''' <param name="scConnection">An active and open SqlConnection.</param>
	''' <param name="guidOrderID">Key to search by</param>
	''' <returns>clsDtOrder object.</returns>
	''' <remarks></remarks>
	''' ----------------------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort( _
	 ByVal strOrderBy As String, _
	 ByVal scConnection As SqlClient.SqlConnection, _
	 ByVal guidOrderID As Guid _
	 ) As clsDbOrder.clsDtOrder

		' The WHERE clause fixes a single OrderID, and strOrderBy is placed in the SQL text as is
		' after the WHERE clause; an empty one leaves the rows unsorted.
		Dim dt As clsDtOrder		' Datatable to return

		Try
			' assign the command SQL
			Dim strSql As String = _
			  "SELECT " & _
			  "[OrderID], " & _
			  "[OrderDate], " & _
			  "[OrderRequiredDate], " & _
			  "[OrderReceivedDate], " & _
			  "[OperatorCode], " & _
			  "[OrderIsCompleted], " & _
			  "[OrderNote], " & _
			  "[OrderIsExported], " & _
			  "[OrderIsLocked], " & _
			  "[OrderLockDatetime], " & _
			  "[OrderIsInactive], " & _
			  "[SupplierCode], " & _
			  "[OrderNumber], " & _
			  "[OrderInvoiceNumber], " & _
			  "[OrderBillTo], " & _
			  "[OrderShipTo], " & _
			  "[OrderShippingCost], " & _
			  "[OrderOtherCost], " & _
			  "[OrderInternalNote], " & _
			  "[OrderShipTo1], " & _
			  "[OrderShipTo2], " & _
			  "[OrderShipTo3], " & _
			  "[OrderIsCollect], " & _
			  "[OrderTemperature] " & _
			  "FROM [Order] " & _
			  "WHERE [OrderID] = @OrderID " & _
			  "ORDER BY " & OrderByTerm(strOrderBy)

			' create the command object
			Using cmdToExecute As New SqlClient.SqlCommand(strSql, scConnection)

				' set the Command Timeout
				cmdToExecute.CommandTimeout = 30

				' add the parameter for the selection
				cmdToExecute.Parameters.AddWithValue("@OrderID", guidOrderID)

				' Create the DataAdapter & DataTable
				Using sdaAdaptor As New SqlClient.SqlDataAdapter(cmdToExecute)

					' instantiate the data table to return
					dt = New clsDtOrder

					' fill the data table
					sdaAdaptor.Fill(dt)
				End Using

			End Using

		Catch e As System.Threading.ThreadAbortException
			' to allow Response.Redirect to complete without throwing as an error
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & e.Message, e)
		End Try

		' An empty table, not Nothing, when no order has this OrderID.
		Return dt

	End Function

#End Region

#End Region

End Class
