' A form that aligns one chosen BLAST hit against a query sequence and writes the result as a
' colored HTML page. sdisplay_Click lists the hit header lines of the BLAST output in slist.
' single1_Click then reads the query file named by test into one string. It rebuilds the selected
' hit's subject letters block by block so that each character sits at its query position, using
' min to decide whether an opposite-orientation fragment is merged. Last, it prints a ruler, the
' query and the subject to the HTML file. slist must be filled, and a hit selected, before
' single1_Click is run.
Imports System.IO

Public Class single_alin
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' test is the path of the query file read into reference. min is the length an
    ''' opposite-orientation fragment must exceed to be merged.
    ''' </summary>
    Public test As String
    Public min As Integer
    ''' <summary>
    ''' Ends the whole application, not just this form.
    ''' </summary>
    Private Sub finish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles finish.Click
        Application.Exit()
    End Sub
    ''' <summary>
    ''' File numbers 1, 2 and 3 are shared with the VB file functions, so sdisplay_Click's use of
    ''' number 1 must never overlap this handler's.
    ''' </summary>
    Private Sub single1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles single1.Click
        ' SSbjct is indexed by hit number, with a slot for each listed hit. The per-block arrays
        ' below hold blocks 0 to 40 of one hit and grow when it has more.
        Dim s, s2, s4, SSbjct(slist.Items.Count) As String
        Dim coun, h, ar, si As Integer
        Dim positionsubjectstart As Integer = -1
        Dim c As String
        Dim y As Integer
        Dim subjde, mq, x As Integer
        Dim b As Integer
        Dim qresushow As Boolean
        Dim query(40), qresu(40), grouh(40), grouh1(40) As String
        Dim gaps(40), grouh2(40), sub1(40), regroup(40), mqstart(40), qresu1(40), qres(40) As Integer
        Dim go1, namb, namb1 As Boolean
        Dim reference As String
        Dim ss, s01, sa, sakh, s6, s9, s34 As String
        Dim s11, s13, s14, s15, s16, s17, s18, s19, s5, s0, s7, s8, s10, s32 As String

        ' Files 1 to 3 are closed in the Finally at the end, however the handler ends.
        Try
        Try
            FileOpen(2, test, OpenMode.Input)
            FileOpen(3, "\Single_A.html", OpenMode.Output)
        Catch err As IOException
            MessageBox.Show("Sorry, file not found", "warning")
            Exit Sub
        End Try
        ' The LineInput in the condition consumes each line it tests, so the first line starting
        ' with ">" is read and discarded along with everything before it.
        While (Not EOF(2)) AndAlso (Not Strings.Left(LineInput(2), 1) = ">")
        End While

        ' The rest of the file is joined with no separators, so 1-based positions in reference are
        ' query positions.
        While Not EOF(2)
            ss = LineInput(2)
            reference = reference + ss
        End While
        Try
            FileOpen(1, "\blast\test.out", OpenMode.Input)
        Catch err As IOException
            MessageBox.Show("Sorry, file problem found", "Warning")
            Exit Sub
        End Try
        ' coun counts the ">" headers read so far, so after the selected hit's header it equals
        ' SelectedIndex + 1. That matches the order sdisplay_Click added the headers to slist.
        While Not EOF(1)
            positionsubjectstart = -1
            s = LineInput(1)
            sakh = ""
            If Strings.Left(s, 1) = ">" Then
                coun = coun + 1
            End If
            If slist.SelectedIndex = coun - 1 Then
                s = LineInput(1)
                ' Reads every line of the selected hit up to the next ">" header. Each "Query"
                ' line opens a new block, and the "Sbjct" line after it is merged using that
                ' block's index.
                While (Not EOF(1)) And (Not Strings.Left(s, 1) = ">")
                    If Strings.Left(s, 5) = "Query" Then
                        positionsubjectstart = positionsubjectstart + 1
                        ' Grows every per-block array together, so all of them can be indexed by
                        ' the same block number.
                        If positionsubjectstart > UBound(query) Then ReDim Preserve query(positionsubjectstart), qresu(positionsubjectstart), grouh(positionsubjectstart), grouh1(positionsubjectstart), _
                            gaps(positionsubjectstart), grouh2(positionsubjectstart), sub1(positionsubjectstart), regroup(positionsubjectstart), mqstart(positionsubjectstart), qresu1(positionsubjectstart), qres(positionsubjectstart)
                        h = 0
                        s34 = s
                        ' h counts whitespace characters, not words. Digits seen while exactly one
                        ' whitespace has passed build the block's query start (qres), and digits
                        ' seen after three or more build its query end (qresu1).
                        For si = 1 To Len(s) 'when Len(s) is equal to 1 then si=1 then si< or = to the length of the string
                            c = Mid(s, si, 1)
                            If Char.IsWhiteSpace(c) Then h = h + 1
                            If h = 1 And Char.IsDigit(c) Then
                                query(positionsubjectstart) += c
                                qres(positionsubjectstart) = CInt(query(positionsubjectstart))
                            End If
                            If h >= 3 And Char.IsDigit(c) Then
                                qresu(positionsubjectstart) += c
                                qresu1(positionsubjectstart) = CInt(qresu(positionsubjectstart))
                            End If
                        Next
                    End If
                    ' Parses the subject line the same way: the start goes into sub1 and the end
                    ' into grouh2. regroup records where the sequence letters begin and mqstart
                    ' where they end.
                    If Strings.Left(s, 5) = "Sbjct" Then
                        h = 0
                        s2 = "" : s4 = ""
                        qresushow = False
                        For si = 1 To Len(s) 'when Len(s) is equal to 1 then si=1 then si< or = to the length of the string
                            c = Mid(s, si, 1)
                            If Char.IsWhiteSpace(c) Then h = h + 1
                            If h = 1 And Char.IsDigit(c) Then
                                grouh(positionsubjectstart) += c
                                sub1(positionsubjectstart) = CInt(grouh(positionsubjectstart))
                            End If
                            If h >= 3 And Char.IsDigit(c) Then
                                grouh1(positionsubjectstart) += c
                                grouh2(positionsubjectstart) = CInt(grouh1(positionsubjectstart))
                            End If
                            ' The word "Sbjct" is read before any whitespace, so the first letter
                            ' seen after two whitespace characters is the start of the aligned
                            ' sequence.
                            If Not qresushow And h >= 2 And Char.IsLetter(c) Then
                                qresushow = True
                                regroup(positionsubjectstart) = si
                            End If
                            ' This is reset at every whitespace past the third, so it ends as the
                            ' position just before the last whitespace that follows the sequence.
                            If h >= 3 And Char.IsWhiteSpace(c) Then mqstart(positionsubjectstart) = si - 1
                        Next

                        ' Removes each subject letter that lines up with a "-" in the saved Query
                        ' line, so the subject keeps only query coordinates. gaps counts the
                        ' removals, so later positions are shifted left. Example: if Query columns
                        ' 12 and 13 are "-", the first pass removes s(12), and the second uses x =
                        ' 13 - 1 = 12 again.
                        For si = regroup(positionsubjectstart) To mqstart(positionsubjectstart)
                            x = si - gaps(positionsubjectstart)
                            'in the alignment some parts of the query
                            'of the blast file were taken as gaps
                            If Mid(s34, si, 1) = "-" Then
                                s = Mid(s, 1, x - 1) & Mid(s, x + 1, Len(s) - x)

                                gaps(positionsubjectstart) = gaps(positionsubjectstart) + 1
                            End If
                        Next
                        h = 0 : qresushow = False
                        ' Recomputes the sequence start and end on the shortened line, because the
                        ' removals moved mqstart.
                        For si = 1 To Len(s) 'when Len(s) is equal to 1 then si=1 then si< or = to the length of the string
                            c = Mid(s, si, 1)
                            If Char.IsWhiteSpace(c) Then h = h + 1
                            If Not qresushow And h >= 2 And Char.IsLetter(c) Then
                                qresushow = True
                                regroup(positionsubjectstart) = si
                            End If
                            If h >= 3 And Char.IsWhiteSpace(c) Then mqstart(positionsubjectstart) = si - 1
                        Next
                        mq = mqstart(positionsubjectstart)
                        ar = qres(positionsubjectstart)
                        ' The first block fixes the reference orientation: namb1 is True when the
                        ' subject start is below its end. It also pads with qres - 1 dashes so
                        ' that subject character i lines up with query position i. Example: qres =
                        ' 5 gives four dashes, and the first letter lands at position 5.
                        If positionsubjectstart = 0 Then
                            If sub1(positionsubjectstart) < grouh2(positionsubjectstart) Then
                                namb1 = True
                            Else
                                namb1 = False
                            End If
                            'add the dashes in the beginning
                            subjde = qres(positionsubjectstart) - 1
                            For y = 1 To subjde
                                s2 = s2 & "-"
                            Next y
                            SSbjct(coun) += s2 & Mid(s, regroup(positionsubjectstart), mqstart(positionsubjectstart) - regroup(positionsubjectstart) + 1)
                        Else

                            ' namb is the current block's orientation, worked out the same way as
                            ' namb1.
                            If sub1(positionsubjectstart) < grouh2(positionsubjectstart) Then
                                namb = True
                            Else
                                namb = False
                            End If
                            ' Not binds tighter than Xor, so this is (Not namb1) Xor namb. It is
                            ' True when the block has the same orientation as the first block.
                            If Not namb1 Xor namb Then
                                ' This handles a block that starts after the previous block's
                                ' query end while SSbjct has not yet reached that start. Example:
                                ' previous end 60 and current start 71 give 71 - 60 - 1 = 10
                                ' dashes, then the letters.
                                If qresu1(positionsubjectstart - 1) < qres(positionsubjectstart) And Len(SSbjct(coun)) < qres(positionsubjectstart) Then
                                    subjde = qres(positionsubjectstart) - qresu1(positionsubjectstart - 1) - 1
                                    For y = 1 To subjde
                                        s2 = s2 & "-"
                                    Next y
                                    SSbjct(coun) += s2 & Mid(s, regroup(positionsubjectstart), mqstart(positionsubjectstart) - regroup(positionsubjectstart) + 1)
                                ElseIf qresu1(positionsubjectstart - 1) < qres(positionsubjectstart) And Len(SSbjct(coun)) > qres(positionsubjectstart) Then
                                    ' The block starts past the previous end but SSbjct is already
                                    ' longer. SSbjct is padded to this block's query end, and the
                                    ' letters are written from position qres, filling only "-"
                                    ' slots so letters already placed are kept.
                                    SSbjct(coun) = SSbjct(coun).PadRight(qresu1(positionsubjectstart), "-"c)
                                    'this case add missing letters in the subject 
                                    'same letter always match sbct to be replaces by alignment letter
                                    For b = regroup(positionsubjectstart) To mq
                                        If Mid(SSbjct(coun), ar, 1) = "-" Then
                                            Mid(SSbjct(coun), ar, 1) = Mid(s, b, 1)
                                        End If
                                        ar = ar + 1
                                    Next b

                                ElseIf qres(positionsubjectstart) < qres(positionsubjectstart - 1) And qresu1(positionsubjectstart) < qres(positionsubjectstart - 1) Then

                                    'this case add missing letters in the subject
                                    'same letter always match 
                                    'Between it and the query of previous sequences
                                    For b = regroup(positionsubjectstart) To mq
                                        ' Here the block lies wholly before the previous block's
                                        ' start. Its letters fill only the "-" slots from qres
                                        ' onward.
                                        If Mid(SSbjct(coun), ar, 1) = "-" Then
                                            Mid(SSbjct(coun), ar, 1) = Mid(s, b, 1)
                                        End If
                                        ar = ar + 1
                                    Next b
                                End If
                            Else
                                ' An opposite-orientation fragment is merged only when its letter
                                ' count exceeds min. go1 is never reset inside the handler, so at
                                ' most one such fragment is merged per click.
                                If Len(Mid(s, regroup(positionsubjectstart), mqstart(positionsubjectstart) - regroup(positionsubjectstart) + 1)) > min And go1 = False Then
                                    go1 = True
                                    If qresu1(positionsubjectstart - 1) < qres(positionsubjectstart) And Len(SSbjct(coun)) < qres(positionsubjectstart) Then
                                        subjde = qres(positionsubjectstart) - qresu1(positionsubjectstart - 1) - 1
                                        For y = 1 To subjde
                                            s2 = s2 & "-"
                                        Next y
                                        SSbjct(coun) += s2 & Mid(s, regroup(positionsubjectstart), mqstart(positionsubjectstart) - regroup(positionsubjectstart) + 1)
                                    ElseIf qresu1(positionsubjectstart - 1) < qres(positionsubjectstart) And Len(SSbjct(coun)) > qres(positionsubjectstart) Then
                                        SSbjct(coun) = SSbjct(coun).PadRight(qresu1(positionsubjectstart), "-"c)
                                        'this case will add missing letter or all same letters
                                        For b = regroup(positionsubjectstart) To mq
                                            If Mid(SSbjct(coun), ar, 1) = "-" Then
                                                Mid(SSbjct(coun), ar, 1) = Mid(s, b, 1)
                                            End If
                                            ar = ar + 1
                                        Next b
                                    ElseIf qres(positionsubjectstart) > qres(positionsubjectstart - 1) And qresu1(positionsubjectstart) > qresu1(positionsubjectstart - 1) And Len(SSbjct(coun)) > qresu1(positionsubjectstart - 1) Then
                                        ' This block starts and ends after the previous block but
                                        ' overlaps SSbjct, so it pads to this block's end and
                                        ' fills the dashes from qres.
                                        SSbjct(coun) = SSbjct(coun).PadRight(qresu1(positionsubjectstart), "-"c)
                                        For b = regroup(positionsubjectstart) To mq
                                            If Mid(SSbjct(coun), ar, 1) = "-" Then
                                                Mid(SSbjct(coun), ar, 1) = Mid(s, b, 1)
                                            End If
                                            ar = ar + 1
                                        Next b
                                    ElseIf qres(positionsubjectstart) < qres(positionsubjectstart - 1) And qresu1(positionsubjectstart) < qres(positionsubjectstart - 1) Then
                                        For b = regroup(positionsubjectstart) To mq
                                            If Mid(SSbjct(coun), ar, 1) = "-" Then
                                                Mid(SSbjct(coun), ar, 1) = Mid(s, b, 1)
                                            End If
                                            ar = ar + 1
                                        Next b
                                    ElseIf qres(positionsubjectstart) < qres(positionsubjectstart - 1) And qresu1(positionsubjectstart) > qres(positionsubjectstart - 1) Then
                                        ' The block starts before the previous block's start and
                                        ' runs into it. Only positions qres to the previous start
                                        ' minus 1 are filled, taking the subject letter at the
                                        ' same offset from regroup.
                                        For si = qres(positionsubjectstart) To qres(positionsubjectstart - 1) - 1
                                            If Mid(SSbjct(coun), si, 1) = "-" Then
                                                Mid(SSbjct(coun), si, 1) = Mid(s, regroup(positionsubjectstart) + si - qres(positionsubjectstart), 1)
                                            End If
                                        Next si
                                    ElseIf qres(positionsubjectstart) < qresu1(positionsubjectstart - 1) And qresu1(positionsubjectstart) > qresu1(positionsubjectstart - 1) Then
                                        ' Appends only the part beyond the previous end. Example:
                                        ' qres 50, previous end 60 and current end 80 start the
                                        ' copy at regroup + 11 (query position 61) and take 20
                                        ' letters.
                                        SSbjct(coun) += Mid(s, regroup(positionsubjectstart) + qresu1(positionsubjectstart - 1) + 1 - qres(positionsubjectstart), qresu1(positionsubjectstart) - qresu1(positionsubjectstart - 1))
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If Not EOF(1) Then
                        s = LineInput(1) ' advance in the file
                    End If
                    ' Clears per-line scratch values. The per-block arrays and go1 keep their
                    ' contents for the rest of the hit.
                    ar = 0 : mq = 0 : b = 0 : y = 0 : subjde = 0 : x = 0
                End While
                ' Stops reading the BLAST file once the selected hit's blocks are done.
                Exit While
            End If
        End While
        'here is for printing in a html file
        For ar = 1 To Len(reference) - Len(SSbjct(coun))
            sakh = sakh & "-"
        Next ar
        SSbjct(coun) = SSbjct(coun) & sakh
        ' Ruler line with one character per query position and "|" at every tenth.
        For si = 1 To Len(reference)
            If si Mod 10 <> 0 Then
                s32 = s32 & "_"
            Else
                s32 = s32 & "|"
            End If
        Next si
        ' Number labels for the ruler. sa counts the filler since the last label, and filler is
        ' skipped once filler plus the label's extra digits reach nine. This keeps each decade at
        ' ten characters. Example: "10" plus 8 underscores, then "20"; "100" plus 7 underscores,
        ' then "110".
        For si = 1 To Len(reference)
            If si Mod 10 = 0 Then
                s01 = CStr(si)
                s6 = s6 & s01
                sa = ""
            ElseIf (Math.Abs(Len(sa) + Len(si.ToString()) - 1)) >= 9 Then

            Else
                s6 = s6 & "_"
                sa = sa & "_"
            End If
        Next si
        ' Only the subject is upper-cased, so a lower-case query letter never counts as a match
        ' below.
        SSbjct(coun) = SSbjct(coun).ToUpper
        s13 = "<HTML><HEAD><TITLE>SINGLE ALIGNMENT</TITLE></HEAD><BODY>" : PrintLine(3, s13)
        s17 = "<BASEFONT NAME=""Courier"">" : PrintLine(3, s17)
        s11 = "<TABLE WIDTH=""2000"">" : PrintLine(3, s11)
        ' Each base becomes one cell in a fixed color: A blue, C red, T orange, G green, and a
        ' space as &nbsp.
        s6 = "<FONT COLOR=""Black""><TT>" & s6 & "<TT>" : s14 = "<FONT COLOR=""Blue""><TT>A<TT>" : s18 = "<FONT COLOR=""Red""><TT>C<TT>" : s15 = "<FONT COLOR=""Orange""><TT>T<TT>" : s16 = "<FONT COLOR=""Green""><TT>G<TT>" : s19 = "<FONT COLOR=""Black""><TT>&nbsp<TT>" : s0 = "<FONT COLOR=""Black""><BR>"
        PrintLine(3, s6) : PrintLine(3, s0) : PrintLine(3, s32) : PrintLine(3, s0)
        ' The query line is colored by base, and any other character is written in black.
        For positionsubjectstart = 1 To Len(reference)
            If Mid(reference, positionsubjectstart, 1) = "A" Then
                s7 = s7 & s14
            ElseIf Mid(reference, positionsubjectstart, 1) = "C" Then
                s7 = s7 & s18
            ElseIf Mid(reference, positionsubjectstart, 1) = "T" Then
                s7 = s7 & s15
            ElseIf Mid(reference, positionsubjectstart, 1) = "G" Then
                s7 = s7 & s16
            ElseIf Mid(reference, positionsubjectstart, 1) = " " Then
                s7 = s7 & s19
            Else
                s8 = Mid(reference, positionsubjectstart, 1)
                s9 = "<FONT COLOR=""Black"">" & s8
                s7 = s7 & s9
            End If
        Next positionsubjectstart

        PrintLine(3, s7) : PrintLine(3, s0) : s9 = ""
        ' A subject base gets its color only when it equals the query character at the same
        ' position. Mismatches, dashes and other characters are written in black.
        For positionsubjectstart = 1 To Len(SSbjct(coun))
            If Mid(SSbjct(coun), positionsubjectstart, 1) = Mid(reference, positionsubjectstart, 1) And Mid(SSbjct(coun), positionsubjectstart, 1) = "A" Then
                s10 = s10 & s14
            ElseIf Mid(SSbjct(coun), positionsubjectstart, 1) = Mid(reference, positionsubjectstart, 1) And Mid(SSbjct(coun), positionsubjectstart, 1) = "C" Then
                s10 = s10 & s18
            ElseIf Mid(SSbjct(coun), positionsubjectstart, 1) = Mid(reference, positionsubjectstart, 1) And Mid(SSbjct(coun), positionsubjectstart, 1) = "T" Then
                s10 = s10 & s15
            ElseIf Mid(SSbjct(coun), positionsubjectstart, 1) = Mid(reference, positionsubjectstart, 1) And Mid(SSbjct(coun), positionsubjectstart, 1) = "G" Then
                s10 = s10 & s16
            ElseIf Mid(SSbjct(coun), positionsubjectstart, 1) = " " Then
                s10 = s10 & s19
            Else
                s8 = Mid(SSbjct(coun), positionsubjectstart, 1)
                s9 = "<FONT COLOR=""Black"">" & s8
                s10 = s10 & s9
            End If
        Next positionsubjectstart
        PrintLine(3, s10) : PrintLine(3, s0) : s9 = ""
        s5 = "</BODY></HTML>" : PrintLine(3, s5)
        si = 0
        Do
            si = si + 1
        Loop While si <= 1000
        MessageBox.Show(" end of single lignment ", "Notification of alignment End", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
        ' Runs on every exit after the Try starts, including the early Exit Sub when a file cannot
        ' be opened.
        FileClose(1)
        FileClose(2)
        FileClose(3)
        End Try
    End Sub

    Private Sub sdisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sdisplay.Click
        Dim s As String
        Try
            ' Fills slist with each header line starting with ">", in file order. single1_Click
            ' relies on that order to find the selected hit.
            FileOpen(1, "\blast\test.out", OpenMode.Input)
            slist.Items.Clear()
            s = LineInput(1)
            While Not EOF(1)
                If Strings.Left(s, 1) = ">" Then

                    slist.Items.Add(s)
                End If
                ' The last line read is not tested before the loop ends, so a header on the final
                ' line of the file is not listed.
                If Not EOF(1) Then
                    s = LineInput(1) ' advance in the file
                End If
            End While
        Catch err As IOException
            MessageBox.Show("Error, file not found!!!")
        Finally
            FileClose(1)
        End Try

    End Sub

    Private Sub sBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sBrowse.Click
        MessageBox.Show("Right click to open the file", "Notification")
        Try
            ' The chosen file is opened and closed at once only when read-only is checked. No path
            ' is stored, so test is not changed here.
            Dim openDlg As New OpenFileDialog
            openDlg.ShowReadOnly = True
            If openDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                If openDlg.ReadOnlyChecked Then
                    openDlg.OpenFile().Close()
                End If
            End If
        Catch err As IOException
            MessageBox.Show("Sorry, file not found", "Warning")
        End Try
    End Sub

End Class
