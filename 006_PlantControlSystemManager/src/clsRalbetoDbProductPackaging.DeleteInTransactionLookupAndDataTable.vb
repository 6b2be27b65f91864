' Deletes rows from the ProductPackaging database table and filters in-memory rows of a typed
' table, with both driven by SqlParameter objects whose names, minus the leading "@", are the
' column names. The Param helpers build those parameters for the two columns. Delete turns them
' into a parameterized WHERE clause run inside the caller's connection and transaction. The two
' Lookup methods turn the same parameters into literal DataTable.Select filter text. The nested
' typed table, row and event-args classes follow the usual strongly typed DataTable pattern, so
' Select, NewRow and ImportRow yield clsRalbetoDrProductPackaging rows.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProductPackaging
	Friend Shared Sub Delete(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter())
		Try
			Dim lstrWhere As New List(Of String)
			Dim strSQL As String = "DELETE FROM [ProductPackaging]"
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim("@"c) strips the "@" from the name to form the bracketed column, while the
				' "@" name itself stays as the placeholder that the value binds to.
				lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If lstrWhere.Count > 0 Then
				strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
			End If
			' The command is enlisted in the caller's transaction, so committing or rolling back
			' the delete is left to the caller.
			Using cmdDelete As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdDelete.CommandTimeout = 15
				' The caller's own SqlParameter objects are attached here, so the values are sent
				' as typed parameters rather than spliced into the SQL text.
				cmdDelete.Parameters.AddRange(aspParams)
				cmdDelete.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbProductPackaging.Delete: Error deleting data from table ""ProductPackaging"": " & ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Builds a DataTable expression from the parameters and returns the first row that Select
	''' yields. With no parameters the filter is an empty string, which Select treats as matching
	''' every row.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(dtTable As clsRalbetoDtProductPackaging, ParamArray aspParams() As SqlParameter) As clsRalbetoDrProductPackaging
		' Returns: a single DataRow if found, Nothing if not found.
		Dim lstrSelect As New List(Of String)
		Try
			' Build WHERE...AND condition based on provided parameters
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The type tests run in order, so a String such as "12" is quoted as text and
				' never reaches the numeric branch. Boolean and Date are handled before the
				' general numeric test.
				If TypeOf spParam.Value Is String Then
					' Single quotes are doubled to keep the expression literal intact, e.g. O'Neil
					' becomes 'O''Neil'.
					lstrSelect.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					lstrSelect.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
				ElseIf TypeOf spParam.Value Is Date Then
					' Dates use the # delimiters of the expression syntax and the invariant
					' culture, so the month/day order and separators do not depend on the user's
					' regional settings.
					lstrSelect.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' The invariant number format keeps "." as the decimal separator, e.g. 1.5
					' stays "1.5" where a comma culture would write "1,5".
					lstrSelect.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					lstrSelect.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, Guid).ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next
			' Assigning to the typed array works because GetRowType makes Select build an array of
			' clsRalbetoDrProductPackaging.
			Dim adrSelect As clsRalbetoDrProductPackaging() = dtTable.Select(String.Join(" AND ", lstrSelect.ToArray))
			If adrSelect Is Nothing OrElse adrSelect.Length = 0 Then Return Nothing
			Return adrSelect(0)
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbProductPackaging.LookupDataRowFromTable: Error filtering data in table ""ProductPackaging"": " & ex.Message, ex)
		End Try
	End Function
	''' <summary>
	''' Same filter building as LookupDataRowFromTable, but every match is copied into a new,
	''' separate typed table instead of returning only the first. The result is empty rather than
	''' Nothing when nothing matches.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(dtTable As clsRalbetoDtProductPackaging, ParamArray aspParams() As SqlParameter) As clsRalbetoDtProductPackaging
		' Returns: a DataTable containing matching rows (having same column structure as the original).
		Dim lstrSelect As New List(Of String)
		Try
			' A new instance runs InitClass, so it already has the same two columns that ImportRow
			' copies values into.
			Dim dtFiltered As New clsRalbetoDtProductPackaging
			' In building WHERE...AND condition based on provided parameters, date must use a special culture regardless of user preference
			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If TypeOf spParam.Value Is String Then
					lstrSelect.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					lstrSelect.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
				ElseIf TypeOf spParam.Value Is Date Then
					lstrSelect.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					lstrSelect.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					lstrSelect.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, Guid).ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next
			Dim adrSelect As clsRalbetoDrProductPackaging() = dtTable.Select(String.Join(" AND ", lstrSelect.ToArray))
			If Not adrSelect Is Nothing Then
				For Each drSelect As clsRalbetoDrProductPackaging In adrSelect
					' ImportRow copies the values and row state, leaving the source rows in
					' dtTable untouched.
					dtFiltered.ImportRow(drSelect)
				Next
			End If
			Return dtFiltered
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbProductPackaging.LookupDataTableFromTable: Error filtering data in table ""ProductPackaging"": " & ex.Message, ex)
		End Try
	End Function
	Friend Shared Function ParamProductPackagingID(intProductPackagingID As Integer) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@ProductPackagingID", .SqlDbType = SqlDbType.Int, .Value = intProductPackagingID}
	End Function
	Friend Shared Function ParamProductPackaging(strProductPackaging As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@ProductPackaging", .SqlDbType = SqlDbType.VarChar, .Value = strProductPackaging}
	End Function
	Friend Shared Function LikeParamProductPackaging(strProductPackaging As String) As SqlParameter
		' Wraps the text for a contains match and escapes a literal percent sign, underscore
		' or bracket, e.g. "50%" becomes "%50[%]%". Nothing as input throws here.
		Return New SqlParameter() With {.ParameterName = "@ProductPackaging", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strProductPackaging) & "%"}
	End Function
	''' <summary>
	''' Strongly typed table with two non-nullable columns. Column fields are set by InitClass for
	''' new tables and by InitVars for cloned or deserialized ones.
	''' </summary>
	Friend Class clsRalbetoDtProductPackaging
		Inherits TypedTableBase(Of clsRalbetoDrProductPackaging)

		Private m_dcProductPackagingID As DataColumn
		Private m_dcProductPackaging As DataColumn

		Public Sub New()
			MyBase.New()
			Me.TableName = FieldNameProductPackaging
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub
		''' <summary>
		''' Copies only table-level settings and creates no columns or column fields. table.DataSet
		''' is read for each comparison, so the source table must belong to a DataSet.
		''' </summary>
		Friend Sub New(table As DataTable)
			MyBase.New()
			Me.TableName = table.TableName
			If table.CaseSensitive <> table.DataSet.CaseSensitive Then Me.CaseSensitive = table.CaseSensitive
			If table.Locale.ToString <> table.DataSet.Locale.ToString Then Me.Locale = table.Locale
			If table.Namespace <> table.DataSet.Namespace Then Me.Namespace = table.Namespace
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
		End Sub
		''' <summary>
		''' The base constructor restores the columns from the serialized data, and InitVars then
		''' binds the fields to those restored columns by name.
		''' </summary>
		Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			Me.InitVars()
		End Sub

		Public ReadOnly Property ProductPackagingIDColumn As DataColumn
			Get
				Return Me.m_dcProductPackagingID
			End Get
		End Property
		Public ReadOnly Property ProductPackagingColumn As DataColumn
			Get
				Return Me.m_dcProductPackaging
			End Get
		End Property

		Public ReadOnly Property Count As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		''' <summary>
		''' Casts the row at the index, so rows in this table are expected to be of the typed row
		''' class.
		''' </summary>
		Public Default ReadOnly Property Item(index As Integer) As clsRalbetoDrProductPackaging
			Get
				Return CType(Me.Rows(index), clsRalbetoDrProductPackaging)
			End Get
		End Property

		Public Event ProductPackagingRowChanging As ProductPackagingRowChangeEventHandler
		Public Event ProductPackagingRowChanged As ProductPackagingRowChangeEventHandler
		Public Event ProductPackagingRowDeleting As ProductPackagingRowChangeEventHandler
		Public Event ProductPackagingRowDeleted As ProductPackagingRowChangeEventHandler

		Public Overloads Sub AddProductPackagingRow(ByVal row As clsRalbetoDrProductPackaging)
			Me.Rows.Add(row)
		End Sub

		''' <summary>
		''' Values are assigned through ItemArray in column order, ID first and then the text,
		''' matching the order in which InitClass adds the columns.
		''' </summary>
		Public Overloads Function AddProductPackagingRow(ByVal ProductPackagingID As Integer, ByVal ProductPackaging As String) As clsRalbetoDrProductPackaging
			Dim rowProductPackagingRow As clsRalbetoDrProductPackaging = CType(Me.NewRow, clsRalbetoDrProductPackaging)
			Dim columnValuesArray() As Object = New Object() {ProductPackagingID, ProductPackaging}
			rowProductPackagingRow.ItemArray = columnValuesArray
			Me.Rows.Add(rowProductPackagingRow)
			Return rowProductPackagingRow
		End Function

		''' <summary>
		''' After the base clone, InitVars rebinds the column fields to the clone's own columns so
		''' that the typed accessors on the clone's rows read the clone.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim cln As clsRalbetoDtProductPackaging = CType(MyBase.Clone, clsRalbetoDtProductPackaging)
			cln.InitVars()
			Return cln
		End Function

		Protected Overrides Function CreateInstance() As DataTable
			Return New clsRalbetoDtProductPackaging
		End Function

		''' <summary>
		''' Looks up the columns by their field-name constants; for a name that is absent, the field
		''' is left Nothing.
		''' </summary>
		Friend Sub InitVars()
			Me.m_dcProductPackagingID = MyBase.Columns(FieldNameProductPackagingID)
			Me.m_dcProductPackaging = MyBase.Columns(FieldNameProductPackaging)
		End Sub

		''' <summary>
		''' Both columns disallow DBNull, so a row missing either value is rejected when it is added
		''' to the table.
		''' </summary>
		Private Sub InitClass()
			Me.m_dcProductPackagingID = New DataColumn(FieldNameProductPackagingID, GetType(Int32), Nothing, MappingType.Element)
			Me.m_dcProductPackagingID.AllowDBNull = False
			MyBase.Columns.Add(Me.m_dcProductPackagingID)
			Me.m_dcProductPackaging = New DataColumn(FieldNameProductPackaging, GetType(String), Nothing, MappingType.Element)
			Me.m_dcProductPackaging.AllowDBNull = False
			MyBase.Columns.Add(Me.m_dcProductPackaging)
		End Sub

		Public Function NewProductPackagingRow() As clsRalbetoDrProductPackaging
			Return CType(Me.NewRow, clsRalbetoDrProductPackaging)
		End Function

		''' <summary>
		''' This override is what makes NewRow, ImportRow and AddProductPackagingRow create typed
		''' rows instead of plain DataRow objects.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
			Return New clsRalbetoDrProductPackaging(builder)
		End Function

		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsRalbetoDrProductPackaging)
		End Function

		Protected Overrides Sub OnRowChanged(e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			' The typed event is raised only when a handler is attached, after the base DataTable
			' event has already fired.
			If (Not (Me.ProductPackagingRowChangedEvent) Is Nothing) Then
				RaiseEvent ProductPackagingRowChanged(Me, New clsRalbetoDtProductPackagingRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductPackaging), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (Me.ProductPackagingRowChangingEvent) Is Nothing) Then
				RaiseEvent ProductPackagingRowChanging(Me, New clsRalbetoDtProductPackagingRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductPackaging), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (Me.ProductPackagingRowDeletedEvent) Is Nothing) Then
				RaiseEvent ProductPackagingRowDeleted(Me, New clsRalbetoDtProductPackagingRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductPackaging), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (Me.ProductPackagingRowDeletingEvent) Is Nothing) Then
				RaiseEvent ProductPackagingRowDeleting(Me, New clsRalbetoDtProductPackagingRowChangeEventArgs(CType(e.Row, clsRalbetoDrProductPackaging), e.Action))
			End If
		End Sub

		Public Sub RemoveProductPackagingRow(ByVal row As clsRalbetoDrProductPackaging)
			Me.Rows.Remove(row)
		End Sub

		Public Delegate Sub ProductPackagingRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtProductPackagingRowChangeEventArgs)

	End Class

	Friend Class clsRalbetoDrProductPackaging
		Inherits DataRow

		Private m_dtProductPackaging As clsRalbetoDtProductPackaging

		''' <summary>
		''' Caches the owning typed table so that the property accessors can reach its column
		''' objects without looking them up by name.
		''' </summary>
		Friend Sub New(rb As DataRowBuilder)
			MyBase.New(rb)
			Me.m_dtProductPackaging = CType(Me.Table, clsRalbetoDtProductPackaging)
		End Sub

		Public Property ProductPackagingID As Integer
			Get
				' Reads by DataColumn object rather than by name, using the column that the owning
				' table bound in InitClass or InitVars.
				Return CType(Me(Me.m_dtProductPackaging.ProductPackagingIDColumn), Integer)
			End Get
			Set(value As Integer)
				Me(Me.m_dtProductPackaging.ProductPackagingIDColumn) = value
			End Set
		End Property

		Public Property ProductPackaging As String
			Get
				Return CType(Me(Me.m_dtProductPackaging.ProductPackagingColumn), String)
			End Get
			Set(value As String)
				Me(Me.m_dtProductPackaging.ProductPackagingColumn) = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Carries the typed row and the DataRowAction from the base change event into the four typed
	''' table events.
	''' </summary>
	Friend Class clsRalbetoDtProductPackagingRowChangeEventArgs
		Inherits EventArgs

		Private eventRow As clsRalbetoDrProductPackaging
		Private eventAction As DataRowAction

		Public Sub New(row As clsRalbetoDrProductPackaging, action As DataRowAction)
			MyBase.New()
			Me.eventRow = row
			Me.eventAction = action
		End Sub

		Public ReadOnly Property Row As clsRalbetoDrProductPackaging
			Get
				Return Me.eventRow
			End Get
		End Property

		Public ReadOnly Property Action As DataRowAction
			Get
				Return Me.eventAction
			End Get
		End Property

	End Class

End Class
