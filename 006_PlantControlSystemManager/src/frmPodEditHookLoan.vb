''' <summary>
''' Dialog for changing a hook-loan count, which is read back through HooksOnLoan after OK.
''' </summary>
Public Class frmPodEditHookLoan

    Dim m_intHooksOnLoan As Integer

    Public Property HooksOnLoan As Integer
        Get
            Return m_intHooksOnLoan
        End Get
        Set(value As Integer)
            m_intHooksOnLoan = value
            txtHooksOnLoan.Text = value
        End Set
    End Property
    
    Private Sub butOK_Click(sender As System.Object, e As System.EventArgs) Handles butOK.Click
        ' TryParse writes straight into the field and leaves it 0 on failure, while the dialog
        ' stays open.
        If Integer.TryParse(txtHooksOnLoan.Text, m_intHooksOnLoan) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox("Number is not a valid integer.", MsgBoxStyle.Critical, "Error")
        End If

    End Sub

End Class
