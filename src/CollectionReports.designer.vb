<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CollectionReports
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CollectionReports))
        Me.pnlReports = New System.Windows.Forms.Panel
        Me.cmbBillStatement = New System.Windows.Forms.ComboBox
        Me.rbInvoiceGroupwiseCollection = New System.Windows.Forms.RadioButton
        Me.rbCollectionReportwithItemDetails = New System.Windows.Forms.RadioButton
        Me.chkDayWiseMenuItem = New System.Windows.Forms.CheckBox
        Me.rbTaxReport = New System.Windows.Forms.RadioButton
        Me.rbSubGroupwiseReport = New System.Windows.Forms.RadioButton
        Me.rbGroupwiseReport = New System.Windows.Forms.RadioButton
        Me.rbBillStatement = New System.Windows.Forms.RadioButton
        Me.chkMergeSection = New System.Windows.Forms.CheckBox
        Me.cmbInvoiceGroup = New System.Windows.Forms.ComboBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.ttCollection = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblPrint = New System.Windows.Forms.Label
        Me.lblReturn = New System.Windows.Forms.Label
        Me.lblExportToCSV = New System.Windows.Forms.Label
        Me.pnlFooter = New System.Windows.Forms.Panel
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblSubTitle = New System.Windows.Forms.Label
        Me.pnlReports.SuspendLayout()
        Me.pnlFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlReports
        '
        Me.pnlReports.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlReports.Controls.Add(Me.cmbBillStatement)
        Me.pnlReports.Controls.Add(Me.rbInvoiceGroupwiseCollection)
        Me.pnlReports.Controls.Add(Me.rbCollectionReportwithItemDetails)
        Me.pnlReports.Controls.Add(Me.chkDayWiseMenuItem)
        Me.pnlReports.Controls.Add(Me.rbTaxReport)
        Me.pnlReports.Controls.Add(Me.rbSubGroupwiseReport)
        Me.pnlReports.Controls.Add(Me.rbGroupwiseReport)
        Me.pnlReports.Controls.Add(Me.rbBillStatement)
        Me.pnlReports.Controls.Add(Me.chkMergeSection)
        Me.pnlReports.Controls.Add(Me.cmbInvoiceGroup)
        Me.pnlReports.Location = New System.Drawing.Point(11, 70)
        Me.pnlReports.Name = "pnlReports"
        Me.pnlReports.Size = New System.Drawing.Size(468, 314)
        Me.pnlReports.TabIndex = 0
        '
        'cmbBillStatement
        '
        Me.cmbBillStatement.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbBillStatement.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbBillStatement.BackColor = System.Drawing.Color.White
        Me.cmbBillStatement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBillStatement.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbBillStatement.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBillStatement.ForeColor = System.Drawing.Color.Black
        Me.cmbBillStatement.FormattingEnabled = True
        Me.cmbBillStatement.Location = New System.Drawing.Point(258, 31)
        Me.cmbBillStatement.Name = "cmbBillStatement"
        Me.cmbBillStatement.Size = New System.Drawing.Size(156, 25)
        Me.cmbBillStatement.TabIndex = 1
        '
        'rbInvoiceGroupwiseCollection
        '
        Me.rbInvoiceGroupwiseCollection.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbInvoiceGroupwiseCollection.ForeColor = System.Drawing.Color.Black
        Me.rbInvoiceGroupwiseCollection.Location = New System.Drawing.Point(46, 180)
        Me.rbInvoiceGroupwiseCollection.Name = "rbInvoiceGroupwiseCollection"
        Me.rbInvoiceGroupwiseCollection.Size = New System.Drawing.Size(206, 24)
        Me.rbInvoiceGroupwiseCollection.TabIndex = 6
        Me.rbInvoiceGroupwiseCollection.TabStop = True
        Me.rbInvoiceGroupwiseCollection.Text = "&Invoice Groupwise Collection"
        Me.rbInvoiceGroupwiseCollection.UseVisualStyleBackColor = True
        '
        'rbCollectionReportwithItemDetails
        '
        Me.rbCollectionReportwithItemDetails.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbCollectionReportwithItemDetails.ForeColor = System.Drawing.Color.Black
        Me.rbCollectionReportwithItemDetails.Location = New System.Drawing.Point(46, 150)
        Me.rbCollectionReportwithItemDetails.Name = "rbCollectionReportwithItemDetails"
        Me.rbCollectionReportwithItemDetails.Size = New System.Drawing.Size(248, 24)
        Me.rbCollectionReportwithItemDetails.TabIndex = 5
        Me.rbCollectionReportwithItemDetails.TabStop = True
        Me.rbCollectionReportwithItemDetails.Text = "Collection &Report with Item Details"
        Me.rbCollectionReportwithItemDetails.UseVisualStyleBackColor = True
        '
        'chkDayWiseMenuItem
        '
        Me.chkDayWiseMenuItem.BackColor = System.Drawing.Color.Transparent
        Me.chkDayWiseMenuItem.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayWiseMenuItem.Location = New System.Drawing.Point(258, 228)
        Me.chkDayWiseMenuItem.Name = "chkDayWiseMenuItem"
        Me.chkDayWiseMenuItem.Size = New System.Drawing.Size(204, 26)
        Me.chkDayWiseMenuItem.TabIndex = 8
        Me.chkDayWiseMenuItem.Text = "Show &Day wise Summary"
        Me.chkDayWiseMenuItem.UseVisualStyleBackColor = False
        '
        'rbTaxReport
        '
        Me.rbTaxReport.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbTaxReport.ForeColor = System.Drawing.Color.Black
        Me.rbTaxReport.Location = New System.Drawing.Point(46, 120)
        Me.rbTaxReport.Name = "rbTaxReport"
        Me.rbTaxReport.Size = New System.Drawing.Size(248, 24)
        Me.rbTaxReport.TabIndex = 4
        Me.rbTaxReport.TabStop = True
        Me.rbTaxReport.Text = "&Tax Collection"
        Me.rbTaxReport.UseVisualStyleBackColor = True
        '
        'rbSubGroupwiseReport
        '
        Me.rbSubGroupwiseReport.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbSubGroupwiseReport.ForeColor = System.Drawing.Color.Black
        Me.rbSubGroupwiseReport.Location = New System.Drawing.Point(46, 90)
        Me.rbSubGroupwiseReport.Name = "rbSubGroupwiseReport"
        Me.rbSubGroupwiseReport.Size = New System.Drawing.Size(248, 24)
        Me.rbSubGroupwiseReport.TabIndex = 3
        Me.rbSubGroupwiseReport.TabStop = True
        Me.rbSubGroupwiseReport.Text = "Groupwise Collection [&Clubbed]"
        Me.rbSubGroupwiseReport.UseVisualStyleBackColor = True
        '
        'rbGroupwiseReport
        '
        Me.rbGroupwiseReport.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbGroupwiseReport.ForeColor = System.Drawing.Color.Black
        Me.rbGroupwiseReport.Location = New System.Drawing.Point(46, 60)
        Me.rbGroupwiseReport.Name = "rbGroupwiseReport"
        Me.rbGroupwiseReport.Size = New System.Drawing.Size(248, 24)
        Me.rbGroupwiseReport.TabIndex = 2
        Me.rbGroupwiseReport.TabStop = True
        Me.rbGroupwiseReport.Text = "&Groupwise Collection [Default]"
        Me.rbGroupwiseReport.UseVisualStyleBackColor = True
        '
        'rbBillStatement
        '
        Me.rbBillStatement.Checked = True
        Me.rbBillStatement.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbBillStatement.ForeColor = System.Drawing.Color.Black
        Me.rbBillStatement.Location = New System.Drawing.Point(46, 30)
        Me.rbBillStatement.Name = "rbBillStatement"
        Me.rbBillStatement.Size = New System.Drawing.Size(206, 24)
        Me.rbBillStatement.TabIndex = 0
        Me.rbBillStatement.TabStop = True
        Me.rbBillStatement.Text = "&Bill Statement"
        Me.rbBillStatement.UseVisualStyleBackColor = True
        '
        'chkMergeSection
        '
        Me.chkMergeSection.BackColor = System.Drawing.Color.Transparent
        Me.chkMergeSection.Enabled = False
        Me.chkMergeSection.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMergeSection.Location = New System.Drawing.Point(258, 258)
        Me.chkMergeSection.Name = "chkMergeSection"
        Me.chkMergeSection.Size = New System.Drawing.Size(164, 26)
        Me.chkMergeSection.TabIndex = 9
        Me.chkMergeSection.Text = "&Merge Sections"
        Me.chkMergeSection.UseVisualStyleBackColor = False
        '
        'cmbInvoiceGroup
        '
        Me.cmbInvoiceGroup.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbInvoiceGroup.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbInvoiceGroup.BackColor = System.Drawing.Color.White
        Me.cmbInvoiceGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInvoiceGroup.Enabled = False
        Me.cmbInvoiceGroup.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbInvoiceGroup.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInvoiceGroup.ForeColor = System.Drawing.Color.Black
        Me.cmbInvoiceGroup.FormattingEnabled = True
        Me.cmbInvoiceGroup.Location = New System.Drawing.Point(258, 179)
        Me.cmbInvoiceGroup.Name = "cmbInvoiceGroup"
        Me.cmbInvoiceGroup.Size = New System.Drawing.Size(156, 25)
        Me.cmbInvoiceGroup.TabIndex = 7
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(12, 23)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(213, 23)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Collection Reports"
        '
        'ttCollection
        '
        Me.ttCollection.IsBalloon = True
        '
        'lblPrint
        '
        Me.lblPrint.BackColor = System.Drawing.Color.Transparent
        Me.lblPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPrint.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblPrint.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblPrint.Image = My.Resources.Resources.Print
        Me.lblPrint.Location = New System.Drawing.Point(424, 0)
        Me.lblPrint.Name = "lblPrint"
        Me.lblPrint.Size = New System.Drawing.Size(70, 70)
        Me.lblPrint.TabIndex = 3
        Me.lblPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttCollection.SetToolTip(Me.lblPrint, "Print Reports [Ctrl+P]")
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
        Me.ttCollection.SetToolTip(Me.lblReturn, "Close [Esc]")
        '
        'lblExportToCSV
        '
        Me.lblExportToCSV.BackColor = System.Drawing.Color.Transparent
        Me.lblExportToCSV.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblExportToCSV.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblExportToCSV.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblExportToCSV.Image = My.Resources.Resources.Excel
        Me.lblExportToCSV.Location = New System.Drawing.Point(354, 0)
        Me.lblExportToCSV.Name = "lblExportToCSV"
        Me.lblExportToCSV.Size = New System.Drawing.Size(70, 70)
        Me.lblExportToCSV.TabIndex = 2
        Me.lblExportToCSV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttCollection.SetToolTip(Me.lblExportToCSV, "Export To Excel [Ctrl+E]")
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.Transparent
        Me.pnlFooter.Controls.Add(Me.lblStatus)
        Me.pnlFooter.Controls.Add(Me.lblExportToCSV)
        Me.pnlFooter.Controls.Add(Me.lblPrint)
        Me.pnlFooter.Controls.Add(Me.lblReturn)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 402)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(494, 70)
        Me.pnlFooter.TabIndex = 11
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Red
        Me.lblStatus.Location = New System.Drawing.Point(69, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(285, 70)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSubTitle
        '
        Me.lblSubTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblSubTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubTitle.ForeColor = System.Drawing.Color.Black
        Me.lblSubTitle.Location = New System.Drawing.Point(274, 23)
        Me.lblSubTitle.Name = "lblSubTitle"
        Me.lblSubTitle.Size = New System.Drawing.Size(205, 23)
        Me.lblSubTitle.TabIndex = 1
        Me.lblSubTitle.Text = "..."
        Me.lblSubTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CollectionReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 472)
        Me.Controls.Add(Me.lblSubTitle)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.pnlReports)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CollectionReports"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Collection Reports"
        Me.pnlReports.ResumeLayout(False)
        Me.pnlFooter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlReports As System.Windows.Forms.Panel
    Friend WithEvents cmbInvoiceGroup As System.Windows.Forms.ComboBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblExportToCSV As System.Windows.Forms.Label
    Friend WithEvents lblPrint As System.Windows.Forms.Label
    Friend WithEvents lblReturn As System.Windows.Forms.Label
    Friend WithEvents chkMergeSection As System.Windows.Forms.CheckBox
    Friend WithEvents rbBillStatement As System.Windows.Forms.RadioButton
    Friend WithEvents rbTaxReport As System.Windows.Forms.RadioButton
    Friend WithEvents rbGroupwiseReport As System.Windows.Forms.RadioButton
    Friend WithEvents rbSubGroupwiseReport As System.Windows.Forms.RadioButton
    Friend WithEvents chkDayWiseMenuItem As System.Windows.Forms.CheckBox
    Friend WithEvents rbCollectionReportwithItemDetails As System.Windows.Forms.RadioButton
    Friend WithEvents rbInvoiceGroupwiseCollection As System.Windows.Forms.RadioButton
    Friend WithEvents ttCollection As System.Windows.Forms.ToolTip
    Friend WithEvents cmbBillStatement As System.Windows.Forms.ComboBox
    Friend WithEvents lblSubTitle As System.Windows.Forms.Label
End Class
