' Reads, deletes and filters rows of the two-column Identity table (fldIdentityTable,
' fldIdentityNumber). Each caller-supplied SqlParameter serves two roles: its name, minus the
' leading '@', becomes a bracketed column name in a generated WHERE clause, and the parameter
' itself supplies the value. The Param functions build such parameters for the Fill and Delete
' methods. The Lookup functions turn the same parameters into DataTable.Select expressions that
' run against a clsDtIdentity already in memory. The Fill methods need an open connection and a
' transaction from the caller; the Delete overloads either open their own connection or use the
' caller's.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbIdentity

#Region "Fill"

	''' <summary>
	''' Requires an open connection, because the command runs on scConnection with stTransaction. It
	''' is attached to that transaction, so it sees the transaction's uncommitted changes.
	''' </summary>
	Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		'	Fill the given DataSet with the data from table "Identity" using the given SqlConnection, SqlTransaction and WHERE parameters.

		Try
			Dim sbSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim astrWhere As New List(Of String)

			'	Build the SELECT string
			sbSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"

			'	Add any WHERE clauses
			For Each spParam In aspParams
				' The name is used twice, once as the SQL placeholder and once stripped of '@' as
				' the column name, so a name without '@' would produce a broken clause. The check
				' throws before any SQL is built or sent.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String values use LIKE so that wildcard patterns, such as those from
				' LikeParamfldIdentityTable, match. Any other value, including Nothing or a Long
				' such as ParamfldIdentityNumber, uses '='. A string with no wildcards behaves
				' like an equality test.
				If TypeOf spParam.Value Is String Then
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next	'	For Each spParam
			' With no parameters there is no WHERE clause, so every row of Identity is read.
			If astrWhere.Count > 0 Then
				sbSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			End If	'	If astrWhere.Count > 0

			'	Create SqlCommand
			Using cmCommand As New SqlCommand(sbSQL, scConnection, stTransaction)
				' The query is abandoned with a timeout error after 30 seconds.
				cmCommand.CommandTimeout = 30
				' The caller's own parameter objects are attached here. SqlClient refuses to add a
				' parameter that already belongs to another command's collection, so each call
				' needs newly built parameters.
				cmCommand.Parameters.AddRange(aspParams)

				'	Create SqlDataAdapter
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					'	Fill DataSet
					daAdapter.Fill(dsDataSet, "Identity")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown as-is so it is not wrapped. Every other failure is
			' wrapped in an ApplicationException that keeps the original as InnerException.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Works like FillLike, but appends a validated ORDER BY after the WHERE clause; SQL needs this
	''' order.
	''' </summary>
	Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		'	Fill the given DataSet with the data from table "Identity" using the given SqlConnection, SqlTransaction and WHERE parameters.

		Try
			Dim sbSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim astrWhere As New List(Of String)

			'	Build the SELECT string
			sbSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"

			'	Add any WHERE clauses
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
				Else
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				End If
			Next	'	For Each spParam
			If astrWhere.Count > 0 Then
				sbSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
			End If	'	If astrWhere.Count > 0

			'	Only column names with an optional sort direction are allowed in the ORDER BY clause
			If Not Regex.IsMatch(strOrderBy, "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
				Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			End If

			sbSQL &= " ORDER BY " & strOrderBy

			'	Create SqlCommand
			Using cmCommand As New SqlCommand(sbSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				'	Create SqlDataAdapter
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					'	Fill DataSet
					daAdapter.Fill(dsDataSet, "Identity")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Exact-match read of a single key. The string is added with AddWithValue, so its SQL type
	''' comes from the .NET String type, not from ParamfldIdentityTable's VarChar.
	''' </summary>
	Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldIdentityTable As String)
		'	Fill the given DataSet with the data from table "Identity" using the given SqlConnection and SqlTransaction.

		Try
			Dim sbSQL As String

			'	Build the SELECT string
			sbSQL = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] WHERE [fldIdentityTable] = @fldIdentityTable"

			'	Create SqlCommand
			Using cmCommand As New SqlCommand(sbSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)

				'	Create SqlDataAdapter
				Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
					'	Fill DataSet
					daAdapter.Fill(dsDataSet, "Identity")
				End Using
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

#Region "Delete"

	''' <summary>
	''' Opens and closes its own connection from modGlobals.Connection.PcsConnectionString with no
	''' transaction, so the delete takes effect as soon as it runs.
	''' </summary>
	Friend Shared Sub Delete(ByVal strfldIdentityTable As String)
		'	Delete from the database using the given primary key(s).

		Try
			Dim sbSQL As String

			'	Build the DELETE query
			sbSQL = "DELETE FROM [Identity] WHERE [fldIdentityTable] = @fldIdentityTable"

			'	Create SqlConnection
			Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()

				'	Create SqlCommand
				Using cmCommand As New SqlCommand(sbSQL, cnConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)

					cmCommand.ExecuteNonQuery()
				End Using	' cmCommand

				cnConnection.Close()
			End Using	' cnConnection

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Delete: Error deleting data from table ""Identity"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Unlike FillLike, each parameter is compared with '=', even for strings, so a '%' pattern
	''' from LikeParamfldIdentityTable only matches a value that holds those literal characters.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		'	Delete from table "Identity" using the given WHERE parameters.

		Try
			Dim sbSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim astrWhere As New List(Of String)

			sbSQL = "DELETE FROM [Identity]"

			' The connection is opened before the parameter names are checked. If a bad name
			' throws inside the Using block, the connection is still disposed.
			Using cnConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
				cnConnection.Open()

				'	Add any WHERE parameters
				For Each spParam In aspParams
					If Not spParam.ParameterName.StartsWith("@") Then
						Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
					End If
					astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
				Next
				' When no parameters are passed, the statement keeps no WHERE clause and deletes
				' every row in Identity.
				If 0 < astrWhere.Count Then
					sbSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
				End If

				Using cmCommand As New SqlCommand(sbSQL, cnConnection)
					cmCommand.CommandTimeout = 30
					cmCommand.Parameters.AddRange(aspParams)

					cmCommand.ExecuteNonQuery()
				End Using	' cmCommand

				cnConnection.Close()
			End Using	' cnConnection

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Delete: Error deleting data from table ""Identity"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Uses the caller's connection, which must already be open. Because no transaction is given,
	''' SqlClient rejects the command if that connection has a pending local transaction; use the
	''' overload that takes a transaction.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal strfldIdentityTable As String)
		'	Delete from the database using the given primary key(s).

		Try
			Dim sbSQL As String

			'	Build the DELETE query
			sbSQL = "DELETE FROM [Identity] WHERE [fldIdentityTable] = @fldIdentityTable"

			'	Create SqlCommand
			Using cmCommand As New SqlCommand(sbSQL, scConnection)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)

				cmCommand.ExecuteNonQuery()
			End Using	' cmCommand

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Delete: Error deleting data from table ""Identity"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Same rules as the parameter-array overload that opens its own connection: '=' for every
	''' value, and no parameters means every row is deleted. Here the caller's connection is used
	''' and left open.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		'	Delete from table "Identity" using the given SqlConnection and WHERE parameters.

		Try
			Dim sbSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim astrWhere As New List(Of String)

			sbSQL = "DELETE FROM [Identity]"

			'	Add any parameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If 0 < astrWhere.Count Then
				sbSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
			End If

			Using cmCommand As New SqlCommand(sbSQL, scConnection)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				cmCommand.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Delete: Error deleting data from table ""Identity"": " & ex.Message, ex)
		End Try

	End Sub


	''' <summary>
	''' Runs inside stTransaction, so the row disappears for good only when the caller commits. A
	''' rollback restores it.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldIdentityTable As String)
		'	Delete from the database using the given primary key(s).

		Try
			Dim sbSQL As String

			'	Build the DELETE query
			sbSQL = "DELETE FROM [Identity] WHERE [fldIdentityTable] = @fldIdentityTable"

			'	Create SqlCommand
			Using cmCommand As New SqlCommand(sbSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)

				cmCommand.ExecuteNonQuery()
			End Using	' cmCommand

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Delete: Error deleting data from table ""Identity"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Uses the caller's transaction with the same WHERE-building rules as the other
	''' parameter-array deletes, including deleting every row when no parameters are given.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
		'	Delete from table "Identity" using the given SqlConnection, SqlTransaction and WHERE parameters.

		Try
			Dim sbSQL As String
			Dim spParam As SqlClient.SqlParameter
			Dim astrWhere As New List(Of String)

			sbSQL = "DELETE FROM [Identity]"

			'	Add any parameters
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				astrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
			Next
			If 0 < astrWhere.Count Then
				sbSQL &= " WHERE " & Join(astrWhere.ToArray(), " AND ")
			End If

			Using cmCommand As New SqlCommand(sbSQL, scConnection, stTransaction)
				cmCommand.CommandTimeout = 30
				cmCommand.Parameters.AddRange(aspParams)

				cmCommand.ExecuteNonQuery()
			End Using

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.Delete: Error deleting data from table ""Identity"": " & ex.Message, ex)
		End Try

	End Sub

#End Region

#Region "LookupDataTable"

	''' <summary>
	''' Returns the first DataRow from the given DataTable using the given WHERE parameters.  If no DataRows meet the WHERE
	''' parameters, returns <b>Nothing</b>.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtIdentity, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrIdentity
		' Builds DataTable.Select expressions, not SQL: each value is written into the text as a
		' literal, and the parameter objects are never executed.
		Dim spParam As System.Data.SqlClient.SqlParameter
		Dim astrWhere As New List(Of String)
		Dim adrTemp() As clsDrIdentity

		Try
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' String is tested before IsNumeric so a string such as "123" stays quoted.
				' "Plant's" becomes fldIdentityTable = 'Plant''s', because single quotes are
				' doubled to stay inside the literal.
				If TypeOf spParam.Value Is String Then
					astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' Concatenating a Boolean gives True or False, which the Select expression
					' syntax accepts as a literal.
					astrWhere.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))

				ElseIf TypeOf spParam.Value Is Date Then
					' Dates are written inside '#' in the invariant month/day/year form with seven
					' fractional digits, so the machine's culture does not change how the filter
					' is read.
					astrWhere.Add(System.String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

				ElseIf IsNumeric(spParam.Value) Then
					' Invariant formatting keeps '.' as the decimal separator. For example,
					' @fldIdentityNumber = 42 gives fldIdentityNumber = 42.
					astrWhere.Add(System.String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					' A value of any other type lands here, and so does DBNull. A Nothing value
					' also ends here, and there GetType fails first with a null-reference error
					' that the catch wraps.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			'	Use the array of WHERE parameters to find the DataRow.
			adrTemp = DirectCast(dtTable.Select(String.Join(" AND ", astrWhere.ToArray())), clsDrIdentity())

			If (adrTemp Is Nothing) OrElse (adrTemp.Length = 0) Then
				Return Nothing
			End If

			' When several rows match, only the first one Select returns is used; the rest are
			' ignored.
			Return DirectCast(adrTemp(0), clsDrIdentity)

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.LookupDataRowFromTable: Error filtering data in table ""Identity"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns the DataTable that would result from the given WHERE parameters.
	''' </summary>
	''' <param name="dtTable">DataTable to search</param>
	''' <param name="aspParams">WHERE parameters to use to search for DataRows.</param>
	''' <returns>
	''' Returns the DataTable that would result from the given WHERE parameters.
	''' </returns>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtIdentity, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtIdentity
		' Uses the same value-to-literal rules as LookupDataRowFromTable, but copies every
		' matching row into a new table instead of returning one row.
		Dim astrWhere As New List(Of String)
		Dim spParam As System.Data.SqlClient.SqlParameter
		Dim adrRows() As clsDrIdentity
		Dim drRow As clsDrIdentity
		Dim dtReturn As clsDtIdentity

		Try
			'	Create a new DataTable (with no data)
			dtReturn = New clsDtIdentity

			'	Build an array of WHERE parameters.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					astrWhere.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
				ElseIf TypeOf spParam.Value Is Date Then
					astrWhere.Add(System.String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))

				ElseIf IsNumeric(spParam.Value) Then
					astrWhere.Add(System.String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					astrWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next	'	For Each spParam

			'	Use the array of WHERE parameters to find the DataRows.  These will all be added to the DataTable.
			adrRows = DirectCast(dtTable.Select(String.Join(" AND ", astrWhere.ToArray)), clsDrIdentity())

			If Not adrRows Is Nothing Then
				'	Add each DataRow to the filtered DataTable.
				For Each drRow In adrRows
					' ImportRow copies each row's values and state into dtReturn, so edits to the
					' returned table do not reach dtTable.
					dtReturn.ImportRow(drRow)
				Next
			End If

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbIdentity.LookupDataTableFromTable: Error filtering data in table ""Identity"": " & ex.Message, ex)
		End Try

		' Reached only on success. Any failure above is rethrown wrapped, so a partly filled table
		' is never returned.
		Return dtReturn

	End Function

#End Region

#Region "Params"

	Friend Shared Function ParamfldIdentityTable(ByVal strfldIdentityTable As String) As SqlClient.SqlParameter
		' A VarChar, exact-value parameter. FillLike treats its string value with LIKE, and the
		' Delete methods and Lookup functions treat it with '='.
		Return New SqlClient.SqlParameter() With {.ParameterName = "@fldIdentityTable", .SqlDbType = SqlDbType.VarChar, .Value = strfldIdentityTable}
	End Function
	''' <summary>
	''' Wraps the text in '%' for a contains match and brackets each literal '[', '%' and '_' so it
	''' is not a wildcard. "50%" becomes "%50[%]%". A Nothing argument throws, because Replace is called on
	''' it.
	''' </summary>
	Friend Shared Function LikeParamfldIdentityTable(ByVal strfldIdentityTable As String) As SqlClient.SqlParameter
		' Only FillLike and FillLikeSort turn the '%' wrapping into a contains match. The Delete
		' methods and Lookup functions compare the wrapped text exactly.
		Return New SqlClient.SqlParameter() With {.ParameterName = "@fldIdentityTable", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldIdentityTable) & "%"}
	End Function

	Friend Shared Function ParamfldIdentityNumber(ByVal lngfldIdentityNumber As Long) As SqlClient.SqlParameter
		' A BigInt parameter whose non-string value always produces an '=' clause in the Fill and
		' Delete builders, and a numeric literal in the Lookup functions.
		Return New SqlClient.SqlParameter() With {.ParameterName = "@fldIdentityNumber", .SqlDbType = SqlDbType.BigInt, .Value = lngfldIdentityNumber}
	End Function

#End Region

	Partial Friend Class clsDtIdentity
		Inherits TypedTableBase(Of clsDrIdentity)

		''' <summary>
		''' Returned by the two column properties below.
		''' </summary>
		Private m_dcfldIdentityTable As DataColumn
		Private m_dcfldIdentityNumber As DataColumn

		''' <summary>
		''' Creates an empty table named Identity; InitClass runs between BeginInit and EndInit so
		''' its setup is treated as one initialization.
		''' </summary>
		Public Sub New()
			MyBase.New()
			Me.TableName = "Identity"
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub

		''' <summary>
		''' Copies only table-level settings, and no columns or rows. CaseSensitive, Locale and
		''' Namespace are copied only when they differ from the source's DataSet. The source table
		''' must belong to a DataSet, or these comparisons fail on a null reference.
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
		''' Used when a serialized table is rebuilt; InitVars runs after the base class restores the
		''' data.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			Me.InitVars()
		End Sub

		Public ReadOnly Property fldIdentityTableColumn() As DataColumn
			Get
				Return Me.m_dcfldIdentityTable
			End Get
		End Property

		Public ReadOnly Property fldIdentityNumberColumn() As DataColumn
			Get
				Return Me.m_dcfldIdentityNumber
			End Get
		End Property

#Region "Count/Item"

		<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
		Public ReadOnly Property Count() As Integer
			Get
				' Counts every row in the collection, including rows marked deleted.
				Return Me.Rows.Count
			End Get
		End Property	'	Count

		Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrIdentity
			<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
			Get
				' An index outside 0 to Count - 1 throws, and the row is returned as its typed row
				' class.
				Return CType(Me.Rows(index), clsDrIdentity)
			End Get
		End Property	'	Item

#End Region

		Public Event IdentityRowChanging As IdentityRowChangeEventHandler
		Public Event IdentityRowChanged As IdentityRowChangeEventHandler
		Public Event IdentityRowDeleting As IdentityRowChangeEventHandler
		Public Event IdentityRowDeleted As IdentityRowChangeEventHandler

		''' <summary>
		''' The row should come from this table's NewRow and not be attached yet; Rows.Add rejects a
		''' row that belongs to another table.
		''' </summary>
		Public Overloads Sub AddIdentityRow(ByVal row As clsDrIdentity)
			Me.Rows.Add(row)
		End Sub	' AddIdentityRow

		Public Overloads Function AddIdentityRow(ByVal fldIdentityTable As String, ByVal fldIdentityNumber As Long) As clsDrIdentity
			Dim rowclsDrIdentity As clsDrIdentity = CType(Me.NewRow, clsDrIdentity)
			' The values must follow column order, table name first and number second. For
			' example, ("Orders", 7) sets fldIdentityTable to Orders and fldIdentityNumber to 7.
			Dim columnValuesArray() As Object = New Object() {fldIdentityTable, fldIdentityNumber}
			rowclsDrIdentity.ItemArray = columnValuesArray
			Me.Rows.Add(rowclsDrIdentity)
			Return rowclsDrIdentity
		End Function	' AddIdentityRow

	End Class	' clsDtIdentity
End Class	' clsDbIdentity
