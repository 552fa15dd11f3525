' Lets the user browse folders, search drives for files, preview a sound and then add, insert or
' replace it in the main sound list. On the browse tab, the explorer tree, the favourites list and
' folder double-clicks set CurrentPath and fill lvwPreviewFiles. On the search tab, Search calls
' GetFiles per drive to gather paths into SearchResults, then turns them into rows of
' lvwSearchFiles. Picking a sound loads it into preview slot 0, and the transport buttons, Space
' key and position timer drive that slot. Favourites pass between lstFavourites, the shared
' PreviewFavourites array and a text file in the user's documents folder.
Imports System.IO
Imports System.Collections.ObjectModel

Public Class SoundPreviewSearch

    ''' <summary>
    ''' Folder whose contents the browse list shows. It is joined to file names with no separator
    ''' added, so every path built from it depends on it ending in one; the folder double-click
    ''' keeps this by appending "\".
    ''' </summary>
    Private CurrentPath As String = ""
    ''' <summary>
    ''' Set only by the Escape key and reset at the start of each search. Search and GetFiles read
    ''' it after each Application.DoEvents, so a cancel takes effect at the next check, not in the
    ''' middle of a FindInFiles call.
    ''' </summary>
    Private StopSearch As Boolean = False
    ''' <summary>
    ''' Full paths gathered over all searched drives and folders. Cleared at the start of Search and
    ''' turned into list rows only after all gathering ends.
    ''' </summary>
    Private SearchResults As New List(Of String)
    ''' <summary>
    ''' True from the start of Search until its finished or error tail runs. While it is set,
    ''' closing the form and starting another search with Enter are refused, because DoEvents lets
    ''' such events run in the middle of a search.
    ''' </summary>
    Private SearchInProgress As Boolean = False
    ''' <summary>
    ''' Orders list rows by the text of one column, using culture-aware, case-sensitive
    ''' String.Compare. A new instance is assigned on each column click, so the order is always
    ''' ascending. Sizes and dates compare as text, so "12KB" sorts before "9KB".
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer

        ''' <summary>
        ''' Sub-item index compared; 0 is the item's own text, the file name.
        ''' </summary>
        Private col As Integer

        Public Sub New()
            col = 0
        End Sub

        Public Sub New(ByVal column As Integer)
            col = column
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim RetValue As Integer

            Try
                ' A row with too few sub-items, or an object that is not a ListViewItem, throws
                ' here and counts as equal to the other item, so the sort goes on instead of
                ' failing.
                RetValue = [String].Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)
            Catch
                RetValue = 0
            End Try

            Return RetValue
        End Function
    End Class

    ''' <summary>
    ''' With On Error Resume Next, a failing step is skipped and the rest still run, so one
    ''' unreadable drive or bad saved value doesn't stop the dialog from opening. The tree is filled
    ''' before ExpandTreeToFolder so its nodes exist to be found, and favourites are loaded before a
    ''' saved index is applied to them.
    ''' </summary>
    Private Sub SoundPreviewSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        On Error Resume Next
        '---------------------

        '  Fill tree with drives 
        ExplorerTree1.ShowTree(IO.DriveType.Fixed)
        ExplorerTree1.ShowTree(IO.DriveType.CDRom)
        ExplorerTree1.ShowTree(IO.DriveType.Removable)
        ExplorerTree1.ShowTree(IO.DriveType.Network)

        '  Restore the dialogs settings and dimensions
        If PreviewDialogHeight > 0 And PreviewDialogWidth > 0 Then
            ' Saved geometry is applied only when both stored height and width are positive, which
            ' holds once a previous close has stored them.
            Me.Top = PreviewDialogTop
            Me.Left = PreviewDialogLeft
            Me.Height = PreviewDialogHeight
            Me.Width = PreviewDialogWidth
            splFolderFiles.SplitterDistance = PreviewDialogSplitter
        End If

        '  Preselect the last selected soundfolder 
        CurrentPath = SoundDirectory

        '  Load Favourites from RAM buffer 
        LoadFavouritesToList()

        '  Set a valid selected favourite 
        If lstFavourites.Items.Count > 0 Then
            ' A saved favourite index is used only if it still falls inside the list, and then
            ' that favourite replaces SoundDirectory as the starting folder.
            If PreviewFavouritesIndex <= lstFavourites.Items.Count - 1 Then
                lstFavourites.SelectedIndex = PreviewFavouritesIndex
                CurrentPath = ReturnProperPath(lstFavourites.SelectedItem)
            End If
        End If

        '  Expand tree to current path 
        ExpandTreeToFolder(CurrentPath)

        '  Add Drives to dropdown list 
        Dim serverDrives As ReadOnlyCollection(Of DriveInfo)
        ' cmbDrives lists the drives in this collection's order after the all-drives entry.
        ' cmbDrives_SelectedIndexChanged and Search read this collection again and map entry i to
        ' drive i-1, so the mapping holds only while the drive set stays unchanged.
        serverDrives = My.Computer.FileSystem.Drives
        ' Only the exact value "english" gives English text here; any other value gives German.
        If UILanguage = "english" Then
            cmbDrives.Items.Add("All Drives")
        Else
            cmbDrives.Items.Add("Alle Laufwerke")
        End If
        For Each drv As DriveInfo In serverDrives
            ' Each entry starts with the drive root, e.g. "C:\ (Label)". Entry i is drive i-1
            ' because of the all-drives entry at 0.
            cmbDrives.Items.Add(drv.Name + " " + "(" + drv.VolumeLabel + ")")
        Next

        '  Preselect first drive 
        cmbDrives.SelectedIndex = 0

        '  Check Stop Playbutton 
        rbtnStop.Checked = True

        '  Resize the file lists column 
        lvwPreviewFiles.Columns(0).Width = 1300

        '  Display on top flag
        chkAlwaysOnTop.Checked = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\Interface", "SoundPreviewAlwaysOnTop", False)

        '  Keep window always in front on startup
        Me.TopMost = chkAlwaysOnTop.Checked

    End Sub

    ''' <summary>
    ''' Search runs on the UI thread and pumps events with DoEvents, so a close request can arrive
    ''' mid-search. It is refused until SearchInProgress is cleared. Otherwise the dialog stops any
    ''' preview, stores its geometry and favourite index in shared variables that Load reads back,
    ''' and copies the favourites list to the buffer.
    ''' </summary>
    Private Sub SoundPreview_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        On Error Resume Next
        '--------------------

        '  Block closing if search is running 
        If SearchInProgress = True Then
            e.Cancel = True
            Exit Sub
        End If

        '  Unload any running sound 
        If ADJS_SoundIsLoaded(0) = True Then
            ' Closing the slot, clearing the buffer path and clearing the loaded flag go together
            ' here as in LoadAndPlayFilelistItem. The timer is also stopped so its ticks no longer
            ' poll the closed slot.
            ADJS_CloseSound(0)
            Preset_TempBuffer.LoadedSoundFile(0) = ""
            ADJS_SoundIsLoaded(0) = False
            tmrPlaybackPosition.Enabled = False
        End If

        '  Save the dialogs settings and dimensions
        PreviewDialogTop = Me.Top
        ' These shared values are what Load checks and restores the next time the dialog opens.
        PreviewDialogLeft = Me.Left
        PreviewDialogHeight = Me.Height
        PreviewDialogWidth = Me.Width
        PreviewDialogSplitter = splFolderFiles.SplitterDistance

        '  Save selected favourites entry index 
        If lstFavourites.SelectedIndex >= 0 Then PreviewFavouritesIndex = lstFavourites.SelectedIndex

        '  Save Favourites to RAM buffer 
        SaveFavouritesToBuffer()

    End Sub

    ''' <summary>
    ''' Enter searches only on the search tab (index 1), only with a non-blank pattern and only when
    ''' no search is running, so the DoEvents loop inside Search can't start Search again.
    ''' </summary>
    Private Sub SoundPreviewSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode

            '  Key Enter
            Case Keys.Enter
                If TabControl1.SelectedIndex = 1 And SearchInProgress = False Then
                    If txtSearchPattern.Text.Trim <> "" Then btnSearch.PerformClick()
                End If

                '  Key Escape 
            Case Keys.Escape
                ' Only raises the flag; Search and GetFiles check it between steps and then take
                ' their cancellation paths.
                StopSearch = True

                '  Key Space 
            Case Keys.Space
                ' Space toggles play and stop for the loaded preview by calling the MouseDown
                ' handlers directly, which ignore their arguments. It then sets Checked by hand so
                ' the radio buttons match the new state.
                If ADJS_SoundIsLoaded(0) = True Then
                    If ADJS_ChannelIsPlaying(0) = False Then
                        rbtnPlay_MouseDown(Nothing, Nothing)
                        rbtnPlay.Checked = True
                    Else
                        rbtnStop_MouseDown(Nothing, Nothing)
                        rbtnStop.Checked = True
                    End If
                End If

        End Select

    End Sub

    Private Sub SoundPreviewSearch_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Try
            ' The splitter follows the tab page height minus a fixed offset. Any exception during
            ' resizing is ignored.
            splFolderFiles.Height = tabPreview.Height - 29
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Passing False blanks every menu tooltip. With True, only the value "deutsch" gives German
    ''' and any other value gives English, the reverse of the "english" test used elsewhere in the
    ''' form.
    ''' </summary>
    Public Sub Set_SoundPreviewSearch_Tooltips(ByVal state As Boolean)

        If state = True Then

            If UILanguage = "deutsch" Then

                mnuAddSounds.ToolTipText = "Fügt die ausgewählten Sounds der Soundliste hinzu."
                mnuInsertSound.ToolTipText = "Fügt den ausgewählten Sound an der aktuellen Position in die Soundliste ein."
                mnuReplaceSound.ToolTipText = "Ersetzt einen Sound in der Soundliste mit dem ausgewählten Sound."
                mnuShowFileInExplorer.ToolTipText = "Öffnet den Ordner in dem sich der ausgewählte Sound befindet."
                mnuShowAudioFilesOnly.ToolTipText = "Nur Audiodateien werden in der Dateiliste angezeigt."
                mnuClose.ToolTipText = "Schliesst diesen Dialog."

            Else

                mnuAddSounds.ToolTipText = "Adds the selected sound(s) to the soundlist."
                mnuInsertSound.ToolTipText = "Inserts the selected sound at the current position in the soundlist."
                mnuReplaceSound.ToolTipText = "Replaces a sound in the soundlist with the selected sound."
                mnuShowFileInExplorer.ToolTipText = "Opens the folder where the selected sound is located."
                mnuShowAudioFilesOnly.ToolTipText = "Only audio files will be listed in the file list."
                mnuClose.ToolTipText = "Closes this dialog."

            End If

        Else

            mnuAddSounds.ToolTipText = ""
            mnuInsertSound.ToolTipText = ""
            mnuReplaceSound.ToolTipText = ""
            mnuShowFileInExplorer.ToolTipText = ""
            mnuShowAudioFilesOnly.ToolTipText = ""
            mnuClose.ToolTipText = ""

        End If

    End Sub

    Private Sub lvwSoundInfo_MouseClick(sender As Object, e As MouseEventArgs) Handles lvwSoundInfo.MouseClick

        ' Only a click on row 0 acts: its second column is taken as a file path and Explorer opens
        ' with that file selected. When no row has focus, FocusedItem is Nothing, the access
        ' throws and control jumps to the empty handler, so nothing happens.
        On Error GoTo errorhandler
        '-------------------------
        Select Case lvwSoundInfo.FocusedItem.Index
            Case 0
                Dim strFolder As String = lvwSoundInfo.Items(lvwSoundInfo.FocusedItem.Index).SubItems(1).Text
                Shell("explorer.exe /select," & strFolder, AppWinStyle.NormalFocus)
        End Select

errorhandler:
    End Sub

    ''' <summary>
    ''' The setting is stored as the string "True" or "False" and read back in Load. When Load's
    ''' assignment changes the box, this handler runs too and writes the same value again.
    ''' </summary>
    Private Sub chkAlwaysOnTop_CheckedChanged(sender As Object, e As EventArgs) Handles chkAlwaysOnTop.CheckedChanged

        '  Change dialogs stay always on top setting
        Me.TopMost = chkAlwaysOnTop.Checked

        '  Save dialogs stay always on top setting
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\Interface", "SoundPreviewAlwaysOnTop", CStr(chkAlwaysOnTop.Checked))

    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click

        ' The favourite comes from CurrentPath, so a folder is added only after the tree, a
        ' favourite or a double-click has set CurrentPath.
        Dim strTrimmedPath As String = ExtractPathname(CurrentPath)
        ' Cutting at the last separator drops a trailing one, e.g. "D:\Sounds\Rain\" becomes
        ' "D:\Sounds\Rain". The same folder can be added more than once.
        strTrimmedPath = strTrimmedPath.Substring(0, strTrimmedPath.LastIndexOfAny({"\"c, "/"c}))
        lstFavourites.Items.Add(strTrimmedPath)
        ' Selecting the new entry makes it the index saved when the dialog closes.
        lstFavourites.SelectedIndex = lstFavourites.Items.Count - 1

    End Sub

    ''' <summary>
    ''' After a removal the selection stays at the same index, moved back to the new last entry when
    ''' needed. With 3 entries, removing index 2 selects index 1; removing the only entry leaves
    ''' nothing selected. Errors go to the empty handler.
    ''' </summary>
    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click

        On Error GoTo errorhandler
        '-------------------------
        If lstFavourites.Items.Count > 0 Then
            If lstFavourites.SelectedIndex <> -1 Then
                Dim i As Integer = lstFavourites.SelectedIndex
                lstFavourites.Items.RemoveAt(lstFavourites.SelectedIndex)
                If lstFavourites.Items.Count > 0 Then
                    If i > lstFavourites.Items.Count - 1 Then i = lstFavourites.Items.Count - 1
                    lstFavourites.SelectedIndex = i
                End If
            End If
        End If

errorhandler:
    End Sub

    ''' <summary>
    ''' Swaps the selected entry with the one above it through a temporary copy, and the selection
    ''' follows. Index 0 and no selection (-1) both fail the "&gt; 0" test and do nothing.
    ''' </summary>
    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click

        If lstFavourites.Items.Count > 1 Then
            If lstFavourites.SelectedIndex > 0 Then
                Dim str As String
                str = lstFavourites.SelectedItem
                lstFavourites.Items(lstFavourites.SelectedIndex) = lstFavourites.Items(lstFavourites.SelectedIndex - 1)
                lstFavourites.Items(lstFavourites.SelectedIndex - 1) = str
                lstFavourites.SelectedIndex -= 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirror of btnUp_Click. No selection and the last entry are excluded, so SelectedIndex + 1
    ''' always refers to an existing entry.
    ''' </summary>
    Private Sub btDown_Click(sender As Object, e As EventArgs) Handles btDown.Click

        If lstFavourites.Items.Count > 1 Then
            If lstFavourites.SelectedIndex <> -1 And lstFavourites.SelectedIndex <> lstFavourites.Items.Count - 1 Then
                Dim str As String
                str = lstFavourites.SelectedItem
                lstFavourites.Items(lstFavourites.SelectedIndex) = lstFavourites.Items(lstFavourites.SelectedIndex + 1)
                lstFavourites.Items(lstFavourites.SelectedIndex + 1) = str
                lstFavourites.SelectedIndex += 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Starts playback only when a sound is loaded and not already playing. The timer then updates
    ''' the position label until playback ends.
    ''' </summary>
    Private Sub rbtnPlay_MouseDown(sender As Object, e As MouseEventArgs) Handles rbtnPlay.MouseDown

        If ADJS_SoundIsLoaded(0) = True Then
            If ADJS_ChannelIsPlaying(0) = False Then
                PlaySound_Chain(0)
                tmrPlaybackPosition.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stopping the timer freezes the label at the paused position. A paused channel is not
    ''' playing, so a running timer would reset the display on its next tick.
    ''' </summary>
    Private Sub rbtnPause_MouseDown(sender As Object, e As MouseEventArgs) Handles rbtnPause.MouseDown

        If ADJS_SoundIsLoaded(0) = True Then
            PauseSound_Chain(0)
            tmrPlaybackPosition.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Acts only when the channel is playing or paused. The position label goes back to zero,
    ''' matching what the timer shows when stopped.
    ''' </summary>
    Private Sub rbtnStop_MouseDown(sender As Object, e As MouseEventArgs) Handles rbtnStop.MouseDown

        If ADJS_SoundIsLoaded(0) = True Then
            If ADJS_ChannelIsPlaying(0) = True Or ADJS_ChannelIsPaused(0) = True Then
                StopSound_Chain(0, ClickFix)
                tmrPlaybackPosition.Enabled = False
                lblPlaybackPosition.Text = "00:00:00:000"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Spooling starts while the button is held down; the matching MouseUp handler stops it.
    ''' </summary>
    Private Sub btnRewind_MouseDown(sender As Object, e As EventArgs) Handles btnRewind.MouseDown

        If ADJS_SoundIsLoaded(0) = True Then
            SpoolRewind(0)
        End If

    End Sub

    ''' <summary>
    ''' Release ends the spool, then focus moves to the transport radio that matches the channel
    ''' state.
    ''' </summary>
    Private Sub btnRewind_MouseUp(sender As Object, e As MouseEventArgs) Handles btnRewind.MouseUp

        If ADJS_SoundIsLoaded(0) = True Then
            SpoolStop()
            RemoveFocus()
        End If

    End Sub

    Private Sub btnForward_MouseDown(sender As Object, e As EventArgs) Handles btnForward.MouseDown

        If ADJS_SoundIsLoaded(0) = True Then
            SpoolForward(0)
        End If

    End Sub

    Private Sub btnForward_MouseUp(sender As Object, e As MouseEventArgs) Handles btnForward.MouseUp

        If ADJS_SoundIsLoaded(0) = True Then
            SpoolStop()
            RemoveFocus()
        End If

    End Sub

    ''' <summary>
    ''' Moves a single selection one row up in the list of the active tab, scrolls it into view, and
    ''' loads (and autoplays) that row. With several rows selected, only the first is used and only
    ''' its mark is cleared. At row 0, nothing happens.
    ''' </summary>
    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click

        If TabControl1.SelectedIndex = 0 Then

            If lvwPreviewFiles.SelectedItems.Count >= 1 Then
                If lvwPreviewFiles.SelectedItems(0).Index > 0 Then
                    Dim i As Integer = lvwPreviewFiles.SelectedItems(0).Index
                    lvwPreviewFiles.SelectedItems(0).Selected = False
                    lvwPreviewFiles.Items(i - 1).Selected = True
                    lvwPreviewFiles.EnsureVisible(i - 1)
                    LoadAndPlayFilelistItem()
                End If
            End If

        ElseIf TabControl1.SelectedIndex = 1 Then

            If lvwSearchFiles.SelectedItems.Count >= 1 Then
                If lvwSearchFiles.SelectedItems(0).Index > 0 Then
                    Dim i As Integer = lvwSearchFiles.SelectedItems(0).Index
                    lvwSearchFiles.SelectedItems(0).Selected = False
                    lvwSearchFiles.Items(i - 1).Selected = True
                    lvwSearchFiles.EnsureVisible(i - 1)
                    LoadAndPlayFilelistItem()
                End If
            End If

        End If

    End Sub

    Private Sub btnPrevious_MouseUp(sender As Object, e As MouseEventArgs) Handles btnPrevious.MouseUp
        RemoveFocus()
    End Sub

    ''' <summary>
    ''' Same as btnPrevious_Click but one row down, with nothing done at the last row.
    ''' </summary>
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click

        If TabControl1.SelectedIndex = 0 Then

            If lvwPreviewFiles.SelectedItems.Count >= 1 Then
                If lvwPreviewFiles.SelectedItems(0).Index < lvwPreviewFiles.Items.Count - 1 Then
                    Dim i As Integer = lvwPreviewFiles.SelectedItems(0).Index
                    lvwPreviewFiles.SelectedItems(0).Selected = False
                    lvwPreviewFiles.Items(i + 1).Selected = True
                    lvwPreviewFiles.EnsureVisible(i + 1)
                    LoadAndPlayFilelistItem()
                End If
            End If

        ElseIf TabControl1.SelectedIndex = 1 Then

            If lvwSearchFiles.SelectedItems.Count >= 1 Then
                If lvwSearchFiles.SelectedItems(0).Index < lvwSearchFiles.Items.Count - 1 Then
                    Dim i As Integer = lvwSearchFiles.SelectedItems(0).Index
                    lvwSearchFiles.SelectedItems(0).Selected = False
                    lvwSearchFiles.Items(i + 1).Selected = True
                    lvwSearchFiles.EnsureVisible(i + 1)
                    LoadAndPlayFilelistItem()
                End If
            End If

        End If

    End Sub

    Private Sub btnNext_MouseUp(sender As Object, e As MouseEventArgs) Handles btnNext.MouseUp
        RemoveFocus()
    End Sub

    ''' <summary>
    ''' Gives focus to the radio button for the current state: Play when playing, otherwise Stop.
    ''' The paused test runs last, so Pause takes the focus when the channel is paused.
    ''' </summary>
    Private Sub RemoveFocus()

        If ADJS_ChannelIsPlaying(0) = True Then
            rbtnPlay.Select()
        Else
            If ADJS_ChannelIsPlaying(0) = False Then
                rbtnStop.Select()
            End If
        End If

        If ADJS_ChannelIsPaused(0) = True Then rbtnPause.Select()

    End Sub

    Private Sub mnuAddSounds_Click(sender As Object, e As EventArgs) Handles mnuAddSounds.Click, ctxAddSounds.Click
        AddSoundsToChannel()
    End Sub

    ''' <summary>
    ''' Only the first selected item is used. Its full path is CurrentPath plus the name on the
    ''' browse tab, and the folder column plus "\" plus the name on the search tab. It is inserted
    ''' at the row selected in the main sound list.
    ''' </summary>
    Private Sub mnuInsertSound_Click(sender As Object, e As EventArgs) Handles mnuInsertSound.Click, ctxInsertSound.Click

        If TabControl1.SelectedIndex = 0 Then

            If lvwPreviewFiles.SelectedItems.Count > 0 AndAlso ADJS_IsValidSoundfile(lvwPreviewFiles.SelectedItems(0).Text) = True Then
                Insert_Sound(SelectedChannel, CurrentPath & lvwPreviewFiles.SelectedItems(0).Text, MainForm.lstSounds.SelectedIndex, True, True)
            End If

        ElseIf TabControl1.SelectedIndex = 1 Then

            If lvwSearchFiles.SelectedItems.Count > 0 AndAlso ADJS_IsValidSoundfile(lvwSearchFiles.SelectedItems(0).Text) = True Then
                Insert_Sound(SelectedChannel, lvwSearchFiles.SelectedItems(0).SubItems(1).Text + "\" + lvwSearchFiles.SelectedItems(0).Text, MainForm.lstSounds.SelectedIndex, True, True)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Uses the same path building as mnuInsertSound_Click, but overwrites the current entry
    ''' through UpdateSoundInChannel instead of inserting.
    ''' </summary>
    Private Sub mnuReplaceSound_Click(sender As Object, e As EventArgs) Handles mnuReplaceSound.Click, ctxReplaceSound.Click

        If TabControl1.SelectedIndex = 0 Then

            If lvwPreviewFiles.SelectedItems.Count > 0 AndAlso ADJS_IsValidSoundfile(lvwPreviewFiles.SelectedItems(0).Text) = True Then
                UpdateSoundInChannel(CurrentPath & lvwPreviewFiles.SelectedItems(0).Text)
            End If

        ElseIf TabControl1.SelectedIndex = 1 Then

            If lvwSearchFiles.SelectedItems.Count > 0 AndAlso ADJS_IsValidSoundfile(lvwSearchFiles.SelectedItems(0).Text) = True Then
                UpdateSoundInChannel(lvwSearchFiles.SelectedItems(0).SubItems(1).Text + "\" + lvwSearchFiles.SelectedItems(0).Text)
            End If

        End If

    End Sub

    ''' <summary>
    ''' On the browse tab with nothing selected, Explorer opens the current folder itself. On the
    ''' search tab with nothing selected, nothing happens.
    ''' </summary>
    Private Sub mnuShowFileInExplorer_Click(sender As Object, e As EventArgs) Handles mnuShowFileInExplorer.Click, ctxShowFileInExplorer.Click

        If TabControl1.SelectedIndex = 0 Then

            If lvwPreviewFiles.SelectedItems.Count > 0 Then
                '  File is selected 
                Shell("explorer.exe /select," & CurrentPath & lvwPreviewFiles.SelectedItems(0).Text, AppWinStyle.NormalFocus)
            Else
                System.Diagnostics.Process.Start("explorer.exe", CurrentPath)
            End If

        ElseIf TabControl1.SelectedIndex = 1 Then

            If lvwSearchFiles.SelectedItems.Count > 0 Then
                Shell("explorer.exe /select," & lvwSearchFiles.SelectedItems(0).SubItems(1).Text + "\" + lvwSearchFiles.SelectedItems(0).Text, AppWinStyle.NormalFocus)
            Else
                '  File is not selected
            End If

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the file list for the current folder through FindNode, which reads this menu's
    ''' checked state, so the filter change shows at once.
    ''' </summary>
    Private Sub mnuShowAudioFilesOnly_Click(sender As Object, e As EventArgs) Handles mnuShowAudioFilesOnly.Click

        ExpandTreeToFolder(CurrentPath)

    End Sub

    Private Sub mnuClose_Click(sender As Object, e As EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    Private Sub ctxShowFolderInExplorer_Click(sender As Object, e As EventArgs) Handles ctxShowFolderInExplorer.Click
        System.Diagnostics.Process.Start("explorer.exe", CurrentPath)
    End Sub

    ''' <summary>
    ''' An empty or missing path returns early and leaves any loaded sound untouched. Otherwise the
    ''' old sound is closed first, and only a return value of 0 from ADJS_LoadSound counts as
    ''' success; on failure the slot is left marked empty.
    ''' </summary>
    Private Sub LoadSoundfileToPreviewChannel(ByVal filepath As String)

        '  If filelist returnes an empty item 
        If filepath = "" Then Exit Sub

        If File.Exists(filepath) = False Then Exit Sub

        '  Unload any existing sound 
        If ADJS_SoundIsLoaded(0) = True Then ADJS_CloseSound(0)

        '  Load Soundfile 
        If ADJS_LoadSound(0, filepath) = 0 Then
            '  Soundfile load OK
            Preset_TempBuffer.LoadedSoundFile(0) = filepath
            ADJS_SoundIsLoaded(0) = True
        Else
            '  Soundfile load failed 
            Preset_TempBuffer.LoadedSoundFile(0) = ""
            ADJS_SoundIsLoaded(0) = False
        End If

        '  Reset playback time display 
        lblPlaybackPosition.Text = "00:00:00:000"

    End Sub

    ''' <summary>
    ''' Overwrites the path at the channel's current PathlistIndex, reloads that entry and rewrites
    ''' the selected row of MainForm.lstSounds. It assumes a main-list row is selected and that this
    ''' row and PathlistIndex refer to the same entry.
    ''' </summary>
    Private Sub UpdateSoundInChannel(ByVal path As String)

        Preset_TempBuffer.ChannelFileList_FilePath(SelectedChannel, Preset_TempBuffer.PathlistIndex(SelectedChannel)) = path
        LoadSound(SelectedChannel, Preset_TempBuffer.ChannelFileList_FilePath(SelectedChannel, Preset_TempBuffer.PathlistIndex(SelectedChannel)), False)

        ' The same display rule as AddSoundsToChannel, so replaced and added rows look alike: the
        ' full path or just the file name.
        If DisplayFullPath = True Then
            MainForm.lstSounds.Items(MainForm.lstSounds.SelectedIndex) = path
        Else
            MainForm.lstSounds.Items(MainForm.lstSounds.SelectedIndex) = ExtractFilename(path, False)
        End If

        With MainForm
            ADJS_ReadSoundInfo(.lvwSoundInfo, SelectedChannel)
        End With

    End Sub

    ''' <summary>
    ''' Appends every selected item that passes ADJS_IsValidSoundfile, skipping folders and other
    ''' files without leaving gaps. The buffer slot is taken as the row count after the Add, so row
    ''' and path stay paired: a list of 4 rows gains row 4 and buffer slot 4.
    ''' </summary>
    Private Sub AddSoundsToChannel()

        If TabControl1.SelectedIndex = 0 Then

            If lvwPreviewFiles.SelectedItems.Count > 0 Then
                For i As Integer = 0 To lvwPreviewFiles.SelectedItems.Count - 1
                    If ADJS_IsValidSoundfile(lvwPreviewFiles.SelectedItems(i).Text) = True Then
                        If DisplayFullPath = True Then
                            MainForm.lstSounds.Items.Add(CurrentPath & lvwPreviewFiles.SelectedItems(i).Text)
                        Else
                            MainForm.lstSounds.Items.Add(ExtractFilename(CurrentPath & lvwPreviewFiles.SelectedItems(i).Text, False))
                        End If
                        Preset_TempBuffer.ChannelFileList_FilePath(SelectedChannel, MainForm.lstSounds.Items.Count - 1) = CurrentPath & lvwPreviewFiles.SelectedItems(i).Text
                    End If
                Next
                ' If the main list had no selection, the first entry (index 0) is loaded, selected
                ' and made the channel's PathlistIndex, so the channel has a current sound after
                ' its first additions.
                If MainForm.lstSounds.SelectedIndex = -1 And MainForm.lstSounds.Items.Count > 0 Then
                    LoadSound(SelectedChannel, Preset_TempBuffer.ChannelFileList_FilePath(SelectedChannel, 0), False)
                    MainForm.lstSounds.SetSelected(0, True)
                    Preset_TempBuffer.PathlistIndex(SelectedChannel) = 0
                End If
            End If

        ElseIf TabControl1.SelectedIndex = 1 Then

            If lvwSearchFiles.SelectedItems.Count > 0 Then
                For i As Integer = 0 To lvwSearchFiles.SelectedItems.Count - 1
                    If ADJS_IsValidSoundfile(lvwSearchFiles.SelectedItems(i).Text) = True Then
                        If DisplayFullPath = True Then
                            MainForm.lstSounds.Items.Add(lvwSearchFiles.SelectedItems(i).SubItems(1).Text + "\" + lvwSearchFiles.SelectedItems(i).Text)
                        Else
                            MainForm.lstSounds.Items.Add(ExtractFilename(lvwSearchFiles.SelectedItems(i).SubItems(1).Text + "\" + lvwSearchFiles.SelectedItems(i).Text, False))
                        End If
                        Preset_TempBuffer.ChannelFileList_FilePath(SelectedChannel, MainForm.lstSounds.Items.Count - 1) = lvwSearchFiles.SelectedItems(i).SubItems(1).Text + "\" + lvwSearchFiles.SelectedItems(i).Text
                    End If
                Next
                If MainForm.lstSounds.SelectedIndex = -1 And MainForm.lstSounds.Items.Count > 0 Then
                    LoadSound(SelectedChannel, Preset_TempBuffer.ChannelFileList_FilePath(SelectedChannel, 0), False)
                    MainForm.lstSounds.SetSelected(0, True)
                    Preset_TempBuffer.PathlistIndex(SelectedChannel) = 0
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Lines the files label up with the start of the right pane. For example, Left 0,
    ''' SplitterDistance 250 and SplitterWidth 4 put the label at 254. Layout errors are ignored.
    ''' </summary>
    Private Sub ResizeElements()
        Try
            If lvwPreviewFiles.Columns.Count > 0 Then lblFiles.Left = splFolderFiles.Left + splFolderFiles.SplitterDistance + splFolderFiles.SplitterWidth
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Uses the first selected item of the active tab, so callers must ensure at least one is
    ''' selected; SelectedItems(0) throws otherwise. A valid sound is loaded into slot 0 and played
    ''' when Autoplay is checked.
    ''' </summary>
    Private Sub LoadAndPlayFilelistItem()

        If TabControl1.SelectedIndex = 0 Then

            If ADJS_IsValidSoundfile(lvwPreviewFiles.SelectedItems(0).Text) Then
                LoadSoundfileToPreviewChannel(CurrentPath & lvwPreviewFiles.SelectedItems(0).Text)
                If chkAutoplay.Checked = True Then
                    rbtnPlay_MouseDown(Nothing, Nothing)
                    rbtnPlay.Checked = True
                End If
                ADJS_ReadSoundInfo(lvwSoundInfo, 0)
            Else
                '  No soundfile selected 
                If ADJS_SoundIsLoaded(0) = True Then
                    ADJS_CloseSound(0)
                    Preset_TempBuffer.LoadedSoundFile(0) = ""
                    ADJS_SoundIsLoaded(0) = False
                    tmrPlaybackPosition.Enabled = False
                End If
            End If

        ElseIf TabControl1.SelectedIndex = 1 Then

            If ADJS_IsValidSoundfile(lvwSearchFiles.SelectedItems(0).Text) = True Then
                LoadSoundfileToPreviewChannel(lvwSearchFiles.SelectedItems(0).SubItems(1).Text + "\" + lvwSearchFiles.SelectedItems(0).Text)
                If chkAutoplay.Checked = True Then
                    rbtnPlay_MouseDown(Nothing, Nothing)
                    rbtnPlay.Checked = True
                End If
            Else
                '  No soundfile selected 
                If ADJS_SoundIsLoaded(0) = True Then
                    ADJS_CloseSound(0)
                    Preset_TempBuffer.LoadedSoundFile(0) = ""
                    ADJS_SoundIsLoaded(0) = False
                    tmrPlaybackPosition.Enabled = False
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Resets PreviewFavourites to a single empty element, the "no favourites" marker that
    ''' LoadFavouritesToList and SaveFavouritesToDisk test. When the file exists, it skips the first
    ''' line (the format header written by SaveFavouritesToDisk) and reads each later line into the
    ''' array. Any error jumps to the handler, which closes whichever streams were opened.
    ''' </summary>
    Sub LoadFavouritesFromDisk()

        SystemMessages.AddSystemMessage("Loading Sound/Preview Favourites from disk...", "System")

        On Error GoTo errorhandler
        '-------------------------
        ReDim Preserve PreviewFavourites(0)
        PreviewFavourites(0) = ""

        If UsersMyDocumentsFolder = "" Then Exit Sub

        Dim strFavouritesFile As String = UsersMyDocumentsFolder & "\" & "Preview Favourites.txt"
        Dim fsFavourites As System.IO.FileStream
        Dim srFavourites As System.IO.StreamReader

        If My.Computer.FileSystem.FileExists(strFavouritesFile) = False Then Exit Sub

        fsFavourites = New System.IO.FileStream(strFavouritesFile, IO.FileMode.OpenOrCreate)
        srFavourites = New System.IO.StreamReader(fsFavourites)
        Dim c As Integer = 0

        '  Read fileformat idendifier
        srFavourites.ReadLine()

        '  Read favourites 
        Do While srFavourites.EndOfStream = False
            ' The array grows by one for each line read. A header followed by 3 lines fills
            ' indices 0 to 2. A header alone leaves the single empty marker, and a blank first
            ' favourite line also reads as "no favourites" later.
            ReDim Preserve PreviewFavourites(c)
            PreviewFavourites(c) = srFavourites.ReadLine
            c += 1
        Loop

errorhandler:
        If srFavourites IsNot Nothing Then srFavourites.Close()
        If fsFavourites IsNot Nothing Then fsFavourites.Close()

    End Sub

    ''' <summary>
    ''' Any existing file is deleted before the empty-buffer test, so an empty buffer leaves no
    ''' file, which LoadFavouritesFromDisk then reads as no favourites. Otherwise the header line is
    ''' written, then one line per entry.
    ''' </summary>
    Sub SaveFavouritesToDisk()

        SystemMessages.AddSystemMessage("Saving Sound/Preview Favourites from disk...", "System")

        On Error GoTo errorhandler
        '-------------------------
        Dim strFavouritesFile As String = UsersMyDocumentsFolder & "\" & "Preview Favourites.txt"
        Dim fsFavourites As System.IO.FileStream
        Dim swFavourites As System.IO.StreamWriter

        If UsersMyDocumentsFolder = "" Then Exit Sub

        If My.Computer.FileSystem.FileExists(strFavouritesFile) = True Then
            My.Computer.FileSystem.DeleteFile(strFavouritesFile)
        End If

        If PreviewFavourites(0) = "" Then Exit Sub

        fsFavourites = New System.IO.FileStream(strFavouritesFile, IO.FileMode.OpenOrCreate)
        swFavourites = New System.IO.StreamWriter(fsFavourites)

        '  Write fileformat idendifier 
        swFavourites.WriteLine("{Teatro Sound Preview Favourites Fileformat 1.0}")

        '  Write favourites 
        For i As Integer = 0 To PreviewFavourites.Count - 1
            swFavourites.WriteLine(PreviewFavourites(i))
        Next

errorhandler:
        If swFavourites IsNot Nothing Then swFavourites.Close()
        If fsFavourites IsNot Nothing Then fsFavourites.Close()

    End Sub

    ''' <summary>
    ''' Appends without clearing lstFavourites, so it is meant to run once, as Load does. The empty
    ''' marker adds nothing.
    ''' </summary>
    Private Sub LoadFavouritesToList()

        If PreviewFavourites(0) = "" Then Exit Sub

        For i As Integer = 0 To PreviewFavourites.Count - 1
            lstFavourites.Items.Add(PreviewFavourites(i))
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the buffer to exactly the list's length. ReDim Preserve to i each step keeps the
    ''' earlier entries and cuts off any extras: a 5-element buffer saved from 2 entries ends with
    ''' indices 0 and 1. An empty list stores the single empty marker.
    ''' </summary>
    Private Sub SaveFavouritesToBuffer()

        If lstFavourites.Items.Count = 0 Then
            ReDim Preserve PreviewFavourites(0)
            PreviewFavourites(0) = ""
            Exit Sub
        End If

        For i As Integer = 0 To lstFavourites.Items.Count - 1
            ReDim Preserve PreviewFavourites(i)
            PreviewFavourites(i) = lstFavourites.Items(i)
        Next

    End Sub

    ''' <summary>
    ''' Opens the clicked favourite in the tree and file list, then sets CurrentPath from it through
    ''' ReturnProperPath so later joins with file names work. An empty list returns early.
    ''' </summary>
    Private Sub lstFavourites_MouseClick(sender As Object, e As MouseEventArgs) Handles lstFavourites.MouseClick

        If lstFavourites.Items.Count = 0 Then Exit Sub
        ExpandTreeToFolder(lstFavourites.SelectedItem)
        CurrentPath = ReturnProperPath(lstFavourites.SelectedItem)

    End Sub

    ''' <summary>
    ''' Takes the node's Name as the directory path. The list is rebuilt with folders first, then
    ''' files: files that pass ADJS_IsValidSoundfile appear as audio, and others appear only when
    ''' the filter is off and they are not hidden. FindNode fills the same list with its own fixed
    ''' extension list instead of this check.
    ''' </summary>
    Private Sub ExplorerTree1_NodeMouseClick(sender As Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles ExplorerTree1.NodeMouseClick

        Me.Cursor = Cursors.WaitCursor
        lvwPreviewFiles.BeginUpdate()
        lvwPreviewFiles.Items.Clear()

        Try

            Dim tnCurrentNode As TreeNode = e.Node
            Dim di As New DirectoryInfo(tnCurrentNode.Name)
            Dim dirs As DirectoryInfo()
            Dim files As FileInfo()

            CurrentPath = ReturnProperPath(di.FullName)

            dirs = di.GetDirectories()
            For Each dir As DirectoryInfo In dirs
                Dim lviFolder As New ListViewItem(dir.Name, "folder_closed")
                lvwPreviewFiles.Items.Add(lviFolder)
            Next

            files = di.GetFiles()
            For Each file As FileInfo In files
                If ADJS_IsValidSoundfile(file.Name) = True Then
                    Dim lviFile As New ListViewItem(file.Name, "audio")
                    lvwPreviewFiles.Items.Add(lviFile)
                Else
                    If mnuShowAudioFilesOnly.Checked = False Then
                        If (file.Attributes And FileAttributes.Hidden) <> FileAttributes.Hidden Then
                            Dim lviFile As New ListViewItem(file.Name, "file")
                            lvwPreviewFiles.Items.Add(lviFile)
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            ' An error such as a denied directory read is shown, and the rows added before it
            ' stay. BeginUpdate and EndUpdate sit outside the Try, so they always run as a pair.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        lvwPreviewFiles.EndUpdate()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Walks every prefix up to each separator, a "\" taken as the system's one. "D:\Sounds\Rain\"
    ''' calls FindNode with "D:", "D:\Sounds", "D:\Sounds\Rain" and finally the whole string. A
    ''' match depends on node Name values equal to these prefixes.
    ''' </summary>
    Private Sub ExpandTreeToFolder(ByVal path As String)

        Dim CurrentOpenPath As String = ""
        Dim SearchIndex As Integer = 0
        ' From 1, so that a leading separator ("/home") gives no empty prefix, which would match
        ' the blank placeholder nodes.
        Dim StartIndex As Integer = 1

        If path = "" Then Exit Sub
        ' On Windows the separator is already "\", so this leaves the path unchanged.
        path = path.Replace("\"c, IO.Path.DirectorySeparatorChar)

        Do While True

            SearchIndex = path.IndexOf(IO.Path.DirectorySeparatorChar, StartIndex)
            If SearchIndex = -1 Then
                FindNode(path, ExplorerTree1.Nodes)
                Exit Do
            Else
                CurrentOpenPath = path.Substring(0, SearchIndex)
                FindNode(CurrentOpenPath, ExplorerTree1.Nodes)
                ' Moves past the separator just found, so the next IndexOf finds the following
                ' one. For "D:\A", the first pass gives "D:", the second finds none and passes
                ' "D:\A" whole.
                StartIndex = SearchIndex + 1
            End If

        Loop

    End Sub

    ''' <summary>
    ''' Depth-first walk of the whole tree. Every node whose Name equals SearchText is selected,
    ''' expanded, scrolled into view, and its folder listed; if several nodes match, the last one
    ''' visited wins. Directory errors are shown in a message box.
    ''' </summary>
    Sub FindNode(ByVal SearchText As String, ByVal Nodes As TreeNodeCollection)

        For Each node As TreeNode In Nodes
            If node.Name = SearchText Then
                ExplorerTree1.SelectedNode = node
                ExplorerTree1.SelectedNode.Expand()
                ExplorerTree1.SelectedNode.EnsureVisible()

                lvwPreviewFiles.BeginUpdate()
                lvwPreviewFiles.Items.Clear()

                Try

                    Dim tnCurrentNode As TreeNode = ExplorerTree1.SelectedNode
                    Dim di As New DirectoryInfo(tnCurrentNode.Name)
                    Dim dirs As DirectoryInfo()
                    Dim files As FileInfo()
                    dirs = di.GetDirectories()
                    For Each dir As DirectoryInfo In dirs
                        Dim lviFolder As New ListViewItem(dir.Name, "folder_closed")
                        lvwPreviewFiles.Items.Add(lviFolder)
                    Next

                    files = di.GetFiles()
                    For Each file As FileInfo In files
                        ' The extension is the text after the last dot, lowercased: "track.MP3"
                        ' gives "mp3". A name with no dot gives LastIndexOf -1, so the whole name
                        ' is used: "README" gives "readme".
                        Dim strExtension As String = LCase(file.Name.Substring(file.Name.LastIndexOf("."c) + 1))
                        Select Case strExtension
                            Case "mp3", "mp2", "wav", "ogg", "aiff", "aif", "wma", "wmv", "mp4", "flac", "aac", "ac3", "wv", "it", "xm", "s3m", "mod", "mtm", "mo3", "asx", "asf", "m4a", "cda"
                                Dim lviFile As New ListViewItem(file.Name, "audio")
                                lvwPreviewFiles.Items.Add(lviFile)
                            Case Else
                                If mnuShowAudioFilesOnly.Checked = False Then
                                    If (file.Attributes And FileAttributes.Hidden) <> FileAttributes.Hidden Then
                                        Dim lviFile As New ListViewItem(file.Name, "file")
                                        lvwPreviewFiles.Items.Add(lviFile)
                                    End If
                                End If
                        End Select
                    Next

                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

                lvwPreviewFiles.EndUpdate()

            End If
            ' Recursion runs for every node, matched or not, so each call visits the entire tree
            ' below the given collection.
            FindNode(SearchText, node.Nodes)
        Next

    End Sub

    ''' <summary>
    ''' Only a left click with exactly one selected item previews it. Multi-selections are kept for
    ''' adding without loading anything.
    ''' </summary>
    Private Sub lvwPreviewFiles_MouseClick(sender As Object, e As MouseEventArgs) Handles lvwPreviewFiles.MouseClick

        If e.Button = MouseButtons.Left Then
            If lvwPreviewFiles.SelectedItems.Count = 1 Then LoadAndPlayFilelistItem()
        End If

    End Sub

    ''' <summary>
    ''' Requires a selected item. A folder extends CurrentPath by its name plus "\" and opens it
    ''' through ExpandTreeToFolder. An audio item adds the selection to the channel. A plain file
    ''' does nothing.
    ''' </summary>
    Private Sub lvwPreviewFiles_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lvwPreviewFiles.MouseDoubleClick

        Select Case lvwPreviewFiles.SelectedItems(0).ImageKey

            Case "folder_closed"
                CurrentPath &= lvwPreviewFiles.SelectedItems(0).Text & "\"
                ExpandTreeToFolder(CurrentPath)

            Case "audio"
                AddSoundsToChannel()

        End Select

    End Sub

    Private Sub splParent_SizeChanged(sender As Object, e As EventArgs) Handles splFolderFiles.SizeChanged
        ResizeElements()
    End Sub

    Private Sub splParent_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles splFolderFiles.SplitterMoved
        ResizeElements()
    End Sub

    ''' <summary>
    ''' When the channel stops on its own, the label resets, the timer turns off and Stop is
    ''' checked. Pause disables the timer first, so a paused channel never reaches this branch.
    ''' </summary>
    Private Sub tmrPlaybackPosition_Tick(sender As Object, e As EventArgs) Handles tmrPlaybackPosition.Tick

        If ADJS_ChannelIsPlaying(0) = True Then
            lblPlaybackPosition.Text = ADJS_GetPlaybackPositionString(0, True, True)
        Else
            lblPlaybackPosition.Text = "00:00:00:000"
            tmrPlaybackPosition.Enabled = False
            rbtnStop.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' The audio-only filter affects only the browse list, so it is disabled on the search tab.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged

        If TabControl1.SelectedIndex = 0 Then
            mnuShowAudioFilesOnly.Enabled = True
        ElseIf TabControl1.SelectedIndex = 1 Then
            mnuShowAudioFilesOnly.Enabled = False
        End If

    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        txtSearchPattern.ResetText()
        stbProgress.Value = 0
        lvwSearchFiles.Items.Clear()
        txtSearchPattern.Focus()
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Search()

    End Sub

    ''' <summary>
    ''' Resets the folders box to its "All folders" entry at index 0. For a specific drive (entry i
    ''' maps to drive i-1), its root's top-level directories are added as full paths, which GetFiles
    ''' later searches recursively. An unreadable drive, such as an empty removable one, jumps to
    ''' the handler.
    ''' </summary>
    Private Sub cmbDrives_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDrives.SelectedIndexChanged

        Dim currentDrive As String = cmbDrives.SelectedItem

        On Error GoTo errorhandler
        '-------------------------
        cmbFolders.Items.Clear()
        If UILanguage = "english" Then
            cmbFolders.Items.Add("All folders")
        Else
            cmbFolders.Items.Add("Alle Ordner")
        End If
        cmbFolders.SelectedIndex = 0
        cmbFolders.Refresh()

        If cmbDrives.SelectedIndex > 0 Then
            cmbFolders.BeginUpdate()
            For Each folder In My.Computer.FileSystem.GetDirectories(My.Computer.FileSystem.Drives(cmbDrives.SelectedIndex - 1).Name)
                cmbFolders.Items.Add(folder)
            Next
            cmbFolders.EndUpdate()
        End If
        Exit Sub

errorhandler:
        ' EndUpdate runs only for a specific drive, the only case in which BeginUpdate can have
        ' been called.
        If cmbDrives.SelectedIndex > 0 Then cmbFolders.EndUpdate()
    End Sub

    Private Sub lvwSearchFileList_MouseClick(sender As Object, e As MouseEventArgs) Handles lvwSearchFiles.MouseClick

        If e.Button = MouseButtons.Left Then LoadAndPlayFilelistItem()

    End Sub

    Private Sub lvwSearchFiles_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lvwSearchFiles.MouseDoubleClick

        AddSoundsToChannel()

    End Sub

    ''' <summary>
    ''' Search clears this sorter before filling, so new results keep search order until a header is
    ''' clicked.
    ''' </summary>
    Private Sub lvwSearchFileList_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvwSearchFiles.ColumnClick

        lvwSearchFiles.ListViewItemSorter = New ListViewItemComparer(e.Column)

    End Sub

    ''' <summary>
    ''' Disables the controls, clears old results, gathers paths for the chosen drive or drives,
    ''' then builds one row per path. It leaves through one of three tails: finished, cancelled
    ''' (which falls through into finished), or the error handler. Each tail restores the cursor,
    ''' the progress bar, SearchInProgress and the controls.
    ''' </summary>
    Private Sub Search()

        On Error GoTo ErrorHandler
        '-------------------------
        SearchInProgress = True
        StopSearch = False

        Cursor = Cursors.WaitCursor

        '  Set all elements to disabled 
        DisableAllElements()

        '  Prepare listview
        lvwSearchFiles.ListViewItemSorter = Nothing
        lvwSearchFiles.Items.Clear()
        SearchResults.Clear()
        lvwSearchFiles.Refresh()

        '  Load the searchpattern 
        Dim searchpattern(0) As String
        ' The trimmed pattern is passed to FindInFiles as the single file-name wildcard, such as
        ' "*rain*.wav".
        searchpattern(0) = txtSearchPattern.Text.Trim()

        '  Search in all or just a selected drive 
        Dim currentDrive As String
        Dim currentFile As FileInfo

        '  Flush Windows Form event queue and check for events
        Application.DoEvents()

        ' Index 0 is "All Drives": each drive is searched in turn, with a cancel check before each
        ' drive.
        If cmbDrives.SelectedIndex = 0 Then

            Dim serverDrives As ReadOnlyCollection(Of DriveInfo)
            serverDrives = My.Computer.FileSystem.Drives

            For Each drv As DriveInfo In serverDrives

                currentDrive = drv.Name
                If StopSearch = True Then GoTo SearchCancelled
                GetFiles(currentDrive, searchpattern)

            Next

        Else

            ' Entry i is drive i-1, whose root ("C:\", "/") is searched.
            currentDrive = My.Computer.FileSystem.Drives(cmbDrives.SelectedIndex - 1).Name
            GetFiles(currentDrive, searchpattern)

        End If

        If StopSearch = True Then GoTo SearchCancelled

        '  Add result to listview
        stbProgress.Value = 0
        stbProgress.Minimum = 0
        ' From here the progress bar counts rows added instead of directories searched.
        stbProgress.Maximum = SearchResults.Count

        If UILanguage = "english" Then
            stbText.Text = "Adding " & CStr(SearchResults.Count) & " files to list..."
        Else
            stbText.Text = "Füge " & CStr(SearchResults.Count) & " Dateien der Liste hinzu..."
        End If

        stbStatus.Refresh()

        '  Fill Listview 
        lvwSearchFiles.BeginUpdate()

        For i As Long = 0 To SearchResults.Count - 1

            ' A FileInfo is made per path for its size and creation time. The folder column holds
            ' DirectoryName, which other handlers join with "\" and the name.
            currentFile = New FileInfo(SearchResults.Item(i))

            With currentFile
                Dim lvwitem As ListViewItem
                lvwitem = lvwSearchFiles.Items.Add(currentFile.Name)
                lvwitem.SubItems.Add(currentFile.DirectoryName)
                ' Sizes below 1 MiB show in whole KB and larger ones in MB with one decimal:
                ' 524,288 bytes gives "512KB", and 3,145,728 gives "3.0MB".
                If .Length < 1048576 Then
                    lvwitem.SubItems.Add((.Length / 1024).ToString("0") + "KB")
                Else
                    lvwitem.SubItems.Add((.Length / 1048576).ToString("0.0") + "MB")
                End If
                lvwitem.SubItems.Add(currentFile.CreationTime.ToString)
            End With

            ' Pumping events on each row lets Escape cancel while the list is filling as well.
            Application.DoEvents()
            If StopSearch = True Then GoTo SearchCancelled
            stbProgress.Value += 1
            stbStatus.Refresh()

        Next

        If SearchResults.Count = 0 Then

            If UILanguage = "english" Then
                stbText.Text = "No files found!"
            Else
                stbText.Text = "Keine Dateien gefunden!"
            End If

        Else

            If UILanguage = "english" Then
                stbText.Text = CStr(SearchResults.Count) & " files found."
            Else
                stbText.Text = CStr(SearchResults.Count) & " Dateien gefunden."
            End If

        End If

        GoTo SearchFinished

SearchCancelled:

        ' A cancel throws away every row added so far, so a cancelled search never shows partial
        ' results.
        lvwSearchFiles.Items.Clear()
        lvwSearchFiles.Refresh()

        If UILanguage = "english" Then
            stbText.Text = "Search cancelled!"
        Else
            stbText.Text = "Suche abgebrochen!"
        End If

SearchFinished:

        lvwSearchFiles.EndUpdate()
        lvwSearchFiles.Refresh()
        Cursor = Cursors.Default
        stbProgress.Value = 0
        stbStatus.Refresh()
        SearchInProgress = False
        EnableAllElements()

        Exit Sub

' GetFiles has no handler of its own, so an exception there, for example from FindInFiles on a
' locked folder, ends up here and ends the whole search. Paths gathered but not yet listed are not
' shown.
ErrorHandler:

        lvwSearchFiles.EndUpdate()
        lvwSearchFiles.Refresh()
        Cursor = Cursors.Default
        stbProgress.Value = 0
        stbStatus.Refresh()
        SearchInProgress = False
        EnableAllElements()

        If UILanguage = "english" Then
            MessageBox.Show("There was an error during the search!" & vbCrLf & "Possible reasons could be:" & vbCrLf & "- Invalid characters in a folder or file name." & vbCrLf & "- Folders, files or drives which are access locked by Windows.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Während der Suche trat ein Fehler auf!" & vbCrLf & "Mögliche Gründe können sein:" & vbCrLf & "- Unerlaubte Zeichen in einem Ordner- oder Dateinamen." & vbCrLf & "- Ordner, Dateien oder Laufwerke, deren Zugriff von Windows gesperrt ist.", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' With "All folders", it first searches the files at the drive root only, then each top-level
    ''' directory with all its subdirectories, stepping the progress bar once per directory and
    ''' checking for cancel after each one. With a specific folder, that folder is searched in one
    ''' recursive call with no cancel check, and drivename is not used.
    ''' </summary>
    Private Sub GetFiles(drivename As String, searchpattern() As String)

        '  Seach in current drive 
        If cmbFolders.SelectedIndex = 0 Then

            '  Show current search info 
            If UILanguage = "english" Then
                stbText.Text = "Searching in Drive: " + drivename + " [Cancel with 'Esc' key]"
            Else
                stbText.Text = "Suche in Laufwerk: " + drivename + " [Abbruch mit 'Esc' Taste]"
            End If

            stbStatus.Refresh()

            SearchResults.AddRange(My.Computer.FileSystem.FindInFiles(drivename, "", False, FileIO.SearchOption.SearchTopLevelOnly, searchpattern))

            '  Flush Windows Form event queue and check for events
            Application.DoEvents()

            '  Term search if requested 
            If StopSearch = True Then Exit Sub

        End If

        stbProgress.Minimum = 0
        stbProgress.Value = 0

        '  Seach in all subfolders of current drive 
        If cmbFolders.SelectedIndex = 0 Then

            ' The directory list is read twice, once for the count and again for the loop, so it
            ' takes two passes over the drive root.
            stbProgress.Maximum = My.Computer.FileSystem.GetDirectories(drivename).Count

            For Each folder In My.Computer.FileSystem.GetDirectories(drivename)

                stbProgress.Value += 1

                '  Show current search info 
                If UILanguage = "english" Then
                    stbText.Text = "Searching in Directory: " + folder + " [Cancel with 'Esc' key]"
                Else
                    stbText.Text = "Suche in Verzeichnis: " + folder + " [Abbruch mit 'Esc' Taste]"
                End If

                stbStatus.Refresh()

                SearchResults.AddRange(My.Computer.FileSystem.FindInFiles(folder, "", False, FileIO.SearchOption.SearchAllSubDirectories, searchpattern))

                '  Flush Windows Form event queue and check for events
                Application.DoEvents()

                '  Term search if requested 
                If StopSearch = True Then Exit Sub

            Next

        Else

            '  Search in all subfoders of selected folder 
            stbProgress.Maximum = 1
            stbProgress.Value = 1

            '  Show current search info 
            If UILanguage = "english" Then
                stbText.Text = "Searching in Directory: " + cmbFolders.SelectedItem.ToString + " [Cancel with 'Esc' key]"
            Else
                stbText.Text = "Suche in Verzeichnis: " + cmbFolders.SelectedItem.ToString + " [Abbruch mit 'Esc' Taste]"
            End If

            stbStatus.Refresh()

            SearchResults.AddRange(My.Computer.FileSystem.FindInFiles(cmbFolders.SelectedItem.ToString, "", False, FileIO.SearchOption.SearchAllSubDirectories, searchpattern))

        End If

    End Sub

    ''' <summary>
    ''' Turns off everything that could start another search, change the drive or folder, or drive
    ''' playback. The Escape key still works because key handling is done at the form level.
    ''' </summary>
    Private Sub DisableAllElements()
        btnSearch.Enabled = False
        btnClear.Enabled = False
        grpPlayButtons.Enabled = False
        MenuStrip1.Enabled = False
        cmbDrives.Enabled = False
        cmbFolders.Enabled = False
    End Sub

    ''' <summary>
    ''' Reverses DisableAllElements; every Search exit path calls it.
    ''' </summary>
    Private Sub EnableAllElements()
        btnSearch.Enabled = True
        btnClear.Enabled = True
        grpPlayButtons.Enabled = True
        MenuStrip1.Enabled = True
        cmbDrives.Enabled = True
        cmbFolders.Enabled = True
    End Sub

End Class
