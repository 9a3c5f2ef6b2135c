Imports System.Runtime.InteropServices

''' <summary>
''' The kernel32 and ntdll members that read process and system information.
''' </summary>
Module ModNtfunctions

    ''' <summary>
    ''' The SYSTEM_INFORMATION_CLASS values that clsSystemUsage asks for.
    ''' </summary>
    Public Enum NTCONST
        SystemPerformanceInformation = 2
        SystemTimeInformation = 3
    End Enum

    <StructLayout(LayoutKind.Sequential)> _
    Public Class _VM_COUNTERS
        Public PeakVirtualSize As Integer
        Public VirtualSize As Integer
        Public PageFaultCount As Integer
        Public PeakWorkingSetSize As Integer
        Public WorkingSetSize As Integer
        Public QuotaPeakPagedPoolUsage As Integer
        Public QuotaPagedPoolUsage As Integer
        Public QuotaPeakNonPagedPoolUsage As Integer
        Public QuotaNonPagedPoolUsage As Integer
        Public PagefileUsage As Integer
        Public PeakPagefileUsage As Integer
    End Class

    <StructLayout(LayoutKind.Sequential)> _
    Public Class _SYSTEM_HANDLE_INFORMATION
        Public ProcessId As Integer
        Public ObjectTypeNumber As Byte
        Public Flags As Byte
        Public Handle As Short
        Public ObjectPointer As Integer
        Public GrantedAccess As Integer
    End Class

    Public Declare Function OpenProcess Lib "kernel32.dll" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessId As Integer) As IntPtr
    Public Declare Function NtQuerySystemInformation Lib "ntdll" (ByVal SystemInformationClass As Integer, ByVal SystemInformation As IntPtr, _
        ByVal SystemInformationLength As Integer, ByRef ReturnLength As Integer) As Integer
    Public Declare Function NtQueryInformationProcess Lib "ntdll" (ByVal ProcessHandle As IntPtr, ByVal ProcessInformationClass As Integer, _
        ByVal ProcessInformation As IntPtr, ByVal ProcessInformationLength As Integer, ByRef ReturnLength As Integer) As Integer

End Module
