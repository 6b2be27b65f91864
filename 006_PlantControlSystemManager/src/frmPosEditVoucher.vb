''' <summary>
''' Form class for editing the details of a physical voucher.
''' </summary>
Public Class frmPosEditVoucher
    ''' <summary>
    ''' ID of the voucher being edited. It must be set through VoucherID before the form loads,
    ''' because Load fetches the row by this ID and OK writes back to the same ID.
    ''' </summary>
    Private m_intVoucherID As Integer

#Region "Property Accessors"
    Public Property VoucherID() As Integer
        Get
            Return m_intVoucherID

        End Get
        Set(ByVal value As Integer)
            m_intVoucherID = value

        End Set
    End Property
#End Region

    Private Sub frmPosEditVoucher_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Populate()
    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        ' Writes the current control values back to the record with the stored ID, as value,
        ' expiry date and notes parameters. The values are not checked here before the update.
        clsDbVouchers.Update(m_intVoucherID, New SqlClient.SqlParameter() {modHelpers.CreateSqlParameter("@Value", SqlDbType.Decimal, nudValue.Value), _
                               modHelpers.CreateSqlParameter("@DateExpires", SqlDbType.DateTime2, dtpExpires.Value), _
                               modHelpers.CreateSqlParameter("@Notes", SqlDbType.NVarChar, txtNotes.Text)})
    End Sub

    ''' <summary>
    ''' Initialize the form controls based on the record chosen.
    ''' </summary>
    Private Sub Populate()
        ' Runs from Load, so the controls show the stored record before the user edits it.
        Dim dr As clsDbVouchers.clsDrVouchers = clsDbVouchers.GetDataRow(m_intVoucherID)

        ' NumericUpDown rejects a value outside its Minimum to Maximum range by throwing, so a
        ' stored value beyond that range fails here.
        nudValue.Value = dr.Value
        dtpExpires.Value = dr.DateExpires
        txtNotes.Text = dr.Notes

    End Sub

End Class
