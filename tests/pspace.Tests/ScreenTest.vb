''' <summary>Closes the screens that a test opened once it ends.</summary>
Public MustInherit Class ScreenTest
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.CloseAll()
    End Sub

End Class
