Partial Class about
    Inherits System.Windows.Forms.Form

    Friend WithEvents LblProgram As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LblProgram = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LblProgram
        '
        Me.LblProgram.Location = New System.Drawing.Point(16, 16)
        Me.LblProgram.Name = "LblProgram"
        Me.LblProgram.Size = New System.Drawing.Size(200, 24)
        Me.LblProgram.TabIndex = 0
        '
        'about
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(232, 56)
        Me.Controls.Add(Me.LblProgram)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "about"
        Me.Text = "About"
        Me.ResumeLayout(False)

    End Sub

End Class
