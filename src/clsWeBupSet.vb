''' <summary>
''' Caches the application's settings read from the SQLite Settings table and writes changes back.
''' The constructor loads the first row. Each property setter sends one column to the row with id=1
''' through db.Update and changes the cached value only when Update returns True, so a failed write
''' leaves the getter returning the old value. ReloadSettings re-reads the table into the cached
''' fields.
''' </summary>
Public Class clsWeBupSet
    Private db As New clsSQLiteData
#Region "Properties"
#Region "Properties definition"

    Private m_DestPathLocal As String
    Private m_DestLocalType As Short

    Private m_PersonalID As Short

    Private m_Email As String
#End Region
    Public Property DestPathLocal() As String
        Get
            Return m_DestPathLocal
        End Get
        Set(ByVal value As String)
            WritteDestPathLocal(value)
        End Set
    End Property
    Private Sub WritteDestPathLocal(ByVal path As String)
        Dim values As New Dictionary(Of String, String)
        values.Add("local_backup_path", path)
        If (db.Update("Settings", values, "id=1")) Then
            m_DestPathLocal = path
        End If

    End Sub
    Public Property DestLocalType() As Short
        Get
            Return m_DestLocalType
        End Get
        Set(ByVal value As Short)
            WritteDestLocalType(value)
        End Set
    End Property
    Private Sub WritteDestLocalType(ByVal pathType As Short)
        Dim values As New Dictionary(Of String, String)
        ' pathType is a Short added to a String dictionary, so it is converted implicitly; for
        ' example, 2 is stored as "2". WrittePersonalID does the same with its id.
        values.Add("local_path_type", pathType)
        If (db.Update("Settings", values, "id=1")) Then
            m_DestLocalType = pathType
        End If

    End Sub

    Public Property Email() As String
        Get
            Return m_Email
        End Get
        Set(ByVal value As String)
            WritteEmail(value)
        End Set
    End Property
    Private Sub WritteEmail(ByVal _email As String)
        Dim values As New Dictionary(Of String, String)
        values.Add("email", _email)
        If (db.Update("Settings", values, "id=1")) Then
            m_Email = _email
        End If

    End Sub

    Public Property PersonalID() As Short
        Get
            Return m_PersonalID
        End Get
        Set(ByVal value As Short)
            WrittePersonalID(value)
        End Set
    End Property
    Private Sub WrittePersonalID(ByVal id As Short)
        Dim values As New Dictionary(Of String, String)
        values.Add("personalID", id)
        If (db.Update("Settings", values, "id=1")) Then
            m_PersonalID = id
        End If

    End Sub
#End Region

    Public Sub New()
        LoadSettings()
    End Sub

    Private Sub LoadSettings()


        ' Only the first returned row is read below, whatever the row's id.
        Dim dr As DataTable = db.GetDataTable("SELECT * FROM Settings")

        ' Any failure inside, including a missing column or a value that cannot convert to Short,
        ' resets all four fields to empty or zero defaults. An empty table leaves the fields
        ' unchanged, so on reload the previous values stay.
        Try
            If dr.Rows.Count > 0 Then
                m_DestPathLocal = IIf(IsDBNull(dr.Rows(0).Item("local_backup_path")), "", dr.Rows(0).Item("local_backup_path"))
                m_DestLocalType = IIf(IsDBNull(dr.Rows(0).Item("local_path_type")), 0, dr.Rows(0).Item("local_path_type"))
                m_PersonalID = IIf(IsDBNull(dr.Rows(0).Item("personalID")), 0, dr.Rows(0).Item("personalID"))
                m_Email = IIf(IsDBNull(dr.Rows(0).Item("email")), "", dr.Rows(0).Item("email"))
            End If
        Catch ex As Exception
            m_DestPathLocal = ""
            m_DestLocalType = 0
            m_PersonalID = 0
            m_Email = ""
        End Try


    End Sub
    Public Sub ReloadSettings()
        LoadSettings()
    End Sub

End Class
