Option Explicit On 
Option Strict On

Imports System.Net.Mail
Imports System.Threading
Imports System.Runtime.InteropServices


''' <summary>
''' Polls the process list once a second and raises start, exit and change events by comparing
''' each new snapshot with the one before it.
''' </summary>
Friend Class ProcessMonitorClass
    ''' <summary>
    ''' Holds the snapshot from the previous pass; it is replaced by a clone of _arrCurr at the
    ''' end of each pass.
    ''' </summary>
    Dim _arrPrev As New ArrayList
    Friend _arrCurr As New ArrayList
    Private aP As frmProcesses.ProcessInfo
    Private strName As String
    Friend _continueMonitoring As Boolean = True
    Private strEvent As String

    Friend Event ProcessStart(ByVal msg As String)
    Friend Event ProcessExit(ByVal msg As String)
    Friend Event ProcessStateChangedPID(ByVal p As frmProcesses.ProcessInfo, ByVal action As frmProcesses.ProcAction)

    Public Property ContinueMonitoring() As Boolean
        Get
            Return _continueMonitoring
        End Get
        Set(Value As Boolean)
            _continueMonitoring = Value
            ' DoMonkeyJob checks this flag only at the top of each pass, so a pass already
            ' running completes before monitoring stops.
            If _continueMonitoring = False Then Me.Finalize()
        End Set
    End Property

    ''' <summary>
    ''' Builds one ProcessInfo per running process. The working set is stored in KB; for
    ''' example, 5,242,880 bytes \ 1024 gives 5120.
    ''' </summary>
    Private Function EnumerateProcesses() As ArrayList
        Dim arrProc As New ArrayList
        Dim lp As Process
        Dim pHnd As IntPtr
        Dim kt As Long, ut As Long, st As Long, dt As Long
        Dim pi As New frmProcesses.ProcessInfo
        Dim pList As System.Diagnostics.Process()

        pList = System.Diagnostics.Process.GetProcesses()
        For Each lp In pList

            pi = New frmProcesses.ProcessInfo
            pi.PID = lp.Id
            pi.ProcessName = lp.ProcessName
            pi.ProcessPriority = CType(lp.BasePriority, frmProcesses.PiPriority)
            pi.ThreadsCount = lp.Threads.Count()
            pi.MemoryUsage = lp.WorkingSet64 \ 1024
            pi.HandlesCount = lp.HandleCount()

            ' If the process cannot be opened, the handle is zero and the CPU time is shown as
            ' "-".
            pHnd = ModNtfunctions.OpenProcess(&H400, 0, pi.PID)
            If pHnd.ToInt32 <> 0 Then
                ModTHelper.GetProcessTimes(pHnd, kt, ut, st, dt)
                ModTHelper.CloseHandle(pHnd)
                ' The sum is divided by 10,000,000 and formatted to at most two decimals; for
                ' example, 25,000,000 gives "2.5". ProcessorTime is a string, so changes are
                ' detected by comparing text.
                pi.ProcessorTime = ((st + dt) / 10000000.0).ToString("0.##")
            Else
                pi.ProcessorTime = "-"
            End If
            arrProc.Add(pi)
        Next

        Return arrProc
    End Function

    ''' <summary>
    ''' Blocks the calling thread until _continueMonitoring is False, and all events are raised
    ''' on that thread. The first snapshot is taken before the loop, so processes already
    ''' running are not reported as started.
    ''' </summary>
    Friend Sub DoMonkeyJob()
        Dim blFnd As Boolean
        Dim pi As frmProcesses.ProcessInfo
        Dim ms As MailMessage

        'Fill an ArrayBuilder with the process info currently running
        _arrPrev = EnumerateProcesses()

        While _continueMonitoring
            'Check to see if the user wants to do something else
            If _continueMonitoring = False Then Exit Sub
            'Refill the array
            _arrCurr = EnumerateProcesses()
            'Now a little trick. If we have the process in the current ArrayBuilder
            'and same process in the previous one and the war hosting values, such as
            'Processor or Memory usage or so, then we need "ProcAction.procChanged"
            For Each aP In _arrCurr
                blFnd = False
                For Each pi In _arrPrev
                    ' Processes are matched by PID and name, so each instance of a program is
                    ' reported on its own, and a PID taken over by another program is a start.
                    If aP.PID = pi.PID AndAlso aP.ProcessName = pi.ProcessName Then
                        blFnd = True
                        ' A difference in any of these five values raises procChanged.
                        ' ProcessorTime grows with CPU use, so busy processes are reported on
                        ' most passes.
                        If (aP.ProcessPriority <> pi.ProcessPriority) OrElse _
                        (aP.ThreadsCount <> pi.ThreadsCount) OrElse _
                        (aP.HandlesCount <> pi.HandlesCount) OrElse _
                        (aP.ProcessorTime <> pi.ProcessorTime) OrElse _
                        (aP.MemoryUsage <> pi.MemoryUsage) Then
                            RaiseEvent ProcessStateChangedPID(aP, frmProcesses.ProcAction.procChanged)
                        End If
                        Exit For
                    End If
                Next
                If blFnd = False Then
                    'procStarted
                    RaiseEvent ProcessStateChangedPID(aP, frmProcesses.ProcAction.procStarted)
                    ' The name is searched as a substring of the whole Exclude string,
                    ' ignoring case. An Exclude value of "NOTEPAD" therefore also hides a
                    ' process named "NOTE".
                    If ((AppSettings.EvntProcessStart.Exclude.ToUpper.IndexOf(aP.ProcessName.ToUpper) < 0) And AppSettings.EvntProcessStart.Enabled) Then
                        strEvent = "Process " & aP.ProcessName.ToUpper & " started."
                        RaiseEvent ProcessStart(strEvent)
                        'Play the alert
                        If AppSettings.EvntProcessStart.SoundEnabled AndAlso AppSettings.EvntProcessStart.Sound <> "" Then
                            PlaySound(AppSettings.EvntProcessStart.Sound, 0, _
                            &H20001)
                        End If
                        ' A new message is built and sent for each event, so several starts in
                        ' one pass send several mails.
                        If AppSettings.EvntProcessStart.MailEnabled Then
                            ms = New MailMessage(AppSettings.EvntProcessStart.MailFrom, _
                            AppSettings.EvntProcessStart.MailTo, _
                            AppSettings.EvntProcessStart.MailSubject, _
                            strEvent)
                            eMailSender.Msg = ms
                            eMailSender.eMailServer = AppSettings.EvntProcessStart.MailServer
                            eMailSender.SendAMessage()
                        End If
                    End If
                End If
            Next
            'Do the same but for the exited processes
            For Each pi In _arrPrev
                blFnd = False
                For Each aP In _arrCurr
                    If aP.PID = pi.PID AndAlso aP.ProcessName = pi.ProcessName Then
                        blFnd = True
                        Exit For
                    End If
                Next
                If blFnd = False Then
                    'In case the current process was not found it obviously exited.
                    'procStopped
                    RaiseEvent ProcessStateChangedPID(pi, frmProcesses.ProcAction.procExited)
                    If ((AppSettings.EvntProcessExit.Exclude.ToUpper.IndexOf(pi.ProcessName.ToUpper) < 0) And AppSettings.EvntProcessExit.Enabled) Then
                        strEvent = "Process " & pi.ProcessName.ToUpper & " exited."
                        RaiseEvent ProcessExit(strEvent)
                        'Play the alert
                        If AppSettings.EvntProcessExit.SoundEnabled AndAlso AppSettings.EvntProcessExit.Sound <> "" Then
                            PlaySound(AppSettings.EvntProcessExit.Sound, 0, _
                            &H20001)
                        End If
                        If AppSettings.EvntProcessExit.MailEnabled Then
                            ms = New MailMessage(AppSettings.EvntProcessExit.MailFrom, _
                            AppSettings.EvntProcessExit.MailTo, _
                            AppSettings.EvntProcessExit.MailSubject, _
                            strEvent)
                            eMailSender.Msg = ms
                            eMailSender.eMailServer = AppSettings.EvntProcessExit.MailServer
                            eMailSender.SendAMessage()
                        End If
                    End If
                End If
            Next
            'Clean the class variable _arrPrev first
            _arrPrev.Clear()
            'Copy the whole Array from _arrCurr to it as the old values and now will compare _arrPrev to the new Array created next time
            _arrPrev = CType(_arrCurr.Clone, ArrayList)
            'Send the thread to the sleep for awile, then proceed
            Thread.Sleep(1000)
        End While

    End Sub

    ''' <summary>
    ''' Returns the CPU time in seconds, or 0 when the process cannot be opened; for example,
    ''' 12,345,678 gives 1.2345678.
    ''' </summary>
    Public Function ProcessTimesCount(ByVal procID As Integer) As Double
        Dim pHnd As IntPtr
        Dim kt As Long, ut As Long, st As Long, dt As Long

        pHnd = ModNtfunctions.OpenProcess(&H400, 0, procID)
        If pHnd.ToInt32 <> 0 Then
            ModTHelper.GetProcessTimes(pHnd, kt, ut, st, dt)
            ModTHelper.CloseHandle(pHnd)
            Return (st + dt) / 10000000.0
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Walks a system-wide thread snapshot and counts the entries owned by procID. The first
    ''' entry is checked before the loop because Thread32First already fills it.
    ''' </summary>
    Private Function ProcThreadsCount(ByVal procID As Integer) As Integer
        Dim threadEntry As ModTHelper.THREADENTRY32
        Dim ret As Int32
        Dim hSnapshot As IntPtr
        threadEntry = New ModTHelper.THREADENTRY32
        Dim iThreadCount As Integer = 0

        ' dwSize must be set before Thread32First, or the walk returns nothing.
        threadEntry.dwSize = Marshal.SizeOf(GetType(ModTHelper.THREADENTRY32))
        hSnapshot = ModTHelper.CreateToolhelp32Snapshot(4, 0)
        ret = ModTHelper.Thread32First(hSnapshot, threadEntry)
        If (ret <> 0) AndAlso (threadEntry.th32OwnerProcessID = procID) Then
            iThreadCount = iThreadCount + 1
        End If
        Do While ret <> 0
            ret = ModTHelper.Thread32Next(hSnapshot, threadEntry)
            If (ret <> 0) AndAlso (threadEntry.th32OwnerProcessID = procID) Then
                iThreadCount = iThreadCount + 1
            End If
        Loop
        ModTHelper.CloseHandle(hSnapshot)
        Return iThreadCount
    End Function

    Private Function ProcModulesCount(ByVal procID As Integer) As Integer
        Dim moduleEntry As ModTHelper.MODULEENTRY32
        Dim ret As Int32, iModuleCount As Integer = 0
        Dim hSnapshot As IntPtr

        moduleEntry = New ModTHelper.MODULEENTRY32
        moduleEntry.dwSize = Marshal.SizeOf(GetType(ModTHelper.MODULEENTRY32))
        ' This is the same walk as ProcThreadsCount, but the snapshot covers only procID's
        ' modules.
        hSnapshot = ModTHelper.CreateToolhelp32Snapshot(8, procID)
        ret = ModTHelper.Module32First(hSnapshot, moduleEntry)
        If (ret <> 0) AndAlso (moduleEntry.th32ProcessID = procID) Then
            iModuleCount = iModuleCount + 1
        End If
        Do While ret <> 0
            ret = ModTHelper.Module32Next(hSnapshot, moduleEntry)
            If (ret <> 0) AndAlso (moduleEntry.th32ProcessID = procID) Then
                iModuleCount = iModuleCount + 1
            End If
        Loop
        ModTHelper.CloseHandle(hSnapshot)
        Return iModuleCount
    End Function

    ''' <summary>
    ''' Returns WorkingSetSize from the VM counters, or 0 when the process cannot be opened.
    ''' </summary>
    Private Function ProcMemoryUsage(ByVal procID As Integer) As Integer
        Dim VmCounters As New ModNtfunctions._VM_COUNTERS, iMemoryUsage As Integer
        Dim retStat As Integer, dataSize As Integer, hPid As IntPtr
        Dim iVmCountersBuffer As IntPtr, retLen As Integer

        hPid = ModNtfunctions.OpenProcess(&H400, 0, procID)
        If (hPid.ToInt32) = 0 Then Return 0

        'Memory info about the process
        'With GetProcessMemoryInfo I'll get exactly what I need
        'or with NtQueryInformationProcess I'll get just more... just to show
        'Here I use the ProccessVmCounters instead of ProcessBasicInformation
        'to get a depper info
        dataSize = Marshal.SizeOf(VmCounters)
        iVmCountersBuffer = Marshal.AllocHGlobal(dataSize)
        retStat = ModNtfunctions.NtQueryInformationProcess(hPid, 3, iVmCountersBuffer, dataSize, retLen)
        ' The counters are copied out of the unmanaged buffer before it is freed.
        Marshal.PtrToStructure(iVmCountersBuffer, VmCounters)
        iMemoryUsage = VmCounters.WorkingSetSize
        Marshal.FreeHGlobal(iVmCountersBuffer)
        ModTHelper.CloseHandle(hPid)

        Return iMemoryUsage
    End Function

    ''' <summary>
    ''' Counts the system-wide handle entries whose ProcessId equals procID.
    ''' </summary>
    Private Function ProcHandlesCount(ByVal procID As Integer) As Integer
        Dim SysHandleInfo As New ModNtfunctions._SYSTEM_HANDLE_INFORMATION, iHandleCount As Integer = 0
        Dim dataSize As Integer, pSize As Integer, loopVar As Integer
        Dim offset As IntPtr, offsetLen As Integer
        Dim ret As Integer, entryCount As Integer, pSHandleInfoBuf As IntPtr

        dataSize = &H400  '<- 1024
        pSHandleInfoBuf = Marshal.AllocHGlobal(dataSize)
        ' While the table does not fit (STATUS_INFO_LENGTH_MISMATCH), the buffer is reallocated
        ' to the size learnt into pSize, or twice as large when none was told or handles were
        ' opened in between, and the query is repeated.
        ret = ModNtfunctions.NtQuerySystemInformation(16, pSHandleInfoBuf, dataSize, pSize)
        Do While ret = &HC0000004
            Marshal.FreeHGlobal(pSHandleInfoBuf) : dataSize = Math.Max(pSize, dataSize * 2)
            pSHandleInfoBuf = Marshal.AllocHGlobal(dataSize)
            ret = ModNtfunctions.NtQuerySystemInformation(16, pSHandleInfoBuf, dataSize, pSize)
        Loop
        ' The buffer starts with a 32-bit entry count, followed by fixed-size entries.
        If ret = 0 Then entryCount = Marshal.ReadInt32(pSHandleInfoBuf) 'get the number of the handles to list
        offsetLen = Marshal.SizeOf(GetType(Int32))       'offset len
        ' Entry N starts at 4 + N * dataSize; with 16-byte entries, entry 2 starts at byte 36.
        dataSize = Marshal.SizeOf(SysHandleInfo)         'data size to read

        'loop thru the number of handles
        For loopVar = 0 To (entryCount - 1)
            'calculates the pointer to the new structure of infos to copy
            offset = New IntPtr(pSHandleInfoBuf.ToInt64 + offsetLen + (loopVar * dataSize))
            'copy values inside new structure
            Marshal.PtrToStructure(offset, SysHandleInfo)
            'if the is an handle for this procID, add it
            If SysHandleInfo.ProcessId = procID Then iHandleCount += 1
        Next

        Marshal.FreeHGlobal(pSHandleInfoBuf)
        Return iHandleCount
    End Function

End Class
