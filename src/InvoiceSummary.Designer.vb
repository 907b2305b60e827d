<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InvoiceSummary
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
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InvoiceSummary))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.ttPrintScreen = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblPax = New System.Windows.Forms.Label()
        Me.picPermit = New System.Windows.Forms.PictureBox()
        Me.picMember = New System.Windows.Forms.PictureBox()
        Me.picKeyboard = New System.Windows.Forms.PictureBox()
        Me.lblStandardPrinting = New System.Windows.Forms.Label()
        Me.lblReturn = New System.Windows.Forms.Label()
        Me.lblPermitInfo = New System.Windows.Forms.Label()
        Me.lblDiscountAmount = New System.Windows.Forms.Label()
        Me.lblGuestName = New System.Windows.Forms.Label()
        Me.lblPriceList = New System.Windows.Forms.Label()
        Me.lblNonChargeable = New System.Windows.Forms.Label()
        Me.lblVoidPrinting = New System.Windows.Forms.Label()
        Me.lblComplimentry = New System.Windows.Forms.Label()
        Me.pnlPrint = New System.Windows.Forms.Panel()
        Me.lblNetAmount = New System.Windows.Forms.Label()
        Me.lblServiceCharge = New System.Windows.Forms.Label()
        Me.lblServiceTax = New System.Windows.Forms.Label()
        Me.lblVAT = New System.Windows.Forms.Label()
        Me.lblInvoiceAmount = New System.Windows.Forms.Label()
        Me.lblInvoiceGroup = New System.Windows.Forms.Label()
        Me.dgvPrint = New System.Windows.Forms.DataGridView()
        Me.Group = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ItemAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VATAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ServiceTaxAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ServiceChargeAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DiscountAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DiscountPercentage = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ItemNetAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupAutoID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InvoiceGroupID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlFooter = New System.Windows.Forms.Panel()
        Me.chbSkipPrint = New System.Windows.Forms.CheckBox()
        CType(Me.picPermit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMember, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picKeyboard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPrint.SuspendLayout()
        CType(Me.dgvPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(12, 23)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(213, 23)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Print"
        '
        'ttPrintScreen
        '
        Me.ttPrintScreen.IsBalloon = True
        '
        'lblPax
        '
        Me.lblPax.BackColor = System.Drawing.Color.White
        Me.lblPax.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPax.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblPax.ForeColor = System.Drawing.Color.Black
        Me.lblPax.Location = New System.Drawing.Point(561, 19)
        Me.lblPax.Name = "lblPax"
        Me.lblPax.Size = New System.Drawing.Size(50, 50)
        Me.lblPax.TabIndex = 18
        Me.lblPax.Text = "1"
        Me.lblPax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPrintScreen.SetToolTip(Me.lblPax, "Pax [F3]")
        '
        'picPermit
        '
        Me.picPermit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picPermit.Image = My.Resources.Resources.permit
        Me.picPermit.Location = New System.Drawing.Point(503, 19)
        Me.picPermit.Name = "picPermit"
        Me.picPermit.Size = New System.Drawing.Size(51, 50)
        Me.picPermit.TabIndex = 21
        Me.picPermit.TabStop = False
        Me.ttPrintScreen.SetToolTip(Me.picPermit, "Permit Holders [Ctrl + R]")
        '
        'picMember
        '
        Me.picMember.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picMember.Image = My.Resources.Resources.member
        Me.picMember.Location = New System.Drawing.Point(448, 19)
        Me.picMember.Name = "picMember"
        Me.picMember.Size = New System.Drawing.Size(51, 50)
        Me.picMember.TabIndex = 20
        Me.picMember.TabStop = False
        Me.ttPrintScreen.SetToolTip(Me.picMember, "Select Member [Ctrl + M]")
        '
        'picKeyboard
        '
        Me.picKeyboard.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picKeyboard.Image = My.Resources.Resources.keyboard
        Me.picKeyboard.Location = New System.Drawing.Point(393, 19)
        Me.picKeyboard.Name = "picKeyboard"
        Me.picKeyboard.Size = New System.Drawing.Size(51, 50)
        Me.picKeyboard.TabIndex = 19
        Me.picKeyboard.TabStop = False
        Me.ttPrintScreen.SetToolTip(Me.picKeyboard, "Manual Input [F2]")
        '
        'lblStandardPrinting
        '
        Me.lblStandardPrinting.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblStandardPrinting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStandardPrinting.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblStandardPrinting.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblStandardPrinting.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblStandardPrinting.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblStandardPrinting.ForeColor = System.Drawing.Color.White
        Me.lblStandardPrinting.Location = New System.Drawing.Point(509, 0)
        Me.lblStandardPrinting.Name = "lblStandardPrinting"
        Me.lblStandardPrinting.Size = New System.Drawing.Size(146, 70)
        Me.lblStandardPrinting.TabIndex = 2
        Me.lblStandardPrinting.Tag = "1"
        Me.lblStandardPrinting.Text = "PRINT"
        Me.lblStandardPrinting.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPrintScreen.SetToolTip(Me.lblStandardPrinting, "STANDARD [Ctrl + P]")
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
        Me.lblReturn.Size = New System.Drawing.Size(70, 70)
        Me.lblReturn.TabIndex = 0
        Me.lblReturn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPrintScreen.SetToolTip(Me.lblReturn, "Close [Esc]")
        '
        'lblPermitInfo
        '
        Me.lblPermitInfo.BackColor = System.Drawing.Color.White
        Me.lblPermitInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPermitInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblPermitInfo.ForeColor = System.Drawing.Color.Gray
        Me.lblPermitInfo.Location = New System.Drawing.Point(17, 54)
        Me.lblPermitInfo.Name = "lblPermitInfo"
        Me.lblPermitInfo.Size = New System.Drawing.Size(370, 15)
        Me.lblPermitInfo.TabIndex = 23
        Me.lblPermitInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPrintScreen.SetToolTip(Me.lblPermitInfo, "Permit Holder [Ctrl + R]")
        '
        'lblDiscountAmount
        '
        Me.lblDiscountAmount.BackColor = System.Drawing.Color.Maroon
        Me.lblDiscountAmount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDiscountAmount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscountAmount.ForeColor = System.Drawing.Color.White
        Me.lblDiscountAmount.Location = New System.Drawing.Point(448, 88)
        Me.lblDiscountAmount.Name = "lblDiscountAmount"
        Me.lblDiscountAmount.Size = New System.Drawing.Size(82, 24)
        Me.lblDiscountAmount.TabIndex = 22
        Me.lblDiscountAmount.Tag = ""
        Me.lblDiscountAmount.Text = "Disc. [%]"
        Me.lblDiscountAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPrintScreen.SetToolTip(Me.lblDiscountAmount, "Change Discount Type [Alt + D]")
        '
        'lblGuestName
        '
        Me.lblGuestName.BackColor = System.Drawing.Color.White
        Me.lblGuestName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblGuestName.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblGuestName.ForeColor = System.Drawing.Color.Black
        Me.lblGuestName.Location = New System.Drawing.Point(17, 19)
        Me.lblGuestName.Name = "lblGuestName"
        Me.lblGuestName.Size = New System.Drawing.Size(370, 30)
        Me.lblGuestName.TabIndex = 7
        Me.lblGuestName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ttPrintScreen.SetToolTip(Me.lblGuestName, "Guest Name [F2]")
        '
        'lblPriceList
        '
        Me.lblPriceList.BackColor = System.Drawing.Color.Transparent
        Me.lblPriceList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPriceList.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblPriceList.Image = My.Resources.Resources.PriceTag
        Me.lblPriceList.Location = New System.Drawing.Point(557, 299)
        Me.lblPriceList.Name = "lblPriceList"
        Me.lblPriceList.Size = New System.Drawing.Size(70, 70)
        Me.lblPriceList.TabIndex = 24
        Me.lblPriceList.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPrintScreen.SetToolTip(Me.lblPriceList, "Force Apply Price List [F8]")
        '
        'lblNonChargeable
        '
        Me.lblNonChargeable.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblNonChargeable.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNonChargeable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNonChargeable.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblNonChargeable.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblNonChargeable.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblNonChargeable.ForeColor = System.Drawing.Color.Olive
        Me.lblNonChargeable.Location = New System.Drawing.Point(71, 0)
        Me.lblNonChargeable.Name = "lblNonChargeable"
        Me.lblNonChargeable.Size = New System.Drawing.Size(146, 70)
        Me.lblNonChargeable.TabIndex = 15
        Me.lblNonChargeable.Tag = "3"
        Me.lblNonChargeable.Text = "NON CHARGEABLE"
        Me.lblNonChargeable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVoidPrinting
        '
        Me.lblVoidPrinting.BackColor = System.Drawing.Color.Red
        Me.lblVoidPrinting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVoidPrinting.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblVoidPrinting.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblVoidPrinting.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblVoidPrinting.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblVoidPrinting.ForeColor = System.Drawing.Color.White
        Me.lblVoidPrinting.Location = New System.Drawing.Point(363, 0)
        Me.lblVoidPrinting.Name = "lblVoidPrinting"
        Me.lblVoidPrinting.Size = New System.Drawing.Size(146, 70)
        Me.lblVoidPrinting.TabIndex = 14
        Me.lblVoidPrinting.Tag = "2"
        Me.lblVoidPrinting.Text = "VOID"
        Me.lblVoidPrinting.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblComplimentry
        '
        Me.lblComplimentry.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblComplimentry.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblComplimentry.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblComplimentry.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblComplimentry.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblComplimentry.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblComplimentry.ForeColor = System.Drawing.Color.Olive
        Me.lblComplimentry.Location = New System.Drawing.Point(217, 0)
        Me.lblComplimentry.Name = "lblComplimentry"
        Me.lblComplimentry.Size = New System.Drawing.Size(146, 70)
        Me.lblComplimentry.TabIndex = 3
        Me.lblComplimentry.Tag = "4"
        Me.lblComplimentry.Text = "COMPLIMENTRY"
        Me.lblComplimentry.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlPrint
        '
        Me.pnlPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlPrint.Controls.Add(Me.lblPriceList)
        Me.pnlPrint.Controls.Add(Me.lblPermitInfo)
        Me.pnlPrint.Controls.Add(Me.lblDiscountAmount)
        Me.pnlPrint.Controls.Add(Me.picPermit)
        Me.pnlPrint.Controls.Add(Me.picMember)
        Me.pnlPrint.Controls.Add(Me.picKeyboard)
        Me.pnlPrint.Controls.Add(Me.lblPax)
        Me.pnlPrint.Controls.Add(Me.lblNetAmount)
        Me.pnlPrint.Controls.Add(Me.lblServiceCharge)
        Me.pnlPrint.Controls.Add(Me.lblServiceTax)
        Me.pnlPrint.Controls.Add(Me.lblVAT)
        Me.pnlPrint.Controls.Add(Me.lblInvoiceAmount)
        Me.pnlPrint.Controls.Add(Me.lblInvoiceGroup)
        Me.pnlPrint.Controls.Add(Me.dgvPrint)
        Me.pnlPrint.Controls.Add(Me.lblGuestName)
        Me.pnlPrint.Location = New System.Drawing.Point(12, 70)
        Me.pnlPrint.Name = "pnlPrint"
        Me.pnlPrint.Size = New System.Drawing.Size(629, 371)
        Me.pnlPrint.TabIndex = 13
        '
        'lblNetAmount
        '
        Me.lblNetAmount.BackColor = System.Drawing.Color.Maroon
        Me.lblNetAmount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNetAmount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNetAmount.ForeColor = System.Drawing.Color.White
        Me.lblNetAmount.Location = New System.Drawing.Point(531, 88)
        Me.lblNetAmount.Name = "lblNetAmount"
        Me.lblNetAmount.Size = New System.Drawing.Size(80, 24)
        Me.lblNetAmount.TabIndex = 17
        Me.lblNetAmount.Text = "Net Amt."
        Me.lblNetAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblServiceCharge
        '
        Me.lblServiceCharge.BackColor = System.Drawing.Color.Maroon
        Me.lblServiceCharge.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblServiceCharge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServiceCharge.ForeColor = System.Drawing.Color.White
        Me.lblServiceCharge.Location = New System.Drawing.Point(366, 88)
        Me.lblServiceCharge.Name = "lblServiceCharge"
        Me.lblServiceCharge.Size = New System.Drawing.Size(81, 24)
        Me.lblServiceCharge.TabIndex = 14
        Me.lblServiceCharge.Text = "S. C."
        Me.lblServiceCharge.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblServiceTax
        '
        Me.lblServiceTax.BackColor = System.Drawing.Color.Maroon
        Me.lblServiceTax.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblServiceTax.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServiceTax.ForeColor = System.Drawing.Color.White
        Me.lblServiceTax.Location = New System.Drawing.Point(283, 88)
        Me.lblServiceTax.Name = "lblServiceTax"
        Me.lblServiceTax.Size = New System.Drawing.Size(81, 24)
        Me.lblServiceTax.TabIndex = 13
        Me.lblServiceTax.Text = "S. T."
        Me.lblServiceTax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVAT
        '
        Me.lblVAT.BackColor = System.Drawing.Color.Maroon
        Me.lblVAT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblVAT.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVAT.ForeColor = System.Drawing.Color.White
        Me.lblVAT.Location = New System.Drawing.Point(200, 88)
        Me.lblVAT.Name = "lblVAT"
        Me.lblVAT.Size = New System.Drawing.Size(81, 24)
        Me.lblVAT.TabIndex = 12
        Me.lblVAT.Text = "VAT"
        Me.lblVAT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInvoiceAmount
        '
        Me.lblInvoiceAmount.BackColor = System.Drawing.Color.Maroon
        Me.lblInvoiceAmount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblInvoiceAmount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvoiceAmount.ForeColor = System.Drawing.Color.White
        Me.lblInvoiceAmount.Location = New System.Drawing.Point(117, 88)
        Me.lblInvoiceAmount.Name = "lblInvoiceAmount"
        Me.lblInvoiceAmount.Size = New System.Drawing.Size(82, 24)
        Me.lblInvoiceAmount.TabIndex = 11
        Me.lblInvoiceAmount.Text = "Amount"
        Me.lblInvoiceAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInvoiceGroup
        '
        Me.lblInvoiceGroup.BackColor = System.Drawing.Color.Maroon
        Me.lblInvoiceGroup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblInvoiceGroup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvoiceGroup.ForeColor = System.Drawing.Color.White
        Me.lblInvoiceGroup.Location = New System.Drawing.Point(18, 88)
        Me.lblInvoiceGroup.Name = "lblInvoiceGroup"
        Me.lblInvoiceGroup.Size = New System.Drawing.Size(98, 24)
        Me.lblInvoiceGroup.TabIndex = 10
        Me.lblInvoiceGroup.Text = "Group"
        Me.lblInvoiceGroup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgvPrint
        '
        Me.dgvPrint.AllowUserToAddRows = False
        Me.dgvPrint.AllowUserToDeleteRows = False
        Me.dgvPrint.AllowUserToResizeColumns = False
        Me.dgvPrint.AllowUserToResizeRows = False
        Me.dgvPrint.BackgroundColor = System.Drawing.SystemColors.ActiveCaption
        Me.dgvPrint.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvPrint.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvPrint.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvPrint.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvPrint.ColumnHeadersVisible = False
        Me.dgvPrint.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Group, Me.ItemAmount, Me.VATAmount, Me.ServiceTaxAmount, Me.ServiceChargeAmount, Me.DiscountAmount, Me.DiscountPercentage, Me.ItemNetAmount, Me.GroupAutoID, Me.InvoiceGroupID})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPrint.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgvPrint.EnableHeadersVisualStyles = False
        Me.dgvPrint.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.dgvPrint.Location = New System.Drawing.Point(18, 113)
        Me.dgvPrint.MultiSelect = False
        Me.dgvPrint.Name = "dgvPrint"
        Me.dgvPrint.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvPrint.RowHeadersVisible = False
        Me.dgvPrint.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvPrint.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvPrint.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPrint.Size = New System.Drawing.Size(593, 151)
        Me.dgvPrint.TabIndex = 9
        Me.dgvPrint.TabStop = False
        '
        'Group
        '
        Me.Group.DataPropertyName = "Group"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Group.DefaultCellStyle = DataGridViewCellStyle13
        Me.Group.HeaderText = "Group"
        Me.Group.Name = "Group"
        Me.Group.ReadOnly = True
        Me.Group.Width = 98
        '
        'ItemAmount
        '
        Me.ItemAmount.DataPropertyName = "ItemAmount"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ItemAmount.DefaultCellStyle = DataGridViewCellStyle1
        Me.ItemAmount.HeaderText = "ItemAmount"
        Me.ItemAmount.Name = "ItemAmount"
        Me.ItemAmount.ReadOnly = True
        Me.ItemAmount.Width = 82
        '
        'VATAmount
        '
        Me.VATAmount.DataPropertyName = "VATAmount"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VATAmount.DefaultCellStyle = DataGridViewCellStyle2
        Me.VATAmount.HeaderText = "VATAmount"
        Me.VATAmount.Name = "VATAmount"
        Me.VATAmount.ReadOnly = True
        Me.VATAmount.Width = 81
        '
        'ServiceTaxAmount
        '
        Me.ServiceTaxAmount.DataPropertyName = "ServiceTaxAmount"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ServiceTaxAmount.DefaultCellStyle = DataGridViewCellStyle3
        Me.ServiceTaxAmount.HeaderText = "ServiceTaxAmount"
        Me.ServiceTaxAmount.Name = "ServiceTaxAmount"
        Me.ServiceTaxAmount.ReadOnly = True
        Me.ServiceTaxAmount.Width = 82
        '
        'ServiceChargeAmount
        '
        Me.ServiceChargeAmount.DataPropertyName = "ServiceChargeAmount"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ServiceChargeAmount.DefaultCellStyle = DataGridViewCellStyle4
        Me.ServiceChargeAmount.HeaderText = "ServiceChargeAmount"
        Me.ServiceChargeAmount.Name = "ServiceChargeAmount"
        Me.ServiceChargeAmount.ReadOnly = True
        Me.ServiceChargeAmount.Width = 83
        '
        'DiscountAmount
        '
        Me.DiscountAmount.DataPropertyName = "DiscountAmount"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DiscountAmount.DefaultCellStyle = DataGridViewCellStyle5
        Me.DiscountAmount.HeaderText = "DiscountAmount"
        Me.DiscountAmount.Name = "DiscountAmount"
        Me.DiscountAmount.Visible = False
        Me.DiscountAmount.Width = 85
        '
        'DiscountPercentage
        '
        Me.DiscountPercentage.DataPropertyName = "DiscountPercentage"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DiscountPercentage.DefaultCellStyle = DataGridViewCellStyle6
        Me.DiscountPercentage.HeaderText = "DiscountPercentage"
        Me.DiscountPercentage.Name = "DiscountPercentage"
        Me.DiscountPercentage.Width = 85
        '
        'ItemNetAmount
        '
        Me.ItemNetAmount.DataPropertyName = "ItemNetAmount"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ItemNetAmount.DefaultCellStyle = DataGridViewCellStyle12
        Me.ItemNetAmount.HeaderText = "ItemNetAmount"
        Me.ItemNetAmount.Name = "ItemNetAmount"
        Me.ItemNetAmount.ReadOnly = True
        Me.ItemNetAmount.Width = 81
        '
        'GroupAutoID
        '
        Me.GroupAutoID.DataPropertyName = "GroupAutoID"
        Me.GroupAutoID.HeaderText = "GroupAutoID"
        Me.GroupAutoID.Name = "GroupAutoID"
        Me.GroupAutoID.ReadOnly = True
        Me.GroupAutoID.Visible = False
        '
        'InvoiceGroupID
        '
        Me.InvoiceGroupID.DataPropertyName = "InvoiceGroupID"
        Me.InvoiceGroupID.HeaderText = "InvoiceGroupID"
        Me.InvoiceGroupID.Name = "InvoiceGroupID"
        Me.InvoiceGroupID.ReadOnly = True
        Me.InvoiceGroupID.Visible = False
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.Transparent
        Me.pnlFooter.Controls.Add(Me.lblNonChargeable)
        Me.pnlFooter.Controls.Add(Me.lblComplimentry)
        Me.pnlFooter.Controls.Add(Me.lblReturn)
        Me.pnlFooter.Controls.Add(Me.lblVoidPrinting)
        Me.pnlFooter.Controls.Add(Me.lblStandardPrinting)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 452)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(655, 70)
        Me.pnlFooter.TabIndex = 11
        '
        'chbSkipPrint
        '
        Me.chbSkipPrint.BackColor = System.Drawing.Color.Transparent
        Me.chbSkipPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chbSkipPrint.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.chbSkipPrint.Location = New System.Drawing.Point(515, 26)
        Me.chbSkipPrint.Name = "chbSkipPrint"
        Me.chbSkipPrint.Size = New System.Drawing.Size(80, 17)
        Me.chbSkipPrint.TabIndex = 14
        Me.chbSkipPrint.Text = "&Skip Print"
        Me.chbSkipPrint.UseVisualStyleBackColor = False
        '
        'InvoiceSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(655, 522)
        Me.Controls.Add(Me.chbSkipPrint)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.pnlPrint)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InvoiceSummary"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print"
        CType(Me.picPermit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMember, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picKeyboard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPrint.ResumeLayout(False)
        CType(Me.dgvPrint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFooter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents lblReturn As System.Windows.Forms.Label
    Friend WithEvents ttPrintScreen As System.Windows.Forms.ToolTip
    Friend WithEvents pnlPrint As System.Windows.Forms.Panel
    Friend WithEvents lblGuestName As System.Windows.Forms.Label
    Friend WithEvents lblNonChargeable As System.Windows.Forms.Label
    Friend WithEvents lblVoidPrinting As System.Windows.Forms.Label
    Friend WithEvents lblStandardPrinting As System.Windows.Forms.Label
    Friend WithEvents dgvPrint As System.Windows.Forms.DataGridView
    Friend WithEvents lblVAT As System.Windows.Forms.Label
    Friend WithEvents lblInvoiceAmount As System.Windows.Forms.Label
    Friend WithEvents lblInvoiceGroup As System.Windows.Forms.Label
    Friend WithEvents lblServiceTax As System.Windows.Forms.Label
    Friend WithEvents lblServiceCharge As System.Windows.Forms.Label
    Friend WithEvents lblNetAmount As System.Windows.Forms.Label
    Friend WithEvents lblPax As System.Windows.Forms.Label
    Friend WithEvents picKeyboard As System.Windows.Forms.PictureBox
    Friend WithEvents picPermit As System.Windows.Forms.PictureBox
    Friend WithEvents picMember As System.Windows.Forms.PictureBox
    Friend WithEvents lblDiscountAmount As System.Windows.Forms.Label
    Friend WithEvents lblComplimentry As System.Windows.Forms.Label
    Friend WithEvents chbSkipPrint As System.Windows.Forms.CheckBox
    Friend WithEvents lblPermitInfo As System.Windows.Forms.Label
    Friend WithEvents Group As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VATAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ServiceTaxAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ServiceChargeAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DiscountAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DiscountPercentage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemNetAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupAutoID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InvoiceGroupID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblPriceList As System.Windows.Forms.Label
End Class
