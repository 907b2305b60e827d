Partial Class frmPOSClassic
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPOSClassic))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblSalePointPageDown = New System.Windows.Forms.Label
        Me.lblAddSalePoint = New System.Windows.Forms.Label
        Me.pnlSalePoint = New System.Windows.Forms.Panel
        Me.lblSelectedSalePoint = New System.Windows.Forms.Label
        Me.lblSelectedSection = New System.Windows.Forms.Label
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.pnlInvoiceHeader = New System.Windows.Forms.Panel
        Me.chbSkipPrint = New System.Windows.Forms.CheckBox
        Me.lblNetPay = New System.Windows.Forms.Label
        Me.lblCheckInDateTime = New System.Windows.Forms.Label
        Me.picMember = New System.Windows.Forms.PictureBox
        Me.lblGuestName = New System.Windows.Forms.Label
        Me.picGroupUngroup = New System.Windows.Forms.PictureBox
        Me.picHomeDelivery = New System.Windows.Forms.PictureBox
        Me.pnlFooter = New System.Windows.Forms.Panel
        Me.pnlIcons = New System.Windows.Forms.Panel
        Me.lblRefresh = New System.Windows.Forms.Label
        Me.cmsPOS = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmSetRefreshTime = New System.Windows.Forms.ToolStripMenuItem
        Me.lblItemManegment = New System.Windows.Forms.Label
        Me.lblAnalysis = New System.Windows.Forms.Label
        Me.lblSetting = New System.Windows.Forms.Label
        Me.lblPriceList = New System.Windows.Forms.Label
        Me.lblPay = New System.Windows.Forms.Label
        Me.lblPrint = New System.Windows.Forms.Label
        Me.lblOrderTicket = New System.Windows.Forms.Label
        Me.lblExit = New System.Windows.Forms.Label
        Me.lblLastInvoiceDetails = New System.Windows.Forms.Label
        Me.lblShowHide = New System.Windows.Forms.Label
        Me.pnlInvoice = New System.Windows.Forms.Panel
        Me.pnlContent = New System.Windows.Forms.Panel
        Me.lblIncreaseQuantity = New System.Windows.Forms.Label
        Me.lblDecreaseQuantity = New System.Windows.Forms.Label
        Me.lblDeleteOrderTicket = New System.Windows.Forms.Label
        Me.pnlSearch = New System.Windows.Forms.Panel
        Me.txtItemCode = New System.Windows.Forms.TextBox
        Me.cmdSaveDetails = New System.Windows.Forms.Button
        Me.lblPercent = New System.Windows.Forms.Label
        Me.txtDiscount = New System.Windows.Forms.TextBox
        Me.txtUnitPrice = New System.Windows.Forms.TextBox
        Me.cmbMenuItem = New System.Windows.Forms.ComboBox
        Me.txtItemQuantity = New System.Windows.Forms.TextBox
        Me.lblNetAmountCaption = New System.Windows.Forms.Label
        Me.lblDiscountCaption = New System.Windows.Forms.Label
        Me.lblSCCaption = New System.Windows.Forms.Label
        Me.lblSTCaption = New System.Windows.Forms.Label
        Me.lblVATCaption = New System.Windows.Forms.Label
        Me.lblUnitPriceCaption = New System.Windows.Forms.Label
        Me.lblQuantityCaption = New System.Windows.Forms.Label
        Me.lblItemNameCaption = New System.Windows.Forms.Label
        Me.lblItemCodeCaption = New System.Windows.Forms.Label
        Me.dgvInvoiceDetails = New System.Windows.Forms.DataGridView
        Me.colInvoiceAutoID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colItemCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFullItemName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colItemQuantity = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colItemPrice = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colItemAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDiscountAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colVATAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colServiceTaxAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colServiceChargeAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDiscountPercentage = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colItemNetAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colOTStatusID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colOTStatusColor = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ttBalloon = New System.Windows.Forms.ToolTip(Me.components)
        Me.ttPOS = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrPOS = New System.Windows.Forms.Timer(Me.components)
        Me.pnlSpacer4 = New System.Windows.Forms.Panel
        Me.pnlSpacer1 = New System.Windows.Forms.Panel
        Me.pnlTop.SuspendLayout()
        Me.pnlSalePoint.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlInvoiceHeader.SuspendLayout()
        CType(Me.picMember, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picGroupUngroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHomeDelivery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFooter.SuspendLayout()
        Me.pnlIcons.SuspendLayout()
        Me.cmsPOS.SuspendLayout()
        Me.pnlInvoice.SuspendLayout()
        Me.pnlContent.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        CType(Me.dgvInvoiceDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.Transparent
        Me.pnlTop.Controls.Add(Me.lblSalePointPageDown)
        Me.pnlTop.Controls.Add(Me.lblAddSalePoint)
        Me.pnlTop.Controls.Add(Me.pnlSalePoint)
        Me.pnlTop.Controls.Add(Me.picLogo)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1030, 80)
        Me.pnlTop.TabIndex = 10
        '
        'lblSalePointPageDown
        '
        Me.lblSalePointPageDown.BackColor = System.Drawing.Color.Transparent
        Me.lblSalePointPageDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSalePointPageDown.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSalePointPageDown.Image = My.Resources.Resources.navigate_right
        Me.lblSalePointPageDown.Location = New System.Drawing.Point(810, 0)
        Me.lblSalePointPageDown.Name = "lblSalePointPageDown"
        Me.lblSalePointPageDown.Size = New System.Drawing.Size(60, 80)
        Me.lblSalePointPageDown.TabIndex = 20
        Me.lblSalePointPageDown.Tag = "-1"
        '
        'lblAddSalePoint
        '
        Me.lblAddSalePoint.BackColor = System.Drawing.Color.Transparent
        Me.lblAddSalePoint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAddSalePoint.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblAddSalePoint.Enabled = False
        Me.lblAddSalePoint.Image = My.Resources.Resources.PlusOrange
        Me.lblAddSalePoint.Location = New System.Drawing.Point(870, 0)
        Me.lblAddSalePoint.Name = "lblAddSalePoint"
        Me.lblAddSalePoint.Size = New System.Drawing.Size(60, 80)
        Me.lblAddSalePoint.TabIndex = 21
        Me.lblAddSalePoint.Tag = "-1"
        Me.ttPOS.SetToolTip(Me.lblAddSalePoint, "Add Dynamic Sale Point [Ctrl + Insert]")
        '
        'pnlSalePoint
        '
        Me.pnlSalePoint.BackColor = System.Drawing.Color.Transparent
        Me.pnlSalePoint.Controls.Add(Me.lblSelectedSalePoint)
        Me.pnlSalePoint.Controls.Add(Me.lblSelectedSection)
        Me.pnlSalePoint.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSalePoint.Location = New System.Drawing.Point(0, 0)
        Me.pnlSalePoint.Name = "pnlSalePoint"
        Me.pnlSalePoint.Size = New System.Drawing.Size(200, 80)
        Me.pnlSalePoint.TabIndex = 19
        '
        'lblSelectedSalePoint
        '
        Me.lblSelectedSalePoint.BackColor = System.Drawing.Color.Transparent
        Me.lblSelectedSalePoint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSelectedSalePoint.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSelectedSalePoint.Font = New System.Drawing.Font("Arial", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblSelectedSalePoint.ForeColor = System.Drawing.Color.Gold
        Me.lblSelectedSalePoint.Location = New System.Drawing.Point(0, 0)
        Me.lblSelectedSalePoint.Name = "lblSelectedSalePoint"
        Me.lblSelectedSalePoint.Size = New System.Drawing.Size(200, 52)
        Me.lblSelectedSalePoint.TabIndex = 7
        Me.lblSelectedSalePoint.Text = "R1"
        Me.lblSelectedSalePoint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ttPOS.SetToolTip(Me.lblSelectedSalePoint, "Sale Point Title [F4]")
        '
        'lblSelectedSection
        '
        Me.lblSelectedSection.BackColor = System.Drawing.Color.Transparent
        Me.lblSelectedSection.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSelectedSection.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblSelectedSection.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblSelectedSection.ForeColor = System.Drawing.Color.White
        Me.lblSelectedSection.Location = New System.Drawing.Point(0, 55)
        Me.lblSelectedSection.Name = "lblSelectedSection"
        Me.lblSelectedSection.Size = New System.Drawing.Size(200, 25)
        Me.lblSelectedSection.TabIndex = 9
        Me.lblSelectedSection.Text = "GARDEN"
        Me.lblSelectedSection.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picLogo
        '
        Me.picLogo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picLogo.Dock = System.Windows.Forms.DockStyle.Right
        Me.picLogo.Location = New System.Drawing.Point(930, 0)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(100, 80)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picLogo.TabIndex = 0
        Me.picLogo.TabStop = False
        '
        'pnlInvoiceHeader
        '
        Me.pnlInvoiceHeader.Controls.Add(Me.chbSkipPrint)
        Me.pnlInvoiceHeader.Controls.Add(Me.lblNetPay)
        Me.pnlInvoiceHeader.Controls.Add(Me.lblCheckInDateTime)
        Me.pnlInvoiceHeader.Controls.Add(Me.picMember)
        Me.pnlInvoiceHeader.Controls.Add(Me.lblGuestName)
        Me.pnlInvoiceHeader.Controls.Add(Me.picGroupUngroup)
        Me.pnlInvoiceHeader.Controls.Add(Me.picHomeDelivery)
        Me.pnlInvoiceHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlInvoiceHeader.Location = New System.Drawing.Point(25, 80)
        Me.pnlInvoiceHeader.Name = "pnlInvoiceHeader"
        Me.pnlInvoiceHeader.Size = New System.Drawing.Size(980, 60)
        Me.pnlInvoiceHeader.TabIndex = 11
        '
        'chbSkipPrint
        '
        Me.chbSkipPrint.BackColor = System.Drawing.Color.Transparent
        Me.chbSkipPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chbSkipPrint.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chbSkipPrint.Location = New System.Drawing.Point(646, 21)
        Me.chbSkipPrint.Name = "chbSkipPrint"
        Me.chbSkipPrint.Size = New System.Drawing.Size(80, 17)
        Me.chbSkipPrint.TabIndex = 26
        Me.chbSkipPrint.TabStop = False
        Me.chbSkipPrint.Text = "&Skip Print"
        Me.chbSkipPrint.UseVisualStyleBackColor = False
        '
        'lblNetPay
        '
        Me.lblNetPay.BackColor = System.Drawing.Color.Transparent
        Me.lblNetPay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNetPay.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblNetPay.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblNetPay.ForeColor = System.Drawing.Color.White
        Me.lblNetPay.Location = New System.Drawing.Point(738, 0)
        Me.lblNetPay.Name = "lblNetPay"
        Me.lblNetPay.Size = New System.Drawing.Size(242, 60)
        Me.lblNetPay.TabIndex = 8
        Me.lblNetPay.Tag = "1"
        Me.lblNetPay.Text = "00.00"
        Me.lblNetPay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCheckInDateTime
        '
        Me.lblCheckInDateTime.BackColor = System.Drawing.Color.Transparent
        Me.lblCheckInDateTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCheckInDateTime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblCheckInDateTime.ForeColor = System.Drawing.Color.White
        Me.lblCheckInDateTime.Location = New System.Drawing.Point(485, 41)
        Me.lblCheckInDateTime.Name = "lblCheckInDateTime"
        Me.lblCheckInDateTime.Size = New System.Drawing.Size(200, 19)
        Me.lblCheckInDateTime.TabIndex = 10
        Me.lblCheckInDateTime.Text = "Date Time"
        Me.lblCheckInDateTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCheckInDateTime.Visible = False
        '
        'picMember
        '
        Me.picMember.BackColor = System.Drawing.Color.Transparent
        Me.picMember.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picMember.Image = My.Resources.Resources.member
        Me.picMember.Location = New System.Drawing.Point(27, 14)
        Me.picMember.Name = "picMember"
        Me.picMember.Size = New System.Drawing.Size(32, 32)
        Me.picMember.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picMember.TabIndex = 25
        Me.picMember.TabStop = False
        Me.ttPOS.SetToolTip(Me.picMember, "Select Member [Ctrl + M]")
        '
        'lblGuestName
        '
        Me.lblGuestName.BackColor = System.Drawing.Color.Transparent
        Me.lblGuestName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblGuestName.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblGuestName.ForeColor = System.Drawing.Color.Black
        Me.lblGuestName.Location = New System.Drawing.Point(75, 18)
        Me.lblGuestName.Name = "lblGuestName"
        Me.lblGuestName.Size = New System.Drawing.Size(370, 25)
        Me.lblGuestName.TabIndex = 24
        Me.lblGuestName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picGroupUngroup
        '
        Me.picGroupUngroup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picGroupUngroup.Image = My.Resources.Resources.group
        Me.picGroupUngroup.Location = New System.Drawing.Point(488, 13)
        Me.picGroupUngroup.Name = "picGroupUngroup"
        Me.picGroupUngroup.Size = New System.Drawing.Size(25, 25)
        Me.picGroupUngroup.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picGroupUngroup.TabIndex = 22
        Me.picGroupUngroup.TabStop = False
        Me.ttPOS.SetToolTip(Me.picGroupUngroup, "Group / Ungroup Invoice Items [Ctrl + G]")
        Me.picGroupUngroup.Visible = False
        '
        'picHomeDelivery
        '
        Me.picHomeDelivery.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picHomeDelivery.Image = My.Resources.Resources.PaperBag
        Me.picHomeDelivery.Location = New System.Drawing.Point(593, 13)
        Me.picHomeDelivery.Name = "picHomeDelivery"
        Me.picHomeDelivery.Size = New System.Drawing.Size(25, 25)
        Me.picHomeDelivery.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picHomeDelivery.TabIndex = 21
        Me.picHomeDelivery.TabStop = False
        Me.ttPOS.SetToolTip(Me.picHomeDelivery, "Home Delivery [Ctrl + H]")
        Me.picHomeDelivery.Visible = False
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.Transparent
        Me.pnlFooter.Controls.Add(Me.pnlIcons)
        Me.pnlFooter.Controls.Add(Me.lblPriceList)
        Me.pnlFooter.Controls.Add(Me.lblPay)
        Me.pnlFooter.Controls.Add(Me.lblPrint)
        Me.pnlFooter.Controls.Add(Me.lblOrderTicket)
        Me.pnlFooter.Controls.Add(Me.lblExit)
        Me.pnlFooter.Controls.Add(Me.lblLastInvoiceDetails)
        Me.pnlFooter.Controls.Add(Me.lblShowHide)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 682)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(1030, 70)
        Me.pnlFooter.TabIndex = 12
        '
        'pnlIcons
        '
        Me.pnlIcons.Controls.Add(Me.lblRefresh)
        Me.pnlIcons.Controls.Add(Me.lblItemManegment)
        Me.pnlIcons.Controls.Add(Me.lblAnalysis)
        Me.pnlIcons.Controls.Add(Me.lblSetting)
        Me.pnlIcons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlIcons.Location = New System.Drawing.Point(350, 0)
        Me.pnlIcons.Name = "pnlIcons"
        Me.pnlIcons.Size = New System.Drawing.Size(443, 70)
        Me.pnlIcons.TabIndex = 11
        Me.pnlIcons.Visible = False
        '
        'lblRefresh
        '
        Me.lblRefresh.BackColor = System.Drawing.Color.Transparent
        Me.lblRefresh.ContextMenuStrip = Me.cmsPOS
        Me.lblRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRefresh.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblRefresh.Image = My.Resources.Resources.Refresh
        Me.lblRefresh.Location = New System.Drawing.Point(163, 0)
        Me.lblRefresh.Name = "lblRefresh"
        Me.lblRefresh.Size = New System.Drawing.Size(70, 70)
        Me.lblRefresh.TabIndex = 14
        Me.lblRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblRefresh, "Refresh [F5]")
        Me.lblRefresh.Visible = False
        '
        'cmsPOS
        '
        Me.cmsPOS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSetRefreshTime})
        Me.cmsPOS.Name = "cmsPOS"
        Me.cmsPOS.Size = New System.Drawing.Size(163, 26)
        '
        'tsmSetRefreshTime
        '
        Me.tsmSetRefreshTime.Name = "tsmSetRefreshTime"
        Me.tsmSetRefreshTime.Size = New System.Drawing.Size(162, 22)
        Me.tsmSetRefreshTime.Text = "Set Refresh Time"
        '
        'lblItemManegment
        '
        Me.lblItemManegment.BackColor = System.Drawing.Color.Transparent
        Me.lblItemManegment.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblItemManegment.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblItemManegment.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblItemManegment.Location = New System.Drawing.Point(233, 0)
        Me.lblItemManegment.Name = "lblItemManegment"
        Me.lblItemManegment.Size = New System.Drawing.Size(70, 70)
        Me.lblItemManegment.TabIndex = 8
        Me.lblItemManegment.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblItemManegment, "Manage Items [Ctrl + I]")
        '
        'lblAnalysis
        '
        Me.lblAnalysis.BackColor = System.Drawing.Color.Transparent
        Me.lblAnalysis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAnalysis.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblAnalysis.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblAnalysis.Image = My.Resources.Resources.ReportDesigner
        Me.lblAnalysis.Location = New System.Drawing.Point(303, 0)
        Me.lblAnalysis.Name = "lblAnalysis"
        Me.lblAnalysis.Size = New System.Drawing.Size(70, 70)
        Me.lblAnalysis.TabIndex = 9
        Me.lblAnalysis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblAnalysis, "Analysis [F11]")
        '
        'lblSetting
        '
        Me.lblSetting.BackColor = System.Drawing.Color.Transparent
        Me.lblSetting.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSetting.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSetting.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblSetting.Image = My.Resources.Resources.Configuration
        Me.lblSetting.Location = New System.Drawing.Point(373, 0)
        Me.lblSetting.Name = "lblSetting"
        Me.lblSetting.Size = New System.Drawing.Size(70, 70)
        Me.lblSetting.TabIndex = 6
        Me.lblSetting.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblSetting, "Settings [Ctrl + F12]")
        '
        'lblPriceList
        '
        Me.lblPriceList.BackColor = System.Drawing.Color.Transparent
        Me.lblPriceList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPriceList.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPriceList.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblPriceList.Image = My.Resources.Resources.PriceTag
        Me.lblPriceList.Location = New System.Drawing.Point(280, 0)
        Me.lblPriceList.Name = "lblPriceList"
        Me.lblPriceList.Size = New System.Drawing.Size(70, 70)
        Me.lblPriceList.TabIndex = 5
        Me.lblPriceList.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPay
        '
        Me.lblPay.BackColor = System.Drawing.Color.Transparent
        Me.lblPay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPay.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPay.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblPay.Image = My.Resources.Resources.CashRegister
        Me.lblPay.Location = New System.Drawing.Point(210, 0)
        Me.lblPay.Name = "lblPay"
        Me.lblPay.Size = New System.Drawing.Size(70, 70)
        Me.lblPay.TabIndex = 3
        Me.lblPay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblPay, "Settlement [Ctrl + S]")
        '
        'lblPrint
        '
        Me.lblPrint.BackColor = System.Drawing.Color.Transparent
        Me.lblPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPrint.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPrint.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblPrint.Image = My.Resources.Resources.Print
        Me.lblPrint.Location = New System.Drawing.Point(140, 0)
        Me.lblPrint.Name = "lblPrint"
        Me.lblPrint.Size = New System.Drawing.Size(70, 70)
        Me.lblPrint.TabIndex = 2
        Me.lblPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblPrint, "Print Invoice [Ctrl + P]")
        '
        'lblOrderTicket
        '
        Me.lblOrderTicket.BackColor = System.Drawing.Color.Transparent
        Me.lblOrderTicket.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblOrderTicket.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblOrderTicket.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblOrderTicket.Image = My.Resources.Resources.OrderPad
        Me.lblOrderTicket.Location = New System.Drawing.Point(70, 0)
        Me.lblOrderTicket.Name = "lblOrderTicket"
        Me.lblOrderTicket.Size = New System.Drawing.Size(70, 70)
        Me.lblOrderTicket.TabIndex = 1
        Me.lblOrderTicket.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblOrderTicket, "Print Order Ticket [Ctrl + K]")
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
        Me.ttPOS.SetToolTip(Me.lblExit, "Close Application [Ctrl + Q]")
        '
        'lblLastInvoiceDetails
        '
        Me.lblLastInvoiceDetails.BackColor = System.Drawing.Color.Transparent
        Me.lblLastInvoiceDetails.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLastInvoiceDetails.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblLastInvoiceDetails.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastInvoiceDetails.ForeColor = System.Drawing.Color.White
        Me.lblLastInvoiceDetails.Location = New System.Drawing.Point(793, 0)
        Me.lblLastInvoiceDetails.Name = "lblLastInvoiceDetails"
        Me.lblLastInvoiceDetails.Size = New System.Drawing.Size(167, 70)
        Me.lblLastInvoiceDetails.TabIndex = 15
        Me.lblLastInvoiceDetails.Text = "..."
        Me.lblLastInvoiceDetails.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShowHide
        '
        Me.lblShowHide.BackColor = System.Drawing.Color.Transparent
        Me.lblShowHide.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblShowHide.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblShowHide.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblShowHide.Font = New System.Drawing.Font("Webdings", 39.75!)
        Me.lblShowHide.ForeColor = System.Drawing.Color.Transparent
        Me.lblShowHide.Location = New System.Drawing.Point(960, 0)
        Me.lblShowHide.Name = "lblShowHide"
        Me.lblShowHide.Size = New System.Drawing.Size(70, 70)
        Me.lblShowHide.TabIndex = 10
        Me.lblShowHide.Tag = "1"
        Me.lblShowHide.Text = "3"
        Me.lblShowHide.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlInvoice
        '
        Me.pnlInvoice.Controls.Add(Me.pnlContent)
        Me.pnlInvoice.Controls.Add(Me.lblNetAmountCaption)
        Me.pnlInvoice.Controls.Add(Me.lblDiscountCaption)
        Me.pnlInvoice.Controls.Add(Me.lblSCCaption)
        Me.pnlInvoice.Controls.Add(Me.lblSTCaption)
        Me.pnlInvoice.Controls.Add(Me.lblVATCaption)
        Me.pnlInvoice.Controls.Add(Me.lblUnitPriceCaption)
        Me.pnlInvoice.Controls.Add(Me.lblQuantityCaption)
        Me.pnlInvoice.Controls.Add(Me.lblItemNameCaption)
        Me.pnlInvoice.Controls.Add(Me.lblItemCodeCaption)
        Me.pnlInvoice.Controls.Add(Me.dgvInvoiceDetails)
        Me.pnlInvoice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInvoice.Location = New System.Drawing.Point(25, 140)
        Me.pnlInvoice.Name = "pnlInvoice"
        Me.pnlInvoice.Size = New System.Drawing.Size(980, 542)
        Me.pnlInvoice.TabIndex = 16
        '
        'pnlContent
        '
        Me.pnlContent.BackColor = System.Drawing.Color.Transparent
        Me.pnlContent.Controls.Add(Me.lblIncreaseQuantity)
        Me.pnlContent.Controls.Add(Me.lblDecreaseQuantity)
        Me.pnlContent.Controls.Add(Me.lblDeleteOrderTicket)
        Me.pnlContent.Controls.Add(Me.pnlSearch)
        Me.pnlContent.Controls.Add(Me.cmdSaveDetails)
        Me.pnlContent.Controls.Add(Me.lblPercent)
        Me.pnlContent.Controls.Add(Me.txtDiscount)
        Me.pnlContent.Controls.Add(Me.txtUnitPrice)
        Me.pnlContent.Controls.Add(Me.cmbMenuItem)
        Me.pnlContent.Controls.Add(Me.txtItemQuantity)
        Me.pnlContent.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlContent.Location = New System.Drawing.Point(0, 482)
        Me.pnlContent.Name = "pnlContent"
        Me.pnlContent.Size = New System.Drawing.Size(980, 60)
        Me.pnlContent.TabIndex = 16
        '
        'lblIncreaseQuantity
        '
        Me.lblIncreaseQuantity.BackColor = System.Drawing.Color.Transparent
        Me.lblIncreaseQuantity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblIncreaseQuantity.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblIncreaseQuantity.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblIncreaseQuantity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblIncreaseQuantity.Image = CType(resources.GetObject("lblIncreaseQuantity.Image"), System.Drawing.Image)
        Me.lblIncreaseQuantity.Location = New System.Drawing.Point(710, 0)
        Me.lblIncreaseQuantity.Name = "lblIncreaseQuantity"
        Me.lblIncreaseQuantity.Size = New System.Drawing.Size(50, 60)
        Me.lblIncreaseQuantity.TabIndex = 17
        Me.lblIncreaseQuantity.Tag = "+1"
        Me.lblIncreaseQuantity.Text = "+"
        Me.lblIncreaseQuantity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDecreaseQuantity
        '
        Me.lblDecreaseQuantity.BackColor = System.Drawing.Color.Transparent
        Me.lblDecreaseQuantity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDecreaseQuantity.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblDecreaseQuantity.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold)
        Me.lblDecreaseQuantity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDecreaseQuantity.Image = My.Resources.Resources.BoxYellow
        Me.lblDecreaseQuantity.Location = New System.Drawing.Point(760, 0)
        Me.lblDecreaseQuantity.Name = "lblDecreaseQuantity"
        Me.lblDecreaseQuantity.Size = New System.Drawing.Size(50, 60)
        Me.lblDecreaseQuantity.TabIndex = 16
        Me.lblDecreaseQuantity.Tag = "-1"
        Me.lblDecreaseQuantity.Text = "-"
        Me.lblDecreaseQuantity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDeleteOrderTicket
        '
        Me.lblDeleteOrderTicket.AllowDrop = True
        Me.lblDeleteOrderTicket.BackColor = System.Drawing.Color.Transparent
        Me.lblDeleteOrderTicket.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDeleteOrderTicket.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblDeleteOrderTicket.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblDeleteOrderTicket.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblDeleteOrderTicket.Image = My.Resources.Resources.BoxRed
        Me.lblDeleteOrderTicket.Location = New System.Drawing.Point(810, 0)
        Me.lblDeleteOrderTicket.Name = "lblDeleteOrderTicket"
        Me.lblDeleteOrderTicket.Size = New System.Drawing.Size(50, 60)
        Me.lblDeleteOrderTicket.TabIndex = 18
        Me.lblDeleteOrderTicket.Tag = "x"
        Me.lblDeleteOrderTicket.Text = "x"
        Me.lblDeleteOrderTicket.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblDeleteOrderTicket, "Cancel Order Ticket [Ctrl + X]")
        '
        'pnlSearch
        '
        Me.pnlSearch.BackColor = System.Drawing.Color.Transparent
        Me.pnlSearch.Controls.Add(Me.txtItemCode)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSearch.Location = New System.Drawing.Point(860, 0)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(120, 60)
        Me.pnlSearch.TabIndex = 22
        '
        'txtItemCode
        '
        Me.txtItemCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtItemCode.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemCode.Location = New System.Drawing.Point(13, 18)
        Me.txtItemCode.MaxLength = 16
        Me.txtItemCode.Name = "txtItemCode"
        Me.txtItemCode.Size = New System.Drawing.Size(95, 25)
        Me.txtItemCode.TabIndex = 0
        '
        'cmdSaveDetails
        '
        Me.cmdSaveDetails.BackColor = System.Drawing.Color.White
        Me.cmdSaveDetails.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdSaveDetails.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSaveDetails.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveDetails.Image = My.Resources.Resources.WZSAVE11
        Me.cmdSaveDetails.Location = New System.Drawing.Point(587, 18)
        Me.cmdSaveDetails.Name = "cmdSaveDetails"
        Me.cmdSaveDetails.Size = New System.Drawing.Size(23, 25)
        Me.cmdSaveDetails.TabIndex = 5
        Me.cmdSaveDetails.TabStop = False
        Me.ttPOS.SetToolTip(Me.cmdSaveDetails, "Update [Ctrl + Enter]")
        Me.cmdSaveDetails.UseVisualStyleBackColor = False
        '
        'lblPercent
        '
        Me.lblPercent.AutoSize = True
        Me.lblPercent.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPercent.Enabled = False
        Me.lblPercent.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercent.Location = New System.Drawing.Point(561, 24)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.Size = New System.Drawing.Size(20, 13)
        Me.lblPercent.TabIndex = 4
        Me.lblPercent.Tag = "0"
        Me.lblPercent.Text = "%"
        '
        'txtDiscount
        '
        Me.txtDiscount.BackColor = System.Drawing.Color.White
        Me.txtDiscount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDiscount.Enabled = False
        Me.txtDiscount.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDiscount.Location = New System.Drawing.Point(517, 18)
        Me.txtDiscount.MaxLength = 5
        Me.txtDiscount.Name = "txtDiscount"
        Me.txtDiscount.Size = New System.Drawing.Size(38, 25)
        Me.txtDiscount.TabIndex = 3
        Me.txtDiscount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtUnitPrice
        '
        Me.txtUnitPrice.BackColor = System.Drawing.Color.White
        Me.txtUnitPrice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUnitPrice.Enabled = False
        Me.txtUnitPrice.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUnitPrice.Location = New System.Drawing.Point(460, 18)
        Me.txtUnitPrice.MaxLength = 9
        Me.txtUnitPrice.Name = "txtUnitPrice"
        Me.txtUnitPrice.Size = New System.Drawing.Size(55, 25)
        Me.txtUnitPrice.TabIndex = 2
        Me.txtUnitPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbMenuItem
        '
        Me.cmbMenuItem.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbMenuItem.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbMenuItem.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbMenuItem.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMenuItem.FormattingEnabled = True
        Me.cmbMenuItem.Location = New System.Drawing.Point(3, 16)
        Me.cmbMenuItem.Name = "cmbMenuItem"
        Me.cmbMenuItem.Size = New System.Drawing.Size(403, 28)
        Me.cmbMenuItem.TabIndex = 0
        '
        'txtItemQuantity
        '
        Me.txtItemQuantity.BackColor = System.Drawing.Color.White
        Me.txtItemQuantity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtItemQuantity.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemQuantity.Location = New System.Drawing.Point(412, 18)
        Me.txtItemQuantity.MaxLength = 5
        Me.txtItemQuantity.Name = "txtItemQuantity"
        Me.txtItemQuantity.Size = New System.Drawing.Size(46, 25)
        Me.txtItemQuantity.TabIndex = 1
        Me.txtItemQuantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNetAmountCaption
        '
        Me.lblNetAmountCaption.BackColor = System.Drawing.Color.Silver
        Me.lblNetAmountCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNetAmountCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNetAmountCaption.ForeColor = System.Drawing.Color.White
        Me.lblNetAmountCaption.Location = New System.Drawing.Point(805, 36)
        Me.lblNetAmountCaption.Name = "lblNetAmountCaption"
        Me.lblNetAmountCaption.Size = New System.Drawing.Size(98, 24)
        Me.lblNetAmountCaption.TabIndex = 9
        Me.lblNetAmountCaption.Text = "Amount"
        Me.lblNetAmountCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDiscountCaption
        '
        Me.lblDiscountCaption.BackColor = System.Drawing.Color.Silver
        Me.lblDiscountCaption.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDiscountCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscountCaption.ForeColor = System.Drawing.Color.White
        Me.lblDiscountCaption.Location = New System.Drawing.Point(542, 12)
        Me.lblDiscountCaption.Name = "lblDiscountCaption"
        Me.lblDiscountCaption.Size = New System.Drawing.Size(66, 24)
        Me.lblDiscountCaption.TabIndex = 8
        Me.lblDiscountCaption.Text = "Discount"
        Me.lblDiscountCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblDiscountCaption, "Apply Discount [Ctrl + D]")
        '
        'lblSCCaption
        '
        Me.lblSCCaption.BackColor = System.Drawing.Color.Silver
        Me.lblSCCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSCCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSCCaption.ForeColor = System.Drawing.Color.White
        Me.lblSCCaption.Location = New System.Drawing.Point(735, 36)
        Me.lblSCCaption.Name = "lblSCCaption"
        Me.lblSCCaption.Size = New System.Drawing.Size(66, 24)
        Me.lblSCCaption.TabIndex = 7
        Me.lblSCCaption.Text = "SC"
        Me.lblSCCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSTCaption
        '
        Me.lblSTCaption.BackColor = System.Drawing.Color.Silver
        Me.lblSTCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSTCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTCaption.ForeColor = System.Drawing.Color.White
        Me.lblSTCaption.Location = New System.Drawing.Point(668, 36)
        Me.lblSTCaption.Name = "lblSTCaption"
        Me.lblSTCaption.Size = New System.Drawing.Size(66, 24)
        Me.lblSTCaption.TabIndex = 6
        Me.lblSTCaption.Text = "ST"
        Me.lblSTCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVATCaption
        '
        Me.lblVATCaption.BackColor = System.Drawing.Color.Silver
        Me.lblVATCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVATCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVATCaption.ForeColor = System.Drawing.Color.White
        Me.lblVATCaption.Location = New System.Drawing.Point(601, 36)
        Me.lblVATCaption.Name = "lblVATCaption"
        Me.lblVATCaption.Size = New System.Drawing.Size(66, 24)
        Me.lblVATCaption.TabIndex = 5
        Me.lblVATCaption.Text = "VAT"
        Me.lblVATCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUnitPriceCaption
        '
        Me.lblUnitPriceCaption.BackColor = System.Drawing.Color.Silver
        Me.lblUnitPriceCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnitPriceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnitPriceCaption.ForeColor = System.Drawing.Color.White
        Me.lblUnitPriceCaption.Location = New System.Drawing.Point(478, 36)
        Me.lblUnitPriceCaption.Name = "lblUnitPriceCaption"
        Me.lblUnitPriceCaption.Size = New System.Drawing.Size(58, 24)
        Me.lblUnitPriceCaption.TabIndex = 4
        Me.lblUnitPriceCaption.Text = "Price  "
        Me.lblUnitPriceCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblQuantityCaption
        '
        Me.lblQuantityCaption.BackColor = System.Drawing.Color.Silver
        Me.lblQuantityCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQuantityCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuantityCaption.ForeColor = System.Drawing.Color.White
        Me.lblQuantityCaption.Location = New System.Drawing.Point(429, 36)
        Me.lblQuantityCaption.Name = "lblQuantityCaption"
        Me.lblQuantityCaption.Size = New System.Drawing.Size(48, 24)
        Me.lblQuantityCaption.TabIndex = 3
        Me.lblQuantityCaption.Text = "Qty  "
        Me.lblQuantityCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblItemNameCaption
        '
        Me.lblItemNameCaption.BackColor = System.Drawing.Color.Silver
        Me.lblItemNameCaption.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblItemNameCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemNameCaption.ForeColor = System.Drawing.Color.White
        Me.lblItemNameCaption.Location = New System.Drawing.Point(120, 36)
        Me.lblItemNameCaption.Name = "lblItemNameCaption"
        Me.lblItemNameCaption.Size = New System.Drawing.Size(308, 24)
        Me.lblItemNameCaption.TabIndex = 2
        Me.lblItemNameCaption.Text = "Particulars [ 0 - 0 ]"
        Me.lblItemNameCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblItemCodeCaption
        '
        Me.lblItemCodeCaption.BackColor = System.Drawing.Color.Silver
        Me.lblItemCodeCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblItemCodeCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemCodeCaption.ForeColor = System.Drawing.Color.White
        Me.lblItemCodeCaption.Location = New System.Drawing.Point(22, 36)
        Me.lblItemCodeCaption.Name = "lblItemCodeCaption"
        Me.lblItemCodeCaption.Size = New System.Drawing.Size(97, 24)
        Me.lblItemCodeCaption.TabIndex = 1
        Me.lblItemCodeCaption.Text = "Code"
        Me.lblItemCodeCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgvInvoiceDetails
        '
        Me.dgvInvoiceDetails.AllowUserToAddRows = False
        Me.dgvInvoiceDetails.AllowUserToDeleteRows = False
        Me.dgvInvoiceDetails.AllowUserToResizeColumns = False
        Me.dgvInvoiceDetails.AllowUserToResizeRows = False
        Me.dgvInvoiceDetails.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvInvoiceDetails.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvInvoiceDetails.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvInvoiceDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvInvoiceDetails.ColumnHeadersVisible = False
        Me.dgvInvoiceDetails.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colInvoiceAutoID, Me.colItemCode, Me.colFullItemName, Me.colItemQuantity, Me.colItemPrice, Me.colItemAmount, Me.colDiscountAmount, Me.colVATAmount, Me.colServiceTaxAmount, Me.colServiceChargeAmount, Me.colDiscountPercentage, Me.colItemNetAmount, Me.colOTStatusID, Me.colOTStatusColor})
        Me.dgvInvoiceDetails.Cursor = System.Windows.Forms.Cursors.Hand
        Me.dgvInvoiceDetails.Location = New System.Drawing.Point(22, 61)
        Me.dgvInvoiceDetails.MultiSelect = False
        Me.dgvInvoiceDetails.Name = "dgvInvoiceDetails"
        Me.dgvInvoiceDetails.ReadOnly = True
        Me.dgvInvoiceDetails.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvInvoiceDetails.RowHeadersVisible = False
        Me.dgvInvoiceDetails.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvInvoiceDetails.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvInvoiceDetails.Size = New System.Drawing.Size(881, 297)
        Me.dgvInvoiceDetails.TabIndex = 0
        Me.dgvInvoiceDetails.TabStop = False
        '
        'colInvoiceAutoID
        '
        Me.colInvoiceAutoID.DataPropertyName = "InvoiceAutoID"
        Me.colInvoiceAutoID.HeaderText = "InvoiceAutoID"
        Me.colInvoiceAutoID.Name = "colInvoiceAutoID"
        Me.colInvoiceAutoID.ReadOnly = True
        Me.colInvoiceAutoID.Visible = False
        '
        'colItemCode
        '
        Me.colItemCode.DataPropertyName = "ItemCode"
        Me.colItemCode.HeaderText = "ItemCode"
        Me.colItemCode.Name = "colItemCode"
        Me.colItemCode.ReadOnly = True
        Me.colItemCode.Width = 97
        '
        'colFullItemName
        '
        Me.colFullItemName.DataPropertyName = "FullItemName"
        Me.colFullItemName.HeaderText = "FullItemName"
        Me.colFullItemName.Name = "colFullItemName"
        Me.colFullItemName.ReadOnly = True
        Me.colFullItemName.Width = 308
        '
        'colItemQuantity
        '
        Me.colItemQuantity.DataPropertyName = "ItemQuantity"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colItemQuantity.DefaultCellStyle = DataGridViewCellStyle1
        Me.colItemQuantity.HeaderText = "ItemQuantity"
        Me.colItemQuantity.Name = "colItemQuantity"
        Me.colItemQuantity.ReadOnly = True
        Me.colItemQuantity.Width = 49
        '
        'colItemPrice
        '
        Me.colItemPrice.DataPropertyName = "ItemPrice"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colItemPrice.DefaultCellStyle = DataGridViewCellStyle2
        Me.colItemPrice.HeaderText = "ItemPrice"
        Me.colItemPrice.Name = "colItemPrice"
        Me.colItemPrice.ReadOnly = True
        Me.colItemPrice.Width = 59
        '
        'colItemAmount
        '
        Me.colItemAmount.DataPropertyName = "ItemAmount"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colItemAmount.DefaultCellStyle = DataGridViewCellStyle3
        Me.colItemAmount.HeaderText = "ItemAmount"
        Me.colItemAmount.Name = "colItemAmount"
        Me.colItemAmount.ReadOnly = True
        Me.colItemAmount.Visible = False
        Me.colItemAmount.Width = 92
        '
        'colDiscountAmount
        '
        Me.colDiscountAmount.DataPropertyName = "DiscountAmount"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "##,##,##,##0.00"
        Me.colDiscountAmount.DefaultCellStyle = DataGridViewCellStyle4
        Me.colDiscountAmount.HeaderText = "DiscountAmount"
        Me.colDiscountAmount.Name = "colDiscountAmount"
        Me.colDiscountAmount.ReadOnly = True
        Me.colDiscountAmount.Width = 67
        '
        'colVATAmount
        '
        Me.colVATAmount.DataPropertyName = "VATAmount"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "##,##,##,##0.00"
        Me.colVATAmount.DefaultCellStyle = DataGridViewCellStyle5
        Me.colVATAmount.HeaderText = "VATAmount"
        Me.colVATAmount.Name = "colVATAmount"
        Me.colVATAmount.ReadOnly = True
        Me.colVATAmount.Width = 67
        '
        'colServiceTaxAmount
        '
        Me.colServiceTaxAmount.DataPropertyName = "ServiceTaxAmount"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "##,##,##,##0.00"
        Me.colServiceTaxAmount.DefaultCellStyle = DataGridViewCellStyle6
        Me.colServiceTaxAmount.HeaderText = "ServiceTaxAmount"
        Me.colServiceTaxAmount.Name = "colServiceTaxAmount"
        Me.colServiceTaxAmount.ReadOnly = True
        Me.colServiceTaxAmount.Width = 67
        '
        'colServiceChargeAmount
        '
        Me.colServiceChargeAmount.DataPropertyName = "ServiceChargeAmount"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "##,##,##,##0.00"
        Me.colServiceChargeAmount.DefaultCellStyle = DataGridViewCellStyle7
        Me.colServiceChargeAmount.HeaderText = "ServiceChargeAmount"
        Me.colServiceChargeAmount.Name = "colServiceChargeAmount"
        Me.colServiceChargeAmount.ReadOnly = True
        Me.colServiceChargeAmount.Width = 67
        '
        'colDiscountPercentage
        '
        Me.colDiscountPercentage.DataPropertyName = "DiscountPercentage"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colDiscountPercentage.DefaultCellStyle = DataGridViewCellStyle8
        Me.colDiscountPercentage.HeaderText = "DiscountPercentage"
        Me.colDiscountPercentage.Name = "colDiscountPercentage"
        Me.colDiscountPercentage.ReadOnly = True
        Me.colDiscountPercentage.Visible = False
        Me.colDiscountPercentage.Width = 53
        '
        'colItemNetAmount
        '
        Me.colItemNetAmount.DataPropertyName = "ItemNetAmount"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "##,##,##,##0.00"
        Me.colItemNetAmount.DefaultCellStyle = DataGridViewCellStyle9
        Me.colItemNetAmount.HeaderText = "ItemNetAmount"
        Me.colItemNetAmount.Name = "colItemNetAmount"
        Me.colItemNetAmount.ReadOnly = True
        Me.colItemNetAmount.Width = 99
        '
        'colOTStatusID
        '
        Me.colOTStatusID.DataPropertyName = "OTStatusID"
        Me.colOTStatusID.HeaderText = "OTStatusID"
        Me.colOTStatusID.Name = "colOTStatusID"
        Me.colOTStatusID.ReadOnly = True
        Me.colOTStatusID.Visible = False
        '
        'colOTStatusColor
        '
        Me.colOTStatusColor.DataPropertyName = "OTStatusColor"
        Me.colOTStatusColor.HeaderText = "OTStatusColor"
        Me.colOTStatusColor.Name = "colOTStatusColor"
        Me.colOTStatusColor.ReadOnly = True
        Me.colOTStatusColor.Visible = False
        '
        'tmrPOS
        '
        Me.tmrPOS.Interval = 180000
        '
        'pnlSpacer4
        '
        Me.pnlSpacer4.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer4.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSpacer4.Location = New System.Drawing.Point(0, 80)
        Me.pnlSpacer4.Name = "pnlSpacer4"
        Me.pnlSpacer4.Size = New System.Drawing.Size(25, 602)
        Me.pnlSpacer4.TabIndex = 17
        '
        'pnlSpacer1
        '
        Me.pnlSpacer1.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer1.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer1.Location = New System.Drawing.Point(1005, 80)
        Me.pnlSpacer1.Name = "pnlSpacer1"
        Me.pnlSpacer1.Size = New System.Drawing.Size(25, 602)
        Me.pnlSpacer1.TabIndex = 18
        '
        'frmPOSClassic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1030, 752)
        Me.Controls.Add(Me.pnlInvoice)
        Me.Controls.Add(Me.pnlInvoiceHeader)
        Me.Controls.Add(Me.pnlSpacer1)
        Me.Controls.Add(Me.pnlSpacer4)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.pnlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmPOSClassic"
        Me.Text = "POS Billing"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlTop.ResumeLayout(False)
        Me.pnlSalePoint.ResumeLayout(False)
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlInvoiceHeader.ResumeLayout(False)
        CType(Me.picMember, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picGroupUngroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHomeDelivery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFooter.ResumeLayout(False)
        Me.pnlIcons.ResumeLayout(False)
        Me.cmsPOS.ResumeLayout(False)
        Me.pnlInvoice.ResumeLayout(False)
        Me.pnlContent.ResumeLayout(False)
        Me.pnlContent.PerformLayout()
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        CType(Me.dgvInvoiceDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
