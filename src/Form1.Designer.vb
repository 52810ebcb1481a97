Partial Class Form1
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnGetSource As System.Windows.Forms.Button
    Friend WithEvents txtPageSource As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txteMail As System.Windows.Forms.TextBox
    Friend WithEvents lblConfigure As System.Windows.Forms.LinkLabel
    Friend WithEvents Timer1 As System.Timers.Timer
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lnkAbout As System.Windows.Forms.LinkLabel
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.btnGetSource = New System.Windows.Forms.Button
        Me.txtPageSource = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.txteMail = New System.Windows.Forms.TextBox
        Me.lblConfigure = New System.Windows.Forms.LinkLabel
        Me.Timer1 = New System.Timers.Timer
        Me.lblTime = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lnkAbout = New System.Windows.Forms.LinkLabel
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnGetSource
        '
        Me.btnGetSource.BackColor = System.Drawing.Color.Transparent
        Me.btnGetSource.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGetSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGetSource.ForeColor = System.Drawing.Color.Transparent
        Me.btnGetSource.Image = CType(resources.GetObject("btnGetSource.Image"), System.Drawing.Image)
        Me.btnGetSource.Location = New System.Drawing.Point(16, 10)
        Me.btnGetSource.Name = "btnGetSource"
        Me.btnGetSource.Size = New System.Drawing.Size(75, 23)
        Me.btnGetSource.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnGetSource, "GETS PUBLIC IP")
        Me.btnGetSource.UseVisualStyleBackColor = False
        '
        'txtPageSource
        '
        Me.txtPageSource.ForeColor = System.Drawing.Color.Black
        Me.txtPageSource.Location = New System.Drawing.Point(104, 13)
        Me.txtPageSource.Name = "txtPageSource"
        Me.txtPageSource.ReadOnly = True
        Me.txtPageSource.Size = New System.Drawing.Size(224, 20)
        Me.txtPageSource.TabIndex = 3
        Me.txtPageSource.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPageSource.WordWrap = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.ForeColor = System.Drawing.Color.Transparent
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(16, 33)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.Button1, "SENDS INSTANT EMAIL ")
        Me.Button1.UseVisualStyleBackColor = False
        '
        'txteMail
        '
        Me.txteMail.Location = New System.Drawing.Point(112, 32)
        Me.txteMail.Name = "txteMail"
        Me.txteMail.Size = New System.Drawing.Size(216, 20)
        Me.txteMail.TabIndex = 5
        Me.txteMail.Visible = False
        '
        'lblConfigure
        '
        Me.lblConfigure.ActiveLinkColor = System.Drawing.Color.Transparent
        Me.lblConfigure.BackColor = System.Drawing.Color.Transparent
        Me.lblConfigure.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblConfigure.Image = CType(resources.GetObject("lblConfigure.Image"), System.Drawing.Image)
        Me.lblConfigure.LinkColor = System.Drawing.Color.Transparent
        Me.lblConfigure.Location = New System.Drawing.Point(17, 58)
        Me.lblConfigure.Name = "lblConfigure"
        Me.lblConfigure.Size = New System.Drawing.Size(71, 23)
        Me.lblConfigure.TabIndex = 6
        Me.lblConfigure.TabStop = True
        Me.lblConfigure.Text = "XXXXXXXXXXXXXXXXXXX"
        Me.lblConfigure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblConfigure, "CONFIGURE SETTINGS")
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        Me.Timer1.SynchronizingObject = Me
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTime.ForeColor = System.Drawing.Color.Blue
        Me.lblTime.Location = New System.Drawing.Point(208, 38)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(0, 13)
        Me.lblTime.TabIndex = 7
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(344, 80)
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(104, 33)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(224, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 9
        Me.PictureBox2.TabStop = False
        '
        'lnkAbout
        '
        Me.lnkAbout.AutoSize = True
        Me.lnkAbout.BackColor = System.Drawing.Color.Transparent
        Me.lnkAbout.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkAbout.Location = New System.Drawing.Point(288, 40)
        Me.lnkAbout.Name = "lnkAbout"
        Me.lnkAbout.Size = New System.Drawing.Size(35, 13)
        Me.lnkAbout.TabIndex = 10
        Me.lnkAbout.TabStop = True
        Me.lnkAbout.Text = "About"
        Me.lnkAbout.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lnkAbout, "About and Help")
        Me.lnkAbout.UseMnemonic = False
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "eMailMyIP"
        Me.NotifyIcon1.Visible = True
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(342, 84)
        Me.Controls.Add(Me.lnkAbout)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.lblConfigure)
        Me.Controls.Add(Me.txteMail)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtPageSource)
        Me.Controls.Add(Me.btnGetSource)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Opacity = 0.8
        Me.ShowInTaskbar = False
        Me.Text = "eMailMyIP 3.0"
        Me.TopMost = True
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
