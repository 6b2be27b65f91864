' Defines the typed table and typed row for the SpecieFastGrade data. The table builds every new
' row as a clsDrSpecieFastGrade by overriding NewRowFromBuilder and GetRowType. It also overrides
' the four base row-change hooks to raise typed events that carry the row and its DataRowAction.
' Each row keeps a reference to its owning table, and its properties read and write cells through
' that table's column members.
Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbSpecieFastGrade
	Partial Friend Class clsDtSpecieFastGrade
		Inherits Global.System.Data.TypedTableBase(Of clsDbSpecieFastGrade.clsDrSpecieFastGrade)
		
		''' <summary>
		''' NewRow goes through NewRowFromBuilder below, so this cast cannot fail. The row is
		''' detached until it is added to Rows.
		''' </summary>
		Public Function NewSpecieFastGradeRow() As clsDbSpecieFastGrade.clsDrSpecieFastGrade
			Return CType(Me.NewRow, clsDbSpecieFastGrade.clsDrSpecieFastGrade)
		End Function
		
		''' <summary>
		''' DataTable calls this for every row it creates, including rows loaded from XML or a
		''' merge. It must agree with GetRowType, or casts elsewhere in this class would throw.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New clsDbSpecieFastGrade.clsDrSpecieFastGrade(builder)
		End Function
		
		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsDbSpecieFastGrade.clsDrSpecieFastGrade)
		End Function
		
		''' <summary>
		''' The base hook runs first, so untyped RowChanged handlers fire before the typed event.
		''' The subscriber check skips building event arguments when no one listens.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			If (Not (Me.SpecieFastGradeRowChangedEvent) Is Nothing) Then
				RaiseEvent SpecieFastGradeRowChanged(Me, New clsDtSpecieFastGradeRowChangeEventArgs(CType(e.Row, clsDbSpecieFastGrade.clsDrSpecieFastGrade), e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (Me.SpecieFastGradeRowChangingEvent) Is Nothing) Then
				RaiseEvent SpecieFastGradeRowChanging(Me, New clsDtSpecieFastGradeRowChangeEventArgs(CType(e.Row, clsDbSpecieFastGrade.clsDrSpecieFastGrade), e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (Me.SpecieFastGradeRowDeletedEvent) Is Nothing) Then
				RaiseEvent SpecieFastGradeRowDeleted(Me, New clsDtSpecieFastGradeRowChangeEventArgs(CType(e.Row, clsDbSpecieFastGrade.clsDrSpecieFastGrade), e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (Me.SpecieFastGradeRowDeletingEvent) Is Nothing) Then
				RaiseEvent SpecieFastGradeRowDeleting(Me, New clsDtSpecieFastGradeRowChangeEventArgs(CType(e.Row, clsDbSpecieFastGrade.clsDrSpecieFastGrade), e.Action))
			End If
		End Sub
		
		''' <summary>
		''' DataRowCollection.Remove takes the row out of the table entirely instead of marking it
		''' Deleted, so its data is gone and it will not show up as a pending deletion.
		''' </summary>
		Public Sub RemoveSpecieFastGradeRow(ByVal row As clsDbSpecieFastGrade.clsDrSpecieFastGrade)
			Me.Rows.Remove(row)
		End Sub
		
		Public Delegate Sub SpecieFastGradeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbSpecieFastGrade.clsDtSpecieFastGradeRowChangeEventArgs)
		
	End Class
	
	'''<summary>
	'''Represents strongly named DataRow class.
	'''</summary>
	Friend Class clsDrSpecieFastGrade
		Inherits DataRow
		
		''' <summary>
		''' Set once in the constructor. Every property accessor below reaches its column through
		''' this table reference.
		''' </summary>
		Private m_dtSpecieFastGrade As clsDbSpecieFastGrade.clsDtSpecieFastGrade
		
		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			' The base constructor has already bound the row to the table that owns the builder.
			' The cast throws if that table is not a clsDtSpecieFastGrade.
			Me.m_dtSpecieFastGrade = CType(Me.Table, clsDbSpecieFastGrade.clsDtSpecieFastGrade)
		End Sub
		
		Public Property fldSpecieCode() As Short
			Get
				' If the cell holds DBNull, this conversion throws InvalidCastException, because
				' the class has no null check for the column.
				Return CType(Me(Me.m_dtSpecieFastGrade.fldSpecieCodeColumn),Short)
			End Get
			Set
				' Writing through the DataRow indexer raises the table's change hooks, and so the
				' typed Changing/Changed events above, when the row is attached and not inside an
				' edit.
				Me(Me.m_dtSpecieFastGrade.fldSpecieCodeColumn) = value
			End Set
		End Property
		
		Public Property fldSpeciesFastGradeID() As Short
			Get
				Return CType(Me(Me.m_dtSpecieFastGrade.fldSpeciesFastGradeIDColumn),Short)
			End Get
			Set
				Me(Me.m_dtSpecieFastGrade.fldSpeciesFastGradeIDColumn) = value
			End Set
		End Property
		
		Public Property fldGradeCode() As String
			Get
				Return CType(Me(Me.m_dtSpecieFastGrade.fldGradeCodeColumn),String)
			End Get
			Set
				Me(Me.m_dtSpecieFastGrade.fldGradeCodeColumn) = value
			End Set
		End Property
		
	End Class
	
	''' <summary>
	''' Row event argument class
	''' </summary>
	Friend Class clsDtSpecieFastGradeRowChangeEventArgs
		Inherits EventArgs
		
		Private eventRow As clsDbSpecieFastGrade.clsDrSpecieFastGrade
		
		Private eventAction As DataRowAction

		''' <summary>
		''' Captures the row and the action as they were when the base event fired. Both stay
		''' read-only afterwards.
		''' </summary>
		Public Sub New(ByVal row As clsDbSpecieFastGrade.clsDrSpecieFastGrade, ByVal action As DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		Public ReadOnly Property Row() As clsDbSpecieFastGrade.clsDrSpecieFastGrade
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
