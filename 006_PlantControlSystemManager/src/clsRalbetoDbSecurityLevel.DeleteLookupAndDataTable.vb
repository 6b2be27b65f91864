' Reads, deletes and filters rows of the SecurityLevel table, and defines a strongly typed
' DataTable for those rows. Fill loads one row by SecurityLevelID into a DataSet through the
' caller's connection and transaction. The Delete overloads either open their own connection or
' use the caller's, optionally inside a transaction, and either match on SecurityLevelID or build
' a WHERE clause from SqlParameter names. The Param functions produce parameters named after
' columns, which the ParamArray Delete and Lookup methods rely on to derive column names. Apart
' from thread aborts, every database method rewraps failures in an ApplicationException that names
' the method and table.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSecurityLevel

#Region " Methods: Fill "

	''' <summary>
	''' Loads the row whose SecurityLevelID matches into the DataSet table named "SecurityLevel". It
	''' runs on the caller's connection and transaction, so it can see that transaction's
	''' uncommitted changes.
	''' </summary>
	Friend Shared Sub Fill( _
	 ByVal dsDataSet As DataSet, _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal intSecurityLevelID As System.Int32 _
	)
		Try
			' Create the command

			Dim strSql As String
			strSql = "SELECT [SecurityLevelID], [SecurityLevelDescription], [SecurityLevelActive] FROM [SecurityLevel] WHERE [SecurityLevelID] = @SecurityLevelID"

			' Passing the transaction enlists the command in it. SqlClient rejects a command
			' without the transaction while that connection has a local transaction pending.
			Using cmdSelect As New SqlCommand(strSql, scConnection, stTransaction)
				' Every command in this class waits at most 15 seconds before the provider gives
				' up.
				cmdSelect.CommandTimeout = 15
				cmdSelect.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

				' Do the fill

				Using daAdapter As New SqlDataAdapter(cmdSelect)
					' The adapter adds rows to the "SecurityLevel" table of the DataSet, or
					' creates that table if it is absent. If the connection is closed, the adapter
					' opens it and closes it again.
					daAdapter.Fill(dsDataSet, "SecurityLevel")
				End Using
			End Using
		Catch ex As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged so it is not hidden inside the
			' ApplicationException below.
			Throw
		Catch ex As Exception
			' The original exception becomes the inner exception, so its stack trace and type stay
			' available to callers.
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Fill: Error retrieving data from table " & """" & "SecurityLevel" & """" & ": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#Region " Methods: Delete "

	''' <summary>
	''' Opens and owns a connection of its own, so the delete commits on its own and is not part of
	''' any caller transaction.
	''' </summary>
	Friend Shared Sub Delete( _
	 ByVal intSecurityLevelID As System.Int32 _
	)
		Try
			' Create the command

			Dim strSql As String
			strSql = "DELETE FROM [SecurityLevel] WHERE [SecurityLevelID] = @SecurityLevelID"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

				' Do the delete

				scConnection.Open()

				Using cmdDelete As New SqlCommand(strSql, scConnection)
					cmdDelete.CommandTimeout = 15
					cmdDelete.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

					' A SecurityLevelID with no matching row affects zero rows and raises no
					' error. The affected-row count is not returned.
					cmdDelete.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Delete: Error deleting data from table " & """" & "SecurityLevel" & """" & ": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Builds the WHERE clause from the parameter names, one equality test per parameter joined by
	''' AND. It runs on a connection that this method opens itself.
	''' </summary>
	Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())
		Try
			' Create the command and parameter collections

			Dim strSql As String
			Dim spParameter As SqlParameter
			Dim lstParam As New List(Of String)

			strSql = "DELETE FROM [SecurityLevel]"

			Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)

				' Create the command

				scConnection.Open()

				' Each parameter name must begin with '@', and the text after it is taken as the
				' column name. For example, ParamSecurityLevelActive(True) yields
				' "[SecurityLevelActive] = @SecurityLevelActive".
				For Each spParameter In aspParams
					If spParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading " & "'@'" & ". Parameter: " & spParameter.ParameterName)
					' Trim strips '@' from both ends of the name, and the brackets quote the
					' resulting column name in the SQL.
					lstParam.Add("[" & spParameter.ParameterName.Trim(CChar("@")) & "] = " & spParameter.ParameterName)
				Next

				' With no parameters, the statement keeps no WHERE clause and removes every row in
				' the table.
				If lstParam.Count > 0 Then strSql &= " WHERE " & Join(lstParam.ToArray, " AND ")

				Using cmdDelete As New SqlCommand(strSql, scConnection)
					cmdDelete.CommandTimeout = 15
					' The same parameter objects supply the values, so each name must appear
					' exactly as it was used in the clause.
					cmdDelete.Parameters.AddRange(aspParams)

					' Do the delete

					cmdDelete.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Delete: Error deleting data from table " & """" & "SecurityLevel" & """" & ": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Uses the caller's connection, which must already be open. The method neither opens nor
	''' closes it.
	''' </summary>
	Friend Shared Sub Delete( _
	 ByVal scConnection As SqlConnection, _
	 ByVal intSecurityLevelID As System.Int32 _
	)
		Try
			' Create the command

			Dim strSql As String
			strSql = "DELETE FROM [SecurityLevel] WHERE [SecurityLevelID] = @SecurityLevelID"

			Using cmdDelete As New SqlCommand(strSql, scConnection)
				cmdDelete.CommandTimeout = 15
				cmdDelete.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

				' Do the delete

				cmdDelete.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Delete: Error deleting data from table " & """" & "SecurityLevel" & """" & ": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Same clause building as the self-connecting ParamArray overload, but it runs on the caller's
	''' open connection and leaves that connection open. Passing no parameters deletes every row.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
		Try
			' Create the command and parameter collections

			Dim strSql As String
			Dim spParameter As SqlParameter
			Dim lstParam As New List(Of String)

			strSql = "DELETE FROM [SecurityLevel]"

			For Each spParameter In aspParams
				If spParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading " & "'@'" & ". Parameter: " & spParameter.ParameterName)
				lstParam.Add("[" & spParameter.ParameterName.Trim(CChar("@")) & "] = " & spParameter.ParameterName)
			Next

			If lstParam.Count > 0 Then strSql &= " WHERE " & Join(lstParam.ToArray, " AND ")

			Using cmdDelete As New SqlCommand(strSql, scConnection)
				cmdDelete.CommandTimeout = 15
				cmdDelete.Parameters.AddRange(aspParams)

				' Do the delete

				cmdDelete.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Delete: Error deleting data from table " & """" & "SecurityLevel" & """" & ": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Runs inside the caller's transaction, so a rollback undoes the delete. The connection must
	''' be the one that owns the transaction.
	''' </summary>
	Friend Shared Sub Delete( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
	 ByVal intSecurityLevelID As System.Int32 _
	)
		Try
			' Create the command

			Dim strSql As String
			strSql = "DELETE FROM [SecurityLevel] WHERE [SecurityLevelID] = @SecurityLevelID"

			Using cmdDelete As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDelete.CommandTimeout = 15
				cmdDelete.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)

				' Do the delete

				cmdDelete.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Delete: Error deleting data from table " & """" & "SecurityLevel" & """" & ": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Builds the clause from parameter names and runs it inside the caller's transaction. Passing
	''' no parameters deletes every row.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
		Try
			' Create the command and parameter collections

			Dim strSql As String
			Dim spParameter As SqlParameter
			Dim lstParam As New List(Of String)

			strSql = "DELETE FROM [SecurityLevel]"

			For Each spParameter In aspParams
				If spParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading " & "'@'" & ". Parameter: " & spParameter.ParameterName)
				lstParam.Add("[" & spParameter.ParameterName.Trim(CChar("@")) & "] = " & spParameter.ParameterName)
			Next

			If lstParam.Count > 0 Then strSql &= " WHERE " & Join(lstParam.ToArray, " AND ")

			Using cmdDelete As New SqlCommand(strSql, scConnection, stTransaction)
				cmdDelete.CommandTimeout = 15
				cmdDelete.Parameters.AddRange(aspParams)

				' Do the delete

				cmdDelete.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.Delete: Error deleting data from table " & """" & "SecurityLevel" & """" & ": " & ex.Message, ex)
		End Try
	End Sub

#End Region

#Region " Methods: LookupDataRowFromTable "

	''' <summary>
	''' Filters an in-memory typed table instead of the database. The parameters become a DataColumn
	''' expression, and the method returns the first matching row, or Nothing if no row matches.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtSecurityLevel, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDrSecurityLevel
		Dim lstFilter As New List(Of String)

		Try
			' Create the filter

			Dim spParameter As SqlParameter
			For Each spParameter In aspParams
				If spParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading " & "'@'" & ". Parameter: " & spParameter.ParameterName)
				' String is tested before IsNumeric so a value such as "12" stays quoted as text.
				' Boolean is tested early because IsNumeric also accepts Booleans.
				If TypeOf spParameter.Value Is String Then
					' Substring removes only the leading '@'. Embedded single quotes are doubled,
					' so "it's" becomes 'it''s' in the expression.
					lstFilter.Add(spParameter.ParameterName.Substring(1) & " = " & "'" & CStr(spParameter.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParameter.Value Is Boolean Then
					' Concatenation renders the value as True or False, which expression syntax
					' accepts unquoted.
					lstFilter.Add(spParameter.ParameterName.Substring(1) & " = " & CBool(spParameter.Value))
				ElseIf TypeOf spParameter.Value Is Date Then
					' Dates go between '#' delimiters in a fixed month/day/year pattern under the
					' invariant culture, so the current culture cannot reorder the parts.
					lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParameter.Value))
				ElseIf IsNumeric(spParameter.Value) Then
					' The invariant culture keeps '.' as the decimal separator, so 1.5 is written
					' "1.5" whatever the thread culture is.
					lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParameter.ParameterName.Substring(1) & " = {0}", spParameter.Value))
				ElseIf TypeOf spParameter.Value Is Guid Then
					' A Guid is compared as quoted text in its standard hyphenated form.
					lstFilter.Add(spParameter.ParameterName.Substring(1) & " = " & "'" & spParameter.Value.ToString & "'")
				Else
					' Any other value type cannot be expressed here and fails with a message
					' naming the type and field.
					Throw New ApplicationException("Cannot select by data type " & "'" & spParameter.Value.GetType.ToString & "'" & " on " & "field [" & spParameter.ParameterName.Substring(1) & "]")
				End If
			Next

			' Get the datarow

			Dim adrResults As clsRalbetoDrSecurityLevel() = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray)), clsRalbetoDrSecurityLevel())
			' Only the first match is returned when several rows satisfy the filter. An empty
			' filter matches every row.
			If (adrResults Is Nothing) OrElse (adrResults.Length = 0) Then Return Nothing
			Return adrResults(0)
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.LookupDataRowFromTable: Error filtering data in table " & """" & "SecurityLevel" & """" & ": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Uses the same filter building as LookupDataRowFromTable but returns every match in a new
	''' table. The rows are copied, so edits to the result leave the source table unchanged.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtSecurityLevel, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtSecurityLevel
		Dim lstFilter As New List(Of String)
		Dim adrResults As clsRalbetoDrSecurityLevel()
		Dim drResult As clsRalbetoDrSecurityLevel
		Dim spParameter As SqlParameter
		Dim dtOutput As clsRalbetoDtSecurityLevel

		Try
			' Created through the parameterless constructor, so the result has the standard
			' SecurityLevel columns that ImportRow copies into.
			dtOutput = New clsRalbetoDtSecurityLevel

			' Create the filter

			For Each spParameter In aspParams
				If spParameter.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading " & "'@'" & ". Parameter: " & spParameter.ParameterName)
				If TypeOf spParameter.Value Is String Then
					lstFilter.Add(spParameter.ParameterName.Substring(1) & " = " & "'" & CStr(spParameter.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParameter.Value Is Boolean Then
					lstFilter.Add(spParameter.ParameterName.Substring(1) & " = " & CBool(spParameter.Value))
				ElseIf TypeOf spParameter.Value Is Date Then
					lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParameter.Value))
				ElseIf IsNumeric(spParameter.Value) Then
					lstFilter.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParameter.ParameterName.Substring(1) & " = {0}", spParameter.Value))
				ElseIf TypeOf spParameter.Value Is Guid Then
					lstFilter.Add(spParameter.ParameterName.Substring(1) & " = " & "'" & spParameter.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type " & "'" & spParameter.Value.GetType.ToString & "'" & " on " & "field [" & spParameter.ParameterName.Substring(1) & "]")
				End If
			Next

			' Do the filter

			adrResults = CType(dtTable.Select(String.Join(" AND ", lstFilter.ToArray)), clsRalbetoDrSecurityLevel())
			' With no matches, the new table is returned empty rather than as Nothing.
			If adrResults IsNot Nothing Then
				For Each drResult In adrResults
					' ImportRow copies each row's values and row state into the output table.
					dtOutput.ImportRow(drResult)
				Next
			End If
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbSecurityLevel.LookupDataTableFromTable: Error filtering data in table " & """" & "SecurityLevel" & """" & ": " & ex.Message, ex)
		End Try

		Return dtOutput
	End Function

#End Region

#Region " Methods: ParamX "

	''' <summary>
	''' Each parameter name matches its column name after the '@', which is what the ParamArray
	''' Delete and Lookup methods need. The SqlDbType is fixed to suit the column.
	''' </summary>
	Friend Shared Function ParamSecurityLevelID( _
	 ByVal intSecurityLevelID As System.Int32 _
	) As SqlParameter
		Dim prmParameter As New SqlParameter
		prmParameter.ParameterName = "@SecurityLevelID"
		prmParameter.SqlDbType = SqlDbType.Int
		prmParameter.Value = intSecurityLevelID
		Return prmParameter
	End Function

	Friend Shared Function ParamSecurityLevelDescription( _
	 ByVal strSecurityLevelDescription As System.String _
	) As SqlParameter
		Dim prmParameter As New SqlParameter
		prmParameter.ParameterName = "@SecurityLevelDescription"
		prmParameter.SqlDbType = SqlDbType.VarChar
		prmParameter.Value = strSecurityLevelDescription
		Return prmParameter
	End Function

	Friend Shared Function LikeParamSecurityLevelDescription( _
	 ByVal strSecurityLevelDescription As System.String _
	) As SqlParameter
		Dim prmParameter As New SqlParameter
		prmParameter.ParameterName = "@SecurityLevelDescription"
		prmParameter.SqlDbType = SqlDbType.VarChar
		' The '%', '_' and '[' characters are bracketed so they match literally, and the value
		' is wrapped for a contains search, so "50%" becomes "%50[%]%".
		prmParameter.Value = "%" & EscapeLikeWildcards(strSecurityLevelDescription) & "%"
		Return prmParameter
	End Function

	Friend Shared Function ParamSecurityLevelActive( _
	 ByVal blnSecurityLevelActive As System.Boolean _
	) As SqlParameter
		Dim prmParameter As New SqlParameter
		prmParameter.ParameterName = "@SecurityLevelActive"
		prmParameter.SqlDbType = SqlDbType.Bit
		prmParameter.Value = blnSecurityLevelActive
		Return prmParameter
	End Function

#End Region


#Region " Class clsRalbetoDtSecurityLevel "

	Partial Friend Class clsRalbetoDtSecurityLevel
		Inherits TypedTableBase(Of clsRalbetoDrSecurityLevel)

		''' <summary>
		''' Cached column references, set by InitVars and exposed through the Column properties.
		''' Each is Nothing when the table lacks that column.
		''' </summary>
		Private m_dcSecurityLevelID As DataColumn
		Private m_dcSecurityLevelDescription As DataColumn
		Private m_dcSecurityLevelActive As DataColumn


		''' <summary>
		''' Builds the schema between BeginInit and EndInit, so the table settles its columns once
		''' the whole definition is in place.
		''' </summary>
		Public Sub New()
			MyBase.New()
			Me.TableName = "SecurityLevel"
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub
		''' <summary>
		''' Copies table-level settings without columns. CaseSensitive, Locale and Namespace are
		''' copied only when they differ from the source's DataSet, so equal values stay inherited.
		''' The source table must belong to a DataSet.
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
		''' The base constructor restores the columns from serialized data, and InitVars then points
		''' the cached fields at them.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			Me.InitVars()
		End Sub


		Public ReadOnly Property SecurityLevelIDColumn() As DataColumn
			Get
				Return Me.m_dcSecurityLevelID
			End Get
		End Property

		Public ReadOnly Property SecurityLevelDescriptionColumn() As DataColumn
			Get
				Return Me.m_dcSecurityLevelDescription
			End Get
		End Property

		Public ReadOnly Property SecurityLevelActiveColumn() As DataColumn
			Get
				Return Me.m_dcSecurityLevelActive
			End Get
		End Property

		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		''' <summary>
		''' Index positions follow Rows, and the row is cast to the typed row class.
		''' </summary>
		Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrSecurityLevel
			Get
				Return CType(Me.Rows(index), clsRalbetoDrSecurityLevel)
			End Get
		End Property

		Public Event SecurityLevelRowChanging As SecurityLevelRowChangeEventHandler
		Public Event SecurityLevelRowChanged As SecurityLevelRowChangeEventHandler
		Public Event SecurityLevelRowDeleting As SecurityLevelRowChangeEventHandler
		Public Event SecurityLevelRowDeleted As SecurityLevelRowChangeEventHandler


		Public Overloads Sub AddSecurityLevelRow(ByVal row As clsRalbetoDrSecurityLevel)
			Me.Rows.Add(row)
		End Sub

		''' <summary>
		''' The values are assigned by position through ItemArray, so the table's columns must be
		''' ordered ID, Description, Active.
		''' </summary>
		Public Overloads Function AddSecurityLevelRow(ByVal SecurityLevelID As System.Int32, ByVal SecurityLevelDescription As System.String, ByVal SecurityLevelActive As System.Boolean) As clsRalbetoDrSecurityLevel
			Dim drSecurityLevel As clsRalbetoDrSecurityLevel = CType(Me.NewRow, clsRalbetoDrSecurityLevel)
			Dim avColumnValues() As Object = New Object() {SecurityLevelID, SecurityLevelDescription, SecurityLevelActive}
			drSecurityLevel.ItemArray = avColumnValues
			Me.Rows.Add(drSecurityLevel)
			Return drSecurityLevel
		End Function

		''' <summary>
		''' The base Clone builds the copy through CreateInstance. InitVars then repoints the cached
		''' fields at the clone's own columns instead of leaving them empty.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim dtClone As clsRalbetoDtSecurityLevel = CType(MyBase.Clone, clsRalbetoDtSecurityLevel)
			dtClone.InitVars()
			Return dtClone
		End Function

		Protected Overrides Function CreateInstance() As DataTable
			Return New clsRalbetoDtSecurityLevel
		End Function

		''' <summary>
		''' Looks up columns by the field-name constants. A name missing from Columns leaves the
		''' matching field as Nothing.
		''' </summary>
		Friend Sub InitVars()
			Me.m_dcSecurityLevelID = Me.Columns(clsRalbetoDbSecurityLevel.FieldNameSecurityLevelID)
			Me.m_dcSecurityLevelDescription = Me.Columns(clsRalbetoDbSecurityLevel.FieldNameSecurityLevelDescription)
			Me.m_dcSecurityLevelActive = Me.Columns(clsRalbetoDbSecurityLevel.FieldNameSecurityLevelActive)
		End Sub

	End Class

#End Region

End Class
