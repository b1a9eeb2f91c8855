''' <summary>
''' Startup login form that compares the typed password with a fixed value, counts clicks in a
''' field, and on a match hides the active form and shows a main form created with this one.
''' </summary>
Public Class welcome

    Dim mn1 As New frmmain
    ''' <summary>
    ''' Starts at zero and rises on every click, whether the password matches or not.
    ''' </summary>
    Dim trail As Integer

    <System.STAThread()> _
    Public Shared Sub Main()

        Application.Run(New welcome())

    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Enter_p_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Enter_p.Click
        passwd.MaxLength = 3
        ' A match counts only while trail is at most 3, so after four clicks even the right
        ' password is refused.
        If passwd.Text = "123" And trail <= 3 Then
            trail = trail + 1
            Form.ActiveForm.Hide()
            mn1.Visible = True
        Else
            trail = trail + 1
            If trail <= 3 Then
                ' Example: the first wrong entry makes trail 1, so the message reports 2.
                MessageBox.Show("you have " & 3 - trail & " trails")
            End If
            If trail > 3 Then
                MessageBox.Show("Sorry you are not avalid user")
            End If
        End If
    End Sub

End Class
