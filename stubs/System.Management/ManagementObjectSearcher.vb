' A stand-in for WMI, for running the program under Mono on Linux: it is not the framework's
' System.Management. It answers "SELECT * FROM <class>", optionally with "WHERE <property> =
' <value>", for the Win32 classes that Linux can tell plainly, read from this machine each time:
' Win32_OperatingSystem, Win32_ComputerSystem, Win32_Processor, Win32_Environment, Win32_Process
' (with GetOwner), Win32_NetworkAdapter and Win32_DiskDrive. Any other class gives no objects.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Linq
Imports System.Text.RegularExpressions

Namespace System.Management

    Public MustInherit Class ManagementQuery
        Private _queryString As String = ""

        Public Overridable Property QueryString As String
            Get
                Return _queryString
            End Get
            Set(ByVal value As String)
                _queryString = value
            End Set
        End Property
    End Class

    Public Class ObjectQuery
        Inherits ManagementQuery
    End Class

    Public Class ManagementObjectSearcher
        Inherits Component

        Private ReadOnly _query As New ObjectQuery

        Public Sub New()
        End Sub

        Public Sub New(ByVal queryString As String)
            _query.QueryString = queryString
        End Sub

        Public ReadOnly Property Query As ObjectQuery
            Get
                Return _query
            End Get
        End Property

        Public Function [Get]() As ManagementObjectCollection
            Dim m As Match = Regex.Match(_query.QueryString, "^\s*SELECT\s+\*\s+FROM\s+(\w+)(?:\s+WHERE\s+(\w+)\s*=\s*'?([^']*?)'?)?\s*$", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New ArgumentException("Invalid query: " & _query.QueryString)
            Dim found As List(Of ManagementObject) = Machine.Objects(m.Groups(1).Value.ToLowerInvariant())
            If m.Groups(2).Success Then
                found = found.Where(Function(o) String.Equals(Convert.ToString(o.Item(m.Groups(2).Value)), m.Groups(3).Value, StringComparison.OrdinalIgnoreCase)).ToList()
            End If
            Return New ManagementObjectCollection(found)
        End Function
    End Class

    Public Class ManagementObjectCollection
        Private ReadOnly _objects As List(Of ManagementObject)

        Friend Sub New(ByVal objects As List(Of ManagementObject))
            _objects = objects
        End Sub

        Public Function GetEnumerator() As ManagementObjectEnumerator
            Return New ManagementObjectEnumerator(_objects)
        End Function

        Public Class ManagementObjectEnumerator
            Implements IDisposable

            Private ReadOnly _objects As List(Of ManagementObject)
            Private _index As Integer = -1

            Friend Sub New(ByVal objects As List(Of ManagementObject))
                _objects = objects
            End Sub

            Public Function MoveNext() As Boolean
                _index += 1
                Return _index < _objects.Count
            End Function

            Public ReadOnly Property Current As ManagementBaseObject
                Get
                    Return _objects(_index)
                End Get
            End Property

            Public Sub Dispose() Implements IDisposable.Dispose
            End Sub
        End Class
    End Class

    Public Class ManagementBaseObject
        Inherits Component

        Private ReadOnly _properties As New List(Of PropertyData)

        ''' <summary>The value of the named property, or Nothing.</summary>
        Friend ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return _properties.Where(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase)).Select(Function(p) p.Value).FirstOrDefault()
            End Get
        End Property

        Friend Sub Add(ByVal name As String, ByVal value As Object)
            _properties.Add(New PropertyData(name, value))
        End Sub

        Public ReadOnly Property Properties As PropertyDataCollection
            Get
                Return New PropertyDataCollection(_properties)
            End Get
        End Property
    End Class

    Public Class ManagementObject
        Inherits ManagementBaseObject

        Private ReadOnly _className As String

        Friend Sub New(ByVal className As String)
            _className = className
        End Sub

        ''' <summary>
        ''' Win32_Process.GetOwner: fills args with the user (from the process's uid) and the domain
        ''' (the host name) and returns 0, or 2 when the process can no longer be read.
        ''' </summary>
        Public Function InvokeMethod(ByVal methodName As String, ByVal args As Object()) As Object
            If _className <> "win32_process" OrElse Not String.Equals(methodName, "GetOwner", StringComparison.OrdinalIgnoreCase) Then
                Throw New ArgumentException("Method not found: " & methodName)
            End If
            Dim status As String = Machine.ReadText("/proc/" & Convert.ToString(Item("ProcessId")) & "/status")
            Dim uid As Match = Regex.Match(If(status, ""), "^Uid:\s+(\d+)", RegexOptions.Multiline)
            If Not uid.Success Then Return 2UI
            args(0) = Machine.UserName(uid.Groups(1).Value)
            args(1) = Machine.HostName()
            Return 0UI
        End Function
    End Class

    Public Class PropertyDataCollection
        Private ReadOnly _properties As List(Of PropertyData)

        Friend Sub New(ByVal properties As List(Of PropertyData))
            _properties = properties
        End Sub

        Public Function GetEnumerator() As PropertyDataEnumerator
            Return New PropertyDataEnumerator(_properties)
        End Function

        Public Class PropertyDataEnumerator
            Private ReadOnly _properties As List(Of PropertyData)
            Private _index As Integer = -1

            Friend Sub New(ByVal properties As List(Of PropertyData))
                _properties = properties
            End Sub

            Public Function MoveNext() As Boolean
                _index += 1
                Return _index < _properties.Count
            End Function

            Public ReadOnly Property Current As PropertyData
                Get
                    Return _properties(_index)
                End Get
            End Property
        End Class
    End Class

    Public Class PropertyData
        Private ReadOnly _name As String
        Private ReadOnly _value As Object

        Friend Sub New(ByVal name As String, ByVal value As Object)
            _name = name
            _value = value
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property Value As Object
            Get
                Return _value
            End Get
        End Property
    End Class

    ''' <summary>The objects of each answered class, read from /proc, /sys and /etc.</summary>
    Friend Module Machine

        Function ReadText(ByVal path As String) As String
            Try
                Return File.ReadAllText(path)
            Catch
                Return Nothing
            End Try
        End Function

        Private Function ReadLine(ByVal path As String) As String
            Dim text As String = ReadText(path)
            Return If(text Is Nothing, Nothing, text.Trim())
        End Function

        Function HostName() As String
            Return ReadLine("/proc/sys/kernel/hostname")
        End Function

        ''' <summary>The user name of a uid from /etc/passwd, else the uid itself.</summary>
        Function UserName(ByVal uid As String) As String
            For Each line As String In If(ReadText("/etc/passwd"), "").Split(ControlChars.Lf)
                Dim f() As String = line.Split(":"c)
                If f.Length > 2 AndAlso f(2) = uid Then Return f(0)
            Next
            Return uid
        End Function

        ''' <summary>"key: value" lines (as in /proc/meminfo and /proc/cpuinfo) by key.</summary>
        Private Function Fields(ByVal text As String, ByVal separator As Char) As Dictionary(Of String, String)
            Dim result As New Dictionary(Of String, String)
            For Each line As String In text.Split(ControlChars.Lf)
                Dim at As Integer = line.IndexOf(separator)
                If at > 0 Then result(line.Substring(0, at).Trim()) = line.Substring(at + 1).Trim().Trim(""""c)
            Next
            Return result
        End Function

        ''' <summary>A meminfo figure in kB.</summary>
        Private Function MemInfo(ByVal key As String) As ULong
            Dim value As String = Nothing
            Fields(If(ReadText("/proc/meminfo"), ""), ":"c).TryGetValue(key, value)
            Return If(value Is Nothing, 0UL, CULng(value.Split(" "c)(0)))
        End Function

        Private Function Processors() As List(Of Dictionary(Of String, String))
            Return Regex.Split(If(ReadText("/proc/cpuinfo"), ""), "\n\s*\n").Where(Function(b) b.Trim() <> "") _
                .Select(Function(b) Fields(b, ":"c)).ToList()
        End Function

        Private Function Numbered(ByVal folder As String) As IEnumerable(Of String)
            Return Directory.GetDirectories(folder).Select(Function(d) Path.GetFileName(d)).Where(Function(n) n.All(AddressOf Char.IsDigit))
        End Function

        Function Objects(ByVal className As String) As List(Of ManagementObject)
            Dim result As New List(Of ManagementObject)
            Dim add = Function() As ManagementObject
                          Dim o As New ManagementObject(className)
                          result.Add(o)
                          Return o
                      End Function
            Select Case className
                Case "win32_operatingsystem"
                    Dim release As Dictionary(Of String, String) = Fields(If(ReadText("/etc/os-release"), ""), "="c)
                    Dim boot As Date = Date.Now.AddSeconds(-Double.Parse(ReadLine("/proc/uptime").Split(" "c)(0), Globalization.CultureInfo.InvariantCulture))
                    With add()
                        .Add("Caption", If(release.ContainsKey("PRETTY_NAME"), release("PRETTY_NAME"), "Linux"))
                        .Add("CSName", HostName())
                        .Add("Version", ReadLine("/proc/sys/kernel/osrelease"))
                        .Add("OSType", ReadLine("/proc/sys/kernel/ostype"))
                        .Add("LastBootUpTime", boot.ToString("yyyyMMddHHmmss.ffffff") & (If(TimeZoneInfo.Local.GetUtcOffset(boot) < TimeSpan.Zero, "-", "+")) &
                             CInt(Math.Abs(TimeZoneInfo.Local.GetUtcOffset(boot).TotalMinutes)).ToString("000"))
                        .Add("NumberOfProcesses", CUInt(Numbered("/proc").Count()))
                        .Add("TotalVisibleMemorySize", MemInfo("MemTotal"))
                        .Add("FreePhysicalMemory", MemInfo("MemFree"))
                        .Add("TotalVirtualMemorySize", MemInfo("MemTotal") + MemInfo("SwapTotal"))
                        .Add("FreeVirtualMemory", MemInfo("MemFree") + MemInfo("SwapFree"))
                    End With
                Case "win32_computersystem"
                    With add()
                        .Add("Name", HostName())
                        .Add("Domain", ReadLine("/proc/sys/kernel/domainname"))
                        .Add("NumberOfLogicalProcessors", CUInt(Processors().Count))
                        .Add("TotalPhysicalMemory", MemInfo("MemTotal") * 1024UL)
                        .Add("UserName", Environment.UserName)
                    End With
                Case "win32_processor"
                    For Each cpu As Dictionary(Of String, String) In Processors()
                        With add()
                            For Each pair As String() In {({"DeviceID", "processor"}), ({"Name", "model name"}), ({"Manufacturer", "vendor_id"}),
                                                          ({"CurrentClockSpeed", "cpu MHz"}), ({"NumberOfCores", "cpu cores"})}
                                If cpu.ContainsKey(pair(1)) Then .Add(pair(0), If(pair(0) = "DeviceID", "CPU", "") & cpu(pair(1)))
                            Next
                        End With
                    Next
                Case "win32_environment"
                    For Each name As String In Environment.GetEnvironmentVariables().Keys.Cast(Of String)().OrderBy(Function(n) n)
                        With add()
                            .Add("Name", name)
                            .Add("VariableValue", Environment.GetEnvironmentVariable(name))
                            .Add("UserName", Environment.UserName)
                        End With
                    Next
                Case "win32_process"
                    For Each pid As String In Numbered("/proc")
                        ' The name in /proc/<pid>/stat stands in parentheses and may hold spaces.
                        Dim stat As String = ReadText("/proc/" & pid & "/stat")
                        If stat Is Nothing Then Continue For
                        Dim rest() As String = stat.Substring(stat.LastIndexOf(")"c) + 2).Split(" "c)
                        With add()
                            .Add("ProcessId", CUInt(pid))
                            .Add("Name", stat.Substring(stat.IndexOf("("c) + 1, stat.LastIndexOf(")"c) - stat.IndexOf("("c) - 1))
                            .Add("ParentProcessId", CUInt(rest(1)))
                            .Add("ThreadCount", CUInt(rest(17)))
                            .Add("CommandLine", If(ReadText("/proc/" & pid & "/cmdline"), "").Replace(ControlChars.NullChar, " ").Trim())
                        End With
                    Next
                Case "win32_networkadapter"
                    For Each folder As String In Directory.GetDirectories("/sys/class/net")
                        With add()
                            .Add("DeviceID", ReadLine(folder & "/ifindex"))
                            .Add("Name", Path.GetFileName(folder))
                            .Add("MACAddress", If(ReadLine(folder & "/address"), "").ToUpperInvariant())
                            .Add("NetEnabled", ReadLine(folder & "/operstate") = "up")
                            Dim speed As String = ReadLine(folder & "/speed")
                            .Add("Speed", If(speed IsNot Nothing AndAlso CLng(speed) > 0, CObj(CULng(speed) * 1000000UL), Nothing))
                        End With
                    Next
                Case "win32_diskdrive"
                    For Each folder As String In Directory.GetDirectories("/sys/block")
                        With add()
                            .Add("DeviceID", "/dev/" & Path.GetFileName(folder))
                            .Add("Model", ReadLine(folder & "/device/model"))
                            .Add("Size", CULng(ReadLine(folder & "/size")) * 512UL)
                        End With
                    Next
            End Select
            Return result
        End Function

    End Module

End Namespace
