' Stand-in for the outside FTPS library AlexPilotti.FTPS, which is not served: only the members
' that WeBup calls, handing the work on to the served FluentFTP package. The certificate callback
' that the caller passes decides whether a server certificate is taken.

Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates

Namespace Global.AlexPilotti.FTPS.Common

    Public Class DirectoryListItem

        Private m_Name As String
        Private m_IsDirectory As Boolean
        Private m_Size As Long

        Friend Sub New(ByVal name As String, ByVal isDirectory As Boolean, ByVal size As Long)
            m_Name = name
            m_IsDirectory = isDirectory
            m_Size = size
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return m_Name
            End Get
        End Property

        Public ReadOnly Property IsDirectory() As Boolean
            Get
                Return m_IsDirectory
            End Get
        End Property

        Public ReadOnly Property Size() As Long
            Get
                Return m_Size
            End Get
        End Property

    End Class

End Namespace

Namespace Global.AlexPilotti.FTPS.Client

    Public Enum ESSLSupportMode
        ClearText
        CredentialsRequested
    End Enum

    Public Enum EDataConnectionMode
        Undefined
    End Enum

    Public Class FTPSClient
        Implements IDisposable

        Private m_Client As FluentFTP.FtpClient
        Private m_Validate As RemoteCertificateValidationCallback

        ''' <summary>
        ''' The three minimum-strength arguments, useCtrlEndPointAddressForData and
        ''' dataConnectionMode are ignored in this stub, so a weak key exchange, cipher or hash is
        ''' not refused. AlexPilotti.FTPS, by contrast, checks the negotiated strengths against
        ''' these minimums after the handshake and fails the connection when they fall short.
        ''' </summary>
        Public Sub Connect(ByVal hostname As String, ByVal port As Integer, ByVal credential As NetworkCredential, ByVal sslSupportMode As ESSLSupportMode, _
                           ByVal userValidateServerCertificate As RemoteCertificateValidationCallback, ByVal x509ClientCert As X509Certificate, _
                           Optional ByVal sslMinKeyExchangeAlgStrength As Integer = 0, Optional ByVal sslMinCipherAlgStrength As Integer = 0, _
                           Optional ByVal sslMinHashAlgStrength As Integer = 0, Optional ByVal timeout As Integer = 0, _
                           Optional ByVal useCtrlEndPointAddressForData As Boolean = False, Optional ByVal dataConnectionMode As EDataConnectionMode = EDataConnectionMode.Undefined)
            m_Client = New FluentFTP.FtpClient(hostname, credential.UserName, credential.Password, port)
            m_Validate = userValidateServerCertificate
            If sslSupportMode = ESSLSupportMode.CredentialsRequested Then m_Client.Config.EncryptionMode = FluentFTP.FtpEncryptionMode.Explicit
            If x509ClientCert IsNot Nothing Then m_Client.Config.ClientCertificates.Add(x509ClientCert)
            If timeout > 0 Then m_Client.Config.ConnectTimeout = timeout
            AddHandler m_Client.ValidateCertificate, AddressOf ValidateCertificate
            m_Client.Connect()
        End Sub

        Private Sub ValidateCertificate(ByVal control As FluentFTP.Client.BaseClient.BaseFtpClient, ByVal e As FluentFTP.FtpSslValidationEventArgs)
            e.Accept = m_Validate IsNot Nothing AndAlso m_Validate(Me, e.Certificate, e.Chain, e.PolicyErrors)
        End Sub

        Public Sub SetCurrentDirectory(ByVal remoteDirectory As String)
            m_Client.SetWorkingDirectory(remoteDirectory)
        End Sub

        Public Function GetDirectoryList(Optional ByVal remoteDirectory As String = Nothing) As IList(Of Common.DirectoryListItem)
            Dim result As New List(Of Common.DirectoryListItem)
            For Each item As FluentFTP.FtpListItem In If(remoteDirectory Is Nothing, m_Client.GetListing(), m_Client.GetListing(remoteDirectory))
                result.Add(New Common.DirectoryListItem(item.Name, item.Type = FluentFTP.FtpObjectType.Directory, item.Size))
            Next
            Return result
        End Function

        Public Sub GetFile(ByVal remoteFileName As String, ByVal localFileName As String)
            If m_Client.DownloadFile(localFileName, remoteFileName, FluentFTP.FtpLocalExists.Overwrite) <> FluentFTP.FtpStatus.Success Then
                Throw New WebException("Download failed: " & remoteFileName)
            End If
        End Sub

        Public Sub PutFile(ByVal localFileName As String, ByVal remoteFileName As String)
            If m_Client.UploadFile(localFileName, remoteFileName, FluentFTP.FtpRemoteExists.Overwrite) <> FluentFTP.FtpStatus.Success Then
                Throw New WebException("Upload failed: " & remoteFileName)
            End If
        End Sub

        Public Sub Close()
            If m_Client IsNot Nothing Then m_Client.Disconnect()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If m_Client IsNot Nothing Then m_Client.Dispose()
        End Sub

    End Class

End Namespace
