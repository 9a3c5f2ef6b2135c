Imports informer
Imports Microsoft.Win32

Public Class SettingsTests

    <Fact>
    Public Sub SettingsAreKeptAndLoadedAgain()
        StandIn("", "")
        Try
            ' Values unlike the defaults are saved and then overwritten, so the asserts pass only
            ' if Load brings back the saved ones.
            AppSettings.EvntShareOpen.Exclude = "IPC$"
            AppSettings.Eventsfont = New Font("Tahoma", 12.0!)
            AppSettings.Eventsbkcolor = Color.FromArgb(255, 1, 2, 3)
            AppSettings.FilesPath = FilesPathSettings.MyDocuments
            AppSettings.Save()
            AppSettings.EvntShareOpen.Exclude = ""
            AppSettings.Eventsfont = New Font("Tahoma", 8.0!)
            AppSettings.Eventsbkcolor = Color.White
            AppSettings.FilesPath = FilesPathSettings.AppFolder
            AppSettings.Load()
            Assert.Equal("IPC$", AppSettings.EvntShareOpen.Exclude)
            Assert.Equal(12.0!, AppSettings.Eventsfont.Size)
            ' Colors are compared by their ARGB value, since Color equality also compares how the
            ' color was made.
            Assert.Equal(Color.FromArgb(255, 1, 2, 3).ToArgb(), AppSettings.Eventsbkcolor.ToArgb())
            Assert.Equal(FilesPathSettings.MyDocuments, AppSettings.FilesPath)
        Finally
            AppSettings.EvntShareOpen.Exclude = ""
            AppSettings.FilesPath = FilesPathSettings.AppFolder
            ' Deleting the key tree removes what Save wrote; False keeps an absent key from
            ' raising an error.
            Registry.CurrentUser.DeleteSubKeyTree(AppSettings.KeyPath, False)
        End Try
    End Sub

    <Fact>
    Public Sub SettingsDialogKeepsValuesOnOkOnly()
        StandIn("", "")
        Try
            Using f As New frmSettings(Nothing)
                f.Show()
                ' The asserts below show that index 7 edits EvntLowMemory and index 0 edits
                ' EvntProcessStart.
                f.cboEvent.SelectedIndex = 7
                f.txtMailServer.Text = "127.0.0.1"
                f.cboEvent.SelectedIndex = 0
                f.chkEnabled.Checked = False
                f.nudDisappear.Value = 0
                ' Cancel must leave the shared settings untouched, as checked right after this
                ' form.
                f.btnCancel.PerformClick()
                f.Close()
            End Using
            Assert.Equal("", AppSettings.EvntLowMemory.MailServer)
            Assert.True(AppSettings.EvntProcessStart.Enabled)
            Using f As New frmSettings(Nothing)
                f.Show()
                f.cboEvent.SelectedIndex = 7
                f.txtMailServer.Text = "127.0.0.1"
                f.cboEvent.SelectedIndex = 0
                f.chkEnabled.Checked = False
                f.nudDisappear.Value = 0
                ' OK applies every edit, including those made while another event was selected,
                ' and writes them to the registry.
                f.btnOk.PerformClick()
            End Using
            Assert.Equal("127.0.0.1", AppSettings.EvntLowMemory.MailServer)
            Assert.False(AppSettings.EvntProcessStart.Enabled)
            Assert.Equal(0, AppSettings.EvntWindowDisappear)
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(AppSettings.KeyPath)
                ' The registry holds the Boolean as the text "False".
                Assert.Equal("False", key.GetValue("EvntProcessStart.Enabled"))
            End Using
        Finally
            StopWatchers()
            AppSettings.EvntProcessStart.Enabled = True
            AppSettings.EvntLowMemory.MailServer = ""
            AppSettings.EvntWindowDisappear = 10
            Registry.CurrentUser.DeleteSubKeyTree(AppSettings.KeyPath, False)
        End Try
    End Sub

End Class
