Partial Friend NotInheritable Class clsDbPallet

    ''' <summary>
    ''' Carries the typed pallet row and its DataRowAction for pallet row events, so handlers get a
    ''' clsDrPallet without casting from DataRow.
    ''' </summary>
    Friend Class clsDtPalletRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrPallet
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Both values are stored as given, and Nothing is not rejected.
        ''' </summary>
        Public Sub New(ByVal row As clsDrPallet, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrPallet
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
