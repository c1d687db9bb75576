Imports System.IO
Imports AlexPilotti.FTPS.Common
Imports AlexPilotti.FTPS.Client
Imports System.Security
Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Data.SQLite
Imports WinSCP


Public Class frmSelectFTPfolder

    ''' <summary>
    ''' Filled only by btnSelect_Click and reset by GetFolders, so it stays Nothing whenever the
    ''' dialog closes without a confirmed selection, including cancel and connection or listing
    ''' failures.
    ''' </summary>
    Private result As String()

    ''' <summary>
    ''' Pictures to display in the list view
    ''' </summary>
    Enum Images
        DRIVE
        OPEN_FOLDER
        CLOSED_FOLDER
        FILE
        FOLDER
        FOLDER_UP
        FILES
    End Enum

    ''' <summary>
    ''' Folder displayed in the list view
    ''' </summary>
    Private curDir As String

    ''' <summary>
    ''' Get Selected folders
    ''' </summary>
    ''' <returns>String()</returns>
    Public Function GetFolders() As String()
        ' Reset before showing, so a second call never returns the paths chosen in an earlier
        ' session.
        result = Nothing
        ' ShowDialog blocks until the form closes, so result already holds whatever
        ' btnSelect_Click wrote.
        Me.ShowDialog()
        Return result
    End Function

    Public FTPprotocol As clsWebsite.FTPprotocol

    Public host As String
    Public port As Integer
    Public user As String
    Public pass As String
    ''' <summary>
    ''' The starting remote folder; lvwRemote_DoubleClick never navigates above it through "..".
    ''' </summary>
    Public dir As String

    ''' <summary>
    ''' Lists the contents of the directory in the list view
    ''' </summary>
    Private Sub ListRemoteDirectory(ByVal directory As String)
        ' Every branch clears and refills the same list view, so each call replaces the previous
        ' listing rather than appending to it.
        Me.Cursor = Cursors.WaitCursor
        lvwRemote.Items.Clear()
        Try
            Select Case FTPprotocol
                Case clsWebsite.FTPprotocol.FTP
                    ' Get the listing
                    RemoteDir = client.ListDirectoryDetail(directory)
                    ToolStripStatus.Text = curDir

                    ' Populate the listview
                    lvwRemote.Items.Add("..", Images.FOLDER_UP)

                    ' Add the directories
                    For Each currentItem As Utilities.FTP.FTPfileInfo In RemoteDir
                        If currentItem.FileType = Utilities.FTP.FTPfileInfo.DirectoryEntryTypes.Directory Then
                            Dim newFolder As ListViewItem
                            newFolder = lvwRemote.Items.Add(currentItem.Filename, Images.FOLDER)
                            ' Folders get an empty size sub-item so that only files show a value
                            ' in the size column.
                            newFolder.SubItems.Add("")
                        End If
                    Next

                    ' Add the files
                    For Each currentItem As Utilities.FTP.FTPfileInfo In RemoteDir
                        If currentItem.FileType = Utilities.FTP.FTPfileInfo.DirectoryEntryTypes.File Then
                            ' Zero-byte files are left out of the list; sizes are shown in
                            ' kilobytes to two decimals, so 1536 bytes appears as 1.5.
                            If currentItem.Size > 0 Then
                                Dim newFile As ListViewItem
                                newFile = lvwRemote.Items.Add(currentItem.Filename, Images.FILES)
                                newFile.SubItems.Add(Math.Round(currentItem.Size / 1024, 2))
                            End If
                        End If
                    Next
                Case clsWebsite.FTPprotocol.FTPS
                    ' Get the listing
                    RemoteDirFTPS = ftpsClient.GetDirectoryList(directory)
                    ToolStripStatus.Text = curDir

                    ' Populate the listview
                    lvwRemote.Items.Add("..", Images.FOLDER_UP)

                    ' Add the directories
                    For Each currentItem As DirectoryListItem In RemoteDirFTPS
                        If currentItem.IsDirectory Then
                            Dim newFolder As ListViewItem
                            newFolder = lvwRemote.Items.Add(currentItem.Name, Images.FOLDER)
                            newFolder.SubItems.Add("")
                        Else
                            If currentItem.Size > 0 Then
                                Dim newFile As ListViewItem
                                newFile = lvwRemote.Items.Add(currentItem.Name, Images.FILES)
                                newFile.SubItems.Add(Math.Round(currentItem.Size / 1024, 2))
                            End If
                        End If
                    Next
                Case clsWebsite.FTPprotocol.SFTP
                    ToolStripStatus.Text = curDir
                    lvwRemote.Items.Add("..", Images.FOLDER_UP)
                    Dim directoryList As RemoteDirectoryInfo = sftpClient.ListDirectory(directory)
                    For Each currentItem As RemoteFileInfo In directoryList.Files
                        If currentItem.IsDirectory Then
                            Dim newFolder As ListViewItem
                            newFolder = lvwRemote.Items.Add(currentItem.Name, Images.FOLDER)
                            newFolder.SubItems.Add("")
                        Else
                            If currentItem.Length > 0 Then
                                Dim newFile As ListViewItem
                                newFile = lvwRemote.Items.Add(currentItem.Name, Images.FILES)
                                newFile.SubItems.Add(Math.Round(currentItem.Length / 1024, 2))
                            End If
                        End If
                    Next

            End Select

        Catch ex As Exception
            ' Because this also runs on navigation, a listing error closes the whole dialog and
            ' GetFolders returns Nothing.
            MsgBox(ex.Message)
            ExLogger("frmSelectFTPfolder_ListRemoteDirectory", Err, ex)
            Me.Close()
        Finally
            ' End the hourglass cursor
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Event handler for double-click action in listview
    ''' </summary>
    Private Sub lvwRemote_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvwRemote.DoubleClick
        If lvwRemote.SelectedItems.Count > 0 Then
            Dim item As ListViewItem = lvwRemote.SelectedItems.Item(0)

            ' Move up one directory if .. selected
            If item.Text = ".." Then
                ' Move up folder if needed
                If curDir <> dir Then
                    Try
                        Dim i As Integer
                        i = curDir.LastIndexOf("/")
                        ' If curDir held no slash, LastIndexOf would return -1 and Substring would
                        ' throw, which the Catch reports in a message box.
                        curDir = curDir.Substring(0, i)
                        ListRemoteDirectory(curDir)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If
            ElseIf item.Text = "." Then

            Else
                ' Do nothing if the user double-clicks on a file
                If item.ImageIndex = Images.FOLDER Then
                    ' Paths are built with "/" separators, matching how the ".." branch strips the
                    ' last segment.
                    curDir = curDir & "/" & item.Text
                    ListRemoteDirectory(curDir)
                End If
            End If
        End If
    End Sub

    Private Sub frmSelectFTPfolder_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Errors are ignored so that closing or disposing a client that never connected cannot
        ' stop the form from closing.
        On Error Resume Next
        Select Case FTPprotocol
            ' Only the FTPS and SFTP clients hold open sessions here, and the plain FTP client is
            ' just released below.
            Case clsWebsite.FTPprotocol.FTPS
                ftpsClient.Close()
                ftpsClient.Dispose()
            Case clsWebsite.FTPprotocol.SFTP
                sftpClient.Close()
                sftpClient.Dispose()
        End Select

        ' Clean up any variables that need to be set to nothing
        RemoteDir = Nothing
        client = Nothing
        ftpsClient = Nothing
    End Sub

    ''' <summary>
    ''' Load the form and get the remote path listing
    ''' </summary>
    Private Sub frmSelectFTPfolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Select Case FTPprotocol
                Case clsWebsite.FTPprotocol.FTP
                    ' The plain FTP client is created here with host and credentials only and is
                    ' the only client built on load; the FTPS and SFTP clients are created with
                    ' the form.
                    client = New Utilities.FTP.FTPclient(host, user, pass)
                Case clsWebsite.FTPprotocol.FTPS
                    Dim credential As New NetworkCredential(user, pass)
                    Dim clientCertificate As X509Certificate = Nothing
                    ' The certificate callback decides whether the server's TLS certificate is
                    ' accepted, and no client certificate is offered.
                    ftpsClient.Connect(host, port, credential, ESSLSupportMode.CredentialsRequested, _
                                New RemoteCertificateValidationCallback(AddressOf ValidateTestServerCertificate), _
                                clientCertificate)
                Case clsWebsite.FTPprotocol.SFTP
                    Dim sessionOptions As New SessionOptions
                    With sessionOptions
                        .Protocol = Protocol.Sftp
                        .HostName = host
                        .UserName = user
                        .Password = pass
                        .PortNumber = port
                        .GiveUpSecurityAndAcceptAnySshHostKey = True
                    End With
                    sftpClient.Open(sessionOptions)
            End Select

            ' Navigation starts at dir, which both bounds the ".." handling and prefixes every
            ' returned path.
            curDir = dir
            ' Get the folder listing
            ListRemoteDirectory(curDir)
        Catch ex As Exception
            MsgBox(ex.Message)
            ExLogger("frmSelectFTPfolder_Load", Err, ex)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Select the folders selected
    ''' </summary>
    Private Sub btnSelect_Click(sender As System.Object, e As System.EventArgs) Handles btnSelect.Click
        ' With nothing selected the dialog stays open, so result keeps its Nothing value until the
        ' user picks something or cancels.
        If lvwRemote.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Try
            ReDim result(lvwRemote.SelectedItems.Count - 1)
            Dim index As Int16
            For index = 0 To lvwRemote.SelectedItems.Count - 1
                ' Each result is curDir plus "/" plus the item text, so selecting "img" while in
                ' "/www" yields "/www/img".
                result(index) = curDir & "/" & lvwRemote.SelectedItems.Item(index).SubItems(0).Text
            Next
        Catch ex As Exception
            ExLogger("frmSelectFTPfolder_btnSelect_Click", Err, ex)
        End Try
        ' The form closes even if building result failed, so a partly filled array can reach
        ' GetFolders.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel selection
    ''' </summary>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' result stays Nothing, which GetFolders returns to mark a cancelled selection.
        Me.Close()
    End Sub

    Private Shared Function ValidateTestServerCertificate(sender As Object, certificate As X509Certificate, chain As X509Chain, sslPolicyErrors As SslPolicyErrors) As Boolean

        ' A certificate is accepted only when the SSL stream reports no policy errors at all.
        Return sslPolicyErrors = SslPolicyErrors.None
    End Function

    Private WithEvents client As Utilities.FTP.FTPclient

    ''' <summary>
    ''' Created with the form whichever protocol is chosen, so FormClosing can always call Close on
    ''' it.
    ''' </summary>
    Private WithEvents ftpsClient As New AlexPilotti.FTPS.Client.FTPSClient

    ''' <summary>
    ''' Holds the last plain FTP listing, which ListRemoteDirectory overwrites on each call and
    ''' FormClosing releases.
    ''' </summary>
    Private RemoteDir As Utilities.FTP.FTPdirectory

    Private RemoteDirFTPS As IList(Of AlexPilotti.FTPS.Common.DirectoryListItem)

    ''' <summary>
    ''' Created with the form and opened in the load handler only for SFTP, using the host, user,
    ''' pass and port fields.
    ''' </summary>
    Private sftpClient As New WinSCP.Session

End Class
