' Edits the text of one return template. The constructor's ID chooses between editing an existing
' template and creating a new one. Populate loads the stored text when the ID is zero or more, and
' SaveForm either updates ReturnTemplateText or inserts a new row. The inserted row's ID is
' written back for callers to read through ReturnID.
Imports System.Data.SqlClient

Public Class frmPodAddEditReturnTemplate

    Dim m_intReturnID As Integer = -1

    Public ReadOnly Property ReturnID As Integer
        Get
            Return m_intReturnID
        End Get
    End Property

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Public Sub New(ByVal intReturnID As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        m_intReturnID = intReturnID

    End Sub

    Private Sub frmPodAddEditReturnTemplate_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Populate()
    End Sub


    Private Sub butOK_Click(sender As System.Object, e As System.EventArgs) Handles butOK.Click
        SaveForm()
    End Sub


    Private Sub Populate()

        If m_intReturnID >= 0 Then
            Dim dr As clsRalbetoDbReturnTemplates.clsRalbetoDrReturnTemplates = clsRalbetoDbReturnTemplates.GetDataRow(m_intReturnID)
            txtTemplate.Text = dr.ReturnTemplateText
        End If

    End Sub

    Private Sub SaveForm()

        ' The same check as Populate, so a form that loaded a template saves back to that row.
        If m_intReturnID >= 0 Then
            clsRalbetoDbReturnTemplates.Update(m_intReturnID, _
                                           CreateSqlParameter("@ReturnTemplateText", SqlDbType.VarChar, txtTemplate.Text))
        Else
            ' Later saves from this form become updates because the new ID replaces -1.
            m_intReturnID = clsRalbetoDbReturnTemplates.Insert(txtTemplate.Text)
        End If

    End Sub

End Class
