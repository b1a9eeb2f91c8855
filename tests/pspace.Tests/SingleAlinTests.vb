Imports System.IO
Imports System.Text.RegularExpressions

Public Class SingleAlinTests
    Inherits ScreenTest

    ''' <summary>Goes on from the multiple alignment with Next and lists the hits.</summary>
    Private Function Listed(ByVal m As multall) As single_alin
        Ui.Press(m.next1)
        Dim s = Ui.Shown(Of single_alin)()
        Assert.Empty(Ui.Press(s.sdisplay))
        Return s
    End Function

    Private Function Aligned(ByVal s As single_alin, ByVal hit As Integer) As List(Of String)
        s.slist.SelectedIndex = hit
        Assert.Equal({" end of single lignment "}, Ui.Press(s.single1))
        Return Ui.Page("/Single_A.html")
    End Function

    <Fact>
    Public Sub MultallAndNextCarryTheQueryPathAndTheEstSectionLength()
        Samples.WriteReport()
        Dim m = Ui.OpenMultall()
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is frmmain AndAlso f.Visible)
        Ui.Type(m.TextBox2, "30")
        Dim s = Listed(m)
        Assert.False(m.Visible)
        ' est5's backward 20 bases are not longer than the section length of 30, so they stay out.
        Dim page = Aligned(s, 3)
        Assert.Equal(Samples.Reference, page(page.Count - 2))
        Assert.Equal(Samples.Reference.Substring(0, 20) & New String("-"c, 100), page(page.Count - 1))
    End Sub

    <Fact>
    Public Sub SingleAlignmentOfTheSecondHitWritesItUnderTheQuery()
        Samples.WriteReport()
        Dim s = Listed(Ui.OpenMultall())
        Assert.Equal(4, s.slist.Items.Count)
        Assert.Equal({"SINGLE ALIGNMENT",
                      "_________10________20________30________40________50________60________70________80________90________100_______110_______120",
                      "_________|_________|_________|_________|_________|_________|_________|_________|_________|_________|_________|_________|",
                      Samples.Reference,
                      New String("-"c, 40) & "TGTTGGCCCAGTGTGAATCGCTTAAGGGTTAAGTAAGTGTGATGCATACGCCTTAACTTGCTGTGTCCAC" & New String("-"c, 10)},
                     Aligned(s, 1))
        ' Only est2's mismatch at 95 is printed black.
        Assert.Equal(1, Regex.Matches(File.ReadAllText("/Single_A.html"), """Black"">[ACGT]").Count)
    End Sub

    <Fact>
    Public Sub BrowseFilesShowsTheNoticeAndTheOpenDialogOnBothAlignmentScreens()
        Dim m = Ui.OpenMultall()
        Assert.Equal({"Right click to open the file", "Open"}, Ui.Press(m.Browse))
        Ui.Press(m.next1)
        Dim s = Ui.Shown(Of single_alin)()
        Assert.Equal({"Right click to open the file", "Open"}, Ui.Press(s.SBROESE))
        Assert.Same(s, Ui.Shown(Of single_alin)())
    End Sub

    <Fact>
    Public Sub EndClosesTheProgram()
        Dim s = Listed(Ui.OpenMultall())
        Ui.Press(s.finish)
        Application.DoEvents()
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) f.Visible)
    End Sub

End Class
