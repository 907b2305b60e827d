<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnalysisDashboard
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnalysisDashboard))
        Me.lblTitle = New System.Windows.Forms.Label
        Me.ttAnalysis = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblGraph = New System.Windows.Forms.Label
        Me.lblMenuEngineering = New System.Windows.Forms.Label
        Me.lblPermitReport = New System.Windows.Forms.Label
        Me.lblGuestReport = New System.Windows.Forms.Label
        Me.lblOrderTicketReport = New System.Windows.Forms.Label
        Me.lblCashierReport = New System.Windows.Forms.Label
        Me.lblCollectonReport = New System.Windows.Forms.Label
        Me.lblSaleReport = New System.Windows.Forms.Label
        Me.lblExit = New System.Windows.Forms.Label
        Me.lblRefresh = New System.Windows.Forms.Label
        Me.cmsAnalysis = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmSetRefreshTime = New System.Windows.Forms.ToolStripMenuItem
        Me.lblRoundingDifference = New System.Windows.Forms.Label
        Me.lblAverage = New System.Windows.Forms.Label
        Me.lblTotalSaleCaption = New System.Windows.Forms.Label
        Me.pnlFooter = New System.Windows.Forms.Panel
        Me.lblStatus = New System.Windows.Forms.Label
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.pnlAnalysisGraph = New System.Windows.Forms.Panel
        Me.lblNonChargeableAmount = New System.Windows.Forms.Label
        Me.lblNetPayAmount = New System.Windows.Forms.Label
        Me.lblNonChargeableAmountCaption = New System.Windows.Forms.Label
        Me.lblNetPayAmountCaption = New System.Windows.Forms.Label
        Me.lblDiscount = New System.Windows.Forms.Label
        Me.lblServiceTax = New System.Windows.Forms.Label
        Me.lblDiscountAmountCaption = New System.Windows.Forms.Label
        Me.lblServiceCharge = New System.Windows.Forms.Label
        Me.lblVat = New System.Windows.Forms.Label
        Me.lblServiceTaxCaption = New System.Windows.Forms.Label
        Me.lblServiceCharges = New System.Windows.Forms.Label
        Me.lblInvoiceCaption = New System.Windows.Forms.Label
        Me.lblVatCaption = New System.Windows.Forms.Label
        Me.lblInvoiceAmount = New System.Windows.Forms.Label
        Me.pnlMonthBusiness = New System.Windows.Forms.Panel
        Me.lblAverageSaleTotal = New System.Windows.Forms.Label
        Me.dgvAverageSale = New System.Windows.Forms.DataGridView
        Me.pnlFilter = New System.Windows.Forms.Panel
        Me.rbSubGroup = New System.Windows.Forms.RadioButton
        Me.rbGroup = New System.Windows.Forms.RadioButton
        Me.lblFromDate = New System.Windows.Forms.Label
        Me.lblToDate = New System.Windows.Forms.Label
        Me.lblDateTitle = New System.Windows.Forms.Label
        Me.chklSection = New System.Windows.Forms.CheckedListBox
        Me.pnlYestardayBuisness = New System.Windows.Forms.Panel
        Me.dgvTotalBusinessBetween = New System.Windows.Forms.DataGridView
        Me.pnlTodaysBusiness = New System.Windows.Forms.Panel
        Me.lblNavigateNext = New System.Windows.Forms.Label
        Me.lblNavigatePrevious = New System.Windows.Forms.Label
        Me.lblTodaysBusinessDateCaption = New System.Windows.Forms.Label
        Me.dgvTodaysBusiness = New System.Windows.Forms.DataGridView
        Me.lblTodaysPercentage = New System.Windows.Forms.Label
        Me.tmrAnalysis = New System.Windows.Forms.Timer(Me.components)
        Me.cmsAnalysis.SuspendLayout()
        Me.pnlFooter.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAnalysisGraph.SuspendLayout()
        Me.pnlMonthBusiness.SuspendLayout()
        CType(Me.dgvAverageSale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFilter.SuspendLayout()
        Me.pnlYestardayBuisness.SuspendLayout()
        CType(Me.dgvTotalBusinessBetween, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTodaysBusiness.SuspendLayout()
        CType(Me.dgvTodaysBusiness, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(25, 24)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(504, 23)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Analysis"
        '
        'ttAnalysis
        '
        Me.ttAnalysis.IsBalloon = True
        '
        'lblGraph
        '
        Me.lblGraph.BackColor = System.Drawing.Color.Transparent
        Me.lblGraph.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblGraph.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblGraph.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblGraph.Image = My.Resources.Resources.Graphs
        Me.lblGraph.Location = New System.Drawing.Point(880, 0)
        Me.lblGraph.Name = "lblGraph"
        Me.lblGraph.Size = New System.Drawing.Size(69, 70)
        Me.lblGraph.TabIndex = 10
        Me.lblGraph.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttAnalysis.SetToolTip(Me.lblGraph, "Graph [Ctrl + G]")
        '
        'lblMenuEngineering
        '
        Me.lblMenuEngineering.BackColor = System.Drawing.Color.Transparent
        Me.lblMenuEngineering.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblMenuEngineering.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblMenuEngineering.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblMenuEngineering.Image = My.Resources.Resources.MenuEngg
        Me.lblMenuEngineering.Location = New System.Drawing.Point(949, 0)
        Me.lblMenuEngineering.Name = "lblMenuEngineering"
        Me.lblMenuEngineering.Size = New System.Drawing.Size(69, 70)
        Me.lblMenuEngineering.TabIndex = 8
        Me.lblMenuEngineering.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttAnalysis.SetToolTip(Me.lblMenuEngineering, "Menu Engineering [Ctrl + M]")
        '
        'lblPermitReport
        '
        Me.lblPermitReport.BackColor = System.Drawing.Color.Transparent
        Me.lblPermitReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPermitReport.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPermitReport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblPermitReport.Image = My.Resources.Resources.ReportSeal
        Me.lblPermitReport.Location = New System.Drawing.Point(414, 0)
        Me.lblPermitReport.Name = "lblPermitReport"
        Me.lblPermitReport.Size = New System.Drawing.Size(69, 70)
        Me.lblPermitReport.TabIndex = 7
        Me.lblPermitReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttAnalysis.SetToolTip(Me.lblPermitReport, "Excise Reports [F11]")
        '
        'lblGuestReport
        '
        Me.lblGuestReport.BackColor = System.Drawing.Color.Transparent
        Me.lblGuestReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblGuestReport.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblGuestReport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblGuestReport.Image = My.Resources.Resources.ReportGuest
        Me.lblGuestReport.Location = New System.Drawing.Point(345, 0)
        Me.lblGuestReport.Name = "lblGuestReport"
        Me.lblGuestReport.Size = New System.Drawing.Size(69, 70)
        Me.lblGuestReport.TabIndex = 5
        Me.lblGuestReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttAnalysis.SetToolTip(Me.lblGuestReport, "Guest Reports [F10]")
        '
        'lblOrderTicketReport
        '
        Me.lblOrderTicketReport.BackColor = System.Drawing.Color.Transparent
        Me.lblOrderTicketReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblOrderTicketReport.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblOrderTicketReport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblOrderTicketReport.Image = My.Resources.Resources.OrderPad
        Me.lblOrderTicketReport.Location = New System.Drawing.Point(276, 0)
        Me.lblOrderTicketReport.Name = "lblOrderTicketReport"
        Me.lblOrderTicketReport.Size = New System.Drawing.Size(69, 70)
        Me.lblOrderTicketReport.TabIndex = 4
        Me.lblOrderTicketReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttAnalysis.SetToolTip(Me.lblOrderTicketReport, "Order Ticket Reports [F9]")
        '
        'lblCashierReport
        '
        Me.lblCashierReport.BackColor = System.Drawing.Color.Transparent
        Me.lblCashierReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCashierReport.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCashierReport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCashierReport.Image = My.Resources.Resources.Cashier
        Me.lblCashierReport.Location = New System.Drawing.Point(207, 0)
        Me.lblCashierReport.Name = "lblCashierReport"
        Me.lblCashierReport.Size = New System.Drawing.Size(69, 70)
        Me.lblCashierReport.TabIndex = 3
        Me.lblCashierReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttAnalysis.SetToolTip(Me.lblCashierReport, "Cashier Reports [F8]")
        '
        'lblCollectonReport
        '
        Me.lblCollectonReport.BackColor = System.Drawing.Color.Transparent
        Me.lblCollectonReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCollectonReport.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCollectonReport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblCollectonReport.Image = My.Resources.Resources.ReportCollection
        Me.lblCollectonReport.Location = New System.Drawing.Point(138, 0)
        Me.lblCollectonReport.Name = "lblCollectonReport"
        Me.lblCollectonReport.Size = New System.Drawing.Size(69, 70)
        Me.lblCollectonReport.TabIndex = 2
        Me.lblCollectonReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttAnalysis.SetToolTip(Me.lblCollectonReport, "Collection Reports [F7]")
        '
        'lblSaleReport
        '
        Me.lblSaleReport.BackColor = System.Drawing.Color.Transparent
        Me.lblSaleReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSaleReport.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSaleReport.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblSaleReport.Image = My.Resources.Resources.ReportSales
        Me.lblSaleReport.Location = New System.Drawing.Point(69, 0)
        Me.lblSaleReport.Name = "lblSaleReport"
        Me.lblSaleReport.Size = New System.Drawing.Size(69, 70)
        Me.lblSaleReport.TabIndex = 1
        Me.lblSaleReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttAnalysis.SetToolTip(Me.lblSaleReport, "Sale Reports [F6]")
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
        Me.lblExit.Size = New System.Drawing.Size(69, 70)
        Me.lblExit.TabIndex = 0
        Me.lblExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttAnalysis.SetToolTip(Me.lblExit, "Exit [Esc]")
        '
        'lblRefresh
        '
        Me.lblRefresh.BackColor = System.Drawing.Color.Transparent
        Me.lblRefresh.ContextMenuStrip = Me.cmsAnalysis
        Me.lblRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRefresh.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblRefresh.Image = My.Resources.Resources.Refresh
        Me.lblRefresh.Location = New System.Drawing.Point(811, 0)
        Me.lblRefresh.Name = "lblRefresh"
        Me.lblRefresh.Size = New System.Drawing.Size(69, 70)
        Me.lblRefresh.TabIndex = 12
        Me.lblRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttAnalysis.SetToolTip(Me.lblRefresh, "Refresh [F5]")
        Me.lblRefresh.Visible = False
        '
        'cmsAnalysis
        '
        Me.cmsAnalysis.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSetRefreshTime})
        Me.cmsAnalysis.Name = "cmsAnalysis"
        Me.cmsAnalysis.Size = New System.Drawing.Size(163, 26)
        '
        'tsmSetRefreshTime
        '
        Me.tsmSetRefreshTime.Name = "tsmSetRefreshTime"
        Me.tsmSetRefreshTime.Size = New System.Drawing.Size(162, 22)
        Me.tsmSetRefreshTime.Text = "Set Refresh Time"
        '
        'lblRoundingDifference
        '
        Me.lblRoundingDifference.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRoundingDifference.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRoundingDifference.Location = New System.Drawing.Point(692, 71)
        Me.lblRoundingDifference.Name = "lblRoundingDifference"
        Me.lblRoundingDifference.Size = New System.Drawing.Size(126, 16)
        Me.lblRoundingDifference.TabIndex = 14
        Me.lblRoundingDifference.Text = "0.00"
        Me.lblRoundingDifference.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttAnalysis.SetToolTip(Me.lblRoundingDifference, "Rounding Difference")
        '
        'lblAverage
        '
        Me.lblAverage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAverage.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAverage.ForeColor = System.Drawing.Color.Black
        Me.lblAverage.Location = New System.Drawing.Point(17, 17)
        Me.lblAverage.Name = "lblAverage"
        Me.lblAverage.Size = New System.Drawing.Size(515, 24)
        Me.lblAverage.TabIndex = 1
        Me.lblAverage.Text = "Average Sale Per Day"
        Me.lblAverage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ttAnalysis.SetToolTip(Me.lblAverage, "Sale Summary Report")
        '
        'lblTotalSaleCaption
        '
        Me.lblTotalSaleCaption.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTotalSaleCaption.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalSaleCaption.ForeColor = System.Drawing.Color.Black
        Me.lblTotalSaleCaption.Location = New System.Drawing.Point(17, 17)
        Me.lblTotalSaleCaption.Name = "lblTotalSaleCaption"
        Me.lblTotalSaleCaption.Size = New System.Drawing.Size(533, 24)
        Me.lblTotalSaleCaption.TabIndex = 0
        Me.lblTotalSaleCaption.Text = "Total Sale"
        Me.lblTotalSaleCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ttAnalysis.SetToolTip(Me.lblTotalSaleCaption, "Sale Summary Report")
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.Transparent
        Me.pnlFooter.Controls.Add(Me.lblStatus)
        Me.pnlFooter.Controls.Add(Me.lblRefresh)
        Me.pnlFooter.Controls.Add(Me.lblGraph)
        Me.pnlFooter.Controls.Add(Me.lblMenuEngineering)
        Me.pnlFooter.Controls.Add(Me.lblPermitReport)
        Me.pnlFooter.Controls.Add(Me.lblGuestReport)
        Me.pnlFooter.Controls.Add(Me.lblOrderTicketReport)
        Me.pnlFooter.Controls.Add(Me.lblCashierReport)
        Me.pnlFooter.Controls.Add(Me.lblCollectonReport)
        Me.pnlFooter.Controls.Add(Me.lblSaleReport)
        Me.pnlFooter.Controls.Add(Me.lblExit)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 670)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(1018, 70)
        Me.pnlFooter.TabIndex = 101
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Red
        Me.lblStatus.Location = New System.Drawing.Point(483, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(328, 70)
        Me.lblStatus.TabIndex = 9
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.Transparent
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Controls.Add(Me.picLogo)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1018, 80)
        Me.pnlTop.TabIndex = 102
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
        'pnlAnalysisGraph
        '
        Me.pnlAnalysisGraph.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlAnalysisGraph.Controls.Add(Me.lblRoundingDifference)
        Me.pnlAnalysisGraph.Controls.Add(Me.lblNonChargeableAmount)
        Me.pnlAnalysisGraph.Controls.Add(Me.lblNetPayAmount)
        Me.pnlAnalysisGraph.Controls.Add(Me.lblNonChargeableAmountCaption)
        Me.pnlAnalysisGraph.Controls.Add(Me.lblNetPayAmountCaption)
        Me.pnlAnalysisGraph.Controls.Add(Me.lblDiscount)
        Me.pnlAnalysisGraph.Controls.Add(Me.lblServiceTax)
        Me.pnlAnalysisGraph.Controls.Add(Me.lblDiscountAmountCaption)
        Me.pnlAnalysisGraph.Controls.Add(Me.lblServiceCharge)
        Me.pnlAnalysisGraph.Controls.Add(Me.lblVat)
        Me.pnlAnalysisGraph.Controls.Add(Me.lblServiceTaxCaption)
        Me.pnlAnalysisGraph.Controls.Add(Me.lblServiceCharges)
        Me.pnlAnalysisGraph.Controls.Add(Me.lblInvoiceCaption)
        Me.pnlAnalysisGraph.Controls.Add(Me.lblVatCaption)
        Me.pnlAnalysisGraph.Controls.Add(Me.lblInvoiceAmount)
        Me.pnlAnalysisGraph.Location = New System.Drawing.Point(25, 518)
        Me.pnlAnalysisGraph.Name = "pnlAnalysisGraph"
        Me.pnlAnalysisGraph.Size = New System.Drawing.Size(975, 90)
        Me.pnlAnalysisGraph.TabIndex = 103
        '
        'lblNonChargeableAmount
        '
        Me.lblNonChargeableAmount.BackColor = System.Drawing.Color.White
        Me.lblNonChargeableAmount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNonChargeableAmount.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNonChargeableAmount.ForeColor = System.Drawing.Color.Maroon
        Me.lblNonChargeableAmount.Location = New System.Drawing.Point(827, 40)
        Me.lblNonChargeableAmount.Name = "lblNonChargeableAmount"
        Me.lblNonChargeableAmount.Size = New System.Drawing.Size(126, 30)
        Me.lblNonChargeableAmount.TabIndex = 13
        Me.lblNonChargeableAmount.Text = " 0.00"
        Me.lblNonChargeableAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNetPayAmount
        '
        Me.lblNetPayAmount.BackColor = System.Drawing.Color.White
        Me.lblNetPayAmount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNetPayAmount.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNetPayAmount.ForeColor = System.Drawing.Color.Green
        Me.lblNetPayAmount.Location = New System.Drawing.Point(693, 40)
        Me.lblNetPayAmount.Name = "lblNetPayAmount"
        Me.lblNetPayAmount.Size = New System.Drawing.Size(126, 30)
        Me.lblNetPayAmount.TabIndex = 11
        Me.lblNetPayAmount.Text = " 0.00"
        Me.lblNetPayAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNonChargeableAmountCaption
        '
        Me.lblNonChargeableAmountCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNonChargeableAmountCaption.Location = New System.Drawing.Point(826, 20)
        Me.lblNonChargeableAmountCaption.Name = "lblNonChargeableAmountCaption"
        Me.lblNonChargeableAmountCaption.Size = New System.Drawing.Size(126, 16)
        Me.lblNonChargeableAmountCaption.TabIndex = 12
        Me.lblNonChargeableAmountCaption.Text = "NC+ Complementary" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblNonChargeableAmountCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNetPayAmountCaption
        '
        Me.lblNetPayAmountCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNetPayAmountCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNetPayAmountCaption.Location = New System.Drawing.Point(692, 20)
        Me.lblNetPayAmountCaption.Name = "lblNetPayAmountCaption"
        Me.lblNetPayAmountCaption.Size = New System.Drawing.Size(126, 16)
        Me.lblNetPayAmountCaption.TabIndex = 10
        Me.lblNetPayAmountCaption.Text = "Net Amount"
        Me.lblNetPayAmountCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDiscount
        '
        Me.lblDiscount.BackColor = System.Drawing.Color.White
        Me.lblDiscount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDiscount.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscount.ForeColor = System.Drawing.Color.Maroon
        Me.lblDiscount.Location = New System.Drawing.Point(559, 40)
        Me.lblDiscount.Name = "lblDiscount"
        Me.lblDiscount.Size = New System.Drawing.Size(126, 30)
        Me.lblDiscount.TabIndex = 9
        Me.lblDiscount.Text = " 0.00"
        Me.lblDiscount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblServiceTax
        '
        Me.lblServiceTax.BackColor = System.Drawing.Color.White
        Me.lblServiceTax.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblServiceTax.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServiceTax.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblServiceTax.Location = New System.Drawing.Point(291, 40)
        Me.lblServiceTax.Name = "lblServiceTax"
        Me.lblServiceTax.Size = New System.Drawing.Size(126, 30)
        Me.lblServiceTax.TabIndex = 5
        Me.lblServiceTax.Text = " 0.00"
        Me.lblServiceTax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDiscountAmountCaption
        '
        Me.lblDiscountAmountCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiscountAmountCaption.Location = New System.Drawing.Point(558, 20)
        Me.lblDiscountAmountCaption.Name = "lblDiscountAmountCaption"
        Me.lblDiscountAmountCaption.Size = New System.Drawing.Size(126, 16)
        Me.lblDiscountAmountCaption.TabIndex = 8
        Me.lblDiscountAmountCaption.Text = "(-) Discount"
        Me.lblDiscountAmountCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblServiceCharge
        '
        Me.lblServiceCharge.BackColor = System.Drawing.Color.White
        Me.lblServiceCharge.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblServiceCharge.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServiceCharge.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblServiceCharge.Location = New System.Drawing.Point(425, 40)
        Me.lblServiceCharge.Name = "lblServiceCharge"
        Me.lblServiceCharge.Size = New System.Drawing.Size(126, 30)
        Me.lblServiceCharge.TabIndex = 7
        Me.lblServiceCharge.Text = " 0.00"
        Me.lblServiceCharge.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVat
        '
        Me.lblVat.BackColor = System.Drawing.Color.White
        Me.lblVat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblVat.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblVat.Location = New System.Drawing.Point(157, 40)
        Me.lblVat.Name = "lblVat"
        Me.lblVat.Size = New System.Drawing.Size(126, 30)
        Me.lblVat.TabIndex = 3
        Me.lblVat.Text = " 0.00"
        Me.lblVat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblServiceTaxCaption
        '
        Me.lblServiceTaxCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServiceTaxCaption.Location = New System.Drawing.Point(290, 20)
        Me.lblServiceTaxCaption.Name = "lblServiceTaxCaption"
        Me.lblServiceTaxCaption.Size = New System.Drawing.Size(126, 16)
        Me.lblServiceTaxCaption.TabIndex = 4
        Me.lblServiceTaxCaption.Text = "Service Tax"
        Me.lblServiceTaxCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblServiceCharges
        '
        Me.lblServiceCharges.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServiceCharges.Location = New System.Drawing.Point(424, 20)
        Me.lblServiceCharges.Name = "lblServiceCharges"
        Me.lblServiceCharges.Size = New System.Drawing.Size(126, 16)
        Me.lblServiceCharges.TabIndex = 6
        Me.lblServiceCharges.Text = "Service Charges"
        Me.lblServiceCharges.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInvoiceCaption
        '
        Me.lblInvoiceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvoiceCaption.Location = New System.Drawing.Point(22, 20)
        Me.lblInvoiceCaption.Name = "lblInvoiceCaption"
        Me.lblInvoiceCaption.Size = New System.Drawing.Size(126, 16)
        Me.lblInvoiceCaption.TabIndex = 0
        Me.lblInvoiceCaption.Text = "Sale"
        Me.lblInvoiceCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVatCaption
        '
        Me.lblVatCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVatCaption.Location = New System.Drawing.Point(156, 20)
        Me.lblVatCaption.Name = "lblVatCaption"
        Me.lblVatCaption.Size = New System.Drawing.Size(126, 16)
        Me.lblVatCaption.TabIndex = 2
        Me.lblVatCaption.Text = "VAT"
        Me.lblVatCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInvoiceAmount
        '
        Me.lblInvoiceAmount.BackColor = System.Drawing.Color.White
        Me.lblInvoiceAmount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblInvoiceAmount.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvoiceAmount.ForeColor = System.Drawing.Color.Green
        Me.lblInvoiceAmount.Location = New System.Drawing.Point(23, 40)
        Me.lblInvoiceAmount.Name = "lblInvoiceAmount"
        Me.lblInvoiceAmount.Size = New System.Drawing.Size(126, 30)
        Me.lblInvoiceAmount.TabIndex = 1
        Me.lblInvoiceAmount.Text = " 0.00"
        Me.lblInvoiceAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMonthBusiness
        '
        Me.pnlMonthBusiness.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlMonthBusiness.Controls.Add(Me.lblAverageSaleTotal)
        Me.pnlMonthBusiness.Controls.Add(Me.dgvAverageSale)
        Me.pnlMonthBusiness.Controls.Add(Me.lblAverage)
        Me.pnlMonthBusiness.Location = New System.Drawing.Point(25, 405)
        Me.pnlMonthBusiness.Name = "pnlMonthBusiness"
        Me.pnlMonthBusiness.Size = New System.Drawing.Size(705, 100)
        Me.pnlMonthBusiness.TabIndex = 104
        '
        'lblAverageSaleTotal
        '
        Me.lblAverageSaleTotal.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAverageSaleTotal.ForeColor = System.Drawing.Color.Teal
        Me.lblAverageSaleTotal.Location = New System.Drawing.Point(538, 6)
        Me.lblAverageSaleTotal.Name = "lblAverageSaleTotal"
        Me.lblAverageSaleTotal.Size = New System.Drawing.Size(89, 23)
        Me.lblAverageSaleTotal.TabIndex = 0
        Me.lblAverageSaleTotal.Text = " "
        Me.lblAverageSaleTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAverageSaleTotal.Visible = False
        '
        'dgvAverageSale
        '
        Me.dgvAverageSale.AllowUserToAddRows = False
        Me.dgvAverageSale.AllowUserToDeleteRows = False
        Me.dgvAverageSale.AllowUserToResizeColumns = False
        Me.dgvAverageSale.AllowUserToResizeRows = False
        Me.dgvAverageSale.BackgroundColor = System.Drawing.Color.White
        Me.dgvAverageSale.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvAverageSale.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvAverageSale.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvAverageSale.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvAverageSale.ColumnHeadersVisible = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvAverageSale.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvAverageSale.Enabled = False
        Me.dgvAverageSale.EnableHeadersVisualStyles = False
        Me.dgvAverageSale.Location = New System.Drawing.Point(17, 48)
        Me.dgvAverageSale.MultiSelect = False
        Me.dgvAverageSale.Name = "dgvAverageSale"
        Me.dgvAverageSale.ReadOnly = True
        Me.dgvAverageSale.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvAverageSale.RowHeadersVisible = False
        Me.dgvAverageSale.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvAverageSale.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.dgvAverageSale.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.ForestGreen
        Me.dgvAverageSale.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvAverageSale.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAverageSale.Size = New System.Drawing.Size(671, 31)
        Me.dgvAverageSale.TabIndex = 2
        Me.dgvAverageSale.TabStop = False
        '
        'pnlFilter
        '
        Me.pnlFilter.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlFilter.Controls.Add(Me.rbSubGroup)
        Me.pnlFilter.Controls.Add(Me.rbGroup)
        Me.pnlFilter.Controls.Add(Me.lblFromDate)
        Me.pnlFilter.Controls.Add(Me.lblToDate)
        Me.pnlFilter.Controls.Add(Me.lblDateTitle)
        Me.pnlFilter.Controls.Add(Me.chklSection)
        Me.pnlFilter.Location = New System.Drawing.Point(743, 80)
        Me.pnlFilter.Name = "pnlFilter"
        Me.pnlFilter.Size = New System.Drawing.Size(257, 425)
        Me.pnlFilter.TabIndex = 111
        '
        'rbSubGroup
        '
        Me.rbSubGroup.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbSubGroup.BackColor = System.Drawing.Color.DarkOliveGreen
        Me.rbSubGroup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbSubGroup.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbSubGroup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbSubGroup.ForeColor = System.Drawing.Color.White
        Me.rbSubGroup.Location = New System.Drawing.Point(131, 354)
        Me.rbSubGroup.Name = "rbSubGroup"
        Me.rbSubGroup.Size = New System.Drawing.Size(110, 50)
        Me.rbSubGroup.TabIndex = 5
        Me.rbSubGroup.Text = "&Club Group"
        Me.rbSubGroup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbSubGroup.UseVisualStyleBackColor = False
        '
        'rbGroup
        '
        Me.rbGroup.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbGroup.BackColor = System.Drawing.Color.Chartreuse
        Me.rbGroup.Checked = True
        Me.rbGroup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbGroup.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rbGroup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbGroup.Location = New System.Drawing.Point(15, 354)
        Me.rbGroup.Name = "rbGroup"
        Me.rbGroup.Size = New System.Drawing.Size(110, 50)
        Me.rbGroup.TabIndex = 4
        Me.rbGroup.TabStop = True
        Me.rbGroup.Text = "&Group"
        Me.rbGroup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbGroup.UseVisualStyleBackColor = False
        '
        'lblFromDate
        '
        Me.lblFromDate.BackColor = System.Drawing.Color.White
        Me.lblFromDate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFromDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFromDate.ForeColor = System.Drawing.Color.Black
        Me.lblFromDate.Location = New System.Drawing.Point(15, 53)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(110, 24)
        Me.lblFromDate.TabIndex = 1
        Me.lblFromDate.Text = "..."
        Me.lblFromDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblToDate
        '
        Me.lblToDate.BackColor = System.Drawing.Color.White
        Me.lblToDate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblToDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToDate.ForeColor = System.Drawing.Color.Black
        Me.lblToDate.Location = New System.Drawing.Point(131, 53)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(110, 24)
        Me.lblToDate.TabIndex = 2
        Me.lblToDate.Text = "..."
        Me.lblToDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDateTitle
        '
        Me.lblDateTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateTitle.ForeColor = System.Drawing.Color.Black
        Me.lblDateTitle.Location = New System.Drawing.Point(15, 14)
        Me.lblDateTitle.Name = "lblDateTitle"
        Me.lblDateTitle.Size = New System.Drawing.Size(226, 24)
        Me.lblDateTitle.TabIndex = 0
        Me.lblDateTitle.Text = "SALES ANALYSIS &BETWEEN"
        Me.lblDateTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chklSection
        '
        Me.chklSection.BackColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.chklSection.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.chklSection.CheckOnClick = True
        Me.chklSection.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chklSection.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chklSection.FormattingEnabled = True
        Me.chklSection.Location = New System.Drawing.Point(15, 96)
        Me.chklSection.Name = "chklSection"
        Me.chklSection.Size = New System.Drawing.Size(226, 200)
        Me.chklSection.TabIndex = 3
        '
        'pnlYestardayBuisness
        '
        Me.pnlYestardayBuisness.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlYestardayBuisness.Controls.Add(Me.dgvTotalBusinessBetween)
        Me.pnlYestardayBuisness.Controls.Add(Me.lblTotalSaleCaption)
        Me.pnlYestardayBuisness.Location = New System.Drawing.Point(25, 292)
        Me.pnlYestardayBuisness.Name = "pnlYestardayBuisness"
        Me.pnlYestardayBuisness.Size = New System.Drawing.Size(705, 100)
        Me.pnlYestardayBuisness.TabIndex = 112
        '
        'dgvTotalBusinessBetween
        '
        Me.dgvTotalBusinessBetween.AllowUserToAddRows = False
        Me.dgvTotalBusinessBetween.AllowUserToDeleteRows = False
        Me.dgvTotalBusinessBetween.AllowUserToResizeColumns = False
        Me.dgvTotalBusinessBetween.AllowUserToResizeRows = False
        Me.dgvTotalBusinessBetween.BackgroundColor = System.Drawing.Color.White
        Me.dgvTotalBusinessBetween.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvTotalBusinessBetween.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvTotalBusinessBetween.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvTotalBusinessBetween.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvTotalBusinessBetween.ColumnHeadersVisible = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTotalBusinessBetween.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvTotalBusinessBetween.Enabled = False
        Me.dgvTotalBusinessBetween.EnableHeadersVisualStyles = False
        Me.dgvTotalBusinessBetween.Location = New System.Drawing.Point(17, 48)
        Me.dgvTotalBusinessBetween.MultiSelect = False
        Me.dgvTotalBusinessBetween.Name = "dgvTotalBusinessBetween"
        Me.dgvTotalBusinessBetween.ReadOnly = True
        Me.dgvTotalBusinessBetween.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvTotalBusinessBetween.RowHeadersVisible = False
        Me.dgvTotalBusinessBetween.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvTotalBusinessBetween.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.dgvTotalBusinessBetween.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.RoyalBlue
        Me.dgvTotalBusinessBetween.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvTotalBusinessBetween.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTotalBusinessBetween.Size = New System.Drawing.Size(671, 31)
        Me.dgvTotalBusinessBetween.TabIndex = 1
        Me.dgvTotalBusinessBetween.TabStop = False
        '
        'pnlTodaysBusiness
        '
        Me.pnlTodaysBusiness.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTodaysBusiness.Controls.Add(Me.lblNavigateNext)
        Me.pnlTodaysBusiness.Controls.Add(Me.lblNavigatePrevious)
        Me.pnlTodaysBusiness.Controls.Add(Me.lblTodaysBusinessDateCaption)
        Me.pnlTodaysBusiness.Controls.Add(Me.dgvTodaysBusiness)
        Me.pnlTodaysBusiness.Controls.Add(Me.lblTodaysPercentage)
        Me.pnlTodaysBusiness.Location = New System.Drawing.Point(25, 80)
        Me.pnlTodaysBusiness.Name = "pnlTodaysBusiness"
        Me.pnlTodaysBusiness.Size = New System.Drawing.Size(705, 199)
        Me.pnlTodaysBusiness.TabIndex = 113
        '
        'lblNavigateNext
        '
        Me.lblNavigateNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNavigateNext.Font = New System.Drawing.Font("Webdings", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblNavigateNext.Location = New System.Drawing.Point(652, 154)
        Me.lblNavigateNext.Name = "lblNavigateNext"
        Me.lblNavigateNext.Size = New System.Drawing.Size(37, 38)
        Me.lblNavigateNext.TabIndex = 3
        Me.lblNavigateNext.Text = "4"
        Me.lblNavigateNext.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNavigatePrevious
        '
        Me.lblNavigatePrevious.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNavigatePrevious.Font = New System.Drawing.Font("Webdings", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.lblNavigatePrevious.Location = New System.Drawing.Point(16, 154)
        Me.lblNavigatePrevious.Name = "lblNavigatePrevious"
        Me.lblNavigatePrevious.Size = New System.Drawing.Size(37, 38)
        Me.lblNavigatePrevious.TabIndex = 2
        Me.lblNavigatePrevious.Text = "3"
        Me.lblNavigatePrevious.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTodaysBusinessDateCaption
        '
        Me.lblTodaysBusinessDateCaption.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTodaysBusinessDateCaption.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTodaysBusinessDateCaption.ForeColor = System.Drawing.Color.Black
        Me.lblTodaysBusinessDateCaption.Location = New System.Drawing.Point(16, 29)
        Me.lblTodaysBusinessDateCaption.Name = "lblTodaysBusinessDateCaption"
        Me.lblTodaysBusinessDateCaption.Size = New System.Drawing.Size(501, 24)
        Me.lblTodaysBusinessDateCaption.TabIndex = 0
        Me.lblTodaysBusinessDateCaption.Text = "..."
        Me.lblTodaysBusinessDateCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvTodaysBusiness
        '
        Me.dgvTodaysBusiness.AllowUserToAddRows = False
        Me.dgvTodaysBusiness.AllowUserToDeleteRows = False
        Me.dgvTodaysBusiness.AllowUserToResizeColumns = False
        Me.dgvTodaysBusiness.AllowUserToResizeRows = False
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvTodaysBusiness.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvTodaysBusiness.BackgroundColor = System.Drawing.Color.White
        Me.dgvTodaysBusiness.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvTodaysBusiness.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvTodaysBusiness.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.ActiveBorder
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTodaysBusiness.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvTodaysBusiness.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTodaysBusiness.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgvTodaysBusiness.Enabled = False
        Me.dgvTodaysBusiness.EnableHeadersVisualStyles = False
        Me.dgvTodaysBusiness.GridColor = System.Drawing.Color.LavenderBlush
        Me.dgvTodaysBusiness.Location = New System.Drawing.Point(16, 59)
        Me.dgvTodaysBusiness.MultiSelect = False
        Me.dgvTodaysBusiness.Name = "dgvTodaysBusiness"
        Me.dgvTodaysBusiness.ReadOnly = True
        Me.dgvTodaysBusiness.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.GreenYellow
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTodaysBusiness.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvTodaysBusiness.RowHeadersVisible = False
        Me.dgvTodaysBusiness.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvTodaysBusiness.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.dgvTodaysBusiness.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.dgvTodaysBusiness.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgvTodaysBusiness.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTodaysBusiness.Size = New System.Drawing.Size(671, 92)
        Me.dgvTodaysBusiness.TabIndex = 1
        Me.dgvTodaysBusiness.TabStop = False
        '
        'lblTodaysPercentage
        '
        Me.lblTodaysPercentage.BackColor = System.Drawing.Color.Transparent
        Me.lblTodaysPercentage.Font = New System.Drawing.Font("Arial", 15.75!)
        Me.lblTodaysPercentage.ForeColor = System.Drawing.Color.Red
        Me.lblTodaysPercentage.Location = New System.Drawing.Point(537, 16)
        Me.lblTodaysPercentage.Name = "lblTodaysPercentage"
        Me.lblTodaysPercentage.Size = New System.Drawing.Size(152, 24)
        Me.lblTodaysPercentage.TabIndex = 1
        Me.lblTodaysPercentage.Text = "100%"
        Me.lblTodaysPercentage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tmrAnalysis
        '
        Me.tmrAnalysis.Interval = 180000
        '
        'AnalysisDashboard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 740)
        Me.Controls.Add(Me.pnlTodaysBusiness)
        Me.Controls.Add(Me.pnlYestardayBuisness)
        Me.Controls.Add(Me.pnlFilter)
        Me.Controls.Add(Me.pnlMonthBusiness)
        Me.Controls.Add(Me.pnlAnalysisGraph)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.pnlFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "AnalysisDashboard"
        Me.Text = "Analysis"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.cmsAnalysis.ResumeLayout(False)
        Me.pnlFooter.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAnalysisGraph.ResumeLayout(False)
        Me.pnlMonthBusiness.ResumeLayout(False)
        CType(Me.dgvAverageSale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFilter.ResumeLayout(False)
        Me.pnlYestardayBuisness.ResumeLayout(False)
        CType(Me.dgvTotalBusinessBetween, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTodaysBusiness.ResumeLayout(False)
        CType(Me.dgvTodaysBusiness, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents ttAnalysis As System.Windows.Forms.ToolTip
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents lblCollectonReport As System.Windows.Forms.Label
    Friend WithEvents lblSaleReport As System.Windows.Forms.Label
    Friend WithEvents lblExit As System.Windows.Forms.Label
    Friend WithEvents lblCashierReport As System.Windows.Forms.Label
    Friend WithEvents lblGuestReport As System.Windows.Forms.Label
    Friend WithEvents lblOrderTicketReport As System.Windows.Forms.Label
    Friend WithEvents lblPermitReport As System.Windows.Forms.Label
    Friend WithEvents lblMenuEngineering As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblGraph As System.Windows.Forms.Label
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents pnlAnalysisGraph As System.Windows.Forms.Panel
    Friend WithEvents lblNonChargeableAmount As System.Windows.Forms.Label
    Friend WithEvents lblNetPayAmount As System.Windows.Forms.Label
    Friend WithEvents lblNonChargeableAmountCaption As System.Windows.Forms.Label
    Friend WithEvents lblNetPayAmountCaption As System.Windows.Forms.Label
    Friend WithEvents lblDiscount As System.Windows.Forms.Label
    Friend WithEvents lblServiceTax As System.Windows.Forms.Label
    Friend WithEvents lblDiscountAmountCaption As System.Windows.Forms.Label
    Friend WithEvents lblServiceCharge As System.Windows.Forms.Label
    Friend WithEvents lblVat As System.Windows.Forms.Label
    Friend WithEvents lblServiceTaxCaption As System.Windows.Forms.Label
    Friend WithEvents lblServiceCharges As System.Windows.Forms.Label
    Friend WithEvents lblInvoiceCaption As System.Windows.Forms.Label
    Friend WithEvents lblVatCaption As System.Windows.Forms.Label
    Friend WithEvents lblInvoiceAmount As System.Windows.Forms.Label
    Friend WithEvents pnlMonthBusiness As System.Windows.Forms.Panel
    Friend WithEvents lblAverageSaleTotal As System.Windows.Forms.Label
    Friend WithEvents dgvAverageSale As System.Windows.Forms.DataGridView
    Friend WithEvents lblAverage As System.Windows.Forms.Label
    Friend WithEvents pnlFilter As System.Windows.Forms.Panel
    Friend WithEvents rbSubGroup As System.Windows.Forms.RadioButton
    Friend WithEvents rbGroup As System.Windows.Forms.RadioButton
    Friend WithEvents lblFromDate As System.Windows.Forms.Label
    Friend WithEvents lblToDate As System.Windows.Forms.Label
    Friend WithEvents lblDateTitle As System.Windows.Forms.Label
    Friend WithEvents chklSection As System.Windows.Forms.CheckedListBox
    Friend WithEvents pnlYestardayBuisness As System.Windows.Forms.Panel
    Friend WithEvents dgvTotalBusinessBetween As System.Windows.Forms.DataGridView
    Friend WithEvents lblTotalSaleCaption As System.Windows.Forms.Label
    Friend WithEvents pnlTodaysBusiness As System.Windows.Forms.Panel
    Friend WithEvents lblTodaysBusinessDateCaption As System.Windows.Forms.Label
    Friend WithEvents dgvTodaysBusiness As System.Windows.Forms.DataGridView
    Friend WithEvents lblTodaysPercentage As System.Windows.Forms.Label
    Friend WithEvents lblNavigatePrevious As System.Windows.Forms.Label
    Friend WithEvents lblNavigateNext As System.Windows.Forms.Label
    Friend WithEvents lblRefresh As System.Windows.Forms.Label
    Friend WithEvents tmrAnalysis As System.Windows.Forms.Timer
    Friend WithEvents cmsAnalysis As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmSetRefreshTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblRoundingDifference As System.Windows.Forms.Label
End Class
