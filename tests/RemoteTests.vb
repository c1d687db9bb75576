Imports WeBup

''' <summary>Backup, download, cancel, the folder browser and the backup script's upload, against the web sites' servers over FTP, FTPS and SFTP</summary>
Public Class RemoteTests

    Private db As clsSQLiteData = NewDatabase()
    ''' <summary>
    ''' The folder under which each test site's files are created. The servers publish it, and
    ''' NewSite stores each site's folder in the row as Dest_root_path.
    ''' </summary>
    Private www As String = Environment.GetEnvironmentVariable("WEBUP_WWW")
    ''' <summary>
    ''' Where Download stores the files; the Settings row points local_backup_path at it.
    ''' </summary>
    Private local As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "backups")

    ''' <summary>A web site folder on the local servers, with its row as the edit screen saves it</summary>
    Private Function NewSite(ByVal name As String, ByVal protocol As clsWebsite.FTPprotocol, Optional ByVal dbPass As String = "webup-db", Optional ByVal ftpPass As String = "webup-pass") As String
        ' Deleting an existing folder first means every test starts from the same tree: docs/old,
        ' images, backup, index.php and docs/readme.txt.
        Dim root = IO.Path.Combine(www, name)
        If IO.Directory.Exists(root) Then IO.Directory.Delete(root, True)
        IO.Directory.CreateDirectory(IO.Path.Combine(root, "docs", "old"))
        IO.Directory.CreateDirectory(IO.Path.Combine(root, "images"))
        IO.Directory.CreateDirectory(IO.Path.Combine(root, "backup"))
        IO.File.WriteAllText(IO.Path.Combine(root, "index.php"), "<?php echo 'home';")
        IO.File.WriteAllText(IO.Path.Combine(root, "docs", "readme.txt"), "read me")
        ' Opens the whole tree to every user, so the server logins can read it and write backups
        ' into it.
        Process.Start("chmod", "-R 777 " & root).WaitForExit()
        ' The integer value of the protocol indexes the port array, so values 0, 1 and 2 give
        ' ports 21, 2121 and 2222. The online backup folder is "/backup", which is root/backup on
        ' disk.
        Dim values As New Dictionary(Of String, String) From {
            {"Name", name}, {"URL", "127.0.0.1:8080/" & name}, {"Dest_path_online", "/backup"}, {"Dest_root_path", root},
            {"FTPS", CInt(protocol).ToString()}, {"FTP_host", "127.0.0.1"}, {"FTP_port", {"21", "2121", "2222"}(protocol)},
            {"FTP_user", "webup"}, {"FTP_pass", ftpPass}}
        db.Insert("Website_list", values)
        ' Tests never run in parallel (see the assembly attribute), so MAX(ID) is the row just
        ' inserted.
        Dim id = db.ExecuteScalar("SELECT MAX(ID) FROM Website_list")
        ' Only "docs" is listed, so backups archive that folder alone.
        db.Insert("FS_list", New Dictionary(Of String, String) From {{"Website_ID", id}, {"FS_path", "docs"}})
        db.Insert("DB_list", New Dictionary(Of String, String) From {
            {"Website_ID", id}, {"db_host", "localhost"}, {"db_user", "webup"}, {"db_pass", dbPass}, {"db_name", "webup_site"}, {"Active", "1"}})
        Return root
    End Function

    ''' <summary>Uploads the backup script as the edit screen's Upload does; gives the message shown</summary>
    Private Function Upload(ByVal name As String) As String
        Using edit = StartEdit(name)
            ' Answer is queued before the click because its timer only looks at forms that open
            ' afterwards. "Yes" confirms the upload and "OK" closes the result, which leaves that
            ' result in LastMessage.
            Answer("Yes", "OK")
            edit.btnUpload.PerformClick()
        End Using
        Return LastMessage
    End Function

    ''' <summary>Runs one of the main window's operations on all web sites until each shows a result in the column</summary>
    Private Function Run(ByVal operation As Func(Of frmMain, Button), ByVal column As Integer) As String()
        Using main = StartMain()
            main.btnSelectAll.PerformClick()
            operation(main).PerformClick()
            ' A lambda, so the column is read afresh on each poll.
            Dim results = Function() main.lvwWebsites.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(column).Text).ToArray()
            ' EndsWith("done") matches both "done" and "not done", so this waits for every site to
            ' finish either way and for Exit to show again. The result of WaitFor is ignored, so
            ' after 60 seconds the cells are returned as they stand and the caller's assertion
            ' reports them.
            WaitFor(Function() results().All(Function(r) r.EndsWith("done")) AndAlso main.btnExit.Visible, 60)
            Return results()
        End Using
    End Function

    <Theory>
    <InlineData(clsWebsite.FTPprotocol.FTP)>
    <InlineData(clsWebsite.FTPprotocol.FTPS)>
    <InlineData(clsWebsite.FTPprotocol.SFTP)>
    Public Sub Upload_PutsTheFilledScriptInTheOnlineRoot(ByVal protocol As clsWebsite.FTPprotocol)
        Dim root = NewSite("up", protocol)
        Assert.Equal("Backup file creation succeed.", Upload("up"))
        ' With Dest_root_path as the online root, the uploaded script lands at root/backup.php.
        Dim script = IO.File.ReadAllText(IO.Path.Combine(root, "backup.php"))
        ' These checks need the folder and database name from NewSite's FS_list and DB_list rows.
        Assert.Contains("$folders = '\'docs\'';", script)
        Assert.Contains("$dbname = array('webup_site');", script)
        Assert.DoesNotContain("#", script.Replace("// ", ""))
    End Sub

    <Fact>
    Public Sub Upload_WithAWrongPassword_SaysError()
        ' Only the FTP password is wrong, so the upload itself must fail.
        NewSite("up", clsWebsite.FTPprotocol.FTP, ftpPass:="wrong")
        Assert.Equal("Backup file creation error!", Upload("up"))
    End Sub

    <Fact>
    Public Sub Upload_WithAnEmptyOnlineBackupPath_StillUploads()
        Dim root = NewSite("up", clsWebsite.FTPprotocol.FTP)
        ' Clears the online path of this one site through its name.
        db.Update("Website_list", New Dictionary(Of String, String) From {{"Dest_path_online", ""}}, "Name='up'")
        Assert.Equal("Backup file creation succeed.", Upload("up"))
        ' The empty path is written into the script as an empty string.
        Assert.Contains("$destination = '';", IO.File.ReadAllText(IO.Path.Combine(root, "backup.php")))
    End Sub

    <Theory>
    <InlineData(clsWebsite.FTPprotocol.FTP)>
    <InlineData(clsWebsite.FTPprotocol.FTPS)>
    <InlineData(clsWebsite.FTPprotocol.SFTP)>
    Public Sub FolderBrowser_ListsOpensGoesUpAndSelects(ByVal protocol As clsWebsite.FTPprotocol)
        NewSite("browse", protocol)
        Dim seen As New List(Of String())
        Using edit = StartEdit("browse")
            ' Registered before btnFilesystemNew is clicked, so the folder browser is the first
            ' new form the timer sees.
            OnDialogs(Sub(dialog)
                          Dim browser = CType(dialog, frmSelectFTPfolder)
                          Dim list = browser.lvwRemote
                          ' Sorted by name, so the order of the server's listing does not matter.
                          Dim names = Function() list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(n) n).ToArray()
                          Dim open = Sub(name As String)
                                         ' Clearing the selection first leaves exactly one item
                                         ' selected for the double-click handler.
                                         list.SelectedItems.Clear()
                                         list.Items.Cast(Of ListViewItem).First(Function(i) i.Text = name).Selected = True
                                         Raise(list, "OnDoubleClick", EventArgs.Empty)
                                     End Sub
                          seen.Add(names())
                          open("docs")
                          seen.Add(names())
                          ' Going up from docs must list the root again; seen(2) is compared with
                          ' seen(0) below.
                          open("..")
                          seen.Add(names())
                          open("docs")
                          list.SelectedItems.Clear()
                          list.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "old").Selected = True
                          ' Selecting "old" inside docs adds "docs/old" after the "docs" entry
                          ' already loaded from FS_list.
                          browser.btnSelect.PerformClick()
                      End Sub)
            edit.btnFilesystemNew.PerformClick()
            Assert.Equal({"docs", "docs/old"}, edit.lstFileSystem.Items.Cast(Of String))
        End Using
        Assert.Equal({"..", "backup", "docs", "images", "index.php"}, seen(0))
        Assert.Equal({"..", "old", "readme.txt"}, seen(1))
        Assert.Equal(seen(0), seen(2))
    End Sub

    <Theory>
    <InlineData(clsWebsite.FTPprotocol.FTP, 0)>
    <InlineData(clsWebsite.FTPprotocol.FTPS, 1)>
    <InlineData(clsWebsite.FTPprotocol.SFTP, 2)>
    <InlineData(clsWebsite.FTPprotocol.FTP, 3)>
    Public Sub Download_FetchesEveryFileOfTheOnlineBackupFolder_InTheLocalLayout(ByVal protocol As clsWebsite.FTPprotocol, ByVal layout As Integer)
        ' The local folder is emptied first, so the checks only see files from this run.
        If IO.Directory.Exists(local) Then IO.Directory.Delete(local, True)
        Dim root = NewSite("down", protocol)
        IO.File.WriteAllText(IO.Path.Combine(root, "backup", "backup_file.zip"), "zip")
        IO.File.WriteAllText(IO.Path.Combine(root, "backup", "webup_site.sql"), "sql")
        ' Settings row 1 takes the target folder and one of the four layouts, 0 to 3.
        db.Update("Settings", New Dictionary(Of String, String) From {{"local_backup_path", local}, {"local_path_type", layout.ToString()}}, "id=1")
        ' Column 3 is the download result; one site gives one cell.
        Assert.Equal({"done"}, Run(Function(main) main.btnDownload, 3))
        Dim day = Date.Now.ToString("yyyy-MM-dd")
        ' The layout picks the pair of relative paths. With a day d, layout 0 gives
        ' down/d/backup_file.zip, layout 1 down/d_backup_file.zip, layout 2 d/down/backup_file.zip
        ' and layout 3 d/down_backup_file.zip.
        Dim expected = {
            ({"down", day, "backup_file.zip"}, {"down", day, "webup_site.sql"}),
            ({"down", day & "_backup_file.zip"}, {"down", day & "_webup_site.sql"}),
            ({day, "down", "backup_file.zip"}, {day, "down", "webup_site.sql"}),
            ({day, "down_backup_file.zip"}, {day, "down_webup_site.sql"})}(layout)
        Assert.Equal("zip", IO.File.ReadAllText(IO.Path.Combine({local}.Concat(expected.Item1).ToArray())))
        Assert.Equal("sql", IO.File.ReadAllText(IO.Path.Combine({local}.Concat(expected.Item2).ToArray())))
    End Sub

    <Fact>
    Public Sub DownloadOverSftp_OfAFileTheLoginMayNotRead_IsNotDone()
        Dim root = NewSite("down", clsWebsite.FTPprotocol.SFTP)
        Dim locked = IO.Path.Combine(root, "backup", "webup_site.sql")
        IO.File.WriteAllText(locked, "sql")
        ' Mode 000 keeps the SFTP login from reading the dump, while backup_file is absent, so the
        ' site's download cannot finish as "done".
        Process.Start("chmod", "000 " & locked).WaitForExit()
        db.Update("Settings", New Dictionary(Of String, String) From {{"local_backup_path", local}}, "id=1")
        Assert.Equal({"not done"}, Run(Function(main) main.btnDownload, 3))
    End Sub

    <Fact>
    Public Sub Backup_ArchivesFoldersAndDumpsDatabases_WrongDatabasePasswordNotDone()
        ' The third site gets "wrong" as its database password.
        Dim roots = {NewSite("shop", clsWebsite.FTPprotocol.FTP), NewSite("blog", clsWebsite.FTPprotocol.SFTP), NewSite("broken", clsWebsite.FTPprotocol.FTP, "wrong")}
        For Each name In {"shop", "blog", "broken"}
            ' The backup needs the script on each server, so it is uploaded before the operation
            ' runs.
            Assert.Equal("Backup file creation succeed.", Upload(name))
        Next
        ' Column 2 is the backup result; only the site with the wrong database password is "not
        ' done".
        Assert.Equal({"done", "done", "not done"}, Run(Function(main) main.btnBackup, 2))
        For Each root In roots.Take(2)
            Dim archive = New Ionic.Zip.ZipFile(IO.Path.Combine(root, "backup", "backup_file.zip"))
            ' Entries are sorted for the comparison; only the docs tree from FS_list may be in the
            ' archive.
            Assert.Equal({"docs/", "docs/old/", "docs/readme.txt"}, archive.EntryFileNames.OrderBy(Function(n) n))
            Dim dump = IO.File.ReadAllText(IO.Path.Combine(root, "backup", "webup_site.sql"))
            ' These checks need the server's webup_site database to hold a table pages with the
            ' row (1,'home').
            Assert.Contains("CREATE TABLE `pages`", dump)
            Assert.Contains("(1,'home')", dump)
        Next
    End Sub

    <Fact>
    Public Sub BackupAndDownload_BringsTheNewBackupToTheLocalFolder()
        If IO.Directory.Exists(local) Then IO.Directory.Delete(local, True)
        ' FTPS is the only protocol this combined run covers.
        NewSite("shop", clsWebsite.FTPprotocol.FTPS)
        db.Update("Settings", New Dictionary(Of String, String) From {{"local_backup_path", local}}, "id=1")
        Upload("shop")
        Using main = StartMain()
            main.btnSelectAll.PerformClick()
            main.btnBackupDownload.PerformClick()
            ' The wait is on the download cell (column 3); the backup cell (column 2) must also
            ' read "done" by then.
            Assert.True(WaitFor(Function() main.lvwWebsites.Items(0).SubItems(3).Text = "done" AndAlso main.btnExit.Visible, 60))
            Assert.Equal("done", main.lvwWebsites.Items(0).SubItems(2).Text)
        End Using
        ' local_path_type is left as the new database has it, and the test expects the site/day
        ' folder layout.
        Dim folder = IO.Path.Combine(local, "shop", Date.Now.ToString("yyyy-MM-dd"))
        Assert.Equal({"backup_file.zip", "webup_site.sql"}, IO.Directory.GetFiles(folder).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub EachOperation_OnAnUnknownHost_GivesTheButtonsBack()
        ' The row carries only a name, a URL that cannot resolve, Active and GroupID, so every
        ' remote step has to fail.
        AddWebsite(db, "lost", "nosuchhost.invalid")
        Using main = StartMain()
            main.btnSelectAll.PerformClick()
            For Each operation In {main.btnBackup, main.btnDownload, main.btnBackupDownload}
                operation.PerformClick()
                ' Each operation must give back Exit and its own button before the next is
                ' clicked. Passing the button's text as the message names the operation that got
                ' stuck.
                Assert.True(WaitFor(Function() main.btnExit.Visible AndAlso operation.Enabled), operation.Text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Cancel_StopsARunningFtpDownload()
        If IO.Directory.Exists(local) Then IO.Directory.Delete(local, True)
        Dim root = NewSite("big", clsWebsite.FTPprotocol.FTP)
        Using big = IO.File.Create(IO.Path.Combine(root, "backup", "big.bin"))
            ' 4L keeps the product a Long: 4 × 1024 × 1024 × 1024 = 4294967296, which overflows
            ' Integer. A file that size keeps the download running long enough to cancel it.
            big.SetLength(4L * 1024 * 1024 * 1024)
        End Using
        db.Update("Settings", New Dictionary(Of String, String) From {{"local_backup_path", local}}, "id=1")
        ' This is the site/day layout that the default settings give.
        Dim localFile = IO.Path.Combine(local, "big", Date.Now.ToString("yyyy-MM-dd"), "big.bin")
        Using main = StartMain()
            main.btnSelectAll.PerformClick()
            main.btnDownload.PerformClick()
            ' A partly written local file shows the transfer has started before Cancel is pressed.
            Assert.True(WaitFor(Function() IO.File.Exists(localFile) AndAlso New IO.FileInfo(localFile).Length > 0))
            main.btnCancel.PerformClick()
            Assert.True(WaitFor(Function() main.tsStatus.Text = "Operation canceled!" AndAlso main.btnExit.Visible))
            Assert.Equal("not done", main.lvwWebsites.Items(0).SubItems(3).Text)
        End Using
        ' The partial file must be smaller than the source, so the transfer did stop.
        Assert.True(New IO.FileInfo(localFile).Length < 4L * 1024 * 1024 * 1024)
    End Sub

End Class
