Imports informer

Public Class ScreenTests

    ''' <summary>
    ''' Snapshots are saved under the program's startup folder in "&lt;ProductName&gt; Snapshots";
    ''' the tests compare file counts there before and after a save.
    ''' </summary>
    Private Shared Function SnapshotFolder() As String
        Return Path.Combine(Application.StartupPath, Application.ProductName & " Snapshots")
    End Function

    <Fact>
    Public Sub SystemScreenSavesItsListAsAnHtmlSnapshot()
        StandIn("", "")
        Using f As New frmSystem
            f.Show()
            ' With empty StandIn arguments, the list ends with an "End of item 1" row and the
            ' status bar counts one item.
            Assert.Equal("End of item 1", f.lvInfo.Items(f.lvInfo.Items.Count - 1).Text)
            Assert.Equal("Total 1 items", f.StatusBar1.Panels(0).Text)
            ' The folder may not exist before the first save, in which case the count starts at 0.
            Dim before As Integer = If(Directory.Exists(SnapshotFolder), Directory.GetFiles(SnapshotFolder).Length, 0)
            ' The save panel is found by its trimmed text, so padding spaces around "Click to
            ' save" do not matter.
            Dim save As StatusBarPanel = f.StatusBar1.Panels.Cast(Of StatusBarPanel)().First(Function(p) p.Text.Trim() = "Click to save")
            ' The expected 1 is the count AnswerBoxes gives for the single message box after the
            ' save, answered with OK.
            Assert.Equal(1, AnswerBoxes(Sub() CallPrivate(f, "StatusBar1_PanelClick", f.StatusBar1, New StatusBarPanelClickEventArgs(save, MouseButtons.Left, 1, 0, 0)), DialogResult.OK))
            ' The file with the latest write time is taken to be the snapshot just saved.
            Dim newest As String = Directory.GetFiles(SnapshotFolder).OrderBy(Function(n) File.GetLastWriteTime(n)).Last()
            Assert.Equal(before + 1, Directory.GetFiles(SnapshotFolder).Length)
            Assert.Contains("<TITLE>About Win32_OperatingSystem</TITLE>", File.ReadAllText(newest))
            ' The snapshot holds the first list row's text, so it is written from the list's
            ' contents.
            Assert.Contains(f.lvInfo.Items(0).Text, File.ReadAllText(newest))
        End Using
    End Sub

    <Fact>
    Public Sub ProcessDetailsShowTheProcess()
        StandIn("", "")
        Dim own As Process = Process.GetCurrentProcess()
        Using f As New frmProcessInfo
            f.Show()
            ' Setting ProcessID is what fills the form; the test process is used because its name,
            ' owner and executable are known.
            f.ProcessID = own.Id
            Assert.Equal("About " & own.ProcessName, f.Text)
            Assert.Equal(Environment.MachineName & "\" & Environment.UserName, f.txtUser.Text)
            Assert.Equal(own.MainModule.FileName, f.txtExePath.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ProcessSnapshotIsWrittenToItsEndAndTheProgramGoesOn()
        StandIn("", "")
        Using f As New frmProcessInfo
            f.Show()
            f.ProcessID = Process.GetCurrentProcess().Id
            Dim before As Integer = If(Directory.Exists(SnapshotFolder), Directory.GetFiles(SnapshotFolder).Length, 0)
            Assert.Equal(1, AnswerBoxes(Sub() CallPrivate(f, "btnInfo_Click", f.btnInfo, EventArgs.Empty), DialogResult.OK))
            Dim newest As String = Directory.GetFiles(SnapshotFolder).OrderBy(Function(n) File.GetLastWriteTime(n)).Last()
            ' The file name must contain " snapshot -", and its contents must reach the "End"
            ' marker, showing the file was written through to its end.
            Assert.Contains(" snapshot -", newest)
            Assert.Contains("<b>End</font>", File.ReadAllText(newest))
            Assert.Equal(before + 1, Directory.GetFiles(SnapshotFolder).Length)
        End Using
    End Sub

    <Fact>
    Public Sub ProcessDetailsOfAProcessThatExitedDescribeNoOtherProcess()
        StandIn("", "")
        ' The sleep runs for 30 so it is still alive when the form first reads it.
        Dim p As Process = Process.Start("sleep", "30")
        Using f As New frmProcessInfo
            f.Show()
            f.ProcessID = p.Id
            Assert.Equal("About sleep", f.Text)
            p.Kill()
            ' WaitForExit makes sure the process is gone before its id is set again, so the form
            ' sees an exited process.
            p.WaitForExit()
            ' It has exited: nothing of another process is shown or saved.
            f.ProcessID = p.Id
            Assert.Equal("About ...", f.Text)
            Assert.Equal("N/A", f.txtExePath.Text)
            ' For the exited process the save click shows no message box, so no snapshot is
            ' written.
            Assert.Equal(0, AnswerBoxes(Sub() CallPrivate(f, "btnInfo_Click", f.btnInfo, EventArgs.Empty), DialogResult.OK))
        End Using
    End Sub

    <Fact>
    Public Sub ServiceDetailsShowTheServiceAskedForLast()
        StandIn("Spooler|Print Spooler|16|4|C:\spoolsv.exe|LocalSystem|Queues print jobs" & vbLf &
                "Dhcp|DHCP Client|32|4|C:\svchost.exe|LocalService|Leases addresses" & vbLf, "")
        Using f As New frmServiceInfo
            f.Show()
            ' Mono's WebBrowser keeps no page, so the page is taken as the work completes.
            Dim pages As New List(Of String)
            ' Each completed, non-cancelled run's result is recorded as the page text.
            AddHandler f.BackgroundWorker1.RunWorkerCompleted, Sub(sender, e) If Not e.Cancelled Then pages.Add(CStr(e.Result))
            ' The two services are asked for back to back, so the second request arrives while the
            ' first may still be running.
            For Each name As String In {"Spooler", "Dhcp"}
                f._aESS = New ENUM_SERVICE_STATUS With {.lpServiceName = name, .dwServiceType = 16}
                f.DisplayServiceInfo()
            Next
            ' Exactly one page with the worker idle means only one request produced a page, and it
            ' must be the one for Dhcp, the last asked for.
            Assert.True(WaitFor(Function() pages.Count = 1 AndAlso Not f.BackgroundWorker1.IsBusy))
            Assert.Contains("Leases addresses", pages.Last())
        End Using
    End Sub

    ''' <summary>
    ''' An mp3 file of 16,000 bytes (one second at 128 kbit/s) ending in an ID3v1 tag.
    ''' </summary>
    Private Shared Sub WriteMp3(ByVal fileName As String, ByVal title As String)
        ' The file is 16,000 zero bytes; the last 128 are the ID3v1 tag area.
        Dim data(15999) As Byte
        ' "TAG" plus three 30-character fields makes 93 bytes; the rest of the 128-byte tag stays
        ' zero.
        Dim tag As String = "TAG" & title.PadRight(30) & "Artist".PadRight(30) & "Album".PadRight(30)
        ' The tag starts at offset 16000 - 128 = 15872, so it ends exactly at the file's end.
        Text.Encoding.ASCII.GetBytes(tag).CopyTo(data, 16000 - 128)
        File.WriteAllBytes(fileName, data)
    End Sub

    <Fact>
    Public Sub MusicPlayerLoadsItsPlaylistAndPlaysThroughTheMainWindowItems()
        Dim dir As String = StandIn("", "")
        WriteMp3(Path.Combine(dir, "one.mp3"), "First song")
        WriteMp3(Path.Combine(dir, "TWO.MP3"), "Second song")
        Dim playlist As String = Path.Combine(Application.StartupPath, "player.playlist")
        ' The program's paths are Windows paths (MONO_IOMAP=all maps them here).
        File.WriteAllLines(playlist, {"one.mp3", "TWO.MP3", "gone.mp3"}.Select(Function(n) Path.Combine(dir, n).Replace("/", "\")).ToArray())
        ' The default form instances are used so that the main window's menu items drive the same
        ' player form the test inspects.
        Dim main As frmInformer = informer.My.MyProject.Forms.frmInformer
        Dim player As frmMP3 = informer.My.MyProject.Forms.frmMP3
        Try
            main.Show()
            main.mnuPlayer.PerformClick()
            Assert.Equal(2, player.lvPlayList.Items.Count)
            Assert.Equal({"one.mp3", "First song", "Artist", "Album"},
                         player.lvPlayList.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray())
            main.mnuPlay.PerformClick()
            Assert.Equal("Music player - playing", player.Text)
            ' 16,000 bytes at 128 kbit/s is one second, which matches a Maximum of 1000 in
            ' thousandths.
            Assert.Equal(1000, player.tbPlay.Maximum)
            main.mnuPause.PerformClick()
            Assert.Equal("Music player - paused", player.Text)
            main.mnuNext.PerformClick()
            Assert.Equal(1, player.lvPlayList.SelectedIndices(0))
            Assert.EndsWith("TWO.MP3", player.ToolStripStatusLabel2.Text)
            ' The second one-second track plays to its end, and the selection must come back to
            ' the first entry within the limit of 4.
            Assert.True(WaitFor(Function() player.lvPlayList.SelectedIndices(0) = 0, 4))
        Finally
            player.Close()
            main.Close()
            File.Delete(playlist)
        End Try
    End Sub

    <Fact>
    Public Sub MusicPlayerDropsMissingFilesTillNoneIsLeft()
        Dim dir As String = StandIn("", "")
        Dim files() As String = {"one.mp3", "two.mp3", "three.mp3"}.Select(Function(n) Path.Combine(dir, n)).ToArray()
        Array.ForEach(files, Sub(n) WriteMp3(n, "Song"))
        Dim playlist As String = Path.Combine(Application.StartupPath, "player.playlist")
        File.WriteAllLines(playlist, files.Take(2).Select(Function(n) n.Replace("/", "\")).ToArray())
        Using player As New frmMP3
            Try
                player.Show()
                ' A file the device cannot open has no length.
                File.WriteAllBytes(files(0), {})
                player.btnPlay_Click(Nothing, EventArgs.Empty)
                Assert.Equal(0, player.tbPlay.Maximum)
                ' The timer is stopped so it does not move play on while the files are deleted
                ' below.
                player.Timer1.Enabled = False
                ' In random order every entry has gone.
                player.chkRandom.Checked = True
                File.Delete(files(0))
                File.Delete(files(1))
                ' With random order on and both files gone, Next removes every missing entry and
                ' leaves the list empty.
                player.btnNext_Click(Nothing, EventArgs.Empty)
                Assert.Equal(0, player.lvPlayList.Items.Count)
                ' The only entry has gone when it is played.
                CallPrivate(player, "PushToListView", CObj(New String() {files(2)}))
                File.Delete(files(2))
                player.btnPlay_Click(Nothing, EventArgs.Empty)
                Assert.Equal(0, player.lvPlayList.Items.Count)
                ' The only entry is deleted.
                WriteMp3(files(2), "Song")
                CallPrivate(player, "PushToListView", CObj(New String() {files(2)}))
                ' The Delete key asks for confirmation; answering Yes removes the only entry, and
                ' the status then shows zero items.
                Assert.Equal(1, AnswerBoxes(Sub() CallPrivate(player, "lvPlayList_KeyUp", player, New KeyEventArgs(Keys.Delete)), DialogResult.Yes))
                Assert.Equal("Items - 0", player.ToolStripStatusLabel1.Text)
            Finally
                player.Close()
                File.Delete(playlist)
            End Try
        End Using
    End Sub

End Class
