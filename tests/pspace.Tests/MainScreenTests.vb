Imports System.IO

Public Class MainScreenTests
    Inherits ScreenTest

    <Fact>
    Public Sub ImportShowsTheHeaderAndTheJoinedSequenceAndResetEmptiesTheBox()
        Dim main = Ui.Login()
        main.QFile.Text = Samples.WriteReference(Samples.NewFolder())
        ' A good import shows no box, and the query box then holds the header, a CRLF and the
        ' reference joined from its two file lines.
        Assert.Empty(Ui.Press(main.ImportB))
        Assert.Equal(">gene reference" & vbCrLf & Samples.Reference, main.Query.Text)
        ' Command2 empties the query box without any message.
        Assert.Empty(Ui.Press(main.Command2))
        Assert.Equal("", main.Query.Text)
    End Sub

    <Fact>
    Public Sub ImportOfAMissingOrEmptyFileSaysNotFoundAndALaterImportStillWorks()
        Dim folder = Samples.NewFolder()
        Dim main = Ui.Login()
        main.QFile.Text = Path.Combine(folder, "missing.fa")
        Assert.Equal({"Error, file not found!!!"}, Ui.Press(main.ImportB))
        main.QFile.Text = Path.Combine(folder, "empty.fa")
        File.WriteAllText(main.QFile.Text, "")
        ' An existing but empty file gets the same message as a missing one, and neither leaves
        ' text in the box.
        Assert.Equal({"Error, file not found!!!"}, Ui.Press(main.ImportB))
        Assert.Equal("", main.Query.Text)
        main.QFile.Text = Samples.WriteReference(folder)
        Assert.Empty(Ui.Press(main.ImportB))
        Assert.StartsWith(">gene reference", main.Query.Text)
    End Sub

    <Fact>
    Public Sub BrowseShowsTheNoticeThenTheOpenDialogAndCancelLeavesTheScreen()
        Dim main = Ui.Login()
        main.Query.Text = "kept"
        ' Browse shows its notice and then a dialog titled Open, which Ui.Press closes as a cancel
        ' would, so main stays active with its text unchanged.
        Assert.Equal({"Right click to open the file", "Open"}, Ui.Press(main.mBrowse))
        Assert.Same(main, Ui.Shown(Of frmmain)())
        Assert.Equal("kept", main.Query.Text)
    End Sub

End Class
