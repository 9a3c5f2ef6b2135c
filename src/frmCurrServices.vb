Imports informer.frmProcesses
Imports System.ServiceProcess

Partial Class frmCurrServices


    ''' <summary>
    ''' Indexed directly by dwCurrentState, so the order must follow the SERVICE_* state values 1 to
    ''' 7, with 0 as padding. A state above 7 throws IndexOutOfRangeException.
    ''' </summary>
    Private ServiceState() As String = New String() _
    {
        "UNKNOWN", "STOPPED", _
        "START PENDING", "STOP PENDING", "RUNNING", _
        "CONTINUE PENDING", "PAUSE PENDING", "PAUSED"
    }
    Public Const SERVICE_KERNEL_DRIVER As Integer = &H1
    Public Const SERVICE_FILE_SYSTEM_DRIVER As Integer = &H2
    Public Const SERVICE_RECOGNIZER_DRIVER As Integer = &H8
    Public Const SERVICE_WIN32_OWN_PROCESS As Integer = &H10
    Public Const SERVICE_WIN32_SHARE_PROCESS As Integer = &H20
    Public Const SERVICE_INTERACTIVE_PROCESS As Integer = &H100
    Public Const SERVICE_DRIVER As Integer = (SERVICE_KERNEL_DRIVER Or SERVICE_FILE_SYSTEM_DRIVER Or SERVICE_RECOGNIZER_DRIVER)
    Public Const SERVICE_WIN32 As Integer = (SERVICE_WIN32_OWN_PROCESS Or SERVICE_WIN32_SHARE_PROCESS)
    ''' <summary>
    ''' These are enumeration filter values, not states, so they share numbers with SERVICE_STOPPED
    ''' and SERVICE_START_PENDING.
    ''' </summary>
    Public Const SERVICE_ACTIVE As Integer = &H1
    Public Const SERVICE_INACTIVE As Integer = &H2
    Public Const SERVICE_CONTINUE_PENDING As Integer = &H5
    Public Const SERVICE_PAUSE_PENDING As Integer = &H6
    Public Const SERVICE_PAUSED As Integer = &H7
    Public Const SERVICE_RUNNING As Integer = &H4
    Public Const SERVICE_START_PENDING As Integer = &H2
    Public Const SERVICE_STOP_PENDING As Integer = &H3
    Public Const SERVICE_STOPPED As Integer = &H1
    ''' <summary>
    ''' Access rights requested when opening a service, not states.
    ''' </summary>
    Public Const SERVICE_QUERY_STATUS As Integer = &H4
    Public Const SERVICE_QUERY_CONFIG As Integer = &H1

    Private booWatchersStarted As Boolean = False
    Private booAppSettingsPrev As Boolean = False

    Friend DisplayCurrentStateDelegate As New ServiceStateChangedESSDelegate(AddressOf DisplayCurrentState)
    Private msvc As ServiceProcess.ServiceController
    Private controllers As New SortedList(Of String, System.ServiceProcess.ServiceController)
    Private services() As ServiceProcess.ServiceController

    Delegate Sub ServiceStateChangedESSDelegate(ByVal aESS As ENUM_SERVICE_STATUS, ByVal ESSstate As String)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmCurrServices_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only closes the details window if it was ever created.
        If (frmServiceInfo.IsHandleCreated = True) Then frmServiceInfo.Close()
    End Sub

    Private Sub frmCurrServices_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only when no watcher exists yet: the service-state setting is saved, forced on, and the
        ' watchers restarted so it takes effect. Closing restores it.
        If IsNothing(ServiceWatchMachine) Then
            booAppSettingsPrev = AppSettings.EvntServiceState.Enabled
            AppSettings.EvntServiceState.Enabled = True
            StopWatchers()
            StartWatchers()
            booWatchersStarted = True
        End If
        FillServicesList("")
        If (controllers IsNot Nothing) Then controllers = New SortedList(Of String, ServiceController)
    End Sub

    Private Sub FillServicesList(ByVal msg As String)
        Dim SelectedItemIndex As Integer = 0
        Dim key As ENUM_SERVICE_STATUS
        Dim items() As ListViewItem
        Dim serviceList As ArrayList
        Dim Item As ListViewItem
        Dim i As Integer = 0
        ' Remembers the row position, not the service, across the refill.
        If lvCurrent.SelectedItems.Count > 0 Then SelectedItemIndex = lvCurrent.SelectedIndices(0)
        ' Suppresses repainting while every row is cleared and re-added.
        lvCurrent.BeginUpdate()
        lvCurrent.Items.Clear()
        serviceList = ServiceWatchMachine.GetCurrentServices
        ' An empty list gives ReDim items(-1), a zero-length array, so AddRange adds nothing.
        ReDim items(serviceList.Count - 1)
        For Each key In serviceList
            Item = MakeNewItem(key)
            items(i) = Item
            i += 1
        Next
        lvCurrent.Items.AddRange(items)
        If lvCurrent.Items.Count <= SelectedItemIndex Then SelectedItemIndex = lvCurrent.Items.Count
        If SelectedItemIndex > 0 Then
            lvCurrent.Items(SelectedItemIndex).Selected = True
            lvCurrent.SelectedItems(0).EnsureVisible()
        End If
        lvCurrent.EndUpdate()
        tslTotal.Text = lvCurrent.Items.Count & " services"
    End Sub

    Private Function MakeNewItem(ByVal aESS As ENUM_SERVICE_STATUS) As ListViewItem
        Dim tmpItem As New ListViewItem
        Dim serviceConfig As clsServiceWatcher.QUERY_SERVICE_CONFIG
        Dim ClearFileName As String
        ' Subitem order is relied on elsewhere: 2 is state, 4 is file name and 5 is the start
        ' account shown under "Started".
        tmpItem.Text = aESS.lpServiceName
        tmpItem.Tag = aESS
        tmpItem.SubItems.Add(aESS.lpDisplayName)
        tmpItem.SubItems.Add(ServiceState(aESS.dwCurrentState))
        Select Case aESS.dwServiceType
            Case Is = SERVICE_KERNEL_DRIVER
                tmpItem.SubItems.Add("KERNEL DRIVER")
            Case Is = SERVICE_FILE_SYSTEM_DRIVER
                tmpItem.SubItems.Add("FILE SYSTEM DRIVER")
            Case Is = SERVICE_RECOGNIZER_DRIVER
                tmpItem.SubItems.Add("RECOGNIZED DRIVER")
            Case Is = SERVICE_WIN32_OWN_PROCESS
                tmpItem.SubItems.Add("WIN32 OWN PROCESS")
            Case Is = SERVICE_WIN32_SHARE_PROCESS
                tmpItem.SubItems.Add("WIN32 SHARE PROCESS")
            Case Is = SERVICE_INTERACTIVE_PROCESS
                tmpItem.SubItems.Add("INTERACTIVE PROCESS")
            ' Compares the type with itself OR'ed with the flag, so this matches when the 0x100
            ' bit is set, e.g. 0x110 = 0x110 Or 0x100. Being above the next two cases, interactive
            ' wins over own or share process.
            Case Is = aESS.dwServiceType Or SERVICE_INTERACTIVE_PROCESS
                tmpItem.SubItems.Add("INTERACTIVE PROCESS")
            ' Reached only without the 0x100 bit; any type with the 0x10 bit, e.g. 0x30, shows as
            ' own process.
            Case Is = (aESS.dwServiceType Or SERVICE_WIN32_OWN_PROCESS)
                tmpItem.SubItems.Add("WIN32 OWN PROCESS")
            Case Is = (aESS.dwServiceType Or SERVICE_WIN32_SHARE_PROCESS)
                tmpItem.SubItems.Add("WIN32 SHARED PROCESS")
            Case Else
                tmpItem.SubItems.Add(aESS.dwServiceType.ToString)
        End Select
        serviceConfig = ServiceWatchMachine.GetServiceConfig(aESS.lpServiceName)
        ' Strips the "\??\" object prefix and quotes so the path can be shown and used as a file
        ' name.
        ClearFileName = serviceConfig.lpBinaryPathName.Replace("\??\", "") _
            .Replace("""", "")
        ' StartsWith is case-sensitive, hence both spellings. Replace changes every occurrence,
        ' not only the prefix.
        If ClearFileName.StartsWith("\SystemRoot\system32") _
        Then ClearFileName = ClearFileName.Replace("\SystemRoot\system32", _
        Environment.GetFolderPath(Environment.SpecialFolder.System))
        If ClearFileName.StartsWith("\SystemRoot\System32") _
        Then ClearFileName = ClearFileName.Replace("\SystemRoot\System32", _
        Environment.GetFolderPath(Environment.SpecialFolder.System))
        ' Relative paths: "system32\drivers\x.sys" becomes SystemDirectory + "\drivers\x.sys".
        If ClearFileName.StartsWith("system32") _
        Then ClearFileName = ClearFileName.Replace("system32", _
        Environment.SystemDirectory)
        If ClearFileName.StartsWith("System32") _
        Then ClearFileName = ClearFileName.Replace("System32", _
        Environment.SystemDirectory)

        tmpItem.SubItems.Add(ClearFileName)
        tmpItem.SubItems.Add(serviceConfig.lpServiceStartName)
        Return tmpItem
    End Function

    Friend Sub DisplayCurrentState(ByVal aESS As ENUM_SERVICE_STATUS, ByVal ESSstate As String)
        Dim lvfi As LVFINDINFO
        Dim Item As ListViewItem
        Dim indexfound As Integer

        lvfi.flags = LVFINDINFOFlags.LVFI_STRING
        lvfi.psz = aESS.lpServiceName
        lvfi.lParam = 0
        lvfi.pt.X = 0
        lvfi.pt.Y = 0
        lvfi.vkDirection = 0
        ' LVFI_STRING with start -1 searches every row for item text equal to the service name; -1
        ' means no row matched.
        indexfound = SendMessage(lvCurrent.Handle, _
            LVM_FINDITEM, -1, _
            lvfi)
        Select Case ESSstate
            Case Is = "changed"
                If indexfound <> -1 Then
                    lvCurrent.Items(indexfound).SubItems(2).Text = ServiceState(aESS.dwCurrentState)
                End If
            Case Is = "exited"
                If indexfound <> -1 Then
                    lvCurrent.Items.Remove(lvCurrent.Items(indexfound))
                End If

            ' Always appends at the end, even if a row with this name already exists.
            Case Is = "started"
                Item = MakeNewItem(aESS)
                lvCurrent.Items.Add(Item)
        End Select
        tslTotal.Text = lvCurrent.Items.Count & " services"
    End Sub

    Private Sub frmCurrServices_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Undoes Load: restores the saved setting and restarts the watchers with it.
        If (booWatchersStarted = True) Then
            StopWatchers()
            AppSettings.EvntServiceState.Enabled = booAppSettingsPrev
            StartWatchers()
        End If
    End Sub


    Private Sub lvCurrent_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvCurrent.SelectedIndexChanged
        Dim key As ENUM_SERVICE_STATUS
        If lvCurrent.SelectedItems.Count = 0 Then Exit Sub
        btnInfo.Enabled = (lvCurrent.SelectedItems(0).SubItems(4).Text <> "")
        ' An open details window follows the selection.
        If frmServiceInfo.IsHandleCreated Then
            With frmServiceInfo
                .FileName = lvCurrent.SelectedItems(0).SubItems(4).Text
                .ShortName = lvCurrent.SelectedItems(0).Text
                ._aESS = lvCurrent.SelectedItems(0).Tag
                .DisplayServiceInfo()
            End With
        End If

        key = lvCurrent.SelectedItems(0).Tag
        Dim mscs() As ServiceController
        ' Driver types 1, 2 and 8 are all at most 8, while Win32 types start at 0x10, so this
        ' picks the right controller list.
        If key.dwServiceType <= SERVICE_RECOGNIZER_DRIVER Then
            mscs = ServiceController.GetDevices
        Else
            mscs = ServiceController.GetServices
        End If
        ' msvc is the field the Pause, Continue and Stop buttons act on. Names are compared
        ' case-insensitively.
        For Each msvc In mscs
            If msvc.ServiceName.ToUpper = key.lpServiceName.ToUpper Then Exit For
        Next
        btnPause.Enabled = False
        btnStop.Enabled = False
        btnContinue.Enabled = False
        ' The service is gone since the list was made, so no button may act on it.
        If IsNothing(msvc) OrElse msvc.ServiceName.ToUpper <> key.lpServiceName.ToUpper Then
            msvc = Nothing
            btnRestart.Enabled = False
            Exit Sub
        End If
        btnRestart.Enabled = msvc.CanPauseAndContinue
        If msvc.CanPauseAndContinue Then
            btnPause.Enabled = True
            btnContinue.Enabled = True
        End If

        Select Case msvc.Status
            Case Is = ServiceProcess.ServiceControllerStatus.Paused, ServiceProcess.ServiceControllerStatus.PausePending
                btnPause.Enabled = False
                btnStop.Enabled = True
                btnContinue.Enabled = True
            Case Is = ServiceProcess.ServiceControllerStatus.Running
                btnPause.Enabled = msvc.CanPauseAndContinue
                btnStop.Enabled = msvc.CanStop
        End Select
        ' Runs last, so CanStop alone decides the Stop button, overriding the Select above.
        btnStop.Enabled = msvc.CanStop
    End Sub

    Private Sub btnInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInfo.Click
        Dim key As ENUM_SERVICE_STATUS
        With frmServiceInfo
            .Show()
            .FileName = lvCurrent.SelectedItems(0).SubItems(4).Text
            .ShortName = lvCurrent.SelectedItems(0).Text
            key = lvCurrent.SelectedItems(0).Tag
            ._aESS = key
            .DisplayServiceInfo()
        End With

    End Sub

    ''' <summary>
    ''' Acts on the controller from the last selection. Failures are shown to the user instead of
    ''' thrown.
    ''' </summary>
    Private Sub btnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPause.Click
        Try
            msvc.Pause()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        Try
            msvc.Continue()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Try
            msvc.Stop()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub btnRestart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestart.Click
        Try
            msvc.Stop()
            msvc.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30))
            msvc.Start()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
End Class
