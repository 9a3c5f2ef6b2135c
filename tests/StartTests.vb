Imports informer

Public Class StartTests

    <Fact>
    Public Sub MainWindowShowsUsageAndStopsTheWatchersWhenItCloses()
        StandIn("", "")
        Dim main As frmInformer = informer.My.MyProject.Forms.frmInformer
        main.Show()
        Try
            Assert.NotNull(ProcessWatchMachine)
            Assert.True(WaitFor(Function() main.lblProcesses.Text Like "Processes: [1-9]*Threads: [1-9]*"), main.lblProcesses.Text)
            Assert.Matches("^CPU: -?\d+ %$", main.lblCPU.Text)
            Assert.Matches("^Free memory: [\d,]+ MB$", main.lblMemory.Text)
        Finally
            main.Close()
        End Try
        Assert.Null(ProcessWatchMachine)
        Assert.Null(MemoryWatchMachine)
        Assert.True(aSysUsage._stop)
    End Sub

    <Fact>
    Public Sub AProcessStartedByHandGivesNoticesInThePopup()
        StandIn("", "")
        Dim main As frmInformer = informer.My.MyProject.Forms.frmInformer
        main.Show()
        Try
            Dim popup As frmWatcherInfo = informer.My.MyProject.Forms.frmWatcherInfo
            Dim p As Process = Process.Start("sleep", "30")
            Assert.True(WaitFor(Function() popup.txtEvents.Text.Contains("Process SLEEP started.")), popup.txtEvents.Text)
            Assert.True(popup.Visible)
            p.Kill()
            Assert.True(WaitFor(Function() popup.txtEvents.Text.Contains("Process SLEEP exited.")), popup.txtEvents.Text)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub WatchersOfDisabledEventsAreNotStarted()
        StandIn("", "")
        Using anchor As New Form
            anchor.Show()
            AppSettings.EvntProcessStart.Enabled = False
            AppSettings.EvntProcessExit.Enabled = False
            AppSettings.EvntLowMemory.Enabled = False
            Try
                StartWatchers()
                Assert.Null(ProcessWatchMachine)
                Assert.Null(MemoryWatchMachine)
                Assert.NotNull(ShareWatchMachine)
            Finally
                StopWatchers()
                AppSettings.EvntProcessStart.Enabled = True
                AppSettings.EvntProcessExit.Enabled = True
                AppSettings.EvntLowMemory.Enabled = True
            End Try
            Assert.Null(ShareWatchMachine)
        End Using
    End Sub

End Class
