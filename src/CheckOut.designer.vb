<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CheckOut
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CheckOut))
        Me.pnlFooter = New System.Windows.Forms.Panel
        Me.lblMailAndSMS = New System.Windows.Forms.Label
        Me.lblPublish = New System.Windows.Forms.Label
        Me.lblSelect = New System.Windows.Forms.Label
        Me.lblReturn = New System.Windows.Forms.Label
        Me.lblOpenInvoiceCount = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblUnSettleInvoiceCount = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblOpen = New System.Windows.Forms.Label
        Me.chkPrintMySummaryReport = New System.Windows.Forms.CheckBox
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.chkPreview = New System.Windows.Forms.CheckBox
        Me.lblUnsettleInvoiceAmount = New System.Windows.Forms.Label
        Me.lblUnsettleAmount = New System.Windows.Forms.Label
        Me.chkCurrentSessionOnly = New System.Windows.Forms.CheckBox
        Me.lblCheckInDate = New System.Windows.Forms.Label
        Me.lblUserName = New System.Windows.Forms.Label
        Me.ttCheckOut = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlFooter.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.Transparent
        Me.pnlFooter.Controls.Add(Me.lblMailAndSMS)
        Me.pnlFooter.Controls.Add(Me.lblPublish)
        Me.pnlFooter.Controls.Add(Me.lblSelect)
        Me.pnlFooter.Controls.Add(Me.lblReturn)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 402)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(494, 70)
        Me.pnlFooter.TabIndex = 2
        '
        'lblMailAndSMS
        '
        Me.lblMailAndSMS.BackColor = System.Drawing.Color.Transparent
        Me.lblMailAndSMS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMailAndSMS.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblMailAndSMS.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMailAndSMS.Image = My.Resources.Resources.eMail
        Me.lblMailAndSMS.Location = New System.Drawing.Point(69, 0)
        Me.lblMailAndSMS.Name = "lblMailAndSMS"
        Me.lblMailAndSMS.Size = New System.Drawing.Size(69, 70)
        Me.lblMailAndSMS.TabIndex = 4
        Me.lblMailAndSMS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttCheckOut.SetToolTip(Me.lblMailAndSMS, "Send Mail and SMS [Ctrl + M]")
        '
        'lblPublish
        '
        Me.lblPublish.BackColor = System.Drawing.Color.Transparent
        Me.lblPublish.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPublish.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblPublish.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblPublish.Image = My.Resources.Resources.Publish
        Me.lblPublish.Location = New System.Drawing.Point(354, 0)
        Me.lblPublish.Name = "lblPublish"
        Me.lblPublish.Size = New System.Drawing.Size(70, 70)
        Me.lblPublish.TabIndex = 3
        Me.lblPublish.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttCheckOut.SetToolTip(Me.lblPublish, "Publish Data to DordeRo MIS")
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
        Me.lblSelect.TabIndex = 2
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
        Me.ttCheckOut.SetToolTip(Me.lblReturn, "Exit [Esc]")
        '
        'lblOpenInvoiceCount
        '
        Me.lblOpenInvoiceCount.BackColor = System.Drawing.Color.White
        Me.lblOpenInvoiceCount.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOpenInvoiceCount.Location = New System.Drawing.Point(269, 83)
        Me.lblOpenInvoiceCount.Name = "lblOpenInvoiceCount"
        Me.lblOpenInvoiceCount.Size = New System.Drawing.Size(184, 30)
        Me.lblOpenInvoiceCount.TabIndex = 3
        Me.lblOpenInvoiceCount.Text = "..."
        Me.lblOpenInvoiceCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(12, 23)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(236, 23)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Check Out"
        '
        'lblUnSettleInvoiceCount
        '
        Me.lblUnSettleInvoiceCount.BackColor = System.Drawing.Color.White
        Me.lblUnSettleInvoiceCount.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnSettleInvoiceCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblUnSettleInvoiceCount.Location = New System.Drawing.Point(269, 126)
        Me.lblUnSettleInvoiceCount.Name = "lblUnSettleInvoiceCount"
        Me.lblUnSettleInvoiceCount.Size = New System.Drawing.Size(184, 30)
        Me.lblUnSettleInvoiceCount.TabIndex = 5
        Me.lblUnSettleInvoiceCount.Text = "..."
        Me.lblUnSettleInvoiceCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(83, 129)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(180, 25)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Unsettled Invoices"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOpen
        '
        Me.lblOpen.BackColor = System.Drawing.Color.Transparent
        Me.lblOpen.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOpen.Location = New System.Drawing.Point(83, 86)
        Me.lblOpen.Name = "lblOpen"
        Me.lblOpen.Size = New System.Drawing.Size(180, 25)
        Me.lblOpen.TabIndex = 2
        Me.lblOpen.Text = "Open Invoices"
        Me.lblOpen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkPrintMySummaryReport
        '
        Me.chkPrintMySummaryReport.AutoSize = True
        Me.chkPrintMySummaryReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkPrintMySummaryReport.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPrintMySummaryReport.Location = New System.Drawing.Point(23, 244)
        Me.chkPrintMySummaryReport.Name = "chkPrintMySummaryReport"
        Me.chkPrintMySummaryReport.Size = New System.Drawing.Size(168, 24)
        Me.chkPrintMySummaryReport.TabIndex = 8
        Me.chkPrintMySummaryReport.Text = "&Print My Summary Report"
        Me.chkPrintMySummaryReport.UseVisualStyleBackColor = True
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.chkPreview)
        Me.pnlMain.Controls.Add(Me.lblUnsettleInvoiceAmount)
        Me.pnlMain.Controls.Add(Me.lblUnsettleAmount)
        Me.pnlMain.Controls.Add(Me.chkCurrentSessionOnly)
        Me.pnlMain.Controls.Add(Me.lblCheckInDate)
        Me.pnlMain.Controls.Add(Me.lblUserName)
        Me.pnlMain.Controls.Add(Me.lblOpen)
        Me.pnlMain.Controls.Add(Me.lblOpenInvoiceCount)
        Me.pnlMain.Controls.Add(Me.chkPrintMySummaryReport)
        Me.pnlMain.Controls.Add(Me.lblUnSettleInvoiceCount)
        Me.pnlMain.Controls.Add(Me.Label2)
        Me.pnlMain.Location = New System.Drawing.Point(12, 70)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(468, 318)
        Me.pnlMain.TabIndex = 1
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkPreview.Enabled = False
        Me.chkPreview.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPreview.Location = New System.Drawing.Point(301, 274)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(105, 24)
        Me.chkPreview.TabIndex = 1
        Me.chkPreview.Text = "&Show Preview"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'lblUnsettleInvoiceAmount
        '
        Me.lblUnsettleInvoiceAmount.BackColor = System.Drawing.Color.White
        Me.lblUnsettleInvoiceAmount.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnsettleInvoiceAmount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblUnsettleInvoiceAmount.Location = New System.Drawing.Point(269, 169)
        Me.lblUnsettleInvoiceAmount.Name = "lblUnsettleInvoiceAmount"
        Me.lblUnsettleInvoiceAmount.Size = New System.Drawing.Size(184, 30)
        Me.lblUnsettleInvoiceAmount.TabIndex = 7
        Me.lblUnsettleInvoiceAmount.Text = "..."
        Me.lblUnsettleInvoiceAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUnsettleAmount
        '
        Me.lblUnsettleAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblUnsettleAmount.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnsettleAmount.Location = New System.Drawing.Point(83, 172)
        Me.lblUnsettleAmount.Name = "lblUnsettleAmount"
        Me.lblUnsettleAmount.Size = New System.Drawing.Size(180, 25)
        Me.lblUnsettleAmount.TabIndex = 6
        Me.lblUnsettleAmount.Text = "Unsettled Invoice Amount"
        Me.lblUnsettleAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkCurrentSessionOnly
        '
        Me.chkCurrentSessionOnly.AutoSize = True
        Me.chkCurrentSessionOnly.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkCurrentSessionOnly.Enabled = False
        Me.chkCurrentSessionOnly.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCurrentSessionOnly.Location = New System.Drawing.Point(47, 274)
        Me.chkCurrentSessionOnly.Name = "chkCurrentSessionOnly"
        Me.chkCurrentSessionOnly.Size = New System.Drawing.Size(144, 24)
        Me.chkCurrentSessionOnly.TabIndex = 9
        Me.chkCurrentSessionOnly.Text = "&Current Session Only"
        Me.chkCurrentSessionOnly.UseVisualStyleBackColor = True
        '
        'lblCheckInDate
        '
        Me.lblCheckInDate.BackColor = System.Drawing.Color.Transparent
        Me.lblCheckInDate.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCheckInDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheckInDate.Location = New System.Drawing.Point(0, 35)
        Me.lblCheckInDate.Name = "lblCheckInDate"
        Me.lblCheckInDate.Size = New System.Drawing.Size(468, 25)
        Me.lblCheckInDate.TabIndex = 1
        Me.lblCheckInDate.Text = "Check In Date"
        Me.lblCheckInDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttCheckOut.SetToolTip(Me.lblCheckInDate, "Check In Date")
        '
        'lblUserName
        '
        Me.lblUserName.BackColor = System.Drawing.Color.Transparent
        Me.lblUserName.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblUserName.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(0, 0)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(468, 35)
        Me.lblUserName.TabIndex = 0
        Me.lblUserName.Text = "..."
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ttCheckOut
        '
        Me.ttCheckOut.IsBalloon = True
        '
        'CheckOut
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 472)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CheckOut"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Check Out"
        Me.pnlFooter.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents lblSelect As System.Windows.Forms.Label
    Friend WithEvents lblReturn As System.Windows.Forms.Label
    Friend WithEvents lblOpenInvoiceCount As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblUnSettleInvoiceCount As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblOpen As System.Windows.Forms.Label
    Friend WithEvents chkPrintMySummaryReport As System.Windows.Forms.CheckBox
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents lblCheckInDate As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents chkCurrentSessionOnly As System.Windows.Forms.CheckBox
    Friend WithEvents lblUnsettleInvoiceAmount As System.Windows.Forms.Label
    Friend WithEvents lblUnsettleAmount As System.Windows.Forms.Label
    Friend WithEvents ttCheckOut As System.Windows.Forms.ToolTip
    Friend WithEvents chkPreview As System.Windows.Forms.CheckBox
    Friend WithEvents lblPublish As System.Windows.Forms.Label
    Friend WithEvents lblMailAndSMS As System.Windows.Forms.Label
End Class
