Imports informer

''' <summary>
''' Each test starts with StandIn, which writes fresh services.txt and shares.txt files, then opens
''' a form on them and changes those files to check what the form shows and does. The service lines
''' hold name, display name, type, state, path and account. The state numbers follow
''' ServiceControllerStatus, where 1 is Stopped, 4 is Running and 7 is Paused.
''' </summary>
Public Class ListFormTests

    ''' <summary>
    ''' Joins the cells of a row with "|" and the rows with line feeds, so a failed WaitFor
    ''' assertion prints the whole list as its message.
    ''' </summary>
    Private Shared Function Rows(ByVal lv As ListView) As String
        Return String.Join(vbLf, lv.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))))
    End Function

    <Fact>
    Public Sub ServicesScreenListsTheActiveServicesAndFollowsChanges()
        ' Idle has state 1 (Stopped), and the next assertions expect one row, so the screen lists
        ' only services that are not stopped.
        Dim dir As String = StandIn("Spooler|Print Spooler|16|4|C:\Windows\System32\spoolsv.exe|LocalSystem" & vbLf &
                                    "Idle|Idle one|32|1|C:\idle.exe|LocalSystem" & vbLf, "")
        Using f As New frmCurrServices
            f.Show()
            Assert.Equal(1, f.lvCurrent.Items.Count)
            ' The type 16 from the line is shown as WIN32 OWN PROCESS and the state 4 as RUNNING.
            Assert.Equal({"Spooler", "Print Spooler", "RUNNING", "WIN32 OWN PROCESS", "C:\Windows\System32\spoolsv.exe", "LocalSystem"},
                         f.lvCurrent.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray())
            Assert.Equal("1 services", f.tslTotal.Text)
            ' The condition is never true, so this always pumps messages for the full second.
            ' Without the wait, the file change below could land before the watcher's first list
            ' and never be seen as a change.
            WaitFor(Function() False, 1) ' the watcher takes its first list
            File.WriteAllText(Path.Combine(dir, "services.txt"), "Spooler|Print Spooler|16|7|C:\spoolsv.exe|LocalSystem" & vbLf &
                              "Dhcp|DHCP Client|32|4|C:\svchost.exe|LocalService" & vbLf)
            ' Spooler moves to state 7, so its row should read PAUSED in place. Dhcp (state 4)
            ' should be added after it, so the watcher has to both update and add rows.
            Assert.True(WaitFor(Function() f.lvCurrent.Items.Count = 2 AndAlso f.lvCurrent.Items(0).SubItems(2).Text = "PAUSED"), Rows(f.lvCurrent))
            Assert.Equal("Dhcp", f.lvCurrent.Items(1).Text)
            ' When Spooler drops out of the file, its row must go and only Dhcp stays.
            File.WriteAllText(Path.Combine(dir, "services.txt"), "Dhcp|DHCP Client|32|4|C:\svchost.exe|LocalService" & vbLf)
            Assert.True(WaitFor(Function() f.lvCurrent.Items.Count = 1 AndAlso f.lvCurrent.Items(0).Text = "Dhcp"), Rows(f.lvCurrent))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PauseActsOnTheSelectedServiceAndADriverCannotBePaused()
        Dim dir As String = StandIn("Spooler|Print Spooler|16|4|C:\spoolsv.exe|LocalSystem" & vbLf &
                                    "Tcpip|TCP/IP Protocol Driver|1|4|\SystemRoot\System32\drivers\tcpip.sys|" & vbLf &
                                    "Dhcp|DHCP Client|32|4|C:\svchost.exe|LocalService" & vbLf, "")
        Using f As New frmCurrServices
            f.Show()
            ' Tcpip has type 1, a bit inside the device mask &HB that GetDevices enumerates, and
            ' the form offers Stop but not Pause for it.
            f.lvCurrent.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "Tcpip").Selected = True
            Assert.False(f.btnPause.Enabled)
            Assert.True(f.btnStop.Enabled)
            f.lvCurrent.SelectedItems(0).Selected = False
            f.lvCurrent.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "Spooler").Selected = True
            Assert.True(f.btnPause.Enabled)
            ' Pausing opens no message box; the stub changes the line's state in services.txt at
            ' once, so the next assertion needs no wait.
            Assert.Equal(0, AnswerBoxes(Sub() f.btnPause.PerformClick(), DialogResult.OK))
            Assert.Contains("Spooler|Print Spooler|16|7|C:\spoolsv.exe|LocalSystem", File.ReadAllText(Path.Combine(dir, "services.txt")))
            ' The service has gone before its row: no button acts on another service.
            File.WriteAllText(Path.Combine(dir, "services.txt"), "Dhcp|DHCP Client|32|4|C:\svchost.exe|LocalService" & vbLf)
            f.lvCurrent.SelectedItems(0).Selected = False
            ' No WaitFor runs here, so the watcher has not yet removed Spooler's row. The disabled
            ' buttons show that selecting a row checks the service again instead of trusting the
            ' row.
            f.lvCurrent.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "Spooler").Selected = True
            Assert.False(f.btnPause.Enabled)
            Assert.False(f.btnStop.Enabled)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SharesScreenListsSharesAndConnectionsAndFollowsChanges()
        ' A share line holds name, type, remark and path. A conn line names its share, user and
        ' computer, followed by two numbers.
        Dim dir As String = StandIn("", "share|Public|0|Shared files|C:\Users\Public" & vbLf & "conn|Public|alice|LAPTOP1|2|120" & vbLf)
        Using f As New frmCurrentShares
            f.Show()
            Assert.Equal(2, f.lvCurrent.Items.Count)
            ' Items(1) is the connection row: its first cell joins share and computer, type 0
            ' shows as DISK, and the path comes from the share.
            Assert.Equal({"Public\LAPTOP1", "Public", "DISK", "alice", "LAPTOP1", "2", "C:\Users\Public"},
                         f.lvCurrent.Items(1).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray())
            WaitFor(Function() False, 1) ' the watcher takes its first list
            File.AppendAllText(Path.Combine(dir, "shares.txt"), "share|Music|0||D:\Music" & vbLf)
            Assert.True(WaitFor(Function() f.lvCurrent.Items.Count = 3))
            Assert.Equal("Music", f.lvCurrent.Items(2).SubItems(1).Text)
            File.WriteAllText(Path.Combine(dir, "shares.txt"), "share|Public|0|Shared files|C:\Users\Public" & vbLf & "conn|Public|alice|LAPTOP1|5|180" & vbLf)
            ' The count stays 2, so the changed connection (2 becomes 5) updates its existing row
            ' instead of adding a new one.
            Assert.True(WaitFor(Function() f.lvCurrent.Items.Count = 2 AndAlso f.lvCurrent.Items(1).SubItems(5).Text = "5"))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub StopSharingWarnsTwiceOnlyForASpecialShare()
        ' IPC$ is the special share, and Public is an ordinary one.
        Dim dir As String = StandIn("", "share|IPC$|2147483651|Remote IPC|" & vbLf & "share|Public|0||C:\Public" & vbLf)
        Using f As New frmCurrentShares
            f.Show()
            f.lvCurrent.Items(0).Selected = True
            ' The special share needs two answered confirmations, and the ordinary share at
            ' Items(1) needs one. No wait runs between the clicks, so both rows are still where
            ' Show put them. The empty file checked after the Using block proves both shares were
            ' removed.
            Assert.Equal(2, AnswerBoxes(Sub() f.btnDelShare.PerformClick(), DialogResult.Yes))
            f.lvCurrent.Items(1).Selected = True
            Assert.Equal(1, AnswerBoxes(Sub() f.btnDelShare.PerformClick(), DialogResult.Yes))
            f.Close()
        End Using
        Assert.Equal("", File.ReadAllText(Path.Combine(dir, "shares.txt")))
    End Sub

    <Fact>
    Public Sub ClosingAConnectionEndsTheSessionsOfItsComputerOnly()
        Dim dir As String = StandIn("", "share|Public|0||C:\Public" & vbLf & "conn|Public||LAPTOP1|1|10" & vbLf & "conn|Public||LAPTOP2|1|10" & vbLf)
        Using f As New frmCurrentShares
            f.Show()
            ' The first row is deselected before LAPTOP2's row is selected, so the close acts on
            ' that single row.
            f.lvCurrent.Items(0).Selected = False
            f.lvCurrent.Items(2).Selected = True
            Assert.Equal("LAPTOP2", f.lvCurrent.SelectedItems(0).SubItems(4).Text)
            Assert.Equal(1, AnswerBoxes(Sub() f.btnConnClose.PerformClick(), DialogResult.Yes))
            ' Only the LAPTOP2 row goes. The remaining rows are the share (empty computer cell)
            ' and LAPTOP1, and services.txt keeps the LAPTOP1 line, so the close matched on the
            ' computer.
            Assert.True(WaitFor(Function() f.lvCurrent.Items.Count = 2), Rows(f.lvCurrent))
            Assert.Equal({"", "LAPTOP1"}, f.lvCurrent.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(4).Text).ToArray())
            f.Close()
        End Using
        Assert.Equal("share|Public|0||C:\Public" & vbLf & "conn|Public||LAPTOP1|1|10" & vbLf, File.ReadAllText(Path.Combine(dir, "shares.txt")))
    End Sub

    <Fact>
    Public Sub ProcessesScreenListsProcessesAndAddsANewOneInKilobytes()
        StandIn("", "")
        Using f As New frmProcesses
            f.Show()
            Try
                Dim own As String = Process.GetCurrentProcess().Id.ToString()
                Assert.Contains(own, f.lvProc.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                Dim p As New frmProcesses.ProcessInfo With {.PID = 999999, .ProcessName = "newone", .ProcessorTime = "0",
                    .ProcessPriority = frmProcesses.PiPriority.Normal, .MemoryUsage = 5120}
                ' The handler is called directly instead of waiting for a real process, so the add
                ' and remove paths are tested without a watcher.
                f.ProcessChangeHandler.Invoke(p, frmProcesses.ProcAction.procStarted)
                Dim row As ListViewItem = f.lvProc.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "999999")
                ' 5120 is shown unscaled, formatted with the current culture's group separator, so
                ' MemoryUsage is taken as already being in kilobytes.
                Assert.Equal(5120.ToString("#,#0"), row.SubItems(6).Text)
                f.ProcessChangeHandler.Invoke(p, frmProcesses.ProcAction.procExited)
                Assert.DoesNotContain("999999", f.lvProc.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AFrozenProcessRowShowsGoAndTheFrozenNotice()
        StandIn("", "")
        Dim own As String = Process.GetCurrentProcess().Id.ToString()
        ' CheckResponding and Freezed are shared state that outlive the form, so the Finally block
        ' restores both for the tests that follow.
        AppSettings.CheckResponding = True
        Freezed.Add(own, own)
        Using f As New frmProcesses
            f.Show()
            Try
                f.lvProc.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = own).Selected = True
                Assert.Equal("Go!", f.btnFreeze.Text)
                Assert.Equal("This process is freezed!", f.StatusBar1.Panels(2).Text)
                ' The notice panel is widened to 172 to fit its text.
                Assert.Equal(172, f.StatusBar1.Panels(2).Width)
            Finally
                AppSettings.CheckResponding = False
                Freezed.Remove(own)
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ClickingAColumnSortsByItsValueAndAgainReverses()
        Dim c As New ItemComparer
        Dim a As New ListViewItem({"10", "b", "x", "9"})
        Dim b As New ListViewItem({"9", "a", "x", "10"})
        c.ColumnIndex = 0
        ' Column 0 compares "10" and "9" as numbers, giving 10 > 9; as text, "10" would sort
        ' before "9".
        Assert.True(c.Compare(a, b) > 0)
        c.ColumnIndex = 3
        ' On a new column the order is ascending, so 9 < 10.
        Assert.True(c.Compare(a, b) < 0)
        c.ColumnIndex = 3
        ' Setting the same column again reverses the order, so the same pair now compares greater.
        Assert.True(c.Compare(a, b) > 0)
        c.ColumnIndex = 1
        ' Switching to column 1 goes back to ascending and compares as text: "b" > "a".
        Assert.True(c.Compare(a, b) > 0)
    End Sub

End Class
