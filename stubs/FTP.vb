' Stand-in for the outside FTP library Utilities.FTP, which is not served: only the members
' that WeBup calls (the folder browser's listing), handing the work on to the served FluentFTP package.

Namespace Global.Utilities.FTP

    Public Class FTPclient

        Private m_Host As String
        Private m_User As String
        Private m_Pass As String

        Public Sub New(ByVal host As String, ByVal user As String, ByVal pass As String)
            m_Host = host
            m_User = user
            m_Pass = pass
        End Sub

        Public Function ListDirectoryDetail(ByVal directory As String) As FTPdirectory
            Dim result As New FTPdirectory
            Using client As New FluentFTP.FtpClient(m_Host, m_User, m_Pass)
                client.Connect()
                For Each item As FluentFTP.FtpListItem In client.GetListing(directory)
                    result.Add(New FTPfileInfo(item.Name, If(item.Type = FluentFTP.FtpObjectType.Directory, FTPfileInfo.DirectoryEntryTypes.Directory, FTPfileInfo.DirectoryEntryTypes.File), item.Size))
                Next
            End Using
            Return result
        End Function

    End Class

    Public Class FTPdirectory
        Inherits List(Of FTPfileInfo)
    End Class

    Public Class FTPfileInfo

        Public Enum DirectoryEntryTypes
            File
            Directory
        End Enum

        Private m_Filename As String
        Private m_FileType As DirectoryEntryTypes
        Private m_Size As Long

        Friend Sub New(ByVal filename As String, ByVal fileType As DirectoryEntryTypes, ByVal size As Long)
            m_Filename = filename
            m_FileType = fileType
            m_Size = size
        End Sub

        Public ReadOnly Property Filename() As String
            Get
                Return m_Filename
            End Get
        End Property

        Public ReadOnly Property FileType() As DirectoryEntryTypes
            Get
                Return m_FileType
            End Get
        End Property

        Public ReadOnly Property Size() As Long
            Get
                Return m_Size
            End Get
        End Property

    End Class

End Namespace
