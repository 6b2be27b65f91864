' Deletes PaymentType rows from the database and filters rows of an in-memory PaymentType table,
' alongside a typed DataTable, its typed row and a row-change event argument class. Delete turns
' SqlParameter names into a parameterized WHERE clause and runs it on the caller's connection and
' transaction. The two lookup functions turn the same kind of parameters into a DataTable.Select
' filter expression over a table that is already loaded. Every path strips the leading "@" from a
' parameter name to get the column name, so the Param helpers always supply names that start with
' it. The typed table creates clsRalbetoDrPaymentType rows, which is what lets the lookups cast
' Select results to that type.
Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsRalbetoDbPaymentType

#Region "	Public Shared functions"

	''' <summary>
	''' Delete records from the PaymentType table
	''' </summary>
	''' <param name="aspParams">Columns to select by</param>
	Friend Overloads Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

		Try
			' Each entry becomes one "[Column] = @Column" condition, and the conditions are ANDed
			' together.
			Dim params As New List(Of String)
			Dim sql As String

			' With no parameters no WHERE clause is appended, so the statement removes every row
			' in PaymentType.
			sql = "DELETE FROM [PaymentType]"

			For Each param As SqlClient.SqlParameter In aspParams
				' The name must be a real placeholder, because it is used both as the bracketed
				' column name and as the value reference in the SQL. For example,
				' ParamPaymentTypeID(3) yields "DELETE FROM [PaymentType] WHERE [PaymentTypeID] =
				' @PaymentTypeID".
				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
				params.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
			Next
			If params.Count > 0 Then sql &= " WHERE " & Join(params.ToArray, " AND ")

			' The command joins the caller's transaction, so the caller owns the open connection
			' and decides whether to commit or roll back the delete.
			Using cmdDelete As New SqlClient.SqlCommand(sql, scConnection, stTransaction)
				' The timeout is 15 seconds.
				cmdDelete.CommandTimeout = 15
				' The same parameter objects that named the columns supply the values, so each
				' placeholder in the WHERE clause has a matching parameter.
				cmdDelete.Parameters.AddRange(aspParams)

				cmdDelete.ExecuteNonQuery()
			End Using

		Catch eX As System.Threading.ThreadAbortException
			' A thread abort is rethrown as it is, so it is not wrapped by the general handler
			' below.
			Throw

		Catch eX As Exception
			' Any other failure is wrapped with the method and table name, and the original
			' exception is kept as InnerException.
			Throw New ApplicationException("clsRalbetoDbPaymentType.Delete: Error deleting data from table " &
			 """PaymentType"": " & eX.Message, eX)
		End Try

	End Sub


	''' <summary>
	''' Filter records from the PaymentType table
	''' </summary>
	''' <param name="aspParams">Column filters</param>
	''' <returns>Typed PaymentType DataRow</returns>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtPaymentType, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrPaymentType

		' These values become DataTable.Select conditions, not SQL parameters. Each value is
		' therefore written as a literal in the filter-expression syntax, and the column name is
		' the parameter name without its "@".
		Dim params As New List(Of String)

		Try
			For Each param As SqlClient.SqlParameter In aspParams

				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)

				If TypeOf param.Value Is String Then
					' Single quotes are doubled inside the literal. For example, "@PaymentName"
					' with O'Brien becomes PaymentName = 'O''Brien'.
					params.Add(param.ParameterName.Substring(1) & " = '" & CStr(param.Value).Replace("'", "''") & "'")
				ElseIf TypeOf param.Value Is Boolean Then
					' The Boolean and Date branches come before the IsNumeric test, so those
					' values are written in their own literal forms.
					params.Add(param.ParameterName.Substring(1) & " = " & CStr(CBool(param.Value)))
				ElseIf TypeOf param.Value Is Date Then
					' Dates use the #...# literal form with a fixed invariant pattern, so the
					' filter does not depend on the current culture.
					params.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, param.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", param.Value))
				ElseIf IsNumeric(param.Value) Then
					' Numbers are formatted with the invariant culture so that the decimal
					' separator is always a period.
					params.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, param.ParameterName.Substring(1) & " = {0}", param.Value))
				ElseIf TypeOf param.Value Is System.Guid Then
					params.Add(param.ParameterName.Substring(1) & " = '" & param.Value.ToString & "'")
				Else
					' Any other value type is rejected, and the exception is wrapped by the
					' handler below.
					Throw New ApplicationException("Cannot select by data type '" & param.Value.GetType.ToString & "' on field [" & param.ParameterName.Substring(1) & "]")
				End If

			Next

			' With no parameters the joined filter is empty, and Select returns every row. The
			' cast of the whole array holds because Select builds its result array from
			' GetRowType.
			Dim drFound() As clsRalbetoDrPaymentType = DirectCast(dtTable.Select(Join(params.ToArray, " AND ")), clsRalbetoDrPaymentType())

			If drFound Is Nothing OrElse drFound.Length = 0 Then
				Return Nothing

			Else
				' Only the first match is returned; any other matching rows are ignored, and no
				' match gives Nothing.
				Return drFound(0)

			End If

		Catch eX As System.Threading.ThreadAbortException
			Throw

		Catch eX As Exception
			Throw New ApplicationException("clsRalbetoDbPaymentType.LookupDataRowFromTable: Error filtering data in table " &
			 """PaymentType"": " & eX.Message, eX)
		End Try

	End Function


	''' <summary>
	''' Filter records from the PaymentType table
	''' </summary>
	''' <param name="aspParams">Column filters</param>
	''' <returns>New typed PaymentType DataTable</returns>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtPaymentType, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtPaymentType

		' Works like LookupDataRowFromTable, but copies every matching row into a new table
		' instead of returning one row.
		Dim params As New List(Of String)
		Dim dtReturn As clsRalbetoDtPaymentType

		Try
			' The new table builds its own columns through InitClass, so it can take rows from
			' dtTable.
			dtReturn = New clsRalbetoDtPaymentType
			For Each param As SqlClient.SqlParameter In aspParams

				If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)

				If TypeOf param.Value Is String Then
					params.Add(param.ParameterName.Substring(1) & " = '" & CStr(param.Value).Replace("'", "''") & "'")
				ElseIf TypeOf param.Value Is Boolean Then
					params.Add(param.ParameterName.Substring(1) & " = " & CStr(CBool(param.Value)))
				ElseIf TypeOf param.Value Is Date Then
					params.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, param.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", param.Value))
				ElseIf IsNumeric(param.Value) Then
					params.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, param.ParameterName.Substring(1) & " = {0}", param.Value))
				ElseIf TypeOf param.Value Is System.Guid Then
					params.Add(param.ParameterName.Substring(1) & " = '" & param.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & param.Value.GetType.ToString & "' on field [" & param.ParameterName.Substring(1) & "]")
				End If

			Next

			Dim drFound() As clsRalbetoDrPaymentType = DirectCast(dtTable.Select(Join(params.ToArray, " AND ")), clsRalbetoDrPaymentType())

			If drFound IsNot Nothing Then
				Dim drSource As clsRalbetoDrPaymentType
				For Each drSource In drFound
					' ImportRow copies the row's values and row state into dtReturn, leaving the
					' source table unchanged.
					dtReturn.ImportRow(drSource)
				Next
			End If

		Catch eX As System.Threading.ThreadAbortException
			Throw

		Catch eX As Exception
			Throw New ApplicationException("clsRalbetoDbPaymentType.LookupDataTableFromTable: Error filtering data in table " &
			 """PaymentType"": " & eX.Message, eX)
		End Try

		' When nothing matches, the result is an empty table, not Nothing.
		Return dtReturn

	End Function

#End Region

#Region "	Parameter Helper Functions"

	Friend Shared Function ParamPaymentTypeID(ByVal intPaymentTypeID As Integer) As SqlParameter
		Return New SqlClient.SqlParameter() With {.ParameterName = "@PaymentTypeID", .SqlDbType = SqlDbType.Int, .Value = intPaymentTypeID}
	End Function

	Friend Shared Function ParamPaymentName(ByVal strPaymentName As String) As SqlParameter
		Return New SqlClient.SqlParameter() With {.ParameterName = "@PaymentName", .SqlDbType = SqlDbType.VarChar, .Value = strPaymentName}
	End Function
	Friend Shared Function LikeParamPaymentName(ByVal strPaymentName As String) As SqlParameter
		' The value is wrapped in % wildcards, and a literal [, % or _ is bracketed so LIKE treats it
		' as a character. For example, "50%" becomes "%50[%]%".
		Return New SqlClient.SqlParameter() With {.ParameterName = "@PaymentName", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strPaymentName) & "%"}
	End Function

#End Region


	''' <summary>
	''' Binds the PaymentType columns to fields so the typed row's properties can reach them without
	''' looking them up by name.
	''' </summary>
	Friend Class clsRalbetoDtPaymentType
		Inherits TypedTableBase(Of clsRalbetoDrPaymentType)

		Private m_dcPaymentTypeID As DataColumn
		Private m_dcPaymentName As DataColumn

#Region "Constructors"

		Public Sub New()
			Me.TableName = "PaymentType"
			Me.BeginInit()
			InitClass()
			Me.EndInit()
		End Sub

		''' <summary>
		''' Copies only the settings that differ from the owning DataSet and adds no columns. It
		''' reads table.DataSet, so the source table must belong to a DataSet.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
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
		''' The base constructor restores the columns from the serialized data, and InitVars then
		''' binds the fields to them by name.
		''' </summary>
		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
			InitVars()
		End Sub

#End Region

		Public ReadOnly Property PaymentTypeIDColumn As DataColumn
			Get
				Return m_dcPaymentTypeID
			End Get
		End Property

		Public ReadOnly Property PaymentNameColumn As DataColumn
			Get
				Return m_dcPaymentName
			End Get
		End Property

		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		''' <summary>
		''' The cast holds because NewRowFromBuilder makes every row of this table.
		''' </summary>
		Default Public ReadOnly Property Item(index As Integer) As clsRalbetoDrPaymentType
			Get
				Return DirectCast(Me.Rows(index), clsRalbetoDrPaymentType)
			End Get
		End Property


#Region "	PaymentTypeRowChanged, PaymentTypeRowChanging, PaymentTypeRowDeleted and PaymentTypeRowDeleting"

		Public Event PaymentTypeRowChanging As PaymentTypeRowChangeEventHandler

		Public Event PaymentTypeRowChanged As PaymentTypeRowChangeEventHandler

		Public Event PaymentTypeRowDeleting As PaymentTypeRowChangeEventHandler

		Public Event PaymentTypeRowDeleted As PaymentTypeRowChangeEventHandler

		''' <summary>
		''' The events pass the typed row, so handlers need no cast.
		''' </summary>
		Public Delegate Sub PaymentTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtPaymentTypeRowChangeEventArgs)

#End Region


		Public Overloads Sub AddPaymentTypeRow(ByVal row As clsRalbetoDrPaymentType)
			Me.Rows.Add(row)
		End Sub

		Public Overloads Function AddPaymentTypeRow(ByVal PaymentTypeID As Integer,
		ByVal PaymentName As String) As clsRalbetoDrPaymentType
			Dim dr As clsRalbetoDrPaymentType = DirectCast(Me.NewRow(), clsRalbetoDrPaymentType)
			' The value order must match the column order set in InitClass: ID first, then name.
			Dim columnValuesArray() As Object = New Object() {PaymentTypeID, PaymentName}
			dr.ItemArray = columnValuesArray
			Me.Rows.Add(dr)
			Return dr
		End Function

		Public Overrides Function Clone() As DataTable
			' InitVars binds the column fields by name to the clone's own Columns collection.
			Dim cln As clsRalbetoDtPaymentType = DirectCast(MyBase.Clone(), clsRalbetoDtPaymentType)
			cln.InitVars()
			Return cln
		End Function

		Protected Overrides Function CreateInstance() As DataTable
			Return New clsRalbetoDtPaymentType()
		End Function

		Friend Sub InitVars()
			' Looks columns up by the shared field-name constants, the same names InitClass used
			' to create them.
			m_dcPaymentTypeID = MyBase.Columns(clsRalbetoDbPaymentType.FieldNamePaymentTypeID)
			m_dcPaymentName = MyBase.Columns(clsRalbetoDbPaymentType.FieldNamePaymentName)
		End Sub

		Private Sub InitClass()
			m_dcPaymentTypeID = New DataColumn(clsRalbetoDbPaymentType.FieldNamePaymentTypeID, GetType(Integer), Nothing, MappingType.Element)
			' Neither column accepts DBNull, so a row must have both values set before it can be
			' added.
			m_dcPaymentTypeID.AllowDBNull = False
			MyBase.Columns.Add(m_dcPaymentTypeID)
			m_dcPaymentName = New DataColumn(clsRalbetoDbPaymentType.FieldNamePaymentName, GetType(String), Nothing, MappingType.Element)
			m_dcPaymentName.AllowDBNull = False
			MyBase.Columns.Add(m_dcPaymentName)
		End Sub

		Public Function NewPaymentTypeRow() As clsRalbetoDrPaymentType
			Return DirectCast(Me.NewRow(), clsRalbetoDrPaymentType)
		End Function

		''' <summary>
		''' Every row made by this table goes through here. That is why the DirectCast casts to
		''' clsRalbetoDrPaymentType hold.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New clsRalbetoDrPaymentType(builder)
		End Function

		Protected Overrides Function GetRowType() As Type
			Return GetType(clsRalbetoDrPaymentType)
		End Function

		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			' The base handler runs first, and the typed event is raised only when something
			' subscribes, through the event's hidden backing field.
			If (Not (PaymentTypeRowChangedEvent) Is Nothing) Then
				RaiseEvent PaymentTypeRowChanged(Me, New clsRalbetoDtPaymentTypeRowChangeEventArgs(DirectCast(e.Row, clsRalbetoDrPaymentType), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (PaymentTypeRowChangingEvent) Is Nothing) Then
				RaiseEvent PaymentTypeRowChanging(Me, New clsRalbetoDtPaymentTypeRowChangeEventArgs(DirectCast(e.Row, clsRalbetoDrPaymentType), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (PaymentTypeRowDeletedEvent) Is Nothing) Then
				RaiseEvent PaymentTypeRowDeleted(Me, New clsRalbetoDtPaymentTypeRowChangeEventArgs(DirectCast(e.Row, clsRalbetoDrPaymentType), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (PaymentTypeRowDeletingEvent) Is Nothing) Then
				RaiseEvent PaymentTypeRowDeleting(Me, New clsRalbetoDtPaymentTypeRowChangeEventArgs(DirectCast(e.Row, clsRalbetoDrPaymentType), e.Action))
			End If
		End Sub

		Public Sub RemovePaymentTypeRow(ByVal row As clsRalbetoDrPaymentType)
			Me.Rows.Remove(row)
		End Sub

	End Class

	Friend Class clsRalbetoDrPaymentType
		Inherits DataRow

		Private m_dtPaymentType As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType

#Region "Constructors"

		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			' The owning typed table is cached once here, and the properties use its column
			' fields.
			Me.m_dtPaymentType = DirectCast(MyBase.Table, clsRalbetoDbPaymentType.clsRalbetoDtPaymentType)
		End Sub

#End Region

		Public Property PaymentTypeID() As Integer
			Get
				' Both columns disallow DBNull, so reading them does not meet DBNull once a row
				' has been added.
				Return CType(MyBase.Item(Me.m_dtPaymentType.PaymentTypeIDColumn), Integer)
			End Get
			Set(value As Integer)
				MyBase.Item(Me.m_dtPaymentType.PaymentTypeIDColumn) = value
			End Set
		End Property

		Public Property PaymentName() As String
			Get
				Return CType(MyBase.Item(Me.m_dtPaymentType.PaymentNameColumn), String)
			End Get
			Set(value As String)
				MyBase.Item(Me.m_dtPaymentType.PaymentNameColumn) = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Carries the typed row and the DataRowAction for the four PaymentType row events.
	''' </summary>
	Friend Class clsRalbetoDtPaymentTypeRowChangeEventArgs
		Inherits EventArgs

		Private eventRow As clsRalbetoDrPaymentType
		Private eventAction As DataRowAction

		Public Sub New(ByVal row As clsRalbetoDrPaymentType, ByVal action As DataRowAction)
			MyBase.New()
			Me.eventRow = row
			Me.eventAction = action
		End Sub

		Public ReadOnly Property Row() As clsRalbetoDrPaymentType
			Get
				Return Me.eventRow
			End Get
		End Property

		Public ReadOnly Property Action() As DataRowAction
			Get
				Return Me.eventAction
			End Get
		End Property

	End Class

End Class
