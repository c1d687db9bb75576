Imports WeBup

''' <summary>Jobs 1 to 4 and 9: the main window</summary>
Public Class MainTests

    Private db As clsSQLiteData = NewDatabase()

    <Fact>
    Public Sub Start_ListsActiveWebsitesWithTheirPing()
        AddWebsite(db, "alpha")
        AddWebsite(db, "sleeping", active:="0")
        Using main = StartMain()
            Assert.Equal({"alpha"}, main.lvwWebsites.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            Assert.True(WaitFor(Function() main.lvwWebsites.Items(0).SubItems(1).Text = "ready"))
            Assert.Equal("* ALL *", main.cboGroups.Items(0))
        End Using
    End Sub

End Class
