Partial Class NewPOS
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewPOS))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblSalePointPageUp = New System.Windows.Forms.Label
        Me.lblSalePointPageDown = New System.Windows.Forms.Label
        Me.lblAddSalePoint = New System.Windows.Forms.Label
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.lblLayoutView = New System.Windows.Forms.Label
        Me.pnlSpacer2 = New System.Windows.Forms.Panel
        Me.pnlItemGroup = New System.Windows.Forms.Panel
        Me.lblIGNDown = New System.Windows.Forms.Label
        Me.lblFavoriteItems = New System.Windows.Forms.Label
        Me.cmsFavorite = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmManageFavorite = New System.Windows.Forms.ToolStripMenuItem
        Me.lblIGNUp = New System.Windows.Forms.Label
        Me.pnlSpacer1 = New System.Windows.Forms.Panel
        Me.pnlSpacer5 = New System.Windows.Forms.Panel
        Me.pnlSpacer4 = New System.Windows.Forms.Panel
        Me.pnlCanvas = New System.Windows.Forms.Panel
        Me.pnlItemMenu = New System.Windows.Forms.Panel
        Me.pnlNavigate = New System.Windows.Forms.Panel
        Me.lblDeleteOrderTicket = New System.Windows.Forms.Label
        Me.lblNavigatePrevious = New System.Windows.Forms.Label
        Me.lblNavigateUp = New System.Windows.Forms.Label
        Me.lblNavigateNext = New System.Windows.Forms.Label
        Me.lblIncreaseQuantity = New System.Windows.Forms.Label
        Me.lblMenuItemQuantity = New System.Windows.Forms.Label
        Me.lblDecreaseQuantity = New System.Windows.Forms.Label
        Me.pnlSpacer3 = New System.Windows.Forms.Panel
        Me.pnlInvoice = New System.Windows.Forms.Panel
        Me.dgvInvoiceDetails = New System.Windows.Forms.DataGridView
        Me.colFullItemName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colItemPrice = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colItemQuantity = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colInvoiceAutoID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colItemAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colOTStatusID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colOTStatusColor = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.pnlInvoiceH = New System.Windows.Forms.Panel
        Me.lblParticulars = New System.Windows.Forms.Label
        Me.lblItemPrice = New System.Windows.Forms.Label
        Me.lblItemQuantity = New System.Windows.Forms.Label
        Me.pnlManualInput = New System.Windows.Forms.Panel
        Me.txtItemCode = New System.Windows.Forms.TextBox
        Me.cmbMenuItem = New System.Windows.Forms.ComboBox
        Me.txtItemQuantity = New System.Windows.Forms.TextBox
        Me.pnlSpacer6 = New System.Windows.Forms.Panel
        Me.pnlInvoiceHeader = New System.Windows.Forms.Panel
        Me.picSalePerson = New System.Windows.Forms.PictureBox
        Me.picGroupUngroup = New System.Windows.Forms.PictureBox
        Me.picHomeDelivery = New System.Windows.Forms.PictureBox
        Me.picReservation = New System.Windows.Forms.PictureBox
        Me.pnlSalePoint = New System.Windows.Forms.Panel
        Me.lblSelectedSalePoint = New System.Windows.Forms.Label
        Me.lblSelectedSection = New System.Windows.Forms.Label
        Me.pnlAmount = New System.Windows.Forms.Panel
        Me.lblCheckInDateTime = New System.Windows.Forms.Label
        Me.lblNetPay = New System.Windows.Forms.Label
        Me.pnlFooter = New System.Windows.Forms.Panel
        Me.pnlIcons = New System.Windows.Forms.Panel
        Me.lblRefresh = New System.Windows.Forms.Label
        Me.cmsPOS = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmSetRefreshTime = New System.Windows.Forms.ToolStripMenuItem
        Me.lblManageSalePerson = New System.Windows.Forms.Label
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
        Me.ttPOS = New System.Windows.Forms.ToolTip(Me.components)
        Me.ttBalloon = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrPOS = New System.Windows.Forms.Timer(Me.components)
        Me.pnlTop.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlItemGroup.SuspendLayout()
        Me.cmsFavorite.SuspendLayout()
        Me.pnlCanvas.SuspendLayout()
        Me.pnlNavigate.SuspendLayout()
        Me.pnlInvoice.SuspendLayout()
        CType(Me.dgvInvoiceDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlInvoiceH.SuspendLayout()
        Me.pnlManualInput.SuspendLayout()
        Me.pnlInvoiceHeader.SuspendLayout()
        CType(Me.picSalePerson, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picGroupUngroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHomeDelivery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picReservation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSalePoint.SuspendLayout()
        Me.pnlAmount.SuspendLayout()
        Me.pnlFooter.SuspendLayout()
        Me.pnlIcons.SuspendLayout()
        Me.cmsPOS.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.Transparent
        Me.pnlTop.Controls.Add(Me.lblSalePointPageUp)
        Me.pnlTop.Controls.Add(Me.lblSalePointPageDown)
        Me.pnlTop.Controls.Add(Me.lblAddSalePoint)
        Me.pnlTop.Controls.Add(Me.picLogo)
        Me.pnlTop.Controls.Add(Me.lblLayoutView)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1030, 80)
        Me.pnlTop.TabIndex = 9
        '
        'lblSalePointPageUp
        '
        Me.lblSalePointPageUp.BackColor = System.Drawing.Color.Transparent
        Me.lblSalePointPageUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSalePointPageUp.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSalePointPageUp.Image = My.Resources.Resources.navigate_left
        Me.lblSalePointPageUp.Location = New System.Drawing.Point(60, 0)
        Me.lblSalePointPageUp.Name = "lblSalePointPageUp"
        Me.lblSalePointPageUp.Size = New System.Drawing.Size(60, 80)
        Me.lblSalePointPageUp.TabIndex = 5
        Me.lblSalePointPageUp.Tag = "1"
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
        Me.lblSalePointPageDown.TabIndex = 16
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
        Me.lblAddSalePoint.TabIndex = 17
        Me.lblAddSalePoint.Tag = "-1"
        Me.ttPOS.SetToolTip(Me.lblAddSalePoint, "Add Dynamic Sale Point [Ctrl + Insert]")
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
        'lblLayoutView
        '
        Me.lblLayoutView.BackColor = System.Drawing.Color.Transparent
        Me.lblLayoutView.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLayoutView.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLayoutView.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayoutView.ForeColor = System.Drawing.Color.White
        Me.lblLayoutView.Image = My.Resources.Resources.ch2
        Me.lblLayoutView.Location = New System.Drawing.Point(0, 0)
        Me.lblLayoutView.Name = "lblLayoutView"
        Me.lblLayoutView.Size = New System.Drawing.Size(60, 80)
        Me.lblLayoutView.TabIndex = 4
        Me.lblLayoutView.Text = "10"
        Me.lblLayoutView.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblLayoutView, "Select Sale Point [ F2 ]")
        '
        'pnlSpacer2
        '
        Me.pnlSpacer2.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer2.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer2.Location = New System.Drawing.Point(930, 80)
        Me.pnlSpacer2.Name = "pnlSpacer2"
        Me.pnlSpacer2.Size = New System.Drawing.Size(25, 592)
        Me.pnlSpacer2.TabIndex = 10
        '
        'pnlItemGroup
        '
        Me.pnlItemGroup.BackColor = System.Drawing.Color.Transparent
        Me.pnlItemGroup.Controls.Add(Me.lblIGNDown)
        Me.pnlItemGroup.Controls.Add(Me.lblFavoriteItems)
        Me.pnlItemGroup.Controls.Add(Me.lblIGNUp)
        Me.pnlItemGroup.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlItemGroup.Location = New System.Drawing.Point(955, 80)
        Me.pnlItemGroup.Name = "pnlItemGroup"
        Me.pnlItemGroup.Size = New System.Drawing.Size(50, 592)
        Me.pnlItemGroup.TabIndex = 11
        '
        'lblIGNDown
        '
        Me.lblIGNDown.BackColor = System.Drawing.Color.Transparent
        Me.lblIGNDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblIGNDown.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblIGNDown.Image = My.Resources.Resources.navigate_down
        Me.lblIGNDown.Location = New System.Drawing.Point(0, 472)
        Me.lblIGNDown.Name = "lblIGNDown"
        Me.lblIGNDown.Size = New System.Drawing.Size(50, 60)
        Me.lblIGNDown.TabIndex = 1
        '
        'lblFavoriteItems
        '
        Me.lblFavoriteItems.BackColor = System.Drawing.Color.Transparent
        Me.lblFavoriteItems.ContextMenuStrip = Me.cmsFavorite
        Me.lblFavoriteItems.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFavoriteItems.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblFavoriteItems.Image = My.Resources.Resources.star
        Me.lblFavoriteItems.Location = New System.Drawing.Point(0, 532)
        Me.lblFavoriteItems.Name = "lblFavoriteItems"
        Me.lblFavoriteItems.Size = New System.Drawing.Size(50, 60)
        Me.lblFavoriteItems.TabIndex = 2
        Me.ttPOS.SetToolTip(Me.lblFavoriteItems, "Favorite Items [F9]")
        '
        'cmsFavorite
        '
        Me.cmsFavorite.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmManageFavorite})
        Me.cmsFavorite.Name = "cmsFavorite"
        Me.cmsFavorite.Size = New System.Drawing.Size(251, 26)
        '
        'tsmManageFavorite
        '
        Me.tsmManageFavorite.Name = "tsmManageFavorite"
        Me.tsmManageFavorite.Size = New System.Drawing.Size(250, 22)
        Me.tsmManageFavorite.Text = "Manage Favorite Items [Ctrl + F9]"
        '
        'lblIGNUp
        '
        Me.lblIGNUp.BackColor = System.Drawing.Color.Transparent
        Me.lblIGNUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblIGNUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblIGNUp.Image = My.Resources.Resources.navigate_up
        Me.lblIGNUp.Location = New System.Drawing.Point(0, 0)
        Me.lblIGNUp.Name = "lblIGNUp"
        Me.lblIGNUp.Size = New System.Drawing.Size(50, 60)
        Me.lblIGNUp.TabIndex = 0
        '
        'pnlSpacer1
        '
        Me.pnlSpacer1.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer1.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer1.Location = New System.Drawing.Point(1005, 80)
        Me.pnlSpacer1.Name = "pnlSpacer1"
        Me.pnlSpacer1.Size = New System.Drawing.Size(25, 592)
        Me.pnlSpacer1.TabIndex = 12
        '
        'pnlSpacer5
        '
        Me.pnlSpacer5.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSpacer5.Location = New System.Drawing.Point(0, 672)
        Me.pnlSpacer5.Name = "pnlSpacer5"
        Me.pnlSpacer5.Size = New System.Drawing.Size(1030, 10)
        Me.pnlSpacer5.TabIndex = 13
        '
        'pnlSpacer4
        '
        Me.pnlSpacer4.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer4.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSpacer4.Location = New System.Drawing.Point(0, 80)
        Me.pnlSpacer4.Name = "pnlSpacer4"
        Me.pnlSpacer4.Size = New System.Drawing.Size(25, 592)
        Me.pnlSpacer4.TabIndex = 14
        '
        'pnlCanvas
        '
        Me.pnlCanvas.BackColor = System.Drawing.Color.Transparent
        Me.pnlCanvas.Controls.Add(Me.pnlItemMenu)
        Me.pnlCanvas.Controls.Add(Me.pnlNavigate)
        Me.pnlCanvas.Controls.Add(Me.pnlSpacer3)
        Me.pnlCanvas.Controls.Add(Me.pnlInvoice)
        Me.pnlCanvas.Controls.Add(Me.pnlSpacer6)
        Me.pnlCanvas.Controls.Add(Me.pnlInvoiceHeader)
        Me.pnlCanvas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCanvas.Location = New System.Drawing.Point(25, 80)
        Me.pnlCanvas.Name = "pnlCanvas"
        Me.pnlCanvas.Size = New System.Drawing.Size(905, 592)
        Me.pnlCanvas.TabIndex = 15
        '
        'pnlItemMenu
        '
        Me.pnlItemMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlItemMenu.Location = New System.Drawing.Point(360, 85)
        Me.pnlItemMenu.Name = "pnlItemMenu"
        Me.pnlItemMenu.Size = New System.Drawing.Size(545, 427)
        Me.pnlItemMenu.TabIndex = 4
        '
        'pnlNavigate
        '
        Me.pnlNavigate.Controls.Add(Me.lblDeleteOrderTicket)
        Me.pnlNavigate.Controls.Add(Me.lblNavigatePrevious)
        Me.pnlNavigate.Controls.Add(Me.lblNavigateUp)
        Me.pnlNavigate.Controls.Add(Me.lblNavigateNext)
        Me.pnlNavigate.Controls.Add(Me.lblIncreaseQuantity)
        Me.pnlNavigate.Controls.Add(Me.lblMenuItemQuantity)
        Me.pnlNavigate.Controls.Add(Me.lblDecreaseQuantity)
        Me.pnlNavigate.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlNavigate.Location = New System.Drawing.Point(360, 512)
        Me.pnlNavigate.Name = "pnlNavigate"
        Me.pnlNavigate.Size = New System.Drawing.Size(545, 80)
        Me.pnlNavigate.TabIndex = 5
        '
        'lblDeleteOrderTicket
        '
        Me.lblDeleteOrderTicket.AllowDrop = True
        Me.lblDeleteOrderTicket.BackColor = System.Drawing.Color.Transparent
        Me.lblDeleteOrderTicket.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDeleteOrderTicket.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDeleteOrderTicket.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblDeleteOrderTicket.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblDeleteOrderTicket.Image = My.Resources.Resources.BoxRed
        Me.lblDeleteOrderTicket.Location = New System.Drawing.Point(180, 0)
        Me.lblDeleteOrderTicket.Name = "lblDeleteOrderTicket"
        Me.lblDeleteOrderTicket.Size = New System.Drawing.Size(60, 80)
        Me.lblDeleteOrderTicket.TabIndex = 15
        Me.lblDeleteOrderTicket.Tag = "x"
        Me.lblDeleteOrderTicket.Text = "x"
        Me.lblDeleteOrderTicket.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblDeleteOrderTicket, "Cancel Order Ticket [Ctrl + X]")
        '
        'lblNavigatePrevious
        '
        Me.lblNavigatePrevious.BackColor = System.Drawing.Color.Transparent
        Me.lblNavigatePrevious.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNavigatePrevious.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblNavigatePrevious.Font = New System.Drawing.Font("Webdings", 39.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblNavigatePrevious.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblNavigatePrevious.Location = New System.Drawing.Point(365, 0)
        Me.lblNavigatePrevious.Name = "lblNavigatePrevious"
        Me.lblNavigatePrevious.Size = New System.Drawing.Size(60, 80)
        Me.lblNavigatePrevious.TabIndex = 8
        Me.lblNavigatePrevious.Text = "3"
        Me.lblNavigatePrevious.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNavigateUp
        '
        Me.lblNavigateUp.BackColor = System.Drawing.Color.Transparent
        Me.lblNavigateUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNavigateUp.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblNavigateUp.Font = New System.Drawing.Font("Webdings", 39.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblNavigateUp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblNavigateUp.Location = New System.Drawing.Point(425, 0)
        Me.lblNavigateUp.Name = "lblNavigateUp"
        Me.lblNavigateUp.Size = New System.Drawing.Size(60, 80)
        Me.lblNavigateUp.TabIndex = 9
        Me.lblNavigateUp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNavigateNext
        '
        Me.lblNavigateNext.BackColor = System.Drawing.Color.Transparent
        Me.lblNavigateNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNavigateNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblNavigateNext.Font = New System.Drawing.Font("Webdings", 39.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblNavigateNext.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblNavigateNext.Location = New System.Drawing.Point(485, 0)
        Me.lblNavigateNext.Name = "lblNavigateNext"
        Me.lblNavigateNext.Size = New System.Drawing.Size(60, 80)
        Me.lblNavigateNext.TabIndex = 10
        Me.lblNavigateNext.Text = "4"
        Me.lblNavigateNext.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIncreaseQuantity
        '
        Me.lblIncreaseQuantity.BackColor = System.Drawing.Color.Transparent
        Me.lblIncreaseQuantity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblIncreaseQuantity.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblIncreaseQuantity.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblIncreaseQuantity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblIncreaseQuantity.Image = CType(resources.GetObject("lblIncreaseQuantity.Image"), System.Drawing.Image)
        Me.lblIncreaseQuantity.Location = New System.Drawing.Point(120, 0)
        Me.lblIncreaseQuantity.Name = "lblIncreaseQuantity"
        Me.lblIncreaseQuantity.Size = New System.Drawing.Size(60, 80)
        Me.lblIncreaseQuantity.TabIndex = 13
        Me.lblIncreaseQuantity.Tag = "+1"
        Me.lblIncreaseQuantity.Text = "+"
        Me.lblIncreaseQuantity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMenuItemQuantity
        '
        Me.lblMenuItemQuantity.BackColor = System.Drawing.Color.Transparent
        Me.lblMenuItemQuantity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMenuItemQuantity.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblMenuItemQuantity.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblMenuItemQuantity.ForeColor = System.Drawing.Color.White
        Me.lblMenuItemQuantity.Location = New System.Drawing.Point(60, 0)
        Me.lblMenuItemQuantity.Name = "lblMenuItemQuantity"
        Me.lblMenuItemQuantity.Size = New System.Drawing.Size(60, 80)
        Me.lblMenuItemQuantity.TabIndex = 12
        Me.lblMenuItemQuantity.Text = "1"
        Me.lblMenuItemQuantity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblMenuItemQuantity, "Change Quantity for Selected Item [Ctrl + L]")
        '
        'lblDecreaseQuantity
        '
        Me.lblDecreaseQuantity.BackColor = System.Drawing.Color.Transparent
        Me.lblDecreaseQuantity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDecreaseQuantity.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDecreaseQuantity.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold)
        Me.lblDecreaseQuantity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDecreaseQuantity.Image = My.Resources.Resources.BoxYellow
        Me.lblDecreaseQuantity.Location = New System.Drawing.Point(0, 0)
        Me.lblDecreaseQuantity.Name = "lblDecreaseQuantity"
        Me.lblDecreaseQuantity.Size = New System.Drawing.Size(60, 80)
        Me.lblDecreaseQuantity.TabIndex = 11
        Me.lblDecreaseQuantity.Tag = "-1"
        Me.lblDecreaseQuantity.Text = "-"
        Me.lblDecreaseQuantity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSpacer3
        '
        Me.pnlSpacer3.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSpacer3.Location = New System.Drawing.Point(350, 85)
        Me.pnlSpacer3.Name = "pnlSpacer3"
        Me.pnlSpacer3.Size = New System.Drawing.Size(10, 507)
        Me.pnlSpacer3.TabIndex = 3
        '
        'pnlInvoice
        '
        Me.pnlInvoice.BackColor = System.Drawing.Color.White
        Me.pnlInvoice.Controls.Add(Me.dgvInvoiceDetails)
        Me.pnlInvoice.Controls.Add(Me.pnlInvoiceH)
        Me.pnlInvoice.Controls.Add(Me.pnlManualInput)
        Me.pnlInvoice.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlInvoice.Location = New System.Drawing.Point(0, 85)
        Me.pnlInvoice.Name = "pnlInvoice"
        Me.pnlInvoice.Size = New System.Drawing.Size(350, 507)
        Me.pnlInvoice.TabIndex = 2
        '
        'dgvInvoiceDetails
        '
        Me.dgvInvoiceDetails.AllowDrop = True
        Me.dgvInvoiceDetails.AllowUserToAddRows = False
        Me.dgvInvoiceDetails.AllowUserToDeleteRows = False
        Me.dgvInvoiceDetails.AllowUserToResizeColumns = False
        Me.dgvInvoiceDetails.AllowUserToResizeRows = False
        Me.dgvInvoiceDetails.BackgroundColor = System.Drawing.SystemColors.ActiveCaption
        Me.dgvInvoiceDetails.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvInvoiceDetails.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvInvoiceDetails.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvInvoiceDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvInvoiceDetails.ColumnHeadersVisible = False
        Me.dgvInvoiceDetails.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFullItemName, Me.colItemPrice, Me.colItemQuantity, Me.colInvoiceAutoID, Me.colItemAmount, Me.colOTStatusID, Me.colOTStatusColor})
        Me.dgvInvoiceDetails.Cursor = System.Windows.Forms.Cursors.Hand
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvInvoiceDetails.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvInvoiceDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvInvoiceDetails.EnableHeadersVisualStyles = False
        Me.dgvInvoiceDetails.Location = New System.Drawing.Point(0, 30)
        Me.dgvInvoiceDetails.Name = "dgvInvoiceDetails"
        Me.dgvInvoiceDetails.ReadOnly = True
        Me.dgvInvoiceDetails.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvInvoiceDetails.RowHeadersVisible = False
        Me.dgvInvoiceDetails.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvInvoiceDetails.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvInvoiceDetails.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvInvoiceDetails.Size = New System.Drawing.Size(350, 439)
        Me.dgvInvoiceDetails.TabIndex = 5
        Me.dgvInvoiceDetails.TabStop = False
        Me.dgvInvoiceDetails.Tag = ""
        '
        'colFullItemName
        '
        Me.colFullItemName.DataPropertyName = "FullItemName"
        Me.colFullItemName.HeaderText = "FullItemName"
        Me.colFullItemName.Name = "colFullItemName"
        Me.colFullItemName.ReadOnly = True
        '
        'colItemPrice
        '
        Me.colItemPrice.DataPropertyName = "ItemPrice"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colItemPrice.DefaultCellStyle = DataGridViewCellStyle2
        Me.colItemPrice.HeaderText = "ItemPrice"
        Me.colItemPrice.Name = "colItemPrice"
        Me.colItemPrice.ReadOnly = True
        '
        'colItemQuantity
        '
        Me.colItemQuantity.DataPropertyName = "ItemQuantity"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colItemQuantity.DefaultCellStyle = DataGridViewCellStyle3
        Me.colItemQuantity.HeaderText = "ItemQuantity"
        Me.colItemQuantity.Name = "colItemQuantity"
        Me.colItemQuantity.ReadOnly = True
        '
        'colInvoiceAutoID
        '
        Me.colInvoiceAutoID.DataPropertyName = "InvoiceAutoID"
        Me.colInvoiceAutoID.HeaderText = "InvoiceAutoID"
        Me.colInvoiceAutoID.Name = "colInvoiceAutoID"
        Me.colInvoiceAutoID.ReadOnly = True
        Me.colInvoiceAutoID.Visible = False
        '
        'colItemAmount
        '
        Me.colItemAmount.DataPropertyName = "ItemAmount"
        Me.colItemAmount.HeaderText = "ItemAmount"
        Me.colItemAmount.Name = "colItemAmount"
        Me.colItemAmount.ReadOnly = True
        Me.colItemAmount.Visible = False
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
        'pnlInvoiceH
        '
        Me.pnlInvoiceH.Controls.Add(Me.lblParticulars)
        Me.pnlInvoiceH.Controls.Add(Me.lblItemPrice)
        Me.pnlInvoiceH.Controls.Add(Me.lblItemQuantity)
        Me.pnlInvoiceH.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlInvoiceH.Location = New System.Drawing.Point(0, 0)
        Me.pnlInvoiceH.Name = "pnlInvoiceH"
        Me.pnlInvoiceH.Size = New System.Drawing.Size(350, 30)
        Me.pnlInvoiceH.TabIndex = 25
        '
        'lblParticulars
        '
        Me.lblParticulars.BackColor = System.Drawing.Color.Maroon
        Me.lblParticulars.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblParticulars.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParticulars.ForeColor = System.Drawing.Color.White
        Me.lblParticulars.Location = New System.Drawing.Point(2, 2)
        Me.lblParticulars.Name = "lblParticulars"
        Me.lblParticulars.Size = New System.Drawing.Size(238, 25)
        Me.lblParticulars.TabIndex = 18
        Me.lblParticulars.Tag = ""
        Me.lblParticulars.Text = "PARTICULARS  [ 0 - 0 ]"
        Me.lblParticulars.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblParticulars, "Sort By Alphabetically Item Name [Ctrl + A]")
        '
        'lblItemPrice
        '
        Me.lblItemPrice.BackColor = System.Drawing.Color.Maroon
        Me.lblItemPrice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblItemPrice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemPrice.ForeColor = System.Drawing.Color.White
        Me.lblItemPrice.Location = New System.Drawing.Point(241, 2)
        Me.lblItemPrice.Name = "lblItemPrice"
        Me.lblItemPrice.Size = New System.Drawing.Size(53, 25)
        Me.lblItemPrice.TabIndex = 19
        Me.lblItemPrice.Tag = ""
        Me.lblItemPrice.Text = "PRICE"
        Me.lblItemPrice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblItemPrice, "Change Unit Price for Selected Item [Ctrl + E]")
        '
        'lblItemQuantity
        '
        Me.lblItemQuantity.BackColor = System.Drawing.Color.Maroon
        Me.lblItemQuantity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblItemQuantity.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemQuantity.ForeColor = System.Drawing.Color.White
        Me.lblItemQuantity.Location = New System.Drawing.Point(295, 2)
        Me.lblItemQuantity.Name = "lblItemQuantity"
        Me.lblItemQuantity.Size = New System.Drawing.Size(53, 25)
        Me.lblItemQuantity.TabIndex = 20
        Me.lblItemQuantity.Tag = ""
        Me.lblItemQuantity.Text = "QTY"
        Me.lblItemQuantity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblItemQuantity, "Change Quantity for Selected Item [Ctrl + L]")
        '
        'pnlManualInput
        '
        Me.pnlManualInput.Controls.Add(Me.txtItemCode)
        Me.pnlManualInput.Controls.Add(Me.cmbMenuItem)
        Me.pnlManualInput.Controls.Add(Me.txtItemQuantity)
        Me.pnlManualInput.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlManualInput.Location = New System.Drawing.Point(0, 469)
        Me.pnlManualInput.Name = "pnlManualInput"
        Me.pnlManualInput.Size = New System.Drawing.Size(350, 38)
        Me.pnlManualInput.TabIndex = 24
        '
        'txtItemCode
        '
        Me.txtItemCode.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItemCode.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemCode.Location = New System.Drawing.Point(4, 8)
        Me.txtItemCode.Name = "txtItemCode"
        Me.txtItemCode.Size = New System.Drawing.Size(43, 22)
        Me.txtItemCode.TabIndex = 21
        Me.ttPOS.SetToolTip(Me.txtItemCode, "Item Code")
        '
        'cmbMenuItem
        '
        Me.cmbMenuItem.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbMenuItem.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbMenuItem.BackColor = System.Drawing.Color.White
        Me.cmbMenuItem.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbMenuItem.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMenuItem.ForeColor = System.Drawing.Color.Black
        Me.cmbMenuItem.FormattingEnabled = True
        Me.cmbMenuItem.Location = New System.Drawing.Point(50, 4)
        Me.cmbMenuItem.Name = "cmbMenuItem"
        Me.cmbMenuItem.Size = New System.Drawing.Size(266, 30)
        Me.cmbMenuItem.TabIndex = 22
        Me.ttPOS.SetToolTip(Me.cmbMenuItem, "Item Name")
        '
        'txtItemQuantity
        '
        Me.txtItemQuantity.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItemQuantity.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemQuantity.Location = New System.Drawing.Point(318, 8)
        Me.txtItemQuantity.MaxLength = 4
        Me.txtItemQuantity.Name = "txtItemQuantity"
        Me.txtItemQuantity.Size = New System.Drawing.Size(27, 22)
        Me.txtItemQuantity.TabIndex = 23
        Me.txtItemQuantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ttPOS.SetToolTip(Me.txtItemQuantity, "Quantity")
        '
        'pnlSpacer6
        '
        Me.pnlSpacer6.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSpacer6.Location = New System.Drawing.Point(0, 75)
        Me.pnlSpacer6.Name = "pnlSpacer6"
        Me.pnlSpacer6.Size = New System.Drawing.Size(905, 10)
        Me.pnlSpacer6.TabIndex = 1
        '
        'pnlInvoiceHeader
        '
        Me.pnlInvoiceHeader.Controls.Add(Me.picSalePerson)
        Me.pnlInvoiceHeader.Controls.Add(Me.picGroupUngroup)
        Me.pnlInvoiceHeader.Controls.Add(Me.picHomeDelivery)
        Me.pnlInvoiceHeader.Controls.Add(Me.picReservation)
        Me.pnlInvoiceHeader.Controls.Add(Me.pnlSalePoint)
        Me.pnlInvoiceHeader.Controls.Add(Me.pnlAmount)
        Me.pnlInvoiceHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlInvoiceHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlInvoiceHeader.Name = "pnlInvoiceHeader"
        Me.pnlInvoiceHeader.Size = New System.Drawing.Size(905, 75)
        Me.pnlInvoiceHeader.TabIndex = 0
        '
        'picSalePerson
        '
        Me.picSalePerson.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picSalePerson.Image = My.Resources.Resources.Waiter
        Me.picSalePerson.Location = New System.Drawing.Point(217, 44)
        Me.picSalePerson.Name = "picSalePerson"
        Me.picSalePerson.Size = New System.Drawing.Size(25, 25)
        Me.picSalePerson.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picSalePerson.TabIndex = 23
        Me.picSalePerson.TabStop = False
        Me.ttBalloon.SetToolTip(Me.picSalePerson, "Assign Sale Person [Ctrl + W]")
        '
        'picGroupUngroup
        '
        Me.picGroupUngroup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picGroupUngroup.Image = My.Resources.Resources.group
        Me.picGroupUngroup.Location = New System.Drawing.Point(253, 44)
        Me.picGroupUngroup.Name = "picGroupUngroup"
        Me.picGroupUngroup.Size = New System.Drawing.Size(25, 25)
        Me.picGroupUngroup.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picGroupUngroup.TabIndex = 22
        Me.picGroupUngroup.TabStop = False
        Me.ttPOS.SetToolTip(Me.picGroupUngroup, "Group / Ungroup Invoice Items [Ctrl + G]")
        '
        'picHomeDelivery
        '
        Me.picHomeDelivery.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picHomeDelivery.Image = My.Resources.Resources.PaperBag
        Me.picHomeDelivery.Location = New System.Drawing.Point(289, 44)
        Me.picHomeDelivery.Name = "picHomeDelivery"
        Me.picHomeDelivery.Size = New System.Drawing.Size(25, 25)
        Me.picHomeDelivery.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picHomeDelivery.TabIndex = 21
        Me.picHomeDelivery.TabStop = False
        Me.ttPOS.SetToolTip(Me.picHomeDelivery, "Home Delivery [Ctrl + H]")
        '
        'picReservation
        '
        Me.picReservation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picReservation.Image = My.Resources.Resources.ReservedSalePoint
        Me.picReservation.Location = New System.Drawing.Point(325, 44)
        Me.picReservation.Name = "picReservation"
        Me.picReservation.Size = New System.Drawing.Size(25, 25)
        Me.picReservation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picReservation.TabIndex = 20
        Me.picReservation.TabStop = False
        Me.ttPOS.SetToolTip(Me.picReservation, "Manage Reservation for Current Sale Point [Ctrl + R]")
        '
        'pnlSalePoint
        '
        Me.pnlSalePoint.Controls.Add(Me.lblSelectedSalePoint)
        Me.pnlSalePoint.Controls.Add(Me.lblSelectedSection)
        Me.pnlSalePoint.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSalePoint.Location = New System.Drawing.Point(0, 0)
        Me.pnlSalePoint.Name = "pnlSalePoint"
        Me.pnlSalePoint.Size = New System.Drawing.Size(200, 75)
        Me.pnlSalePoint.TabIndex = 18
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
        Me.lblSelectedSection.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSelectedSection.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblSelectedSection.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblSelectedSection.ForeColor = System.Drawing.Color.White
        Me.lblSelectedSection.Location = New System.Drawing.Point(0, 50)
        Me.lblSelectedSection.Name = "lblSelectedSection"
        Me.lblSelectedSection.Size = New System.Drawing.Size(200, 25)
        Me.lblSelectedSection.TabIndex = 9
        Me.lblSelectedSection.Text = "GARDEN"
        Me.lblSelectedSection.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblSelectedSection, "Select Section [Ctrl +F]")
        '
        'pnlAmount
        '
        Me.pnlAmount.Controls.Add(Me.lblCheckInDateTime)
        Me.pnlAmount.Controls.Add(Me.lblNetPay)
        Me.pnlAmount.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlAmount.Location = New System.Drawing.Point(705, 0)
        Me.pnlAmount.Name = "pnlAmount"
        Me.pnlAmount.Size = New System.Drawing.Size(200, 75)
        Me.pnlAmount.TabIndex = 19
        '
        'lblCheckInDateTime
        '
        Me.lblCheckInDateTime.BackColor = System.Drawing.Color.Transparent
        Me.lblCheckInDateTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCheckInDateTime.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCheckInDateTime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblCheckInDateTime.ForeColor = System.Drawing.Color.White
        Me.lblCheckInDateTime.Location = New System.Drawing.Point(0, 0)
        Me.lblCheckInDateTime.Name = "lblCheckInDateTime"
        Me.lblCheckInDateTime.Size = New System.Drawing.Size(200, 25)
        Me.lblCheckInDateTime.TabIndex = 10
        Me.lblCheckInDateTime.Text = "Date Time"
        Me.lblCheckInDateTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNetPay
        '
        Me.lblNetPay.BackColor = System.Drawing.Color.Transparent
        Me.lblNetPay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNetPay.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblNetPay.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblNetPay.ForeColor = System.Drawing.Color.White
        Me.lblNetPay.Location = New System.Drawing.Point(0, 25)
        Me.lblNetPay.Name = "lblNetPay"
        Me.lblNetPay.Size = New System.Drawing.Size(200, 50)
        Me.lblNetPay.TabIndex = 8
        Me.lblNetPay.Tag = "1"
        Me.lblNetPay.Text = "00.00"
        Me.lblNetPay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.pnlFooter.TabIndex = 8
        '
        'pnlIcons
        '
        Me.pnlIcons.Controls.Add(Me.lblRefresh)
        Me.pnlIcons.Controls.Add(Me.lblManageSalePerson)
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
        Me.lblRefresh.Location = New System.Drawing.Point(93, 0)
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
        'lblManageSalePerson
        '
        Me.lblManageSalePerson.BackColor = System.Drawing.Color.Transparent
        Me.lblManageSalePerson.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblManageSalePerson.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblManageSalePerson.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblManageSalePerson.Location = New System.Drawing.Point(163, 0)
        Me.lblManageSalePerson.Name = "lblManageSalePerson"
        Me.lblManageSalePerson.Size = New System.Drawing.Size(70, 70)
        Me.lblManageSalePerson.TabIndex = 11
        Me.lblManageSalePerson.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblManageSalePerson, "Manage Staff Members [Ctrl + F10]")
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
        Me.ttPOS.SetToolTip(Me.lblShowHide, "Show Hidden Icons [Home]")
        '
        'ttBalloon
        '
        Me.ttBalloon.IsBalloon = True
        '
        'tmrPOS
        '
        Me.tmrPOS.Interval = 180000
        '
        'NewPOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1030, 752)
        Me.Controls.Add(Me.pnlCanvas)
        Me.Controls.Add(Me.pnlSpacer4)
        Me.Controls.Add(Me.pnlSpacer2)
        Me.Controls.Add(Me.pnlItemGroup)
        Me.Controls.Add(Me.pnlSpacer1)
        Me.Controls.Add(Me.pnlSpacer5)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "NewPOS"
        Me.Text = "DordeRo"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlTop.ResumeLayout(False)
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlItemGroup.ResumeLayout(False)
        Me.cmsFavorite.ResumeLayout(False)
        Me.pnlCanvas.ResumeLayout(False)
        Me.pnlNavigate.ResumeLayout(False)
        Me.pnlInvoice.ResumeLayout(False)
        CType(Me.dgvInvoiceDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlInvoiceH.ResumeLayout(False)
        Me.pnlManualInput.ResumeLayout(False)
        Me.pnlManualInput.PerformLayout()
        Me.pnlInvoiceHeader.ResumeLayout(False)
        CType(Me.picSalePerson, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picGroupUngroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHomeDelivery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picReservation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSalePoint.ResumeLayout(False)
        Me.pnlAmount.ResumeLayout(False)
        Me.pnlFooter.ResumeLayout(False)
        Me.pnlIcons.ResumeLayout(False)
        Me.cmsPOS.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
