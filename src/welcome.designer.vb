<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class welcome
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

    Friend WithEvents hello As System.Windows.Forms.PictureBox
    Friend WithEvents passwd As System.Windows.Forms.TextBox
    Friend WithEvents pass As System.Windows.Forms.Label
    Friend WithEvents gene As System.Windows.Forms.PictureBox
    Friend WithEvents Enter_p As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.hello = New System.Windows.Forms.PictureBox
        Me.gene = New System.Windows.Forms.PictureBox
        Me.passwd = New System.Windows.Forms.TextBox
        Me.pass = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Enter_p = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'hello
        '
        Me.hello.Location = New System.Drawing.Point(16, 16)
        Me.hello.Name = "hello"
        Me.hello.Size = New System.Drawing.Size(200, 120)
        Me.hello.TabIndex = 0
        Me.hello.TabStop = False
        '
        'gene
        '
        Me.gene.Location = New System.Drawing.Point(232, 16)
        Me.gene.Name = "gene"
        Me.gene.Size = New System.Drawing.Size(200, 120)
        Me.gene.TabIndex = 1
        Me.gene.TabStop = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 152)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(416, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Welcome"
        '
        'pass
        '
        Me.pass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pass.Location = New System.Drawing.Point(16, 192)
        Me.pass.Name = "pass"
        Me.pass.Size = New System.Drawing.Size(88, 24)
        Me.pass.TabIndex = 3
        Me.pass.Text = "Password"
        '
        'passwd
        '
        Me.passwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.passwd.Location = New System.Drawing.Point(112, 192)
        Me.passwd.Name = "passwd"
        Me.passwd.Size = New System.Drawing.Size(120, 22)
        Me.passwd.TabIndex = 4
        Me.passwd.Text = ""
        '
        'Enter_p
        '
        Me.Enter_p.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Enter_p.Location = New System.Drawing.Point(248, 184)
        Me.Enter_p.Name = "Enter_p"
        Me.Enter_p.Size = New System.Drawing.Size(80, 40)
        Me.Enter_p.TabIndex = 5
        Me.Enter_p.Text = "Enter"
        '
        'welcome
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(448, 248)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Enter_p, Me.passwd, Me.pass, Me.Label1, Me.gene, Me.hello})
        Me.Name = "welcome"
        Me.Text = "welcome"
        Me.ResumeLayout(False)

    End Sub

End Class
