<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManageSettings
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ManageSettings))
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.lblLicenseInfo = New System.Windows.Forms.Label
        Me.txtLicenseInfo = New System.Windows.Forms.TextBox
        Me.gbStrategy = New System.Windows.Forms.GroupBox
        Me.chkPrintTotallingSlip = New System.Windows.Forms.CheckBox
        Me.lblInvoiceStrategies = New System.Windows.Forms.Label
        Me.chkServiceChargeOnDiscountedAmount = New System.Windows.Forms.CheckBox
        Me.chkIsPermitAvailable = New System.Windows.Forms.CheckBox
        Me.chkVATOnDiscountedAmount = New System.Windows.Forms.CheckBox
        Me.cmbInvoiceStrategy = New System.Windows.Forms.ComboBox
        Me.cmbPermitRequiredGroupID = New System.Windows.Forms.ComboBox
        Me.chkNCKotPrint = New System.Windows.Forms.CheckBox
        Me.chkServiceTaxOnDiscountedAmount = New System.Windows.Forms.CheckBox
        Me.gbSettings = New System.Windows.Forms.GroupBox
        Me.cmbClassicSection = New System.Windows.Forms.ComboBox
        Me.lblClassicSection = New System.Windows.Forms.Label
        Me.chkQuickPrint = New System.Windows.Forms.CheckBox
        Me.lblStartUpID = New System.Windows.Forms.Label
        Me.cmbStartupID = New System.Windows.Forms.ComboBox
        Me.chkBeep = New System.Windows.Forms.CheckBox
        Me.chkTouchScreenMode = New System.Windows.Forms.CheckBox
        Me.chkShowCategory = New System.Windows.Forms.CheckBox
        Me.grbInvoiceStratergy = New System.Windows.Forms.GroupBox
        Me.cmbRoundingStrategy = New System.Windows.Forms.ComboBox
        Me.cmbTaxRoundingDigits = New System.Windows.Forms.ComboBox
        Me.lblTaxRoundingDigit = New System.Windows.Forms.Label
        Me.lblRoundingDigits = New System.Windows.Forms.Label
        Me.cmbRoundingDigits = New System.Windows.Forms.ComboBox
        Me.gbTimeSlabSettings = New System.Windows.Forms.GroupBox
        Me.cmsSetings = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmInput = New System.Windows.Forms.ToolStripMenuItem
        Me.cmbTimeUptoID5 = New System.Windows.Forms.ComboBox
        Me.cmbTimeUptoID4 = New System.Windows.Forms.ComboBox
        Me.cmbTimeUptoID3 = New System.Windows.Forms.ComboBox
        Me.cmbTimeUptoID2 = New System.Windows.Forms.ComboBox
        Me.cmbTimeUptoID1 = New System.Windows.Forms.ComboBox
        Me.chkStopClockAtMidnight = New System.Windows.Forms.CheckBox
        Me.lblTimeSlabUptoID1 = New System.Windows.Forms.Label
        Me.lblTimeSlabUptoID2 = New System.Windows.Forms.Label
        Me.lblTimeSlabUptoID3 = New System.Windows.Forms.Label
        Me.lblTimeSlabUptoID4 = New System.Windows.Forms.Label
        Me.lblTimeSlabUptoID5 = New System.Windows.Forms.Label
        Me.txtOutlet = New System.Windows.Forms.TextBox
        Me.lblOutlet = New System.Windows.Forms.Label
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.lblFooter = New System.Windows.Forms.Label
        Me.txtFooter = New System.Windows.Forms.TextBox
        Me.lblAddress = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.ttSetting = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblManageUserInfo = New System.Windows.Forms.Label
        Me.lblUpdate = New System.Windows.Forms.Label
        Me.lblManagePrinterSetting = New System.Windows.Forms.Label
        Me.lblManageSection = New System.Windows.Forms.Label
        Me.lblManageInvoiceGroup = New System.Windows.Forms.Label
        Me.lblExit = New System.Windows.Forms.Label
        Me.pnlFooter = New System.Windows.Forms.Panel
        Me.lblStatus = New System.Windows.Forms.Label
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.pnlMain.SuspendLayout()
        Me.gbStrategy.SuspendLayout()
        Me.gbSettings.SuspendLayout()
        Me.grbInvoiceStratergy.SuspendLayout()
        Me.gbTimeSlabSettings.SuspendLayout()
        Me.cmsSetings.SuspendLayout()
        Me.pnlFooter.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.Silver
        Me.pnlMain.Controls.Add(Me.lblLicenseInfo)
        Me.pnlMain.Controls.Add(Me.txtLicenseInfo)
        Me.pnlMain.Controls.Add(Me.gbStrategy)
        Me.pnlMain.Controls.Add(Me.gbSettings)
        Me.pnlMain.Controls.Add(Me.grbInvoiceStratergy)
        Me.pnlMain.Controls.Add(Me.gbTimeSlabSettings)
        Me.pnlMain.Controls.Add(Me.txtOutlet)
        Me.pnlMain.Controls.Add(Me.lblOutlet)
        Me.pnlMain.Controls.Add(Me.txtAddress)
        Me.pnlMain.Controls.Add(Me.lblFooter)
        Me.pnlMain.Controls.Add(Me.txtFooter)
        Me.pnlMain.Controls.Add(Me.lblAddress)
        Me.pnlMain.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlMain.Location = New System.Drawing.Point(23, 80)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(985, 550)
        Me.pnlMain.TabIndex = 1
        '
        'lblLicenseInfo
        '
        Me.lblLicenseInfo.Location = New System.Drawing.Point(19, 188)
        Me.lblLicenseInfo.Name = "lblLicenseInfo"
        Me.lblLicenseInfo.Size = New System.Drawing.Size(139, 23)
        Me.lblLicenseInfo.TabIndex = 6
        Me.lblLicenseInfo.Text = "&License Info"
        Me.lblLicenseInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLicenseInfo
        '
        Me.txtLicenseInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLicenseInfo.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLicenseInfo.Location = New System.Drawing.Point(164, 188)
        Me.txtLicenseInfo.MaxLength = 200
        Me.txtLicenseInfo.Multiline = True
        Me.txtLicenseInfo.Name = "txtLicenseInfo"
        Me.txtLicenseInfo.Size = New System.Drawing.Size(294, 51)
        Me.txtLicenseInfo.TabIndex = 7
        '
        'gbStrategy
        '
        Me.gbStrategy.Controls.Add(Me.chkPrintTotallingSlip)
        Me.gbStrategy.Controls.Add(Me.lblInvoiceStrategies)
        Me.gbStrategy.Controls.Add(Me.chkServiceChargeOnDiscountedAmount)
        Me.gbStrategy.Controls.Add(Me.chkIsPermitAvailable)
        Me.gbStrategy.Controls.Add(Me.chkVATOnDiscountedAmount)
        Me.gbStrategy.Controls.Add(Me.cmbInvoiceStrategy)
        Me.gbStrategy.Controls.Add(Me.cmbPermitRequiredGroupID)
        Me.gbStrategy.Controls.Add(Me.chkNCKotPrint)
        Me.gbStrategy.Controls.Add(Me.chkServiceTaxOnDiscountedAmount)
        Me.gbStrategy.Location = New System.Drawing.Point(66, 267)
        Me.gbStrategy.Name = "gbStrategy"
        Me.gbStrategy.Size = New System.Drawing.Size(410, 236)
        Me.gbStrategy.TabIndex = 8
        Me.gbStrategy.TabStop = False
        Me.gbStrategy.Text = "Invoice Strategy"
        '
        'chkPrintTotallingSlip
        '
        Me.chkPrintTotallingSlip.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintTotallingSlip.Location = New System.Drawing.Point(25, 171)
        Me.chkPrintTotallingSlip.Name = "chkPrintTotallingSlip"
        Me.chkPrintTotallingSlip.Size = New System.Drawing.Size(332, 24)
        Me.chkPrintTotallingSlip.TabIndex = 6
        Me.chkPrintTotallingSlip.Text = "Print Tot&alling Slip"
        Me.chkPrintTotallingSlip.UseVisualStyleBackColor = False
        '
        'lblInvoiceStrategies
        '
        Me.lblInvoiceStrategies.Location = New System.Drawing.Point(107, 24)
        Me.lblInvoiceStrategies.Name = "lblInvoiceStrategies"
        Me.lblInvoiceStrategies.Size = New System.Drawing.Size(117, 23)
        Me.lblInvoiceStrategies.TabIndex = 0
        Me.lblInvoiceStrategies.Text = "&Numbering"
        Me.lblInvoiceStrategies.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkServiceChargeOnDiscountedAmount
        '
        Me.chkServiceChargeOnDiscountedAmount.BackColor = System.Drawing.Color.Transparent
        Me.chkServiceChargeOnDiscountedAmount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkServiceChargeOnDiscountedAmount.Enabled = False
        Me.chkServiceChargeOnDiscountedAmount.Location = New System.Drawing.Point(25, 104)
        Me.chkServiceChargeOnDiscountedAmount.Name = "chkServiceChargeOnDiscountedAmount"
        Me.chkServiceChargeOnDiscountedAmount.Size = New System.Drawing.Size(332, 24)
        Me.chkServiceChargeOnDiscountedAmount.TabIndex = 4
        Me.chkServiceChargeOnDiscountedAmount.Text = "Service C&harge on Discounted Amount"
        Me.chkServiceChargeOnDiscountedAmount.UseVisualStyleBackColor = False
        '
        'chkIsPermitAvailable
        '
        Me.chkIsPermitAvailable.Location = New System.Drawing.Point(25, 198)
        Me.chkIsPermitAvailable.Name = "chkIsPermitAvailable"
        Me.chkIsPermitAvailable.Size = New System.Drawing.Size(202, 24)
        Me.chkIsPermitAvailable.TabIndex = 7
        Me.chkIsPermitAvailable.Text = "Permit Required &Group"
        Me.chkIsPermitAvailable.UseVisualStyleBackColor = True
        Me.chkIsPermitAvailable.Visible = False
        '
        'chkVATOnDiscountedAmount
        '
        Me.chkVATOnDiscountedAmount.BackColor = System.Drawing.Color.Transparent
        Me.chkVATOnDiscountedAmount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkVATOnDiscountedAmount.Enabled = False
        Me.chkVATOnDiscountedAmount.Location = New System.Drawing.Point(25, 56)
        Me.chkVATOnDiscountedAmount.Name = "chkVATOnDiscountedAmount"
        Me.chkVATOnDiscountedAmount.Size = New System.Drawing.Size(332, 24)
        Me.chkVATOnDiscountedAmount.TabIndex = 2
        Me.chkVATOnDiscountedAmount.Text = "&VAT on Discounted Amount" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.chkVATOnDiscountedAmount.UseVisualStyleBackColor = False
        '
        'cmbInvoiceStrategy
        '
        Me.cmbInvoiceStrategy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInvoiceStrategy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbInvoiceStrategy.FormattingEnabled = True
        Me.cmbInvoiceStrategy.Items.AddRange(New Object() {"Section Wise", "Invoice Group Wise"})
        Me.cmbInvoiceStrategy.Location = New System.Drawing.Point(230, 22)
        Me.cmbInvoiceStrategy.Name = "cmbInvoiceStrategy"
        Me.cmbInvoiceStrategy.Size = New System.Drawing.Size(155, 28)
        Me.cmbInvoiceStrategy.TabIndex = 1
        '
        'cmbPermitRequiredGroupID
        '
        Me.cmbPermitRequiredGroupID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPermitRequiredGroupID.Enabled = False
        Me.cmbPermitRequiredGroupID.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbPermitRequiredGroupID.FormattingEnabled = True
        Me.cmbPermitRequiredGroupID.Items.AddRange(New Object() {"Unspcified"})
        Me.cmbPermitRequiredGroupID.Location = New System.Drawing.Point(230, 196)
        Me.cmbPermitRequiredGroupID.Name = "cmbPermitRequiredGroupID"
        Me.cmbPermitRequiredGroupID.Size = New System.Drawing.Size(155, 28)
        Me.cmbPermitRequiredGroupID.TabIndex = 8
        Me.cmbPermitRequiredGroupID.Visible = False
        '
        'chkNCKotPrint
        '
        Me.chkNCKotPrint.BackColor = System.Drawing.Color.Transparent
        Me.chkNCKotPrint.Location = New System.Drawing.Point(25, 145)
        Me.chkNCKotPrint.Name = "chkNCKotPrint"
        Me.chkNCKotPrint.Size = New System.Drawing.Size(332, 24)
        Me.chkNCKotPrint.TabIndex = 5
        Me.chkNCKotPrint.Text = "Print Non Chargeable &Ticket"
        Me.chkNCKotPrint.UseVisualStyleBackColor = False
        '
        'chkServiceTaxOnDiscountedAmount
        '
        Me.chkServiceTaxOnDiscountedAmount.BackColor = System.Drawing.Color.Transparent
        Me.chkServiceTaxOnDiscountedAmount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkServiceTaxOnDiscountedAmount.Enabled = False
        Me.chkServiceTaxOnDiscountedAmount.Location = New System.Drawing.Point(25, 80)
        Me.chkServiceTaxOnDiscountedAmount.Name = "chkServiceTaxOnDiscountedAmount"
        Me.chkServiceTaxOnDiscountedAmount.Size = New System.Drawing.Size(332, 24)
        Me.chkServiceTaxOnDiscountedAmount.TabIndex = 3
        Me.chkServiceTaxOnDiscountedAmount.Text = "Service Tax on &Discounted Amount"
        Me.chkServiceTaxOnDiscountedAmount.UseVisualStyleBackColor = False
        '
        'gbSettings
        '
        Me.gbSettings.Controls.Add(Me.cmbClassicSection)
        Me.gbSettings.Controls.Add(Me.lblClassicSection)
        Me.gbSettings.Controls.Add(Me.chkQuickPrint)
        Me.gbSettings.Controls.Add(Me.lblStartUpID)
        Me.gbSettings.Controls.Add(Me.cmbStartupID)
        Me.gbSettings.Controls.Add(Me.chkBeep)
        Me.gbSettings.Controls.Add(Me.chkTouchScreenMode)
        Me.gbSettings.Controls.Add(Me.chkShowCategory)
        Me.gbSettings.Location = New System.Drawing.Point(518, 38)
        Me.gbSettings.Name = "gbSettings"
        Me.gbSettings.Size = New System.Drawing.Size(393, 201)
        Me.gbSettings.TabIndex = 9
        Me.gbSettings.TabStop = False
        Me.gbSettings.Text = "Local Settings"
        '
        'cmbClassicSection
        '
        Me.cmbClassicSection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbClassicSection.Enabled = False
        Me.cmbClassicSection.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbClassicSection.FormattingEnabled = True
        Me.cmbClassicSection.Items.AddRange(New Object() {"POS", "Analysis", "Cash Counter"})
        Me.cmbClassicSection.Location = New System.Drawing.Point(204, 66)
        Me.cmbClassicSection.Name = "cmbClassicSection"
        Me.cmbClassicSection.Size = New System.Drawing.Size(148, 28)
        Me.cmbClassicSection.TabIndex = 5
        '
        'lblClassicSection
        '
        Me.lblClassicSection.Enabled = False
        Me.lblClassicSection.Location = New System.Drawing.Point(42, 67)
        Me.lblClassicSection.Name = "lblClassicSection"
        Me.lblClassicSection.Size = New System.Drawing.Size(155, 25)
        Me.lblClassicSection.TabIndex = 4
        Me.lblClassicSection.Text = "&Classic Section"
        Me.lblClassicSection.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkQuickPrint
        '
        Me.chkQuickPrint.BackColor = System.Drawing.Color.Transparent
        Me.chkQuickPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkQuickPrint.Location = New System.Drawing.Point(204, 142)
        Me.chkQuickPrint.Name = "chkQuickPrint"
        Me.chkQuickPrint.Size = New System.Drawing.Size(183, 24)
        Me.chkQuickPrint.TabIndex = 9
        Me.chkQuickPrint.Text = "&Quick Print"
        Me.chkQuickPrint.UseVisualStyleBackColor = False
        '
        'lblStartUpID
        '
        Me.lblStartUpID.Location = New System.Drawing.Point(132, 29)
        Me.lblStartUpID.Name = "lblStartUpID"
        Me.lblStartUpID.Size = New System.Drawing.Size(65, 25)
        Me.lblStartUpID.TabIndex = 0
        Me.lblStartUpID.Text = "&Start Up"
        Me.lblStartUpID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbStartupID
        '
        Me.cmbStartupID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStartupID.Enabled = False
        Me.cmbStartupID.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbStartupID.FormattingEnabled = True
        Me.cmbStartupID.Items.AddRange(New Object() {"POS", "Analysis", "Cash Counter"})
        Me.cmbStartupID.Location = New System.Drawing.Point(204, 28)
        Me.cmbStartupID.Name = "cmbStartupID"
        Me.cmbStartupID.Size = New System.Drawing.Size(148, 28)
        Me.cmbStartupID.TabIndex = 1
        '
        'chkBeep
        '
        Me.chkBeep.BackColor = System.Drawing.Color.Transparent
        Me.chkBeep.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkBeep.Location = New System.Drawing.Point(19, 118)
        Me.chkBeep.Name = "chkBeep"
        Me.chkBeep.Size = New System.Drawing.Size(179, 24)
        Me.chkBeep.TabIndex = 6
        Me.chkBeep.Text = "Sound (B&eep)"
        Me.chkBeep.UseVisualStyleBackColor = False
        '
        'chkTouchScreenMode
        '
        Me.chkTouchScreenMode.BackColor = System.Drawing.Color.Transparent
        Me.chkTouchScreenMode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkTouchScreenMode.Location = New System.Drawing.Point(19, 142)
        Me.chkTouchScreenMode.Name = "chkTouchScreenMode"
        Me.chkTouchScreenMode.Size = New System.Drawing.Size(179, 24)
        Me.chkTouchScreenMode.TabIndex = 8
        Me.chkTouchScreenMode.Text = "&Touch Screen Mode"
        Me.chkTouchScreenMode.UseVisualStyleBackColor = False
        '
        'chkShowCategory
        '
        Me.chkShowCategory.BackColor = System.Drawing.Color.Transparent
        Me.chkShowCategory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkShowCategory.Location = New System.Drawing.Point(204, 118)
        Me.chkShowCategory.Name = "chkShowCategory"
        Me.chkShowCategory.Size = New System.Drawing.Size(183, 24)
        Me.chkShowCategory.TabIndex = 7
        Me.chkShowCategory.Text = "&Show Category"
        Me.chkShowCategory.UseVisualStyleBackColor = False
        '
        'grbInvoiceStratergy
        '
        Me.grbInvoiceStratergy.Controls.Add(Me.cmbRoundingStrategy)
        Me.grbInvoiceStratergy.Controls.Add(Me.cmbTaxRoundingDigits)
        Me.grbInvoiceStratergy.Controls.Add(Me.lblTaxRoundingDigit)
        Me.grbInvoiceStratergy.Controls.Add(Me.lblRoundingDigits)
        Me.grbInvoiceStratergy.Controls.Add(Me.cmbRoundingDigits)
        Me.grbInvoiceStratergy.Location = New System.Drawing.Point(518, 255)
        Me.grbInvoiceStratergy.Name = "grbInvoiceStratergy"
        Me.grbInvoiceStratergy.Size = New System.Drawing.Size(393, 105)
        Me.grbInvoiceStratergy.TabIndex = 10
        Me.grbInvoiceStratergy.TabStop = False
        Me.grbInvoiceStratergy.Text = "Rounding"
        '
        'cmbRoundingStrategy
        '
        Me.cmbRoundingStrategy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRoundingStrategy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbRoundingStrategy.FormattingEnabled = True
        Me.cmbRoundingStrategy.Items.AddRange(New Object() {"Upper", "Lower"})
        Me.cmbRoundingStrategy.Location = New System.Drawing.Point(191, 24)
        Me.cmbRoundingStrategy.Name = "cmbRoundingStrategy"
        Me.cmbRoundingStrategy.Size = New System.Drawing.Size(161, 28)
        Me.cmbRoundingStrategy.TabIndex = 2
        '
        'cmbTaxRoundingDigits
        '
        Me.cmbTaxRoundingDigits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTaxRoundingDigits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbTaxRoundingDigits.FormattingEnabled = True
        Me.cmbTaxRoundingDigits.Items.AddRange(New Object() {"0", "1", "2"})
        Me.cmbTaxRoundingDigits.Location = New System.Drawing.Point(109, 60)
        Me.cmbTaxRoundingDigits.Name = "cmbTaxRoundingDigits"
        Me.cmbTaxRoundingDigits.Size = New System.Drawing.Size(76, 28)
        Me.cmbTaxRoundingDigits.TabIndex = 4
        '
        'lblTaxRoundingDigit
        '
        Me.lblTaxRoundingDigit.Location = New System.Drawing.Point(63, 63)
        Me.lblTaxRoundingDigit.Name = "lblTaxRoundingDigit"
        Me.lblTaxRoundingDigit.Size = New System.Drawing.Size(36, 23)
        Me.lblTaxRoundingDigit.TabIndex = 3
        Me.lblTaxRoundingDigit.Text = "Ta&x"
        Me.lblTaxRoundingDigit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRoundingDigits
        '
        Me.lblRoundingDigits.Location = New System.Drawing.Point(27, 27)
        Me.lblRoundingDigits.Name = "lblRoundingDigits"
        Me.lblRoundingDigits.Size = New System.Drawing.Size(72, 23)
        Me.lblRoundingDigits.TabIndex = 0
        Me.lblRoundingDigits.Text = "Inv&oice"
        Me.lblRoundingDigits.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbRoundingDigits
        '
        Me.cmbRoundingDigits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRoundingDigits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbRoundingDigits.FormattingEnabled = True
        Me.cmbRoundingDigits.Items.AddRange(New Object() {"0", "1", "2"})
        Me.cmbRoundingDigits.Location = New System.Drawing.Point(109, 24)
        Me.cmbRoundingDigits.Name = "cmbRoundingDigits"
        Me.cmbRoundingDigits.Size = New System.Drawing.Size(76, 28)
        Me.cmbRoundingDigits.TabIndex = 1
        '
        'gbTimeSlabSettings
        '
        Me.gbTimeSlabSettings.ContextMenuStrip = Me.cmsSetings
        Me.gbTimeSlabSettings.Controls.Add(Me.cmbTimeUptoID5)
        Me.gbTimeSlabSettings.Controls.Add(Me.cmbTimeUptoID4)
        Me.gbTimeSlabSettings.Controls.Add(Me.cmbTimeUptoID3)
        Me.gbTimeSlabSettings.Controls.Add(Me.cmbTimeUptoID2)
        Me.gbTimeSlabSettings.Controls.Add(Me.cmbTimeUptoID1)
        Me.gbTimeSlabSettings.Controls.Add(Me.chkStopClockAtMidnight)
        Me.gbTimeSlabSettings.Controls.Add(Me.lblTimeSlabUptoID1)
        Me.gbTimeSlabSettings.Controls.Add(Me.lblTimeSlabUptoID2)
        Me.gbTimeSlabSettings.Controls.Add(Me.lblTimeSlabUptoID3)
        Me.gbTimeSlabSettings.Controls.Add(Me.lblTimeSlabUptoID4)
        Me.gbTimeSlabSettings.Controls.Add(Me.lblTimeSlabUptoID5)
        Me.gbTimeSlabSettings.Location = New System.Drawing.Point(518, 375)
        Me.gbTimeSlabSettings.Name = "gbTimeSlabSettings"
        Me.gbTimeSlabSettings.Size = New System.Drawing.Size(393, 128)
        Me.gbTimeSlabSettings.TabIndex = 11
        Me.gbTimeSlabSettings.TabStop = False
        Me.gbTimeSlabSettings.Text = "Time Sla&b"
        '
        'cmsSetings
        '
        Me.cmsSetings.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmInput})
        Me.cmsSetings.Name = "cmsSetings"
        Me.cmsSetings.Size = New System.Drawing.Size(103, 26)
        '
        'tsmInput
        '
        Me.tsmInput.Name = "tsmInput"
        Me.tsmInput.Size = New System.Drawing.Size(102, 22)
        Me.tsmInput.Text = "Input"
        '
        'cmbTimeUptoID5
        '
        Me.cmbTimeUptoID5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTimeUptoID5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbTimeUptoID5.FormattingEnabled = True
        Me.cmbTimeUptoID5.Items.AddRange(New Object() {"01.00", "02.00", "03.00", "04.00", "05.00", "06.00", "07.00", "08.00", "09.00", "10.00", "11.00", "12.00", "13.00", "14.00", "15.00", "16.00", "17.00", "18.00", "19.00", "20.00", "21.00", "22.00", "23.00", "24.00"})
        Me.cmbTimeUptoID5.Location = New System.Drawing.Point(109, 91)
        Me.cmbTimeUptoID5.Name = "cmbTimeUptoID5"
        Me.cmbTimeUptoID5.Size = New System.Drawing.Size(70, 28)
        Me.cmbTimeUptoID5.TabIndex = 9
        '
        'cmbTimeUptoID4
        '
        Me.cmbTimeUptoID4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTimeUptoID4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbTimeUptoID4.FormattingEnabled = True
        Me.cmbTimeUptoID4.Items.AddRange(New Object() {"01.00", "02.00", "03.00", "04.00", "05.00", "06.00", "07.00", "08.00", "09.00", "10.00", "11.00", "12.00", "13.00", "14.00", "15.00", "16.00", "17.00", "18.00", "19.00", "20.00", "21.00", "22.00", "23.00", "24.00"})
        Me.cmbTimeUptoID4.Location = New System.Drawing.Point(282, 57)
        Me.cmbTimeUptoID4.Name = "cmbTimeUptoID4"
        Me.cmbTimeUptoID4.Size = New System.Drawing.Size(70, 28)
        Me.cmbTimeUptoID4.TabIndex = 7
        '
        'cmbTimeUptoID3
        '
        Me.cmbTimeUptoID3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTimeUptoID3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbTimeUptoID3.FormattingEnabled = True
        Me.cmbTimeUptoID3.Items.AddRange(New Object() {"01.00", "02.00", "03.00", "04.00", "05.00", "06.00", "07.00", "08.00", "09.00", "10.00", "11.00", "12.00", "13.00", "14.00", "15.00", "16.00", "17.00", "18.00", "19.00", "20.00", "21.00", "22.00", "23.00", "24.00"})
        Me.cmbTimeUptoID3.Location = New System.Drawing.Point(109, 57)
        Me.cmbTimeUptoID3.Name = "cmbTimeUptoID3"
        Me.cmbTimeUptoID3.Size = New System.Drawing.Size(70, 28)
        Me.cmbTimeUptoID3.TabIndex = 5
        '
        'cmbTimeUptoID2
        '
        Me.cmbTimeUptoID2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTimeUptoID2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbTimeUptoID2.FormattingEnabled = True
        Me.cmbTimeUptoID2.Items.AddRange(New Object() {"01.00", "02.00", "03.00", "04.00", "05.00", "06.00", "07.00", "08.00", "09.00", "10.00", "11.00", "12.00", "13.00", "14.00", "15.00", "16.00", "17.00", "18.00", "19.00", "20.00", "21.00", "22.00", "23.00", "24.00"})
        Me.cmbTimeUptoID2.Location = New System.Drawing.Point(282, 23)
        Me.cmbTimeUptoID2.Name = "cmbTimeUptoID2"
        Me.cmbTimeUptoID2.Size = New System.Drawing.Size(70, 28)
        Me.cmbTimeUptoID2.TabIndex = 3
        '
        'cmbTimeUptoID1
        '
        Me.cmbTimeUptoID1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTimeUptoID1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmbTimeUptoID1.FormattingEnabled = True
        Me.cmbTimeUptoID1.Items.AddRange(New Object() {"01.00", "02.00", "03.00", "04.00", "05.00", "06.00", "07.00", "08.00", "09.00", "10.00", "11.00", "12.00", "13.00", "14.00", "15.00", "16.00", "17.00", "18.00", "19.00", "20.00", "21.00", "22.00", "23.00", "24.00"})
        Me.cmbTimeUptoID1.Location = New System.Drawing.Point(109, 23)
        Me.cmbTimeUptoID1.Name = "cmbTimeUptoID1"
        Me.cmbTimeUptoID1.Size = New System.Drawing.Size(70, 28)
        Me.cmbTimeUptoID1.TabIndex = 1
        '
        'chkStopClockAtMidnight
        '
        Me.chkStopClockAtMidnight.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkStopClockAtMidnight.Location = New System.Drawing.Point(204, 93)
        Me.chkStopClockAtMidnight.Name = "chkStopClockAtMidnight"
        Me.chkStopClockAtMidnight.Size = New System.Drawing.Size(183, 24)
        Me.chkStopClockAtMidnight.TabIndex = 10
        Me.chkStopClockAtMidnight.Text = "&Stop Clock at Midnight"
        Me.chkStopClockAtMidnight.UseVisualStyleBackColor = True
        '
        'lblTimeSlabUptoID1
        '
        Me.lblTimeSlabUptoID1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTimeSlabUptoID1.Location = New System.Drawing.Point(6, 25)
        Me.lblTimeSlabUptoID1.Name = "lblTimeSlabUptoID1"
        Me.lblTimeSlabUptoID1.Size = New System.Drawing.Size(93, 25)
        Me.lblTimeSlabUptoID1.TabIndex = 0
        Me.lblTimeSlabUptoID1.Text = "Time Slab &1"
        Me.lblTimeSlabUptoID1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTimeSlabUptoID2
        '
        Me.lblTimeSlabUptoID2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTimeSlabUptoID2.Location = New System.Drawing.Point(185, 25)
        Me.lblTimeSlabUptoID2.Name = "lblTimeSlabUptoID2"
        Me.lblTimeSlabUptoID2.Size = New System.Drawing.Size(91, 25)
        Me.lblTimeSlabUptoID2.TabIndex = 2
        Me.lblTimeSlabUptoID2.Text = "Time Slab &2"
        Me.lblTimeSlabUptoID2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTimeSlabUptoID3
        '
        Me.lblTimeSlabUptoID3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTimeSlabUptoID3.Location = New System.Drawing.Point(6, 59)
        Me.lblTimeSlabUptoID3.Name = "lblTimeSlabUptoID3"
        Me.lblTimeSlabUptoID3.Size = New System.Drawing.Size(93, 25)
        Me.lblTimeSlabUptoID3.TabIndex = 4
        Me.lblTimeSlabUptoID3.Text = "Time Slab &3"
        Me.lblTimeSlabUptoID3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTimeSlabUptoID4
        '
        Me.lblTimeSlabUptoID4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTimeSlabUptoID4.Location = New System.Drawing.Point(185, 59)
        Me.lblTimeSlabUptoID4.Name = "lblTimeSlabUptoID4"
        Me.lblTimeSlabUptoID4.Size = New System.Drawing.Size(91, 25)
        Me.lblTimeSlabUptoID4.TabIndex = 6
        Me.lblTimeSlabUptoID4.Text = "Time Slab &4"
        Me.lblTimeSlabUptoID4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTimeSlabUptoID5
        '
        Me.lblTimeSlabUptoID5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTimeSlabUptoID5.Location = New System.Drawing.Point(6, 93)
        Me.lblTimeSlabUptoID5.Name = "lblTimeSlabUptoID5"
        Me.lblTimeSlabUptoID5.Size = New System.Drawing.Size(93, 25)
        Me.lblTimeSlabUptoID5.TabIndex = 8
        Me.lblTimeSlabUptoID5.Text = "Time Slab &5"
        Me.lblTimeSlabUptoID5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOutlet
        '
        Me.txtOutlet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOutlet.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutlet.Location = New System.Drawing.Point(164, 39)
        Me.txtOutlet.MaxLength = 50
        Me.txtOutlet.Name = "txtOutlet"
        Me.txtOutlet.Size = New System.Drawing.Size(294, 25)
        Me.txtOutlet.TabIndex = 1
        '
        'lblOutlet
        '
        Me.lblOutlet.Location = New System.Drawing.Point(94, 40)
        Me.lblOutlet.Name = "lblOutlet"
        Me.lblOutlet.Size = New System.Drawing.Size(64, 23)
        Me.lblOutlet.TabIndex = 0
        Me.lblOutlet.Text = "&Outlet"
        Me.lblOutlet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAddress
        '
        Me.txtAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAddress.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress.Location = New System.Drawing.Point(164, 70)
        Me.txtAddress.MaxLength = 100
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(294, 51)
        Me.txtAddress.TabIndex = 3
        '
        'lblFooter
        '
        Me.lblFooter.Location = New System.Drawing.Point(94, 128)
        Me.lblFooter.Name = "lblFooter"
        Me.lblFooter.Size = New System.Drawing.Size(64, 23)
        Me.lblFooter.TabIndex = 4
        Me.lblFooter.Text = "&Footer"
        Me.lblFooter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFooter
        '
        Me.txtFooter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFooter.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFooter.Location = New System.Drawing.Point(164, 128)
        Me.txtFooter.MaxLength = 100
        Me.txtFooter.Multiline = True
        Me.txtFooter.Name = "txtFooter"
        Me.txtFooter.Size = New System.Drawing.Size(294, 51)
        Me.txtFooter.TabIndex = 5
        '
        'lblAddress
        '
        Me.lblAddress.Location = New System.Drawing.Point(94, 69)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(64, 23)
        Me.lblAddress.TabIndex = 2
        Me.lblAddress.Text = "&Address"
        Me.lblAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(23, 24)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(504, 23)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Settings [Configuration]"
        '
        'ttSetting
        '
        Me.ttSetting.IsBalloon = True
        '
        'lblManageUserInfo
        '
        Me.lblManageUserInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblManageUserInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblManageUserInfo.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblManageUserInfo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblManageUserInfo.Image = My.Resources.Resources.MemberLogin
        Me.lblManageUserInfo.Location = New System.Drawing.Point(738, 0)
        Me.lblManageUserInfo.Name = "lblManageUserInfo"
        Me.lblManageUserInfo.Size = New System.Drawing.Size(70, 70)
        Me.lblManageUserInfo.TabIndex = 6
        Me.lblManageUserInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttSetting.SetToolTip(Me.lblManageUserInfo, "Manage Users [F8]")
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
        Me.ttSetting.SetToolTip(Me.lblUpdate, "Update [Ctrl + S] ")
        '
        'lblManagePrinterSetting
        '
        Me.lblManagePrinterSetting.BackColor = System.Drawing.Color.Transparent
        Me.lblManagePrinterSetting.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblManagePrinterSetting.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblManagePrinterSetting.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblManagePrinterSetting.Image = My.Resources.Resources.Print
        Me.lblManagePrinterSetting.Location = New System.Drawing.Point(808, 0)
        Me.lblManagePrinterSetting.Name = "lblManagePrinterSetting"
        Me.lblManagePrinterSetting.Size = New System.Drawing.Size(70, 70)
        Me.lblManagePrinterSetting.TabIndex = 3
        Me.lblManagePrinterSetting.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttSetting.SetToolTip(Me.lblManagePrinterSetting, "Printer Settings [F9]")
        '
        'lblManageSection
        '
        Me.lblManageSection.BackColor = System.Drawing.Color.Transparent
        Me.lblManageSection.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblManageSection.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblManageSection.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblManageSection.Image = My.Resources.Resources.Departments
        Me.lblManageSection.Location = New System.Drawing.Point(878, 0)
        Me.lblManageSection.Name = "lblManageSection"
        Me.lblManageSection.Size = New System.Drawing.Size(70, 70)
        Me.lblManageSection.TabIndex = 4
        Me.lblManageSection.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttSetting.SetToolTip(Me.lblManageSection, "Manage Sections [F10]")
        '
        'lblManageInvoiceGroup
        '
        Me.lblManageInvoiceGroup.BackColor = System.Drawing.Color.Transparent
        Me.lblManageInvoiceGroup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblManageInvoiceGroup.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblManageInvoiceGroup.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblManageInvoiceGroup.Image = My.Resources.Resources.Invoice
        Me.lblManageInvoiceGroup.Location = New System.Drawing.Point(948, 0)
        Me.lblManageInvoiceGroup.Name = "lblManageInvoiceGroup"
        Me.lblManageInvoiceGroup.Size = New System.Drawing.Size(70, 70)
        Me.lblManageInvoiceGroup.TabIndex = 5
        Me.lblManageInvoiceGroup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttSetting.SetToolTip(Me.lblManageInvoiceGroup, "Manage Invoice Groups [F11]")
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
        Me.ttSetting.SetToolTip(Me.lblExit, "Exit [Esc] ")
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.Transparent
        Me.pnlFooter.Controls.Add(Me.lblStatus)
        Me.pnlFooter.Controls.Add(Me.lblManageUserInfo)
        Me.pnlFooter.Controls.Add(Me.lblUpdate)
        Me.pnlFooter.Controls.Add(Me.lblManagePrinterSetting)
        Me.pnlFooter.Controls.Add(Me.lblManageSection)
        Me.pnlFooter.Controls.Add(Me.lblManageInvoiceGroup)
        Me.pnlFooter.Controls.Add(Me.lblExit)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 670)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(1018, 70)
        Me.pnlFooter.TabIndex = 56
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Red
        Me.lblStatus.Location = New System.Drawing.Point(140, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(598, 70)
        Me.lblStatus.TabIndex = 2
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
        'ManageSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 740)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.pnlMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "ManageSettings"
        Me.Text = "Configuration"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.gbStrategy.ResumeLayout(False)
        Me.gbSettings.ResumeLayout(False)
        Me.grbInvoiceStratergy.ResumeLayout(False)
        Me.gbTimeSlabSettings.ResumeLayout(False)
        Me.cmsSetings.ResumeLayout(False)
        Me.pnlFooter.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblExit As System.Windows.Forms.Label
    Friend WithEvents ttSetting As System.Windows.Forms.ToolTip
    Friend WithEvents lblManageSection As System.Windows.Forms.Label
    Friend WithEvents lblManageInvoiceGroup As System.Windows.Forms.Label
    Friend WithEvents cmsSetings As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmInput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblUpdate As System.Windows.Forms.Label
    Friend WithEvents lblManagePrinterSetting As System.Windows.Forms.Label
    Friend WithEvents chkIsPermitAvailable As System.Windows.Forms.CheckBox
    Friend WithEvents grbInvoiceStratergy As System.Windows.Forms.GroupBox
    Friend WithEvents cmbRoundingStrategy As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTaxRoundingDigits As System.Windows.Forms.ComboBox
    Friend WithEvents lblTaxRoundingDigit As System.Windows.Forms.Label
    Friend WithEvents lblRoundingDigits As System.Windows.Forms.Label
    Friend WithEvents cmbRoundingDigits As System.Windows.Forms.ComboBox
    Friend WithEvents chkNCKotPrint As System.Windows.Forms.CheckBox
    Friend WithEvents gbTimeSlabSettings As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTimeUptoID5 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTimeUptoID4 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTimeUptoID3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTimeUptoID2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTimeUptoID1 As System.Windows.Forms.ComboBox
    Friend WithEvents chkStopClockAtMidnight As System.Windows.Forms.CheckBox
    Friend WithEvents lblTimeSlabUptoID1 As System.Windows.Forms.Label
    Friend WithEvents lblTimeSlabUptoID2 As System.Windows.Forms.Label
    Friend WithEvents lblTimeSlabUptoID3 As System.Windows.Forms.Label
    Friend WithEvents lblTimeSlabUptoID4 As System.Windows.Forms.Label
    Friend WithEvents lblTimeSlabUptoID5 As System.Windows.Forms.Label
    Friend WithEvents lblInvoiceStrategies As System.Windows.Forms.Label
    Friend WithEvents chkServiceTaxOnDiscountedAmount As System.Windows.Forms.CheckBox
    Friend WithEvents cmbInvoiceStrategy As System.Windows.Forms.ComboBox
    Friend WithEvents chkVATOnDiscountedAmount As System.Windows.Forms.CheckBox
    Friend WithEvents chkServiceChargeOnDiscountedAmount As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPermitRequiredGroupID As System.Windows.Forms.ComboBox
    Friend WithEvents txtOutlet As System.Windows.Forms.TextBox
    Friend WithEvents lblOutlet As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblFooter As System.Windows.Forms.Label
    Friend WithEvents txtFooter As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents gbSettings As System.Windows.Forms.GroupBox
    Friend WithEvents chkQuickPrint As System.Windows.Forms.CheckBox
    Friend WithEvents lblStartUpID As System.Windows.Forms.Label
    Friend WithEvents cmbStartupID As System.Windows.Forms.ComboBox
    Friend WithEvents chkBeep As System.Windows.Forms.CheckBox
    Friend WithEvents chkTouchScreenMode As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowCategory As System.Windows.Forms.CheckBox
    Friend WithEvents gbStrategy As System.Windows.Forms.GroupBox
    Friend WithEvents chkPrintTotallingSlip As System.Windows.Forms.CheckBox
    Friend WithEvents lblLicenseInfo As System.Windows.Forms.Label
    Friend WithEvents txtLicenseInfo As System.Windows.Forms.TextBox
    Friend WithEvents lblManageUserInfo As System.Windows.Forms.Label
    Friend WithEvents lblClassicSection As System.Windows.Forms.Label
    Friend WithEvents cmbClassicSection As System.Windows.Forms.ComboBox
End Class
