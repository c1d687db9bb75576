Module modExLogger

    ''' <summary>
    ''' Appends an error to the log file in the per-user data folder and writes it to the console
    ''' </summary>
    Public Sub ExLogger(ByVal sSource As String, ByVal oErr As ErrObject, ByVal ex As Exception)
        Dim sLine As String = Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & sSource & " [" & oErr.Number & "] " & ex.Message
        Console.WriteLine(sLine)
        Try
            Dim strDefaultDataPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Reflection.Assembly.GetExecutingAssembly().GetName().Name)
            IO.Directory.CreateDirectory(strDefaultDataPath)
            IO.File.AppendAllText(IO.Path.Combine(strDefaultDataPath, "error.log"), sLine & vbCrLf)
        Catch
            ' logging must never break the caller
        End Try
    End Sub

End Module
