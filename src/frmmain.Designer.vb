Partial Class frmmain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents LocalDB As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PValue As System.Windows.Forms.ComboBox
    Friend WithEvents EV As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents EValue As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents format As System.Windows.Forms.Button
    Friend WithEvents BlastB As System.Windows.Forms.Button
    Friend WithEvents Query As System.Windows.Forms.TextBox
    Friend WithEvents MultAllB As System.Windows.Forms.Button
    Friend WithEvents mBrowse As System.Windows.Forms.Button
    Friend WithEvents QFile As System.Windows.Forms.TextBox
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents ImportB As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ImportB = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.QFile = New System.Windows.Forms.TextBox
        Me.Query = New System.Windows.Forms.TextBox
        Me.MultAllB = New System.Windows.Forms.Button
        Me.BlastB = New System.Windows.Forms.Button
        Me.EValue = New System.Windows.Forms.TextBox
        Me.EV = New System.Windows.Forms.Label
        Me.PValue = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.LocalDB = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.format = New System.Windows.Forms.Button
        Me.mBrowse = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ImportB
        '
        Me.ImportB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ImportB.Location = New System.Drawing.Point(520, 304)
        Me.ImportB.Name = "ImportB"
        Me.ImportB.Size = New System.Drawing.Size(80, 48)
        Me.ImportB.TabIndex = 0
        Me.ImportB.Text = "Import"
        '
        'Command2
        '
        Me.Command2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.Location = New System.Drawing.Point(424, 304)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(80, 48)
        Me.Command2.TabIndex = 1
        Me.Command2.Text = "Reset"
        '
        'QFile
        '
        Me.QFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QFile.Location = New System.Drawing.Point(8, 304)
        Me.QFile.Name = "QFile"
        Me.QFile.Size = New System.Drawing.Size(208, 22)
        Me.QFile.TabIndex = 2
        Me.QFile.Text = "c:\blast\livin.txt"
        '
        'Query
        '
        Me.Query.Location = New System.Drawing.Point(232, 48)
        Me.Query.Multiline = True
        Me.Query.Name = "Query"
        Me.Query.Size = New System.Drawing.Size(440, 240)
        Me.Query.TabIndex = 3
        Me.Query.Text = ""
        '
        'MultAllB
        '
        Me.MultAllB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MultAllB.Location = New System.Drawing.Point(344, 400)
        Me.MultAllB.Name = "MultAllB"
        Me.MultAllB.Size = New System.Drawing.Size(72, 40)
        Me.MultAllB.TabIndex = 4
        Me.MultAllB.Text = "Multall"
        '
        'BlastB
        '
        Me.BlastB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BlastB.Location = New System.Drawing.Point(424, 400)
        Me.BlastB.Name = "BlastB"
        Me.BlastB.Size = New System.Drawing.Size(80, 40)
        Me.BlastB.TabIndex = 18
        Me.BlastB.Text = "BLAST"
        '
        'EValue
        '
        Me.EValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EValue.Location = New System.Drawing.Point(24, 224)
        Me.EValue.Name = "EValue"
        Me.EValue.Size = New System.Drawing.Size(112, 22)
        Me.EValue.TabIndex = 24
        Me.EValue.Text = "10.0"
        '
        'EV
        '
        Me.EV.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EV.Location = New System.Drawing.Point(24, 184)
        Me.EV.Name = "EV"
        Me.EV.Size = New System.Drawing.Size(120, 24)
        Me.EV.TabIndex = 23
        Me.EV.Text = "Expectation Value"
        '
        'PValue
        '
        Me.PValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PValue.Items.AddRange(New Object() {"blastp", "blastn", "blastx", "tblastn", "tblastx"})
        Me.PValue.Location = New System.Drawing.Point(24, 152)
        Me.PValue.Name = "PValue"
        Me.PValue.Size = New System.Drawing.Size(120, 24)
        Me.PValue.TabIndex = 22
        Me.PValue.Text = "blastn"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 24)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "P-Value"
        '
        'LocalDB
        '
        Me.LocalDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocalDB.Location = New System.Drawing.Point(16, 80)
        Me.LocalDB.Name = "LocalDB"
        Me.LocalDB.Size = New System.Drawing.Size(200, 22)
        Me.LocalDB.TabIndex = 20
        Me.LocalDB.Text = "c:\blast\data.txt"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(32, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 24)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "localdb"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 264)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(208, 32)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Enter fasta format  gene"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(400, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 32)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Query Gene"
        '
        'format
        '
        Me.format.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.format.Location = New System.Drawing.Point(520, 400)
        Me.format.Name = "format"
        Me.format.Size = New System.Drawing.Size(80, 40)
        Me.format.TabIndex = 27
        Me.format.Text = "Formatdb"
        '
        'mBrowse
        '
        Me.mBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mBrowse.Location = New System.Drawing.Point(328, 304)
        Me.mBrowse.Name = "mBrowse"
        Me.mBrowse.Size = New System.Drawing.Size(80, 48)
        Me.mBrowse.TabIndex = 28
        Me.mBrowse.Text = "Browse"
        '
        'frmmain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(720, 454)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.mBrowse, Me.format, Me.Label4, Me.Label1, Me.EValue, Me.EV, Me.PValue, Me.Label2, Me.LocalDB, Me.Label3, Me.BlastB, Me.MultAllB, Me.Query, Me.QFile, Me.Command2, Me.ImportB})
        Me.Name = "frmmain"
        Me.Text = "main"
        Me.ResumeLayout(False)

    End Sub

End Class
