Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents RBShutDown As System.Windows.Forms.RadioButton
    Friend WithEvents RBrestart As System.Windows.Forms.RadioButton
    Friend WithEvents RBlogoff As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BtnSet As System.Windows.Forms.Button
    Friend WithEvents BtnPause As System.Windows.Forms.Button
    Friend WithEvents BtnStop As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents HH As System.Windows.Forms.NumericUpDown
    Friend WithEvents MM As System.Windows.Forms.NumericUpDown
    Friend WithEvents SS As System.Windows.Forms.NumericUpDown
    Friend WithEvents SysTrayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents SysTrayContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MIopen As System.Windows.Forms.MenuItem
    Friend WithEvents MIPause As System.Windows.Forms.MenuItem
    Friend WithEvents MIexit As System.Windows.Forms.MenuItem
    Friend WithEvents MiSeparator1 As System.Windows.Forms.MenuItem
    Friend WithEvents MIstop As System.Windows.Forms.MenuItem
    Friend WithEvents MIabout As System.Windows.Forms.MenuItem
    Friend WithEvents MIsp1 As System.Windows.Forms.MenuItem
    Friend WithEvents LinkAbout As System.Windows.Forms.LinkLabel

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.RBShutDown = New System.Windows.Forms.RadioButton
        Me.RBrestart = New System.Windows.Forms.RadioButton
        Me.RBlogoff = New System.Windows.Forms.RadioButton
        Me.BtnSet = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.BtnPause = New System.Windows.Forms.Button
        Me.BtnStop = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.HH = New System.Windows.Forms.NumericUpDown
        Me.MM = New System.Windows.Forms.NumericUpDown
        Me.SS = New System.Windows.Forms.NumericUpDown
        Me.SysTrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.SysTrayContextMenu = New System.Windows.Forms.ContextMenu
        Me.MIabout = New System.Windows.Forms.MenuItem
        Me.MIsp1 = New System.Windows.Forms.MenuItem
        Me.MIopen = New System.Windows.Forms.MenuItem
        Me.MIPause = New System.Windows.Forms.MenuItem
        Me.MIstop = New System.Windows.Forms.MenuItem
        Me.MiSeparator1 = New System.Windows.Forms.MenuItem
        Me.MIexit = New System.Windows.Forms.MenuItem
        Me.LinkAbout = New System.Windows.Forms.LinkLabel
        CType(Me.HH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RBShutDown
        '
        Me.RBShutDown.BackColor = System.Drawing.Color.Transparent
        Me.RBShutDown.Checked = True
        Me.RBShutDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBShutDown.Location = New System.Drawing.Point(24, 80)
        Me.RBShutDown.Name = "RBShutDown"
        Me.RBShutDown.TabIndex = 0
        Me.RBShutDown.TabStop = True
        Me.RBShutDown.Text = "Shut Down"
        '
        'RBrestart
        '
        Me.RBrestart.BackColor = System.Drawing.Color.Transparent
        Me.RBrestart.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBrestart.Location = New System.Drawing.Point(24, 104)
        Me.RBrestart.Name = "RBrestart"
        Me.RBrestart.TabIndex = 1
        Me.RBrestart.Text = "Restart"
        '
        'RBlogoff
        '
        Me.RBlogoff.BackColor = System.Drawing.Color.Transparent
        Me.RBlogoff.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RBlogoff.Location = New System.Drawing.Point(24, 128)
        Me.RBlogoff.Name = "RBlogoff"
        Me.RBlogoff.TabIndex = 2
        Me.RBlogoff.Text = "Log Off"
        '
        'BtnSet
        '
        Me.BtnSet.BackColor = System.Drawing.Color.Transparent
        Me.BtnSet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSet.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.BtnSet.Location = New System.Drawing.Point(24, 168)
        Me.BtnSet.Name = "BtnSet"
        Me.BtnSet.Size = New System.Drawing.Size(88, 24)
        Me.BtnSet.TabIndex = 6
        Me.BtnSet.Text = "SET"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(176, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(8, 24)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = ":"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(232, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(8, 24)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = ":"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnPause
        '
        Me.BtnPause.BackColor = System.Drawing.Color.Transparent
        Me.BtnPause.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnPause.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.BtnPause.Location = New System.Drawing.Point(112, 168)
        Me.BtnPause.Name = "BtnPause"
        Me.BtnPause.Size = New System.Drawing.Size(88, 24)
        Me.BtnPause.TabIndex = 7
        Me.BtnPause.Text = "PAUSE"
        '
        'BtnStop
        '
        Me.BtnStop.BackColor = System.Drawing.Color.Transparent
        Me.BtnStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnStop.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.BtnStop.Location = New System.Drawing.Point(200, 168)
        Me.BtnStop.Name = "BtnStop"
        Me.BtnStop.Size = New System.Drawing.Size(88, 24)
        Me.BtnStop.TabIndex = 8
        Me.BtnStop.Text = "STOP"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'HH
        '
        Me.HH.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HH.Location = New System.Drawing.Point(128, 96)
        Me.HH.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.HH.Name = "HH"
        Me.HH.Size = New System.Drawing.Size(50, 38)
        Me.HH.TabIndex = 3
        Me.HH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MM
        '
        Me.MM.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MM.ForeColor = System.Drawing.Color.Blue
        Me.MM.Location = New System.Drawing.Point(184, 96)
        Me.MM.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.MM.Name = "MM"
        Me.MM.Size = New System.Drawing.Size(50, 38)
        Me.MM.TabIndex = 4
        Me.MM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SS
        '
        Me.SS.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SS.ForeColor = System.Drawing.Color.Red
        Me.SS.Location = New System.Drawing.Point(240, 96)
        Me.SS.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.SS.Name = "SS"
        Me.SS.Size = New System.Drawing.Size(50, 38)
        Me.SS.TabIndex = 5
        Me.SS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SS.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'SysTrayIcon
        '
        Me.SysTrayIcon.ContextMenu = Me.SysTrayContextMenu
        Me.SysTrayIcon.Icon = CType(resources.GetObject("SysTrayIcon.Icon"), System.Drawing.Icon)
        Me.SysTrayIcon.Text = "Status:"
        '
        'SysTrayContextMenu
        '
        Me.SysTrayContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MIabout, Me.MIsp1, Me.MIopen, Me.MIPause, Me.MIstop, Me.MiSeparator1, Me.MIexit})
        '
        'MIabout
        '
        Me.MIabout.Index = 0
        Me.MIabout.Text = "About"
        '
        'MIsp1
        '
        Me.MIsp1.Index = 1
        Me.MIsp1.Text = "-"
        '
        'MIopen
        '
        Me.MIopen.Index = 2
        Me.MIopen.Text = "Open"
        '
        'MIPause
        '
        Me.MIPause.Index = 3
        Me.MIPause.Text = "Pause"
        '
        'MIstop
        '
        Me.MIstop.Index = 4
        Me.MIstop.Text = "Stop"
        '
        'MiSeparator1
        '
        Me.MiSeparator1.Index = 5
        Me.MiSeparator1.Text = "-"
        '
        'MIexit
        '
        Me.MIexit.Index = 6
        Me.MIexit.Text = "Exit"
        '
        'LinkAbout
        '
        Me.LinkAbout.BackColor = System.Drawing.Color.Transparent
        Me.LinkAbout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkAbout.Location = New System.Drawing.Point(272, 48)
        Me.LinkAbout.Name = "LinkAbout"
        Me.LinkAbout.Size = New System.Drawing.Size(40, 24)
        Me.LinkAbout.TabIndex = 11
        Me.LinkAbout.TabStop = True
        Me.LinkAbout.Text = "About"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(312, 200)
        Me.Controls.Add(Me.LinkAbout)
        Me.Controls.Add(Me.SS)
        Me.Controls.Add(Me.MM)
        Me.Controls.Add(Me.HH)
        Me.Controls.Add(Me.BtnStop)
        Me.Controls.Add(Me.BtnPause)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BtnSet)
        Me.Controls.Add(Me.RBlogoff)
        Me.Controls.Add(Me.RBrestart)
        Me.Controls.Add(Me.RBShutDown)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BelmeLio PC Timer"
        Me.TopMost = True
        CType(Me.HH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
