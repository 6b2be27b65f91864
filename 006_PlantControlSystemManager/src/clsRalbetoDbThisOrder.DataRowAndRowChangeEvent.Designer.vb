Option Strict Off
Option Explicit On


Partial Friend NotInheritable Class clsRalbetoDbThisOrder
	
	Partial Friend Class clsRalbetoDrThisOrder
		Inherits Global.System.Data.DataRow
		
		Private m_dtThisOrder As clsRalbetoDtThisOrder
		
		Public Property whalfqty() As Integer
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.whalfqtyColumn),Integer)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'whalfqty' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.whalfqtyColumn) = value
			End Set
		End Property
		
		Public Function IswhalfqtyNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.whalfqtyColumn)
		End Function
		
		Public Sub SetwhalfqtyNull()
			Me(Me.m_dtThisOrder.whalfqtyColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property whalfcomment() As String
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.whalfcommentColumn),String)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'whalfcomment' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.whalfcommentColumn) = value
			End Set
		End Property
		
		Public Function IswhalfcommentNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.whalfcommentColumn)
		End Function
		
		Public Sub SetwhalfcommentNull()
			Me(Me.m_dtThisOrder.whalfcommentColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property saqty() As Integer
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.saqtyColumn),Integer)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'saqty' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.saqtyColumn) = value
			End Set
		End Property
		
		Public Function IssaqtyNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.saqtyColumn)
		End Function
		
		Public Sub SetsaqtyNull()
			Me(Me.m_dtThisOrder.saqtyColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property sacomment() As String
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.sacommentColumn),String)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'sacomment' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.sacommentColumn) = value
			End Set
		End Property
		
		Public Function IssacommentNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.sacommentColumn)
		End Function
		
		Public Sub SetsacommentNull()
			Me(Me.m_dtThisOrder.sacommentColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property sahalfqty() As Integer
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.sahalfqtyColumn),Integer)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'sahalfqty' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.sahalfqtyColumn) = value
			End Set
		End Property
		
		Public Function IssahalfqtyNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.sahalfqtyColumn)
		End Function
		
		Public Sub SetsahalfqtyNull()
			Me(Me.m_dtThisOrder.sahalfqtyColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property sahalfcomment() As String
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.sahalfcommentColumn),String)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'sahalfcomment' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.sahalfcommentColumn) = value
			End Set
		End Property
		
		Public Function IssahalfcommentNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.sahalfcommentColumn)
		End Function
		
		Public Sub SetsahalfcommentNull()
			Me(Me.m_dtThisOrder.sahalfcommentColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property thfqty() As Integer
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.thfqtyColumn),Integer)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'thfqty' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.thfqtyColumn) = value
			End Set
		End Property
		
		Public Function IsthfqtyNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.thfqtyColumn)
		End Function
		
		Public Sub SetthfqtyNull()
			Me(Me.m_dtThisOrder.thfqtyColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property thfcomment() As String
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.thfcommentColumn),String)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'thfcomment' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.thfcommentColumn) = value
			End Set
		End Property
		
		Public Function IsthfcommentNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.thfcommentColumn)
		End Function
		
		Public Sub SetthfcommentNull()
			Me(Me.m_dtThisOrder.thfcommentColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property thfhalfqty() As Integer
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.thfhalfqtyColumn),Integer)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'thfhalfqty' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.thfhalfqtyColumn) = value
			End Set
		End Property
		
		Public Function IsthfhalfqtyNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.thfhalfqtyColumn)
		End Function
		
		Public Sub SetthfhalfqtyNull()
			Me(Me.m_dtThisOrder.thfhalfqtyColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property thfhalfcomment() As String
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.thfhalfcommentColumn),String)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'thfhalfcomment' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.thfhalfcommentColumn) = value
			End Set
		End Property
		
		Public Function IsthfhalfcommentNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.thfhalfcommentColumn)
		End Function
		
		Public Sub SetthfhalfcommentNull()
			Me(Me.m_dtThisOrder.thfhalfcommentColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property dicedqty() As Integer
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.dicedqtyColumn),Integer)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'dicedqty' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.dicedqtyColumn) = value
			End Set
		End Property
		
		Public Function IsdicedqtyNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.dicedqtyColumn)
		End Function
		
		Public Sub SetdicedqtyNull()
			Me(Me.m_dtThisOrder.dicedqtyColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property dicedcomment() As String
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.dicedcommentColumn),String)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'dicedcomment' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.dicedcommentColumn) = value
			End Set
		End Property
		
		Public Function IsdicedcommentNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.dicedcommentColumn)
		End Function
		
		Public Sub SetdicedcommentNull()
			Me(Me.m_dtThisOrder.dicedcommentColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property dicedhalfqty() As Integer
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.dicedhalfqtyColumn),Integer)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'dicedhalfqty' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.dicedhalfqtyColumn) = value
			End Set
		End Property
		
		Public Function IsdicedhalfqtyNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.dicedhalfqtyColumn)
		End Function
		
		Public Sub SetdicedhalfqtyNull()
			Me(Me.m_dtThisOrder.dicedhalfqtyColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property dicehalfcomment() As String
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.dicehalfcommentColumn),String)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'dicehalfcomment' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.dicehalfcommentColumn) = value
			End Set
		End Property
		
		Public Function IsdicehalfcommentNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.dicehalfcommentColumn)
		End Function
		
		Public Sub SetdicehalfcommentNull()
			Me(Me.m_dtThisOrder.dicehalfcommentColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property birdqty() As Integer
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.birdqtyColumn),Integer)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'birdqty' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.birdqtyColumn) = value
			End Set
		End Property
		
		Public Function IsbirdqtyNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.birdqtyColumn)
		End Function
		
		Public Sub SetbirdqtyNull()
			Me(Me.m_dtThisOrder.birdqtyColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property birdcomment() As String
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.birdcommentColumn),String)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'birdcomment' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.birdcommentColumn) = value
			End Set
		End Property
		
		Public Function IsbirdcommentNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.birdcommentColumn)
		End Function
		
		Public Sub SetbirdcommentNull()
			Me(Me.m_dtThisOrder.birdcommentColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property birdhalfqty() As Integer
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.birdhalfqtyColumn),Integer)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'birdhalfqty' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.birdhalfqtyColumn) = value
			End Set
		End Property
		
		Public Function IsbirdhalfqtyNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.birdhalfqtyColumn)
		End Function
		
		Public Sub SetbirdhalfqtyNull()
			Me(Me.m_dtThisOrder.birdhalfqtyColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property birdhalfcomment() As String
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.birdhalfcommentColumn),String)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'birdhalfcomment' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.birdhalfcommentColumn) = value
			End Set
		End Property
		
		Public Function IsbirdhalfcommentNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.birdhalfcommentColumn)
		End Function
		
		Public Sub SetbirdhalfcommentNull()
			Me(Me.m_dtThisOrder.birdhalfcommentColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property birdsqty() As Integer
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.birdsqtyColumn),Integer)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'birdsqty' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.birdsqtyColumn) = value
			End Set
		End Property
		
		Public Function IsbirdsqtyNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.birdsqtyColumn)
		End Function
		
		Public Sub SetbirdsqtyNull()
			Me(Me.m_dtThisOrder.birdsqtyColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property birdscomment() As String
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.birdscommentColumn),String)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'birdscomment' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.birdscommentColumn) = value
			End Set
		End Property
		
		Public Function IsbirdscommentNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.birdscommentColumn)
		End Function
		
		Public Sub SetbirdscommentNull()
			Me(Me.m_dtThisOrder.birdscommentColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property birdshalfqty() As Integer
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.birdshalfqtyColumn),Integer)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'birdshalfqty' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.birdshalfqtyColumn) = value
			End Set
		End Property
		
		Public Function IsbirdshalfqtyNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.birdshalfqtyColumn)
		End Function
		
		Public Sub SetbirdshalfqtyNull()
			Me(Me.m_dtThisOrder.birdshalfqtyColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property birdshalfcomment() As String
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.birdshalfcommentColumn),String)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'birdshalfcomment' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.birdshalfcommentColumn) = value
			End Set
		End Property
		
		Public Function IsbirdshalfcommentNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.birdshalfcommentColumn)
		End Function
		
		Public Sub SetbirdshalfcommentNull()
			Me(Me.m_dtThisOrder.birdshalfcommentColumn) = Global.System.Convert.DBNull
		End Sub
		
		Public Property plucodes() As String
			Get
				Try 
					Return CType(Me(Me.m_dtThisOrder.plucodesColumn),String)
				Catch e As Global.System.InvalidCastException
					Throw New Global.System.Data.StrongTypingException("The value for column 'plucodes' in table 'dtDataTable' is DBNull.", e)
				End Try
			End Get
			Set
				Me(Me.m_dtThisOrder.plucodesColumn) = value
			End Set
		End Property
		
		Public Function IsplucodesNull() As Boolean
			Return Me.IsNull(Me.m_dtThisOrder.plucodesColumn)
		End Function
		
		Public Sub SetplucodesNull()
			Me(Me.m_dtThisOrder.plucodesColumn) = Global.System.Convert.DBNull
		End Sub
	End Class
	
	Friend Class clsRalbetoDtThisOrderRowChangeEventArgs
		Inherits Global.System.EventArgs
		
		Private eventRow As clsRalbetoDrThisOrder
		
		Private eventAction As Global.System.Data.DataRowAction
		
		Public Sub New(ByVal row As clsRalbetoDrThisOrder, ByVal action As Global.System.Data.DataRowAction)
			MyBase.New
			Me.eventRow = row
			Me.eventAction = action
		End Sub
		
		Public ReadOnly Property Row() As clsRalbetoDrThisOrder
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
