<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.cboEvent = New System.Windows.Forms.ComboBox
        Me.chkEnabled = New System.Windows.Forms.CheckBox
        Me.lblExclude = New System.Windows.Forms.Label
        Me.txtExclude = New System.Windows.Forms.TextBox
        Me.chkSound = New System.Windows.Forms.CheckBox
        Me.txtSound = New System.Windows.Forms.TextBox
        Me.btnSound = New System.Windows.Forms.Button
        Me.chkMail = New System.Windows.Forms.CheckBox
        Me.lblMailServer = New System.Windows.Forms.Label
        Me.txtMailServer = New System.Windows.Forms.TextBox
        Me.lblMailFrom = New System.Windows.Forms.Label
        Me.txtMailFrom = New System.Windows.Forms.TextBox
        Me.lblMailTo = New System.Windows.Forms.Label
        Me.txtMailTo = New System.Windows.Forms.TextBox
        Me.lblMailSubject = New System.Windows.Forms.Label
        Me.txtMailSubject = New System.Windows.Forms.TextBox
        Me.lblMemoryLimit = New System.Windows.Forms.Label
        Me.nudMemoryLimit = New System.Windows.Forms.NumericUpDown
        Me.lblFilesPath = New System.Windows.Forms.Label
        Me.rbAppFolder = New System.Windows.Forms.RadioButton
        Me.rbMyDocuments = New System.Windows.Forms.RadioButton
        Me.chkShowSnapshot = New System.Windows.Forms.CheckBox
        Me.chkCheckResponding = New System.Windows.Forms.CheckBox
        Me.chkResolveDNS = New System.Windows.Forms.CheckBox
        Me.chkMusicPlayerDeleteFiles = New System.Windows.Forms.CheckBox
        Me.lblDateTimeFormat = New System.Windows.Forms.Label
        Me.btnDateFormat = New System.Windows.Forms.Button
        Me.btnFont = New System.Windows.Forms.Button
        Me.btnForeColor = New System.Windows.Forms.Button
        Me.btnBackColor = New System.Windows.Forms.Button
        Me.lblPreview = New System.Windows.Forms.Label
        Me.lblOpacity = New System.Windows.Forms.Label
        Me.nudOpacity = New System.Windows.Forms.NumericUpDown
        Me.lblDisappear = New System.Windows.Forms.Label
        Me.nudDisappear = New System.Windows.Forms.NumericUpDown
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage1, Me.TabPage2, Me.TabPage3})
        Me.TabControl1.Location = New System.Drawing.Point(6, 6)
        Me.TabControl1.Size = New System.Drawing.Size(420, 300)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboEvent, Me.chkEnabled, Me.lblExclude, Me.txtExclude, Me.chkSound, Me.txtSound, Me.btnSound, Me.chkMail, Me.lblMailServer, Me.txtMailServer, Me.lblMailFrom, Me.txtMailFrom, Me.lblMailTo, Me.txtMailTo, Me.lblMailSubject, Me.txtMailSubject, Me.lblMemoryLimit, Me.nudMemoryLimit})
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Events"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblFilesPath, Me.rbAppFolder, Me.rbMyDocuments, Me.chkShowSnapshot, Me.chkCheckResponding, Me.chkResolveDNS, Me.chkMusicPlayerDeleteFiles, Me.lblDateTimeFormat, Me.btnDateFormat})
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "General"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnFont, Me.btnForeColor, Me.btnBackColor, Me.lblPreview, Me.lblOpacity, Me.nudOpacity, Me.lblDisappear, Me.nudDisappear})
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Events window"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'cboEvent
        '
        Me.cboEvent.Location = New System.Drawing.Point(10, 10)
        Me.cboEvent.Size = New System.Drawing.Size(390, 21)
        Me.cboEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEvent.Name = "cboEvent"
        Me.cboEvent.TabIndex = 0
        '
        'chkEnabled
        '
        Me.chkEnabled.Location = New System.Drawing.Point(10, 40)
        Me.chkEnabled.Size = New System.Drawing.Size(200, 20)
        Me.chkEnabled.Name = "chkEnabled"
        Me.chkEnabled.TabIndex = 1
        Me.chkEnabled.Text = "Show this event"
        '
        'lblExclude
        '
        Me.lblExclude.Location = New System.Drawing.Point(10, 66)
        Me.lblExclude.Size = New System.Drawing.Size(80, 20)
        Me.lblExclude.Name = "lblExclude"
        Me.lblExclude.Text = "Exclude:"
        '
        'txtExclude
        '
        Me.txtExclude.Location = New System.Drawing.Point(100, 64)
        Me.txtExclude.Size = New System.Drawing.Size(300, 20)
        Me.txtExclude.Name = "txtExclude"
        Me.txtExclude.TabIndex = 2
        '
        'chkSound
        '
        Me.chkSound.Location = New System.Drawing.Point(10, 92)
        Me.chkSound.Size = New System.Drawing.Size(88, 20)
        Me.chkSound.Name = "chkSound"
        Me.chkSound.TabIndex = 3
        Me.chkSound.Text = "Sound:"
        '
        'txtSound
        '
        Me.txtSound.Location = New System.Drawing.Point(100, 92)
        Me.txtSound.Size = New System.Drawing.Size(266, 20)
        Me.txtSound.Name = "txtSound"
        Me.txtSound.TabIndex = 4
        '
        'btnSound
        '
        Me.btnSound.Location = New System.Drawing.Point(370, 91)
        Me.btnSound.Size = New System.Drawing.Size(30, 22)
        Me.btnSound.Name = "btnSound"
        Me.btnSound.TabIndex = 5
        Me.btnSound.Text = "..."
        '
        'chkMail
        '
        Me.chkMail.Location = New System.Drawing.Point(10, 120)
        Me.chkMail.Size = New System.Drawing.Size(200, 20)
        Me.chkMail.Name = "chkMail"
        Me.chkMail.TabIndex = 6
        Me.chkMail.Text = "Send e-mail"
        '
        'lblMailServer
        '
        Me.lblMailServer.Location = New System.Drawing.Point(10, 146)
        Me.lblMailServer.Size = New System.Drawing.Size(80, 20)
        Me.lblMailServer.Name = "lblMailServer"
        Me.lblMailServer.Text = "SMTP server:"
        '
        'txtMailServer
        '
        Me.txtMailServer.Location = New System.Drawing.Point(100, 144)
        Me.txtMailServer.Size = New System.Drawing.Size(300, 20)
        Me.txtMailServer.Name = "txtMailServer"
        Me.txtMailServer.TabIndex = 7
        '
        'lblMailFrom
        '
        Me.lblMailFrom.Location = New System.Drawing.Point(10, 172)
        Me.lblMailFrom.Size = New System.Drawing.Size(80, 20)
        Me.lblMailFrom.Name = "lblMailFrom"
        Me.lblMailFrom.Text = "From:"
        '
        'txtMailFrom
        '
        Me.txtMailFrom.Location = New System.Drawing.Point(100, 170)
        Me.txtMailFrom.Size = New System.Drawing.Size(300, 20)
        Me.txtMailFrom.Name = "txtMailFrom"
        Me.txtMailFrom.TabIndex = 8
        '
        'lblMailTo
        '
        Me.lblMailTo.Location = New System.Drawing.Point(10, 198)
        Me.lblMailTo.Size = New System.Drawing.Size(80, 20)
        Me.lblMailTo.Name = "lblMailTo"
        Me.lblMailTo.Text = "To:"
        '
        'txtMailTo
        '
        Me.txtMailTo.Location = New System.Drawing.Point(100, 196)
        Me.txtMailTo.Size = New System.Drawing.Size(300, 20)
        Me.txtMailTo.Name = "txtMailTo"
        Me.txtMailTo.TabIndex = 9
        '
        'lblMailSubject
        '
        Me.lblMailSubject.Location = New System.Drawing.Point(10, 224)
        Me.lblMailSubject.Size = New System.Drawing.Size(80, 20)
        Me.lblMailSubject.Name = "lblMailSubject"
        Me.lblMailSubject.Text = "Subject:"
        '
        'txtMailSubject
        '
        Me.txtMailSubject.Location = New System.Drawing.Point(100, 222)
        Me.txtMailSubject.Size = New System.Drawing.Size(300, 20)
        Me.txtMailSubject.Name = "txtMailSubject"
        Me.txtMailSubject.TabIndex = 10
        '
        'lblMemoryLimit
        '
        Me.lblMemoryLimit.Location = New System.Drawing.Point(10, 252)
        Me.lblMemoryLimit.Size = New System.Drawing.Size(190, 20)
        Me.lblMemoryLimit.Name = "lblMemoryLimit"
        Me.lblMemoryLimit.Text = "Low memory below (MB):"
        '
        'nudMemoryLimit
        '
        Me.nudMemoryLimit.Location = New System.Drawing.Point(200, 250)
        Me.nudMemoryLimit.Size = New System.Drawing.Size(80, 20)
        Me.nudMemoryLimit.Maximum = New Decimal(New Integer() {1048576, 0, 0, 0})
        Me.nudMemoryLimit.Name = "nudMemoryLimit"
        Me.nudMemoryLimit.TabIndex = 11
        '
        'lblFilesPath
        '
        Me.lblFilesPath.Location = New System.Drawing.Point(10, 12)
        Me.lblFilesPath.Size = New System.Drawing.Size(120, 20)
        Me.lblFilesPath.Name = "lblFilesPath"
        Me.lblFilesPath.Text = "Save snapshots in:"
        '
        'rbAppFolder
        '
        Me.rbAppFolder.Location = New System.Drawing.Point(130, 10)
        Me.rbAppFolder.Size = New System.Drawing.Size(120, 20)
        Me.rbAppFolder.Name = "rbAppFolder"
        Me.rbAppFolder.TabIndex = 0
        Me.rbAppFolder.Text = "Program folder"
        '
        'rbMyDocuments
        '
        Me.rbMyDocuments.Location = New System.Drawing.Point(260, 10)
        Me.rbMyDocuments.Size = New System.Drawing.Size(120, 20)
        Me.rbMyDocuments.Name = "rbMyDocuments"
        Me.rbMyDocuments.TabIndex = 1
        Me.rbMyDocuments.Text = "My Documents"
        '
        'chkShowSnapshot
        '
        Me.chkShowSnapshot.Location = New System.Drawing.Point(10, 40)
        Me.chkShowSnapshot.Size = New System.Drawing.Size(380, 20)
        Me.chkShowSnapshot.Name = "chkShowSnapshot"
        Me.chkShowSnapshot.TabIndex = 2
        Me.chkShowSnapshot.Text = "Open a snapshot after saving it"
        '
        'chkCheckResponding
        '
        Me.chkCheckResponding.Location = New System.Drawing.Point(10, 66)
        Me.chkCheckResponding.Size = New System.Drawing.Size(380, 20)
        Me.chkCheckResponding.Name = "chkCheckResponding"
        Me.chkCheckResponding.TabIndex = 3
        Me.chkCheckResponding.Text = "Check whether a process responds"
        '
        'chkResolveDNS
        '
        Me.chkResolveDNS.Location = New System.Drawing.Point(10, 92)
        Me.chkResolveDNS.Size = New System.Drawing.Size(380, 20)
        Me.chkResolveDNS.Name = "chkResolveDNS"
        Me.chkResolveDNS.TabIndex = 4
        Me.chkResolveDNS.Text = "Resolve DNS names of connections"
        '
        'chkMusicPlayerDeleteFiles
        '
        Me.chkMusicPlayerDeleteFiles.Location = New System.Drawing.Point(10, 118)
        Me.chkMusicPlayerDeleteFiles.Size = New System.Drawing.Size(380, 20)
        Me.chkMusicPlayerDeleteFiles.Name = "chkMusicPlayerDeleteFiles"
        Me.chkMusicPlayerDeleteFiles.TabIndex = 5
        Me.chkMusicPlayerDeleteFiles.Text = "Music player deletes files too"
        '
        'lblDateTimeFormat
        '
        Me.lblDateTimeFormat.Location = New System.Drawing.Point(10, 150)
        Me.lblDateTimeFormat.Size = New System.Drawing.Size(260, 20)
        Me.lblDateTimeFormat.Name = "lblDateTimeFormat"
        Me.lblDateTimeFormat.Text = ""
        '
        'btnDateFormat
        '
        Me.btnDateFormat.Location = New System.Drawing.Point(280, 146)
        Me.btnDateFormat.Size = New System.Drawing.Size(120, 24)
        Me.btnDateFormat.Name = "btnDateFormat"
        Me.btnDateFormat.TabIndex = 6
        Me.btnDateFormat.Text = "Date format..."
        '
        'btnFont
        '
        Me.btnFont.Location = New System.Drawing.Point(10, 10)
        Me.btnFont.Size = New System.Drawing.Size(120, 24)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.TabIndex = 0
        Me.btnFont.Text = "Font..."
        '
        'btnForeColor
        '
        Me.btnForeColor.Location = New System.Drawing.Point(140, 10)
        Me.btnForeColor.Size = New System.Drawing.Size(120, 24)
        Me.btnForeColor.Name = "btnForeColor"
        Me.btnForeColor.TabIndex = 1
        Me.btnForeColor.Text = "Text colour..."
        '
        'btnBackColor
        '
        Me.btnBackColor.Location = New System.Drawing.Point(270, 10)
        Me.btnBackColor.Size = New System.Drawing.Size(120, 24)
        Me.btnBackColor.Name = "btnBackColor"
        Me.btnBackColor.TabIndex = 2
        Me.btnBackColor.Text = "Back colour..."
        '
        'lblPreview
        '
        Me.lblPreview.Location = New System.Drawing.Point(10, 44)
        Me.lblPreview.Size = New System.Drawing.Size(380, 60)
        Me.lblPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPreview.Name = "lblPreview"
        Me.lblPreview.Text = "<12:00:00> Process NOTEPAD started."
        '
        'lblOpacity
        '
        Me.lblOpacity.Location = New System.Drawing.Point(10, 118)
        Me.lblOpacity.Size = New System.Drawing.Size(190, 20)
        Me.lblOpacity.Name = "lblOpacity"
        Me.lblOpacity.Text = "Initial opacity (%):"
        '
        'nudOpacity
        '
        Me.nudOpacity.Location = New System.Drawing.Point(200, 116)
        Me.nudOpacity.Size = New System.Drawing.Size(80, 20)
        Me.nudOpacity.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudOpacity.Name = "nudOpacity"
        Me.nudOpacity.TabIndex = 3
        '
        'lblDisappear
        '
        Me.lblDisappear.Location = New System.Drawing.Point(10, 146)
        Me.lblDisappear.Size = New System.Drawing.Size(190, 20)
        Me.lblDisappear.Name = "lblDisappear"
        Me.lblDisappear.Text = "Fades after (seconds, 0 keeps it):"
        '
        'nudDisappear
        '
        Me.nudDisappear.Location = New System.Drawing.Point(200, 144)
        Me.nudDisappear.Size = New System.Drawing.Size(80, 20)
        Me.nudDisappear.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.nudDisappear.Name = "nudDisappear"
        Me.nudDisappear.TabIndex = 4
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(270, 314)
        Me.btnOk.Size = New System.Drawing.Size(75, 26)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.TabIndex = 1
        Me.btnOk.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(351, 314)
        Me.btnCancel.Size = New System.Drawing.Size(75, 26)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Sounds|*.wav|All files|*.*"
        '
        'frmSettings
        '
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(432, 346)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents cboEvent As System.Windows.Forms.ComboBox
    Friend WithEvents chkEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents lblExclude As System.Windows.Forms.Label
    Friend WithEvents txtExclude As System.Windows.Forms.TextBox
    Friend WithEvents chkSound As System.Windows.Forms.CheckBox
    Friend WithEvents txtSound As System.Windows.Forms.TextBox
    Friend WithEvents btnSound As System.Windows.Forms.Button
    Friend WithEvents chkMail As System.Windows.Forms.CheckBox
    Friend WithEvents lblMailServer As System.Windows.Forms.Label
    Friend WithEvents txtMailServer As System.Windows.Forms.TextBox
    Friend WithEvents lblMailFrom As System.Windows.Forms.Label
    Friend WithEvents txtMailFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblMailTo As System.Windows.Forms.Label
    Friend WithEvents txtMailTo As System.Windows.Forms.TextBox
    Friend WithEvents lblMailSubject As System.Windows.Forms.Label
    Friend WithEvents txtMailSubject As System.Windows.Forms.TextBox
    Friend WithEvents lblMemoryLimit As System.Windows.Forms.Label
    Friend WithEvents nudMemoryLimit As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFilesPath As System.Windows.Forms.Label
    Friend WithEvents rbAppFolder As System.Windows.Forms.RadioButton
    Friend WithEvents rbMyDocuments As System.Windows.Forms.RadioButton
    Friend WithEvents chkShowSnapshot As System.Windows.Forms.CheckBox
    Friend WithEvents chkCheckResponding As System.Windows.Forms.CheckBox
    Friend WithEvents chkResolveDNS As System.Windows.Forms.CheckBox
    Friend WithEvents chkMusicPlayerDeleteFiles As System.Windows.Forms.CheckBox
    Friend WithEvents lblDateTimeFormat As System.Windows.Forms.Label
    Friend WithEvents btnDateFormat As System.Windows.Forms.Button
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents btnForeColor As System.Windows.Forms.Button
    Friend WithEvents btnBackColor As System.Windows.Forms.Button
    Friend WithEvents lblPreview As System.Windows.Forms.Label
    Friend WithEvents lblOpacity As System.Windows.Forms.Label
    Friend WithEvents nudOpacity As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDisappear As System.Windows.Forms.Label
    Friend WithEvents nudDisappear As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
