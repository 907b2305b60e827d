<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ItemList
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
        Me.components = New System.ComponentModel.Container
        Dim dataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ItemList))
        Me.lblTitle = New System.Windows.Forms.Label
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.lblItemName = New System.Windows.Forms.Label
        Me.lblItemCode = New System.Windows.Forms.Label
        Me.lblAmount = New System.Windows.Forms.Label
        Me.dgvSearchResult = New System.Windows.Forms.DataGridView
        Me.txtSearch = New System.Windows.Forms.TextBox
        Me.pnlFooter = New System.Windows.Forms.Panel
        Me.chkVAT = New System.Windows.Forms.CheckBox
        Me.chkServiceTax = New System.Windows.Forms.CheckBox
        Me.chkServiceCharge = New System.Windows.Forms.CheckBox
        Me.lblReturn = New System.Windows.Forms.Label
        Me.lblResultCount = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.colItemCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFullItemName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMyAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colItemDAutoID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colVATPercentage = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colServiceTaxPrecentage = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colServiceChargesPercentage = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.pnlMain.SuspendLayout()
        CType(Me.dgvSearchResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(12, 23)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(468, 23)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Item List"
        Me.ToolTip1.SetToolTip(Me.lblTitle, "Select Price List [F5]")
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.lblItemName)
        Me.pnlMain.Controls.Add(Me.lblItemCode)
        Me.pnlMain.Controls.Add(Me.lblAmount)
        Me.pnlMain.Controls.Add(Me.dgvSearchResult)
        Me.pnlMain.Controls.Add(Me.txtSearch)
        Me.pnlMain.Location = New System.Drawing.Point(12, 70)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(468, 318)
        Me.pnlMain.TabIndex = 2
        '
        'lblItemName
        '
        Me.lblItemName.BackColor = System.Drawing.Color.Maroon
        Me.lblItemName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblItemName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemName.ForeColor = System.Drawing.Color.White
        Me.lblItemName.Location = New System.Drawing.Point(85, 35)
        Me.lblItemName.Name = "lblItemName"
        Me.lblItemName.Size = New System.Drawing.Size(300, 25)
        Me.lblItemName.TabIndex = 2
        Me.lblItemName.Tag = ""
        Me.lblItemName.Text = "Item Name"
        Me.lblItemName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblItemCode
        '
        Me.lblItemCode.BackColor = System.Drawing.Color.Maroon
        Me.lblItemCode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblItemCode.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemCode.ForeColor = System.Drawing.Color.White
        Me.lblItemCode.Location = New System.Drawing.Point(8, 35)
        Me.lblItemCode.Name = "lblItemCode"
        Me.lblItemCode.Size = New System.Drawing.Size(76, 25)
        Me.lblItemCode.TabIndex = 1
        Me.lblItemCode.Tag = ""
        Me.lblItemCode.Text = "Code"
        Me.lblItemCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAmount
        '
        Me.lblAmount.BackColor = System.Drawing.Color.Maroon
        Me.lblAmount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAmount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAmount.ForeColor = System.Drawing.Color.White
        Me.lblAmount.Location = New System.Drawing.Point(386, 35)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(75, 25)
        Me.lblAmount.TabIndex = 3
        Me.lblAmount.Tag = ""
        Me.lblAmount.Text = "Price"
        Me.lblAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgvSearchResult
        '
        Me.dgvSearchResult.AllowUserToAddRows = False
        Me.dgvSearchResult.AllowUserToDeleteRows = False
        Me.dgvSearchResult.AllowUserToResizeColumns = False
        Me.dgvSearchResult.AllowUserToResizeRows = False
        Me.dgvSearchResult.BackgroundColor = System.Drawing.SystemColors.ActiveCaption
        Me.dgvSearchResult.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvSearchResult.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvSearchResult.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvSearchResult.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvSearchResult.ColumnHeadersVisible = False
        Me.dgvSearchResult.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colItemCode, Me.colFullItemName, Me.colMyAmount, Me.colItemDAutoID, Me.colVATPercentage, Me.colServiceTaxPrecentage, Me.colServiceChargesPercentage, Me.colAmount})
        Me.dgvSearchResult.Cursor = System.Windows.Forms.Cursors.Hand
        dataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        dataGridViewCellStyle9.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        dataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSearchResult.DefaultCellStyle = dataGridViewCellStyle9
        Me.dgvSearchResult.EnableHeadersVisualStyles = False
        Me.dgvSearchResult.Location = New System.Drawing.Point(8, 61)
        Me.dgvSearchResult.MultiSelect = False
        Me.dgvSearchResult.Name = "dgvSearchResult"
        Me.dgvSearchResult.ReadOnly = True
        Me.dgvSearchResult.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvSearchResult.RowHeadersVisible = False
        Me.dgvSearchResult.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvSearchResult.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvSearchResult.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSearchResult.Size = New System.Drawing.Size(453, 242)
        Me.dgvSearchResult.TabIndex = 4
        Me.dgvSearchResult.TabStop = False
        '
        'txtSearch
        '
        Me.txtSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearch.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.Location = New System.Drawing.Point(8, 3)
        Me.txtSearch.MaxLength = 50
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(453, 31)
        Me.txtSearch.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtSearch, "Enter Code or Item Name")
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.Transparent
        Me.pnlFooter.Controls.Add(Me.chkVAT)
        Me.pnlFooter.Controls.Add(Me.chkServiceTax)
        Me.pnlFooter.Controls.Add(Me.chkServiceCharge)
        Me.pnlFooter.Controls.Add(Me.lblReturn)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 402)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(494, 70)
        Me.pnlFooter.TabIndex = 3
        '
        'chkVAT
        '
        Me.chkVAT.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkVAT.BackColor = System.Drawing.Color.Green
        Me.chkVAT.Checked = True
        Me.chkVAT.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVAT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkVAT.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkVAT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkVAT.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkVAT.ForeColor = System.Drawing.Color.White
        Me.chkVAT.Location = New System.Drawing.Point(71, 0)
        Me.chkVAT.Name = "chkVAT"
        Me.chkVAT.Size = New System.Drawing.Size(141, 70)
        Me.chkVAT.TabIndex = 1
        Me.chkVAT.Text = "&VAT"
        Me.chkVAT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkVAT.UseVisualStyleBackColor = False
        '
        'chkServiceTax
        '
        Me.chkServiceTax.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkServiceTax.BackColor = System.Drawing.Color.Green
        Me.chkServiceTax.Checked = True
        Me.chkServiceTax.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkServiceTax.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkServiceTax.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkServiceTax.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkServiceTax.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkServiceTax.ForeColor = System.Drawing.Color.White
        Me.chkServiceTax.Location = New System.Drawing.Point(212, 0)
        Me.chkServiceTax.Name = "chkServiceTax"
        Me.chkServiceTax.Size = New System.Drawing.Size(141, 70)
        Me.chkServiceTax.TabIndex = 2
        Me.chkServiceTax.Text = "&Service Tax"
        Me.chkServiceTax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkServiceTax.UseVisualStyleBackColor = False
        '
        'chkServiceCharge
        '
        Me.chkServiceCharge.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkServiceCharge.BackColor = System.Drawing.Color.Green
        Me.chkServiceCharge.Checked = True
        Me.chkServiceCharge.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkServiceCharge.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkServiceCharge.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkServiceCharge.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkServiceCharge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chkServiceCharge.ForeColor = System.Drawing.Color.White
        Me.chkServiceCharge.Location = New System.Drawing.Point(353, 0)
        Me.chkServiceCharge.Name = "chkServiceCharge"
        Me.chkServiceCharge.Size = New System.Drawing.Size(141, 70)
        Me.chkServiceCharge.TabIndex = 3
        Me.chkServiceCharge.Text = "Service &Charge"
        Me.chkServiceCharge.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkServiceCharge.UseVisualStyleBackColor = False
        '
        'lblReturn
        '
        Me.lblReturn.BackColor = System.Drawing.Color.Transparent
        Me.lblReturn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblReturn.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblReturn.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblReturn.Image = My.Resources.Resources._Return
        Me.lblReturn.Location = New System.Drawing.Point(0, 0)
        Me.lblReturn.Name = "lblReturn"
        Me.lblReturn.Size = New System.Drawing.Size(69, 70)
        Me.lblReturn.TabIndex = 0
        Me.lblReturn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblResultCount
        '
        Me.lblResultCount.BackColor = System.Drawing.Color.Transparent
        Me.lblResultCount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResultCount.Location = New System.Drawing.Point(410, 47)
        Me.lblResultCount.Name = "lblResultCount"
        Me.lblResultCount.Size = New System.Drawing.Size(63, 23)
        Me.lblResultCount.TabIndex = 1
        Me.lblResultCount.Text = "00"
        Me.lblResultCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'colItemCode
        '
        Me.colItemCode.DataPropertyName = "ItemCode"
        dataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colItemCode.DefaultCellStyle = dataGridViewCellStyle10
        Me.colItemCode.HeaderText = "ItemCode"
        Me.colItemCode.Name = "colItemCode"
        Me.colItemCode.ReadOnly = True
        Me.colItemCode.Width = 76
        '
        'colFullItemName
        '
        Me.colFullItemName.DataPropertyName = "FullItemName"
        dataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colFullItemName.DefaultCellStyle = dataGridViewCellStyle11
        Me.colFullItemName.HeaderText = "FullItemName"
        Me.colFullItemName.Name = "colFullItemName"
        Me.colFullItemName.ReadOnly = True
        Me.colFullItemName.Width = 300
        '
        'colMyAmount
        '
        Me.colMyAmount.DataPropertyName = "MyAmount"
        dataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colMyAmount.DefaultCellStyle = dataGridViewCellStyle12
        Me.colMyAmount.HeaderText = "MyAmount"
        Me.colMyAmount.Name = "colMyAmount"
        Me.colMyAmount.ReadOnly = True
        Me.colMyAmount.Width = 75
        '
        'colItemDAutoID
        '
        Me.colItemDAutoID.DataPropertyName = "ItemDAutoID"
        Me.colItemDAutoID.HeaderText = "ItemDAutoID"
        Me.colItemDAutoID.Name = "colItemDAutoID"
        Me.colItemDAutoID.ReadOnly = True
        Me.colItemDAutoID.Visible = False
        '
        'colVATPercentage
        '
        Me.colVATPercentage.DataPropertyName = "VATPercentage"
        Me.colVATPercentage.HeaderText = "VATPercentage"
        Me.colVATPercentage.Name = "colVATPercentage"
        Me.colVATPercentage.ReadOnly = True
        Me.colVATPercentage.Visible = False
        '
        'colServiceTaxPrecentage
        '
        Me.colServiceTaxPrecentage.DataPropertyName = "ServiceTaxPrecentage"
        Me.colServiceTaxPrecentage.HeaderText = "ServiceTaxPrecentage"
        Me.colServiceTaxPrecentage.Name = "colServiceTaxPrecentage"
        Me.colServiceTaxPrecentage.ReadOnly = True
        Me.colServiceTaxPrecentage.Visible = False
        '
        'colServiceChargesPercentage
        '
        Me.colServiceChargesPercentage.DataPropertyName = "ServiceChargesPercentage"
        Me.colServiceChargesPercentage.HeaderText = "ServiceChargesPercentage"
        Me.colServiceChargesPercentage.Name = "colServiceChargesPercentage"
        Me.colServiceChargesPercentage.ReadOnly = True
        Me.colServiceChargesPercentage.Visible = False
        '
        'colAmount
        '
        Me.colAmount.DataPropertyName = "Amount"
        dataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colAmount.DefaultCellStyle = dataGridViewCellStyle13
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.Visible = False
        '
        'ItemList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 472)
        Me.Controls.Add(Me.lblResultCount)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ItemList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Item List"
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.dgvSearchResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFooter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents lblReturn As System.Windows.Forms.Label
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents dgvSearchResult As System.Windows.Forms.DataGridView
    Friend WithEvents lblItemName As System.Windows.Forms.Label
    Friend WithEvents lblItemCode As System.Windows.Forms.Label
    Friend WithEvents lblAmount As System.Windows.Forms.Label
    Friend WithEvents lblResultCount As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkServiceCharge As System.Windows.Forms.CheckBox
    Friend WithEvents chkServiceTax As System.Windows.Forms.CheckBox
    Friend WithEvents chkVAT As System.Windows.Forms.CheckBox
    Friend WithEvents colItemCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFullItemName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMyAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colItemDAutoID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVATPercentage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colServiceTaxPrecentage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colServiceChargesPercentage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
