Imports System.IO
Imports System.Text.RegularExpressions

Public Class SingleAlinTests
    Inherits ScreenTest

    ''' <summary>Goes on from the multiple alignment with Next and lists the hits.</summary>
    Private Function Listed(ByVal m As multall) As single_alin
        ' next1 hides multall and brings up single_alin, and sdisplay fills its list with no
        ' message.
        Ui.Press(m.next1)
        Dim s = Ui.Shown(Of single_alin)()
        Assert.Empty(Ui.Press(s.sdisplay))
        Return s
    End Function

    Private Function Aligned(ByVal s As single_alin, ByVal hit As Integer) As List(Of String)
        ' The index is zero-based, so 1 is est2 and 3 is est5, and single1 writes that one hit
        ' under the gene to Single_A.html.
        s.slist.SelectedIndex = hit
        Assert.Equal({" end of single lignment "}, Ui.Press(s.single1))
        Return Ui.Page("/Single_A.html")
    End Function

    <Fact>
    Public Sub MultallAndNextCarryTheQueryPathAndTheEstSectionLength()
        Samples.WriteReport()
        Dim m = Ui.OpenMultall()
        ' Going on to multall has already hidden the main screen.
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is frmmain AndAlso f.Visible)
        ' This section length must reach single_alin through Next, as the est5 row below shows.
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
        ' The gene's header need not be its first line.
        File.WriteAllText(s.test, "gene file" & vbLf & File.ReadAllText(s.test))
        ' The page is the title, a ruler marking every tenth column up to 120, the reference, then
        ' est2 turned forward at columns 41 to 110 as 40 dashes, 70 bases and 10 dashes.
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
    Public Sub SingleAlignmentWithoutTheGeneOrTheReportSaysSoAndWorksOnceTheyAreBack()
        Samples.WriteReport()
        Dim s = Listed(Ui.OpenMultall())
        ' est1 stays selected while the gene file and then the report are each taken away, and
        ' each absence gives its own message.
        s.slist.SelectedIndex = 0
        File.Move(s.test, s.test & ".away")
        Assert.Equal({"Sorry, file not found"}, Ui.Press(s.single1))
        File.Move(s.test & ".away", s.test)
        File.Delete("/blast/test.out")
        Assert.Equal({"Sorry, file problem found"}, Ui.Press(s.single1))
        Samples.WriteReport()
        ' Once both are back, the same screen aligns est1 as 10 dashes, 80 bases and 30 dashes.
        Assert.Equal(New String("-"c, 10) & "ATTACATAACATACACGTCAGCACGAAACTAGTTGGCCCAGTGTGAATCGCTTAAGGGTTAAGTAAGTGTGATGCATACG" & New String("-"c, 30),
                     Aligned(s, 0).Last())
    End Sub

    <Fact>
    Public Sub SingleAlignmentPutsOverlappingBlocksAtTheirQueryPositions()
        Samples.WriteReport("overlaps.out")
        Dim s = Listed(Ui.OpenMultall())
        Dim rows = Samples.OverlapRows()
        ' Each hit's row matches OverlapRows; for example, est9's 5-10 and 8-50 blocks join its
        ' 1-40 block into bases 1 to 50.
        For hit = 0 To 3
            Assert.Equal(rows(hit), Aligned(s, hit).Last())
        Next
    End Sub

    <Fact>
    Public Sub SingleAlignmentReachesHitsPastThe151stAndHitsOfMoreThan41Blocks()
        Dim part = Samples.Reference.Substring(0, 20)
        Dim report As New List(Of String)
        ' Builds 152 hits, each aligned at query 1 to 20, the last with 42 blocks, and a Lambda
        ' line after the last block.
        For hit = 1 To 152
            report.Add(">gi|" & hit & "|gb|est| copy")
            For block = 1 To If(hit = 152, 42, 1)
                report.AddRange({"Query: 1   " & part & " 20", "Sbjct: 1   " & part & " 20"})
            Next
        Next
        report.Add("Lambda")
        File.WriteAllLines("/blast/test.out", report)
        Dim s = Listed(Ui.OpenMultall())
        ' Index 151 is the 152nd hit, and its 42 identical blocks still give one row of 20 bases
        ' and 100 dashes.
        Assert.Equal(part & New String("-"c, 100), Aligned(s, 151).Last())
    End Sub

    <Fact>
    Public Sub BrowseFilesShowsTheNoticeAndTheOpenDialogOnBothAlignmentScreens()
        Dim m = Ui.OpenMultall()
        Assert.Equal({"Right click to open the file", "Open"}, Ui.Press(m.Browse))
        Ui.Press(m.next1)
        Dim s = Ui.Shown(Of single_alin)()
        ' single_alin's browse button shows the same notice and dialog and leaves single_alin
        ' active.
        Assert.Equal({"Right click to open the file", "Open"}, Ui.Press(s.sBrowse))
        Assert.Same(s, Ui.Shown(Of single_alin)())
    End Sub

    <Fact>
    Public Sub EndClosesTheProgram()
        Dim s = Listed(Ui.OpenMultall())
        ' finish leaves no visible screen once DoEvents lets the closes go through.
        Ui.Press(s.finish)
        Application.DoEvents()
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) f.Visible)
    End Sub

End Class
