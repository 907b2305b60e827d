<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CashierReports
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CashierReports))
        Me.lblTitle = New System.Windows.Forms.Label
        Me.pnlReports = New System.Windows.Forms.Panel
        Me.rbTodaysBusiness = New System.Windows.Forms.RadioButton
        Me.rbMyTodaysReport = New System.Windows.Forms.RadioButton
        Me.rbCashierSummaryReport = New System.Windows.Forms.RadioButton
        Me.rbUnSettledBill = New System.Windows.Forms.RadioButton
        Me.rbCashier = New System.Windows.Forms.RadioButton
        Me.cmbUsers = New System.Windows.Forms.ComboBox
        Me.pnlFooter = New System.Windows.Forms.Panel
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblExportToCSV = New System.Windows.Forms.Label
        Me.lblPrint = New System.Windows.Forms.Label
        Me.lblReturn = New System.Windows.Forms.Label
        Me.ttCashier = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblSubTitle = New System.Windows.Forms.Label
        Me.pnlReports.SuspendLayout()
        Me.pnlFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(12, 23)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(236, 23)
        Me.lblTitle.TabIndex = 12
        Me.lblTitle.Text = "Cashier Reports"
        '
        'pnlReports
        '
        Me.pnlReports.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlReports.Controls.Add(Me.rbTodaysBusiness)
        Me.pnlReports.Controls.Add(Me.rbMyTodaysReport)
        Me.pnlReports.Controls.Add(Me.rbCashierSummaryReport)
        Me.pnlReports.Controls.Add(Me.rbUnSettledBill)
        Me.pnlReports.Controls.Add(Me.rbCashier)
        Me.pnlReports.Controls.Add(Me.cmbUsers)
        Me.pnlReports.Location = New System.Drawing.Point(11, 70)
        Me.pnlReports.Name = "pnlReports"
        Me.pnlReports.Size = New System.Drawing.Size(468, 314)
        Me.pnlReports.TabIndex = 0
        '
        'rbTodaysBusiness
        '
        Me.rbTodaysBusiness.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbTodaysBusiness.ForeColor = System.Drawing.Color.Black
        Me.rbTodaysBusiness.Location = New System.Drawing.Point(46, 254)
        Me.rbTodaysBusiness.Name = "rbTodaysBusiness"
        Me.rbTodaysBusiness.Size = New System.Drawing.Size(317, 24)
        Me.rbTodaysBusiness.TabIndex = 5
        Me.rbTodaysBusiness.Text = "&Todays Business [All Cashiers]"
        Me.rbTodaysBusiness.UseVisualStyleBackColor = True
        '
        'rbMyTodaysReport
        '
        Me.rbMyTodaysReport.Checked = True
        Me.rbMyTodaysReport.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbMyTodaysReport.ForeColor = System.Drawing.Color.Black
        Me.rbMyTodaysReport.Location = New System.Drawing.Point(46, 32)
        Me.rbMyTodaysReport.Name = "rbMyTodaysReport"
        Me.rbMyTodaysReport.Size = New System.Drawing.Size(183, 24)
        Me.rbMyTodaysReport.TabIndex = 0
        Me.rbMyTodaysReport.TabStop = True
        Me.rbMyTodaysReport.Text = "&My Todays Report"
        Me.rbMyTodaysReport.UseVisualStyleBackColor = True
        '
        'rbCashierSummaryReport
        '
        Me.rbCashierSummaryReport.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbCashierSummaryReport.ForeColor = System.Drawing.Color.Black
        Me.rbCashierSummaryReport.Location = New System.Drawing.Point(46, 62)
        Me.rbCashierSummaryReport.Name = "rbCashierSummaryReport"
        Me.rbCashierSummaryReport.Size = New System.Drawing.Size(183, 24)
        Me.rbCashierSummaryReport.TabIndex = 1
        Me.rbCashierSummaryReport.Text = "Cashier &Summary Report"
        Me.rbCashierSummaryReport.UseVisualStyleBackColor = True
        '
        'rbUnSettledBill
        '
        Me.rbUnSettledBill.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbUnSettledBill.ForeColor = System.Drawing.Color.Black
        Me.rbUnSettledBill.Location = New System.Drawing.Point(46, 92)
        Me.rbUnSettledBill.Name = "rbUnSettledBill"
        Me.rbUnSettledBill.Size = New System.Drawing.Size(206, 24)
        Me.rbUnSettledBill.TabIndex = 2
        Me.rbUnSettledBill.Text = "&Unsettled Invoices"
        Me.rbUnSettledBill.UseVisualStyleBackColor = True
        '
        'rbCashier
        '
        Me.rbCashier.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbCashier.ForeColor = System.Drawing.Color.Black
        Me.rbCashier.Location = New System.Drawing.Point(46, 122)
        Me.rbCashier.Name = "rbCashier"
        Me.rbCashier.Size = New System.Drawing.Size(152, 24)
        Me.rbCashier.TabIndex = 3
        Me.rbCashier.Text = "&Cashier Report"
        Me.rbCashier.UseVisualStyleBackColor = True
        '
        'cmbUsers
        '
        Me.cmbUsers.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbUsers.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbUsers.BackColor = System.Drawing.Color.White
        Me.cmbUsers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUsers.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbUsers.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUsers.ForeColor = System.Drawing.Color.Black
        Me.cmbUsers.FormattingEnabled = True
        Me.cmbUsers.Location = New System.Drawing.Point(61, 152)
        Me.cmbUsers.Name = "cmbUsers"
        Me.cmbUsers.Size = New System.Drawing.Size(232, 25)
        Me.cmbUsers.TabIndex = 4
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.Transparent
        Me.pnlFooter.Controls.Add(Me.lblStatus)
        Me.pnlFooter.Controls.Add(Me.lblExportToCSV)
        Me.pnlFooter.Controls.Add(Me.lblPrint)
        Me.pnlFooter.Controls.Add(Me.lblReturn)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 400)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(492, 70)
        Me.pnlFooter.TabIndex = 13
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Red
        Me.lblStatus.Location = New System.Drawing.Point(69, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(283, 70)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblExportToCSV
        '
        Me.lblExportToCSV.BackColor = System.Drawing.Color.Transparent
        Me.lblExportToCSV.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblExportToCSV.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblExportToCSV.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblExportToCSV.Image = My.Resources.Resources.Excel
        Me.lblExportToCSV.Location = New System.Drawing.Point(352, 0)
        Me.lblExportToCSV.Name = "lblExportToCSV"
        Me.lblExportToCSV.Size = New System.Drawing.Size(70, 70)
        Me.lblExportToCSV.TabIndex = 2
        Me.lblExportToCSV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttCashier.SetToolTip(Me.lblExportToCSV, "Export To Excel [Ctrl+E]")
        '
        'lblPrint
        '
        Me.lblPrint.BackColor = System.Drawing.Color.Transparent
        Me.lblPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPrint.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblPrint.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblPrint.Image = My.Resources.Resources.Print
        Me.lblPrint.Location = New System.Drawing.Point(422, 0)
        Me.lblPrint.Name = "lblPrint"
        Me.lblPrint.Size = New System.Drawing.Size(70, 70)
        Me.lblPrint.TabIndex = 3
        Me.lblPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttCashier.SetToolTip(Me.lblPrint, "Print Reports [Ctrl+P]")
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
        Me.ttCashier.SetToolTip(Me.lblReturn, "Close [Esc]")
        Me.ttCashier.IsBalloon = True
        '
        'lblSubTitle
        '
        Me.lblSubTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblSubTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubTitle.ForeColor = System.Drawing.Color.Black
        Me.lblSubTitle.Location = New System.Drawing.Point(274, 23)
        Me.lblSubTitle.Name = "lblSubTitle"
        Me.lblSubTitle.Size = New System.Drawing.Size(205, 23)
        Me.lblSubTitle.TabIndex = 14
        Me.lblSubTitle.Text = "..."
        Me.lblSubTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CashierReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(492, 470)
        Me.Controls.Add(Me.lblSubTitle)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.pnlReports)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CashierReports"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cashier Reports"
        Me.pnlReports.ResumeLayout(False)
        Me.pnlFooter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlReports As System.Windows.Forms.Panel
    Friend WithEvents cmbUsers As System.Windows.Forms.ComboBox
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblExportToCSV As System.Windows.Forms.Label
    Friend WithEvents lblPrint As System.Windows.Forms.Label
    Friend WithEvents lblReturn As System.Windows.Forms.Label
    Friend WithEvents ttCashier As System.Windows.Forms.ToolTip
    Friend WithEvents rbCashier As System.Windows.Forms.RadioButton
    Friend WithEvents rbCashierSummaryReport As System.Windows.Forms.RadioButton
    Friend WithEvents rbUnSettledBill As System.Windows.Forms.RadioButton
    Friend WithEvents lblSubTitle As System.Windows.Forms.Label
    Friend WithEvents rbMyTodaysReport As System.Windows.Forms.RadioButton
    Friend WithEvents rbTodaysBusiness As System.Windows.Forms.RadioButton
End Class
