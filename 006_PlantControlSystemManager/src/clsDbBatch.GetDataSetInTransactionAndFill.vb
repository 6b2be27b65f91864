Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatch

#Region "Public Methods"

	''' <summary>
	''' Gets a dataset of records from the database given a select where like clause.
	''' Acts like a Fill into a typed dataset except that this function creates the typed dataset.
	''' </summary>
	''' <param name="scConnection">An open connection to the database.</param>
	''' <param name="stTransaction">A transaction that exists in scConnection or nothing.</param>
	''' <param name="aspParams">Parameter column like, value pairs to add to a where clause.</param>
	''' <returns>Typed dataset to the "Batch" table.</returns>

	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatch
		' Each parameter adds one condition, and the conditions are joined with AND. For example
		' "@fldBatchNo" = "B%" and "@fldBatchActive" = True give "WHERE [fldBatchNo] LIKE
		' @fldBatchNo AND [fldBatchActive] = @fldBatchActive". With no parameters there is no
		' WHERE clause and every row of Batch is returned. The connection must be open. When the
		' connection has a pending local transaction, that transaction must be passed as
		' stTransaction or the fill fails.
		Try
			Dim strSQL As String
			Dim aList As New Generic.List(Of String)
			Dim sp As SqlParameter
			' Format sql statement
			strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
			' Add parameters to sql statement
			For Each sp In aspParams
				' Check for invalid parameter
				If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				'  Add parameter to where clause
				If TypeOf sp.Value Is String Then
					' The parameter name without its "@" is used as the column name, so each
					' parameter must be named after a column of Batch. A String value is matched
					' with LIKE, so the caller supplies any wildcards. "B12%" matches every batch
					' number starting with B12, and a value with no wildcards acts as an exact
					' match.
					aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
				Else
					' Every value that is not a String takes this branch, including DBNull and
					' Nothing. Numbers, dates and flags are therefore always compared with "=".
					aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next
			' Add where clause to sql statement
			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				' This is thirty seconds. A slower query raises a SqlException, which is wrapped
				' below.
				scCommand.CommandTimeout = 30
				' After this call the parameters belong to this command's collection. Passing the
				' same SqlParameter instances to another call makes AddRange throw, and that error
				' comes back wrapped in an ApplicationException.
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(scCommand)
					Dim dsData As New clsDsBatch()
					' The typed dataset is created new for each call, so the result holds only the
					' rows from this query. No rows found gives an empty table, not an error.
					daAdapter.Fill(dsData, "Batch")
					Return dsData
				End Using
			End Using
		Catch Exp As Threading.ThreadAbortException
			' ThreadAbortException is caught first and rethrown unchanged so an abort is never
			' wrapped. This catch must stay above the general one, which would otherwise take it.
			Throw
		Catch Exp As Exception
			' Every failure leaves here as an ApplicationException with the original exception as
			' InnerException. That includes the missing "@" check, whose own ApplicationException
			' ends up nested one level down.
			Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & Exp.Message, Exp)
		End Try
	End Function


	''' <summary>
	''' Gets a dataset of records from the database given an order by clause and a select where like clause.
	''' Acts like a Fill method on a typed dataset except this method creates the typed dataset.
	''' </summary>
	''' <param name="strOrderBy">An SQL order by clause containing the column names by which to order
	''' the result set (example: "col1, col2 DESC").</param>
	''' <param name="scConnection">An open connection to the database.</param>
	''' <param name="stTransaction">A transaction that exists in scConnection or nothing.</param>
	''' <param name="aspParams">Parameter column like, value pairs to add to a where clause.</param>
	''' <returns>Typed dataset to the "Batch" table.</returns>

	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatch
		' This works like GetDataSetLike, with strOrderBy added after ORDER BY as raw SQL text. It
		' must be a valid sort list such as "fldBatchDate DESC".
		Try
			Dim strSQL As String
			Dim aList As New Generic.List(Of String)
			Dim sp As SqlParameter
			' Format sql statement
			strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
			' Add parameters to sql statement
			For Each sp In aspParams
				' Check for invalid parameter
				If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				' Add parameter to where clause
				If TypeOf sp.Value Is String Then
					aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
				Else
					aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next
			' Add where clause to sql statement
			If (aList.Count > 0) Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			' Add sort order to sql statement
			strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(scCommand)
					Dim dsData As New clsDsBatch()
					daAdapter.Fill(dsData, "Batch")
					Return dsData
				End Using
			End Using
		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & Exp.Message, Exp)
		End Try
	End Function

	''' <summary>
	''' Gets a dataset of records from the database given a primary key.
	''' Acts like a Fill method on a typed dataset except that this method creates the typed dataset.
	''' </summary>
	''' <param name="scConnection">An open connection to the database.</param>
	''' <param name="stTransaction">A transaction that exists in scConnection or nothing.</param>
	''' <returns>Typed dataset to the "Batch" table.</returns>

	Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchID As Long) As clsDsBatch
		' fldBatchID is matched by equality. The dataset holds the row with that ID, or an empty
		' Batch table when there is none.
		Try
			Dim strSQL As String
			' Format sql statement
			strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] WHERE [fldBatchID] = @fldBatchID"
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				' AddWithValue infers a bigint parameter from the Long argument.
				scCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)
				Using daAdapter As New SqlDataAdapter(scCommand)
					Dim dsData As New clsDsBatch()
					daAdapter.Fill(dsData, "Batch")
					Return dsData
				End Using
			End Using
		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbBatch.GetDataSet: Error retrieving data from table ""Batch"": " & Exp.Message, Exp)
		End Try
	End Function


	''' <summary>
	''' Gets a record from a table given a primary key.
	''' </summary>
	''' <param name="scConnection">An open connection to a database.</param>
	''' <param name="stTransaction">A transaction that exists in scConnection or nothing.</param>
	''' <returns>Typed dataset to the "Batch" table.</returns>

	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchID As Long) As clsDsBatch
		' This runs the same query as GetDataSet by ID. The caller gets a dataset rather than a
		' row and has to check Rows.Count before reading the first row.
		Try
			Dim strSQL As String
			' Format sql statement
			strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] WHERE [fldBatchID] = @fldBatchID"
			' The connection must be open. stTransaction must be the pending transaction on that
			' connection when there is one, or Nothing when there is none.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)
				Using daAdapter As New SqlDataAdapter(scCommand)
					Dim dsData As New clsDsBatch()
					daAdapter.Fill(dsData, "Batch")
					Return dsData
				End Using
			End Using
		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbBatch.GetRecord: Error retrieving data from table ""Batch"": " & Exp.Message, Exp)
		End Try

	End Function

	''' <summary>
	''' Gets a record from a table given a where clause.
	''' </summary>
	''' <param name="scConnection">An open connection to a database.</param>
	''' <param name="stTransaction">A transaction that exists in scConnection or nothing.</param>
	''' <returns>Typed dataset to the "Batch" table.</returns>

	Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatch
		' Every parameter is compared with "=", strings included. Wildcard characters in a string
		' value are therefore matched as literal text. More than one row can come back even though
		' the method is named for a single record.
		Try
			Dim strSQL As String
			Dim aList As New Generic.List(Of String)
			Dim sp As SqlParameter
			' Format sql statement
			strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
			' Add parameters to sql statement
			For Each sp In aspParams
				' Check for invalid parameter
				If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				'  Add parameter to where clause
				aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
			Next
			' Add where clause to sql statement
			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			' Since every condition uses "=", a DBNull value finds no rows. SQL equality with NULL
			' is never true under the default ANSI_NULLS setting.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(scCommand)
					Dim dsData As New clsDsBatch()
					daAdapter.Fill(dsData, "Batch")
					Return dsData
				End Using
			End Using
		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbBatch.GetRecord: Error retrieving data from table ""Batch"": " & Exp.Message, Exp)
		End Try
	End Function


	''' <summary>
	''' Gets a record from a table given a "like where clause".
	''' </summary>
	''' <param name="scConnection">An open connection to a database.</param>
	''' <param name="stTransaction">A transaction that exists in scConnection or nothing.</param>
	''' <returns>Typed dataset to the "Batch" table.</returns>

	Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatch
		' String values are matched with LIKE and all other values with "=". Several rows can
		' match, and all of them are returned.
		Try
			Dim strSQL As String
			Dim aList As New Generic.List(Of String)
			Dim sp As SqlParameter
			' Format sql statement
			strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
			' Add parameters to sql statement
			For Each sp In aspParams
				' Check for invalid parameter
				If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				'  Add parameter to where clause
				If TypeOf sp.Value Is String Then
					aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
				Else
					aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next
			' Add where clause to sql statement
			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			' Strings go through LIKE here as well, so "%" and "_" in a value act as wildcards.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using daAdapter As New SqlDataAdapter(scCommand)
					Dim dsData As New clsDsBatch()
					daAdapter.Fill(dsData, "Batch")
					Return dsData
				End Using
			End Using
		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbBatch.GetRecord: Error retrieving data from table ""Batch"": " & Exp.Message, Exp)
		End Try
	End Function

	''' <summary>
	''' Fills a dataset with records from the table.
	''' </summary>
	''' <param name="dsDataSet">Datatset to fill, passed by reference.</param>

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
		' This method opens its own connection from Connection.PcsConnectionString. The command is
		' not part of any caller's SqlTransaction.
		Try
			Dim strSQL As String
			' Format sql statement
			strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					Using daAdapter As New SqlDataAdapter(scCommand)
						' Rows are added to the "Batch" table of dsDataSet, which is created if it
						' is missing. Filling the same dataset again appends the rows. When the
						' table has a primary key, rows with matching keys are refreshed instead.
						daAdapter.Fill(dsDataSet, "Batch")
					End Using
				End Using
				' This line runs only on success. The Using block still closes the connection when
				' Fill throws.
				scConnection.Close()
			End Using
		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Fills a dataset with records from the table given an order by clause.
	''' </summary>
	''' <param name="dsDataSet">Datatset to fill, passed by reference.</param>
	''' <param name="strOrderBy">An SQL order by clause defining the sort order (example: "col1, col2 DESC").</param>

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
		' strOrderBy is added as raw SQL text after ORDER BY and must be a valid sort list. With
		' no WHERE clause, every row of Batch is read.
		Try
			Dim strSQL As String
			' Format sql statement
			strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] ORDER BY " + OrderByTerm(strOrderBy)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					Using daAdapter As New SqlDataAdapter(scCommand)
						daAdapter.Fill(dsDataSet, "Batch")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Fills a dataset with records from the table given a where clause.
	''' </summary>
	''' <param name="dsDataSet">Datatset to fill, passed by reference.</param>
	''' <param name="aspParams">Parameter column = value pairs to add to a where clause.</param>

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		' Every parameter is compared with "=", strings included, and the conditions are joined
		' with AND. With no parameters every row is read. The connection is opened here and is not
		' part of any caller's transaction.
		Try
			Dim strSQL As String
			Dim aList As New Generic.List(Of String)
			Dim sp As SqlParameter
			' Format sql statement
			strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
			' Add parameters to sql statement
			For Each sp In aspParams
				' Check for invalid parameter
				If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				'  Add parameter to where clause
				aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
			Next
			' Add where clause to sql statement
			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			' The parameter names have already been checked for "@". The same names are bound
			' below, so each name must match both a column and its placeholder.
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(scCommand)
						daAdapter.Fill(dsDataSet, "Batch")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & Exp.Message, Exp)
		End Try
	End Sub


	''' <summary>
	''' Fills a dataset with records from the table given a where clause and an order by clause.
	''' </summary>
	''' <param name="dsDataSet">Datatset to fill, passed by reference.</param>
	''' <param name="strOrderBy">An SQL order by clause defining the sort order (example: "col1, col2 DESC").</param>
	''' <param name="aspParams">Parameter column = value pairs to add to a where clause.</param>

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		' The WHERE clause is built first and strOrderBy is then added as raw SQL text. Every
		' parameter is compared with "=".
		Try
			Dim strSQL As String
			Dim aList As New Generic.List(Of String)
			Dim sp As SqlParameter
			' Format sql statement
			strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
			' Add parameters to sql statement
			For Each sp In aspParams
				' Check for invalid parameter
				If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				'  Add parameter to where clause
				aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
			Next
			' Add where clause to sql statement
			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			' Add sort order to sql statement
			strSQL &= " ORDER BY " + OrderByTerm(strOrderBy)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(scCommand)
						daAdapter.Fill(dsDataSet, "Batch")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Fills a dataset with records from the table given a like where clause.
	''' </summary>
	''' <param name="dsDataSet">Datatset to fill, passed by reference.</param>
	''' <param name="aspParams">Parameter column = value pairs to add to a where clause.</param>

	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
		' String values are matched with LIKE and other values with "=", so the caller adds
		' wildcards such as "%" to string values. With no parameters every row is read into
		' dsDataSet.
		Try
			Dim strSQL As String
			Dim aList As New Generic.List(Of String)
			Dim sp As SqlParameter
			' Format sql statement
			strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
			' Add parameters to sql statement
			For Each sp In aspParams
				' Check for invalid parameter
				If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				'  Add parameter to where clause
				If TypeOf sp.Value Is String Then
					aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
				Else
					aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next
			' Add where clause to sql statement
			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(scCommand)
						daAdapter.Fill(dsDataSet, "Batch")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & Exp.Message, Exp)
		End Try
	End Sub

	''' <summary>
	''' Fills a dataset with records from the table given a like where clause and an order by clause.
	''' </summary>
	''' <param name="dsDataSet">Datatset to fill, passed by reference.</param>
	''' <param name="strOrderBy">An SQL order by clause defining the sort order (example: "col1, col2 DESC").</param>
	''' <param name="aspParams">Parameter column = value pairs to add to a where clause.</param>

	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
		' This combines the LIKE matching of FillLike with a raw ORDER BY taken from strOrderBy.
		' The sort text comes after the WHERE clause and must be a valid sort list.
		Try
			Dim strSQL As String
			Dim aList As New Generic.List(Of String)
			Dim sp As SqlParameter
			' Format sql statement
			strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch]"
			' Add parameters to sql statement
			For Each sp In aspParams
				' Check for invalid parameter
				If sp.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
				'  Add parameter to where clause
				If TypeOf sp.Value Is String Then
					aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
				Else
					aList.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
				End If
			Next
			' Add where clause to sql statement
			If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
			' Add sort order to sql statement
			strSQL &= " ORDER BY " + OrderByTerm(strOrderBy)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using daAdapter As New SqlDataAdapter(scCommand)
						daAdapter.Fill(dsDataSet, "Batch")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & Exp.Message, Exp)
		End Try
	End Sub


	''' <summary>
	''' Fills a dataset with a record from the table given the a primary key.
	''' </summary>
	''' <param name="dsDataSet">Datatset to fill, passed by reference.</param>

	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldBatchID As Long)
		' This adds the row with the given fldBatchID to dsDataSet, or nothing when no row has
		' that ID. Rows already in the dataset are kept.
		Try
			Dim strSQL As String
			' Format sql statement
			strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] WHERE [fldBatchID] = @fldBatchID"
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)
					Using daAdapter As New SqlDataAdapter(scCommand)
						daAdapter.Fill(dsDataSet, "Batch")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & Exp.Message, Exp)
		End Try
	End Sub


	''' <summary>
	''' Fills a dataset with a record from the table given a primary key and an order by clause.
	''' </summary>
	''' <param name="dsDataSet">Datatset to fill, passed by reference.</param>
	''' <param name="strOrderBy">An SQL order by clause defining the sort order (example: "col1, col2 DESC").</param>

	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldBatchID As Long)
		' The ORDER BY text follows the WHERE on fldBatchID and must still be valid SQL even
		' though at most the rows with that ID are returned.
		Try
			Dim strSQL As String
			' Format sql statement
			strSQL = "SELECT [fldBatchID], [fldBatchNo], [fldBatchDate], [fldBatchDescription], [fldBatchComment], [fldBatchService], [fldSpecieCode], [fldBatchCount], [fldBatchWeight], [fldBatchProcessed], [fldBatchFreight], [fldBatchLocationID], [fldBatchColour], [fldBatchActive], [fldBatchOperator], [fldBatchOverheads] FROM [Batch] WHERE [fldBatchID] = @fldBatchID ORDER BY " + OrderByTerm(strOrderBy)
			Using scConnection As New SqlConnection(Connection.PcsConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddWithValue("@fldBatchID", lngfldBatchID)
					Using daAdapter As New SqlDataAdapter(scCommand)
						daAdapter.Fill(dsDataSet, "Batch")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch Exp As Threading.ThreadAbortException
			Throw
		Catch Exp As Exception
			Throw New ApplicationException("clsDbBatch.Fill: Error retrieving data from table ""Batch"": " & Exp.Message, Exp)
		End Try
	End Sub

#End Region

End Class
