<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditInvoice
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditInvoice))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.pnlFooter = New System.Windows.Forms.Panel
        Me.lblDeleteOrderTicket = New System.Windows.Forms.Label
        Me.lblIncreaseQuantity = New System.Windows.Forms.Label
        Me.lblMenuItemQuantity = New System.Windows.Forms.Label
        Me.lblDecreaseQuantity = New System.Windows.Forms.Label
        Me.lblSaveInvoice = New System.Windows.Forms.Label
        Me.lblExit = New System.Windows.Forms.Label
        Me.ttPOS = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtItemQuantity = New System.Windows.Forms.TextBox
        Me.cmbMenuItem = New System.Windows.Forms.ComboBox
        Me.txtItemCode = New System.Windows.Forms.TextBox
        Me.picKeyboard = New System.Windows.Forms.PictureBox
        Me.picMember = New System.Windows.Forms.PictureBox
        Me.picPermit = New System.Windows.Forms.PictureBox
        Me.lblGuestName = New System.Windows.Forms.Label
        Me.lblPermitInfo = New System.Windows.Forms.Label
        Me.lblPax = New System.Windows.Forms.Label
        Me.txtDiscountAmount = New System.Windows.Forms.TextBox
        Me.txtServiceCharge = New System.Windows.Forms.TextBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblNetPay = New System.Windows.Forms.Label
        Me.pnlInvoice = New System.Windows.Forms.Panel
        Me.lblParticulars = New System.Windows.Forms.Label
        Me.lblItemPrice = New System.Windows.Forms.Label
        Me.dgvInvoiceDetails = New System.Windows.Forms.DataGridView
        Me.colFullItemName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colItemPrice = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colItemQuantity = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colInvoiceAutoID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colItemAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colOTStatusID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colOTStatusColor = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.pnlManualInput = New System.Windows.Forms.Panel
        Me.lblItemQuantity = New System.Windows.Forms.Label
        Me.pnlCanvas = New System.Windows.Forms.Panel
        Me.lblSTPercentage = New System.Windows.Forms.Label
        Me.lblServiceCharge = New System.Windows.Forms.Label
        Me.lblCheckInDateTime = New System.Windows.Forms.Label
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblDiscountAmount = New System.Windows.Forms.Label
        Me.lblDiscount = New System.Windows.Forms.Label
        Me.pnlSpacer5 = New System.Windows.Forms.Panel
        Me.pnlInvoiceHeader = New System.Windows.Forms.Panel
        Me.pnlFooter.SuspendLayout()
        CType(Me.picKeyboard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMember, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPermit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlInvoice.SuspendLayout()
        CType(Me.dgvInvoiceDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlManualInput.SuspendLayout()
        Me.pnlCanvas.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlInvoiceHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.Transparent
        Me.pnlFooter.Controls.Add(Me.lblDeleteOrderTicket)
        Me.pnlFooter.Controls.Add(Me.lblIncreaseQuantity)
        Me.pnlFooter.Controls.Add(Me.lblMenuItemQuantity)
        Me.pnlFooter.Controls.Add(Me.lblDecreaseQuantity)
        Me.pnlFooter.Controls.Add(Me.lblSaveInvoice)
        Me.pnlFooter.Controls.Add(Me.lblExit)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 418)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(583, 70)
        Me.pnlFooter.TabIndex = 8
        '
        'lblDeleteOrderTicket
        '
        Me.lblDeleteOrderTicket.BackColor = System.Drawing.Color.Transparent
        Me.lblDeleteOrderTicket.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDeleteOrderTicket.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDeleteOrderTicket.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblDeleteOrderTicket.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblDeleteOrderTicket.Image = My.Resources.Resources.BoxRed
        Me.lblDeleteOrderTicket.Location = New System.Drawing.Point(250, 0)
        Me.lblDeleteOrderTicket.Name = "lblDeleteOrderTicket"
        Me.lblDeleteOrderTicket.Size = New System.Drawing.Size(60, 70)
        Me.lblDeleteOrderTicket.TabIndex = 4
        Me.lblDeleteOrderTicket.Tag = "x"
        Me.lblDeleteOrderTicket.Text = "x"
        Me.lblDeleteOrderTicket.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblDeleteOrderTicket, "Cancel Order Ticket [Ctrl + X]")
        '
        'lblIncreaseQuantity
        '
        Me.lblIncreaseQuantity.BackColor = System.Drawing.Color.Transparent
        Me.lblIncreaseQuantity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblIncreaseQuantity.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblIncreaseQuantity.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblIncreaseQuantity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblIncreaseQuantity.Image = CType(resources.GetObject("lblIncreaseQuantity.Image"), System.Drawing.Image)
        Me.lblIncreaseQuantity.Location = New System.Drawing.Point(190, 0)
        Me.lblIncreaseQuantity.Name = "lblIncreaseQuantity"
        Me.lblIncreaseQuantity.Size = New System.Drawing.Size(60, 70)
        Me.lblIncreaseQuantity.TabIndex = 3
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
        Me.lblMenuItemQuantity.Location = New System.Drawing.Point(130, 0)
        Me.lblMenuItemQuantity.Name = "lblMenuItemQuantity"
        Me.lblMenuItemQuantity.Size = New System.Drawing.Size(60, 70)
        Me.lblMenuItemQuantity.TabIndex = 2
        Me.lblMenuItemQuantity.Text = "1"
        Me.lblMenuItemQuantity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblMenuItemQuantity, "Edit Order Ticket [Ctrl + E]")
        '
        'lblDecreaseQuantity
        '
        Me.lblDecreaseQuantity.BackColor = System.Drawing.Color.Transparent
        Me.lblDecreaseQuantity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDecreaseQuantity.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDecreaseQuantity.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Bold)
        Me.lblDecreaseQuantity.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDecreaseQuantity.Image = My.Resources.Resources.BoxYellow
        Me.lblDecreaseQuantity.Location = New System.Drawing.Point(70, 0)
        Me.lblDecreaseQuantity.Name = "lblDecreaseQuantity"
        Me.lblDecreaseQuantity.Size = New System.Drawing.Size(60, 70)
        Me.lblDecreaseQuantity.TabIndex = 1
        Me.lblDecreaseQuantity.Tag = "-1"
        Me.lblDecreaseQuantity.Text = "-"
        Me.lblDecreaseQuantity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSaveInvoice
        '
        Me.lblSaveInvoice.BackColor = System.Drawing.Color.Transparent
        Me.lblSaveInvoice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSaveInvoice.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSaveInvoice.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblSaveInvoice.Font = New System.Drawing.Font("Webdings", 39.75!)
        Me.lblSaveInvoice.ForeColor = System.Drawing.Color.Transparent
        Me.lblSaveInvoice.Image = My.Resources.Resources.Update
        Me.lblSaveInvoice.Location = New System.Drawing.Point(513, 0)
        Me.lblSaveInvoice.Name = "lblSaveInvoice"
        Me.lblSaveInvoice.Size = New System.Drawing.Size(70, 70)
        Me.lblSaveInvoice.TabIndex = 5
        Me.lblSaveInvoice.Tag = "1"
        Me.lblSaveInvoice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblSaveInvoice, "Update Invoice [Ctrl + S]")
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
        Me.ttPOS.SetToolTip(Me.lblExit, "Exit [Esc]")
        '
        'ttPOS
        '
        Me.ttPOS.IsBalloon = True
        '
        'txtItemQuantity
        '
        Me.txtItemQuantity.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItemQuantity.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemQuantity.Location = New System.Drawing.Point(318, 8)
        Me.txtItemQuantity.MaxLength = 4
        Me.txtItemQuantity.Name = "txtItemQuantity"
        Me.txtItemQuantity.Size = New System.Drawing.Size(27, 22)
        Me.txtItemQuantity.TabIndex = 2
        Me.txtItemQuantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ttPOS.SetToolTip(Me.txtItemQuantity, "Quantity")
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
        Me.cmbMenuItem.TabIndex = 1
        Me.ttPOS.SetToolTip(Me.cmbMenuItem, "Item Name")
        '
        'txtItemCode
        '
        Me.txtItemCode.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtItemCode.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemCode.Location = New System.Drawing.Point(4, 8)
        Me.txtItemCode.Name = "txtItemCode"
        Me.txtItemCode.Size = New System.Drawing.Size(43, 22)
        Me.txtItemCode.TabIndex = 0
        Me.ttPOS.SetToolTip(Me.txtItemCode, "Item Code")
        '
        'picKeyboard
        '
        Me.picKeyboard.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picKeyboard.Dock = System.Windows.Forms.DockStyle.Right
        Me.picKeyboard.Image = My.Resources.Resources.keyboard
        Me.picKeyboard.Location = New System.Drawing.Point(4, 0)
        Me.picKeyboard.Name = "picKeyboard"
        Me.picKeyboard.Size = New System.Drawing.Size(51, 54)
        Me.picKeyboard.TabIndex = 26
        Me.picKeyboard.TabStop = False
        Me.ttPOS.SetToolTip(Me.picKeyboard, "Manual Input [F2]")
        '
        'picMember
        '
        Me.picMember.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picMember.Dock = System.Windows.Forms.DockStyle.Right
        Me.picMember.Image = My.Resources.Resources.member
        Me.picMember.Location = New System.Drawing.Point(55, 0)
        Me.picMember.Name = "picMember"
        Me.picMember.Size = New System.Drawing.Size(51, 54)
        Me.picMember.TabIndex = 27
        Me.picMember.TabStop = False
        Me.ttPOS.SetToolTip(Me.picMember, "Select Member [Ctrl + M]")
        '
        'picPermit
        '
        Me.picPermit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picPermit.Dock = System.Windows.Forms.DockStyle.Right
        Me.picPermit.Image = My.Resources.Resources.permit
        Me.picPermit.Location = New System.Drawing.Point(106, 0)
        Me.picPermit.Name = "picPermit"
        Me.picPermit.Size = New System.Drawing.Size(51, 54)
        Me.picPermit.TabIndex = 28
        Me.picPermit.TabStop = False
        Me.ttPOS.SetToolTip(Me.picPermit, "Permit Holder [Ctrl + R]")
        '
        'lblGuestName
        '
        Me.lblGuestName.BackColor = System.Drawing.Color.Transparent
        Me.lblGuestName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblGuestName.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblGuestName.ForeColor = System.Drawing.Color.Black
        Me.lblGuestName.Location = New System.Drawing.Point(197, 13)
        Me.lblGuestName.Name = "lblGuestName"
        Me.lblGuestName.Size = New System.Drawing.Size(373, 30)
        Me.lblGuestName.TabIndex = 1
        Me.lblGuestName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblGuestName, "Guest Name [F2]")
        '
        'lblPermitInfo
        '
        Me.lblPermitInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblPermitInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPermitInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblPermitInfo.ForeColor = System.Drawing.Color.Gray
        Me.lblPermitInfo.Location = New System.Drawing.Point(197, 50)
        Me.lblPermitInfo.Name = "lblPermitInfo"
        Me.lblPermitInfo.Size = New System.Drawing.Size(373, 13)
        Me.lblPermitInfo.TabIndex = 2
        Me.lblPermitInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblPermitInfo, "Permit Holder [Ctrl + R]")
        '
        'lblPax
        '
        Me.lblPax.BackColor = System.Drawing.Color.White
        Me.lblPax.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPax.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblPax.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblPax.ForeColor = System.Drawing.Color.Black
        Me.lblPax.Location = New System.Drawing.Point(157, 0)
        Me.lblPax.Name = "lblPax"
        Me.lblPax.Size = New System.Drawing.Size(50, 54)
        Me.lblPax.TabIndex = 0
        Me.lblPax.Text = "1"
        Me.lblPax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPOS.SetToolTip(Me.lblPax, "Pax [F6]")
        '
        'txtDiscountAmount
        '
        Me.txtDiscountAmount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDiscountAmount.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDiscountAmount.Location = New System.Drawing.Point(474, 297)
        Me.txtDiscountAmount.MaxLength = 5
        Me.txtDiscountAmount.Name = "txtDiscountAmount"
        Me.txtDiscountAmount.Size = New System.Drawing.Size(45, 22)
        Me.txtDiscountAmount.TabIndex = 7
        Me.txtDiscountAmount.TabStop = False
        Me.txtDiscountAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtServiceCharge
        '
        Me.txtServiceCharge.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtServiceCharge.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServiceCharge.Location = New System.Drawing.Point(474, 259)
        Me.txtServiceCharge.MaxLength = 5
        Me.txtServiceCharge.Name = "txtServiceCharge"
        Me.txtServiceCharge.Size = New System.Drawing.Size(45, 22)
        Me.txtServiceCharge.TabIndex = 4
        Me.txtServiceCharge.TabStop = False
        Me.txtServiceCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(12, 23)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(178, 34)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Tag = ""
        Me.lblTitle.Text = "Invoice Number"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNetPay
        '
        Me.lblNetPay.BackColor = System.Drawing.Color.Transparent
        Me.lblNetPay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNetPay.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblNetPay.ForeColor = System.Drawing.Color.Black
        Me.lblNetPay.Location = New System.Drawing.Point(349, 132)
        Me.lblNetPay.Name = "lblNetPay"
        Me.lblNetPay.Size = New System.Drawing.Size(207, 50)
        Me.lblNetPay.TabIndex = 2
        Me.lblNetPay.Tag = "1"
        Me.lblNetPay.Text = "00.00"
        Me.lblNetPay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlInvoice
        '
        Me.pnlInvoice.BackColor = System.Drawing.Color.White
        Me.pnlInvoice.Controls.Add(Me.lblParticulars)
        Me.pnlInvoice.Controls.Add(Me.lblItemPrice)
        Me.pnlInvoice.Controls.Add(Me.dgvInvoiceDetails)
        Me.pnlInvoice.Controls.Add(Me.pnlManualInput)
        Me.pnlInvoice.Controls.Add(Me.lblItemQuantity)
        Me.pnlInvoice.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlInvoice.Location = New System.Drawing.Point(0, 0)
        Me.pnlInvoice.Name = "pnlInvoice"
        Me.pnlInvoice.Size = New System.Drawing.Size(348, 330)
        Me.pnlInvoice.TabIndex = 2
        '
        'lblParticulars
        '
        Me.lblParticulars.BackColor = System.Drawing.Color.Maroon
        Me.lblParticulars.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblParticulars.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParticulars.ForeColor = System.Drawing.Color.White
        Me.lblParticulars.Location = New System.Drawing.Point(-1, 0)
        Me.lblParticulars.Name = "lblParticulars"
        Me.lblParticulars.Size = New System.Drawing.Size(240, 25)
        Me.lblParticulars.TabIndex = 0
        Me.lblParticulars.Tag = ""
        Me.lblParticulars.Text = "PARTICULARS  [ 0 - 0 ]"
        Me.lblParticulars.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblItemPrice
        '
        Me.lblItemPrice.BackColor = System.Drawing.Color.Maroon
        Me.lblItemPrice.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblItemPrice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemPrice.ForeColor = System.Drawing.Color.White
        Me.lblItemPrice.Location = New System.Drawing.Point(240, 0)
        Me.lblItemPrice.Name = "lblItemPrice"
        Me.lblItemPrice.Size = New System.Drawing.Size(53, 25)
        Me.lblItemPrice.TabIndex = 1
        Me.lblItemPrice.Tag = ""
        Me.lblItemPrice.Text = "PRICE"
        Me.lblItemPrice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.dgvInvoiceDetails.EnableHeadersVisualStyles = False
        Me.dgvInvoiceDetails.Location = New System.Drawing.Point(0, 25)
        Me.dgvInvoiceDetails.MultiSelect = False
        Me.dgvInvoiceDetails.Name = "dgvInvoiceDetails"
        Me.dgvInvoiceDetails.ReadOnly = True
        Me.dgvInvoiceDetails.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvInvoiceDetails.RowHeadersVisible = False
        Me.dgvInvoiceDetails.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvInvoiceDetails.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvInvoiceDetails.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvInvoiceDetails.Size = New System.Drawing.Size(348, 266)
        Me.dgvInvoiceDetails.TabIndex = 0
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
        'pnlManualInput
        '
        Me.pnlManualInput.Controls.Add(Me.txtItemCode)
        Me.pnlManualInput.Controls.Add(Me.cmbMenuItem)
        Me.pnlManualInput.Controls.Add(Me.txtItemQuantity)
        Me.pnlManualInput.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlManualInput.Location = New System.Drawing.Point(0, 292)
        Me.pnlManualInput.Name = "pnlManualInput"
        Me.pnlManualInput.Size = New System.Drawing.Size(348, 38)
        Me.pnlManualInput.TabIndex = 1
        '
        'lblItemQuantity
        '
        Me.lblItemQuantity.BackColor = System.Drawing.Color.Maroon
        Me.lblItemQuantity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblItemQuantity.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItemQuantity.ForeColor = System.Drawing.Color.White
        Me.lblItemQuantity.Location = New System.Drawing.Point(294, 0)
        Me.lblItemQuantity.Name = "lblItemQuantity"
        Me.lblItemQuantity.Size = New System.Drawing.Size(53, 25)
        Me.lblItemQuantity.TabIndex = 2
        Me.lblItemQuantity.Tag = ""
        Me.lblItemQuantity.Text = "QTY"
        Me.lblItemQuantity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlCanvas
        '
        Me.pnlCanvas.BackColor = System.Drawing.Color.Transparent
        Me.pnlCanvas.Controls.Add(Me.lblSTPercentage)
        Me.pnlCanvas.Controls.Add(Me.txtServiceCharge)
        Me.pnlCanvas.Controls.Add(Me.lblServiceCharge)
        Me.pnlCanvas.Controls.Add(Me.lblCheckInDateTime)
        Me.pnlCanvas.Controls.Add(Me.pnlTop)
        Me.pnlCanvas.Controls.Add(Me.pnlInvoice)
        Me.pnlCanvas.Controls.Add(Me.lblNetPay)
        Me.pnlCanvas.Controls.Add(Me.lblDiscountAmount)
        Me.pnlCanvas.Controls.Add(Me.txtDiscountAmount)
        Me.pnlCanvas.Controls.Add(Me.lblDiscount)
        Me.pnlCanvas.Location = New System.Drawing.Point(11, 75)
        Me.pnlCanvas.Name = "pnlCanvas"
        Me.pnlCanvas.Size = New System.Drawing.Size(559, 330)
        Me.pnlCanvas.TabIndex = 0
        '
        'lblSTPercentage
        '
        Me.lblSTPercentage.BackColor = System.Drawing.Color.Transparent
        Me.lblSTPercentage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSTPercentage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSTPercentage.ForeColor = System.Drawing.Color.Black
        Me.lblSTPercentage.Location = New System.Drawing.Point(521, 256)
        Me.lblSTPercentage.Name = "lblSTPercentage"
        Me.lblSTPercentage.Size = New System.Drawing.Size(36, 28)
        Me.lblSTPercentage.TabIndex = 5
        Me.lblSTPercentage.Tag = ""
        Me.lblSTPercentage.Text = "[%]"
        Me.lblSTPercentage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblServiceCharge
        '
        Me.lblServiceCharge.BackColor = System.Drawing.Color.Transparent
        Me.lblServiceCharge.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblServiceCharge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServiceCharge.ForeColor = System.Drawing.Color.Black
        Me.lblServiceCharge.Location = New System.Drawing.Point(349, 256)
        Me.lblServiceCharge.Name = "lblServiceCharge"
        Me.lblServiceCharge.Size = New System.Drawing.Size(123, 28)
        Me.lblServiceCharge.TabIndex = 3
        Me.lblServiceCharge.Tag = ""
        Me.lblServiceCharge.Text = "&Service Charge [F7]"
        Me.lblServiceCharge.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCheckInDateTime
        '
        Me.lblCheckInDateTime.BackColor = System.Drawing.Color.Transparent
        Me.lblCheckInDateTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCheckInDateTime.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblCheckInDateTime.ForeColor = System.Drawing.Color.Black
        Me.lblCheckInDateTime.Location = New System.Drawing.Point(354, 103)
        Me.lblCheckInDateTime.Name = "lblCheckInDateTime"
        Me.lblCheckInDateTime.Size = New System.Drawing.Size(202, 25)
        Me.lblCheckInDateTime.TabIndex = 1
        Me.lblCheckInDateTime.Text = "Date Time"
        Me.lblCheckInDateTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.picKeyboard)
        Me.pnlTop.Controls.Add(Me.picMember)
        Me.pnlTop.Controls.Add(Me.picPermit)
        Me.pnlTop.Controls.Add(Me.lblPax)
        Me.pnlTop.Location = New System.Drawing.Point(349, 3)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(207, 54)
        Me.pnlTop.TabIndex = 0
        '
        'lblDiscountAmount
        '
        Me.lblDiscountAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblDiscountAmount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDiscountAmount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscountAmount.ForeColor = System.Drawing.Color.Black
        Me.lblDiscountAmount.Location = New System.Drawing.Point(521, 294)
        Me.lblDiscountAmount.Name = "lblDiscountAmount"
        Me.lblDiscountAmount.Size = New System.Drawing.Size(36, 28)
        Me.lblDiscountAmount.TabIndex = 8
        Me.lblDiscountAmount.Tag = ""
        Me.lblDiscountAmount.Text = "[%]"
        Me.lblDiscountAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDiscount
        '
        Me.lblDiscount.BackColor = System.Drawing.Color.Transparent
        Me.lblDiscount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDiscount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscount.ForeColor = System.Drawing.Color.Black
        Me.lblDiscount.Location = New System.Drawing.Point(355, 294)
        Me.lblDiscount.Name = "lblDiscount"
        Me.lblDiscount.Size = New System.Drawing.Size(117, 28)
        Me.lblDiscount.TabIndex = 6
        Me.lblDiscount.Tag = ""
        Me.lblDiscount.Text = "&Discount [F9]"
        Me.lblDiscount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlSpacer5
        '
        Me.pnlSpacer5.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSpacer5.Location = New System.Drawing.Point(0, 408)
        Me.pnlSpacer5.Name = "pnlSpacer5"
        Me.pnlSpacer5.Size = New System.Drawing.Size(583, 10)
        Me.pnlSpacer5.TabIndex = 1
        '
        'pnlInvoiceHeader
        '
        Me.pnlInvoiceHeader.BackColor = System.Drawing.Color.Transparent
        Me.pnlInvoiceHeader.Controls.Add(Me.lblGuestName)
        Me.pnlInvoiceHeader.Controls.Add(Me.lblTitle)
        Me.pnlInvoiceHeader.Controls.Add(Me.lblPermitInfo)
        Me.pnlInvoiceHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlInvoiceHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlInvoiceHeader.Name = "pnlInvoiceHeader"
        Me.pnlInvoiceHeader.Size = New System.Drawing.Size(583, 75)
        Me.pnlInvoiceHeader.TabIndex = 0
        '
        'frmEditInvoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(583, 488)
        Me.Controls.Add(Me.pnlInvoiceHeader)
        Me.Controls.Add(Me.pnlCanvas)
        Me.Controls.Add(Me.pnlSpacer5)
        Me.Controls.Add(Me.pnlFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditInvoice"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Invoice"
        Me.pnlFooter.ResumeLayout(False)
        CType(Me.picKeyboard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMember, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPermit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlInvoice.ResumeLayout(False)
        CType(Me.dgvInvoiceDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlManualInput.ResumeLayout(False)
        Me.pnlManualInput.PerformLayout()
        Me.pnlCanvas.ResumeLayout(False)
        Me.pnlCanvas.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlInvoiceHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents lblExit As System.Windows.Forms.Label
    Friend WithEvents ttPOS As System.Windows.Forms.ToolTip
    Friend WithEvents lblSaveInvoice As System.Windows.Forms.Label
    Friend WithEvents pnlInvoice As System.Windows.Forms.Panel
    Friend WithEvents dgvInvoiceDetails As System.Windows.Forms.DataGridView
    Friend WithEvents colFullItemName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colItemPrice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colItemQuantity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colInvoiceAutoID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colItemAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOTStatusID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOTStatusColor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblParticulars As System.Windows.Forms.Label
    Friend WithEvents lblItemPrice As System.Windows.Forms.Label
    Friend WithEvents lblItemQuantity As System.Windows.Forms.Label
    Friend WithEvents pnlManualInput As System.Windows.Forms.Panel
    Friend WithEvents txtItemCode As System.Windows.Forms.TextBox
    Friend WithEvents cmbMenuItem As System.Windows.Forms.ComboBox
    Friend WithEvents txtItemQuantity As System.Windows.Forms.TextBox
    Friend WithEvents lblIncreaseQuantity As System.Windows.Forms.Label
    Friend WithEvents lblMenuItemQuantity As System.Windows.Forms.Label
    Friend WithEvents lblDecreaseQuantity As System.Windows.Forms.Label
    Friend WithEvents pnlCanvas As System.Windows.Forms.Panel
    Friend WithEvents pnlSpacer5 As System.Windows.Forms.Panel
    Friend WithEvents lblDiscountAmount As System.Windows.Forms.Label
    Friend WithEvents txtDiscountAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblDiscount As System.Windows.Forms.Label
    Friend WithEvents picPermit As System.Windows.Forms.PictureBox
    Friend WithEvents picMember As System.Windows.Forms.PictureBox
    Friend WithEvents picKeyboard As System.Windows.Forms.PictureBox
    Friend WithEvents lblPax As System.Windows.Forms.Label
    Friend WithEvents lblNetPay As System.Windows.Forms.Label
    Friend WithEvents lblPermitInfo As System.Windows.Forms.Label
    Friend WithEvents lblGuestName As System.Windows.Forms.Label
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDeleteOrderTicket As System.Windows.Forms.Label
    Friend WithEvents pnlInvoiceHeader As System.Windows.Forms.Panel
    Friend WithEvents lblCheckInDateTime As System.Windows.Forms.Label
    Friend WithEvents lblSTPercentage As System.Windows.Forms.Label
    Friend WithEvents txtServiceCharge As System.Windows.Forms.TextBox
    Friend WithEvents lblServiceCharge As System.Windows.Forms.Label
End Class
