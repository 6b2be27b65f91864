Partial Friend NotInheritable Class clsDbDryGoods

#Region "Retrieve Methods"

#Region " FillSort "
	''' <summary>
	''' Retrieves database records from the specified table into the specified <c>DataSet</c> and optionally sorts the table data.
	''' </summary>
	''' <param name="dsDataSet">The <c>DataSet</c> to be updated.</param>
	''' <param name="strOrderBy">A <c>String</c> containing the SQL 'ORDER BY' keyword and associated columns or expressions. 
	''' For example: <c>strOrderBy = "[fldID] ASC, [fldDescription] DESC"</c></param>
	''' <param name="scConnection">The <c>SqlConnection</c> to use to retrieve the data. Must be a valid and open <c>SqlConnection</c></param>
	''' <remarks>This method will fill the table with all of the database values.</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
		Try
			' strOrderBy is pasted into the SQL as text, not sent as a parameter. It must hold
			' only column names with optional ASC/DESC. The ORDER BY keyword is added here, so
			' callers leave it out, as the example in the summary does.
			Dim strSelect As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], " & _
			"[fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] ORDER BY " & OrderByTerm(strOrderBy)

			Using sqCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				' 30 seconds per command, the same as the SqlCommand default.
				sqCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlClient.SqlDataAdapter(sqCommand)
					' Fill adds rows to whatever the "DryGoods" table already holds, and creates
					' that table on the first call. If the table has a primary key, rows with a
					' matching key are refreshed instead of added. The "one row at most" remarks
					' on the key overloads hold only when the table starts empty.
					sdaAdapter.Fill(dsDataSet, "DryGoods")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' A ThreadAbortException is passed on unchanged, so an aborting thread is not reported
			' as a data error.
			Throw
		Catch ex As Exception
			' The message starts with "clsDbDryGoods.Fill" in every retrieve overload, so it does
			' not say which overload failed. The original exception is kept as InnerException.
			Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
		End Try

	End Sub
#End Region

#Region " Fill "
	''' <summary>
	''' Retrieves database records from into the specified <c>DataSet</c> according to the specified parameters.
	''' </summary>
	''' <param name="dsDataSet">The <c>DataSet</c> to be updated.</param>
	''' <param name="scConnection">The <c>SqlConnection</c> to use to retrieve the data. Must be a valid and open <c>SqlConnection</c></param>
	''' <param name="aspParams">Parameter array of Sql Parameters for the Where clause</param>
	''' <remarks>This method will fill the table with all database values that match the where clause parameters.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strWhere As New System.Collections.Generic.List(Of String)
			Dim strSelect As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], " & _
			"[fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"
			For Each sp As SqlClient.SqlParameter In aspParams
				' Only the leading '@' is checked. Any other text in the name is used as the
				' column name.
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' Each parameter name also names the column it filters. The '@' is trimmed from
				' both ends, so "@fldSupplierCode" yields "[fldSupplierCode] = @fldSupplierCode".
				' A parameter whose name is not a DryGoods column fails at the server.
				strWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)
			Next
			If strWhere.Count > 0 Then
				' Every condition must hold, so two parameters give "WHERE [fldDryGoodActive] =
				' @fldDryGoodActive AND [fldSupplierCode] = @fldSupplierCode". With no parameters
				' no WHERE is added and the whole table is read.
				strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			Using sqCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				sqCommand.CommandTimeout = 30
				' The caller's SqlParameter objects join this command's collection. A SqlParameter
				' already held by one collection cannot be added to another, so callers need fresh
				' parameter objects for each call.
				sqCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(sqCommand)
					sdaAdapter.Fill(dsDataSet, "DryGoods")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
		End Try

	End Sub
#End Region

#Region " FillSort "
	''' <summary>
	''' Retrieves database records from into the specified <c>DataSet</c> according to the specified parameters and optionally sorts the table data.
	''' </summary>
	''' <param name="dsDataSet">The <c>DataSet</c> to be updated.</param>
	''' <param name="strOrderBy">A <c>String</c> containing the SQL 'ORDER BY' keyword and associated columns or expressions. 
	''' For example: <c>strOrderBy = "[fldID] ASC, [fldDescription] DESC"</c></param>
	''' <param name="scConnection">The <c>SqlConnection</c> to use to retrieve the data. Must be a valid and open <c>SqlConnection</c></param>
	''' <param name="aspParams">Parameter array of Sql Parameters for the Where clause</param>
	''' <remarks>This method will fill the table with all of the database values.</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strWhere As New System.Collections.Generic.List(Of String)
			Dim strSelect As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], " & _
			"[fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"
			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				strWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)
			Next
			If strWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If
			' Sorting is appended after the WHERE clause, because ORDER BY must come last in the
			' statement.
			strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using sqCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				sqCommand.CommandTimeout = 30
				sqCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(sqCommand)
					sdaAdapter.Fill(dsDataSet, "DryGoods")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
		End Try

	End Sub
#End Region

#Region " FillLike "
	''' <summary>
	''' Retrieves database records from into the specified <c>DataSet</c> according to the specified parameter values 
	''' (i.e. the Where clause uses LIKE instead of = for String parameters).
	''' </summary>
	''' <param name="dsDataSet">The <c>DataSet</c> to be updated.</param>
	''' <param name="scConnection">The <c>SqlConnection</c> to use to retrieve the data. Must be a valid and open <c>SqlConnection</c></param>
	''' <param name="aspParams">Parameter array of Sql Parameters for the Where clause</param>
	''' <remarks>This method will fill the table with all of the database values that match the where clause parameters.</remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strWhere As New System.Collections.Generic.List(Of String)
			Dim strSelect As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], " & _
			"[fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"
			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' Only values typed as String are compared with LIKE. % and _ in the value act as
				' wildcards, so "FLO%" matches every code starting with FLO. A string with no
				' wildcards matches like =. Numbers, booleans and dates keep = in the branch
				' below.
				If TypeOf (sp.Value) Is String Then
					' Same rule as FillLike: a String value makes a LIKE test, so wildcards come
					' from the caller's value.
					strWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] LIKE " & sp.ParameterName)
				Else
					' DBNull.Value is not a String, so it also lands here. A "column = NULL" test
					' matches no rows under the default ANSI_NULLS setting.
					strWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			Using sqCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				sqCommand.CommandTimeout = 30
				sqCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(sqCommand)
					sdaAdapter.Fill(dsDataSet, "DryGoods")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
		End Try

	End Sub
#End Region

#Region " FillLikeSort "
	''' <summary>
	''' Retrieves database records from into the specified <c>DataSet</c> according to the specified parameter values 
	''' (i.e. the Where clause uses LIKE instead of = for String parameters), and optionally sorts the table data.
	''' </summary>
	''' <param name="dsDataSet">The <c>DataSet</c> to be updated.</param>
	''' <param name="strOrderBy">A <c>String</c> containing the SQL 'ORDER BY' keyword and associated columns or expressions. 
	''' For example: <c>strOrderBy = "[fldID] ASC, [fldDescription] DESC"</c></param>
	''' <param name="scConnection">The <c>SqlConnection</c> to use to retrieve the data. Must be a valid and open <c>SqlConnection</c></param>
	''' <param name="aspParams">Parameter array of Sql Parameters for the Where clause</param>
	''' <remarks>This method will fill the table with all of the database values.</remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strWhere As New System.Collections.Generic.List(Of String)
			Dim strSelect As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], " & _
			"[fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"
			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' String values are compared with LIKE and the rest with =. The caller puts any %
				' or _ wildcards in the value.
				If TypeOf (sp.Value) Is String Then
					strWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] LIKE " & sp.ParameterName)
				Else
					strWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If
			' strOrderBy is added as SQL text after the WHERE clause.
			strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using sqCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				sqCommand.CommandTimeout = 30
				sqCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(sqCommand)
					sdaAdapter.Fill(dsDataSet, "DryGoods")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
		End Try

	End Sub
#End Region

#Region " Fill "
	''' <summary>
	''' Retrieves database records from the specified table into the specified <c>DataSet</c>.
	''' </summary>
	''' <param name="dsDataSet">The <c>DataSet</c> to be updated.</param>
	''' <param name="scConnection">The <c>SqlConnection</c> to use to retrieve the data. Must be a valid and open <c>SqlConnection</c></param>
	''' <param name="strfldDryGoodCode">A <c>String</c>expression which must be set as the value of the KeyField to be retrieved.</param>
	''' <remarks>Since this table should contain one and only one row for the specified field expression, 
	''' the ""DryGoods"" table will only contain one row at most when this method returns.  There is no need to
	''' supply a Sort method in this Fill overload.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldDryGoodCode As String)
		Try
			Dim strSelect As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], " & _
			"[fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] WHERE " & _
			"[fldDryGoodCode] = @fldDryGoodCode"

			Using sqCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				sqCommand.CommandTimeout = 30
				' AddWithValue types the parameter from the String value. If strfldDryGoodCode is
				' Nothing, the parameter counts as not supplied and the command fails. That
				' failure reaches the caller wrapped in ApplicationException.
				sqCommand.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(sqCommand)
					sdaAdapter.Fill(dsDataSet, "DryGoods")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
		End Try

	End Sub
#End Region

#Region " FillSort "
	''' <summary>
	''' Retrieves database records from the specified table into the specified <c>DataSet</c> and optionally sorts the table data.
	''' </summary>
	''' <param name="dsDataSet">The <c>DataSet</c> to be updated.</param>
	''' <param name="strOrderBy">A <c>String</c> containing the SQL 'ORDER BY' keyword and associated columns or expressions. 
	''' For example: <c>strOrderBy = "[fldID] ASC, [fldDescription] DESC"</c></param>
	''' <param name="scConnection">The <c>SqlConnection</c> to use to retrieve the data. Must be a valid and open <c>SqlConnection</c></param>
	''' <param name="strfldDryGoodCode">A <c>String</c>expression which must be set as the value 
	''' of the KeyField to be retrieved.</param>
	''' <remarks>Since this table should contain one and only one row for the specified field expression, 
	''' the ""DryGoods"" table will only contain one row at most when this method returns.</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldDryGoodCode As String)
		Try
			Dim strSelect As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], " & _
			"[fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] WHERE " & _
			"[fldDryGoodCode] = @fldDryGoodCode ORDER BY " & OrderByTerm(strOrderBy)

			Using sqCommand As New SqlClient.SqlCommand(strSelect, scConnection)
				sqCommand.CommandTimeout = 30
				sqCommand.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(sqCommand)
					sdaAdapter.Fill(dsDataSet, "DryGoods")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
		End Try

	End Sub
#End Region

#Region " Fill "
	''' <summary>
	''' Retrieves all database records from the specified table into the specified <c>DataSet</c>.
	''' </summary>
	''' <param name="dsDataSet">The <c>DataSet</c> to be updated.</param>
	''' <param name="scConnection">The <c>SqlConnection</c> to use to retrieve the data. Must be a valid and open <c>SqlConnection</c></param>
	''' <param name="stTransaction">The transaction to be included in the Sql Command</param>
	''' <remarks>This method will fill the table with all of the database values.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		Try
			Dim strSelect As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], " & _
			"[fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"

			' When the connection has a pending local transaction, SqlClient refuses to run a
			' command that does not carry that transaction. stTransaction must belong to
			' scConnection.
			Using sqCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
				sqCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlClient.SqlDataAdapter(sqCommand)
					sdaAdapter.Fill(dsDataSet, "DryGoods")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
		End Try

	End Sub
#End Region

#Region " FillSort "
	''' <summary>
	''' Retrieves all database records from the specified table into the specified <c>DataSet</c> and sorts the table data.
	''' </summary>
	''' <param name="dsDataSet">The <c>DataSet</c> to be updated.</param>
	''' <param name="strOrderBy">A <c>String</c> containing the SQL 'ORDER BY' keyword and associated columns or expressions. 
	''' For example: <c>strOrderBy = "[fldID] ASC, [fldDescription] DESC"</c></param>
	''' <param name="scConnection">The <c>SqlConnection</c> to use to retrieve the data. Must be a valid and open <c>SqlConnection</c></param>
	''' <param name="stTransaction">The transaction to be included in the Sql Command</param>
	''' <remarks>This method will fill the table with all of the database values.</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)
		Try
			Dim strSelect As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], " & _
			"[fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] ORDER BY " & OrderByTerm(strOrderBy)

			' The command is enlisted in stTransaction for the same reason as in Fill. strOrderBy
			' is still appended as text.
			Using sqCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
				sqCommand.CommandTimeout = 30

				Using sdaAdapter As New SqlClient.SqlDataAdapter(sqCommand)
					sdaAdapter.Fill(dsDataSet, "DryGoods")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
		End Try

	End Sub
#End Region

#Region " Fill "
	''' <summary>
	''' Retrieves database records into the specified <c>DataSet</c> according to the specified parameters.
	''' </summary>
	''' <param name="dsDataSet">The <c>DataSet</c> to be updated.</param>
	''' <param name="scConnection">The <c>SqlConnection</c> to use to retrieve the data. Must be a valid and open <c>SqlConnection</c></param>
	''' <param name="stTransaction">The transaction to be included in the Sql Command</param>
	''' <param name="aspParams">Parameter array of Sql Parameters for the Where clause</param>
	''' <remarks>This method will fill the table with all database values that match the where clause parameters.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strWhere As New System.Collections.Generic.List(Of String)
			Dim strSelect As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], " & _
			"[fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"
			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				strWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)
			Next
			If strWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			' The command runs inside stTransaction, so these reads see rows the transaction has
			' changed but not yet committed.
			Using sqCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
				sqCommand.CommandTimeout = 30
				' Each parameter object can sit in only one command's collection, so callers pass
				' new parameters on every call.
				sqCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(sqCommand)
					sdaAdapter.Fill(dsDataSet, "DryGoods")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
		End Try

	End Sub
#End Region

#Region " FillSort "
	''' <summary>
	''' Retrieves database records into the specified <c>DataSet</c> according to the specified parameters and sorts the table data.
	''' </summary>
	''' <param name="dsDataSet">The <c>DataSet</c> to be updated.</param>
	''' <param name="strOrderBy">A <c>String</c> containing the SQL 'ORDER BY' keyword and associated columns or expressions. 
	''' For example: <c>strOrderBy = "[fldID] ASC, [fldDescription] DESC"</c></param>
	''' <param name="scConnection">The <c>SqlConnection</c> to use to retrieve the data. Must be a valid and open <c>SqlConnection</c></param>
	''' <param name="stTransaction">The transaction to be included in the Sql Command</param>
	''' <param name="aspParams">Parameter array of Sql Parameters for the Where clause</param>
	''' <remarks>This method will fill the table with all database values that match the where clause parameters.</remarks>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strWhere As New System.Collections.Generic.List(Of String)
			Dim strSelect As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], " & _
			"[fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"
			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				strWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)
			Next
			If strWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If
			' The ORDER BY goes last.
			strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using sqCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
				sqCommand.CommandTimeout = 30
				sqCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(sqCommand)
					sdaAdapter.Fill(dsDataSet, "DryGoods")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
		End Try

	End Sub
#End Region

#End Region


#Region " Remove Methods "

	''' <summary>
	''' Deletes a database record from the specified table by the fldDryGoodCode KeyField index.
	''' </summary>
	''' <param name="strfldDryGoodCode">A <c>String</c> expression which must be set as the value of the KeyField to be deleted.</param>
	''' <remarks>An exception is thrown on error.</remarks>
	Friend Shared Sub Delete(ByVal strfldDryGoodCode As String)
		Try
			Dim strDelete As String = "DELETE FROM [DryGoods] WHERE [fldDryGoodCode] = @fldDryGoodCode"
			Using cnConnection As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				' The connection is opened and closed within this call, so nothing else shares
				' this delete.
				cnConnection.Open()
				Using sqCommand As New SqlClient.SqlCommand(strDelete, cnConnection)
					sqCommand.CommandTimeout = 30
					' The key is sent as a parameter. If no row has this code, nothing is deleted
					' and no error is raised.
					sqCommand.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)
					' The number of deleted rows is not returned, so callers cannot tell whether a
					' row existed.
					sqCommand.ExecuteNonQuery()
				End Using
				cnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDryGoods.Delete: Error deleting data from table ""DryGoods"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Deletes database records from the specified table according to the specified parameters
	''' </summary>
	''' <param name="aspParams">Parameter array of Sql Parameters for the Where clause</param>
	''' <remarks>An exception is thrown on error.</remarks>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strWhere As New System.Collections.Generic.List(Of String)
			' A name check failure throws before any statement is sent, so a bad name deletes
			' nothing.
			Dim strDelete As String = "DELETE FROM [DryGoods]"
			' Delete opens its own connection from Connection.PcsConnectionString. It therefore
			' runs outside any transaction a caller holds on another connection, and it takes
			' effect on its own.
			Using cnConnection As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
				' The connection is opened before the parameter names are checked. A bad name
				' throws from inside the Using block, which still closes the connection.
				cnConnection.Open()
				For Each sp As SqlClient.SqlParameter In aspParams
					If Not sp.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
					End If

					' The column name comes from the parameter name with its '@' removed, and
					' conditions are joined with AND. Rows are deleted only when every condition
					' matches.
					strWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)
				Next
				' With no parameters no WHERE clause is added, and every row in DryGoods is
				' deleted.
				If strWhere.Count > 0 Then
					strDelete &= " WHERE " & Join(strWhere.ToArray, " AND ")
				End If

				Using sqCommand As New SqlClient.SqlCommand(strDelete, cnConnection)
					sqCommand.CommandTimeout = 30
					sqCommand.Parameters.AddRange(aspParams)
					' An empty parameter list reaches this point as a DELETE with no WHERE clause.
					sqCommand.ExecuteNonQuery()
				End Using
				cnConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDryGoods.Delete: Error deleting data from table ""DryGoods"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

#Region " FillLike "
	''' <summary>
	''' Retrieves database records from into the specified <c>DataSet</c> according to the specified parameter values 
	''' (i.e. the Where clause uses LIKE instead of = for String parameters).
	''' </summary>
	''' <param name="dsDataSet">The <c>DataSet</c> to be updated.</param>
	''' <param name="scConnection">The <c>SqlConnection</c> to use to retrieve the data. Must be a valid and open <c>SqlConnection</c></param>
	''' <param name="stTransaction">The transaction to be included in the Sql Command</param>
	''' <param name="aspParams">Parameter array of Sql Parameters for the Where clause</param>
	''' <remarks>This method will fill the table with all of the database values that match the where clause parameters.</remarks>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strWhere As New System.Collections.Generic.List(Of String)
			Dim strSelect As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], " & _
			"[fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"
			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' In this transaction overload too, a String value means a LIKE test. A
				' DBNull.Value takes the = branch and matches no rows.
				If TypeOf (sp.Value) Is String Then
					strWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] LIKE " & sp.ParameterName)
				Else
					strWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			' The command carries stTransaction, which must belong to scConnection.
			Using sqCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
				sqCommand.CommandTimeout = 30
				sqCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(sqCommand)
					sdaAdapter.Fill(dsDataSet, "DryGoods")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
		End Try

	End Sub
#End Region

#Region " FillLikeSort "
	''' <summary>
	''' Retrieves database records from into the specified <c>DataSet</c> according to the specified parameter values 
	''' (i.e. the Where clause uses LIKE instead of = for String parameters), and optionally sorts the table data.
	''' </summary>
	''' <param name="dsDataSet">The <c>DataSet</c> to be updated.</param>
	''' <param name="strOrderBy">A <c>String</c> containing the SQL 'ORDER BY' keyword and associated columns or expressions. 
	''' For example: <c>strOrderBy = "[fldID] ASC, [fldDescription] DESC"</c></param>
	''' <param name="scConnection">The <c>SqlConnection</c> to use to retrieve the data. Must be a valid and open <c>SqlConnection</c></param>
	''' <param name="stTransaction">The transaction to be included in the Sql Command</param>
	''' <param name="aspParams">Parameter array of Sql Parameters for the Where clause</param>
	''' <remarks>This method will fill the table with all of the database values.</remarks>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		Try
			Dim strWhere As New System.Collections.Generic.List(Of String)
			Dim strSelect As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], " & _
			"[fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods]"
			For Each sp As SqlClient.SqlParameter In aspParams
				If Not sp.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				End If

				' A String value means a LIKE test with the caller's wildcards. Any other value is
				' compared with =.
				If TypeOf (sp.Value) Is String Then
					strWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] LIKE " & sp.ParameterName)
				Else
					strWhere.Add("[" & sp.ParameterName.Trim(CChar("@")) & "] = " & sp.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then
				strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If
			' strOrderBy is added as SQL text.
			strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

			' The transaction is passed in so the command can run on a connection with a pending
			' local transaction.
			Using sqCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
				sqCommand.CommandTimeout = 30
				sqCommand.Parameters.AddRange(aspParams)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(sqCommand)
					sdaAdapter.Fill(dsDataSet, "DryGoods")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
		End Try

	End Sub
#End Region

#Region " Fill "
	''' <summary>
	''' Retrieves a database record by its KeyField into the specified <c>DataSet</c>.
	''' </summary>
	''' <param name="dsDataSet">The <c>DataSet</c> to be updated.</param>
	''' <param name="scConnection">The <c>SqlConnection</c> to use to retrieve the data. Must be a valid and open <c>SqlConnection</c></param>
	''' <param name="stTransaction">The transaction to be included in the Sql Command</param>
	''' <param name="strfldDryGoodCode">A <c>String</c> expression which must be set as the value of the KeyField to be retrieved.</param>
	''' <remarks>Since this table should contain one and only one row for the specified field expression, 
	''' the "DryGoods" table will only contain one row at most when this method returns.</remarks>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldDryGoodCode As String)
		Try
			Dim strSelect As String = "SELECT [fldDryGoodCode], [fldDryGoodDescription], [fldDryGoodPrice], [fldDryGoodLevel], " & _
			"[fldDryGoodMinLevel], [fldDryGoodReorderLevel], [fldDryGoodActive], [fldUnitMeasure], [fldSupplierCode], [fldDryGoodReadLEvel] FROM [DryGoods] WHERE " & _
			"[fldDryGoodCode] = @fldDryGoodCode"

			' The transaction is passed in so the command can run on a connection with a pending
			' local transaction.
			Using sqCommand As New SqlClient.SqlCommand(strSelect, scConnection, stTransaction)
				sqCommand.CommandTimeout = 30
				' If strfldDryGoodCode is Nothing, the parameter counts as not supplied and the
				' command fails inside the transaction.
				sqCommand.Parameters.AddWithValue("@fldDryGoodCode", strfldDryGoodCode)

				Using sdaAdapter As New SqlClient.SqlDataAdapter(sqCommand)
					' Rows are added to what the "DryGoods" table already holds. A row for this
					' code stays single only if the table is empty first or has a primary key.
					sdaAdapter.Fill(dsDataSet, "DryGoods")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDryGoods.Fill: Error retrieving data from table ""DryGoods"": " & ex.Message, ex)
		End Try

	End Sub
#End Region


End Class
