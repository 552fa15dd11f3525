' Handles the audio editor form's commands for playback, range markers, files, clipboard edits,
' effects, zoom and selection, mostly as mouse and menu event handlers that act on the shared ASE
' editor object and its waveform analyzer. Form-level flags carry state between handlers:
' ASE_SoundIsLoaded, ASE_SoundMustBeSaved, ASE_WaveRedrawRequired and
' ASE_LoadingTempSoundfileRequired. Most edit handlers follow the same order: check that a sound
' is loaded, read the analyzer's selection, call CheckDisplayRange, then change the waveform. They
' do not redraw themselves; they set the redraw and temp-file flags and an English and German task
' message. User-facing text is English when UILanguage is "english" and German otherwise.
#Region "Imports"

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security
Imports System.Security.Permissions
Imports System.Drawing.Imaging
Imports System.Net.TransportType
Imports Syncfusion.Windows.Forms.Tools
Imports C1.C1Zip
Imports Syncfusion.XlsIO
Imports Syncfusion.Pdf
Imports Syncfusion.Pdf.Parsing
Imports Syncfusion.Pdf.Graphics
Imports Syncfusion.Pdf.Lists
Imports Syncfusion.XlsIO.Implementation.XmlSerialization
Imports C1.Win.C1Sizer.Design
Imports System.Drawing.Text
Imports System.Threading.Tasks

#End Region

Partial Public Class AudioEditor
    Inherits System.Windows.Forms.Form

#Region "Playback - Recording"

    ''' <summary>
    ''' Toggles playback of the selected channel around the range end. If the channel is playing, it
    ''' stops. Otherwise playback starts and jumps to 1000 position units before RangeEnd, so the
    ''' lead-in to the end marker is heard. Example: RangeEnd 5000 starts playback at 4000. RangeEnd
    ''' 600 gives -400, which Math.Max raises to 0 before the CUInt conversion, so the unsigned cast
    ''' never receives a negative value.
    ''' </summary>
    Private Sub btnPlayfromRangeEnd_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPlayfromRangeEnd.MouseDown
        ' Without a loaded sound there is nothing to play or stop, so the handler returns at once.
        If Not ASE_SoundIsLoaded Then Exit Sub

        If ADJS_ChannelIsPlaying(SelectedAudioEditorChannel) Then
            ' Stopping also switches off the waveform cursor timer, and the radio buttons are set
            ' to match the stopped state.
            Audio.StopSound_Chain(SelectedAudioEditorChannel, Audio.ClickFix)
            rbtnStop.Checked = True
            tmrWaveformCursor.Enabled = False
        Else
            ' The chain is started first and then repositioned; after that the cursor timer is
            ' enabled again.
            Audio.PlaySound_Chain(SelectedAudioEditorChannel)
            rbtnPlay.Checked = True
            ADJS_SetPlaybackPosition(SelectedAudioEditorChannel, CUInt(Math.Max(0, Preset_TempBuffer.RangeEnd(SelectedAudioEditorChannel) - 1000)), 0)
            ' Moves the analyzer's playback cursor graphic to the lead-in point, so the display
            ' shows where playback now runs from.
            ASE.DisplayWaveformAnalyzer.GraphicItemHorzPositionSet(UID_PlaybackCursor, Preset_TempBuffer.RangeEnd(SelectedAudioEditorChannel) - 1000, 0)
            tmrWaveformCursor.Enabled = True
        End If
    End Sub

#End Region

#Region "Import from soundfile"

#Region "Select channel"

#End Region

#End Region

#Region "Range"

#Region "Capture range start or end position"

    ''' <summary>
    ''' Sets the range start from the selection start if the analyzer has a selection, otherwise
    ''' from the latest playback position. A value is refused if it leaves less than 1000 units
    ''' before the end it is checked against. On success, ChangeRangeStart applies the value and a
    ''' status message confirms it. On refusal, control jumps to the label that shows the error
    ''' instead.
    ''' </summary>
    Private Sub btnRangeStartCapture_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeStartCapture.MouseDown
        Dim RangeStart As Integer
        Dim RangeEnd As Integer
        Dim SelectionAvailable As Boolean = False
        Dim LatestPlaybackPosition As Integer = ASE_LatestPlaybackPosition

        ' GetSelection fills all three ByRef locals. RangeStart and RangeEnd count only when
        ' SelectionAvailable comes back True.
        ASE.DisplayWaveformAnalyzer.GetSelection(SelectionAvailable, RangeStart, RangeEnd)

        If SelectionAvailable Then
            ' With a selection, the limit is the selection's own end, not the stored range end.
            ' Example: a selection from 2000 to 2500 is refused because 2000 > 1500. A selection
            ' from 2000 to 3000 passes and sets the start to 2000.
            If RangeStart <= RangeEnd - 1000 Then
                ChangeRangeStart(RangeStart)
            Else
                GoTo GotoRangeStartBehind
            End If
        Else
            ' Without a selection, the selected channel's stored RangeEnd is the limit. Example:
            ' with RangeEnd 8000, any playback position up to 7000 is accepted.
            If LatestPlaybackPosition <= Preset_TempBuffer.RangeEnd(SelectedAudioEditorChannel) - 1000 Then
                ChangeRangeStart(LatestPlaybackPosition)
            Else
                GoTo GotoRangeStartBehind
            End If
        End If

        If UILanguage = "english" Then
            stbStatus.Text = "Range start position set!"
        Else
            stbStatus.Text = "Bereichsanfang gesetzt!"
        End If

        ' Exit Sub keeps the success path from falling through into the error message under the
        ' label.
        Exit Sub

GotoRangeStartBehind:

        If UILanguage = "english" Then
            stbStatus.Text = "The range start position can not be set behind the range end position!"
        Else
            stbStatus.Text = "Der Bereichsanfang kann nicht hinter dem Bereichsende liegen!"
        End If
    End Sub

    ''' <summary>
    ''' Mirror image of the range start capture. It takes the selection end, or the latest playback
    ''' position, as the new range end. The new end must lie at least 1000 units after the start it
    ''' is compared with; otherwise the error label is reached.
    ''' </summary>
    Private Sub btnRangeEndCapture_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeEndCapture.MouseDown
        Dim RangeStart As Integer = Nothing
        Dim RangeEnd As Integer = Nothing
        Dim SelectionAvailable As Boolean = False
        Dim LatestPlaybackPosition As Integer = ASE_LatestPlaybackPosition

        ASE.DisplayWaveformAnalyzer.GetSelection(SelectionAvailable, RangeStart, RangeEnd)

        If SelectionAvailable Then
            ' Example: a selection from 4000 to 4800 is refused because 4800 < 5000. A selection
            ' from 4000 to 5200 sets the end to 5200.
            If RangeEnd >= RangeStart + 1000 Then
                ChangeRangeEnd(RangeEnd)
            Else
                GoTo GotoRangeEndBeforeRangeStart
            End If
        Else
            ' Without a selection, the playback position must be at least 1000 past the channel's
            ' stored RangeStart. Example: RangeStart 3000 needs a position of 4000 or later.
            If LatestPlaybackPosition >= Preset_TempBuffer.RangeStart(SelectedAudioEditorChannel) + 1000 Then
                ChangeRangeEnd(LatestPlaybackPosition)
            Else
                GoTo GotoRangeEndBeforeRangeStart
            End If
        End If

        If UILanguage = "english" Then
            stbStatus.Text = "Range end position set!"
        Else
            stbStatus.Text = "Bereichsende gesetzt!"
        End If

        ' Without this exit, the error text after the label would overwrite the success status.
        Exit Sub

GotoRangeEndBeforeRangeStart:

        If UILanguage = "english" Then
            stbStatus.Text = "The range end position can not be set before the range start position!"
        Else
            stbStatus.Text = "Das Bereichsende kann nicht vor dem Bereichsanfang liegen!"
        End If
    End Sub

#End Region

#Region "Play range, loop range, zoom range start or end position "

    ''' <summary>
    ''' Sends the checkbox's range state to three places in the same order: the audio engine, the
    ''' grid writer and T3_Interface, so all three hold the same flag for the selected channel. A
    ''' CheckBox's Click event fires after Checked has toggled, so the new state is what is read
    ''' here.
    ''' </summary>
    Private Sub chkRange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRange.Click
        If chkRange.Checked = True Then
            Audio.SetRange(SelectedAudioEditorChannel, True)
            SfGridWrite.Set_Range(SelectedAudioEditorChannel, True)
            T3_Interface.T3_Set_Range(SelectedAudioEditorChannel, True)
        Else
            Audio.SetRange(SelectedAudioEditorChannel, False)
            SfGridWrite.Set_Range(SelectedAudioEditorChannel, False)
            T3_Interface.T3_Set_Range(SelectedAudioEditorChannel, False)
        End If
    End Sub

    ''' <summary>
    ''' Same three-way update as chkRange_Click, applied to the loop flag of the selected channel.
    ''' </summary>
    Private Sub chkLoop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLoop.Click
        If chkLoop.Checked = True Then
            Audio.SetLoop(SelectedAudioEditorChannel, True)
            SfGridWrite.Set_Loop(SelectedAudioEditorChannel, True)
            T3_Interface.T3_Set_Loop(SelectedAudioEditorChannel, True)
        Else
            Audio.SetLoop(SelectedAudioEditorChannel, False)
            SfGridWrite.Set_Loop(SelectedAudioEditorChannel, False)
            T3_Interface.T3_Set_Loop(SelectedAudioEditorChannel, False)
        End If
    End Sub

    Private Sub chkAutoscroll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAutoscroll.CheckedChanged
        ' The stored flag is the inverse of the checkbox. A checked box means autoscroll is on, so
        ' ASE_AutoscrollDisabled becomes False.
        ASE_AutoscrollDisabled = Not chkAutoscroll.Checked
    End Sub

    ''' <summary>
    ''' The four zoom buttons center the waveform on the selected channel's range start or range
    ''' end. The Boolean chooses zoom in (True) or zoom out (False).
    ''' </summary>
    Private Sub btnRangeStartZoomIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeStartZoomIn.Click
        CenterWaveformAroundPosition(Preset_TempBuffer.RangeStart(SelectedAudioEditorChannel), True)
    End Sub

    Private Sub btnRangeStartZoomOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeStartZoomOut.Click
        CenterWaveformAroundPosition(Preset_TempBuffer.RangeStart(SelectedAudioEditorChannel), False)
    End Sub

    Private Sub btnRangeEndZoomIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeEndZoomIn.Click
        CenterWaveformAroundPosition(Preset_TempBuffer.RangeEnd(SelectedAudioEditorChannel), True)
    End Sub

    Private Sub btnRangeEndZoomOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeEndZoomOut.Click
        CenterWaveformAroundPosition(Preset_TempBuffer.RangeEnd(SelectedAudioEditorChannel), False)
    End Sub

#End Region

    Private Sub tbarVerticalZoom_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbarVerticalZoom.MouseDown
        ' A right click resets the vertical zoom through the menu handler, which also moves the
        ' trackbar back to 100.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            mnuResetVerticalZoom_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub tbarVerticalZoom_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbarVerticalZoom.MouseUp
        RemoveFocus()
    End Sub

    Private Sub tbarVerticalZoom_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbarVerticalZoom.Scroll
        ' The trackbar value is read as a percentage: 100 gives a factor of 1.0 and 250 gives 2.5.
        ' The whole general settings structure is written back to the analyzer, so its other
        ' fields are sent again as they are.
        Dim tmpValue As Single = tbarVerticalZoom.Value

        ASE_WaveAnalyzerGeneralSettings.fVerticalZoomFactor = tmpValue / 100
        ASE.DisplayWaveformAnalyzer.SettingsGeneralSet(ASE_WaveAnalyzerGeneralSettings)
    End Sub

#End Region

#Region "Make range start and range end movable using the arrow keys on mouse hover"

    ''' <summary>
    ''' ASE_MouseFocus holds the name of the range label the pointer is over, "RangeStart" or
    ''' "RangeEnd". Each MouseLeave clears it, so no label stays targeted after the pointer moves
    ''' away.
    ''' </summary>
    Private Sub lblRangeStart_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRangeStart.MouseEnter
        ASE_MouseFocus = "RangeStart"
    End Sub

    Private Sub lblRangeStart_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRangeStart.MouseLeave
        ASE_MouseFocus = ""
    End Sub

    Private Sub lblRangeEnd_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRangeEnd.MouseEnter
        ASE_MouseFocus = "RangeEnd"
    End Sub

    Private Sub lblRangeEnd_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblRangeEnd.MouseLeave
        ASE_MouseFocus = ""
    End Sub

#End Region

#Region "Context menu functions"

    ' Context menu: Uses sound from selected channel
    Private Sub mnuSelectedChannel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFromSelectedChannel.Click
        ' When SoundMustBeSavedWarning returns False, nothing is loaded and the current edited
        ' sound stays. Otherwise the channel's sound is loaded, and its info is read from
        ' SelectedChannel into the editor's list.
        If Not SoundMustBeSavedWarning() Then Exit Sub

        LoadSoundFromSelectedChannel()
        ADJS_ReadSoundInfo(lvwSoundInfo, SelectedChannel)
    End Sub

    ' Context menu: Update audio editor sound for selected channel
    Private Sub mnuUpdateChannel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUpdateSelectedChannel.Click
        ' Writes the editor's sound back into the selected channel.
        If Not ASE_SoundIsLoaded Then
            NoSoundLoadedMessage()
            Exit Sub
        End If

        ' The sound must already be saved because the channel is updated from the file at
        ' ASE_LoadedSoundPath, not from the editor's unsaved data.
        If ASE_SoundMustBeSaved Then
            If UILanguage = "english" Then
                MessageBox.Show("The edited sound must be saved first" & vbCrLf &
                                "before you can use it to update the selected channel!",
                                "Audio Editor", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("Der bearbeitete Sound muss zuerst gespeichert werden," & vbCrLf &
                                "bevor der gewählte Kanal damit aktualisiert werden kann!",
                                "Audio Editor", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        Else
            ' Replaces the file list entry at the channel's current pathlist index with the
            ' editor's loaded path. All following steps reload from that entry.
            Preset_TempBuffer.ChannelFileList_FilePath(SelectedChannel, Preset_TempBuffer.PathlistIndex(SelectedChannel)) = ASE_LoadedSoundPath
            ' Check, if selected channel is hosted by main form
            If Not MainForm.lstSounds.SelectedIndex = -1 Then
                ' Load sound again on main form
                Audio.LoadSound(SelectedChannel, Preset_TempBuffer.ChannelFileList_FilePath(SelectedChannel, Preset_TempBuffer.PathlistIndex(SelectedChannel)), False)
                ' Replace soundname on main form
                If DisplayFullPath Then
                    ' The main form's selected list entry shows either the full path or only the
                    ' file name, depending on DisplayFullPath.
                    MainForm.lstSounds.Items.Item(MainForm.lstSounds.SelectedIndex) = ASE_LoadedSoundPath
                Else
                    MainForm.lstSounds.Items.Item(MainForm.lstSounds.SelectedIndex) = ExtractFilename(ASE_LoadedSoundPath, False)
                End If

                ' The grid always receives only the file name, at the same pathlist index,
                ' whatever DisplayFullPath says.
                SfGridWrite.Set_Soundname_In_Hosted_Soundlist(SelectedChannel, ExtractFilename(ASE_LoadedSoundPath, False), Preset_TempBuffer.PathlistIndex(SelectedChannel))

                ' Read sound info
                ADJS_ReadSoundInfo(lvwSoundInfo, SelectedChannel)
                ' The editor's and the main form's sound info lists are both refreshed, since the
                ' main form hosts this channel.
                ADJS_ReadSoundInfo(MainForm.lvwSoundInfo, SelectedChannel)
            Else
                ' Load sound only
                OpenSoundSilent(SelectedChannel, ASE_LoadedSoundPath)
                ' When the main form has no selected list item, the sound is opened silently for
                ' the channel and only the editor's info list is refreshed.
                ADJS_ReadSoundInfo(lvwSoundInfo, SelectedChannel)
            End If
        End If
    End Sub

#End Region

#Region "File functions"

    ' Load sound
    Private Sub mnuLoadSound_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenSound.Click
        ' Uses the same save guard as the other load paths. Sound info is then read for channel 0,
        ' the slot that close and quit also release for the editor's sound.
        If Not SoundMustBeSavedWarning() Then Exit Sub

        LoadSound("")
        ADJS_ReadSoundInfo(lvwSoundInfo, 0)
    End Sub

    ' Save sound
    Private Sub mnuSaveSound_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveSound.Click
        If ASE_SoundIsLoaded = True Then
            ' The save only runs with a loaded sound; Save_Sound_Based_On_Format chooses how the
            ' file is written.
            Save_Sound_Based_On_Format()
        Else
            NoSoundLoadedMessage()
        End If
    End Sub

    ' Save sound as...
    Private Sub mnuSaveSoundAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveSoundAs.Click
        If ASE_SoundIsLoaded Then
            ' Save as opens the export dialog modally and leaves the export to it.
            AudioEditorExport.ShowDialog()
        Else
            NoSoundLoadedMessage()
        End If
    End Sub

    ' Close sound
    Private Sub mnuCloseSound_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCloseSound.Click
        ' Teardown order: release engine slot 0, set the task message, and remove the range
        ' markers. The playback cursor is parked at 0 before the analyzer frees its memory and the
        ' editor closes the sound.
        If Not SoundMustBeSavedWarning() Then Exit Sub

        If ADJS_SoundIsLoaded(0) Then
            ADJS_CloseSound(0)
            ADJS_SoundIsLoaded(0) = False
        End If

        ASE_EditorTaskEnglish = "Sound closed!"
        ASE_EditorTaskDeutsch = "Sound entladen!"

        ' The range marker graphics are removed by UID. The playback cursor graphic is kept and
        ' only moved back to 0.
        ASE.DisplayWaveformAnalyzer.GraphicItemRemove(UID_RangeStart)
        ASE.DisplayWaveformAnalyzer.GraphicItemRemove(UID_RangeEnd)
        ASE.DisplayWaveformAnalyzer.GraphicItemHorzPositionSet(UID_PlaybackCursor, 0, 0)
        ASE.DisplayWaveformAnalyzer.FreeMemory()
        ASE.CloseSound()

        ' Set displayed range positions
        lblRangeStart.Text = "00:00:00:000"
        lblRangeEnd.Text = "00:00:00:000"
        lblPlaybackPosition.Text = "00:00:00:000"
        btnRangeStartZoomIn.ImageIndex = 2
        btnRangeStartZoomOut.ImageIndex = 3
        btnRangeEndZoomIn.ImageIndex = 2
        btnRangeEndZoomOut.ImageIndex = 3

        ' The range controls stay disabled until a new sound is loaded.
        grpRangeStart.Enabled = False
        grpRangeEnd.Enabled = False
        chkRange.Enabled = False

        Me.Text = "Audio Editor"
        ' With both flags cleared, the sound-dependent handlers in this file report that no sound
        ' is loaded.
        ASE_SoundIsLoaded = False
        ASE_SoundMustBeSaved = False

        lvwSoundInfo.Items.Clear()
    End Sub

    ' Close audio editor
    Private Sub mnuQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        ' Quitting releases engine slot 0, if it holds a sound, before the form closes.
        If ADJS_SoundIsLoaded(0) Then
            ADJS_CloseSound(0)
            ADJS_SoundIsLoaded(0) = False
        End If

        Me.Close()
    End Sub

#End Region

#Region "Edit functions"

    Private Sub mnuUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUndoRedo.Click
        ' CheckDisplayRange runs before UndoApply, as it does before the other waveform edits in
        ' this file.
        If ASE.UndoIsAvailable Then
            CheckDisplayRange()
            ASE.UndoApply()
            ' Set redraw required
            ASE_WaveRedrawRequired = True
            ' ASE_LoadingTempSoundfileRequired is set along with the redraw flag. Neither flag is
            ' acted on in this handler.
            ASE_LoadingTempSoundfileRequired = True
            ' Set task performed message
            ASE_EditorTaskEnglish = "Previous waveform state restored!"
            ASE_EditorTaskDeutsch = "Vorigen Zustand der Wellenform wiederhergestellt!"
        Else
            If UILanguage = "english" Then
                MessageBox.Show("No 'Undo/Redo' data available!", _
                                "Audio Editor - Undo/Redo", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("Keine 'Undo/Redo' Daten vorhanden!", _
                                "Audio Editor - Undo/Redo", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub

    ' Cut range
    Private Sub mnuCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCut.Click
        ' Cut needs a selection whose start and end differ; a zero-length selection counts as no
        ' selection.
        Dim Selection As Boolean = False
        Dim SelectionPosStart As Integer = Nothing
        Dim SelectionPosEnd As Integer = Nothing

        If Not ASE_SoundIsLoaded Then
            NoSoundLoadedMessage()
            Exit Sub
        End If

        ASE.DisplayWaveformAnalyzer.GetSelection(Selection, SelectionPosStart, SelectionPosEnd)

        If Selection And Not SelectionPosStart = SelectionPosEnd Then
            CheckDisplayRange()
            ' The copy must come before DeleteRange; in the other order the audio would already be
            ' gone when the clipboard is filled.
            ASE.CopyRangeToClipboard(SelectionPosStart, SelectionPosEnd)
            ASE.DeleteRange(SelectionPosStart, SelectionPosEnd)

            ' Set redraw required
            ASE_WaveRedrawRequired = True
            ASE_LoadingTempSoundfileRequired = True
            ' Set task performed message
            ASE_EditorTaskEnglish = "Range removed and copied to clipboard!"
            ASE_EditorTaskDeutsch = "Bereich wurde entfernt und in die Zwischenablage kopiert!"
        Else
            If UILanguage = "english" Then
                MessageBox.Show("A range must be selected for this function!", _
                                "Audio Editor - Cut range", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("Für diese Funktion muss ein Bereich ausgewählt sein!", _
                                "Audio Editor - Bereich ausschneiden", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub

    ' Copy range
    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        ' Copy leaves the waveform unchanged, so it sets no edit flags or task message and reports
        ' on the status bar instead.
        Dim Selection As Boolean = False
        Dim SelectionPosStart As Integer = Nothing
        Dim SelectionPosEnd As Integer = Nothing

        If Not ASE_SoundIsLoaded Then
            NoSoundLoadedMessage()
            Exit Sub
        End If

        ASE.DisplayWaveformAnalyzer.GetSelection(Selection, SelectionPosStart, SelectionPosEnd)

        If Selection And Not SelectionPosStart = SelectionPosEnd Then
            ASE.CopyRangeToClipboard(SelectionPosStart, SelectionPosEnd)

            If UILanguage = "english" Then
                stbStatus.Text = "Range copied to clipboard!"
            Else
                stbStatus.Text = "Bereich wurde in die Zwischenablage kopiert!"
            End If
        Else
            If UILanguage = "english" Then
                MessageBox.Show("A range must be selected for this function!", _
                                "Audio Editor - Copy range", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("Für diese Funktion muss ein Bereich ausgewählt sein!", _
                                "Audio Editor - Bereich kopieren", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub

    ' Paste range
    Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        ' Paste checks the clipboard first. It then preselects an insert position in the selector
        ' dialog from the selection start, and inserts wherever the dialog's choice points.
        Dim Selection As Boolean = False
        Dim SelectionPosStart As Integer = Nothing
        Dim SelectionPosEnd As Integer = Nothing

        If Not ASE_SoundIsLoaded Then
            NoSoundLoadedMessage()
            Exit Sub
        End If

        ' Only SelectionPosStart is used below; the Selection flag is not checked.
        ASE.DisplayWaveformAnalyzer.GetSelection(Selection, SelectionPosStart, SelectionPosEnd)

        ' Read checker to see, if sound is available in clipboard
        Dim soundAvailable As Boolean = ASE.IsSoundAvailableInClipboard()

        If Not soundAvailable Then
            If UILanguage = "english" Then
                MessageBox.Show("The clipboard is empty!", _
                                "Audio Editor - Paste range", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("Die Zwischenablage enthält keine Daten!", _
                                "Audio Editor - Bereich einfügen", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
            Exit Sub
        End If

        ' Sound is available for pasting

        If soundAvailable = True Then
            ' A start of 0 counts as no chosen position: the sound-start option is preselected and
            ' the selected-position option is disabled. Example: a selection starting at 2500
            ' enables that option and labels it with 2500 converted to a time string.
            If SelectionPosStart > 0 Then
                ' Preselect the selected position as insert position
                AudioEditorInsertSelector.rbtnSelectedPosition.Checked = True
                AudioEditorInsertSelector.rbtnSelectedPosition.Enabled = True
                If UILanguage = "english" Then
                    AudioEditorInsertSelector.rbtnSelectedPosition.Text = "Selected position (" & ADJS_ConvertMSToTimeString(SelectionPosStart, True, True) & ")"
                Else
                    AudioEditorInsertSelector.rbtnSelectedPosition.Text = "Ausgewähle Position (" & ADJS_ConvertMSToTimeString(SelectionPosStart, True, True) & ")"
                End If
            Else
                ' No position selected: preselect the sound start as insert position
                AudioEditorInsertSelector.rbtnSoundStart.Checked = True
                AudioEditorInsertSelector.rbtnSelectedPosition.Enabled = False
                If UILanguage = "english" Then
                    AudioEditorInsertSelector.rbtnSelectedPosition.Text = "Selected position (00:00:00:000)"
                Else
                    AudioEditorInsertSelector.rbtnSelectedPosition.Text = "Ausgewähle Position (00:00:00:000)"
                End If
            End If

            ' Choose insert position
            If AudioEditorInsertSelector.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' After OK, the loading mode is switched and the sound is marked as needing a
                ' save. Only then are the insert position set and the clipboard data loaded.
                CheckDisplayRange()
                ASE.SetLoadingMode(CType(3, AudioSoundEditor.enumLoadingModes))
                ASE_LoadingTempSoundfileRequired = True
                ASE_SoundMustBeSaved = True

                ' ASE_InsertSelectorResult holds the dialog's choice. "End" inserts at the current
                ' sound duration; "Position" inserts at the selection start read before the dialog
                ' opened.
                Select Case ASE_InsertSelectorResult
                    Case "Start"
                        ASE.SetInsertPos(0)
                        ASE_EditorTaskEnglish = ("Sound data copied from clipboard to sound start ")
                        ASE_EditorTaskDeutsch = ("Sounddaten aus Zwischenspeicher eingefügt an den Soundanfang")
                    Case "End"
                        ASE.SetInsertPos(ASE.GetSoundDuration)
                        ASE_EditorTaskEnglish = ("Sound data copied from clipboard to sound end")
                        ASE_EditorTaskDeutsch = ("Sounddaten aus Zwischenspeicher eingefügt an das Soundende")
                    Case "Position"
                        ASE.SetInsertPos(SelectionPosStart)
                        ASE_EditorTaskEnglish = ("Sound data copied from clipboard to position: " & ADJS_ConvertMSToTimeString(SelectionPosStart, True, True))
                        ASE_EditorTaskDeutsch = ("Sounddaten aus Zwischenspeicher eingefügt an Position: " & ADJS_ConvertMSToTimeString(SelectionPosStart, True, True))
                End Select

                ' Paste sound from clipboard
                ASE.LoadSoundFromClipboard()
            End If
        End If
    End Sub

#End Region

#Region "Process menu functions"

    ' Insert silence
    Private Sub mnuInsertSilence_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInsertSilence.Click
        ' Insert silence uses the selection's length as the length of the silence.
        Dim Selection As Boolean = False
        Dim SelectionPosStart As Integer = Nothing
        Dim SelectionPosEnd As Integer = Nothing

        If Not ASE_SoundIsLoaded Then
            NoSoundLoadedMessage()
            Exit Sub
        End If

        ASE.DisplayWaveformAnalyzer.GetSelection(Selection, SelectionPosStart, SelectionPosEnd)

        If Selection And Not SelectionPosStart = SelectionPosEnd Then
            CheckDisplayRange()
            ' Example: a selection from 1000 to 3000 inserts 2000 units of silence at 1000. With a
            ' duration of 10000 and a selection from 8000 to 10000, the 2000 units are inserted at
            ' 10000 instead.
            If SelectionPosEnd = ASE.GetSoundDuration Then
                ' Beim einfügen am Soundende muss die gewählte Position angegeben werden
                ASE.InsertSilence(SelectionPosEnd, SelectionPosEnd - SelectionPosStart)
            Else
                ' Insert silence with length between start and end of selection
                ASE.InsertSilence(SelectionPosStart, SelectionPosEnd - SelectionPosStart)
            End If
            ' Set redraw required
            ASE_WaveRedrawRequired = True
            ASE_LoadingTempSoundfileRequired = True
            ' Set task performed message
            ASE_EditorTaskEnglish = "Silence inserted at position: " & ADJS_ConvertMSToTimeString(SelectionPosStart, True, True)
            ASE_EditorTaskDeutsch = ("Stille eingefügt an Position: " & ADJS_ConvertMSToTimeString(SelectionPosStart, True, True))
        Else
            If UILanguage = "english" Then
                MessageBox.Show("A range must be selected for this function!", _
                                "Audio Editor - Insert silence", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("Für diese Funktion muss ein Bereich ausgewählt sein!", _
                                "Audio Editor - Stille einfügen", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub

    ' Delete selection
    Private Sub mnuDeleteSelection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteSelection.Click
        ' Delete removes the selected range without copying it, unlike cut.
        Dim Selection As Boolean = False
        Dim SelectionPosStart As Integer = Nothing
        Dim SelectionPosEnd As Integer = Nothing

        If Not ASE_SoundIsLoaded Then
            NoSoundLoadedMessage()
            Exit Sub
        End If

        ASE.DisplayWaveformAnalyzer.GetSelection(Selection, SelectionPosStart, SelectionPosEnd)

        If Selection And Not SelectionPosStart = SelectionPosEnd Then
            CheckDisplayRange()
            ASE.DeleteRange(SelectionPosStart, SelectionPosEnd)

            ' Set redraw required
            ASE_WaveRedrawRequired = True
            ASE_LoadingTempSoundfileRequired = True
            ' Set task performed message
            ASE_EditorTaskEnglish = "Range removed from sound!"
            ASE_EditorTaskDeutsch = "Bereich aus dem Sound entfernt!"
        Else
            If UILanguage = "english" Then
                MessageBox.Show("A range must be selected for this function!", _
                                "Audio Editor - Delete selection", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("Für diese Funktion muss ein Bereich ausgewählt sein!", _
                                "Audio Editor - Bereich löschen", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub

    ' Reduce to selection
    Private Sub mnuReduceToSelection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReduceToSelection.Click
        Dim Selection As Boolean = False
        Dim SelectionPosStart As Integer = Nothing
        Dim SelectionPosEnd As Integer = Nothing

        If Not ASE_SoundIsLoaded Then
            NoSoundLoadedMessage()
            Exit Sub
        End If

        ASE.DisplayWaveformAnalyzer.GetSelection(Selection, SelectionPosStart, SelectionPosEnd)

        If Selection And Not SelectionPosStart = SelectionPosEnd Then
            CheckDisplayRange()
            ' ReduceToRange keeps only the selected part of the sound and drops the rest.
            ASE.ReduceToRange(SelectionPosStart, SelectionPosEnd)

            ' Set redraw required
            ASE_WaveRedrawRequired = True
            ASE_LoadingTempSoundfileRequired = True
            ' Set task performed message
            ASE_EditorTaskEnglish = "Sound reduced to selection!"
            ASE_EditorTaskDeutsch = "Sound auf Auswahl reduziert!"
        Else
            If UILanguage = "english" Then
                MessageBox.Show("A range must be selected for this function!", _
                                "Audio Editor - Reduce to selection", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("Für diese Funktion muss ein Bereich ausgewählt sein!", _
                                "Audio Editor - Auf Bereich reduzieren", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub

    ' Amplify range or whole sound, if no range is selected
    Private Sub mnuAmplify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAmplify.Click
        ' The amplification dialog comes first, and the selection is read only after OK.
        ' Cancelling leaves the sound and all flags untouched.
        Dim Selection As Boolean = False
        Dim SelectionPosStart As Integer = Nothing
        Dim SelectionPosEnd As Integer = Nothing

        If Not ASE_SoundIsLoaded Then
            NoSoundLoadedMessage()
            Exit Sub
        End If

        ' Get amplification settings
        If AudioEditorAmplifySelector.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Get selection to check, if the whole sound or only a range must be amplified
            ASE.DisplayWaveformAnalyzer.GetSelection(Selection, SelectionPosStart, SelectionPosEnd)

            ' A non-empty selection limits the gain to that range; otherwise 0 to -1 applies it to
            ' the whole sound. The channel and dB values come from the dialog's result variables.
            If Selection And Not SelectionPosStart = SelectionPosEnd Then
                ' Amplify selection
                ASE.Effects.VolumeFlatLevelApply(SelectionPosStart, SelectionPosEnd, ASE_AmplifySelectorChannelResult, ASE_AmplifySelectorDBResult, CType(1, AudioSoundEditor.enumVolumeScales))
            Else
                ' Amplify whole sound
                ASE.Effects.VolumeFlatLevelApply(0, -1, ASE_AmplifySelectorChannelResult, ASE_AmplifySelectorDBResult, CType(1, AudioSoundEditor.enumVolumeScales))
            End If

            ' Set redraw required
            ASE_WaveRedrawRequired = True
            ASE_LoadingTempSoundfileRequired = True
            ' Set task performed message
            ASE_EditorTaskEnglish = ("Sound amplification " & ASE_AmplifySelectorDBResult & "dB done!")
            ASE_EditorTaskDeutsch = ("Sound Verstärkung " & ASE_AmplifySelectorDBResult & "dB angewendet!")
        End If
    End Sub

    ' Normalize whole sound
    Private Sub mnuNormalize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNormalize.Click
        If Not ASE_SoundIsLoaded Then
            NoSoundLoadedMessage()
            Exit Sub
        End If

        ' Normalization always covers the whole sound, 0 to -1, whatever is selected.
        ASE.Effects.NormalizationSimpleApply(0, -1)

        ' Set redraw required
        ASE_WaveRedrawRequired = True
        ASE_LoadingTempSoundfileRequired = True
        ' Set task performed message
        ASE_EditorTaskEnglish = "Sound normalized!"
        ASE_EditorTaskDeutsch = "Sound normalisiert!"
    End Sub

    ' Remove DC offset
    Private Sub mnuRemoveDCOffset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRemoveDCOffset.Click
        If Not ASE_SoundIsLoaded Then
            NoSoundLoadedMessage()
            Exit Sub
        End If

        ' DC offset removal takes no range arguments and runs on the sound as a whole.
        ASE.Effects.DcOffsetRemovalApply()

        ' Set redraw required
        ASE_WaveRedrawRequired = True
        ASE_LoadingTempSoundfileRequired = True
        ' Set task performed message
        ASE_EditorTaskEnglish = "Sound DC Offset removed!"
        ASE_EditorTaskDeutsch = "Sound DC Offset entfernt!"
    End Sub

#End Region

#Region "Zoom functions"

    Private Sub mnuZoomToFullWaveform_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoomToFullWaveform.Click
        ' The zoom commands do nothing when no sound is loaded.
        If ASE_SoundIsLoaded Then
            ASE.DisplayWaveformAnalyzer.ZoomToFullSound()
        End If
    End Sub

    Private Sub mnuZoomToSelection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoomToSelection.Click
        If ASE_SoundIsLoaded Then
            ASE.DisplayWaveformAnalyzer.ZoomToSelection(True)
        End If
    End Sub

    Private Sub mnuZoomIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoomIn.Click
        If ASE_SoundIsLoaded Then
            ASE.DisplayWaveformAnalyzer.ZoomIn()
        End If
    End Sub

    Private Sub mnuZoomOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoomOut.Click
        If ASE_SoundIsLoaded Then
            ASE.DisplayWaveformAnalyzer.ZoomOut()
        End If
    End Sub

    Private Sub mnuResetVerticalZoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuResetVerticalZoom.Click
        ' Setting the trackbar to 100 keeps it in step with a factor of 1, matching the value /
        ' 100 mapping in tbarVerticalZoom_Scroll.
        tbarVerticalZoom.Value = 100

        ASE_WaveAnalyzerGeneralSettings.fVerticalZoomFactor = 1
        ASE.DisplayWaveformAnalyzer.SettingsGeneralSet(ASE_WaveAnalyzerGeneralSettings)
    End Sub

#End Region

#Region "Selection functions"

    Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click
        ' Selects from 0 to -1, the same whole-sound bounds the effects use. Hiding passes False
        ' with the same bounds.
        ASE.DisplayWaveformAnalyzer.SetSelection(True, 0, -1)
    End Sub

    Private Sub mnuHideSelection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHideSelection.Click
        ASE.DisplayWaveformAnalyzer.SetSelection(False, 0, -1)
    End Sub

    Private Sub mnuRestoreSelection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRestoreSelection.Click
        ' Restores the selection from ASE_DisplayRangeStartRestore and ASE_DisplayRangeEndRestore,
        ' which hold whatever values were last stored in them.
        ASE.DisplayWaveformAnalyzer.SetSelection(True, ASE_DisplayRangeStartRestore, ASE_DisplayRangeEndRestore)
    End Sub

#End Region

End Class
