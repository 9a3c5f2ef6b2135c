' A popup event log that timestamps incoming messages, fades itself out after a configured delay,
' and can be moved, resized and restyled. Other code posts messages through the ShowEvent
' delegate. Each time the form becomes visible it reloads position, size, colours and font from
' AppSettings. Timer1 then lowers the opacity step by step until the form hides. Clicking the form
' pauses the fade and Escape restarts it. Dragging Label1 moves the window and dragging
' PictureBox2 resizes it, and both write the new geometry back to AppSettings on mouse-up.
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms


Partial Public Class frmWatcherInfo

    ''' <summary>
    ''' Grab point inside PictureBox2, recorded on mouse-down and used as the reference for
    ''' resizing.
    ''' </summary>
    Dim x, y As Integer
    ''' <summary>
    ''' Holds the next opacity value in Timer1_Tick.
    ''' </summary>
    Dim dblOpacity As Double


    Friend fInformer As frmInformer

    Delegate Sub ShowEventDelegate(ByVal e As String)
    ''' <summary>
    ''' Public delegate field that lets other code call the private handler.
    ''' </summary>
    Public ShowEvent As New ShowEventDelegate(AddressOf ShowEventHandler)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Grab point inside Label1, recorded on mouse-down and used as the reference for moving the
    ''' window.
    ''' </summary>
    Dim _x, _y As Integer


    Private Sub ShowEventHandler(ByVal e As String)
        ' An empty message adds no log line, but the window is still shown and the fade restarts.
        If e <> "" Then
            ' New lines are prepended, so the newest event is at the top. The caret goes back to
            ' the start.
            txtEvents.Text = "<" & Format(Now, "long time") & "> " & e & vbCrLf & txtEvents.Text
            txtEvents.SelectionStart = 0
            txtEvents.SelectionLength = 0
        End If

        Me.Visible = True
        Me.Opacity = AppSettings.EvntWindowInitialOpacity / 100

        If AppSettings.EvntWindowDisappear = 0 Then
            Timer1.Enabled = False
        Else
            ' Each tick removes 0.01 opacity from a start of InitialOpacity/100, so the fade takes
            ' InitialOpacity ticks. Dividing the delay by that count makes the whole fade last
            ' about the delay. For example, a 5 s delay at 80 gives 5000\80 = 62 ms per tick, over
            ' 80 ticks.
            Timer1.Interval = AppSettings.EvntWindowDisappear * 1000 \ AppSettings.EvntWindowInitialOpacity
            Timer1.Enabled = True
        End If
    End Sub


    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Me.Hide()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        dblOpacity = Me.Opacity - 0.01
        ' Hiding stops the timer through VisibleChanged. The next ShowEvent resets the opacity.
        If dblOpacity <= 0 Then
            Me.Hide()
        Else
            Me.Opacity = dblOpacity
        End If
    End Sub

    ''' <summary>
    ''' Clicking the form, the label or the text pauses the fade and restores the configured
    ''' opacity.
    ''' </summary>
    Private Sub frmWatcherInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click, Label1.Click, txtEvents.Click
        Timer1.Enabled = False
        Me.Opacity = AppSettings.EvntWindowInitialOpacity / 100
    End Sub

    Private Sub frmWatcherInfo_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            ' Settings are reapplied on every show, so changes made elsewhere take effect the next
            ' time the window appears.
            Me.SetDesktopLocation(AppSettings.EventsWindowXLocation, AppSettings.EventsWindowYLocation)
            Me.ForeColor = AppSettings.Eventsforecolor
            Me.BackColor = AppSettings.Eventsbkcolor
            Me.Width = AppSettings.EventsWindowWidth
            Me.Height = AppSettings.EventsWindowHeight

            With Me.Label1
                .Font = New Font(AppSettings.Eventsfont, FontStyle.Bold)
                .ForeColor = AppSettings.Eventsforecolor
                .BackColor = AppSettings.Eventsbkcolor
            End With

            With Me.txtEvents
                .Font = AppSettings.Eventsfont
                .ForeColor = AppSettings.Eventsforecolor
                .BackColor = AppSettings.Eventsbkcolor
                ' The bold label font changes the label's height, so the text box is placed 2 px
                ' below the label again.
                .Top = Label1.Top + Label1.Height + 2
            End With

        End If

        ' The timer runs only while the window is visible and a disappear delay is set.
        Me.Timer1.Enabled = Me.Visible AndAlso AppSettings.EvntWindowDisappear <> 0
    End Sub

    Private Sub frmWatcherInfo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyValue
            Case Keys.Escape
                ' Escape resumes fading from the current opacity.
                Me.Timer1.Enabled = True
        End Select
    End Sub

    Private Sub PictureBox2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseDown
        x = e.X
        y = e.Y
        Timer1.Enabled = False
    End Sub

    Private Sub PictureBox2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Grows by the pointer's travel since mouse-down. For example, a grab at x=5 with the
            ' pointer now at 12 widens the window by 7.
            Me.Width = Me.Width + (e.X - x)
            Me.Height = Me.Height + (e.Y - y)
        End If
    End Sub

    Private Sub PictureBox2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseUp
        AppSettings.EventsWindowWidth = Me.Width
        AppSettings.EventsWindowHeight = Me.Height
        ' The fade goes on only when a disappear delay is set, as when the window is shown.
        Timer1.Enabled = AppSettings.EvntWindowDisappear <> 0
    End Sub

    Private Sub HideToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HideToolStripMenuItem.Click
        Me.Visible = False
    End Sub

    Private Sub FontColorToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FontColorToolStripMenuItem.Click
        ' Opens the settings dialog on TabPage3. Only OK reapplies the styling. The dialog is
        ' disposed either way.
        With New frmSettings(fInformer)
            .TabControl1.SelectedTab = .TabPage3

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.ForeColor = AppSettings.Eventsforecolor
                Me.BackColor = AppSettings.Eventsbkcolor
                Me.Width = AppSettings.EventsWindowWidth
                Me.Height = AppSettings.EventsWindowHeight

                With Me.Label1
                    .Font = New Font(AppSettings.Eventsfont, FontStyle.Bold)
                    .ForeColor = AppSettings.Eventsforecolor
                    .BackColor = AppSettings.Eventsbkcolor
                End With

                With Me.txtEvents
                    .Font = AppSettings.Eventsfont
                    .ForeColor = AppSettings.Eventsforecolor
                    .BackColor = AppSettings.Eventsbkcolor
                    .Top = Label1.Top + Label1.Height + 2
                End With
            End If
            .Dispose()
        End With
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        ' Copies only the selected text.
        Clipboard.SetDataObject(txtEvents.SelectedText)
    End Sub

    Private Sub frmWatcherInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form stays hidden until the first event shows it.
        Me.Hide()
    End Sub

    Private Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        _x = e.X
        _y = e.Y
    End Sub

    Private Sub Label1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Keeps the grabbed spot of the label under the cursor.
            Me.SetDesktopLocation(Me.Left + e.X - _x, Me.Top + e.Y - _y)
        End If
    End Sub

    Private Sub Label1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseUp
        ' The saved location is used by VisibleChanged the next time the window is shown.
        AppSettings.EventsWindowXLocation = Me.Left
        AppSettings.EventsWindowYLocation = Me.Top
    End Sub
End Class
