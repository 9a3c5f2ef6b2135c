Imports System.Runtime.InteropServices

''' <summary>
''' The rest of the Windows API that the screens and watchers call: sounds, the shell, icons, the
''' MCI player, wave volume, short paths, threads and the service list entry.
''' </summary>
Module ModApi

    Public Enum ApiWindowState
        SW_SHOWDEFAULT = 10
    End Enum

    Public Enum LVFINDINFOFlags
        LVFI_STRING = &H2
    End Enum
    Public Const LVFI_STRING As Integer = &H2

    ''' <summary>
    ''' One entry of the EnumServicesStatusW buffer: the two names, then SERVICE_STATUS.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Public Class ENUM_SERVICE_STATUS
        <MarshalAs(UnmanagedType.LPWStr)> Public lpServiceName As String
        <MarshalAs(UnmanagedType.LPWStr)> Public lpDisplayName As String
        Public dwServiceType As Integer
        Public dwCurrentState As Integer
        Public dwControlsAccepted As Integer
        Public dwWin32ExitCode As Integer
        Public dwServiceSpecificExitCode As Integer
        Public dwCheckPoint As Integer
        Public dwWaitHint As Integer
    End Class

    Public Declare Function PlaySound Lib "winmm.dll" Alias "PlaySoundA" (ByVal pszSound As String, ByVal hmod As Integer, ByVal fdwSound As Integer) As Integer
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As IntPtr, ByVal lpOperation As String, _
        ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As IntPtr
    Public Declare Function ExtractIcon Lib "shell32.dll" Alias "ExtractIconA" (ByVal hInst As IntPtr, ByVal lpszExeFileName As String, ByVal nIconIndex As Integer) As IntPtr
    Public Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Integer
    Private Declare Function mciSendStringA Lib "winmm.dll" (ByVal lpstrCommand As String, ByVal lpstrReturnString As String, _
        ByVal uReturnLength As Integer, ByVal hwndCallback As Integer) As Integer

    ''' <summary>
    ''' Fills lpstrReturnString back as the Declare does. Mono's marshalling of a Declare's ByVal
    ''' String fails on Nothing (vbNullString), so Nothing goes as an empty buffer.
    ''' </summary>
    Public Function mciSendString(ByVal lpstrCommand As String, ByRef lpstrReturnString As String, _
        ByVal uReturnLength As Integer, ByVal hwndCallback As Integer) As Integer
        If lpstrReturnString Is Nothing Then Return mciSendStringA(lpstrCommand, "", uReturnLength, hwndCallback)
        Return mciSendStringA(lpstrCommand, lpstrReturnString, uReturnLength, hwndCallback)
    End Function
    Public Declare Function waveOutGetVolume Lib "winmm.dll" (ByVal hwo As IntPtr, ByRef pdwVolume As Integer) As Integer
    Public Declare Function waveOutSetVolume Lib "winmm.dll" (ByVal hwo As IntPtr, ByVal dwVolume As UInteger) As Integer
    Public Declare Function GetShortPathName Lib "kernel32.dll" Alias "GetShortPathNameA" (ByVal lpszLongPath As String, ByVal lpszShortPath As String, ByVal cchBuffer As Integer) As Integer
    Public Declare Function OpenThread Lib "kernel32.dll" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Boolean, ByVal dwThreadId As Integer) As IntPtr
    Public Declare Function SuspendThread Lib "kernel32.dll" (ByVal hThread As IntPtr) As Integer
    Public Declare Function ResumeThread Lib "kernel32.dll" (ByVal hThread As IntPtr) As Integer

    ''' <summary>
    ''' The owner of a process as "DOMAIN\user", from WMI; "N/A" when the query fails.
    ''' </summary>
    Public Function GetProcessUser(ByVal pid As Integer) As String
        Try
            Using searcher As New Management.ManagementObjectSearcher("SELECT * FROM Win32_Process WHERE ProcessId = " & pid)
                For Each mo As Management.ManagementObject In searcher.Get()
                    Dim owner() As Object = {"", ""}
                    If CInt(mo.InvokeMethod("GetOwner", owner)) = 0 Then Return owner(1) & "\" & owner(0)
                Next
            End Using
        Catch
        End Try
        Return "N/A"
    End Function

End Module
