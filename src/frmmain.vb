Imports System.IO

Partial Public Class frmmain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' One instance is shared, so reopening shows its earlier state.
    ''' </summary>
    Dim fr1 As New multall
    Public test_f As String

    Private Function QuoteArg(ByVal value As String) As String
        ' Embedded double quotes are removed, not escaped, so the whole path stays one
        ' argument: C:\my db\a"b.txt becomes "C:\my db\ab.txt".
        Return """" & value.Replace("""", "") & """"
    End Function

    Private Sub ImportB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportB.Click

        Dim tempLine, SaveF As String
        test_f = QFile.Text
        SaveF = ""

        ' An empty file makes LineInput throw EndOfStreamException, an IOException, so it also
        ' reports file not found.
        Try
            FileOpen(1, test_f, OpenMode.Input)
            tempLine = LineInput(1)

            ' Only the FASTA header line keeps its line break; later sequence lines are joined
            ' with no separator so the sequence shows as one unbroken string.
            SaveF &= tempLine & vbCrLf
            While Not EOF(1)
                tempLine = LineInput(1)
                SaveF &= tempLine
            End While
            Query.Text = SaveF
        Catch e1 As IOException
            MessageBox.Show("Error, file not found!!!")
        Finally
            FileClose(1)
        End Try

    End Sub

    Private Sub MultAllB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultAllB.Click

        Form.ActiveForm.Hide()
        fr1.test = QFile.Text

        fr1.Visible = True

    End Sub

    Private Sub BlastB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlastB.Click
        MessageBox.Show("Are you sure that you enterend BLAST parameters", "Notification")
        Dim ss$
        Try

            ' Paths starting with a slash or backslash resolve from the root of the current drive.
            ' -F F turns off low-complexity filtering; -e passes the Expectation Value.
            ss = """/blast/blastall"" -p " + PValue.SelectedItem + " -d " + QuoteArg(LocalDB.Text) + " -i " + QuoteArg(QFile.Text) + " -o " + "\blast\test.out" + " -F F -e " + EValue.Text
            ' Shell returns without waiting, so test.out may be incomplete right after this
            ' call.
            Shell(ss, AppWinStyle.NormalFocus)

        Catch e1 As IOException
            MessageBox.Show("file not found", "warning")

        End Try
    End Sub

    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        Query.Text = ""
    End Sub

    Private Sub format_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles format.Click
        Try
            ' -p F formats a nucleotide database; -o T parses sequence IDs.
            Dim filePath$ = """/blast/formatdb"" -i " & QuoteArg(LocalDB.Text) & " -p F -o T"

            Shell(filePath$, AppWinStyle.NormalFocus)
        Catch e1 As IOException
            MessageBox.Show("file not found", "warning")
        End Try

    End Sub

    Private Sub mBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mBrowse.Click
        MessageBox.Show("Right click to open the file", "Notification")

        'Start a Try block
        Try
            'Show the dialog with the read-only option. If the user clicks the OK button
            'and has checked read-only, the selected file is opened.
            Dim openDlg As New OpenFileDialog()
            openDlg.ShowReadOnly = True
            If openDlg.ShowDialog() = DialogResult.OK Then
                If openDlg.ReadOnlyChecked Then
                    Dim fs As System.IO.FileStream = openDlg.OpenFile()
                    fs.Close()
                End If
            End If
        Catch e1 As IOException
            'If the file is not found, then a message box is displayed
            MessageBox.Show("Sorry, file not found", "Warning")
        End Try
    End Sub
End Class
