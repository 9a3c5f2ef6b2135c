' Shows the shares currently open on this machine with each connected client, and lets the user
' stop a share or drop a client session. On load it creates the shared share watcher if none
' exists yet, forces its open and close events on, restarts the watchers, then fills the list from
' the watcher's current snapshot. After that, ShareEventHandler keeps rows in step with open,
' close and change events, matched by the hidden first column. Closing the form restores the two
' event settings and restarts the watchers, but only if this form created the watcher.
Imports informer.frmProcesses
Imports System.runtime.InteropServices

Friend Class frmCurrentShares
    Inherits frmCurrentBase

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "API declarations"
    ''' <summary>
    ''' Both functions return zero on success or a status code, which the button handlers show
    ''' through Win32Exception.
    ''' </summary>
    Private Declare Unicode Function NetShareDel Lib "netapi32.dll" (ByVal servername As String, ByVal netname As String, _
        ByVal reserved As Integer) As Integer
    Private Declare Auto Function NetSessionDel Lib "netapi32.dll" (ByVal serverName As String, _
            ByVal UncClientName As String, ByVal username As String) As Integer
    Const ERROR_ACCESS_DENIED As Integer = 5
    Const ERROR_INVALID_PARAMETER As Integer = 87
    Const ERROR_NOT_ENOUGH_MEMORY As Integer = 8
    ''' <summary>
    ''' Network-management codes sit above the Win32 ones, so NERR_NetNameNotFound is 2100 + 10 =
    ''' 2110.
    ''' </summary>
    Const NERR_BASE = 2100
    Const NERR_NetNameNotFound As Integer = (NERR_BASE + 10)
    Const NERR_Success = 0
#End Region

#Region "Module level variables declaration"
    ''' <summary>
    ''' Set only when this form created the watcher, so Closing undoes only changes this instance
    ''' made.
    ''' </summary>
    Private booWatchersStarted As Boolean = False
    ''' <summary>
    ''' Event settings as they were before load, put back on close.
    ''' </summary>
    Private booAppSettingsOpenPrev As Boolean = False
    Private booAppSettingsClosePrev As Boolean = False
    ''' <summary>
    ''' Holds the share handler as a ShareEventDelegate, so it can be passed on and invoked by
    ''' reference.
    ''' </summary>
    Friend DisplayCurrentStateDelegate As ShareEventDelegate = AddressOf ShareEventHandler
#End Region

    Public Delegate Sub ShareEventDelegate(ByVal si As clsShareWatcher.ShareInfo, ByVal evnt As String)

    Private Sub frmCurrentShares_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsNothing(ShareWatchMachine) Then
            ShareWatchMachine = New clsShareWatcher
            booAppSettingsOpenPrev = AppSettings.EvntShareOpen.Enabled
            booAppSettingsClosePrev = AppSettings.EvntShareClose.Enabled
            AppSettings.EvntShareOpen.Enabled = True
            AppSettings.EvntShareClose.Enabled = True
            ' Stop then start, so the watchers run with the newly enabled events.
            StopWatchers()
            StartWatchers()
            booWatchersStarted = True
        End If
        FillConnectionList()
    End Sub

    ''' <summary>
    ''' Rebuilds every row from the watcher's snapshot. After the key, the columns are share name,
    ''' type, user, client computer, open count and path. The SubItems indices 1 to 6 used elsewhere
    ''' rely on this order.
    ''' </summary>
    Private Sub FillConnectionList()
        Dim ciArray As ArrayList = ShareWatchMachine.CurrentShares
        Dim lvi As ListViewItem
        Dim ci As clsShareWatcher.ShareInfo
        lvCurrent.Items.Clear()
        For Each ci In ciArray
            ' The hidden ID column holds the share name and the client's computer name, as the
            ' watcher's key, e.g. "Docs" & "\" & "PC1" gives "Docs\PC1". ShareEventHandler finds
            ' rows by this key, so every place that builds a row must form it the same way.
            lvi = New ListViewItem(ci.si502.netname & "\" & ci.ci1.coni1_netname)
            lvi.SubItems.Add(ci.si502.netname)
            lvi.SubItems.Add(ShareType(ci.si502.type))
            lvi.SubItems.Add(ci.ci1.coni1_username)
            lvi.SubItems.Add(ci.ci1.coni1_netname)
            lvi.SubItems.Add(ci.ci1.coni1_num_opens.ToString)
            lvi.SubItems.Add(ci.si502.path)
            ' Rows with no client computer name are tinted to set them apart from connected rows.
            If ci.ci1.coni1_netname = "" Then
                lvi.ForeColor = Color.SteelBlue
            End If
            lvCurrent.Items.Add(lvi)
        Next
        ' Selecting the first row fires SelectedIndexChanged, which enables the buttons. This is
        ' skipped on an empty list, so Items(0) is never indexed.
        If ciArray.Count > 0 Then
            lvCurrent.Items(0).Selected = True
        End If
        tslTotal.Text = (ciArray.Count) & " items"
    End Sub

    Private Sub ShareEventHandler(ByVal si As clsShareWatcher.ShareInfo, ByVal evnt As String)
        Dim lvi As ListViewItem
        With si
            ' An "open" event appends a row built the same way as in FillConnectionList.
            If evnt = "open" Then
                lvi = New ListViewItem(.si502.netname & "\" & .ci1.coni1_netname)
                lvi.SubItems.Add(.si502.netname)
                lvi.SubItems.Add(ShareType(.si502.type))
                lvi.SubItems.Add(.ci1.coni1_username)
                lvi.SubItems.Add(.ci1.coni1_netname)
                lvi.SubItems.Add(.ci1.coni1_num_opens.ToString)
                lvi.SubItems.Add(.si502.path)
                If .ci1.coni1_netname = "" Then
                    lvi.ForeColor = Color.SteelBlue
                End If
                lvCurrent.Items.Add(lvi)
                tslTotal.Text = (lvCurrent.Items.Count) & " items"
            Else
                ' Other events find the row natively. LVFI_STRING matches the item text, which is
                ' the key column. A start index of -1 searches from the first item, and -1 is
                ' returned when nothing matches.
                Dim lvfi As LVFINDINFO
                lvfi.flags = LVFI_STRING
                lvfi.psz = .si502.netname & "\" & .ci1.coni1_netname
                lvfi.lParam = 0
                lvfi.pt.X = 0
                lvfi.pt.Y = 0
                lvfi.vkDirection = 0
                Dim ind As Integer = SendMessage(lvCurrent.Handle, LVM_FINDITEM, -1, lvfi)
                If ind > -1 Then
                    ' "close" removes the row and "change" refreshes only the open-count column.
                    ' Any other event string leaves the rows unchanged.
                    Select Case evnt
                        Case "close"
                            lvCurrent.Items.Remove(lvCurrent.Items.Item(ind))
                        Case "change"
                            lvCurrent.Items.Item(ind).SubItems(5).Text = .ci1.coni1_num_opens.ToString
                    End Select
                End If
                tslTotal.Text = (lvCurrent.Items.Count) & " items"
            End If
        End With
    End Sub
    Private Sub frmCurrentShares_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If booWatchersStarted Then
            StopWatchers()
            AppSettings.EvntShareOpen.Enabled = booAppSettingsOpenPrev
            AppSettings.EvntShareClose.Enabled = booAppSettingsClosePrev
            StartWatchers()
        End If
    End Sub

    ''' <summary>
    ''' Acts on the first selected row, so it depends on lvCurrent_SelectedIndexChanged enabling the
    ''' button only when a row is selected.
    ''' </summary>
    Private Sub btnDelShare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelShare.Click
        Dim res As Integer
        If MsgBox("Do you want to stop sharing of <" & lvCurrent.SelectedItems(0).SubItems(1).Text & ">?", _
            MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' IPC and SPECIAL shares need a second, critical confirmation.
            If lvCurrent.SelectedItems(0).SubItems(2).Text = "IPC" _
                OrElse lvCurrent.SelectedItems(0).SubItems(2).Text = "SPECIAL" Then
                If MsgBox("This is the specail system share! " & vbCrLf & _
                    "Do you really want to stop sharing of <" & lvCurrent.SelectedItems(0).SubItems(1).Text & _
                    ">?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical) _
                    = MsgBoxResult.Yes Then
                    res = NetShareDel("", lvCurrent.SelectedItems(0).SubItems(1).Text, 0)
                End If
            Else
                res = NetShareDel("", lvCurrent.SelectedItems(0).SubItems(1).Text, 0)
            End If
        End If
        ' res stays 0 when the user declines. Only a nonzero API result, which converts to True,
        ' shows an error with its code and system message.
        If res Then
            MsgBox(res & vbTab & New System.ComponentModel.Win32Exception(res).Message, MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub lvCurrent_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvCurrent.SelectedIndexChanged
        btnDelShare.Enabled = lvCurrent.SelectedItems.Count > 0
        btnConnClose.Enabled = False
        If lvCurrent.SelectedItems.Count > 0 Then
            ' Closing a connection needs a user or a client computer, so the button is disabled
            ' only when both columns are empty.
            btnConnClose.Enabled = Not (lvCurrent.SelectedItems.Item(0).SubItems(3).Text = "" _
                AndAlso lvCurrent.SelectedItems.Item(0).SubItems(4).Text = "")
        End If
    End Sub

    Private Sub btnConnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnClose.Click
        Dim res As Integer
        If MsgBox("Do you want to close connection with computer <" & lvCurrent.SelectedItems(0).SubItems(4).Text _
            & "> , user <" & lvCurrent.SelectedItems(0).SubItems(3).Text & ">?", _
            MsgBoxStyle.Question + MsgBoxStyle.YesNo) _
            = MsgBoxResult.Yes Then
            ' The client computer name is passed in UNC form, e.g. "PC1" becomes "\\PC1", together
            ' with the user column.
            res = NetSessionDel("", "\\" & lvCurrent.SelectedItems(0).SubItems(4).Text, lvCurrent.SelectedItems(0).SubItems(3).Text)
        End If
        If res Then
            MsgBox(res & vbTab & New System.ComponentModel.Win32Exception(res).Message, MsgBoxStyle.Critical)
        End If
    End Sub
End Class
