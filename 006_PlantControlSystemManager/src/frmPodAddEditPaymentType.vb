' Edits the name of a single payment type, either creating a new one or changing an existing one.
' The ID passed to the constructor decides which: the load event uses it to fill the text box from
' the stored row, and OK either updates that row's PaymentName or inserts a new row. After an
' insert the new ID is kept in the field, so the caller can read it through PaymentTypeID.
Imports System.Data.SqlClient

Public Class frmPodAddEditPaymentType

    ''' <summary>
    ''' A value of -1 means no record yet; any value of zero or more counts as an existing ID.
    ''' </summary>
    Dim m_intPaymentTypeID As Integer = -1

    Public ReadOnly Property PaymentTypeID As Integer
        Get
            Return m_intPaymentTypeID
        End Get
    End Property

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Public Sub New(ByVal intPaymentTypeID As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        m_intPaymentTypeID = intPaymentTypeID

    End Sub

    Private Sub frmPodAddEditPaymentType_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Populate()
    End Sub


    Private Sub butOK_Click(sender As System.Object, e As System.EventArgs) Handles butOK.Click
        SaveForm()
    End Sub


    Private Sub Populate()

        If m_intPaymentTypeID >= 0 Then
            Dim dr As clsRalbetoDbPaymentType.clsRalbetoDrPaymentType = clsRalbetoDbPaymentType.GetDataRow(m_intPaymentTypeID)
            txtPaymentType.Text = dr.PaymentName
        End If

    End Sub

    Private Sub SaveForm()

        If m_intPaymentTypeID >= 0 Then
            clsRalbetoDbPaymentType.Update(m_intPaymentTypeID, _
                                       CreateSqlParameter("@PaymentName", SqlDbType.VarChar, txtPaymentType.Text))
        Else
            ' Keeping the returned ID means a second OK click updates this row instead of
            ' inserting a duplicate.
            m_intPaymentTypeID = clsRalbetoDbPaymentType.Insert(txtPaymentType.Text)
        End If

    End Sub

End Class
