''' <summary>
''' Shows the product name and version, and on load reads a version string from a remote file,
''' compares it with the running version and reveals the update button only when the remote one is
''' newer. Clicking the button, which only administrators may use, deletes any earlier updater in
''' the startup folder and downloads a new one asynchronously. Its progress drives the progress bar
''' and label, and the completion handler hides them and launches the updater only after a clean
''' download. Failures in loading, starting the download and the version check go to ExLogger rather
''' than to the user.
''' </summary>
Public NotInheritable Class frmAboutBox

    Dim WeBupSettings As New clsWeBupSet

    Private Sub frmAboutBox_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next

        ' Only drops the reference to the settings object; On Error Resume Next keeps any error
        ' from blocking the close.
        WeBupSettings = Nothing
    End Sub

    Private Sub frmAboutBox_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try
            ' Initialize all of the text displayed on the About Box.
            Me.lblProductName.Text = My.Application.Info.ProductName
            Me.lblProductVersion.Text = "v" & Application.ProductVersion

            ' The remote read here is synchronous, so the form appears only after the request
            ' returns or fails.
            checkUpdateAvailable()

        Catch ex As Exception
            ExLogger("frmAboutBox_Load", Err, ex)
        End Try

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        If IsUserAdministrator() = True Then
            Dim myWebClient = New System.Net.WebClient()
            AddHandler myWebClient.DownloadProgressChanged, AddressOf myWebClient_DownloadProgressChanged
            AddHandler myWebClient.DownloadFileCompleted, AddressOf myWebClient_DownloadFileCompleted

            'Delete previous AutoUpdate file
            Dim DestinationFilePAU = Application.StartupPath + "\AutoUpdate.exe"
            System.IO.File.Delete(DestinationFilePAU)

            ProgressBar1.Visible = True
            lblFileProgress.Visible = True

            Try
                ' The call returns at once, and the two handlers attached above receive progress
                ' and completion events. The Try covers only starting the download, not errors
                ' during the transfer.
                myWebClient.DownloadFileAsync(New Uri("http://www.vendor-site.example/updates/webup/AutoUpdate.exe"), Application.StartupPath + "\AutoUpdate.exe")
            Catch ex As Exception
                ExLogger("frmAboutBox_btnUpdate_Click", Err, ex)
            End Try

        Else
            MsgBox("You must run this application as administrator to be able to update it. Or download new versions at: www.vendor-site.example.", , "WeBup autoupdate")
        End If

    End Sub

    Private Sub myWebClient_DownloadProgressChanged(sender As Object, e As Net.DownloadProgressChangedEventArgs)
        ProgressBar1.Value = e.ProgressPercentage
        ' Shows received and total bytes, e.g. "512/2048B". The total can be -1 when the server
        ' sends no length.
        lblFileProgress.Text = e.BytesReceived & "/" & e.TotalBytesToReceive & "B"
    End Sub

    Private Sub myWebClient_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
        ProgressBar1.Visible = False
        lblFileProgress.Visible = False

        ' run the updater only when it was downloaded whole
        If e.Error IsNot Nothing OrElse e.Cancelled Then Exit Sub
        ' Shell starts the updater as a separate process and returns without waiting for it.
        Shell(Application.StartupPath + "\AutoUpdate.exe", AppWinStyle.NormalFocus)
    End Sub

    Private Sub btnSubscribe_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub checkUpdateAvailable()

        Try
            Dim dataString As String
            Using myWebClient = New System.Net.WebClient(), _
                  StreamRead As New System.IO.StreamReader(myWebClient.OpenRead("http://www.vendor-site.example/updates/webup/version.dat"))
                dataString = StreamRead.ReadToEnd
            End Using

            ' An empty response leaves the label and button as they were.
            If dataString.Length > 0 Then
                Dim remoteVersion As Version = Nothing
                Dim localVersion As Version = Nothing
                Dim isNewer As Boolean
                ' Version parsing needs two to four numeric parts. For example, remote "2.1.0"
                ' against local "2.0.5" gives 2.1.0 > 2.0.5, so the button is shown.
                If Version.TryParse(dataString.Trim(), remoteVersion) AndAlso Version.TryParse(Application.ProductVersion, localVersion) Then
                    isNewer = remoteVersion > localVersion
                Else
                    ' When either side fails to parse, the raw untrimmed strings are compared as
                    ' text instead.
                    isNewer = dataString > Application.ProductVersion
                End If
                If isNewer Then
                    lblUpdateStatus.Text = "New version available: " & dataString
                    btnUpdate.Visible = True
                Else
                    lblUpdateStatus.Text = "Your version is up to date."
                    btnUpdate.Visible = False
                End If
            End If

        Catch ex As Exception
            ' Any failure in the request or comparison clears the status and hides the button, so
            ' no update is offered.
            lblUpdateStatus.Text = ""
            btnUpdate.Visible = False
            ExLogger("frmAboutBox_checkUpdateAvailable", Err, ex)
        End Try

    End Sub

    Private Sub pboCompany_Click(sender As Object, e As EventArgs) Handles pboCompany.Click
        Process.Start("http://www.vendor-site.example")
    End Sub

    Private Sub pboProduct_Click(sender As Object, e As EventArgs) Handles pboProduct.Click
        Process.Start("http://www.vendor-site.example/#products")
    End Sub

    ' Check if the current user is a member of the administrators group.
    Private Function IsUserAdministrator() As Boolean
        Dim isAdmin As Boolean
        Dim wi As System.Security.Principal.WindowsIdentity = Nothing
        Try
            ' Get the currently logged in user.
            wi = System.Security.Principal.WindowsIdentity.GetCurrent()
            Dim wp As New System.Security.Principal.WindowsPrincipal(wi)
            ' Any exception counts as not an administrator, and Finally disposes the identity on
            ' every path.
            isAdmin = wp.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
        Catch ex As UnauthorizedAccessException
            isAdmin = False
        Catch ex As Exception
            isAdmin = False
        Finally
            If Not (wi Is Nothing) Then wi.Dispose()
        End Try
        Return isAdmin
    End Function

End Class
