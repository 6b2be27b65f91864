<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductSelector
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProductSelector))
        Me.butOK = New System.Windows.Forms.Button()
        Me.butCancel = New System.Windows.Forms.Button()
        Me.dgvSale = New System.Windows.Forms.DataGridView()
        Me.ItemPLU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ItemBarcode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ItemDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ItemSupplier = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ItemShelfSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ItemPackage = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ItemPLULower = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ItemDescLower = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ItemWeightBased = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ItemPackageLower = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ItemVisible = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.lblSearchLabel = New System.Windows.Forms.Label()
        Me.lblSearchBarcodeLabel = New System.Windows.Forms.Label()
        Me.txtSearchBarcode = New System.Windows.Forms.TextBox()
        Me.lblSearchDescLabel = New System.Windows.Forms.Label()
        Me.txtSearchDesc = New System.Windows.Forms.TextBox()
        Me.butSearch = New System.Windows.Forms.Button()
        Me.txtPlu = New System.Windows.Forms.TextBox()
        Me.lblPluLabel = New System.Windows.Forms.Label()
        Me.txtSearchSupplier = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.dgvSale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butOK.Location = New System.Drawing.Point(513, 453)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(75, 23)
        Me.butOK.TabIndex = 11
        Me.butOK.Text = "OK"
        Me.butOK.UseVisualStyleBackColor = True
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.Location = New System.Drawing.Point(594, 453)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 12
        Me.butCancel.Text = "Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'dgvSale
        '
        Me.dgvSale.AllowUserToAddRows = False
        Me.dgvSale.AllowUserToDeleteRows = False
        Me.dgvSale.AllowUserToResizeColumns = False
        Me.dgvSale.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgvSale.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvSale.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvSale.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgvSale.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvSale.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvSale.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ItemPLU, Me.ItemBarcode, Me.ItemDescription, Me.ItemSupplier, Me.ItemShelfSize, Me.ItemPackage, Me.ItemPLULower, Me.ItemDescLower, Me.ItemWeightBased, Me.ItemPackageLower, Me.ItemVisible})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSale.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvSale.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvSale.Location = New System.Drawing.Point(9, 129)
        Me.dgvSale.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvSale.MultiSelect = False
        Me.dgvSale.Name = "dgvSale"
        Me.dgvSale.ReadOnly = True
        Me.dgvSale.RowHeadersVisible = False
        Me.dgvSale.RowTemplate.ReadOnly = True
        Me.dgvSale.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvSale.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSale.ShowCellErrors = False
        Me.dgvSale.ShowCellToolTips = False
        Me.dgvSale.ShowEditingIcon = False
        Me.dgvSale.ShowRowErrors = False
        Me.dgvSale.Size = New System.Drawing.Size(663, 321)
        Me.dgvSale.StandardTab = True
        Me.dgvSale.TabIndex = 10
        '
        'ItemPLU
        '
        Me.ItemPLU.DataPropertyName = "Plu"
        Me.ItemPLU.HeaderText = "PLU"
        Me.ItemPLU.Name = "ItemPLU"
        Me.ItemPLU.ReadOnly = True
        Me.ItemPLU.Width = 80
        '
        'ItemBarcode
        '
        Me.ItemBarcode.DataPropertyName = "Barcode"
        Me.ItemBarcode.HeaderText = "Item Barcode"
        Me.ItemBarcode.Name = "ItemBarcode"
        Me.ItemBarcode.ReadOnly = True
        Me.ItemBarcode.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ItemBarcode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ItemDescription
        '
        Me.ItemDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ItemDescription.DataPropertyName = "Description"
        Me.ItemDescription.HeaderText = "Description"
        Me.ItemDescription.Name = "ItemDescription"
        Me.ItemDescription.ReadOnly = True
        Me.ItemDescription.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ItemDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ItemSupplier
        '
        Me.ItemSupplier.HeaderText = "Supplier"
        Me.ItemSupplier.Name = "ItemSupplier"
        Me.ItemSupplier.ReadOnly = True
        '
        'ItemShelfSize
        '
        Me.ItemShelfSize.DataPropertyName = "ShelfSize"
        Me.ItemShelfSize.HeaderText = "Size"
        Me.ItemShelfSize.Name = "ItemShelfSize"
        Me.ItemShelfSize.ReadOnly = True
        Me.ItemShelfSize.Width = 70
        '
        'ItemPackage
        '
        Me.ItemPackage.DataPropertyName = "Package"
        Me.ItemPackage.HeaderText = "Pack"
        Me.ItemPackage.Name = "ItemPackage"
        Me.ItemPackage.ReadOnly = True
        Me.ItemPackage.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ItemPackage.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ItemPackage.Width = 70
        '
        'ItemPLULower
        '
        Me.ItemPLULower.DataPropertyName = "PluLower"
        Me.ItemPLULower.HeaderText = "PLULower"
        Me.ItemPLULower.Name = "ItemPLULower"
        Me.ItemPLULower.ReadOnly = True
        Me.ItemPLULower.Visible = False
        '
        'ItemDescLower
        '
        Me.ItemDescLower.DataPropertyName = "DescriptionLower"
        Me.ItemDescLower.HeaderText = "DescLower"
        Me.ItemDescLower.Name = "ItemDescLower"
        Me.ItemDescLower.ReadOnly = True
        Me.ItemDescLower.Visible = False
        '
        'ItemWeightBased
        '
        Me.ItemWeightBased.DataPropertyName = "WeightBased"
        Me.ItemWeightBased.HeaderText = "Weight Based"
        Me.ItemWeightBased.Name = "ItemWeightBased"
        Me.ItemWeightBased.ReadOnly = True
        Me.ItemWeightBased.Visible = False
        '
        'ItemPackageLower
        '
        Me.ItemPackageLower.DataPropertyName = "PackageLower"
        Me.ItemPackageLower.HeaderText = "PackageLower"
        Me.ItemPackageLower.Name = "ItemPackageLower"
        Me.ItemPackageLower.ReadOnly = True
        Me.ItemPackageLower.Visible = False
        '
        'ItemVisible
        '
        Me.ItemVisible.DataPropertyName = "Visible"
        Me.ItemVisible.HeaderText = "Visible"
        Me.ItemVisible.Name = "ItemVisible"
        Me.ItemVisible.ReadOnly = True
        Me.ItemVisible.Visible = False
        '
        'lblSearchLabel
        '
        Me.lblSearchLabel.AutoSize = True
        Me.lblSearchLabel.Location = New System.Drawing.Point(12, 9)
        Me.lblSearchLabel.Name = "lblSearchLabel"
        Me.lblSearchLabel.Size = New System.Drawing.Size(44, 13)
        Me.lblSearchLabel.TabIndex = 0
        Me.lblSearchLabel.Text = "Search:"
        '
        'lblSearchBarcodeLabel
        '
        Me.lblSearchBarcodeLabel.AutoSize = True
        Me.lblSearchBarcodeLabel.Location = New System.Drawing.Point(12, 57)
        Me.lblSearchBarcodeLabel.Name = "lblSearchBarcodeLabel"
        Me.lblSearchBarcodeLabel.Size = New System.Drawing.Size(50, 13)
        Me.lblSearchBarcodeLabel.TabIndex = 3
        Me.lblSearchBarcodeLabel.Text = "Barcode:"
        '
        'txtSearchBarcode
        '
        Me.txtSearchBarcode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchBarcode.Location = New System.Drawing.Point(79, 54)
        Me.txtSearchBarcode.Name = "txtSearchBarcode"
        Me.txtSearchBarcode.Size = New System.Drawing.Size(512, 20)
        Me.txtSearchBarcode.TabIndex = 4
        '
        'lblSearchDescLabel
        '
        Me.lblSearchDescLabel.AutoSize = True
        Me.lblSearchDescLabel.Location = New System.Drawing.Point(10, 83)
        Me.lblSearchDescLabel.Name = "lblSearchDescLabel"
        Me.lblSearchDescLabel.Size = New System.Drawing.Size(63, 13)
        Me.lblSearchDescLabel.TabIndex = 5
        Me.lblSearchDescLabel.Text = "Description:"
        '
        'txtSearchDesc
        '
        Me.txtSearchDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchDesc.Location = New System.Drawing.Point(79, 80)
        Me.txtSearchDesc.Name = "txtSearchDesc"
        Me.txtSearchDesc.Size = New System.Drawing.Size(512, 20)
        Me.txtSearchDesc.TabIndex = 6
        '
        'butSearch
        '
        Me.butSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butSearch.Location = New System.Drawing.Point(597, 28)
        Me.butSearch.Name = "butSearch"
        Me.butSearch.Size = New System.Drawing.Size(75, 98)
        Me.butSearch.TabIndex = 9
        Me.butSearch.Text = "&Search"
        Me.butSearch.UseVisualStyleBackColor = True
        '
        'txtPlu
        '
        Me.txtPlu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPlu.Location = New System.Drawing.Point(79, 28)
        Me.txtPlu.Name = "txtPlu"
        Me.txtPlu.Size = New System.Drawing.Size(512, 20)
        Me.txtPlu.TabIndex = 2
        '
        'lblPluLabel
        '
        Me.lblPluLabel.AutoSize = True
        Me.lblPluLabel.Location = New System.Drawing.Point(12, 31)
        Me.lblPluLabel.Name = "lblPluLabel"
        Me.lblPluLabel.Size = New System.Drawing.Size(31, 13)
        Me.lblPluLabel.TabIndex = 1
        Me.lblPluLabel.Text = "PLU:"
        '
        'txtSearchSupplier
        '
        Me.txtSearchSupplier.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchSupplier.Location = New System.Drawing.Point(79, 106)
        Me.txtSearchSupplier.Name = "txtSearchSupplier"
        Me.txtSearchSupplier.Size = New System.Drawing.Size(512, 20)
        Me.txtSearchSupplier.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 109)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Supplier:"
        '
        'frmProductSelector
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(681, 488)
        Me.Controls.Add(Me.txtSearchSupplier)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPlu)
        Me.Controls.Add(Me.lblPluLabel)
        Me.Controls.Add(Me.butSearch)
        Me.Controls.Add(Me.txtSearchDesc)
        Me.Controls.Add(Me.lblSearchDescLabel)
        Me.Controls.Add(Me.txtSearchBarcode)
        Me.Controls.Add(Me.lblSearchBarcodeLabel)
        Me.Controls.Add(Me.lblSearchLabel)
        Me.Controls.Add(Me.dgvSale)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProductSelector"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Product"
        CType(Me.dgvSale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents butOK As System.Windows.Forms.Button
    Private WithEvents butCancel As System.Windows.Forms.Button
    Private WithEvents dgvSale As System.Windows.Forms.DataGridView
    Private WithEvents lblSearchLabel As System.Windows.Forms.Label
    Private WithEvents lblSearchBarcodeLabel As System.Windows.Forms.Label
    Private WithEvents txtSearchBarcode As System.Windows.Forms.TextBox
    Private WithEvents lblSearchDescLabel As System.Windows.Forms.Label
    Private WithEvents txtSearchDesc As System.Windows.Forms.TextBox
    Private WithEvents butSearch As System.Windows.Forms.Button
    Private WithEvents txtPlu As System.Windows.Forms.TextBox
    Private WithEvents lblPluLabel As System.Windows.Forms.Label
    Friend WithEvents ItemPLU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemBarcode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemSupplier As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemShelfSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemPackage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemPLULower As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemDescLower As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemWeightBased As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ItemPackageLower As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemVisible As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents txtSearchSupplier As System.Windows.Forms.TextBox
    Private WithEvents Label1 As System.Windows.Forms.Label
End Class
