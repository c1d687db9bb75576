Public NotInheritable Class frmSplashScreen

    Private Sub frmSplashScreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '// Set the product name
        If My.Application.Info.Title <> "" Then
            ' A Nothing title compares equal to "" in VB, so it also falls back.
            lblProductName.Text = My.Application.Info.Title
        Else
            '// If it wasn't set, use the name of the executable
            lblProductName.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        '// Set the product version
        lblProductVersion.Text = "v" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor

    End Sub

End Class
