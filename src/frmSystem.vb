' Lists the instances of a WMI class in the list view and can save that list as an HTML snapshot.
' Choosing a tab runs ShowSystemInfo with the class name kept in the tab's Tag, and loading the
' form does the same for Win32_OperatingSystem. ShowSystemInfo adds one row per property and a
' gray "End of item N" row after each object. Clicking the status bar panel that reads "Click to
' save" walks those rows into an HTML file, starting a new table at each separator row.
Imports System.ComponentModel
Imports System.IO
Imports System.Media
Imports System.Management

Public Class frmSystem
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form-level objects shared by every ShowSystemInfo call; the query string is replaced on each
    ''' run, and MO and MOprop serve as its loop variables.
    ''' </summary>
    Private searcher As New System.Management.ManagementObjectSearcher
    Private MO As ManagementObject
    Private MOprop As System.Management.PropertyData
    Dim strTmp As String
    Dim strDate As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        ' A tab without a Tag starts no query, so the list keeps whatever it showed before.
        If Not IsNothing(TabControl1.SelectedTab.Tag) Then _
                        ShowSystemInfo(TabControl1.SelectedTab.Tag.ToString)
    End Sub


    ''' <summary>
    ''' Counter is bumped after each object's separator row, so Counter - 1 is the number of objects
    ''' read; three objects give separators 1 to 3, leave Counter at 4 and show "Total 3 items".
    ''' </summary>
    Private Sub ShowSystemInfo(ByVal CIM_Class As String)

        Dim Counter As Integer = 1
        StatusBar1.Panels(0).Text = "Retrieving data ..."
        Me.Cursor = Cursors.WaitCursor
        lvInfo.Items.Clear()

        Try
            ' The class name is put straight into the WQL text.
            searcher.Query.QueryString = "SELECT * FROM " & CIM_Class
            For Each MO In searcher.Get
                For Each MOprop In MO.Properties
                    With lvInfo.Items.Add(MOprop.Name)
                        ' Null values still get a "-NULL-" cell so that every property row has
                        ' SubItems(1), which the save code reads.
                        If Not IsNothing(MOprop.Value) Then
                            .SubItems.Add(MOprop.Value.ToString)
                        Else
                            .SubItems.Add("-NULL-")
                        End If
                    End With
                Next
                ' The save code finds separators only by the "End of item " prefix, so this text
                ' and that check must change together.
                With lvInfo.Items.Add("End of item " & Counter.ToString)
                    Counter += 1
                    .BackColor = Color.Gray
                    .ForeColor = Color.White
                End With
            Next
        Catch ex As Exception
            ' The error text becomes a row with an empty second cell; rows added before the
            ' failure stay, and the total counts only the objects finished.
            With lvInfo.Items.Add(ex.Message)
                .SubItems.Add("")
            End With
        End Try

        StatusBar1.Panels(0).Text = "Total " & (Counter - 1).ToString & " items"
        Me.Cursor = Cursors.Default


    End Sub
    Private Sub frmSystem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Showing the form first lets it appear before the query starts.
        Me.Show()

        ShowSystemInfo("Win32_OperatingSystem")
    End Sub

    Private Sub StatusBar1_PanelClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.StatusBarPanelClickEventArgs) Handles StatusBar1.PanelClick
        Dim strTmp As String = Trim(e.StatusBarPanel.Text)
        Dim strFileName As String
        Dim strDate As String
        Dim Item As ListViewItem


        '****** if user clicked save panel 
        If strTmp = "Click to save" Then
            Dim StrFormat As Integer
            For Each Item In lvInfo.Items
                If Len(Item.Text) > StrFormat Then StrFormat = Len(Item.Text)
            Next
            StrFormat += 10


            ' Makes a file-name-safe stamp from the local time text by dropping separator
            ' characters and turning spaces into dashes; the result depends on the current
            ' culture's format.
            strDate = Now.ToString
            strDate = strDate.Replace("/", "")
            strDate = strDate.Replace(":", "")
            strDate = strDate.Replace(".", "")
            strDate = strDate.Replace("-", "")
            strDate = strDate.Replace(" ", "-")

            '****** create folder .. if not exists
            Dim FilesLocation As String = ""
            ' Both folder choices end in a backslash so the file name can be appended directly.
            Select Case AppSettings.FilesPath
                Case FilesPathSettings.AppFolder
                    FilesLocation = Application.StartupPath & "\" & Application.ProductName & " Snapshots\"
                Case FilesPathSettings.MyDocuments
                    FilesLocation = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\" & Application.ProductName & " Snapshots\"
            End Select

            ' Dir returns an empty string when the folder is missing; MkDir then creates only that
            ' last folder level.
            If Dir(FilesLocation, FileAttribute.Directory) = "" Then
                MkDir(FilesLocation)
            End If

            ' The file is named after the visible tab text plus the time stamp.
            strFileName = FilesLocation & Me.TabControl1.SelectedTab.Text & "-" & strDate & ".html"

            '****** open file 
            FileOpen(1, strFileName, OpenMode.Output)

            '****** write HTML header

            Print(1, "<HTML>" & vbCrLf & _
                 "<HEAD>" & vbCrLf & _
                 "<TITLE>About " & CStr(TabControl1.SelectedTab.Tag) & "</TITLE>")


            Print(1, " </HEAD>")
            Print(1, " <BODY><FONT FACE=Verdana SIZE=""2"">")
            Print(1, "<b>About " & CStr(TabControl1.SelectedTab.Tag) & "<br>")
            Print(1, "Created at " & Now.ToString & "<p></p>")

            Print(1, "<table width=80% border=0 noshade>" & vbCrLf)
            For Each Item In lvInfo.Items
                Print(1, "<tr>")

                ' A separator row closes the current table, draws a rule and opens a new table for
                ' the next object.
                If Item.Text.StartsWith("End of item ") Then
                    Print(1, "</tr></table><p></p>" & vbCrLf)
                    Print(1, "<hr size=1 width=90% align=left>" & vbCrLf)
                    Print(1, "<table width=80% border=0>" & vbCrLf)
                Else

                    ' Each property row becomes two cells: the bold name in a 30% wide column,
                    ' then its value.
                    Print(1, "<td width=30%><FONT FACE=Verdana SIZE=""1""><b>" & _
                        Item.Text & "</b></font></td><td><FONT FACE=Verdana SIZE=""1"">" & _
                        Item.SubItems(1).Text & "</font></td>" & vbCrLf)

                    Print(1, "</tr>" & vbCrLf)
                End If
            Next

            Print(1, "</font></body></html>")
            FileClose(1)

            ' Depending on the setting, the finished file is either opened by its default handler
            ' or just reported in a message box.
            If AppSettings.ShowSnapshot Then
                ShellExecute(Me.Handle, "open", strFileName, "", "", ApiWindowState.SW_SHOWDEFAULT)
            Else
                MsgBox("Saved to " & strFileName, MsgBoxStyle.Information)
            End If
        End If

    End Sub

    Private Sub frmSystem_ResizeBegin(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ResizeBegin
        ' The form is made translucent while being resized and made opaque again when resizing
        ' ends.
        Me.Opacity = 0.7
    End Sub

    Private Sub frmSystem_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        Me.Opacity = 1
    End Sub

End Class
