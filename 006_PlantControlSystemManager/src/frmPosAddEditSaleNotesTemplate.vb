' Edits the text of one sale notes template: Populate loads the row when SaleNotesTemplateID is
' set, or starts blank when it is not. The OK click calls SaveForm, which updates that row, or
' inserts a new one and keeps the ID it returns, so the caller can read the property afterwards.
' Set the ID before the form loads to edit an existing template.
Imports System.Data.SqlClient

Public Class frmPosAddEditSaleNotesTemplate
  '----------------------------
  '--- Members

  '----------------------------
  '--- Properties
  Public Property SaleNotesTemplateID() As Integer?
    Get
      Return m_intSaleNotesTemplateID
    End Get
    Set(ByVal value As Integer?)
      m_intSaleNotesTemplateID = value
    End Set
  End Property : Private m_intSaleNotesTemplateID As Integer?

  '----------------------------
  '--- Form Functions
  '----------------------------
  Private Sub frmPosAddEditSaleNotesTemplate_Load(ByVal sender As Object, _
                                           ByVal e As System.EventArgs) Handles MyBase.Load
    Populate()
  End Sub

  '----------------------------
  '--- Button Events

  Private Sub butOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butOK.Click
    SaveForm()
  End Sub

  '----------------------------
  '--- Functions
  Private Sub Populate()
    ' No ID means a new template.
    If m_intSaleNotesTemplateID.HasValue Then
      Dim drTemplate As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates

      drTemplate = clsDbPosSaleNotesTemplates.GetDataRow(m_intSaleNotesTemplateID.Value)

      txtSaleNotesTemplateText.Text = drTemplate.SaleNotesTemplateText

    Else
      txtSaleNotesTemplateText.Text = ""
    End If
  End Sub

  '----------------------------

  Private Sub SaveForm()
    If m_intSaleNotesTemplateID.HasValue Then
      clsDbPosSaleNotesTemplates.Update(m_intSaleNotesTemplateID.Value, _
                           clsDbPosSaleNotesTemplates.ParamSaleNotesTemplateText(txtSaleNotesTemplateText.Text))
    Else
      ' Keeping the returned ID means a second save from this form updates the new row instead of
      ' inserting another.
      m_intSaleNotesTemplateID = clsDbPosSaleNotesTemplates.Insert(txtSaleNotesTemplateText.Text)
    End If
  End Sub

  '----------------------------

End Class
