<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEdit))
        Me.lstWebsites = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtWebsiteName = New System.Windows.Forms.TextBox
        Me.txtWebsiteURL = New System.Windows.Forms.TextBox
        Me.chkWebsiteBackupFS = New System.Windows.Forms.CheckBox
        Me.chkWebsiteBackupDB = New System.Windows.Forms.CheckBox
        Me.txtWebsiteOnlineRootPath = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtWebsiteOnlineBackupPath = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtWebsiteLocalBackupPath = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtWebsiteFTPhost = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtWebsiteFTPuser = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtWebsiteFTPpass = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.chkWebsiteActive = New System.Windows.Forms.CheckBox
        Me.btnWebsiteLocalBackupSelect = New System.Windows.Forms.Button
        Me.lstDatabase = New System.Windows.Forms.ListBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtDBhost = New System.Windows.Forms.TextBox
        Me.txtDBuser = New System.Windows.Forms.TextBox
        Me.txtDBpass = New System.Windows.Forms.TextBox
        Me.txtDBname = New System.Windows.Forms.TextBox
        Me.txtDBtables = New System.Windows.Forms.TextBox
        Me.chkDatabaseActive = New System.Windows.Forms.CheckBox
        Me.chkDatabaseDropTables = New System.Windows.Forms.CheckBox
        Me.lstFileSystem = New System.Windows.Forms.ListBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtFilesystemPath = New System.Windows.Forms.TextBox
        Me.chkFilesystemActive = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtWebsiteFTPport = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.cboFTPprotocol = New System.Windows.Forms.ComboBox
        Me.cboWebsiteGroup = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.btnWebsitePassShow = New System.Windows.Forms.Button
        Me.btnWebsiteDelete = New System.Windows.Forms.Button
        Me.lblWebsiteID = New System.Windows.Forms.Label
        Me.btnUpload = New System.Windows.Forms.Button
        Me.btnWebsiteNew = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnDatabasePassShow = New System.Windows.Forms.Button
        Me.btnDatabaseDelete = New System.Windows.Forms.Button
        Me.btnDatabaseNew = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnFilesystemDelete = New System.Windows.Forms.Button
        Me.btnFilesystemNew = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnDeleteAllWebsites = New System.Windows.Forms.Button
        Me.btnExport = New System.Windows.Forms.Button
        Me.btnImport = New System.Windows.Forms.Button
        Me.btnGroupEdit = New System.Windows.Forms.Button
        Me.btnGroupDelete = New System.Windows.Forms.Button
        Me.btnGroupNew = New System.Windows.Forms.Button
        Me.cboGroups = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.cboLocalPathType = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.btnBack = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstWebsites
        '
        Me.lstWebsites.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstWebsites.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstWebsites.FormattingEnabled = True
        Me.lstWebsites.HorizontalScrollbar = True
        Me.lstWebsites.ItemHeight = 18
        Me.lstWebsites.Location = New System.Drawing.Point(12, 19)
        Me.lstWebsites.Name = "lstWebsites"
        Me.lstWebsites.Size = New System.Drawing.Size(185, 308)
        Me.lstWebsites.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstWebsites, "Select web site")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(267, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Name:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(273, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "URL:"
        '
        'txtWebsiteName
        '
        Me.txtWebsiteName.Location = New System.Drawing.Point(311, 42)
        Me.txtWebsiteName.MaxLength = 50
        Me.txtWebsiteName.Name = "txtWebsiteName"
        Me.txtWebsiteName.Size = New System.Drawing.Size(184, 20)
        Me.txtWebsiteName.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtWebsiteName, "Web-site friendly name.")
        '
        'txtWebsiteURL
        '
        Me.txtWebsiteURL.Location = New System.Drawing.Point(311, 68)
        Me.txtWebsiteURL.MaxLength = 255
        Me.txtWebsiteURL.Name = "txtWebsiteURL"
        Me.txtWebsiteURL.Size = New System.Drawing.Size(184, 20)
        Me.txtWebsiteURL.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtWebsiteURL, "Web-site URL." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Don't add starting: 'http:'.")
        '
        'chkWebsiteBackupFS
        '
        Me.chkWebsiteBackupFS.AutoSize = True
        Me.chkWebsiteBackupFS.Location = New System.Drawing.Point(311, 117)
        Me.chkWebsiteBackupFS.Name = "chkWebsiteBackupFS"
        Me.chkWebsiteBackupFS.Size = New System.Drawing.Size(114, 17)
        Me.chkWebsiteBackupFS.TabIndex = 5
        Me.chkWebsiteBackupFS.Text = "Backup file system"
        Me.ToolTip1.SetToolTip(Me.chkWebsiteBackupFS, "Option to backup files/folders.")
        Me.chkWebsiteBackupFS.UseVisualStyleBackColor = True
        '
        'chkWebsiteBackupDB
        '
        Me.chkWebsiteBackupDB.AutoSize = True
        Me.chkWebsiteBackupDB.Location = New System.Drawing.Point(311, 94)
        Me.chkWebsiteBackupDB.Name = "chkWebsiteBackupDB"
        Me.chkWebsiteBackupDB.Size = New System.Drawing.Size(110, 17)
        Me.chkWebsiteBackupDB.TabIndex = 6
        Me.chkWebsiteBackupDB.Text = "Backup database"
        Me.ToolTip1.SetToolTip(Me.chkWebsiteBackupDB, "Option to backup MySQL database(s).")
        Me.chkWebsiteBackupDB.UseVisualStyleBackColor = True
        '
        'txtWebsiteOnlineRootPath
        '
        Me.txtWebsiteOnlineRootPath.Location = New System.Drawing.Point(311, 155)
        Me.txtWebsiteOnlineRootPath.MaxLength = 100
        Me.txtWebsiteOnlineRootPath.Name = "txtWebsiteOnlineRootPath"
        Me.txtWebsiteOnlineRootPath.Size = New System.Drawing.Size(184, 20)
        Me.txtWebsiteOnlineRootPath.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtWebsiteOnlineRootPath, resources.GetString("txtWebsiteOnlineRootPath.ToolTip"))
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(202, 184)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Online backup path:"
        '
        'txtWebsiteOnlineBackupPath
        '
        Me.txtWebsiteOnlineBackupPath.Location = New System.Drawing.Point(311, 181)
        Me.txtWebsiteOnlineBackupPath.MaxLength = 255
        Me.txtWebsiteOnlineBackupPath.Name = "txtWebsiteOnlineBackupPath"
        Me.txtWebsiteOnlineBackupPath.Size = New System.Drawing.Size(184, 20)
        Me.txtWebsiteOnlineBackupPath.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.txtWebsiteOnlineBackupPath, "Backup folder path." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Example:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "/backup")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(19, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(99, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Local backup path:"
        '
        'txtWebsiteLocalBackupPath
        '
        Me.txtWebsiteLocalBackupPath.Location = New System.Drawing.Point(124, 19)
        Me.txtWebsiteLocalBackupPath.MaxLength = 255
        Me.txtWebsiteLocalBackupPath.Name = "txtWebsiteLocalBackupPath"
        Me.txtWebsiteLocalBackupPath.ReadOnly = True
        Me.txtWebsiteLocalBackupPath.Size = New System.Drawing.Size(151, 20)
        Me.txtWebsiteLocalBackupPath.TabIndex = 12
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(220, 158)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Online root path:"
        '
        'txtWebsiteFTPhost
        '
        Me.txtWebsiteFTPhost.Location = New System.Drawing.Point(311, 246)
        Me.txtWebsiteFTPhost.MaxLength = 80
        Me.txtWebsiteFTPhost.Name = "txtWebsiteFTPhost"
        Me.txtWebsiteFTPhost.Size = New System.Drawing.Size(184, 20)
        Me.txtWebsiteFTPhost.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.txtWebsiteFTPhost, "FTP host.")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(252, 249)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "FTP host:"
        '
        'txtWebsiteFTPuser
        '
        Me.txtWebsiteFTPuser.Location = New System.Drawing.Point(311, 299)
        Me.txtWebsiteFTPuser.MaxLength = 50
        Me.txtWebsiteFTPuser.Name = "txtWebsiteFTPuser"
        Me.txtWebsiteFTPuser.Size = New System.Drawing.Size(184, 20)
        Me.txtWebsiteFTPuser.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.txtWebsiteFTPuser, "FTP user name.")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(252, 302)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "FTP user:"
        '
        'txtWebsiteFTPpass
        '
        Me.txtWebsiteFTPpass.Location = New System.Drawing.Point(311, 325)
        Me.txtWebsiteFTPpass.MaxLength = 50
        Me.txtWebsiteFTPpass.Name = "txtWebsiteFTPpass"
        Me.txtWebsiteFTPpass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtWebsiteFTPpass.Size = New System.Drawing.Size(158, 20)
        Me.txtWebsiteFTPpass.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.txtWebsiteFTPpass, "FTP password.")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(250, 328)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "FTP pass:"
        '
        'chkWebsiteActive
        '
        Me.chkWebsiteActive.AutoSize = True
        Me.chkWebsiteActive.Location = New System.Drawing.Point(311, 19)
        Me.chkWebsiteActive.Name = "chkWebsiteActive"
        Me.chkWebsiteActive.Size = New System.Drawing.Size(56, 17)
        Me.chkWebsiteActive.TabIndex = 20
        Me.chkWebsiteActive.Text = "Active"
        Me.ToolTip1.SetToolTip(Me.chkWebsiteActive, "Activate web-site." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Until you activate" & _
                ", it will not show-up" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in main form list.")
        Me.chkWebsiteActive.UseVisualStyleBackColor = True
        '
        'btnWebsiteLocalBackupSelect
        '
        Me.btnWebsiteLocalBackupSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnWebsiteLocalBackupSelect.Location = New System.Drawing.Point(281, 18)
        Me.btnWebsiteLocalBackupSelect.Name = "btnWebsiteLocalBackupSelect"
        Me.btnWebsiteLocalBackupSelect.Size = New System.Drawing.Size(27, 20)
        Me.btnWebsiteLocalBackupSelect.TabIndex = 22
        Me.btnWebsiteLocalBackupSelect.Text = "..."
        Me.ToolTip1.SetToolTip(Me.btnWebsiteLocalBackupSelect, "Select your local backup path.")
        Me.btnWebsiteLocalBackupSelect.UseVisualStyleBackColor = True
        '
        'lstDatabase
        '
        Me.lstDatabase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstDatabase.FormattingEnabled = True
        Me.lstDatabase.HorizontalScrollbar = True
        Me.lstDatabase.Location = New System.Drawing.Point(14, 19)
        Me.lstDatabase.Name = "lstDatabase"
        Me.lstDatabase.Size = New System.Drawing.Size(130, 158)
        Me.lstDatabase.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstDatabase, "Select database.")
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(168, 45)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(32, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Host:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(167, 71)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 13)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "User:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(167, 97)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 13)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Pass:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(162, 123)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(38, 13)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Name:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(157, 149)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(42, 13)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "Tables:"
        '
        'txtDBhost
        '
        Me.txtDBhost.Location = New System.Drawing.Point(205, 42)
        Me.txtDBhost.Name = "txtDBhost"
        Me.txtDBhost.Size = New System.Drawing.Size(144, 20)
        Me.txtDBhost.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtDBhost, "Database user host address.")
        '
        'txtDBuser
        '
        Me.txtDBuser.Location = New System.Drawing.Point(205, 68)
        Me.txtDBuser.Name = "txtDBuser"
        Me.txtDBuser.Size = New System.Drawing.Size(144, 20)
        Me.txtDBuser.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtDBuser, "Database user host name.")
        '
        'txtDBpass
        '
        Me.txtDBpass.Location = New System.Drawing.Point(205, 94)
        Me.txtDBpass.Name = "txtDBpass"
        Me.txtDBpass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtDBpass.Size = New System.Drawing.Size(119, 20)
        Me.txtDBpass.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtDBpass, "Database user password.")
        '
        'txtDBname
        '
        Me.txtDBname.Location = New System.Drawing.Point(205, 120)
        Me.txtDBname.Name = "txtDBname"
        Me.txtDBname.Size = New System.Drawing.Size(144, 20)
        Me.txtDBname.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtDBname, "Database name.")
        '
        'txtDBtables
        '
        Me.txtDBtables.Location = New System.Drawing.Point(205, 146)
        Me.txtDBtables.Name = "txtDBtables"
        Me.txtDBtables.Size = New System.Drawing.Size(144, 20)
        Me.txtDBtables.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.txtDBtables, "List of tables in database to backup." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tables MUST b" & _
                "e separated with comma (,) sign" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "without spaces." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For exa" & _
                "mple: table1,table2,table3" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10 _
                ) & "Use: * for all tables." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'chkDatabaseActive
        '
        Me.chkDatabaseActive.AutoSize = True
        Me.chkDatabaseActive.Location = New System.Drawing.Point(205, 19)
        Me.chkDatabaseActive.Name = "chkDatabaseActive"
        Me.chkDatabaseActive.Size = New System.Drawing.Size(56, 17)
        Me.chkDatabaseActive.TabIndex = 11
        Me.chkDatabaseActive.Text = "Active"
        Me.ToolTip1.SetToolTip(Me.chkDatabaseActive, "Activate database to enable it's backup.")
        Me.chkDatabaseActive.UseVisualStyleBackColor = True
        '
        'chkDatabaseDropTables
        '
        Me.chkDatabaseDropTables.AutoSize = True
        Me.chkDatabaseDropTables.Location = New System.Drawing.Point(205, 172)
        Me.chkDatabaseDropTables.Name = "chkDatabaseDropTables"
        Me.chkDatabaseDropTables.Size = New System.Drawing.Size(80, 17)
        Me.chkDatabaseDropTables.TabIndex = 12
        Me.chkDatabaseDropTables.Text = "Drop tables"
        Me.ToolTip1.SetToolTip(Me.chkDatabaseDropTables, "Include 'DROP TABLE' command " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "in MySQL query backup file." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "This is usefull if you want to delete" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "all previous values during restore.")
        Me.chkDatabaseDropTables.UseVisualStyleBackColor = True
        Me.chkDatabaseDropTables.Visible = False
        '
        'lstFileSystem
        '
        Me.lstFileSystem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstFileSystem.FormattingEnabled = True
        Me.lstFileSystem.HorizontalScrollbar = True
        Me.lstFileSystem.Location = New System.Drawing.Point(14, 16)
        Me.lstFileSystem.Name = "lstFileSystem"
        Me.lstFileSystem.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFileSystem.Size = New System.Drawing.Size(130, 197)
        Me.lstFileSystem.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstFileSystem, "Select file/folder.")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(168, 45)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(32, 13)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Path:"
        '
        'txtFilesystemPath
        '
        Me.txtFilesystemPath.Location = New System.Drawing.Point(205, 42)
        Me.txtFilesystemPath.Name = "txtFilesystemPath"
        Me.txtFilesystemPath.Size = New System.Drawing.Size(144, 20)
        Me.txtFilesystemPath.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtFilesystemPath, "File/folder backup path." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This should be path related to your index" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "w" & _
                "eb-site page." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Exampl" & _
                "e:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "images" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "vi" & _
                "deos" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "css/my.css" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Tip: use " & _
                "sign * for all files/folders.")
        '
        'chkFilesystemActive
        '
        Me.chkFilesystemActive.AutoSize = True
        Me.chkFilesystemActive.Location = New System.Drawing.Point(205, 19)
        Me.chkFilesystemActive.Name = "chkFilesystemActive"
        Me.chkFilesystemActive.Size = New System.Drawing.Size(56, 17)
        Me.chkFilesystemActive.TabIndex = 3
        Me.chkFilesystemActive.Text = "Active"
        Me.ToolTip1.SetToolTip(Me.chkFilesystemActive, "Activate file/folder for backup.")
        Me.chkFilesystemActive.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtWebsiteFTPport)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.cboFTPprotocol)
        Me.GroupBox1.Controls.Add(Me.cboWebsiteGroup)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.btnWebsitePassShow)
        Me.GroupBox1.Controls.Add(Me.btnWebsiteDelete)
        Me.GroupBox1.Controls.Add(Me.lblWebsiteID)
        Me.GroupBox1.Controls.Add(Me.txtWebsiteOnlineRootPath)
        Me.GroupBox1.Controls.Add(Me.btnUpload)
        Me.GroupBox1.Controls.Add(Me.lstWebsites)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.btnWebsiteNew)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtWebsiteFTPuser)
        Me.GroupBox1.Controls.Add(Me.txtWebsiteName)
        Me.GroupBox1.Controls.Add(Me.chkWebsiteBackupDB)
        Me.GroupBox1.Controls.Add(Me.txtWebsiteFTPhost)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.chkWebsiteBackupFS)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.chkWebsiteActive)
        Me.GroupBox1.Controls.Add(Me.txtWebsiteFTPpass)
        Me.GroupBox1.Controls.Add(Me.txtWebsiteURL)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtWebsiteOnlineBackupPath)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(508, 404)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Web site"
        '
        'txtWebsiteFTPport
        '
        Me.txtWebsiteFTPport.Location = New System.Drawing.Point(311, 273)
        Me.txtWebsiteFTPport.MaxLength = 80
        Me.txtWebsiteFTPport.Name = "txtWebsiteFTPport"
        Me.txtWebsiteFTPport.Size = New System.Drawing.Size(67, 20)
        Me.txtWebsiteFTPport.TabIndex = 43
        Me.ToolTip1.SetToolTip(Me.txtWebsiteFTPport, "FTP host.")
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(254, 276)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(51, 13)
        Me.Label19.TabIndex = 42
        Me.Label19.Text = "FTP port:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(234, 222)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(71, 13)
        Me.Label18.TabIndex = 41
        Me.Label18.Text = "FTP protocol:"
        '
        'cboFTPprotocol
        '
        Me.cboFTPprotocol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFTPprotocol.FormattingEnabled = True
        Me.cboFTPprotocol.Items.AddRange(New Object() {"FTP", "FTPS", "SFTP"})
        Me.cboFTPprotocol.Location = New System.Drawing.Point(311, 219)
        Me.cboFTPprotocol.Name = "cboFTPprotocol"
        Me.cboFTPprotocol.Size = New System.Drawing.Size(121, 21)
        Me.cboFTPprotocol.TabIndex = 40
        '
        'cboWebsiteGroup
        '
        Me.cboWebsiteGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWebsiteGroup.FormattingEnabled = True
        Me.cboWebsiteGroup.Location = New System.Drawing.Point(311, 360)
        Me.cboWebsiteGroup.Name = "cboWebsiteGroup"
        Me.cboWebsiteGroup.Size = New System.Drawing.Size(158, 21)
        Me.cboWebsiteGroup.TabIndex = 38
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(266, 363)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(39, 13)
        Me.Label17.TabIndex = 37
        Me.Label17.Text = "Group:"
        '
        'btnWebsitePassShow
        '
        Me.btnWebsitePassShow.FlatAppearance.BorderSize = 0
        Me.btnWebsitePassShow.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnWebsitePassShow.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnWebsitePassShow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWebsitePassShow.Image = My.Resources.Resources.show_pass
        Me.btnWebsitePassShow.Location = New System.Drawing.Point(475, 324)
        Me.btnWebsitePassShow.Name = "btnWebsitePassShow"
        Me.btnWebsitePassShow.Size = New System.Drawing.Size(20, 20)
        Me.btnWebsitePassShow.TabIndex = 32
        Me.btnWebsitePassShow.UseVisualStyleBackColor = True
        '
        'btnWebsiteDelete
        '
        Me.btnWebsiteDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnWebsiteDelete.Image = My.Resources.Resources.delete
        Me.btnWebsiteDelete.Location = New System.Drawing.Point(42, 334)
        Me.btnWebsiteDelete.Name = "btnWebsiteDelete"
        Me.btnWebsiteDelete.Size = New System.Drawing.Size(24, 24)
        Me.btnWebsiteDelete.TabIndex = 31
        Me.btnWebsiteDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnWebsiteDelete, "Delete selected web-site.")
        Me.btnWebsiteDelete.UseVisualStyleBackColor = True
        '
        'lblWebsiteID
        '
        Me.lblWebsiteID.AutoSize = True
        Me.lblWebsiteID.Location = New System.Drawing.Point(482, 16)
        Me.lblWebsiteID.Name = "lblWebsiteID"
        Me.lblWebsiteID.Size = New System.Drawing.Size(13, 13)
        Me.lblWebsiteID.TabIndex = 23
        Me.lblWebsiteID.Text = "0"
        Me.lblWebsiteID.Visible = False
        '
        'btnUpload
        '
        Me.btnUpload.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUpload.Image = My.Resources.Resources.upload
        Me.btnUpload.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpload.Location = New System.Drawing.Point(122, 334)
        Me.btnUpload.Name = "btnUpload"
        Me.btnUpload.Size = New System.Drawing.Size(75, 23)
        Me.btnUpload.TabIndex = 32
        Me.btnUpload.Text = "Upload"
        Me.btnUpload.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnUpload, "Upload prepared backup file on your website." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If all" & _
                " parameters are correct, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "you will be able to backup web-site.")
        Me.btnUpload.UseVisualStyleBackColor = True
        '
        'btnWebsiteNew
        '
        Me.btnWebsiteNew.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnWebsiteNew.Image = My.Resources.Resources.add
        Me.btnWebsiteNew.Location = New System.Drawing.Point(12, 334)
        Me.btnWebsiteNew.Name = "btnWebsiteNew"
        Me.btnWebsiteNew.Size = New System.Drawing.Size(24, 24)
        Me.btnWebsiteNew.TabIndex = 28
        Me.btnWebsiteNew.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnWebsiteNew, "Add new web-site.")
        Me.btnWebsiteNew.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnDatabasePassShow)
        Me.GroupBox2.Controls.Add(Me.btnDatabaseDelete)
        Me.GroupBox2.Controls.Add(Me.btnDatabaseNew)
        Me.GroupBox2.Controls.Add(Me.lstDatabase)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtDBtables)
        Me.GroupBox2.Controls.Add(Me.txtDBpass)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txtDBuser)
        Me.GroupBox2.Controls.Add(Me.txtDBname)
        Me.GroupBox2.Controls.Add(Me.chkDatabaseDropTables)
        Me.GroupBox2.Controls.Add(Me.txtDBhost)
        Me.GroupBox2.Controls.Add(Me.chkDatabaseActive)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Location = New System.Drawing.Point(537, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(360, 227)
        Me.GroupBox2.TabIndex = 26
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Database"
        '
        'btnDatabasePassShow
        '
        Me.btnDatabasePassShow.FlatAppearance.BorderSize = 0
        Me.btnDatabasePassShow.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnDatabasePassShow.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnDatabasePassShow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDatabasePassShow.Image = My.Resources.Resources.show_pass
        Me.btnDatabasePassShow.Location = New System.Drawing.Point(329, 94)
        Me.btnDatabasePassShow.Name = "btnDatabasePassShow"
        Me.btnDatabasePassShow.Size = New System.Drawing.Size(20, 20)
        Me.btnDatabasePassShow.TabIndex = 16
        Me.btnDatabasePassShow.UseVisualStyleBackColor = True
        '
        'btnDatabaseDelete
        '
        Me.btnDatabaseDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDatabaseDelete.Image = My.Resources.Resources.remove
        Me.btnDatabaseDelete.Location = New System.Drawing.Point(44, 194)
        Me.btnDatabaseDelete.Name = "btnDatabaseDelete"
        Me.btnDatabaseDelete.Size = New System.Drawing.Size(24, 24)
        Me.btnDatabaseDelete.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.btnDatabaseDelete, "Delete selected database.")
        Me.btnDatabaseDelete.UseVisualStyleBackColor = True
        '
        'btnDatabaseNew
        '
        Me.btnDatabaseNew.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDatabaseNew.Image = My.Resources.Resources.add
        Me.btnDatabaseNew.Location = New System.Drawing.Point(14, 194)
        Me.btnDatabaseNew.Name = "btnDatabaseNew"
        Me.btnDatabaseNew.Size = New System.Drawing.Size(24, 24)
        Me.btnDatabaseNew.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.btnDatabaseNew, "Add new database.")
        Me.btnDatabaseNew.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnFilesystemDelete)
        Me.GroupBox3.Controls.Add(Me.btnFilesystemNew)
        Me.GroupBox3.Controls.Add(Me.lstFileSystem)
        Me.GroupBox3.Controls.Add(Me.txtFilesystemPath)
        Me.GroupBox3.Controls.Add(Me.chkFilesystemActive)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Location = New System.Drawing.Point(537, 245)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(360, 254)
        Me.GroupBox3.TabIndex = 27
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "File system"
        '
        'btnFilesystemDelete
        '
        Me.btnFilesystemDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFilesystemDelete.Image = My.Resources.Resources.remove
        Me.btnFilesystemDelete.Location = New System.Drawing.Point(44, 219)
        Me.btnFilesystemDelete.Name = "btnFilesystemDelete"
        Me.btnFilesystemDelete.Size = New System.Drawing.Size(24, 24)
        Me.btnFilesystemDelete.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.btnFilesystemDelete, "Remove selected file/folder.")
        Me.btnFilesystemDelete.UseVisualStyleBackColor = True
        '
        'btnFilesystemNew
        '
        Me.btnFilesystemNew.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFilesystemNew.Image = My.Resources.Resources.add
        Me.btnFilesystemNew.Location = New System.Drawing.Point(14, 219)
        Me.btnFilesystemNew.Name = "btnFilesystemNew"
        Me.btnFilesystemNew.Size = New System.Drawing.Size(24, 24)
        Me.btnFilesystemNew.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.btnFilesystemNew, "Add new file/folder.")
        Me.btnFilesystemNew.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnDeleteAllWebsites)
        Me.GroupBox4.Controls.Add(Me.btnExport)
        Me.GroupBox4.Controls.Add(Me.btnImport)
        Me.GroupBox4.Controls.Add(Me.btnGroupEdit)
        Me.GroupBox4.Controls.Add(Me.btnGroupDelete)
        Me.GroupBox4.Controls.Add(Me.btnGroupNew)
        Me.GroupBox4.Controls.Add(Me.cboGroups)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.cboLocalPathType)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.txtWebsiteLocalBackupPath)
        Me.GroupBox4.Controls.Add(Me.btnWebsiteLocalBackupSelect)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 422)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(508, 106)
        Me.GroupBox4.TabIndex = 31
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "General settings:"
        '
        'btnDeleteAllWebsites
        '
        Me.btnDeleteAllWebsites.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDeleteAllWebsites.Image = My.Resources.Resources.delete
        Me.btnDeleteAllWebsites.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnDeleteAllWebsites.Location = New System.Drawing.Point(352, 12)
        Me.btnDeleteAllWebsites.Name = "btnDeleteAllWebsites"
        Me.btnDeleteAllWebsites.Size = New System.Drawing.Size(46, 38)
        Me.btnDeleteAllWebsites.TabIndex = 42
        Me.btnDeleteAllWebsites.Text = "Delete"
        Me.btnDeleteAllWebsites.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnDeleteAllWebsites, "Delete all website.")
        Me.btnDeleteAllWebsites.UseVisualStyleBackColor = True
        '
        'btnExport
        '
        Me.btnExport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExport.Image = My.Resources.Resources.export
        Me.btnExport.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnExport.Location = New System.Drawing.Point(404, 12)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(46, 38)
        Me.btnExport.TabIndex = 41
        Me.btnExport.Text = "Export"
        Me.btnExport.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnExport, "Export your websites.")
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnImport
        '
        Me.btnImport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnImport.Image = My.Resources.Resources.import
        Me.btnImport.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnImport.Location = New System.Drawing.Point(456, 12)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(46, 37)
        Me.btnImport.TabIndex = 40
        Me.btnImport.Text = "Import"
        Me.btnImport.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btnImport, "Import websites." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Important:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "All your current" & _
                " websites will be deleted!")
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnGroupEdit
        '
        Me.btnGroupEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGroupEdit.Image = My.Resources.Resources.configure
        Me.btnGroupEdit.Location = New System.Drawing.Point(311, 68)
        Me.btnGroupEdit.Name = "btnGroupEdit"
        Me.btnGroupEdit.Size = New System.Drawing.Size(24, 24)
        Me.btnGroupEdit.TabIndex = 39
        Me.btnGroupEdit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnGroupEdit, "Rename selected group.")
        Me.btnGroupEdit.UseVisualStyleBackColor = True
        '
        'btnGroupDelete
        '
        Me.btnGroupDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGroupDelete.Image = My.Resources.Resources.delete
        Me.btnGroupDelete.Location = New System.Drawing.Point(341, 68)
        Me.btnGroupDelete.Name = "btnGroupDelete"
        Me.btnGroupDelete.Size = New System.Drawing.Size(24, 24)
        Me.btnGroupDelete.TabIndex = 38
        Me.btnGroupDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnGroupDelete, "Delete selected group.")
        Me.btnGroupDelete.UseVisualStyleBackColor = True
        '
        'btnGroupNew
        '
        Me.btnGroupNew.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGroupNew.Image = My.Resources.Resources.add
        Me.btnGroupNew.Location = New System.Drawing.Point(281, 68)
        Me.btnGroupNew.Name = "btnGroupNew"
        Me.btnGroupNew.Size = New System.Drawing.Size(24, 24)
        Me.btnGroupNew.TabIndex = 37
        Me.btnGroupNew.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnGroupNew, "Add new group.")
        Me.btnGroupNew.UseVisualStyleBackColor = True
        '
        'cboGroups
        '
        Me.cboGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroups.FormattingEnabled = True
        Me.cboGroups.Location = New System.Drawing.Point(124, 71)
        Me.cboGroups.Name = "cboGroups"
        Me.cboGroups.Size = New System.Drawing.Size(151, 21)
        Me.cboGroups.TabIndex = 36
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(74, 74)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(44, 13)
        Me.Label16.TabIndex = 35
        Me.Label16.Text = "Groups:"
        '
        'cboLocalPathType
        '
        Me.cboLocalPathType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLocalPathType.FormattingEnabled = True
        Me.cboLocalPathType.Items.AddRange(New Object() {"[web-site name]\[date]\[files]", "[web-site name]\[date]_[files]", "[date]\[web-site name]\[files]", "[date]\[web-site name]_[files]"})
        Me.cboLocalPathType.Location = New System.Drawing.Point(124, 45)
        Me.cboLocalPathType.Name = "cboLocalPathType"
        Me.cboLocalPathType.Size = New System.Drawing.Size(184, 21)
        Me.cboLocalPathType.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.cboLocalPathType, resources.GetString("cboLocalPathType.ToolTip"))
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(35, 50)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(83, 13)
        Me.Label15.TabIndex = 33
        Me.Label15.Text = "Local path type:"
        '
        'btnBack
        '
        Me.btnBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBack.Image = My.Resources.Resources.back
        Me.btnBack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBack.Location = New System.Drawing.Point(811, 505)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(75, 23)
        Me.btnBack.TabIndex = 30
        Me.btnBack.Text = "Back"
        Me.btnBack.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "WeBup info"
        '
        'frmEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(908, 540)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Web site editor"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstWebsites As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtWebsiteName As System.Windows.Forms.TextBox
    Friend WithEvents txtWebsiteURL As System.Windows.Forms.TextBox
    Friend WithEvents chkWebsiteBackupFS As System.Windows.Forms.CheckBox
    Friend WithEvents chkWebsiteBackupDB As System.Windows.Forms.CheckBox
    Friend WithEvents txtWebsiteOnlineRootPath As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtWebsiteOnlineBackupPath As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtWebsiteLocalBackupPath As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtWebsiteFTPhost As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtWebsiteFTPuser As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtWebsiteFTPpass As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkWebsiteActive As System.Windows.Forms.CheckBox
    Friend WithEvents btnWebsiteLocalBackupSelect As System.Windows.Forms.Button
    Friend WithEvents lstDatabase As System.Windows.Forms.ListBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtDBhost As System.Windows.Forms.TextBox
    Friend WithEvents txtDBuser As System.Windows.Forms.TextBox
    Friend WithEvents txtDBpass As System.Windows.Forms.TextBox
    Friend WithEvents txtDBname As System.Windows.Forms.TextBox
    Friend WithEvents txtDBtables As System.Windows.Forms.TextBox
    Friend WithEvents chkDatabaseActive As System.Windows.Forms.CheckBox
    Friend WithEvents chkDatabaseDropTables As System.Windows.Forms.CheckBox
    Friend WithEvents lstFileSystem As System.Windows.Forms.ListBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtFilesystemPath As System.Windows.Forms.TextBox
    Friend WithEvents chkFilesystemActive As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnWebsiteNew As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnWebsiteDelete As System.Windows.Forms.Button
    Friend WithEvents btnDatabaseDelete As System.Windows.Forms.Button
    Friend WithEvents btnDatabaseNew As System.Windows.Forms.Button
    Friend WithEvents btnFilesystemDelete As System.Windows.Forms.Button
    Friend WithEvents btnFilesystemNew As System.Windows.Forms.Button
    Friend WithEvents lblWebsiteID As System.Windows.Forms.Label
    Friend WithEvents btnUpload As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDatabasePassShow As System.Windows.Forms.Button
    Friend WithEvents btnWebsitePassShow As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cboLocalPathType As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnGroupEdit As System.Windows.Forms.Button
    Friend WithEvents btnGroupDelete As System.Windows.Forms.Button
    Friend WithEvents btnGroupNew As System.Windows.Forms.Button
    Friend WithEvents cboGroups As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cboWebsiteGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnDeleteAllWebsites As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cboFTPprotocol As System.Windows.Forms.ComboBox
    Friend WithEvents txtWebsiteFTPport As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
End Class
