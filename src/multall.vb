' Builds HTML views of BLAST-style alignment text against a reference sequence. The hits come from
' "\blast\test.out" and the reference from the file named by test. MSA_Click and GDisplayB_Click
' parse each hit's Query/Sbjct segments and place them on query coordinates in the shared st
' array. MSA_Click also computes a length-weighted identity per hit and writes a labelled,
' coloured table to "\output.html"; GDisplayB_Click writes a compact coloured view to
' "\Global.html". groups_Click reads the st, stt, estno, totlen and idaverage fields left by an
' earlier run and appends group numbers to "\output.html". The list box filled by Display_l_Click
' supplies the selection that decides which hits are printed.
Imports System.IO

Partial Public Class multall
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Form that next1_Click fills with min and test before showing it in place of this one.
    ''' </summary>
    Dim single2 As New single_alin
    ''' <summary>
    ''' Path of the reference sequence file, opened as file 2 by both alignment handlers and copied
    ''' to single2 by next1_Click.
    ''' </summary>
    Public test As String
    ''' <summary>
    ''' Per-hit identity percentage, indexed by hit number. Both MSA_Click and groups_Click compare
    ''' it with similarity_limit before printing a hit.
    ''' </summary>
    Dim idaverage(1000) As Integer
    ''' <summary>
    ''' A segment on the opposite strand must be longer than this many characters to be recorded as
    ''' an exception. Set by TextBox2.
    ''' </summary>
    Public min As Integer
    ''' <summary>
    ''' Per-hit flag: 0 until the first exception of the current hit is recorded, then -1. It is
    ''' reset to 0 when the next hit starts.
    ''' </summary>
    Dim excepn As Integer
    ''' <summary>
    ''' Zero-based index of the hit being parsed. After parsing it is the index of the last hit, and
    ''' later loops run from 0 to it.
    ''' </summary>
    Dim estno As Integer
    Dim no As Integer
    ''' <summary>
    ''' Number of columns that groups_Click skips at each end of a row when counting shared
    ''' differences.
    ''' </summary>
    Dim imstart As Integer
    Dim similarity_limit As Integer
    ''' <summary>
    ''' Percentage of totlen(i) that the shared-difference count must exceed before two hits share a
    ''' group.
    ''' </summary>
    Dim minimum_percent As Integer
    ''' <summary>
    ''' Per hit, the sum of the alignment lengths (the number after "/" on the Identities lines) of
    ''' the segments counted into ncc. This is the divisor of the weighted identity.
    ''' </summary>
    Dim totlen(1000) As Integer
    ''' <summary>
    ''' st holds each hit's subject bases on query coordinates (column n is query position n, "-"
    ''' where nothing was placed). stfinal holds the printed row built from it.
    ''' </summary>
    Dim st(1000) As String, stfinal(1000) As String
    ''' <summary>
    ''' Reference sequence: every line of the test file after its first "&gt;" line, joined without
    ''' line breaks.
    ''' </summary>
    Dim stt As String
    Dim gmsg As String
    ''' <summary>
    ''' Reference row as printed, with column headers written over its leading spaces in MSA_Click.
    ''' </summary>
    Dim finalstt As String

    ''' <summary>
    ''' Group record for one hit. psv is the group number, and 0 means not yet assigned.
    ''' </summary>
    Public Structure group
        Public psv As Integer
    End Structure

    Private Sub MSA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSA.Click
        ' Disabled so grouping cannot open "\output.html" while this handler writes it. The
        ' Finally at the end turns it back on.
        groups.Enabled = False
        ' Arrays dimensioned (100) are per segment (indexed by psn, 0 to 100) and arrays
        ' dimensioned (1000) are per hit (indexed by estno). The Boolean flags drive the small
        ' character-by-character parsers below.
        Dim exceptc, ncss, nco As Boolean
        Dim nccstartf As Boolean = True
        Dim base As String
        Dim ibase As String
        Dim end1 As Integer
        Dim k4 As Integer
        Dim letter, cell_a, fontline, table_tag, textb, cell_c, cell_t, cell_g, letter_cell, cell_space, ref_cells As String
        Dim row_cells(1000) As String
        Dim line_break As String
        Dim ndiff(100) As Integer
        Dim gt(1000) As String
        Dim blast(100) As String
        Dim ago(100) As Integer
        Dim gcon1(100) As String
        Dim nccstartn(100) As Integer
        Dim nccendan(100) As Integer
        Dim look_for3 As String
        Dim k1 As Integer
        Dim excepno As Integer = -1
        Dim unex As String
        Dim x As Integer
        Dim naswer(100) As Integer
        Dim mseq(100) As String
        Dim mstr(1000) As String
        Dim tempresult As Boolean = True
        Dim psn As Integer = -1
        Dim pp As Integer
        Dim look_for1 As String
        Dim look_for2 As String
        Dim i As Integer
        Dim kc As Integer
        Dim heading As String
        Dim exceptg As Boolean
        Dim tline As String
        Dim dtest As Boolean
        Dim formerest As Boolean = True
        Dim smaller, greater As Boolean
        Dim numstr, gdisplay, gnumbers, obase As String
        Dim st_all(1000) As String
        Dim estn(1000) As Integer
        Dim rad(1000) As String
        Dim identity(100) As Integer
        Dim identity_text(100) As String
        Dim maxsim, maxno, tare, maxgene As Integer
        Dim tempstr(1000) As String
        Dim stcountn As Integer
        Dim pad As String
        Dim qq(100) As String
        Dim qcon(100) As String
        Dim qlen(100) As Integer
        Dim gcon(100) As String
        Dim bb(100) As Integer
        Dim nccstartap(100) As Integer
        Dim ncc(1000) As Integer
        Dim htmlhead, htmlend As String
        Dim nowidth, simwidth, dirwidth, genewidth, simpos, dirpos, genepos As Integer
        Dim k2, k5 As Integer
        Dim note(1000) As Integer
        Dim exceptp As Boolean

        ' Files 1 to 3 are closed in the Finally at the end, however the handler ends.
        Try
        Try
            ' Paths starting with "\" resolve against the root of the current drive. On an
            ' IOException a message is shown and the handler stops.
            FileOpen(1, "\blast\test.out", OpenMode.Input)
            FileOpen(2, test, OpenMode.Input)
            FileOpen(3, "\output.html", OpenMode.Output)
        Catch ex As IOException
            MessageBox.Show("file problem", "warning")
            Exit Sub
        End Try

        ' Width 0 turns off line wrapping, so each long row of font tags stays on one output line.
        FileWidth(3, 0)

        ' Clears the shared per-hit arrays so a second run does not append to rows from the first.
        estno = 0
        For x = 0 To idaverage.GetUpperBound(0)
            idaverage(x) = 0
            st(x) = ""
            stfinal(x) = ""
            totlen(x) = 0
        Next
        stt = ""
        ' The LineInput inside the condition consumes every line up to and including the first ">"
        ' line, so the header is discarded. AndAlso stops reading at end of file.
        Do While Not EOF(2) AndAlso Not Microsoft.VisualBasic.Left(LineInput(2), 1) = ">"
        Loop
        ' LineInput drops the line ends, so a multi-line sequence becomes one continuous string.
        Do While Not EOF(2)
            tline = LineInput(2)
            stt = stt + tline
        Loop
        ' Skips the text before the first hit, so look_for1 is left on that hit's ">" header line.
        look_for1 = LineInput(1)
        Do While Not EOF(1) And Not Microsoft.VisualBasic.Left(look_for1, 1) = ">"
            look_for1 = LineInput(1)
        Loop
        ' Keeps the characters between the first and second "|" of the header as the hit's label.
        ' Example: ">ab|123|cd" gives st_all(0) = "123". Text after the second "|" is ignored
        ' because exceptc stays True.
        For x = 1 To Len(look_for1)
            If Mid(look_for1, x, 1) = "|" And formerest And Not exceptc Then
                exceptp = True
            End If
            If exceptp And Mid(look_for1, x, 1) <> "|" And formerest And Not exceptc Then
                st_all(estno) = st_all(estno) + Mid(look_for1, x, 1)
                exceptg = True
            End If
            If Mid(look_for1, x, 1) = "|" And exceptg Then
                exceptc = True
            End If
        Next
        ' One pass per hit. The inner loop reads that hit's lines until the next ">" header or end
        ' of file.
        Do While Not EOF(1)
            tempresult = False
            psn = -1
            look_for1 = LineInput(1)
            ' Every line of the hit passes through here. The Identities line of a segment comes
            ' before its Query line, so its values are stored at psn + 1, the index the next Query
            ' line will take.
            Do While Not EOF(1) And Not Microsoft.VisualBasic.Left(look_for1, 1) = ">"

                tempresult = True
                If Microsoft.VisualBasic.Left(look_for1, 11) = " Identities" Then
                    ' Only digits after the first "/" are kept, so a ", Gaps = 2/50 (4%)" part is
                    ' not read. The line always starts with a space (checked above), which clears nco
                    ' before any digit even when it was left True.
                    ' Example: " Identities = 45/50 (90%)" gives naswer 50 and, from the
                    ' parenthesis, identity 90.
                    For x = 1 To Len(look_for1)
                        ibase = Mid(look_for1, x, 1)

                        If Char.IsDigit(CChar(ibase)) And nco Then
                            mseq(psn + 1) = mseq(psn + 1) + ibase
                            naswer(psn + 1) = CInt(mseq(psn + 1))
                        End If
                        If nco And Not Char.IsDigit(CChar(ibase)) Then
                            nco = False
                        End If
                        If ibase = "/" And mseq(psn + 1) = "" Then
                            nco = True
                        End If
                    Next
                    ' Only the first parenthesis on the line is read, because nccstartf goes False
                    ' at ")" and is set True again only after the line is done.
                    For x = 1 To Len(look_for1)

                        If Mid(look_for1, x, 1) = "(" And nccstartf Then
                            ncss = True
                        End If
                        obase = Mid(look_for1, x, 1)

                        If Char.IsDigit(CChar(obase)) And ncss Then
                            identity_text(psn + 1) = identity_text(psn + 1) + obase
                            identity(psn + 1) = CInt(identity_text(psn + 1))
                        End If
                        If Mid(look_for1, x, 1) = ")" Then
                            ncss = False
                            nccstartf = False
                        End If

                    Next


                End If

                ' Each Query line starts a new segment. stcountn counts whitespace characters, so
                ' digits after the first space are the start position (qlen) and digits once three
                ' or more spaces were seen are the end position (ago). Example: "Query: 5 ACGTACGT
                ' 12" gives qlen 5 and ago 12.
                If Microsoft.VisualBasic.Left(look_for1, 5) = "Query" Then
                    psn = psn + 1

                    stcountn = 0
                    qq(psn) = look_for1
                    For x = 1 To Len(look_for1)
                        base = Mid(look_for1, x, 1)
                        If Char.IsWhiteSpace(CChar(base)) Then
                            stcountn = stcountn + 1
                        End If
                        If stcountn = 1 And Char.IsDigit(CChar(base)) Then
                            qcon(psn) = qcon(psn) + base
                            qlen(psn) = CInt(qcon(psn))
                        End If
                        If stcountn >= 3 And Char.IsDigit(CChar(base)) Then
                            blast(psn) = blast(psn) + base
                            ago(psn) = CInt(blast(psn))
                        End If
                    Next
                End If
                ' Reads the Sbjct line the same way: bb is its start and nccstartn its end.
                ' nccstartap is the column of the first letter after the second whitespace.
                ' nccendan is set at each later whitespace, so it ends before the whitespace that
                ' comes before the closing number.
                If Microsoft.VisualBasic.Left(look_for1, 5) = "Sbjct" Then
                    stcountn = 0
                    look_for2 = ""
                    dtest = False
                    For x = 1 To Len(look_for1)

                        base = Mid(look_for1, x, 1)
                        If Char.IsWhiteSpace(CChar(base)) Then
                            stcountn = stcountn + 1
                        End If
                        If stcountn = 1 And Char.IsDigit(CChar(base)) Then
                            gcon(psn) = gcon(psn) + base
                            bb(psn) = CInt(gcon(psn))
                        End If
                        If stcountn >= 3 And Char.IsDigit(CChar(base)) Then
                            gcon1(psn) = gcon1(psn) + base
                            nccstartn(psn) = CInt(gcon1(psn))
                        End If
                        If Not dtest And stcountn >= 2 And Char.IsLetter(CChar(base)) Then
                            dtest = True
                            nccstartap(psn) = x
                        End If
                        If stcountn >= 3 And Char.IsWhiteSpace(CChar(base)) Then
                            nccendan(psn) = x - 1
                        End If

                    Next
                    ' Relies on Query and Sbjct lines lining up column for column. Where the query
                    ' has "-", the subject character is cut out, so the segment keeps one
                    ' character per query position. Example: query "AC-GT" over subject "ACAGT"
                    ' leaves "ACGT" and ndiff 1.
                    For x = nccstartap(psn) To nccendan(psn)
                        kc = x - ndiff(psn)
                        If Mid(qq(psn), x, 1) = "-" Then
                            look_for1 = Mid(look_for1, 1, kc - 1) + Mid(look_for1, kc + 1, Len(look_for1) - kc)
                            ndiff(psn) = ndiff(psn) + 1 ' this is to compansate the remved missing bases that were written as '-'
                        End If
                    Next
                    stcountn = 0
                    dtest = False

                    ' The cut shifts the segment left, so its first and last columns are found
                    ' again on the shortened line.
                    For x = 1 To Len(look_for1)

                        base = Mid(look_for1, x, 1)
                        If Char.IsWhiteSpace(CChar(base)) Then
                            stcountn = stcountn + 1
                        End If

                        If Not dtest And stcountn >= 2 And Char.IsLetter(CChar(base)) Then
                            dtest = True
                            nccstartap(psn) = x
                        End If
                        If stcountn >= 3 And Char.IsWhiteSpace(CChar(base)) Then
                            nccendan(psn) = x - 1
                        End If

                    Next

                    ' pp starts at the query start. It then walks the st columns in step with k4
                    ' walking the segment.
                    end1 = nccendan(psn)
                    pp = qlen(psn)

                    ' The first segment of a hit fixes its direction. A rising subject range (bb <
                    ' nccstartn) is shown as "--->", a falling one as "<---". Later segments are
                    ' compared against this with greater.
                    If psn = 0 Then

                        If bb(psn) < nccstartn(psn) Then
                            greater = True
                            gt(estno) = "--->"
                        Else
                            greater = False
                            gt(estno) = "<---"
                        End If
                        ' qlen - 1 dashes put the segment's first base at column qlen. Example:
                        ' qlen 5 gives "----" followed by the bases. This segment's identity
                        ' counts with weight naswer.
                        k5 = qlen(psn) - 1
                        For k2 = 1 To k5
                            look_for2 = look_for2 + "-"
                        Next
                        st(estno) = st(estno) + look_for2 + Mid(look_for1, nccstartap(psn), nccendan(psn) - nccstartap(psn) + 1) ' st would be initialized here
                        ncc(estno) = ncc(estno) + identity(psn) * naswer(psn)
                        totlen(estno) = totlen(estno) + naswer(psn)

                    Else
                        ' smaller uses the same test as greater, so Not (greater Xor smaller) is
                        ' True when this segment runs the same way as the first one.
                        If bb(psn) < nccstartn(psn) Then
                            smaller = True
                        Else
                            smaller = False
                        End If

                        If Not (greater Xor smaller) Then

                            ' Segment starts after the previous one ended and st is still short.
                            ' Example: st holds query 1 to 60 and the new segment starts at 71: k5
                            ' = 71 - 60 - 1 = 10 dashes, so the new bases start at column 71.
                            If ago(psn - 1) < qlen(psn) And Len(st(estno)) < qlen(psn) Then
                                k5 = qlen(psn) - ago(psn - 1) - 1

                                For k2 = 1 To k5
                                    look_for2 = look_for2 + "-"
                                Next
                                st(estno) = st(estno) + look_for2 + Mid(look_for1, nccstartap(psn), nccendan(psn) - nccstartap(psn) + 1)

                            ElseIf ago(psn - 1) < qlen(psn) And Len(st(estno)) > qlen(psn) Then
                                ' PadRight lengthens st only when it is shorter than ago(psn).
                                ' Only columns still holding "-" are then written, so bases placed
                                ' by earlier segments are kept.
                                st(estno) = st(estno).PadRight(ago(psn), "-"c)

                                For k4 = nccstartap(psn) To end1
                                    If Mid(st(estno), pp, 1) = "-" Then
                                        Mid(st(estno), pp, 1) = Mid(look_for1, k4, 1)
                                    End If
                                    pp = pp + 1
                                Next

                            ElseIf qlen(psn) < qlen(psn - 1) And ago(psn) < qlen(psn - 1) Then

                                For k4 = nccstartap(psn) To end1
                                    If Mid(st(estno), pp, 1) = "-" Then
                                        Mid(st(estno), pp, 1) = Mid(look_for1, k4, 1)
                                    End If
                                    pp = pp + 1
                                Next

                                ncc(estno) = ncc(estno) + identity(psn) * naswer(psn)
                                totlen(estno) = totlen(estno) + naswer(psn)
                            End If

                        Else

                            ' Opposite-direction segment. Not on the Integer excepn gives -1
                            ' (True) only while excepn is 0, so at most one exception is recorded
                            ' per hit. Shorter segments, or any segment after the exception, take
                            ' the previous segment's coordinates instead.
                            If tempresult And Len(Mid(look_for1, nccstartap(psn), nccendan(psn) - nccstartap(psn) + 1)) > min And Not excepn Then
                                excepno = excepno + 1
                                excepn = -1
                            Else
                                ago(psn) = ago(psn - 1)
                                qlen(psn) = qlen(psn - 1)
                            End If
                            ' Opposite-direction segments are placed only once this hit has
                            ' recorded an exception. Otherwise the segment is dropped.
                            If excepn <> 0 Then
                                If ago(psn - 1) < qlen(psn) And Len(st(estno)) < qlen(psn) Then
                                    k5 = qlen(psn) - ago(psn - 1) - 1

                                    For k2 = 1 To k5
                                        look_for2 = look_for2 + "-"
                                    Next
                                    st(estno) = st(estno) + look_for2 + Mid(look_for1, nccstartap(psn), nccendan(psn) - nccstartap(psn) + 1)

                                ElseIf ago(psn - 1) < qlen(psn) And Len(st(estno)) > qlen(psn) Then
                                    st(estno) = st(estno).PadRight(ago(psn), "-"c)

                                    For k4 = nccstartap(psn) To end1
                                        If Mid(st(estno), pp, 1) = "-" Then
                                            Mid(st(estno), pp, 1) = Mid(look_for1, k4, 1)
                                        End If
                                        pp = pp + 1
                                    Next
                                ElseIf qlen(psn) > qlen(psn - 1) And ago(psn) > ago(psn - 1) And Len(st(estno)) > ago(psn - 1) Then
                                    st(estno) = st(estno).PadRight(ago(psn), "-"c)
                                    For k4 = nccstartap(psn) To end1
                                        If Mid(st(estno), pp, 1) = "-" Then
                                            Mid(st(estno), pp, 1) = Mid(look_for1, k4, 1)
                                        End If
                                        pp = pp + 1
                                    Next
                                ElseIf qlen(psn) < qlen(psn - 1) And ago(psn) < qlen(psn - 1) Then

                                    For k4 = nccstartap(psn) To end1
                                        If Mid(st(estno), pp, 1) = "-" Then
                                            Mid(st(estno), pp, 1) = Mid(look_for1, k4, 1)
                                        End If
                                        pp = pp + 1
                                    Next
                                ElseIf qlen(psn) < qlen(psn - 1) And ago(psn) > qlen(psn - 1) Then
                                    For x = qlen(psn) To qlen(psn - 1) - 1
                                        If Mid(st(estno), x, 1) = "-" Then
                                            Mid(st(estno), x, 1) = Mid(look_for1, nccstartap(psn) + x - qlen(psn), 1)
                                        End If
                                    Next
                                ElseIf qlen(psn) < ago(psn - 1) And ago(psn) > ago(psn - 1) Then
                                    st(estno) = st(estno) + Mid(look_for1, nccstartap(psn) + ago(psn - 1) + 1 - qlen(psn), ago(psn) - ago(psn - 1))
                                    ncc(estno) = ncc(estno) + identity(psn) * naswer(psn)
                                    totlen(estno) = totlen(estno) + naswer(psn)
                                End If
                                ' note holds an entry for each hit, and excepno rises at most once per hit.

                                note(excepno) = estno

                            End If

                        End If

                    End If

                End If

                ' Leaves look_for1 on the next line. When that is a ">" header, the inner loop
                ' ends with the header still in look_for1 for the code after the loop.
                If Not EOF(1) Then look_for1 = LineInput(1)

                ' Clears the per-line counters and flags so the parsers on the next line start
                ' fresh.
                pp = 0
                end1 = 0
                k4 = 0
                k2 = 0
                k5 = 0
                kc = 0
                nco = True
                nccstartf = True
                ncss = False
                stcountn = 0
                dtest = False

            Loop

            ' estn and rad hold the one-based hit number shown in the first column.
            estn(estno) = estno + 1
            rad(estno) = CStr(estn(estno))

            ' Weighted identity: sum of identity times alignment length, divided by total length.
            ' Example: segments 90% over 50 and 80% over 50 give 8500 / 100 = 85. Assigning to
            ' Integer rounds, and a hit with totlen 0 keeps mstr empty.
            If totlen(estno) > 0 Then
                idaverage(estno) = ncc(estno) / totlen(estno)
                mstr(estno) = CStr(idaverage(estno))
            End If
            ' Clears every per-segment array, because psn restarts at 0 for the next hit and the
            ' parsers append digits to these strings.
            For i = 0 To qlen.GetUpperBound(0)
                qcon(i) = ""
                blast(i) = ""
                qlen(i) = 0
                ago(i) = 0
                ndiff(i) = 0
                nccstartap(i) = 0
                nccendan(i) = 0
                gcon(i) = ""
                gcon1(i) = ""
                bb(i) = 0
                nccstartn(i) = 0
                mseq(i) = ""
                naswer(i) = 0
                identity(i) = 0
                qq(i) = ""
                identity_text(i) = ""
            Next
            excepn = 0
            exceptc = False
            exceptg = False
            formerest = True
            exceptp = False
            nco = False
            nccstartf = True
            ncss = False

            pp = 0
            end1 = 0
            k4 = 0
            k2 = 0
            k5 = 0
            ' When the inner loop stopped on a header, that header starts the next hit. Its label
            ' is read the same way as the first hit's.
            If Microsoft.VisualBasic.Left(look_for1, 1) = ">" Then

                estno = estno + 1

                For x = 1 To Len(look_for1)

                    If Mid(look_for1, x, 1) = "|" And formerest And Not exceptc Then
                        exceptp = True
                    End If

                    If exceptp And Mid(look_for1, x, 1) <> "|" And formerest And Not exceptc Then
                        st_all(estno) = st_all(estno) + Mid(look_for1, x, 1)
                        exceptg = True
                    End If

                    If Mid(look_for1, x, 1) = "|" And exceptg Then
                        exceptc = True
                    End If

                Next

            End If

        Loop

        '**************************************************formating build***************************
        maxsim = idaverage(0)
        maxno = estn(0)
        maxgene = Len(st_all(0))

        ' Largest hit number, identity and label length across all hits. These set the width of
        ' each label column so the rows line up.
        For x = 0 To estno
            maxsim = Math.Max(idaverage(x), maxsim)
            maxno = Math.Max(estn(x), maxno)
            maxgene = Math.Max(Len(st_all(x)), maxgene)
        Next

        'formating the alignmenet to be displayed
        For x = 0 To estno
            ' tempstr pads each row with dashes to the reference length. Example: stt of 300 and
            ' st of 280 add 20 dashes.
            st(x) = st(x).ToUpper
            For pp = 1 To Len(stt) - Len(st(x))
                tempstr(x) = tempstr(x) + "-"
            Next
            ' Each label is padded to the width of the longest value plus one space. Example:
            ' maxno 12 and rad "3" give "3" followed by two spaces. The rest of the row starts
            ' after the label columns.
            stfinal(x) = rad(x) + Space(System.Math.Abs(Len(maxno.ToString) - Len(rad(x))) + 1) + mstr(x) + Space(System.Math.Abs(Len(maxsim.ToString) - Len(mstr(x))) + 1) + gt(x) + " " + _
            st_all(x) + Space(System.Math.Abs(maxgene - Len(st_all(x))) + 1) + st(x) + tempstr(x)
        Next

        ' tare is the total label width, measured on the last hit's row. It is the offset where
        ' bases start in every row.
        tare = Len(rad(estno) + Space(System.Math.Abs(Len(maxno.ToString) - Len(rad(estno))) + 1) + mstr(estno) + Space(System.Math.Abs(Len(maxsim.ToString) - Len(mstr(estno))) + 1) + gt(estno) + " " + _
        st_all(estno) + Space(System.Math.Abs(maxgene - Len(st_all(estno))) + 1))

        '***************************************
        For x = 1 To Len(stt) + tare
            ' Ruler: a "|" at every tenth column and "_" elsewhere. The Integer result of Mod
            ' counts as True when nonzero.
            If (x Mod 10) Then
                gdisplay = gdisplay + "_"
            Else
                gdisplay = gdisplay + "|"
            End If
        Next

        ' Number line. look_for3 restarts at each multiple of ten, and underscores stop so that
        ' the next number ends at its column. Example: from 11 to 19, x has two digits, so eight
        ' underscores are added and "20" fills the last two places.
        For x = 1 To Len(stt) + tare
            If (x Mod 10) = 0 Then
                numstr = CStr(x)
                gnumbers = gnumbers + numstr
                look_for3 = ""
            Else
                If Math.Abs(Len(look_for3) + Len(x.ToString) - 1) < 9 Then
                    gnumbers = gnumbers + "_"
                    look_for3 = look_for3 + "_"
                End If
            End If
        Next

        htmlhead = "<HTML><HEAD><TITLE>TWIN GENE PROJECT</TITLE></HEAD><BODY>"

        PrintLine(3, htmlhead)
        fontline = "<BASEFONT NAME=" + Chr(34) + "Courier" + Chr(34) + ">"
        PrintLine(3, fontline)

        table_tag = "<TABLE WIDTH=" + Chr(34) + "2000" + Chr(34) + ">"
        PrintLine(3, table_tag)

        gnumbers = "<FONT COLOR=" + Chr(34) + "Black" + Chr(34) + ">" + "<TT>" + gnumbers + "<TT>"
        PrintLine(3, gnumbers)

        ' The reference row gets the same label offset as the hit rows, and its blank label area
        ' is used for the column headings.
        finalstt = Space(tare) + stt
        ' The widths are taken from the last hit's row and match the padding used when stfinal was
        ' built.
        nowidth = Len(rad(estno) + Space(System.Math.Abs(Len(maxno.ToString) - Len(rad(estno))) + 1))
        simwidth = Len(mstr(estno) + Space(System.Math.Abs(Len(maxsim.ToString) - Len(mstr(estno))) + 1))
        dirwidth = Len(gt(estno) + " ")
        genewidth = Len(st_all(estno) + Space(System.Math.Abs(maxgene - Len(st_all(estno))) + 1))
        simpos = nowidth + 1
        dirpos = simpos + simwidth
        genepos = dirpos + dirwidth
        pad = ""
        For x = 1 To nowidth - Len("no")
            pad = pad + " "
        Next
        ' The Mid statement overwrites characters in place without changing the length of
        ' finalstt. Each heading is padded to exactly its column width.
        Mid(finalstt, 1, nowidth) = "no" + pad
        pad = ""
        For x = 1 To simwidth - Len("sim")
            pad = pad + " "
        Next
        Mid(finalstt, simpos, simwidth) = "sim" + pad
        pad = ""
        For x = 1 To dirwidth - Len("dir")
            pad = pad + " "
        Next
        Mid(finalstt, dirpos, dirwidth) = "dir" + pad
        pad = ""
        For x = 1 To genewidth - Len("gene")
            pad = pad + " "
        Next
        Mid(finalstt, genepos, genewidth) = "gene" + pad

        ' Each base becomes its own font tag: A blue, C red, T orange, G green. A space becomes a
        ' non-breaking space so the columns do not collapse.
        cell_a = "<FONT COLOR=" + Chr(34) + "Blue" + Chr(34) + ">" + "<TT>A<TT>"
        cell_c = "<FONT COLOR=" + Chr(34) + "Red" + Chr(34) + ">" + "<TT>C<TT>"
        cell_t = "<FONT COLOR=" + Chr(34) + "Orange" + Chr(34) + ">" + "<TT>T<TT>"
        cell_g = "<FONT COLOR=" + Chr(34) + "Green" + Chr(34) + ">" + "<TT>G<TT>"
        cell_space = "<FONT COLOR=" + Chr(34) + "Black" + Chr(34) + ">" + "<TT>&nbsp<TT>"
        line_break = "<FONT COLOR=" + Chr(34) + "Black" + Chr(34) + ">" + "<BR>"

        PrintLine(3, line_break)
        PrintLine(3, gdisplay)
        PrintLine(3, line_break)

        ' Every character of the reference row is converted. Headings, digits and other letters
        ' are printed black.
        For psn = 1 To Len(finalstt)
            If Mid(finalstt, psn, 1) = "A" Then
                ref_cells = ref_cells + cell_a
            ElseIf Mid(finalstt, psn, 1) = "C" Then
                ref_cells = ref_cells + cell_c
            ElseIf Mid(finalstt, psn, 1) = "T" Then
                ref_cells = ref_cells + cell_t
            ElseIf Mid(finalstt, psn, 1) = "G" Then
                ref_cells = ref_cells + cell_g
            ElseIf Mid(finalstt, psn, 1) = " " Then
                ref_cells = ref_cells + cell_space
            Else
                letter = Mid(finalstt, psn, 1)
                letter_cell = "<FONT COLOR=" + Chr(34) + "Black" + Chr(34) + ">" + letter
                ref_cells = ref_cells + letter_cell
            End If
        Next
        PrintLine(3, ref_cells) 'this is the sbjct sequnece
        PrintLine(3, line_break)
        letter_cell = ""


        ' List index x is used as the hit index. Display_l_Click adds the ">" lines in file order,
        ' which is the order estno counts hits.
        Try

            For x = 0 To list.Items.Count - 1
                If Me.list.GetSelected(x) Then
                    For psn = 1 To Len(stfinal(x))

                        ' A base is coloured only where it equals the reference base in the same
                        ' column. Differences and dashes are printed black.
                        If Mid(stfinal(x), psn, 1) = Mid(finalstt, psn, 1) And Mid(stfinal(x), psn, 1) = "A" Then
                            row_cells(x) = row_cells(x) + cell_a
                        ElseIf Mid(stfinal(x), psn, 1) = Mid(finalstt, psn, 1) And Mid(stfinal(x), psn, 1) = "C" Then
                            row_cells(x) = row_cells(x) + cell_c
                        ElseIf Mid(stfinal(x), psn, 1) = Mid(finalstt, psn, 1) And Mid(stfinal(x), psn, 1) = "T" Then
                            row_cells(x) = row_cells(x) + cell_t
                        ElseIf Mid(stfinal(x), psn, 1) = Mid(finalstt, psn, 1) And Mid(stfinal(x), psn, 1) = "G" Then
                            row_cells(x) = row_cells(x) + cell_g
                        ElseIf Mid(stfinal(x), psn, 1) = " " Then
                            row_cells(x) = row_cells(x) + cell_space
                        Else
                            letter = Mid(stfinal(x), psn, 1)
                            letter_cell = "<FONT COLOR=" + Chr(34) + "Black" + Chr(34) + ">" + letter
                            row_cells(x) = row_cells(x) + letter_cell
                        End If
                    Next

                    ' The row is built for every selected hit but printed only when its identity
                    ' is strictly above similarity_limit. Example: a limit of 80 hides a hit at
                    ' exactly 80.
                    If idaverage(x) > similarity_limit Then
                        PrintLine(3, row_cells(x))
                        PrintLine(3, line_break)
                    End If
                    letter_cell = ""
                End If

            Next
        Catch ex4 As Exception
            ' Any exception raised while building or printing rows shows this message. The report
            ' then continues with the exceptions section.
            MessageBox.Show(" Error you should select at least one item", " Warning", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        textb = "<TEXT=" + Chr(34) + "Black" + Chr(34) + ">"
        PrintLine(3, textb)
        heading = heading + vbCrLf
        heading = heading + "**************************** EXCEPTIONS*************************************"

        PrintLine(3, line_break)
        PrintLine(3, heading)

        ' excepno stays -1 when no exception was recorded. Each entry gives the one-based hit
        ' number and its label.
        If excepno >= 0 Then
            For k1 = 0 To excepno
                unex = "exception ocurred at est  " + CStr(note(k1) + 1) + " which has standard number of " + st_all(note(k1))
                PrintLine(3, line_break)
                PrintLine(3, unex)
            Next
        End If

        PrintLine(3, line_break)

        For x = 1 To 10000

        Next
        MessageBox.Show(" end of Multiple alignment ", "Notification of alignment End", MessageBoxButtons.OK, MessageBoxIcon.Information)
        htmlend = "</BODY></HTML>"

        PrintLine(3, htmlend)

        Finally
        ' Runs however the handler ends, so the file numbers are free for the next handler and
        ' grouping is enabled again.
        FileClose(1)
        FileClose(2)
        FileClose(3)
        groups.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Clears only the list and its count. The parsed arrays stay as they are.
    ''' </summary>
    Private Sub ClearB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearB.Click
        list.Items.Clear()
        TextBox1.Text = ""
    End Sub

    ''' <summary>
    ''' min is the length an opposite-direction segment must exceed to be recorded as an exception
    ''' in both alignment handlers. next1_Click copies it to single2.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        Try
            ' Runs on every edit. Clearing the box or typing "-" alone raises FormatException, so
            ' the message shows and min keeps its old value. So does a number outside the Integer
            ' range, which throws OverflowException.
            min = Convert.ToInt32(TextBox2.Text)
        Catch ex As FormatException
            MessageBox.Show("Error, you should enter an integer!!!")
        Catch ex As OverflowException
            MessageBox.Show("Error, you should enter an integer!!!")
        End Try

    End Sub

    ''' <summary>
    ''' Groups the hits parsed by the last alignment run. Two selected hits join the same group when
    ''' they share enough differences from the reference. st, stt and estno come from either
    ''' alignment handler; totlen and idaverage are set only by MSA_Click.
    ''' </summary>
    Private Sub groups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles groups.Click
        no = estno
        Dim tot As Integer
        Dim line_break As String
        Dim gdiff(no, Len(stt)) As String
        Dim i, j, kout As Integer
        Dim deccombl, heading As String
        Dim grs(no) As group
        Dim htmlhead, htmlend As String
        Dim k As Integer

        ' gdiff(i, j - 1) holds hit i's base at column j where it differs from the reference and
        ' is not "-". Everything else is a space, so only substitutions are compared.
        For i = 0 To no
            For j = 1 To Len(st(i))
                If Mid(st(i), j, 1) <> Mid(stt, j, 1) And Mid(st(i), j, 1) <> "-" Then
                    gdiff(i, j - 1) = Mid(st(i), j, 1)
                Else
                    gdiff(i, j - 1) = " "
                End If
            Next
        Next
        ' Hit 0 starts in group 1. kout tracks the highest group number used, so a new pair gets a
        ' number above all existing ones.
        grs(0).psv = 1
        kout = 1
        For i = 0 To list.Items.Count - 1
            tot = 0
            For j = 0 To list.Items.Count - 1
                tot = 0

                If list.GetSelected(i) And list.GetSelected(j) Then
                    If i <> j Then
                        ' Counts columns where both hits have the same substitution, skipping
                        ' imstart columns at each end. Example: imstart 5 and a row length of 100
                        ' compare columns 6 to 95.
                        For k = 1 + imstart To Len(st(j)) - imstart
                            If gdiff(j, k - 1) <> " " And gdiff(j, k - 1) = gdiff(i, k - 1) Then
                                tot = tot + 1
                            End If
                        Next
                    End If
                    kout = Math.Max(kout, grs(i).psv)
                    If j > 0 And i <> j Then
                        ' The division gives a Double. Example: minimum_percent 10 and totlen 205
                        ' need tot above 20.5, so at least 21 shared substitutions.
                        If tot > (minimum_percent * totlen(i)) / 100 Then
                            ' Two unassigned hits get a new group. An unassigned hit joins its
                            ' partner's group. When both already have groups, nothing changes.
                            If grs(i).psv = 0 And grs(j).psv = 0 Then
                                grs(i).psv = kout + 1
                                grs(j).psv = kout + 1
                            ElseIf grs(i).psv = 0 And grs(j).psv <> 0 Then
                                grs(i).psv = grs(j).psv
                            ElseIf grs(i).psv <> 0 And grs(j).psv = 0 Then
                                grs(j).psv = grs(i).psv
                            End If
                        End If
                    End If
                End If
            Next
        Next

        line_break = "<FONT COLOR=" + Chr(34) + "Black" + Chr(34) + ">" + "<BR>"
        For i = 1 To 100000

        Next
        Try
            ' Appends after the report MSA_Click wrote. If file 3 cannot be opened, the message
            ' shows and grouping stops without writing.
            FileOpen(3, "\output.html", OpenMode.Append)
        Catch ex4 As Exception
            MessageBox.Show("The multiple alignment file is  bieng processde, please retry again", "warning")
            Exit Sub
        End Try

        htmlhead = "<HTML><HEAD><TITLE>TWIN GENE PROJECT</TITLE></HEAD><BODY>"

        PrintLine(3, htmlhead)

        PrintLine(3, line_break)
        heading = heading + vbCrLf
        heading = heading + "*******************************GROUPS***************************************"

        PrintLine(3, heading)
        PrintLine(3, line_break)

        Try
            ' Uses the same selection and similarity filter as the rows MSA_Click printed, so each
            ' group line belongs to a visible row. Hits never paired go to group 1.
            For i = 0 To list.Items.Count - 1
                If list.GetSelected(i) And idaverage(i) > similarity_limit Then
                    If grs(i).psv = 0 Then
                        grs(i).psv = 1
                    End If
                    deccombl = " The group of EST " + CStr(i + 1) + " is " + CStr(grs(i).psv)
                    PrintLine(3, deccombl)
                    PrintLine(3, line_break)
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(" Error you should select at least one item", " Warning", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        htmlend = "</BODY></HTML>"

        PrintLine(3, htmlend)
        FileClose(3)
        For i = 1 To 10000

        Next
        MessageBox.Show(" end of grouping ", "Notification of grouping End", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' similarity_limit is the identity a hit must exceed to be printed and grouped.
    ''' </summary>
    Private Sub sim_l_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sim_l.TextChanged
        Try
            similarity_limit = Convert.ToInt32(sim_l.Text)
        Catch ex As FormatException
            MessageBox.Show("Error, you should enter an integer!!!")
        Catch ex As OverflowException
            MessageBox.Show("Error, you should enter an integer!!!")
        End Try
    End Sub

    ''' <summary>
    ''' minimum_percent is the share of a hit's total alignment length that the shared-difference
    ''' count must exceed in groups_Click.
    ''' </summary>
    Private Sub min_p_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles min_p.TextChanged
        Try
            minimum_percent = Convert.ToInt32(min_p.Text)
        Catch ex As FormatException
            MessageBox.Show("Error, you should enter an integer!!!")
        Catch ex As OverflowException
            MessageBox.Show("Error, you should enter an integer!!!")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the list with every "&gt;" header line from the hit file and shows how many there are.
    ''' Its item indices are the hit indices used by the other handlers.
    ''' </summary>
    Private Sub Display_l_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Display_l.Click
        Dim thetext As String
        Try
            FileOpen(1, "\blast\test.out", OpenMode.Input)
            list.Items.Clear()

            thetext = LineInput(1)

            Do While Not EOF(1)

                If Microsoft.VisualBasic.Left(thetext, 1) = ">" Then
                    list.Items.Add(thetext)
                End If

                If Not EOF(1) Then thetext = LineInput(1)
            Loop
        Catch ex As IOException
            MessageBox.Show("Error, file not found!!!")
        Finally
            FileClose(1)
        End Try

        TextBox1.Text = CStr(list.Items.Count)

    End Sub

    ''' <summary>
    ''' With read-only ticked, the chosen file is opened and closed again. An IOException from that
    ''' open shows the warning.
    ''' </summary>
    Private Sub Browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Browse.Click

        MessageBox.Show("Right click to open the file", "Notification")

        Try
            Dim dialog As New OpenFileDialog()
            dialog.ShowReadOnly = True
            If dialog.ShowDialog() = DialogResult.OK Then
                If dialog.ReadOnlyChecked Then
                    dialog.OpenFile().Close()
                End If
            End If
        Catch ex As IOException
            MessageBox.Show("Sorry, file not found", "Warning")
        End Try
    End Sub

    ''' <summary>
    ''' Hides whichever form is active and shows single2 with this form's min and test.
    ''' </summary>
    Private Sub next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles next1.Click
        Form.ActiveForm.Hide()

        single2.min = min
        single2.test = test
        single2.Visible = True
    End Sub

    ''' <summary>
    ''' Uses the same segment parsing and placement as MSA_Click, without identities or labels. It
    ''' writes every selected row to "\Global.html" as one coloured symbol per column.
    ''' </summary>
    Private Sub GDisplayB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GDisplayB.Click
        Dim exceptc, ncss As Boolean
        Dim nco As Boolean = True
        Dim nccstartf As Boolean = True
        Dim base As String
        Dim end1 As Integer
        Dim k4 As Integer
        Dim letter, cell_a, fontline, table_tag, textb, cell_c, cell_mismatch, cell_t, cell_g, letter_cell, cell_space, ref_cells As String
        Dim row_cells(1000) As String
        Dim line_break As String
        Dim ndiff(100) As Integer
        Dim gt(1000) As String
        Dim blast(100) As String
        Dim ago(100) As Integer
        Dim gcon1(100) As String
        Dim nccstartn(100) As Integer
        Dim nccendan(100) As Integer
        Dim k1 As Integer
        Dim excepno As Integer = -1
        Dim unex As String
        Dim x As Integer
        Dim tempresult As Boolean = True
        Dim psn As Integer = -1
        Dim pp As Integer
        Dim look_for2, look_for3 As String
        Dim i As Integer
        Dim kc As Integer
        Dim heading As String
        Dim exceptg As Boolean
        Dim tline As String
        Dim dtest As Boolean
        Dim formerest As Boolean = True
        Dim smaller, greater As Boolean
        Dim tempstr(1000) As String
        Dim stcountn As Integer
        Dim qq(100) As String
        Dim qcon(100) As String
        Dim qlen(100) As Integer
        Dim gcon(100) As String
        Dim bb(100) As Integer
        Dim nccstartap(100) As Integer
        Dim htmlhead, htmlend As String
        Dim k2, k5 As Integer
        Dim note(1000) As Integer
        Dim exceptp As Boolean

        ' Only st and stfinal are cleared here, so totlen and idaverage keep the values from the
        ' last MSA_Click run.
        estno = 0
        For x = 0 To st.GetUpperBound(0)
            st(x) = ""
            stfinal(x) = ""
        Next

        ' Files 1 to 3 are closed in the Finally at the end, however the handler ends.
        Try
        Try
            FileOpen(1, "\blast\test.out", OpenMode.Input)
            FileOpen(2, test, OpenMode.Input)
            FileOpen(3, "\Global.html", OpenMode.Output)
            FileWidth(3, 0)
        Catch ex As Exception
            MessageBox.Show("file problem", "warning")
            Exit Sub
        End Try

        stt = ""
        ' Reads the reference exactly as MSA_Click does: the first ">" line is consumed and the
        ' following lines are joined.
        Do While Not EOF(2) AndAlso Not Microsoft.VisualBasic.Left(LineInput(2), 1) = ">"
        Loop

        Do While Not EOF(2)
            tline = LineInput(2)
            stt = stt + tline
        Loop

        look_for2 = LineInput(1)
        Do While Not EOF(1) And Not Microsoft.VisualBasic.Left(look_for2, 1) = ">"
            look_for2 = LineInput(1)
        Loop

        ' Segment loop matching MSA_Click's, except that Identities lines are not read and ncc,
        ' totlen and idaverage are not changed.
        Do While Not EOF(1)
            tempresult = False
            psn = -1
            look_for2 = LineInput(1)
            Do While Not EOF(1) And Not Microsoft.VisualBasic.Left(look_for2, 1) = ">"

                tempresult = True

                If Microsoft.VisualBasic.Left(look_for2, 5) = "Query" Then
                    psn = psn + 1

                    stcountn = 0
                    qq(psn) = look_for2
                    For x = 1 To Len(look_for2)
                        base = Mid(look_for2, x, 1)
                        If Char.IsWhiteSpace(CChar(base)) Then
                            stcountn = stcountn + 1
                        End If
                        If stcountn = 1 And Char.IsDigit(CChar(base)) Then
                            qcon(psn) = qcon(psn) + base
                            qlen(psn) = CInt(qcon(psn))
                        End If
                        If stcountn >= 3 And Char.IsDigit(CChar(base)) Then
                            blast(psn) = blast(psn) + base
                            ago(psn) = CInt(blast(psn))
                        End If
                    Next
                End If

                If Microsoft.VisualBasic.Left(look_for2, 5) = "Sbjct" Then
                    stcountn = 0
                    look_for3 = ""
                    dtest = False
                    For x = 1 To Len(look_for2)

                        base = Mid(look_for2, x, 1)
                        If Char.IsWhiteSpace(CChar(base)) Then
                            stcountn = stcountn + 1
                        End If
                        If stcountn = 1 And Char.IsDigit(CChar(base)) Then
                            gcon(psn) = gcon(psn) + base
                            bb(psn) = CInt(gcon(psn))
                        End If
                        If stcountn >= 3 And Char.IsDigit(CChar(base)) Then
                            gcon1(psn) = gcon1(psn) + base
                            nccstartn(psn) = CInt(gcon1(psn))
                        End If
                        If Not dtest And stcountn >= 2 And Char.IsLetter(CChar(base)) Then
                            dtest = True
                            nccstartap(psn) = x
                        End If
                        If stcountn >= 3 And Char.IsWhiteSpace(CChar(base)) Then
                            nccendan(psn) = x - 1
                        End If

                    Next
                    For x = nccstartap(psn) To nccendan(psn)
                        kc = x - ndiff(psn)
                        If Mid(qq(psn), x, 1) = "-" Then
                            look_for2 = Mid(look_for2, 1, kc - 1) + Mid(look_for2, kc + 1, Len(look_for2) - kc)
                            ndiff(psn) = ndiff(psn) + 1 ' this is to compansate the remved missing bases that were written as '-'
                        End If
                    Next
                    stcountn = 0
                    dtest = False

                    For x = 1 To Len(look_for2)

                        base = Mid(look_for2, x, 1)
                        If Char.IsWhiteSpace(CChar(base)) Then
                            stcountn = stcountn + 1
                        End If

                        If Not dtest And stcountn >= 2 And Char.IsLetter(CChar(base)) Then
                            dtest = True
                            nccstartap(psn) = x
                        End If
                        If stcountn >= 3 And Char.IsWhiteSpace(CChar(base)) Then
                            nccendan(psn) = x - 1
                        End If

                    Next

                    end1 = nccendan(psn)
                    pp = qlen(psn)

                    ' The first segment fixes the direction shown by greater. Its dashes put the
                    ' bases at column qlen, as in MSA_Click.
                    If psn = 0 Then

                        If bb(psn) < nccstartn(psn) Then
                            greater = True
                            gt(estno) = "--->"
                        Else
                            greater = False
                            gt(estno) = "<---"
                        End If
                        k5 = qlen(psn) - 1
                        For k2 = 1 To k5
                            look_for3 = look_for3 + "-"
                        Next
                        st(estno) = st(estno) + look_for3 + Mid(look_for2, nccstartap(psn), nccendan(psn) - nccstartap(psn) + 1) ' st would be initialized here

                    Else
                        If bb(psn) < nccstartn(psn) Then
                            smaller = True
                        Else
                            smaller = False
                        End If

                        If Not (greater Xor smaller) Then

                            If ago(psn - 1) < qlen(psn) And Len(st(estno)) < qlen(psn) Then
                                k5 = qlen(psn) - ago(psn - 1) - 1

                                For k2 = 1 To k5
                                    look_for3 = look_for3 + "-"
                                Next
                                st(estno) = st(estno) + look_for3 + Mid(look_for2, nccstartap(psn), nccendan(psn) - nccstartap(psn) + 1)

                            ElseIf ago(psn - 1) < qlen(psn) And Len(st(estno)) > qlen(psn) Then
                                st(estno) = st(estno).PadRight(ago(psn), "-"c)

                                For k4 = nccstartap(psn) To end1
                                    If Mid(st(estno), pp, 1) = "-" Then
                                        Mid(st(estno), pp, 1) = Mid(look_for2, k4, 1)
                                    End If
                                    pp = pp + 1
                                Next

                            ElseIf qlen(psn) < qlen(psn - 1) And ago(psn) < qlen(psn - 1) Then

                                For k4 = nccstartap(psn) To end1
                                    If Mid(st(estno), pp, 1) = "-" Then
                                        Mid(st(estno), pp, 1) = Mid(look_for2, k4, 1)
                                    End If
                                    pp = pp + 1
                                Next

                            End If

                        Else

                            ' Same one-exception-per-hit rule as MSA_Click. Not on the Integer
                            ' excepn is True only while excepn is 0.
                            If tempresult And Len(Mid(look_for2, nccstartap(psn), nccendan(psn) - nccstartap(psn) + 1)) > min And Not excepn Then
                                excepno = excepno + 1
                                excepn = -1
                            Else
                                ago(psn) = ago(psn - 1)
                                qlen(psn) = qlen(psn - 1)
                            End If
                            If excepn <> 0 Then
                                If ago(psn - 1) < qlen(psn) And Len(st(estno)) < qlen(psn) Then
                                    k5 = qlen(psn) - ago(psn - 1) - 1

                                    For k2 = 1 To k5
                                        look_for3 = look_for3 + "-"
                                    Next
                                    st(estno) = st(estno) + look_for3 + Mid(look_for2, nccstartap(psn), nccendan(psn) - nccstartap(psn) + 1)

                                ElseIf ago(psn - 1) < qlen(psn) And Len(st(estno)) > qlen(psn) Then
                                    st(estno) = st(estno).PadRight(ago(psn), "-"c)

                                    For k4 = nccstartap(psn) To end1
                                        If Mid(st(estno), pp, 1) = "-" Then
                                            Mid(st(estno), pp, 1) = Mid(look_for2, k4, 1)
                                        End If
                                        pp = pp + 1
                                    Next
                                ElseIf qlen(psn) > qlen(psn - 1) And ago(psn) > ago(psn - 1) And Len(st(estno)) > ago(psn - 1) Then
                                    st(estno) = st(estno).PadRight(ago(psn), "-"c)
                                    For k4 = nccstartap(psn) To end1
                                        If Mid(st(estno), pp, 1) = "-" Then
                                            Mid(st(estno), pp, 1) = Mid(look_for2, k4, 1)
                                        End If
                                        pp = pp + 1
                                    Next
                                ElseIf qlen(psn) < qlen(psn - 1) And ago(psn) < qlen(psn - 1) Then

                                    For k4 = nccstartap(psn) To end1
                                        If Mid(st(estno), pp, 1) = "-" Then
                                            Mid(st(estno), pp, 1) = Mid(look_for2, k4, 1)
                                        End If
                                        pp = pp + 1
                                    Next

                                ElseIf qlen(psn) < qlen(psn - 1) And ago(psn) > qlen(psn - 1) Then
                                    For x = qlen(psn) To qlen(psn - 1) - 1
                                        If Mid(st(estno), x, 1) = "-" Then
                                            Mid(st(estno), x, 1) = Mid(look_for2, nccstartap(psn) + x - qlen(psn), 1)
                                        End If
                                    Next

                                ElseIf qlen(psn) < ago(psn - 1) And ago(psn) > ago(psn - 1) Then
                                    st(estno) = st(estno) + Mid(look_for2, nccstartap(psn) + ago(psn - 1) + 1 - qlen(psn), ago(psn) - ago(psn - 1))

                                End If

                                note(excepno) = estno

                            End If

                        End If
                    End If

                End If

                If Not EOF(1) Then look_for2 = LineInput(1)

                pp = 0
                end1 = 0
                k4 = 0
                k2 = 0
                k5 = 0
                kc = 0
                nco = True
                nccstartf = True
                ncss = False
                stcountn = 0
                dtest = False

            Loop

            For i = 0 To qlen.GetUpperBound(0)
                qcon(i) = ""
                blast(i) = ""
                qlen(i) = 0
                ago(i) = 0
                ndiff(i) = 0
                nccstartap(i) = 0
                nccendan(i) = 0
                gcon(i) = ""
                gcon1(i) = ""
                bb(i) = 0
                nccstartn(i) = 0
                qq(i) = ""
            Next

            excepn = 0
            exceptc = False
            exceptg = False
            formerest = True
            exceptp = False
            nco = True
            nccstartf = True
            ncss = False
            pp = 0
            end1 = 0
            k4 = 0
            k2 = 0
            k5 = 0

            ' Starts the next hit's row. Headers are not parsed for labels here, because this view
            ' prints no label column.
            If Microsoft.VisualBasic.Left(look_for2, 1) = ">" Then
                estno = estno + 1
            End If

        Loop

        ' The rows carry no label columns, so each starts at query position 1 and lines up
        ' directly under the reference.
        For x = 0 To estno
            For pp = 1 To Len(stt) - Len(st(x))
                tempstr(x) = tempstr(x) + "-"
            Next
            stfinal(x) = st(x)
            stfinal(x) = stfinal(x).ToUpper
        Next

        ' The reference row has no label offset and no headings in this view.
        finalstt = stt

        '*************************************
        cell_a = "<FONT COLOR=" + Chr(34) + "Blue" + Chr(34) + ">" + "<TT>&#143<TT>" 'A
        ' All four bases use the same character entity and differ only in colour.
        cell_c = "<FONT COLOR=" + Chr(34) + "Red" + Chr(34) + ">" + "<TT>&#143<TT>" 'C
        cell_t = "<FONT COLOR=" + Chr(34) + "Orange" + Chr(34) + ">" + "<TT>&#143<TT>" 'T
        cell_g = "<FONT COLOR=" + Chr(34) + "Green" + Chr(34) + ">" + "<TT>&#143<TT>" 'G
        cell_space = "<FONT COLOR=" + Chr(34) + "Black" + Chr(34) + ">" + "<TT>&nbsp<TT>"
        line_break = "<FONT COLOR=" + Chr(34) + "Black" + Chr(34) + ">" + "<BR>"
        ' Used for any column where the hit's character differs from the reference and is not a
        ' dash.
        cell_mismatch = "<FONT COLOR=" + Chr(34) + "Black" + Chr(34) + ">" + "<TT>&#143<TT>"

        htmlhead = "<HTML><HEAD><TITLE>TWIN GENE PROJECT</TITLE></HEAD><BODY>"

        PrintLine(3, htmlhead)

        fontline = "<BASEFONT NAME=" + Chr(34) + "Courier" + Chr(34) + ">"
        PrintLine(3, fontline)

        table_tag = "<TABLE WIDTH=" + Chr(34) + "2000" + Chr(34) + ">"
        PrintLine(3, table_tag)

        For psn = 1 To Len(finalstt)
            If Mid(finalstt, psn, 1) = "A" Then
                ref_cells = ref_cells + cell_a
            ElseIf Mid(finalstt, psn, 1) = "C" Then
                ref_cells = ref_cells + cell_c
            ElseIf Mid(finalstt, psn, 1) = "T" Then
                ref_cells = ref_cells + cell_t
            ElseIf Mid(finalstt, psn, 1) = "G" Then
                ref_cells = ref_cells + cell_g
            ElseIf Mid(finalstt, psn, 1) = " " Then
                ref_cells = ref_cells + cell_space
            Else
                letter = Mid(finalstt, psn, 1)
                letter_cell = "<FONT COLOR=" + Chr(34) + "Black" + Chr(34) + ">" + letter
                ref_cells = ref_cells + letter_cell
            End If
        Next
        PrintLine(3, ref_cells) 'this is the sbjct sequnece
        '*************************************
        PrintLine(3, line_break)
        letter_cell = ""


        Try
            For x = 0 To list.Items.Count - 1
                If Me.list.GetSelected(x) Then

                    For psn = 1 To Len(stfinal(x))

                        ' A matching base takes the base's colour. A "-" where the reference
                        ' differs becomes blank space. Any other difference gets the black
                        ' mismatch symbol.
                        If Mid(stfinal(x), psn, 1) = Mid(finalstt, psn, 1) And Mid(stfinal(x), psn, 1) = "A" Then
                            row_cells(x) = row_cells(x) + cell_a
                        ElseIf Mid(stfinal(x), psn, 1) = Mid(finalstt, psn, 1) And Mid(stfinal(x), psn, 1) = "C" Then
                            row_cells(x) = row_cells(x) + cell_c
                        ElseIf Mid(stfinal(x), psn, 1) = Mid(finalstt, psn, 1) And Mid(stfinal(x), psn, 1) = "T" Then
                            row_cells(x) = row_cells(x) + cell_t
                        ElseIf Mid(stfinal(x), psn, 1) = Mid(finalstt, psn, 1) And Mid(stfinal(x), psn, 1) = "G" Then
                            row_cells(x) = row_cells(x) + cell_g
                        ElseIf Mid(stfinal(x), psn, 1) = " " Then
                            row_cells(x) = row_cells(x) + cell_space
                        ElseIf Mid(stfinal(x), psn, 1) <> Mid(finalstt, psn, 1) And Mid(stfinal(x), psn, 1) = "-" Then
                            row_cells(x) = row_cells(x) + cell_space
                        Else
                            row_cells(x) = row_cells(x) + cell_mismatch
                        End If

                    Next
                    ' Unlike MSA_Click, every selected row is printed, with no similarity filter.
                    PrintLine(3, row_cells(x))
                    PrintLine(3, line_break)
                    letter_cell = ""
                End If
            Next
        Catch ex2 As Exception
            MessageBox.Show(" Error you should select at least one item", " Warning", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        textb = "<TEXT=" + Chr(34) + "Black" + Chr(34) + ">"
        PrintLine(3, textb)
        heading = heading + vbCrLf
        heading = heading + "**************************** EXCEPTIONS*************************************"
        PrintLine(3, line_break)
        PrintLine(3, heading)

        ' Each recorded exception lists only the one-based hit number, because no labels are kept
        ' in this view.
        If excepno >= 0 Then
            For k1 = 0 To excepno
                unex = "exception ocurred at est  " + CStr(note(k1) + 1)
                PrintLine(3, line_break)
                PrintLine(3, unex)
            Next
        End If

        PrintLine(3, line_break)
        For x = 1 To 10000

        Next
        MessageBox.Show(" end of Global lignment ", "Notification of alignment End", MessageBoxButtons.OK, MessageBoxIcon.Information)
        htmlend = "</BODY></HTML>"

        PrintLine(3, htmlend)

        Finally
        FileClose(1)
        FileClose(2)
        FileClose(3)
        End Try
    End Sub

    Private Sub pend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pend.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' imstart sets how many columns groups_Click skips at each end of a row.
    ''' </summary>
    Private Sub SSTART_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SSTART.TextChanged
        Try
            imstart = Convert.ToInt32(SSTART.Text)
        Catch ex As FormatException
            MessageBox.Show("Error, you should enter an integer!!!")
        Catch ex As OverflowException
            MessageBox.Show("Error, you should enter an integer!!!")
        End Try
    End Sub

    ''' <summary>
    ''' Selects every list entry, so all hits are printed and grouped.
    ''' </summary>
    Private Sub lselect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lselect.Click
        Dim count As Integer
        For count = 0 To list.Items.Count - 1
            list.SetSelected(count, True)
        Next
    End Sub
End Class
