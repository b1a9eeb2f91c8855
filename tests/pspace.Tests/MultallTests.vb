Imports System.IO
Imports System.Text.RegularExpressions

Public Class MultallTests
    Inherits ScreenTest

    ''' <summary>
    ''' Puts report.out at the report path, opens multall, lists the headers and selects them all,
    ''' which is the state MSA, groups and Global start from.
    ''' </summary>
    Private Function ListedAndSelected() As multall
        Samples.WriteReport()
        Dim m = Ui.OpenMultall()
        Ui.Press(m.Display_l)
        Ui.Press(m.lselect)
        Return m
    End Function

    <Fact>
    Public Sub DisplayHeadersListsEveryHitThenSelectAllAndClearList()
        Samples.WriteReport()
        Dim m = Ui.OpenMultall()
        Assert.Empty(Ui.Press(m.Display_l))
        ' report.out has no est3 hit, so four headers appear in report order and TextBox1 shows
        ' their count.
        Assert.Equal({">gi|1001|gb|est1| forward", ">gi|1002|gb|est2| reverse", ">gi|1004|gb|est4| weak", ">gi|1005|gb|est5| chimera"},
                     m.list.Items.Cast(Of String)())
        Assert.Equal("4", m.TextBox1.Text)
        Ui.Press(m.lselect)
        Assert.Equal(4, m.list.SelectedItems.Count)
        Ui.Press(m.ClearB)
        Assert.Empty(m.list.Items)
        Assert.Equal("", m.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub DisplayHeadersWithoutAReportSaysNotFound()
        File.Delete("/blast/test.out")
        Dim m = Ui.OpenMultall()
        Assert.Equal({"Error, file not found!!!"}, Ui.Press(m.Display_l))
        Assert.Empty(m.list.Items)
    End Sub

    <Fact>
    Public Sub ParameterBoxesTakeIntegersAndRefuseOtherText()
        Dim m = Ui.OpenMultall()
        For Each box In {m.TextBox2, m.sim_l, m.min_p, m.SSTART}
            ' Ui.Type sets the whole text at once, so each box judges the full value: 12 passes
            ' silently and 1.5 gives one message.
            Assert.Empty(Ui.Type(box, "12"))
            Assert.Equal({"Error, you should enter an integer!!!"}, Ui.Type(box, "1.5"))
        Next
    End Sub

    <Fact>
    Public Sub MsaWritesTheReferenceAndTheHitsAboveTheSimilarityLimitWithTheExceptions()
        Dim m = ListedAndSelected()
        ' Without the reference MSA stops at its message, and closes the report it had opened.
        File.Move(m.test, m.test & ".away")
        Assert.Equal({"file problem"}, Ui.Press(m.MSA))
        File.Move(m.test & ".away", m.test)
        ' A hit must score above sim_l to be written, so 93 drops est4 while est1 (99), est2 (97)
        ' and est5 (100) remain.
        Ui.Type(m.sim_l, "93")
        ' With a section length of 10, est5's 20-base backward block is long enough to appear in
        ' its row.
        Ui.Type(m.TextBox2, "10")
        ' After three skipped page lines, each row gives the selection number, similarity,
        ' direction, gi number and the hit laid on the reference's 120 columns. est1 at 11 to 90
        ' is 10 dashes, 80 bases and 30 dashes, and est2 reads forward at 41 to 110. Numbers keep
        ' their selection order, so est5 stays 4 after est4 is dropped.
        Assert.Equal({" end of Multiple alignment "}, Ui.Press(m.MSA))
        ' est4, at 93, is left out.
        Assert.Equal({"nosim dir  gene " & Samples.Reference,
                      "1 99  ---> 1001 ----------ATTACATAACATACACGTCAGCACGAAACTAGTTGGCCCAGTGTGAATCGCTTAAGGGTTAAGTAAGTGTGATGCATACG------------------------------",
                      "2 97  <--- 1002 ----------------------------------------TGTTGGCCCAGTGTGAATCGCTTAAGGGTTAAGTAAGTGTGATGCATACGCCTTAACTTGCTGTGTCCAC----------",
                      "4 100 ---> 1005 GCTAAAGACAATTACATAAC----------GCACGAAACTTGTTGGCCCA----------------------------------------------------------------------",
                      "**************************** EXCEPTIONS*************************************",
                      "exception ocurred at est  4 which has standard number of 1005"},
                     Ui.Page("/output.html").Skip(3))
        ' Only the two mismatched bases, est1's at 41 and est2's at 95, are printed black.
        Assert.Equal(2, Regex.Matches(File.ReadAllText("/output.html"), """Black"">[ACGT]").Count)
    End Sub

    <Fact>
    Public Sub GroupPutsHitsThatShareADifferenceTogetherAfterMsa()
        Dim m = ListedAndSelected()
        ' A limit of 0 lets all four selected hits through MSA, so groups numbers four ESTs.
        Ui.Type(m.sim_l, "0")
        ' One shared difference is more than 1% of est2's 71 bases and of est4's 61.
        Ui.Type(m.min_p, "1")
        Ui.Type(m.SSTART, "0")
        Ui.Press(m.MSA)
        Assert.Equal({" end of grouping "}, Ui.Press(m.groups))
        ' EST 3 is the third selected hit, est4, which shares est2's change at 95, so those two
        ' form group 2 and the rest stay in group 1.
        Assert.Equal({" The group of EST 1 is 1", " The group of EST 2 is 2", " The group of EST 3 is 2", " The group of EST 4 is 1"},
                     Ui.Page("/output.html").Where(Function(l) l.StartsWith(" The group")))
        ' With 30 columns left out at each end, the shared difference at 95 no longer counts.
        Ui.Type(m.SSTART, "30")
        Ui.Press(m.MSA)
        Ui.Press(m.groups)
        Assert.All(Ui.Page("/output.html").Where(Function(l) l.StartsWith(" The group")), Sub(l) Assert.EndsWith(" is 1", l))
    End Sub

    <Fact>
    Public Sub GlobalWritesABlockRowForEachSelectedHit()
        Dim m = ListedAndSelected()
        ' Global also needs the gene file and stops at its message without it.
        File.Move(m.test, m.test & ".away")
        Assert.Equal({"file problem"}, Ui.Press(m.GDisplayB))
        File.Move(m.test & ".away", m.test)
        Assert.Equal({" end of Global lignment "}, Ui.Press(m.GDisplayB))
        Dim blocks = Ui.Page("/Global.html").Where(Function(l) l.Contains("#"))
        ' Page shows bases as # and leading dashes as spaces, with nothing after the last base.
        ' est2 is 40 spaces and 70 blocks, est4 is 60 spaces and 60 blocks, and est5 is two
        ' 20-base blocks with a 10-column gap.
        Assert.Equal({New String("#"c, 120),
                      Space(10) & New String("#"c, 80),
                      Space(40) & New String("#"c, 70),
                      Space(60) & New String("#"c, 60),
                      New String("#"c, 20) & Space(10) & New String("#"c, 20)}, blocks)
        ' A mismatched base is a black block: one in est1 and est2, three in est4.
        Assert.Equal(5, Regex.Matches(File.ReadAllText("/Global.html"), """Black""><TT>&#143").Count)
    End Sub

    <Fact>
    Public Sub MsaAndGlobalPutOverlappingBlocksAtTheirQueryPositions()
        ' Swapping in overlaps.out gives four hits, gi 1006 to 1009, all at similarity 100.
        Samples.WriteReport("overlaps.out")
        Dim m = Ui.OpenMultall()
        Ui.Press(m.Display_l)
        Ui.Press(m.lselect)
        Ui.Press(m.MSA)
        Dim rows = Samples.OverlapRows()
        ' Row i+1 reads, for example, "1 100 ---> 1006" followed by est6's row, whose 31-50 block
        ' lies at columns 31 to 50 although the report lists it first.
        Assert.Equal(rows.Select(Function(r, i) (i + 1) & " 100 ---> 100" & (i + 6) & " " & r),
                     Ui.Page("/output.html").Skip(4).Take(4))
        Ui.Press(m.GDisplayB)
        ' Global's rows use the same columns, with bases as # and dashes as spaces and trailing
        ' spaces gone, so est8's 1-20 and 11-30 blocks merge into 30 marks.
        Assert.Equal(rows.Select(Function(r) Regex.Replace(r, "[ACGT]", "#").Replace("-", " ").TrimEnd()),
                     Ui.Page("/Global.html").Skip(2).Take(4))
    End Sub

    <Fact>
    Public Sub EndClosesTheProgram()
        Dim m = Ui.OpenMultall()
        Ui.Press(m.pend)
        ' DoEvents lets the closing go through before the open screens are checked.
        Application.DoEvents()
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) f.Visible)
    End Sub

End Class
