Partial Class PaymentSettlement
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PaymentSettlement))
        Me.pnlSearch = New System.Windows.Forms.Panel()
        Me.chkIncludeNonChargeable = New System.Windows.Forms.CheckBox()
        Me.lblFromDate = New System.Windows.Forms.Label()
        Me.lblToDate = New System.Windows.Forms.Label()
        Me.lblDateInBetween = New System.Windows.Forms.Label()
        Me.lblResultFound = New System.Windows.Forms.Label()
        Me.lblInvoiceNumber = New System.Windows.Forms.Label()
        Me.dgvSearch = New System.Windows.Forms.DataGridView()
        Me.colSettlementAutoID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSettlementTypeID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIsSettled = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSectionTitle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInvoiceGroupTitle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSalePointTitle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInvoiceNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInvoiceDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNetPaidAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInvoiceStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGroupAutoID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSessionAutoID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsPay = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmBillEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.lbldgvAmount = New System.Windows.Forms.Label()
        Me.lbldgvInvoiceDate = New System.Windows.Forms.Label()
        Me.lbldgvInvoiceNumber = New System.Windows.Forms.Label()
        Me.txtInvoiceNumber = New System.Windows.Forms.TextBox()
        Me.lbldgvInvoiceGroup = New System.Windows.Forms.Label()
        Me.lbldgvSalePoints = New System.Windows.Forms.Label()
        Me.pnlDetails = New System.Windows.Forms.Panel()
        Me.lblSettlmentDate = New System.Windows.Forms.Label()
        Me.lblDiscountAmount = New System.Windows.Forms.Label()
        Me.lblDiscount = New System.Windows.Forms.Label()
        Me.lblRemoveContactReference = New System.Windows.Forms.Label()
        Me.txtSearchCustomer = New System.Windows.Forms.TextBox()
        Me.lblCustomerName = New System.Windows.Forms.Label()
        Me.lblCuppon = New System.Windows.Forms.Label()
        Me.lblMembershipCard = New System.Windows.Forms.Label()
        Me.lblCreditOnly = New System.Windows.Forms.Label()
        Me.lblCreditCard = New System.Windows.Forms.Label()
        Me.chkShowCashDrawer = New System.Windows.Forms.CheckBox()
        Me.chkComplementary = New System.Windows.Forms.CheckBox()
        Me.lblNarration = New System.Windows.Forms.Label()
        Me.cmdVoid = New System.Windows.Forms.Button()
        Me.cmdSettle = New System.Windows.Forms.Button()
        Me.lblCashAmount = New System.Windows.Forms.Label()
        Me.txtNarration = New System.Windows.Forms.TextBox()
        Me.lblCustomer = New System.Windows.Forms.Label()
        Me.lblNetAmount = New System.Windows.Forms.Label()
        Me.lblNetPayAmount = New System.Windows.Forms.Label()
        Me.txtTipAmount = New System.Windows.Forms.TextBox()
        Me.txtOtherAmount = New System.Windows.Forms.TextBox()
        Me.txtCuppon = New System.Windows.Forms.TextBox()
        Me.txtMembershipCard = New System.Windows.Forms.TextBox()
        Me.txtCreditOnly = New System.Windows.Forms.TextBox()
        Me.txtCreditCard = New System.Windows.Forms.TextBox()
        Me.lblTipAmount = New System.Windows.Forms.Label()
        Me.lblOtherAmount = New System.Windows.Forms.Label()
        Me.lblShowInvoiceNumber = New System.Windows.Forms.Label()
        Me.lblCash = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlFooter = New System.Windows.Forms.Panel()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblDown = New System.Windows.Forms.Label()
        Me.lblUp = New System.Windows.Forms.Label()
        Me.lblRoomService = New System.Windows.Forms.Label()
        Me.lblClubMember = New System.Windows.Forms.Label()
        Me.lblEdit = New System.Windows.Forms.Label()
        Me.lblPrint = New System.Windows.Forms.Label()
        Me.lblContactManager = New System.Windows.Forms.Label()
        Me.lblAccount = New System.Windows.Forms.Label()
        Me.lblAnalysis = New System.Windows.Forms.Label()
        Me.lblRefresh = New System.Windows.Forms.Label()
        Me.cmsPayRefreshTime = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmSetRefreshInterval = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblExit = New System.Windows.Forms.Label()
        Me.ttPaymentSettlement = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrPaymentSettelement = New System.Windows.Forms.Timer(Me.components)
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.pnlSearch.SuspendLayout()
        CType(Me.dgvSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsPay.SuspendLayout()
        Me.pnlDetails.SuspendLayout()
        Me.pnlFooter.SuspendLayout()
        Me.cmsPayRefreshTime.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlSearch
        '
        Me.pnlSearch.Controls.Add(Me.chkIncludeNonChargeable)
        Me.pnlSearch.Controls.Add(Me.lblFromDate)
        Me.pnlSearch.Controls.Add(Me.lblToDate)
        Me.pnlSearch.Controls.Add(Me.lblDateInBetween)
        Me.pnlSearch.Controls.Add(Me.lblResultFound)
        Me.pnlSearch.Controls.Add(Me.lblInvoiceNumber)
        Me.pnlSearch.Controls.Add(Me.dgvSearch)
        Me.pnlSearch.Controls.Add(Me.cmdSearch)
        Me.pnlSearch.Controls.Add(Me.lbldgvAmount)
        Me.pnlSearch.Controls.Add(Me.lbldgvInvoiceDate)
        Me.pnlSearch.Controls.Add(Me.lbldgvInvoiceNumber)
        Me.pnlSearch.Controls.Add(Me.txtInvoiceNumber)
        Me.pnlSearch.Controls.Add(Me.lbldgvInvoiceGroup)
        Me.pnlSearch.Controls.Add(Me.lbldgvSalePoints)
        Me.pnlSearch.Location = New System.Drawing.Point(23, 80)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(500, 550)
        Me.pnlSearch.TabIndex = 1
        '
        'chkIncludeNonChargeable
        '
        Me.chkIncludeNonChargeable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkIncludeNonChargeable.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncludeNonChargeable.Location = New System.Drawing.Point(12, 508)
        Me.chkIncludeNonChargeable.Name = "chkIncludeNonChargeable"
        Me.chkIncludeNonChargeable.Size = New System.Drawing.Size(175, 36)
        Me.chkIncludeNonChargeable.TabIndex = 12
        Me.chkIncludeNonChargeable.Text = "Include &Non Chargeable"
        Me.chkIncludeNonChargeable.UseVisualStyleBackColor = True
        '
        'lblFromDate
        '
        Me.lblFromDate.BackColor = System.Drawing.Color.White
        Me.lblFromDate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFromDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFromDate.ForeColor = System.Drawing.Color.Black
        Me.lblFromDate.Location = New System.Drawing.Point(232, 29)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(110, 24)
        Me.lblFromDate.TabIndex = 3
        Me.lblFromDate.Text = "..."
        Me.lblFromDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPaymentSettlement.SetToolTip(Me.lblFromDate, "Modify Date [Ctrl + 1]")
        '
        'lblToDate
        '
        Me.lblToDate.BackColor = System.Drawing.Color.White
        Me.lblToDate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblToDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToDate.ForeColor = System.Drawing.Color.Black
        Me.lblToDate.Location = New System.Drawing.Point(346, 29)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(110, 24)
        Me.lblToDate.TabIndex = 4
        Me.lblToDate.Text = "..."
        Me.lblToDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPaymentSettlement.SetToolTip(Me.lblToDate, "Modify Date [Ctrl + 2]")
        '
        'lblDateInBetween
        '
        Me.lblDateInBetween.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateInBetween.Location = New System.Drawing.Point(173, 30)
        Me.lblDateInBetween.Name = "lblDateInBetween"
        Me.lblDateInBetween.Size = New System.Drawing.Size(57, 23)
        Me.lblDateInBetween.TabIndex = 2
        Me.lblDateInBetween.Text = "&Between"
        Me.lblDateInBetween.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblResultFound
        '
        Me.lblResultFound.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblResultFound.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResultFound.Location = New System.Drawing.Point(190, 508)
        Me.lblResultFound.Name = "lblResultFound"
        Me.lblResultFound.Size = New System.Drawing.Size(294, 35)
        Me.lblResultFound.TabIndex = 13
        Me.lblResultFound.Text = "0 Invoice (s)"
        Me.lblResultFound.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblInvoiceNumber
        '
        Me.lblInvoiceNumber.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvoiceNumber.Location = New System.Drawing.Point(9, 30)
        Me.lblInvoiceNumber.Name = "lblInvoiceNumber"
        Me.lblInvoiceNumber.Size = New System.Drawing.Size(51, 23)
        Me.lblInvoiceNumber.TabIndex = 0
        Me.lblInvoiceNumber.Text = "&Invoice"
        Me.lblInvoiceNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgvSearch
        '
        Me.dgvSearch.AllowUserToAddRows = False
        Me.dgvSearch.AllowUserToDeleteRows = False
        Me.dgvSearch.AllowUserToResizeColumns = False
        Me.dgvSearch.AllowUserToResizeRows = False
        Me.dgvSearch.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvSearch.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvSearch.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvSearch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSearch.ColumnHeadersVisible = False
        Me.dgvSearch.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSettlementAutoID, Me.colSettlementTypeID, Me.colIsSettled, Me.colSectionTitle, Me.colInvoiceGroupTitle, Me.colSalePointTitle, Me.colInvoiceNumber, Me.colInvoiceDate, Me.colNetPaidAmount, Me.colInvoiceStatus, Me.colGroupAutoID, Me.colSessionAutoID})
        Me.dgvSearch.ContextMenuStrip = Me.cmsPay
        Me.dgvSearch.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSearch.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgvSearch.Location = New System.Drawing.Point(12, 108)
        Me.dgvSearch.MultiSelect = False
        Me.dgvSearch.Name = "dgvSearch"
        Me.dgvSearch.ReadOnly = True
        Me.dgvSearch.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvSearch.RowHeadersVisible = False
        Me.dgvSearch.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvSearch.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSearch.Size = New System.Drawing.Size(472, 397)
        Me.dgvSearch.TabIndex = 11
        Me.dgvSearch.TabStop = False
        '
        'colSettlementAutoID
        '
        Me.colSettlementAutoID.DataPropertyName = "SettlementAutoID"
        Me.colSettlementAutoID.HeaderText = "SettlementAutoID"
        Me.colSettlementAutoID.Name = "colSettlementAutoID"
        Me.colSettlementAutoID.ReadOnly = True
        Me.colSettlementAutoID.Visible = False
        '
        'colSettlementTypeID
        '
        Me.colSettlementTypeID.DataPropertyName = "SettlementTypeID"
        Me.colSettlementTypeID.HeaderText = "SettlementTypeID"
        Me.colSettlementTypeID.Name = "colSettlementTypeID"
        Me.colSettlementTypeID.ReadOnly = True
        Me.colSettlementTypeID.Visible = False
        '
        'colIsSettled
        '
        Me.colIsSettled.DataPropertyName = "IsSettled"
        Me.colIsSettled.HeaderText = "IsSettled"
        Me.colIsSettled.Name = "colIsSettled"
        Me.colIsSettled.ReadOnly = True
        Me.colIsSettled.Visible = False
        '
        'colSectionTitle
        '
        Me.colSectionTitle.DataPropertyName = "SectionTitle"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colSectionTitle.DefaultCellStyle = DataGridViewCellStyle8
        Me.colSectionTitle.HeaderText = "SectionTitle"
        Me.colSectionTitle.Name = "colSectionTitle"
        Me.colSectionTitle.ReadOnly = True
        Me.colSectionTitle.Width = 96
        '
        'colInvoiceGroupTitle
        '
        Me.colInvoiceGroupTitle.DataPropertyName = "InvoiceGroupTitle"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colInvoiceGroupTitle.DefaultCellStyle = DataGridViewCellStyle9
        Me.colInvoiceGroupTitle.HeaderText = "InvoiceGroupTitle"
        Me.colInvoiceGroupTitle.Name = "colInvoiceGroupTitle"
        Me.colInvoiceGroupTitle.ReadOnly = True
        Me.colInvoiceGroupTitle.Width = 87
        '
        'colSalePointTitle
        '
        Me.colSalePointTitle.DataPropertyName = "SalePointTitle"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colSalePointTitle.DefaultCellStyle = DataGridViewCellStyle10
        Me.colSalePointTitle.HeaderText = "SalePointTitle"
        Me.colSalePointTitle.Name = "colSalePointTitle"
        Me.colSalePointTitle.ReadOnly = True
        Me.colSalePointTitle.Visible = False
        Me.colSalePointTitle.Width = 87
        '
        'colInvoiceNumber
        '
        Me.colInvoiceNumber.DataPropertyName = "InvoiceNumber"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colInvoiceNumber.DefaultCellStyle = DataGridViewCellStyle11
        Me.colInvoiceNumber.HeaderText = "InvoiceNumber"
        Me.colInvoiceNumber.Name = "colInvoiceNumber"
        Me.colInvoiceNumber.ReadOnly = True
        Me.colInvoiceNumber.Width = 87
        '
        'colInvoiceDate
        '
        Me.colInvoiceDate.DataPropertyName = "InvoiceDate"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.Format = "dd MMM"
        DataGridViewCellStyle12.NullValue = Nothing
        Me.colInvoiceDate.DefaultCellStyle = DataGridViewCellStyle12
        Me.colInvoiceDate.HeaderText = "InvoiceDate"
        Me.colInvoiceDate.Name = "colInvoiceDate"
        Me.colInvoiceDate.ReadOnly = True
        Me.colInvoiceDate.Width = 87
        '
        'colNetPaidAmount
        '
        Me.colNetPaidAmount.DataPropertyName = "NetPaidAmount"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colNetPaidAmount.DefaultCellStyle = DataGridViewCellStyle13
        Me.colNetPaidAmount.HeaderText = "NetPaidAmount"
        Me.colNetPaidAmount.Name = "colNetPaidAmount"
        Me.colNetPaidAmount.ReadOnly = True
        Me.colNetPaidAmount.Width = 85
        '
        'colInvoiceStatus
        '
        Me.colInvoiceStatus.DataPropertyName = "InvoiceStatus"
        Me.colInvoiceStatus.HeaderText = "InvoiceStatus"
        Me.colInvoiceStatus.Name = "colInvoiceStatus"
        Me.colInvoiceStatus.ReadOnly = True
        Me.colInvoiceStatus.Width = 31
        '
        'colGroupAutoID
        '
        Me.colGroupAutoID.DataPropertyName = "GroupAutoID"
        Me.colGroupAutoID.HeaderText = "GroupAutoID"
        Me.colGroupAutoID.Name = "colGroupAutoID"
        Me.colGroupAutoID.ReadOnly = True
        Me.colGroupAutoID.Visible = False
        '
        'colSessionAutoID
        '
        Me.colSessionAutoID.DataPropertyName = "SessionAutoID"
        Me.colSessionAutoID.HeaderText = "SessionAutoID"
        Me.colSessionAutoID.Name = "colSessionAutoID"
        Me.colSessionAutoID.ReadOnly = True
        Me.colSessionAutoID.Visible = False
        '
        'cmsPay
        '
        Me.cmsPay.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmPreview, Me.tsmPrint, Me.tsmBillEdit})
        Me.cmsPay.Name = "cmsPay"
        Me.cmsPay.Size = New System.Drawing.Size(116, 70)
        '
        'tsmPreview
        '
        Me.tsmPreview.Name = "tsmPreview"
        Me.tsmPreview.Size = New System.Drawing.Size(115, 22)
        Me.tsmPreview.Text = "Preview"
        '
        'tsmPrint
        '
        Me.tsmPrint.Name = "tsmPrint"
        Me.tsmPrint.Size = New System.Drawing.Size(115, 22)
        Me.tsmPrint.Text = "Print"
        '
        'tsmBillEdit
        '
        Me.tsmBillEdit.Name = "tsmBillEdit"
        Me.tsmBillEdit.Size = New System.Drawing.Size(115, 22)
        Me.tsmBillEdit.Text = "Edit"
        '
        'cmdSearch
        '
        Me.cmdSearch.BackColor = System.Drawing.Color.White
        Me.cmdSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSearch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSearch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearch.Image = My.Resources.Resources.WZFIND
        Me.cmdSearch.Location = New System.Drawing.Point(462, 29)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(22, 24)
        Me.cmdSearch.TabIndex = 5
        Me.ttPaymentSettlement.SetToolTip(Me.cmdSearch, "Search Invoices [Ctrl + F]")
        Me.cmdSearch.UseVisualStyleBackColor = False
        '
        'lbldgvAmount
        '
        Me.lbldgvAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbldgvAmount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbldgvAmount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldgvAmount.ForeColor = System.Drawing.Color.White
        Me.lbldgvAmount.Location = New System.Drawing.Point(370, 83)
        Me.lbldgvAmount.Name = "lbldgvAmount"
        Me.lbldgvAmount.Size = New System.Drawing.Size(114, 24)
        Me.lbldgvAmount.TabIndex = 10
        Me.lbldgvAmount.Tag = ""
        Me.lbldgvAmount.Text = "Amount"
        Me.lbldgvAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbldgvInvoiceDate
        '
        Me.lbldgvInvoiceDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbldgvInvoiceDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbldgvInvoiceDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldgvInvoiceDate.ForeColor = System.Drawing.Color.White
        Me.lbldgvInvoiceDate.Location = New System.Drawing.Point(283, 83)
        Me.lbldgvInvoiceDate.Name = "lbldgvInvoiceDate"
        Me.lbldgvInvoiceDate.Size = New System.Drawing.Size(86, 24)
        Me.lbldgvInvoiceDate.TabIndex = 9
        Me.lbldgvInvoiceDate.Tag = ""
        Me.lbldgvInvoiceDate.Text = "Date"
        Me.lbldgvInvoiceDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbldgvInvoiceNumber
        '
        Me.lbldgvInvoiceNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbldgvInvoiceNumber.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbldgvInvoiceNumber.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldgvInvoiceNumber.ForeColor = System.Drawing.Color.White
        Me.lbldgvInvoiceNumber.Location = New System.Drawing.Point(196, 83)
        Me.lbldgvInvoiceNumber.Name = "lbldgvInvoiceNumber"
        Me.lbldgvInvoiceNumber.Size = New System.Drawing.Size(86, 24)
        Me.lbldgvInvoiceNumber.TabIndex = 8
        Me.lbldgvInvoiceNumber.Tag = "colInvoiceNumber"
        Me.lbldgvInvoiceNumber.Text = "Number"
        Me.lbldgvInvoiceNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPaymentSettlement.SetToolTip(Me.lbldgvInvoiceNumber, "Sort By Invoice Number")
        '
        'txtInvoiceNumber
        '
        Me.txtInvoiceNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInvoiceNumber.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvoiceNumber.Location = New System.Drawing.Point(63, 29)
        Me.txtInvoiceNumber.Name = "txtInvoiceNumber"
        Me.txtInvoiceNumber.Size = New System.Drawing.Size(107, 25)
        Me.txtInvoiceNumber.TabIndex = 1
        '
        'lbldgvInvoiceGroup
        '
        Me.lbldgvInvoiceGroup.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbldgvInvoiceGroup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbldgvInvoiceGroup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldgvInvoiceGroup.ForeColor = System.Drawing.Color.White
        Me.lbldgvInvoiceGroup.Location = New System.Drawing.Point(109, 83)
        Me.lbldgvInvoiceGroup.Name = "lbldgvInvoiceGroup"
        Me.lbldgvInvoiceGroup.Size = New System.Drawing.Size(86, 24)
        Me.lbldgvInvoiceGroup.TabIndex = 7
        Me.lbldgvInvoiceGroup.Tag = "colInvoiceGroupTitle"
        Me.lbldgvInvoiceGroup.Text = "Group"
        Me.lbldgvInvoiceGroup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPaymentSettlement.SetToolTip(Me.lbldgvInvoiceGroup, "Sort Alphabetically")
        '
        'lbldgvSalePoints
        '
        Me.lbldgvSalePoints.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbldgvSalePoints.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbldgvSalePoints.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldgvSalePoints.ForeColor = System.Drawing.Color.White
        Me.lbldgvSalePoints.Location = New System.Drawing.Point(12, 83)
        Me.lbldgvSalePoints.Name = "lbldgvSalePoints"
        Me.lbldgvSalePoints.Size = New System.Drawing.Size(96, 24)
        Me.lbldgvSalePoints.TabIndex = 6
        Me.lbldgvSalePoints.Tag = ""
        Me.lbldgvSalePoints.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDetails
        '
        Me.pnlDetails.Controls.Add(Me.lblSettlmentDate)
        Me.pnlDetails.Controls.Add(Me.lblDiscountAmount)
        Me.pnlDetails.Controls.Add(Me.lblDiscount)
        Me.pnlDetails.Controls.Add(Me.lblRemoveContactReference)
        Me.pnlDetails.Controls.Add(Me.txtSearchCustomer)
        Me.pnlDetails.Controls.Add(Me.lblCustomerName)
        Me.pnlDetails.Controls.Add(Me.lblCuppon)
        Me.pnlDetails.Controls.Add(Me.lblMembershipCard)
        Me.pnlDetails.Controls.Add(Me.lblCreditOnly)
        Me.pnlDetails.Controls.Add(Me.lblCreditCard)
        Me.pnlDetails.Controls.Add(Me.chkShowCashDrawer)
        Me.pnlDetails.Controls.Add(Me.chkComplementary)
        Me.pnlDetails.Controls.Add(Me.lblNarration)
        Me.pnlDetails.Controls.Add(Me.cmdVoid)
        Me.pnlDetails.Controls.Add(Me.cmdSettle)
        Me.pnlDetails.Controls.Add(Me.lblCashAmount)
        Me.pnlDetails.Controls.Add(Me.txtNarration)
        Me.pnlDetails.Controls.Add(Me.lblCustomer)
        Me.pnlDetails.Controls.Add(Me.lblNetAmount)
        Me.pnlDetails.Controls.Add(Me.lblNetPayAmount)
        Me.pnlDetails.Controls.Add(Me.txtTipAmount)
        Me.pnlDetails.Controls.Add(Me.txtOtherAmount)
        Me.pnlDetails.Controls.Add(Me.txtCuppon)
        Me.pnlDetails.Controls.Add(Me.txtMembershipCard)
        Me.pnlDetails.Controls.Add(Me.txtCreditOnly)
        Me.pnlDetails.Controls.Add(Me.txtCreditCard)
        Me.pnlDetails.Controls.Add(Me.lblTipAmount)
        Me.pnlDetails.Controls.Add(Me.lblOtherAmount)
        Me.pnlDetails.Controls.Add(Me.lblShowInvoiceNumber)
        Me.pnlDetails.Controls.Add(Me.lblCash)
        Me.pnlDetails.Location = New System.Drawing.Point(529, 80)
        Me.pnlDetails.Name = "pnlDetails"
        Me.pnlDetails.Size = New System.Drawing.Size(480, 550)
        Me.pnlDetails.TabIndex = 2
        '
        'lblSettlmentDate
        '
        Me.lblSettlmentDate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSettlmentDate.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSettlmentDate.Location = New System.Drawing.Point(282, 18)
        Me.lblSettlmentDate.Name = "lblSettlmentDate"
        Me.lblSettlmentDate.Size = New System.Drawing.Size(182, 23)
        Me.lblSettlmentDate.TabIndex = 29
        Me.lblSettlmentDate.Text = "Invoice Number"
        Me.lblSettlmentDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDiscountAmount
        '
        Me.lblDiscountAmount.BackColor = System.Drawing.Color.White
        Me.lblDiscountAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDiscountAmount.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscountAmount.Location = New System.Drawing.Point(358, 161)
        Me.lblDiscountAmount.Name = "lblDiscountAmount"
        Me.lblDiscountAmount.Size = New System.Drawing.Size(106, 24)
        Me.lblDiscountAmount.TabIndex = 28
        Me.lblDiscountAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDiscount
        '
        Me.lblDiscount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDiscount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscount.Location = New System.Drawing.Point(252, 162)
        Me.lblDiscount.Name = "lblDiscount"
        Me.lblDiscount.Size = New System.Drawing.Size(100, 23)
        Me.lblDiscount.TabIndex = 27
        Me.lblDiscount.Text = "Discount"
        Me.lblDiscount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRemoveContactReference
        '
        Me.lblRemoveContactReference.BackColor = System.Drawing.Color.White
        Me.lblRemoveContactReference.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRemoveContactReference.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRemoveContactReference.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemoveContactReference.Location = New System.Drawing.Point(439, 321)
        Me.lblRemoveContactReference.Name = "lblRemoveContactReference"
        Me.lblRemoveContactReference.Size = New System.Drawing.Size(25, 25)
        Me.lblRemoveContactReference.TabIndex = 21
        Me.lblRemoveContactReference.Text = "X"
        Me.lblRemoveContactReference.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPaymentSettlement.SetToolTip(Me.lblRemoveContactReference, "Remove Customer Reference [Ctrl + X]")
        '
        'txtSearchCustomer
        '
        Me.txtSearchCustomer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearchCustomer.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchCustomer.Location = New System.Drawing.Point(140, 321)
        Me.txtSearchCustomer.MaxLength = 50
        Me.txtSearchCustomer.Name = "txtSearchCustomer"
        Me.txtSearchCustomer.Size = New System.Drawing.Size(67, 25)
        Me.txtSearchCustomer.TabIndex = 19
        '
        'lblCustomerName
        '
        Me.lblCustomerName.BackColor = System.Drawing.Color.White
        Me.lblCustomerName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCustomerName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCustomerName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomerName.Location = New System.Drawing.Point(209, 321)
        Me.lblCustomerName.Name = "lblCustomerName"
        Me.lblCustomerName.Size = New System.Drawing.Size(227, 25)
        Me.lblCustomerName.TabIndex = 20
        Me.lblCustomerName.Text = "Select Customer [F7]"
        Me.lblCustomerName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ttPaymentSettlement.SetToolTip(Me.lblCustomerName, "Select Customer [F7]")
        '
        'lblCuppon
        '
        Me.lblCuppon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCuppon.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCuppon.Location = New System.Drawing.Point(24, 175)
        Me.lblCuppon.Name = "lblCuppon"
        Me.lblCuppon.Size = New System.Drawing.Size(109, 23)
        Me.lblCuppon.TabIndex = 9
        Me.lblCuppon.Text = "Co&upon"
        Me.lblCuppon.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMembershipCard
        '
        Me.lblMembershipCard.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMembershipCard.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMembershipCard.Location = New System.Drawing.Point(24, 144)
        Me.lblMembershipCard.Name = "lblMembershipCard"
        Me.lblMembershipCard.Size = New System.Drawing.Size(109, 23)
        Me.lblMembershipCard.TabIndex = 7
        Me.lblMembershipCard.Text = "&Membership Card"
        Me.lblMembershipCard.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCreditOnly
        '
        Me.lblCreditOnly.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCreditOnly.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCreditOnly.Location = New System.Drawing.Point(24, 113)
        Me.lblCreditOnly.Name = "lblCreditOnly"
        Me.lblCreditOnly.Size = New System.Drawing.Size(109, 23)
        Me.lblCreditOnly.TabIndex = 5
        Me.lblCreditOnly.Text = "C&redit Only"
        Me.lblCreditOnly.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCreditCard
        '
        Me.lblCreditCard.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCreditCard.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCreditCard.Location = New System.Drawing.Point(24, 82)
        Me.lblCreditCard.Name = "lblCreditCard"
        Me.lblCreditCard.Size = New System.Drawing.Size(109, 23)
        Me.lblCreditCard.TabIndex = 1
        Me.lblCreditCard.Text = "&Credit Card"
        Me.lblCreditCard.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkShowCashDrawer
        '
        Me.chkShowCashDrawer.AutoSize = True
        Me.chkShowCashDrawer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkShowCashDrawer.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkShowCashDrawer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowCashDrawer.Location = New System.Drawing.Point(369, 523)
        Me.chkShowCashDrawer.Name = "chkShowCashDrawer"
        Me.chkShowCashDrawer.Size = New System.Drawing.Size(95, 17)
        Me.chkShowCashDrawer.TabIndex = 26
        Me.chkShowCashDrawer.Text = "Cash Drawer"
        Me.chkShowCashDrawer.UseVisualStyleBackColor = True
        '
        'chkComplementary
        '
        Me.chkComplementary.AutoSize = True
        Me.chkComplementary.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkComplementary.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkComplementary.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkComplementary.Location = New System.Drawing.Point(140, 246)
        Me.chkComplementary.Name = "chkComplementary"
        Me.chkComplementary.Size = New System.Drawing.Size(115, 17)
        Me.chkComplementary.TabIndex = 15
        Me.chkComplementary.Text = "Com&plementary"
        Me.chkComplementary.UseVisualStyleBackColor = True
        '
        'lblNarration
        '
        Me.lblNarration.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNarration.Location = New System.Drawing.Point(24, 355)
        Me.lblNarration.Name = "lblNarration"
        Me.lblNarration.Size = New System.Drawing.Size(109, 23)
        Me.lblNarration.TabIndex = 22
        Me.lblNarration.Text = "&Narration"
        Me.lblNarration.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdVoid
        '
        Me.cmdVoid.BackColor = System.Drawing.Color.Tomato
        Me.cmdVoid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdVoid.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdVoid.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdVoid.ForeColor = System.Drawing.Color.White
        Me.cmdVoid.Location = New System.Drawing.Point(18, 459)
        Me.cmdVoid.Name = "cmdVoid"
        Me.cmdVoid.Size = New System.Drawing.Size(147, 56)
        Me.cmdVoid.TabIndex = 24
        Me.cmdVoid.TabStop = False
        Me.cmdVoid.Text = "VOID"
        Me.ttPaymentSettlement.SetToolTip(Me.cmdVoid, "Settle Void [Ctrl+F12]")
        Me.cmdVoid.UseVisualStyleBackColor = False
        '
        'cmdSettle
        '
        Me.cmdSettle.BackColor = System.Drawing.Color.YellowGreen
        Me.cmdSettle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSettle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSettle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSettle.ForeColor = System.Drawing.Color.White
        Me.cmdSettle.Location = New System.Drawing.Point(171, 459)
        Me.cmdSettle.Name = "cmdSettle"
        Me.cmdSettle.Size = New System.Drawing.Size(293, 56)
        Me.cmdSettle.TabIndex = 25
        Me.cmdSettle.Text = "SETTLE"
        Me.ttPaymentSettlement.SetToolTip(Me.cmdSettle, "Settle Invoice [Ctrl+S]")
        Me.cmdSettle.UseVisualStyleBackColor = False
        '
        'lblCashAmount
        '
        Me.lblCashAmount.BackColor = System.Drawing.Color.White
        Me.lblCashAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCashAmount.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCashAmount.Location = New System.Drawing.Point(358, 82)
        Me.lblCashAmount.Name = "lblCashAmount"
        Me.lblCashAmount.Size = New System.Drawing.Size(106, 24)
        Me.lblCashAmount.TabIndex = 4
        Me.lblCashAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNarration
        '
        Me.txtNarration.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNarration.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNarration.Location = New System.Drawing.Point(140, 355)
        Me.txtNarration.MaxLength = 200
        Me.txtNarration.Multiline = True
        Me.txtNarration.Name = "txtNarration"
        Me.txtNarration.Size = New System.Drawing.Size(324, 58)
        Me.txtNarration.TabIndex = 23
        '
        'lblCustomer
        '
        Me.lblCustomer.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomer.Location = New System.Drawing.Point(24, 322)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(109, 23)
        Me.lblCustomer.TabIndex = 18
        Me.lblCustomer.Text = "&Customer"
        Me.lblCustomer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNetAmount
        '
        Me.lblNetAmount.BackColor = System.Drawing.Color.Green
        Me.lblNetAmount.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNetAmount.ForeColor = System.Drawing.Color.White
        Me.lblNetAmount.Location = New System.Drawing.Point(358, 196)
        Me.lblNetAmount.Name = "lblNetAmount"
        Me.lblNetAmount.Size = New System.Drawing.Size(106, 41)
        Me.lblNetAmount.TabIndex = 14
        Me.lblNetAmount.Text = "0.0"
        Me.lblNetAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNetPayAmount
        '
        Me.lblNetPayAmount.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNetPayAmount.Location = New System.Drawing.Point(252, 207)
        Me.lblNetPayAmount.Name = "lblNetPayAmount"
        Me.lblNetPayAmount.Size = New System.Drawing.Size(100, 23)
        Me.lblNetPayAmount.TabIndex = 13
        Me.lblNetPayAmount.Text = "Net Amount"
        Me.lblNetPayAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTipAmount
        '
        Me.txtTipAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTipAmount.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipAmount.Location = New System.Drawing.Point(358, 246)
        Me.txtTipAmount.MaxLength = 50
        Me.txtTipAmount.Name = "txtTipAmount"
        Me.txtTipAmount.Size = New System.Drawing.Size(106, 25)
        Me.txtTipAmount.TabIndex = 17
        Me.txtTipAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtOtherAmount
        '
        Me.txtOtherAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOtherAmount.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOtherAmount.Location = New System.Drawing.Point(140, 205)
        Me.txtOtherAmount.MaxLength = 50
        Me.txtOtherAmount.Name = "txtOtherAmount"
        Me.txtOtherAmount.Size = New System.Drawing.Size(106, 25)
        Me.txtOtherAmount.TabIndex = 12
        Me.txtOtherAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuppon
        '
        Me.txtCuppon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCuppon.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCuppon.Location = New System.Drawing.Point(140, 174)
        Me.txtCuppon.MaxLength = 50
        Me.txtCuppon.Name = "txtCuppon"
        Me.txtCuppon.Size = New System.Drawing.Size(106, 25)
        Me.txtCuppon.TabIndex = 10
        Me.txtCuppon.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMembershipCard
        '
        Me.txtMembershipCard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMembershipCard.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMembershipCard.Location = New System.Drawing.Point(140, 143)
        Me.txtMembershipCard.MaxLength = 50
        Me.txtMembershipCard.Name = "txtMembershipCard"
        Me.txtMembershipCard.Size = New System.Drawing.Size(106, 25)
        Me.txtMembershipCard.TabIndex = 8
        Me.txtMembershipCard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCreditOnly
        '
        Me.txtCreditOnly.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCreditOnly.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCreditOnly.Location = New System.Drawing.Point(140, 112)
        Me.txtCreditOnly.MaxLength = 50
        Me.txtCreditOnly.Name = "txtCreditOnly"
        Me.txtCreditOnly.Size = New System.Drawing.Size(106, 25)
        Me.txtCreditOnly.TabIndex = 6
        Me.txtCreditOnly.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCreditCard
        '
        Me.txtCreditCard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCreditCard.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCreditCard.Location = New System.Drawing.Point(140, 81)
        Me.txtCreditCard.MaxLength = 50
        Me.txtCreditCard.Name = "txtCreditCard"
        Me.txtCreditCard.Size = New System.Drawing.Size(106, 25)
        Me.txtCreditCard.TabIndex = 2
        Me.txtCreditCard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTipAmount
        '
        Me.lblTipAmount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipAmount.Location = New System.Drawing.Point(264, 247)
        Me.lblTipAmount.Name = "lblTipAmount"
        Me.lblTipAmount.Size = New System.Drawing.Size(88, 23)
        Me.lblTipAmount.TabIndex = 16
        Me.lblTipAmount.Text = "&Tip Amount"
        Me.lblTipAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOtherAmount
        '
        Me.lblOtherAmount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblOtherAmount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOtherAmount.Location = New System.Drawing.Point(28, 206)
        Me.lblOtherAmount.Name = "lblOtherAmount"
        Me.lblOtherAmount.Size = New System.Drawing.Size(105, 23)
        Me.lblOtherAmount.TabIndex = 11
        Me.lblOtherAmount.Text = "&Other Amount"
        Me.lblOtherAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblShowInvoiceNumber
        '
        Me.lblShowInvoiceNumber.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShowInvoiceNumber.Location = New System.Drawing.Point(14, 18)
        Me.lblShowInvoiceNumber.Name = "lblShowInvoiceNumber"
        Me.lblShowInvoiceNumber.Size = New System.Drawing.Size(209, 23)
        Me.lblShowInvoiceNumber.TabIndex = 0
        Me.lblShowInvoiceNumber.Text = "Invoice Number"
        Me.lblShowInvoiceNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCash
        '
        Me.lblCash.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCash.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCash.Location = New System.Drawing.Point(252, 83)
        Me.lblCash.Name = "lblCash"
        Me.lblCash.Size = New System.Drawing.Size(100, 23)
        Me.lblCash.TabIndex = 3
        Me.lblCash.Text = "Cash"
        Me.lblCash.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(23, 24)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(504, 23)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Payment and Settlement"
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.Transparent
        Me.pnlFooter.Controls.Add(Me.lblStatus)
        Me.pnlFooter.Controls.Add(Me.lblDown)
        Me.pnlFooter.Controls.Add(Me.lblUp)
        Me.pnlFooter.Controls.Add(Me.lblRoomService)
        Me.pnlFooter.Controls.Add(Me.lblClubMember)
        Me.pnlFooter.Controls.Add(Me.lblEdit)
        Me.pnlFooter.Controls.Add(Me.lblPrint)
        Me.pnlFooter.Controls.Add(Me.lblContactManager)
        Me.pnlFooter.Controls.Add(Me.lblAccount)
        Me.pnlFooter.Controls.Add(Me.lblAnalysis)
        Me.pnlFooter.Controls.Add(Me.lblRefresh)
        Me.pnlFooter.Controls.Add(Me.lblExit)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 670)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(1018, 70)
        Me.pnlFooter.TabIndex = 43
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Red
        Me.lblStatus.Location = New System.Drawing.Point(560, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(248, 70)
        Me.lblStatus.TabIndex = 6
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDown
        '
        Me.lblDown.BackColor = System.Drawing.Color.Transparent
        Me.lblDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDown.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDown.ForeColor = System.Drawing.Color.Purple
        Me.lblDown.Image = My.Resources.Resources.navigate_down
        Me.lblDown.Location = New System.Drawing.Point(490, 0)
        Me.lblDown.Name = "lblDown"
        Me.lblDown.Size = New System.Drawing.Size(70, 70)
        Me.lblDown.TabIndex = 5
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
        Me.lblUp.Location = New System.Drawing.Point(420, 0)
        Me.lblUp.Name = "lblUp"
        Me.lblUp.Size = New System.Drawing.Size(70, 70)
        Me.lblUp.TabIndex = 4
        Me.lblUp.Tag = "-1"
        Me.lblUp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRoomService
        '
        Me.lblRoomService.BackColor = System.Drawing.Color.Transparent
        Me.lblRoomService.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRoomService.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblRoomService.ForeColor = System.Drawing.Color.Purple
        Me.lblRoomService.Image = My.Resources.Resources.DwellInn
        Me.lblRoomService.Location = New System.Drawing.Point(350, 0)
        Me.lblRoomService.Name = "lblRoomService"
        Me.lblRoomService.Size = New System.Drawing.Size(70, 70)
        Me.lblRoomService.TabIndex = 11
        Me.lblRoomService.Tag = "-1"
        Me.lblRoomService.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPaymentSettlement.SetToolTip(Me.lblRoomService, "Room Service")
        '
        'lblClubMember
        '
        Me.lblClubMember.BackColor = System.Drawing.Color.Transparent
        Me.lblClubMember.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblClubMember.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblClubMember.ForeColor = System.Drawing.Color.Purple
        Me.lblClubMember.Image = My.Resources.Resources.member
        Me.lblClubMember.Location = New System.Drawing.Point(280, 0)
        Me.lblClubMember.Name = "lblClubMember"
        Me.lblClubMember.Size = New System.Drawing.Size(70, 70)
        Me.lblClubMember.TabIndex = 10
        Me.lblClubMember.Tag = "-1"
        Me.lblClubMember.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPaymentSettlement.SetToolTip(Me.lblClubMember, "Update One Club Member")
        '
        'lblEdit
        '
        Me.lblEdit.BackColor = System.Drawing.Color.Transparent
        Me.lblEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblEdit.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblEdit.ForeColor = System.Drawing.Color.Purple
        Me.lblEdit.Image = My.Resources.Resources.Edit
        Me.lblEdit.Location = New System.Drawing.Point(210, 0)
        Me.lblEdit.Name = "lblEdit"
        Me.lblEdit.Size = New System.Drawing.Size(70, 70)
        Me.lblEdit.TabIndex = 3
        Me.lblEdit.Tag = "-1"
        Me.lblEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPaymentSettlement.SetToolTip(Me.lblEdit, "Edit Selected Invoice [Ctrl + E]")
        '
        'lblPrint
        '
        Me.lblPrint.BackColor = System.Drawing.Color.Transparent
        Me.lblPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPrint.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPrint.ForeColor = System.Drawing.Color.Purple
        Me.lblPrint.Image = My.Resources.Resources.Print
        Me.lblPrint.Location = New System.Drawing.Point(140, 0)
        Me.lblPrint.Name = "lblPrint"
        Me.lblPrint.Size = New System.Drawing.Size(70, 70)
        Me.lblPrint.TabIndex = 2
        Me.lblPrint.Tag = "1"
        Me.lblPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPaymentSettlement.SetToolTip(Me.lblPrint, "Print Selected Invoice [Ctrl + P]")
        '
        'lblContactManager
        '
        Me.lblContactManager.BackColor = System.Drawing.Color.Transparent
        Me.lblContactManager.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblContactManager.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblContactManager.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblContactManager.Image = My.Resources.Resources.AddressBook
        Me.lblContactManager.Location = New System.Drawing.Point(808, 0)
        Me.lblContactManager.Name = "lblContactManager"
        Me.lblContactManager.Size = New System.Drawing.Size(70, 70)
        Me.lblContactManager.TabIndex = 7
        Me.lblContactManager.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPaymentSettlement.SetToolTip(Me.lblContactManager, "Manage Contacts [Ctrl + F9]")
        '
        'lblAccount
        '
        Me.lblAccount.BackColor = System.Drawing.Color.Transparent
        Me.lblAccount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAccount.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblAccount.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblAccount.Image = My.Resources.Resources.Calculator
        Me.lblAccount.Location = New System.Drawing.Point(878, 0)
        Me.lblAccount.Name = "lblAccount"
        Me.lblAccount.Size = New System.Drawing.Size(70, 70)
        Me.lblAccount.TabIndex = 8
        Me.lblAccount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPaymentSettlement.SetToolTip(Me.lblAccount, "Manage Accounts [Ctrl + F10]")
        '
        'lblAnalysis
        '
        Me.lblAnalysis.BackColor = System.Drawing.Color.Transparent
        Me.lblAnalysis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAnalysis.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblAnalysis.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblAnalysis.Image = My.Resources.Resources.ReportDesigner
        Me.lblAnalysis.Location = New System.Drawing.Point(948, 0)
        Me.lblAnalysis.Name = "lblAnalysis"
        Me.lblAnalysis.Size = New System.Drawing.Size(70, 70)
        Me.lblAnalysis.TabIndex = 9
        Me.lblAnalysis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPaymentSettlement.SetToolTip(Me.lblAnalysis, "Analysis [F11]")
        '
        'lblRefresh
        '
        Me.lblRefresh.BackColor = System.Drawing.Color.Transparent
        Me.lblRefresh.ContextMenuStrip = Me.cmsPayRefreshTime
        Me.lblRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRefresh.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblRefresh.Image = My.Resources.Resources.Refresh
        Me.lblRefresh.Location = New System.Drawing.Point(70, 0)
        Me.lblRefresh.Name = "lblRefresh"
        Me.lblRefresh.Size = New System.Drawing.Size(70, 70)
        Me.lblRefresh.TabIndex = 1
        Me.lblRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPaymentSettlement.SetToolTip(Me.lblRefresh, "Refresh [F5]")
        Me.lblRefresh.Visible = False
        '
        'cmsPayRefreshTime
        '
        Me.cmsPayRefreshTime.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSetRefreshInterval})
        Me.cmsPayRefreshTime.Name = "cmsPaymentSetellement"
        Me.cmsPayRefreshTime.Size = New System.Drawing.Size(163, 26)
        '
        'tsmSetRefreshInterval
        '
        Me.tsmSetRefreshInterval.Name = "tsmSetRefreshInterval"
        Me.tsmSetRefreshInterval.Size = New System.Drawing.Size(162, 22)
        Me.tsmSetRefreshInterval.Text = "Set Refresh Time"
        '
        'lblExit
        '
        Me.lblExit.BackColor = System.Drawing.Color.Transparent
        Me.lblExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblExit.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblExit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblExit.Image = My.Resources.Resources._Exit
        Me.lblExit.Location = New System.Drawing.Point(0, 0)
        Me.lblExit.Name = "lblExit"
        Me.lblExit.Size = New System.Drawing.Size(70, 70)
        Me.lblExit.TabIndex = 0
        Me.lblExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPaymentSettlement.SetToolTip(Me.lblExit, "Exit [Esc]")
        '
        'ttPaymentSettlement
        '
        Me.ttPaymentSettlement.IsBalloon = True
        '
        'tmrPaymentSettelement
        '
        Me.tmrPaymentSettelement.Interval = 180000
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.Transparent
        Me.pnlTop.Controls.Add(Me.picLogo)
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1018, 80)
        Me.pnlTop.TabIndex = 0
        '
        'picLogo
        '
        Me.picLogo.Dock = System.Windows.Forms.DockStyle.Right
        Me.picLogo.Location = New System.Drawing.Point(918, 0)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(100, 80)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picLogo.TabIndex = 103
        Me.picLogo.TabStop = False
        '
        'PaymentSettlement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 740)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.pnlDetails)
        Me.Controls.Add(Me.pnlSearch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "PaymentSettlement"
        Me.Text = "Payment and Settlement"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        CType(Me.dgvSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsPay.ResumeLayout(False)
        Me.pnlDetails.ResumeLayout(False)
        Me.pnlDetails.PerformLayout()
        Me.pnlFooter.ResumeLayout(False)
        Me.cmsPayRefreshTime.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
