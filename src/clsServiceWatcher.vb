' Watches the set of active Windows services and drivers by polling the Service Control Manager
' through advapi32 calls and comparing snapshots. GetCurrentServices opens the manager, copies
' every active entry into an ArrayList of ENUM_SERVICE_STATUS and closes the handle. DoMonkeyJob
' takes one snapshot, then every 300 ms takes another, matches entries by lpServiceName and raises
' events for state changes, exits and starts before the new snapshot becomes the baseline.
' ContinueMonitoring starts False, so it must be set True before DoMonkeyJob is called, or only
' the first snapshot is taken. GetServiceConfig queries one service's configuration on handles of
' its own.
Option Strict Off
Option Explicit On

Friend Class clsServiceWatcher

    ''' <summary>
    ''' Checked at the top of each pass, so clearing it stops the loop only after any pass already
    ''' under way finishes.
    ''' </summary>
    Friend ContinueMonitoring As Boolean = False

    ''' <summary>
    ''' CurrServices holds the last snapshot and serves as the baseline; NewServices holds the
    ''' snapshot of the pass in progress.
    ''' </summary>
    Friend CurrServices, NewServices As ArrayList

    ''' <summary>
    ''' Class-level fields used as the For Each variables in DoMonkeyJob, so they keep the last
    ''' visited entry after each loop.
    ''' </summary>
    Private aESS, bESS As ENUM_SERVICE_STATUS

    ''' <summary>
    ''' Overwritten by each GetCurrentServices call and closed before that call returns.
    ''' </summary>
    Private ptrSCM As IntPtr

    Private strEvent As String

    Public Const SERVICE_KERNEL_DRIVER As Integer = &H1
    Public Const SERVICE_FILE_SYSTEM_DRIVER As Integer = &H2
    Public Const SERVICE_RECOGNIZER_DRIVER As Integer = &H8
    Public Const SERVICE_WIN32_OWN_PROCESS As Integer = &H10
    Public Const SERVICE_WIN32_SHARE_PROCESS As Integer = &H20
    Public Const SERVICE_INTERACTIVE_PROCESS As Integer = &H100

    ''' <summary>
    ''' Type filter masks: SERVICE_DRIVER is &amp;H1 Or &amp;H2 Or &amp;H8 = &amp;HB, and
    ''' SERVICE_WIN32 is &amp;H10 Or &amp;H20 = &amp;H30. Both are passed together so that drivers
    ''' and Win32 services are enumerated.
    ''' </summary>
    Public Const SERVICE_DRIVER As Integer = (SERVICE_KERNEL_DRIVER Or _
    SERVICE_FILE_SYSTEM_DRIVER Or SERVICE_RECOGNIZER_DRIVER)
    Public Const SERVICE_WIN32 As Integer = (SERVICE_WIN32_OWN_PROCESS Or _
    SERVICE_WIN32_SHARE_PROCESS)

    ''' <summary>
    ''' GetCurrentServices passes SERVICE_ACTIVE only, so a service that stops drops out of the next
    ''' snapshot and is reported as exited rather than as changed to STOPPED.
    ''' </summary>
    Public Const SERVICE_ACTIVE As Integer = &H1
    Public Const SERVICE_INACTIVE As Integer = &H2

    Public Const SERVICE_CONTINUE_PENDING As Integer = &H5
    Public Const SERVICE_PAUSE_PENDING As Integer = &H6
    Public Const SERVICE_PAUSED As Integer = &H7
    Public Const SERVICE_RUNNING As Integer = &H4
    Public Const SERVICE_START_PENDING As Integer = &H2
    Public Const SERVICE_STOP_PENDING As Integer = &H3
    Public Const SERVICE_STOPPED As Integer = &H1
    Public Const SERVICE_QUERY_STATUS As Integer = &H4
    Public Const SERVICE_QUERY_CONFIG As Integer = &H1

    ''' <summary>
    ''' Indexed by dwCurrentState. The state constants run 1 to 7 in the same order, so
    ''' SERVICE_RUNNING = 4 gives RUNNING; index 0 is a placeholder.
    ''' </summary>
    Public ServiceState() As String = { _
        "UNKNOWN", "STOPPED", "START PENDING", "STOP PENDING", "RUNNING", _
        "CONTINUE PENDING", "PAUSE PENDING", "PAUSED"}

    Public Const SC_MANAGER_ENUMERATE_SERVICE As Integer = &H4

    ''' <summary>
    ''' Unicode entry point; it returns nonzero on success and fills BytesNeeded and
    ''' ServicesReturned through ByRef.
    ''' </summary>
    Public Declare Function EnumServicesStatus Lib "advapi32.dll" Alias "EnumServicesStatusW" _
           (ByVal hSCManager As IntPtr, _
           ByVal dwServiceType As Integer, _
           ByVal dwServiceState As Integer, _
           ByVal lpServices As IntPtr, _
           ByVal cbBufSize As Integer, _
           ByRef pcbBytesNeeded As Integer, _
           ByRef lpServicesReturned As Integer, _
           ByRef lpResumeHandle As Integer) As Integer

    ''' <summary>
    ''' ANSI entry point, hence the LPStr marshaling; passing vbNullString for both names opens the
    ''' local machine's default database.
    ''' </summary>
    Public Declare Function OpenSCManager Lib "advapi32.dll" Alias "OpenSCManagerA" _
            (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpMachineName As String, _
             <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpDatabaseName As String, _
             ByVal dwDesiredAccess As Integer) As IntPtr

    Public Declare Function QueryServiceConfig Lib "advapi32.dll" Alias "QueryServiceConfigW" _
            (ByVal hService As IntPtr, _
             ByVal lpServiceConfig As IntPtr, _
             ByVal cbBufSize As Integer, _
             ByRef pcbBytesNeeded As Integer) As Integer

    Public Declare Function OpenService Lib "advapi32.dll" Alias "OpenServiceA" _
           (ByVal hSCManager As IntPtr, _
           ByVal lpServiceName As String, _
           ByVal dwDesiredAccess As Integer) As IntPtr

    Public Declare Function CloseServiceHandle Lib "advapi32.dll" (ByVal hSCObject As IntPtr) As Integer

    ''' <summary>
    ''' Fields mirror the native QUERY_SERVICE_CONFIG in order, and PtrToStructure maps them by
    ''' position, so their order and types must not change. The string fields are read through
    ''' pointers.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayoutAttribute(System.Runtime.InteropServices.LayoutKind.Sequential, CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> _
    Public Class QUERY_SERVICE_CONFIG
        Public dwServiceType As System.Int32
        Public dwStartType As System.Int32
        Public dwErrorControl As System.Int32
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.LPWStr)> Public lpBinaryPathName As String
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.LPWStr)> Public lpLoadOrderGroup As String
        Public dwTagId As System.Int32
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.LPWStr)> Public lpDependencies As String
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.LPWStr)> Public lpServiceStartName As String
        <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.LPWStr)> Public lpDisplayName As String

    End Class

    ''' <summary>
    ''' ServiceStateChanged carries a readable message; ServiceStateChangedESS carries the entry
    ''' itself plus a tag of changed, exited or started.
    ''' </summary>
    Public Event ServiceStateChanged(ByVal e As String)
    Public Event ServiceStateChangedESS(ByVal e As ENUM_SERVICE_STATUS, ByVal state As String)

    Friend Function GetCurrentServices() As ArrayList
        Dim retVal, BytesNeeded, ServicesReturned, ResumeHandle, I As Integer

        Dim unmanagedBuffer As IntPtr

        Dim unmanagedPointer As IntPtr

        Dim BufSize As Integer

        Dim EnumServiceStatus As ENUM_SERVICE_STATUS

        Dim Services As New ArrayList

        ' Opened with enumerate rights only; a zero handle means failure and leads to the
        ' exception below.
        ptrSCM = OpenSCManager(vbNullString, vbNullString, SC_MANAGER_ENUMERATE_SERVICE)

        If ptrSCM.ToInt32 Then
            ' The first call passes a size of 0, so it fails and reports the full size in
            ' BytesNeeded; the 10-byte buffer only gives it a valid pointer.
            BufSize = 10
            unmanagedBuffer = System.Runtime.InteropServices.Marshal.AllocHGlobal(BufSize)
            retVal = EnumServicesStatus(ptrSCM, SERVICE_WIN32 Or SERVICE_DRIVER, SERVICE_ACTIVE, unmanagedBuffer, 0, BytesNeeded, ServicesReturned, ResumeHandle)
            System.Runtime.InteropServices.Marshal.FreeHGlobal(unmanagedBuffer)
            BufSize = BytesNeeded
            unmanagedBuffer = System.Runtime.InteropServices.Marshal.AllocHGlobal(BufSize)
            ' The second call fills a buffer of exactly BytesNeeded and sets ServicesReturned to
            ' the number of entries written.
            retVal = EnumServicesStatus(ptrSCM, SERVICE_WIN32 Or SERVICE_DRIVER, SERVICE_ACTIVE, unmanagedBuffer, BufSize, BytesNeeded, ServicesReturned, ResumeHandle)
            For I = 0 To ServicesReturned - 1
                EnumServiceStatus = New ENUM_SERVICE_STATUS()
                unmanagedPointer = New IntPtr(unmanagedBuffer.ToInt64 + (I * Runtime.InteropServices.Marshal.SizeOf(GetType(ENUM_SERVICE_STATUS))))
                System.Runtime.InteropServices.Marshal.PtrToStructure(unmanagedPointer, EnumServiceStatus)
                Services.Add(EnumServiceStatus)
            Next I
            ' Freed only after every entry has been copied, since the name strings the entries
            ' point to also live in this buffer.
            System.Runtime.InteropServices.Marshal.FreeHGlobal(unmanagedBuffer)
            CloseServiceHandle(ptrSCM)
            Return Services
        Else
            Throw New Exception("Unable to open Service Control Manager.")
        End If
    End Function

    Friend Sub DoMonkeyJob()
        Dim servicefound As Boolean = False

        'получаем список сервисов на момент запуска монитора
        CurrServices = GetCurrentServices()

        ' Each pass compares NewServices and CurrServices by lpServiceName in both directions.
        ' Entries found only in the old list exited, entries found only in the new list started,
        ' and entries in both are checked for a state change.
        While ContinueMonitoring

            'приостанавливаем процедуру на 300 милисекунд
            System.Threading.Thread.Sleep(300)

            'получаем список сервисов
            NewServices = GetCurrentServices()

            'проверяем сервисы на их "выход"
            For Each aESS In CurrServices
                ' Reset here too, so an empty new list leaves no value of the pass before.
                servicefound = False
                'проверяем не запущены ли они до сих пор, и просто изменили свой статус
                For Each bESS In NewServices
                    ' Reset for every candidate; a match leaves the inner loop with it True, so
                    ' after the loop it is True only if the name was found.
                    servicefound = False
                    If aESS.lpServiceName = bESS.lpServiceName Then
                        servicefound = True
                        ' An unchanged state raises no event for this service; only a different
                        ' dwCurrentState falls through.
                        If aESS.dwCurrentState = bESS.dwCurrentState Then
                            Exit For
                        End If

                        'Выбрасываем событие
                        strEvent = "Service <" & bESS.lpDisplayName & "> new state is " & ServiceState(bESS.dwCurrentState)
                        ' Changed events are raised whatever the exclusion and enable settings
                        ' hold, and the message uses the new entry's display name and state text.
                        RaiseEvent ServiceStateChanged(strEvent)
                        RaiseEvent ServiceStateChangedESS(bESS, "changed")
                        Exit For
                    End If
                Next

                ' ServiceStateChangedESS fires for every exit. The text event, sound and email
                ' follow only when the setting is enabled and the name is not found in .Exclude.
                If Not servicefound Then
                    RaiseEvent ServiceStateChangedESS(aESS, "exited")
                    With AppSettings.EvntServiceState
                        If .Exclude.IndexOf(aESS.lpServiceName) < 0 And .Enabled Then
                            'Выбрасываем событие
                            strEvent = "Service <" & aESS.lpDisplayName & "> exited"
                            RaiseEvent ServiceStateChanged(strEvent)

                            'воспроизводим звук
                            If .SoundEnabled Then
                                If .Sound <> "" Then
                                    PlaySound(.Sound, 0, &H20001)
                                End If
                            End If

                            'запускаем отправку уведомления по электронной почте
                            If .MailEnabled Then
                                ' A new MailMessage is built for each notification from the
                                ' configured sender, recipient and subject, with the event text as
                                ' its body. eMailSender's server is set each time before sending.
                                Dim eMailMsg As New System.Net.Mail.MailMessage( _
                                    .MailFrom, .MailTo, _
                                    .MailSubject, strEvent _
                                )

                                eMailSender.Msg = eMailMsg
                                eMailSender.eMailServer = .MailServer
                                eMailSender.SendAMessage()

                            End If
                        End If
                    End With
                End If
            Next

            'проверяем новые сервисы
            servicefound = False

            ' Second direction: a name in NewServices with no match in CurrServices belongs to a
            ' service that started since the last pass.
            For Each bESS In NewServices
                For Each aESS In CurrServices
                    ' Reset for every candidate as above; a match exits the loop with it True.
                    servicefound = False
                    If aESS.lpServiceName = bESS.lpServiceName Then
                        servicefound = True
                        Exit For
                    End If
                Next
                If Not servicefound Then
                    ' Started entries follow the same notification rules as exits: the entry event
                    ' always fires, the rest only when enabled and not excluded.
                    RaiseEvent ServiceStateChangedESS(bESS, "started")
                    With AppSettings.EvntServiceState
                        If .Exclude.IndexOf(bESS.lpServiceName) < 0 And .Enabled Then
                            'Выбрасываем событие
                            strEvent = "Service <" & bESS.lpDisplayName & "> started"
                            RaiseEvent ServiceStateChanged(strEvent)

                            'воспроизводим звук
                            If .SoundEnabled Then
                                If .Sound <> "" Then
                                    PlaySound(.Sound, 0, &H20001)
                                End If
                            End If

                            'запускаем отправку уведомления по электронной почте
                            If .MailEnabled Then
                                Dim eMailMsg As New System.Net.Mail.MailMessage( _
                                    .MailFrom, .MailTo, _
                                    .MailSubject, strEvent _
                                )

                                eMailSender.Msg = eMailMsg
                                eMailSender.eMailServer = .MailServer
                                eMailSender.SendAMessage()

                            End If
                        End If
                    End With
                End If
            Next

            'очищаем масив с известными сервисами, и вставляем туда
            'последние обнаруженные сервисы
            CurrServices.Clear()

            ' CurrServices becomes a shallow copy of this pass's snapshot and serves as the
            ' baseline for the next pass; NewServices is replaced by the next call.
            CurrServices = CType(NewServices.Clone, ArrayList)

        End While
    End Sub

    ''' <summary>
    ''' Two-call pattern. When the 1024-byte call fails, it has learnt BytesNeeded, and the second
    ''' call fills a buffer of exactly that size.
    ''' </summary>
    Public Function GetServiceConfig(ByRef servicename As String) As QUERY_SERVICE_CONFIG
        Dim retVal, BytesNeeded As Integer

        Dim hSCM, hSC As IntPtr

        Dim unmanagedBuffer As IntPtr

        Dim ServiceConfig As QUERY_SERVICE_CONFIG

        ' Opens its own manager handle in a local, leaving the ptrSCM field untouched, then opens
        ' the service with the SERVICE_QUERY_CONFIG access right.
        hSCM = OpenSCManager(vbNullString, vbNullString, SC_MANAGER_ENUMERATE_SERVICE)
        hSC = OpenService(hSCM, servicename, SERVICE_QUERY_CONFIG)

        ServiceConfig = New QUERY_SERVICE_CONFIG()
        unmanagedBuffer = System.Runtime.InteropServices.Marshal.AllocHGlobal(1024)

        retVal = QueryServiceConfig(hSC, unmanagedBuffer, 1024, BytesNeeded)

        If retVal = 0 Then
            System.Runtime.InteropServices.Marshal.FreeHGlobal(unmanagedBuffer)

            unmanagedBuffer = System.Runtime.InteropServices.Marshal.AllocHGlobal(BytesNeeded)
            retVal = QueryServiceConfig(hSC, unmanagedBuffer, BytesNeeded, BytesNeeded)
        End If
        ' PtrToStructure copies the fixed fields and reads each LPWStr field through its pointer
        ' into this buffer, so it must run before FreeHGlobal.
        System.Runtime.InteropServices.Marshal.PtrToStructure(unmanagedBuffer, ServiceConfig)
        System.Runtime.InteropServices.Marshal.FreeHGlobal(unmanagedBuffer)
        ' The service handle is closed before the manager handle it was opened from.
        CloseServiceHandle(hSC)
        CloseServiceHandle(hSCM)
        Return ServiceConfig
    End Function

End Class
