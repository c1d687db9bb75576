Imports WeBup

''' <summary>The main window</summary>
Public Class MainTests

    ''' <summary>
    ''' A new database per test: NewDatabase deletes the per-user data folder first. xUnit builds a
    ''' new instance of the class for each test, so no rows carry over from one test to the next.
    ''' </summary>
    Private db As clsSQLiteData = NewDatabase()

    ''' <summary>
    ''' Gives the item texts in the list's display order, so Assert.Equal on the result checks the
    ''' order as well as the names.
    ''' </summary>
    Private Function Listed(ByVal main As frmMain) As String()
        Return main.lvwWebsites.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub Start_ListsTheActiveWebsitesWithTheirPing()
        AddWebsite(db, "alpha")
        ' The row with Active "0" has to be left out of the list.
        AddWebsite(db, "sleeping", active:="0")
        Using main = StartMain()
            Assert.Equal({"alpha"}, Listed(main))
            ' The ping column (subitem 1) fills in after the window shows, so WaitFor pumps
            ' messages until it reads "ready".
            Assert.True(WaitFor(Function() main.lvwWebsites.Items(0).SubItems(1).Text = "ready"))
        End Using
    End Sub

    <Fact>
    Public Sub Groups_FilterTheList_AllFirst()
        db.Insert("[Group]", New Dictionary(Of String, String) From {{"Name", "blue"}})
        db.Insert("[Group]", New Dictionary(Of String, String) From {{"Name", "red"}})
        ' The groups are inserted blue then red, so MIN(ID) is blue and MAX(ID) is red.
        AddWebsite(db, "sky", groupID:=db.ExecuteScalar("SELECT MIN(ID) FROM [Group]"))
        AddWebsite(db, "rose", groupID:=db.ExecuteScalar("SELECT MAX(ID) FROM [Group]"))
        ' With the default GroupID "0" this site belongs to no group, yet it still appears under
        ' "* ALL *".
        AddWebsite(db, "plain")
        Using main = StartMain()
            Assert.Equal({"* ALL *", "blue", "red"}, main.cboGroups.Items.Cast(Of String))
            Assert.Equal({"sky", "rose", "plain"}, Listed(main))
            ' Index 2 is "red", so only "rose" stays. Index 0 then brings back all three sites,
            ' the ungrouped one included.
            main.cboGroups.SelectedIndex = 2
            Assert.Equal({"rose"}, Listed(main))
            main.cboGroups.SelectedIndex = 0
            Assert.Equal(3, Listed(main).Length)
        End Using
    End Sub

    <Fact>
    Public Sub Select_AllNoneInverse()
        AddWebsite(db, "one")
        AddWebsite(db, "two")
        Using main = StartMain()
            ' A lambda, so CheckedItems is read again after each click.
            Dim checkedNames = Function() main.lvwWebsites.CheckedItems.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
            main.btnSelectAll.PerformClick()
            Assert.Equal({"one", "two"}, checkedNames())
            main.btnSelectNone.PerformClick()
            Assert.Empty(checkedNames())
            ' With only "two" checked, inverting leaves only "one" checked.
            main.lvwWebsites.Items(1).Checked = True
            main.btnSelectInverse.PerformClick()
            Assert.Equal({"one"}, checkedNames())
        End Using
    End Sub

    <Fact>
    Public Sub Refresh_ReadsTheDatabaseAgain()
        ' AddWebsite gives the new ID as a string, which goes straight into the "ID=" condition
        ' below.
        Dim one = AddWebsite(db, "one")
        Using main = StartMain()
            ' Both changes happen after the window has loaded, so the window only shows "two" once
            ' Refresh has read the database again.
            AddWebsite(db, "two")
            db.Update("Website_list", New Dictionary(Of String, String) From {{"Active", "0"}}, "ID=" & one)
            main.btnRefresh.PerformClick()
            Assert.Equal({"two"}, Listed(main))
        End Using
    End Sub

    <Fact>
    Public Sub Minimise_HidesToTheTray_DoubleClickRestores_ExitCloses()
        Using main = StartMain()
            main.WindowState = FormWindowState.Minimized
            Assert.True(WaitFor(Function() Not main.Visible))
            ' OnDoubleClick is protected, so Raise calls it through reflection, as a real
            ' double-click on the tray icon would.
            Raise(main.NotifyIcon1, "OnDoubleClick", EventArgs.Empty)
            Assert.True(WaitFor(Function() main.WindowState = FormWindowState.Normal))
            main.btnExit.PerformClick()
            ' The test accepts either a disposed form or a hidden one after Exit.
            Assert.True(WaitFor(Function() main.IsDisposed OrElse Not main.Visible))
        End Using
    End Sub

End Class
