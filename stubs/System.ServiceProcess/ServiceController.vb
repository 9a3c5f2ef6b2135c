' A stand-in for the service controller, for running the program under Mono on Linux: it is not
' the framework's System.ServiceProcess. It works through the advapi32 functions of the Windows API
' stand-in (stubs/winapi.c, built as libwinapi.so beside it), whose services are the lines of
' services.txt; pausing, continuing, stopping and starting change a line's state there at once.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace System.ServiceProcess

    Public Enum ServiceControllerStatus
        Stopped = 1
        StartPending = 2
        StopPending = 3
        Running = 4
        ContinuePending = 5
        PausePending = 6
        Paused = 7
    End Enum

    Public Class ServiceController
        Inherits Component

        ''' <summary>The Windows API stand-in, which holds the advapi32 functions, beside this assembly.</summary>
        Private Const AdvApi32 As String = "libwinapi.so"
        Private Const SERVICE_WIN32 As Integer = &H30
        Private Const SERVICE_DRIVER As Integer = &HB
        Private Const SERVICE_STATE_ALL As Integer = 3
        Private Const SERVICE_ACCEPT_STOP As Integer = 1
        Private Const SERVICE_ACCEPT_PAUSE_CONTINUE As Integer = 2
        Private Const SC_MANAGER_CONNECT As Integer = 1
        Private Const SERVICE_ALL_ACCESS As Integer = &HF01FF

        <StructLayout(LayoutKind.Sequential)>
        Private Structure SERVICE_STATUS
            Public ServiceType, CurrentState, ControlsAccepted, Win32ExitCode, ServiceSpecificExitCode, CheckPoint, WaitHint As Integer
        End Structure

        <StructLayout(LayoutKind.Sequential)>
        Private Structure ENUM_SERVICE_STATUS
            <MarshalAs(UnmanagedType.LPWStr)> Public ServiceName As String
            <MarshalAs(UnmanagedType.LPWStr)> Public DisplayName As String
            Public Status As SERVICE_STATUS
        End Structure

        <DllImport(AdvApi32, CharSet:=CharSet.Ansi)>
        Private Shared Function OpenSCManagerA(ByVal machine As String, ByVal database As String, ByVal access As Integer) As IntPtr
        End Function
        <DllImport(AdvApi32, CharSet:=CharSet.Ansi)>
        Private Shared Function OpenServiceA(ByVal scm As IntPtr, ByVal name As String, ByVal access As Integer) As IntPtr
        End Function
        <DllImport(AdvApi32)>
        Private Shared Function CloseServiceHandle(ByVal handle As IntPtr) As Boolean
        End Function
        <DllImport(AdvApi32, SetLastError:=True)>
        Private Shared Function EnumServicesStatusW(ByVal scm As IntPtr, ByVal type As Integer, ByVal state As Integer, ByVal buffer As IntPtr, ByVal size As Integer,
                                                    ByRef needed As Integer, ByRef returned As Integer, ByRef resumeHandle As Integer) As Boolean
        End Function
        <DllImport(AdvApi32, SetLastError:=True)>
        Private Shared Function QueryServiceStatus(ByVal service As IntPtr, ByRef status As SERVICE_STATUS) As Boolean
        End Function
        <DllImport(AdvApi32, SetLastError:=True)>
        Private Shared Function ControlService(ByVal service As IntPtr, ByVal control As Integer, ByRef status As SERVICE_STATUS) As Boolean
        End Function
        <DllImport(AdvApi32, SetLastError:=True)>
        Private Shared Function StartServiceA(ByVal service As IntPtr, ByVal argc As Integer, ByVal argv As IntPtr) As Boolean
        End Function

        ''' <summary>An open service handle, closed with CloseServiceHandle when it is finalized.</summary>
        Private Class ServiceSafeHandle
            Inherits SafeHandle
            Public Sub New(ByVal handle As IntPtr)
                MyBase.New(IntPtr.Zero, True)
                SetHandle(handle)
            End Sub
            Public Overrides ReadOnly Property IsInvalid As Boolean
                Get
                    Return handle = IntPtr.Zero
                End Get
            End Property
            Protected Overrides Function ReleaseHandle() As Boolean
                Return CloseServiceHandle(handle)
            End Function
        End Class

        Private ReadOnly _serviceName As String
        Private ReadOnly _displayName As String
        Private _handle As ServiceSafeHandle

        ''' <summary>
        ''' The framework's ServiceController has public constructors that take a service name; here
        ''' the only constructor is private, so a controller comes only from GetServices or
        ''' GetDevices.
        ''' </summary>
        Private Sub New(ByVal serviceName As String, ByVal displayName As String)
            _serviceName = serviceName
            _displayName = displayName
        End Sub

        Public Shared Function GetServices() As ServiceController()
            Return Enumerate(SERVICE_WIN32)
        End Function

        Public Shared Function GetDevices() As ServiceController()
            Return Enumerate(SERVICE_DRIVER)
        End Function

        Private Shared Function Enumerate(ByVal type As Integer) As ServiceController()
            Dim scm As IntPtr = OpenSCManagerA(Nothing, Nothing, SC_MANAGER_CONNECT)
            Dim needed, returned, resumeHandle As Integer
            Dim buffer As IntPtr = IntPtr.Zero
            Try
                EnumServicesStatusW(scm, type, SERVICE_STATE_ALL, IntPtr.Zero, 0, needed, returned, resumeHandle)
                buffer = Marshal.AllocHGlobal(needed)
                If Not EnumServicesStatusW(scm, type, SERVICE_STATE_ALL, buffer, needed, needed, returned, resumeHandle) Then
                    Throw New InvalidOperationException("Cannot open the service list.", New Win32Exception(Marshal.GetLastWin32Error()))
                End If
                Dim result(returned - 1) As ServiceController
                Dim size As Integer = Marshal.SizeOf(GetType(ENUM_SERVICE_STATUS))
                For i As Integer = 0 To returned - 1
                    Dim entry As ENUM_SERVICE_STATUS = CType(Marshal.PtrToStructure(IntPtr.Add(buffer, i * size), GetType(ENUM_SERVICE_STATUS)), ENUM_SERVICE_STATUS)
                    result(i) = New ServiceController(entry.ServiceName, entry.DisplayName)
                Next
                Return result
            Finally
                Marshal.FreeHGlobal(buffer)
                CloseServiceHandle(scm)
            End Try
        End Function

        Public ReadOnly Property ServiceName As String
            Get
                Return _serviceName
            End Get
        End Property

        Public ReadOnly Property DisplayName As String
            Get
                Return _displayName
            End Get
        End Property

        ''' <summary>The controller's own handle to the service, opened on first use.</summary>
        Public ReadOnly Property ServiceHandle As SafeHandle
            Get
                If _handle Is Nothing Then
                    Dim scm As IntPtr = OpenSCManagerA(Nothing, Nothing, SC_MANAGER_CONNECT)
                    _handle = New ServiceSafeHandle(OpenServiceA(scm, _serviceName, SERVICE_ALL_ACCESS))
                    CloseServiceHandle(scm)
                    If _handle.IsInvalid Then
                        _handle = Nothing
                        Throw New InvalidOperationException("Service " & _serviceName & " was not found.")
                    End If
                End If
                Return _handle
            End Get
        End Property

        Private Function QueryStatus() As SERVICE_STATUS
            Dim status As SERVICE_STATUS
            If Not QueryServiceStatus(ServiceHandle.DangerousGetHandle(), status) Then Fail("query")
            Return status
        End Function

        Private Sub Fail(ByVal what As String)
            Dim reason As New Win32Exception(Marshal.GetLastWin32Error())
            Throw New InvalidOperationException("Cannot " & what & " service " & _serviceName & ": " & reason.Message, reason)
        End Sub

        ''' <summary>Read anew on every call.</summary>
        Public ReadOnly Property Status As ServiceControllerStatus
            Get
                ' Unlike the framework's class, which keeps the status it read until Refresh is
                ' called, this stub asks the service list on each read, so a loop on Status, such
                ' as WaitForStatus, sees changes without calling Refresh.
                Return CType(QueryStatus().CurrentState, ServiceControllerStatus)
            End Get
        End Property

        Public ReadOnly Property CanPauseAndContinue As Boolean
            Get
                Return (QueryStatus().ControlsAccepted And SERVICE_ACCEPT_PAUSE_CONTINUE) <> 0
            End Get
        End Property

        Public ReadOnly Property CanStop As Boolean
            Get
                Return (QueryStatus().ControlsAccepted And SERVICE_ACCEPT_STOP) <> 0
            End Get
        End Property

        Private Sub Control(ByVal code As Integer, ByVal what As String)
            Dim status As SERVICE_STATUS
            If Not ControlService(ServiceHandle.DangerousGetHandle(), code, status) Then Fail(what)
        End Sub

        ''' <summary>
        ''' The framework's Stop first stops the services that depend on this one; this stub sends
        ''' the stop control to this service alone.
        ''' </summary>
        Public Sub [Stop]()
            Control(1, "stop")
        End Sub

        Public Sub Pause()
            Control(2, "pause")
        End Sub

        Public Sub [Continue]()
            Control(3, "continue")
        End Sub

        Public Sub Start()
            If Not StartServiceA(ServiceHandle.DangerousGetHandle(), 0, IntPtr.Zero) Then Fail("start")
        End Sub

        Public Sub WaitForStatus(ByVal desiredStatus As ServiceControllerStatus, ByVal timeout As TimeSpan)
            Dim till As Date = Date.UtcNow + timeout
            Do Until Status = desiredStatus
                If Date.UtcNow > till Then Throw New TimeoutException("Service " & _serviceName & " did not reach " & desiredStatus.ToString() & " in time.")
                Threading.Thread.Sleep(250)
            Loop
        End Sub

        ''' <summary>The stand-in's service list records no dependencies.</summary>
        Public ReadOnly Property DependentServices As ServiceController()
            Get
                Return New ServiceController() {}
            End Get
        End Property

        ''' <summary>
        ''' Always empty in this stub, unlike the framework, which lists the services this one needs
        ''' in order to run.
        ''' </summary>
        Public ReadOnly Property ServicesDependedOn As ServiceController()
            Get
                Return New ServiceController() {}
            End Get
        End Property

    End Class

End Namespace
