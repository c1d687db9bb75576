Imports System.Data
Imports System.Data.SQLite

Public Class frmMain

#Region " WeBup variables "

    ''' <summary>
    ''' Holds the clsWebsite objects that ReadDatabases builds for the current group filter, so it
    ''' is the filtered list, not every website in the database. PopulateList, the three click
    ''' handlers and the Do… workers (through IndexOf) read it, and each worker thread gets one
    ''' entry from it.
    ''' </summary>
    Private alWebsiteList As ArrayList = New ArrayList ' list of all websites
    ''' <summary>
    ''' Supplies DestPathLocal and DestLocalType to DownloadBackup. btnEditList_Click rereads it
    ''' after the edit dialog closes.
    ''' </summary>
    Private WeBupSettings As clsWeBupSet = New clsWeBupSet ' WeBup settings


    'private variables
    Private db As clsSQLiteData

    ' private variables for threading
    Private ithrCounter As Integer ' counter
    ''' <summary>
    ''' The worker routines raise and lower ithrCounter through Interlocked, and zero means no
    ''' worker is left running. bCancel is set by btnCancel_Click but is polled only in the plain
    ''' FTP copy loop of DownloadBackup. ChangeButtonsProperty(True) and BrakeOperation put it back
    ''' to False once the workers are done.
    ''' </summary>
    Private bCancel As Boolean ' cancellation 
#End Region

#Region " WeBup events "

    ''' <summary>
    ''' On Error Resume Next lets every release step run even if an earlier one throws. Hiding the
    ''' tray icon first stops it from staying in the notification area after the process ends.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'quit application event handler
        On Error Resume Next
        'release resources
        NotifyIcon1.Visible = False
        alWebsiteList = Nothing
        WeBupSettings = Nothing
        db = Nothing

    End Sub

    ''' <summary>
    ''' Keeps the main form hidden while a splash screen steps its progress bar three times.
    ''' Meanwhile the backend object is created and ReadAll fills the group list and the website
    ''' list. Only then is the form shown and activated.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'startup screen
        Cursor.Current = Cursors.AppStarting

        'hide form until initialization is done
        Me.Visible = False

        'load splash screen
        Dim frmSS As frmSplashScreen
        frmSS = New frmSplashScreen()
        frmSS.Show()
        ' Update paints the splash at once; the UI thread stays busy loading until Load returns,
        ' so it would not get to paint it otherwise.
        frmSS.Update()
        frmSS.pbMain.PerformStep()


        ' initialization and reading of business data
        frmSS.lblStatus.Text = "...loading"
        ' Refresh repaints the label straight away, so each status text shows while the slow step
        ' after it runs.
        frmSS.lblStatus.Refresh()
        ' connect to the backend
        db = New clsSQLiteData()

        frmSS.pbMain.PerformStep()

        ' get information for this company
        frmSS.lblStatus.Text = "...reading settings"
        ' ReadAll loads the groups and the websites and starts the reachability pings, so the
        ' splash stays up until those queries are done.
        frmSS.lblStatus.Refresh()
        'load all
        ReadAll()


        frmSS.lblStatus.Text = "...finishing"
        frmSS.pbMain.PerformStep()
        frmSS.lblStatus.Refresh()

        ' This runs on the UI thread, so StatusUpdate sets tsStatus directly. It replaces the "web
        ' sites loaded" count that PopulateList wrote during ReadAll.
        StatusUpdate("ready.")

        'close splash screen
        frmSS.Close()

        ' show current form and natural cursor
        Me.Visible = True
        Me.Activate()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Minimizing hides the form and leaves only the tray icon. NotifyIcon1_DoubleClick is the way
    ''' back: it calls Show and sets WindowState to Normal.
    ''' </summary>
    Private Sub frmMain_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        'main form resizing
        Try
            If Me.WindowState = FormWindowState.Minimized Then Me.Hide()
        Catch ex As Exception
            ExLogger("frmMain_SizeChanged", Err, ex)
        End Try

    End Sub

#End Region

#Region " WeBup methods "

    ''' <summary>
    ''' Returns, as text, the ID of the group whose name equals sName, ready to be appended to the
    ''' website query in ReadDatabases. Single quotes are doubled for the SQL literal, so a name
    ''' Main's becomes 'Main''s'. An empty result and any exception both give "0", so the website
    ''' query then matches only GroupID=0.
    ''' </summary>
    Private Function fGroupID(ByVal sName As String) As String
        'get ID of selected group
        Try
            fGroupID = db.ExecuteScalar("SELECT ID FROM [Group] WHERE Name='" & Replace(sName, "'", "''") & "'")
            If fGroupID = "" Then fGroupID = "0"
        Catch ex As Exception
            'log the error
            ExLogger("frmMain_fGroupID", Err, ex)
            fGroupID = "0"
        End Try
    End Function

    ''' <summary>
    ''' Clears and rebuilds alWebsiteList from the active Website_list rows. Each website gets its
    ''' active FS_list paths when Backup_FS is set and its active DB_list entries when Backup_DB is
    ''' set. The list is cleared before the Try, so if any row fails the list keeps only the
    ''' websites added before the failure.
    ''' </summary>
    Private Sub ReadDatabases()
        'parse data into list of objects
        alWebsiteList.Clear()

        ' main databases
        Dim rWebsiteList As DataTable
        ' These two tables are reused for every website in the loop below and hold only that
        ' website's child rows.
        Dim rFStable As DataTable
        Dim rDBtable As DataTable
        Try
            'website list
            If cboGroups.SelectedIndex < 1 Then
                ' Index 0 is the "* ALL *" entry that ReadGroups adds first, and -1 means nothing
                ' is selected yet. Both load every active website.
                rWebsiteList = db.GetDataTable("SELECT * FROM Website_list WHERE Active=1")
            Else
                ' Any other entry limits the list to that group. The group is found by its display
                ' text through fGroupID.
                rWebsiteList = db.GetDataTable("SELECT * FROM Website_list WHERE Active=1 AND GroupID=" & fGroupID(cboGroups.Text))
            End If

            For Each drWebsiteList As DataRow In rWebsiteList.Rows
                Dim _Website As New clsWebsite()
                _Website.ID = drWebsiteList.Item("ID")
                _Website.Name = drWebsiteList.Item("Name")
                _Website.URL = drWebsiteList.Item("URL")
                ' CBool on a DBNull column throws InvalidCastException. That ends the whole read
                ' through the Catch and leaves a partial list.
                _Website.BackupFS = CBool(drWebsiteList.Item("Backup_FS"))
                _Website.BackupDB = CBool(drWebsiteList.Item("Backup_DB"))
                _Website.DestPathOnline = drWebsiteList.Item("Dest_path_online")
                _Website.DestRootPath = drWebsiteList.Item("Dest_root_path")

                ' assign FTP information
                _Website.FTPS = drWebsiteList.Item("FTPS")
                _Website.FTPhost = drWebsiteList.Item("FTP_host")
                _Website.FTPport = drWebsiteList.Item("FTP_port")
                _Website.FTPuser = drWebsiteList.Item("FTP_user")
                _Website.FTPpass = drWebsiteList.Item("FTP_pass")

                ' start filling the information if file system electet
                ' files
                If _Website.BackupFS Then

                    ' Only the active paths whose Website_ID matches this website's ID are
                    ' attached.
                    rFStable = db.GetDataTable("SELECT * FROM FS_list WHERE Active=1 AND Website_ID=" & drWebsiteList.Item("ID"))
                    For Each drFStable As DataRow In rFStable.Rows
                        Dim _FS As New clsFileSystem()
                        _FS.FSpath = drFStable.Item("FS_path")
                        _Website.FileSystem.Add(_FS)
                    Next


                End If ' bu fs

                ' databases
                If _Website.BackupDB Then
                    ' retriving data
                    rDBtable = db.GetDataTable("SELECT * FROM DB_list WHERE Active=1 AND Website_ID=" & drWebsiteList.Item("ID"))
                    ' saving data into the list
                    For Each drDBtable As DataRow In rDBtable.Rows
                        ' Each active DB_list row of this website becomes one clsDatabase.
                        ' db_tabledrop goes through CBool, so a DBNull there also ends the read.
                        Dim _DB As New clsDatabase()
                        _DB.DBhost = drDBtable.Item("db_host")
                        _DB.DBuser = drDBtable.Item("db_user")
                        _DB.DBpass = drDBtable.Item("db_pass")
                        _DB.DBname = drDBtable.Item("db_name")
                        _DB.DBtables = drDBtable.Item("db_tables")
                        _DB.DBtabledrop = CBool(drDBtable.Item("db_tabledrop"))
                        _Website.Database.Add(_DB)
                    Next

                End If ' bu db

                ' add item to the list
                alWebsiteList.Add(_Website)

            Next 'next WS

        Catch ex As Exception
            'log the error
            ExLogger("frmMain_ReadDatabases", Err, ex)

        End Try


    End Sub
    
    ''' <summary>
    ''' Refills the list view with one row per website in alWebsiteList. Then it starts one
    ''' background thread per row, which pings the host and writes the result into column 1. The
    ''' threads are not awaited, so the rows show empty columns until their pings return.
    ''' </summary>
    Private Sub PopulateList()
        ' populate backup list
        lvwWebsites.Items.Clear()

        Try
            For Each _ws As clsWebsite In alWebsiteList
                Dim lvi As ListViewItem = lvwWebsites.Items.Add(_ws.Name)
                ' Three empty subitems make columns 1 to 3 exist. ProgressUpdate writes column 1
                ' for reachability, 2 for backup and 3 for download, and would fail on a row
                ' without them.
                lvi.SubItems.Add("")
                lvi.SubItems.Add("")
                lvi.SubItems.Add("")

                ' Thread.Start with an argument needs a one-parameter Object method. VB's relaxed
                ' delegate conversion accepts DoBackupFileExist's clsWebsite parameter here.
                Dim thrInspect As New Threading.Thread(AddressOf DoBackupFileExist)
                thrInspect.Start(_ws)

            Next

        Catch ex As Exception
            'log the error
            ExLogger("frmMain_PopulateList", Err, ex)

        End Try
        ' The count is the number of websites loaded, not the number of pings finished.
        tsStatus.Text = "ready. " & alWebsiteList.Count & " web sites loaded."
    End Sub

    ''' <summary>
    ''' Builds the website's backup.php URL, but decides availability only by whether its host
    ''' answers a ping within 3000 ms. The page itself is downloaded only when Send throws, for
    ''' example on a host name that cannot be resolved; then any non-empty body counts as available.
    ''' A bad URL throws from the Uri constructor, outside the Try. A failed download also throws
    ''' out of the Catch. Both go to the calling worker's Catch.
    ''' </summary>
    Private Function BackupFileExist(ByVal ws As clsWebsite) As Boolean
        'workaround for null responses
        Dim sUrl As String
        If ws.URL.StartsWith("http") Then
            sUrl = ws.URL & "/backup.php"
        Else
            sUrl = "http://" & ws.URL & "/backup.php"
        End If
        ' validate URI
        Dim uri As New Uri(sUrl)
        Try

            ' testing host
            Dim sender As New System.Net.NetworkInformation.Ping
            ' Send blocks the worker for up to 3000 ms. A timeout comes back as a non-Success
            ' status, which returns False, not an exception.
            Dim rslt = sender.Send(uri.Host, 3000)
            Console.WriteLine(ws.Name & ": " & rslt.Status.ToString)
            If rslt.Status = Net.NetworkInformation.IPStatus.Success Then
                Return True
            Else
                Return False
            End If
        Catch
            ' workaround for null response
            Dim sTextClient As String
            Dim webClient As New System.Net.WebClient
            ' DownloadString throws on HTTP errors, and that exception leaves this function
            ' instead of returning False.
            sTextClient = webClient.DownloadString(uri.AbsoluteUri)
            If sTextClient.Length > 0 Then
                Return True
            Else
                Return False
            End If
        End Try


    End Function

    ''' <summary>
    ''' Thread body that PopulateList starts for each row. It builds the same URL and runs the same
    ''' 3000 ms ping as BackupFileExist, but it writes the outcome into column 1 and never fetches
    ''' the page. Every exception, including a malformed URL, goes to ExLogger, so the thread ends
    ''' without touching the row.
    ''' </summary>
    Private Sub DoBackupFileExist(ByVal ws As clsWebsite)
        Try
            'workaround for null responses
            Dim sUrl As String
            If ws.URL.StartsWith("http") Then
                sUrl = ws.URL & "/backup.php"
            Else
                sUrl = "http://" & ws.URL & "/backup.php"
            End If
            ' validate URI
            Dim uri As New Uri(sUrl)

            ' testing host
            Dim sender As New System.Net.NetworkInformation.Ping
            Dim rslt = sender.Send(uri.Host, 3000)
            Console.WriteLine(ws.Name & ": " & rslt.Status.ToString)
            If rslt.Status = Net.NetworkInformation.IPStatus.Success Then
                ProgressUpdate(ws.Name, 1, "ready")
            Else
                ' Non-success statuses appear as the lower-cased IPStatus name; for example
                ' TimedOut is shown as "timedout".
                ProgressUpdate(ws.Name, 1, rslt.Status.ToString.ToLower)
            End If
        Catch ex As Exception
            'log the error
            ExLogger("frmMain_DoBackupFileExist", Err, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Certificate callback used by BackupWebsite and by both FTPS connections. It accepts the
    ''' server certificate only when no SSL policy error was reported, so chain or name problems
    ''' fail the request or connection.
    ''' </summary>
    Private Shared Function ValidateTestServerCertificate(ByVal sender As Object, _
         ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, _
         ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, _
         ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean

        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function
 

    ''' <summary>
    ''' Asks the server to build its backup by sending a GET to the website's backup.php. Returns
    ''' True only for a 200 response whose body does not contain "RESULT:ERROR". Timeouts, network
    ''' errors and error statuses (which GetResponse raises as WebException) all end in the Catch
    ''' and return False.
    ''' </summary>
    Private Function BackupWebsite(ByVal index As Int16, ByVal location As String) As Boolean
        Try
            ' set default backup location
            If location.StartsWith("http") Then
                location = location & "/backup.php"
            Else
                location = "http://" & location & "/backup.php"
            End If

            ' create http post
            Dim request As System.Net.HttpWebRequest
            ' The URL is built the same way as in BackupFileExist, so both talk to the same
            ' backup.php.
            request = System.Net.HttpWebRequest.Create(location)
            ' set timeout
            request.Timeout = 5 * 60000 ' 60 x 1000 = 1 min
            request.UseDefaultCredentials = True
            ' Default credentials go both to the server and to the proxy.
            request.Proxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            request.Accept = "*/*"
            ' set form method
            request.Method = "GET"
            request.UserAgent = "Foo"
            request.Accept = "text/html"

            'validate certificate
            request.ServerCertificateValidationCallback = AddressOf ValidateTestServerCertificate

            'post the request
            Using response As System.Net.WebResponse = request.GetResponse()
                ' load the result
                If CType(response, System.Net.HttpWebResponse).StatusCode = System.Net.HttpStatusCode.OK Then
                    ' evaluate the result
                    Dim sr As System.IO.StreamReader
                    sr = New System.IO.StreamReader(response.GetResponseStream())
                    ' Only the marker decides the result: a 200 page with any other content, even
                    ' an empty one, counts as success.
                    If sr.ReadToEnd.Contains("RESULT:ERROR") Then
                        Return False
                    Else
                        Return True
                    End If

                End If
            End Using
            ' Reached when a response arrives without status OK.
            Return False

        Catch ex As Exception
            ExLogger("frmMain_BackupWebsite", Err, ex)
            Return False
        End Try
 
    End Function

    ''' <summary>
    ''' Lists the remote folder (DestRootPath + DestPathOnline) through ReadFTPfolder. Then it
    ''' downloads each listed entry, over the protocol in FTPS, into a local folder chosen by
    ''' WeBupSettings.DestLocalType. The first file that fails returns False and skips the rest, as
    ''' does a cancel seen in the plain FTP loop.
    ''' </summary>
    Private Function DownloadBackup(ByVal ws As clsWebsite) As Boolean
        'check for "." and ".." folder names
        Dim vsFiles() As String = ReadFTPfolder(ws).Trim.Split(vbCr)
        ' Array.Clear sets the matching element to Nothing instead of shrinking the array, and the
        ' loop skips those. Each line clears only the first match of its form.
        If vsFiles.Contains(".") Then Array.Clear(vsFiles, Array.IndexOf(vsFiles, "."), 1)
        If vsFiles.Contains("..") Then Array.Clear(vsFiles, Array.IndexOf(vsFiles, ".."), 1)
        If vsFiles.Contains(vbLf & ".") Then Array.Clear(vsFiles, Array.IndexOf(vsFiles, vbLf & "."), 1)
        If vsFiles.Contains(vbLf & "..") Then Array.Clear(vsFiles, Array.IndexOf(vsFiles, vbLf & ".."), 1)
        ' These four lines cover entries carrying the folder path without its first character.
        ' With DestPathOnline "/backup" they test "backup/." and "backup/..", with and without a
        ' leading LF. An empty DestPathOnline makes Remove(0, 1) throw here, outside the per-file
        ' Try.
        If vsFiles.Contains(ws.DestPathOnline.Remove(0, 1) & "/.") Then Array.Clear(vsFiles, Array.IndexOf(vsFiles, ws.DestPathOnline.Remove(0, 1) & "/."), 1)
        If vsFiles.Contains(ws.DestPathOnline.Remove(0, 1) & "/..") Then Array.Clear(vsFiles, Array.IndexOf(vsFiles, ws.DestPathOnline.Remove(0, 1) & "/.."), 1)
        If vsFiles.Contains(vbLf & ws.DestPathOnline.Remove(0, 1) & "/.") Then Array.Clear(vsFiles, Array.IndexOf(vsFiles, vbLf & ws.DestPathOnline.Remove(0, 1) & "/."), 1)
        If vsFiles.Contains(vbLf & ws.DestPathOnline.Remove(0, 1) & "/..") Then Array.Clear(vsFiles, Array.IndexOf(vsFiles, vbLf & ws.DestPathOnline.Remove(0, 1) & "/.."), 1)

        'start looping all file names
        For Each Src As String In vsFiles

            ' Entries cleared above are Nothing and are skipped.
            If Src Is Nothing Then Continue For
            'seems like FTP folders send CRLF in some cases
            Src = Src.Replace(vbCr, "")
            Src = Src.Replace(vbLf, "")

            ' These two lines turn each entry into a remote path under DestPathOnline. Trace with
            ' "/backup": "backup/data.zip" becomes "/backup/data.zip" and is kept. A bare
            ' "data.zip" becomes "/data.zip" and then "/backup//data.zip". Only the file-name part
            ' is used for the local path.
            If Not Src.StartsWith("/") Then Src = "/" & Src
            If Not Src.StartsWith(ws.DestPathOnline & "/") Then Src = ws.DestPathOnline & "/" & Src
            ' This value equals case 0 and stays in place when DestLocalType is outside 0 to 3.
            ' The date is read anew for each file, in year-first yyyy-MM-dd form, so a run that
            ' crosses midnight can split its files between two date folders.
            Dim localFolder As String = WeBupSettings.DestPathLocal & "\" & ws.Name & "\" & Date.Now.ToString("yyyy-MM-dd")
            ' set local directory
            Select Case WeBupSettings.DestLocalType
                Case 0
                    ' 0 = local path \ <group/website name> \ dd - MM - yyyy \ data.zip ' default
                    localFolder = WeBupSettings.DestPathLocal & "\" & ws.Name & "\" & Date.Now.ToString("yyyy-MM-dd")
                Case 1
                    ' 1 = local path \ <group/website name> \ data.zip
                    localFolder = WeBupSettings.DestPathLocal & "\" & ws.Name
                Case 2
                    ' 2 = local path \ dd - MM - yyyy \ <group/website name> \ data.zip
                    localFolder = WeBupSettings.DestPathLocal & "\" & Date.Now.ToString("yyyy-MM-dd") & "\" & ws.Name
                Case 3
                    ' 3 = local path \ dd - MM - yyyy \ data.zip
                    localFolder = WeBupSettings.DestPathLocal & "\" & Date.Now.ToString("yyyy-MM-dd")
            End Select
            ' create folder (if not exists)
            IO.Directory.CreateDirectory(localFolder)

            ' join destination to the file name
            Dim localFile As String = localFolder & "\" & IO.Path.GetFileName(Src)
            ' Cases 1 and 3 put several days or several websites into one folder, so they put the
            ' date or the website name in front of the file name. Example for case 3 with website
            ' "Shop": <local>\<date>\Shop_data.zip.
            Select Case WeBupSettings.DestLocalType
                Case 0
                    ' 0 = local path \ <group/website name> \ dd - MM - yyyy \ data.zip ' default
                    localFile = localFolder & "\" & IO.Path.GetFileName(Src)
                Case 1
                    ' 1 = local path \ <group/website name> \ data.zip
                    localFile = localFolder & "\" & Date.Now.ToString("yyyy-MM-dd") & "_" & IO.Path.GetFileName(Src)
                Case 2
                    ' 2 = local path \ dd - MM - yyyy \ <group/website name> \ data.zip
                    localFile = localFolder & "\" & IO.Path.GetFileName(Src)
                Case 3
                    ' 3 = local path \ dd - MM - yyyy \ data.zip
                    localFile = localFolder & "\" & ws.Name & "_" & IO.Path.GetFileName(Src)
            End Select


            ' The Try is per file, but its Catch returns at once, so later entries are not
            ' attempted after a failure.
            Try
                ' A protocol value matching none of the three cases downloads nothing for this
                ' entry, and the loop goes on.
                Select Case ws.FTPS
                    Case clsWebsite.FTPprotocol.FTP
                        'create FTP connection via System.Net.FtpWebRequest 

                        Dim request As Net.FtpWebRequest = Net.WebRequest.Create("ftp://" & ws.FTPhost & ws.DestRootPath & Src)
                        'set login information
                        request.Credentials = New Net.NetworkCredential(ws.FTPuser, ws.FTPpass)
                        ' KeepAlive False closes the control connection after each file, so every
                        ' entry opens a new login.
                        request.KeepAlive = False
                        ' use binary
                        request.UseBinary = True
                        ' set file transfer mode
                        request.Method = System.Net.WebRequestMethods.Ftp.DownloadFile

                        'buffer
                        Using response As Net.FtpWebResponse = request.GetResponse()
                            Using responseStream As System.IO.Stream = response.GetResponseStream()
                                Using fs As New System.IO.FileStream(localFile, IO.FileMode.Create)
                                    ' The copy uses a 2048-byte buffer, so cancel is checked at
                                    ' most 2048 bytes apart.
                                    Dim buffer(2047) As Byte
                                    Dim bytesRead = 0
                                    Do
                                        ' Returning here leaves the partly written local file in
                                        ' place; the Using blocks still close both streams and the
                                        ' response.
                                        If bCancel Then
                                            Return False
                                        End If
                                        ' Read returns 0 at end of stream; the zero-length Write
                                        ' that follows writes nothing, and the loop ends.
                                        bytesRead = responseStream.Read(buffer, 0, buffer.Length)
                                        fs.Write(buffer, 0, bytesRead)
                                    Loop While bytesRead <> 0
                                    ' The Using blocks close these objects again; closing a second
                                    ' time has no effect.
                                    responseStream.Close()
                                    fs.Flush()
                                    fs.Close()
                                End Using
                                responseStream.Close()
                            End Using
                            response.Close()
                        End Using

                    ' Opens its own connection for each file, changes into DestRootPath +
                    ' DestPathOnline and fetches by bare file name, so any path part of Src is not
                    ' used in this branch.
                    Case clsWebsite.FTPprotocol.FTPS
                        'create FTPS connection via AlexPilotti.FTPS.Client.FTPSClient

                        ' set login information
                        Dim cred As System.Net.NetworkCredential = New System.Net.NetworkCredential(ws.FTPuser, ws.FTPpass)
                        'Certificate object. If you are going to use client certificates, you need to set
                        'a valid certificate here.
                        Dim Cert As System.Security.Cryptography.X509Certificates.X509Certificate = Nothing

                        ' start connection
                        Using Client As New AlexPilotti.FTPS.Client.FTPSClient()
                            ' Uses the same certificate callback as BackupWebsite, so the server
                            ' certificate must pass with no policy errors or Connect fails into
                            ' the Catch.
                            Client.Connect(ws.FTPhost, ws.FTPport, cred, AlexPilotti.FTPS.Client.ESSLSupportMode.CredentialsRequested, _
                                           New System.Net.Security.RemoteCertificateValidationCallback( _
                                           AddressOf ValidateTestServerCertificate), Cert, 0, 0, 0, 10000, False, -1)

                            ' set working directory
                            Client.SetCurrentDirectory(ws.DestRootPath & ws.DestPathOnline)

                            ' start movement
                            Client.GetFile(IO.Path.GetFileName(Src), localFile)

                            ' disconnect
                            Client.Close()
                        End Using

                    ' Unlike the FTPS branch, this uses the full remote path DestRootPath + Src.
                    ' Check() throws when the transfer reports a failure, and the Catch turns that
                    ' into False.
                    Case clsWebsite.FTPprotocol.SFTP

                        ' create sftp session
                        Dim sOptions As New WinSCP.SessionOptions()
                        sOptions.Protocol = WinSCP.Protocol.Sftp
                        sOptions.HostName = ws.FTPhost
                        sOptions.UserName = ws.FTPuser
                        sOptions.Password = ws.FTPpass
                        sOptions.PortNumber = ws.FTPport
                        sOptions.GiveUpSecurityAndAcceptAnySshHostKey = True
                        ' connect to the server
                        Using session As WinSCP.Session = New WinSCP.Session
                            session.Open(sOptions)

                            ' start movement
                            session.GetFiles(ws.DestRootPath & Src, localFile).Check()

                            session.Close()
                        End Using

                End Select

            Catch ex As Exception
                'log the error
                ExLogger("frmMain_DownloadBackup", Err, ex)
                Return False
            End Try


        Next

        ' completion
        Return True

    End Function

    ''' <summary>
    ''' Returns the entry names of DestRootPath + DestPathOnline, one per line, through the protocol
    ''' stored in FTPS. DownloadBackup splits this text on CR. Any exception returns an empty
    ''' string, and so does a protocol value matching no case.
    ''' </summary>
    Private Function ReadFTPfolder(ByVal ws As clsWebsite) As String
        ' enumerate files from web site
        Try
            ' The function name serves as the accumulator. It starts empty so the FTPS and SFTP
            ' loops can append to it.
            ReadFTPfolder = ""

            Select Case ws.FTPS
#Region "FTP"
                ' ListDirectory sends NLST and the text is returned as the server wrote it. Its
                ' line endings, and whether names carry the folder prefix, depend on the server;
                ' DownloadBackup's cleanup handles those forms.
                Case clsWebsite.FTPprotocol.FTP
                    ' create FTP connection via System.Net.FtpWebRequest 
                    Dim request As Net.FtpWebRequest = Net.WebRequest.Create("ftp://" & ws.FTPhost & ws.DestRootPath & ws.DestPathOnline)
                    ' set login information
                    request.Credentials = New Net.NetworkCredential(ws.FTPuser, ws.FTPpass)
                    ' set file transfer mode
                    request.Method = System.Net.WebRequestMethods.Ftp.ListDirectory
                    request.KeepAlive = False

                    'start movement
                    ' read result
                    Using reader As New System.IO.StreamReader(request.GetResponse().GetResponseStream())
                        ReadFTPfolder = reader.ReadToEnd()
                    End Using

                    ' destroy request
                    request = Nothing
#End Region
#Region "FTPS"
                Case clsWebsite.FTPprotocol.FTPS
                    ' create FTPS connection via AlexPilotti.FTPS.Client.FTPSClient

                    ' create credentials
                    Dim cred As System.Net.NetworkCredential = New System.Net.NetworkCredential(ws.FTPuser, ws.FTPpass)
                    'Certificate object. If you are going to use client certificates, you need to set
                    'a valid certificate here.
                    Dim Cert As System.Security.Cryptography.X509Certificates.X509Certificate = Nothing

                    ' start connection
                    Using Client As New AlexPilotti.FTPS.Client.FTPSClient()
                        Client.Connect(ws.FTPhost, ws.FTPport, cred, AlexPilotti.FTPS.Client.ESSLSupportMode.CredentialsRequested, _
                                       New System.Net.Security.RemoteCertificateValidationCallback( _
                                       AddressOf ValidateTestServerCertificate), Cert, 0, 0, 0, 10000, False, -1)

                        ' set working directory
                        Client.SetCurrentDirectory(ws.DestRootPath & ws.DestPathOnline)

                        ' start movement
                        For Each Item In Client.GetDirectoryList()
                            ' Each name ends with vbCrLf, so the text ends with a CRLF that
                            ' DownloadBackup's Trim removes.
                            ReadFTPfolder &= Item.Name & vbCrLf
                        Next

                        ' disconnect
                        Client.Close()
                    End Using


#End Region
#Region "SFTP"
                ' Lists the same folder over SFTP. Whatever directory.Files holds, including any
                ' "." or ".." entries, goes into the text, and DownloadBackup filters those out.
                Case clsWebsite.FTPprotocol.SFTP

                    ' create sftp session
                    Dim sOptions As New WinSCP.SessionOptions()
                    sOptions.Protocol = WinSCP.Protocol.Sftp
                    sOptions.HostName = ws.FTPhost
                    sOptions.PortNumber = ws.FTPport
                    sOptions.UserName = ws.FTPuser
                    sOptions.Password = ws.FTPpass
                    sOptions.GiveUpSecurityAndAcceptAnySshHostKey = True
                    ' connect to the server
                    Using session As WinSCP.Session = New WinSCP.Session
                        session.Open(sOptions)

                        ' start movement
                        Dim directory As WinSCP.RemoteDirectoryInfo = session.ListDirectory(ws.DestRootPath & ws.DestPathOnline)
                        For Each oItem As WinSCP.RemoteFileInfo In directory.Files
                            ReadFTPfolder &= oItem.Name & vbCrLf
                        Next

                        ' disconnect
                        session.Close()
                    End Using

#End Region
            End Select

            ' completion
            Return ReadFTPfolder

        Catch ex As Exception
            'log the error
            ExLogger("frmMain_ReadFTPfolder", Err, ex)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Thread body started by btnBackup_Click. It joins ithrCounter, and if the host answers the
    ''' reachability check it asks the server to build its backup, showing the progress in column 2.
    ''' On success the counter is lowered here. When the host does not answer, column 2 is left
    ''' untouched and the thread ends normally.
    ''' </summary>
    Private Sub DoBackup(ByVal ws As clsWebsite)
        'do backup
        Try
            StatusUpdate("backup for " & ws.Name & " started.")
            ' Interlocked keeps the counter correct when several website threads change it at
            ' once.
            Threading.Interlocked.Increment(ithrCounter) ' increase counter

            'check availability
            If BackupFileExist(ws) Then
                ' start backup
                ProgressUpdate(ws.Name, 2, "started")
                ' The URL goes in as location; BackupWebsite appends /backup.php the same way
                ' BackupFileExist does.
                If BackupWebsite(alWebsiteList.IndexOf(ws), ws.URL) Then
                    ProgressUpdate(ws.Name, 2, "done")
                Else
                    ProgressUpdate(ws.Name, 2, "not done")
                    ' BrakeOperation does this worker's decrement, so Exit Sub must skip the one
                    ' below; without it the counter would drop twice.
                    BrakeOperation()
                    Exit Sub
                End If
            End If

            Threading.Interlocked.Decrement(ithrCounter) ' decrease counter
            StatusUpdate("backup for " & ws.Name & " ended.")

            ' Zero means no other worker is still counted. StatusImage and ChangeButtonsProperty
            ' marshal to the UI thread themselves, and re-enabling also clears bCancel.
            If ithrCounter = 0 Then
                StatusImage(My.Resources.about)
                ChangeButtonsProperty(True)
            End If
        Catch ex As Exception
            'log the error
            ExLogger("frmMain_DoBackup", Err, ex)
            ' BrakeOperation stands in for this worker's decrement on the exception path.
            BrakeOperation()
        End Try
    End Sub

    ''' <summary>
    ''' Same counter and UI pattern as DoBackup, but after the reachability check it runs
    ''' DownloadBackup and reports in column 3. It does not ask the server to build a backup first,
    ''' so it fetches whatever files the remote folder already holds.
    ''' </summary>
    Private Sub DoDownload(ByVal ws As clsWebsite)
        'do download
        Try
            StatusUpdate("download for " & ws.Name & " started.")
            Threading.Interlocked.Increment(ithrCounter) ' increase counter

             
            'check availability
            If BackupFileExist(ws) Then
                'start download
                ProgressUpdate(ws.Name, 3, "started")
                If DownloadBackup(ws) Then
                    ProgressUpdate(ws.Name, 3, "done")
                Else
                    ProgressUpdate(ws.Name, 3, "not done")
                    ' On failure the counter is lowered once, by BrakeOperation, and the exit
                    ' skips the normal decrement.
                    BrakeOperation()
                    Exit Sub
                End If
            Else
                ' error file not found
            End If

            Threading.Interlocked.Decrement(ithrCounter) ' decrease counter
            StatusUpdate("download for " & ws.Name & " ended.")

            If ithrCounter = 0 Then
                StatusImage(My.Resources.about)
                ChangeButtonsProperty(True)
            End If
        Catch ex As Exception
            'log the error
            ExLogger("frmMain_DoDownload", Err, ex)
            BrakeOperation()
        End Try
    End Sub

    ''' <summary>
    ''' Runs both steps for one website in order. Column 3 starts only after BackupWebsite
    ''' succeeded, so files are fetched only once the server reported a successful backup. Either
    ''' failure goes through BrakeOperation exactly once and leaves the thread.
    ''' </summary>
    Private Sub DoBackupDownload(ByVal ws As clsWebsite)
        'start backup AND download
        Try
            StatusUpdate("backup && download for " & ws.Name & " started.")
            Threading.Interlocked.Increment(ithrCounter) ' increase counter

           
            'check availability
            If BackupFileExist(ws) Then
                ' start backup
                ProgressUpdate(ws.Name, 2, "started")
                If BackupWebsite(alWebsiteList.IndexOf(ws), ws.URL) Then
                    ProgressUpdate(ws.Name, 2, "done")
                    ProgressUpdate(ws.Name, 3, "started")
                    If DownloadBackup(ws) Then
                        ProgressUpdate(ws.Name, 3, "done")
                    Else
                        ProgressUpdate(ws.Name, 3, "not done")
                        BrakeOperation()
                        Exit Sub
                    End If
                Else
                    ProgressUpdate(ws.Name, 2, "not done")
                    BrakeOperation()
                    Exit Sub
                End If

            Else
                ' error file not found

            End If

            ' Also reached when the host does not answer the reachability check; then neither
            ' column 2 nor column 3 is touched.
            Threading.Interlocked.Decrement(ithrCounter) ' decrease counter
            StatusUpdate("backup && download for " & ws.Name & " ended.")
            If ithrCounter = 0 Then
                StatusImage(My.Resources.about)
                ChangeButtonsProperty(True)
            End If

        Catch ex As Exception
            'log the error
            ExLogger("frmMain_DoBackupDownload", Err, ex)
            BrakeOperation()

        End Try

    End Sub

    ''' <summary>
    ''' Writes sText into subitem iSubitem of every row whose text equals sItem, so two websites
    ''' with the same name both get updated. iSubitem must be 1 to 3, the subitems PopulateList
    ''' created. A worker thread goes through Invoke on StatusStrip1, which lives on the same UI
    ''' thread as the list view. Invoke runs this method again there and blocks the worker until it
    ''' returns.
    ''' </summary>
    Private Sub ProgressUpdate(ByVal sItem As String, ByVal iSubitem As Integer, ByVal sText As String)
        ' update progress in list
        Dim oDel As SetProgress
        If lvwWebsites.InvokeRequired Then
            'We're not in the UI thread, so we need to call Invoke
            oDel = New SetProgress(AddressOf ProgressUpdate)
            Call StatusStrip1.Invoke(oDel, New Object() {sItem, iSubitem, sText})
        Else
            For Each lvi As ListViewItem In lvwWebsites.Items
                If lvi.Text = sItem Then
                    lvi.SubItems(iSubitem).Text = sText
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Workers marshal through Invoke and wait; on the UI thread the text is set and the strip
    ''' repainted at once.
    ''' </summary>
    Private Sub StatusUpdate(ByVal sText As String)
        Dim oDel As SetStatus
        ' show message on the status bar
        If StatusStrip1.InvokeRequired Then
            'We're not in the UI thread, so we need to call Invoke
            oDel = New SetStatus(AddressOf StatusUpdate)
            Call StatusStrip1.Invoke(oDel, New Object() {sText})
        Else
            tsStatus.Text = sText
            ' Update repaints now, so a message set during a long UI-thread step is seen before
            ' that step ends.
            StatusStrip1.Update()
        End If
    End Sub
     
    ''' <summary>
    ''' Same marshalling pattern as StatusUpdate, for the icon of the first status label; workers
    ''' use it to put back the idle image.
    ''' </summary>
    Private Sub StatusImage(ByVal iImage As Image)

        Dim oDel As SetStatusImage
        ' show message on the status bar
        If StatusStrip1.InvokeRequired Then
            'We're not in the UI thread, so we need to call Invoke
            oDel = New SetStatusImage(AddressOf StatusImage)
            Call StatusStrip1.Invoke(oDel, New Object() {iImage})
        Else
            ToolStripStatusLabel1.Image = iImage
            StatusStrip1.Update()
        End If
    End Sub

    ''' <summary>
    ''' Checks the form's InvokeRequired rather than the button's. Both belong to the UI thread, so
    ''' either one tells whether the caller is a worker.
    ''' </summary>
    Private Sub ButtonsEnable(ByVal btn As Button, ByVal bEnable As Boolean)
        Dim oDel As SetButtonsEnable
        If Me.InvokeRequired Then
            'We're not in the UI thread, so we need to call Invoke
            oDel = New SetButtonsEnable(AddressOf ButtonsEnable)
            Call btn.Invoke(oDel, New Object() {btn, bEnable})
        Else
            btn.Enabled = bEnable
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as ButtonsEnable, setting Visible; ChangeButtonsProperty uses it to swap the
    ''' Exit and Cancel buttons.
    ''' </summary>
    Private Sub ButtonsVisible(ByVal btn As Button, ByVal bEnable As Boolean)
        ' visible
        Dim oDel As SetButtonsVisible
        If Me.InvokeRequired Then
            'We're not in the UI thread, so we need to call Invoke
            oDel = New SetButtonsVisible(AddressOf ButtonsVisible)
            Call btn.Invoke(oDel, New Object() {btn, bEnable})
        Else
            btn.Visible = bEnable
        End If
    End Sub

    ''' <summary>
    ''' Same marshalling pattern for the group selector, which stays locked during a run so the
    ''' website list cannot be rebuilt under running workers.
    ''' </summary>
    Private Sub GroupsEnable(ByVal bEnable As Boolean)
        'group selector drop down list
        Dim oDel As SetGroupsEnable
        If cboGroups.InvokeRequired Then
            'We're not in the UI thread, so we need to call Invoke
            oDel = New SetGroupsEnable(AddressOf GroupsEnable)
            Call cboGroups.Invoke(oDel, New Object() {bEnable})
        Else
            cboGroups.Enabled = bEnable
        End If

    End Sub

#Region " backup "

    ''' <summary>
    ''' Clears column 2 of the checked rows, locks the UI, and starts one DoBackup thread per
    ''' checked row. Each row goes to the first website in alWebsiteList with the same name. The
    ''' handler returns at once, and the buttons stay disabled until the last worker or
    ''' BrakeOperation turns them back on.
    ''' </summary>
    Private Sub btnBackup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBackup.Click
        ' do backup
        If lvwWebsites.CheckedItems.Count = 0 Then Exit Sub
        ' show "busy" status
        Cursor = Cursors.WaitCursor
        ' Set directly because this handler runs on the UI thread.
        ToolStripStatusLabel1.Image = My.Resources.busy


        ' prepare grid
        PrepareData(PrepareType.backup)

        ' disable buttons
        ChangeButtonsProperty(False)

        Try
            For Each lvi As ListViewItem In lvwWebsites.CheckedItems
                For Each _ws As clsWebsite In alWebsiteList
                    If _ws.Name = lvi.Text Then

                        Dim thrDo As New Threading.Thread(AddressOf DoBackup)
                        thrDo.Start(_ws)

                        Exit For
                    End If
                Next
            Next

        Catch ex As Exception
            'log the error
            ExLogger("frmMain_btnBackup_Click", Err, ex)

        End Try

        ' The cursor returns to normal once the threads are started, not when they finish.
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same flow as btnBackup_Click, but it clears column 3 and starts one DoDownload thread per
    ''' checked row.
    ''' </summary>
    Private Sub btnDownload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        ' do download
        If lvwWebsites.CheckedItems.Count = 0 Then Exit Sub
        ' show "busy" status
        Cursor = Cursors.WaitCursor
        ToolStripStatusLabel1.Image = My.Resources.busy


        ' prepare grid
        PrepareData(PrepareType.download)

        ' disable buttons
        ChangeButtonsProperty(False)

        Try

            For Each lvi As ListViewItem In lvwWebsites.CheckedItems
                For Each _ws As clsWebsite In alWebsiteList
                    If _ws.Name = lvi.Text Then

                        Dim thrDo As New Threading.Thread(AddressOf DoDownload)
                        thrDo.Start(_ws)

                        Exit For
                    End If
                Next
            Next

        Catch ex As Exception
            'log the error
            ExLogger("frmMain_btnBackup_Click", Err, ex)

        End Try

        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same flow again, clearing columns 2 and 3 and starting one DoBackupDownload thread per
    ''' checked row.
    ''' </summary>
    Private Sub btnBackupDownload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBackupDownload.Click
        ' do backup && download
        If lvwWebsites.CheckedItems.Count = 0 Then Exit Sub
        ' show "busy" status
        Cursor = Cursors.WaitCursor
        ToolStripStatusLabel1.Image = My.Resources.busy


        ' prepare grid
        PrepareData(PrepareType.backup_download)

        ' disable buttons
        ChangeButtonsProperty(False)

        Try
            For Each lvi As ListViewItem In lvwWebsites.CheckedItems
                For Each _ws As clsWebsite In alWebsiteList
                    If _ws.Name = lvi.Text Then

                        Dim thrDo As New Threading.Thread(AddressOf DoBackupDownload)
                        thrDo.Start(_ws)

                        Exit For
                    End If
                Next
            Next

        Catch ex As Exception
            'log the error
            ExLogger("frmMain_btnBackupDownload_Click", Err, ex)

        End Try

        Cursor = Cursors.Default

    End Sub

#End Region

    ''' <summary>
    ''' Opens frmEdit for the first checked website's name, or for an empty name when nothing is
    ''' checked. ShowDialog blocks until the dialog closes. Then groups and websites are reloaded
    ''' and the settings reread, so later runs use the edited values.
    ''' </summary>
    Private Sub btnEditList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditList.Click
        ' edit list
        Cursor = Cursors.WaitCursor

        ' create a new form
        Dim sWebsiteName As String = ""
        If lvwWebsites.CheckedItems.Count > 0 Then
            sWebsiteName = lvwWebsites.CheckedItems(0).Text
        End If
        Dim MyForm As frmEdit = New frmEdit(sWebsiteName)
        ' edit the website settings
        MyForm.ShowDialog()
        ' form is destroyed by now (modal)

        ' reload databases
        ReadAll()

        ' reload WeBup settings also
        WeBupSettings.ReloadSettings()

        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Application.Exit raises FormClosing, so the tray icon is hidden there.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' quit the application
        Application.Exit()

    End Sub

    ''' <summary>
    ''' Selects which result columns PrepareData clears before a run.
    ''' </summary>
    Private Enum PrepareType
        backup = 1
        download = 2
        backup_download = 3
    End Enum

    ''' <summary>
    ''' Each signature matches a UI helper below, so that helper can pass AddressOf itself to
    ''' Invoke.
    ''' </summary>
    Public Delegate Sub SetButtonsEnable(ByVal btn As Button, ByVal bEnable As Boolean)
    Public Delegate Sub SetButtonsVisible(ByVal btn As Button, ByVal bEnable As Boolean)
    Public Delegate Sub SetGroupsEnable(ByVal bEnable As Boolean)
    Public Delegate Sub SetProgress(ByVal sItem As String, ByVal iSubitem As Integer, ByVal sText As String)
    Public Delegate Sub SetStatus(ByVal sText As String)
    Public Delegate Sub SetStatusImage(ByVal iImage As Image)

    ''' <summary>
    ''' Clears the result columns of the checked rows before a new run: column 2 for backup, column
    ''' 3 for download, both for backup and download. Column 1, reachability, is kept.
    ''' </summary>
    Private Sub PrepareData(ByVal iType As PrepareType)
        ' prepare grid for the second execution
        Try
            For Each lvi As ListViewItem In lvwWebsites.CheckedItems
                Select Case iType
                    Case PrepareType.backup
                        lvi.SubItems(2).Text = ""
                    Case PrepareType.download
                        lvi.SubItems(3).Text = ""
                    Case PrepareType.backup_download
                        lvi.SubItems(2).Text = ""
                        lvi.SubItems(3).Text = ""
                End Select
            Next
        Catch ex As Exception
            'log the error
            ExLogger("frmMain_PrepareData", Err, ex)

        End Try
        StatusUpdate("...ready")
    End Sub

    ''' <summary>
    ''' Enables or disables every action button and the group list together. While a run is active
    ''' the Cancel button replaces Exit. Each helper marshals to the UI thread on its own, so
    ''' workers may call this method too.
    ''' </summary>
    Private Sub ChangeButtonsProperty(ByVal enabled As Boolean)
        ' enable/disable buttons
        Try
            ButtonsEnable(btnBackup, enabled)
            ButtonsEnable(btnDownload, enabled)
            ButtonsEnable(btnBackupDownload, enabled)
            ButtonsEnable(btnEditList, enabled)
            ButtonsEnable(btnAbout, enabled)
            ButtonsEnable(btnSelectAll, enabled)
            ButtonsEnable(btnSelectInverse, enabled)
            ButtonsEnable(btnSelectNone, enabled)
            ButtonsEnable(btnRefresh, enabled)
            GroupsEnable(enabled)

            ' show/hide cancel/exit buttons
            If enabled Then
                ButtonsVisible(btnExit, True)
                ButtonsVisible(btnCancel, False)
                ' Clearing the flag here keeps a cancel from an earlier run from stopping the next
                ' one.
                bCancel = False
            Else
                ButtonsVisible(btnExit, False)
                ButtonsVisible(btnCancel, True)
            End If

        Catch ex As Exception
            'log the error
            ExLogger("frmMain_ChangeButtonsProperty", Err, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Reverses frmMain_SizeChanged: a minimized, hidden form is shown again and restored, and an
    ''' open one is only brought to the front.
    ''' </summary>
    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        ' restore window
        Try
            If Me.WindowState = FormWindowState.Minimized Then
                Me.Show()
                Me.WindowState = FormWindowState.Normal
            End If
            Me.Activate()

        Catch ex As Exception
            'log the error
            ExLogger("frmMain_NotifyIcon1_DoubleClick", Err, ex)

        End Try

    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click

        ' select all
        For Each LVI As ListViewItem In lvwWebsites.Items
            LVI.Checked = True
        Next

    End Sub

    Private Sub btnSelectNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectNone.Click

        'unselect all
        For Each LVI As ListViewItem In lvwWebsites.Items
            LVI.Checked = False
        Next

    End Sub

    ''' <summary>
    ''' Flips each row's check state, so checked rows become unchecked and the other way round.
    ''' </summary>
    Private Sub btnSelectInverse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectInverse.Click

        'reverse-select all
        For Each LVI As ListViewItem In lvwWebsites.Items
            LVI.Checked = Not LVI.Checked
        Next

    End Sub


    ''' <summary>
    ''' Refills the group selector. Index 0 is "* ALL *", which ReadDatabases treats as no filter,
    ''' and the group names follow in query order. A failed query leaves only that first entry.
    ''' </summary>
    Private Sub ReadGroups()
        'load groups
        cboGroups.Items.Clear()
        cboGroups.Items.Add("* ALL *")

        Dim rGroups As DataTable
        Try
            rGroups = db.GetDataTable("SELECT Name FROM [Group]")
            For Each drGroups As DataRow In rGroups.Rows
                cboGroups.Items.Add(drGroups.Item("Name"))
            Next

        Catch ex As Exception
            'log the error
            ExLogger("frmMain_ReadGroups", Err, ex)

        End Try
 
    End Sub

    ''' <summary>
    ''' Rebuilds alWebsiteList and the rows for the chosen group, starting new pings. ReadAll
    ''' setting SelectedIndex to 0 also lands here whenever the index actually changes.
    ''' </summary>
    Private Sub cboGroups_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboGroups.SelectedIndexChanged
        ' read websites and populates list
        ReadDatabases()
        PopulateList()
    End Sub

    ''' <summary>
    ''' Only the plain FTP copy loop polls this flag. Backup requests, pings and FTPS or SFTP
    ''' transfers already running go on to their end.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' cancel operation
        bCancel = True

    End Sub

    ''' <summary>
    ''' Failure and abort path for a worker: it does that worker's counter decrement in place of the
    ''' normal one. When no workers are left it shows "Operation canceled!", restores the idle image
    ''' and buttons, and clears bCancel. Every failure of BackupWebsite or DownloadBackup and every
    ''' worker exception comes here too, so the message appears even when Cancel was never pressed.
    ''' </summary>
    Private Sub BrakeOperation()
        ' brake due to cancel

        ' decrease counters
        Threading.Interlocked.Decrement(ithrCounter)

        If ithrCounter = 0 Then
            StatusUpdate("Operation canceled!")
            StatusImage(My.Resources.about)
            ChangeButtonsProperty(True)
            bCancel = False
        End If

    End Sub

    Private Sub btnAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        ' about this software
        Dim frmAbout As New frmAboutBox()
        frmAbout.ShowDialog()

    End Sub

    ''' <summary>
    ''' Reloads groups and websites and resets the selector to "* ALL *", dropping any group filter.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' refresh
        ReadAll()

    End Sub

    ''' <summary>
    ''' Groups are loaded first so that ReadDatabases reads the fresh selector state. Setting index
    ''' 0 last shows "* ALL *" and can raise SelectedIndexChanged, which rebuilds the list once
    ''' more.
    ''' </summary>
    Private Sub ReadAll()
        ' reads groups and lists
        Me.Cursor = Cursors.WaitCursor
        ReadGroups()
        ReadDatabases()
        PopulateList()
        cboGroups.SelectedIndex = 0
        Me.Cursor = Cursors.Default

    End Sub

#End Region

End Class
