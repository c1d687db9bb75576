' Stand-in for the WinSCP .NET assembly, which drives a Windows program that can't run here:
' only the members that WeBup calls (SFTP), handing the work on to the served SSH.NET package.

Imports Renci.SshNet

Namespace Global.WinSCP

    Public Enum Protocol
        Sftp
    End Enum

    Public Enum TransferMode
        Binary
    End Enum

    Public Class SessionOptions
        Public Property Protocol As Protocol
        Public Property HostName As String
        Public Property UserName As String
        Public Property Password As String
        Public Property PortNumber As Integer
        Public Property GiveUpSecurityAndAcceptAnySshHostKey As Boolean
    End Class

    Public Class TransferOptions
        Public Property TransferMode As TransferMode
    End Class

    Public Class RemoteFileInfo
        Public Property Name As String
        Public Property IsDirectory As Boolean
        Public Property Length As Long
    End Class

    Public Class RemoteDirectoryInfo
        Public Property Files As New List(Of RemoteFileInfo)
    End Class

    Public Class TransferOperationResult
        Friend Failure As Exception

        ''' <summary>
        ''' Throws the error of a failed transfer
        ''' </summary>
        Public Sub Check()
            ' WinSCP's Check throws the first failure as a SessionRemoteException; this stub
            ' throws an InvalidOperationException carrying the caught error as InnerException.
            If Failure IsNot Nothing Then Throw New InvalidOperationException(Failure.Message, Failure)
        End Sub
    End Class

    Public Class Session
        Implements IDisposable

        Private m_Client As SftpClient

        Public Sub Open(ByVal sessionOptions As SessionOptions)
            m_Client = New SftpClient(sessionOptions.HostName, If(sessionOptions.PortNumber = 0, 22, sessionOptions.PortNumber), sessionOptions.UserName, sessionOptions.Password)
            AddHandler m_Client.HostKeyReceived, Sub(sender, e) e.CanTrust = sessionOptions.GiveUpSecurityAndAcceptAnySshHostKey
            m_Client.Connect()
        End Sub

        Public Function ListDirectory(ByVal path As String) As RemoteDirectoryInfo
            Dim result As New RemoteDirectoryInfo
            For Each item In m_Client.ListDirectory(path)
                ' WinSCP's own ListDirectory keeps the .. parent entry in Files, marked by
                ' IsParentDirectory; this stub drops both . and .., so callers never see them.
                If item.Name = "." OrElse item.Name = ".." Then Continue For
                result.Files.Add(New RemoteFileInfo With {.Name = item.Name, .IsDirectory = item.IsDirectory, .Length = item.Length})
            Next
            Return result
        End Function

        Public Function GetFiles(ByVal remotePath As String, ByVal localPath As String) As TransferOperationResult
            Dim result As New TransferOperationResult
            Try
                Using fs As IO.Stream = IO.File.Create(localPath)
                    m_Client.DownloadFile(remotePath, fs)
                End Using
            Catch ex As Exception
                result.Failure = ex
            End Try
            Return result
        End Function

        Public Function PutFiles(ByVal localPath As String, ByVal remotePath As String, ByVal remove As Boolean, ByVal options As TransferOptions) As TransferOperationResult
            Dim result As New TransferOperationResult
            Try
                Using fs As IO.Stream = IO.File.OpenRead(localPath)
                    m_Client.UploadFile(fs, remotePath, True)
                End Using
                If remove Then IO.File.Delete(localPath)
            Catch ex As Exception
                result.Failure = ex
            End Try
            Return result
        End Function

        Public Sub Close()
            If m_Client IsNot Nothing Then m_Client.Disconnect()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If m_Client IsNot Nothing Then m_Client.Dispose()
        End Sub

    End Class

End Namespace
