' Reads rows of the CustomerOEM table into typed tables, typed data sets or single rows; each
' method builds a SELECT of the same three columns and narrows it by an ID, by caller-supplied
' SqlParameters or not at all. Parameter-based methods turn each parameter name, minus its '@',
' into a column test joined with AND, and the Like variants use LIKE for string values. Sort
' variants append an ORDER BY that ValidateOrderBy must accept first. Most methods open and
' dispose their own connection from modGlobals.Connection.PcsConnectionString, while GetDataRow
' runs on the connection the caller passes. Failures other than thread aborts reach the caller
' wrapped in an ApplicationException whose message carries a method name.
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbCustomerOEM
	
	''' <summary>
	''' Returns a typed table holding the rows whose fldCustomerOEMID equals the argument; with no
	''' match the table comes back empty rather than Nothing.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal lngfldCustomerOEMID As Long) As clsDtCustomerOEM
		
		Dim strSQL As String
		
		' A ThreadAbortException passes through untouched, while any other failure, including a
		' failed Open or Fill, is rethrown as the ApplicationException below.
		Try
			
			'Form the SQL SELECT string
			strSQL = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM] WHERE [fldCustomerOEMID] = @fldCustomerOEMID"

			' Each call gets its own connection, which the Using block disposes even when the
			' method leaves through Return or an exception.
			Using scnPCS As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnPCS.Open()
				Using cmdPCS As New SqlCommand(strSQL, scnPCS)
					' Thirty seconds, after which the command fails and the failure is wrapped by
					' the catch below.
					cmdPCS.CommandTimeout = 30
					' AddWithValue infers the SQL type from the Long argument, so the ID travels
					' as a parameter value instead of being spliced into the SQL text.
					cmdPCS.Parameters.AddWithValue("@fldCustomerOEMID",  lngfldCustomerOEMID)
					Using daPCS As New SqlDataAdapter(cmdPCS)
						Dim dtPCS As New clsDtCustomerOEM
						daPCS.Fill(dtPCS)
						' Returning inside the Using blocks disposes the adapter, command and
						' connection first; the table is not in a Using, so the filled data stays
						' usable by the caller.
						Return dtPCS
					End Using
				End Using
				scnPCS.Close()
			End Using

		Catch exERR As Threading.ThreadAbortException	'Do not process - expected exception
			'Re-throw the exception for .NET

			Throw

		Catch exERR As Exception	'Process unexpected exceptions
			
			' Wrapping keeps exERR as InnerException, so the original SQL error and its stack stay
			' reachable for callers that unwrap it.
			Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: Error retrieving data from table ""CustomerOEM"": " & exERR.Message, exERR)

		End Try

	End Function


	''' <summary>
	''' Same query as GetDataTable plus an ORDER BY; the sort text is checked by ValidateOrderBy
	''' while the string is built, so a rejected sort throws before any connection opens and reaches
	''' the caller wrapped by the catch below.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldCustomerOEMID As Long) As clsDtCustomerOEM
		
		Dim strSQL As String
		
		Try
			
			'Form the SQL SELECT string
			strSQL = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM] WHERE [fldCustomerOEMID] = @fldCustomerOEMID ORDER BY " & ValidateOrderBy(strOrderBy)

			Using scnPCS As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnPCS.Open()
				Using cmdPCS As New SqlCommand(strSQL, scnPCS)
					cmdPCS.CommandTimeout = 30
					cmdPCS.Parameters.AddWithValue("@fldCustomerOEMID",  lngfldCustomerOEMID)
					Using daPCS As New SqlDataAdapter(cmdPCS)
						Dim dtPCS As New clsDtCustomerOEM
						daPCS.Fill(dtPCS)
						Return dtPCS
					End Using
				End Using
				scnPCS.Close()
			End Using

		Catch exERR As Threading.ThreadAbortException	'Do not process - expected exception
			'Re-throw the exception for .NET

			Throw

		Catch exERR As Exception	'Process unexpected exceptions
			
			Throw New ApplicationException("clsDbCustomerOEM.GetDataTable: Error retrieving data from table ""CustomerOEM"": " & exERR.Message, exERR)

		End Try

	End Function


	''' <summary>
	''' Loads every row of CustomerOEM, unfiltered and in whatever order the server returns, into a
	''' new typed data set.
	''' </summary>
	Friend Shared Function GetDataSet() As clsDsCustomerOEM
		
		Dim strSQL As String
		
		Try
			
			'Form the SQL SELECT string
			strSQL = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"

			Using scnPCS As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnPCS.Open()
				Using cmdPCS As New SqlCommand(strSQL, scnPCS)
					cmdPCS.CommandTimeout = 30
					Using daPCS As New SqlDataAdapter(cmdPCS)
						Dim dsPCS As New clsDsCustomerOEM
						' Naming the source table makes Fill load into the data set's CustomerOEM
						' table instead of a default-named one.
						daPCS.Fill(dsPCS, "CustomerOEM")
						Return dsPCS
					End Using
				End Using
				scnPCS.Close()
			End Using

		Catch exERR As Threading.ThreadAbortException	'Do not process - expected exception
			'Re-throw the exception for .NET

			Throw

		Catch exERR As Exception	'Process unexpected exceptions
			
			Throw New ApplicationException("clsDbCustomerOEM.GetDataSet: Error retrieving data from table ""CustomerOEM"": " & exERR.Message, exERR)

		End Try

	End Function
	
	
	''' <summary>
	''' Unfiltered read like GetDataSet with an ORDER BY; the sort text is spliced into the SQL,
	''' which is why it must pass ValidateOrderBy.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsCustomerOEM
		
		Dim strSQL As String
		
		Try
			
			'Form the SQL SELECT string
			strSQL = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM] ORDER BY " & ValidateOrderBy(strOrderBy)

			Using scnPCS As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnPCS.Open()
				Using cmdPCS As New SqlCommand(strSQL, scnPCS)
					cmdPCS.CommandTimeout = 30
					Using daPCS As New SqlDataAdapter(cmdPCS)
						Dim dsPCS As New clsDsCustomerOEM
						daPCS.Fill(dsPCS, "CustomerOEM")
						Return dsPCS
					End Using
				End Using
				scnPCS.Close()
			End Using

		Catch exERR As Threading.ThreadAbortException	'Do not process - expected exception
			'Re-throw the exception for .NET

			Throw

		Catch exERR As Exception	'Process unexpected exceptions
			
			Throw New ApplicationException("clsDbCustomerOEM.GetDataSet: Error retrieving data from table ""CustomerOEM"": " & exERR.Message, exERR)

		End Try

	End Function
	
	Friend Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDsCustomerOEM
		
		Dim strSQL As String
		
		Try
			
			'Form the SQL SELECT string
			Dim lstWhere As New List(Of String)
			Dim aspParam As SqlParameter

			strSQL = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
			
			'Setup the WHERE clause if parameters were sent to the call
			For Each aspParam In aspParams
				' The same name serves as the placeholder in the SQL and, once its '@' is trimmed,
				' as the column name; one bad name aborts the whole call before the connection
				' opens.
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				Else
					' Trim removes '@' from both ends of the name, so the bracketed part is the
					' bare column name.
					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				' Added only when at least one parameter arrived, so an empty ParamArray leaves a
				' plain SELECT.
				strSQL += " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using scnPCS As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnPCS.Open()
				Using cmdPCS As New SqlCommand(strSQL, scnPCS)
					cmdPCS.CommandTimeout = 30
					' The caller's own parameter objects are attached, so their names match the
					' placeholders built above; AddRange rejects a SqlParameter already held by
					' another command's collection, so each call needs fresh parameter instances.
					cmdPCS.Parameters.AddRange(aspParams)
					Using daPCS As New SqlDataAdapter(cmdPCS)
						Dim dsPCS As New clsDsCustomerOEM
						daPCS.Fill(dsPCS, "CustomerOEM")
						Return dsPCS
					End Using
				End Using
				scnPCS.Close()
			End Using

		Catch exERR As Threading.ThreadAbortException	'Do not process - expected exception
			'Re-throw the exception for .NET

			Throw

		Catch exERR As Exception	'Process unexpected exceptions
			
			Throw New ApplicationException("clsDbCustomerOEM.GetDataSet: Error retrieving data from table ""CustomerOEM"": " & exERR.Message, exERR)

		End Try
		
	End Function

	''' <summary>
	''' Parameter filter as in GetDataSet(ParamArray) with a validated ORDER BY; strOrderBy comes
	''' first because a ParamArray must be the last parameter.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsCustomerOEM
		
		Dim strSQL As String
		
		Try
			
			'Form the SQL SELECT string
			Dim lstWhere As New List(Of String)
			Dim aspParam As SqlParameter

			strSQL = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
			
			'Setup the WHERE clause if parameters were sent to the call
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				Else
					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				strSQL += " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			' Appended after the optional WHERE to keep valid clause order; e.g.
			' @fldCustomerOEMActive and sort "fldCustomerOEMDescription DESC" give WHERE
			' [fldCustomerOEMActive] = @fldCustomerOEMActive ORDER BY fldCustomerOEMDescription
			' DESC.
			strSQL += " ORDER BY " & ValidateOrderBy(strOrderBy)

			Using scnPCS As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnPCS.Open()
				Using cmdPCS As New SqlCommand(strSQL, scnPCS)
					cmdPCS.CommandTimeout = 30
					cmdPCS.Parameters.AddRange(aspParams)
					Using daPCS As New SqlDataAdapter(cmdPCS)
						Dim dsPCS As New clsDsCustomerOEM
						daPCS.Fill(dsPCS, "CustomerOEM")
						Return dsPCS
					End Using
				End Using
				scnPCS.Close()
			End Using

		Catch exERR As Threading.ThreadAbortException	'Do not process - expected exception
			'Re-throw the exception for .NET

			Throw

		Catch exERR As Exception	'Process unexpected exceptions
			
			Throw New ApplicationException("clsDbCustomerOEM.GetDataSet: Error retrieving data from table ""CustomerOEM"": " & exERR.Message, exERR)

		End Try
		
	End Function
	
	Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlParameter) As clsDsCustomerOEM
		
		Dim strSQL As String
		
		Try
			
			'Form the SQL SELECT string
			Dim lstWhere As New List(Of String)
			Dim aspParam As SqlParameter

			strSQL = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
			
			'Setup the WHERE clause if parameters were sent to the call
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				Else
					' The choice follows the runtime type of Value: a Nothing or DBNull value is
					' not a String and gets '=', as do numbers and Booleans.
					If TypeOf aspParam.Value Is String Then
						lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
					Else
						lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
					End If
				End If
			Next

			If lstWhere.Count > 0 Then
				strSQL += " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			Using scnPCS As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnPCS.Open()
				Using cmdPCS As New SqlCommand(strSQL, scnPCS)
					cmdPCS.CommandTimeout = 30
					cmdPCS.Parameters.AddRange(aspParams)
					Using daPCS As New SqlDataAdapter(cmdPCS)
						Dim dsPCS As New clsDsCustomerOEM
						daPCS.Fill(dsPCS, "CustomerOEM")
						Return dsPCS
					End Using
				End Using
				scnPCS.Close()
			End Using

		Catch exERR As Threading.ThreadAbortException	'Do not process - expected exception
			'Re-throw the exception for .NET

			Throw

		Catch exERR As Exception	'Process unexpected exceptions
			
			Throw New ApplicationException("clsDbCustomerOEM.GetDataSet: Error retrieving data from table ""CustomerOEM"": " & exERR.Message, exERR)

		End Try
		
	End Function

	''' <summary>
	''' Combines the LIKE filtering of GetDataSetLike with a validated ORDER BY placed after the
	''' WHERE clause.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsCustomerOEM
		
		Dim strSQL As String
		
		Try
			
			'Form the SQL SELECT string
			Dim lstWhere As New List(Of String)
			Dim aspParam As SqlParameter

			strSQL = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
			
			'Setup the WHERE clause if parameters were sent to the call
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				Else
					If TypeOf aspParam.Value Is String Then
						lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
					Else
						lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
					End If
				End If
			Next

			If lstWhere.Count > 0 Then
				strSQL += " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			' Validation runs after the WHERE list is built, so a bad parameter name is reported
			' before a bad sort.
			strSQL += " ORDER BY " & ValidateOrderBy(strOrderBy)

			Using scnPCS As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnPCS.Open()
				Using cmdPCS As New SqlCommand(strSQL, scnPCS)
					cmdPCS.CommandTimeout = 30
					cmdPCS.Parameters.AddRange(aspParams)
					Using daPCS As New SqlDataAdapter(cmdPCS)
						Dim dsPCS As New clsDsCustomerOEM
						daPCS.Fill(dsPCS, "CustomerOEM")
						Return dsPCS
					End Using
				End Using
				scnPCS.Close()
			End Using

		Catch exERR As Threading.ThreadAbortException	'Do not process - expected exception
			'Re-throw the exception for .NET

			Throw

		Catch exERR As Exception	'Process unexpected exceptions
			
			Throw New ApplicationException("clsDbCustomerOEM.GetDataSet: Error retrieving data from table ""CustomerOEM"": " & exERR.Message, exERR)

		End Try
		
	End Function


	''' <summary>
	''' Runs the same single-ID query as GetDataTable but returns the rows inside the typed data
	''' set's CustomerOEM table.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal lngfldCustomerOEMID As Long) As clsDsCustomerOEM
		
		Dim strSQL As String
		
		Try
			
			'Form the SQL SELECT string
			strSQL = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM] WHERE [fldCustomerOEMID] = @fldCustomerOEMID"

			Using scnPCS As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnPCS.Open()
				Using cmdPCS As New SqlCommand(strSQL, scnPCS)
					cmdPCS.CommandTimeout = 30
					cmdPCS.Parameters.AddWithValue("@fldCustomerOEMID",  lngfldCustomerOEMID)
					Using daPCS As New SqlDataAdapter(cmdPCS)
						Dim dsPCS As New clsDsCustomerOEM
						daPCS.Fill(dsPCS, "CustomerOEM")
						Return dsPCS
					End Using
				End Using
				scnPCS.Close()
			End Using

		Catch exERR As Threading.ThreadAbortException	'Do not process - expected exception
			'Re-throw the exception for .NET

			Throw

		Catch exERR As Exception	'Process unexpected exceptions
			
			Throw New ApplicationException("clsDbCustomerOEM.GetDataSet: Error retrieving data from table ""CustomerOEM"": " & exERR.Message, exERR)

		End Try

	End Function


	''' <summary>
	''' ID filter plus validated sort, returned as a data set; the sort only affects the result when
	''' more than one row shares the ID.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldCustomerOEMID As Long) As clsDsCustomerOEM
		
		Dim strSQL As String
		
		Try
			
			'Form the SQL SELECT string
			strSQL = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM] WHERE [fldCustomerOEMID] = @fldCustomerOEMID ORDER BY " & ValidateOrderBy(strOrderBy)

			Using scnPCS As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnPCS.Open()
				Using cmdPCS As New SqlCommand(strSQL, scnPCS)
					cmdPCS.CommandTimeout = 30
					cmdPCS.Parameters.AddWithValue("@fldCustomerOEMID",  lngfldCustomerOEMID)
					Using daPCS As New SqlDataAdapter(cmdPCS)
						Dim dsPCS As New clsDsCustomerOEM
						daPCS.Fill(dsPCS, "CustomerOEM")
						Return dsPCS
					End Using
				End Using
				scnPCS.Close()
			End Using

		Catch exERR As Threading.ThreadAbortException	'Do not process - expected exception
			'Re-throw the exception for .NET

			Throw

		Catch exERR As Exception	'Process unexpected exceptions
			
			Throw New ApplicationException("clsDbCustomerOEM.GetDataSet: Error retrieving data from table ""CustomerOEM"": " & exERR.Message, exERR)

		End Try

	End Function


	''' <summary>
	''' Runs the same query as GetDataSet(Long); an unmatched ID gives an empty CustomerOEM table
	''' rather than an error.
	''' </summary>
	Friend Shared Function GetRecord(ByVal lngfldCustomerOEMID As Long) As clsDsCustomerOEM
		
		Dim strSQL As String
		
		Try
			
			'Form the SQL SELECT string
			strSQL = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM] WHERE [fldCustomerOEMID] = @fldCustomerOEMID"

			Using scnPCS As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnPCS.Open()
				Using cmdPCS As New SqlCommand(strSQL, scnPCS)
					cmdPCS.CommandTimeout = 30
					cmdPCS.Parameters.AddWithValue("@fldCustomerOEMID",  lngfldCustomerOEMID)
					Using daPCS As New SqlDataAdapter(cmdPCS)
						Dim dsPCS As New clsDsCustomerOEM
						daPCS.Fill(dsPCS, "CustomerOEM")
						Return dsPCS
					End Using
				End Using
				scnPCS.Close()
			End Using

		Catch exERR As Threading.ThreadAbortException	'Do not process - expected exception
			'Re-throw the exception for .NET

			Throw

		Catch exERR As Exception	'Process unexpected exceptions
			
			Throw New ApplicationException("clsDbCustomerOEM.GetRecord: Error retrieving data from table ""CustomerOEM"": " & exERR.Message, exERR)

		End Try

	End Function
	
	''' <summary>
	''' Equality filter built exactly as in GetDataSet(ParamArray); only the method name in a
	''' wrapped error message differs.
	''' </summary>
	Friend Shared Function GetRecord(ParamArray aspParams() As SqlParameter) As clsDsCustomerOEM
		
		Dim strSQL As String
		
		Try
			
			'Form the SQL SELECT string
			Dim lstWhere As New List(Of String)
			Dim aspParam As SqlParameter

			strSQL = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
			
			'Setup the WHERE clause if parameters were sent to the call
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				Else
					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				strSQL += " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			Using scnPCS As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnPCS.Open()
				Using cmdPCS As New SqlCommand(strSQL, scnPCS)
					cmdPCS.CommandTimeout = 30
					cmdPCS.Parameters.AddRange(aspParams)
					Using daPCS As New SqlDataAdapter(cmdPCS)
						Dim dsPCS As New clsDsCustomerOEM
						daPCS.Fill(dsPCS, "CustomerOEM")
						Return dsPCS
					End Using
				End Using
				scnPCS.Close()
			End Using

		Catch exERR As Threading.ThreadAbortException	'Do not process - expected exception
			'Re-throw the exception for .NET

			Throw

		Catch exERR As Exception	'Process unexpected exceptions
			
			Throw New ApplicationException("clsDbCustomerOEM.GetRecord: Error retrieving data from table ""CustomerOEM"": " & exERR.Message, exERR)

		End Try
		
	End Function
	
	''' <summary>
	''' LIKE or equality filter built exactly as in GetDataSetLike, with GetRecord named in any
	''' wrapped error message.
	''' </summary>
	Friend Shared Function GetRecordLike(ParamArray aspParams() As SqlParameter) As clsDsCustomerOEM
		
		Dim strSQL As String
		
		Try
			
			'Form the SQL SELECT string
			Dim lstWhere As New List(Of String)
			Dim aspParam As SqlParameter

			strSQL = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
			
			'Setup the WHERE clause if parameters were sent to the call
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				Else
					If TypeOf aspParam.Value Is String Then
						lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
					Else
						lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
					End If
				End If
			Next

			If lstWhere.Count > 0 Then
				strSQL += " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			Using scnPCS As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scnPCS.Open()
				Using cmdPCS As New SqlCommand(strSQL, scnPCS)
					cmdPCS.CommandTimeout = 30
					cmdPCS.Parameters.AddRange(aspParams)
					Using daPCS As New SqlDataAdapter(cmdPCS)
						Dim dsPCS As New clsDsCustomerOEM
						daPCS.Fill(dsPCS, "CustomerOEM")
						Return dsPCS
					End Using
				End Using
				scnPCS.Close()
			End Using

		Catch exERR As Threading.ThreadAbortException	'Do not process - expected exception
			'Re-throw the exception for .NET

			Throw

		Catch exERR As Exception	'Process unexpected exceptions
			
			Throw New ApplicationException("clsDbCustomerOEM.GetRecord: Error retrieving data from table ""CustomerOEM"": " & exERR.Message, exERR)

		End Try
		
	End Function

	''' <summary>
	''' Returns the first row of the whole table, or Nothing when it is empty; without ORDER BY the
	''' server decides which row comes first.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection as SqlConnection) As clsDrCustomerOEM

		Dim drCustomerOEM As clsDrCustomerOEM = Nothing
		Dim strSQL As String
		
		Try
			
			'Form the SQL SELECT string
			strSQL = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
			' Runs on the caller's connection and never opens, closes or disposes it;
			' SqlDataAdapter.Fill opens a closed connection for the fill and closes it again, and
			' leaves an open one open.
			Using cmdPCS As New SqlCommand(strSQL, scConnection)
					cmdPCS.CommandTimeout = 30
					Using daPCS As New SqlDataAdapter(cmdPCS)
						Using dtPCS As New clsDtCustomerOEM
							daPCS.Fill(dtPCS)
							If dtPCS.Rows.Count > 0 Then
								' The cast relies on the typed table creating clsDrCustomerOEM
								' rows; if it did not, the InvalidCastException would be wrapped
								' by the catch below.
								drCustomerOEM = CType(dtPCS.Rows(0), clsDrCustomerOEM)
							End If
						End Using
					End Using
				End Using

		Catch exERR As Threading.ThreadAbortException	'Do not process - expected exception
			'Re-throw the exception for .NET

			Throw

		Catch exERR As Exception	'Process unexpected exceptions
			
			Throw New ApplicationException("clsDbCustomerOEM.GetDataRow: Error retrieving data from table ""CustomerOEM"": " & exERR.Message, exERR)

		End Try
		' Reached only after a successful fill; Nothing means no row was found.
		Return drCustomerOEM

	End Function	

	''' <summary>
	''' Same equality filter as GetDataSet(ParamArray), run on the caller's connection, keeping only
	''' the first matching row.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection as SqlConnection, ParamArray aspParams() As SqlParameter) As clsDrCustomerOEM

		Dim drCustomerOEM As clsDrCustomerOEM = Nothing
		Dim strSQL As String
		
		Try
			
			'Form the SQL SELECT string
			Dim lstWhere As New List(Of String)
			Dim aspParam As SqlParameter

			strSQL = "SELECT [fldCustomerOEMID], [fldCustomerOEMDescription], [fldCustomerOEMActive] FROM [CustomerOEM]"
			
			'Setup the WHERE clause if parameters were sent to the call
			For Each aspParam In aspParams
				If Not aspParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
				Else
					lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
				End If
			Next

			If lstWhere.Count > 0 Then
				strSQL += " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If

			' No Open here: the caller owns the connection's state and lifetime, as in the other
			' GetDataRow.
			Using cmdPCS As New SqlCommand(strSQL, scConnection)
				cmdPCS.CommandTimeout = 30
				cmdPCS.Parameters.AddRange(aspParams)
				Using daPCS As New SqlDataAdapter(cmdPCS)
					Using dtPCS As New clsDtCustomerOEM
						daPCS.Fill(dtPCS)
						' Only the first matching row is returned; any further matches are not.
						If dtPCS.Rows.Count > 0 Then
							drCustomerOEM = CType(dtPCS.Rows(0), clsDrCustomerOEM)
						End If
					End Using
				End Using
			End Using

		Catch exERR As Threading.ThreadAbortException	'Do not process - expected exception
			'Re-throw the exception for .NET

			Throw

		Catch exERR As Exception	'Process unexpected exceptions
			
			Throw New ApplicationException("clsDbCustomerOEM.GetDataRow: Error retrieving data from table ""CustomerOEM"": " & exERR.Message, exERR)

		End Try
		Return drCustomerOEM

	End Function	

	''' <summary>
	''' Whitelist check for text that is concatenated into ORDER BY, since a sort cannot be passed
	''' as a SqlParameter. Nothing throws here; an empty string throws below, since splitting it
	''' yields one empty item that fails the pattern.
	''' </summary>
	Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String

		'Allow only the table's own columns, each with an optional sort direction
		If strOrderBy Is Nothing Then
			Throw New ApplicationException("Invalid ORDER BY clause.")
		End If

		' Each comma-separated item is tested alone, so a trailing comma produces an empty item
		' and the whole clause is rejected.
		For Each strItem As String In strOrderBy.Split(","c)
			' An item may carry an optional CustomerOEM qualifier, brackets around the names,
			' surrounding spaces and ASC or DESC, matched regardless of case; e.g. "
			' [CustomerOEM].[fldCustomerOEMID] desc" passes, while "fldCustomerOEMID; SELECT 1" or
			' an unknown column fails.
			If Not Regex.IsMatch(strItem, "^\s*(\[?CustomerOEM\]?\.)?\[?(fldCustomerOEMID|fldCustomerOEMDescription|fldCustomerOEMActive)\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If
		Next

		' Returned unchanged, so the SQL receives exactly the text that was checked, spacing and
		' case included.
		Return strOrderBy

	End Function

End Class
