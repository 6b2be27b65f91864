' Reads, deletes and filters rows of the LotDestination table, whose two columns are fldLotID and
' DestfldKillDestinationID. The Fill variants build a SELECT, may add a WHERE clause built from
' SqlParameter names and an ORDER BY from OrderByTerm, and then let a SqlDataAdapter load the
' results into the DataSet table named "LotDestination". The Delete variants either open their own
' connection from modGlobals.Connection.PcsConnectionString or run on a connection and optional
' transaction that the caller supplies. The Lookup functions turn the same parameter objects into
' a DataTable.Select expression over rows already in memory. ParamfldLotID and
' ParamDestfldKillDestinationID build parameters whose names fit all of these methods.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports System.Runtime.Serialization
Imports Microsoft.VisualBasic

Partial Friend NotInheritable Class clsDbLotDestination
	
	#Region " Methods "
	
	''' <summary>
	''' Loads every row with no filter. SqlDataAdapter.Fill opens a closed connection and closes it
	''' again afterwards. It appends to an existing "LotDestination" table, or creates one, so
	''' repeated calls on a table without a primary key add duplicate rows.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try
			Dim strSQL As String	'SQL command to execute.
			
            strSQL = "SELECT [fldLotID], [DestfldKillDestinationID] FROM [LotDestination]"
			
            ' Passing the transaction is required when the connection has a pending transaction,
            ' because SqlCommand refuses to run outside it.
            Using cmSql As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30

                Using adpAdapter As New SqlClient.SqlDataAdapter(cmSql)
                    adpAdapter.Fill(dsDataSet, "LotDestination")
                End Using
            End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException, and its message is appended so the
			' table name and the cause appear together.
			Throw New ApplicationException("clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Same query as the unfiltered Fill, but the ORDER BY text comes entirely from
	''' OrderByTerm(strOrderBy).
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
		Try
			Dim strSQL As String	'SQL command to execute.
			
            strSQL = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                     "FROM [LotDestination]" & _
                     " ORDER BY " & OrderByTerm(strOrderBy)
			
            Using cmSql As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30

                Using adpAdapter As New SqlClient.SqlDataAdapter(cmSql)
                    adpAdapter.Fill(dsDataSet, "LotDestination")
                End Using
            End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim lstrCriteria As New List(Of String)
			Dim lstrSQL As String	'SQL command to execute.
			Dim lspParam As SqlParameter
			
            lstrSQL = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                      "FROM [LotDestination]"
			
			For Each lspParam In aspParams
				' The name has to start with "@" because the same name serves both as the SQL
				' placeholder and, once the "@" is removed, as the column name.
				If (lspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                ' Trim removes "@" from both ends, so "@fldLotID" becomes the bracketed column
                ' [fldLotID]. The parameter name must therefore match a real column.
                lstrCriteria.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
			Next
			
			If (lstrCriteria.Count > 0) Then
				lstrSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
			End If
			
            Using cmSql As New SqlClient.SqlCommand(lstrSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                ' A SqlParameter can belong to only one command's collection at a time, so each
                ' call needs parameter objects that are not already attached elsewhere.
                cmSql.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlClient.SqlDataAdapter(cmSql)
                    adpAdapter.Fill(dsDataSet, "LotDestination")
                End Using
            End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Filtered and sorted load. The WHERE clause is appended before ORDER BY because SQL requires
	''' that order.
	''' </summary>
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim lstrCriteria As New List(Of String)
			Dim lstrSQL As String	'SQL command to execute.
			Dim lspParam As SqlParameter
			
            lstrSQL = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                      "FROM [LotDestination]"
			
			For Each lspParam In aspParams
				If (lspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                lstrCriteria.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
			Next
			
			If (lstrCriteria.Count > 0) Then
				lstrSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
			End If
			
            lstrSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			
            Using cmSql As New SqlClient.SqlCommand(lstrSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlClient.SqlDataAdapter(cmSql)
                    adpAdapter.Fill(dsDataSet, "LotDestination")
                End Using
            End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim lstrCriteria As New List(Of String)
			Dim lstrSQL As String	'SQL command to execute.
			Dim lspParam As SqlParameter
			
            lstrSQL = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                      "FROM [LotDestination]"
			
			For Each lspParam In aspParams
				If (lspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				' The test is on the runtime type of Value, so a numeric value passed as text is
				' still matched with LIKE.
				If (TypeOf lspParam.Value Is String) Then
                    lstrCriteria.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lspParam.ParameterName)
				Else
                    lstrCriteria.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
				End If
			Next
			
			If (lstrCriteria.Count > 0) Then
				lstrSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
			End If
			
            Using cmSql As New SqlCommand(lstrSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(cmSql)
                    adpAdapter.Fill(dsDataSet, "LotDestination")
                End Using
            End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Combines the LIKE and equality criteria of FillLike with the ORDER BY from OrderByTerm. The
	''' ORDER BY is appended last, after the WHERE clause.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim lstrCriteria As New List(Of String)
			Dim lstrSQL As String	'SQL command to execute.
			Dim lspParam As SqlParameter
			
            lstrSQL = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                      "FROM [LotDestination]"
			
			For Each lspParam In aspParams
				If (lspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				If (TypeOf lspParam.Value Is String) Then
                    lstrCriteria.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & lspParam.ParameterName)
				Else
                    lstrCriteria.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
				End If
			Next
			
			If (lstrCriteria.Count > 0) Then
				lstrSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
			End If
			
            lstrSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
			
            Using cmSql As New SqlCommand(lstrSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddRange(aspParams)

                Using adpAdapter As New SqlDataAdapter(cmSql)
                    adpAdapter.Fill(dsDataSet, "LotDestination")
                End Using
            End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Loads at most the rows that match both key columns. Because both values are Long,
	''' AddWithValue infers BigInt for each parameter.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLotID As Long, ByVal lngDestfldKillDestinationID As Long)
		Try
			Dim strSQL As String	'SQL command to execute.
			
            strSQL = "SELECT [fldLotID], [DestfldKillDestinationID] " & _
                     "FROM [LotDestination] " & _
                     "WHERE [fldLotID] = @fldLotID " & _
                     "AND [DestfldKillDestinationID] = @DestfldKillDestinationID"
			
            Using cmSql As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                cmSql.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)

                Using adpAdapter As New SqlClient.SqlDataAdapter(cmSql)
                    adpAdapter.Fill(dsDataSet, "LotDestination")
                End Using
            End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLotDestination.Fill: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Opens its own connection, so the delete runs outside any caller transaction and takes effect
	''' as soon as it executes.
	''' </summary>
	Friend Shared Sub Delete(ByVal lngfldLotID As Long, ByVal lngDestfldKillDestinationID As Long)
		Try
			Dim strSQL As String	'SQL command to execute.
			
            strSQL = "DELETE FROM [LotDestination] " & _
                     "WHERE [fldLotID] = @fldLotID " & _
                     "AND [DestfldKillDestinationID] = @DestfldKillDestinationID"

            ' The Using block disposes the connection even when ExecuteNonQuery throws.
            Using cnSQL As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSQL.Open()

                Using cmSql As New SqlClient.SqlCommand(strSQL, cnSQL)
                    cmSql.CommandTimeout = 30
                    cmSql.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                    cmSql.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)
                    cmSql.ExecuteNonQuery()
                End Using

                cnSQL.Close()
            End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLotDestination.Delete: Error deleting data from table ""LotDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Deletes rows by equality on each parameter, on a private connection. An empty array adds no
	''' WHERE clause, which removes every row in the table.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim lstrCriteria As New List(Of String)
			Dim lstrSQL As String	'SQL command to execute.
			Dim lspParam As SqlParameter
			
			lstrSQL = "DELETE FROM [LotDestination]"
			
            Using cnSql As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnSql.Open()

                ' The criteria are built after the connection opens. A bad parameter name throws
                ' here, and the Using block still disposes the connection.
                For Each lspParam In aspParams
                    If (lspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                    lstrCriteria.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
                Next

                If (lstrCriteria.Count > 0) Then
                    lstrSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
                End If

                Using cmSql As New SqlClient.SqlCommand(lstrSQL, cnSql)
                    cmSql.CommandTimeout = 30
                    cmSql.Parameters.AddRange(aspParams)
                    cmSql.ExecuteNonQuery()
                End Using

                cnSql.Close()
            End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLotDestination.Delete: Error deleting data from table ""LotDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Runs on the caller's connection, which must already be open, and with no transaction. If
	''' that connection has a pending transaction, SqlCommand rejects the call.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldLotID As Long, ByVal lngDestfldKillDestinationID As Long)
		Try
			Dim strSQL As String	'SQL command to execute.
			
            strSQL = "DELETE FROM [LotDestination] " & _
                     "WHERE [fldLotID] = @fldLotID " & _
                     "AND [DestfldKillDestinationID] = @DestfldKillDestinationID"
			
            Using cmSql As New SqlClient.SqlCommand(strSQL, scConnection)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                cmSql.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)
                cmSql.ExecuteNonQuery()
            End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLotDestination.Delete: Error deleting data from table ""LotDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Parameter-based delete on the caller's open connection. With no parameters, every row is
	''' deleted.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim lstrCriteria As New List(Of String)
			Dim lstrSQL As String	'SQL command to execute.
			Dim lspParam As SqlParameter
			
			lstrSQL = "DELETE FROM [LotDestination]"
			
			For Each lspParam In aspParams
				If (lspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                lstrCriteria.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
			Next
			
			If (lstrCriteria.Count > 0) Then
				lstrSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
			End If
			
            Using cmSql As New SqlClient.SqlCommand(lstrSQL, scConnection)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddRange(aspParams)
                cmSql.ExecuteNonQuery()
            End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLotDestination.Delete: Error deleting data from table ""LotDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Deletes by both key columns inside the caller's transaction. The row is removed for good
	''' only when the caller commits.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLotID As Long, ByVal lngDestfldKillDestinationID As Long)
		Try
			Dim strSQL As String	'SQL command to execute.
			
            strSQL = "DELETE FROM [LotDestination] " & _
                     "WHERE [fldLotID] = @fldLotID " & _
                     "AND [DestfldKillDestinationID] = @DestfldKillDestinationID"
			
            Using cmSql As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddWithValue("@fldLotID", lngfldLotID)
                cmSql.Parameters.AddWithValue("@DestfldKillDestinationID", lngDestfldKillDestinationID)
                cmSql.ExecuteNonQuery()
            End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLotDestination.Delete: Error deleting data from table ""LotDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Parameter-based delete inside the caller's transaction. An empty array deletes every row
	''' within that transaction.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim lstrCriteria As New List(Of String)
			Dim lstrSQL As String	'SQL command to execute.
			Dim lspParam As SqlParameter
			
			lstrSQL = "DELETE FROM [LotDestination]"
			
			For Each lspParam In aspParams
				If (lspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
                lstrCriteria.Add("[" & lspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & lspParam.ParameterName)
			Next
			
			If (lstrCriteria.Count > 0) Then
				lstrSQL &= " WHERE " & Join(lstrCriteria.ToArray, " AND ")
			End If
			
            Using cmSql As New SqlClient.SqlCommand(lstrSQL, scConnection, stTransaction)
                cmSql.CommandTimeout = 30
                cmSql.Parameters.AddRange(aspParams)
                cmSql.ExecuteNonQuery()
            End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLotDestination.Delete: Error deleting data from table ""LotDestination"": " & ex.Message, ex)
		End Try
	End Sub
	
	''' <summary>
	''' Searches rows already loaded in dtTable instead of querying the database. It turns each
	''' parameter into a DataTable.Select expression and returns the first match, or Nothing when
	''' there is none.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtLotDestination, ByVal ParamArray aspParams() As SqlParameter) As clsDrLotDestination
		Dim lstrCriteria As New List(Of String)
		Dim lspParam As SqlParameter
		Dim larrRows() As clsDrLotDestination
		
		Try
			'Build the select criteria and params from table fields.
			For Each lspParam In aspParams
				' Substring(1) drops only the first character. For example, "@fldLotID" becomes
				' the bare column name fldLotID, which Select expressions accept without brackets.
				If (lspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				' String is checked before the numeric test, so a value such as "123" is quoted
				' and compared as text. A value of O'Brien becomes 'O''Brien', because Select
				' expressions escape a quote by doubling it.
				If (TypeOf lspParam.Value Is String) Then
                    lstrCriteria.Add(lspParam.ParameterName.Substring(1) & " = '" & CStr(lspParam.Value).Replace("'", "''") & "'")
				ElseIf (TypeOf lspParam.Value Is Boolean) Then
                    ' Boolean values are written as True or False, which the Select expression
                    ' syntax reads as literals.
                    lstrCriteria.Add(lspParam.ParameterName.Substring(1) & " = " & CStr(CBool(lspParam.Value)))
                ElseIf (TypeOf lspParam.Value Is Date) Then
                    ' Dates use the invariant culture inside # delimiters, so the expression does
                    ' not depend on the current culture. For example, the expression reads
                    ' fldLotID = #01/31/2020 13:05:00.0000000#.
                    lstrCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, lspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", lspParam.Value))
                ElseIf (IsNumeric(lspParam.Value)) Then
                    ' Invariant formatting keeps the decimal separator a period. For example, a
                    ' Long 5 gives "fldLotID = 5".
                    lstrCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, lspParam.ParameterName.Substring(1) & " = {0}", lspParam.Value))
                ElseIf (TypeOf lspParam.Value Is System.Guid) Then
                    lstrCriteria.Add(lspParam.ParameterName.Substring(1) & " = '" & lspParam.Value.ToString() & "'")
                Else
                    ' DBNull or any other unsupported type ends here. A Nothing value also reaches
                    ' this branch and fails on GetType, and the catch below wraps that failure.
                    Throw New ApplicationException("Cannot select by data type '" & lspParam.Value.GetType.ToString & "' on field [" & lspParam.ParameterName.Substring(1) & "]")
				End If
			Next
			
			'Select the data from the table.
			larrRows = CType(dtTable.Select(String.Join(" AND ", lstrCriteria.ToArray)), clsDrLotDestination())
			
			' With no parameters the joined filter is empty, and Select returns every row, so the
			' first row of the table is returned.
			If (larrRows Is Nothing OrElse larrRows.Length = 0) Then Return Nothing
			
			Return larrRows(0)
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLotDestination.LookupDataRowFromTable: Error filtering data in table ""LotDestination"": " & ex.Message, ex)
		End Try
	End Function
	
	''' <summary>
	''' Uses the same expression building as LookupDataRowFromTable, but copies every match into a
	''' new clsDtLotDestination. Edits to the result do not touch dtTable.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtLotDestination, ByVal ParamArray aspParams() As SqlParameter) As clsDtLotDestination
		Dim lstrCriteria As New List(Of String)
		Dim lspParam As SqlParameter
		Dim larrRows() As clsDrLotDestination
		Dim lrowDr As clsDrLotDestination
		Dim ldtResult As clsDtLotDestination
		
		Try
			ldtResult = New clsDtLotDestination
			
			'Build the select criteria and params from table fields.
			For Each lspParam In aspParams
				If (lspParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lspParam.ParameterName)
				If (TypeOf lspParam.Value Is String) Then
                    lstrCriteria.Add(lspParam.ParameterName.Substring(1) & " = '" & CStr(lspParam.Value).Replace("'", "''") & "'")
				ElseIf (TypeOf lspParam.Value Is Boolean) Then
                    lstrCriteria.Add(lspParam.ParameterName.Substring(1) & " = " & CStr(CBool(lspParam.Value)))
                ElseIf (TypeOf lspParam.Value Is Date) Then
                    lstrCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, lspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", lspParam.Value))
                ElseIf (IsNumeric(lspParam.Value)) Then
                    lstrCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, lspParam.ParameterName.Substring(1) & " = {0}", lspParam.Value))
                ElseIf (TypeOf lspParam.Value Is System.Guid) Then
                    lstrCriteria.Add(lspParam.ParameterName.Substring(1) & " = '" & lspParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & lspParam.Value.GetType.ToString & "' on field [" & lspParam.ParameterName.Substring(1) & "]")
				End If
			Next
			
			'Select the data from the table.
			larrRows = CType(dtTable.Select(String.Join(" AND ", lstrCriteria.ToArray)), clsDrLotDestination())
			
			'Put selected rows into the result table.
			If (larrRows IsNot Nothing) Then
				For Each lrowDr In larrRows
					' ImportRow copies each row's values and row state into the new table, leaving
					' the source row where it was.
					ldtResult.ImportRow(lrowDr)
				Next
			End If
		
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbLotDestination.LookupDataTableFromTable: Error filtering data in table ""LotDestination"": " & ex.Message, ex)
		End Try
		
		' Reached only when no exception occurred. On failure the wrapped exception propagates
		' instead of a partial table.
		Return ldtResult
	End Function


    Friend Shared Function ParamfldLotID(ByVal lngfldLotID As Long) As SqlParameter
        Dim spParamfldLotID As New SqlParameter

        spParamfldLotID.ParameterName = "@fldLotID"
        spParamfldLotID.SqlDbType = SqlDbType.BigInt
        spParamfldLotID.Value = lngfldLotID

        Return spParamfldLotID
    End Function

    ''' <summary>
    ''' Companion to ParamfldLotID for the DestfldKillDestinationID column, with the same naming and
    ''' BigInt type, so both key parts can be passed together.
    ''' </summary>
    Friend Shared Function ParamDestfldKillDestinationID(ByVal lngDestfldKillDestinationID As Long) As SqlParameter
        Dim spParamDestfldKillDestinationID As New SqlParameter

        spParamDestfldKillDestinationID.ParameterName = "@DestfldKillDestinationID"
        spParamDestfldKillDestinationID.SqlDbType = SqlDbType.BigInt
        spParamDestfldKillDestinationID.Value = lngDestfldKillDestinationID

        Return spParamDestfldKillDestinationID
    End Function


    Partial Friend Class clsDtLotDestination
        Inherits TypedTableBase(Of clsDrLotDestination)

        ''' <summary>
        ''' Column references that fldLotIDColumn and DestfldKillDestinationIDColumn return. The
        ''' constructors shown do not set them directly.
        ''' </summary>
        Private m_dcfldLotID As DataColumn
        Private m_dcDestfldKillDestinationID As DataColumn

        ''' <summary>
        ''' Typed row-change events that carry a LotDestinationRowChangeEventHandler.
        ''' </summary>
        Public Event LotDestinationRowChanging As LotDestinationRowChangeEventHandler
        Public Event LotDestinationRowChanged As LotDestinationRowChangeEventHandler
        Public Event LotDestinationRowDeleting As LotDestinationRowChangeEventHandler
        Public Event LotDestinationRowDeleted As LotDestinationRowChangeEventHandler


        ''' <summary>
        ''' The table name "LotDestination" is the name the Fill methods target, so an instance
        ''' placed in the DataSet under that name receives their rows. BeginInit and EndInit bracket
        ''' InitClass so the column setup counts as one initialization.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "LotDestination"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies CaseSensitive, Locale and Namespace only where they differ from the owning
        ''' DataSet, so values inherited from the DataSet stay inherited. table.DataSet must not be
        ''' Nothing. Columns and rows are not copied.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Deserialization constructor. InitVars runs after the base class restores the table.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub


        Public ReadOnly Property fldLotIDColumn() As DataColumn
            Get
                Return Me.m_dcfldLotID
            End Get
        End Property

        Public ReadOnly Property DestfldKillDestinationIDColumn() As DataColumn
            Get
                Return Me.m_dcDestfldKillDestinationID
            End Get
        End Property

        ''' <summary>
        ''' Rows.Count also counts rows marked Deleted until AcceptChanges removes them.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at index to the typed row class. An index outside 0 to Count - 1 throws
        ''' from the Rows collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrLotDestination
            Get
                Return CType(Me.Rows(index), clsDrLotDestination)
            End Get
        End Property

    End Class

	
	#End Region
	
End Class
