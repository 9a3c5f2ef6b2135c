<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProcessInfo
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProcessInfo))
    Me.Label3 = New System.Windows.Forms.Label()
    Me.txtCreated = New System.Windows.Forms.TextBox()
    Me.picIcon = New System.Windows.Forms.PictureBox()
    Me.txtExePath = New System.Windows.Forms.TextBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.txtDescription = New System.Windows.Forms.TextBox()
    Me.txtVersion = New System.Windows.Forms.TextBox()
    Me.txtVendor = New System.Windows.Forms.TextBox()
    Me.btnInfo = New System.Windows.Forms.Button()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.txtUser = New System.Windows.Forms.TextBox()
    Me.btnClose = New System.Windows.Forms.Button()
    CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.Label3.Location = New System.Drawing.Point(29, 108)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(54, 13)
    Me.Label3.TabIndex = 27
    Me.Label3.Text = "Started:"
    '
    'txtCreated
    '
    Me.txtCreated.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtCreated.BackColor = System.Drawing.SystemColors.Control
    Me.txtCreated.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.txtCreated.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.txtCreated.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.txtCreated.HideSelection = False
    Me.txtCreated.Location = New System.Drawing.Point(87, 108)
    Me.txtCreated.Name = "txtCreated"
    Me.txtCreated.ReadOnly = True
    Me.txtCreated.Size = New System.Drawing.Size(230, 14)
    Me.txtCreated.TabIndex = 28
    Me.txtCreated.TabStop = False
    '
    'picIcon
    '
    Me.picIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.picIcon.Location = New System.Drawing.Point(297, 10)
    Me.picIcon.Name = "picIcon"
    Me.picIcon.Size = New System.Drawing.Size(32, 32)
    Me.picIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.picIcon.TabIndex = 26
    Me.picIcon.TabStop = False
    '
    'txtExePath
    '
    Me.txtExePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtExePath.BackColor = System.Drawing.SystemColors.Control
    Me.txtExePath.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.txtExePath.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.txtExePath.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.txtExePath.HideSelection = False
    Me.txtExePath.Location = New System.Drawing.Point(87, 90)
    Me.txtExePath.Name = "txtExePath"
    Me.txtExePath.ReadOnly = True
    Me.txtExePath.Size = New System.Drawing.Size(230, 14)
    Me.txtExePath.TabIndex = 25
    Me.txtExePath.TabStop = False
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.Label4.Location = New System.Drawing.Point(20, 90)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(63, 13)
    Me.Label4.TabIndex = 24
    Me.Label4.Text = "EXE path:"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.Label2.Location = New System.Drawing.Point(28, 72)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(55, 13)
    Me.Label2.TabIndex = 20
    Me.Label2.Text = "Version:"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.Label1.Location = New System.Drawing.Point(30, 54)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(53, 13)
    Me.Label1.TabIndex = 19
    Me.Label1.Text = "Vendor:"
    '
    'txtDescription
    '
    Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtDescription.BackColor = System.Drawing.SystemColors.Control
    Me.txtDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.txtDescription.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.txtDescription.ForeColor = System.Drawing.Color.Blue
    Me.txtDescription.HideSelection = False
    Me.txtDescription.Location = New System.Drawing.Point(12, 10)
    Me.txtDescription.Multiline = True
    Me.txtDescription.Name = "txtDescription"
    Me.txtDescription.ReadOnly = True
    Me.txtDescription.Size = New System.Drawing.Size(276, 37)
    Me.txtDescription.TabIndex = 23
    Me.txtDescription.TabStop = False
    Me.txtDescription.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'txtVersion
    '
    Me.txtVersion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtVersion.BackColor = System.Drawing.SystemColors.Control
    Me.txtVersion.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.txtVersion.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.txtVersion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.txtVersion.HideSelection = False
    Me.txtVersion.Location = New System.Drawing.Point(87, 72)
    Me.txtVersion.Name = "txtVersion"
    Me.txtVersion.ReadOnly = True
    Me.txtVersion.Size = New System.Drawing.Size(230, 14)
    Me.txtVersion.TabIndex = 22
    Me.txtVersion.TabStop = False
    '
    'txtVendor
    '
    Me.txtVendor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtVendor.BackColor = System.Drawing.SystemColors.Control
    Me.txtVendor.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.txtVendor.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.txtVendor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.txtVendor.HideSelection = False
    Me.txtVendor.Location = New System.Drawing.Point(87, 54)
    Me.txtVendor.Name = "txtVendor"
    Me.txtVendor.ReadOnly = True
    Me.txtVendor.Size = New System.Drawing.Size(230, 14)
    Me.txtVendor.TabIndex = 21
    Me.txtVendor.TabStop = False
    '
    'btnInfo
    '
    Me.btnInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnInfo.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.btnInfo.Image = CType(resources.GetObject("btnInfo.Image"), System.Drawing.Image)
    Me.btnInfo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnInfo.Location = New System.Drawing.Point(25, 167)
    Me.btnInfo.Name = "btnInfo"
    Me.btnInfo.Size = New System.Drawing.Size(132, 26)
    Me.btnInfo.TabIndex = 29
    Me.btnInfo.Text = "Make a snapshot"
    Me.btnInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.Label7.Location = New System.Drawing.Point(45, 128)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(38, 13)
    Me.Label7.TabIndex = 34
    Me.Label7.Text = "User:"
    '
    'txtUser
    '
    Me.txtUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtUser.BackColor = System.Drawing.SystemColors.Control
    Me.txtUser.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.txtUser.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.txtUser.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.txtUser.HideSelection = False
    Me.txtUser.Location = New System.Drawing.Point(87, 128)
    Me.txtUser.Name = "txtUser"
    Me.txtUser.ReadOnly = True
    Me.txtUser.Size = New System.Drawing.Size(230, 14)
    Me.txtUser.TabIndex = 35
    Me.txtUser.TabStop = False
    '
    'btnClose
    '
    Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnClose.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
    Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnClose.Location = New System.Drawing.Point(256, 167)
    Me.btnClose.Name = "btnClose"
    Me.btnClose.Size = New System.Drawing.Size(71, 26)
    Me.btnClose.TabIndex = 36
    Me.btnClose.Text = "Close"
    Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'frmProcessInfo
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.btnClose
    Me.ClientSize = New System.Drawing.Size(339, 203)
    Me.Controls.Add(Me.btnClose)
    Me.Controls.Add(Me.Label7)
    Me.Controls.Add(Me.txtUser)
    Me.Controls.Add(Me.btnInfo)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.txtCreated)
    Me.Controls.Add(Me.picIcon)
    Me.Controls.Add(Me.txtExePath)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.txtDescription)
    Me.Controls.Add(Me.txtVersion)
    Me.Controls.Add(Me.txtVendor)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimumSize = New System.Drawing.Size(345, 235)
    Me.Name = "frmProcessInfo"
    Me.Text = "About process"
    CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCreated As System.Windows.Forms.TextBox
    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
    Friend WithEvents txtExePath As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtVersion As System.Windows.Forms.TextBox
    Friend WithEvents txtVendor As System.Windows.Forms.TextBox
    Friend WithEvents btnInfo As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
