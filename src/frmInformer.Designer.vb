<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInformer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInformer))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.mnuProcesses = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuServices = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuShares = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSystem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMusic = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPlayer = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPlay = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPause = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNext = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrev = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEvents = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRegister = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.lblCPU = New System.Windows.Forms.Label
        Me.lblDisk = New System.Windows.Forms.Label
        Me.lblMemory = New System.Windows.Forms.Label
        Me.lblProcesses = New System.Windows.Forms.Label
        Me.lblDateTime = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProcesses, Me.mnuServices, Me.mnuShares, Me.mnuSystem, Me.mnuMusic, Me.mnuTools})
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.TabIndex = 0
        '
        Me.mnuProcesses.Text = "&Processes"
        Me.mnuServices.Text = "S&ervices"
        Me.mnuShares.Text = "&Shares"
        Me.mnuSystem.Text = "S&ystem"
        Me.mnuMusic.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPlayer, Me.mnuPlay, Me.mnuPause, Me.mnuNext, Me.mnuPrev})
        Me.mnuMusic.Text = "&Music"
        Me.mnuPlayer.Text = "Music &player"
        Me.mnuPlay.Text = "P&lay"
        Me.mnuPause.Text = "P&ause"
        Me.mnuNext.Text = "&Next"
        Me.mnuPrev.Text = "Pre&vious"
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEvents, Me.mnuSettings, Me.mnuRegister, Me.mnuExit})
        Me.mnuTools.Text = "&Tools"
        Me.mnuEvents.Text = "&Events window"
        Me.mnuSettings.Text = "Se&ttings"
        Me.mnuRegister.Text = "&Register"
        Me.mnuExit.Text = "E&xit"
        '
        'lblCPU
        '
        Me.lblCPU.AutoSize = True
        Me.lblCPU.Location = New System.Drawing.Point(12, 34)
        Me.lblCPU.Name = "lblCPU"
        '
        'lblDisk
        '
        Me.lblDisk.AutoSize = True
        Me.lblDisk.Location = New System.Drawing.Point(12, 56)
        Me.lblDisk.Name = "lblDisk"
        '
        'lblMemory
        '
        Me.lblMemory.AutoSize = True
        Me.lblMemory.Location = New System.Drawing.Point(12, 78)
        Me.lblMemory.Name = "lblMemory"
        '
        'lblProcesses
        '
        Me.lblProcesses.AutoSize = True
        Me.lblProcesses.Location = New System.Drawing.Point(12, 100)
        Me.lblProcesses.Name = "lblProcesses"
        '
        'lblDateTime
        '
        Me.lblDateTime.AutoSize = True
        Me.lblDateTime.Location = New System.Drawing.Point(12, 122)
        Me.lblDateTime.Name = "lblDateTime"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'frmInformer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 150)
        Me.Controls.Add(Me.lblDateTime)
        Me.Controls.Add(Me.lblProcesses)
        Me.Controls.Add(Me.lblMemory)
        Me.Controls.Add(Me.lblDisk)
        Me.Controls.Add(Me.lblCPU)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "frmInformer"
        Me.Text = "WhatsGoingOnInMyPC"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuProcesses As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuServices As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShares As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSystem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMusic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPlayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPlay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPause As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrev As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEvents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRegister As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblCPU As System.Windows.Forms.Label
    Friend WithEvents lblDisk As System.Windows.Forms.Label
    Friend WithEvents lblMemory As System.Windows.Forms.Label
    Friend WithEvents lblProcesses As System.Windows.Forms.Label
    Friend WithEvents lblDateTime As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
