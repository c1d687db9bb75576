Imports WeBup

''' <summary>The About box against the stand-in update site (stubs/site)</summary>
Public Class AboutTests

    ''' <summary>
    ''' Built when the test class is constructed; WEBUP_SITE must name the site folder, because
    ''' Path.Combine throws on Nothing.
    ''' </summary>
    Private versionFile As String = IO.Path.Combine(Environment.GetEnvironmentVariable("WEBUP_SITE"), "updates", "webup", "version.dat")

    Private Function ShowAbout() As frmAboutBox
        Dim about As New frmAboutBox()
        about.Show()
        WaitFor(Function() about.Visible)
        Return about
    End Function

    <Fact>
    Public Sub About_ShowsNameAndVersion_OffersTheNewerVersion_DownloadsAndStartsTheUpdater()
        Dim updater = IO.Path.Combine(Application.StartupPath, "AutoUpdate.exe")
        Using about = ShowAbout()
            Assert.Equal({"WeBup", "v1.0.0"}, {about.lblProductName.Text, about.lblProductVersion.Text})
            ' The expected text uses the file content as it is, so any trailing newline in
            ' version.dat must appear in the label too.
            Assert.Equal("New version available: " & IO.File.ReadAllText(versionFile), about.lblUpdateStatus.Text)
            Assert.True(about.btnUpdate.Visible)
            about.btnUpdate.PerformClick()
            ' Passes only once the downloaded updater exists and the progress bar is hidden again.
            Assert.True(WaitFor(Function() IO.File.Exists(updater) AndAlso Not about.ProgressBar1.Visible))
        End Using
        Assert.Equal(IO.File.ReadAllBytes(IO.Path.Combine(IO.Path.GetDirectoryName(versionFile), "AutoUpdate.exe")), IO.File.ReadAllBytes(updater))
    End Sub

    <Fact>
    Public Sub About_WithTheSameVersionOnTheSite_SaysUpToDate()
        Dim served = IO.File.ReadAllText(versionFile)
        ' 1.0.0 equals the v1.0.0 the form shows. The Finally restores the served content so the
        ' other test still finds a newer version.
        IO.File.WriteAllText(versionFile, "1.0.0")
        Try
            Using about = ShowAbout()
                Assert.Equal("Your version is up to date.", about.lblUpdateStatus.Text)
                Assert.False(about.btnUpdate.Visible)
            End Using
        Finally
            IO.File.WriteAllText(versionFile, served)
        End Try
    End Sub

End Class
