<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEftposTransactionManual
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEftposTransactionManual))
        Me.lblAmountLabel = New System.Windows.Forms.Label()
        Me.txtAmount = New System.Windows.Forms.TextBox()
        Me.txtCashOut = New System.Windows.Forms.TextBox()
        Me.lblCashOutLabel = New System.Windows.Forms.Label()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.lblTotalLabel = New System.Windows.Forms.Label()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.butStart = New System.Windows.Forms.Button()
        Me.butApproved = New System.Windows.Forms.Button()
        Me.butDeclined = New System.Windows.Forms.Button()
        Me.butAborted = New System.Windows.Forms.Button()
        Me.lblStandAloneInstructions = New System.Windows.Forms.Label()
        Me.lblPrompt = New System.Windows.Forms.Label()
        Me.kpKeypad = New BradaNor.Keypad()
        Me.atmManager = New BradaNor.ActiveTextboxManager(Me.components)
        Me.SuspendLayout()
        '
        'lblAmountLabel
        '
        Me.lblAmountLabel.AutoSize = True
        Me.lblAmountLabel.Location = New System.Drawing.Point(12, 76)
        Me.lblAmountLabel.Name = "lblAmountLabel"
        Me.lblAmountLabel.Size = New System.Drawing.Size(81, 24)
        Me.lblAmountLabel.TabIndex = 13
        Me.lblAmountLabel.Text = "Amount:"
        '
        'txtAmount
        '
        Me.txtAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!)
        Me.txtAmount.Location = New System.Drawing.Point(111, 60)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Size = New System.Drawing.Size(292, 47)
        Me.txtAmount.TabIndex = 14
        Me.txtAmount.Text = "$1,234.56"
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCashOut
        '
        Me.txtCashOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!)
        Me.txtCashOut.Location = New System.Drawing.Point(111, 113)
        Me.txtCashOut.Name = "txtCashOut"
        Me.txtCashOut.Size = New System.Drawing.Size(292, 47)
        Me.txtCashOut.TabIndex = 1
        Me.txtCashOut.Text = "$1,234.56"
        Me.txtCashOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCashOutLabel
        '
        Me.lblCashOutLabel.AutoSize = True
        Me.lblCashOutLabel.Location = New System.Drawing.Point(12, 129)
        Me.lblCashOutLabel.Name = "lblCashOutLabel"
        Me.lblCashOutLabel.Size = New System.Drawing.Size(93, 24)
        Me.lblCashOutLabel.TabIndex = 0
        Me.lblCashOutLabel.Text = "Cash Out:"
        '
        'txtTotal
        '
        Me.txtTotal.Enabled = False
        Me.txtTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!)
        Me.txtTotal.Location = New System.Drawing.Point(111, 166)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(292, 47)
        Me.txtTotal.TabIndex = 3
        Me.txtTotal.Text = "$1,234.56"
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotalLabel
        '
        Me.lblTotalLabel.AutoSize = True
        Me.lblTotalLabel.Location = New System.Drawing.Point(12, 182)
        Me.lblTotalLabel.Name = "lblTotalLabel"
        Me.lblTotalLabel.Size = New System.Drawing.Size(56, 24)
        Me.lblTotalLabel.TabIndex = 2
        Me.lblTotalLabel.Text = "Total:"
        '
        'butCancel
        '
        Me.butCancel.Location = New System.Drawing.Point(214, 312)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(189, 100)
        Me.butCancel.TabIndex = 6
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(12, 216)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(391, 93)
        Me.lblStatus.TabIndex = 4
        Me.lblStatus.Text = "Ready."
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'butStart
        '
        Me.butStart.Location = New System.Drawing.Point(12, 312)
        Me.butStart.Name = "butStart"
        Me.butStart.Size = New System.Drawing.Size(196, 100)
        Me.butStart.TabIndex = 5
        Me.butStart.Text = "&Start"
        Me.butStart.UseVisualStyleBackColor = True
        '
        'butApproved
        '
        Me.butApproved.Enabled = False
        Me.butApproved.Location = New System.Drawing.Point(529, 418)
        Me.butApproved.Name = "butApproved"
        Me.butApproved.Size = New System.Drawing.Size(280, 65)
        Me.butApproved.TabIndex = 8
        Me.butApproved.Text = "APPROVED"
        Me.butApproved.UseVisualStyleBackColor = True
        '
        'butDeclined
        '
        Me.butDeclined.Enabled = False
        Me.butDeclined.Location = New System.Drawing.Point(529, 489)
        Me.butDeclined.Name = "butDeclined"
        Me.butDeclined.Size = New System.Drawing.Size(280, 65)
        Me.butDeclined.TabIndex = 9
        Me.butDeclined.Text = "DECLINED"
        Me.butDeclined.UseVisualStyleBackColor = True
        '
        'butAborted
        '
        Me.butAborted.Enabled = False
        Me.butAborted.Location = New System.Drawing.Point(529, 560)
        Me.butAborted.Name = "butAborted"
        Me.butAborted.Size = New System.Drawing.Size(280, 65)
        Me.butAborted.TabIndex = 10
        Me.butAborted.Text = "ABORTED"
        Me.butAborted.UseVisualStyleBackColor = True
        '
        'lblStandAloneInstructions
        '
        Me.lblStandAloneInstructions.Enabled = False
        Me.lblStandAloneInstructions.Location = New System.Drawing.Point(14, 418)
        Me.lblStandAloneInstructions.Name = "lblStandAloneInstructions"
        Me.lblStandAloneInstructions.Size = New System.Drawing.Size(391, 207)
        Me.lblStandAloneInstructions.TabIndex = 11
        Me.lblStandAloneInstructions.Text = resources.GetString("lblStandAloneInstructions.Text")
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
        'kpKeypad
        '
        Me.kpKeypad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.kpKeypad.EnableBackspace = False
        Me.kpKeypad.EnableClear = False
        Me.kpKeypad.EnableEnter = False
        Me.kpKeypad.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.kpKeypad.Location = New System.Drawing.Point(409, 12)
        Me.kpKeypad.Name = "kpKeypad"
        Me.kpKeypad.Size = New System.Drawing.Size(400, 400)
        Me.kpKeypad.TabIndex = 7
        Me.kpKeypad.TabStop = False
        '
        'atmManager
        '
        Me.atmManager.EnterKeyBehaviour = False
        Me.atmManager.KeyInputControl = Me.kpKeypad
        '
        'frmEftposMANUAL
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(821, 637)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblPrompt)
        Me.Controls.Add(Me.butAborted)
        Me.Controls.Add(Me.lblStandAloneInstructions)
        Me.Controls.Add(Me.butDeclined)
        Me.Controls.Add(Me.butApproved)
        Me.Controls.Add(Me.kpKeypad)
        Me.Controls.Add(Me.butStart)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.lblTotalLabel)
        Me.Controls.Add(Me.txtCashOut)
        Me.Controls.Add(Me.lblCashOutLabel)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.lblAmountLabel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEftposMANUAL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "EFTPOS"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lblAmountLabel As System.Windows.Forms.Label
    Private WithEvents txtAmount As System.Windows.Forms.TextBox
    Private WithEvents txtCashOut As System.Windows.Forms.TextBox
    Private WithEvents lblCashOutLabel As System.Windows.Forms.Label
    Private WithEvents txtTotal As System.Windows.Forms.TextBox
    Private WithEvents lblTotalLabel As System.Windows.Forms.Label
    Private WithEvents butCancel As System.Windows.Forms.Button
    Private WithEvents lblStatus As System.Windows.Forms.Label
    Private WithEvents butStart As System.Windows.Forms.Button
    Private WithEvents kpKeypad As Keypad
    Private WithEvents atmManager As ActiveTextboxManager
    Private WithEvents butApproved As System.Windows.Forms.Button
    Private WithEvents butDeclined As System.Windows.Forms.Button
    Private WithEvents butAborted As System.Windows.Forms.Button
    Private WithEvents lblStandAloneInstructions As System.Windows.Forms.Label
    Private WithEvents lblPrompt As System.Windows.Forms.Label
End Class
