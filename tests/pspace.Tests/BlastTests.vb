Imports System.IO
Imports System.Text.RegularExpressions

Public Class BlastTests
    Inherits ScreenTest

    <Fact>
    Public Sub FormatdbThenBlastReportsTheMatchingEstsBelowTheExpectationValueInLegacyLayout()
        ' Each run gets a fresh temp folder, so the database files written beside ests.fa cannot
        ' clash with an earlier run.
        Dim folder = Samples.NewFolder()
        Dim db = Path.Combine(folder, "ests.fa")
        File.WriteAllText(db, Samples.Ests)
        ' The report path is fixed, so removing it first means the later WaitFor passes only on
        ' this run's report.
        File.Delete("/blast/test.out")
        Dim main = Ui.Login()

        main.LocalDB.Text = db
        Assert.Empty(Ui.Press(main.format))
        ' Formatting runs as a separate makeblastdb process, so the test polls for the index file
        ' and for that process to end before it checks the sequence file.
        Ui.WaitFor(Function() File.Exists(db & ".nin") AndAlso Process.GetProcessesByName("makeblastdb").Length = 0)
        Assert.True(File.Exists(db & ".nsq"))

        main.QFile.Text = Samples.WriteReference(folder)
        Assert.Equal({"Are you sure that you enterend BLAST parameters"}, Ui.Press(main.BlastB))
        Ui.WaitFor(Function() File.Exists("/blast/test.out"))
        Dim report = File.ReadAllLines("/blast/test.out")
        Assert.Equal({">gi|1001|gb|est1| forward", ">gi|1002|gb|est2| reverse"},
                     report.Where(Function(l) l.StartsWith(">")).OrderBy(Function(l) l))
        ' The pattern keeps alignment rows and drops header lines such as Query=.
        Dim aligned = report.Where(Function(l) Regex.IsMatch(l, "^(Query|Sbjct)[^=]")).ToArray()
        Assert.NotEmpty(aligned)
        Assert.All(aligned, Sub(l) Assert.Matches("^(Query|Sbjct): \d+ +[ACGT-]+ \d+$", l))
        ' est2 is reversed, so its first subject row counts down from its last base, 70, to 11.
        Assert.Contains(aligned, Function(l) Regex.IsMatch(l, "^Sbjct: 70 +TGTTGG[ACGT]+ 11$"))

        ' est1 scores about 2e-38 and est2 about 1e-34: a stricter value leaves est1 alone.
        File.Delete("/blast/test.out")
        main.EValue.Text = "1e-36"
        Ui.Press(main.BlastB)
        Ui.WaitFor(Function() File.Exists("/blast/test.out"))
        Assert.Equal({">gi|1001|gb|est1| forward"}, File.ReadAllLines("/blast/test.out").Where(Function(l) l.StartsWith(">")))
    End Sub

End Class
