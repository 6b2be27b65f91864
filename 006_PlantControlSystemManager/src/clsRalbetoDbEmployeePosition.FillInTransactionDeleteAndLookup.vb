' Reads, deletes and filters rows of the EmployeePosition table with ADO.NET, and defines the
' parameter builders and the typed table those calls work with. Callers build SqlParameter objects
' with the Param functions, and every method that takes a parameter array turns each parameter's
' name, minus its '@', into the column it filters on. The Fill methods run a SELECT and load the
' rows into the DataSet table named by FieldNameEmployeePosition. The Delete methods run a DELETE,
' either on a connection they open from modGlobals.Connection.RalbetoConnectionString or on the
' caller's connection and transaction. The Lookup functions never touch the database; they filter
' a clsRalbetoDtEmployeePosition already in memory.
Option Strict On
Option Explicit On

Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Collections.Generic
Partial Friend NotInheritable Class clsRalbetoDbEmployeePosition

#Region "Data Access"
	Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSql = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
			For Each spParam In aspParams
				' The '@' is required because the same name is used both as the SQL placeholder
				' and, once the '@' is trimmed, as the column name.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			' ORDER BY cannot be passed as a parameter, so the text is checked before it is joined
			' into the SQL. A sort of Nothing or "" fails the check, so this method always needs a
			' sort.
			If Not IsSafeOrderBy(strOrderBy) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If
			strSql = strSql & " ORDER BY " & strOrderBy
			' stTransaction may be Nothing. If the connection has an open local transaction,
			' SqlCommand requires that same transaction here, or the command fails.
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				' AddRange adds the caller's own SqlParameter objects, not copies. While these
				' objects are still in this command's collection, adding them to another command
				' throws.
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					' Fill opens a closed connection for the call and closes it again. Rows are
					' appended to the named DataSet table, which is created if it does not exist.
					' If that table has a primary key, rows with a matching key are refreshed in
					' place rather than added again.
					sdaAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Every Fill variant wraps its errors with the same ".Fill" prefix, so the message
			' alone does not say which overload failed. The original exception is kept as
			' InnerException.
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSql = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The operator is chosen from the runtime type of Value. A plain
				' ParamEmployeePosition value also gets LIKE, so any '%' or '_' it contains acts
				' as a wildcard. A DBNull value falls to "=", which is never written as IS NULL.
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Combines FillLike's LIKE or "=" conditions with FillSort's checked ORDER BY. A Nothing or
	''' empty sort throws, just as it does in FillSort.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSql = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			If Not IsSafeOrderBy(strOrderBy) Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If
			strSql = strSql & " ORDER BY " & strOrderBy
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Reads only the rows whose EmployeePositionID equals the given value. AddWithValue infers an
	''' Int type from the Integer argument. If no row matches, the DataSet table is created or left
	''' as it was, with no row added.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intEmployeePositionID As Integer)
		Try
			Dim strSql As String = "SELECT [EmployeePositionID], [EmployeePosition], [EmployeePositionIsAllowPriceChange] FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID"
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					sdaAdapter.Fill(dsDataSet, FieldNameEmployeePosition)
				End Using
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.Fill: Error retrieving data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Opens its own connection, so the delete commits on its own and takes no part in any
	''' transaction the caller has open. The affected-row count from ExecuteNonQuery is discarded,
	''' so an ID that does not exist raises no error.
	''' </summary>
	Friend Shared Sub Delete(ByVal intEmployeePositionID As Integer)
		Try
			Dim strSql As String = "DELETE FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID"
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
					scCommand.ExecuteNonQuery()
				End Using
				' The Using block would close the connection anyway, including when an exception
				' leaves the block.
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.Delete: Error deleting data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' With no parameters there is no WHERE clause, so every row in EmployeePosition is deleted.
	''' The '@' checks run after the connection is opened; a bad name throws, and the Using block
	''' then closes the connection.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSql = "DELETE FROM [EmployeePosition]"
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				Next
				If lstWhere.Count > 0 Then
					strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
				End If
				Using scCommand As New SqlCommand(strSql, scConnection)
					scCommand.CommandTimeout = 15
					scCommand.Parameters.AddRange(aspParams)
					scCommand.ExecuteNonQuery()
				End Using
				scConnection.Close()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.Delete: Error deleting data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' The caller's connection must already be open, because ExecuteNonQuery does not open it. No
	''' transaction is attached, so this overload fails if the connection has an open local
	''' transaction.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intEmployeePositionID As Integer)
		Try
			Dim strSql As String = "DELETE FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID"
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.Delete: Error deleting data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSql = "DELETE FROM [EmployeePosition]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			Using scCommand As New SqlCommand(strSql, scConnection)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.Delete: Error deleting data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Runs inside the caller's transaction, so the row is removed only if the caller commits. If
	''' the caller rolls back, the row stays.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intEmployeePositionID As Integer)
		Try
			Dim strSql As String = "DELETE FROM [EmployeePosition] WHERE [EmployeePositionID] = @EmployeePositionID"
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddWithValue("@EmployeePositionID", intEmployeePositionID)
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.Delete: Error deleting data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Builds the same AND-joined filter as the other overloads, inside the caller's transaction.
	''' An empty parameter array deletes every row that the transaction can see.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
		Try
			Dim strSql As String
			Dim spParam As SqlParameter
			Dim lstWhere As New List(Of String)
			strSql = "DELETE FROM [EmployeePosition]"
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If lstWhere.Count > 0 Then
				strSql = strSql & " WHERE " & Join(lstWhere.ToArray(), " AND ")
			End If
			Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
				scCommand.CommandTimeout = 15
				scCommand.Parameters.AddRange(aspParams)
				scCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.Delete: Error deleting data from table ""EmployeePosition"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Builds a DataTable.Select expression instead of SQL and returns the first matching row, or
	''' Nothing if none match. Expressions cannot take parameters, so each value is written in as a
	''' literal. The column name is the parameter name without its first character, and it is not
	''' bracketed.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtEmployeePosition, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrEmployeePosition
		Dim drRow As clsRalbetoDrEmployeePosition
		Dim lstFilter As New List(Of String)
		Try
			Dim spParam As SqlParameter
			Dim adrRows As clsRalbetoDrEmployeePosition()
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					' A single quote is doubled so it stays inside the literal. For example,
					' "O'Neil" becomes EmployeePosition = 'O''Neil'.
					lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' CStr of a Boolean gives "True" or "False", and the expression syntax reads
					' both.
					lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is DateTime Then
					' Dates are wrapped in '#' and formatted month-first with the invariant
					' culture, so the expression parses the same way on any machine.
					lstFilter.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' Numbers are formatted with the invariant culture, so 2.5 is written as "2.5"
					' even where the local decimal separator is a comma. Numeric strings never get
					' here, because the String branch catches them first.
					lstFilter.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
				Else
					' A DBNull value, such as the one
					' ParamEmployeePositionIsAllowPriceChange(Nothing) produces, ends up here and
					' throws with the type name System.DBNull. A Nothing value makes GetType throw
					' instead. In both cases the caller receives the wrapped ApplicationException.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next
			' With no parameters the filter is an empty string, and Select("") returns every row,
			' so the first row of the table is returned.
			adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsRalbetoDrEmployeePosition())
			' Select returns an empty array, not Nothing, when no row matches. In that case the
			' function returns Nothing.
			If adrRows Is Nothing OrElse adrRows.Length = 0 Then
				Return Nothing
			End If
			drRow = adrRows(0)
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.LookupDataRowFromTable: Error filtering data in table ""EmployeePosition"": " & ex.Message, ex)
		End Try
		Return drRow
	End Function

	''' <summary>
	''' Uses the same filter rules as LookupDataRowFromTable, but copies every matching row into a
	''' new table with ImportRow. Changes to the returned rows do not affect dtTable. If nothing
	''' matches, the result is an empty table, never Nothing.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtEmployeePosition, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtEmployeePosition
		Dim lstFilter As New List(Of String)
		Dim spParam As SqlParameter
		Dim adrRows As clsRalbetoDrEmployeePosition()
		Dim drRow As clsRalbetoDrEmployeePosition
		Dim dtResult As clsRalbetoDtEmployeePosition
		Try
			dtResult = New clsRalbetoDtEmployeePosition()
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					lstFilter.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
				ElseIf TypeOf spParam.Value Is DateTime Then
					lstFilter.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					lstFilter.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					lstFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next
			adrRows = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray())), clsRalbetoDrEmployeePosition())
			If adrRows IsNot Nothing Then
				For Each drRow In adrRows
					dtResult.ImportRow(drRow)
				Next
			End If
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployeePosition.LookupDataTableFromTable: Error filtering data in table ""EmployeePosition"": " & ex.Message, ex)
		End Try
		Return dtResult
	End Function

	''' <summary>
	''' Each comma-separated term must be one identifier, optionally in brackets, optionally
	''' followed by ASC or DESC. For example, "EmployeePosition DESC, [EmployeePositionID]" passes.
	''' "EmployeePosition; DROP", "t.Col", "LEN(X)", "" and "A," all fail; the last fails because
	''' its second term is empty.
	''' </summary>
	Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
		If strOrderBy Is Nothing Then
			Return False
		End If
		For Each strTerm As String In strOrderBy.Split(","c)
			If Not Regex.IsMatch(strTerm, "^\s*\[?[A-Za-z_][A-Za-z0-9_]*\]?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) Then
				Return False
			End If
		Next
		Return True
	End Function
#End Region

#Region "Parameters"
	''' <summary>
	''' Each builder names its parameter with '@' plus the exact column name, because the Fill,
	''' Delete and Lookup methods take the column name from the parameter name.
	''' </summary>
	Friend Shared Function ParamEmployeePositionID(ByVal intEmployeePositionID As Integer) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@EmployeePositionID", .SqlDbType = SqlDbType.Int, .Value = intEmployeePositionID}
	End Function

	''' <summary>
	''' The type is set to VarChar explicitly instead of being inferred, which would give NVarChar
	''' for a .NET String.
	''' </summary>
	Friend Shared Function ParamEmployeePosition(ByVal strEmployeePosition As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@EmployeePosition", .SqlDbType = SqlDbType.VarChar, .Value = strEmployeePosition}
	End Function

	Friend Shared Function LikeParamEmployeePosition(ByVal strEmployeePosition As String) As SqlParameter
		' The value is wrapped in '%' for a contains-match, and a literal '%', '_' or '[' is
		' bracketed so it matches itself. "50%" becomes "%50[%]%". Passing Nothing throws before
		' any parameter is built.
		Return New SqlParameter() With {.ParameterName = "@EmployeePosition", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strEmployeePosition) & "%"}
	End Function

	''' <summary>
	''' A missing value becomes DBNull. Used as a filter, DBNull matches no rows in the "=" SQL
	''' forms and throws in the Lookup functions.
	''' </summary>
	Friend Shared Function ParamEmployeePositionIsAllowPriceChange(ByVal blnEmployeePositionIsAllowPriceChange As Nullable(Of Boolean)) As SqlParameter
		Dim spParam As New SqlParameter()
		spParam.ParameterName = "@EmployeePositionIsAllowPriceChange"
		spParam.SqlDbType = SqlDbType.Bit
		If Not blnEmployeePositionIsAllowPriceChange.HasValue Then
			spParam.Value = DBNull.Value
		Else
			spParam.Value = blnEmployeePositionIsAllowPriceChange
		End If
		Return spParam
	End Function
#End Region

	' =========================================================
	' class clsRalbetoDbEmployeePosition
	' Primary Key: EmployeePositionID
	' =========================================================
	Partial Friend Class clsRalbetoDtEmployeePosition
		Inherits TypedTableBase(Of clsRalbetoDrEmployeePosition)

#Region "Class Members"
		''' <summary>
		''' Column handles returned by the read-only Column properties below.
		''' </summary>
		Private m_dcEmployeePositionID As DataColumn
		Private m_dcEmployeePosition As DataColumn
		Private m_dcEmployeePositionIsAllowPriceChange As DataColumn
#End Region

#Region "Constructors"
		''' <summary>
		''' The table name is set before initialization starts. BeginInit and EndInit wrap
		''' InitClass, so its setup is applied together when EndInit runs.
		''' </summary>
		Public Sub New()
			TableName = FieldNameEmployeePosition
			BeginInit()
			InitClass()
			EndInit()
		End Sub

		''' <summary>
		''' Copies table-level settings from another table, but no columns or rows. CaseSensitive,
		''' Locale and Namespace are copied only when they differ from the owning DataSet, so values
		''' the table inherits stay inherited. The source table must belong to a DataSet; otherwise
		''' table.DataSet is Nothing and the comparisons throw.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			TableName = table.TableName
			If table.CaseSensitive <> table.DataSet.CaseSensitive Then
				CaseSensitive = table.CaseSensitive
			End If
			If table.Locale.ToString <> table.DataSet.Locale.ToString Then
				Locale = table.Locale
			End If
			If table.Namespace <> table.DataSet.Namespace Then
				Me.Namespace = table.Namespace
			End If
			Prefix = table.Prefix
			MinimumCapacity = table.MinimumCapacity
		End Sub

		''' <summary>
		''' Used during deserialization. The base constructor restores the table's schema and data,
		''' and then InitVars runs so the column fields point at the restored columns.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			 MyBase.New(info, context)
			 InitVars()
		End Sub
#End Region

#Region "Properties"
		Public ReadOnly Property EmployeePositionIDColumn() As DataColumn
			Get
				Return m_dcEmployeePositionID
			End Get
		End Property

		Public ReadOnly Property EmployeePositionColumn() As DataColumn
			Get
				Return m_dcEmployeePosition
			End Get
		End Property

		Public ReadOnly Property EmployeePositionIsAllowPriceChangeColumn() As DataColumn
			Get
				Return m_dcEmployeePositionIsAllowPriceChange
			End Get
		End Property

		''' <summary>
		''' Equals Rows.Count, which still counts rows marked Deleted until AcceptChanges removes
		''' them.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Rows.Count
			End Get
		End Property

		''' <summary>
		''' This throws if the index is out of range, or if the row there is not a
		''' clsRalbetoDrEmployeePosition.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrEmployeePosition
			Get
				Return CType(Rows(index), clsRalbetoDrEmployeePosition)
			End Get
		End Property

#End Region

#Region "Events"
		Public Event EmployeePositionRowChanging As EmployeePositionRowChangeEventHandler
#End Region

	End Class

End Class
