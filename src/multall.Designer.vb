Partial Class multall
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

    Friend WithEvents lselect As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SSTART As System.Windows.Forms.TextBox
    Friend WithEvents pend As System.Windows.Forms.Button
    Friend WithEvents GDisplayB As System.Windows.Forms.Button
    Friend WithEvents next1 As System.Windows.Forms.Button
    Friend WithEvents Browse As System.Windows.Forms.Button
    Friend WithEvents Display_l As System.Windows.Forms.Button
    Friend WithEvents list As System.Windows.Forms.ListBox
    Friend WithEvents min_p As System.Windows.Forms.TextBox
    Friend WithEvents minp As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents sim_l As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents siml As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents MSA As System.Windows.Forms.Button
    Friend WithEvents ClearB As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents groups As System.Windows.Forms.Button
    Friend WithEvents parameters As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MSA = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.ClearB = New System.Windows.Forms.Button
        Me.GDisplayB = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.groups = New System.Windows.Forms.Button
        Me.parameters = New System.Windows.Forms.Label
        Me.siml = New System.Windows.Forms.Label
        Me.sim_l = New System.Windows.Forms.TextBox
        Me.minp = New System.Windows.Forms.Label
        Me.min_p = New System.Windows.Forms.TextBox
        Me.list = New System.Windows.Forms.ListBox
        Me.Display_l = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Browse = New System.Windows.Forms.Button
        Me.next1 = New System.Windows.Forms.Button
        Me.pend = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.SSTART = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.lselect = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'MSA
        '
        Me.MSA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MSA.Location = New System.Drawing.Point(304, 512)
        Me.MSA.Name = "MSA"
        Me.MSA.Size = New System.Drawing.Size(104, 40)
        Me.MSA.TabIndex = 0
        Me.MSA.Text = "MSA"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(664, 144)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(40, 20)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = ""
        '
        'ClearB
        '
        Me.ClearB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ClearB.Location = New System.Drawing.Point(448, 304)
        Me.ClearB.Name = "ClearB"
        Me.ClearB.Size = New System.Drawing.Size(136, 40)
        Me.ClearB.TabIndex = 4
        Me.ClearB.Text = "Clear List"
        '
        'GDisplayB
        '
        Me.GDisplayB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GDisplayB.Location = New System.Drawing.Point(440, 400)
        Me.GDisplayB.Name = "GDisplayB"
        Me.GDisplayB.Size = New System.Drawing.Size(144, 40)
        Me.GDisplayB.TabIndex = 6
        Me.GDisplayB.Text = "Global"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 16)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Est SectionLlength!!"
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(184, 80)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(56, 22)
        Me.TextBox2.TabIndex = 13
        Me.TextBox2.Text = ""
        '
        'groups
        '
        Me.groups.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.groups.Location = New System.Drawing.Point(456, 512)
        Me.groups.Name = "groups"
        Me.groups.Size = New System.Drawing.Size(104, 40)
        Me.groups.TabIndex = 14
        Me.groups.Text = "group"
        '
        'parameters
        '
        Me.parameters.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.parameters.Location = New System.Drawing.Point(0, 24)
        Me.parameters.Name = "parameters"
        Me.parameters.Size = New System.Drawing.Size(344, 32)
        Me.parameters.TabIndex = 19
        Me.parameters.Text = "Enter The Following parameters for multiple alignment:"
        '
        'siml
        '
        Me.siml.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.siml.Location = New System.Drawing.Point(16, 136)
        Me.siml.Name = "siml"
        Me.siml.Size = New System.Drawing.Size(144, 24)
        Me.siml.TabIndex = 20
        Me.siml.Text = "Similarity Limit"
        '
        'sim_l
        '
        Me.sim_l.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sim_l.Location = New System.Drawing.Point(184, 136)
        Me.sim_l.Name = "sim_l"
        Me.sim_l.Size = New System.Drawing.Size(56, 22)
        Me.sim_l.TabIndex = 21
        Me.sim_l.Text = ""
        '
        'minp
        '
        Me.minp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.minp.Location = New System.Drawing.Point(16, 232)
        Me.minp.Name = "minp"
        Me.minp.Size = New System.Drawing.Size(160, 40)
        Me.minp.TabIndex = 22
        Me.minp.Text = "Minimum Percent Length"
        '
        'min_p
        '
        Me.min_p.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.min_p.Location = New System.Drawing.Point(184, 232)
        Me.min_p.Name = "min_p"
        Me.min_p.Size = New System.Drawing.Size(56, 22)
        Me.min_p.TabIndex = 23
        Me.min_p.Text = ""
        '
        'list
        '
        Me.list.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.list.HorizontalScrollbar = True
        Me.list.ItemHeight = 16
        Me.list.Location = New System.Drawing.Point(336, 64)
        Me.list.Name = "list"
        Me.list.ScrollAlwaysVisible = True
        Me.list.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.list.Size = New System.Drawing.Size(304, 180)
        Me.list.TabIndex = 24
        '
        'Display_l
        '
        Me.Display_l.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Display_l.Location = New System.Drawing.Point(448, 256)
        Me.Display_l.Name = "Display_l"
        Me.Display_l.Size = New System.Drawing.Size(136, 40)
        Me.Display_l.TabIndex = 25
        Me.Display_l.Text = "Display Headers"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 184)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(280, 24)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Enter the following parameters for grouping:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(424, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 24)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Genes Headers"
        '
        'Browse
        '
        Me.Browse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Browse.Location = New System.Drawing.Point(448, 352)
        Me.Browse.Name = "Browse"
        Me.Browse.Size = New System.Drawing.Size(136, 40)
        Me.Browse.TabIndex = 28
        Me.Browse.Text = "Browse Files"
        '
        'next1
        '
        Me.next1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.next1.Location = New System.Drawing.Point(96, 480)
        Me.next1.Name = "next1"
        Me.next1.Size = New System.Drawing.Size(80, 40)
        Me.next1.TabIndex = 29
        Me.next1.Text = "Next"
        '
        'pend
        '
        Me.pend.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pend.Location = New System.Drawing.Point(8, 480)
        Me.pend.Name = "pend"
        Me.pend.Size = New System.Drawing.Size(80, 40)
        Me.pend.TabIndex = 30
        Me.pend.Text = "End"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 288)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(136, 24)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "Significant Start"
        '
        'SSTART
        '
        Me.SSTART.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTART.Location = New System.Drawing.Point(184, 288)
        Me.SSTART.Name = "SSTART"
        Me.SSTART.Size = New System.Drawing.Size(56, 22)
        Me.SSTART.TabIndex = 32
        Me.SSTART.Text = ""
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(416, 520)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 16)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "----->"
        '
        'lselect
        '
        Me.lselect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lselect.Location = New System.Drawing.Point(656, 88)
        Me.lselect.Name = "lselect"
        Me.lselect.Size = New System.Drawing.Size(88, 32)
        Me.lselect.TabIndex = 34
        Me.lselect.Text = "Select All"
        '
        'multall
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(752, 578)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lselect, Me.Label5, Me.SSTART, Me.Label4, Me.pend, Me.next1, Me.Browse, Me.Label3, Me.Label2, Me.Display_l, Me.list, Me.min_p, Me.minp, Me.sim_l, Me.siml, Me.parameters, Me.groups, Me.TextBox2, Me.Label1, Me.GDisplayB, Me.ClearB, Me.TextBox1, Me.MSA})
        Me.Name = "multall"
        Me.Text = "multiple_allignment"
        Me.ResumeLayout(False)

    End Sub

End Class
