<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManagePermitInformation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ManagePermitInformation))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlFooter = New System.Windows.Forms.Panel()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblDown = New System.Windows.Forms.Label()
        Me.lblUp = New System.Windows.Forms.Label()
        Me.lblSelect = New System.Windows.Forms.Label()
        Me.lblReturn = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.dgvSearchResult = New System.Windows.Forms.DataGridView()
        Me.colPermitInformationAutoID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPermitHolderName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPermitNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colExpiryDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblUpdatePermitInformation = New System.Windows.Forms.Label()
        Me.dtpExpiryDate = New System.Windows.Forms.DateTimePicker()
        Me.txtPermitNumber = New System.Windows.Forms.TextBox()
        Me.txtPermitHolderName = New System.Windows.Forms.TextBox()
        Me.lblExpiryDate = New System.Windows.Forms.Label()
        Me.lblPermitNumberCaption = New System.Windows.Forms.Label()
        Me.lblPermitHolderNameCaption = New System.Windows.Forms.Label()
        Me.lblResultCount = New System.Windows.Forms.Label()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.ttPermitInformation = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlFooter.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.dgvSearchResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(12, 23)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(369, 23)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Permit Information" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.Transparent
        Me.pnlFooter.Controls.Add(Me.lblStatus)
        Me.pnlFooter.Controls.Add(Me.lblDown)
        Me.pnlFooter.Controls.Add(Me.lblUp)
        Me.pnlFooter.Controls.Add(Me.lblSelect)
        Me.pnlFooter.Controls.Add(Me.lblReturn)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 452)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(494, 70)
        Me.pnlFooter.TabIndex = 27
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Red
        Me.lblStatus.Location = New System.Drawing.Point(209, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(215, 70)
        Me.lblStatus.TabIndex = 3
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDown
        '
        Me.lblDown.BackColor = System.Drawing.Color.Transparent
        Me.lblDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDown.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDown.ForeColor = System.Drawing.Color.Purple
        Me.lblDown.Image = My.Resources.Resources.navigate_down
        Me.lblDown.Location = New System.Drawing.Point(139, 0)
        Me.lblDown.Name = "lblDown"
        Me.lblDown.Size = New System.Drawing.Size(70, 70)
        Me.lblDown.TabIndex = 2
        Me.lblDown.Tag = "1"
        Me.lblDown.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUp
        '
        Me.lblUp.BackColor = System.Drawing.Color.Transparent
        Me.lblUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblUp.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblUp.ForeColor = System.Drawing.Color.Purple
        Me.lblUp.Image = My.Resources.Resources.navigate_up
        Me.lblUp.Location = New System.Drawing.Point(69, 0)
        Me.lblUp.Name = "lblUp"
        Me.lblUp.Size = New System.Drawing.Size(70, 70)
        Me.lblUp.TabIndex = 1
        Me.lblUp.Tag = "-1"
        Me.lblUp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSelect
        '
        Me.lblSelect.BackColor = System.Drawing.Color.Transparent
        Me.lblSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSelect.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSelect.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblSelect.Image = My.Resources.Resources.Select2
        Me.lblSelect.Location = New System.Drawing.Point(424, 0)
        Me.lblSelect.Name = "lblSelect"
        Me.lblSelect.Size = New System.Drawing.Size(70, 70)
        Me.lblSelect.TabIndex = 4
        Me.lblSelect.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.ttPermitInformation.SetToolTip(Me.lblReturn, "Close [Esc]")
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.Silver
        Me.pnlMain.Controls.Add(Me.dgvSearchResult)
        Me.pnlMain.Controls.Add(Me.lblUpdatePermitInformation)
        Me.pnlMain.Controls.Add(Me.dtpExpiryDate)
        Me.pnlMain.Controls.Add(Me.txtPermitNumber)
        Me.pnlMain.Controls.Add(Me.txtPermitHolderName)
        Me.pnlMain.Controls.Add(Me.lblExpiryDate)
        Me.pnlMain.Controls.Add(Me.lblPermitNumberCaption)
        Me.pnlMain.Controls.Add(Me.lblPermitHolderNameCaption)
        Me.pnlMain.Controls.Add(Me.lblResultCount)
        Me.pnlMain.Controls.Add(Me.lblSearch)
        Me.pnlMain.Controls.Add(Me.txtSearch)
        Me.pnlMain.Location = New System.Drawing.Point(12, 70)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(472, 371)
        Me.pnlMain.TabIndex = 2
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
        Me.dgvSearchResult.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPermitInformationAutoID, Me.colPermitHolderName, Me.colPermitNumber, Me.colExpiryDate})
        Me.dgvSearchResult.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSearchResult.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvSearchResult.EnableHeadersVisualStyles = False
        Me.dgvSearchResult.Location = New System.Drawing.Point(10, 70)
        Me.dgvSearchResult.MultiSelect = False
        Me.dgvSearchResult.Name = "dgvSearchResult"
        Me.dgvSearchResult.ReadOnly = True
        Me.dgvSearchResult.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvSearchResult.RowHeadersVisible = False
        Me.dgvSearchResult.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvSearchResult.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvSearchResult.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSearchResult.Size = New System.Drawing.Size(453, 242)
        Me.dgvSearchResult.TabIndex = 5
        Me.dgvSearchResult.TabStop = False
        '
        'colPermitInformationAutoID
        '
        Me.colPermitInformationAutoID.DataPropertyName = "PermitInformationAutoID"
        Me.colPermitInformationAutoID.HeaderText = "PermitInformationAutoID"
        Me.colPermitInformationAutoID.Name = "colPermitInformationAutoID"
        Me.colPermitInformationAutoID.ReadOnly = True
        Me.colPermitInformationAutoID.Visible = False
        '
        'colPermitHolderName
        '
        Me.colPermitHolderName.DataPropertyName = "PermitHolderName"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colPermitHolderName.DefaultCellStyle = DataGridViewCellStyle2
        Me.colPermitHolderName.HeaderText = "PermitHolderName"
        Me.colPermitHolderName.Name = "colPermitHolderName"
        Me.colPermitHolderName.ReadOnly = True
        Me.colPermitHolderName.Width = 197
        '
        'colPermitNumber
        '
        Me.colPermitNumber.DataPropertyName = "PermitNumber"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colPermitNumber.DefaultCellStyle = DataGridViewCellStyle3
        Me.colPermitNumber.HeaderText = "PermitNumber"
        Me.colPermitNumber.Name = "colPermitNumber"
        Me.colPermitNumber.ReadOnly = True
        Me.colPermitNumber.Width = 124
        '
        'colExpiryDate
        '
        Me.colExpiryDate.DataPropertyName = "ExpiryDate"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Format = "dd MMM yyyy"
        Me.colExpiryDate.DefaultCellStyle = DataGridViewCellStyle4
        Me.colExpiryDate.HeaderText = "ExpiryDate"
        Me.colExpiryDate.Name = "colExpiryDate"
        Me.colExpiryDate.ReadOnly = True
        Me.colExpiryDate.Width = 130
        '
        'lblUpdatePermitInformation
        '
        Me.lblUpdatePermitInformation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblUpdatePermitInformation.Image = My.Resources.Resources.WZSAVE11
        Me.lblUpdatePermitInformation.Location = New System.Drawing.Point(436, 314)
        Me.lblUpdatePermitInformation.Name = "lblUpdatePermitInformation"
        Me.lblUpdatePermitInformation.Size = New System.Drawing.Size(27, 27)
        Me.lblUpdatePermitInformation.TabIndex = 9
        Me.ttPermitInformation.SetToolTip(Me.lblUpdatePermitInformation, "Update Permit Information [Ctrl + S]")
        '
        'dtpExpiryDate
        '
        Me.dtpExpiryDate.CustomFormat = "dd MMM yyyy"
        Me.dtpExpiryDate.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.dtpExpiryDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpExpiryDate.Location = New System.Drawing.Point(337, 315)
        Me.dtpExpiryDate.Name = "dtpExpiryDate"
        Me.dtpExpiryDate.Size = New System.Drawing.Size(99, 25)
        Me.dtpExpiryDate.TabIndex = 8
        '
        'txtPermitNumber
        '
        Me.txtPermitNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPermitNumber.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPermitNumber.Location = New System.Drawing.Point(208, 314)
        Me.txtPermitNumber.MaxLength = 50
        Me.txtPermitNumber.Name = "txtPermitNumber"
        Me.txtPermitNumber.Size = New System.Drawing.Size(128, 25)
        Me.txtPermitNumber.TabIndex = 7
        '
        'txtPermitHolderName
        '
        Me.txtPermitHolderName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPermitHolderName.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPermitHolderName.Location = New System.Drawing.Point(10, 314)
        Me.txtPermitHolderName.MaxLength = 50
        Me.txtPermitHolderName.Name = "txtPermitHolderName"
        Me.txtPermitHolderName.Size = New System.Drawing.Size(196, 25)
        Me.txtPermitHolderName.TabIndex = 6
        '
        'lblExpiryDate
        '
        Me.lblExpiryDate.BackColor = System.Drawing.Color.Maroon
        Me.lblExpiryDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpiryDate.ForeColor = System.Drawing.Color.White
        Me.lblExpiryDate.Location = New System.Drawing.Point(333, 42)
        Me.lblExpiryDate.Name = "lblExpiryDate"
        Me.lblExpiryDate.Size = New System.Drawing.Size(130, 25)
        Me.lblExpiryDate.TabIndex = 4
        Me.lblExpiryDate.Text = "Expiry Date"
        Me.lblExpiryDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPermitNumberCaption
        '
        Me.lblPermitNumberCaption.BackColor = System.Drawing.Color.Maroon
        Me.lblPermitNumberCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPermitNumberCaption.ForeColor = System.Drawing.Color.White
        Me.lblPermitNumberCaption.Location = New System.Drawing.Point(208, 42)
        Me.lblPermitNumberCaption.Name = "lblPermitNumberCaption"
        Me.lblPermitNumberCaption.Size = New System.Drawing.Size(124, 25)
        Me.lblPermitNumberCaption.TabIndex = 3
        Me.lblPermitNumberCaption.Text = "Permit Number"
        Me.lblPermitNumberCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPermitHolderNameCaption
        '
        Me.lblPermitHolderNameCaption.BackColor = System.Drawing.Color.Maroon
        Me.lblPermitHolderNameCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPermitHolderNameCaption.ForeColor = System.Drawing.Color.White
        Me.lblPermitHolderNameCaption.Location = New System.Drawing.Point(10, 42)
        Me.lblPermitHolderNameCaption.Name = "lblPermitHolderNameCaption"
        Me.lblPermitHolderNameCaption.Size = New System.Drawing.Size(197, 25)
        Me.lblPermitHolderNameCaption.TabIndex = 2
        Me.lblPermitHolderNameCaption.Text = "Permit Holder Name"
        Me.lblPermitHolderNameCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblResultCount
        '
        Me.lblResultCount.BackColor = System.Drawing.Color.Transparent
        Me.lblResultCount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResultCount.Location = New System.Drawing.Point(118, 343)
        Me.lblResultCount.Name = "lblResultCount"
        Me.lblResultCount.Size = New System.Drawing.Size(345, 23)
        Me.lblResultCount.TabIndex = 10
        Me.lblResultCount.Text = "0 Result (s) Found"
        Me.lblResultCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSearch
        '
        Me.lblSearch.BackColor = System.Drawing.Color.White
        Me.lblSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSearch.Image = My.Resources.Resources.WZFIND
        Me.lblSearch.Location = New System.Drawing.Point(337, 7)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(26, 25)
        Me.lblSearch.TabIndex = 1
        Me.ttPermitInformation.SetToolTip(Me.lblSearch, "Find [Ctrl + F]")
        '
        'txtSearch
        '
        Me.txtSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearch.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.Location = New System.Drawing.Point(11, 7)
        Me.txtSearch.MaxLength = 20
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(323, 25)
        Me.txtSearch.TabIndex = 0
        Me.txtSearch.TabStop = False
        '
        'ttPermitInformation
        '
        Me.ttPermitInformation.IsBalloon = True
        '
        'ManagePermitInformation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 522)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ManagePermitInformation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Permit Information"
        Me.pnlFooter.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.dgvSearchResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents lblSelect As System.Windows.Forms.Label
    Friend WithEvents lblReturn As System.Windows.Forms.Label
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents lblResultCount As System.Windows.Forms.Label
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents lblExpiryDate As System.Windows.Forms.Label
    Friend WithEvents lblPermitNumberCaption As System.Windows.Forms.Label
    Friend WithEvents lblPermitHolderNameCaption As System.Windows.Forms.Label
    Friend WithEvents dtpExpiryDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtPermitNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtPermitHolderName As System.Windows.Forms.TextBox
    Friend WithEvents lblUpdatePermitInformation As System.Windows.Forms.Label
    Friend WithEvents ttPermitInformation As System.Windows.Forms.ToolTip
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents dgvSearchResult As System.Windows.Forms.DataGridView
    Friend WithEvents lblDown As System.Windows.Forms.Label
    Friend WithEvents lblUp As System.Windows.Forms.Label
    Friend WithEvents colPermitInformationAutoID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPermitHolderName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPermitNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExpiryDate As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
