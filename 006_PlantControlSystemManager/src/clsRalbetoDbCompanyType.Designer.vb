Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsRalbetoDbCompanyType
    
    Partial Friend Class clsRalbetoDtCompanyTypeRowChangeEventArgs
        Inherits Global.System.EventArgs
        Private eventRow As clsRalbetoDrCompanyType
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As clsRalbetoDrCompanyType, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As clsRalbetoDrCompanyType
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
