' Reads rows of the PosPaymentsTransaction table, selecting the same thirteen columns in every
' method. The Get functions run on a connection and transaction that the caller owns, and return a
' new clsDsPosPaymentsTransaction. The Fill subs open their own connection from
' Connection.PcsConnectionString and add rows to a DataSet the caller passes in. Filters come from
' SqlParameter objects: each parameter's name, without its leading '@', names a column, and the
' conditions are joined with AND. The Like variants compare string values with LIKE instead of =,
' and the Sort variants append an ORDER BY term built by OrderByTerm. Every failure except a
' thread abort is rethrown as an ApplicationException whose message names the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosPaymentsTransaction
	#Region "Public Functions"
	''' <summary>Returns data as a dataset.</summary>
	Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
									  ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
									  ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosPaymentsTransaction
		' The '@' check below runs inside this Try, so a badly named parameter reaches the caller
		' as an ApplicationException that wraps the first one, with the original text kept in
		' InnerException.
		Try
			Dim strSQL As String
			Dim spParam As System.Data.SqlClient.SqlParameter
			Dim lstCriteria As New List(Of String)
            strSQL = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"
			' Each parameter becomes one equality condition on the column of the same name. With
			' no parameters, no WHERE clause is added and every row of the table is returned.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Trim strips '@' from both ends of the name, so '@TransactionSaleID' gives the
				' condition '[TransactionSaleID] = @TransactionSaleID'. The column name comes
				' straight from the parameter name, so it must match a real column or the query
				' fails when it runs.
				lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' Conditions are joined with AND. For example, @TransactionSaleID and
			' @TransactionReversed give 'WHERE [TransactionSaleID] = @TransactionSaleID AND
			' [TransactionReversed] = @TransactionReversed'.
			If lstCriteria.Count > 0 Then strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
			' The command joins the caller's transaction. When stTransaction is not Nothing, it
			' must belong to scConnection, and SqlClient rejects the command otherwise. The caller
			' owns both the connection and the transaction, so neither is closed or disposed here.
			Using scmdCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				' The query may run for thirty seconds before SqlClient raises a timeout, which
				' the Catch below wraps.
				scmdCommand.CommandTimeout = 30
				' The same parameter objects that built the WHERE text are attached here, so each
				' @name in the SQL has a matching value. An SqlParameter can belong to only one
				' command's collection at a time, so each call needs fresh parameter objects.
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmdCommand)
					' A new typed dataset is made on every call. An empty result therefore still
					' returns a dataset whose table has zero rows, not Nothing.
					GetDataSet = New clsDsPosPaymentsTransaction
					' If scConnection is closed, Fill opens it for the query and closes it again.
					' If it is already open, as it must be when a transaction is used, it is left
					' open.
					sdaAdapter.Fill(GetDataSet, "PosPaymentsTransaction")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged, so it is not wrapped in ApplicationException
			' and keeps its own type for code further up.
			Throw
		Catch ex As Exception
			' Any other failure is wrapped with the table name in the message and the original
			' exception kept as InnerException. This includes SQL errors, timeouts and the '@'
			' check above.
			Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>Returns data as a dataset.</summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
										  ByVal scConnection As System.Data.SqlClient.SqlConnection, _
										  ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
										  ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosPaymentsTransaction
		Try
			Dim strSQL As String
			Dim spParam As System.Data.SqlClient.SqlParameter
			Dim lstCriteria As New List(Of String)
            strSQL = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			' The WHERE clause must be complete before ORDER BY is appended, because SQL requires
			' ORDER BY to come last.
			If lstCriteria.Count > 0 Then strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
			' strOrderBy is appended exactly as given and must be a valid ORDER BY list, such as
			' "[TransactionTimestamp] DESC".
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			' ORDER BY is added even when there are no filters, which gives 'SELECT ... FROM
			' [PosPaymentsTransaction] ORDER BY ' followed by the OrderByTerm result.
			Using scmdCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmdCommand)
					GetDataSetSort = New clsDsPosPaymentsTransaction
					' The adapter adds rows in the order the query returns them, so the table's
					' rows follow the requested ordering.
					sdaAdapter.Fill(GetDataSetSort, "PosPaymentsTransaction")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' This method uses the same error prefix as GetDataSet, so both produce the same
			' message text.
			Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>Returns data as a dataset.</summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
										  ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
										  ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosPaymentsTransaction
		Try
			Dim strSQL As String
			Dim spParam As System.Data.SqlClient.SqlParameter
			Dim lstCriteria As New List(Of String)
            strSQL = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' Only String values switch to LIKE; values of any other type, and a value of
				' Nothing, keep '='. The caller puts wildcards in the value, so '@TransactionRef'
				' set to 'AB%' matches every reference starting with AB, while 'AB' alone acts
				' much like equality.
				If TypeOf spParam.Value Is String Then
					lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					' Guid, number and Boolean values keep an exact match, because LIKE compares
					' strings.
					lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstCriteria.Count > 0 Then strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
			' Apart from LIKE, the query runs as in GetDataSet, on the caller's connection and
			' transaction with a thirty-second timeout.
			Using scmdCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmdCommand)
					GetDataSetLike = New clsDsPosPaymentsTransaction
					sdaAdapter.Fill(GetDataSetLike, "PosPaymentsTransaction")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>Returns data as a dataset.</summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
											  ByVal scConnection As System.Data.SqlClient.SqlConnection, _
											  ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
											  ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosPaymentsTransaction
		Try
			Dim strSQL As String
			Dim spParam As System.Data.SqlClient.SqlParameter
			Dim lstCriteria As New List(Of String)
            strSQL = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' This combines both variants: string parameters become LIKE conditions, and the
				' ordering follows the WHERE clause. For example, '@TransactionRef' set to 'AB%'
				' gives '... WHERE [TransactionRef] LIKE @TransactionRef ORDER BY ...'.
				If TypeOf spParam.Value Is String Then
					lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstCriteria.Count > 0 Then strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
			' ORDER BY is appended in every case, so strOrderBy must yield a usable term even when
			' no parameters are passed.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using scmdCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmdCommand)
					GetDataSetLikeSort = New clsDsPosPaymentsTransaction
					sdaAdapter.Fill(GetDataSetLikeSort, "PosPaymentsTransaction")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>Returns data as a dataset.</summary>
	Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
									  ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
									  ByVal guidTransactionGuid As Guid) As clsDsPosPaymentsTransaction
		Try
			Dim strSQL As String
            ' The key filter is fixed in the SQL text, so only the single @TransactionGuid
            ' parameter added below is needed. A Guid that matches no row yields an empty table,
            ' not an error.
            strSQL = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]" & " WHERE [TransactionGuid] = @TransactionGuid"
			Using scmdCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Guid argument, so the value is sent as
                ' a uniqueidentifier.
                scmdCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmdCommand)
					GetDataSet = New clsDsPosPaymentsTransaction
					sdaAdapter.Fill(GetDataSet, "PosPaymentsTransaction")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>Returns record data as a dataset.</summary>
	Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
									 ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
									 ByVal guidTransactionGuid As Guid) As clsDsPosPaymentsTransaction
		Try
			Dim strSQL As String
            ' This is the same query and parameter as the Guid overload of GetDataSet; only the
            ' method name in the error message differs.
            strSQL = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]" & " WHERE [TransactionGuid] = @TransactionGuid"
			Using scmdCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmdCommand)
					GetRecord = New clsDsPosPaymentsTransaction
					sdaAdapter.Fill(GetRecord, "PosPaymentsTransaction")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.GetRecord: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>Returns record data as a dataset.</summary>
	Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
									 ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
									 ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosPaymentsTransaction
		Try
			Dim strSQL As String
			Dim spParam As System.Data.SqlClient.SqlParameter
			Dim lstCriteria As New List(Of String)
            ' Nothing limits the result to one row. Every row matching all the parameters is
            ' returned, and with no parameters the whole table is returned.
            strSQL = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstCriteria.Count > 0 Then strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
			Using scmdCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmdCommand)
					GetRecord = New clsDsPosPaymentsTransaction
					sdaAdapter.Fill(GetRecord, "PosPaymentsTransaction")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.GetRecord: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>Returns record data as a dataset.</summary>
	Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
										 ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
										 ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPosPaymentsTransaction
		Try
			Dim strSQL As String
			Dim spParam As System.Data.SqlClient.SqlParameter
			Dim lstCriteria As New List(Of String)
            strSQL = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' String values become LIKE patterns as in GetDataSetLike, so a pattern with
				' wildcards can return many rows into the record dataset.
				If TypeOf spParam.Value Is String Then
					lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstCriteria.Count > 0 Then strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
			Using scmdCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
				scmdCommand.CommandTimeout = 30
				scmdCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmdCommand)
					GetRecordLike = New clsDsPosPaymentsTransaction
					sdaAdapter.Fill(GetRecordLike, "PosPaymentsTransaction")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.GetRecord: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>Populates the supplied dataset with data pulled from the database.</summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		Try
			Dim strSQL As String
            strSQL = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"
			' Unlike the Get functions, the Fill subs open their own connection from
			' Connection.PcsConnectionString, so they run outside any transaction the caller
			' holds.
			Using scnConnection As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				scnConnection.Open()
				Using scmdCommand As New System.Data.SqlClient.SqlCommand(strSQL, scnConnection)
					scmdCommand.CommandTimeout = 30

					Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmdCommand)
						' Rows are added to the dataset's PosPaymentsTransaction table, which the
						' adapter creates if it is missing. Rows already present stay, so two
						' calls on one dataset can hold rows from both, unless the table has a
						' primary key, in which case matching rows are refreshed.
						sdaAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
					End Using
				End Using
				' Because the connection was opened explicitly, the adapter leaves it open after
				' Fill. Close returns it to the pool before the Using block disposes it.
				scnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>Populates the supplied dataset with data pulled from the database.</summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		Try
			Dim strSQL As String
            ' With no filters, ORDER BY follows the FROM clause directly, and the ordering comes
            ' from OrderByTerm(strOrderBy).
            strSQL = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction] ORDER BY " & OrderByTerm(strOrderBy)
			Using scnConnection As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				scnConnection.Open()
				Using scmdCommand As New System.Data.SqlClient.SqlCommand(strSQL, scnConnection)
					scmdCommand.CommandTimeout = 30

					Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmdCommand)
						sdaAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
					End Using
				End Using
				scnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' This sub shares the Fill error prefix with the unsorted overload.
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>Populates the supplied dataset with data pulled from the database.</summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
						   ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		Try
			Dim strSQL As String
			Dim spParam As System.Data.SqlClient.SqlParameter
			Dim lstCriteria As New List(Of String)
            strSQL = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"
			' Parameters become equality conditions exactly as in GetDataSet, but the query runs
			' on a private connection instead of the caller's.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstCriteria.Count > 0 Then strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
			Using scnConnection As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				scnConnection.Open()
				Using scmdCommand As New System.Data.SqlClient.SqlCommand(strSQL, scnConnection)
					scmdCommand.CommandTimeout = 30
					' The same objects that produced the WHERE text are attached, so each @name in
					' the SQL has its value.
					scmdCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmdCommand)
						sdaAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
					End Using
				End Using
				scnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>Populates the supplied dataset with data pulled from the database.</summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
							   ByVal strOrderBy As String, _
							   ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		Try
			Dim strSQL As String
			Dim spParam As System.Data.SqlClient.SqlParameter
			Dim lstCriteria As New List(Of String)
            strSQL = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If lstCriteria.Count > 0 Then strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
			' ORDER BY goes after the optional WHERE clause. With @TransactionSaleID, the text
			' ends '... WHERE [TransactionSaleID] = @TransactionSaleID ORDER BY ' followed by the
			' OrderByTerm result.
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using scnConnection As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				scnConnection.Open()
				Using scmdCommand As New System.Data.SqlClient.SqlCommand(strSQL, scnConnection)
					scmdCommand.CommandTimeout = 30
					scmdCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmdCommand)
						sdaAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
					End Using
				End Using
				' The connection is closed after the adapter finishes, since the explicit Open
				' means Fill does not close it.
				scnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>Populates the supplied dataset with data pulled from the database.</summary>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
		Try
			Dim strSQL As String
			Dim spParam As System.Data.SqlClient.SqlParameter
			Dim lstCriteria As New List(Of String)
            strSQL = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' As in GetDataSetLike, string values become LIKE patterns and other values become
				' equality conditions, here on a private connection.
				If TypeOf spParam.Value Is String Then
					lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					lstCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstCriteria.Count > 0 Then strSQL &= " WHERE " & Join(lstCriteria.ToArray, " AND ")
			Using scnConnection As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				scnConnection.Open()
				Using scmdCommand As New System.Data.SqlClient.SqlCommand(strSQL, scnConnection)
					scmdCommand.CommandTimeout = 30
					scmdCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmdCommand)
						' Rows matching the patterns are added to the caller's dataset alongside
						' any rows it already holds.
						sdaAdapter.Fill(dsDataSet, "PosPaymentsTransaction")
					End Using
				End Using
				scnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Errors here use the same Fill prefix as the other Fill subs, with the original
			' exception kept as InnerException.
			Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
		End Try
	End Sub
	#End Region

End Class
