''' <summary>
''' Lets the user edit a single delivery event's accepted-by name, payment type and payment amount,
''' and shows its stored signature as an image. The constructor stores the event ID. On load, the
''' payment-type list is bound first and the event row is read second, so setting the combo's text
''' can match an item that is already bound. OK saves the three values through an update keyed by
''' the same ID and sets an OK dialog result.
''' </summary>
Public Class frmPodDeliveryEdit
    Public Property DeliveryEventID() As Integer
        Get
            Return _DeliveryEventID
        End Get
        Set(ByVal value As Integer)
            _DeliveryEventID = value
        End Set
    End Property
    Dim _DeliveryEventID As Integer
    ''' <summary>
    ''' Holds the payment-type table bound to the combo. Display and value both use PaymentName, so
    ''' a stored type is matched by its name.
    ''' </summary>
    Dim m_dtPaymentType As clsRalbetoDbPaymentType.clsRalbetoDtPaymentType

    Public Sub New(ByVal intDeliveryEventID As Integer)
        MyBase.New()

        Me.InitializeComponent()
        DeliveryEventID = intDeliveryEventID
    End Sub

    Private Sub frmPodDeliveryEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulatePaymentTypes()
        Populate()
    End Sub

    Private Sub PopulatePaymentTypes()
        m_dtPaymentType = clsRalbetoDbPaymentType.GetDataTable()
        cmbPaymentType.DisplayMember = "PaymentName"
        cmbPaymentType.ValueMember = "PaymentName"
        cmbPaymentType.DataSource = m_dtPaymentType
    End Sub

    Private Sub Populate()
        Dim drDeliveryEvent As clsRalbetoDbDeliveryEvent.clsRalbetoDrDeliveryEvent

        drDeliveryEvent = clsRalbetoDbDeliveryEvent.GetDataRow(DeliveryEventID)
        ' If no row exists for the ID, every field stays blank.
        If Not drDeliveryEvent Is Nothing Then
            txtAcceptedBy.Text = drDeliveryEvent.DeliveryAcceptPerson
            pbSignature.Image = GetBitmapFromByteArray(drDeliveryEvent.DeliveryAcceptSignature)
            cmbPaymentType.Text = drDeliveryEvent.PaymentType
            ' The "C" format lets the text parse back as currency on OK. For example, 12.5 shows
            ' as "$12.50" under a US culture and parses back to 12.5.
            txtPaymentAmount.Text = drDeliveryEvent.PaymentAmount.ToString("C")
        End If
    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        Dim curPaymentAmount As Decimal

        ' If parsing fails, nothing is saved and the form stays open with the bad text selected.
        If Decimal.TryParse(txtPaymentAmount.Text, Globalization.NumberStyles.Currency, Globalization.CultureInfo.CurrentCulture, curPaymentAmount) = False Then
            MsgBox("Please enter a valid payment amount.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Delivery Edit")
            txtPaymentAmount.Focus()
            txtPaymentAmount.SelectAll()

            Exit Sub
        End If

        clsRalbetoDbDeliveryEvent.Update(DeliveryEventID, _
                                     CreateSqlParameter("@DeliveryAcceptPerson", SqlDbType.VarChar, txtAcceptedBy.Text), _
                                     CreateSqlParameter("@PaymentType", SqlDbType.VarChar, cmbPaymentType.Text), _
                                     CreateSqlParameter("@PaymentAmount", SqlDbType.Money, curPaymentAmount))

        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
