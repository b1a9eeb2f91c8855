''' <summary>
''' Drives the welcome screen's password check. Each wrong entry reports the trails left, from 2
''' down to 0, and the right entry hides the welcome screen and activates main. Once the count is
''' spent, every entry is refused, the right one included, and no main screen is shown.
''' </summary>
Public Class LoginTests
    Inherits ScreenTest

    <Fact>
    Public Sub WrongPasswordCountsTrailsThenRightOneOpensMain()
        Dim w = Ui.Start()
        w.passwd.Text = "124"
        Assert.Equal({"you have 2 trails"}, Ui.Press(w.Enter_p))
        w.passwd.Text = "123"
        Ui.Press(w.Enter_p)
        Dim main = Ui.Shown(Of frmmain)()
        Assert.False(w.Visible)
        Assert.Equal("main", main.Text)
    End Sub

    <Fact>
    Public Sub FourthWrongPasswordLocksOut()
        Dim w = Ui.Start()
        Dim said As New List(Of String)
        For Each typed In {"1", "12", "321", "999", "123"}
            w.passwd.Text = typed
            said.AddRange(Ui.Press(w.Enter_p))
        Next
        Assert.Equal({"you have 2 trails", "you have 1 trails", "you have 0 trails",
                      "Sorry you are not avalid user", "Sorry you are not avalid user"}, said)
        Assert.True(w.Visible)
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is frmmain AndAlso f.Visible)
    End Sub

End Class
