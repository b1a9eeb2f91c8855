''' <summary>
''' Drives the program's screens as a user does: starts at the welcome screen, waits for the
''' window manager to activate the screen that a button opens, answers the message boxes and
''' dialogs that a button shows, keeping what they said, and reads the pages it writes.
''' </summary>
Module Ui

    Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim limit = DateTime.Now.AddSeconds(10)
        Do
            Application.DoEvents()
            If condition() Then Return
            Threading.Thread.Sleep(20)
        Loop While DateTime.Now < limit
        Throw New TimeoutException("the screen did not come up")
    End Sub

    ''' <summary>The welcome screen, shown and active, as the program starts.</summary>
    Function Start() As welcome
        Dim w As New welcome
        w.Show()
        WaitFor(Function() Form.ActiveForm Is w)
        Return w
    End Function

    ''' <summary>Logs in with the program's password and returns the main screen.</summary>
    Function Login() As frmmain
        Dim w = Start()
        w.passwd.Text = "123"
        Press(w.Enter_p)
        Return Shown(Of frmmain)()
    End Function

    ''' <summary>Logs in, loads the reference as the query and goes on to the multiple alignment.</summary>
    Function OpenMultall() As multall
        Dim main = Login()
        main.QFile.Text = Samples.WriteReference(Samples.NewFolder())
        Press(main.MultAllB)
        Return Shown(Of multall)()
    End Function

    ''' <summary>The screen of type T, once it is the active one.</summary>
    Function Shown(Of T As Form)() As T
        WaitFor(Function() TypeOf Form.ActiveForm Is T)
        Return CType(CObj(Form.ActiveForm), T)
    End Function

    ''' <summary>Presses a button and returns what the message boxes and dialogs it opens said.</summary>
    Function Press(ByVal button As Button) As List(Of String)
        Return Answer(button, AddressOf button.PerformClick)
    End Function

    ''' <summary>Types a whole value into a box and returns what the message boxes said.</summary>
    Function Type(ByVal box As TextBox, ByVal text As String) As List(Of String)
        Return Answer(box, Sub() box.Text = text)
    End Function

    ''' <summary>
    ''' Acts on a control once its screen is the active one, as a user's click makes it, and closes
    ''' each message box or dialog that opens meanwhile, returning their texts in order: a message
    ''' box's message, a dialog's title.
    ''' </summary>
    Function Answer(ByVal control As Control, ByVal act As Action) As List(Of String)
        WaitFor(Function() Form.ActiveForm Is control.FindForm())
        Dim said As New List(Of String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each f In Application.OpenForms.Cast(Of Form)().ToArray()
                    If f.GetType().Namespace <> GetType(welcome).Namespace AndAlso f.Visible Then
                        Dim message = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        said.Add(If(message Is Nothing, f.Text, CStr(message.GetValue(f))))
                        f.Close()
                    End If
                Next
            End Sub
        timer.Start()
        Try
            act()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return said
    End Function

    ''' <summary>
    ''' The lines of a page that the program wrote, as a browser shows them: tags dropped, each
    ''' nbsp a space and each block character a "#".
    ''' </summary>
    Function Page(ByVal path As String) As List(Of String)
        Return IO.File.ReadAllLines(path).
            Select(Function(l) Text.RegularExpressions.Regex.Replace(l.Replace("&nbsp", " ").Replace("&#143", "#"), "<[A-Za-z/][^>]*>", "")).
            Where(Function(l) l.Trim() <> "").ToList()
    End Function

    ''' <summary>Closes every screen a test opened.</summary>
    Sub CloseAll()
        For Each f In Application.OpenForms.Cast(Of Form)().ToArray()
            f.Dispose()
        Next
        Application.DoEvents()
    End Sub

End Module
