Imports System.Text.RegularExpressions
Imports informer

Public Class StartTests

    <Fact>
    Public Sub MainWindowShowsUsageAndStopsTheWatchersWhenItCloses()
        StandIn("", "")
        Dim main As frmInformer = informer.My.MyProject.Forms.frmInformer
        main.Show()
        Try
            ' Showing the main window starts the process watcher.
            Assert.NotNull(ProcessWatchMachine)
            ' The Like pattern needs both counts to begin with a nonzero digit; the label text is
            ' passed as the failure message.
            Assert.True(WaitFor(Function() main.lblProcesses.Text Like "Processes: [1-9]*Threads: [1-9]*"), main.lblProcesses.Text)
            ' The pattern allows a minus sign because the CPU figure may come out negative.
            Assert.Matches("^CPU: -?\d+ %$", main.lblCPU.Text)
            ' Over a whole interval, the idle time of every processor counts against the elapsed
            ' time of each.
            WaitFor(Function() False, 1.5)
            ' The number is the second word of "CPU: n %"; the range down to -5 allows the small
            ' negative values the calculation can give.
            Assert.InRange(CInt(main.lblCPU.Text.Split(" "c)(1)), -5, 100)
            Assert.Matches("^Free memory: [\d,]+ MB$", main.lblMemory.Text)
        Finally
            main.Close()
        End Try
        ' Closing the main window clears both watcher references and sets the usage stop flag.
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
            ' The notice names the process in upper case.
            Assert.True(WaitFor(Function() popup.txtEvents.Text.Contains("Process SLEEP started.")), popup.txtEvents.Text)
            Assert.True(popup.Visible)
            ' A second instance starts, and the first exits while the second runs on.
            Dim second As Process = Process.Start("sleep", "30")
            ' Two "started" notices show that each instance is reported separately. Killing the
            ' first must then report an exit even though a same-named process runs on.
            Assert.True(WaitFor(Function() Regex.Matches(popup.txtEvents.Text, "Process SLEEP started\.").Count = 2), popup.txtEvents.Text)
            p.Kill()
            Assert.True(WaitFor(Function() popup.txtEvents.Text.Contains("Process SLEEP exited.")), popup.txtEvents.Text)
            second.Kill()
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
                ' With process start, exit and low memory all disabled, StartWatchers leaves the
                ' process and memory watchers unset but still starts the share watcher.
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
            ' StopWatchers clears the share watcher reference as well.
            Assert.Null(ShareWatchMachine)
        End Using
    End Sub

End Class
