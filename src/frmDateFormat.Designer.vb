<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDateFormat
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

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblExample As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbShortDate As System.Windows.Forms.RadioButton
    Friend WithEvents rbLongDate As System.Windows.Forms.RadioButton
    Friend WithEvents rbDateNone As System.Windows.Forms.RadioButton
    Friend WithEvents chkDOW As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbTimeNone As System.Windows.Forms.RadioButton
    Friend WithEvents rbLongTime As System.Windows.Forms.RadioButton
    Friend WithEvents rbShortTime As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDateFormat))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lblExample = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbDateNone = New System.Windows.Forms.RadioButton
        Me.rbLongDate = New System.Windows.Forms.RadioButton
        Me.rbShortDate = New System.Windows.Forms.RadioButton
        Me.chkDOW = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbTimeNone = New System.Windows.Forms.RadioButton
        Me.rbLongTime = New System.Windows.Forms.RadioButton
        Me.rbShortTime = New System.Windows.Forms.RadioButton
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(122, 242)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(76, 26)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Image = CType(resources.GetObject("btnOk.Image"), System.Drawing.Image)
        Me.btnOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOk.Location = New System.Drawing.Point(210, 242)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(76, 26)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "Save"
        Me.btnOk.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblExample)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(11, 144)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(277, 87)
        Me.GroupBox4.TabIndex = 17
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Example"
        '
        'lblExample
        '
        Me.lblExample.Location = New System.Drawing.Point(8, 24)
        Me.lblExample.Name = "lblExample"
        Me.lblExample.Size = New System.Drawing.Size(261, 50)
        Me.lblExample.TabIndex = 0
        Me.lblExample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbDateNone)
        Me.GroupBox1.Controls.Add(Me.rbLongDate)
        Me.GroupBox1.Controls.Add(Me.rbShortDate)
        Me.GroupBox1.Controls.Add(Me.chkDOW)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(11, 14)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(128, 117)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Date"
        '
        'rbDateNone
        '
        Me.rbDateNone.Checked = True
        Me.rbDateNone.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbDateNone.Location = New System.Drawing.Point(13, 67)
        Me.rbDateNone.Name = "rbDateNone"
        Me.rbDateNone.Size = New System.Drawing.Size(84, 18)
        Me.rbDateNone.TabIndex = 22
        Me.rbDateNone.TabStop = True
        Me.rbDateNone.Text = "None"
        '
        'rbLongDate
        '
        Me.rbLongDate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbLongDate.Location = New System.Drawing.Point(13, 43)
        Me.rbLongDate.Name = "rbLongDate"
        Me.rbLongDate.Size = New System.Drawing.Size(84, 18)
        Me.rbLongDate.TabIndex = 21
        Me.rbLongDate.Text = "Long Date"
        '
        'rbShortDate
        '
        Me.rbShortDate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbShortDate.Location = New System.Drawing.Point(13, 19)
        Me.rbShortDate.Name = "rbShortDate"
        Me.rbShortDate.Size = New System.Drawing.Size(84, 18)
        Me.rbShortDate.TabIndex = 20
        Me.rbShortDate.Text = "Short Date"
        '
        'chkDOW
        '
        Me.chkDOW.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDOW.Location = New System.Drawing.Point(13, 91)
        Me.chkDOW.Name = "chkDOW"
        Me.chkDOW.Size = New System.Drawing.Size(93, 15)
        Me.chkDOW.TabIndex = 20
        Me.chkDOW.Text = "Day of week"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbTimeNone)
        Me.GroupBox2.Controls.Add(Me.rbLongTime)
        Me.GroupBox2.Controls.Add(Me.rbShortTime)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(159, 15)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(128, 117)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Time"
        '
        'rbTimeNone
        '
        Me.rbTimeNone.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbTimeNone.Location = New System.Drawing.Point(13, 67)
        Me.rbTimeNone.Name = "rbTimeNone"
        Me.rbTimeNone.Size = New System.Drawing.Size(84, 18)
        Me.rbTimeNone.TabIndex = 22
        Me.rbTimeNone.Text = "None"
        '
        'rbLongTime
        '
        Me.rbLongTime.Checked = True
        Me.rbLongTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbLongTime.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbLongTime.Location = New System.Drawing.Point(13, 43)
        Me.rbLongTime.Name = "rbLongTime"
        Me.rbLongTime.Size = New System.Drawing.Size(84, 18)
        Me.rbLongTime.TabIndex = 21
        Me.rbLongTime.TabStop = True
        Me.rbLongTime.Text = "Long Time"
        '
        'rbShortTime
        '
        Me.rbShortTime.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbShortTime.Location = New System.Drawing.Point(13, 19)
        Me.rbShortTime.Name = "rbShortTime"
        Me.rbShortTime.Size = New System.Drawing.Size(84, 18)
        Me.rbShortTime.TabIndex = 20
        Me.rbShortTime.Text = "Short Time"
        '
        'frmDateFormat
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(292, 275)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDateFormat"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Date\Time Format"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
