' Reads and updates records of the SQL Server Calendar table, whose columns are CalendarID,
' CalendarDate, Name and IsPublicHoliday. The Update overloads run on a connection the caller
' supplies, some within a caller's transaction. They either write all three non-key columns or
' build a SET list from the parameters passed, and they always pick the record by CalendarID. The
' read methods open their own connection from modGlobals.Connection.PcsConnectionString, fill a
' clsDtCalendar through a SqlDataAdapter, and return that table or its first row. Filtered reads
' turn each parameter name into a column test joined with AND, and the Like variants use LIKE for
' string values. Every method wraps failures other than thread aborts in an ApplicationException
' that keeps the original as its inner exception.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCalendar
	
	''' <summary>
	''' Copies CalendarDate, Name and IsPublicHoliday from drRow into the record whose CalendarID
	''' equals the row's CalendarID. The key appears only in the WHERE clause, so it is never
	''' changed. The method neither opens nor closes scConnection, so the caller must pass it
	''' already open. If no record has that ID, zero rows are affected and no error is raised.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrCalendar)
		Try
			Dim strSql As String = "UPDATE [Calendar] SET" & " [CalendarDate] = @CalendarDate, [Name] = @Name, [IsPublicHoliday] = @IsPublicHoliday" & " WHERE [CalendarID] = @CalendarID"
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 30
				' The row's own CalendarID selects the target record; to move a row's data to
				' another record the caller would need a different overload.
				cmdToExecute.Parameters.Add("@CalendarID", SqlDbType.Int).Value = drRow.Item(FieldNameCalendarID)
				' Bound as the SQL date type rather than datetime, so only the calendar day is
				' sent for this column.
				cmdToExecute.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = drRow.Item(FieldNameCalendarDate)
				' No size is given, so SqlClient sizes the NVarChar parameter from the string
				' value it receives.
				cmdToExecute.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow.Item(FieldNameName)
				cmdToExecute.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = drRow.Item(FieldNameIsPublicHoliday)
				' The affected-row count is discarded, so callers cannot tell a missing record
				' from a successful update.
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so the general handler below does not wrap it
			' in an ApplicationException.
			Throw
		Catch ex As Exception
			' The table name and method name are prefixed to the message, and the original
			' exception is kept as InnerException for diagnosis.
			Throw New System.ApplicationException("clsDbCalendar.Update: Error updating record in table ""Calendar"": " & ex.Message, ex)
		End Try
	End Sub
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intCalendarID As Integer, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim colSetFields As New List(Of String)
			For Each paramCurrent As SqlParameter In aspParams
				' Parameter names double as column names and as SQL placeholders, so a name
				' without '@' is rejected before any SQL is built.
				If Not paramCurrent.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
				End If
				' Strips the leading '@' to get the bracketed column name, then sets that column
				' to the parameter itself, so the value travels as a parameter and not as SQL
				' text.
				colSetFields.Add("[" & paramCurrent.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & paramCurrent.ParameterName)
			Next
			' With no parameters, the SET list is empty and the statement reads "SET  WHERE". The
			' server rejects this, and the error surfaces as the ApplicationException below.
			Dim strSql As String = "UPDATE [Calendar] SET " & String.Join(", ", colSetFields.ToArray()) & " WHERE [CalendarID] = @CalendarID"
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
				cmdToExecute.CommandTimeout = 30
				' The method adds @CalendarID itself, so callers must not pass a parameter with
				' that name; it would be declared twice.
				cmdToExecute.Parameters.Add("@CalendarID", SqlDbType.Int).Value = intCalendarID
				' The caller's parameter objects are attached to this command as they are, with
				' their names, types and values unchanged.
				cmdToExecute.Parameters.AddRange(aspParams)
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbCalendar.Update: Error updating record in table ""Calendar"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Writes explicit values to the record with intCalendarID inside stTransaction. SqlCommand
	''' requires its Transaction to be set when the connection has a pending local transaction,
	''' which is why these overloads take one. The connection must already be open.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCalendarID As Integer, ByVal dtCalendarDate As Date, ByVal strName As String, ByVal blnIsPublicHoliday As Boolean)
		Try
			Dim strSql As String = "UPDATE [Calendar] SET" & " [CalendarDate] = @CalendarDate, [Name] = @Name, [IsPublicHoliday] = @IsPublicHoliday" & " WHERE [CalendarID] = @CalendarID"
			' Passing the transaction to the constructor enlists the command in it, so the update
			' commits or rolls back with the caller's other work.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.Add("@CalendarID", SqlDbType.Int).Value = intCalendarID
				cmdToExecute.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = dtCalendarDate
				cmdToExecute.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
				cmdToExecute.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = blnIsPublicHoliday
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbCalendar.Update: Error updating record in table ""Calendar"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Same column mapping as the first row-based overload, but the command runs inside
	''' stTransaction on the caller's open connection.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrCalendar)
		Try
			Dim strSql As String = "UPDATE [Calendar] SET" & " [CalendarDate] = @CalendarDate, [Name] = @Name, [IsPublicHoliday] = @IsPublicHoliday" & " WHERE [CalendarID] = @CalendarID"
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.Add("@CalendarID", SqlDbType.Int).Value = drRow.Item(FieldNameCalendarID)
				cmdToExecute.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = drRow.Item(FieldNameCalendarDate)
				cmdToExecute.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow.Item(FieldNameName)
				cmdToExecute.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = drRow.Item(FieldNameIsPublicHoliday)
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbCalendar.Update: Error updating record in table ""Calendar"": " & ex.Message, ex)
		End Try
	End Sub
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intCalendarID As Integer, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim colSetFields As New List(Of String)
			For Each paramCurrent As SqlParameter In aspParams
				If Not paramCurrent.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
				End If
				colSetFields.Add("[" & paramCurrent.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & paramCurrent.ParameterName)
			Next
			Dim strSql As String = "UPDATE [Calendar] SET " & String.Join(", ", colSetFields.ToArray()) & " WHERE [CalendarID] = @CalendarID"
			Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
				cmdToExecute.CommandTimeout = 30
				cmdToExecute.Parameters.Add("@CalendarID", SqlDbType.Int).Value = intCalendarID
				cmdToExecute.Parameters.AddRange(aspParams)
				cmdToExecute.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbCalendar.Update: Error updating record in table ""Calendar"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Returns the first row of the unfiltered table, or Nothing when the table is empty. There is
	''' no ORDER BY, so the server decides which record comes first.
	''' </summary>
	Friend Shared Function GetDataRow() As clsDrCalendar
		Dim drReturn As clsDrCalendar = Nothing
		Try
			Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
			' Each read opens its own connection and closes it before returning, so these methods
			' take no connection or transaction from the caller.
			Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
					cmdToExecute.CommandTimeout = 30
					Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						Using dt As New clsDtCalendar()
							' The adapter opens no connection of its own here, because the
							' connection passed to the command is already open; Fill adds one
							' typed row per record.
							adpToFill.Fill(dt)
							' Option Strict Off allows the DataRow from Rows(0) to be converted to
							' clsDrCalendar at run time.
							If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbCalendar.GetDataRow: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
		End Try
		' Reached only when no exception escaped, so Nothing here means the query matched no
		' records.
		Return drReturn
	End Function
	''' <summary>
	''' Returns the first record whose columns equal every passed parameter, or Nothing if none
	''' match. With no parameters it behaves like the parameterless overload.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrCalendar
		Dim drReturn As clsDrCalendar = Nothing
		Try
			Dim colWhereFields As New List(Of String)
			Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
			For Each paramCurrent As SqlParameter In aspParams
				If Not paramCurrent.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
				End If
				' Trim removes '@' from both ends of the name. For example, @CalendarDate becomes
				' "[CalendarDate] = @CalendarDate".
				colWhereFields.Add("[" & paramCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramCurrent.ParameterName)
			Next
			' Conditions are joined with AND, so every one must hold. VB's Join is used here, and
			' the WHERE clause is added only when at least one parameter was given.
			If colWhereFields.Count > 0 Then strSql &= " WHERE " & Join(colWhereFields.ToArray(), " AND ")
			Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
					cmdToExecute.CommandTimeout = 30
					' Parameters are attached after the SQL text is complete, and their names must
					' match the placeholders written into the WHERE clause.
					cmdToExecute.Parameters.AddRange(aspParams)
					Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						Using dt As New clsDtCalendar()
							adpToFill.Fill(dt)
							If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbCalendar.GetDataRow: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
		End Try
		Return drReturn
	End Function
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrCalendar
		Dim drReturn As clsDrCalendar = Nothing
		Try
			Dim colWhereFields As New List(Of String)
			Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
			For Each paramCurrent As SqlParameter In aspParams
				If Not paramCurrent.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
				End If
				' The choice depends on the run-time type of Value, so a parameter with a string
				' value uses LIKE even when its SqlDbType is not textual. A Nothing value takes
				' the "=" branch.
				If TypeOf paramCurrent.Value Is String Then
					colWhereFields.Add("[" & paramCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & paramCurrent.ParameterName)
				Else
					colWhereFields.Add("[" & paramCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramCurrent.ParameterName)
				End If
			Next
			If colWhereFields.Count > 0 Then strSql &= " WHERE " & Join(colWhereFields.ToArray(), " AND ")
			Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						Using dt As New clsDtCalendar()
							adpToFill.Fill(dt)
							If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbCalendar.GetDataRow: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
		End Try
		Return drReturn
	End Function
	''' <summary>
	''' Returns the record with the given CalendarID, or Nothing if there is none; if several rows
	''' share the ID, only the first is returned.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal intCalendarID As Integer) As clsDrCalendar
		Dim drReturn As clsDrCalendar = Nothing
		Try
			Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] WHERE [CalendarID] = @CalendarID"
			Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
					cmdToExecute.CommandTimeout = 30
					' AddWithValue infers the SQL int type from the Integer argument.
					cmdToExecute.Parameters.AddWithValue("@CalendarID", intCalendarID)
					Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						Using dt As New clsDtCalendar()
							adpToFill.Fill(dt)
							If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbCalendar.GetDataRow: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
		End Try
		Return drReturn
	End Function
	''' <summary>
	''' Returns every record of the table. On success the result is never Nothing, but it may hold
	''' zero rows.
	''' </summary>
	Friend Shared Function GetDataTable() As clsDtCalendar
		Dim dtReturn As clsDtCalendar
		Try
			Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
			Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
					cmdToExecute.CommandTimeout = 30
					Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						' The table is created only once the connection and command exist, and any
						' failure before Return is rethrown, so Return never hands back an
						' unassigned table.
						dtReturn = New clsDtCalendar()
						adpToFill.Fill(dtReturn)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
		End Try
		Return dtReturn
	End Function
	''' <summary>
	''' Returns all records ordered by the term that OrderByTerm produces from strOrderBy. That term
	''' is placed straight into the SQL text, not passed as a parameter.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtCalendar
		Dim dtReturn As clsDtCalendar
		Try
			' The ORDER BY clause goes directly after FROM because this overload has no WHERE
			' clause.
			Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] ORDER BY " & OrderByTerm(strOrderBy)
			Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
					cmdToExecute.CommandTimeout = 30
					Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						dtReturn = New clsDtCalendar()
						adpToFill.Fill(dtReturn)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
		End Try
		Return dtReturn
	End Function
	''' <summary>
	''' Returns every record whose columns equal all the passed parameters; with none, it returns
	''' the whole table.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtCalendar
		Dim dtReturn As clsDtCalendar
		Try
			Dim colWhereFields As New List(Of String)
			Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
			For Each paramCurrent As SqlParameter In aspParams
				If Not paramCurrent.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
				End If
				colWhereFields.Add("[" & paramCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramCurrent.ParameterName)
			Next
			If colWhereFields.Count > 0 Then strSql &= " WHERE " & Join(colWhereFields.ToArray(), " AND ")
			Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						dtReturn = New clsDtCalendar()
						adpToFill.Fill(dtReturn)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
		End Try
		Return dtReturn
	End Function
	''' <summary>
	''' Combines the equality filter of the parameter overload with sorting, so the SQL is built as
	''' SELECT, then the optional WHERE, then ORDER BY.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtCalendar
		Dim dtReturn As clsDtCalendar
		Try
			Dim colWhereFields As New List(Of String)
			Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
			For Each paramCurrent As SqlParameter In aspParams
				If Not paramCurrent.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
				End If
				colWhereFields.Add("[" & paramCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramCurrent.ParameterName)
			Next
			If colWhereFields.Count > 0 Then strSql &= " WHERE " & Join(colWhereFields.ToArray(), " AND ")
			' Appended after the WHERE clause, because SQL requires ORDER BY to follow it.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						dtReturn = New clsDtCalendar()
						adpToFill.Fill(dtReturn)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
		End Try
		Return dtReturn
	End Function
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtCalendar
		Dim dtReturn As clsDtCalendar
		Try
			Dim colWhereFields As New List(Of String)
			Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
			For Each paramCurrent As SqlParameter In aspParams
				If Not paramCurrent.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
				End If
				' A string value without wildcards still goes through LIKE, so it matches only
				' names equal to it, apart from any LIKE special characters it contains.
				If TypeOf paramCurrent.Value Is String Then
					colWhereFields.Add("[" & paramCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & paramCurrent.ParameterName)
				Else
					colWhereFields.Add("[" & paramCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramCurrent.ParameterName)
				End If
			Next
			If colWhereFields.Count > 0 Then strSql &= " WHERE " & Join(colWhereFields.ToArray(), " AND ")
			Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						dtReturn = New clsDtCalendar()
						adpToFill.Fill(dtReturn)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
		End Try
		Return dtReturn
	End Function
	''' <summary>
	''' The sorted form of GetDataTableLike: the LIKE-or-equals filter is built first and the ORDER
	''' BY term is appended after it.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtCalendar
		Dim dtReturn As clsDtCalendar
		Try
			Dim colWhereFields As New List(Of String)
			Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar]"
			For Each paramCurrent As SqlParameter In aspParams
				If Not paramCurrent.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
				End If
				If TypeOf paramCurrent.Value Is String Then
					colWhereFields.Add("[" & paramCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & paramCurrent.ParameterName)
				Else
					colWhereFields.Add("[" & paramCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramCurrent.ParameterName)
				End If
			Next
			If colWhereFields.Count > 0 Then strSql &= " WHERE " & Join(colWhereFields.ToArray(), " AND ")
			' OrderByTerm is applied to strOrderBy just as in the unfiltered sort overload, so
			' both sorted reads accept the same order input.
			strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
			Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddRange(aspParams)
					Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						dtReturn = New clsDtCalendar()
						adpToFill.Fill(dtReturn)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
		End Try
		Return dtReturn
	End Function
	''' <summary>
	''' Returns a table holding the records with the given CalendarID. The table is empty, not
	''' Nothing, when no record matches, which lets callers bind it without a null check.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal intCalendarID As Integer) As clsDtCalendar
		Dim dtReturn As clsDtCalendar
		Try
			Dim strSql As String = "SELECT [CalendarID], [CalendarDate], [Name], [IsPublicHoliday] FROM [Calendar] WHERE [CalendarID] = @CalendarID"
			Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConnection.Open()
				Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
					cmdToExecute.CommandTimeout = 30
					cmdToExecute.Parameters.AddWithValue("@CalendarID", intCalendarID)
					Using adpToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
						dtReturn = New clsDtCalendar()
						adpToFill.Fill(dtReturn)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException("clsDbCalendar.GetDataTable: Error retrieving data from table ""Calendar"": " & ex.Message, ex)
		End Try
		Return dtReturn
	End Function
	
End Class
