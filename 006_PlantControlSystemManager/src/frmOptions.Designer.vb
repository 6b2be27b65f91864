<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTerminalName = New System.Windows.Forms.Label()
        Me.txtTerminalName = New System.Windows.Forms.TextBox()
        Me.lblDeliveryEmployeePosition = New System.Windows.Forms.Label()
        Me.txtDeliveryEmployeePosition = New System.Windows.Forms.TextBox()
        Me.lblAutoUpdateBasePath = New System.Windows.Forms.Label()
        Me.txtAutoUpdateBasePath = New System.Windows.Forms.TextBox()
        Me.chkAutoUpdateEnableBeta = New System.Windows.Forms.CheckBox()
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTerminalName
        '
        Me.lblTerminalName.AutoSize = True
        Me.lblTerminalName.Location = New System.Drawing.Point(12, 15)
        Me.lblTerminalName.Name = "lblTerminalName"
        Me.lblTerminalName.Text = "Terminal name:"
        '
        'txtTerminalName
        '
        Me.txtTerminalName.Location = New System.Drawing.Point(170, 12)
        Me.txtTerminalName.Name = "txtTerminalName"
        Me.txtTerminalName.Size = New System.Drawing.Size(300, 20)
        '
        'lblDeliveryEmployeePosition
        '
        Me.lblDeliveryEmployeePosition.AutoSize = True
        Me.lblDeliveryEmployeePosition.Location = New System.Drawing.Point(12, 43)
        Me.lblDeliveryEmployeePosition.Name = "lblDeliveryEmployeePosition"
        Me.lblDeliveryEmployeePosition.Text = "Delivery employee position:"
        '
        'txtDeliveryEmployeePosition
        '
        Me.txtDeliveryEmployeePosition.Location = New System.Drawing.Point(170, 40)
        Me.txtDeliveryEmployeePosition.Name = "txtDeliveryEmployeePosition"
        Me.txtDeliveryEmployeePosition.Size = New System.Drawing.Size(300, 20)
        '
        'lblAutoUpdateBasePath
        '
        Me.lblAutoUpdateBasePath.AutoSize = True
        Me.lblAutoUpdateBasePath.Location = New System.Drawing.Point(12, 71)
        Me.lblAutoUpdateBasePath.Name = "lblAutoUpdateBasePath"
        Me.lblAutoUpdateBasePath.Text = "Update location:"
        '
        'txtAutoUpdateBasePath
        '
        Me.txtAutoUpdateBasePath.Location = New System.Drawing.Point(170, 68)
        Me.txtAutoUpdateBasePath.Name = "txtAutoUpdateBasePath"
        Me.txtAutoUpdateBasePath.Size = New System.Drawing.Size(300, 20)
        '
        'chkAutoUpdateEnableBeta
        '
        Me.chkAutoUpdateEnableBeta.AutoSize = True
        Me.chkAutoUpdateEnableBeta.Location = New System.Drawing.Point(170, 96)
        Me.chkAutoUpdateEnableBeta.Name = "chkAutoUpdateEnableBeta"
        Me.chkAutoUpdateEnableBeta.Text = "Offer beta updates"
        '
        'butOK
        '
        Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOK.Location = New System.Drawing.Point(314, 128)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(75, 23)
        Me.butOK.Text = "OK"
        '
        'butCancel
        '
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(395, 128)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.Text = "Cancel"
        '
        'frmOptions
        '
        Me.AcceptButton = Me.butOK
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(482, 163)
        Me.Controls.Add(Me.lblTerminalName)
        Me.Controls.Add(Me.txtTerminalName)
        Me.Controls.Add(Me.lblDeliveryEmployeePosition)
        Me.Controls.Add(Me.txtDeliveryEmployeePosition)
        Me.Controls.Add(Me.lblAutoUpdateBasePath)
        Me.Controls.Add(Me.txtAutoUpdateBasePath)
        Me.Controls.Add(Me.chkAutoUpdateEnableBeta)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblTerminalName As System.Windows.Forms.Label
    Friend WithEvents txtTerminalName As System.Windows.Forms.TextBox
    Friend WithEvents lblDeliveryEmployeePosition As System.Windows.Forms.Label
    Friend WithEvents txtDeliveryEmployeePosition As System.Windows.Forms.TextBox
    Friend WithEvents lblAutoUpdateBasePath As System.Windows.Forms.Label
    Friend WithEvents txtAutoUpdateBasePath As System.Windows.Forms.TextBox
    Friend WithEvents chkAutoUpdateEnableBeta As System.Windows.Forms.CheckBox
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
End Class
