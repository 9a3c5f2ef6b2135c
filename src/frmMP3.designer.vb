<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMP3
 Inherits System.Windows.Forms.Form

 'Form overrides dispose to clean up the component list.
 <System.Diagnostics.DebuggerNonUserCode()> _
 Protected Overrides Sub Dispose(ByVal disposing As Boolean)
  If disposing AndAlso components IsNot Nothing Then
   components.Dispose()
  End If
  MyBase.Dispose(disposing)
 End Sub

 Private components As System.ComponentModel.IContainer

 Friend WithEvents Button1 As System.Windows.Forms.Button
 Friend WithEvents lvPlayList As System.Windows.Forms.ListView
 Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
 Friend WithEvents Button2 As System.Windows.Forms.Button
 Friend WithEvents ofdFiles As System.Windows.Forms.OpenFileDialog
 Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
 Friend WithEvents Button3 As System.Windows.Forms.Button
 Friend WithEvents Timer1 As System.Windows.Forms.Timer
 Friend WithEvents tbPlay As System.Windows.Forms.TrackBar
 Friend WithEvents btnSaveList As System.Windows.Forms.Button
 Friend WithEvents Label1 As System.Windows.Forms.Label
 Friend WithEvents Label2 As System.Windows.Forms.Label
 Friend WithEvents tbVolume As System.Windows.Forms.TrackBar
 Friend WithEvents chkRandom As System.Windows.Forms.CheckBox
 Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbIcons As System.Windows.Forms.RadioButton
    Friend WithEvents rbList As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents picPlay As System.Windows.Forms.PictureBox
    Friend WithEvents picPause As System.Windows.Forms.PictureBox
    Friend WithEvents picPrev As System.Windows.Forms.PictureBox
    Friend WithEvents picNext As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents rbDetails As System.Windows.Forms.RadioButton
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader

<System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMP3))
        Me.Button1 = New System.Windows.Forms.Button
        Me.lvPlayList = New System.Windows.Forms.ListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.Button2 = New System.Windows.Forms.Button
        Me.ofdFiles = New System.Windows.Forms.OpenFileDialog
        Me.Button3 = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.tbPlay = New System.Windows.Forms.TrackBar
        Me.btnSaveList = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbVolume = New System.Windows.Forms.TrackBar
        Me.chkRandom = New System.Windows.Forms.CheckBox
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbDetails = New System.Windows.Forms.RadioButton
        Me.rbIcons = New System.Windows.Forms.RadioButton
        Me.rbList = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.picPlay = New System.Windows.Forms.PictureBox
        Me.picPause = New System.Windows.Forms.PictureBox
        Me.picPrev = New System.Windows.Forms.PictureBox
        Me.picNext = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.tbPlay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.picPlay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPause, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPrev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(461, 258)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 26)
        Me.Button1.TabIndex = 0
        Me.Button1.TabStop = False
        Me.Button1.Text = "Hide"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lvPlayList
        '
        Me.lvPlayList.Alignment = System.Windows.Forms.ListViewAlignment.Left
        Me.lvPlayList.AllowColumnReorder = True
        Me.lvPlayList.AllowDrop = True
        Me.lvPlayList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvPlayList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvPlayList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader2, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lvPlayList.FullRowSelect = True
        Me.lvPlayList.HideSelection = False
        Me.lvPlayList.LargeImageList = Me.ImageList2
        Me.lvPlayList.Location = New System.Drawing.Point(1, 1)
        Me.lvPlayList.MultiSelect = False
        Me.lvPlayList.Name = "lvPlayList"
        Me.lvPlayList.ShowGroups = False
        Me.lvPlayList.ShowItemToolTips = True
        Me.lvPlayList.Size = New System.Drawing.Size(543, 252)
        Me.lvPlayList.SmallImageList = Me.ImageList1
        Me.lvPlayList.TabIndex = 1
        Me.lvPlayList.UseCompatibleStateImageBehavior = False
        Me.lvPlayList.View = System.Windows.Forms.View.List
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.DisplayIndex = 0
        Me.ColumnHeader3.Text = "File"
        Me.ColumnHeader3.Width = 150
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.DisplayIndex = 1
        Me.ColumnHeader2.Text = "Title"
        Me.ColumnHeader2.Width = 100
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.DisplayIndex = 2
        Me.ColumnHeader5.Text = "Artist"
        Me.ColumnHeader5.Width = 100
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.DisplayIndex = 3
        Me.ColumnHeader6.Text = "Album"
        Me.ColumnHeader6.Width = 100
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "sound1.ico")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "sound2.ico")
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "File name"
        Me.ColumnHeader1.Width = 350
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(461, 283)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 26)
        Me.Button2.TabIndex = 2
        Me.Button2.TabStop = False
        Me.Button2.Text = "Open"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ofdFiles
        '
        Me.ofdFiles.Multiselect = True
        Me.ofdFiles.RestoreDirectory = True
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(461, 308)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(80, 26)
        Me.Button3.TabIndex = 3
        Me.Button3.TabStop = False
        Me.Button3.Text = "Paste"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'tbPlay
        '
        Me.tbPlay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbPlay.AutoSize = False
        Me.tbPlay.Location = New System.Drawing.Point(123, 332)
        Me.tbPlay.Name = "tbPlay"
        Me.tbPlay.Size = New System.Drawing.Size(332, 45)
        Me.tbPlay.TabIndex = 10
        Me.tbPlay.TabStop = False
        Me.tbPlay.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'btnSaveList
        '
        Me.btnSaveList.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveList.Image = CType(resources.GetObject("btnSaveList.Image"), System.Drawing.Image)
        Me.btnSaveList.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveList.Location = New System.Drawing.Point(461, 333)
        Me.btnSaveList.Name = "btnSaveList"
        Me.btnSaveList.Size = New System.Drawing.Size(80, 26)
        Me.btnSaveList.TabIndex = 11
        Me.btnSaveList.TabStop = False
        Me.btnSaveList.Text = "Save list"
        Me.btnSaveList.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(129, 315)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Playback position:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(129, 266)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Volume:"
        '
        'tbVolume
        '
        Me.tbVolume.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbVolume.AutoSize = False
        Me.tbVolume.BackColor = System.Drawing.SystemColors.Control
        Me.tbVolume.LargeChange = 1000
        Me.tbVolume.Location = New System.Drawing.Point(123, 283)
        Me.tbVolume.Maximum = 65535
        Me.tbVolume.Name = "tbVolume"
        Me.tbVolume.Size = New System.Drawing.Size(332, 45)
        Me.tbVolume.TabIndex = 13
        Me.tbVolume.TabStop = False
        Me.tbVolume.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'chkRandom
        '
        Me.chkRandom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkRandom.Checked = True
        Me.chkRandom.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRandom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRandom.Location = New System.Drawing.Point(11, 41)
        Me.chkRandom.Name = "chkRandom"
        Me.chkRandom.Size = New System.Drawing.Size(106, 17)
        Me.chkRandom.TabIndex = 15
        Me.chkRandom.Text = "Random order"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 367)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.ShowItemToolTips = True
        Me.StatusStrip1.Size = New System.Drawing.Size(545, 22)
        Me.StatusStrip1.TabIndex = 16
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(4, 17)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.AutoToolTip = True
        Me.ToolStripStatusLabel2.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.ToolStripStatusLabel2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(526, 17)
        Me.ToolStripStatusLabel2.Spring = True
        Me.ToolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.rbDetails)
        Me.GroupBox1.Controls.Add(Me.rbIcons)
        Me.GroupBox1.Controls.Add(Me.rbList)
        Me.GroupBox1.Location = New System.Drawing.Point(1, 259)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(116, 39)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "View"
        '
        'rbDetails
        '
        Me.rbDetails.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbDetails.AutoSize = True
        Me.rbDetails.Image = CType(resources.GetObject("rbDetails.Image"), System.Drawing.Image)
        Me.rbDetails.Location = New System.Drawing.Point(83, 14)
        Me.rbDetails.Name = "rbDetails"
        Me.rbDetails.Size = New System.Drawing.Size(22, 22)
        Me.rbDetails.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.rbDetails, "Table view")
        Me.rbDetails.UseVisualStyleBackColor = True
        '
        'rbIcons
        '
        Me.rbIcons.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbIcons.AutoSize = True
        Me.rbIcons.Image = CType(resources.GetObject("rbIcons.Image"), System.Drawing.Image)
        Me.rbIcons.Location = New System.Drawing.Point(47, 14)
        Me.rbIcons.Name = "rbIcons"
        Me.rbIcons.Size = New System.Drawing.Size(22, 22)
        Me.rbIcons.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.rbIcons, "Icons view")
        Me.rbIcons.UseVisualStyleBackColor = True
        '
        'rbList
        '
        Me.rbList.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbList.AutoSize = True
        Me.rbList.Checked = True
        Me.rbList.Image = CType(resources.GetObject("rbList.Image"), System.Drawing.Image)
        Me.rbList.Location = New System.Drawing.Point(11, 14)
        Me.rbList.Name = "rbList"
        Me.rbList.Size = New System.Drawing.Size(22, 22)
        Me.rbList.TabIndex = 20
        Me.rbList.TabStop = True
        Me.ToolTip1.SetToolTip(Me.rbList, "List view")
        Me.rbList.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.picPlay)
        Me.GroupBox2.Controls.Add(Me.picPause)
        Me.GroupBox2.Controls.Add(Me.picPrev)
        Me.GroupBox2.Controls.Add(Me.picNext)
        Me.GroupBox2.Controls.Add(Me.chkRandom)
        Me.GroupBox2.Location = New System.Drawing.Point(0, 300)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(125, 64)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Playback"
        '
        'picPlay
        '
        Me.picPlay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picPlay.Image = CType(resources.GetObject("picPlay.Image"), System.Drawing.Image)
        Me.picPlay.Location = New System.Drawing.Point(67, 16)
        Me.picPlay.Name = "picPlay"
        Me.picPlay.Size = New System.Drawing.Size(22, 22)
        Me.picPlay.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPlay.TabIndex = 3
        Me.picPlay.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picPlay, "Play")
        '
        'picPause
        '
        Me.picPause.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picPause.Image = CType(resources.GetObject("picPause.Image"), System.Drawing.Image)
        Me.picPause.Location = New System.Drawing.Point(39, 16)
        Me.picPause.Name = "picPause"
        Me.picPause.Size = New System.Drawing.Size(22, 22)
        Me.picPause.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPause.TabIndex = 2
        Me.picPause.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picPause, "Pause")
        '
        'picPrev
        '
        Me.picPrev.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picPrev.Image = CType(resources.GetObject("picPrev.Image"), System.Drawing.Image)
        Me.picPrev.Location = New System.Drawing.Point(11, 16)
        Me.picPrev.Name = "picPrev"
        Me.picPrev.Size = New System.Drawing.Size(22, 22)
        Me.picPrev.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPrev.TabIndex = 1
        Me.picPrev.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picPrev, "Previous")
        '
        'picNext
        '
        Me.picNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picNext.Image = CType(resources.GetObject("picNext.Image"), System.Drawing.Image)
        Me.picNext.Location = New System.Drawing.Point(95, 16)
        Me.picNext.Name = "picNext"
        Me.picNext.Size = New System.Drawing.Size(22, 22)
        Me.picNext.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picNext.TabIndex = 0
        Me.picNext.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picNext, "Next")
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'frmMP3
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(545, 389)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbVolume)
        Me.Controls.Add(Me.btnSaveList)
        Me.Controls.Add(Me.tbPlay)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.lvPlayList)
        Me.Controls.Add(Me.Button1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmMP3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Music player"
        CType(Me.tbPlay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.picPlay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPause, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPrev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub

End Class
