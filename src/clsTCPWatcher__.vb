' Polls the machine's TCP connection table and reports connections that open, close or change
' state. The constructor loads TCP service names from the system services file so that ports can
' be labelled. StartMonitoring stores a first snapshot in currHosts and then calls
' CheckConnections every 300 ms while ContinueMonitoring stays True. Each check reads a fresh
' table through GetConnections and compares it with the previous snapshot by a key of local port,
' remote address and remote port. It raises ConnectionChangeMIB for each difference, and for
' opened and closed rows may also raise ConnectionEvent, play a sound and send mail as AppSettings
' directs.
Option Strict On
Option Explicit On 

Imports System.Runtime.InteropServices
Imports Microsoft.Win32.Registry
Imports System.Security.Cryptography
Imports System.Text
Imports System.Net
Imports System.Windows.Forms
Imports System.Collections
Imports Microsoft.VisualBasic
Imports System.Net.Mail

Class clsTCPWatcher__

    Const WS_VERSION_REQD = &H101

    ''' <summary>
    ''' Holds one boxed ServiceName per TCP line of the services file, in file order; lookups return
    ''' the first match, so for a port listed twice the earlier name wins.
    ''' </summary>
    Friend ServiceNames As New ArrayList
    Private Structure ServiceName
        Public Name As String
        Public Port As String
    End Structure
    ''' <summary>
    ''' Scratch value shared by the constructor and both lookups; since ServiceName is a structure,
    ''' each Add stores a copy, so reusing it does not alter entries already in the list.
    ''' </summary>
    Private aService As ServiceName
    ''' <summary>
    ''' Defaults to False, so it must be set to True before StartMonitoring, or that call only takes
    ''' the first snapshot and returns; setting it to False ends the polling loop after the current
    ''' pass.
    ''' </summary>
    Friend ContinueMonitoring As Boolean = False

    ''' <summary>
    ''' currHosts is the snapshot from the previous poll and newHosts the latest one; both hold
    ''' _MIB_TCPROW objects.
    ''' </summary>
    Friend currHosts As New ArrayList()
    Friend newHosts As New ArrayList()


    ''' <summary>
    ''' Used as loop variables in CheckConnections and GetConnections rather than as lasting state.
    ''' </summary>
    Private aTCPRow As New _MIB_TCPROW
    Private bTCPRow As New _MIB_TCPROW

    Public Event ConnectionEvent(ByVal e As String)
    ''' <summary>
    ''' ConState is "opened", "changed" or "closed".
    ''' </summary>
    Public Event ConnectionChangeMIB(ByVal e As ConnRow, ByVal ConState As String)
    Private strEvent As String

    ''' <summary>
    ''' Mirrors one native TCP row as five consecutive 32-bit fields (20 bytes), so
    ''' Marshal.PtrToStructure can copy a row straight from the table buffer; ports and addresses
    ''' stay in network byte order.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class _MIB_TCPROW
        Public dwState As Integer '/* state of the connection */
        Public dwLocalAddr As Integer '/* address on this side */
        Public dwLocalPort As Integer '/* port number on this side */
        Public dwRemoteAddr As Integer '/* address on the other side */
        Public dwRemotePort As Integer '/* port number on the other side */
        ''' <summary>
        ''' Builds the key used to match rows between polls; state and local address are left out,
        ''' so a row whose state changes still matches and CheckConnections reports it as changed
        ''' rather than as a close plus an open.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return dwLocalPort.ToString & dwRemoteAddr.ToString & dwRemotePort.ToString
        End Function
    End Class

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Public Class HOSTENT
        <MarshalAs(UnmanagedType.LPTStr)> Public hName As String
        <MarshalAs(UnmanagedType.LPTStr)> Public hAliases As String
        Public hAddrType As Short
        Public hLen As Short
        <MarshalAs(UnmanagedType.LPTStr)> Public hAddrList As String
    End Class

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Public Class WSADATA
        Private wVersion As Short
        Private wHighVersion As Short

        <MarshalAs(UnmanagedType.LPTStr)> Private szDescription As String
        <MarshalAs(UnmanagedType.LPTStr)> Private szSystemStatus As String

        Private iMaxSockets As Short
        Private iMaxUdpDg As Short

        <MarshalAs(UnmanagedType.LPTStr)> Private lpVendorInfo As String
    End Class


    <DllImport("Iphlpapi", _
        CharSet:=CharSet.Ansi, _
        EntryPoint:="GetTcpTable", _
        SetLastError:=True, _
        ExactSpelling:=True)> _
    Private Shared Function GetTcpTable(ByVal pTcpTable As IntPtr, ByRef pdwSize As Integer, ByVal bOrder As Boolean) As Integer
    End Function


    '//This function will retrieve host information correspond to a network address 
    <DllImport("ws2_32", CharSet:=CharSet.Ansi, _
    EntryPoint:="gethostbyaddr", SetLastError:=True, _
    ExactSpelling:=True)> _
    Private Shared Function gethostbyaddr(ByRef haddr As Integer, ByVal hnlen As Integer, ByVal addrtype As Integer) As IntPtr
    End Function

    '//This function converts a dotted address string into an address
    Public Declare Ansi Function inet_addr Lib "ws2_32.dll" (ByVal cp As String) As Integer

    '//The WSACleanup function terminates use of the WinSock
    <DllImport("ws2_32.dll", CharSet:=CharSet.Ansi, EntryPoint:="WSACleanup", SetLastError:=True, ExactSpelling:=True)> _
    Public Shared Function WSACleanup() As Integer
    End Function


    '//Initiates use of the Winsock DLL by a process
    <DllImport("ws2_32.dll", CharSet:=CharSet.Ansi, EntryPoint:="WSAStartup", SetLastError:=True, ExactSpelling:=True)> _
    Public Shared Function WSAStartup( _
        ByVal wVersionRequired As Short, _
        ByVal lpWSAData As clsTCPWatcher__.WSADATA) As Integer
    End Function


    ''' <summary>
    ''' Indexed directly by dwState, which starts at 1, so index 0 is a blank placeholder; dwState 5
    ''' gives "ESTABLISHED".
    ''' </summary>
    Friend Shared ConnStates() As String = {"", "CLOSED", "LISTENING", "SYN_SENT", _
    "SYN_RECEIVED", "ESTABLISHED", "FIN_WAIT1", "FIN_WAIT2", _
    "CLOSE_WAIT", "CLOSING", "LAST_ACK", "TIME_WAIT", "DELETE_TCB"}

    ''' <summary>
    ''' Readable form of a row, with a dotted remote address and ports in host order.
    ''' </summary>
    Friend Structure ConnRow
        Dim State As String
        Dim intState As Integer
        Dim LocalPort As Integer
        Dim RemoteAddr As String
        Dim RemotePort As Integer
        Dim DNSName As String

        Function ToString() As String
            Return LocalPort & RemoteAddr & _
                RemotePort
        End Function
    End Structure

    ''' <summary>
    ''' Reads the services file line by line, skipping blank lines and lines that start with "#",
    ''' and keeps only lines where "/tcp" appears after the first character. Any failure, including
    ''' a missing file, is caught silently and leaves ServiceNames as filled so far.
    ''' </summary>
    Public Sub New()

        Dim ServiceFile As String
        Dim aRow As String
        Dim servArray() As String

        Try
            ServiceFile = Environment.GetFolderPath(Environment.SpecialFolder.System) & "\drivers\etc\services"

            FileOpen(1, ServiceFile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)


            While Not EOF(1)
                aRow = LineInput(1)

                If aRow.Trim <> "" Then
                    If aRow.Substring(0, 1) <> "#" Then
                        If aRow.IndexOf("/tcp") > 0 Then
                            ' Cuts each line at its first "/", then splits on spaces: "http
                            ' 80/tcp" becomes "http   80", which splits into "http", "", "", "80",
                            ' so the first token is the name and the last is the port even with
                            ' repeated spaces.
                            aRow = aRow.Substring(0, aRow.IndexOf("/"c))

                            servArray = aRow.Split(New Char() {" "c})

                            aService.Name = servArray(0)
                            aService.Port = servArray(servArray.GetUpperBound(0))
                            ServiceNames.Add(aService)
                        End If
                    End If
                End If
            End While
            FileClose(1)
        Catch
        End Try

    End Sub

    Friend Sub StartMonitoring()

        ' Taking a snapshot first means connections already open at start are not reported as
        ' opened.
        currHosts = GetConnections()

        Do While ContinueMonitoring
            ' The loop runs on and blocks the calling thread until ContinueMonitoring turns False.
            System.Threading.Thread.Sleep(300)

            CheckConnections()

        Loop

    End Sub


    ''' <summary>
    ''' Works in two passes over the lists. Rows in the new snapshot but not the old are opened,
    ''' rows in both with a different dwState are changed, and rows only in the old are closed. Each
    ''' inner search stops at the first key match.
    ''' </summary>
    Public Sub CheckConnections()

        Dim IsFound As Boolean = False
        Dim Connection As New ConnRow
        Dim netMsg As String
        Dim am As MailMessage


        newHosts = GetConnections()

        For Each aTCPRow In newHosts

            IsFound = False

            For Each bTCPRow In currHosts

                If aTCPRow.ToString = bTCPRow.ToString Then
                    IsFound = True
                    If aTCPRow.dwState = bTCPRow.dwState Then
                        Exit For
                    Else
                        RaiseEvent ConnectionChangeMIB(MIB2ConnRow(aTCPRow), "changed")
                        Exit For
                    End If
                End If
            Next

            If Not IsFound Then

                Connection = MIB2ConnRow(aTCPRow)
                RaiseEvent ConnectionChangeMIB(Connection, "opened")

                If AppSettings.EvntNetworkOpen.Exclude.IndexOf(Connection.RemoteAddr) < 0 Then
                    If Connection.RemoteAddr <> "0.0.0.0" Then
                        If AppSettings.EvntNetworkOpen.Enabled Then
                            ' When Uid(4) is empty, the message carries a fixed placeholder
                            ' instead of the address, ports and names.
                            If Uid(4) <> "" Then
                                netMsg = "Connection to " & Connection.RemoteAddr & " " & _
                                    GetDNSName1(Connection.RemoteAddr) & " " & Connection.LocalPort & " " & _
                                    GetServiceName1(Connection.LocalPort) & " : " & _
                                    Connection.RemotePort & " " & _
                                    GetServiceName1(Connection.RemotePort) & _
                                    " established"
                            Else
                                netMsg = "Connection to <UNREGISTERED COPY> established"
                            End If
                            RaiseEvent ConnectionEvent(netMsg)
                            If AppSettings.EvntNetworkOpen.SoundEnabled Then
                                If AppSettings.EvntNetworkOpen.Sound <> "" Then
                                    PlaySound(AppSettings.EvntNetworkOpen.Sound, 0, &H20001)
                                End If
                            End If
                            ' The mail body is the same netMsg raised in ConnectionEvent, sent
                            ' with the sender, recipient, subject and server set for this event.
                            If AppSettings.EvntNetworkOpen.MailEnabled Then
                                am = New MailMessage(AppSettings.EvntNetworkOpen.MailFrom, _
                                    AppSettings.EvntNetworkOpen.MailTo, _
                                    AppSettings.EvntNetworkOpen.MailSubject, _
                                    netMsg)
                                eMailSender.Msg = am

                                eMailSender.eMailServer = AppSettings.EvntNetworkOpen.MailServer
                                eMailSender.SendAMessage()
                            End If
                        End If
                    End If
                End If

            End If

        Next


        ' This pass runs against currHosts before it is replaced, so closed rows are found by
        ' looking up each old key in the new snapshot.
        IsFound = False

        For Each aTCPRow In currHosts

            IsFound = False

            For Each bTCPRow In newHosts

                If aTCPRow.ToString = bTCPRow.ToString Then
                    IsFound = True
                    Exit For
                End If
            Next

            If Not IsFound Then

                Connection = MIB2ConnRow(aTCPRow)
                RaiseEvent ConnectionChangeMIB(Connection, "closed")

                ' Same filters as for opened rows, but read from the close-event settings.
                If AppSettings.EvntNetworkClose.Exclude.IndexOf(Connection.RemoteAddr) < 0 Then
                    If Connection.RemoteAddr <> "0.0.0.0" Then
                        If AppSettings.EvntNetworkClose.Enabled Then
                            If Uid(4) <> "" Then

                                netMsg = "Connection to " & Connection.RemoteAddr & " " & _
                                    GetDNSName1(Connection.RemoteAddr) & " " & Connection.LocalPort & _
                                    GetServiceName1(Connection.LocalPort) & " : " & _
                                    Connection.RemotePort & GetServiceName1(Connection.RemotePort) & _
                                    " closed"
                            Else
                                netMsg = "Connection to <UNREGISTERED COPY> closed"
                            End If
                            RaiseEvent ConnectionEvent(netMsg)
                            If AppSettings.EvntNetworkClose.SoundEnabled Then
                                If AppSettings.EvntNetworkClose.Sound <> "" Then
                                    PlaySound(AppSettings.EvntNetworkClose.Sound, 0, &H20001)
                                End If
                            End If
                            If AppSettings.EvntNetworkClose.MailEnabled Then
                                Dim mm As New MailMessage(AppSettings.EvntNetworkClose.MailFrom, _
                                    AppSettings.EvntNetworkClose.MailTo, _
                                    AppSettings.EvntNetworkClose.MailSubject, _
                                    netMsg)
                                eMailSender.Msg = mm

                                eMailSender.eMailServer = AppSettings.EvntNetworkClose.MailServer
                                eMailSender.SendAMessage()
                            End If
                        End If
                    End If
                End If
            End If

        Next

        ' The snapshot is replaced only after both passes, since each needs the previous one; the
        ' next check then compares against this poll's rows.
        currHosts.Clear()
        currHosts = CType(newHosts.Clone, ArrayList)

    End Sub


    '//=========== 
    '//Function: GetConnections 
    '//Purpose: Get connections based on the GetTcpTable function. 
    '//Input: none. 
    '//Output: rows of _MIB_TCPROW. 
    '//============ 

    Private Function GetConnections() As ArrayList

        Dim tcpTableBase As IntPtr
        Dim dwSize As Integer

        Dim ret As Integer
        Dim count As Integer
        Dim i As Integer
        Dim rowPtr As IntPtr
        Dim intSize As Integer
        Dim rowStructSize As Integer

        Dim aryConnection As New ArrayList
        Dim toRemove As New ArrayList

        tcpTableBase = IntPtr.Zero
        dwSize = 0
        count = 0
        i = 0
        ret = 0

        ' With a zero size, this first call only reports the needed buffer size in dwSize. The
        ' next call fills the buffer, or, when a connection opened in between and the table no
        ' longer fits (ERROR_INSUFFICIENT_BUFFER), reports the new size and is made again.
        ret = GetTcpTable(tcpTableBase, dwSize, False)
        Do While ret = 122
            ' Freeing IntPtr.Zero on the first pass does nothing; on later passes this releases
            ' the buffer that proved too small before allocating one of the newly reported size.
            Marshal.FreeHGlobal(tcpTableBase)
            tcpTableBase = Marshal.AllocHGlobal(dwSize)
            ret = GetTcpTable(tcpTableBase, dwSize, False)
        Loop

        ' The buffer starts with an Int32 row count followed by the rows. With a 20-byte row,
        ' row 2 starts at base + 4 + 2 * 20 = base + 44. A failed call lists no rows.
        If ret = 0 Then count = Marshal.ReadInt32(tcpTableBase)
        intSize = Marshal.SizeOf(GetType(System.Int32))
        ' For the five-Int32 layout this is 20, the stride between rows used below.
        rowStructSize = Marshal.SizeOf(aTCPRow)

        For i = 0 To count - 1
            rowPtr = New IntPtr(tcpTableBase.ToInt64 + intSize + i * rowStructSize)
            ' A new object per row is needed because the list stores references; reusing one
            ' instance would leave every entry pointing at the last row read.
            aTCPRow = New _MIB_TCPROW()
            Marshal.PtrToStructure(rowPtr, aTCPRow)
            aryConnection.Add(aTCPRow)
        Next

        ' Rows were copied into managed objects above, so the native buffer can be freed before
        ' the filtering below.
        Marshal.FreeHGlobal(tcpTableBase)

        Dim otherRow As New _MIB_TCPROW

        toRemove.Clear()

        ' Drops a listening row bound to all addresses (local 0) when another row on the same
        ' local port has a specific local address, so one listener is not listed twice; ports are
        ' compared raw, which works since both are in network order.
        For Each aTCPRow In aryConnection
            If aTCPRow.dwState = 2 Then 'listening
                If aTCPRow.dwLocalAddr = 0 Then 'and bound to "0.0.0.0"
                    For Each otherRow In aryConnection
                        If otherRow.dwLocalPort = aTCPRow.dwLocalPort Then
                            If otherRow.dwLocalAddr <> 0 Then 'there is another with local address
                                toRemove.Add(aTCPRow)
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
        Next


        ' Removal happens in a separate loop because changing an ArrayList during a For Each over
        ' it throws; Remove matches by reference, as _MIB_TCPROW does not override Equals, so
        ' exactly the marked objects go.
        For Each aTCPRow In toRemove
            aryConnection.Remove(aTCPRow)
        Next

        Return aryConnection

    End Function

    Private Function MIB2ConnRow(ByVal e As _MIB_TCPROW) As ConnRow

        Dim cr As New ConnRow
        Dim addrBytes() As Byte

        ' A dwState outside 0 to 12 would throw IndexOutOfRangeException here.
        cr.State = ConnStates(e.dwState)
        addrBytes = System.BitConverter.GetBytes(e.dwRemoteAddr)
        cr.RemoteAddr = addrBytes(0) & "." & addrBytes(1) & _
            "." & addrBytes(2) & "." & addrBytes(3)

        cr.intState = e.dwState
        cr.LocalPort = GetTcpPortNumber(e.dwLocalPort)
        cr.RemotePort = GetTcpPortNumber(e.dwRemotePort)

        Return cr

    End Function


    ''' <summary>
    ''' Converts the stored snapshot rather than reading a fresh table, so the result is as old as
    ''' the latest poll.
    ''' </summary>
    Public Function GetCurrentConnections() As ArrayList

        Dim nc As New ConnRow
        Dim rw As _MIB_TCPROW
        Dim retVal As New ArrayList

        For Each rw In currHosts
            nc = MIB2ConnRow(rw)

            retVal.Add(nc)

        Next

        Return retVal

    End Function

    '//============== 
    '//Function: GetTcpPortNumber 
    '//Purpose: Low word is port number. But it is in Network Byte Order. 
    '//Thus we need additional conversion. 
    '//=============== 
    Private Function GetTcpPortNumber(ByVal DWord As Integer) As Integer

        ' Swaps the two bytes of the low word: port 443 arrives as 0xBB01 = 47873; 47873 \ 256 =
        ' 187 and (47873 Mod 256) * 256 = 256, giving 443.
        Return DWord \ 256 + (DWord Mod 256) * 256

    End Function

    ''' <summary>
    ''' Ports are stored as text, so the number is compared through ToString; returns "" when no TCP
    ''' line lists the port.
    ''' </summary>
    Public Function GetServiceName(ByVal port As Integer) As String

        For Each aService In ServiceNames
            If aService.Port = port.ToString Then
                Return aService.Name
            End If
        Next

        Return ""

    End Function

    ''' <summary>
    ''' Returns a single space when resolution is off, fails or yields only the address itself, and
    ''' otherwise the host name in parentheses, so callers can splice the result between spaces
    ''' without checks.
    ''' </summary>
    Public Function GetDNSName1(ByVal ip As String) As String

        Dim name As String

        If AppSettings.ResolveDNS Then
            Try
                name = Dns.GetHostEntry(ip).HostName
            Catch
                GetDNSName1 = " "
                Exit Function
            End Try
            If name = ip Then
                Return " "
            Else
                Return "(" & name & ")"
            End If
        Else
            Return " "
        End If


    End Function

    ''' <summary>
    ''' Same lookup as GetServiceName, but wraps the name in parentheses for message text, e.g.
    ''' "(http)" for port 80 when the file lists it.
    ''' </summary>
    Public Function GetServiceName1(ByVal port As Integer) As String

        For Each aService In ServiceNames
            If aService.Port = port.ToString Then
                Return "(" & aService.Name & ")"
            End If
        Next

        Return ""

    End Function

End Class
