' Defines a typed in-memory table of order extension records, its typed row, and the event
' arguments for row changes, plus shared helpers that filter such a table. Callers build
' SqlParameter objects with the Param functions and pass them to the lookup functions. Each
' parameter becomes a DataTable.Select clause on the column named by the parameter name without
' its '@'. The caller gets back either the first matching row or a new table holding copies of
' every match. The table keeps fields that point at its three Int32 columns, and the row
' properties read through those fields, so the fields must be rebound with InitVars whenever the
' columns are recreated.
Option Strict On
Option Explicit On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrdersExtension

	Friend Class clsRalbetoDtOrdersExtension
		Inherits TypedTableBase(Of clsRalbetoDrOrdersExtension)

		''' <summary>
		''' Cached column references used by the typed row properties; set by InitClass for a new
		''' table, or by InitVars for columns that already exist.
		''' </summary>
		Private m_dcOrderExtensionID As DataColumn
		Private m_dcOrderID As DataColumn
		Private m_dcOrderSource As DataColumn

		Public Sub New()
			MyBase.New()
			Me.TableName = "OrdersExtension"
			' BeginInit/EndInit bracket the column setup so the table is marked as initializing
			' while InitClass adds the three columns.
			BeginInit()
			InitClass()
			EndInit()
		End Sub

		''' <summary>
		''' Copies only table-level settings, and only where they differ from the source's DataSet,
		''' so matching settings stay inherited; the source table must belong to a DataSet, since
		''' its DataSet properties are read unguarded.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New()
			Me.TableName = table.TableName
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				Me.CaseSensitive = table.CaseSensitive
			End If
			If (table.Locale.ToString() <> table.DataSet.Locale.ToString()) Then
				Me.Locale = table.Locale
			End If
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If
			Me.Prefix = table.Prefix
			Me.MinimumCapacity = table.MinimumCapacity
		End Sub

		Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
							ByVal context As System.Runtime.Serialization.StreamingContext)
			' The base constructor restores the columns from the serialized data, so InitVars
			' looks them up by name rather than creating them again.
			MyBase.New(info, context)
			InitVars()
		End Sub

		Public ReadOnly Property OrderExtensionIDColumn() As DataColumn
			Get
				Return m_dcOrderExtensionID
			End Get
		End Property

		Public ReadOnly Property OrderIDColumn() As DataColumn
			Get
				Return m_dcOrderID
			End Get
		End Property

		Public ReadOnly Property OrderSourceColumn() As DataColumn
			Get
				Return m_dcOrderSource
			End Get
		End Property

		''' <summary>
		''' Counts every row in Rows, including rows in the Deleted state that have not yet been
		''' accepted.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		Default Public ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrOrdersExtension
			Get
				' Cast succeeds because NewRowFromBuilder makes every row of this table a
				' clsRalbetoDrOrdersExtension.
				Return CType(Me.Rows(index), clsRalbetoDrOrdersExtension)
			End Get
		End Property

		Public Event OrdersExtensionRowChanging As OrdersExtensionRowChangeEventHandler

		Public Event OrdersExtensionRowChanged As OrdersExtensionRowChangeEventHandler

		Public Event OrdersExtensionRowDeleting As OrdersExtensionRowChangeEventHandler

		Public Event OrdersExtensionRowDeleted As OrdersExtensionRowChangeEventHandler

		Public Overloads Sub AddOrdersExtensionRow(ByVal row As clsRalbetoDrOrdersExtension)
			Me.Rows.Add(row)
		End Sub

		Public Overloads Function AddOrdersExtensionRow( _
					 ByVal OrderExtensionID As Integer, _
					 ByVal OrderID As Integer, _
					 ByVal OrderSource As Integer) As clsRalbetoDrOrdersExtension
			' NewRow gives a detached row of the typed class; the values below fill it by
			' position, so the array order must match the column order set in InitClass.
			Dim rowOrdersExtension As clsRalbetoDrOrdersExtension = CType(Me.NewRow, clsRalbetoDrOrdersExtension)
			Dim columnValuesArray() As Object = New Object() {OrderExtensionID, OrderID, OrderSource}
			' All three columns reject DBNull, so every argument is stored as a real integer, e.g.
			' (7, 42, 3) gives OrderExtensionID 7, OrderID 42, OrderSource 3.
			rowOrdersExtension.ItemArray = columnValuesArray
			Me.Rows.Add(rowOrdersExtension)
			Return rowOrdersExtension
		End Function

		Public Overrides Function Clone() As DataTable
			Dim cln As clsRalbetoDtOrdersExtension = CType(MyBase.Clone, clsRalbetoDtOrdersExtension)
			' The clone's columns come from the base Clone rather than from the fields, so
			' InitVars rebinds the fields to the clone's own columns; otherwise its typed row
			' properties would address columns it does not contain.
			cln.InitVars()
			Return cln
		End Function

		''' <summary>
		''' Called by the base class when it needs a new table of the same type, for example in
		''' Clone, so the copy stays typed.
		''' </summary>
		Protected Overrides Function CreateInstance() As DataTable
			Return New clsRalbetoDtOrdersExtension
		End Function

		Friend Sub InitVars()
			' Looks columns up by the shared field-name constants, so those constants must match
			' the names used in InitClass and in any serialized data.
			m_dcOrderExtensionID = MyBase.Columns(FieldNameOrderExtensionID)
			m_dcOrderID = MyBase.Columns(FieldNameOrderID)
			m_dcOrderSource = MyBase.Columns(FieldNameOrderSource)
		End Sub

		Private Sub InitClass()
			' All three columns are non-nullable Int32 with no default value.
			m_dcOrderExtensionID = New DataColumn(FieldNameOrderExtensionID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
			m_dcOrderExtensionID.AllowDBNull = False
			MyBase.Columns.Add(m_dcOrderExtensionID)
			m_dcOrderID = New DataColumn(FieldNameOrderID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
			m_dcOrderID.AllowDBNull = False
			MyBase.Columns.Add(m_dcOrderID)
			m_dcOrderSource = New DataColumn(FieldNameOrderSource, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
			m_dcOrderSource.AllowDBNull = False
			MyBase.Columns.Add(m_dcOrderSource)
		End Sub

		Public Function NewOrdersExtensionRow() As clsRalbetoDrOrdersExtension
			' The returned row is detached, and its columns hold DBNull until they are assigned,
			' so reading a typed property before setting it fails the Integer conversion.
			Return CType(Me.NewRow, clsRalbetoDrOrdersExtension)
		End Function

		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New clsRalbetoDrOrdersExtension(builder)
		End Function

		''' <summary>
		''' DataTable.Select builds its result array with this type, which lets the lookups
		''' DirectCast the result to clsRalbetoDrOrdersExtension().
		''' </summary>
		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsRalbetoDrOrdersExtension)
		End Function

		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			' The base handler runs first, so ordinary RowChanged subscribers are notified before
			' the typed event; the typed event is raised only when someone has subscribed.
			MyBase.OnRowChanged(e)
			If Not (OrdersExtensionRowChangedEvent Is Nothing) Then
				RaiseEvent OrdersExtensionRowChanged(Me, New clsRalbetoDtOrdersExtensionRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrdersExtension), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If Not (OrdersExtensionRowChangingEvent Is Nothing) Then
				RaiseEvent OrdersExtensionRowChanging(Me, New clsRalbetoDtOrdersExtensionRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrdersExtension), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If Not (OrdersExtensionRowDeletedEvent Is Nothing) Then
				RaiseEvent OrdersExtensionRowDeleted(Me, New clsRalbetoDtOrdersExtensionRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrdersExtension), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If Not (OrdersExtensionRowDeletingEvent Is Nothing) Then
				RaiseEvent OrdersExtensionRowDeleting(Me, New clsRalbetoDtOrdersExtensionRowChangeEventArgs(CType(e.Row, clsRalbetoDrOrdersExtension), e.Action))
			End If
		End Sub

		Public Sub RemoveOrdersExtensionRow(ByVal row As clsRalbetoDrOrdersExtension)
			' Rows.Remove takes the row out of the table at once instead of marking it Deleted, so
			' no deletion remains to be sent to a database.
			Me.Rows.Remove(row)
		End Sub

		Public Delegate Sub OrdersExtensionRowChangeEventHandler(ByVal sender As Object, ByVal e As clsRalbetoDtOrdersExtensionRowChangeEventArgs)

	End Class

#Region " Row Class "

	Friend Class clsRalbetoDrOrdersExtension
		Inherits DataRow

		Private m_dtOrdersExtension As clsRalbetoDtOrdersExtension

		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			' Caches the owning table so each property can reach its typed column fields without
			' casting Table on every access.
			m_dtOrdersExtension = CType(Me.Table, clsRalbetoDtOrdersExtension)
		End Sub

		Public Property OrderExtensionID() As Integer
			Get
				' The CType fails if the field holds DBNull, which can only happen on a detached
				' row that has not been filled yet.
				Return CType(Me(m_dtOrdersExtension.OrderExtensionIDColumn), Integer)
			End Get
			Set(ByVal value As Integer)
				Me(m_dtOrdersExtension.OrderExtensionIDColumn) = value
			End Set
		End Property

		Public Property OrderID() As Integer
			Get
				Return CType(Me(m_dtOrdersExtension.OrderIDColumn), Integer)
			End Get
			Set(ByVal value As Integer)
				Me(m_dtOrdersExtension.OrderIDColumn) = value
			End Set
		End Property

		Public Property OrderSource() As Integer
			Get
				Return CType(Me(m_dtOrdersExtension.OrderSourceColumn), Integer)
			End Get
			Set(ByVal value As Integer)
				Me(m_dtOrdersExtension.OrderSourceColumn) = value
			End Set
		End Property

	End Class

#End Region

#Region " EventArgs Class "
	Friend Class clsRalbetoDtOrdersExtensionRowChangeEventArgs
		Inherits EventArgs

		Private eventRow As clsRalbetoDrOrdersExtension
		Private eventAction As DataRowAction

		Public Sub New(ByVal row As clsRalbetoDrOrdersExtension, _
					  ByVal action As DataRowAction)
			' Holds the typed row and the DataRowAction copied from the underlying
			' DataRowChangeEventArgs.
			Me.eventRow = row
			Me.eventAction = action
		End Sub

		Public ReadOnly Property Row() As clsRalbetoDrOrdersExtension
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
#End Region

#Region "lookups - COMPLETE LOOKUPS OBJECTS"

	'* GETS THE FIRST ROW THAT MATCH A LOOKUP
	Friend Shared Function LookupDataRowFromTable(dtTable As clsRalbetoDtOrdersExtension, ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrdersExtension

		' One filter clause per parameter; the clauses are joined with AND, so a row must match
		' every parameter.
		Dim asFilters As New List(Of String)

		Try
			For Each spParam As SqlParameter In aspParams
				' The column name is taken by stripping the first character, so a name without '@'
				' would lose a real letter and is rejected instead.
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				' String is tested before IsNumeric, so a numeric string such as "42" is compared
				' as quoted text; embedded quotes are doubled to keep the literal intact, e.g.
				' O'Hara becomes 'O''Hara'.
				If TypeOf spParam.Value Is String Then
					asFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' A Boolean is concatenated as True or False, which the filter syntax reads as
					' a Boolean literal.
					asFilters.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
				ElseIf TypeOf (spParam.Value) Is Date Then
					' Dates use the filter syntax's #...# delimiters in invariant month/day order
					' with seven fractional digits, so the match is exact down to the tick.
					asFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' Invariant number formatting keeps the decimal point a '.', whatever the
					' current culture; for example ParamOrderID(42) with ParamOrderSource(3) gives
					' the filter "OrderID = 42 AND OrderSource = 3".
					asFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					asFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			' With no parameters the joined filter is empty and Select returns every row, so the
			' first of them is returned; the DirectCast relies on GetRowType.
			Dim rowsResults() As clsRalbetoDrOrdersExtension = DirectCast(dtTable.Select(String.Join(" AND ", asFilters.ToArray)), clsRalbetoDrOrdersExtension())

			If rowsResults Is Nothing OrElse rowsResults.Length = 0 Then
				' No match returns Nothing instead of throwing, so callers must check for it.
				Return Nothing
			Else
				Return rowsResults(0)
			End If

		Catch thex As Threading.ThreadAbortException
			' ThreadAbortException is rethrown unchanged; every other error, including the ones
			' thrown above for bad parameters, is wrapped with the method name and the table name.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersExtension.LookupDataRowFromTable: Error filtering data in table ""OrdersExtension"": " & ex.Message, ex)
		End Try

	End Function

	'* GETS ALL THE ROWS THAT MATCH A LOOKUP
	Friend Shared Function LookupDataTableFromTable(dtTable As clsRalbetoDtOrdersExtension, ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrdersExtension

		Dim asFilters As New List(Of String)

		Try
			' The result table is a new, separate instance, so changing it does not alter dtTable.
			Dim dtTarget As New clsRalbetoDtOrdersExtension

			For Each spParam As SqlParameter In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If

				If TypeOf spParam.Value Is String Then
					asFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CType(spParam.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					asFilters.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
				ElseIf TypeOf (spParam.Value) Is Date Then
					asFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					asFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					asFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
				End If
			Next

			Dim rowsResults() As clsRalbetoDrOrdersExtension = DirectCast(dtTable.Select(String.Join(" AND ", asFilters.ToArray)), clsRalbetoDrOrdersExtension())

			If rowsResults IsNot Nothing Then
				For Each srBase As clsRalbetoDrOrdersExtension In rowsResults
					' ImportRow copies each match together with its values and row state, so the
					' source rows stay in dtTable and an empty result is an empty table rather
					' than Nothing.
					dtTarget.ImportRow(srBase)
				Next
			End If

			Return dtTarget

		Catch thex As Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsRalbetoDbOrdersExtension.LookupDataTableFromTable: Error filtering data in table ""OrdersExtension"": " & ex.Message, ex)
		End Try

	End Function

#End Region

#Region "param - PARAM OBJECT"

	Friend Shared Function ParamOrderExtensionID(intOrderExtensionID As Integer) As SqlParameter
		' The parameter name, minus the '@', must equal the column name, because the lookups use
		' that stripped name directly in the filter.
		Return New SqlParameter() With {
			.ParameterName = "@OrderExtensionID",
			.SqlDbType = SqlDbType.Int,
			.Value = intOrderExtensionID
		}
	End Function

	Friend Shared Function ParamOrderID(intOrderID As Integer) As SqlParameter
		Return New SqlParameter() With {
			.ParameterName = "@OrderID",
			.SqlDbType = SqlDbType.Int,
			.Value = intOrderID
		}
	End Function

	Friend Shared Function ParamOrderSource(intOrderSource As Integer) As SqlParameter
		Return New SqlParameter() With {
			.ParameterName = "@OrderSource",
			.SqlDbType = SqlDbType.Int,
			.Value = intOrderSource
		}
	End Function


#End Region

End Class
