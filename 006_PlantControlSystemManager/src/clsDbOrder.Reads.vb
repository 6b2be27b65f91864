Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOrder

#Region " Retrieve Data "
	''' <summary>
	''' Retrieves all rows from the table Order meeting the given conditions defined in the parameters ordered by the given strOrderBy.
	''' </summary>
	''' <param name="strOrderBy">String</param>
	''' <param name="aspParams">array of SqlParameters</param>
	''' <returns>clsDtOrder</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDtOrder
		' Filters by the caller's parameters, matching strings by pattern, then sorts.
		Try
			' declare local variables
			Dim strSel As String	' the select statement to query the database
			' The column name comes from the parameter name with the '@' trimmed, so
			' "@SupplierCode" filters [SupplierCode]. A name that is not a column of Order fails
			' when the query runs and is wrapped below. Conditions follow the order of aspParams.
			Dim ltWh As New Generic.List(Of String)	' list of all the where conditions

			' initialize the select statement
			' (make sure that this select statement is the same as in GetDataSet())
			strSel = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"

			' add any parameters
			For Each sp As SqlParameter In aspParams
				' check if parameter name was set (not according to spec)
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' check if value is a string parameter
				If TypeOf sp.Value Is String Then
					' String values are compared with LIKE, so the caller supplies any wildcards.
					' A value of "PO%" for "@OrderNumber" gives "[OrderNumber] LIKE @OrderNumber"
					' and matches every number starting with PO. A string without % or _ matches
					' only that exact text.
					ltWh.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
				Else
					' Every value that is not a String, including DBNull.Value, gets an equality
					' test. Under the default ANSI_NULLS setting "= NULL" matches no row, so a
					' null value here returns nothing.
					ltWh.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next sp
			' With no parameters no WHERE is added and every row of Order is returned. Several
			' parameters are joined with AND, so a row must meet all of them.
			If ltWh.Count > 0 Then
				' For example, "@SupplierCode" (string) and "@OrderIsCompleted" (Boolean) give "
				' WHERE [SupplierCode] LIKE @SupplierCode AND [OrderIsCompleted] =
				' @OrderIsCompleted".
				strSel &= " WHERE " & Join(ltWh.ToArray, " AND ")
			End If

			' sort records
			strSel &= " ORDER BY " & OrderByTerm(strOrderBy)

			' define connection and command to retrieve
			' data from database
			Using cnSel As New SqlConnection(Connection.PcsConnectionString)
				'	open connection to execute query
				cnSel.Open()
				' These are the same parameter objects used to build the WHERE clause. A
				' SqlParameter can belong to only one command's parameter collection, so each call
				' needs its own instances.
				Using cmSel As New SqlCommand(strSel, cnSel)
					' set timeout
					cmSel.CommandTimeout = 30
					' add parameters
					cmSel.Parameters.AddRange(aspParams)
					' execute query
					Using daSel As New SqlDataAdapter(cmSel)
						' declare new typed data table
						Dim dsSel As New clsDtOrder()

						' fill the data table
						daSel.Fill(dsSel)

						' return results
						GetDataTableLikeSort = dsSel
					End Using
				End Using
				' close connection
				cnSel.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged so an aborting thread is not reported as
			' a data error. The runtime raises it again at the end of any catch block anyway.
			Throw
		Catch ex As Exception
			' All other failures reach callers as ApplicationException, with the original kept as
			' InnerException. This includes the '@' name check above, an invalid sort string and a
			' timeout.
			Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieves all rows from the table Order 'where' the primary key is equal to the given guidOrderID.
	''' </summary>
	''' <param name="guidOrderID">System.Guid</param>
	''' <returns>clsDtOrder</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataTable(ByVal guidOrderID As System.Guid) As clsDtOrder
		' Returns an empty table, not Nothing, when no order has this ID. Guid.Empty is queried
		' like any other value.
		Try
			' declare local variables
			Dim strSel As String	' the select statement to query the database

			' initialize the select statement
			' (make sure that this select statement is the same as in GetDataSet())
			strSel = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order] WHERE [OrderID] = @OrderID"

			' define connection and command to retrieve
			' data from database
			Using cnSel As New SqlConnection(Connection.PcsConnectionString)
				'	open connection to execute query
				cnSel.Open()
				' The Guid is passed through AddWithValue, so it is sent as uniqueidentifier and
				' compared by value rather than as text.
				Using cmSel As New SqlCommand(strSel, cnSel)
					' set timeout
					cmSel.CommandTimeout = 30
					' add parameters
					cmSel.Parameters.AddWithValue("@OrderID", guidOrderID)
					' execute query
					Using daSel As New SqlDataAdapter(cmSel)
						' declare new typed data table
						Dim dsSel As New clsDtOrder()

						' fill the data table
						daSel.Fill(dsSel)

						' return results
						GetDataTable = dsSel
					End Using
				End Using
				' close connection
				cnSel.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			' Rethrown unchanged so an aborting thread is not reported as a data error.
			Throw
		Catch ex As Exception
			' Other failures reach callers as ApplicationException, with the original as
			' InnerException.
			Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieves all rows from the table Order 'where' the primary key is equal to the given guidOrderID ordered by the given strOrderBy.
	''' </summary>
	''' <param name="strOrderBy">String</param>
	''' <param name="guidOrderID">System.Guid</param>
	''' <returns>clsDtOrder</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidOrderID As System.Guid) As clsDtOrder
		' Filters on one ID and then sorts.
		Try
			' declare local variables
			Dim strSel As String	' the select statement to query the database

			' initialize the select statement
			' (make sure that this select statement is the same as in GetDataSet())
			strSel = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order] WHERE [OrderID] = @OrderID ORDER BY " & OrderByTerm(strOrderBy)

			' define connection and command to retrieve
			' data from database
			Using cnSel As New SqlConnection(Connection.PcsConnectionString)
				'	open connection to execute query
				cnSel.Open()
				Using cmSel As New SqlCommand(strSel, cnSel)
					' set timeout
					cmSel.CommandTimeout = 30
					' add parameters
					cmSel.Parameters.AddWithValue("@OrderID", guidOrderID)
					' execute query
					Using daSel As New SqlDataAdapter(cmSel)
						' declare new typed data table
						Dim dsSel As New clsDtOrder()

						' fill the data table
						daSel.Fill(dsSel)

						' return results
						GetDataTableSort = dsSel
					End Using
				End Using
				' close connection
				cnSel.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOrder.GetDataTable: Error retrieving data from table ""Order"": " & ex.Message, ex)
		End Try
	End Function

#End Region

#Region " Retrieve Data Set "

	''' <summary>
	''' Retrieves all rows and columns of the table Order.
	''' </summary>
	''' <returns>clsDsOrder</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataSet() As clsDsOrder
		' Rows are filled into the set's "Order" table by name. Without that name the adapter
		' would map to a new table called "Table", and the typed Order table would stay empty.
		Try
			' declare local variables
			Dim strSel As String	' the select statement to query the database

			' initialize the select statement
			' (make sure that this select statement is the same as in GetDataTable())
			strSel = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"

			' define connection and command to retrieve
			' data from database
			Using cnSel As New SqlConnection(Connection.PcsConnectionString)
				'	open connection to execute query
				cnSel.Open()
				' CommandTimeout is in seconds. A query running longer than 30 raises a
				' SqlException, which is wrapped below.
				Using cmSel As New SqlCommand(strSel, cnSel)
					' set timeout
					cmSel.CommandTimeout = 30
					' execute query
					Using daSel As New SqlDataAdapter(cmSel)
						' declare new typed data set
						Dim dsSel As New clsDsOrder()

						' fill the data set
						daSel.Fill(dsSel, "Order")

						' return results
						GetDataSet = dsSel
					End Using
				End Using
				' close connection
				cnSel.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Other failures reach callers as ApplicationException, with the original as
			' InnerException.
			Throw New ApplicationException("clsDbOrder.GetDataSet: Error retrieving data from table ""Order"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieves all rows and columns of the table Order ordered by the given strOrderBy.
	''' </summary>
	''' <param name="strOrderBy">String</param>
	''' <returns>clsDsOrder</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsOrder
		' strOrderBy is appended as is and must be a valid ORDER BY list, for example
		' "[OrderNumber], [OrderDate] DESC". An empty string leaves the rows unsorted.
		Try
			' declare local variables
			Dim strSel As String	' the select statement to query the database

			' initialize the select statement
			' (make sure that this select statement is the same as in GetDataTable())
			strSel = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order] ORDER BY " & OrderByTerm(strOrderBy)

			' define connection and command to retrieve
			' data from database
			Using cnSel As New SqlConnection(Connection.PcsConnectionString)
				'	open connection to execute query
				cnSel.Open()
				Using cmSel As New SqlCommand(strSel, cnSel)
					' set timeout
					cmSel.CommandTimeout = 30
					' execute query
					Using daSel As New SqlDataAdapter(cmSel)
						' declare new typed data set
						Dim dsSel As New clsDsOrder()

						' fill the data set
						daSel.Fill(dsSel, "Order")

						' return results
						GetDataSetSort = dsSel
					End Using
				End Using
				' close connection
				cnSel.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOrder.GetDataSet: Error retrieving data from table ""Order"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieves all rows and columns of the table Order meeting the given conditions defined in the parameters.
	''' </summary>
	''' <param name="aspParams">array of SqlParameters</param>
	''' <returns>clsDsOrder</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataSet(ByVal ParamArray aspParams As SqlParameter()) As clsDsOrder
		' Equality-only variant: unlike GetDataSetLike, strings are compared with =. A value of
		' "PO%" matches only an order number that is literally "PO%".
		Try
			' declare local variables
			Dim strSel As String	' the select statement to query the database
			' Conditions are built from the parameter names with '@' trimmed, so each name must be
			' a column of Order.
			Dim ltWh As New Generic.List(Of String)	' list of all the where conditions

			' initialize the select statement
			' (make sure that this select statement is the same as in GetDataTable())
			strSel = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"

			' add any parameters
			For Each sp As SqlParameter In aspParams
				' check if parameter name was set (not according to spec)
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' all parameters in this method are "equal to" parameters
				ltWh.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
			Next sp
			' With no parameters the statement has no WHERE, and the whole table is returned.
			If ltWh.Count > 0 Then
				strSel &= " WHERE " & Join(ltWh.ToArray, " AND ")
			End If

			' define connection and command to retrieve
			' data from database
			Using cnSel As New SqlConnection(Connection.PcsConnectionString)
				'	open connection to execute query
				cnSel.Open()
				' A parameter object can sit in only one command's collection, so callers pass
				' fresh instances on each call.
				Using cmSel As New SqlCommand(strSel, cnSel)
					' set timeout
					cmSel.CommandTimeout = 30
					' add parameters
					cmSel.Parameters.AddRange(aspParams)
					' execute query
					Using daSel As New SqlDataAdapter(cmSel)
						' declare new typed data set
						Dim dsSel As New clsDsOrder()

						' fill the data set
						daSel.Fill(dsSel, "Order")

						' return results
						GetDataSet = dsSel
					End Using
				End Using
				' close connection
				cnSel.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' This includes the '@' name check, which fails before any connection is opened.
			Throw New ApplicationException("clsDbOrder.GetDataSet: Error retrieving data from table ""Order"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieves all rows and columns of the table Order meeting the given conditions defined in the parameters ordered by the given strOrderBy.
	''' </summary>
	''' <param name="strOrderBy">String</param>
	''' <param name="aspParams">array of SqlParameters</param>
	''' <returns>clsDsOrder</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDsOrder
		' Equality-only filtering with sorting.
		Try
			' declare local variables
			Dim strSel As String	' the select statement to query the database
			' Conditions are built from the parameter names with '@' trimmed, so each name must be
			' a column of Order.
			Dim ltWh As New Generic.List(Of String)	' list of all the where conditions

			' initialize the select statement
			' (make sure that this select statement is the same as in GetDataTable())
			strSel = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"

			' add any parameters
			For Each sp As SqlParameter In aspParams
				' check if parameter name was set (not according to spec)
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' all parameters in this method are "equal to" parameters
				ltWh.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
			Next sp
			' The WHERE clause is completed before ORDER BY is appended, because SQL requires
			' WHERE to come first.
			If ltWh.Count > 0 Then
				strSel &= " WHERE " & Join(ltWh.ToArray, " AND ")
			End If

			' sort records
			strSel &= " ORDER BY " & OrderByTerm(strOrderBy)

			' define connection and command to retrieve
			' data from database
			Using cnSel As New SqlConnection(Connection.PcsConnectionString)
				'	open connection to execute query
				cnSel.Open()
				' A parameter object can sit in only one command's collection, so callers pass
				' fresh instances on each call.
				Using cmSel As New SqlCommand(strSel, cnSel)
					' set timeout
					cmSel.CommandTimeout = 30
					' add parameters
					cmSel.Parameters.AddRange(aspParams)
					' execute query
					Using daSel As New SqlDataAdapter(cmSel)
						' declare new typed data set
						Dim dsSel As New clsDsOrder()

						' fill the data set
						daSel.Fill(dsSel, "Order")

						' return results
						GetDataSetSort = dsSel
					End Using
				End Using
				' close connection
				cnSel.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' This includes the '@' name check, which fails before any connection is opened.
			Throw New ApplicationException("clsDbOrder.GetDataSet: Error retrieving data from table ""Order"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieves all rows and columns of the table Order meeting the given conditions defined in the parameters.
	''' </summary>
	''' <param name="aspParams">array of SqlParameters</param>
	''' <returns>clsDsOrder</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams As SqlParameter()) As clsDsOrder
		' Pattern variant returning a data set: string values use LIKE and all other values use =.
		Try
			' declare local variables
			Dim strSel As String	' the select statement to query the database
			' Conditions are built from the parameter names with '@' trimmed, so each name must be
			' a column of Order.
			Dim ltWh As New Generic.List(Of String)	' list of all the where conditions

			' initialize the select statement
			' (make sure that this select statement is the same as in GetDataTable())
			strSel = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"

			' add any parameters
			For Each sp As SqlParameter In aspParams
				' check if parameter name was set (not according to spec)
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' check if value is a string parameter
				If TypeOf sp.Value Is String Then
					' Strings match by pattern, so the caller adds % or _ where partial matches
					' are wanted.
					ltWh.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
				Else
					' Non-string values, including DBNull.Value, use =, which under default
					' ANSI_NULLS never matches a null column.
					ltWh.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next sp
			If ltWh.Count > 0 Then
				strSel &= " WHERE " & Join(ltWh.ToArray, " AND ")
			End If

			' define connection and command to retrieve
			' data from database
			Using cnSel As New SqlConnection(Connection.PcsConnectionString)
				'	open connection to execute query
				cnSel.Open()
				' A parameter object can sit in only one command's collection, so callers pass
				' fresh instances on each call.
				Using cmSel As New SqlCommand(strSel, cnSel)
					' set timeout
					cmSel.CommandTimeout = 30
					' add parameters
					cmSel.Parameters.AddRange(aspParams)
					' execute query
					Using daSel As New SqlDataAdapter(cmSel)
						' declare new typed data set
						Dim dsSel As New clsDsOrder()

						' fill the data set
						daSel.Fill(dsSel, "Order")

						' return results
						GetDataSetLike = dsSel
					End Using
				End Using
				' close connection
				cnSel.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' This includes the '@' name check, which fails before any connection is opened.
			Throw New ApplicationException("clsDbOrder.GetDataSet: Error retrieving data from table ""Order"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieves all rows and columns of the table Order meeting the given conditions defined in the parameters ordered by the given strOrderBy.
	''' </summary>
	''' <param name="strOrderBy">String</param>
	''' <param name="aspParams">array of SqlParameters</param>
	''' <returns>clsDsOrder</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter()) As clsDsOrder
		' Pattern filtering with sorting. The rules for parameters and strOrderBy are the same as
		' in GetDataTableLikeSort.
		Try
			' declare local variables
			Dim strSel As String	' the select statement to query the database
			' Conditions are built from the parameter names with '@' trimmed, so each name must be
			' a column of Order.
			Dim ltWh As New Generic.List(Of String)	' list of all the where conditions

			' initialize the select statement
			' (make sure that this select statement is the same as in GetDataTable())
			strSel = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"

			' add any parameters
			For Each sp As SqlParameter In aspParams
				' check if parameter name was set (not according to spec)
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' check if value is a string parameter
				If TypeOf sp.Value Is String Then
					' Strings match by pattern, so the caller adds % or _ where partial matches
					' are wanted.
					ltWh.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
				Else
					' Non-string values, including DBNull.Value, use =, which under default
					' ANSI_NULLS never matches a null column.
					ltWh.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next sp
			' The WHERE clause must be in place before ORDER BY is appended, because SQL requires
			' that order.
			If ltWh.Count > 0 Then
				strSel &= " WHERE " & Join(ltWh.ToArray, " AND ")
			End If

			' sort records
			strSel &= " ORDER BY " & OrderByTerm(strOrderBy)

			' define connection and command to retrieve
			' data from database
			Using cnSel As New SqlConnection(Connection.PcsConnectionString)
				'	open connection to execute query
				cnSel.Open()
				' A parameter object can sit in only one command's collection, so callers pass
				' fresh instances on each call.
				Using cmSel As New SqlCommand(strSel, cnSel)
					' set timeout
					cmSel.CommandTimeout = 30
					' add parameters
					cmSel.Parameters.AddRange(aspParams)
					' execute query
					Using daSel As New SqlDataAdapter(cmSel)
						' declare new typed data set
						Dim dsSel As New clsDsOrder()

						' fill the data set
						daSel.Fill(dsSel, "Order")

						' return results
						GetDataSetLikeSort = dsSel
					End Using
				End Using
				' close connection
				cnSel.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' This includes the '@' name check, which fails before any connection is opened.
			Throw New ApplicationException("clsDbOrder.GetDataSet: Error retrieving data from table ""Order"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieves all rows and columns of the table Order 'where' the primary key is equal to the given guidOrderID.
	''' </summary>
	''' <param name="guidOrderID">System.Guid</param>
	''' <returns>clsDsOrder</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataSet(ByVal guidOrderID As System.Guid) As clsDsOrder
		' Primary key lookup into the data set. When no order has this ID, the Order table is
		' empty rather than Nothing.
		Try
			' declare local variables
			Dim strSel As String	' the select statement to query the database

			' initialize the select statement
			' (make sure that this select statement is the same as in GetDataTable())
			strSel = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order] WHERE [OrderID] = @OrderID"

			' define connection and command to retrieve
			' data from database
			Using cnSel As New SqlConnection(Connection.PcsConnectionString)
				'	open connection to execute query
				cnSel.Open()
				Using cmSel As New SqlCommand(strSel, cnSel)
					' set timeout
					cmSel.CommandTimeout = 30
					' add parameters
					cmSel.Parameters.AddWithValue("@OrderID", guidOrderID)
					' execute query
					Using daSel As New SqlDataAdapter(cmSel)
						' declare new typed data set
						Dim dsSel As New clsDsOrder()

						' fill the data set
						daSel.Fill(dsSel, "Order")

						' return results
						GetDataSet = dsSel
					End Using
				End Using
				' close connection
				cnSel.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOrder.GetDataSet: Error retrieving data from table ""Order"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieves all rows and columns of the table Order 'where' the primary key is equal to the given guidOrderID ordered by the given strOrderBy.
	''' </summary>
	''' <param name="strOrderBy">String</param>
	''' <param name="guidOrderID">System.Guid</param>
	''' <returns>clsDsOrder</returns>
	''' <remarks></remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidOrderID As System.Guid) As clsDsOrder
		Try
			' declare local variables
			Dim strSel As String	' the select statement to query the database

			' initialize the select statement
			' (make sure that this select statement is the same as in GetDataTable())
			strSel = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order] WHERE [OrderID] = @OrderID ORDER BY " & OrderByTerm(strOrderBy)

			' define connection and command to retrieve
			' data from database
			Using cnSel As New SqlConnection(Connection.PcsConnectionString)
				'	open connection to execute query
				cnSel.Open()
				Using cmSel As New SqlCommand(strSel, cnSel)
					' set timeout
					cmSel.CommandTimeout = 30
					' add parameters
					cmSel.Parameters.AddWithValue("@OrderID", guidOrderID)
					' execute query
					Using daSel As New SqlDataAdapter(cmSel)
						' declare new typed data set
						Dim dsSel As New clsDsOrder()

						' fill the data set
						daSel.Fill(dsSel, "Order")

						' return results
						GetDataSetSort = dsSel
					End Using
				End Using
				' close connection
				cnSel.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOrder.GetDataSet: Error retrieving data from table ""Order"": " & ex.Message, ex)
		End Try
	End Function

#End Region

#Region " Get Record "

	''' <summary>
	''' Retrieves one row and all columns of a record from the table Order 'where' the primary key is equal to the given guidOrderID.
	''' </summary>
	''' <param name="guidOrderID">System.Guid</param>
	''' <returns>clsDsOrder (1 record)</returns>
	''' <remarks></remarks>
	Friend Shared Function GetRecord(ByVal guidOrderID As System.Guid) As clsDsOrder
		' The result holds every row with this OrderID, or an empty Order table when there is
		' none. Callers reading the first row must check the row count first.
		Try
			' declare local variables
			Dim strSel As String	' the select statement to query the database

			' initialize the select statement
			' (make sure that this select statement is the same as in GetDataTable())
			strSel = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order] WHERE [OrderID] = @OrderID"

			' define connection and command to retrieve
			' data from database
			Using cnSel As New SqlConnection(Connection.PcsConnectionString)
				'	open connection to execute query
				cnSel.Open()
				Using cmSel As New SqlCommand(strSel, cnSel)
					' set timeout
					cmSel.CommandTimeout = 30
					' add parameters
					cmSel.Parameters.AddWithValue("@OrderID", guidOrderID)
					' execute query
					Using daSel As New SqlDataAdapter(cmSel)
						' declare new typed data set
						Dim dsSel As New clsDsOrder()

						' fill the data set
						daSel.Fill(dsSel, "Order")

						' return results
						GetRecord = dsSel
					End Using
				End Using
				' close connection
				cnSel.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbOrder.GetRecord: Error retrieving data from table ""Order"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Retrieves one row and all columns of a record from the table Order meeting the given condition(s) defined in the paramaters.
	''' </summary>
	''' <param name="aspParams">array of SqlParameters</param>
	''' <returns>clsDsOrder (1 record)</returns>
	''' <remarks></remarks>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams As SqlParameter()) As clsDsOrder
		' Nothing limits the result to one row. Every row matching all parameters is returned, and
		' with no parameters the whole table is returned.
		Try
			' declare local variables
			Dim strSel As String	' the select statement to query the database
			' Conditions are built from the parameter names with '@' trimmed, so each name must be
			' a column of Order.
			Dim ltWh As New Generic.List(Of String)	' list of all the where conditions

			' initialize the select statement
			' (make sure that this select statement is the same as in GetDataTable())
			strSel = "SELECT [OrderID], [OrderDate], [OrderRequiredDate], [OrderReceivedDate], [OperatorCode], [OrderIsCompleted], [OrderNote], [OrderIsExported], [OrderIsLocked], [OrderLockDatetime], [OrderIsInactive], [SupplierCode], [OrderNumber], [OrderInvoiceNumber], [OrderBillTo], [OrderShipTo], [OrderShippingCost], [OrderOtherCost], [OrderInternalNote], [OrderShipTo1], [OrderShipTo2], [OrderShipTo3], [OrderIsCollect], [OrderTemperature] FROM [Order]"

			' add any parameters
			For Each sp As SqlParameter In aspParams
				' check if parameter name was set (not according to spec)
				If Not sp.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' all parameters in this method are "equal to" parameters
				ltWh.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
			Next sp
			' With no parameters the statement has no WHERE, and every order is returned.
			If ltWh.Count > 0 Then
				strSel &= " WHERE " & Join(ltWh.ToArray, " AND ")
			End If

			' define connection and command to retrieve
			' data from database
			Using cnSel As New SqlConnection(Connection.PcsConnectionString)
				'	open connection to execute query
				cnSel.Open()
				' A parameter object can sit in only one command's collection, so callers pass
				' fresh instances on each call.
				Using cmSel As New SqlCommand(strSel, cnSel)
					' set timeout
					cmSel.CommandTimeout = 30
					' add parameters
					cmSel.Parameters.AddRange(aspParams)
					' execute query
					Using daSel As New SqlDataAdapter(cmSel)
						' declare new typed data set
						Dim dsSel As New clsDsOrder()

						' fill the data set
						daSel.Fill(dsSel, "Order")

						' return results
						GetRecord = dsSel
					End Using
				End Using
				' close connection
				cnSel.Close()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' This includes the '@' name check, which fails before any connection is opened.
			Throw New ApplicationException("clsDbOrder.GetRecord: Error retrieving data from table ""Order"": " & ex.Message, ex)
		End Try
	End Function

#End Region

End Class
