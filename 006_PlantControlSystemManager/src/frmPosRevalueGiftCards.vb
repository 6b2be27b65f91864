' Dialog that shows a gift card's ID, code and current value, lets the user edit the value, and
' writes it back onto the same card object when OK is pressed.
Imports PlantControlSystemManager.clsDbGiftCard

Public Class frmPosRevalueGiftCards
    Private m_drCard As clsDrGiftCard
    Friend Property GiftCard() As clsDrGiftCard
        Get
            Return m_drCard
        End Get
        Set(ByVal value As clsDrGiftCard)
            ' Set this before showing the form, because the OK handler writes into the stored
            ' card.
            m_drCard = value

            lblCardID.Text = CStr(m_drCard.GiftCardID)
            lblCardNumber.Text = m_drCard.Code
            nudValue.Value = m_drCard.CurrentValue
        End Set
    End Property

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        ' The card changes only on OK, so cancelling leaves its value as it was.
        m_drCard.CurrentValue = nudValue.Value
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
