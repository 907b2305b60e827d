<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPublish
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPublish))
        Me.pnlFooter = New System.Windows.Forms.Panel
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblSettings = New System.Windows.Forms.Label
        Me.lblPublish = New System.Windows.Forms.Label
        Me.lblExit = New System.Windows.Forms.Label
        Me.pnlPublish = New System.Windows.Forms.Panel
        Me.lblLastPublishCaption = New System.Windows.Forms.Label
        Me.lblLastPublishDate = New System.Windows.Forms.Label
        Me.lblCaption = New System.Windows.Forms.Label
        Me.dtpTime = New System.Windows.Forms.DateTimePicker
        Me.lblToDate = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.ttPublish = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlFooter.SuspendLayout()
        Me.pnlPublish.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFooter
        '
        Me.pnlFooter.BackColor = System.Drawing.Color.Transparent
        Me.pnlFooter.Controls.Add(Me.lblStatus)
        Me.pnlFooter.Controls.Add(Me.lblSettings)
        Me.pnlFooter.Controls.Add(Me.lblPublish)
        Me.pnlFooter.Controls.Add(Me.lblExit)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 267)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(429, 70)
        Me.pnlFooter.TabIndex = 9
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Green
        Me.lblStatus.Location = New System.Drawing.Point(69, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(222, 70)
        Me.lblStatus.TabIndex = 6
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSettings
        '
        Me.lblSettings.BackColor = System.Drawing.Color.Transparent
        Me.lblSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSettings.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSettings.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblSettings.Image = My.Resources.Resources.Configuration
        Me.lblSettings.Location = New System.Drawing.Point(291, 0)
        Me.lblSettings.Name = "lblSettings"
        Me.lblSettings.Size = New System.Drawing.Size(69, 70)
        Me.lblSettings.TabIndex = 8
        Me.lblSettings.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPublish.SetToolTip(Me.lblSettings, "Publish Data [Ctrl + Enter]")
        '
        'lblPublish
        '
        Me.lblPublish.BackColor = System.Drawing.Color.Transparent
        Me.lblPublish.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPublish.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblPublish.Enabled = False
        Me.lblPublish.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblPublish.Image = My.Resources.Resources.Select2
        Me.lblPublish.Location = New System.Drawing.Point(360, 0)
        Me.lblPublish.Name = "lblPublish"
        Me.lblPublish.Size = New System.Drawing.Size(69, 70)
        Me.lblPublish.TabIndex = 7
        Me.lblPublish.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPublish.SetToolTip(Me.lblPublish, "Publish Data [Ctrl + Enter]")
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
        Me.lblExit.TabIndex = 3
        Me.lblExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPublish.SetToolTip(Me.lblExit, "Exit [Esc]")
        '
        'pnlPublish
        '
        Me.pnlPublish.Controls.Add(Me.lblLastPublishCaption)
        Me.pnlPublish.Controls.Add(Me.lblLastPublishDate)
        Me.pnlPublish.Controls.Add(Me.lblCaption)
        Me.pnlPublish.Controls.Add(Me.dtpTime)
        Me.pnlPublish.Controls.Add(Me.lblToDate)
        Me.pnlPublish.Location = New System.Drawing.Point(12, 70)
        Me.pnlPublish.Name = "pnlPublish"
        Me.pnlPublish.Size = New System.Drawing.Size(407, 175)
        Me.pnlPublish.TabIndex = 10
        '
        'lblLastPublishCaption
        '
        Me.lblLastPublishCaption.BackColor = System.Drawing.Color.White
        Me.lblLastPublishCaption.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLastPublishCaption.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastPublishCaption.ForeColor = System.Drawing.Color.Black
        Me.lblLastPublishCaption.Location = New System.Drawing.Point(83, 43)
        Me.lblLastPublishCaption.Name = "lblLastPublishCaption"
        Me.lblLastPublishCaption.Size = New System.Drawing.Size(241, 30)
        Me.lblLastPublishCaption.TabIndex = 8
        Me.lblLastPublishCaption.Text = "Connect"
        Me.lblLastPublishCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLastPublishDate
        '
        Me.lblLastPublishDate.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastPublishDate.Location = New System.Drawing.Point(83, 20)
        Me.lblLastPublishDate.Name = "lblLastPublishDate"
        Me.lblLastPublishDate.Size = New System.Drawing.Size(140, 23)
        Me.lblLastPublishDate.TabIndex = 7
        Me.lblLastPublishDate.Text = "Last Publish Date"
        Me.lblLastPublishDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCaption
        '
        Me.lblCaption.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaption.Location = New System.Drawing.Point(83, 97)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(140, 23)
        Me.lblCaption.TabIndex = 6
        Me.lblCaption.Text = "Publish Data Up to"
        Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpTime
        '
        Me.dtpTime.CustomFormat = "HH:mm:ss"
        Me.dtpTime.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTime.Location = New System.Drawing.Point(239, 120)
        Me.dtpTime.Name = "dtpTime"
        Me.dtpTime.ShowUpDown = True
        Me.dtpTime.Size = New System.Drawing.Size(85, 31)
        Me.dtpTime.TabIndex = 5
        '
        'lblToDate
        '
        Me.lblToDate.BackColor = System.Drawing.Color.White
        Me.lblToDate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblToDate.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblToDate.ForeColor = System.Drawing.Color.Black
        Me.lblToDate.Location = New System.Drawing.Point(83, 120)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(150, 30)
        Me.lblToDate.TabIndex = 4
        Me.lblToDate.Text = "..."
        Me.lblToDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttPublish.SetToolTip(Me.lblToDate, "Modify Date [Ctrl + 1]")
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(12, 23)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(407, 23)
        Me.lblTitle.TabIndex = 11
        Me.lblTitle.Text = "Publish to DordeRo MIS"
        Me.ttPublish.SetToolTip(Me.lblTitle, "Connect DordeRo MIS Database")
        '
        'ttPublish
        '
        Me.ttPublish.IsBalloon = True
        '
        'frmPublish
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(429, 337)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.pnlPublish)
        Me.Controls.Add(Me.pnlFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPublish"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Publish to DordeRo MIS"
        Me.pnlFooter.ResumeLayout(False)
        Me.pnlPublish.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlFooter As System.Windows.Forms.Panel
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblExit As System.Windows.Forms.Label
    Friend WithEvents pnlPublish As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblToDate As System.Windows.Forms.Label
    Friend WithEvents dtpTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblPublish As System.Windows.Forms.Label
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents ttPublish As System.Windows.Forms.ToolTip
    Friend WithEvents lblLastPublishCaption As System.Windows.Forms.Label
    Friend WithEvents lblLastPublishDate As System.Windows.Forms.Label
    Friend WithEvents lblSettings As System.Windows.Forms.Label
End Class
