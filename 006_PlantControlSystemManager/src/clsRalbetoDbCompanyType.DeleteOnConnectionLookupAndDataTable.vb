' Deletes rows from the CompanyType table through an open SqlConnection, with or without a
' transaction, and filters an in-memory typed CompanyType table by the same SqlParameter objects
' that the Param helpers build. The parameter names carry the column names: Delete strips the
' leading @ to write a parameterised WHERE clause, and the lookups strip it to write a
' DataTable.Select expression with the values written in as literals. The nested typed table and
' row classes define the three columns and hand back typed rows, and the lookups depend on that
' when they cast their Select results. Every public routine wraps failures in an
' ApplicationException that names the routine, except a ThreadAbortException.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompanyType

#Region "Delete"
	''' <summary>
	''' Removes at most the rows whose key equals the given ID, running on the caller's connection,
	''' which must already be open because nothing here opens or closes it.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal shtCompanyTypeID As Short)
		Try
			Dim strSQL As String = "DELETE FROM [CompanyType] WHERE [CompanyTypeID] = @CompanyTypeID"

			Using cmdDelete As New SqlCommand(strSQL, scConnection)
				cmdDelete.CommandTimeout = 15
				cmdDelete.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
				cmdDelete.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.Delete: Error deleting data from table ""CompanyType"": " & ex.Message, ex)
		End Try
	End Sub

	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim lstrFilters As New List(Of String)
			Dim strSQL As String = "DELETE FROM [CompanyType]"

			For Each spLoop As SqlParameter In aspParams
				' The @ check comes first because the column name is taken from the parameter
				' name. Without it, a name like CompanyTypeID would produce a WHERE test that
				' compares the column with itself.
				If Not spLoop.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spLoop.ParameterName)
				' Trim removes @ from both ends, so "@CompanyTypeID" becomes the bracketed column
				' [CompanyTypeID] and the original name stays as the placeholder.
				lstrFilters.Add("[" & spLoop.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spLoop.ParameterName)
			Next
			' When no parameters are passed, no WHERE clause is added and the statement deletes
			' every row in the table.
			If lstrFilters.Count > 0 Then strSQL &= " WHERE " & Join(lstrFilters.ToArray, " AND ")

			Using cmdDelete As New SqlCommand(strSQL, scConnection)
				cmdDelete.CommandTimeout = 15
				' The caller's own SqlParameter objects go into this command, so each one must not
				' already belong to another command's parameter collection.
				cmdDelete.Parameters.AddRange(aspParams)
				cmdDelete.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.Delete: Error deleting data from table ""CompanyType"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Works the same as the single-key overload, except that the command is enlisted in the
	''' caller's transaction. The connection must be the one the transaction was started on.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal shtCompanyTypeID As Short)
		Try
			Dim strSQL As String = "DELETE FROM [CompanyType] WHERE [CompanyTypeID] = @CompanyTypeID"

			Using cmdDelete As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdDelete.CommandTimeout = 15
				cmdDelete.Parameters.AddWithValue("@CompanyTypeID", shtCompanyTypeID)
				cmdDelete.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.Delete: Error deleting data from table ""CompanyType"": " & ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' Builds the same AND-joined WHERE clause as the connection-only overload, run inside the
	''' given transaction. With no parameters it also deletes every row, but only as part of that
	''' transaction.
	''' </summary>
	Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
		Try
			Dim lstrFilters As New List(Of String)
			Dim strSQL As String = "DELETE FROM [CompanyType]"

			For Each spLoop As SqlParameter In aspParams
				If Not spLoop.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spLoop.ParameterName)
				lstrFilters.Add("[" & spLoop.ParameterName.Trim(New [Char]() {"@"c}) & "] = " & spLoop.ParameterName)
			Next
			If lstrFilters.Count > 0 Then strSQL &= " WHERE " & Join(lstrFilters.ToArray, " AND ")

			Using cmdDelete As New SqlCommand(strSQL, scConnection, stTransaction)
				cmdDelete.CommandTimeout = 15
				cmdDelete.Parameters.AddRange(aspParams)
				cmdDelete.ExecuteNonQuery()
			End Using
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.Delete: Error deleting data from table ""CompanyType"": " & ex.Message, ex)
		End Try
	End Sub
#End Region

#Region "LookupDataRowFromTable"
	''' <summary>
	''' Returns the first row of the typed table that matches every parameter, or Nothing when none
	''' match. With no parameters the filter is empty, Select returns all rows, and so the first row
	''' of the table is returned.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtCompanyType, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrCompanyType
		Dim lstrFilters As New List(Of String)

		Try
			Dim adrSelect As clsRalbetoDrCompanyType()

			For Each spLoop As SqlParameter In aspParams
				If Not spLoop.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spLoop.ParameterName)

				' String is tested before IsNumeric so that a text value such as "12" stays a
				' quoted string literal and is never written as a bare number.
				If TypeOf spLoop.Value Is String Then
					' Substring(1) drops only the leading @. Single quotes are doubled for the
					' Select syntax, so O'Neil becomes 'O''Neil'.
					lstrFilters.Add(spLoop.ParameterName.Substring(1) & " = '" & CStr(spLoop.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spLoop.Value Is Boolean Then
					' CStr on a Boolean gives True or False, and the Select expression syntax
					' reads both as Boolean literals.
					lstrFilters.Add(spLoop.ParameterName.Substring(1) & " = " & CStr(CBool(spLoop.Value)))
				ElseIf TypeOf spLoop.Value Is DateTime Then
					' Dates go between # delimiters in a fixed invariant month/day/year pattern
					' with seven fraction digits, so the filter text is the same whatever the
					' current culture is.
					lstrFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spLoop.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spLoop.Value))
				ElseIf IsNumeric(spLoop.Value) Then
					' Formatting with the invariant number format keeps the decimal point as "."
					' in every culture, so 1.5 never appears as 1,5.
					lstrFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spLoop.ParameterName.Substring(1) & " = {0}", spLoop.Value))
				ElseIf TypeOf spLoop.Value Is Guid Then
					lstrFilters.Add(spLoop.ParameterName.Substring(1) & " = '" & spLoop.Value.ToString() & "'")
				Else
					' Any other value type, Nothing included, ends here or in an exception that
					' the outer Catch wraps, so a lookup never runs with a test missing.
					Throw New ApplicationException("Cannot select by data type '" & spLoop.Value.GetType.ToString & "' on field [" & spLoop.ParameterName.Substring(1) & "]")
				End If
			Next

			' The cast is valid because GetRowType makes Select return an array of the typed row
			' class.
			adrSelect = CType(dtTable.Select(String.Join(" AND ", lstrFilters.ToArray)), clsRalbetoDrCompanyType())
			If adrSelect Is Nothing OrElse adrSelect.Length = 0 Then Return Nothing

			Return (adrSelect(0))
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.LookupDataRowFromTable: Error filtering data in table ""CompanyType"": " & ex.Message, ex)
		End Try
	End Function
#End Region

#Region "LookupDataTableFromTable"
	''' <summary>
	''' Copies every matching row into a new, separate typed table. When nothing matches, the result
	''' is an empty table and not Nothing.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtCompanyType, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCompanyType
		Dim lstrFilters As New List(Of String)

		Try
			Dim dtLookup As New clsRalbetoDtCompanyType
			Dim adrSelect() As clsRalbetoDrCompanyType

			For Each spLoop As SqlParameter In aspParams
				If Not spLoop.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spLoop.ParameterName)
				' The value-to-literal rules are the same as in LookupDataRowFromTable, so the two
				' lookups read a given parameter set in the same way.
				If TypeOf spLoop.Value Is String Then
					lstrFilters.Add(spLoop.ParameterName.Substring(1) & " = '" & CStr(spLoop.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spLoop.Value Is Boolean Then
					lstrFilters.Add(spLoop.ParameterName.Substring(1) & " = " & CStr(CBool(spLoop.Value)))
				ElseIf TypeOf spLoop.Value Is DateTime Then
					lstrFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spLoop.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spLoop.Value))
				ElseIf IsNumeric(spLoop.Value) Then
					lstrFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spLoop.ParameterName.Substring(1) & " = {0}", spLoop.Value))
				ElseIf TypeOf spLoop.Value Is Guid Then
					lstrFilters.Add(spLoop.ParameterName.Substring(1) & " = '" & spLoop.Value.ToString() & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spLoop.Value.GetType.ToString & "' on field [" & spLoop.ParameterName.Substring(1) & "]")
				End If
			Next

			adrSelect = CType(dtTable.Select(String.Join(" AND ", lstrFilters.ToArray)), clsRalbetoDrCompanyType())
			If Not adrSelect Is Nothing Then
				For Each drLoop As clsRalbetoDrCompanyType In adrSelect
					' ImportRow copies each row, including its values and row state, so changes to
					' the returned table don't reach dtTable.
					dtLookup.ImportRow(drLoop)
				Next
			End If

			Return dtLookup
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbCompanyType.LookupDataTableFromTable: Error filtering data in table ""CompanyType"": " & ex.Message, ex)
		End Try
	End Function
#End Region

#Region "Parameters"
	''' <summary>
	''' SmallInt matches the Short type of the CompanyTypeID column. The name without its @ is the
	''' column name that Delete and the lookups rely on.
	''' </summary>
	Friend Shared Function ParamCompanyTypeID(ByVal shtCompanyTypeID As Short) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@CompanyTypeID", .SqlDbType = SqlDbType.SmallInt, .Value = shtCompanyTypeID}
	End Function
	Friend Shared Function ParamCompanyTypeDesc(ByVal strCompanyTypeDesc As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@CompanyTypeDesc", .SqlDbType = SqlDbType.VarChar, .Value = strCompanyTypeDesc}
	End Function
	Friend Shared Function LikeParamCompanyTypeDesc(ByVal strCompanyTypeDesc As String) As SqlParameter
		' A literal %, _ or [ is bracketed so it matches itself: "50%" becomes "%50[%]%", which
		' matches any description containing "50%".
		Return New SqlParameter With {.ParameterName = "@CompanyTypeDesc", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strCompanyTypeDesc) & "%"}
	End Function
	''' <summary>
	''' Bit maps to the Boolean column, and in a lookup the value becomes the literal True or False.
	''' </summary>
	Friend Shared Function ParamCompanyTypeInactive(ByVal blnCompanyTypeInactive As Boolean) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@CompanyTypeInactive", .SqlDbType = SqlDbType.Bit, .Value = blnCompanyTypeInactive}
	End Function
#End Region


#Region "Table Definition"
	''' <summary>
	''' Typed DataTable with three non-null columns whose fields are bound either by InitClass or,
	''' for an existing schema, by InitVars.
	''' </summary>
	Friend Class clsRalbetoDtCompanyType
		Inherits TypedTableBase(Of clsRalbetoDrCompanyType)

#Region "Private Data Members"
		Private m_dcCompanyTypeID As DataColumn
		Private m_dcCompanyTypeDesc As DataColumn
		Private m_dcCompanyTypeInactive As DataColumn
#End Region

#Region "Constructor"
		Public Sub New()
			MyBase.New()
			Me.TableName = "CompanyType"
			' InitClass runs between BeginInit and EndInit so the columns are added as one
			' initialisation step.
			Me.BeginInit()
			InitClass()
			Me.EndInit()
		End Sub
		''' <summary>
		''' The given table must belong to a DataSet, because its case sensitivity, locale and
		''' namespace are compared with the DataSet's. Only settings that differ are copied. No
		''' columns are created and InitVars isn't called, so the column properties stay Nothing
		''' until InitVars runs.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New()
			Me.TableName = table.TableName
			If table.CaseSensitive <> table.DataSet.CaseSensitive Then Me.CaseSensitive = table.CaseSensitive
			If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then Me.Locale = table.Locale
			If table.Namespace <> table.DataSet.Namespace Then Me.Namespace = table.Namespace
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
		End Sub
		''' <summary>
		''' The base constructor restores the schema from the serialized data, and InitVars then
		''' binds the column fields by name.
		''' </summary>
		Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
			InitVars()
		End Sub
#End Region

#Region "Columns"
		Public ReadOnly Property CompanyTypeIDColumn() As DataColumn
			Get
				Return m_dcCompanyTypeID
			End Get
		End Property
		Public ReadOnly Property CompanyTypeDescColumn() As DataColumn
			Get
				Return m_dcCompanyTypeDesc
			End Get
		End Property
		Public ReadOnly Property CompanyTypeInactiveColumn() As DataColumn
			Get
				Return m_dcCompanyTypeInactive
			End Get
		End Property
#End Region

#Region "Rows"
		Public ReadOnly Property Count() As Integer
			Get
				Return MyBase.Rows.Count
			End Get
		End Property
		Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrCompanyType
			Get
				Return CType(Rows(index), clsRalbetoDrCompanyType)
			End Get
		End Property
		Public Event CompanyTypeRowChanging As CompanyTypeRowChangeEventHandler
		Public Event CompanyTypeRowChanged As CompanyTypeRowChangeEventHandler
		Public Event CompanyTypeRowDeleting As CompanyTypeRowChangeEventHandler
		Public Event CompanyTypeRowDeleted As CompanyTypeRowChangeEventHandler
		Public Overloads Sub AddCompanyTypeRow(ByVal row As clsRalbetoDrCompanyType)
			Rows.Add(row)
		End Sub
		Public Overloads Function AddCompanyTypeRow(ByVal CompanyTypeID As Short, ByVal CompanyTypeDesc As String, ByVal CompanyTypeInactive As Boolean) As clsRalbetoDrCompanyType
			Dim rowCompanyType As clsRalbetoDrCompanyType = CType(NewRow(), clsRalbetoDrCompanyType)
			' The order of the values must match the order in which InitClass adds the columns:
			' ID, description, then the inactive flag.
			Dim acolumnValues() As Object = New Object() {CompanyTypeID, CompanyTypeDesc, CompanyTypeInactive}
			rowCompanyType.ItemArray = acolumnValues
			Rows.Add(rowCompanyType)
			Return rowCompanyType
		End Function
		Public Overrides Function Clone() As DataTable
			' The base Clone builds the copy through CreateInstance and copies the schema.
			' InitVars then points the column fields at the clone's own columns and not at this
			' table's.
			Dim dtClone As clsRalbetoDbCompanyType.clsRalbetoDtCompanyType = CType(MyBase.Clone(), clsRalbetoDbCompanyType.clsRalbetoDtCompanyType)
			dtClone.InitVars()
			Return dtClone
		End Function
		Protected Overrides Function CreateInstance() As DataTable
			Return New clsRalbetoDbCompanyType.clsRalbetoDtCompanyType
		End Function
		Friend Sub InitVars()
			' The columns are found by name, so these FieldName values must match the names that
			' InitClass gave them.
			m_dcCompanyTypeID = MyBase.Columns(FieldNameCompanyTypeID)
			m_dcCompanyTypeDesc = MyBase.Columns(FieldNameCompanyTypeDesc)
			m_dcCompanyTypeInactive = MyBase.Columns(FieldNameCompanyTypeInactive)
		End Sub
		Private Sub InitClass()
			m_dcCompanyTypeID = New DataColumn(FieldNameCompanyTypeID, GetType(Short), Nothing, MappingType.Element)
			m_dcCompanyTypeID.AllowDBNull = False
			MyBase.Columns.Add(m_dcCompanyTypeID)
			m_dcCompanyTypeDesc = New DataColumn(FieldNameCompanyTypeDesc, GetType(String), Nothing, MappingType.Element)
			m_dcCompanyTypeDesc.AllowDBNull = False
			MyBase.Columns.Add(m_dcCompanyTypeDesc)
			m_dcCompanyTypeInactive = New DataColumn(FieldNameCompanyTypeInactive, GetType(Boolean), Nothing, MappingType.Element)
			m_dcCompanyTypeInactive.AllowDBNull = False
			MyBase.Columns.Add(m_dcCompanyTypeInactive)
		End Sub
		Public Function NewCompanyTypeRow() As clsRalbetoDbCompanyType.clsRalbetoDrCompanyType
			Return CType(NewRow(), clsRalbetoDbCompanyType.clsRalbetoDrCompanyType)
		End Function
		''' <summary>
		''' Every row that NewRow creates is built here, so every row in the table is the typed row
		''' class and the casts in the event handlers and lookups succeed.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New clsRalbetoDbCompanyType.clsRalbetoDrCompanyType(builder)
		End Function
		''' <summary>
		''' DataTable.Select builds its result array from this row type, which is what lets both
		''' lookups cast that array to clsRalbetoDrCompanyType().
		''' </summary>
		Protected Overrides Function GetRowType() As Type
			Return (GetType(clsRalbetoDbCompanyType.clsRalbetoDrCompanyType))
		End Function
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			' CompanyTypeRowChangedEvent is the backing field that Visual Basic creates for the
			' event. It is Nothing when no handler is attached, and then no event arguments are
			' built. The base handler runs first, so the plain RowChanged event fires before the
			' typed one.
			If Not CompanyTypeRowChangedEvent Is Nothing Then
				RaiseEvent CompanyTypeRowChanged(Me, New clsRalbetoDtCompanyTypeRowChangeEventArgs(CType(e.Row, clsRalbetoDbCompanyType.clsRalbetoDrCompanyType), e.Action))
			End If
		End Sub
		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If Not CompanyTypeRowChangingEvent Is Nothing Then
				RaiseEvent CompanyTypeRowChanging(Me, New clsRalbetoDtCompanyTypeRowChangeEventArgs(CType(e.Row, clsRalbetoDbCompanyType.clsRalbetoDrCompanyType), e.Action))
			End If
		End Sub
		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If Not CompanyTypeRowDeletedEvent Is Nothing Then
				RaiseEvent CompanyTypeRowDeleted(Me, New clsRalbetoDtCompanyTypeRowChangeEventArgs(CType(e.Row, clsRalbetoDbCompanyType.clsRalbetoDrCompanyType), e.Action))
			End If
		End Sub
		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If Not CompanyTypeRowDeletingEvent Is Nothing Then
				RaiseEvent CompanyTypeRowDeleting(Me, New clsRalbetoDtCompanyTypeRowChangeEventArgs(CType(e.Row, clsRalbetoDbCompanyType.clsRalbetoDrCompanyType), e.Action))
			End If
		End Sub
		Public Sub RemoveCompanyTypeRow(ByVal row As clsRalbetoDbCompanyType.clsRalbetoDrCompanyType)
			Rows.Remove(row)
		End Sub
		Public Delegate Sub CompanyTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDbCompanyType.clsRalbetoDtCompanyTypeRowChangeEventArgs)
#End Region

	End Class
#End Region

#Region "Row Definition"
	Friend Class clsRalbetoDrCompanyType
		Inherits DataRow

#Region "Private Data Members"
		''' <summary>
		''' The row keeps a reference to its typed table so that the properties can read the column
		''' objects directly and don't have to look them up by name.
		''' </summary>
		Private m_dtCompanyType As clsRalbetoDtCompanyType
#End Region

#Region "Constructor"
		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			' Table is already set by the builder, and this cast succeeds because rows are only
			' made through NewRowFromBuilder of the typed table.
			Me.m_dtCompanyType = CType(Table, clsRalbetoDbCompanyType.clsRalbetoDtCompanyType)
		End Sub
#End Region

#Region "Fields"
		Public Property CompanyTypeID() As Short
			Get
				' All three columns have AllowDBNull set to False, so committed rows hold a Short
				' here and this unboxing cast succeeds.
				Return CType(Item(m_dtCompanyType.CompanyTypeIDColumn), Short)
			End Get
			Set(ByVal Value As Short)
				Me(m_dtCompanyType.CompanyTypeIDColumn) = Value
			End Set
		End Property
		Public Property CompanyTypeDesc() As String
			Get
				Return CType(Item(m_dtCompanyType.CompanyTypeDescColumn), [String])
			End Get
			Set(ByVal Value As String)
				' Setting the value goes through the table's change events, so the typed
				' RowChanging and RowChanged handlers see this assignment.
				Me(m_dtCompanyType.CompanyTypeDescColumn) = Value
			End Set
		End Property
		Public Property CompanyTypeInactive() As Boolean
			Get
				Return CType(Item(m_dtCompanyType.CompanyTypeInactiveColumn), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Me(m_dtCompanyType.CompanyTypeInactiveColumn) = Value
			End Set
		End Property
#End Region

	End Class
#End Region

#Region "Table Events"
	Partial Friend Class clsRalbetoDtCompanyTypeRowChangeEventArgs
		Inherits EventArgs

#Region "Private Data Members"
#End Region

	End Class
#End Region

End Class
