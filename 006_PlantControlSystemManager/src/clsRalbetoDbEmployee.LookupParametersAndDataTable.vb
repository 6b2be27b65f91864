' Provides data access for the Employee table: SQL deletes run on a connection and transaction
' owned by the caller, in-memory filtering of an already filled typed table, builders for one
' SqlParameter per column, and a lookup of every employee's ID and full name. The parameter
' builders are the bridge between the other methods, because each builder's name is the column
' name with "@" in front, and Delete and both lookups strip that "@" to write their WHERE or
' filter clauses. GetEmployeeDictionary opens its own connection from modGlobals. Apart from
' ThreadAbortException, every failure is re-thrown as an ApplicationException that names the
' method and keeps the original exception as InnerException. The nested typed table holds one
' DataColumn field per column, with a read-only property for each and a typed indexer over its
' rows.
Option Explicit On
Option Infer Off

Imports System.Data
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbEmployee

#Region "Field declarations"

#End Region  'Field declarations
#Region "Methods"

	''' <summary>
	''' Deletes the rows whose EmployeeID equals the given value, inside the caller's transaction.
	''' The caller must pass an open connection and decides whether to commit or roll back. The
	''' affected-row count from ExecuteNonQuery is discarded, so an ID that matches nothing passes
	''' without error. The command times out after 15 seconds.
	''' </summary>
	Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intEmployeeID As Integer)

		Try
			Dim strCmd As String = "DELETE FROM [Employee]" _
				& " WHERE [EmployeeID] = @EmployeeID"
			Using cmd As New SqlCommand(strCmd, scConnection, stTransaction)
				cmd.CommandTimeout = 15
				cmd.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
				cmd.ExecuteNonQuery()
			End Using
		Catch exSql As ThreadAbortException
			' Rethrown unwrapped so that callers see the thread abort itself and not an
			' ApplicationException.
			Throw
		Catch ex As Exception
			' The prefix names the method and table, and the inner exception keeps the SQL error
			' details.
			Throw New ApplicationException("clsRalbetoDbEmployee.Delete: Error deleting data from table ""Employee"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Builds the WHERE clause from the parameter names, so any mix of the Param factories below
	''' can act as the filter, joined with AND.
	''' </summary>
	Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strCmd As String
			Dim aWhereClauses As New List(Of String)
			Dim param As SqlParameter

			strCmd = "DELETE FROM [Employee]"
			For Each param In aspParams
				' Without the leading "@", the parameter placeholder in the SQL would not match
				' the parameter, so the name is rejected before any SQL runs.
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
				' Trim removes "@" from both ends to get the column name. For example,
				' ParamEmployeeID(7) plus ParamEmployeeInactive(True) gives "[EmployeeID] =
				' @EmployeeID AND [EmployeeInactive] = @EmployeeInactive".
				aWhereClauses.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
			Next
			' If no parameters are passed, no WHERE clause is added and the statement deletes
			' every row in Employee.
			If aWhereClauses.Count > 0 Then
				strCmd &= " WHERE " & Join(aWhereClauses.ToArray(), " AND ")
			End If
			Using cmd As New SqlCommand(strCmd, scConnection, stTransaction)
				cmd.CommandTimeout = 15
				' The same objects named in the clause are attached here. A SqlParameter can
				' belong to only one SqlParameterCollection, so pass new parameters from the
				' factories for each call.
				cmd.Parameters.AddRange(aspParams)
				cmd.ExecuteNonQuery()
			End Using
		Catch exSql As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.Delete: Error deleting data from table ""Employee"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Filters a table that is already in memory with DataTable.Select and does not touch the
	''' database. It returns the first matching row, or Nothing if no row matches.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtEmployee, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrEmployee
		Dim aWhereClauses As New List(Of String)
		Dim param As SqlParameter

		Try
			For Each param In aspParams
				If Not param.ParameterName.StartsWith("@") _
					Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
				' The order of these tests matters. Strings are tested first so that a value such
				' as "123" is compared as text, and Boolean and Date come before IsNumeric because
				' VB's IsNumeric also returns True for a Boolean.
				If TypeOf param.Value Is String Then
					' Single quotes are doubled for the Select expression syntax. For example,
					' EmployeeLastName "O'Neil" becomes "EmployeeLastName = 'O''Neil'".
					aWhereClauses.Add(param.ParameterName.Substring(1) & " = '" & CStr(param.Value).Replace("'", "''") & "'")
				ElseIf TypeOf param.Value Is Boolean Then
					' CStr gives "True" or "False", which the Select expression parser reads as
					' Boolean literals.
					aWhereClauses.Add(param.ParameterName.Substring(1) & " = " & CStr(CBool(param.Value)))
				ElseIf TypeOf param.Value Is Date Then
					' Date literals go between # characters in invariant month/day/year form, and
					' seven fractional digits keep the full tick precision of the value.
					aWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, param.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", param.Value))
				ElseIf IsNumeric(param.Value) Then
					' The invariant culture keeps "." as the decimal separator. For example, 2.5
					' gives "Col = 2.5" whatever the current culture is.
					aWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, param.ParameterName.Substring(1) & " = {0}", param.Value))
				ElseIf TypeOf param.Value Is Guid Then
					' A Guid is written as a quoted string, and the Select expression engine
					' converts it when it compares with the column.
					aWhereClauses.Add(param.ParameterName.Substring(1) & " = '" & param.Value.ToString & "'")
				Else
					' DBNull values, and byte arrays such as the password hash and salt
					' parameters, end here, so those parameters can't be used for in-memory
					' lookups.
					Throw New ApplicationException("Cannot select by data type '" & param.Value.GetType.ToString & "' on field [" & param.ParameterName.Substring(1) & "]")
				End If
			Next

			' With no parameters the filter is an empty string, Select returns every row, and the
			' caller gets the first one.
			Dim drResults() As clsRalbetoDrEmployee = CType(dtTable.Select(String.Join(" AND ", aWhereClauses.ToArray)), clsRalbetoDrEmployee())

			' If several rows match, only the first one returned by Select is used.
			If drResults Is Nothing OrElse drResults.Length = 0 Then
				Return Nothing
			Else
				Return drResults(0)
			End If

		Catch exSql As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.LookupDataRowFromTable: Error filtering data in table ""Employee"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Uses the same filter building as LookupDataRowFromTable but returns every match, copied into
	''' a new table.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtEmployee, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtEmployee

		Dim aWhereClauses As New List(Of String)
		Dim param As SqlParameter

		Try
			' Created through the default constructor, so the result has the Employee table name
			' and the columns that InitClass sets up.
			Dim dt As New clsRalbetoDtEmployee
			For Each param In aspParams
				If Not param.ParameterName.StartsWith("@") _
					Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
				If TypeOf param.Value Is String Then
					aWhereClauses.Add(param.ParameterName.Substring(1) & " = '" & CStr(param.Value).Replace("'", "''") & "'")
				ElseIf TypeOf param.Value Is Boolean Then
					aWhereClauses.Add(param.ParameterName.Substring(1) & " = " & CStr(CBool(param.Value)))
				ElseIf TypeOf param.Value Is Date Then
					aWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, param.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", param.Value))
				ElseIf IsNumeric(param.Value) Then
					aWhereClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, param.ParameterName.Substring(1) & " = {0}", param.Value))
				ElseIf TypeOf param.Value Is Guid Then
					aWhereClauses.Add(param.ParameterName.Substring(1) & " = '" & param.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & param.Value.GetType.ToString & "' on field [" & param.ParameterName.Substring(1) & "]")
				End If
			Next

			Dim drResults() As clsRalbetoDrEmployee = CType(dtTable.Select(String.Join(" AND ", aWhereClauses.ToArray)), clsRalbetoDrEmployee())

			If drResults IsNot Nothing Then
				For Each dr As clsRalbetoDrEmployee In drResults
					' ImportRow copies the values and row state into dt. Rows in dtTable stay
					' where they are, and edits to the returned rows do not change dtTable.
					dt.ImportRow(dr)
				Next
			End If
			' When nothing matches, the result is an empty table, never Nothing.
			Return dt

		Catch exSql As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbEmployee.LookupDataTableFromTable: Error filtering data in table ""Employee"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Every factory gives its parameter the column name with "@" in front, which Delete and the
	''' lookups depend on, and sets the SQL type explicitly instead of letting it be inferred.
	''' </summary>
	Friend Shared Function ParamEmployeeID(ByVal intEmployeeID As Integer) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeeID"
		param.SqlDbType = SqlDbType.Int
		param.Value = intEmployeeID
		Return param
	End Function

	''' <summary>
	''' The string is stored as it is. A Nothing argument leaves Value as Nothing, which matches
	''' none of the lookup type tests, so the lookup fails with its wrapped error.
	''' </summary>
	Friend Shared Function ParamEmployeeFirstName(ByVal strEmployeeFirstName As String) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeeFirstName"
		param.SqlDbType = SqlDbType.VarChar
		param.Value = strEmployeeFirstName
		Return param
	End Function

	''' <summary>
	''' Wraps the value for a contains match. A literal %, _ or [ is bracketed so LIKE treats it as
	''' text: "50%" becomes "%50[%]%". A Nothing argument throws here. Delete and the lookups
	''' compare with '=', so this pattern only matches as a pattern in a LIKE query.
	''' </summary>
	Friend Shared Function LikeParamEmployeeFirstName(ByVal strEmployeeFirstName As String) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeeFirstName"
		param.SqlDbType = SqlDbType.VarChar
		param.Value = "%" & EscapeLikeWildcards(strEmployeeFirstName) & "%"
		Return param
	End Function

	''' <summary>
	''' Works like ParamEmployeeFirstName, including how it treats a Nothing argument.
	''' </summary>
	Friend Shared Function ParamEmployeeLastName(ByVal strEmployeeLastName As String) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeeLastName"
		param.SqlDbType = SqlDbType.VarChar
		param.Value = strEmployeeLastName
		Return param
	End Function

	Friend Shared Function LikeParamEmployeeLastName(ByVal strEmployeeLastName As String) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeeLastName"
		param.SqlDbType = SqlDbType.VarChar
		param.Value = "%" & EscapeLikeWildcards(strEmployeeLastName) & "%"
		Return param
	End Function

	''' <summary>
	''' The phone is stored as the given string, so equality matches only the exact stored text.
	''' </summary>
	Friend Shared Function ParamEmployeePhone(ByVal strEmployeePhone As String) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeePhone"
		param.SqlDbType = SqlDbType.VarChar
		param.Value = strEmployeePhone
		Return param
	End Function

	Friend Shared Function LikeParamEmployeePhone(ByVal strEmployeePhone As String) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeePhone"
		param.SqlDbType = SqlDbType.VarChar
		param.Value = "%" & EscapeLikeWildcards(strEmployeePhone) & "%"
		Return param
	End Function

	Friend Shared Function ParamEmployeePositionID(ByVal intEmployeePositionID As Integer) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeePositionID"
		param.SqlDbType = SqlDbType.Int
		param.Value = intEmployeePositionID
		Return param
	End Function

	''' <summary>
	''' Same pattern as the other VarChar factories that do not convert Nothing to DBNull.
	''' </summary>
	Friend Shared Function ParamEmployeeNote(ByVal strEmployeeNote As String) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeeNote"
		param.SqlDbType = SqlDbType.VarChar
		param.Value = strEmployeeNote
		Return param
	End Function

	Friend Shared Function LikeParamEmployeeNote(ByVal strEmployeeNote As String) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeeNote"
		param.SqlDbType = SqlDbType.VarChar
		param.Value = "%" & EscapeLikeWildcards(strEmployeeNote) & "%"
		Return param
	End Function

	''' <summary>
	''' Bit parameter; in the lookups it takes the Boolean branch and becomes True or False.
	''' </summary>
	Friend Shared Function ParamEmployeeInactive(ByVal blnEmployeeInactive As Boolean) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeeInactive"
		param.SqlDbType = SqlDbType.Bit
		param.Value = blnEmployeeInactive
		Return param
	End Function

	Friend Shared Function ParamEmployeeDomainUser(ByVal strEmployeeDomainUser As String) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeeDomainUser"
		param.SqlDbType = SqlDbType.VarChar
		If strEmployeeDomainUser Is Nothing Then
			param.Value = DBNull.Value
		Else
			param.Value = strEmployeeDomainUser
		End If
		Return param
	End Function

	''' <summary>
	''' Does not map Nothing to DBNull the way ParamEmployeeDomainUser does.
	''' </summary>
	Friend Shared Function LikeParamEmployeeDomainUser(ByVal strEmployeeDomainUser As String) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeeDomainUser"
		param.SqlDbType = SqlDbType.VarChar
		param.Value = "%" & EscapeLikeWildcards(strEmployeeDomainUser) & "%"
		Return param
	End Function

	''' <summary>
	''' "Is Nothing" is True for a Nullable without a value, which becomes DBNull. Otherwise the
	''' Boolean value is stored.
	''' </summary>
	Friend Shared Function ParamEmployeeMaster(ByVal blnEmployeeMaster As Nullable(Of Boolean)) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeeMaster"
		param.SqlDbType = SqlDbType.Bit
		If blnEmployeeMaster Is Nothing Then
			param.Value = DBNull.Value
		Else
			param.Value = blnEmployeeMaster
		End If
		Return param
	End Function

	''' <summary>
	''' The same Nullable-to-DBNull pattern, for an Int column.
	''' </summary>
	Friend Shared Function ParamSecurityLevelID(ByVal intSecurityLevelID As Nullable(Of Integer)) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@SecurityLevelID"
		param.SqlDbType = SqlDbType.Int
		If intSecurityLevelID Is Nothing Then
			param.Value = DBNull.Value
		Else
			param.Value = intSecurityLevelID
		End If
		Return param
	End Function

	''' <summary>
	''' Byte arrays are sent as Image. Nothing becomes DBNull.
	''' </summary>
	Friend Shared Function ParamEmployeePasswordHash(ByVal abytEmployeePasswordHash() As Byte) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeePasswordHash"
		param.SqlDbType = SqlDbType.Image
		If abytEmployeePasswordHash Is Nothing Then
			param.Value = DBNull.Value
		Else
			param.Value = abytEmployeePasswordHash
		End If
		Return param
	End Function

	''' <summary>
	''' Same handling as the hash parameter: Image type, with Nothing becoming DBNull.
	''' </summary>
	Friend Shared Function ParamEmployeePasswordSalt(ByVal abytEmployeePasswordSalt() As Byte) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeePasswordSalt"
		param.SqlDbType = SqlDbType.Image
		If abytEmployeePasswordSalt Is Nothing Then
			param.Value = DBNull.Value
		Else
			param.Value = abytEmployeePasswordSalt
		End If
		Return param
	End Function

	''' <summary>
	''' The same Nullable-to-DBNull pattern as ParamSecurityLevelID.
	''' </summary>
	Friend Shared Function ParamEmployeeCode(ByVal intEmployeeCode As Nullable(Of Integer)) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeeCode"
		param.SqlDbType = SqlDbType.Int
		If intEmployeeCode Is Nothing Then
			param.Value = DBNull.Value
		Else
			param.Value = intEmployeeCode
		End If
		Return param
	End Function

	''' <summary>
	''' NVarChar, unlike the other string parameters here, which are VarChar. Nothing becomes
	''' DBNull.
	''' </summary>
	Friend Shared Function ParamEmployeePassword(ByVal strEmployeePassword As String) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeePassword"
		param.SqlDbType = SqlDbType.NVarChar
		If strEmployeePassword Is Nothing Then
			param.Value = DBNull.Value
		Else
			param.Value = strEmployeePassword
		End If
		Return param
	End Function

	Friend Shared Function LikeParamEmployeePassword(ByVal strEmployeePassword As String) As SqlParameter
		Dim param As New SqlParameter
		param.ParameterName = "@EmployeePassword"
		param.SqlDbType = SqlDbType.NVarChar
		param.Value = "%" & EscapeLikeWildcards(strEmployeePassword) & "%"
		Return param
	End Function

	''' <summary>
	''' Returns every employee as ID mapped to "first last". For example, a row with ID 12, first
	''' name "X" and last name "Y" gives the entry 12 with the value "X Y".
	''' </summary>
	Friend Shared Function GetEmployeeDictionary() As Dictionary(Of Integer, String)
		Dim sdDictionary As New Dictionary(Of Integer, String)

		Try

			Dim strCmd As String

			strCmd = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName] FROM [Employee]"

			' Opens its own connection, so this read is not part of any transaction the caller has
			' open.
			Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
				scConnection.Open()
				Using cmd As New SqlCommand(strCmd, scConnection)
					cmd.CommandTimeout = 15
					Using da As New SqlDataAdapter(cmd)
						Using dt As New DataTable("Employee")
							da.Fill(dt)
							For Each dr As DataRow In dt.Rows
								' CStr on a DBNull name throws, and so does a repeated ID on Add.
								' Both end up in the wrapped ApplicationException.
								sdDictionary.Add(CInt(dr(clsRalbetoDbEmployee.FieldNameEmployeeID)), CStr(dr(clsRalbetoDbEmployee.FieldNameEmployeeFirstName)) & " " & CStr(dr(clsRalbetoDbEmployee.FieldNameEmployeeLastName)))
							Next
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using

		Catch exSql As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbGps.GetEmployeeDictionary: Error retrieving data from table ""Employee"": " & ex.Message, ex)
		End Try

		' If the table has no rows, the dictionary comes back empty.
		Return sdDictionary

	End Function

#End Region  'Methods
End Class	'clsRalbetoDbEmployee
Partial Friend NotInheritable Class clsRalbetoDbEmployee
	Partial Friend Class clsRalbetoDtEmployee
		Inherits TypedTableBase(Of clsRalbetoDrEmployee)

#Region "Field declarations"

		''' <summary>
		''' These fields back the read-only *Column properties below, so code outside the class can
		''' read the columns but cannot replace them.
		''' </summary>
		Private m_dcEmployeeID As DataColumn
		Private m_dcEmployeeFirstName As DataColumn
		Private m_dcEmployeeLastName As DataColumn
		Private m_dcEmployeePhone As DataColumn
		Private m_dcEmployeePositionID As DataColumn
		Private m_dcEmployeeNote As DataColumn
		Private m_dcEmployeeInactive As DataColumn
		Private m_dcEmployeeDomainUser As DataColumn
		Private m_dcEmployeeMaster As DataColumn
		Private m_dcSecurityLevelID As DataColumn
		Private m_dcEmployeePasswordHash As DataColumn
		Private m_dcEmployeePasswordSalt As DataColumn
		Private m_dcEmployeeCode As DataColumn
		Private m_dcEmployeePassword As DataColumn

#End Region  'Field declarations
#Region "Column definitions"

		Public ReadOnly Property EmployeeIDColumn() As DataColumn
			Get
				Return m_dcEmployeeID
			End Get
		End Property

		Public ReadOnly Property EmployeeFirstNameColumn() As DataColumn
			Get
				Return m_dcEmployeeFirstName
			End Get
		End Property

		Public ReadOnly Property EmployeeLastNameColumn() As DataColumn
			Get
				Return m_dcEmployeeLastName
			End Get
		End Property

		Public ReadOnly Property EmployeePhoneColumn() As DataColumn
			Get
				Return m_dcEmployeePhone
			End Get
		End Property

		Public ReadOnly Property EmployeePositionIDColumn() As DataColumn
			Get
				Return m_dcEmployeePositionID
			End Get
		End Property

		Public ReadOnly Property EmployeeNoteColumn() As DataColumn
			Get
				Return m_dcEmployeeNote
			End Get
		End Property

		Public ReadOnly Property EmployeeInactiveColumn() As DataColumn
			Get
				Return m_dcEmployeeInactive
			End Get
		End Property

		Public ReadOnly Property EmployeeDomainUserColumn() As DataColumn
			Get
				Return m_dcEmployeeDomainUser
			End Get
		End Property

		Public ReadOnly Property EmployeeMasterColumn() As DataColumn
			Get
				Return m_dcEmployeeMaster
			End Get
		End Property

		Public ReadOnly Property SecurityLevelIDColumn() As DataColumn
			Get
				Return m_dcSecurityLevelID
			End Get
		End Property

		Public ReadOnly Property EmployeePasswordHashColumn() As DataColumn
			Get
				Return m_dcEmployeePasswordHash
			End Get
		End Property

		Public ReadOnly Property EmployeePasswordSaltColumn() As DataColumn
			Get
				Return m_dcEmployeePasswordSalt
			End Get
		End Property

		Public ReadOnly Property EmployeeCodeColumn() As DataColumn
			Get
				Return m_dcEmployeeCode
			End Get
		End Property

		Public ReadOnly Property EmployeePasswordColumn() As DataColumn
			Get
				Return m_dcEmployeePassword
			End Get
		End Property

#End Region  'Column definitions
#Region "Constructors"

		''' <summary>
		''' Sets the table name, then runs InitClass between BeginInit and EndInit so the setup is
		''' treated as one initialization.
		''' </summary>
		Public Sub New()
			MyBase.New()
			Me.TableName = "Employee"
			Me.BeginInit()
			InitClass()
			Me.EndInit()
		End Sub

		''' <summary>
		''' Copies CaseSensitive, Locale and Namespace only where the source table differs from its
		''' DataSet, so table.DataSet must not be Nothing. Prefix and MinimumCapacity are always
		''' copied. No columns or rows are copied here.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New()
			Me.TableName = table.TableName
			If table.CaseSensitive <> table.DataSet.CaseSensitive Then Me.CaseSensitive = table.CaseSensitive
			If table.Locale.ToString <> table.DataSet.Locale.ToString Then Me.Locale = table.Locale
			If table.Namespace <> table.DataSet.Namespace Then Me.Namespace = table.Namespace
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
		End Sub

		''' <summary>
		''' The base constructor restores the serialized table, and InitVars runs after it.
		''' </summary>
		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			InitVars()
		End Sub

#End Region  'Constructors
#Region "Properties"

		''' <summary>
		''' Rows.Count also counts rows in the Deleted state until AcceptChanges is called.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		''' <summary>
		''' The index is zero-based, and the row is cast to the typed row class.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrEmployee
			Get
				Return CType(Me.Rows(index), clsRalbetoDrEmployee)
			End Get
		End Property

		Public Event EmployeeRowChanging As EmployeeRowChangeEventHandler
		Public Event EmployeeRowChanged As EmployeeRowChangeEventHandler
		Public Event EmployeeRowDeleting As EmployeeRowChangeEventHandler

#End Region  'Properties
	End Class	'clsRalbetoDtEmployee
End Class	'clsRalbetoDbEmployee
