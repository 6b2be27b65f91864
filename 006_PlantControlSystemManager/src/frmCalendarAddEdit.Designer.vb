<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalendarAddEdit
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCalendarDate = New System.Windows.Forms.Label()
        Me.dtpCalendarDate = New System.Windows.Forms.DateTimePicker()
        Me.lblCalendarName = New System.Windows.Forms.Label()
        Me.txtCalendarName = New System.Windows.Forms.TextBox()
        Me.UcHorizontalEtchBar1 = New Existco.Controls.HorizontalEtchBar()
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblCalendarDate
        '
        Me.lblCalendarDate.AutoSize = True
        Me.lblCalendarDate.Location = New System.Drawing.Point(12, 15)
        Me.lblCalendarDate.Name = "lblCalendarDate"
        Me.lblCalendarDate.Size = New System.Drawing.Size(33, 13)
        Me.lblCalendarDate.TabIndex = 0
        Me.lblCalendarDate.Text = "Date:"
        '
        'dtpCalendarDate
        '
        Me.dtpCalendarDate.Format = System.Windows.Forms.DateTimePickerFormat.Long
        Me.dtpCalendarDate.Location = New System.Drawing.Point(89, 12)
        Me.dtpCalendarDate.Name = "dtpCalendarDate"
        Me.dtpCalendarDate.Size = New System.Drawing.Size(200, 20)
        Me.dtpCalendarDate.TabIndex = 1
        '
        'lblCalendarName
        '
        Me.lblCalendarName.AutoSize = True
        Me.lblCalendarName.Location = New System.Drawing.Point(12, 41)
        Me.lblCalendarName.Name = "lblCalendarName"
        Me.lblCalendarName.Size = New System.Drawing.Size(38, 13)
        Me.lblCalendarName.TabIndex = 2
        Me.lblCalendarName.Text = "Name:"
        '
        'txtCalendarName
        '
        Me.txtCalendarName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCalendarName.Location = New System.Drawing.Point(89, 38)
        Me.txtCalendarName.Name = "txtCalendarName"
        Me.txtCalendarName.Size = New System.Drawing.Size(289, 20)
        Me.txtCalendarName.TabIndex = 3
        '
        'UcHorizontalEtchBar1
        '
        Me.UcHorizontalEtchBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcHorizontalEtchBar1.Location = New System.Drawing.Point(12, 66)
        Me.UcHorizontalEtchBar1.Name = "UcHorizontalEtchBar1"
        Me.UcHorizontalEtchBar1.Size = New System.Drawing.Size(366, 2)
        Me.UcHorizontalEtchBar1.TabIndex = 4
        Me.UcHorizontalEtchBar1.Text = "UcHorizontalEtchBar1"
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOK.Location = New System.Drawing.Point(222, 74)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(75, 23)
        Me.butOK.TabIndex = 5
        Me.butOK.Text = "&OK"
        Me.butOK.UseVisualStyleBackColor = True
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(303, 74)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 6
        Me.butCancel.Text = "&Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'frmCalendarAddEdit
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(390, 109)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.UcHorizontalEtchBar1)
        Me.Controls.Add(Me.txtCalendarName)
        Me.Controls.Add(Me.lblCalendarName)
        Me.Controls.Add(Me.dtpCalendarDate)
        Me.Controls.Add(Me.lblCalendarDate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCalendarAddEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add/Edit Holiday"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCalendarDate As System.Windows.Forms.Label
    Friend WithEvents dtpCalendarDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblCalendarName As System.Windows.Forms.Label
    Friend WithEvents txtCalendarName As System.Windows.Forms.TextBox
    Friend WithEvents UcHorizontalEtchBar1 As Existco.Controls.HorizontalEtchBar
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
End Class
