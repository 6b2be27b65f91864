Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbMSAUOSS
	
	Partial Friend Class clsDtMSAUOSS
		Inherits Global.System.Data.TypedTableBase(Of clsDrMSAUOSS)
		
		Private m_dcfldMSAUOSS As Global.System.Data.DataColumn
		
		Private m_dcfldMSAOSSC As Global.System.Data.DataColumn
		
        Public Event MSAUOSSRowChanging As MSAUOSSRowChangeEventHandler
		
        Public Event MSAUOSSRowChanged As MSAUOSSRowChangeEventHandler
		
        Public Event MSAUOSSRowDeleting As MSAUOSSRowChangeEventHandler
		
		Public Event MSAUOSSRowDeleted As MSAUOSSRowChangeEventHandler
		
		Public Overloads Sub AddMSAUOSSRow(ByVal row As clsDrMSAUOSS)
			Me.Rows.Add(row)
		End Sub
		
		Public Overloads Function AddMSAUOSSRow(ByVal fldMSAUOSS As Integer, ByVal fldMSAOSSC As Integer) As clsDrMSAUOSS
			Dim rowclsDrMSAUOSS As clsDrMSAUOSS = CType(Me.NewRow,clsDrMSAUOSS)
			Dim columnValuesArray() As Object = New Object() {fldMSAUOSS, fldMSAOSSC}
			rowclsDrMSAUOSS.ItemArray = columnValuesArray
			Me.Rows.Add(rowclsDrMSAUOSS)
			Return rowclsDrMSAUOSS
		End Function
		
		Public Overrides Function Clone() As Global.System.Data.DataTable
			Dim cln As clsDtMSAUOSS = CType(MyBase.Clone,clsDtMSAUOSS)
			cln.InitVars
			Return cln
		End Function
		
		Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
			Return New clsDtMSAUOSS()
		End Function
		
		Friend Sub InitVars()
			Me.m_dcfldMSAUOSS = MyBase.Columns(FieldNamefldMSAUOSS)
			Me.m_dcfldMSAOSSC = MyBase.Columns(FieldNamefldMSAOSSC)
		End Sub
		
		Private Sub InitClass()
			Me.m_dcfldMSAUOSS = New Global.System.Data.DataColumn(FieldNamefldMSAUOSS, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldMSAUOSS.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldMSAUOSS)
            Me.m_dcfldMSAOSSC = New Global.System.Data.DataColumn(FieldNamefldMSAOSSC, GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcfldMSAOSSC.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcfldMSAOSSC)
		End Sub
		
		Public Function NewMSAUOSSRow() As clsDrMSAUOSS
			Return CType(Me.NewRow,clsDrMSAUOSS)
		End Function
		
		Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
			Return New clsDrMSAUOSS(builder)
		End Function
		
		Protected Overrides Function GetRowType() As Global.System.Type
			Return GetType(clsDrMSAUOSS)
		End Function
		
		Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			If (Not (Me.MSAUOSSRowChangedEvent) Is Nothing) Then
				RaiseEvent MSAUOSSRowChanged(Me, New clsDtMSAUOSSRowChangeEventArgs(CType(e.Row,clsDrMSAUOSS), e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (Me.MSAUOSSRowChangingEvent) Is Nothing) Then
				RaiseEvent MSAUOSSRowChanging(Me, New clsDtMSAUOSSRowChangeEventArgs(CType(e.Row,clsDrMSAUOSS), e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (Me.MSAUOSSRowDeletedEvent) Is Nothing) Then
				RaiseEvent MSAUOSSRowDeleted(Me, New clsDtMSAUOSSRowChangeEventArgs(CType(e.Row,clsDrMSAUOSS), e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (Me.MSAUOSSRowDeletingEvent) Is Nothing) Then
				RaiseEvent MSAUOSSRowDeleting(Me, New clsDtMSAUOSSRowChangeEventArgs(CType(e.Row,clsDrMSAUOSS), e.Action))
			End If
		End Sub
		
		Public Sub RemoveMSAUOSSRow(ByVal row As clsDrMSAUOSS)
			Me.Rows.Remove(row)
		End Sub
		
		Public Delegate Sub MSAUOSSRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtMSAUOSSRowChangeEventArgs)
		
    End Class

    Friend Class clsDrMSAUOSS
        Inherits Global.System.Data.DataRow

        Private m_dtMSAUOSS As clsDtMSAUOSS

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtMSAUOSS = CType(Me.Table,clsDtMSAUOSS)
        End Sub

        Public Property fldMSAUOSS() As Integer
            Get
                Return CType(Me(Me.m_dtMSAUOSS.fldMSAUOSSColumn),Integer)
            End Get
            Set
                Me(Me.m_dtMSAUOSS.fldMSAUOSSColumn) = value
            End Set
        End Property

        Public Property fldMSAOSSC() As Integer
            Get
                Return CType(Me(Me.m_dtMSAUOSS.fldMSAOSSCColumn),Integer)
            End Get
            Set
                Me(Me.m_dtMSAUOSS.fldMSAOSSCColumn) = value
            End Set
        End Property

    End Class

    Friend Class clsDtMSAUOSSRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsDrMSAUOSS

        Private eventAction As Global.System.Data.DataRowAction

        Public Sub New(ByVal row As clsDrMSAUOSS, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrMSAUOSS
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
