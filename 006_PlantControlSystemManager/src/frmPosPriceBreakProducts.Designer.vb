<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPosPriceBreakProducts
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
        Dim dgvCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.butClose = New System.Windows.Forms.Button()
        Me.pnlLoading = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.LoadingAnimation1 = New Valtatia.Controls.LoadingAnimation()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.dgvSale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLoading.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvSale
        '
        Me.dgvSale.AllowUserToAddRows = False
        Me.dgvSale.AllowUserToDeleteRows = False
        Me.dgvSale.AllowUserToResizeColumns = False
        Me.dgvSale.AllowUserToResizeRows = False
        dgvCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        dgvCellStyle3.ForeColor = System.Drawing.Color.Black
        dgvCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dgvCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgvSale.AlternatingRowsDefaultCellStyle = dgvCellStyle3
        Me.dgvSale.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvSale.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle14.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgvSale.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dgvSale.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvSale.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ItemPLU, Me.ItemBarcode, Me.ItemDescription, Me.ItemSupplier, Me.ItemShelfSize, Me.ItemPackage, Me.ItemPLULower, Me.ItemDescLower, Me.ItemWeightBased, Me.ItemPackageLower, Me.ItemVisible})
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSale.DefaultCellStyle = DataGridViewCellStyle15
        Me.dgvSale.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvSale.Location = New System.Drawing.Point(12, 12)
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
        Me.dgvSale.Size = New System.Drawing.Size(648, 341)
        Me.dgvSale.StandardTab = True
        Me.dgvSale.TabIndex = 12
        Me.dgvSale.Visible = False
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
        'butClose
        '
        Me.butClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.butClose.Location = New System.Drawing.Point(585, 359)
        Me.butClose.Name = "butClose"
        Me.butClose.Size = New System.Drawing.Size(75, 23)
        Me.butClose.TabIndex = 13
        Me.butClose.Text = "&Close"
        Me.butClose.UseVisualStyleBackColor = True
        '
        'pnlLoading
        '
        Me.pnlLoading.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLoading.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlLoading.Controls.Add(Me.Label1)
        Me.pnlLoading.Location = New System.Drawing.Point(12, 12)
        Me.pnlLoading.Name = "pnlLoading"
        Me.pnlLoading.Size = New System.Drawing.Size(648, 341)
        Me.pnlLoading.TabIndex = 14
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 128.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LoadingAnimation1, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 23)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 128.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(648, 318)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'LoadingAnimation1
        '
        Me.LoadingAnimation1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LoadingAnimation1.Location = New System.Drawing.Point(260, 95)
        Me.LoadingAnimation1.Margin = New System.Windows.Forms.Padding(0)
        Me.LoadingAnimation1.Name = "LoadingAnimation1"
        Me.LoadingAnimation1.Size = New System.Drawing.Size(128, 128)
        Me.LoadingAnimation1.TabIndex = 1
        Me.LoadingAnimation1.Text = "LoadingAnimation1"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(648, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please wait, searching products..."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmPosPriceBreakProducts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(672, 394)
        Me.Controls.Add(Me.dgvSale)
        Me.Controls.Add(Me.butClose)
        Me.Controls.Add(Me.pnlLoading)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPosPriceBreakProducts"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Price Break Product Matches"
        CType(Me.dgvSale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLoading.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents dgvSale As System.Windows.Forms.DataGridView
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
    Private WithEvents butClose As System.Windows.Forms.Button
    Friend WithEvents pnlLoading As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LoadingAnimation1 As Valtatia.Controls.LoadingAnimation
End Class
