''' <summary>
''' Stores a path string and an Active flag, each passed straight through a property to its private
''' field without checks; they start as Nothing and False.
''' </summary>
Public Class clsFileSystem

#Region "Properties definition"
    Private m_FSpath As String
    Private m_Active As Boolean
#End Region


#Region "Properties access"

    Public Property FSpath() As String
        Get
            Return m_FSpath
        End Get
        Set(ByVal value As String)
            m_FSpath = value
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
