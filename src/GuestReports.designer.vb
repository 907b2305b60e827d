<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GuestReports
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
        Dim lblPrint As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GuestReports))
        Me.lblTitle = New System.Windows.Forms.Label
        Me.pnlReports = New System.Windows.Forms.Panel
        Me.rbAPCAnalysis = New System.Windows.Forms.RadioButton
        Me.rbPAXAnalysisTimeSlsb = New System.Windows.Forms.RadioButton
        Me.rbPaxAnalysisInvoiceType = New System.Windows.Forms.RadioButton
        Me.cmbAlliance = New System.Windows.Forms.ComboBox
        Me.rbCreditorReport = New System.Windows.Forms.RadioButton
        Me.rbProminantReport = New System.Windows.Forms.RadioButton
        Me.rbIndividualProminantReport = New System.Windows.Forms.RadioButton
        Me.pnlFooter = New System.Windows.Forms.Panel
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblExportToCSV = New System.Windows.Forms.Label
        Me.lblReturn = New System.Windows.Forms.Label
        Me.ttGuest = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblSubTitle = New System.Windows.Forms.Label
        lblPrint = New System.Windows.Forms.Label
        Me.pnlReports.SuspendLayout()
        Me.pnlFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPrint
        '
        lblPrint.BackColor = System.Drawing.Color.Transparent
        lblPrint.Cursor = System.Windows.Forms.Cursors.Hand
        lblPrint.Dock = System.Windows.Forms.DockStyle.Right
        lblPrint.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        lblPrint.Image = My.Resources.Resources.Print
        lblPrint.Location = New System.Drawing.Point(422, 0)
        lblPrint.Name = "lblPrint"
        lblPrint.Size = New System.Drawing.Size(70, 70)
        lblPrint.TabIndex = 3
        lblPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttGuest.SetToolTip(lblPrint, "Print Reports [Ctrl+P]")
        AddHandler lblPrint.Click, AddressOf Me.PrintReports
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(12, 23)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(206, 23)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Guest Reports"
        '
        'pnlReports
        '
        Me.pnlReports.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlReports.Controls.Add(Me.rbAPCAnalysis)
        Me.pnlReports.Controls.Add(Me.rbPAXAnalysisTimeSlsb)
        Me.pnlReports.Controls.Add(Me.rbPaxAnalysisInvoiceType)
        Me.pnlReports.Controls.Add(Me.cmbAlliance)
        Me.pnlReports.Controls.Add(Me.rbCreditorReport)
        Me.pnlReports.Controls.Add(Me.rbProminantReport)
        Me.pnlReports.Controls.Add(Me.rbIndividualProminantReport)
        Me.pnlReports.Location = New System.Drawing.Point(12, 70)
        Me.pnlReports.Name = "pnlReports"
        Me.pnlReports.Size = New System.Drawing.Size(468, 318)
        Me.pnlReports.TabIndex = 0
        '
        'rbAPCAnalysis
        '
        Me.rbAPCAnalysis.Checked = True
        Me.rbAPCAnalysis.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbAPCAnalysis.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAPCAnalysis.ForeColor = System.Drawing.Color.Black
        Me.rbAPCAnalysis.Location = New System.Drawing.Point(46, 30)
        Me.rbAPCAnalysis.Name = "rbAPCAnalysis"
        Me.rbAPCAnalysis.Size = New System.Drawing.Size(124, 24)
        Me.rbAPCAnalysis.TabIndex = 0
        Me.rbAPCAnalysis.TabStop = True
        Me.rbAPCAnalysis.Text = "A&PC Analysis"
        Me.rbAPCAnalysis.UseVisualStyleBackColor = True
        '
        'rbPAXAnalysisTimeSlsb
        '
        Me.rbPAXAnalysisTimeSlsb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbPAXAnalysisTimeSlsb.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbPAXAnalysisTimeSlsb.ForeColor = System.Drawing.Color.Black
        Me.rbPAXAnalysisTimeSlsb.Location = New System.Drawing.Point(44, 62)
        Me.rbPAXAnalysisTimeSlsb.Name = "rbPAXAnalysisTimeSlsb"
        Me.rbPAXAnalysisTimeSlsb.Size = New System.Drawing.Size(298, 24)
        Me.rbPAXAnalysisTimeSlsb.TabIndex = 1
        Me.rbPAXAnalysisTimeSlsb.Text = "PA&X Analysis (Time Slab)"
        Me.rbPAXAnalysisTimeSlsb.UseVisualStyleBackColor = True
        '
        'rbPaxAnalysisInvoiceType
        '
        Me.rbPaxAnalysisInvoiceType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbPaxAnalysisInvoiceType.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbPaxAnalysisInvoiceType.ForeColor = System.Drawing.Color.Black
        Me.rbPaxAnalysisInvoiceType.Location = New System.Drawing.Point(44, 94)
        Me.rbPaxAnalysisInvoiceType.Name = "rbPaxAnalysisInvoiceType"
        Me.rbPaxAnalysisInvoiceType.Size = New System.Drawing.Size(315, 24)
        Me.rbPaxAnalysisInvoiceType.TabIndex = 2
        Me.rbPaxAnalysisInvoiceType.Text = "PAX A&nalysis (Invoice Type)"
        Me.rbPaxAnalysisInvoiceType.UseVisualStyleBackColor = True
        '
        'cmbAlliance
        '
        Me.cmbAlliance.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbAlliance.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbAlliance.BackColor = System.Drawing.Color.White
        Me.cmbAlliance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAlliance.Enabled = False
        Me.cmbAlliance.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmbAlliance.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAlliance.ForeColor = System.Drawing.Color.Black
        Me.cmbAlliance.FormattingEnabled = True
        Me.cmbAlliance.Location = New System.Drawing.Point(60, 154)
        Me.cmbAlliance.Name = "cmbAlliance"
        Me.cmbAlliance.Size = New System.Drawing.Size(282, 25)
        Me.cmbAlliance.TabIndex = 4
        Me.cmbAlliance.TabStop = False
        '
        'rbCreditorReport
        '
        Me.rbCreditorReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbCreditorReport.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbCreditorReport.ForeColor = System.Drawing.Color.Black
        Me.rbCreditorReport.Location = New System.Drawing.Point(44, 216)
        Me.rbCreditorReport.Name = "rbCreditorReport"
        Me.rbCreditorReport.Size = New System.Drawing.Size(248, 24)
        Me.rbCreditorReport.TabIndex = 6
        Me.rbCreditorReport.Text = "&Creditor Report"
        Me.rbCreditorReport.UseVisualStyleBackColor = True
        '
        'rbProminantReport
        '
        Me.rbProminantReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbProminantReport.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbProminantReport.ForeColor = System.Drawing.Color.Black
        Me.rbProminantReport.Location = New System.Drawing.Point(44, 185)
        Me.rbProminantReport.Name = "rbProminantReport"
        Me.rbProminantReport.Size = New System.Drawing.Size(248, 24)
        Me.rbProminantReport.TabIndex = 5
        Me.rbProminantReport.Text = "P&rominant Report"
        Me.rbProminantReport.UseVisualStyleBackColor = True
        '
        'rbIndividualProminantReport
        '
        Me.rbIndividualProminantReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbIndividualProminantReport.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbIndividualProminantReport.ForeColor = System.Drawing.Color.Black
        Me.rbIndividualProminantReport.Location = New System.Drawing.Point(44, 125)
        Me.rbIndividualProminantReport.Name = "rbIndividualProminantReport"
        Me.rbIndividualProminantReport.Size = New System.Drawing.Size(282, 24)
        Me.rbIndividualProminantReport.TabIndex = 3
        Me.rbIndividualProminantReport.Text = "&Individual Prominant Report"
        Me.rbIndividualProminantReport.UseVisualStyleBackColor = True
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.Transparent
        Me.pnlFooter.Controls.Add(Me.lblStatus)
        Me.pnlFooter.Controls.Add(Me.lblExportToCSV)
        Me.pnlFooter.Controls.Add(lblPrint)
        Me.pnlFooter.Controls.Add(Me.lblReturn)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 400)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(492, 70)
        Me.pnlFooter.TabIndex = 12
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Cursor = System.Windows.Forms.Cursors.Hand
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
        Me.ttGuest.SetToolTip(Me.lblExportToCSV, "Export To Excel [Ctrl+E]")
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
        Me.ttGuest.SetToolTip(Me.lblReturn, "Close [Esc]")
        '
        'ttGuest
        '
        Me.ttGuest.IsBalloon = True
        '
        'lblSubTitle
        '
        Me.lblSubTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblSubTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubTitle.ForeColor = System.Drawing.Color.Black
        Me.lblSubTitle.Location = New System.Drawing.Point(274, 23)
        Me.lblSubTitle.Name = "lblSubTitle"
        Me.lblSubTitle.Size = New System.Drawing.Size(205, 23)
        Me.lblSubTitle.TabIndex = 13
        Me.lblSubTitle.Text = "..."
        Me.lblSubTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GuestReports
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
        Me.Name = "GuestReports"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Guest Reports"
        Me.pnlReports.ResumeLayout(False)
        Me.pnlFooter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlReports As System.Windows.Forms.Panel
    Friend WithEvents pnlFooter As Panel
    Friend WithEvents lblStatus As Label
    Friend WithEvents lblExportToCSV As Label
    Friend WithEvents lblReturn As Label
    Friend WithEvents ttGuest As ToolTip
    Friend WithEvents rbProminantReport As System.Windows.Forms.RadioButton
    Friend WithEvents rbIndividualProminantReport As System.Windows.Forms.RadioButton
    Friend WithEvents rbCreditorReport As System.Windows.Forms.RadioButton
    Friend WithEvents cmbAlliance As ComboBox
    Friend WithEvents rbAPCAnalysis As RadioButton
    Friend WithEvents rbPAXAnalysisTimeSlsb As RadioButton
    Friend WithEvents rbPaxAnalysisInvoiceType As RadioButton
    Friend WithEvents lblSubTitle As System.Windows.Forms.Label
End Class
