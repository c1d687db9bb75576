Imports System.Reflection
Imports WeBup

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's windows as a user would: shows them, pumps their messages, answers their dialogs.
''' </summary>
Friend Module UI

    ''' <summary>Caption and message of the last dialog answered</summary>
    Friend LastCaption, LastMessage As String

    ''' <summary>Starts with a new per-user database (the program creates it on its first start)</summary>
    Friend Function NewDatabase() As clsSQLiteData
        Dim dataFolder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "WeBup")
        ' A checking thread of the last test's main window may still be writing to the error log
        For attempt = 1 To 25
            Try
                If IO.Directory.Exists(dataFolder) Then IO.Directory.Delete(dataFolder, True)
                Exit For
            Catch ex As IO.IOException
                Threading.Thread.Sleep(200)
            End Try
        Next
        Return New clsSQLiteData()
    End Function

    ''' <summary>Pumps the window messages until the condition holds or the time runs out</summary>
    Friend Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20) As Boolean
        Dim until = Date.Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Threading.Thread.Sleep(20)
        Loop While Date.Now < until
        Return condition()
    End Function

    ''' <summary>Raises a control's event (OnLeave, OnKeyUp, OnDoubleClick ...) as the user's action does</summary>
    Friend Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, New Type() {e.GetType()}, Nothing).Invoke(target, New Object() {e})
    End Sub

    ''' <summary>Runs each action, in order, on the next dialog that opens</summary>
    Friend Sub OnDialogs(ByVal ParamArray actions As Action(Of Form)())
        Dim known As New List(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim pending As New Queue(Of Action(Of Form))(actions)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) Not known.Contains(f) AndAlso f.Visible)
                                   If dialog Is Nothing Then Return
                                   known.Add(dialog)
                                   If pending.Count = 1 Then timer.Stop()
                                   Try
                                       pending.Dequeue()(dialog)
                                   Catch ex As Exception
                                       Console.WriteLine("dialog "" & dialog.Text & "": " & ex.ToString())
                                       dialog.Close()
                                   End Try
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Answers the next dialogs that open, in order: a word such as "Yes" or "OK" presses that button,
    ''' any other text is typed into the dialog's text box (or file name) and confirmed.
    ''' </summary>
    Friend Sub Answer(ByVal ParamArray replies As String())
        OnDialogs(replies.Select(Function(reply) New Action(Of Form)(Sub(dialog) Respond(dialog, reply))).ToArray())
    End Sub

    Private Sub Respond(ByVal dialog As Form, ByVal reply As String)
        LastCaption = dialog.Text
        Dim message = dialog.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        LastMessage = If(message Is Nothing, Nothing, CStr(message.GetValue(dialog)))
        Dim button = Controls(dialog).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = reply)
        If button Is Nothing Then
            For Each box In Controls(dialog).Where(Function(c) TypeOf c Is TextBox OrElse (c.GetType() Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown))
                box.Text = reply
            Next
            button = If(TryCast(dialog.AcceptButton, Button), Controls(dialog).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "OK"))
        End If
        button.PerformClick()
    End Sub

    Friend Function Controls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

    ''' <summary>Adds a website row as the edit screen's fields would save it</summary>
    Friend Function AddWebsite(ByVal db As clsSQLiteData, ByVal name As String, Optional ByVal url As String = "127.0.0.1", Optional ByVal active As String = "1", Optional ByVal groupID As String = "0") As String
        Dim values As New Dictionary(Of String, String) From {{"Name", name}, {"URL", url}, {"Active", active}, {"GroupID", groupID}}
        db.Insert("Website_list", values)
        Return db.ExecuteScalar("SELECT MAX(ID) FROM Website_list")
    End Function

    ''' <summary>Opens the edit screen as the main window's "edit list" does</summary>
    Friend Function StartEdit(Optional ByVal website As String = "") As frmEdit
        Dim edit As New frmEdit(website)
        edit.Show()
        WaitFor(Function() edit.Visible)
        Return edit
    End Function

    ''' <summary>Starts the main window as the program does</summary>
    Friend Function StartMain() As frmMain
        Dim main As New frmMain()
        main.Show()
        WaitFor(Function() main.Visible)
        Return main
    End Function

End Module
