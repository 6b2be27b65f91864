' Typed ADO.NET table, row and event-argument classes for sales shift payments. Each row caches
' its owning table when built, so its typed properties can reach the column objects and read or
' write values with casts. The counted and collected amounts may hold DBNull, so each has a
' matching null test and a null setter. The table's RowDeleting override wraps the deleting row in
' the event-argument class before raising its typed event.
Partial Friend NotInheritable Class clsDbSalesShiftPayments

	'''<summary>
	'''Represents the strongly named DataTable class.
	'''</summary>
	Partial Friend Class clsDtSalesShiftPayments
		Inherits Global.System.Data.TypedTableBase(Of clsDrSalesShiftPayments)

		''' <summary>
		''' The base call runs first, so the standard RowDeleting handlers fire before the typed
		''' event. The typed event is raised only when it has subscribers. The cast assumes every
		''' row in this table is a clsDrSalesShiftPayments.
		''' </summary>
		Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (Me.SalesShiftPaymentsRowDeletingEvent) Is Nothing) Then
				RaiseEvent SalesShiftPaymentsRowDeleting(Me, New clsDtSalesShiftPaymentsRowChangeEventArgs(CType(e.Row,clsDrSalesShiftPayments), e.Action))
			End If

		End Sub

		''' <summary>
		''' Rows.Remove takes the row out of the collection, which acts as Delete followed by
		''' AcceptChanges, so no pending deletion is left for a later update.
		''' </summary>
		Public Sub RemoveSalesShiftPaymentsRow(ByVal row As clsDrSalesShiftPayments)
			Me.Rows.Remove(row)
		End Sub

		''' <summary>
		''' Signature for the typed row-change events, which pass the typed row and its action.
		''' </summary>
		Public Delegate Sub SalesShiftPaymentsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtSalesShiftPaymentsRowChangeEventArgs)

	End Class

	'''<summary>
	'''Represents strongly named DataRow class.
	'''</summary>
	Friend Class clsDrSalesShiftPayments
		Inherits Global.System.Data.DataRow
		
		''' <summary>
		''' Set once in the constructor. Every property uses it to find its column without looking
		''' the column up by name.
		''' </summary>
		Private m_dtSalesShiftPayments As clsDtSalesShiftPayments
		
		Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
			MyBase.New(rb)
			' The builder has already attached the row to its table, so Me.Table is available
			' here. The cast fails if the row belongs to any other table type.
			Me.m_dtSalesShiftPayments = CType(Me.Table,clsDtSalesShiftPayments)
		End Sub
		
		Public Property fldSalesShiftID() As Long
			Get
				' This cast is not guarded, so a DBNull here surfaces as a plain
				' InvalidCastException.
				Return CType(Me(Me.m_dtSalesShiftPayments.fldSalesShiftIDColumn),Long)
			End Get
			Set
				Me(Me.m_dtSalesShiftPayments.fldSalesShiftIDColumn) = value
			End Set
		End Property
		
		Public Property fldPaymentID() As Long
			Get
				Return CType(Me(Me.m_dtSalesShiftPayments.fldPaymentIDColumn),Long)
			End Get
			Set
				Me(Me.m_dtSalesShiftPayments.fldPaymentIDColumn) = value
			End Set
		End Property
		
		Public Property fldSalesShiftPaymentAmount() As Decimal
			Get
				Return CType(Me(Me.m_dtSalesShiftPayments.fldSalesShiftPaymentAmountColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtSalesShiftPayments.fldSalesShiftPaymentAmountColumn) = value
			End Set
		End Property
		
		Public Property fldSalesShiftPaymentDiffrence() As Decimal
			Get
				Return CType(Me(Me.m_dtSalesShiftPayments.fldSalesShiftPaymentDiffrenceColumn),Decimal)
			End Get
			Set
				Me(Me.m_dtSalesShiftPayments.fldSalesShiftPaymentDiffrenceColumn) = value
			End Set
		End Property
		
		Public Property fldSalesShiftCountedAmount() As Decimal
			Get
				Try 
					' A DBNull value makes the cast throw. Callers should check
					' IsfldSalesShiftCountedAmountNull first.
					Return CType(Me(Me.m_dtSalesShiftPayments.fldSalesShiftCountedAmountColumn),Decimal)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'fldSalesShiftCountedAmount' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtSalesShiftPayments.fldSalesShiftCountedAmountColumn) = value
			End Set
		End Property
		
		Public Function IsfldSalesShiftCountedAmountNull() As Boolean
			Return Me.IsNull(Me.m_dtSalesShiftPayments.fldSalesShiftCountedAmountColumn)
		End Function
		
		Public Sub SetfldSalesShiftCountedAmountNull()
			' This is the way to store null. Setting the Decimal property to Nothing would store 0
			' instead.
			Me(Me.m_dtSalesShiftPayments.fldSalesShiftCountedAmountColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property fldSalesShiftPaymentCollected() As Decimal
			Get
				Try 
					' Same DBNull guard as the counted amount. Test
					' IsfldSalesShiftPaymentCollectedNull before reading.
					Return CType(Me(Me.m_dtSalesShiftPayments.fldSalesShiftPaymentCollectedColumn),Decimal)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'fldSalesShiftPaymentCollected' in table 'dtDataTable' is DB"& _ 
							"Null.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtSalesShiftPayments.fldSalesShiftPaymentCollectedColumn) = value
			End Set
		End Property
		
		Public Function IsfldSalesShiftPaymentCollectedNull() As Boolean
			Return Me.IsNull(Me.m_dtSalesShiftPayments.fldSalesShiftPaymentCollectedColumn)
		End Function
		
		Public Sub SetfldSalesShiftPaymentCollectedNull()
			' Stores DBNull, after which the getter throws until a value is assigned again.
			Me(Me.m_dtSalesShiftPayments.fldSalesShiftPaymentCollectedColumn) = Global.System.Convert.DBNull
		End Sub
	End Class
	
	'''<summary>
	'''Row event argument class
	'''</summary>
	Friend Class clsDtSalesShiftPaymentsRowChangeEventArgs
		Inherits Global.System.EventArgs
		
		''' <summary>
		''' Row and action are captured in the constructor and exposed read-only, so handlers cannot
		''' swap them.
		''' </summary>
		Private eventRow As clsDrSalesShiftPayments
		
		Private eventAction As Global.System.Data.DataRowAction
		
		Public Sub New(ByVal row As clsDrSalesShiftPayments, ByVal action As Global.System.Data.DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		Public ReadOnly Property Row() As clsDrSalesShiftPayments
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
