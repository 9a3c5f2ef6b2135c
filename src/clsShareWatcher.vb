' Polls the shared resources and the connections to them, and reports what appeared, vanished or
' changed between polls. CurrentShares builds a flat snapshot through netapi32 and the marshaling
' classes below: each share gives one row of its own plus one row per connection to it.
' DoMonkeyJob takes a first snapshot, then takes another every 300 ms. It matches the rows of the
' two snapshots by share name and client name, and raises ShareEventSI for every difference. Rows
' that also pass the configured filters raise a text event and can play a sound and send mail.
Imports System.Runtime.InteropServices
Imports System.Threading
Friend Class clsShareWatcher
    Friend Event ShareOpen(ByVal e As String)
    Friend Event ShareClose(ByVal e As String)
    Friend Event ShareEventSI(ByVal si As ShareInfo, ByVal evnt As String)

#Region " Event Strings "
    ''' <summary>
    ''' Text of the latest open or close message; both loops of DoMonkeyJob fill it just before
    ''' raising ShareOpen or ShareClose with it.
    ''' </summary>
    Dim strEvent As String
#End Region

#Region "Declares"
    ''' <summary>
    ''' Passed as prefmaxlen so each enumeration returns all its entries in one buffer that the API
    ''' allocates and NetApiBufferFree later releases.
    ''' </summary>
    Const MAX_PREFERRED_LENGTH As Integer = -1

    ''' <summary>
    ''' Win32 share type values as found in the type field of SHARE_INFO_502.
    ''' </summary>
    Public Const STYPE_DEVICE As Integer = 2
    Public Const STYPE_DFS As Integer = 100
    Public Const STYPE_DISKTREE As Integer = 0
    Public Const STYPE_IPC As Integer = 3
    Public Const STYPE_PRINTQ As Integer = 1
    Public Const STYPE_SPECIAL As Integer = &H80000000
#End Region

#Region "Structures"
    ''' <summary>
    ''' Managed mirror of the native level-502 share record; NetShareEnum returns an array of these,
    ''' so field order and sizes must match the native layout or every entry after the first is read
    ''' at the wrong offset.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> Public Class SHARE_INFO_502
        <MarshalAs(UnmanagedType.LPTStr)> Public netname As String = ""
        Public type As Integer = 0
        <MarshalAs(UnmanagedType.LPTStr)> Public remark As String = ""
        Public permissions As Integer = 0
        Public max_uses As Integer = 0
        Public current_uses As Integer = 0
        <MarshalAs(UnmanagedType.LPTStr)> Public path As String = ""
        <MarshalAs(UnmanagedType.LPTStr)> Public passwd As String = ""
        Public reserved As Integer = 0
        Public security_descriptor As IntPtr
    End Class

    ''' <summary>
    ''' Mirror of the level-1 connection record from NetConnectionEnum; the empty-string defaults
    ''' matter, because a ShareInfo that never gets a connection keeps them and DoMonkeyJob reads
    ''' empty user and client names as a share-only row.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> Public Class _CONNECTION_INFO_1
        Public coni1_id As Integer = 0
        Public coni1_type As Integer = 0
        Public coni1_num_opens As Integer = 0
        Public coni1_num_users As Integer = 0
        Public coni1_time As Integer = 0
        <MarshalAs(UnmanagedType.LPWStr)> Public coni1_username As String = ""
        <MarshalAs(UnmanagedType.LPWStr)> Public coni1_netname As String = ""
    End Class

    ''' <summary>
    ''' Mirror of the level-502 session record matching the NetSessionEnum declaration; field order
    ''' must follow the native layout.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> Public Class SESSION_INFO_502
        <MarshalAs(UnmanagedType.LPWStr)> Public sesi502_cname As String
        <MarshalAs(UnmanagedType.LPWStr)> Public sesi502_username As String
        Public sesi502_num_opens As Integer
        Public sesi502_time As Integer
        Public sesi502_idle_time As Integer
        Public sesi502_user_flags As Integer
        <MarshalAs(UnmanagedType.LPWStr)> Public sesi502_cltype_name As String
        <MarshalAs(UnmanagedType.LPWStr)> Public sesi502_transport As String
    End Class

    ''' <summary>
    ''' Mirror of the level-3 open-file record matching the NetFileEnum declaration; field order
    ''' must follow the native layout.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> Public Class FILE_INFO_3
        Public fi3_id As Integer
        Public fi3_permissions As Integer
        Public fi3_num_locks As Integer
        <MarshalAs(UnmanagedType.LPWStr)> Public fi3_pathname As String
        <MarshalAs(UnmanagedType.LPWStr)> Public fi3_username As String
    End Class
#End Region

    ''' <summary>
    ''' One snapshot row: a share with at most one connection. All rows of one share hold the same
    ''' SHARE_INFO_502 object, and ci1 keeps its empty defaults in the share's own row.
    ''' </summary>
    Friend Class ShareInfo
        Public ci1 As New _CONNECTION_INFO_1
        Public si502 As New SHARE_INFO_502
    End Class

#Region "Function Declares"
    ''' <summary>
    ''' Each enumeration allocates its result buffer itself and returns the address through the
    ''' ByRef pointer; the caller must release it with NetApiBufferFree.
    ''' </summary>
    Private Declare Auto Function NetShareEnum Lib "netapi32.dll" (ByVal servername As String, ByVal level As Integer, ByRef bufptr As IntPtr, ByVal prefmaxlen As Integer, ByRef entriesread As Integer, ByRef totalentries As Integer, ByRef resume_handle As IntPtr) As Integer
    Declare Function NetConnectionEnum Lib "netapi32.dll" (<MarshalAs(UnmanagedType.LPWStr)> ByVal servername As String, <MarshalAs(UnmanagedType.LPWStr)> ByVal qualifier As String, ByVal level As Integer, ByRef bufptr As IntPtr, ByVal prefmaxlen As Integer, ByRef entriesread As Integer, ByRef totalentries As Integer, ByRef resume_handle As IntPtr) As Integer
    Declare Function NetSessionEnum Lib "netapi32.dll" (ByVal servername As String, ByVal clientname As String, ByVal username As String, ByVal level As Integer, ByRef pbuff As IntPtr, ByVal prefmaxlen As Integer, ByRef entriesread As Integer, ByRef totalentries As Integer, ByRef resume_handle As IntPtr) As Integer
    Declare Function NetFileEnum Lib "netapi32.dll" (ByVal servername As String, ByVal basepath As String, ByVal username As String, ByVal level As Integer, ByRef pBuff As IntPtr, ByVal prefmaxlen As Integer, ByRef entriesread As Integer, ByRef totalentries As Integer, ByRef pResume As IntPtr) As Integer
    Declare Unicode Function NetShareGetInfo Lib "netapi32.dll" (ByVal servername As String, ByVal netname As String, ByVal level As Integer, ByRef bufptr As IntPtr) As Integer
    Private Declare Auto Function NetApiBufferFree Lib "netapi32.dll" (ByVal bufptr As IntPtr) As Integer
#End Region

#Region "Global Variables"
    ''' <summary>
    ''' Loop variables of DoMonkeyJob kept as fields; after a pass they still reference the last
    ''' rows visited.
    ''' </summary>
    Private aSI, bSI As ShareInfo
    ''' <summary>
    ''' CurrSessions is the previous snapshot and NewSessions the latest, both lists of ShareInfo
    ''' rows from CurrentShares.
    ''' </summary>
    Friend CurrSessions, NewSessions As ArrayList
    ''' <summary>
    ''' Must be True before DoMonkeyJob is called, or the method takes one snapshot and returns;
    ''' setting it False ends the loop once the current pass finishes.
    ''' </summary>
    Friend ContinueMonitoring As Boolean = False
#End Region

    ''' <summary>
    ''' Blocks the calling thread while monitoring runs. Old rows without a match in the new
    ''' snapshot are closes, and new rows without a match in the old one are opens. A matched row
    ''' whose open count differs is a change. Matching uses nested loops, so a pass costs the
    ''' product of the two row counts.
    ''' </summary>
    Friend Sub DoMonkeyJob()
        CurrSessions = CurrentShares()
        While ContinueMonitoring
            Dim rowFound As Boolean = False
            ' Poll interval; a connection that opens and closes within one interval is never seen.
            Thread.Sleep(300)
            NewSessions = CurrentShares()
            For Each aSI In CurrSessions
                For Each bSI In NewSessions
                    rowFound = False
                    ' The row key is the share name joined to the client name of the connection,
                    ' for example "Docs" + "\" + "PC1"; neither name can hold a backslash. A
                    ' share-only row has an empty client name, so its key is the share name and
                    ' "\". The first matching row wins.
                    If aSI.si502.netname + "\" + aSI.ci1.coni1_netname = bSI.si502.netname + "\" + bSI.ci1.coni1_netname Then
                        ' Only the open count is compared, so a share-only row, whose count stays
                        ' 0, never raises a change; the event carries the new row.
                        If aSI.ci1.coni1_num_opens = bSI.ci1.coni1_num_opens Then
                        Else
                            RaiseEvent ShareEventSI(bSI, "change")
                        End If
                        rowFound = True
                        Exit For
                    End If
                Next
                ' ShareEventSI fires for every unmatched row; the filters below govern only the
                ' text event, sound and mail.
                If Not rowFound Then
                    'fire close event
                    RaiseEvent ShareEventSI(aSI, "close")
                    ' Reported only if the share is not in Exclude, close events are enabled and
                    ' the name holds no "$"; And evaluates all three tests every time.
                    If (AppSettings.EvntShareClose.Exclude.IndexOf(aSI.si502.netname) < 0) And (AppSettings.EvntShareClose.Enabled) And (aSI.si502.netname.IndexOf("$"c) < 0) Then
                        ' Empty user and client names mark the share's own row, so its loss means
                        ' the share itself is gone.
                        If aSI.ci1.coni1_username = "" And aSI.ci1.coni1_netname = "" Then
                            strEvent = "Shared resource <" + aSI.si502.netname + "> deleted."
                        Else
                            ' coni1_time comes from the old snapshot, so it is the time as of the
                            ' previous poll.
                            strEvent = "Share <" + aSI.si502.netname + "> closed. User <" + aSI.ci1.coni1_username + "> from <" + aSI.ci1.coni1_netname + "> used it " + CStr(aSI.ci1.coni1_time) + " seconds."
                        End If
                        RaiseEvent ShareClose(strEvent)
                        If AppSettings.EvntShareClose.SoundEnabled AndAlso AppSettings.EvntShareClose.Sound <> "" Then PlaySound(AppSettings.EvntShareClose.Sound, 0, 131073)
                        If AppSettings.EvntShareClose.MailEnabled Then
                            ' The shared eMailSender gets its message and server first, then
                            ' sends.
                            Dim Msg As New System.Net.Mail.MailMessage(AppSettings.EvntShareClose.MailFrom, AppSettings.EvntShareClose.MailTo, AppSettings.EvntShareClose.MailSubject, strEvent)
                            eMailSender.Msg = Msg
                            eMailSender.eMailServer = AppSettings.EvntShareClose.MailServer
                            eMailSender.SendAMessage()
                        End If
                    End If
                End If
            Next
            ' The open pass matches on the key alone, so a second connection from a client that
            ' already had one to the same share finds the existing row and raises no open.
            rowFound = False
            For Each bSI In NewSessions
                For Each aSI In CurrSessions
                    rowFound = False
                    If aSI.si502.netname + "\" + aSI.ci1.coni1_netname = bSI.si502.netname + "\" + bSI.ci1.coni1_netname Then
                        rowFound = True
                        Exit For
                    End If
                Next
                If Not rowFound Then
                    'fire open event
                    RaiseEvent ShareEventSI(bSI, "open")
                    If (AppSettings.EvntShareOpen.Exclude.IndexOf(bSI.si502.netname) < 0) And (AppSettings.EvntShareOpen.Enabled) And (bSI.si502.netname.IndexOf("$"c) < 0) Then
                        If bSI.ci1.coni1_username = "" And bSI.ci1.coni1_netname = "" Then
                            ' A new share's own row also names its type through ShareType.
                            strEvent = "Shared resource <" + bSI.si502.netname + "> (" & ShareType(bSI.si502.type) & ") created."
                        Else
                            strEvent = "Share <" + bSI.si502.netname + "> opened by <" + bSI.ci1.coni1_username + "> from <" + bSI.ci1.coni1_netname + ">."
                        End If
                        RaiseEvent ShareOpen(strEvent)
                        If AppSettings.EvntShareOpen.SoundEnabled AndAlso AppSettings.EvntShareOpen.Sound <> "" Then PlaySound(AppSettings.EvntShareOpen.Sound, 0, 131073)
                        If AppSettings.EvntShareOpen.MailEnabled Then
                            Dim Msg As New System.Net.Mail.MailMessage(AppSettings.EvntShareOpen.MailFrom, AppSettings.EvntShareOpen.MailTo, AppSettings.EvntShareOpen.MailSubject, strEvent)
                            eMailSender.Msg = Msg
                            eMailSender.eMailServer = AppSettings.EvntShareOpen.MailServer
                            eMailSender.SendAMessage()
                        End If
                    End If
                End If
            Next
            ' The new snapshot becomes the baseline for the next pass; Clone is a shallow copy, so
            ' both lists hold the same ShareInfo rows.
            CurrSessions.Clear()
            CurrSessions = CType(NewSessions.Clone, System.Collections.ArrayList)
        End While
    End Sub

    ''' <summary>
    ''' Example: share Docs with connections from PC1 and PC2 gives three rows, in this order: Docs
    ''' with empty ci1, Docs with PC1, Docs with PC2. A share with no connection gives its single
    ''' row.
    ''' </summary>
    Friend Function CurrentShares() As ArrayList
        Dim ReturnVal As Integer
        Dim i, j As Integer
        Dim RArray As New ArrayList
        '*******************************
        Dim ptrInfo As IntPtr '-----| Used to de-mem memory coming back from Windows
        Dim connPtrInfo As IntPtr
        '*******************************
        Dim ReadInfo As Integer, totEntries As Integer
        Dim ConnRead As Integer, ConnTotal As Integer
        Dim ResumeHandle As IntPtr
        Dim ConnResume As IntPtr
        '---------------------------------------------------------------------------------
        NetShareEnum("", 502, ptrInfo, MAX_PREFERRED_LENGTH, ReadInfo, totEntries, ResumeHandle)
        Dim nsize As Integer = Marshal.SizeOf(GetType(SHARE_INFO_502))
        For i = 0 To ReadInfo - 1
            Dim sTmp As New SHARE_INFO_502
            ' Entries lie back to back, so entry i starts at the base plus i times nsize; with an
            ' nsize of 40, entry 2 starts 80 bytes in. ToInt64 keeps the address whole in 64-bit
            ' processes.
            Dim entryPtr = New IntPtr(ptrInfo.ToInt64 + (i * nsize))
            Marshal.PtrToStructure(entryPtr, sTmp)
            Dim shareRow As New ShareInfo
            shareRow.si502 = sTmp
            RArray.Add(shareRow)

            ' Reset for each share so the previous share's buffer address and resume state are not
            ' passed on.
            connPtrInfo = IntPtr.Zero : ConnResume = IntPtr.Zero
            ' Passing the share name as qualifier lists connections to that share; Nothing as
            ' server name means the local computer.
            ReturnVal = NetConnectionEnum(Nothing, sTmp.netname, 1, connPtrInfo, MAX_PREFERRED_LENGTH, ConnRead, ConnTotal, ConnResume)
            ' A failed lookup lists no connection (ConnRead may still hold the share before's).
            If ReturnVal <> 0 Then ConnRead = 0
            Dim connsize As Integer = Marshal.SizeOf(GetType(_CONNECTION_INFO_1))
            ' Case 1 reads the single entry at the buffer start, Case Else walks ConnRead entries
            ' and adds nothing when ConnRead is 0; every row reuses the same sTmp share object.
            Select Case ConnRead
                Case 1
                    Dim sTmp2 As New _CONNECTION_INFO_1
                    entryPtr = New IntPtr(connPtrInfo.ToInt64)
                    Marshal.PtrToStructure(entryPtr, sTmp2)
                    Dim connectionRow As New ShareInfo
                    connectionRow.si502 = sTmp
                    connectionRow.ci1 = sTmp2
                    RArray.Add(connectionRow)
                Case Else
                    For j = 0 To ConnRead - 1
                        Dim sTmp2 As New _CONNECTION_INFO_1
                        entryPtr = New IntPtr(connPtrInfo.ToInt64 + (j * connsize))
                        Marshal.PtrToStructure(entryPtr, sTmp2)
                        Dim connectionRow As New ShareInfo
                        connectionRow.si502 = sTmp
                        connectionRow.ci1 = sTmp2
                        RArray.Add(connectionRow)
                    Next j
            End Select
            ' PtrToStructure has already copied the strings into managed objects, so the native
            ' buffer can be released before the rows are used.
            ReturnVal = NetApiBufferFree(connPtrInfo)
        Next i
        ' Freed once, after the loop, because every iteration reads from this buffer.
        NetApiBufferFree(ptrInfo)

        Return RArray
    End Function
End Class
