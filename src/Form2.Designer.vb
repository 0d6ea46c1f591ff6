<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'Form reemmette il dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnRecOn = New System.Windows.Forms.PictureBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.pnlVideo = New System.Windows.Forms.Panel
        Me.lblInstruction = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lstDevices = New System.Windows.Forms.ListBox
        Me.btnStart = New System.Windows.Forms.LinkLabel
        Me.btnStop = New System.Windows.Forms.LinkLabel
        Me.btnBroadcast = New System.Windows.Forms.LinkLabel
        Me.picCapture = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ApriProgrammaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StopAllarmeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.timerStop = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.btnRecOn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVideo.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.picCapture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Controls.Add(Me.btnRecOn)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(479, 28)
        Me.Panel1.TabIndex = 0
        '
        'btnRecOn
        '
        Me.btnRecOn.BackColor = System.Drawing.Color.Transparent
        Me.btnRecOn.Image = CType(resources.GetObject("btnRecOn.Image"), System.Drawing.Image)
        Me.btnRecOn.Location = New System.Drawing.Point(244, 5)
        Me.btnRecOn.Name = "btnRecOn"
        Me.btnRecOn.Size = New System.Drawing.Size(21, 17)
        Me.btnRecOn.TabIndex = 16
        Me.btnRecOn.TabStop = False
        Me.btnRecOn.Visible = False
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Panel5.Location = New System.Drawing.Point(441, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(26, 26)
        Me.Panel5.TabIndex = 15
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = CType(resources.GetObject("Panel2.BackgroundImage"), System.Drawing.Image)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 208)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(479, 32)
        Me.Panel2.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 28)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(19, 180)
        Me.Panel3.TabIndex = 2
        '
        'Panel4
        '
        Me.Panel4.BackgroundImage = CType(resources.GetObject("Panel4.BackgroundImage"), System.Drawing.Image)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(449, 28)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(30, 180)
        Me.Panel4.TabIndex = 3
        '
        'pnlVideo
        '
        Me.pnlVideo.BackColor = System.Drawing.Color.Black
        Me.pnlVideo.Controls.Add(Me.lblInstruction)
        Me.pnlVideo.Controls.Add(Me.GroupBox1)
        Me.pnlVideo.Controls.Add(Me.btnStop)
        Me.pnlVideo.Controls.Add(Me.btnBroadcast)
        Me.pnlVideo.Controls.Add(Me.picCapture)
        Me.pnlVideo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVideo.Location = New System.Drawing.Point(19, 28)
        Me.pnlVideo.Name = "pnlVideo"
        Me.pnlVideo.Size = New System.Drawing.Size(430, 180)
        Me.pnlVideo.TabIndex = 4
        '
        'lblInstruction
        '
        Me.lblInstruction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstruction.ForeColor = System.Drawing.Color.White
        Me.lblInstruction.Location = New System.Drawing.Point(19, 21)
        Me.lblInstruction.Name = "lblInstruction"
        Me.lblInstruction.Size = New System.Drawing.Size(198, 117)
        Me.lblInstruction.TabIndex = 14
        Me.lblInstruction.Text = resources.GetString("lblInstruction.Text")
        Me.lblInstruction.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lstDevices)
        Me.GroupBox1.Controls.Add(Me.btnStart)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(247, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(177, 99)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select a camera"
        '
        'lstDevices
        '
        Me.lstDevices.BackColor = System.Drawing.Color.DimGray
        Me.lstDevices.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstDevices.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDevices.ForeColor = System.Drawing.Color.Orange
        Me.lstDevices.Location = New System.Drawing.Point(6, 20)
        Me.lstDevices.Name = "lstDevices"
        Me.lstDevices.Size = New System.Drawing.Size(165, 52)
        Me.lstDevices.TabIndex = 2
        '
        'btnStart
        '
        Me.btnStart.AutoSize = True
        Me.btnStart.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnStart.Enabled = False
        Me.btnStart.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStart.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.btnStart.LinkColor = System.Drawing.Color.Orange
        Me.btnStart.Location = New System.Drawing.Point(76, 79)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(95, 13)
        Me.btnStart.TabIndex = 10
        Me.btnStart.TabStop = True
        Me.btnStart.Text = "Start Preview"
        Me.btnStart.VisitedLinkColor = System.Drawing.Color.Orange
        '
        'btnStop
        '
        Me.btnStop.AutoSize = True
        Me.btnStop.Enabled = False
        Me.btnStop.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStop.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.btnStop.LinkColor = System.Drawing.Color.Orange
        Me.btnStop.Location = New System.Drawing.Point(295, 155)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(36, 13)
        Me.btnStop.TabIndex = 11
        Me.btnStop.TabStop = True
        Me.btnStop.Text = "Stop"
        Me.btnStop.VisitedLinkColor = System.Drawing.Color.Orange
        '
        'btnBroadcast
        '
        Me.btnBroadcast.AutoSize = True
        Me.btnBroadcast.Enabled = False
        Me.btnBroadcast.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBroadcast.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.btnBroadcast.LinkColor = System.Drawing.Color.Orange
        Me.btnBroadcast.Location = New System.Drawing.Point(346, 155)
        Me.btnBroadcast.Name = "btnBroadcast"
        Me.btnBroadcast.Size = New System.Drawing.Size(72, 13)
        Me.btnBroadcast.TabIndex = 9
        Me.btnBroadcast.TabStop = True
        Me.btnBroadcast.Text = "Broadcast"
        Me.btnBroadcast.VisitedLinkColor = System.Drawing.Color.Orange
        '
        'picCapture
        '
        Me.picCapture.Location = New System.Drawing.Point(1, 0)
        Me.picCapture.Name = "picCapture"
        Me.picCapture.Size = New System.Drawing.Size(240, 180)
        Me.picCapture.TabIndex = 0
        Me.picCapture.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 40
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Selbedex"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApriProgrammaToolStripMenuItem, Me.StopAllarmeToolStripMenuItem, Me.ToolStripSeparator5, Me.ExitToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowCheckMargin = True
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(143, 76)
        '
        'ApriProgrammaToolStripMenuItem
        '
        Me.ApriProgrammaToolStripMenuItem.Name = "ApriProgrammaToolStripMenuItem"
        Me.ApriProgrammaToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.ApriProgrammaToolStripMenuItem.Text = "Open Selbedex"
        '
        'StopAllarmeToolStripMenuItem
        '
        Me.StopAllarmeToolStripMenuItem.Name = "StopAllarmeToolStripMenuItem"
        Me.StopAllarmeToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.StopAllarmeToolStripMenuItem.Text = "Stop "
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(139, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'timerStop
        '
        Me.timerStop.Interval = 180000
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(479, 240)
        Me.Controls.Add(Me.pnlVideo)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Selbedex"
        Me.TransparencyKey = System.Drawing.SystemColors.Control
        Me.Panel1.ResumeLayout(False)
        CType(Me.btnRecOn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVideo.ResumeLayout(False)
        Me.pnlVideo.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.picCapture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents pnlVideo As System.Windows.Forms.Panel
    Friend WithEvents lstDevices As System.Windows.Forms.ListBox
    Friend WithEvents picCapture As System.Windows.Forms.PictureBox
    Friend WithEvents btnBroadcast As System.Windows.Forms.LinkLabel
    Friend WithEvents btnStart As System.Windows.Forms.LinkLabel
    Friend WithEvents btnStop As System.Windows.Forms.LinkLabel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblInstruction As System.Windows.Forms.Label
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ApriProgrammaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopAllarmeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRecOn As System.Windows.Forms.PictureBox
    Friend WithEvents timerStop As System.Windows.Forms.Timer
End Class
