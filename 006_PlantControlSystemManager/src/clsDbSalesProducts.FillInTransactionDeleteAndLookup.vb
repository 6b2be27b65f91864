Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesProducts

	''' <summary>
	''' Fills a Typed DataTable with data in the database which is sorted by the specified column(s).
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill. Table is filled as SalesProducts</param>
	''' <param name="strOrderBy">Column(s) to sort by.</param>
	''' <param name="scConnection">SQL additionConnection object used to access database</param>
	''' <param name="stTransaction">SQL additionTransaction object.</param>
	''' <remarks></remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet _
		, ByVal strOrderBy As String _
		, ByVal scConnection As SqlConnection _
		, ByVal stTransaction As SqlTransaction _
		)

		' strOrderBy is appended as SQL text, not as a parameter, so it must be a valid ORDER BY
		' list such as "[fldSaleProductID] DESC".
		Try
			' Define the SQL command which will return the requested row(s). Use [SELECT *] for all columns.
			Dim struSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts] ORDER BY " & OrderByTerm(strOrderBy)

			' Open and fill the additionDataTable
			Using cmd As SqlCommand = New SqlCommand(struSQL, scConnection, stTransaction)
				' The timeout is in seconds. A statement running longer raises SqlException, which
				' reaches the caller wrapped in ApplicationException.
				cmd.CommandTimeout = 30
				Using da As New SqlDataAdapter(cmd)
					' Rows are added to the DataSet's "SalesProducts" table, which is created if
					' absent; rows already there are not cleared first. The adapter opens a closed
					' connection for the fill and closes it afterwards.
					da.Fill(dsDataSet, "SalesProducts")
				End Using
			End Using

		Catch ex1 As System.Threading.ThreadAbortException
			' Rethrown unchanged so a thread abort is not wrapped in ApplicationException by the
			' handler below.
			Throw

		Catch ex As Exception
			' Error.
			Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Fills a DataTable with rows specified by where clause parameters
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill with records. Table is filled as SalesProducts</param>
	''' <param name="scConnection">SQL additionConnection object used to access database</param>
	''' <param name="stTransaction">SQL additionTransaction object.</param>
	''' <param name="aspParams">List of Parameters.  Parameter name must match a field name in the table.</param>
	''' <remarks></remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet _
		, ByVal scConnection As SqlConnection _
		, ByVal stTransaction As SqlTransaction _
		, ByVal ParamArray aspParams() As SqlParameter _
		)

		Try
			' Define the SQL command which will return the requested row(s). Use [SELECT *] for all columns.
			Dim struSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts]"

			' If name-value parameters were provided then add a WHERE clause
			' and also add the parameters to the sql command object
			Dim aslWhere As New List(Of String)
			For Each param As SqlParameter In aspParams
				' The leading @ is required because the same name is used unchanged as the SQL
				' placeholder.
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
				' The parameter name doubles as the column name: "@fldSaleID" gives "[fldSaleID] =
				' @fldSaleID". It must therefore match a SalesProducts column. Trim removes @ from
				' both ends.
				aslWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
			Next
			' Conditions are joined with AND: two parameters give "WHERE [fldSaleID] = @fldSaleID
			' AND [fldSaleProductID] = @fldSaleProductID". With no parameters every row is
			' returned.
			If aslWhere.Count > 0 Then struSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")

			' Open and fill the additionDataTable
			Using cmd As SqlCommand = New SqlCommand(struSQL, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				' An SqlParameter can belong to only one SqlParameterCollection, so the same
				' parameter objects cannot be passed to a second call; create new ones each time.
				cmd.Parameters.AddRange(aspParams)
				Using da As New SqlDataAdapter(cmd)
					' Results are appended to any rows already in the "SalesProducts" table of
					' dsDataSet.
					da.Fill(dsDataSet, "SalesProducts")
				End Using
			End Using

		Catch ex1 As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error.
			Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Fills a Typed DataTable with data in the database which is sorted by the specified column(s).
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill. Table is filled as SalesProducts</param>
	''' <param name="strOrderBy">Column(s) to sort by.</param>
	''' <param name="scConnection">SQL additionConnection object used to access database</param>
	''' <param name="stTransaction">SQL additionTransaction object.</param>
	''' <param name="aspParams">List of Parameters.  Parameter name must match a field name in the table.</param>
	''' <remarks></remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet _
		, ByVal strOrderBy As String _
		, ByVal scConnection As SqlConnection _
		, ByVal stTransaction As SqlTransaction _
		, ByVal ParamArray aspParams() As SqlParameter _
		)

		' strOrderBy goes into the SQL text after the WHERE clause, so it must be a valid ORDER BY
		' list. An empty value leaves the rows unsorted.
		Try
			' Define the SQL command which will return the requested row(s). Use [SELECT *] for all columns.
			Dim struSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts]"

			' If name-value parameters were provided then add a WHERE clause
			' and also add the parameters to the sql command object
			Dim aslWhere As New List(Of String)
			For Each param As SqlParameter In aspParams
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
				aslWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
			Next
			If aslWhere.Count > 0 Then struSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")

			' Append the ORDER BY statement.
			struSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Open and fill the additionDataTable
			Using cmd As SqlCommand = New SqlCommand(struSQL, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				cmd.Parameters.AddRange(aspParams)
				Using da As New SqlDataAdapter(cmd)
					da.Fill(dsDataSet, "SalesProducts")
				End Using
			End Using

		Catch ex1 As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error.
			Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Fills a DataTable with rows specified by where clause parameters, using the LIKE operator if a field is a string
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill with records. Table is filled as SalesProducts</param>
	''' <param name="scConnection">SQL additionConnection object used to access database</param>
	''' <param name="stTransaction">SQL additionTransaction object.</param>
	''' <param name="aspParams">List of Parameters.  Parameter name must match a field name in the table.</param>
	''' <remarks></remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet _
		, ByVal scConnection As SqlConnection _
		, ByVal stTransaction As SqlTransaction _
		, ByVal ParamArray aspParams() As SqlParameter _
		)

		Try
			' Define the SQL command which will return the requested row(s). Use [SELECT *] for all columns.
			Dim struSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts]"

			' If name-value parameters were provided then add a WHERE clause
			' and also add the parameters to the sql command object
			Dim aslWhere As New List(Of String)
			For Each param As SqlParameter In aspParams
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
				' String values use LIKE, so the caller puts any % or _ wildcards in the value
				' itself; "ABC%" matches every value starting with ABC. All other values compare
				' with =.
				If TypeOf param.Value Is String Then aslWhere.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName) Else aslWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
			Next
			If aslWhere.Count > 0 Then struSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")

			' Open and fill the additionDataTable
			Using cmd As SqlCommand = New SqlCommand(struSQL, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				cmd.Parameters.AddRange(aspParams)
				Using da As New SqlDataAdapter(cmd)
					da.Fill(dsDataSet, "SalesProducts")
				End Using
			End Using

		Catch ex1 As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error.
			Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Fills a DataTable with rows specified by where clause parameters, using the LIKE operator if a field is a string.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill with records. Table is filled as SalesProducts</param>
	''' <param name="strOrderBy">Column(s) to sort by.</param>
	''' <param name="scConnection">SQL additionConnection object used to access database</param>
	''' <param name="stTransaction">SQL additionTransaction object.</param>
	''' <param name="aspParams">List of Parameters.  Parameter name must match a field name in the table.</param>
	''' <remarks></remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet _
		, ByVal strOrderBy As String _
		, ByVal scConnection As SqlConnection _
		, ByVal stTransaction As SqlTransaction _
		, ByVal ParamArray aspParams() As SqlParameter _
		)

		Try
			' Define the SQL command which will return the requested row(s). Use [SELECT *] for all columns.
			Dim struSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts]"

			' If name-value parameters were provided then add a WHERE clause
			' and also add the parameters to the sql command object
			Dim aslWhere As New List(Of String)
			For Each param As SqlParameter In aspParams
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
				' As in FillLike, only String values switch to LIKE, with wildcards taken from the
				' value; ORDER BY is appended after the WHERE clause.
				If TypeOf param.Value Is String Then aslWhere.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName) Else aslWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
			Next
			If aslWhere.Count > 0 Then struSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")

			' Append the ORDER BY statement.
			struSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

			' Open and fill the additionDataTable
			Using cmd As SqlCommand = New SqlCommand(struSQL, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				cmd.Parameters.AddRange(aspParams)
				Using da As New SqlDataAdapter(cmd)
					da.Fill(dsDataSet, "SalesProducts")
				End Using
			End Using

		Catch ex1 As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error.
			Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
		End Try

	End Sub

#Region "Primary Keys Signature(s)"

	''' <summary>
	''' Fills a Typed DataTable with the data record for the specified Object ID and Object Element ID.
	''' </summary>
	''' <param name="dsDataSet">DataSet to fill. Table is filled as SalesProducts</param>
	''' <param name="scConnection">SQL additionConnection object used to access database</param>
	''' <param name="stTransaction">SQL additionTransaction object.</param>
	''' <param name="lngfldSaleID">Primary Key field</param>
	''' <param name="intfldSaleProductID">Primary Key field</param>
	''' <remarks>
	''' </remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet _
						, ByVal scConnection As SqlConnection _
						, ByVal stTransaction As SqlTransaction _
						, ByVal lngfldSaleID As Long _
						, ByVal intfldSaleProductID As Integer _
						)

		' Both key parts are bound as parameters, so only the row with this exact key pair is
		' returned. It is appended to rows already in SalesProducts.
		Try
			' Define the SQL command which will return the requested row(s). Use [SELECT *] for all columns.
			Dim struSQL As String = "SELECT [fldSaleID], [fldSaleProductID], [fldSaleProductCode], [fldSaleProductWeight], [fldSaleProductPrice], [fldSaleProductQuantity], [fldSaleProductDescription], [fldSaleProductTax], [fldSaleProductPriceOrg], [fldSaleProductPricePerUnit], [fldSaleProductManualWeight], [fldSaleProductManualPrice], [fldSaleProductWeightBased], [fldSaleProductCostPrice], [GiftCardID], [ScannedBarcode], [IsWeightCalculated], [ParentSaleProductID], [PosKitItemID], [PosKitID], [Notes], [IsSpecial], [PriceBreakPricePerUnitIncTax], [PriceBreakTaxPerItem], [Taxable], [ProductPLU] FROM [SalesProducts] WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID"

			' Open and fill the additionDataTable
			Using cmd As SqlCommand = New SqlCommand(struSQL, scConnection, stTransaction)
				cmd.CommandTimeout = 30

				' AddWithValue infers the SQL type from the .NET type: Long becomes BigInt and
				' Integer becomes Int.
				cmd.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
				cmd.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)
				Using da As New SqlDataAdapter(cmd)
					da.Fill(dsDataSet, "SalesProducts")
				End Using
			End Using

		Catch ex1 As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error.
			Throw New ApplicationException("clsDbSalesProducts.Fill: Error retrieving data from table ""SalesProducts"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Deletes the data record for the specified Object ID and Object Element ID.
	''' </summary>
	''' <param name="lngfldSaleID">Primary Key field</param>
	''' <param name="intfldSaleProductID">Primary Key field</param>
	''' <remarks>
	''' </remarks>
	Friend Shared Sub Delete(ByVal lngfldSaleID As Long _
							, ByVal intfldSaleProductID As Integer _
							)

		Try
			' Define the SQL command which will return the requested row(s). Use [SELECT *] for all columns.
			Dim struSQL As String = "DELETE FROM [SalesProducts] WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID"

			' Open a new additionConnection to the database and perform the delete
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmd As New SqlCommand(struSQL, scConnection)
					cmd.CommandTimeout = 30

					cmd.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
					cmd.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)
					' The affected-row count is discarded, so deleting a key that does not exist
					' completes without error.
					cmd.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using

		Catch ex1 As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error.
			Throw New ApplicationException("clsDbSalesProducts.Delete: Error deleting data from table ""SalesProducts"": " & ex.Message, ex)

		End Try

	End Sub


	''' <summary>
	''' Deletes rows specified by where clause parameters
	''' </summary>
	''' <param name="aspParams">List of Parameters.  Parameter name must match a field name in the table.</param>
	''' <remarks></remarks>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter _
							)

		Try
			' Define the SQL command which will return the requested row(s). Use [SELECT *] for all columns.
			Dim struSQL As String = "DELETE FROM [SalesProducts]"

			' This overload opens and closes its own connection from
			' modGlobals.Connection.PcsConnectionString, so no SqlTransaction held by the caller
			' applies to this delete.
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				' If name-value parameters were provided then add a WHERE clause
				' and also add the parameters to the sql command object
				Dim aslWhere As New List(Of String)
				' A bad parameter name throws inside the connection's Using block, so the
				' connection is disposed before the exception leaves.
				For Each param As SqlParameter In aspParams
					If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
					aslWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
				Next
				' With no parameters no WHERE clause is added, so the statement deletes every row
				' in SalesProducts.
				If aslWhere.Count > 0 Then struSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")


				Using cmd As New SqlCommand(struSQL, scConnection)
					cmd.CommandTimeout = 30
					' The parameters become attached to this command, so the same SqlParameter
					' objects cannot be reused in a later call.
					cmd.Parameters.AddRange(aspParams)
					cmd.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using

		Catch ex1 As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error.
			Throw New ApplicationException("clsDbSalesProducts.Delete: Error deleting data from table ""SalesProducts"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Deletes the data record for the specified Object ID and Object Element ID.
	''' </summary>
	''' <param name="scConnection">SQL additionConnection to the database.</param>
	''' <param name="lngfldSaleID">Primary Key field</param>
	''' <param name="intfldSaleProductID">Primary Key field</param>
	''' <remarks>
	''' </remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection _
							, ByVal lngfldSaleID As Long _
							, ByVal intfldSaleProductID As Integer _
							)

		Try
			' Define the SQL command which will return the requested row(s). Use [SELECT *] for all columns.
			Dim struSQL As String = "DELETE FROM [SalesProducts] WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID"

			' Open and fill the additionDataTable
			Using cmd As SqlCommand = New SqlCommand(struSQL, scConnection)
				cmd.CommandTimeout = 30

				cmd.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
				cmd.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)
				' No error is raised when no row matches the key; the row count from
				' ExecuteNonQuery is ignored.
				cmd.ExecuteNonQuery()
			End Using

		Catch ex1 As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error.
			Throw New ApplicationException("clsDbSalesProducts.Delete: Error deleting data from table ""SalesProducts"": " & ex.Message, ex)

		End Try

	End Sub


	''' <summary>
	''' Deletes rows specified by where clause parameters
	''' </summary>
	''' <param name="scConnection">SQL additionConnection to the database.</param>
	''' <param name="aspParams">List of Parameters.  Parameter name must match a field name in the table.</param>
	''' <remarks></remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection _
							, ByVal ParamArray aspParams() As SqlParameter _
							)

		Try
			' Define the SQL command which will return the requested row(s). Use [SELECT *] for all columns.
			Dim struSQL As String = "DELETE FROM [SalesProducts]"

			' If name-value parameters were provided then add a WHERE clause
			' and also add the parameters to the sql command object
			Dim aslWhere As New List(Of String)
			For Each param As SqlParameter In aspParams
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
				aslWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
			Next
			' With no parameters the WHERE clause is omitted and every row in SalesProducts is
			' deleted.
			If aslWhere.Count > 0 Then struSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")

			' scConnection must already be open, and it must not have a pending local transaction,
			' since this command is created without one.
			Using cmd As New SqlCommand(struSQL, scConnection)
				cmd.CommandTimeout = 30
				cmd.Parameters.AddRange(aspParams)
				cmd.ExecuteNonQuery()
			End Using

		Catch ex1 As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error.
			Throw New ApplicationException("clsDbSalesProducts.Delete: Error deleting data from table ""SalesProducts"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Deletes the data record for the specified Object ID and Object Element IDin a transaction.
	''' </summary>
	''' <param name="scConnection">SQL additionConnection to the database.</param>
	''' <param name="stTransaction">SQL additionTransaction object.</param>
	''' <param name="lngfldSaleID">Primary Key field</param>
	''' <param name="intfldSaleProductID">Primary Key field</param>
	''' <remarks>
	''' </remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection _
							, ByVal stTransaction As SqlTransaction _
							, ByVal lngfldSaleID As Long _
							, ByVal intfldSaleProductID As Integer _
							)

		Try
			' Define the SQL command which will return the requested row(s). Use [SELECT *] for all columns.
			Dim struSQL As String = "DELETE FROM [SalesProducts] WHERE [fldSaleID] = @fldSaleID AND [fldSaleProductID] = @fldSaleProductID"

			' Open and fill the additionDataTable
			Using cmd As SqlCommand = New SqlCommand(struSQL, scConnection, stTransaction)
				cmd.CommandTimeout = 30

				cmd.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
				cmd.Parameters.AddWithValue("@fldSaleProductID", intfldSaleProductID)
				' The command runs inside stTransaction, so the delete is kept or undone with that
				' transaction. A missing key is not reported.
				cmd.ExecuteNonQuery()
			End Using

		Catch ex1 As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error.
			Throw New ApplicationException("clsDbSalesProducts.Delete: Error deleting data from table ""SalesProducts"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Deletes rows specified by where clause parameters
	''' </summary>
	''' <param name="scConnection">SQL additionConnection to the database.</param>
	''' <param name="stTransaction">SQL additionTransaction object.</param>
	''' <param name="aspParams">List of Parameters.  Parameter name must match a field name in the table.</param>
	''' <remarks></remarks>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection _
							, ByVal stTransaction As SqlTransaction _
							, ByVal ParamArray aspParams() As SqlParameter _
							)

		Try
			' Define the SQL command which will return the requested row(s). Use [SELECT *] for all columns.
			Dim struSQL As String = "DELETE FROM [SalesProducts]"

			' If name-value parameters were provided then add a WHERE clause
			' and also add the parameters to the sql command object
			Dim aslWhere As New List(Of String)
			For Each param As SqlParameter In aspParams
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
				aslWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
			Next
			' An empty parameter list leaves the DELETE without a WHERE clause, so every row in
			' SalesProducts is removed inside stTransaction.
			If aslWhere.Count > 0 Then struSQL &= " WHERE " & Join(aslWhere.ToArray, " AND ")

			Using cmd As New SqlCommand(struSQL, scConnection, stTransaction)
				cmd.CommandTimeout = 30
				cmd.Parameters.AddRange(aspParams)
				cmd.ExecuteNonQuery()
			End Using

		Catch ex1 As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error.
			Throw New ApplicationException("clsDbSalesProducts.Delete: Error deleting data from table ""SalesProducts"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

#Region "DataTable Lookups/Delegates"

	''' <summary>
	''' Finds and returns a datarow from a DataTable which has already been filled with data.
	''' The search is made on the fldSaleID,fldSaleProductID field(s).
	''' Returns nothing if no match is found.
	''' </summary>
	''' <param name="dtTable">DataTable to search</param>
	''' <param name="aspParams">List of name-value parameters for search</param>
	''' <returns>DataRow, or nothing if no match found</returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtSalesProducts _
											, ByVal ParamArray aspParams() As SqlParameter _
											) As clsDrSalesProducts

		Dim aslWhere As New List(Of String)

		Try
			' Create and array of filters
			For Each param As SqlParameter In aspParams
				' Field names go into the filter without brackets, so each must be a plain column
				' name of the table.
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)

				' String is tested before IsNumeric so a numeric-looking string such as "123"
				' stays a quoted string comparison.
				If TypeOf param.Value Is String Then
					' Single quotes are doubled for the DataTable filter syntax: it's becomes
					' 'it''s'.
					aslWhere.Add(param.ParameterName.Substring(1) & " = '" & CStr(param.Value).Replace("'", "''") & "'")
				ElseIf TypeOf param.Value Is Boolean Then
					aslWhere.Add(param.ParameterName.Substring(1) & " = " & CStr(CBool(param.Value)))
				ElseIf TypeOf param.Value Is Date Then
					' Formatting with the invariant culture writes the date inside #...# in the
					' form the filter parser reads, whatever the user's regional settings.
					aslWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, param.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", param.Value))
				ElseIf IsNumeric(param.Value) Then
					' Invariant formatting writes decimals with a point, e.g. 2.5 rather than 2,5,
					' which the filter parser would misread.
					aslWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, param.ParameterName.Substring(1) & " = {0}", param.Value))
				ElseIf TypeOf param.Value Is Guid Then
					' The Guid is compared as a quoted string in the filter.
					aslWhere.Add(param.ParameterName.Substring(1) & " = '" & param.Value.ToString() & "'")
				Else
					' Any type not handled above is rejected instead of being dropped, so the
					' filter is never silently widened.
					Throw New ApplicationException("Cannot select by data type '" & param.Value.GetType().ToString() & "' on field [" & param.ParameterName.Substring(1) & "]")
				End If
			Next

			' Return the requested Data Row if it exists... if not found then return Nothing.
			Dim dr As clsDrSalesProducts() = dtTable.Select(String.Join(" AND ", aslWhere.ToArray()))
			' With no parameters the filter is empty and Select returns every row, so the table's
			' first row comes back. When several rows match, only the first is returned.
			If dr Is Nothing OrElse dr.Length = 0 Then Return Nothing
			Return dr(0)

		Catch ex1 As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error.
			Throw New ApplicationException("clsDbSalesProducts.LookupDataRowFromTable: Error filtering data in table ""SalesProducts"": " & ex.Message, ex)
		End Try

	End Function


	''' <summary>
	''' Finds and returns data rows from a DataTable which has already been filled with data.
	''' The search is made on the fldSaleID,fldSaleProductID field(s).
	''' Returns nothing if no match is found.
	''' </summary>
	''' <param name="dtTable">DataTable to search</param>
	''' <param name="aspParams">List of name-value parameters for search</param>
	''' <returns>DataTable</returns>
	''' <remarks>
	''' </remarks>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtSalesProducts _
											, ByVal ParamArray aspParams() As SqlParameter _
											) As clsDtSalesProducts

		Dim aslWhere As New List(Of String)

		Try

			' Create and array of filters
			For Each param As SqlParameter In aspParams
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)

				If TypeOf param.Value Is String Then
					aslWhere.Add(param.ParameterName.Substring(1) & " = '" & CStr(param.Value).Replace("'", "''") & "'")
				ElseIf TypeOf param.Value Is Boolean Then
					aslWhere.Add(param.ParameterName.Substring(1) & " = " & CStr(CBool(param.Value)))
				ElseIf TypeOf param.Value Is Date Then
					' Same date formatting as LookupDataRowFromTable: invariant culture inside
					' #...# so the filter reads the date the same way on every machine.
					aslWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, param.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", param.Value))
				ElseIf IsNumeric(param.Value) Then
					' Invariant culture keeps the decimal point as "." so the filter expression
					' parses.
					aslWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, param.ParameterName.Substring(1) & " = {0}", param.Value))
				ElseIf TypeOf param.Value Is Guid Then
					aslWhere.Add(param.ParameterName.Substring(1) & " = '" & param.Value.ToString() & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & param.Value.GetType().ToString() & "' on field [" & param.ParameterName.Substring(1) & "]")
				End If
			Next

			' Get the requested rows and place them into a separate table
			Dim drFound As clsDrSalesProducts() = dtTable.Select(String.Join(" AND ", aslWhere.ToArray()))
			Dim ds As New clsDtSalesProducts
			If drFound IsNot Nothing Then
				For Each dr As clsDrSalesProducts In drFound
					' ImportRow copies each row with its values and RowState into the new table,
					' so edits to the result do not change dtTable. An empty filter copies every
					' row.
					ds.ImportRow(dr)
				Next
			End If
			' When nothing matches, an empty table is returned, never Nothing.
			Return ds

		Catch ex1 As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Error.
			Throw New ApplicationException("clsDbSalesProducts.LookupDataTableFromTable: Error filtering data in table ""SalesProducts"": " & ex.Message, ex)
		End Try

	End Function

#End Region

#Region "Public Functions for Adding Parameters"

	''' <summary>
	''' Creates a new SqlParameter for the fldSaleID field.
	''' </summary>
	''' <remarks>
	''' </remarks>
	Friend Shared Function ParamfldSaleID(ByVal lngfldSaleID As Long) As SqlParameter
		' The type is set explicitly to BigInt instead of being inferred, and the name carries the
		' leading @ that the Fill and Delete loops require, so it maps to [fldSaleID].
		Return New SqlParameter() With {.ParameterName = "@fldSaleID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldSaleID}
	End Function

#End Region

End Class
