' Carries the typed row and the DataRowAction for the table's four typed row events. Both are
' fixed at construction and read-only, so a handler gets, for example, Action Add for a row added
' through AddSpecialsRow.
Partial Class clsRalbetoDbSpecials
    Friend Class clsRalbetoDtSpecialsRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsRalbetoDrSpecials
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsRalbetoDrSpecials, ByVal action As DataRowAction)
            MyBase.new()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsRalbetoDrSpecials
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
