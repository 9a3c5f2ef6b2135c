Imports System.Runtime.InteropServices

Module Module2

    Public Declare Function GlobalMemoryStatusEx Lib "kernel32.dll" (ByRef lpBuffer As MEMORYSTATUSEX) As Integer

    ''' <summary>
    ''' Sequential layout keeps the declared field order. dwLength must be set to the structure size
    ''' before calling GlobalMemoryStatusEx.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure MEMORYSTATUSEX
        Public dwLength As Integer
        Public dwMemoryLoad As Integer
        Public dwTotalPhys As Integer
        Public dwAvailPhys As Integer
        Public dwTotalPageFile As Integer
        Public dwAvailPageFile As Integer
        Public dwTotalVirtual As Integer
        Public dwAvailVirtual As Integer
    End Structure

End Module
