<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LayoutDesigner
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LayoutDesigner))
        Me.pnlToolBox = New System.Windows.Forms.Panel
        Me.lblLayOutSize = New System.Windows.Forms.Label
        Me.lblBlank = New System.Windows.Forms.Label
        Me.lblTable = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblCN = New System.Windows.Forms.Label
        Me.lblCE = New System.Windows.Forms.Label
        Me.lblCW = New System.Windows.Forms.Label
        Me.lblCS = New System.Windows.Forms.Label
        Me.lblSalePointTitle = New System.Windows.Forms.Label
        Me.pnlSpace1 = New System.Windows.Forms.Panel
        Me.pnlSpace2 = New System.Windows.Forms.Panel
        Me.pnlLayout = New System.Windows.Forms.Panel
        Me.ttLayout = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblUpdate = New System.Windows.Forms.Label
        Me.lblExit = New System.Windows.Forms.Label
        Me.lblClearLayout = New System.Windows.Forms.Label
        Me.pnlSpace3 = New System.Windows.Forms.Panel
        Me.pnlFooter = New System.Windows.Forms.Panel
        Me.lblStatus = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblPrevious = New System.Windows.Forms.Label
        Me.lblNext = New System.Windows.Forms.Label
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.pnlToolBox.SuspendLayout()
        Me.pnlFooter.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlToolBox
        '
        Me.pnlToolBox.BackColor = System.Drawing.Color.Transparent
        Me.pnlToolBox.Controls.Add(Me.lblLayOutSize)
        Me.pnlToolBox.Controls.Add(Me.lblBlank)
        Me.pnlToolBox.Controls.Add(Me.lblTable)
        Me.pnlToolBox.Controls.Add(Me.Label2)
        Me.pnlToolBox.Controls.Add(Me.lblCN)
        Me.pnlToolBox.Controls.Add(Me.lblCE)
        Me.pnlToolBox.Controls.Add(Me.lblCW)
        Me.pnlToolBox.Controls.Add(Me.lblCS)
        Me.pnlToolBox.Controls.Add(Me.lblSalePointTitle)
        Me.pnlToolBox.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlToolBox.Location = New System.Drawing.Point(943, 80)
        Me.pnlToolBox.Name = "pnlToolBox"
        Me.pnlToolBox.Size = New System.Drawing.Size(50, 590)
        Me.pnlToolBox.TabIndex = 0
        '
        'lblLayOutSize
        '
        Me.lblLayOutSize.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblLayOutSize.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLayOutSize.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblLayOutSize.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayOutSize.ForeColor = System.Drawing.Color.White
        Me.lblLayOutSize.Location = New System.Drawing.Point(0, 565)
        Me.lblLayOutSize.Name = "lblLayOutSize"
        Me.lblLayOutSize.Size = New System.Drawing.Size(50, 25)
        Me.lblLayOutSize.TabIndex = 8
        Me.lblLayOutSize.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBlank
        '
        Me.lblBlank.BackColor = System.Drawing.Color.White
        Me.lblBlank.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblBlank.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBlank.Location = New System.Drawing.Point(0, 350)
        Me.lblBlank.Name = "lblBlank"
        Me.lblBlank.Size = New System.Drawing.Size(50, 50)
        Me.lblBlank.TabIndex = 7
        Me.lblBlank.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTable
        '
        Me.lblTable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTable.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTable.Image = My.Resources.Resources.TBL
        Me.lblTable.Location = New System.Drawing.Point(0, 300)
        Me.lblTable.Name = "lblTable"
        Me.lblTable.Size = New System.Drawing.Size(50, 50)
        Me.lblTable.TabIndex = 6
        Me.lblTable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Location = New System.Drawing.Point(0, 250)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 50)
        Me.Label2.TabIndex = 5
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCN
        '
        Me.lblCN.BackColor = System.Drawing.Color.White
        Me.lblCN.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCN.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCN.Image = My.Resources.Resources.CN
        Me.lblCN.Location = New System.Drawing.Point(0, 200)
        Me.lblCN.Name = "lblCN"
        Me.lblCN.Size = New System.Drawing.Size(50, 50)
        Me.lblCN.TabIndex = 3
        Me.lblCN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCE
        '
        Me.lblCE.BackColor = System.Drawing.Color.White
        Me.lblCE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCE.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCE.Image = My.Resources.Resources.CE
        Me.lblCE.Location = New System.Drawing.Point(0, 150)
        Me.lblCE.Name = "lblCE"
        Me.lblCE.Size = New System.Drawing.Size(50, 50)
        Me.lblCE.TabIndex = 2
        Me.lblCE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCW
        '
        Me.lblCW.BackColor = System.Drawing.Color.White
        Me.lblCW.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCW.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCW.Image = My.Resources.Resources.CW
        Me.lblCW.Location = New System.Drawing.Point(0, 100)
        Me.lblCW.Name = "lblCW"
        Me.lblCW.Size = New System.Drawing.Size(50, 50)
        Me.lblCW.TabIndex = 1
        Me.lblCW.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCS
        '
        Me.lblCS.BackColor = System.Drawing.Color.White
        Me.lblCS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCS.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCS.Image = My.Resources.Resources.CS
        Me.lblCS.Location = New System.Drawing.Point(0, 50)
        Me.lblCS.Name = "lblCS"
        Me.lblCS.Size = New System.Drawing.Size(50, 50)
        Me.lblCS.TabIndex = 0
        Me.lblCS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSalePointTitle
        '
        Me.lblSalePointTitle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSalePointTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSalePointTitle.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSalePointTitle.ForeColor = System.Drawing.Color.White
        Me.lblSalePointTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblSalePointTitle.Name = "lblSalePointTitle"
        Me.lblSalePointTitle.Size = New System.Drawing.Size(50, 50)
        Me.lblSalePointTitle.TabIndex = 4
        Me.lblSalePointTitle.Text = "XX"
        Me.lblSalePointTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSpace1
        '
        Me.pnlSpace1.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpace1.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpace1.Location = New System.Drawing.Point(918, 80)
        Me.pnlSpace1.Name = "pnlSpace1"
        Me.pnlSpace1.Size = New System.Drawing.Size(25, 590)
        Me.pnlSpace1.TabIndex = 1
        '
        'pnlSpace2
        '
        Me.pnlSpace2.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpace2.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSpace2.Location = New System.Drawing.Point(0, 80)
        Me.pnlSpace2.Name = "pnlSpace2"
        Me.pnlSpace2.Size = New System.Drawing.Size(25, 590)
        Me.pnlSpace2.TabIndex = 2
        '
        'pnlLayout
        '
        Me.pnlLayout.BackColor = System.Drawing.Color.White
        Me.pnlLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLayout.Location = New System.Drawing.Point(0, 80)
        Me.pnlLayout.Name = "pnlLayout"
        Me.pnlLayout.Size = New System.Drawing.Size(918, 590)
        Me.pnlLayout.TabIndex = 3
        '
        'ttLayout
        '
        Me.ttLayout.IsBalloon = True
        '
        'lblUpdate
        '
        Me.lblUpdate.BackColor = System.Drawing.Color.Transparent
        Me.lblUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblUpdate.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblUpdate.Image = My.Resources.Resources.Update
        Me.lblUpdate.Location = New System.Drawing.Point(878, 0)
        Me.lblUpdate.Name = "lblUpdate"
        Me.lblUpdate.Size = New System.Drawing.Size(70, 70)
        Me.lblUpdate.TabIndex = 7
        Me.lblUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttLayout.SetToolTip(Me.lblUpdate, "Update [Ctrl + S]")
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
        'lblClearLayout
        '
        Me.lblClearLayout.BackColor = System.Drawing.Color.Transparent
        Me.lblClearLayout.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblClearLayout.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblClearLayout.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblClearLayout.Image = My.Resources.Resources.Remove
        Me.lblClearLayout.Location = New System.Drawing.Point(948, 0)
        Me.lblClearLayout.Name = "lblClearLayout"
        Me.lblClearLayout.Size = New System.Drawing.Size(70, 70)
        Me.lblClearLayout.TabIndex = 8
        Me.lblClearLayout.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttLayout.SetToolTip(Me.lblClearLayout, "Clear [Ctrl +D]")
        '
        'pnlSpace3
        '
        Me.pnlSpace3.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpace3.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpace3.Location = New System.Drawing.Point(993, 80)
        Me.pnlSpace3.Name = "pnlSpace3"
        Me.pnlSpace3.Size = New System.Drawing.Size(25, 590)
        Me.pnlSpace3.TabIndex = 4
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.Transparent
        Me.pnlFooter.Controls.Add(Me.lblStatus)
        Me.pnlFooter.Controls.Add(Me.lblUpdate)
        Me.pnlFooter.Controls.Add(Me.lblClearLayout)
        Me.pnlFooter.Controls.Add(Me.lblExit)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 670)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(1018, 70)
        Me.pnlFooter.TabIndex = 6
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Red
        Me.lblStatus.Location = New System.Drawing.Point(70, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(808, 70)
        Me.lblStatus.TabIndex = 6
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.Panel1.TabIndex = 7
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
        'LayoutDesigner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1018, 740)
        Me.Controls.Add(Me.pnlSpace2)
        Me.Controls.Add(Me.pnlLayout)
        Me.Controls.Add(Me.pnlSpace1)
        Me.Controls.Add(Me.pnlToolBox)
        Me.Controls.Add(Me.pnlSpace3)
        Me.Controls.Add(Me.pnlFooter)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "LayoutDesigner"
        Me.Text = "Floor Layout Designer"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnlToolBox.ResumeLayout(False)
        Me.pnlFooter.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlToolBox As System.Windows.Forms.Panel
    Friend WithEvents lblCS As System.Windows.Forms.Label
    Friend WithEvents lblCN As System.Windows.Forms.Label
    Friend WithEvents lblCE As System.Windows.Forms.Label
    Friend WithEvents lblCW As System.Windows.Forms.Label
    Friend WithEvents lblSalePointTitle As System.Windows.Forms.Label
    Friend WithEvents pnlSpace1 As System.Windows.Forms.Panel
    Friend WithEvents pnlSpace2 As System.Windows.Forms.Panel
    Friend WithEvents pnlLayout As System.Windows.Forms.Panel
    Friend WithEvents lblBlank As System.Windows.Forms.Label
    Friend WithEvents lblTable As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ttLayout As System.Windows.Forms.ToolTip
    Friend WithEvents pnlSpace3 As System.Windows.Forms.Panel
    Friend WithEvents lblLayOutSize As System.Windows.Forms.Label
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblExit As System.Windows.Forms.Label
    Friend WithEvents lblUpdate As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblPrevious As System.Windows.Forms.Label
    Friend WithEvents lblNext As System.Windows.Forms.Label
    Friend WithEvents lblClearLayout As System.Windows.Forms.Label
End Class
