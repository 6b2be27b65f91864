Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPayments

#Region "Methods - Public - Fill"

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="aspParams">
	''' An array of *SqlParameter* objects to use as parameters to filter the SELECT statement
	''' executed against the database.
	''' </param>
	''' <remarks>
	''' If a field value in any of the *SqlParameter* objects is a string value, a
	''' case-insensitive LIKE comparison will be done to filter out records. Do not include any
	''' wildcard characters to match around the specified value(s).
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if a parameter name does not begin with an "@" symbol, a parameter is not mapped
	''' to a Payments field, the database could not be opened, or a generic database error has
	''' occurred. For database errors, the *InnerException* will contain the specific database
	''' *Exception* that was thrown.
	''' </exception>
	Friend Shared Sub FillLikeSort(dsDataSet As System.Data.DataSet, strOrderBy As String, ParamArray aspParams() As SqlClient.SqlParameter)
		' The whole build and fill sits in one Try. A name missing its '@' or a bad sort
		' expression is therefore reported in the same way as a database error.
		Try
			Dim lstWhereCriteria As New List(Of String)
			Dim strSelect As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				' The parameter name does two jobs. It is the placeholder in the SQL, and with its
				' '@' trimmed it is the column name. Without the '@', SQL Server would read the
				' placeholder as another column.
				If Not spParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
							"Parameter: " & spParam.ParameterName)
				End If
				' LIKE or = is chosen from the runtime type of Value, not from its SqlDbType. A
				' String value is passed as typed, so "Cash" matches only "Cash" unless the value
				' itself contains % or _. Whether case is ignored follows the column's collation.
				If TypeOf spParam.Value Is String Then
					' Trim removes every leading and trailing '@', so "@fldPaymentDescription"
					' names the column "fldPaymentDescription".
					lstWhereCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
							spParam.ParameterName)
				Else
					' A DBNull.Value lands here and gives "= NULL", which matches no row under SQL
					' Server's default ANSI_NULLS setting.
					lstWhereCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
							spParam.ParameterName)
				End If
			Next spParam
			' With no parameters there is no WHERE, and every row of Payments is loaded.
			If lstWhereCriteria.Count > 0 Then
				' Filters are joined with AND. For example, "@fldPaymentActive" = True and
				' "@fldPaymentDescription" = "Card%" give "WHERE [fldPaymentActive] =
				' @fldPaymentActive AND [fldPaymentDescription] LIKE @fldPaymentDescription".
				strSelect += " WHERE " & String.Join(" AND ", lstWhereCriteria.ToArray())
			End If

			' ORDER BY must follow WHERE, so it is appended only once the filter text is complete.
			strSelect += " ORDER BY " & BuildOrderBy(strOrderBy)

			' The Using blocks close and dispose the connection, command and adapter even when the
			' fill throws.
			Using scConnection As New SqlClient.SqlConnection _
					(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
					' The timeout is 30 seconds. A longer query raises a SqlException, which is
					' wrapped below.
					scCommand.CommandTimeout = 30
					' A SqlParameter can belong to only one parameter collection at a time, so
					' pass new parameter objects on each call. Column names are not checked here,
					' and the server rejects an unknown one during the fill.
					scCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						' Rows are appended to an existing "Payments" table. If that table has no
						' primary key, filling twice duplicates rows. If it has one, matching rows
						' are refreshed instead.
						sdaAdapter.Fill(dsDataSet, "Payments")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' The abort is rethrown as is, so it is not reported as a database error inside an
			' ApplicationException.
			Throw

		Catch ex As Exception
			' Every overload uses the "clsDbPayments.Fill" prefix, so the message alone does not
			' show which overload failed. The original exception is kept as InnerException.
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="lngfldPaymentID">
	''' The value to search the *fldPaymentID* field for to identify which record(s) to load into
	''' the *Payments* *DataTable*.
	''' </param>
	''' <remarks>
	''' In order for this *Overload* to be used, the *fldPaymentID* field must not allow *Null*
	''' values.
	''' <para />
	''' This *Overload* assumes that one, and only one, record will be returned from the database
	''' based on the value specified in the *lngfldPaymentID* parameter.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if the database could not be opened or a generic database error has occurred. For
	''' database errors, the *InnerException* will contain the specific database *Exception* that
	''' was thrown.
	''' </exception>
	Friend Shared Overloads Sub Fill(dsDataSet As System.Data.DataSet, lngfldPaymentID As Long)
		Try
			Dim strSelect As String = _
					"SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
					"FROM [Payments] " & _
					"WHERE [fldPaymentID] = @fldPaymentID"

			Using scConnection As New SqlClient.SqlConnection _
					(modGlobals.Connection.PcsConnectionString)
				' Opening inside the Try means a bad connection string or an unreachable server is
				' reported as an ApplicationException.
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30

					' AddWithValue infers BigInt from the Long. The row count is never checked: an
					' unmatched ID leaves the table unchanged without an error, and several
					' matching rows would all be added.
					scCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaAdapter.Fill(dsDataSet, "Payments")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="strOrderBy">
	''' A *String* being the field name (and optionally "ASC" or "DESC") to order the returned
	''' records by.
	''' </param>
	''' <param name="lngfldPaymentID">
	''' The value to search the *fldPaymentID* field for to identify which record(s) to load into
	''' the table.
	''' </param>
	''' <remarks>
	''' In order for this *Overload* to be used, the *fldPaymentID* field must not allow *Null*
	''' values.
	''' <para />
	''' This *Overload* assumes that one, and only one, record will be returned from the database
	''' based on the value specified in the *lngfldPaymentID* parameter.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if the database could not be opened or a generic database error has occurred. For
	''' database errors, the *InnerException* will contain the specific database *Exception* that
	''' was thrown.
	''' </exception>
	Friend Shared Overloads Sub FillSort(dsDataSet As System.Data.DataSet, strOrderBy As String, lngfldPaymentID As Long)
		Try
			' With a single-ID filter the sort matters only when rows share the ID. An empty or
			' invalid strOrderBy still throws.
			Dim strSelect As String = _
					"SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
					"FROM [Payments] " & _
					"WHERE [fldPaymentID] = @fldPaymentID" & _
					" ORDER BY " & BuildOrderBy(strOrderBy)

			Using scConnection As New SqlClient.SqlConnection _
					(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
					scCommand.CommandTimeout = 30

					' This is the same BigInt parameter as in Fill; see the note there on
					' unmatched IDs.
					scCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						sdaAdapter.Fill(dsDataSet, "Payments")
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="scConnection">
	''' A *SqlConnection* object that has already been instantiated and opened to be used in
	''' communicating with the database.
	''' </param>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if a generic database error has occurred. The *InnerException* will contain the
	''' specific database *Exception* that was thrown.
	''' </exception>
	Friend Shared Overloads Sub Fill(dsDataSet As System.Data.DataSet, ByVal scConnection As SqlClient.SqlConnection)
		Try
			Dim strSelect As String = _
					"SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
					"FROM [Payments]"
			' The caller owns the connection, and it is neither opened nor closed here. If it is
			' closed, the adapter opens it for the fill and closes it again afterwards. If it has
			' a pending transaction, this command carries none and SqlClient rejects it; use an
			' overload that takes the transaction.
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Payments")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="strOrderBy">
	''' A *String* being the field name (and optionally "ASC" or "DESC") to order the returned
	''' records by.
	''' </param>
	''' <param name="scConnection">
	''' A *SqlConnection* object that has already been instantiated and opened to be used in
	''' communicating with the database.
	''' </param>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if a generic database error has occurred. The *InnerException* will contain the
	''' specific database *Exception* that was thrown.
	''' </exception>
	Friend Shared Overloads Sub FillSort(dsDataSet As System.Data.DataSet, strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
		Try
			' No WHERE is built here, so every row is loaded in the requested order.
			Dim strSelect As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
					"FROM [Payments]" & _
					" ORDER BY " & BuildOrderBy(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Payments")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="scConnection">
	''' A *SqlConnection* object that has already been instantiated and opened to be used in
	''' communicating with the database.
	''' </param>
	''' <param name="aspParams">
	''' An array of *SqlParameter* objects to use as parameters to filter the SELECT statement
	''' executed against the database.
	''' </param>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if a parameter name does not begin with an "@" symbol, a parameter is not mapped
	''' to a Payments field, or a generic database error has occurred. For
	''' database errors, the *InnerException* will contain the specific database
	''' *Exception* that was thrown.
	''' </exception>
	Friend Shared Overloads Sub Fill(dsDataSet As System.Data.DataSet, _
			ByVal scConnection As SqlClient.SqlConnection, _
			ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim lstWhereCriteria As New List(Of String)
			Dim strSelect As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
							"Parameter: " & spParam.ParameterName)
				End If
				' Every value is compared with =, strings included, so % and _ are ordinary
				' characters here. FillLike does pattern matching instead.
				lstWhereCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
						spParam.ParameterName)
			Next spParam
			' An empty ParamArray leaves out the WHERE and loads the whole table.
			If lstWhereCriteria.Count > 0 Then
				strSelect += " WHERE " & String.Join(" AND ", lstWhereCriteria.ToArray())
			End If

			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				' As in FillLikeSort, each SqlParameter must not already belong to another
				' command's collection.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Payments")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="strOrderBy">
	''' A *String* being the field name (and optionally "ASC" or "DESC") to order the returned
	''' records by.
	''' </param>
	''' <param name="scConnection">
	''' A *SqlConnection* object that has already been instantiated and opened to be used in
	''' communicating with the database.
	''' </param>
	''' <param name="aspParams">
	''' An array of *SqlParameter* objects to use as parameters to filter the SELECT statement
	''' executed against the database.
	''' </param>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if a parameter name does not begin with an "@" symbol, a parameter is not mapped
	''' to a Payments field, or a generic database error has occurred. For
	''' database errors, the *InnerException* will contain the specific database
	''' *Exception* that was thrown.
	''' </exception>
	Friend Shared Overloads Sub FillSort(dsDataSet As System.Data.DataSet, strOrderBy As String, _
			ByVal scConnection As SqlClient.SqlConnection, _
			ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim lstWhereCriteria As New List(Of String)
			Dim strSelect As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
							"Parameter: " & spParam.ParameterName)
				End If
				' Strings are compared with = here too; only the FillLike overloads use LIKE.
				lstWhereCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
						spParam.ParameterName)
			Next spParam
			If lstWhereCriteria.Count > 0 Then
				strSelect += " WHERE " & String.Join(" AND ", lstWhereCriteria.ToArray())
			End If
			' ORDER BY is appended after any WHERE text.
			strSelect += " ORDER BY " & BuildOrderBy(strOrderBy)

			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				' Parameters are added after the SQL is built. The names in the text and in the
				' collection must agree, and they do because both come from the same objects.
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Payments")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="scConnection">
	''' A *SqlConnection* object that has already been instantiated and opened to be used in
	''' communicating with the database.
	''' </param>
	''' <param name="aspParams">
	''' An array of *SqlParameter* objects to use as parameters to filter the SELECT statement
	''' executed against the database.
	''' </param>
	''' <remarks>
	''' If a field value in any of the *SqlParameter* objects is a string value, a
	''' case-insensitive LIKE comparison will be done to filter out records. Do not include any
	''' wildcard characters to match around the specified value(s).
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if a parameter name does not begin with an "@" symbol, a parameter is not mapped
	''' to a Payments field, or a generic database error has occurred. For
	''' database errors, the *InnerException* will contain the specific database
	''' *Exception* that was thrown.
	''' </exception>
	Friend Shared Overloads Sub FillLike(dsDataSet As System.Data.DataSet, _
			ByVal scConnection As SqlClient.SqlConnection, _
			ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim lstWhereCriteria As New List(Of String)
			Dim strSelect As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
							"Parameter: " & spParam.ParameterName)
				End If
				' Non-string values, including DBNull.Value, fall to the = branch below.
				If TypeOf spParam.Value Is String Then
					lstWhereCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
							spParam.ParameterName)
				Else
					lstWhereCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
							spParam.ParameterName)
				End If
			Next spParam
			If lstWhereCriteria.Count > 0 Then
				strSelect += " WHERE " & String.Join(" AND ", lstWhereCriteria.ToArray())
			End If

			' The connection must already be usable by the caller. Nothing here opens, closes or
			' disposes it.
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Payments")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="strOrderBy">
	''' A *String* being the field name (and optionally "ASC" or "DESC") to order the returned
	''' records by.
	''' </param>
	''' <param name="scConnection">
	''' A *SqlConnection* object that has already been instantiated and opened to be used in
	''' communicating with the database.
	''' </param>
	''' <param name="aspParams">
	''' An array of *SqlParameter* objects to use as parameters to filter the SELECT statement
	''' executed against the database.
	''' </param>
	''' <remarks>
	''' If a field value in any of the *SqlParameter* objects is a string value, a
	''' case-insensitive LIKE comparison will be done to filter out records. Do not include any
	''' wildcard characters to match around the specified value(s).
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if a parameter name does not begin with an "@" symbol, a parameter is not mapped
	''' to a Payments field, or a generic database error has occurred. For
	''' database errors, the *InnerException* will contain the specific database
	''' *Exception* that was thrown.
	''' </exception>
	Friend Shared Sub FillLikeSort(dsDataSet As System.Data.DataSet, strOrderBy As String, _
			ByVal scConnection As SqlClient.SqlConnection, _
			ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim lstWhereCriteria As New List(Of String)
			Dim strSelect As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
							"Parameter: " & spParam.ParameterName)
				End If
				' The rules match FillLike: a String Value gives LIKE with no wildcards added, and
				' anything else gives =.
				If TypeOf spParam.Value Is String Then
					lstWhereCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
							spParam.ParameterName)
				Else
					lstWhereCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
							spParam.ParameterName)
				End If
			Next spParam
			If lstWhereCriteria.Count > 0 Then
				strSelect += " WHERE " & String.Join(" AND ", lstWhereCriteria.ToArray())
			End If
			' The sort is validated and appended last, after the filters are complete.
			strSelect += " ORDER BY " & BuildOrderBy(strOrderBy)

			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Payments")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="scConnection">
	''' A *SqlConnection* object that has already been instantiated and opened to be used in
	''' communicating with the database.
	''' </param>
	''' <param name="lngfldPaymentID">
	''' The value to search the *fldPaymentID* field for to identify which record(s) to load into
	''' the *Payments* *DataTable*.
	''' </param>
	''' <remarks>
	''' In order for this *Overload* to be used, the *fldPaymentID* field must not allow *Null*
	''' values.
	''' <para />
	''' This *Overload* assumes that one, and only one, record will be returned from the database
	''' based on the value specified in the *lngfldPaymentID* parameter.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if a generic database error has occurred. The *InnerException* will contain the
	''' specific database *Exception* that was thrown.
	''' </exception>
	Friend Shared Overloads Sub Fill(dsDataSet As System.Data.DataSet, _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal lngfldPaymentID As Long)
		Try
			Dim strSelect As String = _
					"SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
					"FROM [Payments] " & _
					"WHERE [fldPaymentID] = @fldPaymentID"
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30

				' Because the connection is supplied, a failure here leaves it in whatever state
				' the caller left it.
				scCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Payments")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="strOrderBy">
	''' A *String* being the field name (and optionally "ASC" or "DESC") to order the returned
	''' records by.
	''' </param>
	''' <param name="scConnection">
	''' A *SqlConnection* object that has already been instantiated and opened to be used in
	''' communicating with the database.
	''' </param>
	''' <param name="lngfldPaymentID">
	''' The value to search the *fldPaymentID* field for to identify which record(s) to load into
	''' the table.
	''' </param>
	''' <remarks>
	''' In order for this *Overload* to be used, the *fldPaymentID* field must not allow *Null*
	''' values.
	''' <para />
	''' This *Overload* assumes that one, and only one, record will be returned from the database
	''' based on the value specified in the *lngfldPaymentID* parameter.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if a generic database error has occurred. The *InnerException* will contain the
	''' specific database *Exception* that was thrown.
	''' </exception>
	Friend Shared Overloads Sub FillSort(dsDataSet As System.Data.DataSet, strOrderBy As String, _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal lngfldPaymentID As Long)
		Try
			' An invalid strOrderBy throws before the command is created, so nothing is sent to
			' the server.
			Dim strSelect As String = _
					"SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
					"FROM [Payments] " & _
					"WHERE [fldPaymentID] = @fldPaymentID" & _
					" ORDER BY " & BuildOrderBy(strOrderBy)
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				scCommand.CommandTimeout = 30

				scCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Payments")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="scConnection">
	''' A *SqlConnection* object that has already been instantiated and opened to be used in
	''' communicating with the database.
	''' </param>
	''' <param name="stTransaction">
	''' A *SqlTransaction* object that has already had a transaction begun that is in effect.
	''' The query will operate under the specified transaction context, and can be committed or
	''' rolled-back.  If null, the query will operate outside the scope of any
	''' active transaction.
	''' </param>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if a generic database error has occurred. The *InnerException* will contain the
	''' specific database *Exception* that was thrown.
	''' </exception>
	Friend Shared Overloads Sub Fill(dsDataSet As System.Data.DataSet, _
			ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		Try
			Dim strSelect As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"
			' The transaction must belong to scConnection. Passing Nothing works only when the
			' connection has no pending transaction; otherwise SqlClient rejects the command.
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)

				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Payments")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="strOrderBy">
	''' A *String* being the field name (and optionally "ASC" or "DESC") to order the returned
	''' records by.
	''' </param>
	''' <param name="scConnection">
	''' A *SqlConnection* object that has already been instantiated and opened to be used in
	''' communicating with the database.
	''' </param>
	''' <param name="stTransaction">
	''' A *SqlTransaction* object that has already had a transaction begun that is in effect.
	''' The query will operate under the specified transaction context, and can be committed or
	''' rolled-back.  If null, the query will operate outside the scope of any
	''' active transaction.
	''' </param>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if a generic database error has occurred. The *InnerException* will contain the
	''' specific database *Exception* that was thrown.
	''' </exception>
	Friend Shared Overloads Sub FillSort(dsDataSet As System.Data.DataSet, strOrderBy As String, _
			ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		Try
			Dim strSelect As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]" & _
					" ORDER BY " & BuildOrderBy(strOrderBy)
			' The transaction is bound to the command before the adapter runs it, so the read
			' takes part in the caller's transaction and sees its uncommitted changes.
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Payments")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="scConnection">
	''' A *SqlConnection* object that has already been instantiated and opened to be used in
	''' communicating with the database.
	''' </param>
	''' <param name="stTransaction">
	''' A *SqlTransaction* object that has already had a transaction begun that is in effect.
	''' The query will operate under the specified transaction context, and can be committed or
	''' rolled-back.  If null, the query will operate outside the scope of any
	''' active transaction.
	''' </param>
	''' <param name="aspParams">
	''' An array of *SqlParameter* objects to use as parameters to filter the SELECT statement
	''' executed against the database.
	''' </param>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if a parameter name does not begin with an "@" symbol, a parameter is not mapped
	''' to a Payments field, or a generic database error has occurred. For
	''' database errors, the *InnerException* will contain the specific database
	''' *Exception* that was thrown.
	''' </exception>
	Friend Shared Overloads Sub Fill(dsDataSet As System.Data.DataSet, _
			ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
			ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim lstWhereCriteria As New List(Of String)
			Dim strSelect As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
							"Parameter: " & spParam.ParameterName)
				End If
				' Each parameter becomes an exact-match filter on the column its name gives.
				lstWhereCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
						spParam.ParameterName)
			Next spParam
			If lstWhereCriteria.Count > 0 Then
				strSelect += " WHERE " & String.Join(" AND ", lstWhereCriteria.ToArray())
			End If

			' Passing the transaction into the constructor sets SqlCommand.Transaction. It must be
			' the same transaction, still active, that scConnection has open.
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Payments")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="strOrderBy">
	''' A *String* being the field name (and optionally "ASC" or "DESC") to order the returned
	''' records by.
	''' </param>
	''' <param name="scConnection">
	''' A *SqlConnection* object that has already been instantiated and opened to be used in
	''' communicating with the database.
	''' </param>
	''' <param name="stTransaction">
	''' A *SqlTransaction* object that has already had a transaction begun that is in effect.
	''' The query will operate under the specified transaction context, and can be committed or
	''' rolled-back.  If null, the query will operate outside the scope of any
	''' active transaction.
	''' </param>
	''' <param name="aspParams">
	''' An array of *SqlParameter* objects to use as parameters to filter the SELECT statement
	''' executed against the database.
	''' </param>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if a parameter name does not begin with an "@" symbol, a parameter is not mapped
	''' to a Payments field, or a generic database error has occurred. For
	''' database errors, the *InnerException* will contain the specific database
	''' *Exception* that was thrown.
	''' </exception>
	Friend Shared Overloads Sub FillSort(dsDataSet As System.Data.DataSet, strOrderBy As String, _
			ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
			ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim lstWhereCriteria As New List(Of String)
			Dim strSelect As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
							"Parameter: " & spParam.ParameterName)
				End If
				lstWhereCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
						spParam.ParameterName)
			Next spParam
			If lstWhereCriteria.Count > 0 Then
				strSelect += " WHERE " & String.Join(" AND ", lstWhereCriteria.ToArray())
			End If
			strSelect += " ORDER BY " & BuildOrderBy(strOrderBy)

			' The same transaction rules apply as in Fill with a transaction. The sort has already
			' been validated by this point.
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Payments")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="scConnection">
	''' A *SqlConnection* object that has already been instantiated and opened to be used in
	''' communicating with the database.
	''' </param>
	''' <param name="stTransaction">
	''' A *SqlTransaction* object that has already had a transaction begun that is in effect.
	''' The query will operate under the specified transaction context, and can be committed or
	''' rolled-back.  If null, the query will operate outside the scope of any
	''' active transaction.
	''' </param>
	''' <param name="aspParams">
	''' An array of *SqlParameter* objects to use as parameters to filter the SELECT statement
	''' executed against the database.
	''' </param>
	''' <remarks>
	''' If a field value in any of the *SqlParameter* objects is a string value, a
	''' case-insensitive LIKE comparison will be done to filter out records. Do not include any
	''' wildcard characters to match around the specified value(s).
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if a parameter name does not begin with an "@" symbol, a parameter is not mapped
	''' to a Payments field, or a generic database error has occurred. For
	''' database errors, the *InnerException* will contain the specific database
	''' *Exception* that was thrown.
	''' </exception>
	Friend Shared Overloads Sub FillLike(dsDataSet As System.Data.DataSet, _
			ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
			ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim lstWhereCriteria As New List(Of String)
			Dim strSelect As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
							"Parameter: " & spParam.ParameterName)
				End If
				' A String Value gives LIKE, and all other values give =, as in the other FillLike
				' overloads.
				If TypeOf spParam.Value Is String Then
					lstWhereCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
							spParam.ParameterName)
				Else
					lstWhereCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
							spParam.ParameterName)
				End If
			Next spParam
			If lstWhereCriteria.Count > 0 Then
				strSelect += " WHERE " & String.Join(" AND ", lstWhereCriteria.ToArray())
			End If

			' The read runs under stTransaction and shares its connection with the caller. Neither
			' is committed, rolled back or closed here.
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Payments")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="strOrderBy">
	''' A *String* being the field name (and optionally "ASC" or "DESC") to order the returned
	''' records by.
	''' </param>
	''' <param name="scConnection">
	''' A *SqlConnection* object that has already been instantiated and opened to be used in
	''' communicating with the database.
	''' </param>
	''' <param name="stTransaction">
	''' A *SqlTransaction* object that has already had a transaction begun that is in effect.
	''' The query will operate under the specified transaction context, and can be committed or
	''' rolled-back.  If null, the query will operate outside the scope of any
	''' active transaction.
	''' </param>
	''' <param name="aspParams">
	''' An array of *SqlParameter* objects to use as parameters to filter the SELECT statement
	''' executed against the database.
	''' </param>
	''' <remarks>
	''' If a field value in any of the *SqlParameter* objects is a string value, a
	''' case-insensitive LIKE comparison will be done to filter out records. Do not include any
	''' wildcard characters to match around the specified value(s).
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if a parameter name does not begin with an "@" symbol, a parameter is not mapped
	''' to a Payments field, or a generic database error has occurred. For
	''' database errors, the *InnerException* will contain the specific database
	''' *Exception* that was thrown.
	''' </exception>
	Friend Shared Sub FillLikeSort(dsDataSet As System.Data.DataSet, strOrderBy As String, _
			ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
			ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim lstWhereCriteria As New List(Of String)
			Dim strSelect As String = "SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] FROM [Payments]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@"c) Then
					Throw New ApplicationException("Parameter name missing leading '@'. " & _
							"Parameter: " & spParam.ParameterName)
				End If
				' The LIKE branch treats % and _ in the value as wildcards, and no wildcards are
				' added around it.
				If TypeOf spParam.Value Is String Then
					lstWhereCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & _
							spParam.ParameterName)
				Else
					lstWhereCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & _
							spParam.ParameterName)
				End If
			Next spParam
			If lstWhereCriteria.Count > 0 Then
				strSelect += " WHERE " & String.Join(" AND ", lstWhereCriteria.ToArray())
			End If
			strSelect += " ORDER BY " & BuildOrderBy(strOrderBy)

			' The command runs inside the caller's transaction, and the parameters join it after
			' the SQL text is complete.
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Payments")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Populates a DataSet with the data from the *Payments* table.
	''' </summary>
	''' <param name="dsDataSet">
	''' The *DataSet* to have its *Payments* *DataTable* filled with corresponding data from the
	''' *Payments* table of the database attached to the application. A DataTable named
	''' *Payments* will be added if it does not exist.
	''' </param>
	''' <param name="scConnection">
	''' A *SqlConnection* object that has already been instantiated and opened to be used in
	''' communicating with the database.
	''' </param>
	''' <param name="stTransaction">
	''' A *SqlTransaction* object that has already had a transaction begun that is in effect.
	''' The query will operate under the specified transaction context, and can be committed or
	''' rolled-back.  If null, the query will operate outside the scope of any
	''' active transaction.
	''' </param>
	''' <param name="lngfldPaymentID">
	''' The value to search the *fldPaymentID* field for to identify which record(s) to load into
	''' the *Payments* *DataTable*.
	''' </param>
	''' <remarks>
	''' In order for this *Overload* to be used, the *fldPaymentID* field must not allow *Null*
	''' values.
	''' <para />
	''' This *Overload* assumes that one, and only one, record will be returned from the database
	''' based on the value specified in the *lngfldPaymentID* parameter.
	''' </remarks>
	''' <exception cref="System.ApplicationException">
	''' An *Exception* occurred when communicating with the database. An *Exception* will be
	''' raised if a generic database error has occurred. The *InnerException* will contain the
	''' specific database *Exception* that was thrown.
	''' </exception>
	Friend Shared Overloads Sub Fill(dsDataSet As System.Data.DataSet, _
			ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal lngfldPaymentID As Long)
		Try
			Dim strSelect As String = _
					"SELECT [fldPaymentID], [fldPaymentDescription], [fldPaymentActive], [fldPaymentProcess] " & _
					"FROM [Payments] " & _
					"WHERE [fldPaymentID] = @fldPaymentID"
			' The ID lookup runs inside the caller's transaction. As with the other ID overloads,
			' zero matching rows is not an error.
			Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' The Long is sent as BigInt, so the ID is compared as a whole number with no
				' conversion to text.
				scCommand.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, "Payments")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New System.ApplicationException("clsDbPayments.Fill: Error retrieving data " & _
					"from table ""Payments"": " & ex.Message, ex)
		End Try
	End Sub

#End Region		' Methods - Public - Fill

#Region "Methods - Private"

	''' <summary>
	''' Builds the ORDER BY list from one or more comma-separated *Payments* field names, each
	''' optionally enclosed in brackets and followed by "ASC" or "DESC".
	''' </summary>
	Private Shared Function BuildOrderBy(strOrderBy As String) As String
		' These names must match the columns in the SELECT lists above. A column missing here
		' cannot be sorted on, even if it is selected.
		Dim astrFields() As String = {"fldPaymentID", "fldPaymentDescription", "fldPaymentActive", "fldPaymentProcess"}
		' Every caller builds the SQL inside its Try. This exception, and the ArgumentExceptions
		' below, therefore reach callers as the InnerException of an ApplicationException.
		If strOrderBy Is Nothing Then Throw New ArgumentNullException("strOrderBy")

		' Example: " [fldPaymentDescription] desc, fldpaymentid" returns "[fldPaymentDescription]
		' DESC, [fldPaymentID]".
		Dim lstTerms As New List(Of String)
		For Each strTerm As String In strOrderBy.Split(","c)
			' Splitting on whitespace with empty entries removed lets runs of spaces, tabs or line
			' breaks sit between field and direction.
			Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
					StringSplitOptions.RemoveEmptyEntries)
			' An empty term is rejected, not skipped. That covers an empty string and the trailing
			' comma in "fldPaymentID,". A term with extra words, such as "fldPaymentID DESC X", is
			' rejected too.
			If astrParts.Length = 0 OrElse astrParts.Length > 2 Then
				Throw New ArgumentException("Invalid ORDER BY expression: " & strOrderBy)
			End If

			Dim strField As String = astrParts(0)
			' Brackets are stripped only when something lies between them, so "[]" is left as
			' typed and then fails the field lookup below.
			If strField.Length > 2 AndAlso strField.StartsWith("[") AndAlso strField.EndsWith("]") Then
				strField = strField.Substring(1, strField.Length - 2)
			End If
			' The term is replaced by the canonical spelling from astrFields, so the returned text
			' never holds caller input as typed. For example, "fldpaymentid" becomes
			' "[fldPaymentID]".
			Dim strMatch As String = Array.Find(astrFields, _
					Function(s As String) String.Equals(s, strField, StringComparison.OrdinalIgnoreCase))
			' Case is ignored, but the whole name must match. A prefix such as "fldPayment" finds
			' nothing.
			If strMatch Is Nothing Then
				Throw New ArgumentException("Invalid ORDER BY field: " & astrParts(0))
			End If

			Dim strClause As String = "[" & strMatch & "]"
			If astrParts.Length = 2 Then
				' The invariant culture makes "desc" and "Desc" come out as "DESC" whatever the
				' current culture is.
				Dim strDirection As String = astrParts(1).ToUpperInvariant()
				If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
					Throw New ArgumentException("Invalid ORDER BY direction: " & astrParts(1))
				End If
				strClause &= " " & strDirection
			End If
			lstTerms.Add(strClause)
		Next strTerm

		' Terms keep the caller's order, and the first term is the primary sort key.
		Return String.Join(", ", lstTerms.ToArray())
	End Function

#End Region		' Methods - Private

End Class
