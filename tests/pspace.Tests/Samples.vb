''' <summary>
''' A reference gene and ESTs cut from it: est1 is bases 11 to 90 with base 41 changed, est2 the
''' reverse complement of bases 41 to 110, est3 unrelated.
''' </summary>
Module Samples

    Public Const Reference As String = "GCTAAAGACAATTACATAACATACACGTCAGCACGAAACTTGTTGGCCCAGTGTGAATCGCTTAAGGGTTAAGTAAGTGTGATGCATACGCCTTTACTTGCTGTGTCCACCCCATCGGAC"

    Public Const Ests As String =
        ">gi|1001|gb|est1| forward" & vbLf & "ATTACATAACATACACGTCAGCACGAAACTAGTTGGCCCAGTGTGAATCGCTTAAGGGTTAAGTAAGTGTGATGCATACG" & vbLf &
        ">gi|1002|gb|est2| reverse" & vbLf & "GTGGACACAGCAAGTAAAGGCGTATGCATCACACTTACTTAACCCTTAAGCGATTCACACTGGGCCAACA" & vbLf &
        ">gi|1003|gb|est3| unrelated" & vbLf & "TGGCATTTTTATTACACTCAGAAACAGAACTCGGGTAATTTTGACAGGTCACGCAGAGGCGCGCCCTCCTGAAGTGCGTGGACACTCGCT" & vbLf

    ''' <summary>Writes the reference as a FASTA file in 60-base lines and returns its path.</summary>
    Function WriteReference(ByVal folder As String) As String
        Dim path = IO.Path.Combine(folder, "gene.fa")
        IO.File.WriteAllText(path, ">gene reference" & vbLf & Reference.Substring(0, 60) & vbLf & Reference.Substring(60) & vbLf)
        Return path
    End Function

    ''' <summary>
    ''' Puts report.out where the program reads the BLAST report: est1 as above, est2 as above with
    ''' base 95 changed, est4 (bases 61 to 120, three bases changed) and est5, whose bases 1 to 20
    ''' run forward and 31 to 50 backward. est2 and est4 have a gap in the query. overlaps.out holds
    ''' the hits of OverlapRows.
    ''' </summary>
    Sub WriteReport(Optional ByVal name As String = "report.out")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), "/blast/test.out", True)
    End Sub

    ''' <summary>
    ''' The rows of overlaps.out's hits, whose second block overlaps or comes before the first: est6
    ''' 31-50 then 1-20, est7 31-50 then 21-40 backward, est8 1-20 then 11-30 backward, est9 1-40,
    ''' 5-10, then 8-50 backward.
    ''' </summary>
    Function OverlapRows() As String()
        Dim dashes = Function(n As Integer) New String("-"c, n)
        Return {Reference.Substring(0, 20) & dashes(10) & Reference.Substring(30, 20) & dashes(70),
                dashes(20) & Reference.Substring(20, 30) & dashes(70),
                Reference.Substring(0, 30) & dashes(90),
                Reference.Substring(0, 50) & dashes(70)}
    End Function

    Function NewFolder() As String
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "pspace-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Return folder
    End Function

End Module
