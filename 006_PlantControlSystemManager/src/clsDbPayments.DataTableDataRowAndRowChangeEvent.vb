' Defines the strongly typed Payments table, its row type and the event arguments that its row
' events carry. InitClass creates the four columns, and InitVars rebinds the column fields by
' name, so the row accessors always reach the column objects of their own table. The base
' DataTable creates every row through NewRowFromBuilder, and each row caches its owning table so
' its properties can read and write through that table's column properties. Row change and delete
' notifications from the base table are wrapped with the typed row and its action and passed on to
' typed listeners.
Option Explicit On
Option Strict On

Imports System.Data
Imports System.ComponentModel
Imports System

Partial Friend NotInheritable Class clsDbPayments
	Partial Friend Class clsDtPayments
		Inherits Global.System.Data.TypedTableBase(Of clsDrPayments)
		
		''' <summary>
		''' Looks each column up by its field-name constant in the existing collection instead of
		''' creating it, so the data set's InitVars can re-point these fields after cloning or
		''' schema reading; without this the fields would stay Nothing or refer to another table's
		''' columns.
		''' </summary>
		Friend Sub InitVars()
			Me.m_dcfldPaymentID = MyBase.Columns(FieldNamefldPaymentID)
			Me.m_dcfldPaymentDescription = MyBase.Columns(FieldNamefldPaymentDescription)
			Me.m_dcfldPaymentActive = MyBase.Columns(FieldNamefldPaymentActive)
			Me.m_dcfldPaymentProcess = MyBase.Columns(FieldNamefldPaymentProcess)
		End Sub
		
		Private Sub InitClass()
            ' Builds the columns in order: ID as Long, description as String and the active flag
            ' as Boolean are all required, and the process text is the only column that may hold
            ' DBNull.
            Me.m_dcfldPaymentID = New Global.System.Data.DataColumn(FieldNamefldPaymentID, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
			Me.m_dcfldPaymentID.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcfldPaymentID)
            Me.m_dcfldPaymentDescription = New Global.System.Data.DataColumn(FieldNamefldPaymentDescription, GetType(String), Nothing, Global.System.Data.MappingType.Element)
			Me.m_dcfldPaymentDescription.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcfldPaymentDescription)
            Me.m_dcfldPaymentActive = New Global.System.Data.DataColumn(FieldNamefldPaymentActive, GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
			Me.m_dcfldPaymentActive.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcfldPaymentActive)
            Me.m_dcfldPaymentProcess = New Global.System.Data.DataColumn(FieldNamefldPaymentProcess, GetType(String), Nothing, Global.System.Data.MappingType.Element)
			Me.m_dcfldPaymentProcess.AllowDBNull = true
			MyBase.Columns.Add(Me.m_dcfldPaymentProcess)
		End Sub
		
		''' <summary>
		''' The base NewRow goes through NewRowFromBuilder, so this cast holds; the row is detached
		''' and still has to be added to Rows.
		''' </summary>
		Public Function NewPaymentsRow() As clsDrPayments
			Return CType(Me.NewRow,clsDrPayments)
		End Function
		
		''' <summary>
		''' This is the factory the base table uses for every row, which makes every row of this
		''' table a clsDrPayments.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
			Return New clsDrPayments(builder)
		End Function
		
		Protected Overrides Function GetRowType() As Global.System.Type
			Return GetType(clsDrPayments)
		End Function
		
		Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			' PaymentsRowChangedEvent is the hidden delegate field behind the event, so the
			' wrapper arguments are built only when a handler is attached; base handlers have
			' already run by this point.
			If (Not (Me.PaymentsRowChangedEvent) Is Nothing) Then
				RaiseEvent PaymentsRowChanged(Me, New clsDtPaymentsRowChangeEventArgs(CType(e.Row,clsDrPayments), e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (Me.PaymentsRowChangingEvent) Is Nothing) Then
				RaiseEvent PaymentsRowChanging(Me, New clsDtPaymentsRowChangeEventArgs(CType(e.Row,clsDrPayments), e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			' During delete events the row is already marked deleted, so handlers that read its
			' current field values through the typed properties will throw.
			If (Not (Me.PaymentsRowDeletedEvent) Is Nothing) Then
				RaiseEvent PaymentsRowDeleted(Me, New clsDtPaymentsRowChangeEventArgs(CType(e.Row,clsDrPayments), e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (Me.PaymentsRowDeletingEvent) Is Nothing) Then
				RaiseEvent PaymentsRowDeleting(Me, New clsDtPaymentsRowChangeEventArgs(CType(e.Row,clsDrPayments), e.Action))
			End If
		End Sub
		
		''' <summary>
		''' Remove takes the row out of the collection at once, unlike Delete, which only marks it
		''' for a later update.
		''' </summary>
		Public Sub RemovePaymentsRow(ByVal row As clsDrPayments)
			Me.Rows.Remove(row)
		End Sub
		
		Public Delegate Sub PaymentsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtPaymentsRowChangeEventArgs)
		
	End Class
	
	'''<summary>
	'''Represents strongly named DataRow class.
	'''</summary>
	Friend Class clsDrPayments
		Inherits Global.System.Data.DataRow
		
		''' <summary>
		''' Caches the owning table so each accessor reaches its column without casting Table again.
		''' </summary>
		Private m_dtPayments As clsDtPayments
		
		Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
			MyBase.New(rb)
			Me.m_dtPayments = CType(Me.Table,clsDtPayments)
		End Sub
		
		Public Property fldPaymentID() As Long
			Get
				' The column disallows DBNull, but a detached new row may still hold DBNull, and
				' then this cast throws.
				Return CType(Me(Me.m_dtPayments.fldPaymentIDColumn),Long)
			End Get
			Set
				Me(Me.m_dtPayments.fldPaymentIDColumn) = value
			End Set
		End Property
		
		Public Property fldPaymentDescription() As String
			Get
				Return CType(Me(Me.m_dtPayments.fldPaymentDescriptionColumn),String)
			End Get
			Set
				Me(Me.m_dtPayments.fldPaymentDescriptionColumn) = value
			End Set
		End Property
		
		Public Property fldPaymentActive() As Boolean
			Get
				Return CType(Me(Me.m_dtPayments.fldPaymentActiveColumn),Boolean)
			End Get
			Set
				Me(Me.m_dtPayments.fldPaymentActiveColumn) = value
			End Set
		End Property
		
		Public Property fldPaymentProcess() As String
			Get
				' A DBNull in this nullable column makes the cast throw InvalidCastException,
				' which is rethrown as StrongTypingException; call IsfldPaymentProcessNull first
				' to avoid it.
				Try 
					Return CType(Me(Me.m_dtPayments.fldPaymentProcessColumn),String)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'fldPaymentProcess' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtPayments.fldPaymentProcessColumn) = value
			End Set
		End Property
		
		Public Function IsfldPaymentProcessNull() As Boolean
			Return Me.IsNull(Me.m_dtPayments.fldPaymentProcessColumn)
		End Function
		
		Public Sub SetfldPaymentProcessNull()
			Me(Me.m_dtPayments.fldPaymentProcessColumn) = Global.System.Convert.DBNull
		End Sub
		
	End Class
	
	'''<summary>
	'''Row event argument class
	'''</summary>
	Friend Class clsDtPaymentsRowChangeEventArgs
		Inherits Global.System.EventArgs
		
		Private eventRow As clsDrPayments
		
		Private eventAction As Global.System.Data.DataRowAction
		
		''' <summary>
		''' Stores the row and action unchanged so the typed events can expose them read-only.
		''' </summary>
		Public Sub New(ByVal row As clsDrPayments, ByVal action As Global.System.Data.DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		Public ReadOnly Property Row() As clsDrPayments
			Get
				Return Me.eventRow
			End Get
		End Property
		
		Public ReadOnly Property Action() As Global.System.Data.DataRowAction
			Get
				Return Me.eventAction
			End Get
		End Property
	End Class
	
End Class
