' Reads rows of the Product table through SqlClient and returns them as a typed product DataSet,
' DataTable or single DataRow. Each method runs a SELECT over the same fixed column list, which
' the ParamArray overloads narrow with a WHERE clause built from their parameters, and fills the
' result through a SqlDataAdapter with a 15-second command timeout. Methods returning a DataSet
' open and dispose their own connection from CONNECTION.RalbetoConnectionString, while those
' returning a DataTable or DataRow run on a connection the caller supplies and keeps. No state is
' shared between calls, and every failure except a thread abort leaves as an ApplicationException
' that wraps the original error.
Partial Friend NotInheritable Class clsRalbetoDbProduct

#Region "Shared Methods"

	''' <summary>
	''' Returns the rows for one product ID in a new typed DataSet, sorted by a caller-supplied
	''' ORDER BY list. That list is spliced into the SQL text rather than passed as a parameter, so
	''' it is checked before use.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intProductID As Integer) As clsRalbetoDsProduct
		Try
			' Only allow column names with an optional sort direction in the ORDER BY clause
			If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?(\s*,\s*(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
				' The pattern accepts one or more comma-separated column names, each a word or a
				' bracketed name, each optionally followed by ASC or DESC in any case. For example
				' "[ProductDescription] desc, ProductID" passes, while Nothing, an empty string or
				' text holding a semicolon or quote reaches this Throw, and the Catch below wraps
				' it again.
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If

			' The check above requires at least one column name, so the appended ORDER BY is never
			' left without a column.
			Dim strSQL As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] WHERE [ProductID] = @ProductID ORDER BY " & strOrderBy

			' Create a connection object and then a command object.
			Using scConnection As New System.Data.SqlClient.SqlConnection(CONNECTION.RalbetoConnectionString)

				' This call owns the connection: it is opened here and the enclosing Using
				' disposes it even when the query fails.
				scConnection.Open()

				Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

					' Fifteen seconds, as for every query in this class; a timeout raises an
					' exception that the Catch below wraps.
					scCommand.CommandTimeout = 15
					' AddWithValue infers the SQL type from the Integer argument, so @ProductID is
					' sent as an int.
					scCommand.Parameters.AddWithValue("@ProductID", intProductID)

					' Create the SqlDataAdapter, fill, and return the DataSet.
					Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
						' Assigning to the function name sets the return value; it only reaches
						' the caller if Fill completes, because any exception leaves through the
						' Catch.
						GetDataSetSort = New clsRalbetoDsProduct
                        ' The CType selects the Fill(DataSet, String) overload, so rows go into
                        ' the DataSet table named Product, which Fill creates if the DataSet has
                        ' none by that name; an ID with no row gives an empty table, not Nothing.
                        daAdapter.Fill(CType(GetDataSetSort, DataSet), "Product")
					End Using

				End Using

				scConnection.Close()

			End Using

		Catch excThreadAbort As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so the handler below does not turn it into an
			' ApplicationException.
			Throw

		Catch excAny As Exception
			' Every other failure, including the sort-order check above, is wrapped with a method
			' prefix and the original exception kept as InnerException.
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataSet: Error retrieving data from table ""Product"": " & excAny.Message, excAny)

		End Try

	End Function

	''' <summary>
	''' Loads the product with the given ID into a new typed DataSet without any sort clause, so
	''' rows come in whatever order the server returns.
	''' </summary>
	Friend Shared Function GetRecord(ByVal intProductID As Integer) As clsRalbetoDsProduct
		Try
			Dim strSQL As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] WHERE [ProductID] = @ProductID"

			' Create a connection object and then a command object.
			Using scConnection As New System.Data.SqlClient.SqlConnection(CONNECTION.RalbetoConnectionString)

				' A connection is opened on each call, so this overload needs no caller-supplied
				' connection.
				scConnection.Open()

				Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddWithValue("@ProductID", intProductID)

					' Create the SqlDataAdapter, fill, and return the DataSet.
					Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
						GetRecord = New clsRalbetoDsProduct
                        ' An ID with no row yields a DataSet whose Product table has no rows.
                        daAdapter.Fill(CType(GetRecord, DataSet), "Product")
					End Using

				End Using

				scConnection.Close()

			End Using

		Catch excThreadAbort As Threading.ThreadAbortException
			Throw

		Catch excAny As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetRecord: Error retrieving data from table ""Product"": " & excAny.Message, excAny)

		End Try

	End Function

	''' <summary>
	''' Filters Product by exact equality on each parameter passed, using each parameter's name as
	''' the column name, and returns the matches in a new typed DataSet on its own connection.
	''' </summary>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsProduct
		Try
			Dim strSQL As String
			Dim spParam As System.Data.SqlClient.SqlParameter
            ' Holds one condition per parameter; they are joined with AND below.
            Dim lstWhere As New Generic.List(Of String)

			' Without parameters the loop adds nothing, no WHERE is appended and every product row
			' is returned. Two parameters such as @ProductTypeID and @ProductInactive produce
			' WHERE [ProductTypeID] = @ProductTypeID AND [ProductInactive] = @ProductInactive.
			strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

			' Add a where clause for each parameter
			For Each spParam In aspParams
				' The name must start with '@' because it serves both as the SQL placeholder and,
				' stripped of '@', as the column name. The exception thrown here is caught and
				' rewrapped by the Catch at the end of this method.
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim strips '@' from both ends of the name, so @ProductTypeID becomes
				' [ProductTypeID] = @ProductTypeID. A name that is not a column of Product makes
				' the query fail on the server, and the Catch wraps that failure.
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' Build final SQL command statement
			If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			' Create a connection object and then a command object.
			Using scConnection As New System.Data.SqlClient.SqlConnection(CONNECTION.RalbetoConnectionString)

				' The connection is opened only after the SQL text is built, so a bad parameter
				' name fails before any connection is made.
				scConnection.Open()

				Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 15
					' The caller's parameter objects are added to the command and supply the
					' values for the placeholders built above.
					scCommand.Parameters.AddRange(aspParams)

					' Create the SqlDataAdapter, fill, and return the DataSet.
					Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
						GetRecord = New clsRalbetoDsProduct
                        ' Matching rows go into the Product table; no match leaves it empty.
                        daAdapter.Fill(CType(GetRecord, DataSet), "Product")
					End Using

				End Using

				scConnection.Close()

			End Using

		Catch excThreadAbort As Threading.ThreadAbortException
			Throw

		Catch excAny As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetRecord: Error retrieving data from table ""Product"": " & excAny.Message, excAny)

		End Try

	End Function

	''' <summary>
	''' Works like the ParamArray GetRecord, except that string values are compared with LIKE, so
	''' the caller puts any wildcards in the value itself.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsProduct
		Try
			Dim strSQL As String
			Dim spParam As System.Data.SqlClient.SqlParameter
            Dim lstWhere As New Generic.List(Of String)

			strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

			' Add a where clause for each parameter
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' The choice depends on the runtime type of Value. A value of "AB%" gives
				' [ProductDescription] LIKE @ProductDescription and matches descriptions starting
				' with AB, while an Integer, a Boolean, Nothing or DBNull falls to the equality
				' test.
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Build final SQL command statement
			If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			' Create a connection object and then a command object.
			Using scConnection As New System.Data.SqlClient.SqlConnection(CONNECTION.RalbetoConnectionString)

				scConnection.Open()

				Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

					scCommand.CommandTimeout = 15
					' Values reach the server as parameters, so a LIKE pattern is never spliced
					' into the SQL text.
					scCommand.Parameters.AddRange(aspParams)

					' Create the SqlDataAdapter, fill, and return the DataSet.
					Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
						GetRecordLike = New clsRalbetoDsProduct
                        daAdapter.Fill(CType(GetRecordLike, DataSet), "Product")
					End Using

				End Using

				scConnection.Close()

			End Using

		Catch excThreadAbort As Threading.ThreadAbortException
			Throw

		Catch excAny As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetRecord: Error retrieving data from table ""Product"": " & excAny.Message, excAny)

		End Try

	End Function

	''' <summary>
	''' Returns the first row of the whole Product table using the caller's connection, or Nothing
	''' when the table is empty. With no WHERE or ORDER BY, the server decides which row comes
	''' first.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsRalbetoDrProduct
		' Preset so that an empty result returns Nothing rather than a row.
		GetDataRow = Nothing

		Try
			Dim strSQL As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

			' Create a command object.
			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 15

				' Create a DataTable
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					' No connection is opened here. SqlDataAdapter.Fill opens a closed connection
					' for the query and closes it again, and leaves an already open one open, so
					' the caller controls the connection's lifetime.
					Using dt As New clsRalbetoDtProduct

						' Fill the DataTable
						daAdapter.Fill(dt)

						' Create and return a DataRow
						If dt.Rows.Count > 0 Then
							' Only the first row is returned; any further rows are not handed
							' back.
							GetDataRow = dt.Rows(0)
						End If

					End Using
				End Using

			End Using

		Catch excThreadAbort As Threading.ThreadAbortException
			Throw

		Catch excAny As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataRow: Error retrieving data from table ""Product"": " & excAny.Message, excAny)

		End Try

	End Function

	''' <summary>
	''' Equality filter like the ParamArray GetRecord, but it runs on the caller's connection and
	''' returns only the first matching row, or Nothing when no row matches.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDrProduct
		GetDataRow = Nothing

		Try
			Dim strSQL As String
			Dim spParam As System.Data.SqlClient.SqlParameter
            Dim lstWhere As New Generic.List(Of String)

			strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

			' Add a where clause for each parameter
			For Each spParam In aspParams
				' A rejected name is rewrapped by the Catch below, as in GetRecord.
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' For example, @ProductPLUCode becomes [ProductPLUCode] = @ProductPLUCode.
				lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next

			' Build final SQL command statement
			If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			' Create a command object.
			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 15
				' With an empty parameter array the query has no WHERE, so the first row of the
				' whole table is returned.
				scCommand.Parameters.AddRange(aspParams)

				' Create a DataTable
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Using dt As New clsRalbetoDtProduct

						' Fill the DataTable
						daAdapter.Fill(dt)

						' Create and return a DataRow
						If dt.Rows.Count > 0 Then
							' When several rows match, the server decides which comes first, since
							' the query has no ORDER BY.
							GetDataRow = dt.Rows(0)
						End If

					End Using
				End Using

			End Using

		Catch excThreadAbort As Threading.ThreadAbortException
			Throw

		Catch excAny As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataRow: Error retrieving data from table ""Product"": " & excAny.Message, excAny)

		End Try

	End Function

	''' <summary>
	''' LIKE counterpart of the ParamArray GetDataRow: string values use LIKE and all others use
	''' equality, and only the first matching row comes back, read on the caller's connection.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDrProduct
		GetDataRowLike = Nothing

		Try
			Dim strSQL As String
			Dim spParam As System.Data.SqlClient.SqlParameter
            Dim lstWhere As New Generic.List(Of String)

			strSQL = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

			' Add a where clause for each parameter
			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' A string value such as "12%" gives [ProductPLUCode] LIKE @ProductPLUCode.
				' Without a wildcard LIKE acts as an equality test, except that _ or [ in the
				' value are read as pattern characters.
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next

			' Build final SQL command statement
			If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

			' Create a command object.
			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)

				' Create a DataTable
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Using dt As New clsRalbetoDtProduct

						' Fill the DataTable
						daAdapter.Fill(dt)

						' Create and return a DataRow
						If dt.Rows.Count > 0 Then
							' Nothing is returned when no row matches.
							GetDataRowLike = dt.Rows(0)
						End If

					End Using
				End Using

			End Using

		Catch excThreadAbort As Threading.ThreadAbortException
			Throw

		Catch excAny As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataRow: Error retrieving data from table ""Product"": " & excAny.Message, excAny)

		End Try

	End Function

	''' <summary>
	''' Looks up one product by ID on the caller's connection and returns its row, or Nothing when
	''' that ID has no row.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal intProductID As Integer) As clsRalbetoDrProduct
		GetDataRow = Nothing

		Try
			Dim strSQL As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product] WHERE [ProductID] = @ProductID"

			' Create a command object.
			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 15
				' The name matches the @ProductID placeholder in the WHERE clause.
				scCommand.Parameters.AddWithValue("@ProductID", intProductID)

				' Create a DataTable
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Using dt As New clsRalbetoDtProduct

						' Fill the DataTable
						daAdapter.Fill(dt)

						' Create and return a DataRow
						If dt.Rows.Count > 0 Then
							' Rows(0) is read only when Fill found at least one row.
							GetDataRow = dt.Rows(0)
						End If

					End Using
				End Using

			End Using

		Catch excThreadAbort As System.Threading.ThreadAbortException
			Throw

		Catch excAny As Exception
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataRow: Error retrieving data from table ""Product"": " & excAny.Message, excAny)

		End Try

	End Function

	''' <summary>
	''' Returns every row of Product in a new typed table, running on the caller's connection under
	''' the same Fill open-and-close rule as GetDataRow.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsRalbetoDtProduct
		Try
			Dim strSQL As String = "SELECT [ProductID], [ProductPLUCode], [ProductTypeID], [ProductDescription], [ProductPackagingID], [ProductPrice], [PriceLvl1], [PriceLvl2], [PriceLvl3], [PriceLvl4], [PriceLvl5], [PriceLvl6], [PriceLvl7], [PriceLvl8], [PriceLvl9], [PriceLvl10], [PriceLvl11], [PriceLvl12], [PriceLvl13], [PriceLvl14], [PriceLvl15], [PriceLvl16], [PriceLvl17], [PriceLvl18], [PriceLvl19], [PriceLvl20], [ProductInactive], [ProductWeightBased], [ProductEANBarcode], [CyhperType], [CompanyTypeID], [ProductAccountingCode], [ProductTax], [ProductLocationID], [ProductWeight], [ProductTypeOrder], [SpecieCode], [ProductAreaID], [ProductGroupID], [ProductCost], [ProductOrderWarn], [ProductCustomText1], [ProductCustomText2], [ProductCustomerCode], [ProductIsSynch], [PackSizeID], [ProductLastSyncBL], [ProductLastSyncBN], [ProductLastSyncFS], [ProductBrandName], [UnitOfMeasureID], [ProductCurrentQTY], [ProductCurrentWeight], [PriceLvl21], [PriceLvl22], [PriceLvl23], [PriceLvl24], [PriceLvl25], [PriceLvl26], [PriceLvl27], [PriceLvl28], [PriceLvl29], [PriceLvl30], [ProductCustomText3], [ProductCustomText4], [ProductCustomText5], [ProductReplacementCode1], [ProductReplacementCode2], [ProductMinPrice] FROM [Product]"

			' Create a command object.
			Using scCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)

				scCommand.CommandTimeout = 15

				' Create the SqlDataAdapter, fill, and return the DataTable.
				Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					' Unlike the GetDataRow methods, this table is not in a Using block, because
					' it is the return value and the caller keeps it.
					GetDataTable = New clsRalbetoDtProduct
					daAdapter.Fill(GetDataTable)
				End Using

			End Using

		Catch excThreadAbort As Threading.ThreadAbortException
			Throw

		Catch excAny As Exception
			' Failures, including command timeouts, are wrapped so the caller receives an
			' ApplicationException that holds the SqlClient error as InnerException.
			Throw New ApplicationException("clsRalbetoDbProduct.GetDataTable: Error retrieving data from table ""Product"": " & excAny.Message, excAny)

		End Try

	End Function

#End Region

End Class
