' Stand-in for the outside zip library Utilities.Zip, which is not served: only the members
' that WeBup calls, handing the work on to the served DotNetZip package (Ionic.Zip).

Namespace Global.Utilities.Zip

    Public Class ZipFile
        Implements IEnumerable(Of ZipEntry), IDisposable

        Private m_Zip As Ionic.Zip.ZipFile

        Public Sub New()
            m_Zip = New Ionic.Zip.ZipFile()
        End Sub

        Public Sub New(ByVal fileName As String)
            m_Zip = Ionic.Zip.ZipFile.Read(fileName)
        End Sub

        Public WriteOnly Property Password() As String
            Set(ByVal value As String)
                m_Zip.Password = value
            End Set
        End Property

        Public Sub AddFile(ByVal fileName As String, ByVal directoryPathInArchive As String)
            m_Zip.AddFile(fileName, directoryPathInArchive)
        End Sub

        Public Sub Save(ByVal fileName As String)
            m_Zip.Save(fileName)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Zip.Dispose()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ZipEntry) Implements IEnumerable(Of ZipEntry).GetEnumerator
            Return m_Zip.Entries.Select(Function(e) New ZipEntry(e)).GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

    End Class

    Public Class ZipEntry

        Private m_Entry As Ionic.Zip.ZipEntry

        Friend Sub New(ByVal entry As Ionic.Zip.ZipEntry)
            m_Entry = entry
        End Sub

        Public ReadOnly Property UsesEncryption() As Boolean
            Get
                Return m_Entry.UsesEncryption
            End Get
        End Property

        Public Sub Extract(ByVal baseDirectory As String, ByVal overwrite As Boolean)
            m_Entry.Extract(baseDirectory, If(overwrite, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently, Ionic.Zip.ExtractExistingFileAction.Throw))
        End Sub

        Public Sub ExtractWithPassword(ByVal baseDirectory As String, ByVal password As String)
            m_Entry.ExtractWithPassword(baseDirectory, password)
        End Sub

    End Class

End Namespace
