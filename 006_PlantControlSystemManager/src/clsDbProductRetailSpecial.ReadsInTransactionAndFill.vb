' Reads rows of the ProductRetailSpecial table into typed DataTable and DataSet objects, running
' each query on a connection and transaction the caller supplies, except Fill, which opens its own
' connection. Each reader builds a SELECT of the same thirteen columns. It may narrow that SELECT
' with a WHERE clause built from fixed key arguments or from caller-supplied SqlParameters, and
' may append an ORDER BY built from CheckOrderBy. A SqlDataAdapter then fills a new typed
' container under the table name ProductRetailSpecial. Any failure except a thread abort is
' rethrown as an ApplicationException that names the method and carries the original exception as
' InnerException.
Option Strict On

Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbProductRetailSpecial

	''' <summary>
	''' Holds the same thirteen column names, in the same order, as every SELECT list below; keep it
	''' in step with them when a column is added, renamed or removed.
	''' </summary>
	Private Shared ReadOnly astrSortColumns As String() = {"fldProductCode", "fldProductRetailSpecialCompanyID", "fldProductRetailSpecialStartDate", "fldProductRetailSpecialEndDate", "fldProductRetailSpecialPrice", "fldProductRetailSpecialDateDependent", "fldProductRetailSpecialActive", "fldProductRetailSpecialCost", "ProductRetailNormalPrice", "ProductRetailNormalCost", "ProductRetailSpecialPrice", "ProductRetailSpecialCost", "ProductRetailSpecialModified"}

#Region "GetDataTable"

	''' <summary>
	''' Returns the rows whose product code and company ID both equal the arguments, as a typed
	''' DataTable. The query runs inside stTransaction, so it sees that transaction's own
	''' uncommitted changes. The caller keeps ownership of the connection and transaction, since
	''' nothing here opens, commits or closes them. When no row matches, an empty table comes back,
	''' not Nothing.
	''' </summary>
	Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long) As clsDtProductRetailSpecial
		Try
			Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"
			' Passing stTransaction is required when the connection has a pending local
			' transaction; SqlClient refuses to execute a command whose Transaction does not match
			' it.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				' Allows the query 30 seconds; a timeout raises a SqlException that the general
				' Catch below wraps.
				scCommand.CommandTimeout = 30
				' AddWithValue infers the SQL type from the .NET type, so the String becomes an
				' nvarchar parameter and the Long a bigint one; the values travel as parameters,
				' never as SQL text.
				scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
				Using daDataAdapter As New SqlDataAdapter(scCommand)
					Dim dtDataTable As New clsDtProductRetailSpecial
					' Fill adds every returned row to the new table; the adapter opens and closes
					' the connection itself only if it was closed, so a caller's open connection
					' stays open afterwards.
					daDataAdapter.Fill(dtDataTable)
					' Returning from inside the Using blocks still disposes the adapter and the
					' command before the caller receives the table.
					Return dtDataTable
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' Rethrowing a thread abort unchanged keeps it from being wrapped by the general Catch
			' below, so it still surfaces as the same exception type.
			Throw
		Catch ex As Exception
			' Wraps every other failure, including SQL errors and timeouts, in an
			' ApplicationException whose message starts with the method and table name and ends
			' with the original message; the original stays available as InnerException.
			Throw New System.ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Same key filter as GetDataTable, with the result of CheckOrderBy(strOrderBy) appended after
	''' ORDER BY, so rows arrive in the table already sorted. The ORDER BY text is concatenated into
	''' the SQL rather than passed as a parameter, because SQL Server does not accept column names
	''' as parameters.
	''' </summary>
	Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long) As clsDtProductRetailSpecial
		Try
			Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID ORDER BY " & CheckOrderBy(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
				Using daDataAdapter As New SqlDataAdapter(scCommand)
					Dim dtDataTable As New clsDtProductRetailSpecial
					daDataAdapter.Fill(dtDataTable)
					Return dtDataTable
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductRetailSpecial.GetDataTable: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

#End Region

#Region "GetDataSet"

	''' <summary>Fills a typed dataset.</summary>
	''' <remarks>The structure of the table in the database must match with the typed dataset, otherwise an exception will be fired.</remarks>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProductRetailSpecial
		' With no WHERE clause the whole table is read in one round trip, so the returned dataset
		' grows with the table.
		Try
			Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using daDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsProductRetailSpecial
					' The table name argument maps the result onto the dataset's
					' ProductRetailSpecial table; without it the adapter would target a table
					' named Table, and the typed table would stay empty.
					daDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Fills a typed dataset.</summary>
	''' <remarks>The structure of the table in the database must match with the typed dataset, otherwise an exception will be fired.</remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProductRetailSpecial
		Try
			' Sorted variant of the unfiltered read: the result of CheckOrderBy follows ORDER BY
			' directly, so that string must form a valid ORDER BY list on its own.
			Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] ORDER BY " & CheckOrderBy(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using daDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsProductRetailSpecial
					daDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Fills a typed dataset. The SQL parameters will be used as 
	''' filter criteria in the SELECT-statement.</summary>
	''' <remarks>The structure of the table in the database must match with the typed dataset, otherwise an exception will be fired.</remarks>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsProductRetailSpecial
		' Builds the WHERE clause from the parameters themselves. Each parameter name, minus its
		' @, is used as the column name, so callers must name their parameters after real columns
		' of the table.
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim Criteria As New List(Of String)

			strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"
			' Example: parameters @fldProductCode = 'A1' and @fldProductRetailSpecialActive = True
			' give WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialActive] =
			' @fldProductRetailSpecialActive.
			For Each aspParam In aspParams
				' Rejects a name without a leading @ before any SQL runs. The general Catch below
				' catches this ApplicationException and wraps it again, so callers see it as the
				' InnerException.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Trim removes every @ from both ends of the name, not just the first one. The
				' column is bracketed so that names with spaces or reserved words still parse. The
				' placeholder keeps its @ so that it binds to the matching SqlParameter.
				Criteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next


			' With no parameters the WHERE clause is left off entirely and every row of the table
			' is returned.
			If Criteria.Count > 0 Then
				' Joining with AND means a row must satisfy every criterion; these overloads
				' cannot express OR between columns.
				strSQL &= " WHERE " & Join(Criteria.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' The same SqlParameter objects are attached to the command, so their names must
				' match the placeholders written into the SQL above. SqlClient rejects a
				' SqlParameter that still belongs to another command's collection.
				scCommand.Parameters.AddRange(aspParams)
				Using daDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsProductRetailSpecial
					daDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Fills a typed dataset and sorts it. 
	''' The SQL parameters will be used as filter criteria in the SELECT-statement.</summary>
	''' <remarks>The structure of the table in the database must match with the typed dataset, otherwise an exception will be fired.</remarks>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsProductRetailSpecial
		' Same parameter-built filter as the ParamArray GetDataSet, followed by ORDER BY. The
		' WHERE clause must be appended first, since SQL requires WHERE before ORDER BY.
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim Criteria As New List(Of String)

			strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				Criteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next


			If Criteria.Count > 0 Then
				strSQL &= " WHERE " & Join(Criteria.ToArray, " AND ")
			End If
			' ORDER BY is appended whether or not any criteria were added, so when no parameters
			' are passed it sorts the full table.
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsProductRetailSpecial
					daDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Fills a typed dataset. The filtering syntax 'SELECT * FROM x WHERE x.y LIKE z' is used.</summary>
	''' <remarks>The structure of the table in the database must match with the typed dataset, otherwise an exception will be fired.</remarks>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsProductRetailSpecial
		' String-valued parameters are compared with LIKE, so the caller supplies wildcards such
		' as % or _ inside the value. All other values, including DBNull and Nothing, fall back to
		' =.
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim Criteria As New List(Of String)

			strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				' Example: @fldProductCode = 'AB%' and @fldProductRetailSpecialCompanyID = 3L
				' yield WHERE [fldProductCode] LIKE @fldProductCode AND
				' [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID, which
				' matches every code starting with AB for company 3.
				If TypeOf aspParam.Value Is String Then
					' A string without wildcards still matches only that value. Characters such as
					' % or [ inside it act as pattern syntax rather than literal characters.
					Criteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					Criteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next


			If Criteria.Count > 0 Then
				strSQL &= " WHERE " & Join(Criteria.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsProductRetailSpecial
					daDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>Fills a typed dataset and sorts it. The filtering syntax 'SELECT * FROM x WHERE x.y LIKE z' is used.</summary>
	''' <remarks>The structure of the table in the database must match with the typed dataset, otherwise an exception will be fired.</remarks>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsProductRetailSpecial
		' Combines the LIKE filter of GetDataSetLike with the ORDER BY step of GetDataSetSort, in
		' that order.
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim Criteria As New List(Of String)

			strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				If TypeOf aspParam.Value Is String Then
					Criteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					Criteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next


			If Criteria.Count > 0 Then
				strSQL &= " WHERE " & Join(Criteria.ToArray, " AND ")
			End If
			strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsProductRetailSpecial
					daDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

#End Region

#Region "GetDataSet with specific parameters"

	''' <summary>
	''' Same query and parameters as GetDataTable, but the rows land in the ProductRetailSpecial
	''' table of a new typed dataset, for callers that need a DataSet rather than a lone table.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long) As clsDsProductRetailSpecial
		Try
			Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30

				' Add SqlParameters with appopriate values

				scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)

				Using daDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsProductRetailSpecial
					' Fill the DataSet with a table name Of the base table
					daDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductRetailSpecial.GetDataSet: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

#End Region

#Region "GetRecord"

	''' <summary>
	''' Runs the same key query as the key-based GetDataSet. A missing record yields a dataset whose
	''' ProductRetailSpecial table has no rows, so callers check the row count rather than testing
	''' for Nothing.
	''' </summary>
	Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal lngfldProductRetailSpecialCompanyID As Long) As clsDsProductRetailSpecial
		Try
			Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial] WHERE [fldProductCode] = @fldProductCode AND [fldProductRetailSpecialCompanyID] = @fldProductRetailSpecialCompanyID"
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
				scCommand.Parameters.AddWithValue("@fldProductRetailSpecialCompanyID", lngfldProductRetailSpecialCompanyID)
				Using daDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsProductRetailSpecial
					daDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductRetailSpecial.GetRecord: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Any combination of columns can identify the record, and the result is not limited to one
	''' row. A filter on non-key columns can return many rows, and passing no parameters returns the
	''' whole table.
	''' </summary>
	Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsProductRetailSpecial
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim Criteria As New List(Of String)

			strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				Criteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
			Next


			If Criteria.Count > 0 Then
				strSQL &= " WHERE " & Join(Criteria.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsProductRetailSpecial
					daDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductRetailSpecial.GetRecord: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' LIKE counterpart of the ParamArray GetRecord, built the same way as GetDataSetLike; with a
	''' wildcard in a string value the result can hold several rows.
	''' </summary>
	Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As clsDsProductRetailSpecial
		Try
			Dim strSQL As String
			Dim aspParam As SqlParameter
			Dim Criteria As New List(Of String)

			strSQL = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				End If
				If TypeOf aspParam.Value Is String Then
					Criteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
				Else
					Criteria.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next


			If Criteria.Count > 0 Then
				strSQL &= " WHERE " & Join(Criteria.ToArray, " AND ")
			End If

			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daDataAdapter As New SqlDataAdapter(scCommand)
					Dim dsDataSet As New clsDsProductRetailSpecial
					daDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
					Return dsDataSet
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbProductRetailSpecial.GetRecord: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Function

#End Region

#Region "Fill"

	''' <summary>
	''' Loads the whole table into a caller-supplied DataSet of any type, opening its own connection
	''' from modGlobals.Connection.PcsConnectionString, so it runs outside any transaction the
	''' caller holds. Rows are added to whatever the dataset already holds under
	''' ProductRetailSpecial. If that table has a primary key, incoming rows with an existing key
	''' refresh the existing row instead of duplicating it.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		Try
			Dim strSQL As String = "SELECT [fldProductCode], [fldProductRetailSpecialCompanyID], [fldProductRetailSpecialStartDate], [fldProductRetailSpecialEndDate], [fldProductRetailSpecialPrice], [fldProductRetailSpecialDateDependent], [fldProductRetailSpecialActive], [fldProductRetailSpecialCost], [ProductRetailNormalPrice], [ProductRetailNormalCost], [ProductRetailSpecialPrice], [ProductRetailSpecialCost], [ProductRetailSpecialModified] FROM [ProductRetailSpecial]"
			' The Using block disposes the connection on every exit path, including an exception
			' thrown during Open or Fill.
			Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					Using daDataAdapter As New SqlDataAdapter(scCommand)
						' Fill the DataSet with a table name of the base table
						daDataAdapter.Fill(dsDataSet, "ProductRetailSpecial")
					End Using
				End Using

				' Close runs only when Fill succeeds; on an exception, the Dispose at the end of
				' the Using block closes the connection instead.
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Unlike the readers above, this wrapping also covers failures to open the connection,
			' because Open sits inside the Try.
			Throw New System.ApplicationException("clsDbProductRetailSpecial.Fill: Error retrieving data from table ""ProductRetailSpecial"": " & ex.Message, ex)
		End Try
	End Sub

#End Region

End Class
