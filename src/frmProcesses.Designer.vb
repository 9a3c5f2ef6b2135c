Partial Class frmProcesses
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProcesses))
        Me.lvProc = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.mnuKill = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuReal1 = New System.Windows.Forms.MenuItem
        Me.mnuHigh1 = New System.Windows.Forms.MenuItem
        Me.mnuANormal1 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuNormal1 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.mnuBNormal1 = New System.Windows.Forms.MenuItem
        Me.mnuIdle1 = New System.Windows.Forms.MenuItem
        Me.mnuFreeze = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuTellMe = New System.Windows.Forms.MenuItem
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnKill = New System.Windows.Forms.Button
        Me.btnFreeze = New System.Windows.Forms.Button
        Me.btnPriority = New System.Windows.Forms.Button
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuReal = New System.Windows.Forms.MenuItem
        Me.mnuHigh = New System.Windows.Forms.MenuItem
        Me.mnuANormal = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuNormal = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuBNormal = New System.Windows.Forms.MenuItem
        Me.mnuIdle = New System.Windows.Forms.MenuItem
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.stpCount = New System.Windows.Forms.StatusBarPanel
        Me.stpSts = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnProcInfo = New System.Windows.Forms.Button
        Me.chkTopMost = New System.Windows.Forms.CheckBox
        Me.lblOpacity = New System.Windows.Forms.Label
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        CType(Me.stpCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.stpSts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lvProc
        '
        Me.lvProc.AllowColumnReorder = True
        Me.lvProc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvProc.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.lvProc.ContextMenu = Me.ContextMenu2
        Me.lvProc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lvProc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lvProc.FullRowSelect = True
        Me.lvProc.HideSelection = False
        Me.lvProc.LabelWrap = False
        Me.lvProc.Location = New System.Drawing.Point(3, 3)
        Me.lvProc.MultiSelect = False
        Me.lvProc.Name = "lvProc"
        Me.lvProc.ShowGroups = False
        Me.lvProc.Size = New System.Drawing.Size(494, 336)
        Me.lvProc.SmallImageList = Me.ImageList2
        Me.lvProc.TabIndex = 0
        Me.lvProc.UseCompatibleStateImageBehavior = False
        Me.lvProc.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ID"
        Me.ColumnHeader1.Width = 50
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Process"
        Me.ColumnHeader2.Width = 120
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Priority"
        Me.ColumnHeader3.Width = 57
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "CPU"
        Me.ColumnHeader4.Width = 46
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Threads"
        Me.ColumnHeader5.Width = 62
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Handles"
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Memory"
        Me.ColumnHeader7.Width = 63
        '
        'ContextMenu2
        '
        Me.ContextMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuKill, Me.MenuItem1, Me.mnuFreeze, Me.MenuItem2, Me.mnuTellMe})
        '
        'mnuKill
        '
        Me.mnuKill.Index = 0
        Me.mnuKill.Text = "Kill it!"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuReal1, Me.mnuHigh1, Me.mnuANormal1, Me.MenuItem9, Me.mnuNormal1, Me.MenuItem11, Me.mnuBNormal1, Me.mnuIdle1})
        Me.MenuItem1.Text = "Priority"
        '
        'mnuReal1
        '
        Me.mnuReal1.Index = 0
        Me.mnuReal1.RadioCheck = True
        Me.mnuReal1.Text = "Realtime"
        '
        'mnuHigh1
        '
        Me.mnuHigh1.Index = 1
        Me.mnuHigh1.RadioCheck = True
        Me.mnuHigh1.Text = "High"
        '
        'mnuANormal1
        '
        Me.mnuANormal1.Index = 2
        Me.mnuANormal1.RadioCheck = True
        Me.mnuANormal1.Text = "Above normal"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 3
        Me.MenuItem9.Text = "-"
        '
        'mnuNormal1
        '
        Me.mnuNormal1.Index = 4
        Me.mnuNormal1.RadioCheck = True
        Me.mnuNormal1.Text = "Normal"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 5
        Me.MenuItem11.Text = "-"
        '
        'mnuBNormal1
        '
        Me.mnuBNormal1.Index = 6
        Me.mnuBNormal1.RadioCheck = True
        Me.mnuBNormal1.Text = "Below normal"
        '
        'mnuIdle1
        '
        Me.mnuIdle1.Index = 7
        Me.mnuIdle1.RadioCheck = True
        Me.mnuIdle1.Text = "Idle"
        '
        'mnuFreeze
        '
        Me.mnuFreeze.Index = 2
        Me.mnuFreeze.Text = "Freeze!"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.Text = "-"
        '
        'mnuTellMe
        '
        Me.mnuTellMe.Index = 4
        Me.mnuTellMe.Text = "What is it?"
        '
        'ImageList2
        '
        Me.ImageList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "control_pause_blue.png")
        Me.ImageList1.Images.SetKeyName(1, "control_play_blue.png")
        '
        'btnKill
        '
        Me.btnKill.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnKill.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnKill.Image = CType(resources.GetObject("btnKill.Image"), System.Drawing.Image)
        Me.btnKill.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnKill.Location = New System.Drawing.Point(2, 343)
        Me.btnKill.Name = "btnKill"
        Me.btnKill.Size = New System.Drawing.Size(67, 26)
        Me.btnKill.TabIndex = 1
        Me.btnKill.Text = "Kill it!"
        Me.btnKill.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnFreeze
        '
        Me.btnFreeze.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnFreeze.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnFreeze.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFreeze.ImageIndex = 1
        Me.btnFreeze.ImageList = Me.ImageList1
        Me.btnFreeze.Location = New System.Drawing.Point(69, 343)
        Me.btnFreeze.Name = "btnFreeze"
        Me.btnFreeze.Size = New System.Drawing.Size(67, 26)
        Me.btnFreeze.TabIndex = 2
        Me.btnFreeze.Text = "Freeze!"
        Me.btnFreeze.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnPriority
        '
        Me.btnPriority.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPriority.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnPriority.Image = CType(resources.GetObject("btnPriority.Image"), System.Drawing.Image)
        Me.btnPriority.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPriority.Location = New System.Drawing.Point(136, 343)
        Me.btnPriority.Name = "btnPriority"
        Me.btnPriority.Size = New System.Drawing.Size(67, 26)
        Me.btnPriority.TabIndex = 3
        Me.btnPriority.Text = "Priority"
        Me.btnPriority.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuReal, Me.mnuHigh, Me.mnuANormal, Me.MenuItem4, Me.mnuNormal, Me.MenuItem6, Me.mnuBNormal, Me.mnuIdle})
        Me.ContextMenu1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        '
        'mnuReal
        '
        Me.mnuReal.Index = 0
        Me.mnuReal.RadioCheck = True
        Me.mnuReal.Text = "Realtime"
        '
        'mnuHigh
        '
        Me.mnuHigh.Index = 1
        Me.mnuHigh.RadioCheck = True
        Me.mnuHigh.Text = "High"
        '
        'mnuANormal
        '
        Me.mnuANormal.Index = 2
        Me.mnuANormal.RadioCheck = True
        Me.mnuANormal.Text = "Above normal"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "-"
        '
        'mnuNormal
        '
        Me.mnuNormal.Index = 4
        Me.mnuNormal.RadioCheck = True
        Me.mnuNormal.Text = "Normal"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 5
        Me.MenuItem6.Text = "-"
        '
        'mnuBNormal
        '
        Me.mnuBNormal.Index = 6
        Me.mnuBNormal.RadioCheck = True
        Me.mnuBNormal.Text = "Below normal"
        '
        'mnuIdle
        '
        Me.mnuIdle.Index = 7
        Me.mnuIdle.RadioCheck = True
        Me.mnuIdle.Text = "Idle"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 372)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.stpCount, Me.stpSts, Me.StatusBarPanel1})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(502, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 16
        '
        'stpCount
        '
        Me.stpCount.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.stpCount.Name = "stpCount"
        Me.stpCount.Width = 10
        '
        'stpSts
        '
        Me.stpSts.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.stpSts.Name = "stpSts"
        Me.stpSts.Width = 492
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.Icon = CType(resources.GetObject("StatusBarPanel1.Icon"), System.Drawing.Icon)
        Me.StatusBarPanel1.MinWidth = 0
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Text = "Process not responding!"
        Me.StatusBarPanel1.Width = 0
        '
        'btnProcInfo
        '
        Me.btnProcInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProcInfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnProcInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnProcInfo.Image = CType(resources.GetObject("btnProcInfo.Image"), System.Drawing.Image)
        Me.btnProcInfo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcInfo.Location = New System.Drawing.Point(312, 343)
        Me.btnProcInfo.Name = "btnProcInfo"
        Me.btnProcInfo.Size = New System.Drawing.Size(86, 26)
        Me.btnProcInfo.TabIndex = 17
        Me.btnProcInfo.Text = "What is it?"
        Me.btnProcInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkTopMost
        '
        Me.chkTopMost.AutoSize = True
        Me.chkTopMost.Location = New System.Drawing.Point(404, 347)
        Me.chkTopMost.Name = "chkTopMost"
        Me.chkTopMost.Size = New System.Drawing.Size(93, 17)
        Me.chkTopMost.TabIndex = 18
        Me.chkTopMost.Text = "Make topmost"
        Me.chkTopMost.UseVisualStyleBackColor = True
        '
        'lblOpacity
        '
        Me.lblOpacity.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOpacity.AutoSize = True
        Me.lblOpacity.BackColor = System.Drawing.Color.Transparent
        Me.lblOpacity.Location = New System.Drawing.Point(401, 377)
        Me.lblOpacity.Name = "lblOpacity"
        Me.lblOpacity.Size = New System.Drawing.Size(44, 13)
        Me.lblOpacity.TabIndex = 21
        Me.lblOpacity.Text = "Opacity"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NumericUpDown1.Location = New System.Drawing.Point(448, 375)
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {25, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(40, 17)
        Me.NumericUpDown1.TabIndex = 20
        Me.NumericUpDown1.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'frmProcesses
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(502, 394)
        Me.Controls.Add(Me.lblOpacity)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.chkTopMost)
        Me.Controls.Add(Me.btnProcInfo)
        Me.Controls.Add(Me.btnPriority)
        Me.Controls.Add(Me.btnFreeze)
        Me.Controls.Add(Me.btnKill)
        Me.Controls.Add(Me.lvProc)
        Me.Controls.Add(Me.StatusBar1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProcesses"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Task manager"
        CType(Me.stpCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.stpSts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnProcInfo As System.Windows.Forms.Button
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTellMe As System.Windows.Forms.MenuItem
    Friend WithEvents chkTopMost As System.Windows.Forms.CheckBox
    Public WithEvents lblOpacity As System.Windows.Forms.Label
    Public WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents lvProc As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnKill As System.Windows.Forms.Button
    Friend WithEvents btnFreeze As System.Windows.Forms.Button
    Friend WithEvents btnPriority As System.Windows.Forms.Button
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReal As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHigh As System.Windows.Forms.MenuItem
    Friend WithEvents mnuANormal As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNormal As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBNormal As System.Windows.Forms.MenuItem
    Friend WithEvents mnuIdle As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents stpCount As System.Windows.Forms.StatusBarPanel
    Friend WithEvents stpSts As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuKill As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFreeze As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReal1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHigh1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuANormal1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNormal1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBNormal1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuIdle1 As System.Windows.Forms.MenuItem
End Class
