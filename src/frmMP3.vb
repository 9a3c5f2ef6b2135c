' Plays MP3 and WMA files through one MCI device, always opened under the alias "myalias", and
' lists them with their ID3v1 title, artist and album. Files come from the open dialog, the
' clipboard, drag and drop, or .playlist files. Both PushToListView overloads add them to
' lvPlayList, store each full path in the item's Tag, rewrite player.playlist beside the
' executable and rebuild the random pool ItmList. GetItem2Play picks the next, previous or a
' random entry, and PlayOneFile closes and reopens the alias and then starts Timer1. Timer1 polls
' the play position into tbPlay and advances when the position reaches the length, and entries
' whose files are gone are dropped when playback reaches them.
Imports System.ComponentModel

Public Class frmMP3
 ''' <summary>
 ''' Scratch buffer of 255 NUL characters that GetShortPathName writes the short form of a path
 ''' into; PlayOneFile refills it before each call.
 ''' </summary>
 Private shortpath As New String(Chr(0), 255)
 ''' <summary>
 ''' Reply buffer shared by the MCI status queries in PlayOneFile, Timer1_Tick and ShowPlayingState;
 ''' each of them refills it with NULs before the query and strips them afterwards.
 ''' </summary>
 Private SResult As New String(Chr(0), 255)

 ''' <summary>
 ''' Pool of list indices still to play in random mode. Example: with three entries the pool is
 ''' 0,1,2; after playing 1 it is 0,2, and after 0 and 2 have played it is rebuilt as 0,1,2.
 ''' </summary>
 Private ItmList As New ArrayList

 ''' <summary>
 ''' ID3v1 text fields for one file; all three stay Nothing when the file has no "TAG" block.
 ''' </summary>
 Public Structure MP3
     Dim id3Title As String
     Dim id3Artist As String
     Dim id3Album As String
 End Structure

 ''' <summary>
 ''' Reads the ID3v1 block in the file's last 128 bytes: "TAG", then 30-byte title, artist and album
 ''' fields at offsets 3, 33 and 63. Without "TAG" the fields stay Nothing. A file under 128 bytes
 ''' makes the seek throw (the file is closed all the same), and the callers then skip that file.
 ''' </summary>
 Public Function GetMP3Tags(ByVal filename As String) As MP3
  Dim mp3data(128) As Byte
  ' The stream is opened outside the Try, so a missing or locked file also throws here, and
  ' PushToListView leaves it out like a short file.
  Dim fs As New IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read)
  Dim ascii As New System.Text.ASCIIEncoding
  Dim mp3info As String
  Dim returnTags As New MP3
  Dim tagcheck As String
  Try
   fs.Seek(-128, IO.SeekOrigin.End)
   fs.Read(mp3data, 0, 128)
  Finally
   fs.Close()
  End Try
  ' ASCII decoding turns each byte above 127 into "?", so accented tag text shows as question
  ' marks.
  mp3info = ascii.GetString(mp3data)
  tagcheck = mp3info.Substring(0, 3)
  If tagcheck = "TAG" Then
   returnTags.id3Title = mp3info.Substring(3, 30).Trim
   returnTags.id3Artist = mp3info.Substring(33, 30).Trim
   returnTags.id3Album = mp3info.Substring(63, 30).Trim
  End If
  Return returnTags
 End Function


 ''' <summary>
 ''' Hide does not raise Closing, so the alias stays open and playback goes on while the window is
 ''' hidden.
 ''' </summary>
 Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
  If lvPlayList.Items.Count > 0 Then
   If lvPlayList.SelectedItems.Count = 0 Then
    lvPlayList.Items(0).Selected = True
   End If
  End If
  Hide()
 End Sub

 Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
  With ofdFiles
   ' The .playlist filter lets saved lists be chosen; PushToListView expands them into their
   ' entries.
   .Filter = "Music files |*.mp3;*.wma|Play list|*.playlist"
   .RestoreDirectory = True
   Try
    If .ShowDialog = Windows.Forms.DialogResult.OK Then
     PushToListView(.FileNames)
    End If
   Catch ex As Exception
    ' Any exception from the dialog or from adding the chosen files is reported in a critical
    ' message box.
    MsgBox(ex.Message, MsgBoxStyle.Critical)
   End Try
  End With
 End Sub

 Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click

  Dim objHoldData As IDataObject
  Dim Files() As String

  ' Takes file paths copied to the clipboard in FileDrop format; frmMP3_Activated enables this
  ' button only when such data is there.
  objHoldData = Windows.Forms.Clipboard.GetDataObject()

  Files = objHoldData.GetData(DataFormats.FileDrop)
  PushToListView(Files)

 End Sub

 ''' <summary>
 ''' Handles drops on both the list and the form; Activate brings the window forward before any
 ''' "Replace files?" prompt.
 ''' </summary>
 Private Sub lvPlayList_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvPlayList.DragDrop, Me.DragDrop

  Dim Files() As String
  Activate()
  With e.Data
   Files = .GetData(DataFormats.FileDrop)
  End With

  PushToListView(Files)

 End Sub

 Private Sub frmMP3_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter, lvPlayList.DragEnter
  ' Only file lists get the Copy effect, so other dragged data cannot be dropped.
  If e.Data.GetDataPresent(DataFormats.FileDrop) Then
   e.Effect = DragDropEffects.Copy
  Else
   e.Effect = DragDropEffects.None
  End If
 End Sub

 Private Sub frmMP3_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
  Dim objHoldData As IDataObject = Windows.Forms.Clipboard.GetDataObject()
  ' Rechecked on every activation, since the clipboard may have changed while another window had
  ' focus.
  Button3.Enabled = Not (objHoldData.GetData(DataFormats.FileDrop) Is Nothing)

  If lvPlayList.Items.Count > 0 Then
   If lvPlayList.SelectedItems.Count = 0 Then
    lvPlayList.Items(0).Selected = True
   End If
  End If

  DisplayCurrentVolume()

 End Sub

 ''' <summary>
 ''' Attached to the form's KeyUp, as frmMP3_KeyUp is, so an Enter press reaches both handlers.
 ''' </summary>
 Private Sub lvPlayList_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

  If lvPlayList.SelectedItems.Count = 0 Then Exit Sub

  Dim aMessage As String
  Dim aItem As Integer
  Select Case e.KeyValue
   Case Keys.Delete
    ' With MusicPlayerDeleteFiles on, the prompt also names the file on disk, and Yes deletes it
    ' with Kill.
    If AppSettings.MusicPlayerDeleteFiles Then
     aMessage = "Remove <" & lvPlayList.SelectedItems(0).Text & "> from playlist " & vbNewLine & "and file <" & lvPlayList.SelectedItems(0).Tag.ToString & "> from disk?"
    Else
     aMessage = "Remove <" & lvPlayList.SelectedItems(0).Text & "> from playlist?"
    End If
    If MsgBox(aMessage, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
     ' The index is read before Remove, while the item still has a place in the list.
     aItem = lvPlayList.SelectedItems(0).Index
     If AppSettings.MusicPlayerDeleteFiles Then Kill(lvPlayList.SelectedItems(0).Tag.ToString)
     lvPlayList.SelectedItems(0).Remove()
     ' Rebuilt and saved so the random pool and player.playlist match the shortened list.
     MakeItemsList()
     SavePlayList(Application.StartupPath & "\player.playlist")
     ' The last entry went: there is nothing left to select or play.
     If lvPlayList.Items.Count = 0 Then
      ToolStripStatusLabel1.Text = "Items - 0"
      Exit Sub
     End If
     ' Keeps the selection at the same position and wraps to the top when the last entry went.
     ' Example: of five entries, deleting index 4 leaves four, so 4 >= 4 selects index 0.
     If aItem >= lvPlayList.Items.Count Then
      lvPlayList.Items(0).Selected = True
     Else
      lvPlayList.Items(aItem).Selected = True
     End If
     lvPlayList.Focus()
     lvPlayList.EnsureVisible(lvPlayList.SelectedIndices(0))
     Dim SStatus As New String(Chr(255), 30)
     ' If the device reports neither stopped nor paused, playback moves straight to the newly
     ' selected entry.
     mciSendString("status myalias mode", SStatus, 30, Handle.ToInt32)
     SStatus = Replace(SStatus, Chr(0), "")
     If SStatus <> "stopped" And SStatus <> "paused" Then PlayOneFile(lvPlayList.SelectedItems(0))
     ToolStripStatusLabel1.Text = "Items - " & lvPlayList.Items.Count
    End If
   Case Keys.Enter
    If lvPlayList.SelectedItems.Count > 0 Then
     PlayOneFile(lvPlayList.SelectedItems(0))
    End If
  End Select

 End Sub

 ''' <summary>
 ''' Has no Handles clause; its body matches picPlay_Click.
 ''' </summary>
 Friend Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
  If lvPlayList.Items.Count = 0 Then Exit Sub
  Dim SStatus As New String(Chr(255), 30)
  mciSendString("status myalias mode", SStatus, 30, Handle.ToInt32)
  SStatus = Replace(SStatus, Chr(0), "")
  Select Case SStatus
   Case "paused"
    mciSendString("resume myalias", vbNullString, 0, 0)
   Case Else
    If lvPlayList.SelectedItems.Count = 0 Then
     lvPlayList.Items(0).Selected = True
    End If
    PlayOneFile(lvPlayList.SelectedItems(0))
  End Select
  ShowPlayingState()
 End Sub

 ''' <summary>
 ''' Has no Handles clause; matches picPause_Click.
 ''' </summary>
 Friend Sub btnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

  mciSendString("pause myalias", vbNullString, 0, Handle.ToInt32)
  ShowPlayingState()

 End Sub

 Private Sub frmMP3_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
  mciSendString("close myalias", vbNullString, 0, Handle.ToInt32)
 End Sub

 ''' <summary>
 ''' Closing first frees the alias for the new open. Nothing, which GetItem2Play returns once the
 ''' list has run empty, only stops the timer.
 ''' </summary>
 Private Sub PlayOneFile(ByVal aFile As ListViewItem)

  mciSendString("close myalias", vbNullString, 0, Handle.ToInt32)
  ' No entry is left to play.
  If aFile Is Nothing Then
   Timer1.Enabled = False
   Exit Sub
  End If
  Dim afilepath As String = aFile.Tag.ToString
  shortpath = String.Empty.PadLeft(255, Chr(0))
  If Dir(afilepath) <> "" Then
   ' The short path is placed unquoted into the MCI open command.
   GetShortPathName(afilepath, shortpath, 255)
   shortpath = Replace(shortpath, Chr(0), "")
   mciSendString("open " & shortpath & " alias myalias", Chr(0), 0, Handle.ToInt32)
   SResult = String.Empty.PadLeft(255, Chr(0))
   ' The length becomes the slider Maximum, so Timer1_Tick compares the position against it in the
   ' same units.
   mciSendString("status myalias length", SResult, 255, Handle.ToInt32)
   SResult = Trim(Replace(SResult, Chr(0), ""))
   ' A file the device could not open has no length.
   If SResult = "" Then SResult = "0"
   tbPlay.Maximum = SResult
   mciSendString("play myalias notify", Chr(0), 0, Handle.ToInt32)
   Timer1.Enabled = True
   With ToolStripStatusLabel2
    .Text = aFile.Tag.ToString
    .ToolTipText = aFile.Tag.ToString
   End With
  Else

   ' The file is missing: drop the selected entry, rebuild the random pool, save the list, select
   ' the entry now at that index (or the first), and play it. With no entry left, nothing plays.
   Dim aItem As Integer = lvPlayList.SelectedItems(0).Index
   lvPlayList.SelectedItems(0).Remove()
   MakeItemsList()
   SavePlayList(Application.StartupPath & "\player.playlist")
   If lvPlayList.Items.Count = 0 Then Exit Sub
   If aItem >= lvPlayList.Items.Count Then
    lvPlayList.Items(0).Selected = True
   Else
    lvPlayList.Items(aItem).Selected = True
   End If
   afilepath = lvPlayList.SelectedItems(0).Tag.ToString
   ' picPlay_Click finds the device not paused and calls PlayOneFile for the new selection, so a
   ' run of missing files is dropped one after another.
   picPlay_Click(Me, New EventArgs)

  End If

  Try
   ' ArrayList.Remove drops the first pool value equal to this index and does nothing when there
   ' is none.
   ItmList.Remove(aFile.Index)
  Catch
  End Try
  ' An empty pool means every entry has had its turn, so it is refilled with all indices.
  If ItmList.Count = 0 Then MakeItemsList()

 End Sub

 ''' <summary>
 ''' Has no Handles clause; matches picNext_Click.
 ''' </summary>
 Friend Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

  If lvPlayList.Items.Count = 0 Then Exit Sub
  If lvPlayList.SelectedItems.Count = 0 Then
   lvPlayList.Items(0).Selected = True
  End If
  PlayOneFile(GetItem2Play(True))

 End Sub

 ''' <summary>
 ''' Has no Handles clause; matches picPrev_Click.
 ''' </summary>
 Friend Sub btnPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

  If lvPlayList.Items.Count = 0 Then Exit Sub
  If lvPlayList.SelectedItems.Count = 0 Then
   lvPlayList.Items(0).Selected = True
  End If
  PlayOneFile(GetItem2Play(False))

 End Sub

 Private Sub frmMP3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

  Visible = True
  ' Reloads the last list from player.playlist in the program folder, one path per line, through
  ' the ArrayList overload.
  If Dir(Application.StartupPath & "\player.playlist") <> "" Then
   Dim aList As New ArrayList
   FileOpen(1, Application.StartupPath & "\player.playlist", OpenMode.Input)
   Do While Not EOF(1)
    aList.Add(LineInput(1))
   Loop
   FileClose(1)
   PushToListView(aList)
  End If
  DisplayCurrentVolume()
  ' Runs again here so the pool is built even when no saved list was read.
  MakeItemsList()

 End Sub

 Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

  SResult = String.Empty.PadLeft(255, Chr(0))
  ' Example: with a length of 240000 set as Maximum in PlayOneFile, playback moves on once the
  ' polled position reaches 240000.
  mciSendString("status myalias position", SResult, 255, Handle.ToInt32)
  SResult = Trim(Replace(SResult, Chr(0), ""))
  If SResult = "" Then SResult = "0"
  tbPlay.Value = SResult

  If tbPlay.Value >= tbPlay.Maximum Then
   ' In random mode GetItem2Play draws from the pool, otherwise it takes the next entry.
   PlayOneFile(GetItem2Play(True))
   Exit Sub
  End If

 End Sub

 Private Sub tbPlay_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbPlay.MouseUp
  ' Restarts from the thumb position, in the same units as the length, and resumes polling.
  mciSendString("play myalias notify from " & tbPlay.Value, vbNullString, 0, 0)
  Timer1.Enabled = True
  lvPlayList.Focus()
  If lvPlayList.Items.Count > 0 Then
   If lvPlayList.SelectedItems.Count = 0 Then
    lvPlayList.Items(0).Selected = True
   End If
  End If
 End Sub

 Private Sub tbPlay_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbPlay.MouseDown
  ' Stops polling while the thumb is dragged, so Timer1_Tick does not move it under the mouse.
  Timer1.Enabled = False
 End Sub

 ''' <summary>
 ''' Writes one full path per line, the format frmMP3_Load and PushToListView read back.
 ''' </summary>
 Private Sub SavePlayList(ByVal filename As String)

  FileOpen(1, filename, OpenMode.Output)
  For Each litem As ListViewItem In lvPlayList.Items
   PrintLine(1, litem.Tag)
  Next
  FileClose(1)

 End Sub

 Private Sub btnSaveList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveList.Click
  With New SaveFileDialog
   .InitialDirectory = Application.StartupPath
   .RestoreDirectory = True
   .Filter = "play list|*.playlist"
   ' AddExtension adds .playlist when the chosen name has no extension.
   .AddExtension = True
   If .ShowDialog() = DialogResult.OK Then
    SavePlayList(.FileName)
   End If
  End With
 End Sub

 Private Sub PushToListView(ByVal files() As String)

  Dim AudioFilesCount As Integer = 0
  If lvPlayList.Items.Count > 0 Then
   ' Yes clears the current list first; No appends the new entries after it.
   If MsgBox("Replace files?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
    lvPlayList.Items.Clear()
   End If
  End If

  For Each aFile As String In files
   ' The extension is the text after the last dot, lowercased. Example: "C:\Music\Song.MP3" gives
   ' "mp3"; a path with no dot yields the whole path, which matches no case.
   Select Case aFile.Substring(aFile.LastIndexOf(".") + 1).ToLower
    Case "mp3", "wma", "playlist"
     AudioFilesCount += 1
   End Select
  Next

  If AudioFilesCount = 0 Then Exit Sub

  Dim objLVitem As New ListViewItem
  Dim id3tags As New MP3
  For Each aFile As String In files
   Select Case aFile.Substring(aFile.LastIndexOf(".") + 1).ToLower
    Case "mp3", "wma"
     Try
      ' A file whose tag cannot be read is left out of the list.
      id3tags = GetMP3Tags(aFile)
     Catch ex As Exception
      Continue For
     End Try
     ' The item text is the file name after the last backslash; the three subitems fill the
     ' Details columns.
     objLVitem = lvPlayList.Items.Add(aFile.Substring(aFile.LastIndexOf("\") + 1))
     objLVitem.Tag = aFile
     objLVitem.SubItems.Add(id3tags.id3Title)
     objLVitem.SubItems.Add(id3tags.id3Artist)
     objLVitem.SubItems.Add(id3tags.id3Album)
     objLVitem.ToolTipText = aFile & vbNewLine & "Title: " & id3tags.id3Title & vbNewLine & "Artist: " & id3tags.id3Artist & vbNewLine & "Album: " & id3tags.id3Album
     Select Case aFile.Substring(aFile.LastIndexOf(".") + 1).ToLower
      Case "mp3"
       objLVitem.ImageIndex = 0
      Case "wma"
       objLVitem.ImageIndex = 1
     End Select
    Case "playlist"
     Dim aList As New ArrayList
     FileOpen(1, aFile, OpenMode.Input)
     Do While Not EOF(1)
      aList.Add(LineInput(1))
     Loop
     FileClose(1)
     ' The nested call may ask "Replace files?" again once entries exist, and it saves and
     ' rebuilds the pool on its own.
     PushToListView(aList)
   End Select
  Next


  ' Saved after each addition so the list is reloaded on the next start.
  SavePlayList(Application.StartupPath & "\player.playlist")

  If lvPlayList.Items.Count > 0 Then
   lvPlayList.Items(0).Selected = True
  End If
  ToolStripStatusLabel1.Text = "Items - " & lvPlayList.Items.Count
  MakeItemsList()

 End Sub

 ''' <summary>
 ''' Takes the lines read from playlist files; apart from the IIf image choice and the status text
 ''' "n items", it follows the array overload step by step.
 ''' </summary>
 Private Sub PushToListView(ByVal files As ArrayList)

  Dim AudioFilesCount As Integer = 0
  If lvPlayList.Items.Count > 0 Then
   If MsgBox("Replace files?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
    lvPlayList.Items.Clear()
   End If
  End If

  For Each aFile As String In files
   Dim aExt As String = aFile.Substring(aFile.LastIndexOf(".") + 1).ToLower
   Select Case aExt
    Case "mp3", "wma", "playlist"
     AudioFilesCount += 1
   End Select
  Next

  If AudioFilesCount = 0 Then Exit Sub

  Dim objLVitem As New ListViewItem
  Dim id3tags As New MP3
  For Each aFile As String In files
   Select Case aFile.Substring(aFile.LastIndexOf(".") + 1).ToLower
    Case "mp3", "wma"
     Try
      id3tags = GetMP3Tags(aFile)
     Catch ex As Exception
      Continue For
     End Try
     objLVitem = lvPlayList.Items.Add(aFile.Substring(aFile.LastIndexOf("\") + 1))
     objLVitem.Tag = aFile
     objLVitem.SubItems.Add(id3tags.id3Title)
     objLVitem.SubItems.Add(id3tags.id3Artist)
     objLVitem.SubItems.Add(id3tags.id3Album)
     objLVitem.ToolTipText = aFile & vbNewLine & "Title: " & id3tags.id3Title & vbNewLine & "Artist: " & id3tags.id3Artist & vbNewLine & "Album: " & id3tags.id3Album
     ' "wma" gives image 1; any other extension reaching here, which can only be "mp3", gives
     ' image 0.
     objLVitem.ImageIndex = IIf(aFile.Substring(aFile.LastIndexOf(".") + 1).ToLower = "wma", 1, 0)
    Case "playlist"
     Dim aList As New ArrayList
     FileOpen(1, aFile, OpenMode.Input)
     Do While Not EOF(1)
      aList.Add(LineInput(1))
     Loop
     FileClose(1)
     PushToListView(aList)
   End Select
  Next

  SavePlayList(Application.StartupPath & "\player.playlist")

  If lvPlayList.Items.Count > 0 Then
   lvPlayList.Items(0).Selected = True
  End If

  ToolStripStatusLabel1.Text = lvPlayList.Items.Count & " items"
  MakeItemsList()

 End Sub


 ''' <summary>
 ''' Writes the device's mode reply, such as "playing" or "paused", into the title bar.
 ''' </summary>
 Private Sub ShowPlayingState()

  SResult = String.Empty.PadLeft(255, Chr(0))
  mciSendString("status myalias mode", SResult, 30, Handle.ToInt32)
  SResult = Replace(SResult, Chr(0), "")
  Me.Text = "Music player - " & SResult

 End Sub

 Friend Sub DisplayCurrentVolume()

  Dim CVolume As Integer
  waveOutGetVolume(0, CVolume)
  ' A volume of 0 goes straight to the slider, skipping the hex step.
  If CVolume = 0 Then
   tbVolume.Value = 0
  Else
   Dim sVolume As String
   ' Keeps the high word's four hex digits. Example: &H80008000 gives "80008000", then "8000",
   ' which is 32768 on the 0–65535 slider, and &H0FFF0FFF gives "0FFF".
   sVolume = Hex(CVolume).PadLeft(8, "0"c).Substring(0, 4)
   tbVolume.Value = CInt("&H" & sVolume)
  End If

 End Sub

 ''' <summary>
 ''' Writes the same level into both 16-bit halves of the packed volume. Example: 255 gives "00FF"
 ''' twice, so &amp;H00FF00FF.
 ''' </summary>
 Friend Sub SetNewVolume(ByVal aVolume As Integer)

  Dim uVolume As UInt32
  uVolume = CType("&H" & Hex(aVolume).PadLeft(4, "0") & Hex(aVolume).PadLeft(4, "0"), UInt32)
  waveOutSetVolume(IntPtr.Zero, uVolume)

 End Sub

 Private Sub tbVolume_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbVolume.MouseUp
  SetNewVolume(tbVolume.Value)
  ' Reads the level back from the device so the slider shows what was actually set.
  DisplayCurrentVolume()
  lvPlayList.Focus()
  If lvPlayList.Items.Count > 0 Then
   If lvPlayList.SelectedItems.Count = 0 Then
    lvPlayList.Items(0).Selected = True
   End If
  End If
 End Sub

 ''' <summary>
 ''' Callers must have an item selected. Random mode ignores booForward and draws from ItmList.
 ''' Otherwise forward wraps from the last item to 0 and back wraps from 0 to the last item. Entries
 ''' whose file is gone are removed, the random pool is rebuilt and the draw repeats; when none is
 ''' left, the result is Nothing.
 ''' </summary>
 Public Function GetItem2Play(ByVal booForward As Boolean) As ListViewItem
  Dim aIndex As Integer
  Dim newItem As ListViewItem = lvPlayList.SelectedItems(0)

  Do
   If chkRandom.Checked Then
    ' Randomize reseeds from the system timer before each draw.
    Randomize()
    ' Rnd is at least 0 and below 1, and the Integer assignment rounds. Example: with five pool
    ' entries and Rnd 0.6, (5-1)*0.6 = 2.4 rounds to 2, so ItmList(2) is the list index tried.
    aIndex = (ItmList.Count - 1) * Rnd()
    aIndex = ItmList(aIndex)
   Else
    If booForward Then
     ' Example: with five entries and index 4 selected, 4+1 = 5 equals Count, so forward wraps to
     ' 0.
     If lvPlayList.SelectedIndices(0) + 1 = lvPlayList.Items.Count Then
      aIndex = 0
     Else
      aIndex = lvPlayList.SelectedIndices(0) + 1
     End If
    Else
     If lvPlayList.SelectedIndices(0) <> 0 Then
      aIndex = lvPlayList.SelectedIndices(0) - 1
     Else
      aIndex = lvPlayList.Items.Count - 1
     End If
    End If
   End If
   newItem = lvPlayList.Items(aIndex)
   If Dir(newItem.Tag.ToString) <> "" Then
    Exit Do
   Else
    ' The candidate is removed, not the selection, so the next pass starts from the same selected
    ' index. Example: selected 2 and candidate 3 missing, the former entry 4 now sits at 3 and is
    ' tried next.
    newItem.Remove()
    MakeItemsList()
    If lvPlayList.Items.Count = 0 Then Return Nothing
   End If
  Loop
  ' The selection moves to the chosen entry, so the next call steps on from it.
  newItem.Selected = True
  newItem.EnsureVisible()
  Return newItem

 End Function

 ''' <summary>
 ''' Fills the pool with every current index, 0 up to Count-1, which drops indices made stale by
 ''' removals.
 ''' </summary>
 Private Sub MakeItemsList()
  ItmList.Clear()
  For Each litm As ListViewItem In lvPlayList.Items
   ItmList.Add(litm.Index)
  Next
 End Sub

 ''' <summary>
 ''' Enter plays, Ctrl+O opens files, and Shift+Insert or Ctrl+V pastes files from the clipboard.
 ''' </summary>
 Private Sub frmMP3_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
  Select Case e.KeyValue
   Case Keys.Enter
    picPlay_Click(Me, New EventArgs)
   Case Keys.O
    If e.Control Then
     Button2.PerformClick()
    End If
   Case Keys.Insert
    If e.Shift Then
     Button3.PerformClick()
    End If
   Case Keys.V
    If e.Control Then
     Button3.PerformClick()
    End If
  End Select
 End Sub

 ''' <summary>
 ''' Only the Details view shows the title, artist and album subitems.
 ''' </summary>
 Private Sub rbIcons_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbIcons.Click
  If rbIcons.Checked Then
   lvPlayList.View = View.LargeIcon
  End If
 End Sub

 Private Sub rbList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbList.Click
  If rbList.Checked Then
   lvPlayList.View = View.List
  End If
 End Sub

 Private Sub rbDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbDetails.Click
  If rbDetails.Checked Then
   lvPlayList.View = View.Details
  End If
 End Sub

 Private Sub picPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picPrev.Click
  If lvPlayList.Items.Count = 0 Then Exit Sub
  If lvPlayList.SelectedItems.Count = 0 Then
   lvPlayList.Items(0).Selected = True
  End If
  PlayOneFile(GetItem2Play(False))
 End Sub

 Private Sub picNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picNext.Click
  If lvPlayList.Items.Count = 0 Then Exit Sub
  If lvPlayList.SelectedItems.Count = 0 Then
   lvPlayList.Items(0).Selected = True
  End If
  PlayOneFile(GetItem2Play(True))
 End Sub

 Private Sub picPause_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picPause.Click
  mciSendString("pause myalias", vbNullString, 0, Handle.ToInt32)
  ShowPlayingState()
 End Sub

 ''' <summary>
 ''' Resumes a paused device; in any other mode it plays the selected entry, or the first when none
 ''' is selected, from the start.
 ''' </summary>
 Private Sub picPlay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picPlay.Click
  If lvPlayList.Items.Count = 0 Then Exit Sub
  Dim SStatus As New String(Chr(255), 30)
  mciSendString("status myalias mode", SStatus, 30, Handle.ToInt32)
  SStatus = Replace(SStatus, Chr(0), "")
  Select Case SStatus
   Case "paused"
    mciSendString("resume myalias", vbNullString, 0, 0)
   Case Else
    If lvPlayList.SelectedItems.Count = 0 Then
     lvPlayList.Items(0).Selected = True
    End If
    PlayOneFile(lvPlayList.SelectedItems(0))
  End Select
  ShowPlayingState()
 End Sub

 Private Sub frmMP3_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
  ' The window is 70% opaque while being resized and fully opaque again when the resize ends.
  Opacity = 0.7
 End Sub

 Private Sub frmMP3_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
  Opacity = 1
 End Sub

End Class
