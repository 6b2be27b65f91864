Imports System.Data.SqlClient

Public Class frmPosAddEditHotCashier
  '----------------------------
  '--- Members

  '----------------------------
  '--- Properties

  '--- Property: Operator Code
  Public Property OperatorCode() As Integer
    Get
      Return m_intOperatorCode
    End Get
    Set(ByVal value As Integer)
      m_intOperatorCode = value
    End Set
  End Property : Private m_intOperatorCode As Integer = -1

  '----------------------------
  '--- Form Functions
  '----------------------------
  Private Sub frmPosAddEditHotCashier_Load(ByVal sender As Object, _
                                           ByVal e As System.EventArgs) Handles MyBase.Load
    PopulateOperators()
    ' Operators must be bound first, or setting SelectedValue has no item to match.
    Populate()
  End Sub

  '----------------------------
  '--- Button Events

  Private Sub butOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butOK.Click
    ' With nothing selected, OperatorCode keeps its incoming value, which is -1 if never set,
    ' though the dialog still returns OK.
    If cmbOperator.SelectedIndex >= 0 Then
      m_intOperatorCode = CInt(cmbOperator.SelectedValue)
    End If
  End Sub

  '----------------------------
  '--- Functions
  Private Sub PopulateOperators()
    Dim dtOperators As clsDbOperator.clsDtOperator

    ' Only active operators are offered.
    dtOperators = clsDbOperator.GetDataTable(New SqlParameter() _
    {CreateSqlParameter("@fldOperatorActive", SqlDbType.Bit, True)})

    cmbOperator.DisplayMember = "fldOperatorName"
    cmbOperator.ValueMember = "fldOperatorCode"
    cmbOperator.DataSource = dtOperators
  End Sub

  '----------------------------

  Private Sub Populate()
    ' A negative code means nothing is preselected.
    ' The operator code column is a smallint (Int16): Mono's combo matches the value by Equals, so
    ' an Integer matches no item.
    If m_intOperatorCode >= 0 Then
      cmbOperator.SelectedValue = CShort(m_intOperatorCode)
    End If
  End Sub

  '----------------------------

End Class
