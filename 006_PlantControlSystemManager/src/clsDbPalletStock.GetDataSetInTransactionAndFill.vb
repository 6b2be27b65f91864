Partial Friend NotInheritable Class clsDbPalletStock

#Region "Public Functions"

	''' <summary>
	''' Get records from DB as a clsDsPalletStock DataSet.
	''' </summary>
	''' <param name="scConnection">An SQLConnection object.</param>
	''' <param name="stTransaction">An SQLTransaction object or Null.</param>
	''' <param name="aspParams">A set of SQLParameter objects (name-value pairs) against which to filter the DB data.</param>
	''' <returns>Records which match the filter criteria in a clsDsPalletStock DataSet.</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock
		' Every param becomes an "=" condition, and the conditions are joined with AND. An empty
		' ParamArray returns the whole table.
		Dim strSql As String							' The SQL command to execute
		Dim strWhere As String							' WHERE clause derived from params
		Dim dsDataSet As clsDsPalletStock				' DataSet used to obtain data from DB
		Dim paramItem As SqlClient.SqlParameter			' Counter for Params

		Try
			'Build WHERE clause
			Dim colWheres As New List(Of String)
			' The same column list appears in every method of this class. Keep them in step,
			' because the dataset columns are matched by name.
			strSql = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

			'Add params to WHERE clause
			For Each paramItem In aspParams
				' The name check runs before any SQL is sent, so one bad name rejects the whole
				' call.
				If paramItem.ParameterName.StartsWith("@") Then
					' The column name is the parameter name with every leading and trailing '@'
					' trimmed, so names must match column names exactly. For example,
					' "@fldPalletStockState" gives "[fldPalletStockState] = @fldPalletStockState".
					' A DBNull value matches no row, because "= NULL" is never true under SQL
					' Server's default ANSI_NULLS setting.
					colWheres.Add("[" & paramItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramItem.ParameterName)
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramItem.ParameterName)
				End If
			Next

			'Amalgamate WHERE clauses
			If colWheres.Count > 0 Then
				' With two params the result is " WHERE [fldPalletStockState] =
				' @fldPalletStockState AND [fldPalletLocationID] = @fldPalletLocationID". With
				' none, strWhere stays empty and every row is returned.
				strWhere = " WHERE " & Join(colWheres.ToArray, " AND ")
			Else
				strWhere = ""
			End If

			'Build SQL Statement
			strSql &= strWhere

			'Get data in a dataset
			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				' After 30 seconds the query is cancelled, and the caller receives the wrapped
				' ApplicationException.
				cmdTemp.CommandTimeout = 30
				' A SqlParameter can belong to only one command's Parameters collection, and
				' disposing the command does not release it. Callers must therefore pass new
				' parameter objects on every call. Reusing one from an earlier command throws, and
				' the caller sees it as the wrapped ApplicationException below.
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					dsDataSet = New clsDsPalletStock()
					' "PalletStock" names the target table in the dataset, and Fill creates a
					' table of that name if the dataset has none.
					daTemp.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			' Every other failure reaches the caller as an ApplicationException, with the original
			' exception as InnerException. This includes the missing-'@' check above, timeouts and
			' SQL errors.
			Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
		' dsDataSet is always assigned here, because every failure path above throws.
		Return dsDataSet
	End Function
	''' <summary>
	''' Get records from DB as a clsDsPalletStock DataSet.
	''' </summary>
	''' <param name="strOrderBy">An ORDER-BY string to be appended to the SQL command.</param>
	''' <param name="scConnection">An SQLConnection object.</param>
	''' <param name="stTransaction">An SQLTransaction object or Null.</param>
	''' <param name="aspParams">A set of SQLParameter objects (name-value pairs) against which to filter the DB data.</param>
	''' <returns>Records which match the filter criteria in a clsDsPalletStock DataSet.</returns>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock
		' This works like GetDataSet with the same filters and also sorts the result by
		' strOrderBy.
		Dim strSql As String							' The SQL command to execute
		Dim strWhere As String							' WHERE clause derived from params
		Dim dsDataSet As clsDsPalletStock				' DataSet used to obtain data from DB
		Dim paramItem As SqlClient.SqlParameter			' Counter for Params

		Try
			'Build WHERE clause
			Dim colWheres As New List(Of String)
			strSql = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

			'Add params to WHERE clause
			For Each paramItem In aspParams
				If paramItem.ParameterName.StartsWith("@") Then
					colWheres.Add("[" & paramItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramItem.ParameterName)
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramItem.ParameterName)
				End If
			Next

			'Amalgamate WHERE clauses
			If colWheres.Count > 0 Then
				strWhere = " WHERE " & Join(colWheres.ToArray, " AND ")
			Else
				strWhere = ""
			End If

			'Build SQL Statement
			strSql &= strWhere & " ORDER BY " & OrderByTerm(strOrderBy)

			'Get data in a dataset
			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					dsDataSet = New clsDsPalletStock()
					daTemp.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
		Return dsDataSet
	End Function
	''' <summary>
	''' Get records from DB as a clsDsPalletStock DataSet.
	''' </summary>
	''' <param name="scConnection">An SQLConnection object.</param>
	''' <param name="stTransaction">An SQLTransaction object or Null.</param>
	''' <param name="aspParams">A set of SQLParameter objects (name-value pairs) against which to filter the DB data. Text-type values are filtered using a WHERE LIKE string...</param>
	''' <returns>Records which match the filter criteria in a clsDsPalletStock DataSet.</returns>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock
		' This works like GetDataSet, except that string-valued params are matched with LIKE.
		Dim strSql As String							' The SQL command to execute
		Dim strWhere As String							' WHERE clause derived from params
		Dim dsDataSet As clsDsPalletStock				' DataSet used to obtain data from DB
		Dim paramItem As SqlClient.SqlParameter			' Counter for Params

		Try
			'Build WHERE clause
			Dim colWheres As New List(Of String)
			strSql = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

			'Add params to WHERE clause
			For Each paramItem In aspParams
				If paramItem.ParameterName.StartsWith("@") Then
					' LIKE is used only when the value's runtime type is String, and the caller
					' supplies any % or _ wildcards. A string without wildcards behaves much like
					' an equality test. DBNull, numbers and dates fall through to "=".
					If TypeOf (paramItem.Value) Is String Then
						colWheres.Add("[" & paramItem.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & paramItem.ParameterName)
					Else
						colWheres.Add("[" & paramItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramItem.ParameterName)
					End If
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramItem.ParameterName)
				End If
			Next

			'Amalgamate WHERE clauses
			If colWheres.Count > 0 Then
				strWhere = " WHERE " & Join(colWheres.ToArray, " AND ")
			Else
				strWhere = ""
			End If

			'Build SQL Statement
			strSql &= strWhere

			'Get data in a dataset
			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					dsDataSet = New clsDsPalletStock()
					daTemp.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
		Return dsDataSet
	End Function
	''' <summary>
	''' Get records from DB as a clsDsPalletStock DataSet.
	''' </summary>
	''' <param name="strOrderBy">An ORDER-BY string to be appended to the SQL command.</param>
	''' <param name="scConnection">An SQLConnection object.</param>
	''' <param name="stTransaction">An SQLTransaction object or Null.</param>
	''' <param name="aspParams">A set of SQLParameter objects (name-value pairs) against which to filter the DB data. Text-type values are filtered using a WHERE LIKE string...</param>
	''' <returns>Records which match the filter criteria in a clsDsPalletStock DataSet.</returns>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock
		' This combines the LIKE filtering of GetDataSetLike with the ORDER BY of GetDataSetSort.
		Dim strSql As String							' The SQL command to execute
		Dim strWhere As String							' WHERE clause derived from params
		Dim dsDataSet As clsDsPalletStock				' DataSet used to obtain data from DB
		Dim paramItem As SqlClient.SqlParameter			' Counter for Params

		Try
			'Build WHERE clause
			Dim colWheres As New List(Of String)
			strSql = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

			'Add params to WHERE clause
			For Each paramItem In aspParams
				If paramItem.ParameterName.StartsWith("@") Then
					If TypeOf (paramItem.Value) Is String Then
						colWheres.Add("[" & paramItem.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & paramItem.ParameterName)
					Else
						colWheres.Add("[" & paramItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramItem.ParameterName)
					End If
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramItem.ParameterName)
				End If
			Next

			'Amalgamate WHERE clauses
			If colWheres.Count > 0 Then
				strWhere = " WHERE " & Join(colWheres.ToArray, " AND ")
			Else
				strWhere = ""
			End If

			'Build SQL Statement
			strSql &= strWhere & " ORDER BY " & OrderByTerm(strOrderBy)

			'Get data in a dataset
			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					dsDataSet = New clsDsPalletStock()
					daTemp.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
		Return dsDataSet
	End Function
	''' <summary>
	''' Get records from DB as a clsDsPalletStock DataSet.
	''' </summary>
	''' <param name="scConnection">An SQLConnection object.</param>
	''' <param name="stTransaction">An SQLTransaction object or Null.</param>
	''' <param name="lngfldPalletStockID">Primary key field.</param>
	''' <param name="dtfldPalletStockDateTime">Primary key field.</param>
	''' <returns>Records which match the filter criteria in a clsDsPalletStock DataSet.</returns>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date) As clsDsPalletStock
		' Both key parts must match. AddWithValue sends the Long as bigint and the Date as
		' datetime, so the date must equal the stored value down to its fractional seconds, or no
		' row is returned.
		Dim strSql As String							' The SQL command to execute
		Dim dsDataSet As clsDsPalletStock				' DataSet used to obtain data from DB

		Try
			'Build SQL Statement
			strSql = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

			'Get data in a dataset
			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
				cmdTemp.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					dsDataSet = New clsDsPalletStock()
					daTemp.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.GetDataSet: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
		Return dsDataSet
	End Function
	''' <summary>
	''' Get a single record from DB as a clsDsPalletStock DataSet.
	''' </summary>
	''' <param name="scConnection">An SQLConnection object.</param>
	''' <param name="stTransaction">An SQLTransaction object or Null.</param>
	''' <param name="lngfldPalletStockID">Primary key field.</param>
	''' <param name="dtfldPalletStockDateTime">Primary key field.</param>
	''' <returns>A single record matching the filter criteria in a clsDsPalletStock DataSet.</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date) As clsDsPalletStock
		' This runs the same query as the key overload of GetDataSet. The composite key of ID and
		' date-time is what keeps the result to at most one row, and nothing here checks the
		' count.
		Dim strSql As String							' The SQL command to execute
		Dim dsDataSet As clsDsPalletStock				' DataSet used to obtain data from DB

		Try
			'Build SQL Statement
			strSql = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] WHERE [fldPalletStockID] = @fldPalletStockID AND [fldPalletStockDateTime] = @fldPalletStockDateTime"

			'Get data in a dataset
			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				' Both values go in as bigint and datetime, so the date must match the stored
				' value exactly.
				cmdTemp.Parameters.AddWithValue("@fldPalletStockID", lngfldPalletStockID)
				cmdTemp.Parameters.AddWithValue("@fldPalletStockDateTime", dtfldPalletStockDateTime)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					dsDataSet = New clsDsPalletStock()
					daTemp.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.GetRecord: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
		Return dsDataSet
	End Function
	''' <summary>
	''' Get a single record from DB as a clsDsPalletStock DataSet.
	''' </summary>
	''' <param name="scConnection">An SQLConnection object.</param>
	''' <param name="stTransaction">An SQLTransaction object or Null.</param>
	''' <param name="aspParams">A set of SQLParameter objects (name-value pairs) against which to filter the DB data.</param>
	''' <returns>A single record matching the filter criteria in a clsDsPalletStock DataSet.</returns>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock
		' Nothing here limits the result to one row. Unless the params cover both key columns,
		' every matching row is returned, and with no params the whole table is loaded.
		Dim strSql As String							' The SQL command to execute
		Dim strWhere As String							' WHERE clause derived from params
		Dim dsDataSet As clsDsPalletStock				' DataSet used to obtain data from DB
		Dim paramItem As SqlClient.SqlParameter			' Counter for Params

		Try
			'Build WHERE clause
			Dim colWheres As New List(Of String)
			strSql = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

			'Add params to WHERE clause
			For Each paramItem In aspParams
				If paramItem.ParameterName.StartsWith("@") Then
					colWheres.Add("[" & paramItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramItem.ParameterName)
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramItem.ParameterName)
				End If
			Next

			'Amalgamate WHERE clauses
			If colWheres.Count > 0 Then
				strWhere = " WHERE " & Join(colWheres.ToArray, " AND ")
			Else
				strWhere = ""
			End If

			'Build SQL Statement
			strSql &= strWhere

			'Get data in a dataset
			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					dsDataSet = New clsDsPalletStock()
					daTemp.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.GetRecord: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
		Return dsDataSet
	End Function
	''' <summary>
	''' Get a single record from DB as a clsDsPalletStock DataSet.
	''' </summary>
	''' <param name="scConnection">An SQLConnection object.</param>
	''' <param name="stTransaction">An SQLTransaction object or Null.</param>
	''' <param name="aspParams">A set of SQLParameter objects (name-value pairs) against which to filter the DB data. Text-type values are filtered using a WHERE LIKE string...</param>
	''' <returns>A single record matching the filter criteria in a clsDsPalletStock DataSet.</returns>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPalletStock
		' String-valued params use LIKE, so a pattern can match several rows, and all of them are
		' returned.
		Dim strSql As String							' The SQL command to execute
		Dim strWhere As String							' WHERE clause derived from params
		Dim dsDataSet As clsDsPalletStock				' DataSet used to obtain data from DB
		Dim paramItem As SqlClient.SqlParameter			' Counter for Params

		Try
			'Build WHERE clause
			Dim colWheres As New List(Of String)
			strSql = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

			'Add params to WHERE clause
			For Each paramItem In aspParams
				If paramItem.ParameterName.StartsWith("@") Then
					If TypeOf (paramItem.Value) Is String Then
						colWheres.Add("[" & paramItem.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & paramItem.ParameterName)
					Else
						colWheres.Add("[" & paramItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramItem.ParameterName)
					End If
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramItem.ParameterName)
				End If
			Next

			'Amalgamate WHERE clauses
			If colWheres.Count > 0 Then
				strWhere = " WHERE " & Join(colWheres.ToArray, " AND ")
			Else
				strWhere = ""
			End If

			'Build SQL Statement
			strSql &= strWhere

			'Get data in a dataset
			Using cmdTemp As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
				cmdTemp.CommandTimeout = 30
				cmdTemp.Parameters.AddRange(aspParams)
				Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
					dsDataSet = New clsDsPalletStock()
					daTemp.Fill(dsDataSet, "PalletStock")
				End Using
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.GetRecord: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
		Return dsDataSet
	End Function
	''' <summary>
	''' Retrieves all data from the PalletStock table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to receive the data.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		' The Fill methods open their own connection from Connection.PcsConnectionString, so they
		' run outside any caller's transaction. Rows go into the caller's "PalletStock" table,
		' which is created if it is missing. If that table has a primary key, a row with an
		' existing key is refreshed in place instead of being added again.
		Dim strSql As String							' The SQL command to execute

		Try
			'Build SQL Statement
			strSql = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

			'Get data in a dataset
			Using cn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				' The connection is opened here and closed when the Using block ends, so none is
				' held open between calls.
				cn.Open()
				Using cmdTemp As New SqlClient.SqlCommand(strSql, cn)
					cmdTemp.CommandTimeout = 30
					Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
						daTemp.Fill(dsDataSet, "PalletStock")
					End Using
				End Using
				' End Using disposes the connection even when Fill throws, so this Close runs only
				' on success.
				cn.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub
	''' <summary>
	''' Retrieves all data from the PalletStock table.
	''' </summary>
	''' <param name="dsDataSet">DataSet to receive the data.</param>
	''' <param name="strOrderBy">An ORDER-BY string to be appended to the SQL command.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		' The whole table is loaded in strOrderBy order.
		Dim strSql As String							' The SQL command to execute

		Try
			'Build SQL Statement
			strSql = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock] ORDER BY " & OrderByTerm(strOrderBy)

			'Get data in a dataset
			Using cn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cn.Open()
				Using cmdTemp As New SqlClient.SqlCommand(strSql, cn)
					cmdTemp.CommandTimeout = 30
					Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
						daTemp.Fill(dsDataSet, "PalletStock")
					End Using
				End Using
				cn.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub
	''' <summary>
	''' Get records from DB as a clsDsPalletStock DataSet. Retrieves all data from the PalletStock table onto which it applies the filtering aspParams thereby limiting the resulting recordSet.
	''' </summary>
	''' <param name="dsDataSet">DataSet to receive the data.</param>
	''' <param name="aspParams">A set of SQLParameter objects (name-value pairs) against which to filter the DB data.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' Params become "=" conditions joined with AND. With none, this loads the same rows as the
		' parameterless Fill.
		Dim strSql As String							' The SQL command to execute
		Dim strWhere As String							' WHERE clause derived from params
		Dim paramItem As SqlClient.SqlParameter			' Counter for Params

		Try
			'Build WHERE clause
			Dim colWheres As New List(Of String)
			strSql = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

			'Add params to WHERE clause
			For Each paramItem In aspParams
				If paramItem.ParameterName.StartsWith("@") Then
					colWheres.Add("[" & paramItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramItem.ParameterName)
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramItem.ParameterName)
				End If
			Next

			'Amalgamate WHERE clauses
			If colWheres.Count > 0 Then
				strWhere = " WHERE " & Join(colWheres.ToArray, " AND ")
			Else
				strWhere = ""
			End If

			'Build SQL Statement
			strSql &= strWhere

			'Get data in a dataset
			Using cn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cn.Open()
				Using cmdTemp As New SqlClient.SqlCommand(strSql, cn)
					cmdTemp.CommandTimeout = 30
					' The same rule applies here: each SqlParameter joins this command for good,
					' so pass new objects on every call.
					cmdTemp.Parameters.AddRange(aspParams)
					Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
						daTemp.Fill(dsDataSet, "PalletStock")
					End Using
				End Using
				cn.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub
	''' <summary>
	''' Get records from DB as a clsDsPalletStock DataSet. Retrieves all data from the PalletStock table onto which it applies the filtering aspParams thereby limiting the resulting recordSet.
	''' </summary>
	''' <param name="dsDataSet">DataSet to receive the data.</param>
	''' <param name="strOrderBy">An ORDER-BY string to be appended to the SQL command.</param>
	''' <param name="aspParams">A set of SQLParameter objects (name-value pairs) against which to filter the DB data.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' The same rules apply as for the filtered Fill.
		Dim strSql As String							' The SQL command to execute
		Dim strWhere As String							' WHERE clause derived from params
		Dim paramItem As SqlClient.SqlParameter			' Counter for Params

		Try
			'Build WHERE clause
			Dim colWheres As New List(Of String)
			strSql = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

			'Add params to WHERE clause
			For Each paramItem In aspParams
				If paramItem.ParameterName.StartsWith("@") Then
					colWheres.Add("[" & paramItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramItem.ParameterName)
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramItem.ParameterName)
				End If
			Next

			'Amalgamate WHERE clauses
			If colWheres.Count > 0 Then
				strWhere = " WHERE " & Join(colWheres.ToArray, " AND ")
			Else
				strWhere = ""
			End If

			'Build SQL Statement
			strSql &= strWhere & " ORDER BY " & OrderByTerm(strOrderBy)

			'Get data in a dataset
			Using cn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cn.Open()
				Using cmdTemp As New SqlClient.SqlCommand(strSql, cn)
					cmdTemp.CommandTimeout = 30
					cmdTemp.Parameters.AddRange(aspParams)
					Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
						daTemp.Fill(dsDataSet, "PalletStock")
					End Using
				End Using
				cn.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub
	''' <summary>
	''' Get records from DB as a clsDsPalletStock DataSet. Retrieves all data from the PalletStock table onto which it applies the filtering aspParams thereby limiting the resulting recordSet.
	''' </summary>
	''' <param name="dsDataSet">DataSet to receive the data.</param>
	''' <param name="aspParams">A set of SQLParameter objects (name-value pairs) against which to filter the DB data. Text-type values are filtered using a WHERE LIKE string...</param>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		' String-valued params use LIKE with caller-supplied wildcards, and all other values use
		' "=".
		Dim strSql As String							' The SQL command to execute
		Dim strWhere As String							' WHERE clause derived from params
		Dim paramItem As SqlClient.SqlParameter			' Counter for Params

		Try
			'Build WHERE clause
			Dim colWheres As New List(Of String)
			strSql = "SELECT [fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote] FROM [PalletStock]"

			'Add params to WHERE clause
			For Each paramItem In aspParams
				If paramItem.ParameterName.StartsWith("@") Then
					If TypeOf (paramItem.Value) Is String Then
						colWheres.Add("[" & paramItem.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & paramItem.ParameterName)
					Else
						colWheres.Add("[" & paramItem.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramItem.ParameterName)
					End If
				Else
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramItem.ParameterName)
				End If
			Next

			'Amalgamate WHERE clauses
			If colWheres.Count > 0 Then
				strWhere = " WHERE " & Join(colWheres.ToArray, " AND ")
			Else
				strWhere = ""
			End If

			'Build SQL Statement
			strSql &= strWhere

			'Get data in a dataset
			Using cn As New SqlClient.SqlConnection(Connection.PcsConnectionString)
				cn.Open()
				Using cmdTemp As New SqlClient.SqlCommand(strSql, cn)
					cmdTemp.CommandTimeout = 30
					cmdTemp.Parameters.AddRange(aspParams)
					Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
						daTemp.Fill(dsDataSet, "PalletStock")
					End Using
				End Using
				cn.Close()
			End Using

		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbPalletStock.Fill: Error retrieving data from table ""PalletStock"": " & Exp.Message, Exp)
		End Try
	End Sub

#End Region

End Class
