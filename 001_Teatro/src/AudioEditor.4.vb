' Handles the audio editor form's waveform menu commands and the events raised by the ASE sound
' editor object. It keeps one shared progress dialog, the status bar and the waveform's vertical
' marker lines in step with loading, analysis, editing and export. A load or an edit opens
' AudioEditorProgress modally in its start handler, and the percentage events move its bar. A
' successful load, or an edit flagged for redraw, chains into a full waveform analysis;
' ASE_WaveAnalysisDone then closes the dialog and rebuilds the marker lines, so the shared UID_
' fields receive new values each time. Mouse and line-drag events write marker positions back into
' Preset_TempBuffer for SelectedAudioEditorChannel. User text is English when UILanguage is
' "english" and German otherwise.
Imports AudioSoundEditor

Partial Public Class AudioEditor
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Redraw stores the current selection in ASE_LatestRangeStart and ASE_LatestRangeEnd before
    ''' the analyzer data is freed and rebuilt, so that ASE_WaveAnalysisDone can put the selection
    ''' back with SetSelection in both editor modes. With no sound loaded, nothing is analyzed and
    ''' only an error box appears.
    ''' </summary>
    Private Sub mnuRedraw_Click(sender As System.Object, e As System.EventArgs) Handles mnuRedraw.Click

        If ASE_SoundIsLoaded = True Then
            ASE.DisplayWaveformAnalyzer.GetSelection(True, ASE_LatestRangeStart, ASE_LatestRangeEnd)
            ASE.DisplayWaveformAnalyzer.FreeMemory()
            ' The progress dialog is normally hidden at this point, so ASE_WaveAnalysisStart opens
            ' it modally and ASE_WaveAnalysisDone closes it again.
            ASE.DisplayWaveformAnalyzer.AnalyzeFullSound()
        Else
            If UILanguage = "english" Then
                MessageBox.Show("No sound loaded!", "Audio Editor", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                MessageBox.Show("Kein Sound geladen!", "Audio Editor", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each resolution item runs the same four steps: clear all seven checks, check the clicked
    ''' item, run SetWaveformAnalysisResolution, then pass ASE_WaveAnalyzerGeneralSettings to the
    ''' analyzer. This order leaves exactly one item checked before the resolution is computed, and
    ''' the settings are applied only after that. No analysis is started here, so the displayed
    ''' waveform keeps its old resolution until a redraw or a new load.
    ''' </summary>
    Private Sub mnu256Samples_Click(sender As System.Object, e As System.EventArgs) Handles mnu256Samples.Click

        RemoveAllResolutionMenuChecks()
        mnu256Samples.Checked = True
        SetWaveformAnalysisResolution()
        ASE.DisplayWaveformAnalyzer.SettingsGeneralSet(ASE_WaveAnalyzerGeneralSettings)

    End Sub

    ''' <summary>
    ''' Same sequence as the 256 item, with only the 128 item left checked.
    ''' </summary>
    Private Sub mnu128Samples_Click(sender As System.Object, e As System.EventArgs) Handles mnu128Samples.Click

        RemoveAllResolutionMenuChecks()
        mnu128Samples.Checked = True
        SetWaveformAnalysisResolution()
        ASE.DisplayWaveformAnalyzer.SettingsGeneralSet(ASE_WaveAnalyzerGeneralSettings)

    End Sub

    Private Sub mnu64Samples_Click(sender As System.Object, e As System.EventArgs) Handles mnu64Samples.Click

        RemoveAllResolutionMenuChecks()
        mnu64Samples.Checked = True
        SetWaveformAnalysisResolution()
        ASE.DisplayWaveformAnalyzer.SettingsGeneralSet(ASE_WaveAnalyzerGeneralSettings)

    End Sub

    Private Sub mnu32Samples_Click(sender As System.Object, e As System.EventArgs) Handles mnu32Samples.Click

        RemoveAllResolutionMenuChecks()
        mnu32Samples.Checked = True
        SetWaveformAnalysisResolution()
        ASE.DisplayWaveformAnalyzer.SettingsGeneralSet(ASE_WaveAnalyzerGeneralSettings)

    End Sub

    Private Sub mnu16Samples_Click(sender As System.Object, e As System.EventArgs) Handles mnu16Samples.Click

        RemoveAllResolutionMenuChecks()
        mnu16Samples.Checked = True
        SetWaveformAnalysisResolution()
        ASE.DisplayWaveformAnalyzer.SettingsGeneralSet(ASE_WaveAnalyzerGeneralSettings)

    End Sub

    Private Sub mnu8Samples_Click(sender As System.Object, e As System.EventArgs) Handles mnu8Samples.Click

        RemoveAllResolutionMenuChecks()
        mnu8Samples.Checked = True
        SetWaveformAnalysisResolution()
        ASE.DisplayWaveformAnalyzer.SettingsGeneralSet(ASE_WaveAnalyzerGeneralSettings)

    End Sub

    ''' <summary>
    ''' Same sequence as the other resolution items, with only the 4 item left checked.
    ''' </summary>
    Private Sub mnu4Samples_Click(sender As System.Object, e As System.EventArgs) Handles mnu4Samples.Click

        RemoveAllResolutionMenuChecks()
        mnu4Samples.Checked = True
        SetWaveformAnalysisResolution()
        ASE.DisplayWaveformAnalyzer.SettingsGeneralSet(ASE_WaveAnalyzerGeneralSettings)

    End Sub

    ''' <summary>
    ''' Clearing every resolution item makes the group act like radio buttons. A new resolution item
    ''' needs a line here as well, or two items could stay checked at once.
    ''' </summary>
    Private Sub RemoveAllResolutionMenuChecks()

        mnu256Samples.Checked = False
        mnu128Samples.Checked = False
        mnu64Samples.Checked = False
        mnu32Samples.Checked = False
        mnu16Samples.Checked = False
        mnu8Samples.Checked = False
        mnu4Samples.Checked = False

    End Sub

    ''' <summary>
    ''' Copies the item's Checked state at click time into ASE_Menu_LoadSoundFromSelectedChannel;
    ''' nothing else happens on this click.
    ''' </summary>
    Private Sub mnuLoadSoundFromSelectedChannel_Click(sender As System.Object, e As System.EventArgs) Handles mnuLoadSoundFromSelectedChannel.Click

        ASE_Menu_LoadSoundFromSelectedChannel = mnuLoadSoundFromSelectedChannel.Checked

    End Sub

#Region "AudioSoundEditor event processing"

    ''' <summary>
    ''' AudioSoundEditor.ASE.SoundExportStarted event.  Display progress bar.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ASE_SoundExportStarted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ASE.SoundExportStarted

        ' Each start handler sets ASE_CurrentTask to a fixed word ("Exporting", "Loading",
        ' "Analyzing", "Editing"). Export only makes the bar visible and resets it, without
        ' calling ShowDialog as the loading and edit handlers do.
        ASE_CurrentTask = "Exporting"
        AudioEditorProgress.pbarProgress.Visible = True
        AudioEditorProgress.pbarProgress.Value = 0
        If UILanguage = "english" Then
            stbStatus.Text = "Exporting sound ..."
        Else
            stbStatus.Text = "Sound wird exportiert ..."
        End If

    End Sub


    ''' <summary>
    ''' AudioSoundEditor.ASE.SoundExportPerc event.  Update progress bar.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ASE_SoundExportPerc(ByVal sender As Object, ByVal e As AudioSoundEditor.SoundExportPercEventArgs) Handles ASE.SoundExportPerc

        ' The percentage is assigned as given, with no clamping to the bar's range, as in the
        ' loading, analysis and edit percentage handlers.
        AudioEditorProgress.pbarProgress.Value = e.nPercentage

    End Sub


    ''' <summary>
    ''' AudioSoundEditor.ASE.SoundExportDone event.  The user will be notified if the export failed.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ASE_SoundExportDone(ByVal sender As Object, ByVal e As AudioSoundEditor.SoundExportDoneEventArgs) Handles ASE.SoundExportDone

        ' The dialog is closed first, so it closes whether the export succeeded, failed or had its
        ' message suppressed.
        AudioEditorProgress.Close()
        ' ASE_SupressErrorMessage is a one-shot flag. It is cleared here and the handler returns,
        ' which skips both the failure report and the reload that follows a successful export.
        If ASE_SupressErrorMessage = True Then
            ASE_SupressErrorMessage = False
            Exit Sub
        End If

        If e.nResult <> AudioSoundEditor.ErrReturnCodes.ERR_NONE Then
            If UILanguage = "english" Then
                stbStatus.Text = "Sound export failed!"
                MessageBox.Show("Sound export failed with the following error code: " & vbCrLf & e.nResult.ToString, "Export Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                stbStatus.Text = "Sound Export konnte nicht fehlerfrei durchgeführt werden!"
                MessageBox.Show("Sound Export abgebrochen mit Fehlercode: " & vbCrLf & e.nResult.ToString, "Export Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else

            ' On success, LoadSound is called with the path last chosen in SaveFileDialog. The
            ' window title is then built from ASE_LoadedSoundPath, with the same text in both
            ' languages.
            LoadSound(SaveFileDialog.FileName)
            If UILanguage = "english" Then
                Me.Text = "Audio Editor: " & ASE_LoadedSoundPath
                stbStatus.Text = "Sound export done without errors!"
            Else
                Me.Text = "Audio Editor: " & ASE_LoadedSoundPath
                stbStatus.Text = "Sound Export ohne Fehler durchgeführt!"
            End If

        End If

    End Sub


    ''' <summary>
    ''' AudioSoundEditor.ASE.SoundLoadingStarted event.  Display progress bar.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ASE_SoundLoadingStarted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ASE.SoundLoadingStarted

        ASE_CurrentTask = "Loading"

        If UILanguage = "english" Then
            ' The label shows ASE_LoadedSoundPath, so that field must already hold the path being
            ' loaded when this event fires.
            AudioEditorProgress.lblMessage.Text = "Loading Sound: " & ASE_LoadedSoundPath
            stbStatus.Text = "Loading sound ..."
        Else
            AudioEditorProgress.lblMessage.Text = "Sound wird geladen: " & ASE_LoadedSoundPath
            stbStatus.Text = "Sound wird geladen ..."
        End If

        ' The bar is reset and repainted before the modal dialog opens, so it starts empty instead
        ' of showing the previous task's value.
        AudioEditorProgress.pbarProgress.Value = 0
        AudioEditorProgress.pbarProgress.Refresh()
        ' ShowDialog does not return until AudioEditorProgress is closed. Closing happens in the
        ' analysis, edit or export done handlers, or in the loading done handler after a failed
        ' load, not here.
        AudioEditorProgress.ShowDialog()

    End Sub


    ''' <summary>
    ''' AudioSoundEditor.SoundLoadingPerc event.  Update progress bar.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ASE_SoundLoadingPerc(ByVal sender As Object, ByVal e As AudioSoundEditor.SoundLoadingPercEventArgs) Handles ASE.SoundLoadingPerc

        AudioEditorProgress.pbarProgress.Value = e.nPercentage

    End Sub


    ''' <summary>
    ''' AudioSoundEditor.ASE.SoundLoadingDone event.  Start waveform display update if the sound has been loaded successfully.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ASE_SoundLoadingDone(ByVal sender As Object, ByVal e As AudioSoundEditor.SoundLoadingDoneEventArgs) Handles ASE.SoundLoadingDone

        ' Setting the bar to 100 and then calling Wait(250) keeps the full bar on screen briefly
        ' before the dialog moves on to analysis or closes. The analysis and edit done handlers
        ' use the same pause.
        AudioEditorProgress.pbarProgress.Value = 100
        Wait(250)
        ' Analysis runs only after a successful load; after a failed one nothing else closes the
        ' progress dialog. The temp file step below runs whether or not loading succeeded.
        If e.bResult = True Then
            ASE.DisplayWaveformAnalyzer.AnalyzeFullSound()
        Else
            AudioEditorProgress.Close()
        End If
        ' ASE_LoadingTempSoundfileRequired is one-shot: it is cleared right after the preview
        ' channel load, so later loads skip that step unless the flag is set again.
        If ASE_LoadingTempSoundfileRequired = True Then
            LoadTempSoundfileToPreviewChannel()
            ASE_LoadingTempSoundfileRequired = False
        End If

    End Sub


    ''' <summary>
    ''' AudioSoundEditor.ASE.WaveAnalysisStart event.  Display progress bar.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ASE_WaveAnalysisStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles ASE.WaveAnalysisStart

        ' When analysis follows a load, the dialog opened by ASE_SoundLoadingStarted is still
        ' showing, so only its label and bar are reset here.
        ASE_CurrentTask = "Analyzing"
        If UILanguage = "english" Then
            AudioEditorProgress.lblMessage.Text = "Creating waveform for: " & ASE_LoadedSoundPath
        Else
            AudioEditorProgress.lblMessage.Text = "Wellenform wird erzeugt für: " & ASE_LoadedSoundPath
        End If
        AudioEditorProgress.pbarProgress.Value = 0
        AudioEditorProgress.pbarProgress.Refresh()
        ' ShowDialog is called only when the dialog is hidden, as after a menu redraw. In Windows
        ' Forms, calling ShowDialog on a form that is already visible throws
        ' InvalidOperationException, so this check is needed when analysis chains from a load or
        ' an edit.
        If AudioEditorProgress.Visible = False Then
            AudioEditorProgress.ShowDialog()
        End If

    End Sub


    ''' <summary>
    ''' AudioSoundEditor.ASE.WaveAnalysisPerc event.  Update progress bar.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ASE_WaveAnalysisPerc(ByVal sender As Object, ByVal e As AudioSoundEditor.WaveAnalysisPercEventArgs) Handles ASE.WaveAnalysisPerc

        AudioEditorProgress.pbarProgress.Value = e.nPercentage

    End Sub


    ''' <summary>
    ''' AudioSoundEditor.ASE.WaveAnalysisDone event.  Waveform analysis and display finished. Close progress bar.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ASE_WaveAnalysisDone(ByVal sender As Object, ByVal e As AudioSoundEditor.WaveAnalysisDoneEventArgs) Handles ASE.WaveAnalysisDone

        AudioEditorProgress.pbarProgress.Value = 100
        Wait(250)
        ' Every chain that reaches analysis ends here, so this is the only place such a dialog is
        ' closed.
        AudioEditorProgress.Close()

        ' The display range is set only when the analysis found peaks. ASE_DisplayRangeRequired is
        ' a one-shot request for the stored ASE_DisplayRangeStart and ASE_DisplayRangeEnd. Without
        ' that request, the range is reset with start 0 and end -1.
        If e.nTotalPeaksDetected > 0 Then
            If ASE_DisplayRangeRequired = True Then
                ASE.DisplayWaveformAnalyzer.SetDisplayRange(ASE_DisplayRangeStart, ASE_DisplayRangeEnd)
                ASE_DisplayRangeRequired = False
            Else
                ASE.DisplayWaveformAnalyzer.SetDisplayRange(0, -1)
            End If
        End If

        ' The status bar goes back to the current editor task text, replacing any progress
        ' message.
        If UILanguage = "english" Then
            stbStatus.Text = ASE_EditorTaskEnglish
        Else
            stbStatus.Text = ASE_EditorTaskDeutsch
        End If

        ' In Range mode, all vertical lines are removed and created again, so UID_RangeStart,
        ' UID_RangeEnd and UID_PlaybackCursor get new values here, and ids kept from before no
        ' longer match a line. The range lines take their positions from Preset_TempBuffer for
        ' SelectedAudioEditorChannel. The selection comes from ASE_LatestRangeStart and
        ' ASE_LatestRangeEnd, and the playhead from ASE_LatestPlaybackPosition.
        If ASE_EditorMode = "Range" Then

            ASE.DisplayWaveformAnalyzer.GraphicItemsTypeRemove(enumGraphicItemType.enumGraphicItemType_VerticalLine)

            UID_RangeStart = AddVerticalLine("RangeStart", Preset_TempBuffer.RangeStart(SelectedAudioEditorChannel), cRangeStartColor)
            ASE.DisplayWaveformAnalyzer.GraphicItemBuddyTextSet(UID_RangeStart, "Range Start", RangeStart_BuddyText, BuddyFont)

            UID_RangeEnd = AddVerticalLine("RangeEnd", Preset_TempBuffer.RangeEnd(SelectedAudioEditorChannel), cRangeEndColor)
            ASE.DisplayWaveformAnalyzer.GraphicItemBuddyTextSet(UID_RangeEnd, "Range End", RangeEnd_BuddyText, BuddyFont)

            SetCueInMarker()
            ASE.DisplayWaveformAnalyzer.SetSelection(True, ASE_LatestRangeStart, ASE_LatestRangeEnd)
            UID_PlaybackCursor = AddVerticalLine("PlaybackCursor", ASE_LatestPlaybackPosition, cPlaybackCursorColor)
            ASE.DisplayWaveformAnalyzer.GraphicItemBuddyTextSet(UID_PlaybackCursor, "Playhead", PlaybackCursor_BuddyText, BuddyFont)

            ' Cue list markers are added back to the waveform only when CueList is visible.
            If CueList.Visible = True Then
                CueList.SfCueListGrid_Add_All_Markers_In_Range_Editor()
            End If

        ElseIf ASE_EditorMode = "Audio" Then

            ' Audio mode keeps only the selection and a playhead line without buddy text; no range
            ' lines are drawn.
            ASE.DisplayWaveformAnalyzer.GraphicItemsTypeRemove(enumGraphicItemType.enumGraphicItemType_VerticalLine)
            ASE.DisplayWaveformAnalyzer.SetSelection(True, ASE_LatestRangeStart, ASE_LatestRangeEnd)
            UID_PlaybackCursor = AddVerticalLine("PlaybackCursor", ASE_LatestPlaybackPosition, cPlaybackCursorColor)

        End If

    End Sub


    ''' <summary>
    ''' AudioSoundEditor.SoundEditStarted event.  Display progress bar.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ASE_SoundEditStarted(ByVal sender As Object, ByVal e As AudioSoundEditor.SoundEditStartedEventArgs) Handles ASE.SoundEditStarted

        ASE_CurrentTask = "Editing"
        If UILanguage = "english" Then
            AudioEditorProgress.lblMessage.Text = "Editing/Processing sound: " & ASE_LoadedSoundPath
            stbStatus.Text = "Editing/Processing sound ..."
        Else
            AudioEditorProgress.lblMessage.Text = "Sound wird bearbeitet: " & ASE_LoadedSoundPath
            stbStatus.Text = "Sound wird bearbeitet ..."
        End If

        AudioEditorProgress.pbarProgress.Value = 0
        AudioEditorProgress.pbarProgress.Refresh()
        ' The modal dialog stays open until ASE_SoundEditDone closes it, either directly or
        ' through the analysis it starts.
        AudioEditorProgress.ShowDialog()

    End Sub


    ''' <summary>
    ''' AudioSoundEditor.SoundEditPerc event.  Update progress bar.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ASE_SoundEditPerc(ByVal sender As Object, ByVal e As AudioSoundEditor.SoundEditPercEventArgs) Handles ASE.SoundEditPerc

        AudioEditorProgress.pbarProgress.Value = e.nPercentage

    End Sub


    ''' <summary>
    ''' AudioSoundEditor.ASE.SoundEditDone event.  Start waveform display update if the sound has been modified successfully.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ASE_SoundEditDone(ByVal sender As Object, ByVal e As AudioSoundEditor.SoundEditDoneEventArgs) Handles ASE.SoundEditDone

        ' Same full-bar pause as after loading, before the result is checked.
        AudioEditorProgress.pbarProgress.Value = 100
        Wait(250)
        If e.bResult = True Then

            ' If a redraw was requested, the dialog stays open and ASE_WaveAnalysisDone closes it
            ' after the new analysis; otherwise it is closed now. The flag is cleared so the next
            ' edit redraws only if asked again.
            If ASE_WaveRedrawRequired = True Then
                ASE.DisplayWaveformAnalyzer.FreeMemory()
                ASE.DisplayWaveformAnalyzer.AnalyzeFullSound()
                ASE_WaveRedrawRequired = False
            Else
                AudioEditorProgress.Close()
            End If

            ' Every successful edit marks the sound as needing to be saved, whether or not a
            ' redraw follows.
            ASE_SoundMustBeSaved = True

            If ASE_LoadingTempSoundfileRequired = True Then
                LoadTempSoundfileToPreviewChannel()
                ASE_LoadingTempSoundfileRequired = False
            End If

            If UILanguage = "english" Then
                stbStatus.Text = ASE_EditorTaskEnglish
            Else
                stbStatus.Text = ASE_EditorTaskDeutsch
            End If

        Else
            ' A failed edit starts no redraw, so the progress dialog is closed here too.
            AudioEditorProgress.Close()
        End If

    End Sub


    ''' <summary>
    ''' AudioSoundEditor.WaveAnalyzerMouseNotification event.  Set cursor position or zoom according to the current event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ASE_WaveAnalyzerMouseNotification(ByVal sender As Object, ByVal e As AudioSoundEditor.WaveAnalyzerMouseNotificationEventArgs) Handles ASE.WaveAnalyzerMouseNotification

        Dim bSelectionAvail As Boolean = False
        Dim nLeftPosInMs As Integer = 0
        Dim nRightPosInMs As Integer = 0
        Dim bMouseCursorBelowWaveform As Boolean = False

        ' The bottom 20 pixels of pboxWaveform count as below the waveform. For example, with a
        ' height of 200, any yPos of 181 or more sets the flag.
        If e.yPos > pboxWaveform.Height - 20 Then
            bMouseCursorBelowWaveform = True
        End If

        ' Check if a selection is available
        ASE.DisplayWaveformAnalyzer.GetSelection(bSelectionAvail, nLeftPosInMs, nRightPosInMs)

        ' The flag values 0, 1, 4 to 6 and 8 to 9 are handled here. Every notification then
        ' reaches the wheel check further down unless an Exit Sub ends it first.
        Select Case e.nFlags

            Case 0
                ' When the pad of a mouse was pressed and only the pad was pressed
                ASE_AutoscrollDisabled = False   ' Autoscroll can be enabled again
                ' While the channel plays, a click inside the waveform with a selection moves
                ' playback to the selection's left edge, but not when that edge is 0. The playhead
                ' line and ASE_LatestPlaybackPosition follow nLeftPosInMs in every case, even for
                ' clicks below the waveform.
                If bSelectionAvail = True And bMouseCursorBelowWaveform = False Then
                    If ADJS_ChannelIsPlaying(SelectedAudioEditorChannel) Then
                        If nLeftPosInMs > 0 Then
                            ADJS_SetPlaybackPosition(SelectedAudioEditorChannel, nLeftPosInMs, 0)   ' Set the playback cursor if currently playing
                        End If
                    End If
                End If
                ASE.DisplayWaveformAnalyzer.GraphicItemHorzPositionSet(UID_PlaybackCursor, nLeftPosInMs, 0)
                ASE_LatestPlaybackPosition = nLeftPosInMs

            Case 1
                ' When the pad of a mouse was pressed and pressed again
                ASE_AutoscrollDisabled = True

            Case 4, 5, 6

                ' Set a range start/end marker on left mouse button down and  
                ' Set a selection range on right mouse button down
                If ASE_EditorMode = "Audio" Then Exit Sub

                ' In Audio mode the Exit Sub above also skips the wheel handling and RemoveFocus.
                ' The SetPoint actions replace a line at the press position without comparing it
                ' to the other marker; only the MoveXY actions keep the start before the end.
                Select Case e.nAction
                    Case enumMouseActions.Editor_RangeStartMarkerSetPoint
                        ' Set the RangeStart marker when the left mouse button was pressed
                        ASE.DisplayWaveformAnalyzer.GraphicItemRemove(UID_RangeStart)
                        UID_RangeStart = AddVerticalLine("RangeStart", e.nPressPosInMs, cRangeStartColor)
                        ASE.DisplayWaveformAnalyzer.GraphicItemBuddyTextSet(UID_RangeStart, "Range Start", RangeStart_BuddyText, BuddyFont)

                    Case enumMouseActions.Editor_RangeStartMarkerMoveXY
                        ' Set the RangeStart marker if the left mouse button was pressed and moved over the waveform
                        If e.nPressPosInMs < Preset_TempBuffer.RangeEnd(SelectedAudioEditorChannel) Then
                            ' If the press is not before the stored RangeEnd, the stored start is
                            ' kept and the line is recreated there with a new id. Its position,
                            ' read back, becomes the selection. For example, with RangeEnd 4000, a
                            ' press at 4500 redraws the line at the old RangeStart.
                            SetRangeStart(SelectedAudioEditorChannel, e.nPressPosInMs)
                            lblRangeStart.Text = ADJS_ConvertMSToTimeString(e.nPressPosInMs, True, True)
                        Else
                            ASE.DisplayWaveformAnalyzer.GraphicItemRemove(UID_RangeStart)
                            UID_RangeStart = AddVerticalLine("RangeStart", Preset_TempBuffer.RangeStart(SelectedAudioEditorChannel), cRangeStartColor)
                            ASE.DisplayWaveformAnalyzer.GraphicItemBuddyTextSet(UID_RangeStart, "Range Start", RangeStart_BuddyText, BuddyFont)
                            ASE.DisplayWaveformAnalyzer.GraphicItemHorzPositionGet(UID_RangeStart, nLeftPosInMs, nRightPosInMs)
                            ASE.DisplayWaveformAnalyzer.SetSelection(True, nLeftPosInMs, nRightPosInMs)
                        End If

                    Case enumMouseActions.Editor_RangeEndMarkerSetPoint
                        ' Set the RangeEnd marker when the left mouse button was pressed
                        ASE.DisplayWaveformAnalyzer.GraphicItemRemove(UID_RangeEnd)
                        UID_RangeEnd = AddVerticalLine("RangeEnd", e.nPressPosInMs, cRangeEndColor)
                        ASE.DisplayWaveformAnalyzer.GraphicItemBuddyTextSet(UID_RangeEnd, "Range End", RangeEnd_BuddyText, BuddyFont)

                    Case enumMouseActions.Editor_RangeEndMarkerMoveXY
                        ' Set the RangeEnd marker if the left mouse button was pressed and moved over the waveform
                        If e.nPressPosInMs > Preset_TempBuffer.RangeStart(SelectedAudioEditorChannel) Then
                            ' If the press is not after the stored RangeStart, the end line is
                            ' recreated at the stored RangeEnd. Unlike the start branch, the
                            ' selection is left unchanged here.
                            SetRangeEnd(SelectedAudioEditorChannel, e.nPressPosInMs)
                            lblRangeEnd.Text = ADJS_ConvertMSToTimeString(e.nPressPosInMs, True, True)
                        Else
                            ASE.DisplayWaveformAnalyzer.GraphicItemRemove(UID_RangeEnd)
                            UID_RangeEnd = AddVerticalLine("RangeEnd", Preset_TempBuffer.RangeEnd(SelectedAudioEditorChannel), cRangeEndColor)
                            ASE.DisplayWaveformAnalyzer.GraphicItemBuddyTextSet(UID_RangeEnd, "Range End", RangeEnd_BuddyText, BuddyFont)
                        End If

                End Select

            Case 8, 9

                ' Set a selection range on right mouse button down
                If ASE_EditorMode = "Audio" Then Exit Sub

                ' As with flag 0, playback moves to the selection's left edge only while playing
                ' and only when that edge is above 0.
                If ADJS_ChannelIsPlaying(SelectedAudioEditorChannel) = True Then
                    If nLeftPosInMs > 0 Then
                        ADJS_SetPlaybackPosition(SelectedAudioEditorChannel, nLeftPosInMs, 0)   ' Set the playback cursor to the current position if playing
                    End If
                End If

                ' The playhead is set to both selection edges, and then its actual position is
                ' read back and used as the new selection. This keeps the selection equal to where
                ' the analyzer placed the line.
                ASE.DisplayWaveformAnalyzer.GraphicItemHorzPositionSet(UID_PlaybackCursor, nLeftPosInMs, nRightPosInMs)
                ASE.DisplayWaveformAnalyzer.GraphicItemHorzPositionGet(UID_PlaybackCursor, nLeftPosInMs, nRightPosInMs)
                ASE.DisplayWaveformAnalyzer.SetSelection(True, nLeftPosInMs, nRightPosInMs)

        End Select

        ' With a selection, the wheel centers the view on its left edge, or on its right edge
        ' while Alt is held, passing True for wheel up and False for wheel down. Without a
        ' selection, wheel up zooms in and wheel down zooms out.
        Select Case e.nAction

            Case enumMouseActions.MouseWheelUp
                ' When the mouse wheel was moved up
                If bSelectionAvail = True Then
                    If My.Computer.Keyboard.AltKeyDown = True Then
                        CenterWaveformAroundPosition(nRightPosInMs, True)
                    Else
                        CenterWaveformAroundPosition(nLeftPosInMs, True)
                    End If
                Else
                    ASE.DisplayWaveformAnalyzer.ZoomIn()
                End If

            Case enumMouseActions.MouseWheelDown
                ' When the mouse wheel was moved down
                If bSelectionAvail = True Then
                    If My.Computer.Keyboard.AltKeyDown = True Then
                        CenterWaveformAroundPosition(nRightPosInMs, False)
                    Else
                        CenterWaveformAroundPosition(nLeftPosInMs, False)
                    End If
                Else
                    ASE.DisplayWaveformAnalyzer.ZoomOut()
                End If

        End Select

        ' RemoveFocus runs last for every notification that was not ended early.
        RemoveFocus()

    End Sub


    Private Sub ASE_WaveAnalyzerLineMoveBegin(ByVal sender As Object, ByVal e As AudioSoundEditor.WaveAnalyzerLineEventArgs) Handles ASE.WaveAnalyzerLineMoveBegin

        Dim nUniqueID As Short

        ' All three line handlers ignore events while SelectedAudioEditorChannel is 0.
        If SelectedAudioEditorChannel = 0 Then Exit Sub

        nUniqueID = e.nUniqueID
        ' Dragging the playhead turns off ASE_PlaybackCursorUpdate until
        ' ASE_WaveAnalyzerLineMoveEnd sets it back to True. Dragging other lines leaves it
        ' unchanged.
        If nUniqueID = UID_PlaybackCursor Then
            ASE_PlaybackCursorUpdate = False
        End If

    End Sub


    Private Sub ASE_WaveAnalyzerLineMoving(ByVal sender As Object, ByVal e As AudioSoundEditor.WaveAnalyzerLineMovingEventArgs) Handles ASE.WaveAnalyzerLineMoving

        Dim nUniqueID As Short

        If SelectedAudioEditorChannel = 0 Then Exit Sub

        nUniqueID = e.nUniqueID

        ' During a drag, the start is held at least 100 below the stored end. For example, with
        ' RangeEnd 5000, dragging the start to 5200 stores 4900 and moves the line back to 4900.
        If nUniqueID = UID_RangeStart Then
            ' Range start marker is being moved in Picture A
            If e.nPosInMs < Preset_TempBuffer.RangeEnd(SelectedAudioEditorChannel) Then
                SetRangeStart(SelectedAudioEditorChannel, e.nPosInMs)
                lblRangeStart.Text = ADJS_ConvertMSToTimeString(e.nPosInMs, True, True)
            Else
                SetRangeStart(SelectedAudioEditorChannel, Preset_TempBuffer.RangeEnd(SelectedAudioEditorChannel) - 100)
                lblRangeStart.Text = ADJS_ConvertMSToTimeString(Preset_TempBuffer.RangeEnd(SelectedAudioEditorChannel) - 100, True, True)
                ASE.DisplayWaveformAnalyzer.GraphicItemHorzPositionSet(UID_RangeStart, Preset_TempBuffer.RangeEnd(SelectedAudioEditorChannel) - 100, 0)
            End If

        ElseIf nUniqueID = UID_RangeEnd Then
            ' Range end marker is being moved in Picture A
            If e.nPosInMs > Preset_TempBuffer.RangeStart(SelectedAudioEditorChannel) Then
                SetRangeEnd(SelectedAudioEditorChannel, e.nPosInMs)
                lblRangeEnd.Text = ADJS_ConvertMSToTimeString(e.nPosInMs, True, True)
            Else
                ' The end is held at least 100 above the stored start. For example, with
                ' RangeStart 2000, dragging the end to 1500 stores 2100 and moves the line to
                ' 2100.
                SetRangeEnd(SelectedAudioEditorChannel, Preset_TempBuffer.RangeStart(SelectedAudioEditorChannel) + 100)
                lblRangeEnd.Text = ADJS_ConvertMSToTimeString(Preset_TempBuffer.RangeStart(SelectedAudioEditorChannel) + 100, True, True)
                ASE.DisplayWaveformAnalyzer.GraphicItemHorzPositionSet(UID_RangeEnd, Preset_TempBuffer.RangeStart(SelectedAudioEditorChannel) + 100, 0)
            End If

        ElseIf nUniqueID = UID_CueInPoint Then
            ' CueIn/ResumePoint marker is being moved in Picture A
            Preset_TempBuffer.CueInPoint(SelectedAudioEditorChannel) = e.nPosInMs

        ElseIf nUniqueID = UID_PlaybackCursor Then
            ' Playhead is being moved in Picture A
            lblPlaybackPosition.Text = ADJS_ConvertMSToTimeString(e.nPosInMs, True, True)

        Else
            ' All 20 cue marker slots are scanned, without stopping at a match. Column 2 of the
            ' grid is updated live only when CueList is visible and its SelectedChannel equals the
            ' editor's channel.
            Dim i As Short
            For i = 1 To 20
                If UID_CueListMarker(i) = e.nUniqueID Then
                    If CueList.Visible = True And SelectedChannel = SelectedAudioEditorChannel Then
                        CueList.SfCueListGrid(i, 2).Text = ConvertMillisecondsToTimeString(e.nPosInMs, False)
                    End If
                End If
            Next i

        End If

    End Sub


    Private Sub ASE_WaveAnalyzerLineMoveEnd(ByVal sender As Object, ByVal e As AudioSoundEditor.WaveAnalyzerLineEventArgs) Handles ASE.WaveAnalyzerLineMoveEnd

        Dim nUniqueID As Short

        If SelectedAudioEditorChannel = 0 Then Exit Sub

        nUniqueID = e.nUniqueID
        ' Releasing the playhead moves playback there if the channel is playing, collapses the
        ' selection to the release point, records it in ASE_LatestPlaybackPosition and turns
        ' cursor updates back on.
        If nUniqueID = UID_PlaybackCursor Then
            ' Playhead is being moved in Picture A
            If ADJS_ChannelIsPlaying(SelectedAudioEditorChannel) = True Then
                ADJS_SetPlaybackPosition(SelectedAudioEditorChannel, e.nPosInMs, 0)
            End If
            ASE.DisplayWaveformAnalyzer.SetSelection(True, e.nPosInMs, e.nPosInMs)
            ASE_LatestPlaybackPosition = e.nPosInMs
            ASE_PlaybackCursorUpdate = True

        ElseIf nUniqueID = UID_RangeStart Then
            ' Range start marker is being moved in Picture A
            If ADJS_ChannelIsPlaying(SelectedAudioEditorChannel) = True Then
                ' Releasing a range marker while playing clears the selection and restarts the
                ' chain with StopSound_Chain and then PlaySound_Chain. Playback jumps to the new
                ' RangeStart and tmrWaveformCursor is enabled. When the channel is not playing,
                ' nothing happens.
                ASE.DisplayWaveformAnalyzer.SetSelection(False, 0, 0)
                StopSound_Chain(SelectedAudioEditorChannel, ClickFix)
                PlaySound_Chain(SelectedAudioEditorChannel)
                ADJS_SetPlaybackPosition(SelectedAudioEditorChannel, Preset_TempBuffer.RangeStart(SelectedAudioEditorChannel), 0)
                tmrWaveformCursor.Enabled = True
            End If

        ElseIf nUniqueID = UID_RangeEnd Then
            ' Range end marker is being moved in Picture A
            If ADJS_ChannelIsPlaying(SelectedAudioEditorChannel) = True Then
                ASE.DisplayWaveformAnalyzer.SetSelection(False, 0, 0)
                StopSound_Chain(SelectedAudioEditorChannel, ClickFix)
                PlaySound_Chain(SelectedAudioEditorChannel)
                ' Playback resumes 1000 before the new end and never below 0. For example,
                ' RangeEnd 5000 plays from 4000, while RangeEnd 600 plays from 0.
                ADJS_SetPlaybackPosition(SelectedAudioEditorChannel, Math.Max(0, Preset_TempBuffer.RangeEnd(SelectedAudioEditorChannel) - 1000), 0)
                tmrWaveformCursor.Enabled = True
            End If

        Else
            ' For a released cue marker, a column 7 value other than "-" is reset in both the grid
            ' and Preset_TempBuffer's AutoCue. The new time is stored, and the cue point is
            ' removed and added again at that time, followed by a status message with the marker
            ' number. All 20 slots are checked.
            Dim i As Short
            For i = 1 To 20
                If UID_CueListMarker(i) = e.nUniqueID Then
                    If CueList.SfCueListGrid(i, 7).Text <> "-" Then
                        CueList.SfCueListGrid(i, 7).Text = "-"
                        Preset_TempBuffer.ChannelCueList_AutoCue(SelectedChannel, i) = "-"
                    End If
                    Preset_TempBuffer.ChannelCueList_Time(SelectedAudioEditorChannel, i) = e.nPosInMs
                    CueList.Remove_CuePointFromChannel(SelectedAudioEditorChannel, i)
                    CueList.Add_CuePointToChannel(SelectedAudioEditorChannel, i, Preset_TempBuffer.ChannelCueList_Time(SelectedAudioEditorChannel, i))
                    If UILanguage = "english" Then
                        stbStatus.Text = "Cue marker " & i & " set at " & ADJS_ConvertMSToTimeString(e.nPosInMs, False, True)
                    Else
                        stbStatus.Text = "Cue Marke " & i & " gesetzt bei " & ADJS_ConvertMSToTimeString(e.nPosInMs, False, True)
                    End If
                End If
            Next i

        End If

    End Sub


    Private Sub ASE_WaveAnalyzerSelectionChange(ByVal sender As Object, ByVal e As AudioSoundEditor.WaveAnalyzerSelectionChangeEventArgs) Handles ASE.WaveAnalyzerSelectionChange

        ' The restore range is stored only for a selection of nonzero width. A zero-width
        ' selection clears the status text. An unavailable selection with differing positions
        ' leaves the status text as it was.
        If e.bSelectionAvailable = True And e.nBeginPosInMs <> e.nEndPosInMs Then
            ASE_DisplayRangeStartRestore = e.nBeginPosInMs
            ASE_DisplayRangeEndRestore = e.nEndPosInMs
            If UILanguage = "english" Then
                stbStatus.Text = "Range selection from: " & ADJS_ConvertMSToTimeString(e.nBeginPosInMs, True, True) & " to: " & ADJS_ConvertMSToTimeString(e.nEndPosInMs, True, True)
            Else
                stbStatus.Text = "Auswahlbereich von: " & ADJS_ConvertMSToTimeString(e.nBeginPosInMs, True, True) & " bis: " & ADJS_ConvertMSToTimeString(e.nEndPosInMs, True, True)
            End If
        ElseIf e.nBeginPosInMs = e.nEndPosInMs Then
            stbStatus.Text = ""
        End If

    End Sub


    ''' <summary>
    ''' Closing a sound returns the status bar to the current editor task text in the active
    ''' language.
    ''' </summary>
    Private Sub ASE_SoundClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ASE.SoundClosed

        If UILanguage = "english" Then
            stbStatus.Text = ASE_EditorTaskEnglish
        Else
            stbStatus.Text = ASE_EditorTaskDeutsch
        End If

    End Sub


#End Region


End Class
