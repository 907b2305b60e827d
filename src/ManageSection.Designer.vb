<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManageSection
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ManageSection))
        Me.ttSection = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtInvoicePrefix = New System.Windows.Forms.TextBox()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.lblLayout = New System.Windows.Forms.Label()
        Me.lblAddNew = New System.Windows.Forms.Label()
        Me.lblUpdate = New System.Windows.Forms.Label()
        Me.lblExit = New System.Windows.Forms.Label()
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.chkBlock = New System.Windows.Forms.CheckBox()
        Me.gbBillingPrint = New System.Windows.Forms.GroupBox()
        Me.lblInvoicePrintCount = New System.Windows.Forms.Label()
        Me.txtInvoicePrintCount = New System.Windows.Forms.TextBox()
        Me.lblAutoSettelment = New System.Windows.Forms.Label()
        Me.cmbAutoSettlement = New System.Windows.Forms.ComboBox()
        Me.chkSkipServiceCharge = New System.Windows.Forms.CheckBox()
        Me.cmbLocation = New System.Windows.Forms.ComboBox()
        Me.lblLocation = New System.Windows.Forms.Label()
        Me.txtCharacter = New System.Windows.Forms.TextBox()
        Me.gbBillingPolicy = New System.Windows.Forms.GroupBox()
        Me.dtpInvoiceStartDate = New System.Windows.Forms.DateTimePicker()
        Me.lblReset = New System.Windows.Forms.Label()
        Me.cmbReset = New System.Windows.Forms.ComboBox()
        Me.lblInvoiceStartNumber = New System.Windows.Forms.Label()
        Me.cmbInvoiceFormatNumber = New System.Windows.Forms.ComboBox()
        Me.txtInvoiceStartNumber = New System.Windows.Forms.TextBox()
        Me.gbOrderTicket = New System.Windows.Forms.GroupBox()
        Me.lblPriceList = New System.Windows.Forms.Label()
        Me.cmbPriceList = New System.Windows.Forms.ComboBox()
        Me.txtKOTPrintCount = New System.Windows.Forms.TextBox()
        Me.lblKOTPrintCount = New System.Windows.Forms.Label()
        Me.cmbCancellationState = New System.Windows.Forms.ComboBox()
        Me.lblKOTCancellationState = New System.Windows.Forms.Label()
        Me.chkPrintOrderCanceledTicket = New System.Windows.Forms.CheckBox()
        Me.chkAutoPrintKOT = New System.Windows.Forms.CheckBox()
        Me.chkKOTPrintConfirmation = New System.Windows.Forms.CheckBox()
        Me.cmbSectionType = New System.Windows.Forms.ComboBox()
        Me.lblSalePoints = New System.Windows.Forms.Label()
        Me.txtSalePoints = New System.Windows.Forms.TextBox()
        Me.txtSectionTitle = New System.Windows.Forms.TextBox()
        Me.lblSectionType = New System.Windows.Forms.Label()
        Me.lblSectionTitle = New System.Windows.Forms.Label()
        Me.pnlRight = New System.Windows.Forms.Panel()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.dgvSearchResult = New System.Windows.Forms.DataGridView()
        Me.colSectionAutoID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSectionTitle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSectionTypeID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsSection = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblResultCount = New System.Windows.Forms.Label()
        Me.lblSearchType = New System.Windows.Forms.Label()
        Me.lblSearchTitle = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlFooter = New System.Windows.Forms.Panel()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.pnlLeft.SuspendLayout()
        Me.gbBillingPrint.SuspendLayout()
        Me.gbBillingPolicy.SuspendLayout()
        Me.gbOrderTicket.SuspendLayout()
        Me.pnlRight.SuspendLayout()
        CType(Me.dgvSearchResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsSection.SuspendLayout()
        Me.pnlFooter.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ttSection
        '
        Me.ttSection.IsBalloon = True
        '
        'txtInvoicePrefix
        '
        Me.txtInvoicePrefix.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInvoicePrefix.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvoicePrefix.Location = New System.Drawing.Point(150, 22)
        Me.txtInvoicePrefix.MaxLength = 5
        Me.txtInvoicePrefix.Name = "txtInvoicePrefix"
        Me.txtInvoicePrefix.Size = New System.Drawing.Size(52, 25)
        Me.txtInvoicePrefix.TabIndex = 1
        Me.ttSection.SetToolTip(Me.txtInvoicePrefix, "Invoice Prefix" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "i.e. 'I' ..001 (I001)")
        '
        'lblSearch
        '
        Me.lblSearch.BackColor = System.Drawing.Color.Transparent
        Me.lblSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSearch.Image = My.Resources.Resources.WZFIND
        Me.lblSearch.Location = New System.Drawing.Point(311, 23)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(26, 23)
        Me.lblSearch.TabIndex = 1
        Me.ttSection.SetToolTip(Me.lblSearch, "Find [Ctrl + F]")
        '
        'lblLayout
        '
        Me.lblLayout.BackColor = System.Drawing.Color.Transparent
        Me.lblLayout.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLayout.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblLayout.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblLayout.Image = My.Resources.Resources.Design
        Me.lblLayout.Location = New System.Drawing.Point(948, 0)
        Me.lblLayout.Name = "lblLayout"
        Me.lblLayout.Size = New System.Drawing.Size(70, 70)
        Me.lblLayout.TabIndex = 4
        Me.lblLayout.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttSection.SetToolTip(Me.lblLayout, "Layout Designer [F8]")
        '
        'lblAddNew
        '
        Me.lblAddNew.BackColor = System.Drawing.Color.Transparent
        Me.lblAddNew.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAddNew.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAddNew.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblAddNew.Image = My.Resources.Resources.[New1]
        Me.lblAddNew.Location = New System.Drawing.Point(140, 0)
        Me.lblAddNew.Name = "lblAddNew"
        Me.lblAddNew.Size = New System.Drawing.Size(70, 70)
        Me.lblAddNew.TabIndex = 2
        Me.lblAddNew.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttSection.SetToolTip(Me.lblAddNew, "Add New [Ctrl + N]")
        '
        'lblUpdate
        '
        Me.lblUpdate.BackColor = System.Drawing.Color.Transparent
        Me.lblUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblUpdate.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblUpdate.Image = My.Resources.Resources.Update
        Me.lblUpdate.Location = New System.Drawing.Point(70, 0)
        Me.lblUpdate.Name = "lblUpdate"
        Me.lblUpdate.Size = New System.Drawing.Size(70, 70)
        Me.lblUpdate.TabIndex = 1
        Me.lblUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttSection.SetToolTip(Me.lblUpdate, "Update [Ctrl + S]")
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
        Me.ttSection.SetToolTip(Me.lblExit, "Exit [Esc]")
        '
        'pnlLeft
        '
        Me.pnlLeft.BackColor = System.Drawing.Color.Silver
        Me.pnlLeft.Controls.Add(Me.chkBlock)
        Me.pnlLeft.Controls.Add(Me.gbBillingPrint)
        Me.pnlLeft.Controls.Add(Me.cmbLocation)
        Me.pnlLeft.Controls.Add(Me.lblLocation)
        Me.pnlLeft.Controls.Add(Me.txtCharacter)
        Me.pnlLeft.Controls.Add(Me.gbBillingPolicy)
        Me.pnlLeft.Controls.Add(Me.gbOrderTicket)
        Me.pnlLeft.Controls.Add(Me.cmbSectionType)
        Me.pnlLeft.Controls.Add(Me.lblSalePoints)
        Me.pnlLeft.Controls.Add(Me.txtSalePoints)
        Me.pnlLeft.Controls.Add(Me.txtSectionTitle)
        Me.pnlLeft.Controls.Add(Me.lblSectionType)
        Me.pnlLeft.Controls.Add(Me.lblSectionTitle)
        Me.pnlLeft.Location = New System.Drawing.Point(23, 80)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(500, 550)
        Me.pnlLeft.TabIndex = 1
        '
        'chkBlock
        '
        Me.chkBlock.BackColor = System.Drawing.Color.Transparent
        Me.chkBlock.Font = New System.Drawing.Font("Arial Narrow", 11.25!)
        Me.chkBlock.Location = New System.Drawing.Point(343, 139)
        Me.chkBlock.Name = "chkBlock"
        Me.chkBlock.Size = New System.Drawing.Size(127, 26)
        Me.chkBlock.TabIndex = 9
        Me.chkBlock.Text = "&Block Section"
        Me.chkBlock.UseVisualStyleBackColor = False
        '
        'gbBillingPrint
        '
        Me.gbBillingPrint.Controls.Add(Me.lblInvoicePrintCount)
        Me.gbBillingPrint.Controls.Add(Me.txtInvoicePrintCount)
        Me.gbBillingPrint.Controls.Add(Me.lblAutoSettelment)
        Me.gbBillingPrint.Controls.Add(Me.cmbAutoSettlement)
        Me.gbBillingPrint.Controls.Add(Me.chkSkipServiceCharge)
        Me.gbBillingPrint.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbBillingPrint.Location = New System.Drawing.Point(17, 260)
        Me.gbBillingPrint.Name = "gbBillingPrint"
        Me.gbBillingPrint.Size = New System.Drawing.Size(466, 89)
        Me.gbBillingPrint.TabIndex = 11
        Me.gbBillingPrint.TabStop = False
        Me.gbBillingPrint.Text = "Printing Policy"
        '
        'lblInvoicePrintCount
        '
        Me.lblInvoicePrintCount.BackColor = System.Drawing.Color.Transparent
        Me.lblInvoicePrintCount.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvoicePrintCount.Location = New System.Drawing.Point(25, 18)
        Me.lblInvoicePrintCount.Name = "lblInvoicePrintCount"
        Me.lblInvoicePrintCount.Size = New System.Drawing.Size(119, 25)
        Me.lblInvoicePrintCount.TabIndex = 0
        Me.lblInvoicePrintCount.Text = "Print &Copies"
        Me.lblInvoicePrintCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtInvoicePrintCount
        '
        Me.txtInvoicePrintCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInvoicePrintCount.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvoicePrintCount.Location = New System.Drawing.Point(150, 18)
        Me.txtInvoicePrintCount.MaxLength = 5
        Me.txtInvoicePrintCount.Name = "txtInvoicePrintCount"
        Me.txtInvoicePrintCount.Size = New System.Drawing.Size(52, 25)
        Me.txtInvoicePrintCount.TabIndex = 1
        Me.txtInvoicePrintCount.Text = "1"
        '
        'lblAutoSettelment
        '
        Me.lblAutoSettelment.BackColor = System.Drawing.Color.Transparent
        Me.lblAutoSettelment.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoSettelment.Location = New System.Drawing.Point(25, 52)
        Me.lblAutoSettelment.Name = "lblAutoSettelment"
        Me.lblAutoSettelment.Size = New System.Drawing.Size(119, 25)
        Me.lblAutoSettelment.TabIndex = 3
        Me.lblAutoSettelment.Text = "&Auto Settlement"
        Me.lblAutoSettelment.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbAutoSettlement
        '
        Me.cmbAutoSettlement.BackColor = System.Drawing.Color.White
        Me.cmbAutoSettlement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAutoSettlement.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbAutoSettlement.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAutoSettlement.ForeColor = System.Drawing.Color.Black
        Me.cmbAutoSettlement.FormattingEnabled = True
        Me.cmbAutoSettlement.Location = New System.Drawing.Point(150, 50)
        Me.cmbAutoSettlement.Name = "cmbAutoSettlement"
        Me.cmbAutoSettlement.Size = New System.Drawing.Size(298, 28)
        Me.cmbAutoSettlement.TabIndex = 4
        '
        'chkSkipServiceCharge
        '
        Me.chkSkipServiceCharge.BackColor = System.Drawing.Color.Transparent
        Me.chkSkipServiceCharge.Font = New System.Drawing.Font("Arial Narrow", 11.25!)
        Me.chkSkipServiceCharge.Location = New System.Drawing.Point(213, 17)
        Me.chkSkipServiceCharge.Name = "chkSkipServiceCharge"
        Me.chkSkipServiceCharge.Size = New System.Drawing.Size(234, 26)
        Me.chkSkipServiceCharge.TabIndex = 2
        Me.chkSkipServiceCharge.Text = "S&kip Service Charge"
        Me.chkSkipServiceCharge.UseVisualStyleBackColor = False
        '
        'cmbLocation
        '
        Me.cmbLocation.BackColor = System.Drawing.Color.White
        Me.cmbLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLocation.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbLocation.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbLocation.ForeColor = System.Drawing.Color.Black
        Me.cmbLocation.FormattingEnabled = True
        Me.cmbLocation.Location = New System.Drawing.Point(167, 138)
        Me.cmbLocation.Name = "cmbLocation"
        Me.cmbLocation.Size = New System.Drawing.Size(170, 28)
        Me.cmbLocation.TabIndex = 8
        '
        'lblLocation
        '
        Me.lblLocation.BackColor = System.Drawing.Color.Transparent
        Me.lblLocation.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocation.Location = New System.Drawing.Point(56, 140)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(104, 25)
        Me.lblLocation.TabIndex = 7
        Me.lblLocation.Text = "&Location"
        Me.lblLocation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCharacter
        '
        Me.txtCharacter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCharacter.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCharacter.Location = New System.Drawing.Point(426, 54)
        Me.txtCharacter.MaxLength = 2
        Me.txtCharacter.Name = "txtCharacter"
        Me.txtCharacter.Size = New System.Drawing.Size(44, 25)
        Me.txtCharacter.TabIndex = 4
        '
        'gbBillingPolicy
        '
        Me.gbBillingPolicy.Controls.Add(Me.dtpInvoiceStartDate)
        Me.gbBillingPolicy.Controls.Add(Me.lblReset)
        Me.gbBillingPolicy.Controls.Add(Me.cmbReset)
        Me.gbBillingPolicy.Controls.Add(Me.lblInvoiceStartNumber)
        Me.gbBillingPolicy.Controls.Add(Me.txtInvoicePrefix)
        Me.gbBillingPolicy.Controls.Add(Me.cmbInvoiceFormatNumber)
        Me.gbBillingPolicy.Controls.Add(Me.txtInvoiceStartNumber)
        Me.gbBillingPolicy.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbBillingPolicy.Location = New System.Drawing.Point(17, 162)
        Me.gbBillingPolicy.Name = "gbBillingPolicy"
        Me.gbBillingPolicy.Size = New System.Drawing.Size(466, 95)
        Me.gbBillingPolicy.TabIndex = 10
        Me.gbBillingPolicy.TabStop = False
        Me.gbBillingPolicy.Text = "Invoice Policy"
        '
        'dtpInvoiceStartDate
        '
        Me.dtpInvoiceStartDate.CustomFormat = "dd MMM yyyy"
        Me.dtpInvoiceStartDate.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpInvoiceStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpInvoiceStartDate.Location = New System.Drawing.Point(337, 56)
        Me.dtpInvoiceStartDate.Name = "dtpInvoiceStartDate"
        Me.dtpInvoiceStartDate.Size = New System.Drawing.Size(113, 25)
        Me.dtpInvoiceStartDate.TabIndex = 6
        '
        'lblReset
        '
        Me.lblReset.BackColor = System.Drawing.Color.Transparent
        Me.lblReset.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReset.Location = New System.Drawing.Point(25, 56)
        Me.lblReset.Name = "lblReset"
        Me.lblReset.Size = New System.Drawing.Size(119, 25)
        Me.lblReset.TabIndex = 4
        Me.lblReset.Text = "&Reset"
        Me.lblReset.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbReset
        '
        Me.cmbReset.BackColor = System.Drawing.Color.White
        Me.cmbReset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReset.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbReset.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbReset.ForeColor = System.Drawing.Color.Black
        Me.cmbReset.FormattingEnabled = True
        Me.cmbReset.Location = New System.Drawing.Point(150, 54)
        Me.cmbReset.Name = "cmbReset"
        Me.cmbReset.Size = New System.Drawing.Size(185, 28)
        Me.cmbReset.TabIndex = 5
        '
        'lblInvoiceStartNumber
        '
        Me.lblInvoiceStartNumber.BackColor = System.Drawing.Color.Transparent
        Me.lblInvoiceStartNumber.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvoiceStartNumber.Location = New System.Drawing.Point(25, 22)
        Me.lblInvoiceStartNumber.Name = "lblInvoiceStartNumber"
        Me.lblInvoiceStartNumber.Size = New System.Drawing.Size(119, 25)
        Me.lblInvoiceStartNumber.TabIndex = 0
        Me.lblInvoiceStartNumber.Text = "&Invoice Start"
        Me.lblInvoiceStartNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbInvoiceFormatNumber
        '
        Me.cmbInvoiceFormatNumber.BackColor = System.Drawing.Color.White
        Me.cmbInvoiceFormatNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInvoiceFormatNumber.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbInvoiceFormatNumber.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInvoiceFormatNumber.ForeColor = System.Drawing.Color.Black
        Me.cmbInvoiceFormatNumber.FormattingEnabled = True
        Me.cmbInvoiceFormatNumber.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5"})
        Me.cmbInvoiceFormatNumber.Location = New System.Drawing.Point(337, 20)
        Me.cmbInvoiceFormatNumber.Name = "cmbInvoiceFormatNumber"
        Me.cmbInvoiceFormatNumber.Size = New System.Drawing.Size(113, 28)
        Me.cmbInvoiceFormatNumber.TabIndex = 3
        '
        'txtInvoiceStartNumber
        '
        Me.txtInvoiceStartNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInvoiceStartNumber.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvoiceStartNumber.Location = New System.Drawing.Point(204, 22)
        Me.txtInvoiceStartNumber.MaxLength = 5
        Me.txtInvoiceStartNumber.Name = "txtInvoiceStartNumber"
        Me.txtInvoiceStartNumber.Size = New System.Drawing.Size(131, 25)
        Me.txtInvoiceStartNumber.TabIndex = 2
        Me.txtInvoiceStartNumber.Text = "1"
        '
        'gbOrderTicket
        '
        Me.gbOrderTicket.Controls.Add(Me.lblPriceList)
        Me.gbOrderTicket.Controls.Add(Me.cmbPriceList)
        Me.gbOrderTicket.Controls.Add(Me.txtKOTPrintCount)
        Me.gbOrderTicket.Controls.Add(Me.lblKOTPrintCount)
        Me.gbOrderTicket.Controls.Add(Me.cmbCancellationState)
        Me.gbOrderTicket.Controls.Add(Me.lblKOTCancellationState)
        Me.gbOrderTicket.Controls.Add(Me.chkPrintOrderCanceledTicket)
        Me.gbOrderTicket.Controls.Add(Me.chkAutoPrintKOT)
        Me.gbOrderTicket.Controls.Add(Me.chkKOTPrintConfirmation)
        Me.gbOrderTicket.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbOrderTicket.Location = New System.Drawing.Point(17, 353)
        Me.gbOrderTicket.Name = "gbOrderTicket"
        Me.gbOrderTicket.Size = New System.Drawing.Size(466, 183)
        Me.gbOrderTicket.TabIndex = 12
        Me.gbOrderTicket.TabStop = False
        Me.gbOrderTicket.Text = "Order Ticket"
        '
        'lblPriceList
        '
        Me.lblPriceList.BackColor = System.Drawing.Color.Transparent
        Me.lblPriceList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPriceList.Font = New System.Drawing.Font("Arial Narrow", 11.25!)
        Me.lblPriceList.Location = New System.Drawing.Point(22, 111)
        Me.lblPriceList.Name = "lblPriceList"
        Me.lblPriceList.Size = New System.Drawing.Size(121, 25)
        Me.lblPriceList.TabIndex = 5
        Me.lblPriceList.Text = "Price &List [F12]"
        Me.lblPriceList.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPriceList
        '
        Me.cmbPriceList.BackColor = System.Drawing.Color.White
        Me.cmbPriceList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPriceList.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbPriceList.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPriceList.ForeColor = System.Drawing.Color.Black
        Me.cmbPriceList.FormattingEnabled = True
        Me.cmbPriceList.Location = New System.Drawing.Point(150, 109)
        Me.cmbPriceList.Name = "cmbPriceList"
        Me.cmbPriceList.Size = New System.Drawing.Size(300, 28)
        Me.cmbPriceList.TabIndex = 6
        '
        'txtKOTPrintCount
        '
        Me.txtKOTPrintCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtKOTPrintCount.Font = New System.Drawing.Font("Arial Narrow", 11.25!)
        Me.txtKOTPrintCount.Location = New System.Drawing.Point(150, 21)
        Me.txtKOTPrintCount.MaxLength = 5
        Me.txtKOTPrintCount.Name = "txtKOTPrintCount"
        Me.txtKOTPrintCount.Size = New System.Drawing.Size(52, 25)
        Me.txtKOTPrintCount.TabIndex = 1
        Me.txtKOTPrintCount.Text = "1"
        '
        'lblKOTPrintCount
        '
        Me.lblKOTPrintCount.BackColor = System.Drawing.Color.Transparent
        Me.lblKOTPrintCount.Font = New System.Drawing.Font("Arial Narrow", 11.25!)
        Me.lblKOTPrintCount.Location = New System.Drawing.Point(22, 21)
        Me.lblKOTPrintCount.Name = "lblKOTPrintCount"
        Me.lblKOTPrintCount.Size = New System.Drawing.Size(121, 25)
        Me.lblKOTPrintCount.TabIndex = 0
        Me.lblKOTPrintCount.Text = "&Print Copies"
        Me.lblKOTPrintCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbCancellationState
        '
        Me.cmbCancellationState.BackColor = System.Drawing.Color.White
        Me.cmbCancellationState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCancellationState.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbCancellationState.Font = New System.Drawing.Font("Arial Narrow", 11.25!)
        Me.cmbCancellationState.ForeColor = System.Drawing.Color.Black
        Me.cmbCancellationState.FormattingEnabled = True
        Me.cmbCancellationState.Location = New System.Drawing.Point(150, 146)
        Me.cmbCancellationState.Name = "cmbCancellationState"
        Me.cmbCancellationState.Size = New System.Drawing.Size(300, 28)
        Me.cmbCancellationState.TabIndex = 8
        '
        'lblKOTCancellationState
        '
        Me.lblKOTCancellationState.BackColor = System.Drawing.Color.Transparent
        Me.lblKOTCancellationState.Font = New System.Drawing.Font("Arial Narrow", 11.25!)
        Me.lblKOTCancellationState.Location = New System.Drawing.Point(6, 148)
        Me.lblKOTCancellationState.Name = "lblKOTCancellationState"
        Me.lblKOTCancellationState.Size = New System.Drawing.Size(137, 25)
        Me.lblKOTCancellationState.TabIndex = 7
        Me.lblKOTCancellationState.Text = "Ca&ncellation State"
        Me.lblKOTCancellationState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkPrintOrderCanceledTicket
        '
        Me.chkPrintOrderCanceledTicket.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintOrderCanceledTicket.Font = New System.Drawing.Font("Arial Narrow", 11.25!)
        Me.chkPrintOrderCanceledTicket.Location = New System.Drawing.Point(150, 82)
        Me.chkPrintOrderCanceledTicket.Name = "chkPrintOrderCanceledTicket"
        Me.chkPrintOrderCanceledTicket.Size = New System.Drawing.Size(254, 26)
        Me.chkPrintOrderCanceledTicket.TabIndex = 4
        Me.chkPrintOrderCanceledTicket.Text = "Print Order Cancellation &Ticket"
        Me.chkPrintOrderCanceledTicket.UseVisualStyleBackColor = False
        '
        'chkAutoPrintKOT
        '
        Me.chkAutoPrintKOT.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoPrintKOT.Font = New System.Drawing.Font("Arial Narrow", 11.25!)
        Me.chkAutoPrintKOT.Location = New System.Drawing.Point(204, 20)
        Me.chkAutoPrintKOT.Name = "chkAutoPrintKOT"
        Me.chkAutoPrintKOT.Size = New System.Drawing.Size(256, 26)
        Me.chkAutoPrintKOT.TabIndex = 2
        Me.chkAutoPrintKOT.Text = "A&utomatic Order Ticket Printing"
        Me.chkAutoPrintKOT.UseVisualStyleBackColor = False
        '
        'chkKOTPrintConfirmation
        '
        Me.chkKOTPrintConfirmation.BackColor = System.Drawing.Color.Transparent
        Me.chkKOTPrintConfirmation.Font = New System.Drawing.Font("Arial Narrow", 11.25!)
        Me.chkKOTPrintConfirmation.Location = New System.Drawing.Point(150, 52)
        Me.chkKOTPrintConfirmation.Name = "chkKOTPrintConfirmation"
        Me.chkKOTPrintConfirmation.Size = New System.Drawing.Size(254, 26)
        Me.chkKOTPrintConfirmation.TabIndex = 3
        Me.chkKOTPrintConfirmation.Text = "Print Con&firmation"
        Me.chkKOTPrintConfirmation.UseVisualStyleBackColor = False
        '
        'cmbSectionType
        '
        Me.cmbSectionType.BackColor = System.Drawing.Color.White
        Me.cmbSectionType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSectionType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbSectionType.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSectionType.ForeColor = System.Drawing.Color.Black
        Me.cmbSectionType.FormattingEnabled = True
        Me.cmbSectionType.Location = New System.Drawing.Point(167, 20)
        Me.cmbSectionType.Name = "cmbSectionType"
        Me.cmbSectionType.Size = New System.Drawing.Size(303, 28)
        Me.cmbSectionType.TabIndex = 1
        '
        'lblSalePoints
        '
        Me.lblSalePoints.BackColor = System.Drawing.Color.Transparent
        Me.lblSalePoints.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSalePoints.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSalePoints.Location = New System.Drawing.Point(31, 84)
        Me.lblSalePoints.Name = "lblSalePoints"
        Me.lblSalePoints.Size = New System.Drawing.Size(130, 25)
        Me.lblSalePoints.TabIndex = 5
        Me.lblSalePoints.Text = "Sal&e Points"
        Me.lblSalePoints.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSalePoints
        '
        Me.txtSalePoints.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSalePoints.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSalePoints.Location = New System.Drawing.Point(167, 84)
        Me.txtSalePoints.MaxLength = 500
        Me.txtSalePoints.Multiline = True
        Me.txtSalePoints.Name = "txtSalePoints"
        Me.txtSalePoints.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSalePoints.Size = New System.Drawing.Size(303, 48)
        Me.txtSalePoints.TabIndex = 6
        '
        'txtSectionTitle
        '
        Me.txtSectionTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSectionTitle.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSectionTitle.Location = New System.Drawing.Point(167, 54)
        Me.txtSectionTitle.MaxLength = 50
        Me.txtSectionTitle.Name = "txtSectionTitle"
        Me.txtSectionTitle.Size = New System.Drawing.Size(253, 25)
        Me.txtSectionTitle.TabIndex = 3
        '
        'lblSectionType
        '
        Me.lblSectionType.BackColor = System.Drawing.Color.Transparent
        Me.lblSectionType.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSectionType.Location = New System.Drawing.Point(57, 22)
        Me.lblSectionType.Name = "lblSectionType"
        Me.lblSectionType.Size = New System.Drawing.Size(104, 25)
        Me.lblSectionType.TabIndex = 0
        Me.lblSectionType.Text = "Section T&ype"
        Me.lblSectionType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSectionTitle
        '
        Me.lblSectionTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblSectionTitle.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSectionTitle.Location = New System.Drawing.Point(69, 54)
        Me.lblSectionTitle.Name = "lblSectionTitle"
        Me.lblSectionTitle.Size = New System.Drawing.Size(92, 25)
        Me.lblSectionTitle.TabIndex = 2
        Me.lblSectionTitle.Text = "&Section Title"
        Me.lblSectionTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlRight
        '
        Me.pnlRight.BackColor = System.Drawing.Color.Silver
        Me.pnlRight.Controls.Add(Me.lblSearch)
        Me.pnlRight.Controls.Add(Me.txtSearch)
        Me.pnlRight.Controls.Add(Me.dgvSearchResult)
        Me.pnlRight.Controls.Add(Me.lblResultCount)
        Me.pnlRight.Controls.Add(Me.lblSearchType)
        Me.pnlRight.Controls.Add(Me.lblSearchTitle)
        Me.pnlRight.Location = New System.Drawing.Point(529, 80)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(480, 550)
        Me.pnlRight.TabIndex = 2
        '
        'txtSearch
        '
        Me.txtSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearch.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.Location = New System.Drawing.Point(14, 22)
        Me.txtSearch.MaxLength = 20
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(291, 25)
        Me.txtSearch.TabIndex = 0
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
        Me.dgvSearchResult.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSectionAutoID, Me.colSectionTitle, Me.colSectionTypeID})
        Me.dgvSearchResult.ContextMenuStrip = Me.cmsSection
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
        Me.dgvSearchResult.Location = New System.Drawing.Point(14, 92)
        Me.dgvSearchResult.MultiSelect = False
        Me.dgvSearchResult.Name = "dgvSearchResult"
        Me.dgvSearchResult.ReadOnly = True
        Me.dgvSearchResult.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvSearchResult.RowHeadersVisible = False
        Me.dgvSearchResult.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvSearchResult.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvSearchResult.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSearchResult.Size = New System.Drawing.Size(453, 413)
        Me.dgvSearchResult.TabIndex = 4
        Me.dgvSearchResult.TabStop = False
        '
        'colSectionAutoID
        '
        Me.colSectionAutoID.DataPropertyName = "ResultAutoID"
        Me.colSectionAutoID.HeaderText = "ResultAutoID"
        Me.colSectionAutoID.Name = "colSectionAutoID"
        Me.colSectionAutoID.ReadOnly = True
        Me.colSectionAutoID.Visible = False
        '
        'colSectionTitle
        '
        Me.colSectionTitle.DataPropertyName = "ResultTitle"
        Me.colSectionTitle.HeaderText = "ResultTitle"
        Me.colSectionTitle.Name = "colSectionTitle"
        Me.colSectionTitle.ReadOnly = True
        Me.colSectionTitle.Width = 291
        '
        'colSectionTypeID
        '
        Me.colSectionTypeID.DataPropertyName = "ResultTypeID"
        Me.colSectionTypeID.HeaderText = "ResultTypeID"
        Me.colSectionTypeID.Name = "colSectionTypeID"
        Me.colSectionTypeID.ReadOnly = True
        Me.colSectionTypeID.Width = 160
        '
        'cmsSection
        '
        Me.cmsSection.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmDelete})
        Me.cmsSection.Name = "cmsSection"
        Me.cmsSection.Size = New System.Drawing.Size(162, 26)
        '
        'tsmDelete
        '
        Me.tsmDelete.Name = "tsmDelete"
        Me.tsmDelete.Size = New System.Drawing.Size(161, 22)
        Me.tsmDelete.Text = "Remove [Delete]"
        '
        'lblResultCount
        '
        Me.lblResultCount.BackColor = System.Drawing.Color.Transparent
        Me.lblResultCount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResultCount.Location = New System.Drawing.Point(14, 509)
        Me.lblResultCount.Name = "lblResultCount"
        Me.lblResultCount.Size = New System.Drawing.Size(453, 23)
        Me.lblResultCount.TabIndex = 5
        Me.lblResultCount.Text = "0 Result (s) Count"
        Me.lblResultCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSearchType
        '
        Me.lblSearchType.BackColor = System.Drawing.Color.Maroon
        Me.lblSearchType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSearchType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearchType.ForeColor = System.Drawing.Color.White
        Me.lblSearchType.Location = New System.Drawing.Point(306, 66)
        Me.lblSearchType.Name = "lblSearchType"
        Me.lblSearchType.Size = New System.Drawing.Size(160, 24)
        Me.lblSearchType.TabIndex = 3
        Me.lblSearchType.Tag = ""
        Me.lblSearchType.Text = "Section Type"
        Me.lblSearchType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSearchTitle
        '
        Me.lblSearchTitle.BackColor = System.Drawing.Color.Maroon
        Me.lblSearchTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSearchTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearchTitle.ForeColor = System.Drawing.Color.White
        Me.lblSearchTitle.Location = New System.Drawing.Point(14, 66)
        Me.lblSearchTitle.Name = "lblSearchTitle"
        Me.lblSearchTitle.Size = New System.Drawing.Size(291, 24)
        Me.lblSearchTitle.TabIndex = 2
        Me.lblSearchTitle.Tag = ""
        Me.lblSearchTitle.Text = "Section Title"
        Me.lblSearchTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(23, 24)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(504, 23)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Manage Sections"
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.Transparent
        Me.pnlFooter.Controls.Add(Me.lblStatus)
        Me.pnlFooter.Controls.Add(Me.lblLayout)
        Me.pnlFooter.Controls.Add(Me.lblAddNew)
        Me.pnlFooter.Controls.Add(Me.lblUpdate)
        Me.pnlFooter.Controls.Add(Me.lblExit)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 670)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(1018, 70)
        Me.pnlFooter.TabIndex = 5
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Red
        Me.lblStatus.Location = New System.Drawing.Point(210, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(738, 70)
        Me.lblStatus.TabIndex = 3
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'ManageSection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 740)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlRight)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.pnlLeft)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "ManageSection"
        Me.Text = "Manage Sections"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlLeft.ResumeLayout(False)
        Me.pnlLeft.PerformLayout()
        Me.gbBillingPrint.ResumeLayout(False)
        Me.gbBillingPrint.PerformLayout()
        Me.gbBillingPolicy.ResumeLayout(False)
        Me.gbBillingPolicy.PerformLayout()
        Me.gbOrderTicket.ResumeLayout(False)
        Me.gbOrderTicket.PerformLayout()
        Me.pnlRight.ResumeLayout(False)
        Me.pnlRight.PerformLayout()
        CType(Me.dgvSearchResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsSection.ResumeLayout(False)
        Me.pnlFooter.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents lblAddNew As System.Windows.Forms.Label
    Friend WithEvents lblUpdate As System.Windows.Forms.Label
    Friend WithEvents lblExit As System.Windows.Forms.Label
    Friend WithEvents ttSection As System.Windows.Forms.ToolTip
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents lblSalePoints As System.Windows.Forms.Label
    Friend WithEvents lblInvoiceStartNumber As System.Windows.Forms.Label
    Friend WithEvents txtSalePoints As System.Windows.Forms.TextBox
    Friend WithEvents txtSectionTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblSectionType As System.Windows.Forms.Label
    Friend WithEvents lblSectionTitle As System.Windows.Forms.Label
    Friend WithEvents txtInvoiceStartNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtInvoicePrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblInvoicePrintCount As System.Windows.Forms.Label
    Friend WithEvents txtInvoicePrintCount As System.Windows.Forms.TextBox
    Friend WithEvents lblAutoSettelment As System.Windows.Forms.Label
    Friend WithEvents chkAutoPrintKOT As System.Windows.Forms.CheckBox
    Friend WithEvents chkKOTPrintConfirmation As System.Windows.Forms.CheckBox
    Friend WithEvents cmbAutoSettlement As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSectionType As System.Windows.Forms.ComboBox
    Friend WithEvents pnlRight As System.Windows.Forms.Panel
    Friend WithEvents dgvSearchResult As System.Windows.Forms.DataGridView
    Friend WithEvents lblSearchTitle As System.Windows.Forms.Label
    Friend WithEvents lblSearchType As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents cmsSection As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblResultCount As System.Windows.Forms.Label
    Friend WithEvents cmbInvoiceFormatNumber As System.Windows.Forms.ComboBox
    Friend WithEvents gbOrderTicket As System.Windows.Forms.GroupBox
    Friend WithEvents gbBillingPolicy As System.Windows.Forms.GroupBox
    Friend WithEvents cmbReset As System.Windows.Forms.ComboBox
    Friend WithEvents lblReset As System.Windows.Forms.Label
    Friend WithEvents dtpInvoiceStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkPrintOrderCanceledTicket As System.Windows.Forms.CheckBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents cmbCancellationState As System.Windows.Forms.ComboBox
    Friend WithEvents lblKOTCancellationState As System.Windows.Forms.Label
    Friend WithEvents txtKOTPrintCount As System.Windows.Forms.TextBox
    Friend WithEvents lblKOTPrintCount As System.Windows.Forms.Label
    Friend WithEvents colSectionAutoID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSectionTitle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSectionTypeID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmbPriceList As System.Windows.Forms.ComboBox
    Friend WithEvents lblPriceList As System.Windows.Forms.Label
    Friend WithEvents lblLayout As System.Windows.Forms.Label
    Friend WithEvents txtCharacter As System.Windows.Forms.TextBox
    Friend WithEvents cmbLocation As System.Windows.Forms.ComboBox
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents chkSkipServiceCharge As System.Windows.Forms.CheckBox
    Friend WithEvents gbBillingPrint As System.Windows.Forms.GroupBox
    Friend WithEvents chkBlock As System.Windows.Forms.CheckBox
End Class
