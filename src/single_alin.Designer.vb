<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class single_alin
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
    Friend WithEvents sBrowse As System.Windows.Forms.Button
    Friend WithEvents slist As System.Windows.Forms.CheckedListBox
    Friend WithEvents single1 As System.Windows.Forms.Button
    Friend WithEvents sdisplay As System.Windows.Forms.Button
    Friend WithEvents finish As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.slist = New System.Windows.Forms.CheckedListBox
        Me.single1 = New System.Windows.Forms.Button
        Me.finish = New System.Windows.Forms.Button
        Me.sdisplay = New System.Windows.Forms.Button
        Me.sBrowse = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'slist
        '
        Me.slist.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.slist.Location = New System.Drawing.Point(96, 32)
        Me.slist.Name = "slist"
        Me.slist.Size = New System.Drawing.Size(312, 191)
        Me.slist.TabIndex = 0
        '
        'single1
        '
        Me.single1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.single1.Location = New System.Drawing.Point(256, 248)
        Me.single1.Name = "single1"
        Me.single1.Size = New System.Drawing.Size(152, 56)
        Me.single1.TabIndex = 1
        Me.single1.Text = "Single Alignment"
        '
        'finish
        '
        Me.finish.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.finish.Location = New System.Drawing.Point(256, 328)
        Me.finish.Name = "finish"
        Me.finish.Size = New System.Drawing.Size(152, 56)
        Me.finish.TabIndex = 2
        Me.finish.Text = "End"
        '
        'sdisplay
        '
        Me.sdisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sdisplay.Location = New System.Drawing.Point(96, 256)
        Me.sdisplay.Name = "sdisplay"
        Me.sdisplay.Size = New System.Drawing.Size(136, 48)
        Me.sdisplay.TabIndex = 3
        Me.sdisplay.Text = "display"
        '
        'sBrowse
        '
        Me.sBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sBrowse.Location = New System.Drawing.Point(96, 328)
        Me.sBrowse.Name = "sBrowse"
        Me.sBrowse.Size = New System.Drawing.Size(136, 56)
        Me.sBrowse.TabIndex = 4
        Me.sBrowse.Text = "Browse files"
        '
        'single_alin
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(520, 430)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.sBrowse, Me.sdisplay, Me.finish, Me.single1, Me.slist})
        Me.Name = "single_alin"
        Me.Text = "single_alin"
        Me.ResumeLayout(False)

    End Sub

End Class
