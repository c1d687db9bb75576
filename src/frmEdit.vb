Imports System.IO
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports System.Reflection
Imports System.Text
Imports Ionic

Public Class frmEdit

    ''' <summary>
    ''' In-memory copy of the Website_list rows, one clsWebsite per site, in the same order as the
    ''' names in lstWebsites. Many handlers index this list with lstWebsites.SelectedIndex, so the
    ''' two must stay in the same order. PopulateList rebuilds the list box straight from this list,
    ''' which keeps them aligned.
    ''' </summary>
    Private alWebsiteList As New ArrayList
    ''' <summary>
    ''' Data access object for the SQLite store. It is created in frmEdit_Load and stays Nothing
    ''' until then, so no handler that reads or writes data can run before the form has loaded.
    ''' </summary>
    Private db As clsSQLiteData
    ''' <summary>
    ''' ID of the site last shown by lstWebsites_SelectedIndexChanged. Every insert, update and
    ''' delete of database or file-system rows builds its WHERE clause or Website_ID value from this
    ''' field, not from the list selection.
    ''' </summary>
    Private websiteID As Short
    ''' <summary>
    ''' Holds the local backup path and local path type. These settings are not stored per site: the
    ''' form shows them on load and writes user changes straight back to this object.
    ''' </summary>
    Private WeBupSettings As New clsWeBupSet

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Me.Close()
    End Sub

    Private Sub frmEdit_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Errors while releasing the references are ignored, so closing the form is never
        ' interrupted.
        On Error Resume Next

        alWebsiteList = Nothing
        WeBupSettings = Nothing
        db = Nothing

    End Sub

    Private Sub frmEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The data object must exist before ReadGroups and ReadDatabases query it.
        db = New clsSQLiteData

        ReadWeBupSettings()
        ' Groups are loaded before sites because selecting a site sets cboWebsiteGroup.Text. That
        ' text only matches once the group names are in the combo.
        ReadGroups()
        ' selectWebsite comes from the constructor; an empty value selects the first site instead.
        ReadDatabases(selectWebsite)
    End Sub
    ''' <summary>
    ''' Copies the shared settings into their two controls; user changes flow back through
    ''' btnWebsiteLocalBackupSelect_Click and cboLocalPathType_SelectionChangeCommitted.
    ''' </summary>
    Private Sub ReadWeBupSettings()
        txtWebsiteLocalBackupPath.Text = WeBupSettings.DestPathLocal
        cboLocalPathType.SelectedIndex = WeBupSettings.DestLocalType
    End Sub
    ''' <summary>
    ''' Rebuilds alWebsiteList from the database: one joined query for the sites, then one FS_list
    ''' query and one DB_list query per site. It then refills lstWebsites and selects the site whose
    ''' name equals selectWebsite, or the first site when no name is given. If the name is given but
    ''' not found, nothing is selected.
    ''' </summary>
    Private Sub ReadDatabases(Optional selectWebsite As String = "")
        alWebsiteList.Clear()
        ' The LEFT OUTER JOIN keeps sites that have no group. IFNULL turns their missing group
        ' name into an empty string, which lstWebsites_SelectedIndexChanged treats as no group.
        Dim sql As String = "SELECT Website_list.*, IFNULL([Group].Name,'') AS GroupName FROM Website_list LEFT OUTER JOIN [Group] ON Website_list.GroupID = [Group].ID"
        Dim dt As DataTable = db.GetDataTable(sql)
        For Each row As DataRow In dt.Rows
            'start new web site
            Dim wb As New clsWebsite
            ' ID, Name, Backup_FS, Backup_DB, FTPS and Active are read without a null check, so
            ' these columns must hold a value in every row. Nullable text columns are mapped to an
            ' empty string instead.
            wb.ID = row("ID")
            wb.Name = row("Name")
            wb.URL = IIf(IsDBNull(row("URL")), "", row("URL"))
            wb.BackupFS = row("Backup_FS")
            wb.BackupDB = row("Backup_DB")
            wb.DestPathOnline = IIf(IsDBNull(row("Dest_path_online")), "", row("Dest_path_online"))
            wb.DestRootPath = IIf(IsDBNull(row("Dest_root_path")), "", row("Dest_root_path"))
            wb.FTPS = row("FTPS") 'FTPprotocol [FTP=0, FTPS=1, SFTP=2]
            wb.FTPhost = IIf(IsDBNull(row("FTP_host")), "", row("FTP_host"))
            wb.FTPport = IIf(IsDBNull(row("FTP_port")), "", row("FTP_port"))
            wb.FTPuser = IIf(IsDBNull(row("FTP_user")), "", row("FTP_user"))
            wb.FTPpass = IIf(IsDBNull(row("FTP_pass")), "", row("FTP_pass"))
            wb.Active = row("Active")
            ' GroupID receives the group name, not its numeric ID. The form compares it with combo
            ' text, and fGroupID turns the name back into an ID when the site is saved.
            wb.GroupID = row("GroupName")
            'start updating file system 
            Dim sqlf As String = "SELECT * FROM FS_list WHERE Website_ID=" & row("ID")
            ' Child rows are matched by the parent's ID, so each site gets only its own paths and
            ' databases.
            Dim dtf As DataTable = db.GetDataTable(sqlf)
            For Each rowf As DataRow In dtf.Rows
                Dim fs As New clsFileSystem
                fs.FSpath = IIf(IsDBNull(rowf("FS_path")), "", rowf("FS_path"))
                fs.Active = rowf("Active")
                wb.FileSystem.Add(fs)
            Next

            'start updating database 
            Dim sqld As String = "SELECT * FROM DB_list WHERE Website_ID=" & row("ID")
            Dim dtd As DataTable = db.GetDataTable(sqld)
            For Each rowd As DataRow In dtd.Rows
                Dim dbc As New clsDatabase
                dbc.DBhost = IIf(IsDBNull(rowd("db_host")), "", rowd("db_host"))
                dbc.DBuser = IIf(IsDBNull(rowd("db_user")), "", rowd("db_user"))
                dbc.DBpass = IIf(IsDBNull(rowd("db_pass")), "", rowd("db_pass"))
                dbc.DBname = IIf(IsDBNull(rowd("db_name")), "", rowd("db_name"))
                dbc.DBtables = IIf(IsDBNull(rowd("db_tables")), "", rowd("db_tables"))
                dbc.DBtabledrop = rowd("db_tabledrop")
                dbc.Active = rowd("Active")
                wb.Database.Add(dbc)
            Next
            'add new web site in list
            alWebsiteList.Add(wb)

        Next

        ' SetSelected fires lstWebsites_SelectedIndexChanged, which fills all detail fields for
        ' the chosen site.
        PopulateList()
        If lstWebsites.Items.Count > 0 Then
            If selectWebsite.Length > 0 Then
                Dim i As Integer
                For i = 0 To lstWebsites.Items.Count - 1
                    ' The first list item whose text equals the requested name is selected, and
                    ' the search stops there.
                    If lstWebsites.Items(i) = selectWebsite Then
                        lstWebsites.SetSelected(i, True)
                        Exit For
                    End If
                Next
            Else
                lstWebsites.SetSelected(0, True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The list holds only site names; handlers find the matching clsWebsite either by comparing
    ''' names or by using the same index in alWebsiteList.
    ''' </summary>
    Private Sub PopulateList()
        lstWebsites.Items.Clear()
        For Each w As clsWebsite In alWebsiteList
            lstWebsites.Items.Add(w.Name)
        Next
    End Sub

    ''' <summary>
    ''' Clears the child lists and detail boxes, then finds the site whose name equals the selected
    ''' text and copies its fields into the controls. It also lists the site's databases and paths
    ''' and records its ID in websiteID. When SelectedItem is Nothing, for example right after the
    ''' list is cleared, ToString throws. The empty Catch then leaves the fields cleared.
    ''' </summary>
    Private Sub lstWebsites_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstWebsites.SelectedIndexChanged
        lstDatabase.Items.Clear()
        lstFileSystem.Items.Clear()
        ClearAllFields()

        For Each w As clsWebsite In alWebsiteList
            Try
                If w.Name = lstWebsites.SelectedItem.ToString Then
                    chkWebsiteActive.Checked = w.Active
                    txtWebsiteName.Text = w.Name
                    txtWebsiteURL.Text = w.URL
                    chkWebsiteBackupFS.Checked = w.BackupFS
                    chkWebsiteBackupDB.Checked = w.BackupDB
                    txtWebsiteOnlineRootPath.Text = w.DestRootPath
                    txtWebsiteOnlineBackupPath.Text = w.DestPathOnline
                    cboFTPprotocol.SelectedIndex = w.FTPS
                    txtWebsiteFTPhost.Text = w.FTPhost
                    txtWebsiteFTPport.Text = w.FTPport
                    txtWebsiteFTPuser.Text = w.FTPuser
                    txtWebsiteFTPpass.Text = w.FTPpass
                    ' An empty group name means no group, shown as no selection.
                    If w.GroupID = "" Then
                        cboWebsiteGroup.SelectedIndex = -1
                    Else
                        cboWebsiteGroup.Text = w.GroupID
                        ' If the stored name is not among the combo items, the Text assignment
                        ' does not take. The selection is then cleared so that no other group's
                        ' name stays visible.
                        If cboWebsiteGroup.Text <> w.GroupID Then cboWebsiteGroup.SelectedIndex = -1
                    End If
                    For Each d As clsDatabase In w.Database
                        lstDatabase.Items.Add(d.DBname)
                    Next
                    For Each f As clsFileSystem In w.FileSystem
                        lstFileSystem.Items.Add(f.FSpath)
                    Next
                    ' From here on, every child-row edit targets this site's ID.
                    websiteID = w.ID
                    lblWebsiteID.Text = websiteID
                    Exit For
                End If
            Catch ex As Exception

            End Try

        Next
        ' Selecting the first entries fires their SelectedIndexChanged handlers, which refill the
        ' detail boxes that ClearAllFields emptied.
        If lstDatabase.Items.Count > 0 Then
            lstDatabase.SetSelected(0, True)
        End If
        If lstFileSystem.Items.Count > 0 Then
            lstFileSystem.SetSelected(0, True)
        End If
    End Sub

    ''' <summary>
    ''' Finds the selected site by name, then the database entry whose name equals the selected
    ''' text, and shows its fields. The inner loop does not stop at a match, so if two entries
    ''' shared a name the later one would be shown. Insertion checks names per site, which normally
    ''' keeps them unique.
    ''' </summary>
    Private Sub lstDatabase_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDatabase.SelectedIndexChanged
        For Each w As clsWebsite In alWebsiteList
            If w.Name = lstWebsites.SelectedItem.ToString Then
                For Each d As clsDatabase In w.Database
                    Try
                        ' The Try catches the Nothing SelectedItem that occurs while lstDatabase
                        ' is being cleared and refilled.
                        If d.DBname = lstDatabase.SelectedItem.ToString Then
                            chkDatabaseActive.Checked = d.Active
                            txtDBhost.Text = d.DBhost
                            txtDBuser.Text = d.DBuser
                            txtDBpass.Text = d.DBpass
                            txtDBname.Text = d.DBname
                            txtDBtables.Text = d.DBtables
                            chkDatabaseDropTables.Checked = d.DBtabledrop
                        End If
                    Catch ex As Exception
                    End Try

                Next
                ' Stops after the first site with the selected name.
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same lookup as for databases, keyed on the path text; only the Active flag and the path are
    ''' shown.
    ''' </summary>
    Private Sub lstFileSystem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFileSystem.SelectedIndexChanged
        For Each w As clsWebsite In alWebsiteList
            If w.Name = lstWebsites.SelectedItem.ToString Then
                For Each f As clsFileSystem In w.FileSystem
                    Try
                        If f.FSpath = lstFileSystem.SelectedItem.ToString Then
                            chkFilesystemActive.Checked = f.Active
                            txtFilesystemPath.Text = f.FSpath
                        End If
                    Catch ex As Exception
                    End Try

                Next
                Exit For
            End If
        Next

    End Sub

    Private Sub btnWebsiteNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWebsiteNew.Click
        Dim sInput As String = InputBox("Enter name for your new web site:", "New web site")
        ' InputBox returns an empty string on Cancel, so cancelling creates nothing. Single quotes
        ' are doubled so that a name containing an apostrophe stays inside the SQL string literal
        ' of the duplicate check.
        If sInput.Length > 0 Then
            'check if web-site already exist
            If db.ExecuteScalar("SELECT COUNT(*) FROM Website_list WHERE Name='" & sInput.Replace("'", "''") & "'") = 0 Then
                Dim dic As New Dictionary(Of String, String)
                dic.Add("Name", sInput)
                ' Only Name is supplied; the other columns get whatever the table gives a new row.
                db.Insert("Website_list", dic)
                ' Reloads every site and selects the new one by name.
                ReadDatabases(sInput)
            Else
                MsgBox("Web site with that name already exists." & vbCrLf & "Please choose another name.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "New web site")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Clears only the database and file-system detail boxes. The website fields are overwritten
    ''' when the selected name is found.
    ''' </summary>
    Private Sub ClearAllFields()
        On Error Resume Next

        chkDatabaseActive.Checked = False
        txtDBhost.Text = ""
        txtDBuser.Text = ""
        txtDBpass.Text = ""
        txtDBname.Text = ""
        txtDBtables.Text = ""
        chkDatabaseDropTables.Checked = False
        txtFilesystemPath.Text = ""
    End Sub
    ''' <summary>
    ''' Adds a database entry to the selected site after checking that its name is unique within
    ''' that site. On a successful insert the name is appended to lstDatabase and a matching empty
    ''' clsDatabase to the site's Database collection. Both are appended at the end, so
    ''' UpdateDatabase and btnDatabaseDelete_Click can reach the same entry by index.
    ''' </summary>
    Private Sub btnDatabaseNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatabaseNew.Click
        If lstWebsites.SelectedItems.Count = 0 Then Exit Sub
        Dim sInput As String = InputBox("Enter name for your new database:", "New database")
        If sInput.Length > 0 Then
            'check if database already exist
            If db.ExecuteScalar("SELECT COUNT(*) FROM DB_list WHERE (Website_ID = " & websiteID & ") AND (db_name = '" & sInput.Replace("'", "''") & "')") = 0 Then
                Dim dic As New Dictionary(Of String, String)
                ' websiteID is a Short and is converted to its string form for the dictionary.
                dic.Add("Website_ID", websiteID)
                dic.Add("db_name", sInput)
                If db.Insert("DB_list", dic) Then
                    lstDatabase.Items.Add(sInput)
                    Dim d As New clsDatabase
                    d.DBhost = ""
                    d.DBuser = ""
                    d.DBpass = ""
                    d.DBname = sInput
                    d.DBtables = ""
                    d.DBtabledrop = False
                    d.Active = False
                    ' alWebsiteList and lstWebsites share positions, so the selected index reaches
                    ' the same site as websiteID.
                    alWebsiteList.Item(lstWebsites.SelectedIndex).Database.Add(d)
                End If
            Else
                MsgBox("Database with that name already exists." & vbCrLf & "Please choose another name.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "New database")
            End If

        End If
    End Sub
    ''' <summary>
    ''' Lists the folders under the site's remote root through frmSelectFTPfolder, using the site's
    ''' protocol, host, port and login. Each returned folder, other than dot entries, is added as a
    ''' file-system path relative to the root.
    ''' </summary>
    Private Sub btnFilesystemNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilesystemNew.Click
        If lstWebsites.SelectedItems.Count = 0 Then Exit Sub
        Dim w As clsWebsite = alWebsiteList.Item(lstWebsites.SelectedIndex)

        Dim ftp As New frmSelectFTPfolder
        ftp.FTPprotocol = w.FTPS
        ftp.host = w.FTPhost
        ftp.port = w.FTPport
        ftp.user = w.FTPuser
        ftp.pass = w.FTPpass
        ftp.dir = w.DestRootPath
        Dim folders() As String = ftp.GetFolders()
        If Not folders Is Nothing Then
            ' A Nothing result and an empty array both add nothing.
            If folders.Count > 0 Then
                For Each f As String In folders
                    ' Drops the current and parent directory entries, and any name ending in a
                    ' dot.
                    If Not f.EndsWith("..") AndAlso Not f.EndsWith(".") Then
                        ' The root is only stripped when it is longer than one character;
                        ' replacing a root of "/" would delete every slash in the path. Example:
                        ' root "/public_html" and entry "/public_html/images" become "/images",
                        ' then "images" after the leading slash is removed.
                        If w.DestRootPath.Length > 1 Then
                            f = f.Replace(w.DestRootPath, "")
                        End If
                        If f.StartsWith("/") Then f = f.Remove(0, 1)
                        AddNewFilesystem(f)
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shared by the FTP folder import and the Enter key in txtFilesystemPath. It inserts the path
    ''' for the current site unless that site already has it. The path is appended to both
    ''' lstFileSystem and the site's FileSystem collection, which keeps their positions aligned.
    ''' When many folders are imported, each one that already exists shows its own message box.
    ''' </summary>
    Private Sub AddNewFilesystem(ByVal sName As String, Optional bActive As Boolean = True)
        If lstWebsites.SelectedItems.Count = 0 Then Exit Sub
        If sName.Length > 0 Then
            'check if path already exist
            If db.ExecuteScalar("SELECT COUNT(*) FROM FS_list WHERE (Website_ID = " & websiteID & ") AND (FS_path='" & sName.Replace("'", "''") & "')") = 0 Then
                Dim dic As New Dictionary(Of String, String)
                dic.Add("Website_ID", websiteID)
                dic.Add("FS_path", sName)
                If db.Insert("FS_list", dic) Then
                    lstFileSystem.Items.Add(sName)
                    Dim f As New clsFileSystem
                    f.FSpath = sName
                    f.Active = bActive
                    alWebsiteList.Item(lstWebsites.SelectedIndex).FileSystem.Add(f)
                End If
            Else
                MsgBox("Path with that name already exists." & vbCrLf & "Please choose another name.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "New filesystem")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected site's file-system rows, database rows and then the site row itself. It
    ''' then reloads everything with no name, so the first remaining site becomes selected. Only a
    ''' Yes answer proceeds; No and Cancel do nothing.
    ''' </summary>
    Private Sub btnWebsiteDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWebsiteDelete.Click
        If lstWebsites.SelectedItems.Count = 0 Then Exit Sub
        Dim res As Integer = MsgBox("Are you sure to delete website: " & vbCrLf & lstWebsites.SelectedItem.ToString, MsgBoxStyle.YesNoCancel + vbQuestion, "Delete web site")
        If res = MsgBoxResult.Yes Then
            db.Delete("FS_list", "Website_ID=" & websiteID)
            db.Delete("DB_list", "Website_ID=" & websiteID)
            db.Delete("Website_list", "ID=" & websiteID)
            ReadDatabases()
        End If
    End Sub
    ''' <summary>
    ''' Deletes the selected database row, matched by site ID and name, then removes the same entry
    ''' from memory and from the list box.
    ''' </summary>
    Private Sub btnDatabaseDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatabaseDelete.Click
        If lstDatabase.SelectedItems.Count = 0 Then Exit Sub

        Dim res As Integer = MsgBox("Are you sure to delete database: " & vbCrLf & lstDatabase.SelectedItem.ToString, MsgBoxStyle.YesNoCancel + vbQuestion, "Delete database")
        If res = MsgBoxResult.Yes Then
            ' The collection entry is removed before the list item because removing the list item
            ' clears SelectedIndex, which the RemoveAt call needs.
            If db.Delete("DB_list", "Website_ID=" & websiteID & " AND db_name='" & lstDatabase.SelectedItem.ToString.Replace("'", "''") & "'") Then
                'remove from the object
                alWebsiteList.Item(lstWebsites.SelectedIndex).Database.RemoveAt(lstDatabase.SelectedIndex)
                lstDatabase.Items.Remove(lstDatabase.SelectedItem)
                If lstDatabase.Items.Count > 0 Then
                    lstDatabase.SetSelected(0, True)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Deletes every selected path of the current site, both in the table and in memory.
    ''' </summary>
    Private Sub btnFilesystemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilesystemDelete.Click
        If lstFileSystem.SelectedItems.Count = 0 Then Exit Sub
        Dim res As Integer = MsgBox("Are you sure to delete selected filesystem(s)?", MsgBoxStyle.YesNoCancel + vbQuestion, "Delete filesystem")
        If res = MsgBoxResult.Yes Then
            Dim i As Short
            ' Works from the last selected item to the first, so removing an entry never shifts
            ' the positions of entries still waiting. Example: with items 1 and 3 selected, item 3
            ' is removed first and item 1 second. Working forward would turn item 3 into item 2
            ' before it was reached.
            For i = lstFileSystem.SelectedItems.Count - 1 To 0 Step -1
                If db.Delete("FS_list", "Website_ID=" & websiteID & " AND fs_path='" & CStr(lstFileSystem.SelectedItems(i)).Replace("'", "''") & "'") Then
                    ' The index is read before the list item is removed, so it still points at the
                    ' matching collection entry.
                    alWebsiteList.Item(lstWebsites.SelectedIndex).FileSystem.RemoveAt(lstFileSystem.SelectedIndices(i))
                    lstFileSystem.Items.Remove(lstFileSystem.SelectedItems(i))
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Saves every database detail field of the selected entry. The WHERE clause uses the old name
    ''' still shown in the list, so a new name typed into txtDBname is applied as a rename. Check
    ''' boxes are stored as "1" or "0". After the row is saved, the in-memory entry and the list
    ''' text are updated to match.
    ''' </summary>
    Private Sub UpdateDatabase()
        If lstDatabase.SelectedItems.Count = 0 Then Exit Sub
        Dim dic As New Dictionary(Of String, String)
        dic.Add("db_host", txtDBhost.Text)
        dic.Add("db_user", txtDBuser.Text)
        dic.Add("db_pass", txtDBpass.Text)
        dic.Add("db_name", txtDBname.Text)
        dic.Add("db_tables", txtDBtables.Text)
        dic.Add("db_tabledrop", IIf(chkDatabaseDropTables.Checked, "1", "0"))
        dic.Add("Active", IIf(chkDatabaseActive.Checked, "1", "0"))
        If db.Update("DB_list", dic, "Website_ID=" & websiteID & " AND db_name='" & lstDatabase.SelectedItem.ToString.Replace("'", "''") & "'") Then
            ' The entry is found by index, relying on lstDatabase and the Database collection
            ' sharing positions.
            Dim d As clsDatabase = alWebsiteList.Item(lstWebsites.SelectedIndex).Database(lstDatabase.SelectedIndex)
            d.DBhost = txtDBhost.Text
            d.DBuser = txtDBuser.Text
            d.DBpass = txtDBpass.Text
            d.DBname = txtDBname.Text
            d.DBtables = txtDBtables.Text
            d.DBtabledrop = chkDatabaseDropTables.Checked
            d.Active = chkDatabaseActive.Checked
            ' Updating the list text makes later name lookups find the renamed entry.
            lstDatabase.Items(lstDatabase.SelectedIndex) = txtDBname.Text

        End If
    End Sub
    ''' <summary>
    ''' Same pattern as UpdateDatabase: the row is matched on the old path shown in the list, so
    ''' editing txtFilesystemPath renames the entry.
    ''' </summary>
    Private Sub UpdateFilesystem()
        If lstFileSystem.SelectedItems.Count = 0 Then Exit Sub
        Dim dic As New Dictionary(Of String, String)
        dic.Add("FS_path", txtFilesystemPath.Text)
        dic.Add("Active", IIf(chkFilesystemActive.Checked, "1", "0"))
        If db.Update("FS_list", dic, "Website_ID=" & websiteID & " AND FS_path='" & lstFileSystem.SelectedItem.ToString.Replace("'", "''") & "'") Then
            Dim f As clsFileSystem = alWebsiteList.Item(lstWebsites.SelectedIndex).Filesystem(lstFileSystem.SelectedIndex)
            f.FSpath = txtFilesystemPath.Text
            f.Active = chkFilesystemActive.Checked
            lstFileSystem.Items(lstFileSystem.SelectedIndex) = txtFilesystemPath.Text
        End If
    End Sub
    ''' <summary>
    ''' Runs when any website field loses focus or a website check box is clicked, and saves the
    ''' whole site record each time. The row is matched by websiteID rather than by name, so
    ''' renaming works. Dest_path_local comes from the shared local path box, so every save writes
    ''' the current shared value into this site's row.
    ''' </summary>
    Private Sub updateWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWebsiteName.Leave, txtWebsiteURL.Leave, chkWebsiteBackupFS.Click, chkWebsiteBackupDB.Click, txtWebsiteOnlineRootPath.Leave, txtWebsiteOnlineBackupPath.Leave, cboFTPprotocol.Leave, txtWebsiteFTPhost.Leave, txtWebsiteFTPport.Leave, txtWebsiteFTPuser.Leave, txtWebsiteFTPpass.Leave, chkWebsiteActive.Click, cboWebsiteGroup.Leave
        If lstWebsites.SelectedItems.Count = 0 Then Exit Sub
        Dim dic As New Dictionary(Of String, String)
        dic.Add("Name", txtWebsiteName.Text)
        dic.Add("URL", txtWebsiteURL.Text)
        dic.Add("Backup_FS", IIf(chkWebsiteBackupFS.Checked, "1", "0"))
        dic.Add("Backup_DB", IIf(chkWebsiteBackupDB.Checked, "1", "0"))
        dic.Add("Dest_path_online", txtWebsiteOnlineBackupPath.Text)
        dic.Add("Dest_path_local", txtWebsiteLocalBackupPath.Text)
        dic.Add("Dest_root_path", txtWebsiteOnlineRootPath.Text)
        ' The combo index is stored as the protocol value. UploadFile branches on the same number,
        ' so the combo items must stay in the enum's order.
        dic.Add("FTPS", cboFTPprotocol.SelectedIndex.ToString)
        dic.Add("FTP_host", txtWebsiteFTPhost.Text)
        dic.Add("FTP_port", txtWebsiteFTPport.Text)
        dic.Add("FTP_user", txtWebsiteFTPuser.Text)
        dic.Add("FTP_pass", txtWebsiteFTPpass.Text)
        dic.Add("Active", IIf(chkWebsiteActive.Checked, "1", "0"))
        ' The group is chosen by name in the combo but stored as an ID.
        dic.Add("GroupID", fGroupID(cboWebsiteGroup.Text))
        If db.Update("Website_list", dic, "ID=" & websiteID) Then
            With CType(alWebsiteList.Item(lstWebsites.SelectedIndex), clsWebsite)
                .Name = txtWebsiteName.Text
                .URL = txtWebsiteURL.Text
                .BackupFS = chkWebsiteBackupFS.Checked
                .BackupDB = chkWebsiteBackupDB.Checked
                .DestPathOnline = txtWebsiteOnlineBackupPath.Text
                .DestRootPath = txtWebsiteOnlineRootPath.Text
                .FTPS = cboFTPprotocol.SelectedIndex 'FTPprotocol [FTP=0, FTPS=1, SFTP=2]
                .FTPhost = txtWebsiteFTPhost.Text
                ' Val reads leading digits and stops at the first other character. For example,
                ' "2121x" gives 2121 and "abc" gives 0.
                .FTPport = Val(txtWebsiteFTPport.Text)
                .FTPuser = txtWebsiteFTPuser.Text
                .FTPpass = txtWebsiteFTPpass.Text
                .Active = chkWebsiteActive.Checked
                ' In memory the group is kept as a name, matching what ReadDatabases loads.
                .GroupID = cboWebsiteGroup.Text

                ' Keeps the list text equal to the saved name so later name lookups still match.
                lstWebsites.Items(lstWebsites.SelectedIndex) = txtWebsiteName.Text
            End With
        End If
    End Sub
    ''' <summary>
    ''' Looks up a group's ID by its name. It returns "0" when the query gives an empty result or
    ''' throws, for example when no group has that name.
    ''' </summary>
    Private Function fGroupID(ByVal sName As String) As String
        Try
            fGroupID = db.ExecuteScalar("SELECT ID FROM [Group] WHERE Name='" & sName.Replace("'", "''") & "'")
            If fGroupID = "" Then fGroupID = "0"
        Catch ex As Exception
            fGroupID = "0"
        End Try

    End Function
    ''' <summary>
    ''' The chosen folder goes into the shared settings object rather than a single site. The next
    ''' site save also writes it to that site's Dest_path_local.
    ''' </summary>
    Private Sub btnWebsiteLocalBackupSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWebsiteLocalBackupSelect.Click
        Dim fd As New FolderBrowserDialog
        fd.ShowNewFolderButton = True
        If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtWebsiteLocalBackupPath.Text = fd.SelectedPath
            WeBupSettings.DestPathLocal = txtWebsiteLocalBackupPath.Text
        End If
    End Sub
    Private Sub btnDatabasePassShow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnDatabasePassShow.MouseDown
        ' Chr(0) turns off masking while the button is held down; MouseUp restores the asterisk.
        txtDBpass.PasswordChar = Chr(0)
    End Sub
    Private Sub btnDatabasePassShow_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnDatabasePassShow.MouseUp
        txtDBpass.PasswordChar = "*"c
    End Sub
    Private Sub btnWebsitePassShow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnWebsitePassShow.MouseDown
        txtWebsiteFTPpass.PasswordChar = Chr(0)
    End Sub
    Private Sub btnWebsitePassShow_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnWebsitePassShow.MouseUp
        txtWebsiteFTPpass.PasswordChar = "*"c
    End Sub



    ''' <summary>
    ''' Fills the backup script template with the selected site's settings and uploads it through
    ''' UploadFile. Text placeholders are replaced in order; each Replace changes every occurrence
    ''' of its placeholder. Boolean flags are inserted as "True" or "False".
    ''' </summary>
    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        If lstWebsites.SelectedItems.Count = 0 Then Exit Sub
        Dim msgres As Integer = MsgBox("Upload new settings to selected web site now? ", MsgBoxStyle.YesNoCancel + vbQuestion, "Upload settings")
        If msgres = MsgBoxResult.Yes Then
            Dim backupFile As String = My.Resources.backup_template_php
            backupFile = backupFile.Replace("#backupwebsite#", alWebsiteList.Item(lstWebsites.SelectedIndex).BackupFS.ToString)
            'read ALL folders that need to backup and set path
            Dim strFolder As String = ""
            ' An entry of exactly "*" replaces anything gathered so far with the whole root minus
            ' the backup folder, and ends the loop. This check comes before the Active test, so
            ' even an inactive "*" entry takes effect. Otherwise each active path is wrapped in
            ' escaped quotes. Example: active "images" and "docs" give '\'images\' \'docs\'' once
            ' the outer quotes are added.
            For Each fs As clsFileSystem In alWebsiteList.Item(lstWebsites.SelectedIndex).FileSystem
                If fs.FSpath = "*" Then
                    strFolder = "* --exclude \'backup\'"
                    Exit For
                End If
                If fs.Active Then
                    strFolder = strFolder & "\'" & fs.FSpath & "\' "
                End If
            Next
            backupFile = backupFile.Replace("#backup_folder_paths_array#", "'" & strFolder.TrimEnd & "'")
            ' Leading slashes are trimmed, so "/backups/" becomes "backups/".
            backupFile = backupFile.Replace("#backup_destination_folder_path#", alWebsiteList.Item(lstWebsites.SelectedIndex).DestPathOnline.ToString.TrimStart("/"c))
            backupFile = backupFile.Replace("#backup_file_zipped_path#", "backup_file")

            backupFile = backupFile.Replace("#backupdatabase#", alWebsiteList.Item(lstWebsites.SelectedIndex).BackupDB.ToString)
            Dim strDBhost As String = ""
            Dim strDBuser As String = ""
            Dim strDBpass As String = ""
            Dim strDBname As String = ""
            Dim strDBtable As String = ""
            Dim strDBdrop As String = ""
            ' Inside this loop, db is each clsDatabase, not the form's data access field.
            For Each db As clsDatabase In alWebsiteList.Item(lstWebsites.SelectedIndex).Database
                If db.Active Then
                    ' Each active database adds one quoted value to each of the six lists, so the
                    ' lists stay aligned by position.
                    strDBhost = strDBhost & "'" & db.DBhost & "' "
                    strDBuser = strDBuser & "'" & db.DBuser & "' "
                    strDBpass = strDBpass & "'" & db.DBpass & "' "
                    strDBname = strDBname & "'" & db.DBname & "' "
                    strDBtable = strDBtable & "'" & db.DBtables & "' "
                    strDBdrop = strDBdrop & "'" & db.DBtabledrop.ToString & "' "
                End If
            Next
            strDBhost = strDBhost.TrimEnd
            strDBuser = strDBuser.TrimEnd
            strDBpass = strDBpass.TrimEnd
            strDBname = strDBname.TrimEnd
            strDBtable = strDBtable.TrimEnd
            strDBdrop = strDBdrop.TrimEnd

            ' After trimming, the space between neighbouring values becomes a comma. Example:
            ' hosts a and b go from "'a' 'b' " to "'a' 'b'" to "'a', 'b'". With no active
            ' databases every list stays empty.
            strDBhost = strDBhost.Replace("' '", "', '")
            strDBuser = strDBuser.Replace("' '", "', '")
            strDBpass = strDBpass.Replace("' '", "', '")
            strDBname = strDBname.Replace("' '", "', '")
            strDBtable = strDBtable.Replace("' '", "', '")
            strDBdrop = strDBdrop.Replace("' '", "', '")


            backupFile = backupFile.Replace("#dbhost#", strDBhost)
            backupFile = backupFile.Replace("#dbuser#", strDBuser)
            backupFile = backupFile.Replace("#dbpass#", strDBpass)
            backupFile = backupFile.Replace("#dbname#", strDBname)
            backupFile = backupFile.Replace("#dbtable#", strDBtable)
            backupFile = backupFile.Replace("#dropTable#", strDBdrop)

            ' Only the Boolean result reaches the user; error details are discarded inside
            ' UploadFile.
            If UploadFile(alWebsiteList.Item(lstWebsites.SelectedIndex), backupFile) Then
                MsgBox("Backup file creation succeed.", vbInformation + vbOKOnly, "Backup file uploading")
            Else
                MsgBox("Backup file creation error!", vbCritical + vbOKOnly, "Backup file uploading")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Chooses the transfer method from the site's protocol number and returns True on success. Any
    ''' exception in a branch returns False. Plain FTP confirms the upload by asking the server for
    ''' the file size. FTPS and SFTP first write the script to a backup.php file in the temp folder,
    ''' upload it, then delete it. A protocol value that matches no case falls through to the end of
    ''' the Function and returns False, the Boolean default.
    ''' </summary>
    Private Function UploadFile(ByVal ws As clsWebsite, ByVal sFile As String) As Boolean
        Select Case ws.FTPS
            Case clsWebsite.FTPprotocol.FTP 'FTP
                Try
                    ' The root path is appended directly after the host, so it must start with a
                    ' slash to form a valid path.
                    Dim ftpuri = "ftp://" & ws.FTPhost & ws.DestRootPath & "\backup.php"
                    Dim request As FtpWebRequest = DirectCast(WebRequest.Create(ftpuri), FtpWebRequest)
                    request.Credentials = New NetworkCredential(ws.FTPuser, ws.FTPpass)
                    request.Method = WebRequestMethods.Ftp.UploadFile
                    request.UseBinary = True

                    ' ASCII encoding gives exactly one byte per character, so data.Length is the
                    ' size the server should report.
                    Dim data() As Byte = System.Text.Encoding.ASCII.GetBytes(sFile)
                    Dim req As Stream = request.GetRequestStream()
                    req.Write(data, 0, data.Length)
                    ' Closing the request stream completes the upload before the size check opens
                    ' a second request.
                    req.Close()
                    req.Dispose()
                    ' BackupFileExist returns 0 on any error, so a failed size check counts as a
                    ' failed upload unless the script is empty.
                    Dim byteLength As Long = BackupFileExist(ws)
                    If byteLength = data.Length Then
                        Return True
                    Else
                        Return False
                    End If
                Catch ex As Exception
                    Return False
                End Try
            Case clsWebsite.FTPprotocol.FTPS ' = FTPS.
                Try
                    Dim LocalDataFilePath = Path.GetTempPath & "backup.php"
                    ' The temp file name is fixed, so a copy left from an earlier attempt is
                    ' removed first.
                    If File.Exists(LocalDataFilePath) Then File.Delete(LocalDataFilePath)
                    File.WriteAllText(LocalDataFilePath, sFile)

                    Dim credentials As New NetworkCredential(ws.FTPuser, ws.FTPpass)
                    Dim clientCertificate As X509Certificate = Nothing

                    Using ftpsClient As New AlexPilotti.FTPS.Client.FTPSClient

                        ' Connects with the site's host, port and login.
                        ' ValidateTestServerCertificate decides whether the server certificate is
                        ' accepted, and 10000 is passed as the timeout argument.
                        ftpsClient.Connect(ws.FTPhost, ws.FTPport, credentials, AlexPilotti.FTPS.Client.ESSLSupportMode.CredentialsRequested, AddressOf ValidateTestServerCertificate, clientCertificate, 0, 0, 0, 10000, False, AlexPilotti.FTPS.Client.EDataConnectionMode.Undefined)
                        ftpsClient.PutFile(LocalDataFilePath, ws.DestRootPath & "/backup.php")
                        ftpsClient.Close()
                    End Using
                    ' The temp file is deleted only after success; on an exception it stays until
                    ' the next attempt removes it.
                    File.Delete(LocalDataFilePath)
                    Return True
                Catch ex As Exception
                    Return False
                End Try
            Case clsWebsite.FTPprotocol.SFTP ' = SFTP.
                Try
                    Dim LocalDataFilePath = Path.GetTempPath & "backup.php"
                    If File.Exists(LocalDataFilePath) Then File.Delete(LocalDataFilePath)
                    File.WriteAllText(LocalDataFilePath, sFile)
                    Dim sessionOptions = New WinSCP.SessionOptions
                    With sessionOptions
                        .Protocol = WinSCP.Protocol.Sftp
                        .HostName = ws.FTPhost
                        .UserName = ws.FTPuser
                        .Password = ws.FTPpass
                        .PortNumber = ws.FTPport
                        .GiveUpSecurityAndAcceptAnySshHostKey = True
                    End With

                    Using mySession = New WinSCP.Session
                        mySession.Open(sessionOptions)
                        Dim transferOptions = New WinSCP.TransferOptions()
                        transferOptions.TransferMode = WinSCP.TransferMode.Binary
                        Dim transferResult = mySession.PutFiles(LocalDataFilePath, ws.DestRootPath & "/backup.php", False, transferOptions)
                        ' Check throws if any file in the transfer failed, which sends control to
                        ' the Catch and returns False.
                        transferResult.Check()
                        mySession.Close()
                    End Using
                    File.Delete(LocalDataFilePath)
                    Return True
                Catch ex As Exception
                    Return False
                End Try
        End Select
    End Function
    ''' <summary>
    ''' Returns the remote size of backup.php through an FTP size request, or 0 on any error,
    ''' including a missing file. Only the plain FTP branch of UploadFile uses it.
    ''' </summary>
    Private Function BackupFileExist(ByVal ws As clsWebsite) As Long
        Try
            Dim ftpuri = "ftp://" & ws.FTPhost & ws.DestRootPath & "\backup.php"
            Dim request As FtpWebRequest = DirectCast(WebRequest.Create(ftpuri), FtpWebRequest)
            request.Credentials = New NetworkCredential(ws.FTPuser, ws.FTPpass)
            request.Method = WebRequestMethods.Ftp.GetFileSize
            request.UseBinary = True

            Using response As FtpWebResponse = DirectCast(request.GetResponse(), FtpWebResponse)
                Return response.ContentLength
            End Using

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Enter adds the typed path as a new entry, using the current Active check box, instead of
    ''' renaming the selected one.
    ''' </summary>
    Private Sub txtFilesystemPath_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFilesystemPath.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            AddNewFilesystem(txtFilesystemPath.Text, chkFilesystemActive.Checked)
            ' Clearing the selection first means that when txtFilesystemPath later loses focus,
            ' UpdateFilesystem finds nothing selected and does not overwrite an entry with the
            ' empty text.
            lstFileSystem.ClearSelected()
            txtFilesystemPath.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Refills both group combos from the [Group] table, then restores the website group selection
    ''' by its old position. If that position no longer exists, the assignment throws and the
    ''' selection is cleared. Example: an old index of 3 with only two groups left falls back to -1.
    ''' </summary>
    Private Sub ReadGroups()
        Dim oldIndex As Short = cboWebsiteGroup.SelectedIndex
        cboGroups.Items.Clear()
        cboWebsiteGroup.Items.Clear()
        Dim dt As DataTable = db.GetDataTable("SELECT Name FROM [Group]")
        For Each row As DataRow In dt.Rows
            cboGroups.Items.Add(row("Name"))
            cboWebsiteGroup.Items.Add(row("Name"))
        Next
        Try
            cboWebsiteGroup.SelectedIndex = oldIndex
        Catch ex As Exception
            cboWebsiteGroup.SelectedIndex = -1
        End Try

    End Sub
    ''' <summary>
    ''' Adds a group after checking that its name is unused, then reloads both combos. Cancel or an
    ''' empty name does nothing.
    ''' </summary>
    Private Sub btnGroupNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupNew.Click
        Dim sInput As String = InputBox("Enter name for your new group:", "New web site group")
        If sInput.Length > 0 Then
            'check if group already exist
            If db.ExecuteScalar("SELECT COUNT(*) FROM [Group] WHERE Name='" & sInput.Replace("'", "''") & "'") = 0 Then
                Dim dic As New Dictionary(Of String, String)
                dic.Add("Name", sInput)
                db.Insert("[Group]", dic)
                ReadGroups()
            Else
                MsgBox("Group with that name already exists." & vbCrLf & "Please choose another name.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "New web site group")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Deletes the group named in cboGroups and reloads the combos. alWebsiteList is not reloaded,
    ''' so sites keep the group name they had in memory.
    ''' </summary>
    Private Sub btnGroupDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupDelete.Click
        If cboGroups.Text.Length = 0 Then Exit Sub
        Dim res As Integer = MsgBox("Are you sure to delete group: " & vbCrLf & cboGroups.Text, MsgBoxStyle.YesNoCancel + vbQuestion, "Delete web site group")
        If res = MsgBoxResult.Yes Then
            db.Delete("[Group]", "Name='" & cboGroups.Text.Replace("'", "''") & "'")
            ReadGroups()
        End If
    End Sub

    ''' <summary>
    ''' Renames the group, then reloads the groups and all sites so that each site's joined
    ''' GroupName shows the new name.
    ''' </summary>
    Private Sub btnGroupEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupEdit.Click
        If cboGroups.Text.Length = 0 Then Exit Sub
        Dim sInput As String = InputBox("Enter new name for selected group: " & cboGroups.Text, "Rename web site group")
        If sInput.Length > 0 Then
            Dim dic As New Dictionary(Of String, String)
            dic.Add("Name", sInput)
            db.Update("[Group]", dic, "Name='" & cboGroups.Text.Replace("'", "''") & "'")
            ReadGroups()
            ReadDatabases()
        End If
    End Sub

    ''' <summary>
    ''' Exports the five tables as XML into a data folder under the user's application data folder
    ''' named after the assembly. It then packs them into a .wbp archive, optionally
    ''' password-protected, and removes the data folder. AndAlso stops at the first failed export,
    ''' so nothing is archived in that case.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim sPass As String = InputBox("Select password for your exported data." & vbCrLf & "Leave blank for unsecured export.", "Select password")
        Dim strDefaultDataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & Assembly.GetExecutingAssembly().GetName().Name
        ' Removing any earlier data folder keeps stale XML from a previous run out of the archive.
        If System.IO.Directory.Exists(strDefaultDataPath & "\data") Then
            My.Computer.FileSystem.DeleteDirectory(strDefaultDataPath & "\data", FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
        System.IO.Directory.CreateDirectory(strDefaultDataPath & "\data")
        If db.ExportTableAsXML("[Group]", strDefaultDataPath & "\data") AndAlso _
           db.ExportTableAsXML("Website_list", strDefaultDataPath & "\data") AndAlso _
           db.ExportTableAsXML("DB_list", strDefaultDataPath & "\data") AndAlso _
           db.ExportTableAsXML("FS_list", strDefaultDataPath & "\data") AndAlso _
           db.ExportTableAsXML("Settings", strDefaultDataPath & "\data") Then
            ' The exported group file is renamed so the AddFile call below and the import can both
            ' use the name Group.xml.
            My.Computer.FileSystem.RenameFile(strDefaultDataPath & "\data\[Group].xml", "Group.xml")
            Dim ZipFile As New Zip.ZipFile
            With ZipFile
                If sPass.Length > 0 Then
                    .Password = sPass
                End If
                ' The second argument places each file under a "data" folder inside the archive,
                ' so extraction recreates data\ on import.
                .AddFile(strDefaultDataPath & "\data\Group.xml", "data")
                .AddFile(strDefaultDataPath & "\data\Website_list.xml", "data")
                .AddFile(strDefaultDataPath & "\data\DB_list.xml", "data")
                .AddFile(strDefaultDataPath & "\data\FS_list.xml", "data")
                .AddFile(strDefaultDataPath & "\data\Settings.xml", "data")
                ' hh is the 12-hour clock, so an export at 14:05 writes hour "02".
                .Save(strDefaultDataPath & "\export_" & Date.Now.ToString("yy_MM_dd_hh_mm_ss") & ".wbp")
                .Dispose()
            End With

            My.Computer.FileSystem.DeleteDirectory(strDefaultDataPath & "\data", FileIO.DeleteDirectoryOption.DeleteAllContents)
            MsgBox("Exported!", MsgBoxStyle.Information, "Export data")
        Else
            MsgBox("Not exported!", MsgBoxStyle.Information, "Export data")
        End If

    End Sub

    ''' <summary>
    ''' Recreates an empty data folder, lets the user pick a .wbp archive and extracts it there. It
    ''' then loads the group, site, database and path XML files into the store in that order.
    ''' AndAlso stops at the first failed load, and the later files are not loaded. The wait cursor
    ''' and the data folder are cleaned up on each path that leaves after a file is chosen.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim strDefaultDataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & Assembly.GetExecutingAssembly().GetName().Name
        If System.IO.Directory.Exists(strDefaultDataPath & "\data") Then
            My.Computer.FileSystem.DeleteDirectory(strDefaultDataPath & "\data", FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
        System.IO.Directory.CreateDirectory(strDefaultDataPath & "\data")

        Dim dlg As New OpenFileDialog
        dlg.CheckFileExists = True
        dlg.Filter = "WeBup Files (*.wbp)|*.wbp"
        dlg.InitialDirectory = strDefaultDataPath
        dlg.Title = "Select file to import:"
        ' Cancelling the dialog leaves the freshly created empty data folder in place.
        If dlg.ShowDialog = DialogResult.OK Then
            Dim sPass As String = InputBox("Type password for selected file." & vbCrLf & "Leave blank for unsecured data.", "Type password")
            Me.Cursor = Cursors.WaitCursor
            Dim zip As New Ionic.Zip.ZipFile(dlg.FileName)

            For Each ZipEntry As Ionic.Zip.ZipEntry In zip
                'When an entry uses encryption, the password must be supplied in order to unzip it:
                If ZipEntry.UsesEncryption Then
                    ' An encrypted entry with no password given aborts the whole import before
                    ' anything is loaded.
                    If sPass.Length = 0 Then
                        MsgBox("This is encrypted file!" & vbCrLf & "Please try again with a valid password.", MsgBoxStyle.Information, "Password not correct.")
                        Me.Cursor = Cursors.Default
                        zip.Dispose()
                        Exit Sub
                    Else
                        Try
                            ' A wrong password makes the extraction throw, which aborts the import
                            ' and removes what was extracted so far.
                            ZipEntry.ExtractWithPassword(strDefaultDataPath, sPass)
                        Catch ex As Exception
                            MsgBox("Password didn't match!" & vbCrLf & "Not imported!", MsgBoxStyle.Information, "Import data")
                            My.Computer.FileSystem.DeleteDirectory(strDefaultDataPath & "\data", FileIO.DeleteDirectoryOption.DeleteAllContents)
                            Me.Cursor = Cursors.Default
                            zip.Dispose()
                            Exit Sub
                        End Try

                    End If
                Else
                    'Otherwise, you don't need to do anything special:
                    ZipEntry.Extract(strDefaultDataPath, False)
                End If
            Next
            zip.Dispose()

            If db.updateGroups(strDefaultDataPath & "\data\Group.xml") AndAlso _
               db.updateWebsiteList(strDefaultDataPath & "\data\Website_list.xml") AndAlso _
               db.updateDbList(strDefaultDataPath & "\data\DB_list.xml") AndAlso _
               db.updateFsList(strDefaultDataPath & "\data\FS_list.xml") Then
                ' On success the groups and sites are reread so the form shows the imported data.
                MsgBox("Imported!", MsgBoxStyle.Information, "Import data")
                ReadGroups()
                ReadDatabases()
            Else
                MsgBox("Not imported!", MsgBoxStyle.Information, "Import data")
            End If
            My.Computer.FileSystem.DeleteDirectory(strDefaultDataPath & "\data", FileIO.DeleteDirectoryOption.DeleteAllContents)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Empties the group, site, database and path tables after a Yes answer, then reloads the now
    ''' empty lists. The Settings table is not touched. AndAlso stops at the first table that fails
    ''' to clear.
    ''' </summary>
    Private Sub btnDeleteAllWebsites_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteAllWebsites.Click

        If MsgBox("Delete all web sites?" & vbCrLf & "Make sure that you have backup for all your web sites settings!", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Critical, "Delete all your web sites") = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            If db.ClearTable("[Group]", False) AndAlso _
               db.ClearTable("Website_list", False) AndAlso _
               db.ClearTable("DB_list", False) AndAlso _
               db.ClearTable("FS_list", False) Then
                MsgBox("Deleted!", MsgBoxStyle.Information, "Delete data")
                ReadGroups()
                ReadDatabases()
            Else
                MsgBox("Not deleted!", MsgBoxStyle.Information, "Delete data")
            End If
            Me.Cursor = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Leaving the path box saves the selected entry; see the Enter handling in
    ''' txtFilesystemPath_KeyUp.
    ''' </summary>
    Private Sub txtFilesystemPath_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFilesystemPath.Leave
        UpdateFilesystem()
    End Sub

    Private Sub chkFilesystemActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFilesystemActive.Click
        UpdateFilesystem()
    End Sub

    ''' <summary>
    ''' One handler saves the selected database entry when any of its fields loses focus or either
    ''' check box is clicked.
    ''' </summary>
    Private Sub txtDB_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDBhost.Leave, txtDBuser.Leave, txtDBpass.Leave, txtDBname.Leave, txtDBtables.Leave, chkDatabaseActive.Click, chkDatabaseDropTables.Click
        UpdateDatabase()
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only for user changes, so the SelectedIndex assignment in
    ''' ReadWeBupSettings does not write back.
    ''' </summary>
    Private Sub cboLocalPathType_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLocalPathType.SelectionChangeCommitted
        WeBupSettings.DestLocalType = cboLocalPathType.SelectedIndex
    End Sub
    ''' <summary>
    ''' Name of the site to select when the form loads, passed in through the constructor.
    ''' </summary>
    Private selectWebsite As String

    ''' <summary>
    ''' The optional website name is stored for frmEdit_Load; an empty name selects the first site.
    ''' </summary>
    Public Sub New(Optional ByVal website As String = "")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        selectWebsite = website
    End Sub

    ''' <summary>
    ''' Certificate callback for the FTPS connection. It accepts the server only when there are no
    ''' SSL policy errors; otherwise the connection fails and UploadFile returns False. It is Shared
    ''' because it uses no form state.
    ''' </summary>
    Private Shared Function ValidateTestServerCertificate(ByVal sender As Object, ByVal certificate As X509Certificate, ByVal chain As X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function


End Class
