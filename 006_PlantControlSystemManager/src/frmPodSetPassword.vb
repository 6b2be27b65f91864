' Sets a new password for one employee, chosen by the ID passed to the constructor. On load the
' employee's name is shown, and OK stores a newly generated salt together with the hash of the
' typed password. OK is enabled only while both password boxes hold the same non-empty text.
Imports PlantControlSystemManager.clsRalbetoDbEmployee
Imports System.Data.SqlClient

Public Class frmPodSetPassword

#Region "Public Properities"
    Private m_intEmployeeID As Integer
#End Region

    Public ReadOnly Property EmployeeID() As Integer
        Get
            Return m_intEmployeeID
        End Get
    End Property

#Region "New()"
    Public Sub New(ByVal intEmployeeID As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.m_intEmployeeID = intEmployeeID

    End Sub
#End Region

#Region "Form Events"
    Private Sub frmPodSetPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim drUser As clsRalbetoDrEmployee

        drUser = clsRalbetoDbEmployee.GetDataRow(Me.m_intEmployeeID)
        ' If no row is found for the ID, the name box keeps its design-time text.
        If Not drUser Is Nothing Then
            Me.txtEmployee.Text = String.Concat(drUser.EmployeeFirstName, " ", drUser.EmployeeLastName).Trim
        End If

    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        Dim bytSalt() As Byte = clsSecurity.GenerateSalt(16)
        Dim bytHash() As Byte = clsSecurity.GeneratePasswordHash(Me.txtPassword.Text, bytSalt)


        ' Hash and salt are written in one update call, so the stored pair stays consistent.
        clsRalbetoDbEmployee.Update(Me.m_intEmployeeID, _
        CreateSqlParameter("@EmployeePasswordHash", SqlDbType.Binary, bytHash), _
        CreateSqlParameter("@EmployeePasswordSalt", SqlDbType.VarBinary, bytSalt))
    End Sub

    Private Sub Password_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged, txtPasswordAgain.TextChanged
        ' For example, "abc" in both boxes enables OK, while empty text in both keeps it disabled.
        Me.butOK.Enabled = (Me.txtPassword.Text.Length > 0 And Me.txtPassword.Text = Me.txtPasswordAgain.Text)
    End Sub
#End Region

End Class
