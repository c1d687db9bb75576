''' <summary>
''' Stores five String settings and two Boolean flags for one database entry. Each value goes
''' through a property straight to its own private field, with no checks, conversion, defaults or
''' events. Until a caller sets them, the strings are Nothing and the flags are False, so code that
''' reads an unset instance must handle Nothing. No member links one setting to another, so a
''' half-filled instance is accepted as it is.
''' </summary>
Public Class clsDatabase

#Region "Properties definition"
    Private m_DBhost As String
    Private m_DBuser As String
    Private m_DBpass As String
    Private m_DBname As String
    Private m_DBtables As String
    Private m_DBtabledrop As Boolean

    Private m_Active As Boolean
#End Region


#Region "Properties access"

    Public Property DBhost() As String
        Get
            Return m_DBhost
        End Get
        Set(ByVal value As String)
            m_DBhost = value
        End Set
    End Property

    Public Property DBuser() As String
        Get
            Return m_DBuser
        End Get
        Set(ByVal value As String)
            m_DBuser = value
        End Set
    End Property

    Public Property DBpass() As String
        Get
            Return m_DBpass
        End Get
        Set(ByVal value As String)
            m_DBpass = value
        End Set
    End Property

    Public Property DBname() As String
        Get
            Return m_DBname
        End Get
        Set(ByVal value As String)
            m_DBname = value
        End Set
    End Property

    Public Property DBtables() As String
        Get
            Return m_DBtables
        End Get
        Set(ByVal value As String)
            m_DBtables = value
        End Set
    End Property

    Public Property DBtabledrop() As Boolean
        Get
            Return m_DBtabledrop
        End Get
        Set(ByVal value As Boolean)
            m_DBtabledrop = value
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

End Class
