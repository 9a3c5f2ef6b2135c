' Declares kernel32's GlobalMemoryStatusEx and the sequential-layout structure it fills by
' reference with memory load and physical, page-file and virtual sizes.
Imports System.Runtime.InteropServices

Module Module2

    Public Declare Function GlobalMemoryStatusEx Lib "kernel32.dll" (ByRef lpBuffer As MEMORYSTATUSEX) As Integer

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure MEMORYSTATUSEX
        ''' <summary>
        ''' Callers set this to the structure's size before the call.
        ''' </summary>
        Public dwLength As Integer
        Public dwMemoryLoad As Integer
        Public ullTotalPhys As Long
        Public ullAvailPhys As Long
        Public ullTotalPageFile As Long
        Public ullAvailPageFile As Long
        Public ullTotalVirtual As Long
        Public ullAvailVirtual As Long
        Public ullAvailExtendedVirtual As Long
    End Structure

End Module
