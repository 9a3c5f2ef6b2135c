' Shows running processes in a sortable list view and lets the user kill, reprioritize, suspend or
' resume the selected one. On load it makes sure a process watcher exists and fills the list from
' the watcher's current snapshot. After that, ProcessStateChangedHandler receives start, change
' and exit events and finds rows by their PID text with a native list-view search. The field proc
' holds the process behind the selected row: the selection handler sets it, and the kill,
' priority, freeze and info actions read it. The Freezed collection records suspended PIDs and
' drives the bold row styling and the Freeze/Go button state.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Microsoft.Win32

Public Class frmProcesses

    ''' <summary>
    ''' Process behind the selected row, set only in lvProc_SelectedIndexChanged; it is left Nothing
    ''' when the lookup there throws.
    ''' </summary>
    Private proc As Process
    Private FVI As FileVersionInfo
    Dim booFormLoading As Boolean
    ''' <summary>
    ''' Attached to lvProc as ListViewItemSorter; lvProc_ColumnClick only changes its column before
    ''' asking the list to sort again.
    ''' </summary>
    Dim Comparer As New ItemComparer
    ''' <summary>
    ''' LVM_FIRST (&amp;H1000) plus 13, the list-view message that searches items; it is used with
    ''' LVFINDINFO below.
    ''' </summary>
    Friend Const LVM_FINDITEM As Integer = &H1000 + 13
    ''' <summary>
    ''' Watcher start and exit flags as they were before this form forced them on; FormClosing
    ''' restores them.
    ''' </summary>
    Dim booAppSettingsStartPrev As Boolean
    Dim booAppSettingsExitPrev As Boolean
    ''' <summary>
    ''' True only when this form created and started the watcher, so only that opening undoes the
    ''' change on close.
    ''' </summary>
    Dim booWatchersStarted As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Mirrors the Win32 LVFINDINFO layout field for field because it is passed by reference to
    ''' SendMessage; a string search uses only flags and psz.
    ''' </summary>
    Public Structure LVFINDINFO
        Public flags As Int32
        Public psz As String
        Public lParam As Int32
        Public pt As Point
        Public vkDirection As Int32
    End Structure
    ''' <summary>
    ''' A Declare statement marshals strings as ANSI, matching the SendMessageA entry point. For
    ''' LVM_FINDITEM it returns the found item's index, or -1.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" _
       (ByVal hwnd As IntPtr, ByVal wMsg As Integer, _
       ByVal wParam As Integer, ByRef lParam As _
       LVFINDINFO) As Integer

#Region "List box"

    Private Sub lvProc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvProc.SelectedIndexChanged
        Dim i As Integer
        ' The info window is given -999 before the lookup, so it does not stay on the previous
        ' process if the lookup below throws.
        If frmProcessInfo.IsHandleCreated Then
            frmProcessInfo.ProcessID = -999
        End If
        ' This handler also fires when the selection is cleared; proc then keeps its previous
        ' value.
        If lvProc.SelectedItems.Count = 0 Then Exit Sub
        Try
            ' Column 0 holds the PID. If the process has exited, this throws, the rest of the
            ' handler is skipped and no process is left to act on.
            proc = Nothing
            proc = Process.GetProcessById(CInt(lvProc.SelectedItems(0).Text))
            If frmProcessInfo.IsHandleCreated Then
                frmProcessInfo.ProcessID = proc.Id
            End If
            ' The notice panel shows only for a process found not responding or frozen below.
            StatusBar1.Panels(2).Width = 0
            ' Reading Responding may block on a hung window, so the wait cursor covers the check.
            If AppSettings.CheckResponding Then
                StatusBar1.Panels(1).Text = "Checking process " & lvProc.SelectedItems(0).SubItems(0).Text & "  ..."
                Cursor = Cursors.WaitCursor
                If Not proc.Responding Then
                    StatusBar1.Panels(2).Width = 172
                    Cursor = Cursors.Default
                Else
                    StatusBar1.Panels(2).Width = 0
                End If
                Cursor = Cursors.Default
            End If

            ' The buttons are reset to the unfrozen state, then switched to Go! if the PID is in
            ' Freezed. The freeze notice reuses panel 2 and overrides the not-responding text.
            mnuFreeze.Text = "Freeze it!"
            With btnFreeze
                .Text = "Freeze!"
                .ImageIndex = 0
            End With
            For Each i In Freezed
                If i = proc.Id Then
                    With btnFreeze
                        .Text = "Go!"
                        .ImageIndex = 1
                    End With
                    mnuFreeze.Text = "Go!"
                    StatusBar1.Panels(2).Width = 172
                    StatusBar1.Panels(2).Text = "This process is freezed!"
                    Exit For
                End If
            Next
            StatusBar1.Panels(1).Text = proc.MainWindowTitle
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Help subs"

    ''' <summary>
    ''' Rebuilds every row and icon from a copy of the watcher's current list, so later events only
    ''' need to patch single rows. Rows and icons are added in step, and each row's ImageIndex
    ''' points at the icon just appended.
    ''' </summary>
    Private Sub BuildList()
        ImageList2.Images.Clear()
        lvProc.Items.Clear()
        ' Clone gives a separate list to enumerate, so changes to _arrCurr during the loop can't
        ' break the For Each.
        Dim arr As ArrayList = ProcessWatchMachine._arrCurr.Clone
        For Each p As ProcessInfo In arr
            Try
                With p
                    Dim itm As ListViewItem = lvProc.Items.Add(.PID.ToString)
                    ' The Tag repeats the PID text, and the Freezed checks compare against it.
                    itm.Tag = .PID.ToString
                    itm.SubItems.Add(.ProcessName)
                    itm.SubItems.Add(.ProcessPriority.ToString)
                    itm.SubItems.Add(.ProcessorTime)
                    itm.SubItems.Add(.ThreadsCount.ToString)
                    itm.SubItems.Add(.HandlesCount.ToString)
                    ' The "#,#0" format groups digits, e.g. 12345 becomes "12,345" under a culture
                    ' that uses a comma separator.
                    itm.SubItems.Add(.MemoryUsage.ToString("#,#0"))
                    For Each _freezedPID As Integer In Freezed
                        If _freezedPID.ToString = itm.Tag.ToString Then
                            itm.Font = New Font(itm.Font, FontStyle.Bold Or FontStyle.Underline)
                            Exit For
                        End If
                    Next

                    'get icon and add to ImageList2
                    Dim SourceIcRef As IntPtr
                    Dim SourceIcon As Icon
                    Using aProcess As Process = Process.GetProcessById(.PID)
                        ' The native "\??\" prefix is stripped so ExtractIcon gets a plain path,
                        ' and index 0 asks for the file's first icon. A zero handle means no icon,
                        ' and the row keeps no image.
                        SourceIcRef = ExtractIcon(Handle, aProcess.MainModule.FileName.Replace("\??\", ""), 0)
                        If SourceIcRef.ToInt32 Then
                            ' Icon.FromHandle does not take ownership, so the native icon is
                            ' released with DestroyIcon once it has been added to the image list.
                            SourceIcon = Icon.FromHandle(SourceIcRef)
                            ImageList2.Images.Add(SourceIcon)
                            itm.ImageIndex = ImageList2.Images.Count - 1
                            SourceIcon.Dispose()
                            DestroyIcon(SourceIcRef)
                        End If
                    End Using

                    ' Frozen rows are also greyed out here. This is reached only if the icon step
                    ' did not throw; any exception jumps to the Catch and leaves the already-added
                    ' row in place.
                    For Each _freezedPID As Integer In Freezed
                        If _freezedPID.ToString = itm.Tag.ToString Then
                            itm.ForeColor = SystemColors.InactiveBorder
                            Exit For
                        End If
                    Next

                End With

            Catch
                'do nothing
            End Try
        Next

        ' Selecting the first row and calling the handler directly makes proc refer to a listed
        ' process as soon as the list is shown.
        If lvProc.Items.Count > 0 Then
            lvProc.Items(0).Selected = True
            lvProc.Items(0).EnsureVisible()
            lvProc_SelectedIndexChanged(Me, New System.EventArgs())
        End If

        ' For example, 57 rows with 2 frozen shows "Total - 57 (freezed - 2)".
        If Freezed.Count > 0 Then
            StatusBar1.Panels(0).Text = "Total - " & lvProc.Items.Count & " (freezed - " & Freezed.Count & ")"
        Else
            StatusBar1.Panels(0).Text = "Total - " & CStr(lvProc.Items.Count)
        End If
    End Sub

#End Region

#Region "Button click"

    Private Sub btnKill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKill.Click, mnuKill.Click
        ' The row is not removed here; only the procExited case in ProcessStateChangedHandler
        ' removes it.
        If MsgBox("Do you want to kill " & proc.ProcessName & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        Try
            proc.Kill()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub btnPriority_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPriority.MouseDown
        Dim mi As MenuItem
        ' Every check mark is cleared first, so at most one priority class is checked after the
        ' Select Case.
        For Each mi In ContextMenu1.MenuItems
            mi.Checked = False
        Next mi
        Try
            ' Reading PriorityClass can throw for a process that can't be opened, and the empty
            ' Catch then skips showing the menu.
            Select Case proc.PriorityClass
                Case ProcessPriorityClass.AboveNormal : mnuANormal.Checked = True
                Case ProcessPriorityClass.BelowNormal : mnuBNormal.Checked = True
                Case ProcessPriorityClass.High : mnuHigh.Checked = True
                Case ProcessPriorityClass.Idle : mnuIdle.Checked = True
                Case ProcessPriorityClass.Normal : mnuNormal.Checked = True
                Case ProcessPriorityClass.RealTime : mnuReal.Checked = True
            End Select
            ContextMenu1.Show(btnPriority, e.Location)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Each priority handler is wired to two menu items and applies one class to proc. A failure is
    ''' shown in a message box, and the class stays as it was.
    ''' </summary>
    Private Sub mnuReal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReal.Click, mnuReal1.Click
        Try
            proc.PriorityClass = ProcessPriorityClass.RealTime
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub mnuHigh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHigh.Click, mnuHigh1.Click
        Try
            proc.PriorityClass = ProcessPriorityClass.High
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub mnuANormal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuANormal.Click, mnuANormal1.Click
        Try
            proc.PriorityClass = ProcessPriorityClass.AboveNormal
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub mnuNormal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNormal.Click, mnuNormal1.Click
        Try
            proc.PriorityClass = ProcessPriorityClass.Normal
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub mnuBNormal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBNormal.Click, mnuBNormal1.Click
        Try
            proc.PriorityClass = ProcessPriorityClass.BelowNormal
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub mnuIdle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIdle.Click, mnuIdle1.Click
        Try
            proc.PriorityClass = ProcessPriorityClass.Idle
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Freezing suspends each thread the process has at the moment of the click, and Go! resumes
    ''' them. Freezed records which PIDs are frozen so the list and buttons can show it.
    ''' </summary>
    Private Sub btnFreeze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFreeze.Click, mnuFreeze.Click
        Dim i As Integer
        Dim h As IntPtr
        Dim isFreezed As Boolean = False
        For Each p As Integer In Freezed
            If p = proc.Id Then
                isFreezed = True
                Exit For
            End If
        Next
        If isFreezed Then
            'resume thread
            Try
                ' Threads is indexed from 0, hence i - 1. Each thread handle is opened for one
                ' call and closed at once.
                For i = 1 To proc.Threads.Count
                    h = OpenThread(2, False, proc.Threads(i - 1).Id)
                    ResumeThread(h)
                    ModTHelper.CloseHandle(h)
                Next i
                ' The PID string was the key given to Add, so removing by the same string finds
                ' the entry.
                Freezed.Remove(proc.Id.ToString)
                ' Only the row's look changes here; BuildList and the selection handler read the
                ' frozen state back from Freezed.
                lvProc.SelectedItems(0).Font = New Font(lvProc.SelectedItems(0).Font, FontStyle.Regular)
                lvProc.SelectedItems(0).ForeColor = SystemColors.WindowText
                With btnFreeze
                    .Text = "Freeze!"
                    .ImageIndex = 0
                End With
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        Else 'need to freeze it
            Try
                ' Windows counts suspends per thread, so each freeze needs a matching resume.
                For i = 1 To proc.Threads.Count
                    h = OpenThread(2, False, proc.Threads(i - 1).Id)
                    SuspendThread(h)
                    ModTHelper.CloseHandle(h)
                Next i
                ' The PID is added only after all threads are suspended; an exception earlier
                ' leaves it out of Freezed.
                Freezed.Add(proc.Id.ToString, proc.Id.ToString)
                lvProc.SelectedItems(0).Font = New Font(lvProc.SelectedItems(0).Font, FontStyle.Bold Or FontStyle.Underline)
                lvProc.SelectedItems(0).ForeColor = Color.SteelBlue
                With btnFreeze
                    .Text = "Go!"
                    .ImageIndex = 1
                End With
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End If
    End Sub

#End Region


    Private Sub lvProc_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvProc.ColumnClick
        ' Sort reruns with the comparer that frmProcesses_Load attached as ListViewItemSorter.
        Comparer.ColumnIndex = e.Column
        CType(sender, ListView).Sort()
    End Sub

#Region "New processes arrived (scan by timer)"

    ''' <summary>
    ''' Numbering starts at 1, so procChanged is 2, procExited is 3, and 0 is no action.
    ''' </summary>
    Public Enum ProcAction
        procStarted = 1
        procChanged
        procExited
    End Enum

    ''' <summary>
    ''' One process snapshot as read by BuildList and ProcessStateChangedHandler; each field fills
    ''' one list column.
    ''' </summary>
    Public Structure ProcessInfo
        Friend PID As Integer
        Friend ProcessName As String
        Friend ProcessPriority As PiPriority
        Friend ThreadsCount As Integer
        Friend MemoryUsage As Long
        Friend HandlesCount As Integer
        Friend ProcessorTime As String
    End Structure

    ''' <summary>
    ''' ToString on these gives the member name for the priority column, e.g. Normal; a value not
    ''' listed here shows as its number.
    ''' </summary>
    Public Enum PiPriority
        Idle = 4
        BelowNormal = 6
        Normal = 8
        AboveNormal = 10
        High = 13
        RealTime = 24
    End Enum

#Region "Private subs"
    Public Delegate Sub ProcessChangedDelegate(ByVal p As ProcessInfo, _
                                          ByVal action As ProcAction)
    ''' <summary>
    ''' Exposes the private handler as a delegate so code outside the form can hand it changes, for
    ''' example through Invoke.
    ''' </summary>
    Friend ProcessChangeHandler As New ProcessChangedDelegate(AddressOf ProcessStateChangedHandler)

    ''' <summary>
    ''' Applies one watcher event to a single row instead of rebuilding the list: an exit removes
    ''' the row, a start appends one, and a change rewrites the row's counters.
    ''' </summary>
    Private Sub ProcessStateChangedHandler(ByVal p As ProcessInfo, ByVal action As ProcAction)
        Dim tLVFINDINFO As LVFINDINFO
        Dim i As Integer

        Select Case action
            Case ProcAction.procExited
                ' LVFI_STRING is an exact match on the item text, which holds the PID. A
                ' wParam of -1 searches from the first item.
                tLVFINDINFO.flags = LVFI_STRING
                tLVFINDINFO.psz = p.PID.ToString
                tLVFINDINFO.lParam = 0
                tLVFINDINFO.pt.X = 0
                tLVFINDINFO.pt.Y = 0
                tLVFINDINFO.vkDirection = 0
                ' Find the item whose text is the process ID.
                i = SendMessage(lvProc.Handle, LVM_FINDITEM, -1, tLVFINDINFO)
                If i <> -1 Then
                    lvProc.Items.Remove(lvProc.Items(i))
                End If
                StatusBar1.Panels(0).Text = "Total - " & CStr(lvProc.Items.Count)
            ' A new row gets the same columns, tag and bold marking as in BuildList, but not the
            ' grey colour.
            Case ProcAction.procStarted
                Dim itm As ListViewItem = lvProc.Items.Add(p.PID.ToString)
                itm.Tag = p.PID.ToString
                itm.SubItems.Add(p.ProcessName)
                itm.SubItems.Add(p.ProcessPriority.ToString)
                itm.SubItems.Add(p.ProcessorTime)
                itm.SubItems.Add(p.ThreadsCount.ToString)
                itm.SubItems.Add(p.HandlesCount.ToString)
                ' MemoryUsage is already in KB, as in BuildList and procChanged.
                itm.SubItems.Add(p.MemoryUsage.ToString("#,#0"))
                Dim s As Integer
                For Each s In Freezed
                    If s.ToString = itm.Tag.ToString Then
                        itm.Font = New Font(itm.Font, FontStyle.Bold Or FontStyle.Underline)
                        Exit For
                    End If
                Next
                ' The icon lookup has its own Try, so a process whose module can't be read keeps
                ' its row and still updates the count below.
                Try
                    Dim SourceIcRef As IntPtr
                    Dim SourceIcon As Icon
                    Using aProcess As Process = Process.GetProcessById(p.PID)
                        SourceIcRef = ExtractIcon(Handle, aProcess.MainModule.FileName.Replace("\??\", ""), 0)
                        If SourceIcRef.ToInt32 Then
                            SourceIcon = Icon.FromHandle(SourceIcRef)
                            ImageList2.Images.Add(SourceIcon)
                            itm.ImageIndex = ImageList2.Images.Count - 1
                            SourceIcon.Dispose()
                            DestroyIcon(SourceIcRef)
                        End If
                    End Using
                Catch ex As Exception
                    'do nothing
                End Try
                StatusBar1.Panels(0).Text = "Total - " & CStr(lvProc.Items.Count)
            ' Subitem indexes follow the order rows are built: 0 PID, 1 name, 2 priority, 3
            ' processor time, 4 threads, 5 handles, 6 memory. PID and name are never rewritten
            ' here.
            Case ProcAction.procChanged
                tLVFINDINFO.flags = LVFI_STRING
                tLVFINDINFO.psz = p.PID.ToString
                tLVFINDINFO.lParam = 0
                tLVFINDINFO.pt.X = 0
                tLVFINDINFO.pt.Y = 0
                tLVFINDINFO.vkDirection = 0
                i = SendMessage(lvProc.Handle, LVM_FINDITEM, -1, tLVFINDINFO)
                ' A change for a PID that is not listed is ignored.
                If i <> -1 Then
                    lvProc.Items(i).SubItems(2).Text = p.ProcessPriority.ToString
                    lvProc.Items(i).SubItems(3).Text = p.ProcessorTime
                    lvProc.Items(i).SubItems(4).Text = p.ThreadsCount.ToString
                    lvProc.Items(i).SubItems(5).Text = p.HandlesCount.ToString
                    lvProc.Items(i).SubItems(6).Text = p.MemoryUsage.ToString("#,#0")
                End If
                StatusBar1.Panels(0).Text = "Total - " & CStr(lvProc.Items.Count)
        End Select
    End Sub

#End Region

#End Region

    Private Sub frmProcesses_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The info window is fed by this form, so it closes along with it.
        If frmProcessInfo.IsHandleCreated Then
            frmProcessInfo.Close()
        End If
        ' The watcher is stopped first, the flags saved in frmProcesses_Load are put back, and it
        ' is started again, so it keeps running with its earlier settings. ProcessWatchMachine is
        ' not reset to Nothing, so a later opening of this form does not save or force the flags
        ' again.
        If booWatchersStarted Then
            StopProcessWatchMachine()
            AppSettings.EvntProcessStart.Enabled = booAppSettingsStartPrev
            AppSettings.EvntProcessExit.Enabled = booAppSettingsExitPrev
            StartProcessWatchMachine()
        End If
    End Sub

    Private Sub frmProcesses_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Showing the form first lets it appear while BuildList runs.
        Me.Show()

        ' Only the first opening creates the watcher. Its start and exit events are forced on
        ' because the list depends on them, and the old values are kept for FormClosing.
        If IsNothing(ProcessWatchMachine) Then
            ProcessWatchMachine = New ProcessMonitorClass
            booAppSettingsStartPrev = AppSettings.EvntProcessStart.Enabled
            booAppSettingsExitPrev = AppSettings.EvntProcessExit.Enabled
            AppSettings.EvntProcessStart.Enabled = True
            AppSettings.EvntProcessExit.Enabled = True
            StartProcessWatchMachine()
            booWatchersStarted = True
        End If

        ' booFormLoading stays True while BuildList runs, which also runs the selection handler.
        booFormLoading = True
        BuildList()
        lvProc.ListViewItemSorter = Comparer
        booFormLoading = False
    End Sub

    Private Sub btnProcInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcInfo.Click, mnuTellMe.Click
        ' Show creates the window handle, so later selection changes also reach the info form
        ' through the IsHandleCreated checks.
        frmProcessInfo.Show()
        frmProcessInfo.ProcessID = proc.Id
    End Sub

    Private Sub chkTopMost_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTopMost.CheckedChanged
        Me.TopMost = chkTopMost.Checked
    End Sub

    Private Sub frmProcesses_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        ' The form is dimmed while resizing, and ResizeEnd puts the chosen opacity back.
        Me.Opacity = 0.7
    End Sub

    Private Sub frmProcesses_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        ' The control holds a percentage, e.g. 85 becomes 0.85.
        Me.Opacity = NumericUpDown1.Value / 100
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        Me.Opacity = NumericUpDown1.Value / 100
    End Sub
End Class
