Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports informer

Public Class NoticeTests

    <Fact>
    Public Sub LowMemoryNoticeIsMailedToTheServer()
        StandIn("", "")
        Dim received As String = Nothing
        Dim listener As New TcpListener(IPAddress.Loopback, 25)
        listener.Start()
        Dim server As New Thread(Sub() received = ReceiveOneMail(listener))
        server.Start()
        Dim watcher As New clsMemoryWatcher
        With AppSettings.EvntLowMemory
            .MailEnabled = True
            .MailServer = "127.0.0.1"
        End With
        AppSettings.EvntProcessExit.MailFrom = "pc@example.com"
        AppSettings.EvntProcessExit.MailTo = "admin@example.com"
        AppSettings.EvntProcessExit.MailSubject = "notice"
        aSysUsage._memory = 10 * 1024 * 1024
        Dim job As New Thread(AddressOf watcher.DoMonkeyJob)
        Try
            job.Start()
            Assert.True(server.Join(10000))
            Assert.Contains("LOW MEMORY! Memory available - 10 Mb.", received)
            Assert.Contains("RCPT TO:<admin@example.com>", received)
        Finally
            watcher._continue = False
            listener.Stop()
            AppSettings.EvntLowMemory.MailEnabled = False
            AppSettings.EvntLowMemory.MailServer = ""
        End Try
    End Sub

    <Fact>
    Public Sub AFailedMailLeavesTheCallerRunning()
        eMailSender.Msg = New Mail.MailMessage("pc@example.com", "admin@example.com", "s", "b")
        eMailSender.eMailServer = "127.0.0.1"
        eMailSender.SendAMessage()
    End Sub

    Private Function ReceiveOneMail(ByVal listener As TcpListener) As String
        Using client As TcpClient = listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
            Dim reader As New StreamReader(stream), writer As New StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}
            Dim all As New Text.StringBuilder
            writer.WriteLine("220 test")
            Do
                Dim line As String = reader.ReadLine()
                If line Is Nothing Then Exit Do
                all.AppendLine(line)
                If line.StartsWith("EHLO") Then
                    writer.WriteLine("250 test")
                ElseIf line = "DATA" Then
                    writer.WriteLine("354 go on")
                    Do
                        line = reader.ReadLine()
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
        watcher.CheckConnections()
        messages.Clear()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim client As New TcpClient()
        client.Connect(IPAddress.Loopback, CType(listener.LocalEndpoint, IPEndPoint).Port)
        Dim accepted As TcpClient = listener.AcceptTcpClient()
        watcher.CheckConnections()
        Assert.Contains("Connection to <UNREGISTERED COPY> established", messages)
        messages.Clear()
        client.Close()
        accepted.Close()
        listener.Stop()
        Thread.Sleep(200)
        watcher.CheckConnections()
        Assert.Contains("Connection to <UNREGISTERED COPY> closed", messages)
    End Sub

    <Fact>
    Public Sub RegisterScreenOpensWithItsTexts()
        Using f As New frmRegister
            f.Show()
            Assert.Contains("licence", f.Label1.Text)
            Assert.Contains("licence file", f.Label4.Text)
        End Using
        Assert.All(Uid, Sub(u) Assert.True(String.IsNullOrEmpty(u)))
    End Sub

End Class
