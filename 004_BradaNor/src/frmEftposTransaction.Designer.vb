<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEftposTransaction
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblAmountLabel = New System.Windows.Forms.Label
        Me.txtAmount = New System.Windows.Forms.TextBox
        Me.txtCashOut = New System.Windows.Forms.TextBox
        Me.lblCashOutLabel = New System.Windows.Forms.Label
        Me.txtTotal = New System.Windows.Forms.TextBox
        Me.lblTotalLabel = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblPrompt = New System.Windows.Forms.Label
        Me.butStart = New System.Windows.Forms.Button
        Me.butCancel = New System.Windows.Forms.Button
        Me.kpKeypad = New BradaNor.Keypad
        Me.atmManager = New BradaNor.ActiveTextboxManager(Me.components)
        Me.SuspendLayout()
        '
        'lblAmountLabel
        '
        Me.lblAmountLabel.AutoSize = True
        Me.lblAmountLabel.Location = New System.Drawing.Point(12, 76)
        Me.lblAmountLabel.Name = "lblAmountLabel"
        Me.lblAmountLabel.Size = New System.Drawing.Size(81, 24)
        Me.lblAmountLabel.TabIndex = 0
        Me.lblAmountLabel.Text = "Amount:"
        '
        'txtAmount
        '
        Me.txtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!)
        Me.txtAmount.Location = New System.Drawing.Point(111, 60)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(292, 47)
        Me.txtAmount.TabIndex = 1
        Me.txtAmount.Text = "$1,234.56"
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCashOut
        '
        Me.txtCashOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!)
        Me.txtCashOut.Location = New System.Drawing.Point(111, 113)
        Me.txtCashOut.Name = "txtCashOut"
        Me.txtCashOut.Size = New System.Drawing.Size(292, 47)
        Me.txtCashOut.TabIndex = 0
        Me.txtCashOut.Text = "$1,234.56"
        Me.txtCashOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCashOutLabel
        '
        Me.lblCashOutLabel.AutoSize = True
        Me.lblCashOutLabel.Location = New System.Drawing.Point(12, 129)
        Me.lblCashOutLabel.Name = "lblCashOutLabel"
        Me.lblCashOutLabel.Size = New System.Drawing.Size(93, 24)
        Me.lblCashOutLabel.TabIndex = 2
        Me.lblCashOutLabel.Text = "Cash Out:"
        '
        'txtTotal
        '
        Me.txtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!)
        Me.txtTotal.Location = New System.Drawing.Point(111, 166)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(292, 47)
        Me.txtTotal.TabIndex = 5
        Me.txtTotal.Text = "$1,234.56"
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotalLabel
        '
        Me.lblTotalLabel.AutoSize = True
        Me.lblTotalLabel.Location = New System.Drawing.Point(12, 182)
        Me.lblTotalLabel.Name = "lblTotalLabel"
        Me.lblTotalLabel.Size = New System.Drawing.Size(56, 24)
        Me.lblTotalLabel.TabIndex = 4
        Me.lblTotalLabel.Text = "Total:"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(12, 216)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(391, 93)
        Me.lblStatus.TabIndex = 6
        Me.lblStatus.Text = "Ready."
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPrompt
        '
        Me.lblPrompt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrompt.Location = New System.Drawing.Point(12, 9)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(391, 48)
        Me.lblPrompt.TabIndex = 12
        Me.lblPrompt.Text = "EFTPOS"
        Me.lblPrompt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'butStart
        '
        Me.butStart.Location = New System.Drawing.Point(12, 312)
        Me.butStart.Name = "butStart"
        Me.butStart.Size = New System.Drawing.Size(196, 100)
        Me.butStart.TabIndex = 14
        Me.butStart.Text = "&Start"
        Me.butStart.UseVisualStyleBackColor = True
        '
        'butCancel
        '
        Me.butCancel.Location = New System.Drawing.Point(214, 312)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(189, 100)
        Me.butCancel.TabIndex = 15
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'kpKeypad
        '
        Me.kpKeypad.EnableBackspace = False
        Me.kpKeypad.EnableClear = False
        Me.kpKeypad.EnableEnter = False
        Me.kpKeypad.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.kpKeypad.Location = New System.Drawing.Point(409, 12)
        Me.kpKeypad.Name = "kpKeypad"
        Me.kpKeypad.Size = New System.Drawing.Size(400, 400)
        Me.kpKeypad.TabIndex = 16
        '
        'atmManager
        '
        Me.atmManager.EnterKeyBehaviour = False
        Me.atmManager.KeyInputControl = Me.kpKeypad
        '
        'frmEftposPCEFTPOS
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(821, 424)
        Me.ControlBox = False
        Me.Controls.Add(Me.kpKeypad)
        Me.Controls.Add(Me.butStart)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.lblPrompt)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.lblTotalLabel)
        Me.Controls.Add(Me.txtCashOut)
        Me.Controls.Add(Me.lblCashOutLabel)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.lblAmountLabel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEftposPCEFTPOS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "EFTPOS"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents lblAmountLabel As System.Windows.Forms.Label
    Private WithEvents txtAmount As System.Windows.Forms.TextBox
    Private WithEvents txtCashOut As System.Windows.Forms.TextBox
    Private WithEvents lblCashOutLabel As System.Windows.Forms.Label
    Private WithEvents txtTotal As System.Windows.Forms.TextBox
    Private WithEvents lblTotalLabel As System.Windows.Forms.Label
    Private WithEvents lblStatus As System.Windows.Forms.Label
    Private WithEvents atmManager As ActiveTextboxManager
    Private WithEvents lblPrompt As System.Windows.Forms.Label
    Private WithEvents butStart As System.Windows.Forms.Button
    Private WithEvents butCancel As System.Windows.Forms.Button
    Private WithEvents kpKeypad As Keypad
End Class
