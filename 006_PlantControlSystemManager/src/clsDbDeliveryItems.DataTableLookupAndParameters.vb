' Defines an in-memory table and row type for delivery items, plus shared helpers that filter such
' a table and build SqlParameter objects for its eight columns. clsDtDeliveryItems creates the
' columns and keeps a DataColumn reference for each, and clsDrDeliveryItems reads values through
' those references via the table it caches. The lookup functions take parameters from the Param
' builders and strip the '@' from each name to get a column name. They turn each value into a
' DataTable filter literal, join the terms with AND and call Select. The same parameter objects
' can therefore be sent to SQL Server or used to search rows already loaded. The column fields
' must be set by InitClass or InitVars before any row property or Add overload runs.
Imports System.Globalization
Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbDeliveryItems

	Friend Class clsDtDeliveryItems : Inherits TypedTableBase(Of clsDrDeliveryItems)

		''' <summary>
		''' Cached column references, so row properties avoid name lookups; they are set by
		''' InitClass for a new table and by InitVars after cloning or deserialization.
		''' </summary>
		Private m_dcfldDeliveryID As DataColumn
		Private m_dcID As DataColumn
		Private m_dcfldKillNumber As DataColumn
		Private m_dcfldTransactionID As DataColumn
		Private m_dcfldProductDeliveryQty As DataColumn
		Private m_dcfldDeliveryWeight As DataColumn
		Private m_dcfldSide As DataColumn
		Private m_dcfldDeliveryPrice As DataColumn

		Public Event DeliveryItemsRowChanging As DeliveryItemsRowChangeEventHandler
		Public Event DeliveryItemsRowChanged As DeliveryItemsRowChangeEventHandler
		Public Event DeliveryItemsRowDeleting As DeliveryItemsRowChangeEventHandler
		Public Event DeliveryItemsRowDeleted As DeliveryItemsRowChangeEventHandler

		''' <summary>
		''' BeginInit and EndInit surround InitClass so the columns are added as a single schema
		''' initialization.
		''' </summary>
		Public Sub New
			MyBase.New

			Me.TableName = "DeliveryItems"
			Me.BeginInit
			Me.InitClass
			Me.EndInit
		End Sub
		''' <summary>
		''' Copies only table-level settings and adds no columns. CaseSensitive, Locale and
		''' Namespace are set only where the source differs from its DataSet, so otherwise the
		''' DataSet's values apply. The source table must belong to a DataSet, because its settings
		''' are compared with the DataSet's.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New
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
		''' binds the cached fields to them by name.
		''' </summary>
		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
			Me.InitVars
		End Sub

		Public ReadOnly Property fldDeliveryIDColumn() As DataColumn
			Get
				Return m_dcfldDeliveryID
			End Get
		End Property

		Public ReadOnly Property IDColumn() As DataColumn
			Get
				Return m_dcID
			End Get
		End Property

		Public ReadOnly Property fldKillNumberColumn() As DataColumn
			Get
				Return m_dcfldKillNumber
			End Get
		End Property

		Public ReadOnly Property fldTransactionIDColumn() As DataColumn
			Get
				Return m_dcfldTransactionID
			End Get
		End Property

		Public ReadOnly Property fldProductDeliveryQtyColumn() As DataColumn
			Get
				Return m_dcfldProductDeliveryQty
			End Get
		End Property

		Public ReadOnly Property fldDeliveryWeightColumn() As DataColumn
			Get
				Return m_dcfldDeliveryWeight
			End Get
		End Property

		Public ReadOnly Property fldSideColumn() As DataColumn
			Get
				Return m_dcfldSide
			End Get
		End Property

		Public ReadOnly Property fldDeliveryPriceColumn() As DataColumn
			Get
				Return m_dcfldDeliveryPrice
			End Get
		End Property

		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrDeliveryItems
			Get
				Return CType(Me.Rows(index),clsDrDeliveryItems)
			End Get
		End Property

		Public Overloads Sub AddDeliveryItemsRow(ByVal row As clsDrDeliveryItems)
			Me.Rows.Add(row)
		End Sub

		''' <summary>
		''' Values are assigned positionally through ItemArray, so the argument order must match the
		''' column order in InitClass. For example, the fifth value goes to fldProductDeliveryQty.
		''' </summary>
		Public Overloads Function AddDeliveryItemsRow(ByVal fldDeliveryID As Long, _
															ByVal ID As Int32, _
															ByVal fldKillNumber As Long, _
															ByVal fldTransactionID As Long, _
															ByVal fldProductDeliveryQty As Decimal, _
															ByVal fldDeliveryWeight As Decimal, _
															ByVal fldSide As String, _
															ByVal fldDeliveryPrice As Decimal) As clsDrDeliveryItems
			Dim rowDrDeliveryItems As clsDrDeliveryItems = CType(Me.NewRow,clsDrDeliveryItems)
			Dim columnValuesArray() As Object = New Object() {fldDeliveryID, _
																ID, _
																fldKillNumber, _
																fldTransactionID, _
																fldProductDeliveryQty, _
																fldDeliveryWeight, _
																fldSide, _
																fldDeliveryPrice}
			rowDrDeliveryItems.ItemArray = columnValuesArray
			Me.Rows.Add(rowDrDeliveryItems)
			Return rowDrDeliveryItems
		End Function

		''' <summary>
		''' The base Clone copies the schema into a new instance from CreateInstance. The clone's
		''' columns are new objects, so InitVars rebinds the cached fields to them instead of to
		''' this table's columns.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim cln As clsDtDeliveryItems = CType(MyBase.Clone,clsDtDeliveryItems)
			cln.InitVars
			Return cln
		End Function

		Protected Overrides Function CreateInstance() As DataTable
			Return New clsDtDeliveryItems
		End Function

		''' <summary>
		''' Finds each column by its FieldName constant. If a column with that name is absent, its
		''' field is Nothing, and the row properties that use it will fail.
		''' </summary>
		Friend Sub InitVars()
			m_dcfldDeliveryID = MyBase.Columns(clsDbDeliveryItems.FieldNamefldDeliveryID)
			 m_dcID = MyBase.Columns(clsDbDeliveryItems.FieldNameID)
			 m_dcfldKillNumber = MyBase.Columns(clsDbDeliveryItems.FieldNamefldKillNumber)
			 m_dcfldTransactionID = MyBase.Columns(clsDbDeliveryItems.FieldNamefldTransactionID)
			 m_dcfldProductDeliveryQty = MyBase.Columns(clsDbDeliveryItems.FieldNamefldProductDeliveryQty)
			 m_dcfldDeliveryWeight = MyBase.Columns(clsDbDeliveryItems.FieldNamefldDeliveryWeight)
			 m_dcfldSide = MyBase.Columns(clsDbDeliveryItems.FieldNamefldSide)
			 m_dcfldDeliveryPrice = MyBase.Columns(clsDbDeliveryItems.FieldNamefldDeliveryPrice)
		End Sub

		''' <summary>
		''' The order of the Add calls fixes the column positions that AddDeliveryItemsRow relies
		''' on. Only fldDeliveryID and ID reject DBNull; every other column accepts it.
		''' </summary>
		Private Sub InitClass()
			m_dcfldDeliveryID = New DataColumn(clsDbDeliveryItems.FieldNamefldDeliveryID, GetType(Long), Nothing, System.Data.MappingType.Element)
			m_dcfldDeliveryID.AllowDBNull = false
			MyBase.Columns.Add(m_dcfldDeliveryID)

			 m_dcID = New DataColumn(clsDbDeliveryItems.FieldNameID, GetType(Int32), Nothing, System.Data.MappingType.Element)
			 m_dcID.AllowDBNull = false
			 MyBase.Columns.Add(m_dcID)

			 m_dcfldKillNumber = New DataColumn(clsDbDeliveryItems.FieldNamefldKillNumber, GetType(Long), Nothing, System.Data.MappingType.Element)
			 m_dcfldKillNumber.AllowDBNull = true
			 MyBase.Columns.Add(m_dcfldKillNumber)

			 m_dcfldTransactionID = New DataColumn(clsDbDeliveryItems.FieldNamefldTransactionID, GetType(Long), Nothing, System.Data.MappingType.Element)
			 m_dcfldTransactionID.AllowDBNull = true
			 MyBase.Columns.Add(m_dcfldTransactionID)

			 m_dcfldProductDeliveryQty = New DataColumn(clsDbDeliveryItems.FieldNamefldProductDeliveryQty, GetType(Decimal), Nothing, System.Data.MappingType.Element)
			 m_dcfldProductDeliveryQty.AllowDBNull = true
			 MyBase.Columns.Add(m_dcfldProductDeliveryQty)

			 m_dcfldDeliveryWeight = New DataColumn(clsDbDeliveryItems.FieldNamefldDeliveryWeight, GetType(Decimal), Nothing, System.Data.MappingType.Element)
			 m_dcfldDeliveryWeight.AllowDBNull = true
			 MyBase.Columns.Add(m_dcfldDeliveryWeight)

			 m_dcfldSide = New DataColumn(clsDbDeliveryItems.FieldNamefldSide, GetType(String), Nothing, System.Data.MappingType.Element)
			 m_dcfldSide.AllowDBNull = true
			 MyBase.Columns.Add(m_dcfldSide)

			 m_dcfldDeliveryPrice = New DataColumn(clsDbDeliveryItems.FieldNamefldDeliveryPrice, GetType(Decimal), Nothing, System.Data.MappingType.Element)
			 m_dcfldDeliveryPrice.AllowDBNull = true
			 MyBase.Columns.Add(m_dcfldDeliveryPrice)

		End Sub

		Public Function NewDeliveryItemsRow() As clsDrDeliveryItems
			Return CType(Me.NewRow,clsDrDeliveryItems)
		End Function

		''' <summary>
		''' DataTable calls this whenever it creates a row, so NewRow, NewDeliveryItemsRow and the
		''' Add overloads all yield clsDrDeliveryItems instances.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New clsDrDeliveryItems(builder)
		End Function

		''' <summary>
		''' DataTable uses this type when it builds row arrays. The lookup functions depend on that
		''' when they DirectCast the result of Select to clsDrDeliveryItems().
		''' </summary>
		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsDrDeliveryItems)
		End Function

		''' <summary>
		''' Each of the four overrides lets the base raise its untyped event first. It then raises
		''' the typed event only when a handler is attached, wrapping the row cast to
		''' clsDrDeliveryItems.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			If (Not (Me.DeliveryItemsRowChangedEvent) Is Nothing) Then
				RaiseEvent DeliveryItemsRowChanged(Me, New clsDtDeliveryItemsRowChangeEventArgs(CType(e.Row,clsDrDeliveryItems), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (Me.DeliveryItemsRowChangingEvent) Is Nothing) Then
				RaiseEvent DeliveryItemsRowChanging(Me, New clsDtDeliveryItemsRowChangeEventArgs(CType(e.Row,clsDrDeliveryItems), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (Me.DeliveryItemsRowDeletedEvent) Is Nothing) Then
				RaiseEvent DeliveryItemsRowDeleted(Me, New clsDtDeliveryItemsRowChangeEventArgs(CType(e.Row,clsDrDeliveryItems), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (Me.DeliveryItemsRowDeletingEvent) Is Nothing) Then
				RaiseEvent DeliveryItemsRowDeleting(Me, New clsDtDeliveryItemsRowChangeEventArgs(CType(e.Row,clsDrDeliveryItems), e.Action))
			End If
		End Sub

		''' <summary>
		''' Rows.Remove drops the row from the collection instead of marking it Deleted, so a later
		''' adapter update will not see it as a deletion.
		''' </summary>
		Public Sub RemoveDeliveryItemsRow(ByVal row As clsDrDeliveryItems)
			Me.Rows.Remove(row)
		End Sub

		Public Delegate Sub DeliveryItemsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtDeliveryItemsRowChangeEventArgs)

	 End Class

	<System.Diagnostics.DebuggerStepThrough()> _
	Partial Friend Class clsDrDeliveryItems : Inherits DataRow

		''' <summary>
		''' Caches the owning table so the properties can reach its DataColumn fields. This assumes
		''' the row is created by clsDtDeliveryItems.
		''' </summary>
		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			Me.m_dtDeliveryItems = CType(Me.Table,clsDtDeliveryItems)
		End Sub

		''' <summary>
		''' The cast never meets DBNull here because the column disallows nulls.
		''' </summary>
		Public Property fldDeliveryID As Long
			Get
				Return CType(Me(Me.m_dtDeliveryItems.fldDeliveryIDColumn),Long)
			End Get
			Set
				Me(Me.m_dtDeliveryItems.fldDeliveryIDColumn) = value
			End Set
		End Property

		Public Property ID As Int32
			Get
				Return CType(Me(Me.m_dtDeliveryItems.IDColumn),Int32)
			End Get
			Set
				Me(Me.m_dtDeliveryItems.IDColumn) = value
			End Set
		End Property

		Public Property fldKillNumber As Long
			Get
				' A DBNull value makes the cast to Long throw InvalidCastException, which is
				' rethrown as StrongTypingException. Callers should test IsfldKillNumberNull
				' first.
				Try
					 Return CType(Me(Me.m_dtDeliveryItems.fldKillNumberColumn),Long)
				Catch e As InvalidCastException
					Throw New StrongTypingException("The value for column 'fldKillNumber' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtDeliveryItems.fldKillNumberColumn) = value
			End Set
		End Property

		Public Function IsfldKillNumberNull() As Boolean
			Return Me.IsNull(Me.m_dtDeliveryItems.fldKillNumberColumn)
		End Function

		Public Sub SetfldKillNumberNull()
			' Writes DBNull, which this column accepts because InitClass sets AllowDBNull to true.
			Me(Me.m_dtDeliveryItems.fldKillNumberColumn) = System.Convert.DBNull
		End Sub

	End Class

	''' <summary>
	''' Returns the first row matching every parameter, combined with AND, or Nothing when there is
	''' no match. With no parameters the filter string is empty, so Select returns all rows and the
	''' first of them is returned.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable( _
					ByVal dtTable As clsDtDeliveryItems, _
					ByVal ParamArray aspParams() As SqlParameter) As clsDrDeliveryItems
		Dim strWhereClause As New List(Of String)

		Try
			 ' Build the WHERE clause
			For Each spParam In aspParams
				' The '@' is required because Substring(1) removes it to get the column name. For
				' example, "@fldSide" filters the fldSide column.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				' Strings are tested before IsNumeric, so "123" is quoted as text. Embedded quotes
				' are doubled: O'Brien becomes 'O''Brien'.
				If TypeOf spParam.Value Is String Then
					strWhereClause.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' CStr gives True or False, which the DataTable filter syntax reads as boolean
					' literals.
					strWhereClause.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CType(spParam.Value,Boolean)))
				ElseIf TypeOf spParam.Value Is DateTime Then
					' Dates go between # marks in invariant month-first form with seven fractional
					' digits, so the result does not depend on the current culture.
					strWhereClause.Add(string.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' Invariant formatting keeps '.' as the decimal separator; 12.5 becomes
					' "fldDeliveryWeight = 12.5" under any culture.
					strWhereClause.Add(string.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
					 ElseIf TypeOf spParam.Value Is Guid Then
						 strWhereClause.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					' A DBNull value, as the nullable Param builders produce for Nothing, reaches
					' this branch, so a null field cannot be matched here. A Nothing value fails
					' in GetType and is wrapped by the catch below.
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' Now, filter and return the value
			Dim rowFound As clsDrDeliveryItems() = DirectCast(dtTable.Select(String.Join(" AND ", strWhereClause.ToArray)), clsDrDeliveryItems())
			' Only the first match is returned; any further matches are ignored.
			If rowFound Is Nothing OrElse rowFound.Length = 0 Then
				Return Nothing
			Else
				Return rowFound(0)
			End If
		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDeliveryItems.LookupDataRowFromTable: Error filtering data in table ""DeliveryItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Builds the same AND filter as LookupDataRowFromTable but returns every match, copied into a
	''' new table of this type.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable( _
					ByVal dtTable As clsDtDeliveryItems, _
					ByVal ParamArray aspParams() As SqlParameter) As clsDtDeliveryItems
		Dim strWhereClause As New List(Of String)

		Try
			 ' Build the WHERE clause
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

				If TypeOf spParam.Value Is String Then
					strWhereClause.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					strWhereClause.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CType(spParam.Value, Boolean)))
				ElseIf TypeOf spParam.Value Is DateTime Then
					strWhereClause.Add(string.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					strWhereClause.Add(string.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					strWhereClause.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' Now, filter and return the data
			Dim rowSelect As clsDrDeliveryItems() = DirectCast(dtTable.Select(String.Join(" AND ", strWhereClause.ToArray)), clsDrDeliveryItems())
			' The default constructor gives the result the full column set. ImportRow copies each
			' row's values and row state, so edits to the result do not touch dtTable.
			Dim result As New clsDtDeliveryItems
			If rowSelect IsNot Nothing Then
				For Each row In rowSelect
					result.ImportRow(row)
				Next
			End If
			Return result

		Catch ex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbDeliveryItems.LookupDataTableFromTable: Error filtering data in table ""DeliveryItems"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Takes a non-nullable argument, so this parameter never carries DBNull.
	''' </summary>
	Friend Shared Function ParamfldDeliveryID( _
				ByVal lngfldDeliveryID As Long) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@fldDeliveryID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldDeliveryID}
	End Function

	Friend Shared Function ParamID( _
				ByVal intID As Int32) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@ID", .SqlDbType = SqlDbType.Int, .Value = intID}
	End Function

	''' <summary>
	''' Nothing becomes DBNull.Value for SQL Server. That value cannot be used with the lookup
	''' functions, which reject DBNull.
	''' </summary>
	Friend Shared Function ParamfldKillNumber( _
				ByVal lngfldKillNumber As Nullable(Of Long)) As SqlParameter
		Dim prm As New SqlParameter
		prm.ParameterName = "@fldKillNumber"
		prm.SqlDbType = SqlDbType.BigInt
		If lngfldKillNumber Is Nothing Then
			prm.Value = DBNull.Value
		Else
			prm.Value = lngfldKillNumber
		End If
		Return prm
	End Function

	Friend Shared Function ParamfldTransactionID( _
				ByVal lngfldTransactionID As Nullable(Of Long)) As SqlParameter
		Dim prm As New SqlParameter
		prm.ParameterName = "@fldTransactionID"
		prm.SqlDbType = SqlDbType.BigInt
		If lngfldTransactionID Is Nothing Then
			prm.Value = DBNull.Value
		Else
			prm.Value = lngfldTransactionID
		End If
		Return prm
	End Function

	''' <summary>
	''' The decimal quantity is sent as SqlDbType.Money, like the weight and the price below.
	''' </summary>
	Friend Shared Function ParamfldProductDeliveryQty( _
				ByVal decfldProductDeliveryQty As Nullable(Of Decimal)) As SqlParameter
		Dim prm As New SqlParameter
		prm.ParameterName = "@fldProductDeliveryQty"
		prm.SqlDbType = SqlDbType.Money
		If decfldProductDeliveryQty Is Nothing Then
			prm.Value = DBNull.Value
		Else
			prm.Value = decfldProductDeliveryQty
		End If
		Return prm
	End Function

	Friend Shared Function ParamfldDeliveryWeight( _
				ByVal decfldDeliveryWeight As Nullable(Of Decimal)) As SqlParameter
		Dim prm As New SqlParameter
		prm.ParameterName = "@fldDeliveryWeight"
		prm.SqlDbType = SqlDbType.Money
		If decfldDeliveryWeight Is Nothing Then
			prm.Value = DBNull.Value
		Else
			prm.Value = decfldDeliveryWeight
		End If
		Return prm
	End Function

	''' <summary>
	''' Only Nothing maps to DBNull. An empty string is passed as an empty string.
	''' </summary>
	Friend Shared Function ParamfldSide( _
				ByVal strfldSide As String) As SqlParameter
		Dim prm As New SqlParameter
		prm.ParameterName = "@fldSide"
		prm.SqlDbType = SqlDbType.VarChar
		If strfldSide Is Nothing Then
			prm.Value = DBNull.Value
		Else
			prm.Value = strfldSide
		End If
		Return prm
	End Function

	Friend Shared Function LikeParamfldSide( _
				ByVal strfldSide As String) As SqlParameter
		' Wraps the text for a contains match and writes %, _ and [ as [%], [_] and [[] so they
		' match literally: "L%" becomes "%L[%]%". strfldSide must not be Nothing. The name is
		' the same as in ParamfldSide, so a query can use @fldSide with either.
		Return New SqlParameter With {.ParameterName = "@fldSide", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSide) & "%"}
	End Function

	Friend Shared Function ParamfldDeliveryPrice( _
				ByVal decfldDeliveryPrice As Nullable(Of Decimal)) As SqlParameter
		Dim prm As New SqlParameter
		prm.ParameterName = "@fldDeliveryPrice"
		prm.SqlDbType = SqlDbType.Money
		If decfldDeliveryPrice Is Nothing Then
			prm.Value = DBNull.Value
		Else
			prm.Value = decfldDeliveryPrice
		End If
		Return prm
	End Function

End Class
