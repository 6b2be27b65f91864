Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbTransactionState
	
	''' <summary> Updates a record in the TransactionState table.
	''' </summary>
	''' <param name="scConnection">An open, valid SqlConnection object.</param>
	''' <param name="lngfldTransactionStateID">Primary key.</param>
	''' <param name="aspParams">Zero or more SqlParameters of field data to update.</param>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldTransactionStateID As Long, _
		ParamArray ByVal aspParams() As SqlParameter)
		
		Dim strSql As String
		Dim strFldValues As New List(Of String)
		
		Try
		
			For Each spParam As SqlParameter In aspParams
				' This check runs before any SQL is built. The exception it throws is caught by
				' the Catch below and rewrapped with the method name.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The parameter name doubles as the column name. For example,
				' "@fldTransactionStateActive" becomes "[fldTransactionStateActive] =
				' @fldTransactionStateActive", so each name must match a TransactionState column
				' once the '@' is removed.
				strFldValues.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next spParam
			
			' With no parameters there is nothing to set, so nothing is updated.
			If strFldValues.Count = 0 Then Exit Sub
			strSql = "UPDATE [TransactionState] SET " & String.Join(", ", strFldValues.ToArray()) & " WHERE [fldTransactionStateID] = @fldTransactionStateID"
			
			' No transaction is attached here, so scConnection must not have a pending local
			' transaction. SqlClient refuses to run a command without one on such a connection;
			' use the overloads that take a SqlTransaction instead.
			Using cmCommand As New SqlCommand(strSql, scConnection)
				' The timeout is 30 seconds. A timeout arrives as SqlException and is wrapped by
				' the Catch below.
				cmCommand.CommandTimeout = 30
				' The key is added under @fldTransactionStateID before the caller's parameters, so
				' aspParams must not use that name too.
				cmCommand.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = lngfldTransactionStateID
				cmCommand.Parameters.AddRange(aspParams)
				
				' The affected-row count is ignored, so an ID that matches no row updates nothing
				' and raises no error.
				cmCommand.ExecuteNonQuery()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged so it is not wrapped like the other
			' errors below.
			Throw
		Catch ex As Exception
			' All other failures, including the '@' check above and command timeouts, reach the
			' caller as ApplicationException with the original as InnerException.
			Throw New ApplicationException("clsDbTransactionState.Update: Error updating record in table ""TransactionState"": " & ex.Message, ex)
		End Try
		
	End Sub
	
	''' <summary> Updates a record in the TransactionState table.
	''' </summary>
	''' <param name="scConnection">An open, valid SqlConnection object that has a transaction to be committed or rolled back.</param>
	''' <param name="stTransaction">A valid, pending SQL transaction.</param>
	''' <param name="lngfldTransactionStateID">Primary key.</param>
	''' <param name="strfldTransactionStateDescription">Value to update.</param>
	''' <param name="blnfldTransactionStateActive">Value to update.</param>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
		ByVal lngfldTransactionStateID As Long, _
		ByVal strfldTransactionStateDescription As String, _
		ByVal blnfldTransactionStateActive As Boolean)
		
		Try
			
			Dim strSql As String = "UPDATE [TransactionState] SET [fldTransactionStateDescription] = @fldTransactionStateDescription, [fldTransactionStateActive] = @fldTransactionStateActive WHERE [fldTransactionStateID] = @fldTransactionStateID"
			
			' The command must carry stTransaction because SqlClient will not execute on a
			' connection with a pending transaction otherwise. The change is only kept once the
			' caller commits.
			Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = lngfldTransactionStateID
				' VarChar without a size takes its length from the value. A Nothing description
				' leaves the parameter unsupplied rather than NULL, and the command then fails.
				cmCommand.Parameters.Add("@fldTransactionStateDescription", SqlDbType.VarChar).Value = strfldTransactionStateDescription
				cmCommand.Parameters.Add("@fldTransactionStateActive", SqlDbType.Bit).Value = blnfldTransactionStateActive
				
				' As in the other overloads, an unknown ID updates zero rows without an error.
				cmCommand.ExecuteNonQuery()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransactionState.Update: Error updating record in table ""TransactionState"": " & ex.Message, ex)
		End Try
		
	End Sub
	
	''' <summary> Updates a record in the TransactionState table.
	''' </summary>
	''' <param name="scConnection">An open, valid SqlConnection object that has a transaction to be committed or rolled back.</param>
	''' <param name="stTransaction">A valid, pending SQL transaction.</param>
	''' <param name="drRow">A DataRow containing all the field data to be updated.</param>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
		ByVal drRow As clsDrTransactionState)
		
		Try
			
			Dim strSql As String = "UPDATE [TransactionState] SET [fldTransactionStateDescription] = @fldTransactionStateDescription, [fldTransactionStateActive] = @fldTransactionStateActive WHERE [fldTransactionStateID] = @fldTransactionStateID"
			
			Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				' Values come from the row's current version, and DBNull.Value passes through as
				' NULL. The row's RowState is not changed here.
				cmCommand.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = drRow(FieldNamefldTransactionStateID)
				cmCommand.Parameters.Add("@fldTransactionStateDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldTransactionStateDescription)
				cmCommand.Parameters.Add("@fldTransactionStateActive", SqlDbType.Bit).Value = drRow(FieldNamefldTransactionStateActive)
				
				cmCommand.ExecuteNonQuery()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransactionState.Update: Error updating record in table ""TransactionState"": " & ex.Message, ex)
		End Try
		
	End Sub
	
	''' <summary> Updates a record in the TransactionState table.
	''' </summary>
	''' <param name="scConnection">An open, valid SqlConnection object that has a transaction to be committed or rolled back.</param>
	''' <param name="stTransaction">A valid, pending SQL transaction.</param>
	''' <param name="lngfldTransactionStateID">Primary key.</param>
	''' <param name="aspParams">Zero or more SqlParameters of field data to update.</param>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
		ByVal lngfldTransactionStateID As Long, _
		ParamArray ByVal aspParams() As SqlParameter)
		
		Dim strSql As String
		Dim strFldValues As New List(Of String)
		
		Try
		
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' As in the non-transactional overload, each name minus its '@' must be a column.
				' For example, "@fldTransactionStateDescription" sets
				' [fldTransactionStateDescription].
				strFldValues.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next spParam
			
			' Same rule: an empty aspParams updates nothing.
			If strFldValues.Count = 0 Then Exit Sub
			strSql = "UPDATE [TransactionState] SET " & String.Join(", ", strFldValues.ToArray()) & " WHERE [fldTransactionStateID] = @fldTransactionStateID"
			
			Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				' As above, aspParams must not repeat @fldTransactionStateID, since the key is
				' already added under that name.
				cmCommand.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = lngfldTransactionStateID
				cmCommand.Parameters.AddRange(aspParams)
				
				cmCommand.ExecuteNonQuery()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransactionState.Update: Error updating record in table ""TransactionState"": " & ex.Message, ex)
		End Try
		
	End Sub
	
	''' <summary> Gets a single record from the TransactionState table as a clsDrTransactionState object.
	''' </summary>
	''' <returns>A clsDrTransactionState object containing all retrieved data (or Nothing on no rows returned).</returns>
	Friend Shared Function GetDataRow() As clsDrTransactionState
		
		' The function variable starts as Nothing, so an empty result returns Nothing rather than
		' throwing.
		GetDataRow = Nothing
		
		Try
			
			' With no WHERE or ORDER BY, the row returned is whichever the server sends first. SQL
			' guarantees no order, so the choice among several rows is not stable.
			Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"
			
			' Each read opens its own connection from Connection.PcsConnectionString, so reads
			' never run inside a transaction passed to the Update overloads.
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				
				Using cmCommand As New SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					
					Using adp As New SqlDataAdapter(cmCommand)
						
						Using dt As New clsDtTransactionState
							' Fill loads every matching row even though only the first is kept.
							adp.Fill(dt)
							
							If dt.Rows.Count > 0 Then
								' The cast relies on clsDtTransactionState creating
								' clsDrTransactionState rows. Otherwise InvalidCastException is
								' thrown and wrapped below.
								GetDataRow = CType(dt.Rows(0), clsDrTransactionState)
							End If
						End Using
						
					End Using
				End Using
				
				cnConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransactionState.GetDataRow: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
		End Try
		
	End Function
	
	''' <summary> Gets a single record from the TransactionState table as clsDrTransactionState object.
	''' </summary>
	''' <param name="aspParams">Zero or more SqlParameters to match e.g. @Field1, myObject.Field1, _
	''' @Field2, myObject.Field2.
	''' </param>
	''' <returns>A clsDrTransactionState object containing all retrieved data (or Nothing on no rows returned).</returns>
	Friend Shared Function GetDataRow(ParamArray ByVal aspParams() As SqlParameter) As clsDrTransactionState
		
		GetDataRow = Nothing
		
		Try
			
			Dim strSql As String
			Dim strWhere As New List(Of String)
			
			strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"
			
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				' Trim removes '@' from both ends of the name, so "@fldTransactionStateID" filters
				' on [fldTransactionStateID].
				strWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next
			If strWhere.Count > 0 Then
				' Filters are ANDed. For example, two parameters give "WHERE
				' [fldTransactionStateActive] = @fldTransactionStateActive AND
				' [fldTransactionStateDescription] = @fldTransactionStateDescription". With no
				' parameters there is no WHERE, and the first row of the whole table is returned.
				strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If
			
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				
				Using cmCommand As New SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					' The caller's parameter objects are attached as they are, so their names must
					' match the placeholders built into the WHERE clause above.
					cmCommand.Parameters.AddRange(aspParams)
					
					Using adp As New SqlDataAdapter(cmCommand)
						
						Using dt As New clsDtTransactionState
							adp.Fill(dt)
							
							If dt.Rows.Count > 0 Then
								GetDataRow = CType(dt.Rows(0), clsDrTransactionState)
							End If
						End Using
						
					End Using
				End Using
				
				cnConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransactionState.GetDataRow: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
		End Try
		
	End Function
	
	''' <summary> Gets a single record from the TransactionState table as a clsDrTransactionState object using a LIKE for strings.
	''' </summary>
	''' <param name="aspParams">Zero or more SqlParameters to match e.g. @Field1, myObject.Field1, _
	''' @Field2, myObject.Field2.
	''' </param>
	''' <returns>A clsDrTransactionState object containing all retrieved data (or Nothing on no rows returned).</returns>
	Friend Shared Function GetDataRowLike(ParamArray ByVal aspParams() As SqlParameter) As clsDrTransactionState
		
		GetDataRowLike = Nothing
		
		Try
			
			Dim strSql As String
			Dim strWhere As New List(Of String)
			
			strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"
			
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The operator is chosen from the runtime type of Value, not from SqlDbType. Only
				' a String value gets LIKE, so wildcards such as '%' must be inside the value
				' itself. DBNull or Nothing takes the "=" branch, which matches no row under
				' default ANSI_NULLS.
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next spParam
			
			If strWhere.Count > 0 Then
				strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If
			
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				
				Using cmCommand As New SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddRange(aspParams)
					
					Using adp As New SqlDataAdapter(cmCommand)
						
						Using dt As New clsDtTransactionState
							adp.Fill(dt)
							
							If dt.Rows.Count > 0 Then
								GetDataRowLike = CType(dt.Rows(0), clsDrTransactionState)
							End If
						End Using
					End Using
				End Using
				
				cnConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransactionState.GetDataRow: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
		End Try
		
	End Function
	
	''' <summary> Gets a single record from the TransactionState table as a clsDrTransactionState object.
	''' </summary>
	''' <param name="lngfldTransactionStateID">Retrieves the row containing this value.</param>
	''' <returns>A clsDrTransactionState object containing all retrieved data (or Nothing on no rows returned).</returns>
	Friend Shared Function GetDataRow(ByVal lngfldTransactionStateID As Long) As clsDrTransactionState
		
		GetDataRow = Nothing
		
		Try
			
			Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState] WHERE [fldTransactionStateID] = @fldTransactionStateID"
			
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				
				Using cmCommand As New SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					' AddWithValue infers BigInt from the Long argument, matching the explicit
					' type used by the Update overloads.
					cmCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)
					
					Using adp As New SqlDataAdapter(cmCommand)
						
						Using dt As New clsDtTransactionState
							adp.Fill(dt)
							
							If dt.Rows.Count > 0 Then
								GetDataRow = CType(dt.Rows(0), clsDrTransactionState)
							End If
						End Using
						
					End Using
				End Using
				
				cnConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransactionState.GetDataRow: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
		End Try
		
	End Function
	
	''' <summary> Gets all records from the TransactionState table as a clsDtTransactionState object.
	''' </summary>
	''' <returns>A clsDtTransactionState object containing the retrieved records (or an empty table on no records returned).</returns>
	Friend Shared Function GetDataTable() As clsDtTransactionState
		
		Try
			
			Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"
			
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				
				Using cmCommand As New SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					
					Using adp As New SqlDataAdapter(cmCommand)
						' The table is created before Fill. If Fill throws, the Catch rethrows, so
						' a partly filled table is never returned. No matching rows yields an
						' empty table, never Nothing.
						GetDataTable = New clsDtTransactionState
						adp.Fill(GetDataTable)
						
					End Using
				End Using
				
				cnConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
		End Try
		
	End Function
	
	''' <summary> Gets all records from the TransactionState table in specified sort order as a clsDtTransactionState object.
	''' </summary>
	''' <returns>A clsDtTransactionState object containing the retrieved records (or an empty table on no records returned).</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtTransactionState
		
		Try
			
			' strOrderBy is appended verbatim, so it must be the body of an ORDER BY clause such
			' as "fldTransactionStateDescription DESC".
			Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState] ORDER BY " & OrderByTerm(strOrderBy)
			
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				
				Using cmCommand As New SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					
					Using adp As New SqlDataAdapter(cmCommand)
						GetDataTableSort = New clsDtTransactionState
						adp.Fill(GetDataTableSort)
						
					End Using
				End Using
				
				cnConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
		End Try
		
	End Function
	
	''' <summary> Gets all records from the TransactionState table as a clsDtTransactionState object.
	''' </summary>
	''' <param name="aspParams">Zero or more SqlParameters to match e.g. @Field1, myObject.Field1, _
	''' @Field2, myObject.Field2.
	''' </param>
	''' <returns>A clsDtTransactionState object containing the retrieved records (or an empty table on no records returned).</returns>
	Friend Shared Function GetDataTable(ParamArray ByVal aspParams() As SqlParameter) As clsDtTransactionState
		
		Try
			
			Dim strSql As String
			Dim strWhere As New List(Of String)
			
			strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"
			
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				strWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next
			' With no parameters this returns the whole table; otherwise every filter must match.
			If strWhere.Count > 0 Then
				strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				
				Using cmCommand As New SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddRange(aspParams)
					
					Using adp As New SqlDataAdapter(cmCommand)
						GetDataTable = New clsDtTransactionState
						adp.Fill(GetDataTable)
						
					End Using
				End Using
				
				cnConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
		End Try
		
	End Function
	
	''' <summary> Gets all records from the TransactionState table as a clsDtTransactionState object in 
	''' specified sort order.</summary>
	''' <param name="strOrderBy">A valid ORDER BY clause, excluding the words 'ORDER BY'.</param>
	''' <param name="aspParams">Zero or more SqlParameters to match e.g. @Field1, myObject.Field1, _
	''' @Field2, myObject.Field2.
	''' </param>
	''' <returns>A clsDtTransactionState object containing the retrieved records (or an empty table on no records returned).</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ParamArray ByVal aspParams() As SqlParameter) As clsDtTransactionState
		
		Try
			
			Dim strSql As String
			Dim strWhere As New List(Of String)
			
			strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"
			
			For Each spParameter As SqlParameter In aspParams
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If
				strWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
			Next
			If strWhere.Count > 0 Then
				strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			' ORDER BY has to follow WHERE, so this append must stay after the filter is built.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
			
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				
				Using cmCommand As New SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddRange(aspParams)
					
					Using adp As New SqlDataAdapter(cmCommand)
						GetDataTableSort = New clsDtTransactionState
						adp.Fill(GetDataTableSort)
						
					End Using
				End Using
				
				cnConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
		End Try
		
	End Function
	
	''' <summary> Gets records from the TransactionState table as a clsDtTransactionState object using LIKE on strings.
	''' </summary>
	''' <param name="aspParams">Zero or more SqlParameters to match e.g. @Field1, myObject.Field1, _
	''' @Field2, myObject.Field2.
	''' </param>
	''' <returns>A clsDtTransactionState object containing the retrieved records (or an empty table on no records returned).</returns>
	Friend Shared Function GetDataTableLike(ParamArray ByVal aspParams() As SqlParameter) As clsDtTransactionState
		
		Try
			
			Dim strSql As String
			Dim strWhere As New List(Of String)
			
			strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"
			
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Same rule as GetDataRowLike: only String values get LIKE, and any wildcards must
				' be inside the value.
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next spParam
			
			If strWhere.Count > 0 Then
				strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If

			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				
				Using cmCommand As New SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddRange(aspParams)
					
					Using adp As New SqlDataAdapter(cmCommand)
						GetDataTableLike = New clsDtTransactionState
						adp.Fill(GetDataTableLike)
						
					End Using
				End Using
				
				cnConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
		End Try
		
	End Function
	
	''' <summary> Gets records from the TransactionState table as a clsDtTransactionState object in specified sort order using LIKE on strings.</summary>
	''' <param name="strOrderBy">A valid ORDER BY clause, excluding the words 'ORDER BY'.</param>
	''' <param name="aspParams">Zero or more SqlParameters to match e.g. @Field1, myObject.Field1, _
	''' @Field2, myObject.Field2.
	''' </param>
	''' <returns>A clsDtTransactionState object containing the retrieved records (or an empty table on no records returned).</returns>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ParamArray ByVal aspParams() As SqlParameter) As clsDtTransactionState
		
		Try
			
			Dim strSql As String
			Dim strWhere As New List(Of String)
			
			strSql = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"
			
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Same rule again: the runtime type of Value picks LIKE or "=", and DBNull takes
				' "=".
				If TypeOf spParam.Value Is String Then
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next spParam
			
			If strWhere.Count > 0 Then
				strSql &= " WHERE " & Join(strWhere.ToArray, " AND ")
			End If
			
			' Same ordering rule: ORDER BY is appended only after the WHERE clause.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				
				Using cmCommand As New SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddRange(aspParams)
					
					Using adp As New SqlDataAdapter(cmCommand)
						GetDataTableLikeSort = New clsDtTransactionState
						adp.Fill(GetDataTableLikeSort)
						
					End Using
				End Using
				
				cnConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
		End Try
		
	End Function
	
	''' <summary> Gets all records from the TransactionState table as a clsDtTransactionState object.
	''' </summary>
	''' <param name="lngfldTransactionStateID">Retrieves the row containing this value.</param>
	''' <returns>A clsDtTransactionState object containing the retrieved records (or an empty table on no records returned).</returns>
	Friend Shared Function GetDataTable(ByVal lngfldTransactionStateID As Long) As clsDtTransactionState
		
		Try
			
			Dim strSql As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState] WHERE [fldTransactionStateID] = @fldTransactionStateID"
			
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				
				Using cmCommand As New SqlCommand(strSql, cnConnection)
					cmCommand.CommandTimeout = 30
					' Filtering on the primary key gives at most one row, but the result is still
					' returned as a table.
					cmCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)
					
					Using adp As New SqlDataAdapter(cmCommand)
						GetDataTable = New clsDtTransactionState
						adp.Fill(GetDataTable)
						
					End Using
				End Using
				
				cnConnection.Close()
			End Using
			
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
		End Try
		
	End Function
	
End Class
