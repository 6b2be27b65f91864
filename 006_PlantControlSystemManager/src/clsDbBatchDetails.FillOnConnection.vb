Option Strict Off
Option Explicit On
Imports System.Data.SqlClient


Imports PlantControlSystemManager.GlobalVariables
Imports PlantControlSystemManager.clsGlobal
Imports PlantControlSystemManager.clsPlant

Partial Friend NotInheritable Class clsDbBatchDetails

	''' <summary>
	''' Fill method for the BatchDetails table. Contains the most generic form of the select statement.
	''' </summary>
	''' <param name="dsDataSet">Dataset that will contain the selected records.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
		Try
			' The column order here sets the column order of a DataTable that Fill creates. Every
			' overload uses the same list, so all of them yield the same table shape.
			Dim strSql As String = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

			Using sqlcmd As New SqlCommand(strSql, scConnection)
				' The timeout is in seconds. A query that runs longer raises a SqlException, which
				' the handler below wraps.
				sqlcmd.CommandTimeout = 30

				Using sqlda As New SqlDataAdapter(sqlcmd)
					' Fill adds rows to the "BatchDetails" table in the dataset and creates that
					' table from the column list if it is missing. Rows already there are kept. If
					' the table has a primary key, rows with the same key are updated; otherwise
					' they are appended. A closed connection is opened for the call and closed
					' again afterwards.
					sqlda.Fill(dsDataSet, "BatchDetails")
				End Using	'sqlda
			End Using	'sqlcmd
		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so that it does not become an
			' ApplicationException like other errors. The runtime would re-raise it at the end of
			' the handler anyway.
			Throw
		Catch ex As Exception
			' Every overload uses the same "clsDbBatchDetails.Fill" prefix, so the message does
			' not identify which overload failed. The original exception is kept as
			' InnerException.
			Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Fills the dataset with the data from the select statement, sorting the data.
	''' </summary>
	''' <param name="dsDataSet">Dataset that will contain the selected records.</param>
	''' <param name="strOrderBy">Order by clause.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
		Try
			Dim strSql As String = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] ORDER BY " & CheckBatchDetailsOrderBy(strOrderBy)

			Using sqlcmd As New SqlCommand(strSql, scConnection)
				sqlcmd.CommandTimeout = 30

				Using sqlda As New SqlDataAdapter(sqlcmd)
					sqlda.Fill(dsDataSet, "BatchDetails")
				End Using
			End Using	'sqlcmd
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Fill method for the BatchDetails table. Selects the records based on a variable number of parameters.  
	''' </summary>
	''' <param name="dsDataSet">Dataset that will contain the selected records.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String = ""
			Dim objParameter As SqlParameter
			Dim nameValueCollection As New List(Of String)
			strSql = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

			' If no parameters are passed, the list stays empty, no WHERE clause is added, and
			' every row of the table is loaded. If Nothing is passed explicitly instead of an
			' array, the loop fails and the error surfaces as the ApplicationException below.
			For Each objParameter In aspParams
				' The '@' is required because the untrimmed name is used as the placeholder in the
				' SQL text. A name without it would not bind to the added parameter.
				If Not objParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParameter.ParameterName)
				End If
				' Trim strips every leading and trailing '@', so "@fldKillNumber" becomes the
				' condition "[fldKillNumber] = @fldKillNumber". The parameter name without '@'
				' must be the exact column name, because the same string serves as both column and
				' placeholder.
				nameValueCollection.Add("[" & objParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParameter.ParameterName)
			Next
			If (nameValueCollection.Count > 0) Then
				' All conditions are combined with AND, so every parameter narrows the result. Two
				' parameters @fldBatchID and @fldSizeID give "WHERE [fldBatchID] = @fldBatchID AND
				' [fldSizeID] = @fldSizeID".
				strSql &= " WHERE " & Join(nameValueCollection.ToArray(), " AND ")
			End If

			Using sqlcmd As New SqlCommand(strSql, scConnection)
				sqlcmd.CommandTimeout = 30

				' SqlParameter objects join this command's collection. A parameter that already
				' belongs to another command's collection makes AddRange throw, so each call needs
				' parameter objects not attached elsewhere. Each name must also be unique within
				' one call, since every name is declared to the server once per placeholder.
				sqlcmd.Parameters.AddRange(aspParams)
				Using sqlda As New SqlDataAdapter(sqlcmd)
					sqlda.Fill(dsDataSet, "BatchDetails")
				End Using

			End Using	'sqlcmd
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Fills the dataset with the data from the select statement, sorting the data.  
	''' </summary>
	''' <param name="dsDataSet">Dataset that will contain the selected records.</param>
	''' <param name="strOrderBy">Order by clause.</param>
	''' <param name="scConnection">Database connection to use.</param>
	''' <param name="aspParams">Variable number of parameters used to create the where clause on the Select as name value pairs.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String = ""
			Dim objParameter As SqlParameter
			Dim nameValueCollection As New List(Of String)
			strSql = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

			For Each objParameter In aspParams
				If Not objParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParameter.ParameterName)
				End If
				nameValueCollection.Add("[" & objParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParameter.ParameterName)
			Next
			If nameValueCollection.Count > 0 Then
				strSql &= " WHERE " & Join(nameValueCollection.ToArray(), " AND ")
			End If
			' ORDER BY is appended only after the optional WHERE clause, because SQL requires that
			' order. The sort clause is checked here, after the parameter names have been
			' validated.
			strSql &= " ORDER BY " & CheckBatchDetailsOrderBy(strOrderBy)
			
			Using sqlcmd As New SqlCommand(strSql, scConnection)
				sqlcmd.CommandTimeout = 30
				
				sqlcmd.Parameters.AddRange(aspParams)
				Using sqlda As New SqlDataAdapter(sqlcmd)
					sqlda.Fill(dsDataSet, "BatchDetails")
				End Using
				
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Fill method for the BatchDetails table. Selects the records based on a variable number of parameters.
	''' </summary>
	''' <param name="dsDataSet">Dataset that will contain the selected records.</param>
	''' <param name="scConnection">Database connection to use.</param>
	''' <param name="aspParams">Variable number of parameters used to create the where clause on the Select as name value pairs.</param>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String = ""
			Dim objParameter As SqlParameter
			Dim nameValueCollection As New List(Of String)
			strSql = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

			For Each objParameter In aspParams
				If Not objParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParameter.ParameterName)
				End If
				' Only values that are .NET Strings use LIKE, so '%' and '_' in the value act as
				' wildcards. "12%" matches every value starting with 12. Numbers, dates and DBNull
				' values still compare with "=".
				If TypeOf (objParameter.Value) Is String Then
					nameValueCollection.Add("[" & objParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParameter.ParameterName)
				Else
					nameValueCollection.Add("[" & objParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParameter.ParameterName)
				End If
			Next
			If nameValueCollection.Count > 0 Then
				strSql &= " WHERE " & Join(nameValueCollection.ToArray(), " AND ")
			End If

			Using sqlcmd As New SqlCommand(strSql, scConnection)
				sqlcmd.CommandTimeout = 30
				
				sqlcmd.Parameters.AddRange(aspParams)
				Using sqlda As New SqlDataAdapter(sqlcmd)
					sqlda.Fill(dsDataSet, "BatchDetails")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Fills the dataset with the data from the select statement, sorting the data.  
	''' </summary>
	''' <param name="dsDataSet">Dataset that will contain the selected records.</param>
	''' <param name="strOrderBy">Order by clause.</param>
	''' <param name="scConnection">Database connection to use.</param>
	''' <param name="aspParams">Variable number of parameters used to create the where clause on the Select as name value pairs.</param>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String = ""
			Dim objParameter As SqlParameter
			Dim nameValueCollection As New List(Of String)
			strSql = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

			For Each objParameter In aspParams
				If Not objParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParameter.ParameterName)
				End If
				' This follows the same rule as FillLike: string values are matched with LIKE and
				' wildcards apply, while all other value types use equality.
				If TypeOf (objParameter.Value) Is String Then
					nameValueCollection.Add("[" & objParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParameter.ParameterName)
				Else
					nameValueCollection.Add("[" & objParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParameter.ParameterName)
				End If
			Next
			If nameValueCollection.Count > 0 Then
				strSql &= " WHERE " & Join(nameValueCollection.ToArray(), " AND ")
			End If
			strSql &= " ORDER BY " & CheckBatchDetailsOrderBy(strOrderBy)
			
			Using sqlcmd As New SqlCommand(strSql, scConnection)
				sqlcmd.CommandTimeout = 30
				
				sqlcmd.Parameters.AddRange(aspParams)
				Using sqlda As New SqlDataAdapter(sqlcmd)
					sqlda.Fill(dsDataSet, "BatchDetails")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Fill method for the BatchDetails table. Selects records based on the primary key(s).
	''' </summary>
	''' <param name="dsDataSet">Dataset that will contain the selected records.</param>
	''' <param name="scConnection">Database connection to use.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldBatchDetailsID As Long)
		Try
			' The key is compared by equality, so at most the rows sharing this fldBatchDetailsID
			' are loaded. If no row matches, the dataset is left with no new rows and no error is
			' raised.
			Dim strSql As String = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"

			Using sqlcmd As New SqlCommand(strSql, scConnection)
				sqlcmd.CommandTimeout = 30

				' AddWithValue infers the SQL type from the .NET type, so a Long is sent as
				' bigint.
				sqlcmd.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)
				Using sqlda As New SqlDataAdapter(sqlcmd)
					sqlda.Fill(dsDataSet, "BatchDetails")
				End Using				'sqlda
			End Using		'sqlcmd
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Fills the dataset with the data from the select statement, filtering on the keys and sorting the data.  
	''' </summary>
	''' <param name="dsDataSet">Dataset that will contain the selected records.</param>
	''' <param name="strOrderBy">Order by clause.</param>
	''' <param name="scConnection">Database connection to use.</param>
	''' <param name="lngfldBatchDetailsID">Parameters used to create the where clause.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldBatchDetailsID As Long)
		Try
			' Here the sort clause applies only to the rows that match the key.
			Dim strSql As String = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID ORDER BY " & CheckBatchDetailsOrderBy(strOrderBy)

			Using sqlcmd As New SqlCommand(strSql, scConnection)
				sqlcmd.CommandTimeout = 30

				sqlcmd.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)
				Using sqlda As New SqlDataAdapter(sqlcmd)
					sqlda.Fill(dsDataSet, "BatchDetails")
				End Using
			End Using	'sqlcmd

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Fill method for the BatchDetails table. Contains the most generic form of the select statement.
	''' </summary>
	''' <param name="dsDataSet">Dataset that will contain the selected records.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try
			Dim strSql As String = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

			' Passing the transaction is required when the connection has a pending local
			' transaction. Without it, SqlCommand refuses to execute. The connection must be the
			' transaction's own connection, and it is already open, so Fill leaves it open.
			Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
					sqlcmd.CommandTimeout = 30

					Using sqlda As New SqlDataAdapter(sqlcmd)
						sqlda.Fill(dsDataSet, "BatchDetails")
					End Using	'sqlda
			End Using	'sqlcmd
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Fills the dataset with the data from the select statement, sorting the data.  
	''' </summary>
	''' <param name="dsDataSet">Dataset that will contain the selected records.</param>
	''' <param name="strOrderBy">Order by clause.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try
			Dim strSql As String = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] ORDER BY " & CheckBatchDetailsOrderBy(strOrderBy)

			Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
				sqlcmd.CommandTimeout = 30

				Using sqlda As New SqlDataAdapter(sqlcmd)
					sqlda.Fill(dsDataSet, "BatchDetails")
				End Using
			End Using	'sqlcmd
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Fill method for the BatchDetails table. Selects the records based on a variable number of parameters.  
	''' </summary>
	''' <param name="dsDataSet">Dataset that will contain the selected records.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String = ""
			Dim objParameter As SqlParameter
			Dim nameValueCollection As New List(Of String)
			strSql = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

			For Each objParameter In aspParams
				If Not objParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParameter.ParameterName)
				End If
				nameValueCollection.Add("[" & objParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParameter.ParameterName)
			Next
			If (nameValueCollection.Count > 0) Then
				strSql &= " WHERE " & Join(nameValueCollection.ToArray(), " AND ")
			End If

			Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
				sqlcmd.CommandTimeout = 30

				' The same rules apply as in the non-transaction overload: each parameter must not
				' belong to another command, and each name may appear only once.
				sqlcmd.Parameters.AddRange(aspParams)
				Using sqlda As New SqlDataAdapter(sqlcmd)
					sqlda.Fill(dsDataSet, "BatchDetails")
				End Using

			End Using	'sqlcmd
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Fills the dataset with the data from the select statement, sorting the data.  
	''' </summary>
	''' <param name="dsDataSet">Dataset that will contain the selected records.</param>
	''' <param name="strOrderBy">Order by clause.</param>
	''' <param name="scConnection">Database connection to use.</param>
	''' <param name="aspParams">Variable number of parameters used to create the where clause on the Select as name value pairs.</param>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String = ""
			Dim objParameter As SqlParameter
			Dim nameValueCollection As New List(Of String)
			strSql = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

			For Each objParameter In aspParams
				If Not objParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParameter.ParameterName)
				End If
				nameValueCollection.Add("[" & objParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParameter.ParameterName)
			Next
			If nameValueCollection.Count > 0 Then
				strSql &= " WHERE " & Join(nameValueCollection.ToArray(), " AND ")
			End If
			strSql &= " ORDER BY " & CheckBatchDetailsOrderBy(strOrderBy)

			Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
				sqlcmd.CommandTimeout = 30

				sqlcmd.Parameters.AddRange(aspParams)
				Using sqlda As New SqlDataAdapter(sqlcmd)
					sqlda.Fill(dsDataSet, "BatchDetails")
				End Using

			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Fill method for the BatchDetails table. Selects the records based on a variable number of parameters.
	''' </summary>
	''' <param name="dsDataSet">Dataset that will contain the selected records.</param>
	''' <param name="scConnection">Database connection to use.</param>
	''' <param name="aspParams">Variable number of parameters used to create the where clause on the Select as name value pairs.</param>
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String = ""
			Dim objParameter As SqlParameter
			Dim nameValueCollection As New List(Of String)
			strSql = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

			For Each objParameter In aspParams
				If Not objParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParameter.ParameterName)
				End If
				' String values use LIKE with wildcards, and all other values use "=", the same as
				' the non-transaction FillLike.
				If TypeOf (objParameter.Value) Is String Then
					nameValueCollection.Add("[" & objParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParameter.ParameterName)
				Else
					nameValueCollection.Add("[" & objParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParameter.ParameterName)
				End If
			Next
			If nameValueCollection.Count > 0 Then
				strSql &= " WHERE " & Join(nameValueCollection.ToArray(), " AND ")
			End If

			Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
				sqlcmd.CommandTimeout = 30

				sqlcmd.Parameters.AddRange(aspParams)
				Using sqlda As New SqlDataAdapter(sqlcmd)
					sqlda.Fill(dsDataSet, "BatchDetails")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Fills the dataset with the data from the select statement, sorting the data.  
	''' </summary>
	''' <param name="dsDataSet">Dataset that will contain the selected records.</param>
	''' <param name="strOrderBy">Order by clause.</param>
	''' <param name="scConnection">Database connection to use.</param>
	''' <param name="aspParams">Variable number of parameters used to create the where clause on the Select as name value pairs.</param>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim strSql As String = ""
			Dim objParameter As SqlParameter
			Dim nameValueCollection As New List(Of String)
			strSql = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails]"

			For Each objParameter In aspParams
				If Not objParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParameter.ParameterName)
				End If
				If TypeOf (objParameter.Value) Is String Then
					nameValueCollection.Add("[" & objParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParameter.ParameterName)
				Else
					nameValueCollection.Add("[" & objParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParameter.ParameterName)
				End If
			Next
			If nameValueCollection.Count > 0 Then
				strSql &= " WHERE " & Join(nameValueCollection.ToArray(), " AND ")
			End If
			' The sort clause is checked and appended after the WHERE clause, the same as in the
			' other sorted overloads.
			strSql &= " ORDER BY " & CheckBatchDetailsOrderBy(strOrderBy)

			Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
				sqlcmd.CommandTimeout = 30

				sqlcmd.Parameters.AddRange(aspParams)
				Using sqlda As New SqlDataAdapter(sqlcmd)
					sqlda.Fill(dsDataSet, "BatchDetails")
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Fill method for the BatchDetails table. Selects records based on the primary key(s).
	''' </summary>
	''' <param name="dsDataSet">Dataset that will contain the selected records.</param>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchDetailsID As Long)
		Try
			Dim strSql As String = "SELECT [fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt] FROM [BatchDetails] WHERE [fldBatchDetailsID] = @fldBatchDetailsID"

			Using sqlcmd As New SqlCommand(strSql, scConnection, stTransaction)
				sqlcmd.CommandTimeout = 30

				' This is the same key lookup as the non-transaction overload, but it reads inside
				' the caller's transaction. It therefore sees that transaction's uncommitted
				' changes.
				sqlcmd.Parameters.AddWithValue("@fldBatchDetailsID", lngfldBatchDetailsID)
				Using sqlda As New SqlDataAdapter(sqlcmd)
					sqlda.Fill(dsDataSet, "BatchDetails")
				End Using			'sqlda
			End Using	'sqlcmd
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbBatchDetails.Fill: Error retrieving data from table ""BatchDetails"": " & ex.Message, ex)
		End Try
	End Sub
	
End Class
