<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SectionFloorLayout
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SectionFloorLayout))
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblNext = New System.Windows.Forms.Label()
        Me.pnlSpace2 = New System.Windows.Forms.Panel()
        Me.ttLayout = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblExit = New System.Windows.Forms.Label()
        Me.pnlLayout = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblPrevious = New System.Windows.Forms.Label()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.pnlSpace3 = New System.Windows.Forms.Panel()
        Me.pnlFooter = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtSelectSalePoint = New System.Windows.Forms.TextBox()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFooter.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Red
        Me.lblStatus.Location = New System.Drawing.Point(70, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(803, 70)
        Me.lblStatus.TabIndex = 6
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNext
        '
        Me.lblNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblNext.Image = My.Resources.Resources.navigate_right
        Me.lblNext.Location = New System.Drawing.Point(853, 0)
        Me.lblNext.Name = "lblNext"
        Me.lblNext.Size = New System.Drawing.Size(65, 80)
        Me.lblNext.TabIndex = 3
        Me.lblNext.Tag = "1"
        '
        'pnlSpace2
        '
        Me.pnlSpace2.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpace2.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSpace2.Location = New System.Drawing.Point(0, 80)
        Me.pnlSpace2.Name = "pnlSpace2"
        Me.pnlSpace2.Size = New System.Drawing.Size(25, 590)
        Me.pnlSpace2.TabIndex = 10
        '
        'ttLayout
        '
        Me.ttLayout.IsBalloon = True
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
        Me.lblExit.TabIndex = 2
        Me.lblExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttLayout.SetToolTip(Me.lblExit, "Exit [Esc]")
        '
        'pnlLayout
        '
        Me.pnlLayout.BackColor = System.Drawing.Color.White
        Me.pnlLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLayout.Location = New System.Drawing.Point(0, 80)
        Me.pnlLayout.Name = "pnlLayout"
        Me.pnlLayout.Size = New System.Drawing.Size(993, 590)
        Me.pnlLayout.TabIndex = 11
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(65, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(788, 80)
        Me.lblTitle.TabIndex = 2
        Me.lblTitle.Text = "Select Section"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPrevious
        '
        Me.lblPrevious.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPrevious.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPrevious.Image = My.Resources.Resources.navigate_left
        Me.lblPrevious.Location = New System.Drawing.Point(0, 0)
        Me.lblPrevious.Name = "lblPrevious"
        Me.lblPrevious.Size = New System.Drawing.Size(65, 80)
        Me.lblPrevious.TabIndex = 4
        Me.lblPrevious.Tag = "-1"
        '
        'picLogo
        '
        Me.picLogo.Dock = System.Windows.Forms.DockStyle.Right
        Me.picLogo.Location = New System.Drawing.Point(918, 0)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(100, 80)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picLogo.TabIndex = 1
        Me.picLogo.TabStop = False
        '
        'pnlSpace3
        '
        Me.pnlSpace3.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpace3.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpace3.Location = New System.Drawing.Point(993, 80)
        Me.pnlSpace3.Name = "pnlSpace3"
        Me.pnlSpace3.Size = New System.Drawing.Size(25, 590)
        Me.pnlSpace3.TabIndex = 12
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.Transparent
        Me.pnlFooter.Controls.Add(Me.lblStatus)
        Me.pnlFooter.Controls.Add(Me.Panel2)
        Me.pnlFooter.Controls.Add(Me.lblExit)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 670)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(1018, 70)
        Me.pnlFooter.TabIndex = 13
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtSelectSalePoint)
        Me.Panel2.Controls.Add(Me.lblSearch)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(873, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(145, 70)
        Me.Panel2.TabIndex = 8
        '
        'txtSelectSalePoint
        '
        Me.txtSelectSalePoint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSelectSalePoint.Font = New System.Drawing.Font("Arial Narrow", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSelectSalePoint.Location = New System.Drawing.Point(11, 19)
        Me.txtSelectSalePoint.MaxLength = 30
        Me.txtSelectSalePoint.Name = "txtSelectSalePoint"
        Me.txtSelectSalePoint.Size = New System.Drawing.Size(58, 29)
        Me.txtSelectSalePoint.TabIndex = 7
        '
        'lblSearch
        '
        Me.lblSearch.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSearch.Image = My.Resources.Resources.Find
        Me.lblSearch.Location = New System.Drawing.Point(75, 0)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(70, 70)
        Me.lblSearch.TabIndex = 8
        Me.lblSearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.lblTitle)
        Me.Panel1.Controls.Add(Me.lblPrevious)
        Me.Panel1.Controls.Add(Me.lblNext)
        Me.Panel1.Controls.Add(Me.picLogo)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1018, 80)
        Me.Panel1.TabIndex = 14
        '
        'SectionFloorLayout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 740)
        Me.Controls.Add(Me.pnlSpace2)
        Me.Controls.Add(Me.pnlLayout)
        Me.Controls.Add(Me.pnlSpace3)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "SectionFloorLayout"
        Me.Text = "Floor Layout"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFooter.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblNext As System.Windows.Forms.Label
    Friend WithEvents pnlSpace2 As System.Windows.Forms.Panel
    Friend WithEvents ttLayout As System.Windows.Forms.ToolTip
    Friend WithEvents lblExit As System.Windows.Forms.Label
    Friend WithEvents pnlLayout As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblPrevious As System.Windows.Forms.Label
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents pnlSpace3 As System.Windows.Forms.Panel
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtSelectSalePoint As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblSearch As System.Windows.Forms.Label
End Class
