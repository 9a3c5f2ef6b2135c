Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports informer

Public Class NoticeTests

    <Fact>
    Public Sub LowMemoryNoticeIsMailedToTheServer()
        ' Both arguments are empty, so no service or share rows are supplied, and the returned
        ' folder is not needed here.
        StandIn("", "")
        Dim watcher As New clsMemoryWatcher
        ' 10 * 1024 * 1024 = 10,485,760, which the asserted notice shows as "10 Mb", i.e.
        ' 10,485,760 / 1,048,576.
        aSysUsage._memory = 10 * 1024 * 1024
        ' The watcher gets its own thread so that MailOf can start it as the raise action, only
        ' after the fake mail server is listening.
        Dim job As New Thread(AddressOf watcher.DoMonkeyJob)
        Try
            ' AddressOf job.Start hands Thread.Start over as the action, so the watcher begins
            ' only once the listener is ready.
            Dim received As String = MailOf(AppSettings.EvntLowMemory, AddressOf job.Start)
            Assert.Contains("LOW MEMORY! Memory available - 10 Mb.", received)
            ' The recipient comes from the MailTo that MailOf sets on the low-memory settings.
            Assert.Contains("RCPT TO:<own@example.com>", received)
        Finally
            ' Clearing _continue is how the test asks the watcher thread to stop; the thread is
            ' not joined.
            watcher._continue = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs raise with mail on for the event kind of settings and returns the mails that arrive; the
    ''' process-exit settings name another address.
    ''' </summary>
    Private Function MailOf(ByVal settings As AppSettings.EventSettings, ByVal raise As Action) As String
        ' The server thread appends to this builder while the test thread polls its length, hence
        ' the SyncLock around each append.
        Dim received As New Text.StringBuilder
        ' Port 25 is the standard SMTP port, so the program's mail sender reaches this listener
        ' once MailServer is the loopback address.
        Dim listener As New TcpListener(IPAddress.Loopback, 25)
        listener.Start()
        Dim server As New Thread(Sub()
                                     Try
                                         ' Each pass reads one connection, so several mails sent
                                         ' during raise all accumulate in received.
                                         Do
                                             Dim mail As String = ReceiveOneMail(listener)
                                             SyncLock received
                                                 received.Append(mail)
                                             End SyncLock
                                         Loop
                                     Catch ex As Exception ' the listener has stopped
                                     End Try
                                 End Sub)
        server.Start()
        With settings
            .MailEnabled = True
            .MailServer = "127.0.0.1"
            .MailFrom = "pc@example.com"
            .MailTo = "own@example.com"
            .MailSubject = "own"
        End With
        AppSettings.EvntProcessExit.MailFrom = "pc@example.com"
        AppSettings.EvntProcessExit.MailTo = "processes@example.com"
        Try
            ' raise runs on this thread, but the mail may arrive later, so WaitFor polls for text
            ' with a limit of 10.
            raise()
            Assert.True(WaitFor(Function() received.Length > 0, 10))
        Finally
            ' Mail is switched off and the server cleared before the listener stops, so events
            ' after this call do not try to mail a closed port.
            settings.MailEnabled = False
            settings.MailServer = ""
            listener.Stop()
        End Try
        ' Join makes sure the server thread has finished appending before the text is read.
        server.Join()
        Return received.ToString()
    End Function

    <Fact>
    Public Sub EachEventKindIsMailedWithItsOwnSettings()
        ' The first string becomes the rows of services.txt and the second the rows of shares.txt
        ' in the returned folder, each row being pipe-separated fields.
        Dim dir As String = StandIn("Spooler|Print Spooler|16|4|C:\spoolsv.exe|LocalSystem" & vbLf, "share|Public|0||C:\Public" & vbLf)
        ' ContinueMonitoring is set before the threads start and cleared in Finally to let both
        ' jobs end.
        Dim shares As New clsShareWatcher With {.ContinueMonitoring = True}
        Dim services As New clsServiceWatcher With {.ContinueMonitoring = True}
        Dim jobs() As Thread = {New Thread(AddressOf shares.DoMonkeyJob), New Thread(AddressOf services.DoMonkeyJob)}
        Dim network As New clsTCPWatcher__
        Dim listener As New TcpListener(IPAddress.Loopback, 0), client As New TcpClient()
        Try
            Array.ForEach(jobs, Sub(j) j.Start())
            ' The pause gives both watchers time to read the initial rows, so the file changes
            ' below are seen as differences from them.
            Thread.Sleep(700) ' both take their first list
            ' Appending a connection row to shares.txt is the change that raises the share-open
            ' event.
            Dim add As Action = Sub() File.AppendAllText(Path.Combine(dir, "shares.txt"), "conn|Public|bob|PC2|1|5" & vbLf)
            Assert.Contains("RCPT TO:<own@example.com>", MailOf(AppSettings.EvntShareOpen, add))
            ' Rewriting the file with only the share row removes the connection, which raises the
            ' share-close event.
            Dim remove As Action = Sub() File.WriteAllText(Path.Combine(dir, "shares.txt"), "share|Public|0||C:\Public" & vbLf)
            Assert.Contains("RCPT TO:<own@example.com>", MailOf(AppSettings.EvntShareClose, remove))
            ' Emptying services.txt removes Spooler, and appending W32Time later adds a service;
            ' both changes are mailed under EvntServiceState.
            Dim exits As Action = Sub() File.WriteAllText(Path.Combine(dir, "services.txt"), "")
            Assert.Contains("RCPT TO:<own@example.com>", MailOf(AppSettings.EvntServiceState, exits))
            Dim starts As Action = Sub() File.AppendAllText(Path.Combine(dir, "services.txt"), "W32Time|Windows Time|32|4|C:\svchost.exe|LocalService" & vbLf)
            Assert.Contains("RCPT TO:<own@example.com>", MailOf(AppSettings.EvntServiceState, starts))
            ' This first check records the existing connections as a baseline, so only the
            ' loopback connection made below is reported as opened.
            network.CheckConnections()
            listener.Start()
            Dim connect As Action = Sub()
                                        ' The client's connect completes through the listen
                                        ' backlog even though nothing accepts it.
                                        client.Connect(IPAddress.Loopback, CType(listener.LocalEndpoint, IPEndPoint).Port)
                                        network.CheckConnections()
                                    End Sub
            Assert.Contains("RCPT TO:<own@example.com>", MailOf(AppSettings.EvntNetworkOpen, connect))
            Dim close As Action = Sub()
                                      client.Close()
                                      listener.Stop()
                                      ' The pause gives the system time to drop the closed
                                      ' connection before the next check reports the close.
                                      Thread.Sleep(200)
                                      network.CheckConnections()
                                  End Sub
            Assert.Contains("RCPT TO:<own@example.com>", MailOf(AppSettings.EvntNetworkClose, close))
        Finally
            shares.ContinueMonitoring = False
            services.ContinueMonitoring = False
            listener.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub AFailedMailLeavesTheCallerRunning()
        ' Nothing in this test listens on the loopback mail port, so the test passes as long as
        ' SendAMessage returns without an exception reaching it.
        eMailSender.Msg = New Mail.MailMessage("pc@example.com", "admin@example.com", "s", "b")
        eMailSender.eMailServer = "127.0.0.1"
        eMailSender.SendAMessage()
    End Sub

    ''' <summary>
    ''' Plays a minimal SMTP server for one connection. It greets with 220, answers EHLO with 250,
    ''' DATA with 354 and then reads the body up to a lone ".", QUIT with 221, and anything else
    ''' with 250. It returns every line the client sent, body included.
    ''' </summary>
    Private Function ReceiveOneMail(ByVal listener As TcpListener) As String
        Using client As TcpClient = listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
            ' AutoFlush sends each reply at once, and the CRLF newline gives the line endings SMTP
            ' requires.
            Dim reader As New StreamReader(stream), writer As New StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}
            Dim all As New Text.StringBuilder
            writer.WriteLine("220 test")
            Do
                Dim line As String = reader.ReadLine()
                ' ReadLine returns Nothing when the client closes the connection, which ends the
                ' read without a QUIT.
                If line Is Nothing Then Exit Do
                all.AppendLine(line)
                If line.StartsWith("EHLO") Then
                    writer.WriteLine("250 test")
                ElseIf line = "DATA" Then
                    writer.WriteLine("354 go on")
                    Do
                        line = reader.ReadLine()
                        ' A lone "." ends the body. A closed connection (Nothing) also ends this
                        ' inner loop, and appending Nothing adds only a line break.
                        all.AppendLine(line)
                    Loop Until line Is Nothing OrElse line = "."
                    writer.WriteLine("250 kept")
                ElseIf line = "QUIT" Then
                    writer.WriteLine("221 bye")
                    Exit Do
                Else
                    writer.WriteLine("250 ok")
                End If
            Loop
            Return all.ToString()
        End Using
    End Function

    <Fact>
    Public Sub ConnectionNoticesSayUnregisteredCopy()
        StandIn("", "")
        Dim messages As New List(Of String)
        Dim watcher As New clsTCPWatcher__
        AddHandler watcher.ConnectionEvent, Sub(m) messages.Add(m)
        ' The first check records the existing connections; its messages are cleared so only the
        ' new connection's notice is asserted.
        watcher.CheckConnections()
        messages.Clear()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim client As New TcpClient()
        client.Connect(IPAddress.Loopback, CType(listener.LocalEndpoint, IPEndPoint).Port)
        ' Accepting makes both ends of the loopback connection established before the watcher
        ' checks again.
        Dim accepted As TcpClient = listener.AcceptTcpClient()
        watcher.CheckConnections()
        Assert.Contains("Connection to <UNREGISTERED COPY> established", messages)
        messages.Clear()
        client.Close()
        accepted.Close()
        listener.Stop()
        ' The pause lets the closed connection drop out before the final check, which then reports
        ' it as closed.
        Thread.Sleep(200)
        watcher.CheckConnections()
        Assert.Contains("Connection to <UNREGISTERED COPY> closed", messages)
    End Sub

    <Fact>
    Public Sub PopupResizedWithoutADisappearDelayStaysShown()
        StandIn("", "")
        ' A disappear delay of 0 is the case under test; it is put back to 10 afterwards because
        ' AppSettings is shared by every test.
        AppSettings.EvntWindowDisappear = 0
        Using popup As New frmWatcherInfo
            Try
                popup.ShowEvent.Invoke("Process SLEEP started.")
                ' CallPrivate invokes the form's private MouseUp handler directly, as the end of a
                ' resize on the picture box would.
                CallPrivate(popup, "PictureBox2_MouseUp", popup.PictureBox2, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                ' With no disappear delay, the timer that would hide the popup must stay off after
                ' the resize.
                Assert.False(popup.Timer1.Enabled)
            Finally
                AppSettings.EvntWindowDisappear = 10
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub RegisterScreenOpensWithItsTexts()
        Using f As New frmRegister
            f.Show()
            Assert.Contains("licence", f.Label1.Text)
            Assert.Contains("licence file", f.Label4.Text)
        End Using
        ' After the register screen has been shown, every entry of Uid is still null or empty.
        Assert.All(Uid, Sub(u) Assert.True(String.IsNullOrEmpty(u)))
    End Sub

End Class
