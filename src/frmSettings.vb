''' <summary>
''' The settings dialog: every AppSettings value that nothing else sets. The values are edited on
''' copies; OK keeps them and restarts the watchers, Cancel leaves AppSettings as it was.
''' </summary>
Public Class frmSettings

    Private fInformer As frmInformer
    ''' <summary>
    ''' Copies of the eight event kinds, in the order of cboEvent's items.
    ''' </summary>
    Private EventCopies() As EventSettings
    Private ShownEvent As Integer = -1
    Private PrevDateTimeFormat As String = AppSettings.DateTimeFormat

    Public Sub New(ByVal informer As frmInformer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        fInformer = informer
        EventCopies = New EventSettings() {EvntProcessStart.Clone, EvntProcessExit.Clone, EvntServiceState.Clone, _
            EvntShareOpen.Clone, EvntShareClose.Clone, EvntNetworkOpen.Clone, EvntNetworkClose.Clone, EvntLowMemory.Clone}
        cboEvent.Items.AddRange(New String() {"Process started", "Process exited", "Service state changed", "Share opened", _
            "Share closed", "Network connection opened", "Network connection closed", "Low memory"})
        cboEvent.SelectedIndex = 0
        nudMemoryLimit.Value = AppSettings.EvntMemoryLimit

        rbAppFolder.Checked = (AppSettings.FilesPath = FilesPathSettings.AppFolder)
        rbMyDocuments.Checked = (AppSettings.FilesPath = FilesPathSettings.MyDocuments)
        chkShowSnapshot.Checked = AppSettings.ShowSnapshot
        chkCheckResponding.Checked = AppSettings.CheckResponding
        chkResolveDNS.Checked = AppSettings.ResolveDNS
        chkMusicPlayerDeleteFiles.Checked = AppSettings.MusicPlayerDeleteFiles
        lblDateTimeFormat.Text = "Date and time: " & Now.ToString(AppSettings.DateTimeFormat)

        lblPreview.Font = AppSettings.Eventsfont
        lblPreview.ForeColor = AppSettings.Eventsforecolor
        lblPreview.BackColor = AppSettings.Eventsbkcolor
        nudOpacity.Value = AppSettings.EvntWindowInitialOpacity
        nudDisappear.Value = AppSettings.EvntWindowDisappear
    End Sub

    Private Sub cboEvent_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEvent.SelectedIndexChanged
        KeepEvent()
        ShownEvent = cboEvent.SelectedIndex
        With EventCopies(ShownEvent)
            chkEnabled.Checked = .Enabled
            txtExclude.Text = .Exclude
            chkSound.Checked = .SoundEnabled
            txtSound.Text = .Sound
            chkMail.Checked = .MailEnabled
            txtMailServer.Text = .MailServer
            txtMailFrom.Text = .MailFrom
            txtMailTo.Text = .MailTo
            txtMailSubject.Text = .MailSubject
        End With
    End Sub

    ''' <summary>
    ''' Takes the controls' values into the copy of the event kind they show.
    ''' </summary>
    Private Sub KeepEvent()
        If ShownEvent < 0 Then Exit Sub
        With EventCopies(ShownEvent)
            .Enabled = chkEnabled.Checked
            .Exclude = txtExclude.Text
            .SoundEnabled = chkSound.Checked
            .Sound = txtSound.Text
            .MailEnabled = chkMail.Checked
            .MailServer = txtMailServer.Text
            .MailFrom = txtMailFrom.Text
            .MailTo = txtMailTo.Text
            .MailSubject = txtMailSubject.Text
        End With
    End Sub

    Private Sub btnSound_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSound.Click
        If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then txtSound.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub btnDateFormat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDateFormat.Click
        Using f As New frmDateFormat
            ' frmDateFormat's OK sets AppSettings.DateTimeFormat; Cancel here puts it back.
            If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                lblDateTimeFormat.Text = "Date and time: " & Now.ToString(AppSettings.DateTimeFormat)
            End If
        End Using
    End Sub

    Private Sub btnFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFont.Click
        FontDialog1.Font = lblPreview.Font
        If FontDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then lblPreview.Font = FontDialog1.Font
    End Sub

    Private Sub btnForeColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnForeColor.Click
        ColorDialog1.Color = lblPreview.ForeColor
        If ColorDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then lblPreview.ForeColor = ColorDialog1.Color
    End Sub

    Private Sub btnBackColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBackColor.Click
        ColorDialog1.Color = lblPreview.BackColor
        If ColorDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then lblPreview.BackColor = ColorDialog1.Color
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        KeepEvent()
        EvntProcessStart = EventCopies(0) : EvntProcessExit = EventCopies(1) : EvntServiceState = EventCopies(2)
        EvntShareOpen = EventCopies(3) : EvntShareClose = EventCopies(4) : EvntNetworkOpen = EventCopies(5)
        EvntNetworkClose = EventCopies(6) : EvntLowMemory = EventCopies(7)
        AppSettings.EvntMemoryLimit = CInt(nudMemoryLimit.Value)

        AppSettings.FilesPath = If(rbMyDocuments.Checked, FilesPathSettings.MyDocuments, FilesPathSettings.AppFolder)
        AppSettings.ShowSnapshot = chkShowSnapshot.Checked
        AppSettings.CheckResponding = chkCheckResponding.Checked
        AppSettings.ResolveDNS = chkResolveDNS.Checked
        AppSettings.MusicPlayerDeleteFiles = chkMusicPlayerDeleteFiles.Checked

        AppSettings.Eventsfont = lblPreview.Font
        AppSettings.Eventsforecolor = lblPreview.ForeColor
        AppSettings.Eventsbkcolor = lblPreview.BackColor
        AppSettings.EvntWindowInitialOpacity = CInt(nudOpacity.Value)
        AppSettings.EvntWindowDisappear = CInt(nudDisappear.Value)

        AppSettings.Save()
        StopWatchers()
        StartWatchers()
        If fInformer IsNot Nothing Then fInformer.ShowUsage()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmSettings_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then AppSettings.DateTimeFormat = PrevDateTimeFormat
    End Sub

End Class
