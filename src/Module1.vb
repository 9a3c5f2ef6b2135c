Imports System.Net.Mail
Imports System.Threading

''' <summary>
''' Members shared by the screens and the watchers.
''' </summary>
Module Module1

    ''' <summary>
    ''' The PIDs of the frozen processes, each kept under its own PID text as key.
    ''' </summary>
    Friend Freezed As New Collection

    ''' <summary>
    ''' The registration data. Nothing fills it without a licence, so the program runs as an
    ''' unregistered copy.
    ''' </summary>
    Friend Uid(4) As String

    Friend eMailSender As New clsMailSender

    ''' <summary>
    ''' The word for a share type (the STYPE_* values of clsShareWatcher); the special bit wins.
    ''' </summary>
    Friend Function ShareType(ByVal type As Integer) As String
        If (type And clsShareWatcher.STYPE_SPECIAL) <> 0 Then Return "SPECIAL"
        Select Case type
            Case clsShareWatcher.STYPE_DISKTREE : Return "DISK"
            Case clsShareWatcher.STYPE_PRINTQ : Return "PRINTER"
            Case clsShareWatcher.STYPE_DEVICE : Return "DEVICE"
            Case clsShareWatcher.STYPE_IPC : Return "IPC"
            Case clsShareWatcher.STYPE_DFS : Return "DFS"
            Case Else : Return type.ToString
        End Select
    End Function

    ''' <summary>
    ''' Sends one notice by SMTP. A failed send is dropped, so the watcher that called it goes on.
    ''' </summary>
    Friend Class clsMailSender
        Friend Msg As MailMessage
        Friend eMailServer As String

        Friend Sub SendAMessage()
            Try
                Using client As New SmtpClient(eMailServer)
                    client.Send(Msg)
                End Using
            Catch
            End Try
        End Sub
    End Class

#Region "Watchers"
    Friend aSysUsage As New clsSystemUsage
    Friend ProcessWatchMachine As ProcessMonitorClass
    Friend ServiceWatchMachine As clsServiceWatcher
    Friend ShareWatchMachine As clsShareWatcher
    Friend TCPWatchMachine As clsTCPWatcher__
    Friend MemoryWatchMachine As clsMemoryWatcher

    ''' <summary>
    ''' The UI thread, taken when the watchers start: their events arrive on their own threads.
    ''' </summary>
    Private UiContext As SynchronizationContext

    Private Sub OnUi(ByVal work As Action)
        UiContext.Post(Sub(state) work(), Nothing)
    End Sub

    Private Sub StartThread(ByVal job As ThreadStart)
        Dim t As New Thread(job)
        t.IsBackground = True
        t.Start()
    End Sub

    Friend Sub ShowNotice(ByVal msg As String)
        OnUi(Sub() My.Forms.frmWatcherInfo.ShowEvent.Invoke(msg))
    End Sub

    ''' <summary>
    ''' Runs work on each open form of type T (none when it is closed).
    ''' </summary>
    Private Sub OnOpenForms(Of T As Form)(ByVal work As Action(Of T))
        OnUi(Sub()
                 For Each f As T In Application.OpenForms.OfType(Of T)().ToArray()
                     work(f)
                 Next
             End Sub)
    End Sub

    Friend Sub StartWatchers()
        UiContext = SynchronizationContext.Current
        StartProcessWatchMachine()
        If AppSettings.EvntServiceState.Enabled Then
            ServiceWatchMachine = New clsServiceWatcher
            ServiceWatchMachine.ContinueMonitoring = True
            AddHandler ServiceWatchMachine.ServiceStateChanged, AddressOf ShowNotice
            AddHandler ServiceWatchMachine.ServiceStateChangedESS, _
                Sub(s, state) OnOpenForms(Of frmCurrServices)(Sub(f) f.DisplayCurrentStateDelegate.Invoke(s, state))
            StartThread(AddressOf ServiceWatchMachine.DoMonkeyJob)
        End If
        If AppSettings.EvntShareOpen.Enabled Or AppSettings.EvntShareClose.Enabled Then
            ShareWatchMachine = New clsShareWatcher
            ShareWatchMachine.ContinueMonitoring = True
            AddHandler ShareWatchMachine.ShareOpen, AddressOf ShowNotice
            AddHandler ShareWatchMachine.ShareClose, AddressOf ShowNotice
            AddHandler ShareWatchMachine.ShareEventSI, _
                Sub(si, evnt) OnOpenForms(Of frmCurrentShares)(Sub(f) f.DisplayCurrentStateDelegate.Invoke(si, evnt))
            StartThread(AddressOf ShareWatchMachine.DoMonkeyJob)
        End If
        If AppSettings.EvntNetworkOpen.Enabled Or AppSettings.EvntNetworkClose.Enabled Then
            TCPWatchMachine = New clsTCPWatcher__
            TCPWatchMachine.ContinueMonitoring = True
            AddHandler TCPWatchMachine.ConnectionEvent, AddressOf ShowNotice
            StartThread(AddressOf TCPWatchMachine.StartMonitoring)
        End If
        If AppSettings.EvntLowMemory.Enabled Then
            MemoryWatchMachine = New clsMemoryWatcher
            MemoryWatchMachine._continue = True
            AddHandler MemoryWatchMachine.MemoryLow, AddressOf ShowNotice
            StartThread(AddressOf MemoryWatchMachine.DoMonkeyJob)
        End If
    End Sub

    Friend Sub StopWatchers()
        StopProcessWatchMachine()
        If ServiceWatchMachine IsNot Nothing Then ServiceWatchMachine.ContinueMonitoring = False
        If ShareWatchMachine IsNot Nothing Then ShareWatchMachine.ContinueMonitoring = False
        If TCPWatchMachine IsNot Nothing Then TCPWatchMachine.ContinueMonitoring = False
        If MemoryWatchMachine IsNot Nothing Then MemoryWatchMachine._continue = False
        ServiceWatchMachine = Nothing
        ShareWatchMachine = Nothing
        TCPWatchMachine = Nothing
        MemoryWatchMachine = Nothing
    End Sub

    ''' <summary>
    ''' Starts the process watcher when a process event is enabled (else leaves it Nothing), and
    ''' waits for its first list, which the processes screen shows at once.
    ''' </summary>
    Friend Sub StartProcessWatchMachine()
        UiContext = SynchronizationContext.Current
        ProcessWatchMachine = Nothing
        If Not (AppSettings.EvntProcessStart.Enabled Or AppSettings.EvntProcessExit.Enabled) Then Exit Sub
        Dim pwm As New ProcessMonitorClass
        pwm.ContinueMonitoring = True
        AddHandler pwm.ProcessStart, AddressOf ShowNotice
        AddHandler pwm.ProcessExit, AddressOf ShowNotice
        AddHandler pwm.ProcessStateChangedPID, _
            Sub(p, action) OnOpenForms(Of frmProcesses)(Sub(f) f.ProcessChangeHandler.Invoke(p, action))
        ' Under Mono a process that exits while the watcher reads it throws on the watcher's
        ' thread; the watcher then starts again with a new first list.
        StartThread(Sub()
                        Do
                            Try
                                pwm.DoMonkeyJob()
                            Catch ex As Exception
                            End Try
                        Loop While pwm._continueMonitoring
                    End Sub)
        For i As Integer = 1 To 100
            If pwm._arrCurr.Count > 0 Then Exit For
            Thread.Sleep(50)
        Next
        ProcessWatchMachine = pwm
    End Sub

    Friend Sub StopProcessWatchMachine()
        If ProcessWatchMachine IsNot Nothing Then ProcessWatchMachine.ContinueMonitoring = False
        ProcessWatchMachine = Nothing
    End Sub
#End Region

End Module
