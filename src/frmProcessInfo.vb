''' <summary>
''' Shows details of one running process and can save a fuller HTML snapshot of it. Setting
''' ProcessID looks the process up, fills the text boxes and icon from it, and keeps the Process
''' object in proc. btnInfo_Click then reads proc, and also the path and start time already shown in
''' the boxes, so the snapshot describes whatever the last successful lookup found. The value -999
''' acts as a reset that puts "N/A" placeholders in the boxes. Most snapshot sections wrap their
''' process queries in their own Try, so a failure writes a red error line and the report carries
''' on.
''' </summary>
Public Class frmProcessInfo
    Inherits System.Windows.Forms.Form

    ' Параметр
    Public Property ProcessID() As Integer
        Get
            ' Returns the last real id that was assigned, even when its lookup failed, because the
            ' -999 reset never touches _processID.
            Return _processID
        End Get
        Set(ByVal value As Integer)
            ' Reset branch: it leaves _processID, proc and txtUser as they were and only blanks
            ' the other boxes, the icon and the caption.
            If value = -999 Then
                txtCreated.Text = "N/A"
                txtExePath.Text = "N/A"
                txtVendor.Text = "N/A"
                txtDescription.Text = "N/A"
                txtVersion.Text = "N/A"
                picIcon.Image = Nothing
                Me.Text = "About ..."
                Return
            End If
            ' Stored before the lookup so the getter reports the requested id whatever happens
            ' afterwards.
            _processID = value

            ' Any exception, such as access denied on MainModule or the process having exited,
            ' ends the setter silently and leaves fields filled so far; the others keep the
            ' placeholders put first, not the values of the process before.
            Me.ProcessID = -999
            Try
                ' Попыбаться найти процесс
                Dim _processes() As System.Diagnostics.Process = Process.GetProcesses
                Dim i As Integer
                ' Exit For leaves i at the matching index; with no match the loop runs out and i
                ' equals the length (for example 3 with three processes, or 0 with an empty list),
                ' which the check below turns into Nothing.
                For i = 0 To _processes.Length - 1
                    proc = _processes(i)
                    If proc.Id = _processID Then
                        Exit For
                    End If
                Next
                ' No process has this id any more.
                If i = _processes.Length Then proc = Nothing

                ' юзер и хандлы
                Dim icoHandle As IntPtr = Nothing
                ' When proc is Nothing this is the line that throws, so a missing process leaves
                ' the caption "About ..." and every box at its placeholder.
                Me.Text = "About " & proc.ProcessName
                txtCreated.Text = proc.StartTime.ToString()
                txtUser.Text = GetProcessUser(proc.Id)
                ' Removes any "\??\" prefix from the module path so the path can be passed to the
                ' file APIs below and to ExtractIcon.
                txtExePath.Text = proc.MainModule.FileName.Replace("\??\", "")

                ' инфо о процессе
                fvi = System.Diagnostics.FileVersionInfo.GetVersionInfo(proc.MainModule.FileName.Replace("\??\", ""))
                ' Description joins FileDescription and Comments with a space, so it can end in a
                ' trailing space when Comments is empty.
                With fvi
                    txtVendor.Text = .CompanyName
                    txtDescription.Text = .FileDescription & " " & .Comments
                    txtVersion.Text = .FileVersion

                    picIcon.Image = Nothing
                    ' Asks for the first icon (index 0) in the executable; a zero handle means the
                    ' file has none, and the picture then stays empty.
                    icoHandle = ExtractIcon(Me.Handle, txtExePath.Text, 0)
                    If icoHandle.ToInt32 <> 0 Then
                        ' Icon.FromHandle does not take ownership of the handle, so the bitmap is
                        ' copied out first and the native icon is then freed with DestroyIcon.
                        Dim myIcon As System.Drawing.Icon = System.Drawing.Icon.FromHandle(icoHandle)
                        picIcon.Image = myIcon.ToBitmap
                        myIcon.Dispose()
                        DestroyIcon(icoHandle)
                    End If
                End With

            Catch ex As Exception
                Return
            End Try
        End Set
    End Property

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent creates the text boxes and picture box that the ProcessID setter writes
    ''' to.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Last id passed to the setter, other than the -999 reset value.
    ''' </summary>
    Private _processID As Integer
    ''' <summary>
    ''' Process found by the last lookup, or Nothing when no process had that id; btnInfo_Click
    ''' depends on it.
    ''' </summary>
    Private proc As System.Diagnostics.Process
    ''' <summary>
    ''' Version info of the process's executable, filled in again by both the setter and
    ''' btnInfo_Click.
    ''' </summary>
    Private fvi As System.Diagnostics.FileVersionInfo

#End Region

    ''' <summary>
    ''' Writes a full HTML report on proc into the snapshot folder, then opens it or reports where
    ''' it was saved.
    ''' </summary>
    Private Sub btnInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInfo.Click
        Dim handle As IntPtr
        ' The process has exited: there is nothing to describe.
        If proc Is Nothing Then Exit Sub

        Dim snapFolderName As String = ""
        ' Chooses the snapshot folder next to the program or under the user's documents; either
        ' way the path ends in a backslash so a file name can be appended directly.
        Select Case AppSettings.FilesPath
            Case FilesPathSettings.AppFolder
                snapFolderName = System.Windows.Forms.Application.StartupPath & "\" & System.Windows.Forms.Application.ProductName & " Snapshots\"
            Case FilesPathSettings.MyDocuments
                snapFolderName = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\" & System.Windows.Forms.Application.ProductName & " Snapshots\"
        End Select

        ' Cursor а компь
        Me.Cursor = Cursors.WaitCursor

        ' Вывести дату дружно
        Dim strFileName As String = DateTime.Now.ToString()
        ' Turns the culture-formatted current time into a file-name stamp: slashes, colons, dots
        ' and dashes are removed and spaces become dashes, giving a new name each second.
        strFileName = strFileName.Replace("/", "")
        strFileName = strFileName.Replace(":", "")
        strFileName = strFileName.Replace(".", "")
        strFileName = strFileName.Replace("-", "")
        strFileName = strFileName.Replace(" ", "-")

        ' Папка
        If Dir(snapFolderName, FileAttribute.Directory) = "" Then MkDir(snapFolderName)

        ' Full name is folder, process name, " snapshot -", the stamp and ".html".
        strFileName = snapFolderName & proc.ProcessName & " snapshot -" & strFileName & ".html"

        ' File number 1 is used for every Print below; Output mode replaces any file already at
        ' that name.
        FileOpen(1, strFileName, OpenMode.Output)
        Print(1, "<HTML>" & vbCrLf & _
            "<HEAD>" & vbCrLf & _
            "<TITLE>" & HtmlText(proc.ProcessName) & ": snapshot</TITLE>")
        ' Declares windows-1251 as the page's character set.
        Print(1, "<meta http-equiv=""content-type"" content=""text/html; charset=windows-1251"">")
        Print(1, " </HEAD>")
        Print(1, " <BODY><FONT FACE=Tahoma SIZE='2'>")
        ' Title
        Print(1, "<TABLE CELLPADDING='2' CELLSPACING='2' WIDTH=100%><TR><TD BGCOLOR='#CCCCCC'><font color=white size=+3><b>" & HtmlText(proc.ProcessName.ToUpper) & " snapshot " & "</font></b></TD></TR></TABLE>")
        Print(1, "<br><font size=+1> Created: " & Now.ToString & "</font><br><p>")
        ' Common info
        Print(1, "<TABLE CELLPADDING='2' CELLSPACING='2' WIDTH=100%><TR><TD BGCOLOR='#CCCCCC'><font color=white size=+1><b> Common: </font></b></TD></TR></TABLE>")
        Print(1, "<blockquote><b>Process: </b>" & HtmlText(proc.ProcessName) & "<br>")
        Print(1, "<b>Executable path: </b>" & HtmlText(txtExePath.Text) & "<br>")
        Print(1, "<b>Started at: </b>" & HtmlText(txtCreated.Text) & "<br>")
        Print(1, "</blockquote>")
        Print(1, "</blockquote>")

        ' File info
        Print(1, "<TABLE CELLPADDING='2' CELLSPACING='2' WIDTH=100%><TR><TD BGCOLOR='#CCCCCC'><font color=white size=+1><b> File: </font></b></TD></TR></TABLE>")
        Try
            ' Reads the path shown in the box rather than from proc; if that box still holds
            ' "N/A", this call throws and the red error line is written in place of the file
            ' fields.
            fvi = System.Diagnostics.FileVersionInfo.GetVersionInfo(txtExePath.Text)
            With fvi
                Print(1, "<blockquote><b>Vendor: </b>" & HtmlText(.CompanyName) & "<br>")
                Print(1, "<b>Product name: </b>" & HtmlText(.ProductName) & "<br>")
                Print(1, "<b>Description: </b>" & HtmlText(.ProductName) & " " & HtmlText(.FileDescription) & " " & HtmlText(.Comments) & "<br>")
                Print(1, "<b>Copyrights: </b>" & HtmlText(.LegalCopyright) & "<br>")
                Print(1, "<b>Trademarks: </b>" & HtmlText(.LegalTrademarks) & "<br>")
                Print(1, "<b>Version: </b>" & HtmlText(.FileVersion) & "<br>")
                Print(1, "<b>Language: </b>" & HtmlText(.Language) & "<br>")
                Print(1, "<b>Is prerelease: </b>" & .IsPreRelease & "<br>")
                Print(1, "<b>Is debug version: </b>" & .IsDebug & "<br>")
            End With

        Catch ex As Exception
            Print(1, "<font color=red>Error: " & HtmlText(ex.Message) & "</font>")
        Finally
            Print(1, "</blockquote>")
        End Try

        ' Running info
        Print(1, "<TABLE CELLPADDING='2' CELLSPACING='2' WIDTH=100%><TR><TD BGCOLOR='#CCCCCC'><font color=white size=+1><b> Running:</font></b></TD></TR></TABLE>")
        Print(1, "<blockquote>")

        Try
            Print(1, "<b>Priority: </b>" & proc.BasePriority.ToString & "<br>")
            handle = proc.Handle
            ' IIf evaluates both branches and returns Object, so a non-zero handle is written
            ' through the boxed IntPtr's ToString.
            Print(1, "<b>Process handle: </b>" & IIf(handle.ToInt32 = 0, "N\A", handle).ToString & "<br>")
            Print(1, "<b>Main window hande: </b>" & proc.MainWindowHandle.ToString & "<br>")
            Print(1, "<b>Main window title: </b>" & HtmlText(proc.MainWindowTitle) & "<br>")

            Print(1, "<b>Handles: </b>" & CStr(proc.HandleCount) & "<br>")
            Print(1, "<b>Threads: </b>" & CStr(proc.Threads.Count) & "<br>")
            Print(1, "<b>Modules used: </b>" & CStr(proc.Modules.Count) & "<br><p>")

        Catch ex As Exception
            Print(1, "<font color=red>Error: " & HtmlText(ex.Message) & "</font>")
        Finally
            Print(1, "</blockquote>")
        End Try

        ' Times
        Print(1, "<TABLE CELLPADDING='2' CELLSPACING='2' WIDTH=100%><TR><TD BGCOLOR='#CCCCCC'><font color=white><b> Times: </font></b></TD></TR></TABLE>")
        Print(1, "<ul>")
        Try
            Print(1, "<li><b>Total processor time: </b>" & proc.TotalProcessorTime.ToString & "<br>")
            Print(1, "<li><b>User processor time: </b>" & proc.UserProcessorTime.ToString & "<br>")
            Print(1, "<li><b>Privileged processor time: </b>" & proc.PrivilegedProcessorTime.ToString & "<br>")
        Catch ex As Exception
            Print(1, "<font color=red>Error: " & HtmlText(ex.Message) & "</font>")
        Finally
            Print(1, "</ul>")
        End Try

        ' IO ops
        Print(1, "<TABLE CELLPADDING='2' CELLSPACING='2' WIDTH=100%><TR><TD BGCOLOR='#CCCCCC'><font color=white><b> IO operations: </font></b></TD></TR></TABLE>")
        Print(1, "<ul>")
        Print(1, "</ul>")

        ' Page file and memory usage
        ' The memory has been swapped out to the pagefile.
        Print(1, "<TABLE CELLPADDING='2' CELLSPACING='2' WIDTH=100%><TR><TD BGCOLOR='#CCCCCC'><font color=white><b> Page file: </font></b></TD></TR></TABLE>")
        Print(1, "<ul>")
        Try
            ' The "#,#0" pattern groups thousands with the current culture's separator, so 1234567
            ' bytes prints as "1,234,567".
            Print(1, "<li><b>Paged memory usage: </b>" & Format(proc.PagedMemorySize64, "#,#0") & "<br>")
            Print(1, "<li><b>Peak paged memory usage: </b>" & Format(proc.PeakPagedMemorySize64, "#,#0") & "<br>")
        Catch ex As Exception
            Print(1, "<font color=red>Error: " & HtmlText(ex.Message) & "</font>")
        Finally
            Print(1, "</ul>")
        End Try
        ' The memory has not been compressed yet\cannot be swapped out into the page file.
        Print(1, "<TABLE CELLPADDING='2' CELLSPACING='2' WIDTH=100%><TR><TD BGCOLOR='#CCCCCC'><font color=white><b> Memory: </font></b></TD></TR></TABLE>")
        Print(1, "<ul>")
        Try
            Print(1, "<li><b>Memory used: </b>" & Format(proc.WorkingSet64, "#,#0") & "<br>")
            Print(1, "<li><b>Max memory used: </b>" & Format(proc.MaxWorkingSet.ToInt32, "#,#0") & "<br>")
            Print(1, "<li><b>Min memory used: </b>" & Format(proc.MinWorkingSet.ToInt32, "#,#0") & "<br>")
            Print(1, "<li><b>Peak memory used: </b>" & Format(proc.PeakWorkingSet64, "#,#0") & "<br>")
        Catch ex As Exception
            Print(1, "<font color=red>Error: " & HtmlText(ex.Message) & "</font>")
        Finally
            Print(1, "</ul>")
        End Try

        ' Modules used
        Print(1, "<TABLE CELLPADDING='2' CELLSPACING='2' WIDTH=100%><TR><TD BGCOLOR='#CCCCCC'><font color=white><b> Modules used: </font></b></TD></TR></TABLE>")
        Print(1, "<ul>")
        Try

            ' The first failing module ends the list and the handler below writes the error; the
            ' closing tags below are still written.
            For Each objModule As System.Diagnostics.ProcessModule In proc.Modules
                ' Each module is disposed once its line has been printed.
                With objModule
                    Print(1, "<li><b>Module name: </b>" & HtmlText(.ModuleName) & " (" & _
                        HtmlText(.FileName) & "); <b> memory size: </b>" & Format(.ModuleMemorySize, "#,#0") & " <br>")
                    .Dispose()
                End With
            Next

        Catch ex As Exception
            Print(1, "<font color=red>Error: " & HtmlText(ex.Message) & "</font>")
        End Try
        Print(1, "</ul>")
        Print(1, "</blockquote>")


        ' The end
        Print(1, "<TABLE CELLPADDING='2' CELLSPACING='2' WIDTH=100%><TR><TD BGCOLOR='#CCCCCC'><font color=white size=+1><b>End</font></b></TD></TR></TABLE>")
        Print(1, " </BODY>")
        ' Closing flushes and releases file number 1 before the report is opened or announced.
        FileClose(1)

        Me.Cursor = Cursors.Default
        ' With ShowSnapshot set, the report opens in whatever program Windows associates with
        ' .html files; otherwise only its path is shown.
        If AppSettings.ShowSnapshot Then
            ShellExecute(Me.Handle, "open", strFileName, "", "", ApiWindowState.SW_SHOWDEFAULT)
        Else
            MsgBox("Saved to " & strFileName, MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' HTML-encodes characters such as &lt;, &gt; and &amp; so that process names, paths and error
    ''' messages cannot break the report's markup.
    ''' </summary>
    Private Shared Function HtmlText(ByVal text As String) As String
        Return System.Net.WebUtility.HtmlEncode(text)
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Escape closes the dialog in the same way as the Close button.
    ''' </summary>
    Private Sub frmProcessInfo_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Escape
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Makes the form translucent while it is being resized; ResizeEnd below restores full opacity.
    ''' </summary>
    Private Sub frmProcessInfo_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        Me.Opacity = 0.7
    End Sub

    Private Sub frmProcessInfo_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Me.Opacity = 1
    End Sub

End Class
