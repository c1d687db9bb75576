''' <summary>
''' Holds one website's backup configuration: its identity and group, whether files and/or the
''' database are backed up, the local and online destination paths, the FTP connection details and
''' an active flag. Every property is a plain get/set over its private field with no validation. The
''' two public lists hold the file system and database entries that belong to this site.
''' </summary>
Public Class clsWebsite

#Region "Properties definition"
    ''' <summary>
    ''' Transfer protocol choice stored through the FTPS property; FTP is the first member, so a new
    ''' instance defaults to it until FTPS is set.
    ''' </summary>
    Enum FTPprotocol
        FTP
        FTPS
        SFTP
    End Enum
    Private m_ID As Integer
    Private m_GroupID As String
    Private m_Name As String
    Private m_URL As String

    Private m_BackupFS As Boolean
    Private m_BackupDB As Boolean

    Private m_DestPathOnline As String

    Private m_DestRootPath As String
    Private m_FTPS As FTPprotocol
    Private m_FTPhost As String
    ''' <summary>
    ''' Stays 0 until assigned; nothing in this class fills in a protocol's usual port.
    ''' </summary>
    Private m_FTPport As Integer
    Private m_FTPuser As String
    Private m_FTPpass As String

    Private m_Active As Boolean

#End Region


#Region "Properties access"

    ''' <summary>
    ''' Exposed as String over an Integer field. Set converts the text with VB's implicit
    ''' conversion, so "42" stores 42 and non-numeric text throws InvalidCastException. Get returns
    ''' the number as text, for example "42".
    ''' </summary>
    Public Property ID() As String
        Get
            Return m_ID
        End Get
        Set(ByVal value As String)
            m_ID = value
        End Set
    End Property

    Public Property GroupID() As String
        Get
            Return m_GroupID
        End Get
        Set(ByVal value As String)
            m_GroupID = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    Public Property URL() As String
        Get
            Return m_URL
        End Get
        Set(ByVal value As String)
            m_URL = value
        End Set
    End Property

    Public Property BackupFS() As Boolean
        Get
            Return m_BackupFS
        End Get
        Set(ByVal value As Boolean)
            m_BackupFS = value
        End Set
    End Property
    Public Property BackupDB() As Boolean
        Get
            Return m_BackupDB
        End Get
        Set(ByVal value As Boolean)
            m_BackupDB = value
        End Set
    End Property

    Public Property DestPathOnline() As String
        Get
            Return m_DestPathOnline
        End Get
        Set(ByVal value As String)
            m_DestPathOnline = value
        End Set
    End Property

    Public Property DestRootPath() As String
        Get
            Return m_DestRootPath
        End Get
        Set(ByVal value As String)
            m_DestRootPath = value
        End Set
    End Property

    Public Property FTPS() As FTPprotocol
        Get
            Return m_FTPS
        End Get
        Set(ByVal value As FTPprotocol)
            m_FTPS = value
        End Set
    End Property

    Public Property FTPhost() As String
        Get
            Return m_FTPhost
        End Get
        Set(ByVal value As String)
            m_FTPhost = value
        End Set
    End Property

    Public Property FTPport() As Integer
        Get
            Return m_FTPport
        End Get
        Set(ByVal value As Integer)
            m_FTPport = value
        End Set
    End Property

    Public Property FTPuser() As String
        Get
            Return m_FTPuser
        End Get
        Set(ByVal value As String)
            m_FTPuser = value
        End Set
    End Property
    Public Property FTPpass() As String
        Get
            Return m_FTPpass
        End Get
        Set(ByVal value As String)
            m_FTPpass = value
        End Set
    End Property

    Public Property Active() As Boolean
        Get
            Return m_Active
        End Get
        Set(ByVal value As Boolean)
            m_Active = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Created empty with each instance; because both are public fields, callers add entries
    ''' directly and may also replace a list itself.
    ''' </summary>
    Public FileSystem As New List(Of clsFileSystem)
    Public Database As New List(Of clsDatabase)

End Class
