Partial Friend NotInheritable Class clsRalbetoDbSpotlessItems


#Region "SELECT Methods"

	''' -------------------------------------------------------------------------
	''' <summary>
	''' Get an entire data set of record from the database.
	''' </summary>
	''' <param name="scConnection">Connection to the database</param>
	''' <returns>RalbetoDsSpotlessItems (typed data set)</returns>
	''' <exception cref="System.ApplicationException">A database specific exception occured</exception>
	''' <remarks>
	''' This method does not use a transaction so you will not see changes made by other users that are pending within a transaction.  Use the transaction version of this method in order to take part of those pending changes.
	''' </remarks>
	''' -------------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal guidSpotlessItemID As System.Guid) As clsRalbetoDsSpotlessItems
		Try
			' The ID is passed as a parameter rather than concatenated. An ID with no matching row
			' returns an empty data set, not Nothing.
			Const strSql As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID"

			' No transaction is passed here, so this cannot run on a connection with an open
			' transaction. Fill opens and then closes the connection if it was closed, and leaves
			' an already open connection open.
			Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
				' Fifteen seconds, half the SqlCommand default of thirty. A timeout surfaces as
				' SqlException and is wrapped below.
				scCommand.CommandTimeout = 15

				scCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					' The caller owns the returned data set; only the command and adapter are
					' disposed here.
					Dim dsDataSet As New clsRalbetoDsSpotlessItems
					' The table name must match the typed data set's table. This makes Fill load
					' the typed table instead of adding an untyped one beside it.
					sdaAdapter.Fill(dsDataSet, "SpotlessItems")
					Return dsDataSet
				End Using
			End Using

		Catch exp As System.Threading.ThreadAbortException
			' Rethrown unchanged so an aborting thread is not reported as a database error.
			Throw

		Catch exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataSet: Error retrieving data from table ""SpotlessItems"": " & exp.Message, exp)
		End Try
	End Function

	''' -------------------------------------------------------------------------
	''' <summary>
	''' Get an entire data set of record from the database.
	''' </summary>
	''' <param name="strOrderBy">An "ORDER BY" statement to be placed in the select statement.  This should be valid SQL syntax statement and not user input in order to avoid sql injection.</param>
	''' <param name="scConnection">Connection to the database</param>
	''' <returns>RalbetoDsSpotlessItems (typed data set)</returns>
	''' <exception cref="System.ApplicationException">A database specific exception occured</exception>
	''' <remarks>
	''' This method does not use a transaction so you will not see changes made by other users that are pending within a transaction.  Use the transaction version of this method in order to take part of those pending changes.
	''' </remarks>
	''' -------------------------------------------------------------------------
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal guidSpotlessItemID As System.Guid) As clsRalbetoDsSpotlessItems
		Try
			' The sort list is appended verbatim after the WHERE clause.
			Dim strSql As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 15

				scCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsRalbetoDsSpotlessItems
					sdaAdapter.Fill(dsDataSet, "SpotlessItems")
					Return dsDataSet
				End Using
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw

		Catch exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataSet: Error retrieving data from table ""SpotlessItems"": " & exp.Message, exp)
		End Try
	End Function

	''' -------------------------------------------------------------------------
	''' <summary>
	''' Get a record from the database.
	''' </summary>
	''' <param name="scConnection">Connection to the database</param>
	''' <returns>RalbetoDsSpotlessItems (typed data set)</returns>
	''' <exception cref="System.ApplicationException">A database specific exception occured</exception>
	''' <remarks>
	''' This method does not use a transaction so you will not see changes made by other users that are pending within a transaction.  Use the transaction version of this method in order to take part of those pending changes.
	''' </remarks>
	''' -------------------------------------------------------------------------
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal guidSpotlessItemID As System.Guid) As clsRalbetoDsSpotlessItems
		Try
			' This is the same statement as GetDataSet. An unknown ID returns an empty typed data
			' set rather than Nothing.
			Const strSql As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID"

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 15

				scCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsRalbetoDsSpotlessItems
					sdaAdapter.Fill(dsDataSet, "SpotlessItems")
					Return dsDataSet
				End Using
			End Using

		Catch exp As System.Threading.ThreadAbortException
			' Rethrown as is so a thread abort is not wrapped into ApplicationException.
			Throw

		Catch exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetRecord: Error retrieving data from table ""SpotlessItems"": " & exp.Message, exp)
		End Try
	End Function

	''' -------------------------------------------------------------------------
	''' <summary>
	''' Get a record from the database.
	''' </summary>
	''' <param name="scConnection">Connection to the database</param>
	''' <param name="aspParams">Array of SQL parameters.  Include the leading at '@'.</param>
	''' <returns>RalbetoDsSpotlessItems (typed data set)</returns>
	''' <exception cref="System.ApplicationException">A database specific exception occured</exception>
	''' <remarks>
	''' This method does not use a transaction so you will not see changes made by other users that are pending within a transaction.  Use the transaction version of this method in order to take part of those pending changes.
	''' </remarks>
	''' -------------------------------------------------------------------------
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsSpotlessItems
		Try
			Dim strSql As String
			Dim spParameter As SqlClient.SqlParameter
			Dim alConditions As New System.Collections.Generic.List(Of String)

			' The column list is identical in every query of this class, so each result fits the
			' same typed schema. Change all the lists together.
			strSql = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

			For Each spParameter In aspParams
				If spParameter.ParameterName.StartsWith("@") = False Then
					' This is thrown inside the Try, so the caller gets it wrapped by the catch
					' below with the "Error retrieving data" prefix.
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				alConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next
			If alConditions.Count > 0 Then
				' All filters are joined with AND. An empty parameter array adds no WHERE and
				' returns every row of the table.
				strSql &= " WHERE " & String.Join(" AND ", alConditions.ToArray)
			End If

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 15

				' A SqlParameter can belong to only one parameter collection at a time. Each call
				' needs parameter objects that are not already in another command.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsRalbetoDsSpotlessItems
					sdaAdapter.Fill(dsDataSet, "SpotlessItems")
					Return dsDataSet
				End Using
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw

		Catch exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetRecord: Error retrieving data from table ""SpotlessItems"": " & exp.Message, exp)
		End Try
	End Function

	''' -------------------------------------------------------------------------
	''' <summary>
	''' Get a record from the database.
	''' </summary>
	''' <param name="scConnection">Connection to the database</param>
	''' <param name="aspParams">Array of SQL parameters.  Include the leading at '@'.</param>
	''' <returns>RalbetoDsSpotlessItems (typed data set)</returns>
	''' <exception cref="System.ApplicationException">A database specific exception occured</exception>
	''' <remarks>
	''' This method does not use a transaction so you will not see changes made by other users that are pending within a transaction.  Use the transaction version of this method in order to take part of those pending changes.
	''' </remarks>
	''' -------------------------------------------------------------------------
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsSpotlessItems
		' This builds the same filter as GetRecord, except that String values are matched with
		' LIKE.
		Try
			Dim strSql As String
			Dim spParameter As SqlClient.SqlParameter
			Dim alConditions As New System.Collections.Generic.List(Of String)

			strSql = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

			' An empty array again means no WHERE, so every row is returned regardless of LIKE.
			For Each spParameter In aspParams
				If spParameter.ParameterName.StartsWith("@") = False Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				If TypeOf spParameter.Value Is String Then
					' Only String values use LIKE, so the caller supplies the wildcards:
					' "@Description" set to "%pump%" matches any description containing "pump". A
					' value with no pattern characters acts as an exact match. Within the value,
					' '%', '_' and '[' are read as pattern characters.
					alConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
				Else
					' Guid, date, numeric and DBNull values are compared with '='. Under the
					' default ANSI_NULLS setting, a DBNull value matches no row.
					alConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
				End If
			Next
			If alConditions.Count > 0 Then
				strSql &= " WHERE " & String.Join(" AND ", alConditions.ToArray)
			End If

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 15

				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsRalbetoDsSpotlessItems
					sdaAdapter.Fill(dsDataSet, "SpotlessItems")
					Return dsDataSet
				End Using
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw

		Catch exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetRecord: Error retrieving data from table ""SpotlessItems"": " & exp.Message, exp)
		End Try
	End Function

	''' -------------------------------------------------------------------------
	''' <summary>
	''' Get a record from the database.
	''' </summary>
	''' <param name="scConnection">Connection to the database</param>
	''' <param name="stTransaction">Transaction</param>
	''' <returns>RalbetoDrSpotlessItems (typed data row)</returns>
	''' <exception cref="System.ApplicationException">A database specific exception occured</exception>
	''' <remarks>
	''' This method uses a transaction so you can see changes made by other users that are pending within a transaction which have not yet been committed.
	''' </remarks>
	''' -------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDrSpotlessItems
		Dim drDataRow As clsRalbetoDrSpotlessItems = Nothing
		Try
			' This statement has no WHERE and no ORDER BY, so the row kept below is whichever one
			' the server returns first.
			Const strSql As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

			' The command carries the caller's transaction. SqlClient rejects a command whose
			' transaction is missing while the connection has one open, or whose transaction
			' belongs to another connection.
			Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					' Disposing the table does not clear its rows, so the returned row still reads
					' its values after this block ends.
					Using dtDataTable As New clsRalbetoDtSpotlessItems
						sdaAdapter.Fill(dtDataTable)
						' Only Rows(0) is kept and any further rows are dropped. An empty result
						' leaves drDataRow as Nothing, so callers must test for Nothing.
						If dtDataTable.Rows.Count > 0 Then
							drDataRow = CType(dtDataTable.Rows(0), clsRalbetoDrSpotlessItems)
						End If
					End Using
				End Using
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw

		Catch exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataRow: Error retrieving data from table ""SpotlessItems"": " & exp.Message, exp)
		End Try
		' Reached only when no exception escaped; Nothing means the table had no rows.
		Return drDataRow
	End Function

	''' -------------------------------------------------------------------------
	''' <summary>
	''' Get a record from the database.
	''' </summary>
	''' <param name="scConnection">Connection to the database</param>
	''' <param name="stTransaction">Transaction</param>
	''' <param name="aspParams">Array of SQL parameters.  Include the leading at '@'.</param>
	''' <returns>RalbetoDrSpotlessItems (typed data row)</returns>
	''' <exception cref="System.ApplicationException">A database specific exception occured</exception>
	''' <remarks>
	''' This method uses a transaction so you can see changes made by other users that are pending within a transaction which have not yet been committed.
	''' </remarks>
	''' -------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDrSpotlessItems
		Dim drDataRow As clsRalbetoDrSpotlessItems = Nothing
		Try
			Dim strSql As String
			Dim spParameter As SqlClient.SqlParameter
			Dim alConditions As New System.Collections.Generic.List(Of String)

			strSql = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

			For Each spParameter In aspParams
				If spParameter.ParameterName.StartsWith("@") = False Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				' Same rule as GetRecord: "@Domain" becomes "[Domain] = @Domain", and conditions
				' are joined with AND.
				alConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next
			If alConditions.Count > 0 Then
				strSql &= " WHERE " & String.Join(" AND ", alConditions.ToArray)
			End If

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				' These parameter objects stay attached to this command's collection; pass new
				' ones on the next call.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Using dtDataTable As New clsRalbetoDtSpotlessItems
						sdaAdapter.Fill(dtDataTable)
						' With several matches only the first is returned. Without ORDER BY, which
						' row comes first is not fixed.
						If dtDataTable.Rows.Count > 0 Then
							drDataRow = CType(dtDataTable.Rows(0), clsRalbetoDrSpotlessItems)
						End If
					End Using
				End Using
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw

		Catch exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataRow: Error retrieving data from table ""SpotlessItems"": " & exp.Message, exp)
		End Try
		Return drDataRow
	End Function

	''' -------------------------------------------------------------------------
	''' <summary>
	''' Get a record from the database.
	''' </summary>
	''' <param name="scConnection">Connection to the database</param>
	''' <param name="stTransaction">Transaction</param>
	''' <param name="aspParams">Array of SQL parameters.  Include the leading at '@'.</param>
	''' <returns>RalbetoDrSpotlessItems (typed data row)</returns>
	''' <exception cref="System.ApplicationException">A database specific exception occured</exception>
	''' <remarks>
	''' This method uses a transaction so you can see changes made by other users that are pending within a transaction which have not yet been committed.
	''' </remarks>
	''' -------------------------------------------------------------------------
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDrSpotlessItems
		Dim drDataRow As clsRalbetoDrSpotlessItems = Nothing
		Try
			Dim strSql As String
			Dim spParameter As SqlClient.SqlParameter
			Dim alConditions As New System.Collections.Generic.List(Of String)

			strSql = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

			For Each spParameter In aspParams
				If spParameter.ParameterName.StartsWith("@") = False Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				' String values use LIKE and need caller-supplied wildcards; all other values use
				' '='.
				If TypeOf spParameter.Value Is String Then
					alConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
				Else
					alConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
				End If
			Next
			If alConditions.Count > 0 Then
				strSql &= " WHERE " & String.Join(" AND ", alConditions.ToArray)
			End If

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Using dtDataTable As New clsRalbetoDtSpotlessItems
						sdaAdapter.Fill(dtDataTable)
						If dtDataTable.Rows.Count > 0 Then
							' Only the first matching row is returned; Nothing means no match.
							drDataRow = CType(dtDataTable.Rows(0), clsRalbetoDrSpotlessItems)
						End If
					End Using
				End Using
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw

		Catch exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataRow: Error retrieving data from table ""SpotlessItems"": " & exp.Message, exp)
		End Try
		Return drDataRow
	End Function

	''' -------------------------------------------------------------------------
	''' <summary>
	''' Get a record using the table's primary key from the database.
	''' </summary>
	''' <param name="scConnection">Connection to the database</param>
	''' <param name="stTransaction">Transaction</param>
	''' <returns>RalbetoDrSpotlessItems (typed data row)</returns>
	''' <exception cref="System.ApplicationException">A database specific exception occured</exception>
	''' <remarks>
	''' This method uses a transaction so you can see changes made by other users that are pending within a transaction which have not yet been committed.
	''' </remarks>
	''' -------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidSpotlessItemID As System.Guid) As clsRalbetoDrSpotlessItems
		Dim drDataRow As clsRalbetoDrSpotlessItems = Nothing
		Try
			' The ID is the only filter here, and it is bound as a parameter inside the caller's
			' transaction.
			Const strSql As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems] WHERE [SpotlessItemID] = @SpotlessItemID"

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				scCommand.Parameters.AddWithValue("@SpotlessItemID", guidSpotlessItemID)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Using dtDataTable As New clsRalbetoDtSpotlessItems
						sdaAdapter.Fill(dtDataTable)
						' An unknown ID returns Nothing, not an empty row.
						If dtDataTable.Rows.Count > 0 Then
							drDataRow = CType(dtDataTable.Rows(0), clsRalbetoDrSpotlessItems)
						End If
					End Using
				End Using
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw

		Catch exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataRow: Error retrieving data from table ""SpotlessItems"": " & exp.Message, exp)
		End Try
		' Reached only without an exception; Nothing means the ID was not found.
		Return drDataRow
	End Function

	''' -------------------------------------------------------------------------
	''' <summary>
	''' Get an entire data table of record from the database.
	''' </summary>
	''' <param name="scConnection">Connection to the database</param>
	''' <param name="stTransaction">Transaction</param>
	''' <returns>RalbetoDtSpotlessItems (typed data table)</returns>
	''' <exception cref="System.ApplicationException">A database specific exception occured</exception>
	''' <remarks>
	''' This method uses a transaction so you can see changes made by other users that are pending within a transaction which have not yet been committed.
	''' </remarks>
	''' -------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtSpotlessItems
		Try
			Const strSql As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					' The caller owns the returned table. An empty table, not Nothing, means the
					' table has no rows.
					Dim dtDataTable As New clsRalbetoDtSpotlessItems
					sdaAdapter.Fill(dtDataTable)
					Return dtDataTable
				End Using
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw

		Catch exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " & exp.Message, exp)
		End Try
	End Function

	''' -------------------------------------------------------------------------
	''' <summary>
	''' Get an entire data table of record from the database.
	''' </summary>
	''' <param name="strOrderBy">An "ORDER BY" statement to be placed in the select statement.  This should be valid SQL syntax statement and not user input in order to avoid sql injection.</param>
	''' <param name="scConnection">Connection to the database</param>
	''' <param name="stTransaction">Transaction</param>
	''' <returns>RalbetoDtSpotlessItems (typed data table)</returns>
	''' <exception cref="System.ApplicationException">A database specific exception occured</exception>
	''' <remarks>
	''' This method uses a transaction so you can see changes made by other users that are pending within a transaction which have not yet been committed.
	''' </remarks>
	''' -------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtSpotlessItems
		Try
			' There is no WHERE clause here, so the sort list follows the FROM clause directly.
			Dim strSql As String = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems] ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dtDataTable As New clsRalbetoDtSpotlessItems
					sdaAdapter.Fill(dtDataTable)
					Return dtDataTable
				End Using
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw

		Catch exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " & exp.Message, exp)
		End Try
	End Function

	''' -------------------------------------------------------------------------
	''' <summary>
	''' Get a data table of records from the database.
	''' </summary>
	''' <param name="scConnection">Connection to the database</param>
	''' <param name="stTransaction">Transaction</param>
	''' <param name="aspParams">Array of SQL parameters.  Include the leading at '@'.</param>
	''' <returns>RalbetoDtSpotlessItems (typed data table)</returns>
	''' <exception cref="System.ApplicationException">A database specific exception occured</exception>
	''' <remarks>
	''' This method uses a transaction so you can see changes made by other users that are pending within a transaction which have not yet been committed.
	''' </remarks>
	''' -------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDtSpotlessItems
		Try
			Dim strSql As String
			Dim spParameter As SqlClient.SqlParameter
			Dim alConditions As New System.Collections.Generic.List(Of String)

			strSql = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

			For Each spParameter In aspParams
				If spParameter.ParameterName.StartsWith("@") = False Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				' Same rule as GetRecord: each parameter name must be a column name with a leading
				' '@'.
				alConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next
			' No parameters means the whole table is returned.
			If alConditions.Count > 0 Then
				strSql &= " WHERE " & String.Join(" AND ", alConditions.ToArray)
			End If

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dtDataTable As New clsRalbetoDtSpotlessItems
					sdaAdapter.Fill(dtDataTable)
					Return dtDataTable
				End Using
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw

		Catch exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " & exp.Message, exp)
		End Try
	End Function

	''' -------------------------------------------------------------------------
	''' <summary>
	''' Get a data table of records from the database.
	''' </summary>
	''' <param name="strOrderBy">An "ORDER BY" statement to be placed in the select statement.  This should be valid SQL syntax statement and not user input in order to avoid sql injection.</param>
	''' <param name="scConnection">Connection to the database</param>
	''' <param name="stTransaction">Transaction</param>
	''' <param name="aspParams">Array of SQL parameters.  Include the leading at '@'.</param>
	''' <returns>RalbetoDtSpotlessItems (typed data table)</returns>
	''' <exception cref="System.ApplicationException">A database specific exception occured</exception>
	''' <remarks>
	''' This method uses a transaction so you can see changes made by other users that are pending within a transaction which have not yet been committed.
	''' </remarks>
	''' -------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDtSpotlessItems
		Try
			Dim strSql As String
			Dim spParameter As SqlClient.SqlParameter
			Dim alConditions As New System.Collections.Generic.List(Of String)

			strSql = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

			For Each spParameter In aspParams
				If spParameter.ParameterName.StartsWith("@") = False Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				' Each parameter becomes an equality filter on the column of the same name.
				alConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next
			If alConditions.Count > 0 Then
				strSql &= " WHERE " & String.Join(" AND ", alConditions.ToArray)
			End If

			' ORDER BY must follow the WHERE clause, so it is appended last. strOrderBy holds only
			' the sort list, for example "[DeliveryDate] DESC, [Created]", without the words ORDER
			' BY.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dtDataTable As New clsRalbetoDtSpotlessItems
					sdaAdapter.Fill(dtDataTable)
					Return dtDataTable
				End Using
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw

		Catch exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " & exp.Message, exp)
		End Try
	End Function

	''' -------------------------------------------------------------------------
	''' <summary>
	''' Get a data table of records from the database.
	''' </summary>
	''' <param name="scConnection">Connection to the database</param>
	''' <param name="stTransaction">Transaction</param>
	''' <param name="aspParams">Array of SQL parameters.  Include the leading at '@'.</param>
	''' <returns>RalbetoDtSpotlessItems (typed data table)</returns>
	''' <exception cref="System.ApplicationException">A database specific exception occured</exception>
	''' <remarks>
	''' This method uses a transaction so you can see changes made by other users that are pending within a transaction which have not yet been committed.
	''' </remarks>
	''' -------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDtSpotlessItems
		Try
			Dim strSql As String
			Dim spParameter As SqlClient.SqlParameter
			Dim alConditions As New System.Collections.Generic.List(Of String)

			strSql = "SELECT [SpotlessItemID], [DeliveryDate], [SupplierPartID], [Quantity], [UnitPrice], [Description], [UnitOfMeasure], [Domain], [ItemAction], [ItemCategory], [PriceUnit], [ItemValue], [BuyerPartID], [SpotlessRequestID], [Created] FROM [SpotlessItems]"

			For Each spParameter In aspParams
				If spParameter.ParameterName.StartsWith("@") = False Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				If TypeOf spParameter.Value Is String Then
					' Only String values use LIKE, so wildcards such as '%' come from the caller's
					' value.
					alConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
				Else
					' Non-string values, including DBNull, are compared with '='.
					alConditions.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
				End If
			Next
			If alConditions.Count > 0 Then
				strSql &= " WHERE " & String.Join(" AND ", alConditions.ToArray)
			End If

			Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15

				' The parameters join this command's collection and cannot be added to another
				' command at the same time.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
					Dim dtDataTable As New clsRalbetoDtSpotlessItems
					sdaAdapter.Fill(dtDataTable)
					' The caller owns the table, which is empty rather than Nothing when nothing
					' matches.
					Return dtDataTable
				End Using
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw

		Catch exp As System.Exception
			Throw New System.ApplicationException("clsRalbetoDbSpotlessItems.GetDataTable: Error retrieving data from table ""SpotlessItems"": " & exp.Message, exp)
		End Try
	End Function

#End Region

End Class
