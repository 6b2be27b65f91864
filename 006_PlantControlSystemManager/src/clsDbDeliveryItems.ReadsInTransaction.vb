Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbDeliveryItems

#Region " Methods "

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Gets "DeliveryItems" row.
	''' </summary>
	''' <param name="scConnection">Valid and open SqlConnection object.</param>
	''' <param name="stTransaction">If the SqlTransaction object is specified, this 
	''' function participates in that transaction.</param>
	''' <param name="lngfldDeliveryID">Used in WHERE clause.</param>
	''' <param name="intID">Used in WHERE clause.</param>
	''' <returns>DataRow or Nothing if not found.</returns>
	''' <remarks>
	''' Uses the SELECT statement that returns the following columns:
	''' <para>[fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice]</para>
	''' <para>The DataTable returned by the this Overload will typecast the DataRow
	''' to the clsDrDeliveryItems (derived from DataRow).</para></remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	ByVal lngfldDeliveryID As Long, ByVal intID As Integer) As clsDrDeliveryItems

		' Looks up a single row by the pair fldDeliveryID and ID. The caller must test the result
		' for Nothing.
		Dim clsDrResult As clsDrDeliveryItems  'clsDrDeliveryItems to be returned
		Dim cmd As SqlCommand		 'Command object 
		Dim da As SqlDataAdapter	 'DataAdapter object
		Dim strSQL As String		 'SQL string

		Try	'Retrieve the record via DataTable object.
			'This approach consumes few more resources than direct use of
			'the SqlReader object, but gives many important advantages like
			'strongly typed function return values (clsDrDeliveryItems in this 
			'case) and uniform way of processing data in all application layers.
			clsDrResult = Nothing

			'The table has the primary key. Therefore, only one row can be retrieved
			strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " _
			& "FROM [DeliveryItems] " _
			& "WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID"

			' When a transaction is given, it must belong to scConnection. A mismatch, or Nothing
			' while a transaction is pending on that connection, makes the command fail at
			' execution, and the error is wrapped below.
			cmd = New SqlCommand(strSQL, scConnection, stTransaction)
			Using cmd
				' CommandTimeout is in seconds. A query that runs longer than 30 seconds raises a
				' SqlException, which reaches the caller as an ApplicationException.
				cmd.CommandTimeout = 30

				'Parameter for fldDeliveryID.
				cmd.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)

				'Parameter for ID.
				cmd.Parameters.AddWithValue("@ID", intID)

				' Fill opens scConnection itself if it is closed and closes it again afterwards. A
				' connection that is already open is left open.
				da = New SqlDataAdapter(cmd)
				Using da
					Using dt As New clsDtDeliveryItems
						' If no row matches, dt stays empty and the function returns Nothing
						' without raising. If more than one row matched, only the first would be
						' returned. The cast below requires clsDtDeliveryItems to hold
						' clsDrDeliveryItems rows; otherwise it throws and the error is wrapped.
						da.Fill(dt)

						'It the record is found, the Count will be equal to 1
						If dt.Rows.Count > 0 Then
							'Cast to clsDrDeliveryItems before returning the value
							clsDrResult = CType(dt.Rows(0), clsDrDeliveryItems)
						End If
					End Using 'dt
				End Using	'da
			End Using 'cmd

		Catch Exc As System.Threading.ThreadAbortException
			' This Catch comes before the general one because Catch clauses are tried in order. A
			' thread abort therefore passes through unwrapped.
			Throw

		Catch Exc As Exception
			' Every other failure is wrapped, and the original exception stays available as
			' InnerException for the caller.
			Throw New ApplicationException("clsDbDeliveryItems.GetDataRow: Error retrieving data from table ""DeliveryItems"": " _
			 & Exc.Message, Exc)
		End Try

		' Reached only when no exception occurred. The value is Nothing when no row matched.
		Return clsDrResult
	End Function 'GetDataRow

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Gets all "DeliveryItems" rows as strongly typed DataTable.
	''' </summary>
	''' <param name="scConnection">Valid and open SqlConnection object.</param>
	''' <param name="stTransaction">If the SqlTransaction object is specified, this 
	''' function participates in that transaction.</param>
	''' <returns>Strongly typed clsDtDeliveryItems (derived from DataTable).</returns>
	''' <remarks>
	''' Uses the SELECT statement that returns the following columns:
	''' <para>[fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice]</para></remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction) As clsDtDeliveryItems

		' Returns the whole table with no filter. An empty table yields an empty
		' clsDtDeliveryItems, never Nothing.
		Dim cmd As SqlCommand		 'Command object 
		Dim da As SqlDataAdapter	 'DataAdapter object
		Dim strSQL As String		 'SQL string
		Dim clsDtResult As clsDtDeliveryItems

		Try
			strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"

			cmd = New SqlCommand(strSQL, scConnection, stTransaction)
			Using cmd
				cmd.CommandTimeout = 30

				da = New SqlDataAdapter(cmd)
				Using da
					' The typed table is created fresh on every call, so the caller owns it and no
					' rows are shared between calls.
					clsDtResult = New clsDtDeliveryItems
					da.Fill(clsDtResult)

				End Using 'da
			End Using 'cmd
		Catch Exc As System.Threading.ThreadAbortException
			Throw

		Catch Exc As Exception
			Throw New ApplicationException("clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " _
			 & Exc.Message, Exc)

		End Try

		Return clsDtResult
	End Function 'GetDataTable

#Region " GetDataTableSort (Overload) - The Best "
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Gets all "DeliveryItems" rows as strongly typed DataTable, sorted according to
	''' the specified ORDER BY statement. Don't specify ORDER BY keyphrase.
	''' </summary>
	''' <param name="strOrderBy">Content of the ORDER BY statement. For example:
	''' "fldDeliveryID desc, ID" (Character Type Variable).</param>
	''' <param name="scConnection">Valid and open SqlConnection object.</param>
	''' <param name="stTransaction">If the SqlTransaction object is specified, this 
	''' function participates in that transaction.</param>
	''' <returns>Strongly typed clsDtDeliveryItems (derived from DataTable).</returns>
	''' <remarks>
	''' Uses the SELECT statement that returns the following columns:
	''' <para>[fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice]</para></remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction) As clsDtDeliveryItems

		' Same unfiltered query as GetDataTable, with the caller's ordering appended.
		Dim cmd As SqlCommand		 'Command object 
		Dim da As SqlDataAdapter	 'DataAdapter object
		Dim strSQL As String		 'SQL string
		Dim clsDtResult As clsDtDeliveryItems

		Try
			' strOrderBy is concatenated into the SQL text, not passed as a parameter, because
			' ORDER BY cannot take column names as parameter values. CheckOrderBy is the only
			' check applied to that text.
			strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems] ORDER BY " & CheckOrderBy(strOrderBy)

			cmd = New SqlCommand(strSQL, scConnection, stTransaction)
			Using cmd
				cmd.CommandTimeout = 30

				da = New SqlDataAdapter(cmd)
				Using da
					clsDtResult = New clsDtDeliveryItems
					da.Fill(clsDtResult)

				End Using 'da
			End Using 'cmd
		Catch Exc As System.Threading.ThreadAbortException
			Throw

		Catch Exc As Exception
			Throw New ApplicationException("clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " _
			 & Exc.Message, Exc)

		End Try

		Return clsDtResult
	End Function  'GetDataTableSort
#End Region

#Region " GetDataTable (Overload) - parameter array "
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Gets all "DeliveryItems" rows using list of SqlParameter object as selection criteria.
	''' </summary>
	''' <param name="scConnection">Valid and open SqlConnection object.</param>
	''' <param name="stTransaction">If the SqlTransaction object is specified, this 
	''' function particates in that transaction.</param>
	''' <param name="aspParams">Array of SQL parameters to be added to the SqlCommand.Parameters 
	''' collecion. SqlParameter objects must be named after the corresponding table column names (in the form "@name").</param>
	''' <returns>Strongly typed clsDtDeliveryItems (derived from DataTable).</returns>
	''' <remarks>
	''' Uses the SELECT statement that returns the following columns:
	''' <para>[fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice]</para>
	''' <para>Array of the SqlParameter objects can also be passed. In this case the list
	''' of objects does not need to be extended by each column from SELECT statement.
	''' Instead "params array" can be done this way as follows:
	''' <code>
	'''    Dim clsDtResult as clsDtDeliveryItems = GetDataTable ( _
	'''      clsDbConnection.GetOpenConnection, Nothing, _
	'''      New SqlParameter("@ParamName1", ParamValue1), _
	'''       New SqlParameter("@ParamName2", ParamValue2, _
	'''       ...)
	''' </code>
	''' </para></remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) _
	As clsDtDeliveryItems

		' Builds one equality condition per parameter, in array order.
		Dim cmd As SqlCommand		 'Command object 
		Dim da As SqlDataAdapter 	'DataAdapter object
		Dim strSQL As String		 'SQL string
		' Holds one condition text per parameter. Its count decides whether WHERE is written at
		' all.
		Dim alsWhere As New List(Of String)	'List collection to store strings for WHERE
		Dim clsDtResult As clsDtDeliveryItems

		Try
			'Loops through the zero-based aspParams() array and extracts each SqlParameter object.
			'Adds a parameter to the WHERE clause.
			strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"

			Dim spParam As SqlParameter
			' An empty ParamArray (no extra arguments) adds no condition, so no WHERE is written
			' and every row is returned. Passing Nothing explicitly for the array makes For Each
			' fail, and the general Catch wraps that error.
			For Each spParam In aspParams
				' This check runs inside the Try. The exception raised here is wrapped a second
				' time by the general Catch and reaches the caller with the method prefix in
				' front.
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				'This produces the string item for the "Field = @Field" expression
				alsWhere.Add("[" & spParam.ParameterName.Trim(Chr(64&)) & "] = " & spParam.ParameterName)
			Next

			If alsWhere.Count > 0 Then
				' Conditions are joined with AND only, so every parameter narrows the result.
				' There is no way to express OR here.
				strSQL = strSQL & " WHERE " & Join(alsWhere.ToArray, " AND ")
			End If

			cmd = New SqlCommand(strSQL, scConnection, stTransaction)
			Using cmd
				cmd.CommandTimeout = 30
				' Parameters are added after the text is built and before Fill. Their names must
				' equal the placeholders written into the WHERE clause. A SqlParameter can belong
				' to only one parameter collection at a time, and disposing the command does not
				' detach it, so the same objects cannot be passed to a second call.
				cmd.Parameters.AddRange(aspParams)
				da = New SqlDataAdapter(cmd)
				Using da
					clsDtResult = New clsDtDeliveryItems
					da.Fill(clsDtResult)
				End Using 'da
			End Using 'cmd
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New ApplicationException("clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " _
			 & Exc.Message, Exc)
		End Try

		Return clsDtResult
	End Function 'GetDataTable
#End Region

#Region " GetDataTableSort (Overload) - parameter array "
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Gets all "DeliveryItems" rows using a list of SqlParameter objects as selection criteria" as strongly typed DataTable, sorted according to
	''' the specified ORDER BY statement. Don't specify ORDER BY keyphrase.
	''' </summary>
	''' <param name="strOrderBy">Content of the ORDER BY statement. For example:
	''' "fldDeliveryID desc, ID" (Character Type Variable).</param>
	''' <param name="scConnection">Valid and open SqlConnection object.</param>
	''' <param name="stTransaction">If the SqlTransaction object is specified, this 
	''' function particates in that transaction.</param>
	''' <param name="aspParams">Array of SQL parameters to be added to the SqlCommand.Parameters 
	''' collecion. SqlParameter objects must be named after the corresponding table column names (in the form "@name").</param>
	''' <returns>Strongly typed clsDtDeliveryItems (derived from DataTable).</returns>
	''' <remarks>
	''' Uses the SELECT statement that returns the following columns:
	''' <para>[fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice]</para>
	''' <para>Array of the SqlParameter objects can also be passed. In this case the list
	''' of objects does not need to be extended by each column from SELECT statement.
	''' Instead "params array" can be done this way as follows:
	''' <code>
	'''    Dim clsDtResult as clsDtDeliveryItems = GetDataTable ( _
	'''      clsDbConnection.GetOpenConnection, Nothing, _
	'''      New SqlParameter("@ParamName1", ParamValue1), _
	'''       New SqlParameter("@ParamName2", ParamValue2, _
	'''       ...)
	''' </code>
	''' </para></remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) _
	As clsDtDeliveryItems

		' Same filtering as the parameter-array GetDataTable, plus the caller's ordering.
		Dim cmd As SqlCommand		 'Command object 
		Dim da As SqlDataAdapter	 'DataAdapter object
		Dim strSQL As String		 'SQL string
		Dim alsWhere As New List(Of String)	' List object to store strings for where
		Dim clsDtResult As clsDtDeliveryItems

		Try
			'Loops through the zero-based aspParams() array and extracts each SqlParameter object.
			'Adds a parameter to the WHERE clause.
			strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
			Dim spParam As SqlParameter

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				'This produces the string item for the "Field = @Field" expression
				alsWhere.Add("[" & spParam.ParameterName.Trim(Chr(64&)) & "] = " & spParam.ParameterName)
			Next

			If alsWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(alsWhere.ToArray(), " AND ")
			End If

			' ORDER BY must come after WHERE, so it is appended only once the conditions are in
			' place.
			strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)
			cmd = New SqlCommand(strSQL, scConnection, stTransaction)
			Using cmd
				cmd.CommandTimeout = 30
				' The same single-collection rule applies as in GetDataTable: these SqlParameter
				' objects cannot be reused in another call.
				cmd.Parameters.AddRange(aspParams)
				da = New SqlDataAdapter(cmd)
				Using da
					clsDtResult = New clsDtDeliveryItems
					da.Fill(clsDtResult)

				End Using 'da
			End Using 'cmd
		Catch Exc As System.Threading.ThreadAbortException
			Throw

		Catch Exc As Exception
			Throw New ApplicationException("clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " _
			 & Exc.Message, Exc)

		End Try

		Return clsDtResult
	End Function 'GetDataTableSort
#End Region

#Region " GetDataTableLike (Overload) - parameter array "
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Gets all "DeliveryItems" rows using a list of SqlParameter objects as selection criteria" 
	''' as strongly typed DataTable. Strings are matched using the LIKE operator.
	''' </summary>
	''' <param name="scConnection">Valid and open SqlConnection object.</param>
	''' <param name="stTransaction">If the SqlTransaction object is specified, this 
	''' function particates in that transaction.</param>
	''' <param name="aspParams">Array of SQL parameters to be added to the SqlCommand.Parameters 
	''' collecion. SqlParameter objects must be named after the corresponding table column names (in the form "@name").</param>
	''' <returns>Strongly typed clsDtDeliveryItems (derived from DataTable).</returns>
	''' <remarks>
	''' Uses the SELECT statement that returns the following columns:
	''' <para>[fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice]</para>
	''' <para>Array of the SqlParameter objects can also be passed. In this case the list
	''' of objects does not need to be extended by each column from SELECT statement.
	''' Instead "params array" can be done this way as follows:
	''' <code>
	'''    Dim clsDtResult as clsDtDeliveryItems = GetDataTable ( _
	'''      clsDbConnection.GetOpenConnection, Nothing, _
	'''      New SqlParameter("@ParamName1", ParamValue1), _
	'''       New SqlParameter("@ParamName2", ParamValue2, _
	'''       ...)
	''' </code>
	''' </para>
	''' <para>Use zero-length string in order to pass all rows in the string columns.
	''' </para></remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) _
	As clsDtDeliveryItems

		' Uses equality or LIKE depending on each parameter's value type. With no parameters it
		' returns every row.
		Dim cmd As SqlCommand		 'Command object 
		Dim da As SqlDataAdapter	 'DataAdapter object
		Dim strSQL As String		 'SQL string
		Dim alsWhere As New List(Of String)	'List object to store strings for where
		Dim clsDtResult As clsDtDeliveryItems

		Try
			'Loops through the zero-based aspParams() array and extracts each SqlParameter object.
			'Adds a parameter to the WHERE clause.
			strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
			Dim spParam As SqlParameter

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				'The expression depends on the the data type
				If TypeOf spParam.Value Is String Then
					'This produces the string item for the "Field LIKE @Field" expression
					alsWhere.Add("[" & spParam.ParameterName.Trim(Chr(64&)) & "] LIKE " & spParam.ParameterName)
				Else
					'This produces the string item for the "Field = @Field" expression
					alsWhere.Add("[" & spParam.ParameterName.Trim(Chr(64&)) & "] = " & spParam.ParameterName)
				End If

			Next

			If alsWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(alsWhere.ToArray(), " AND ")
			End If

			cmd = New SqlCommand(strSQL, scConnection, stTransaction)
			Using cmd
				cmd.CommandTimeout = 30
				' The same single-collection rule applies as in GetDataTable: these SqlParameter
				' objects cannot be reused in another call.
				cmd.Parameters.AddRange(aspParams)
				da = New SqlDataAdapter(cmd)
				Using da
					clsDtResult = New clsDtDeliveryItems
					da.Fill(clsDtResult)
				End Using 'da
			End Using 'cmd
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New ApplicationException("clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " _
			 & Exc.Message, Exc)
		End Try
		Return clsDtResult
	End Function 'GetDataTableLike
#End Region

#Region " GetDataTableLikeSort (Overload) - parameter array "
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Gets all "DeliveryItems" rows using a list of SqlParameter objects as selection 
	''' criteria" as strongly typed DataTable, sorted according to
	''' the specified ORDER BY statement. Don't specify ORDER BY keyphrase.
	''' Strings are matched using the LIKE operator.
	''' </summary>
	''' <param name="strOrderBy">Content of the ORDER BY statement. For example:
	''' "fldDeliveryID desc, ID" (Character Type Variable).</param>
	''' <param name="scConnection">Valid and open SqlConnection object.</param>
	''' <param name="stTransaction">If the SqlTransaction object is specified, this 
	''' function particates in that transaction.</param>
	''' <param name="aspParams">Array of SQL parameters to be added to the SqlCommand.Parameters 
	''' collecion. SqlParameter objects must be named after the corresponding table column names (in the form "@name").</param>
	''' <returns>Strongly typed clsDtDeliveryItems (derived from DataTable).</returns>
	''' <remarks>
	''' Uses the SELECT statement that returns the following columns:
	''' <para>[fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice]</para>
	''' <para>Array of the SqlParameter objects can also be passed. In this case the list
	''' of objects does not need to be extended by each column from SELECT statement.
	''' Instead "params array" can be done this way as follows:
	''' <code>
	'''    Dim clsDtResult as clsDtDeliveryItems = GetDataTable ( _
	'''      clsDbConnection.GetOpenConnection, Nothing, _
	'''      New SqlParameter("@ParamName1", ParamValue1), _
	'''       New SqlParameter("@ParamName2", ParamValue2, _
	'''       ...)
	''' </code>
	''' </para>
	''' <para>Use zero-length string in order to pass all rows in the string columns.
	''' </para></remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
	ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	ByVal ParamArray aspParams() As SqlParameter) As clsDtDeliveryItems

		' Same conditions as GetDataTableLike, plus the caller's ordering.
		Dim cmd As SqlCommand		 'Command object 
		Dim da As SqlDataAdapter 	'DataAdapter object
		Dim strSQL As String		 'SQL string
		Dim alsWhere As New List(Of String)	'List object to store strings for where
		Dim clsDtResult As clsDtDeliveryItems

		Try
			'Loops through the zero-based aspParams() array and extracts each SqlParameter object.
			'Adds a parameter to the WHERE clause.
			strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
			Dim spParam As SqlParameter

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Same split as in GetDataTableLike: String values use LIKE with their wildcards,
				' and all other values, DBNull.Value included, use "=".
				If TypeOf spParam.Value Is String Then
					'This produces the string item for the "Field LIKE @Field" expression
					alsWhere.Add("[" & spParam.ParameterName.Trim(Chr(64&)) & "] LIKE " & spParam.ParameterName)
				Else
					'This produces the string item for the "Field = @Field" expression
					alsWhere.Add("[" & spParam.ParameterName.Trim(Chr(64&)) & "] = " & spParam.ParameterName)
				End If

			Next

			If alsWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(alsWhere.ToArray(), " AND ")
			End If

			' ORDER BY must come after WHERE, so it is appended only after the conditions.
			strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)
			cmd = New SqlCommand(strSQL, scConnection, stTransaction)
			Using cmd
				cmd.CommandTimeout = 30
				' The same single-collection rule applies as in GetDataTable: these SqlParameter
				' objects cannot be reused in another call.
				cmd.Parameters.AddRange(aspParams)
				da = New SqlDataAdapter(cmd)
				Using da
					clsDtResult = New clsDtDeliveryItems
					da.Fill(clsDtResult)

				End Using 'da
			End Using 'cmd
		Catch Exc As System.Threading.ThreadAbortException
			Throw

		Catch Exc As Exception
			Throw New ApplicationException("clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " _
			 & Exc.Message, Exc)

		End Try

		Return clsDtResult
	End Function 'GetDataTableLikeSort
#End Region

#Region " GetDataTable (Overload) - specific row "
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Gets all "DeliveryItems" rows as strongly typed DataTable.
	''' </summary>
	''' <param name="scConnection">Valid and open SqlConnection object.</param>
	''' <param name="stTransaction">If the SqlTransaction object is specified, this 
	''' function participates in that transaction.</param>
	''' <param name="lngfldDeliveryID">Used in WHERE clause.</param>
	''' <param name="intID">Used in WHERE clause.</param>
	''' <returns>Strongly typed clsDtDeliveryItems (derived from DataTable).</returns>
	''' <remarks>
	''' Uses the SELECT statement that returns the following columns:
	''' <para>[fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice]</para></remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, ByVal lngfldDeliveryID As Long, ByVal intID As Integer) As clsDtDeliveryItems

		' Runs the same key lookup as GetDataRow but returns a table, possibly empty, instead of a
		' single row or Nothing.
		Dim cmd As SqlCommand		 'Command object 
		Dim da As SqlDataAdapter	 'DataAdapter object
		Dim strSQL As String		 'SQL string
		Dim clsDtResult As clsDtDeliveryItems

		Try
			'The table has the primary key. Therefore, only one row can be retrieved
			strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " _
			& "FROM [DeliveryItems] " _
			& "WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID"

			cmd = New SqlCommand(strSQL, scConnection, stTransaction)
			Using cmd
				cmd.CommandTimeout = 30

				'Parameter for fldDeliveryID.
				cmd.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)

				'Parameter for ID.
				cmd.Parameters.AddWithValue("@ID", intID)

				da = New SqlDataAdapter(cmd)
				Using da
					clsDtResult = New clsDtDeliveryItems
					da.Fill(clsDtResult)

				End Using 'da
			End Using 'cmd
		Catch Exc As System.Threading.ThreadAbortException
			Throw

		Catch Exc As Exception
			Throw New ApplicationException("clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " _
			 & Exc.Message, Exc)

		End Try

		Return clsDtResult
	End Function 'GetDataTable
#End Region

#Region " GetDataTableSort (Overload) - specific row "
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Gets all "DeliveryItems" rows as strongly typed DataTable, sorted according to
	''' the specified ORDER BY statement. Don't specify ORDER BY keyphrase.
	''' </summary>
	''' <param name="strOrderBy">Content of the ORDER BY statement. For example:
	''' "fldDeliveryID desc, ID" (Character Type Variable).</param>
	''' <param name="scConnection">Valid and open SqlConnection object.</param>
	''' <param name="stTransaction">If the SqlTransaction object is specified, this 
	''' function participates in that transaction.</param>
	''' <param name="lngfldDeliveryID">Used in WHERE clause.</param>
	''' <param name="intID">Used in WHERE clause.</param>
	''' <returns>Strongly typed clsDtDeliveryItems (derived from DataTable).</returns>
	''' <remarks>
	''' Uses the SELECT statement that returns the following columns:
	''' <para>[fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice]</para></remarks>
	''' --------------------------------------------------------------------------------
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, ByVal lngfldDeliveryID As Long, ByVal intID As Integer) As clsDtDeliveryItems

		' ORDER BY here reorders only the rows that match both key values.
		Dim cmd As SqlCommand		 'Command object 
		Dim da As SqlDataAdapter	 'DataAdapter object
		Dim strSQL As String		 'SQL string
		Dim clsDtResult As clsDtDeliveryItems

		Try
			'The table has the primary key. Therefore, only one row can be retrieved
			strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] " _
			& "FROM [DeliveryItems] " _
			& "WHERE [fldDeliveryID] = @fldDeliveryID AND [ID] = @ID " & "ORDER BY " & CheckOrderBy(strOrderBy)

			cmd = New SqlCommand(strSQL, scConnection, stTransaction)
			Using cmd
				cmd.CommandTimeout = 30

				'Parameter for fldDeliveryID.
				cmd.Parameters.AddWithValue("@fldDeliveryID", lngfldDeliveryID)

				'Parameter for ID.
				cmd.Parameters.AddWithValue("@ID", intID)

				da = New SqlDataAdapter(cmd)
				Using da
					clsDtResult = New clsDtDeliveryItems
					da.Fill(clsDtResult)

				End Using 'da
			End Using 'cmd
		Catch Exc As System.Threading.ThreadAbortException
			Throw

		Catch Exc As Exception
			Throw New ApplicationException("clsDbDeliveryItems.GetDataTable: Error retrieving data from table ""DeliveryItems"": " _
			 & Exc.Message, Exc)

		End Try

		Return clsDtResult
	End Function 'GetDataTableSort
#End Region

#Region " GetDataSet "
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Gets all "DeliveryItems" rows as strongly typed DataSet.
	''' </summary>
	''' <param name="scConnection">Valid and open SqlConnection object.</param>
	''' <param name="stTransaction">If the SqlTransaction object is specified, this 
	''' function participates in that transaction.</param>
	''' <returns>Strongly typed clsDsDeliveryItems (derived from DataSet).</returns>
	''' <remarks>
	''' Uses the SELECT statement that returns the following columns:
	''' <para>[fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice]</para></remarks>
	''' --------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction) As clsDsDeliveryItems

		' Returns a new typed DataSet whose DeliveryItems table holds every row.
		Dim cmd As SqlCommand		 'Command object 
		Dim da As SqlDataAdapter	 'DataAdapter object
		Dim strSQL As String		 'SQL string
		Dim clsDsResult As clsDsDeliveryItems

		Try
			strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"

			cmd = New SqlCommand(strSQL, scConnection, stTransaction)
			Using cmd
				cmd.CommandTimeout = 30

				da = New SqlDataAdapter(cmd)
				Using da
					clsDsResult = New clsDsDeliveryItems
					' The table name must match the table defined in clsDsDeliveryItems. Otherwise
					' Fill adds a separate, untyped table and the typed one stays empty.
					da.Fill(clsDsResult, "DeliveryItems")

				End Using 'da
			End Using 'cmd
		Catch Exc As System.Threading.ThreadAbortException
			Throw

		Catch Exc As Exception
			Throw New ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " _
			 & Exc.Message, Exc)

		End Try

		Return clsDsResult
	End Function 'GetDataSet
#End Region

#Region " GetDataSetSort "
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Gets all "DeliveryItems" rows as strongly typed DataSet, sorted according to
	''' the specified ORDER BY statement. Don't specify ORDER BY keyphrase.
	''' </summary>
	''' <param name="strOrderBy">Content of the ORDER BY statement. For example:
	''' "fldDeliveryID desc, ID" (Character Type Variable).</param>
	''' <param name="scConnection">Valid and open SqlConnection object.</param>
	''' <param name="stTransaction">If the SqlTransaction object is specified, this 
	''' function participates in that transaction.</param>
	''' <returns>Strongly typed clsDsDeliveryItems (derived from DataSet).</returns>
	''' <remarks>
	''' Uses the SELECT statement that returns the following columns:
	''' <para>[fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice]</para></remarks>
	''' --------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction) As clsDsDeliveryItems

		Dim cmd As SqlCommand		 'Command object 
		Dim da As SqlDataAdapter	 'DataAdapter object
		Dim strSQL As String		 'SQL string
		Dim clsDsResult As clsDsDeliveryItems

		Try
			strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems] ORDER BY " & CheckOrderBy(strOrderBy)

			cmd = New SqlCommand(strSQL, scConnection, stTransaction)
			Using cmd
				cmd.CommandTimeout = 30

				da = New SqlDataAdapter(cmd)
				Using da
					clsDsResult = New clsDsDeliveryItems
					' Same table-name rule as in GetDataSet: a mismatch sends the rows to an extra
					' untyped table.
					da.Fill(clsDsResult, "DeliveryItems")

				End Using 'da
			End Using 'cmd
		Catch Exc As System.Threading.ThreadAbortException
			Throw

		Catch Exc As Exception
			Throw New ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " _
			 & Exc.Message, Exc)

		End Try

		Return clsDsResult
	End Function 'GetDataSetSort
#End Region

#Region " GetDataSet (Overload) - parameter array "
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Gets all "DeliveryItems" rows using a list of SqlParameter objects as selection criteria
	''' as strongly typed DataSet.
	''' </summary>
	''' <param name="scConnection">Valid and open SqlConnection object.</param>
	''' <param name="stTransaction">If the SqlTransaction object is specified, this 
	''' function participates in that transaction.</param>
	''' <param name="aspParams">Array of SQL parameters to be added to the SqlCommand.Parameters 
	''' collection. SqlParameter objects must be named after the corresponding table column names (in the form "@name").</param>
	''' <returns>Strongly typed clsDsDeliveryItems (derived from DataSet).</returns>
	''' <remarks>
	''' Uses the SELECT statement that returns the following columns:
	''' <para>[fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice]</para></remarks>
	''' --------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) _
	As clsDsDeliveryItems

		' Same equality filtering as the parameter-array GetDataTable, with the result returned
		' inside a typed DataSet.
		Dim cmd As SqlCommand		 'Command object 
		Dim da As SqlDataAdapter	 'DataAdapter object
		Dim strSQL As String		 'SQL string
		Dim alsWhere As New List(Of String)	'List object to store strings for where
		Dim clsDsResult As clsDsDeliveryItems

		Try
			'Loops through the zero-based aspParams() array and extracts each SqlParameter object.
			'Adds a parameter to the WHERE clause.
			strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
			Dim spParam As SqlParameter

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				'This produces the string item for the "Field = @Field" expression
				alsWhere.Add("[" & spParam.ParameterName.Trim(Chr(64&)) & "] = " & spParam.ParameterName)
			Next

			If alsWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(alsWhere.ToArray(), " AND ")
			End If

			cmd = New SqlCommand(strSQL, scConnection, stTransaction)
			Using cmd
				cmd.CommandTimeout = 30
				' The same single-collection rule applies as in GetDataTable: these SqlParameter
				' objects cannot be reused in another call.
				cmd.Parameters.AddRange(aspParams)
				da = New SqlDataAdapter(cmd)
				Using da
					clsDsResult = New clsDsDeliveryItems
					' Same table-name rule as in GetDataSet: a mismatch sends the rows to an extra
					' untyped table.
					da.Fill(clsDsResult, "DeliveryItems")
				End Using 'da
			End Using 'cmd
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " _
			 & Exc.Message, Exc)
		End Try

		Return clsDsResult
	End Function 'GetDataSet
#End Region

#Region " GetDataSetSort (Overload) - parameter array "
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Gets all "DeliveryItems" rows using a list of SqlParameter objects as selection criteria
	''' as strongly typed DataSet, sorted according to the specified ORDER BY statement.
	''' Don't specify ORDER BY keyphrase.
	''' </summary>
	''' <param name="strOrderBy">Content of the ORDER BY statement. For example:
	''' "fldDeliveryID desc, ID" (Character Type Variable).</param>
	''' <param name="scConnection">Valid and open SqlConnection object.</param>
	''' <param name="stTransaction">If the SqlTransaction object is specified, this 
	''' function participates in that transaction.</param>
	''' <param name="aspParams">Array of SQL parameters to be added to the SqlCommand.Parameters 
	''' collection. SqlParameter objects must be named after the corresponding table column names (in the form "@name").</param>
	''' <returns>Strongly typed clsDsDeliveryItems (derived from DataSet).</returns>
	''' <remarks>
	''' Uses the SELECT statement that returns the following columns:
	''' <para>[fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice]</para></remarks>
	''' --------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) _
	As clsDsDeliveryItems

		' Same equality filtering and ordering as the parameter-array GetDataTableSort, with the
		' result in a typed DataSet.
		Dim cmd As SqlCommand		 'Command object 
		Dim da As SqlDataAdapter	 'DataAdapter object
		Dim strSQL As String		 'SQL string
		Dim alsWhere As New List(Of String)	'List object to store strings for where
		Dim clsDsResult As clsDsDeliveryItems

		Try
			'Loops through the zero-based aspParams() array and extracts each SqlParameter object.
			'Adds a parameter to the WHERE clause.
			strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
			Dim spParam As SqlParameter

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				'This produces the string item for the "Field = @Field" expression
				alsWhere.Add("[" & spParam.ParameterName.Trim(Chr(64&)) & "] = " & spParam.ParameterName)
			Next

			If alsWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(alsWhere.ToArray(), " AND ")
			End If

			' ORDER BY must follow the WHERE clause, so it is appended last.
			strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)
			cmd = New SqlCommand(strSQL, scConnection, stTransaction)
			Using cmd
				cmd.CommandTimeout = 30
				' The same single-collection rule applies as in GetDataTable: these SqlParameter
				' objects cannot be reused in another call.
				cmd.Parameters.AddRange(aspParams)
				da = New SqlDataAdapter(cmd)
				Using da
					clsDsResult = New clsDsDeliveryItems
					' Same table-name rule as in GetDataSet: a mismatch sends the rows to an extra
					' untyped table.
					da.Fill(clsDsResult, "DeliveryItems")

				End Using 'da
			End Using 'cmd
		Catch Exc As System.Threading.ThreadAbortException
			Throw

		Catch Exc As Exception
			Throw New ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " _
			 & Exc.Message, Exc)

		End Try

		Return clsDsResult
	End Function 'GetDataSetSort
#End Region

#Region " GetDataSetLike (Overload) - parameter array "
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Gets all "DeliveryItems" rows using a list of SqlParameter objects as selection criteria
	''' as strongly typed DataSet. Strings are matched using the LIKE operator.
	''' </summary>
	''' <param name="scConnection">Valid and open SqlConnection object.</param>
	''' <param name="stTransaction">If the SqlTransaction object is specified, this 
	''' function participates in that transaction.</param>
	''' <param name="aspParams">Array of SQL parameters to be added to the SqlCommand.Parameters 
	''' collection. SqlParameter objects must be named after the corresponding table column names (in the form "@name").</param>
	''' <returns>Strongly typed clsDsDeliveryItems (derived from DataSet).</returns>
	''' <remarks>
	''' Uses the SELECT statement that returns the following columns:
	''' <para>[fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice]</para>
	''' <para>Use zero-length string in order to pass all rows in the string columns.
	''' </para></remarks>
	''' --------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
	ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) _
	As clsDsDeliveryItems

		' Same LIKE-or-equality filtering as GetDataTableLike, with the result in a typed DataSet.
		Dim cmd As SqlCommand		 'Command object 
		Dim da As SqlDataAdapter	 'DataAdapter object
		Dim strSQL As String		 'SQL string
		Dim alsWhere As New List(Of String)	'List object to store strings for where
		Dim clsDsResult As clsDsDeliveryItems

		Try
			'Loops through the zero-based aspParams() array and extracts each SqlParameter object.
			'Adds a parameter to the WHERE clause.
			strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
			Dim spParam As SqlParameter

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				'The expression depends on the the data type
				If TypeOf spParam.Value Is String Then
					'This produces the string item for the "Field LIKE @Field" expression
					alsWhere.Add("[" & spParam.ParameterName.Trim(Chr(64&)) & "] LIKE " & spParam.ParameterName)
				Else
					'This produces the string item for the "Field = @Field" expression
					alsWhere.Add("[" & spParam.ParameterName.Trim(Chr(64&)) & "] = " & spParam.ParameterName)
				End If

			Next

			If alsWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(alsWhere.ToArray(), " AND ")
			End If

			cmd = New SqlCommand(strSQL, scConnection, stTransaction)
			Using cmd
				cmd.CommandTimeout = 30
				' The same single-collection rule applies as in GetDataTable: these SqlParameter
				' objects cannot be reused in another call.
				cmd.Parameters.AddRange(aspParams)
				da = New SqlDataAdapter(cmd)
				Using da
					clsDsResult = New clsDsDeliveryItems
					' Same table-name rule as in GetDataSet: a mismatch sends the rows to an extra
					' untyped table.
					da.Fill(clsDsResult, "DeliveryItems")
				End Using 'da
			End Using 'cmd
		Catch Exc As System.Threading.ThreadAbortException
			Throw
		Catch Exc As Exception
			Throw New ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " _
			 & Exc.Message, Exc)
		End Try
		Return clsDsResult
	End Function 'GetDataSetLike
#End Region

#Region " GetDataSetLikeSort (Overload) - parameter array "
	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Gets all "DeliveryItems" rows using a list of SqlParameter objects as selection
	''' criteria as strongly typed DataSet, sorted according to
	''' the specified ORDER BY statement. Don't specify ORDER BY keyphrase.
	''' Strings are matched using the LIKE operator.
	''' </summary>
	''' <param name="strOrderBy">Content of the ORDER BY statement. For example:
	''' "fldDeliveryID desc, ID" (Character Type Variable).</param>
	''' <param name="scConnection">Valid and open SqlConnection object.</param>
	''' <param name="stTransaction">If the SqlTransaction object is specified, this 
	''' function participates in that transaction.</param>
	''' <param name="aspParams">Array of SQL parameters to be added to the SqlCommand.Parameters 
	''' collection. SqlParameter objects must be named after the corresponding table column names (in the form "@name").</param>
	''' <returns>Strongly typed clsDsDeliveryItems (derived from DataSet).</returns>
	''' <remarks>
	''' Uses the SELECT statement that returns the following columns:
	''' <para>[fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice]</para>
	''' <para>Use zero-length string in order to pass all rows in the string columns.
	''' </para></remarks>
	''' --------------------------------------------------------------------------------
	Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
	ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
	ByVal ParamArray aspParams() As SqlParameter) As clsDsDeliveryItems

		' Same LIKE-or-equality filtering and ordering as GetDataTableLikeSort, with the result in
		' a typed DataSet.
		Dim cmd As SqlCommand		 'Command object 
		Dim da As SqlDataAdapter 	'DataAdapter object
		Dim strSQL As String		 'SQL string
		Dim alsWhere As New List(Of String)	'List object to store strings for where
		Dim clsDsResult As clsDsDeliveryItems

		Try
			'Loops through the zero-based aspParams() array and extracts each SqlParameter object.
			'Adds a parameter to the WHERE clause.
			strSQL = "SELECT [fldDeliveryID], [ID], [fldKillNumber], [fldTransactionID], [fldProductDeliveryQty], [fldDeliveryWeight], [fldSide], [fldDeliveryPrice] FROM [DeliveryItems]"
			Dim spParam As SqlParameter

			For Each spParam In aspParams
				If spParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' Same split as in GetDataTableLike: String values use LIKE with their wildcards,
				' and all other values, DBNull.Value included, use "=".
				If TypeOf spParam.Value Is String Then
					'This produces the string item for the "Field LIKE @Field" expression
					alsWhere.Add("[" & spParam.ParameterName.Trim(Chr(64&)) & "] LIKE " & spParam.ParameterName)
				Else
					'This produces the string item for the "Field = @Field" expression
					alsWhere.Add("[" & spParam.ParameterName.Trim(Chr(64&)) & "] = " & spParam.ParameterName)
				End If

			Next

			If alsWhere.Count > 0 Then
				strSQL = strSQL & " WHERE " & Join(alsWhere.ToArray(), " AND ")
			End If

			' ORDER BY must follow the WHERE clause, so it is appended last.
			strSQL = strSQL & " ORDER BY " & CheckOrderBy(strOrderBy)
			cmd = New SqlCommand(strSQL, scConnection, stTransaction)
			Using cmd
				cmd.CommandTimeout = 30
				' The same single-collection rule applies as in GetDataTable: these SqlParameter
				' objects cannot be reused in another call.
				cmd.Parameters.AddRange(aspParams)
				da = New SqlDataAdapter(cmd)
				Using da
					clsDsResult = New clsDsDeliveryItems
					' Same table-name rule as in GetDataSet: a mismatch sends the rows to an extra
					' untyped table.
					da.Fill(clsDsResult, "DeliveryItems")

				End Using 'da
			End Using 'cmd
		Catch Exc As System.Threading.ThreadAbortException
			Throw

		Catch Exc As Exception
			Throw New ApplicationException("clsDbDeliveryItems.GetDataSet: Error retrieving data from table ""DeliveryItems"": " _
			 & Exc.Message, Exc)

		End Try

		Return clsDsResult
	End Function 'GetDataSetLikeSort
#End Region

	''' --------------------------------------------------------------------------------
	''' <summary>
	''' Verifies that the content of the ORDER BY statement holds only column names,
	''' each optionally followed by ASC or DESC.
	''' </summary>
	''' <param name="strOrderBy">Content of the ORDER BY statement.</param>
	''' <returns>The unchanged content of the ORDER BY statement.</returns>
	''' --------------------------------------------------------------------------------
	Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
		' Null or empty text gives a term that leaves the rows unsorted.
		If String.IsNullOrEmpty(strOrderBy) Then
			Return "(SELECT NULL)"
		End If

		Dim strItem As String
		' This is a plain comma split that ignores brackets. A bracketed name that holds a comma
		' is cut in two, and both halves are rejected.
		For Each strItem In strOrderBy.Split(","c)
			' Each comma-separated item must be one column name, optionally with one qualifier and
			' a dot before it. Each part is either a bracketed name or a run of word characters,
			' and may be followed by ASC or DESC in any case. For example, "fldDeliveryID desc,
			' ID" splits into "fldDeliveryID desc" and " ID", and both match.
			' "[DeliveryItems].[ID] ASC" also matches. "fldSide + 1" and "ID DESC, " (whose last
			' item is empty) fail and throw.
			If Not Regex.IsMatch(strItem, "^\s*((\[[^\]]+\]|\w+)\.)?(\[[^\]]+\]|\w+)(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
				Throw New ApplicationException("Invalid ORDER BY content: " & strOrderBy)
			End If
		Next

		' The input comes back unchanged, not normalised, so the text that passed the check is
		' exactly the text placed in the statement.
		Return strOrderBy
	End Function 'CheckOrderBy

#End Region

End Class 'clsDbDeliveryItems
