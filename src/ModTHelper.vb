Imports System.Runtime.InteropServices

''' <summary>
''' The Tool Help members of kernel32 that the process code calls: snapshots of processes, threads
''' and modules, and the times of a process.
''' </summary>
Module ModTHelper

    Public Const TH32CS_SNAPPROCESS As Integer = &H2

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure PROCESSENTRY32
        Public dwSize As Integer
        Public cntUsage As Integer
        Public th32ProcessID As Integer
        Public th32DefaultHeapID As IntPtr
        Public th32ModuleID As Integer
        Public cntThreads As Integer
        Public th32ParentProcessID As Integer
        Public pcPriClassBase As Integer
        Public dwFlags As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szExeFile As String
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure THREADENTRY32
        Public dwSize As Integer
        Public cntUsage As Integer
        Public th32ThreadID As Integer
        Public th32OwnerProcessID As Integer
        Public tpBasePri As Integer
        Public tpDeltaPri As Integer
        Public dwFlags As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Structure MODULEENTRY32
        Public dwSize As Integer
        Public th32ModuleID As Integer
        Public th32ProcessID As Integer
        Public GlblcntUsage As Integer
        Public ProccntUsage As Integer
        Public modBaseAddr As IntPtr
        Public modBaseSize As Integer
        Public hModule As IntPtr
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=256)> Public szModule As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szExePath As String
    End Structure

    Public Declare Function CreateToolhelp32Snapshot Lib "kernel32.dll" (ByVal dwFlags As Integer, ByVal th32ProcessID As Integer) As IntPtr
    Public Declare Function Process32First Lib "kernel32.dll" (ByVal hSnapshot As IntPtr, ByRef lppe As PROCESSENTRY32) As Integer
    Public Declare Function Process32Next Lib "kernel32.dll" (ByVal hSnapshot As IntPtr, ByRef lppe As PROCESSENTRY32) As Integer
    Public Declare Function Thread32First Lib "kernel32.dll" (ByVal hSnapshot As IntPtr, ByRef lpte As THREADENTRY32) As Integer
    Public Declare Function Thread32Next Lib "kernel32.dll" (ByVal hSnapshot As IntPtr, ByRef lpte As THREADENTRY32) As Integer
    Public Declare Function Module32First Lib "kernel32.dll" (ByVal hSnapshot As IntPtr, ByRef lpme As MODULEENTRY32) As Integer
    Public Declare Function Module32Next Lib "kernel32.dll" (ByVal hSnapshot As IntPtr, ByRef lpme As MODULEENTRY32) As Integer
    Public Declare Function CloseHandle Lib "kernel32.dll" (ByVal hObject As IntPtr) As Integer
    ''' <summary>
    ''' Each time is a FILETIME in 100 ns units; the kernel and user times are the CPU time used.
    ''' </summary>
    Public Declare Function GetProcessTimes Lib "kernel32.dll" (ByVal hProcess As IntPtr, ByRef lpCreationTime As Long, _
        ByRef lpExitTime As Long, ByRef lpKernelTime As Long, ByRef lpUserTime As Long) As Integer

End Module
