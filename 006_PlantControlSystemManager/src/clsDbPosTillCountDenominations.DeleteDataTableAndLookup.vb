' Runs queries and deletes against the PosTillCountDenominations table (DenominationID, Name,
' Value, SortIndex), and searches rows already loaded into memory. The Param builder functions
' make named SqlParameters. The name of each one, less its '@', becomes the column name in a WHERE
' clause built by FillLikeSort or Delete, or in a DataTable.Select filter built by the Lookup
' functions. The Fill methods load rows into the caller's DataSet under the table name
' PosTillCountDenominations, and clsDtPosTillCountDenominations is the typed form of that table.
' Some Delete overloads open their own connection from Connection.PcsConnectionString; the rest
' use the caller's connection and transaction. Each database and lookup method wraps a failure in
' an ApplicationException that keeps the original as its inner exception, except
' ThreadAbortException, which passes through unwrapped.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbPosTillCountDenominations




#Region "Fill Like Sort method"

	''' <summary>
	''' Loads rows that match every given parameter into dsDataSet. A String value is compared with
	''' LIKE and any other value with "=", so ParamName text used here still treats '%' and '_' as
	''' wildcards. scConnection must already be open, and stTransaction may be Nothing when no
	''' transaction is active.
	''' </summary>
	Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try

			Dim strSql As String
			Dim spParam As SqlParameter
			Dim lst As New List(Of String)

			strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations]"
			For Each spParam In aspParams
				' Each name is checked before it is used, because the name with its '@' removed
				' becomes the column name in the SQL.
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				If (TypeOf spParam.Value Is String) Then
					' Trim removes '@' from both ends of the name, so LikeParamName("50%") gives
					' the condition "[Name] LIKE @Name", and the escaped value is sent as a
					' parameter, not as SQL text.
					lst.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
				Else
					lst.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
				End If
			Next
			' With no parameters, no WHERE clause is added and the whole table is read. With two,
			' the clauses are joined as, for example, "[Name] LIKE @Name AND [SortIndex] =
			' @SortIndex".
			If (lst.Count > 0) Then strSql = strSql + " WHERE " + Join(lst.ToArray(), " AND ")

			' The sort expression may hold only a comma-separated list of column names, each
			' optionally followed by ASC or DESC. So "[SortIndex] DESC, Name" passes, while quotes,
			' semicolons, hyphens, parentheses or further words throw before any SQL runs.
			If (strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern)) Then Throw New ApplicationException("Invalid sort expression: " + strOrderBy)
			' An ORDER BY is always appended. A Nothing sort expression skips the pattern check
			' above and goes straight to OrderByTerm.
			strSql = strSql + " ORDER BY " + OrderByTerm(strOrderBy)
			Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30
				' The caller's SqlParameter objects are added to this command. A SqlParameter can
				' belong to only one parameter collection at a time, so each call needs new
				' instances from the Param functions.
				cmdSelect.Parameters.AddRange(aspParams)
				Using da As New SqlDataAdapter(cmdSelect)
					' Rows are added to the DataSet table with this name, and SqlDataAdapter
					' creates that table if it does not exist yet.
					da.Fill(dsDataSet, "PosTillCountDenominations")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown as is, so the general handler below does not wrap a thread abort.
			Throw

		Catch ex As Exception
			' The message adds context for the caller, and the original exception is kept as the
			' inner exception.
			Throw New ApplicationException("clsDbPosTillCountDenominations.Fill: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)

		End Try
	End Sub

#End Region

#Region "Fill Method"

	''' <summary>
	''' Loads the single row with the given DenominationID into dsDataSet, or adds nothing if no
	''' such row exists. It uses the caller's open connection and optional transaction.
	''' </summary>
	Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDenominationID As Integer)
		Try

			Dim strSql As String

			strSql = "SELECT [DenominationID], [Name], [Value], [SortIndex] FROM [PosTillCountDenominations] WHERE [DenominationID] = @DenominationID"
			Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
				cmdSelect.CommandTimeout = 30
				' AddWithValue takes its type from the Integer argument and so sends the value as
				' an int parameter.
				cmdSelect.Parameters.AddWithValue("@DenominationID", intDenominationID)
				Using da As New SqlDataAdapter(cmdSelect)
					da.Fill(dsDataSet, "PosTillCountDenominations")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Fill: Error retrieving data from table ""PosTillCountDenominations"": " & ex.Message, ex)

		End Try
	End Sub

#End Region

#Region "Delete methods"

	''' <summary>
	''' Deletes one row by key on a connection that it opens and disposes itself. Because no
	''' transaction is used, the delete takes effect at once.
	''' </summary>
	Friend Shared Sub Delete(ByVal intDenominationID As Integer)
		Try

			Dim strSql As String

			strSql = "DELETE FROM [PosTillCountDenominations] WHERE [DenominationID] = @DenominationID"
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				Using cmdDelete As New SqlCommand(strSql, cnConnection)
					cmdDelete.CommandTimeout = 30
					cmdDelete.Parameters.AddWithValue("@DenominationID", intDenominationID)
					cmdDelete.ExecuteNonQuery()
				End Using
				cnConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Delete: Error deleting data from table ""PosTillCountDenominations"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Deletes every row whose columns equal all the given parameter values, on a connection of its
	''' own. With no parameters, no WHERE clause is added, so every row in the table is deleted.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
		Try

			Dim strSql As String
			Dim spParam As SqlParameter
			Dim lst As New List(Of String)

			strSql = "DELETE FROM [PosTillCountDenominations]"
			Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
				cnConnection.Open()
				For Each spParam In aspParams
					' The connection is already open at this point. A bad name still throws here,
					' and the Using block closes the connection as the exception leaves it.
					If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
					' Every condition here uses "=", even for String values, unlike FillLikeSort.
					' So LikeParamName's '%' signs match only literal '%' text in this method.
					lst.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
				Next
				If (lst.Count > 0) Then strSql = strSql + " WHERE " + Join(lst.ToArray(), " AND ")
				Using cmdDelete As New SqlCommand(strSql, cnConnection)
					cmdDelete.CommandTimeout = 30
					cmdDelete.Parameters.AddRange(aspParams)
					cmdDelete.ExecuteNonQuery()
				End Using
				cnConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Delete: Error deleting data from table ""PosTillCountDenominations"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Deletes one row by key on the caller's open connection. The command has no transaction, so
	''' it cannot run while that connection has a local transaction pending; use the overload with
	''' stTransaction for that case.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intDenominationID As Integer)
		Try

			Dim strSql As String

			strSql = "DELETE FROM [PosTillCountDenominations] WHERE [DenominationID] = @DenominationID"
			Using cmdDelete As New SqlCommand(strSql, scConnection)
				cmdDelete.CommandTimeout = 30
				cmdDelete.Parameters.AddWithValue("@DenominationID", intDenominationID)
				cmdDelete.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Delete: Error deleting data from table ""PosTillCountDenominations"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Deletes by equality on every given parameter, using the caller's open connection and no
	''' transaction. An empty parameter list removes all rows.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try

			Dim strSql As String
			Dim spParam As SqlParameter
			Dim lst As New List(Of String)

			strSql = "DELETE FROM [PosTillCountDenominations]"
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				lst.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
			Next
			If (lst.Count > 0) Then strSql = strSql + " WHERE " + Join(lst.ToArray(), " AND ")
			Using cmdDelete As New SqlCommand(strSql, scConnection)
				cmdDelete.CommandTimeout = 30
				cmdDelete.Parameters.AddRange(aspParams)
				cmdDelete.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Delete: Error deleting data from table ""PosTillCountDenominations"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Deletes one row by key inside the caller's transaction, so the delete commits or rolls back
	''' with the caller's other work.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDenominationID As Integer)
		Try

			Dim strSql As String

			strSql = "DELETE FROM [PosTillCountDenominations] WHERE [DenominationID] = @DenominationID"
			Using cmdDelete As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDelete.CommandTimeout = 30
				cmdDelete.Parameters.AddWithValue("@DenominationID", intDenominationID)
				cmdDelete.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Delete: Error deleting data from table ""PosTillCountDenominations"": " & ex.Message, ex)

		End Try
	End Sub

	''' <summary>
	''' Deletes by equality on every parameter, inside the caller's transaction. An empty list
	''' deletes the whole table, within that transaction.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try

			Dim strSql As String
			Dim spParam As SqlParameter
			Dim lst As New List(Of String)

			strSql = "DELETE FROM [PosTillCountDenominations]"
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				lst.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
			Next
			If (lst.Count > 0) Then strSql = strSql + " WHERE " + Join(lst.ToArray(), " AND ")
			Using cmdDelete As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDelete.CommandTimeout = 30
				cmdDelete.Parameters.AddRange(aspParams)
				cmdDelete.ExecuteNonQuery()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.Delete: Error deleting data from table ""PosTillCountDenominations"": " & ex.Message, ex)

		End Try
	End Sub

#End Region

	Partial Friend Class clsDtPosTillCountDenominations
		Inherits TypedTableBase(Of clsDrPosTillCountDenominations)

		Private m_dcDenominationID As DataColumn
		Private m_dcName As DataColumn
		Private m_dcValue As DataColumn
		Private m_dcSortIndex As DataColumn

		''' <summary>
		''' Makes a standalone table named PosTillCountDenominations. BeginInit and EndInit bracket
		''' InitClass, so setup is applied as one batch.
		''' </summary>
		Public Sub New()
			MyBase.New()

			' Initialize table
			Me.TableName = "PosTillCountDenominations"
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub

		''' <summary>
		''' Copies table-level settings from an existing table but no columns or rows.
		''' CaseSensitive, Locale and Namespace are set only when they differ from the owning
		''' DataSet's values, so table must belong to a DataSet. Locales are compared by their name
		''' strings.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New()

			' Initialize table
			Me.TableName = table.TableName
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then Me.CaseSensitive = table.CaseSensitive
			If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then Me.Locale = table.Locale
			If (table.Namespace <> table.DataSet.Namespace) Then Me.Namespace = table.Namespace
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
		End Sub

		''' <summary>
		''' Deserialization constructor: the base class rebuilds the table from the serialized data,
		''' then InitVars runs.
		''' </summary>
		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
			Me.InitVars()
		End Sub

#Region "Column objects"

		Public ReadOnly Property DenominationIDColumn() As DataColumn
		Get
			Return m_dcDenominationID
		End Get
		End Property

		Public ReadOnly Property NameColumn() As DataColumn
		Get
			Return m_dcName
		End Get
		End Property

		Public ReadOnly Property ValueColumn() As DataColumn
		Get
			Return m_dcValue
		End Get
		End Property

		Public ReadOnly Property SortIndexColumn() As DataColumn
		Get
			Return m_dcSortIndex
		End Get
		End Property

		Public ReadOnly Property Count() As Integer
		Get
			Return Me.Rows.Count
		End Get
		End Property

		''' <summary>
		''' Casts the row at index to the typed row class. An index outside 0 to Count - 1 throws.
		''' </summary>
		Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrPosTillCountDenominations
		Get
			Return CType(Me.Rows(index), clsDrPosTillCountDenominations)
		End Get
		End Property

#End Region

#Region "Events"

		Public Event PosTillCountDenominationsRowChanging As PosTillCountDenominationsRowChangeEventHandler
		Public Event PosTillCountDenominationsRowChanged As PosTillCountDenominationsRowChangeEventHandler
		Public Event PosTillCountDenominationsRowDeleting As PosTillCountDenominationsRowChangeEventHandler

#End Region

	End Class

#Region "Lookup tables by column values"

	''' <summary>
	''' Returns the first row of dtTable that matches all the parameters, or Nothing if no row
	''' matches. It works only in memory, and the Select call is given no sort order. With no
	''' parameters the filter is empty, so Select returns every row and the first one comes back.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPosTillCountDenominations, ByVal ParamArray aspParams() As SqlParameter) As clsDrPosTillCountDenominations
		Dim lst As New List(Of String)
		Dim drMatches() As clsDrPosTillCountDenominations
		Dim spParam As SqlParameter

		Try
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				' Strings are quoted in the filter expression, with each single quote doubled. For
				' example, ParamName("O'Neil") becomes "Name = 'O''Neil'".
				If (TypeOf spParam.Value Is String) Then
					lst.Add(spParam.ParameterName.Substring(1) + " = '" + CType(spParam.Value, String).Replace("'", "''") + "'")
				ElseIf (TypeOf spParam.Value Is Boolean) Then
					' Booleans are written as True or False, which the filter expression syntax
					' accepts without quotes.
					lst.Add(spParam.ParameterName.Substring(1) + " = " + CType(spParam.Value, Boolean).ToString)
				ElseIf (TypeOf spParam.Value Is Date) Then
					' Dates use the #...# literal syntax with the invariant month/day/year layout
					' and seven fractional digits, so the filter does not depend on the current
					' culture.
					lst.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) + " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf (IsNumeric(spParam.Value)) Then
					' Numbers are written with invariant formatting, so ParamValue(0.5D) gives
					' "Value = 0.5" and never "0,5", even under a culture that uses a decimal
					' comma.
					lst.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) + " = {0}", spParam.Value))
				ElseIf (TypeOf spParam.Value Is System.Guid) Then
					lst.Add(spParam.ParameterName.Substring(1) + " = '" + spParam.Value.ToString + "'")
				Else
					' Any other value type, DBNull.Value for example, is rejected here; the
					' message names the type and the column.
					Throw New ApplicationException("Cannot select by data type '" + spParam.Value.GetType.ToString + "' on field [" + spParam.ParameterName.Substring(1) + "]")
				End If
			Next

			' Select rows
			drMatches = CType(dtTable.Select(String.Join(" AND ", lst.ToArray())), clsDrPosTillCountDenominations())
			' A filter with two parameters, for example, is "Name = 'Coin' AND Value = 0.5"; only
			' the first match in Select's result is returned, even when several rows match.
			If (drMatches Is Nothing OrElse drMatches.Length() = 0) Then
				Return Nothing
			Else
				Return drMatches(0)
			End If

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.LookupDataRowFromTable: Error filtering data in table ""PosTillCountDenominations"": " & ex.Message, ex)

		End Try

	End Function

	''' <summary>
	''' Builds the same filter as LookupDataRowFromTable, but returns a new typed table that holds
	''' copies of all matching rows. dtTable is left unchanged.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPosTillCountDenominations, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosTillCountDenominations
		Dim lst As New List(Of String)
		Dim drMatches() As clsDrPosTillCountDenominations
		Dim spParam As SqlParameter
		Dim drMatch As clsDrPosTillCountDenominations
		Dim dtCopy As clsDtPosTillCountDenominations

		Try
			' A new empty table is made first, so the result is never Nothing when no row matches.
			dtCopy = New clsDtPosTillCountDenominations()

			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
				If (TypeOf spParam.Value Is String) Then
					lst.Add(spParam.ParameterName.Substring(1) + " = '" + CType(spParam.Value, String).Replace("'", "''") + "'")
				ElseIf (TypeOf spParam.Value Is Boolean) Then
					lst.Add(spParam.ParameterName.Substring(1) + " = " + CType(spParam.Value, Boolean).ToString)
				ElseIf (TypeOf spParam.Value Is Date) Then
					lst.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) + " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf (IsNumeric(spParam.Value)) Then
					lst.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) + " = {0}", spParam.Value))
				ElseIf (TypeOf spParam.Value Is System.Guid) Then
					lst.Add(spParam.ParameterName.Substring(1) + " = '" + spParam.Value.ToString + "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" + spParam.Value.GetType.ToString + "' on field [" + spParam.ParameterName.Substring(1) + "]")
				End If
			Next

			' Select rows
			drMatches = CType(dtTable.Select(String.Join(" AND ", lst.ToArray())), clsDrPosTillCountDenominations())
			If (Not drMatches Is Nothing) Then
				For Each drMatch In drMatches
					' ImportRow copies each row's values and row state into dtCopy, so changes to
					' the copy do not affect dtTable.
					dtCopy.ImportRow(drMatch)
				Next
			End If

		Catch ex As System.Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException("clsDbPosTillCountDenominations.LookupDataTableFromTable: Error filtering data in table ""PosTillCountDenominations"": " & ex.Message, ex)

		End Try

		' This line is reached only on success, because any error inside the Try block is rethrown
		' wrapped.
		Return dtCopy

	End Function

#End Region

#Region "SqlParameter builder functions"

	''' <summary>
	''' The Param builders set SqlDbType explicitly and give each parameter the '@' name that the
	''' methods above turn into a column name.
	''' </summary>
	Friend Shared Function ParamDenominationID(ByVal intDenominationID As Integer) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@DenominationID", .SqlDbType = SqlDbType.Int, .Value = intDenominationID}
	End Function

	''' <summary>
	''' Its value is used as is: FillLikeSort compares it with LIKE, and Delete and the lookups
	''' compare it for equality.
	''' </summary>
	Friend Shared Function ParamName(ByVal strName As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@Name", .SqlDbType = SqlDbType.NVarChar, .Value = strName}
	End Function

	Friend Shared Function LikeParamName(ByVal strName As String) As SqlParameter
		' The search text is wrapped in '%' for a contains match, and literal '%', '_' and '['
		' signs are escaped as "[%]", "[_]" and "[[]". For example, "50%" becomes "%50[%]%".
		' strName must not be Nothing.
		Return New SqlParameter() With {.ParameterName = "@Name", .SqlDbType = SqlDbType.NVarChar, .Value = "%" + EscapeLikeWildcards(strName) + "%"}
	End Function

	''' <summary>
	''' Sent as SqlDbType.Decimal; the Lookup functions format it as an invariant number.
	''' </summary>
	Friend Shared Function ParamValue(ByVal decValue As Decimal) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@Value", .SqlDbType = SqlDbType.Decimal, .Value = decValue}
	End Function

	Friend Shared Function ParamSortIndex(ByVal intSortIndex As Integer) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@SortIndex", .SqlDbType = SqlDbType.Int, .Value = intSortIndex}
	End Function

#End Region

End Class
