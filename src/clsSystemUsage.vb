' Samples system-wide activity in a loop and publishes the latest figures in the Friend fields:
' CPU busy percent, disk transfer rate, available physical memory, and process and thread counts.
' CountSysUsage first takes a baseline of idle time, transferred bytes and kernel system time from
' NtQuerySystemInformation. Every 500 ms it reads them again, turns the differences into rates and
' moves the baseline forward. Memory comes from GlobalMemoryStatus and the counts from a Toolhelp
' process snapshot. Each native read allocates an unmanaged buffer the size of the matching class,
' marshals it back and frees it at once.
Imports System.Runtime.InteropServices
Imports System.Threading
Public Class clsSystemUsage
    ''' <summary>
    ''' Loop control for CountSysUsage; it starts True, so a caller must set it False before
    ''' starting the loop, and setting it True again ends the loop after the current pass.
    ''' </summary>
    Friend _stop As Boolean = True
    Friend _processes, _threads As Integer
    ''' <summary>
    ''' Bytes transferred per second over the last interval.
    ''' </summary>
    Friend _HDDop As Double
    ''' <summary>
    ''' Available physical memory as copied from dwAvailPhys.
    ''' </summary>
    Friend _memory As Integer
    ''' <summary>
    ''' CPU busy percent over the last interval.
    ''' </summary>
    Friend _CPU As Double
    ''' <summary>
    ''' Running counts for the snapshot walk; they go to _processes and _threads only when the walk
    ''' is done, so readers never see a partial count.
    ''' </summary>
    Private tmpP, tmpT As Integer
    ''' <summary>
    ''' Sequential layout mirrors the native record filled by GlobalMemoryStatus; field order must
    ''' match.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Class MEMORYSTATUS
        Friend dwLength As Integer
        Friend dwMemoryLoad As Integer
        Friend dwTotalPhys As Integer
        Friend dwAvailPhys As Integer
        Friend dwTotalPageFile As Integer
        Friend dwAvailPageFile As Integer
        Friend dwTotalVirtual As Integer
        Friend dwAvailVirtual As Integer
    End Class

#Region "SYSTEM_TIME_INFORMATION"
    ''' <summary>
    ''' Mirror of the system time record; liKeSystemTime is the clock that CountSysUsage subtracts
    ''' to get elapsed time.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Class SYSTEM_TIME_INFORMATION
        Friend liKeBootTime As Long
        Friend liKeSystemTime As Long
        Friend liExpTimeZoneBias As Long
        Friend uCurrentTimeZoneId As Integer
        Friend dwReserved As Integer
    End Class
#End Region

#Region "SYSTEM_PERFORMANCE_INFORMATION"
    ''' <summary>
    ''' CountSysUsage reads only IdleTime and the read and write transfer counts; the full field
    ''' list fixes the size passed as the buffer length.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Class SYSTEM_PERFORMANCE_INFORMATION
        Friend IdleTime As Long
        Friend ReadTransferCount As Long
        Friend WriteTransferCount As Long
        Friend OtherTransferCount As Long
        Friend ReadOperationCount As Integer
        Friend WriteOperationCount As Integer
        Friend OtherOperationCount As Integer
        Friend AvailablePages As Integer
        Friend TotalCommittedPages As Integer
        Friend TotalCommitLimit As Integer
        Friend PeakCommitment As Integer
        Friend PageFaults As Integer
        Friend WriteCopyFaults As Integer
        Friend TransitionFaults As Integer
        Friend Reserved1 As Integer
        Friend DemandZeroFaults As Integer
        Friend PagesRead As Integer
        Friend PageReadIos As Integer
        Friend Reserved2 As Integer
        Friend Reserved3 As Integer
        Friend PagefilePagesWritten As Integer
        Friend PagefilePageWriteIos As Integer
        Friend MappedFilePagesWritten As Integer
        Friend MappedFilePageWriteIos As Integer
        Friend PagedPoolUsage As Integer
        Friend NonPagedPoolUsage As Integer
        Friend PagedPoolAllocs As Integer
        Friend PagedPoolFrees As Integer
        Friend NonPagedPoolAllocs As Integer
        Friend NonPagedPoolFrees As Integer
        Friend TotalFreeSystemPtes As Integer
        Friend SystemCodePage As Integer
        Friend TotalSystemDriverPages As Integer
        Friend TotalSystemCodePages As Integer
        Friend SmallNonPagedLookasideListAllocateHits As Integer
        Friend SmallPagedLookasideListAllocateHits As Integer
        Friend Reserved4 As Integer
        Friend MmSystemCachePage As Integer
        Friend PagedPoolPage As Integer
        Friend SystemDriverPage As Integer
        Friend FastReadNoWait As Integer
        Friend FastReadWait As Integer
        Friend FastReadResourceMiss As Integer
        Friend FastReadNotPossible As Integer
        Friend FastMdlReadNoWait As Integer
        Friend FastMdlReadWait As Integer
        Friend FastMdlReadResourceMiss As Integer
        Friend FastMdlReadNotPossible As Integer
        Friend MapDataNoWait As Integer
        Friend MapDataWait As Integer
        Friend MapDataNoWaitMiss As Integer
        Friend MapDataWaitMiss As Integer
        Friend PinMappedDataCount As Integer
        Friend PinReadNoWait As Integer
        Friend PinReadWait As Integer
        Friend PinReadNoWaitMiss As Integer
        Friend PinReadWaitMiss As Integer
        Friend CopyReadNoWait As Integer
        Friend CopyReadWait As Integer
        Friend CopyReadNoWaitMiss As Integer
        Friend CopyReadWaitMiss As Integer
        Friend MdlReadNoWait As Integer
        Friend MdlReadWait As Integer
        Friend MdlReadNoWaitMiss As Integer
        Friend MdlReadWaitMiss As Integer
        Friend ReadAheadIos As Integer
        Friend LazyWriteIos As Integer
        Friend LazyWritePages As Integer
        Friend DataFlushes As Integer
        Friend DataPages As Integer
        Friend ContextSwitches As Integer
        Friend FirstLevelTbFills As Integer
        Friend SecondLevelTbFills As Integer
        Friend SystemCalls As Integer
    End Class
#End Region

    ' global memory status
    Declare Function GlobalMemoryStatus Lib "kernel32.dll" (ByVal ptr As IntPtr) As Integer

    ''' <summary>
    ''' Runs on the calling thread until _stop is set. Each pass takes the performance and time
    ''' samples, computes rates against the previous sample, then reads memory and walks the
    ''' processes before sleeping 500 ms.
    ''' </summary>
    Public Sub CountSysUsage()
        'CPU time in 100 Nanosecond units
        Dim PE As ModTHelper.PROCESSENTRY32
        Dim MS As New MEMORYSTATUS
        Dim memstatusLength As Integer, sysinfo As IntPtr
        Dim idletime1, HDDBytes1 As Long, time1 As Long, _Dummy As Integer
        Dim SPI As New SYSTEM_PERFORMANCE_INFORMATION
        Dim SPISize As Integer
        Dim STI As New SYSTEM_TIME_INFORMATION
        Dim resp, STISize As Integer
        PE = Nothing
        ' Buffer sizes come from the managed classes, so they match what PtrToStructure reads
        ' back.
        SPISize = Marshal.SizeOf(SPI)
        memstatusLength = Marshal.SizeOf(MS)
        STISize = Marshal.SizeOf(STI)
        sysinfo = Marshal.AllocHGlobal(SPISize)
        resp = NtQuerySystemInformation(NTCONST.SystemPerformanceInformation, _
           sysinfo, SPISize, _Dummy)
        Marshal.PtrToStructure(sysinfo, SPI)
        Marshal.FreeHGlobal(sysinfo)
        ' Baseline taken before the loop so the first pass already has a previous sample to
        ' subtract.
        HDDBytes1 = SPI.ReadTransferCount + SPI.WriteTransferCount
        idletime1 = SPI.IdleTime  'Getting the idle time
        sysinfo = Marshal.AllocHGlobal(STISize)
        resp = NtQuerySystemInformation(NTCONST.SystemTimeInformation, _
                                        sysinfo, STISize, _Dummy)
        Marshal.PtrToStructure(sysinfo, STI)
        Marshal.FreeHGlobal(sysinfo)
        time1 = STI.liKeSystemTime
        While Not _stop
            sysinfo = Marshal.AllocHGlobal(SPISize)
            resp = NtQuerySystemInformation(NTCONST.SystemPerformanceInformation, _
               sysinfo, SPISize, _Dummy)
            Marshal.PtrToStructure(sysinfo, SPI)
            Marshal.FreeHGlobal(sysinfo)

            'getting the kernel time in 100 nanosecond units
            sysinfo = Marshal.AllocHGlobal(STISize)
            resp = NtQuerySystemInformation(NTCONST.SystemTimeInformation, _
                                            sysinfo, STISize, _Dummy)
            Marshal.PtrToStructure(sysinfo, STI)
            Marshal.FreeHGlobal(sysinfo)

            ' Skips the update when the clock has not advanced, which would divide by zero; _CPU
            ' and _HDDop then keep their last values while the baselines below still move on.
            If STI.liKeSystemTime - time1 > 0 Then
                ' Busy percent is 100 minus idle time over elapsed time. The idle time is summed
                ' over all processors, so the elapsed time counts once for each. For example,
                ' 8,000,000 idle units over 5,000,000 elapsed units on 2 processors gives 100 - 80 = 20.
                _CPU = 100 - CDbl(SPI.IdleTime - idletime1) / ((STI.liKeSystemTime - time1) * Environment.ProcessorCount) * 100
                ' Byte difference over elapsed units, scaled by 10,000,000 units per second; for
                ' example, 2,000,000 bytes over 5,000,000 units (half a second) gives 4,000,000
                ' bytes per second.
                _HDDop = CDbl(SPI.ReadTransferCount + SPI.WriteTransferCount - HDDBytes1) / (STI.liKeSystemTime - time1) * 10000000
            End If
            ' The current sample becomes the baseline for the next pass.
            idletime1 = SPI.IdleTime
            HDDBytes1 = SPI.ReadTransferCount + SPI.WriteTransferCount
            time1 = STI.liKeSystemTime
            sysinfo = Marshal.AllocHGlobal(memstatusLength)
            resp = GlobalMemoryStatus(sysinfo)
            Marshal.PtrToStructure(sysinfo, MS)
            Marshal.FreeHGlobal(sysinfo)
            _memory = MS.dwAvailPhys
            ' Resets the entry before the walk; Process32First needs dwSize set to the structure
            ' size.
            PE.szExeFile = New String(CType(vbNullChar, Char), 260)
            PE.dwSize = Marshal.SizeOf(GetType(ModTHelper.PROCESSENTRY32))
            Dim hprocessSnapShot As IntPtr = _
            ModTHelper.CreateToolhelp32Snapshot(ModTHelper.TH32CS_SNAPPROCESS, 0)
            Dim bProcessContinue As Integer = _
            ModTHelper.Process32First(hprocessSnapShot, PE)
            ' Process32First has already returned the first process, so counting starts at 1 with
            ' its threads, and each successful Process32Next adds one process and its threads.
            tmpP = 1 : tmpT = PE.cntThreads
            While bProcessContinue <> 0
                bProcessContinue = _
                ModTHelper.Process32Next(hprocessSnapShot, PE)
                If bProcessContinue = 0 Then Exit While
                tmpP += 1
                tmpT += PE.cntThreads
            End While
            ' A new snapshot is made each pass, so its handle is closed each pass.
            ModTHelper.CloseHandle(hprocessSnapShot)
            _threads = tmpT : _processes = tmpP
            Thread.Sleep(500)
        End While
    End Sub


    Public Sub New()

    End Sub


End Class
