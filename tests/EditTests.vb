Imports WeBup

''' <summary>The edit screen and the local database</summary>
Public Class EditTests

    ''' <summary>
    ''' xUnit creates a new instance for each test, so this initializer runs once per test.
    ''' </summary>
    Private db As clsSQLiteData = NewDatabase()

    Private Function Count(ByVal table As String) As Integer
        ' ExecuteScalar returns text; COUNT(*) always yields a number, so CInt never gets the
        ' empty string.
        Return CInt(db.ExecuteScalar("SELECT COUNT(*) FROM " & table))
    End Function

    Private Function Items(ByVal list As ListBox) As String()
        ' Calling ToString on each entry lets list contents be compared with plain string arrays.
        Return list.Items.Cast(Of Object).Select(Function(i) i.ToString()).ToArray()
    End Function

    <Fact>
    Public Sub Websites_SelectingOneShowsItsDetailsDatabasesAndFolders()
        AddWebsite(db, "alpha", "alpha.example")
        Dim id = AddWebsite(db, "beta", "beta.example")
        ' Website_ID links this row to the website whose ID AddWebsite returned.
        db.Insert("DB_list", New Dictionary(Of String, String) From {{"Website_ID", id}, {"db_name", "shop"}, {"db_host", "dbhost"}})
        db.Insert("FS_list", New Dictionary(Of String, String) From {{"Website_ID", id}, {"FS_path", "public"}})
        Using edit = StartEdit("beta")
            Assert.Equal({"alpha", "beta"}, Items(edit.lstWebsites))
            Assert.Equal("beta.example", edit.txtWebsiteURL.Text)
            Assert.Equal({"shop"}, Items(edit.lstDatabase))
            Assert.Equal("dbhost", edit.txtDBhost.Text)
            Assert.Equal({"public"}, Items(edit.lstFileSystem))
            ' Switching to alpha must reload the URL and the lists; alpha has no databases, so a
            ' list left over from beta would fail the next check.
            edit.lstWebsites.SelectedIndex = 0
            Assert.Equal("alpha.example", edit.txtWebsiteURL.Text)
            Assert.Empty(edit.lstDatabase.Items)
        End Using
    End Sub

    <Fact>
    Public Sub NewWebsite_IsAddedAndSelected_DuplicateRefused_EmptyDoesNothing()
        Using edit = StartEdit()
            ' Answer sets the replies for the prompts that the next click opens: a name here, then
            ' a name and OK for the refusal message in the duplicate case.
            Answer("shop")
            edit.btnWebsiteNew.PerformClick()
            Assert.Equal({"shop"}, Items(edit.lstWebsites))
            Assert.Equal("shop", edit.txtWebsiteName.Text)
            Answer("shop", "OK")
            edit.btnWebsiteNew.PerformClick()
            Assert.Contains("already exists", LastMessage)
            ' Cancelling the name prompt must add nothing, so one row remains.
            Answer("Cancel")
            edit.btnWebsiteNew.PerformClick()
            Assert.Equal(1, Count("Website_list"))
        End Using
    End Sub

    <Fact>
    Public Sub EditWebsite_SavedAsEachFieldIsLeft_AndShownByTheMainWindow()
        ' The brackets are needed because GROUP is an SQL keyword and Insert pastes the table name
        ' unquoted.
        db.Insert("[Group]", New Dictionary(Of String, String) From {{"Name", "blue"}})
        AddWebsite(db, "shop")
        Using edit = StartEdit()
            edit.txtWebsiteName.Text = "shop2"
            ' Changes are saved when a field is left, so OnLeave is raised by hand after the edit.
            Raise(edit.txtWebsiteName, "OnLeave", EventArgs.Empty)
            ' Port and protocol get no Leave of their own. The checks after the form closes show
            ' they are stored when the group box's Leave fires, so one leave saves all fields
            ' together.
            edit.txtWebsiteFTPport.Text = "2222"
            edit.cboFTPprotocol.SelectedIndex = 2
            edit.cboWebsiteGroup.SelectedIndex = 0
            Raise(edit.cboWebsiteGroup, "OnLeave", EventArgs.Empty)
            Assert.Equal({"shop2"}, Items(edit.lstWebsites))
        End Using
        Dim row = db.GetDataTable("SELECT * FROM Website_list").Rows(0)
        ' Values are compared as text because the DataTable holds typed columns; FTPS stores the
        ' protocol box's index, which is 2 here.
        Assert.Equal({"shop2", "2222", "2", db.ExecuteScalar("SELECT ID FROM [Group]")}, {row("Name"), row("FTP_port"), row("FTPS"), row("GroupID")}.Select(Function(v) v.ToString()))
        ' The main window reads the same database, so the renamed website must appear there.
        Using main = StartMain()
            Assert.Equal("shop2", main.lvwWebsites.Items(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub EditWebsite_WithAnEmptyPort_KeepsTheOtherFields()
        AddWebsite(db, "shop")
        Using edit = StartEdit()
            ' An empty port must not stop the URL from being saved on leave.
            edit.txtWebsiteFTPport.Text = ""
            edit.txtWebsiteURL.Text = "shop.example"
            Raise(edit.txtWebsiteURL, "OnLeave", EventArgs.Empty)
            ' Clearing and then reselecting reloads the fields, and the database check after the
            ' form closes confirms the URL was really stored.
            edit.lstWebsites.ClearSelected()
            edit.lstWebsites.SelectedIndex = 0
            Assert.Equal("shop.example", edit.txtWebsiteURL.Text)
        End Using
        Assert.Equal("shop.example", db.ExecuteScalar("SELECT URL FROM Website_list"))
    End Sub

    <Fact>
    Public Sub DeleteWebsite_AfterYes_RemovesItsDatabasesAndFolders()
        Dim id = AddWebsite(db, "shop")
        db.Insert("DB_list", New Dictionary(Of String, String) From {{"Website_ID", id}, {"db_name", "shop"}})
        db.Insert("FS_list", New Dictionary(Of String, String) From {{"Website_ID", id}, {"FS_path", "public"}})
        Using edit = StartEdit()
            Answer("No")
            ' Answering No leaves the website in place.
            edit.btnWebsiteDelete.PerformClick()
            Assert.Equal(1, Count("Website_list"))
            Answer("Yes")
            edit.btnWebsiteDelete.PerformClick()
            Assert.Empty(edit.lstWebsites.Items)
        End Using
        ' Deleting a website also removes the DB_list and FS_list rows that carry its ID.
        Assert.Equal({0, 0, 0}, {Count("Website_list"), Count("DB_list"), Count("FS_list")})
    End Sub

    <Fact>
    Public Sub Databases_NewDuplicateRefused_EditedWhenLeft_Deleted()
        AddWebsite(db, "shop")
        Using edit = StartEdit()
            Answer("shopdb")
            edit.btnDatabaseNew.PerformClick()
            Answer("shopdb", "OK")
            edit.btnDatabaseNew.PerformClick()
            Assert.Contains("already exists", LastMessage)
            edit.lstDatabase.SelectedIndex = 0
            edit.txtDBhost.Text = "localhost"
            ' Leaving the host field writes it. A database added through New stays inactive
            ' (Active 0), while a folder added with Enter below starts active (1).
            Raise(edit.txtDBhost, "OnLeave", EventArgs.Empty)
            Assert.Equal("localhost", db.ExecuteScalar("SELECT db_host FROM DB_list"))
            Assert.Equal("0", db.ExecuteScalar("SELECT Active FROM DB_list"))
            Answer("Yes")
            edit.btnDatabaseDelete.PerformClick()
            Assert.Empty(edit.lstDatabase.Items)
        End Using
        Assert.Equal(0, Count("DB_list"))
    End Sub

    <Fact>
    Public Sub Folders_TypedWithEnter_EditedWhenLeft_SelectedOnesDeleted()
        AddWebsite(db, "shop")
        Using edit = StartEdit()
            For Each path In {"public", "images", "docs"}
                edit.txtFilesystemPath.Text = path
                ' Enter in the path box adds the typed path as a new folder of the selected
                ' website.
                Raise(edit.txtFilesystemPath, "OnKeyUp", New KeyEventArgs(Keys.Enter))
            Next
            Assert.Equal({"public", "images", "docs"}, Items(edit.lstFileSystem))
            Assert.Equal("1", db.ExecuteScalar("SELECT Active FROM FS_list"))
            edit.lstFileSystem.ClearSelected()
            ' Only the second entry, images, is selected, so the Leave below renames it to
            ' pictures.
            edit.lstFileSystem.SelectedIndex = 1
            edit.txtFilesystemPath.Text = "pictures"
            Raise(edit.txtFilesystemPath, "OnLeave", EventArgs.Empty)
            edit.txtFilesystemPath.Text = "newdir"
            ' Enter on fresh text appends newdir. The Leave that follows must neither rename the
            ' earlier entry again nor add a second newdir, as the next check shows.
            Raise(edit.txtFilesystemPath, "OnKeyUp", New KeyEventArgs(Keys.Enter))
            Raise(edit.txtFilesystemPath, "OnLeave", EventArgs.Empty)
            Assert.Equal({"public", "pictures", "docs", "newdir"}, Items(edit.lstFileSystem))
            ' Two rows are selected, so the delete must remove every selected entry, not only one.
            edit.lstFileSystem.SetSelected(1, True)
            edit.lstFileSystem.SetSelected(0, True)
            Answer("Yes")
            edit.btnFilesystemDelete.PerformClick()
            Assert.Equal({"docs", "newdir"}, Items(edit.lstFileSystem))
        End Using
        Assert.Equal("docs,newdir", db.ExecuteScalar("SELECT group_concat(FS_path) FROM FS_list"))
    End Sub

    <Fact>
    Public Sub Folders_WithNoWebsite_AreNotAdded()
        Using edit = StartEdit()
            ' With no website chosen, neither New nor Enter may create a folder row.
            edit.btnFilesystemNew.PerformClick()
            edit.txtFilesystemPath.Text = "public"
            Raise(edit.txtFilesystemPath, "OnKeyUp", New KeyEventArgs(Keys.Enter))
            Assert.Empty(edit.lstFileSystem.Items)
        End Using
        Assert.Equal(0, Count("FS_list"))
    End Sub

    <Fact>
    Public Sub Groups_NewDuplicateRefused_Renamed_Deleted()
        Using edit = StartEdit()
            Answer("blue")
            edit.btnGroupNew.PerformClick()
            Answer("blue", "OK")
            edit.btnGroupNew.PerformClick()
            Assert.Contains("already exists", LastMessage)
            edit.cboGroups.SelectedIndex = 0
            Answer("green")
            ' Edit renames the selected group in place to the answered name, leaving a single
            ' entry.
            edit.btnGroupEdit.PerformClick()
            Assert.Equal({"green"}, edit.cboGroups.Items.Cast(Of String))
            edit.cboGroups.SelectedIndex = 0
            Answer("Yes")
            edit.btnGroupDelete.PerformClick()
            Assert.Empty(edit.cboGroups.Items)
        End Using
        Assert.Equal(0, Count("[Group]"))
    End Sub

    <Fact>
    Public Sub LocalBackupFolderAndPathType_AreKeptAcrossARestart()
        Using edit = StartEdit()
            ' The handler acts for the user in the folder dialog: it picks the first root node and
            ' presses the dialog's accept button.
            OnDialogs(Sub(dialog)
                          Dim tree = Controls(dialog).OfType(Of TreeView).Single()
                          tree.SelectedNode = tree.Nodes(0)
                          CType(dialog.AcceptButton, Button).PerformClick()
                      End Sub)
            edit.btnWebsiteLocalBackupSelect.PerformClick()
            Assert.NotEqual("", edit.txtWebsiteLocalBackupPath.Text)
            edit.cboLocalPathType.SelectedIndex = 2
            ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, which
            ' WinForms fires only for user changes, so it is raised here to make the form save.
            Raise(edit.cboLocalPathType, "OnSelectionChangeCommitted", EventArgs.Empty)
        End Using
        ' Settings are read after the first form has closed, and a second form must show the same
        ' folder and path type, which proves both were stored.
        Dim settings As New clsWeBupSet()
        Using edit = StartEdit()
            Assert.Equal(settings.DestPathLocal, edit.txtWebsiteLocalBackupPath.Text)
            Assert.Equal(2, edit.cboLocalPathType.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub ExportWithPassword_ImportsOnlyWithThatPassword_AndRestoresTheRows()
        Dim id = AddWebsite(db, "shop")
        db.Insert("FS_list", New Dictionary(Of String, String) From {{"Website_ID", id}, {"FS_path", "public"}})
        db.Insert("[Group]", New Dictionary(Of String, String) From {{"Name", "blue"}})
        Dim dataFolder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "WeBup")
        Using edit = StartEdit()
            Answer("secret", "OK")
            edit.btnExport.PerformClick()
            Assert.Equal("Exported!", LastMessage)
            ' Single fails if an earlier export is still in the folder, so exactly one .wbp file
            ' must be there.
            Dim export = IO.Directory.GetFiles(dataFolder, "*.wbp").Single()
            ' The tables are emptied without resetting IDs, so the rows found later can only come
            ' from the import.
            db.ClearTable("Website_list", False)
            db.ClearTable("FS_list", False)
            db.ClearTable("[Group]", False)
            For Each password In {"", "wrong"}
                ' The replies are the export file, the password, then OK for the message. An empty
                ' password is reported as encrypted and a wrong one as not matching, and neither
                ' imports any row.
                Answer(export, password, "OK")
                edit.btnImport.PerformClick()
                Assert.Contains(If(password = "", "encrypted", "didn't match"), LastMessage)
                Assert.Equal(0, Count("Website_list"))
            Next
            Answer(export, "secret", "OK")
            edit.btnImport.PerformClick()
            Assert.Equal("Imported!", LastMessage)
            Assert.Equal({"shop"}, Items(edit.lstWebsites))
            Assert.Equal({"public"}, Items(edit.lstFileSystem))
            Assert.Equal({"blue"}, edit.cboGroups.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteAll_AfterYes_EmptiesEveryList()
        Dim id = AddWebsite(db, "shop")
        db.Insert("DB_list", New Dictionary(Of String, String) From {{"Website_ID", id}, {"db_name", "shop"}})
        db.Insert("FS_list", New Dictionary(Of String, String) From {{"Website_ID", id}, {"FS_path", "public"}})
        db.Insert("[Group]", New Dictionary(Of String, String) From {{"Name", "blue"}})
        Using edit = StartEdit()
            ' Yes confirms the deletion, and OK closes the Deleted! message.
            Answer("Yes", "OK")
            edit.btnDeleteAllWebsites.PerformClick()
            Assert.Equal("Deleted!", LastMessage)
            Assert.Empty(edit.lstWebsites.Items)
            Assert.Empty(edit.cboGroups.Items)
        End Using
        ' Groups are emptied too, not only the websites and their databases and folders.
        Assert.Equal({0, 0, 0, 0}, {Count("Website_list"), Count("DB_list"), Count("FS_list"), Count("[Group]")})
    End Sub

End Class
