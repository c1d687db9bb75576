<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnEditList = New System.Windows.Forms.Button()
        Me.btnBackupDownload = New System.Windows.Forms.Button()
        Me.btnDownload = New System.Windows.Forms.Button()
        Me.btnBackup = New System.Windows.Forms.Button()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.btnSelectNone = New System.Windows.Forms.Button()
        Me.btnSelectInverse = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.lvwWebsites = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageListStatus = New System.Windows.Forms.ImageList(Me.components)
        Me.cboGroups = New System.Windows.Forms.ComboBox()
        Me.btnAbout = New System.Windows.Forms.Button()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.White
        Me.btnExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExit.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnExit.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnExit.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit.Image = My.Resources.Resources.exit_48
        Me.btnExit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnExit.Location = New System.Drawing.Point(491, 359)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(75, 71)
        Me.btnExit.TabIndex = 11
        Me.btnExit.Text = "Exit"
        Me.btnExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnExit, "Exit WeBup.")
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'btnEditList
        '
        Me.btnEditList.BackColor = System.Drawing.Color.White
        Me.btnEditList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditList.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnEditList.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnEditList.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnEditList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditList.Image = My.Resources.Resources.settings_48
        Me.btnEditList.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnEditList.Location = New System.Drawing.Point(491, 35)
        Me.btnEditList.Name = "btnEditList"
        Me.btnEditList.Size = New System.Drawing.Size(75, 71)
        Me.btnEditList.TabIndex = 10
        Me.btnEditList.Text = "Edit"
        Me.btnEditList.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnEditList, "Edit web site list.")
        Me.btnEditList.UseVisualStyleBackColor = False
        '
        'btnBackupDownload
        '
        Me.btnBackupDownload.BackColor = System.Drawing.Color.White
        Me.btnBackupDownload.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBackupDownload.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnBackupDownload.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnBackupDownload.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnBackupDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBackupDownload.Image = My.Resources.Resources.backup_download
        Me.btnBackupDownload.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBackupDownload.Location = New System.Drawing.Point(491, 266)
        Me.btnBackupDownload.Name = "btnBackupDownload"
        Me.btnBackupDownload.Size = New System.Drawing.Size(75, 87)
        Me.btnBackupDownload.TabIndex = 9
        Me.btnBackupDownload.Text = "Backup &" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Download"
        Me.btnBackupDownload.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnBackupDownload, "Backup & download " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "selected web sites.")
        Me.btnBackupDownload.UseMnemonic = False
        Me.btnBackupDownload.UseVisualStyleBackColor = False
        '
        'btnDownload
        '
        Me.btnDownload.BackColor = System.Drawing.Color.White
        Me.btnDownload.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDownload.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnDownload.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnDownload.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDownload.Image = My.Resources.Resources.download_48
        Me.btnDownload.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDownload.Location = New System.Drawing.Point(491, 189)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(75, 71)
        Me.btnDownload.TabIndex = 8
        Me.btnDownload.Text = "Download"
        Me.btnDownload.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnDownload, "Download selected web sites.")
        Me.btnDownload.UseVisualStyleBackColor = False
        '
        'btnBackup
        '
        Me.btnBackup.BackColor = System.Drawing.Color.White
        Me.btnBackup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBackup.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnBackup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBackup.Image = My.Resources.Resources.backup_48
        Me.btnBackup.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBackup.Location = New System.Drawing.Point(491, 112)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(75, 71)
        Me.btnBackup.TabIndex = 3
        Me.btnBackup.Text = "Backup"
        Me.btnBackup.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnBackup, "Backup selected web sites.")
        Me.btnBackup.UseVisualStyleBackColor = False
        '
        'btnSelectAll
        '
        Me.btnSelectAll.BackColor = System.Drawing.Color.White
        Me.btnSelectAll.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnSelectAll.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnSelectAll.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnSelectAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelectAll.Image = My.Resources.Resources.apply
        Me.btnSelectAll.Location = New System.Drawing.Point(401, 6)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(24, 24)
        Me.btnSelectAll.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.btnSelectAll, "Select all.")
        Me.btnSelectAll.UseVisualStyleBackColor = False
        '
        'btnSelectNone
        '
        Me.btnSelectNone.BackColor = System.Drawing.Color.White
        Me.btnSelectNone.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnSelectNone.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnSelectNone.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnSelectNone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelectNone.Image = My.Resources.Resources.delete
        Me.btnSelectNone.Location = New System.Drawing.Point(461, 6)
        Me.btnSelectNone.Name = "btnSelectNone"
        Me.btnSelectNone.Size = New System.Drawing.Size(24, 24)
        Me.btnSelectNone.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.btnSelectNone, "Select none.")
        Me.btnSelectNone.UseVisualStyleBackColor = False
        '
        'btnSelectInverse
        '
        Me.btnSelectInverse.BackColor = System.Drawing.Color.White
        Me.btnSelectInverse.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnSelectInverse.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnSelectInverse.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnSelectInverse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelectInverse.Image = My.Resources.Resources.inverse
        Me.btnSelectInverse.Location = New System.Drawing.Point(431, 6)
        Me.btnSelectInverse.Name = "btnSelectInverse"
        Me.btnSelectInverse.Size = New System.Drawing.Size(24, 24)
        Me.btnSelectInverse.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.btnSelectInverse, "Select inverse.")
        Me.btnSelectInverse.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.White
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Image = My.Resources.Resources.cancel_48
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(491, 359)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 71)
        Me.btnCancel.TabIndex = 16
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnCancel, "Exit WeBup.")
        Me.btnCancel.UseVisualStyleBackColor = False
        Me.btnCancel.Visible = False
        '
        'btnRefresh
        '
        Me.btnRefresh.BackColor = System.Drawing.Color.White
        Me.btnRefresh.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnRefresh.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnRefresh.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefresh.Image = My.Resources.Resources.refresh
        Me.btnRefresh.Location = New System.Drawing.Point(236, 6)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(24, 24)
        Me.btnRefresh.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.btnRefresh, "Refresh all.")
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.tsStatus, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 436)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(575, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Image = My.Resources.Resources.about
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(58, 17)
        Me.ToolStripStatusLabel1.Text = "Status:"
        '
        'tsStatus
        '
        Me.tsStatus.Name = "tsStatus"
        Me.tsStatus.Size = New System.Drawing.Size(346, 17)
        Me.tsStatus.Spring = True
        Me.tsStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Image = CType(resources.GetObject("ToolStripStatusLabel2.Image"), System.Drawing.Image)
        Me.ToolStripStatusLabel2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(156, 17)
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "WeBup"
        Me.NotifyIcon1.Visible = True
        '
        'lvwWebsites
        '
        Me.lvwWebsites.CheckBoxes = True
        Me.lvwWebsites.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lvwWebsites.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvwWebsites.GridLines = True
        Me.lvwWebsites.Location = New System.Drawing.Point(0, 35)
        Me.lvwWebsites.MultiSelect = False
        Me.lvwWebsites.Name = "lvwWebsites"
        Me.lvwWebsites.Size = New System.Drawing.Size(485, 401)
        Me.lvwWebsites.StateImageList = Me.ImageListStatus
        Me.lvwWebsites.TabIndex = 2
        Me.lvwWebsites.UseCompatibleStateImageBehavior = False
        Me.lvwWebsites.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Web site list"
        Me.ColumnHeader1.Width = 233
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Status"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Backup"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 78
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Download"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 91
        '
        'ImageListStatus
        '
        Me.ImageListStatus.ImageStream = CType(resources.GetObject("ImageListStatus.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListStatus.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListStatus.Images.SetKeyName(0, "delete.png")
        Me.ImageListStatus.Images.SetKeyName(1, "apply.png")
        '
        'cboGroups
        '
        Me.cboGroups.BackColor = System.Drawing.Color.White
        Me.cboGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroups.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cboGroups.FormattingEnabled = True
        Me.cboGroups.Location = New System.Drawing.Point(6, 6)
        Me.cboGroups.Name = "cboGroups"
        Me.cboGroups.Size = New System.Drawing.Size(224, 24)
        Me.cboGroups.TabIndex = 12
        '
        'btnAbout
        '
        Me.btnAbout.BackColor = System.Drawing.Color.White
        Me.btnAbout.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAbout.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnAbout.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnAbout.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnAbout.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAbout.Location = New System.Drawing.Point(491, 6)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(75, 23)
        Me.btnAbout.TabIndex = 17
        Me.btnAbout.Text = "About"
        Me.btnAbout.UseVisualStyleBackColor = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(575, 458)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.btnAbout)
        Me.Controls.Add(Me.cboGroups)
        Me.Controls.Add(Me.btnSelectInverse)
        Me.Controls.Add(Me.btnSelectAll)
        Me.Controls.Add(Me.btnSelectNone)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnEditList)
        Me.Controls.Add(Me.btnBackupDownload)
        Me.Controls.Add(Me.btnDownload)
        Me.Controls.Add(Me.btnBackup)
        Me.Controls.Add(Me.lvwWebsites)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WeBup - Web site Backup Solution"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents lvwWebsites As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnBackup As System.Windows.Forms.Button
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnBackupDownload As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnEditList As System.Windows.Forms.Button
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents tsStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ImageListStatus As System.Windows.Forms.ImageList
    Friend WithEvents cboGroups As System.Windows.Forms.ComboBox
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnSelectNone As System.Windows.Forms.Button
    Friend WithEvents btnSelectInverse As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAbout As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button

End Class
