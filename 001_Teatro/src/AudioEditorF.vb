' Connects engine channel 0 and the ASE waveform editor to the form, covering loading, playback,
' marker drawing and saving of one sound at a time. A sound can come from the preset buffer entry
' of the selected channel, from a file path or file dialog, or from the editor's temporary file,
' and each of these loaders first closes whatever is open on engine channel 0. Shared form fields
' tie the loaders to the toolbar handlers, the cursor timer and the save routine:
' ASE_SoundIsLoaded, ASE_SoundMustBeSaved, ASE_LatestPlaybackPosition, SelectedAudioEditorChannel
' and the UID_ handles of drawn lines. The play handlers start tmrWaveformCursor, and each of its
' ticks moves the playhead line and autoscrolls until the channel stops. Range, cue and playhead
' markers are vertical lines made through AddVerticalLine, and their returned IDs are kept so the
' lines can be moved or removed later.
Imports System.IO

Partial Public Class AudioEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the sound stored in the preset buffer for SelectedChannel. A "-" entry only changes
    ''' the title, and ASE_SoundIsLoaded keeps its earlier value. On success, range mode copies the
    ''' stored range start, range end, range flag and loop flag into the controls. Audio mode sets
    ''' ASE_LoadingTempSoundfileRequired instead.
    ''' </summary>
    Public Sub LoadSoundFromSelectedChannel()

        ' Engine channel 0 is freed and marked empty first, so the previous sound is not left open
        ' while the editor switches to another channel.
        If ADJS_SoundIsLoaded(0) Then
            ADJS_CloseSound(0)
            ADJS_SoundIsLoaded(0) = False
        End If

        rbtnStop.Checked = True
        ' Every preset buffer lookup below, and the playback handlers, index by
        ' SelectedAudioEditorChannel, so it must be copied before the first lookup.
        SelectedAudioEditorChannel = SelectedChannel

        If Preset_TempBuffer.LoadedSoundFile(SelectedAudioEditorChannel) = "-" Then
            If ASE_EditorMode = "Range" Then
                If UILanguage = "english" Then
                    Text = "Range Editor - Channel " & SelectedAudioEditorChannel.ToString & ": No sound loaded!"
                Else
                    Text = "Bereich Editor - Kanal " & SelectedAudioEditorChannel.ToString & ": Kein Sound geladen!"
                End If
            ElseIf ASE_EditorMode = "Audio" Then
                Text = "Audio Editor - Channel " & SelectedAudioEditorChannel.ToString & ": No sound loaded!"
            End If
        Else

            ' If OpenSoundInEditor fails, the loaded flag is cleared, so the toolbar handlers,
            ' which all test ASE_SoundIsLoaded first, ignore further clicks.
            If OpenSoundInEditor(Preset_TempBuffer.LoadedSoundFile(SelectedAudioEditorChannel)) = False Then
                Text = "Audio Editor"
                ASE_SoundIsLoaded = False
                Return
            End If

            ' With the ASIO engine, channel 0 is routed to the preview ASIO device before anything
            ' plays.
            If ADJS_AudioEngine = "ASIO" Then ChangeOutputDevice(0, PreviewSoundDeviceASIO, False)
            ASE_SoundIsLoaded = True
            ASE_SoundMustBeSaved = False
            ' Save_Sound_Based_On_Format overwrites ASE_LoadedSoundPath, so this path must follow
            ' the file that was just opened.
            ASE_LoadedSoundPath = Preset_TempBuffer.LoadedSoundFile(SelectedAudioEditorChannel)
            lblPlaybackPosition.Text = "00:00:00:000"
            ASE_EditorTaskEnglish = "Sound loaded!"
            ASE_EditorTaskDeutsch = "Sound geladen!"

            ' Resetting the remembered positions makes the next Play start at 0 when no range or
            ' selection applies.
            ASE_LatestPlaybackPosition = 0
            ASE_LatestRangeStart = 0
            ASE_LatestRangeEnd = 0

            If ASE_EditorMode = "Range" Then
                ' The stored range values are in milliseconds and are turned into the same
                ' time-string form as the other labels.
                lblRangeStart.Text = ADJS_ConvertMSToTimeString(Preset_TempBuffer.RangeStart(SelectedAudioEditorChannel), True, True)
                lblRangeEnd.Text = ADJS_ConvertMSToTimeString(Preset_TempBuffer.RangeEnd(SelectedAudioEditorChannel), True, True)
                ' Image index 0 is the zoom-in picture and index 1 the zoom-out picture, for both
                ' the range-start and range-end groups.
                btnRangeStartZoomIn.ImageIndex = 0
                btnRangeStartZoomOut.ImageIndex = 1
                btnRangeEndZoomIn.ImageIndex = 0
                btnRangeEndZoomOut.ImageIndex = 1
                grpRangeStart.Enabled = True
                grpRangeEnd.Enabled = True
                chkRange.Enabled = True

                chkRange.Checked = Preset_TempBuffer.RangeEnabled(SelectedAudioEditorChannel)
                chkLoop.Checked = Preset_TempBuffer.Looped(SelectedAudioEditorChannel)

                If UILanguage = "english" Then
                    Text = "Range Editor - Channel " & SelectedAudioEditorChannel.ToString & ": " & Preset_TempBuffer.LoadedSoundFile(SelectedAudioEditorChannel)
                Else
                    Text = "Bereich Editor - Kanal " & SelectedAudioEditorChannel.ToString & ": " & Preset_TempBuffer.LoadedSoundFile(SelectedAudioEditorChannel)
                End If


            ElseIf ASE_EditorMode = "Audio" Then

                If UILanguage = "english" Then
                    Text = "Audio Editor - Channel " & SelectedAudioEditorChannel.ToString & ": " & Preset_TempBuffer.LoadedSoundFile(SelectedAudioEditorChannel)
                Else
                    Text = "Audio Editor - Kanal " & SelectedAudioEditorChannel.ToString & ": " & Preset_TempBuffer.LoadedSoundFile(SelectedAudioEditorChannel)
                End If

                ' Audio mode does not set up range controls; it only flags that the temporary
                ' sound file still has to be loaded.
                ASE_LoadingTempSoundfileRequired = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Loads the file named by ASE.GetTempFilePathname onto engine channel 0 for preview, without
    ''' reopening it in the editor. An empty or missing path returns after the title is reset. A
    ''' failed load clears the buffer entry for channel 0 but still runs on to set the title and add
    ''' the playhead line.
    ''' </summary>
    Private Sub LoadTempSoundfileToPreviewChannel()

        Dim tempsourcepathname As String = ASE.GetTempFilePathname()
        ' Preview always runs on channel 0, so the channel is forced to 0 before any of the early
        ' returns.
        SelectedAudioEditorChannel = 0


        Text = "Audio Editor"
        If tempsourcepathname = "" Then Return

        If File.Exists(tempsourcepathname) = False Then Return

        If ADJS_SoundIsLoaded(0) Then ADJS_CloseSound(0)

        ' A return value of 0 counts as success; any other value leaves channel 0 marked empty
        ' with an empty buffer entry.
        If ADJS_LoadSound(0, tempsourcepathname) = 0 Then
            Preset_TempBuffer.LoadedSoundFile(0) = tempsourcepathname
            ADJS_SoundIsLoaded(0) = True
        Else
            Preset_TempBuffer.LoadedSoundFile(0) = ""
            ADJS_SoundIsLoaded(0) = False
        End If

        ' Unlike LoadSound, the output device is switched only when the load succeeded.
        If ADJS_AudioEngine = "ASIO" And ADJS_SoundIsLoaded(0) = True Then ChangeOutputDevice(0, PreviewSoundDeviceASIO, False)

        ' The title carries a "not saved" marker while ASE_SoundMustBeSaved is set.
        If UILanguage = "english" Then
            If ASE_SoundMustBeSaved Then Text = "Audio Editor: " & ASE_LoadedSoundName & " (not saved)" Else Text = "Audio Editor: " & ASE_LoadedSoundName
        Else
            If ASE_SoundMustBeSaved Then Text = "Audio Editor: " & ASE_LoadedSoundName & " (nicht gespeichert)" Else Text = "Audio Editor: " & ASE_LoadedSoundName
        End If

        lblPlaybackPosition.Text = "00:00:00:000"

        ' Add playback cursor line
        UID_PlaybackCursor = AddVerticalLine("PlaybackCursor", 0, cPlaybackCursorColor)
        ' UID_PlaybackCursor is the handle that the timer, the stop handler and
        ' btnPlayfromRangeStart move. Only range mode gives the line a "Playhead" label.
        If ASE_EditorMode = "Range" Then ASE.DisplayWaveformAnalyzer.GraphicItemBuddyTextSet(UID_PlaybackCursor, "Playhead", PlaybackCursor_BuddyText, BuddyFont)

        Return

    End Sub

    ''' <summary>
    ''' Loads a file into engine channel 0 first and then into the editor. An empty filepath opens a
    ''' dialog starting in SoundDirectory, and cancelling it returns with nothing changed. If the
    ''' engine load fails, the editor path is cleared; if OpenSoundInEditor fails, the method
    ''' returns with ASE_SoundIsLoaded False while the engine still holds the file.
    ''' </summary>
    Private Sub LoadSound(ByVal filepath As String)
        If filepath = "" Then
            filepath = LoadSoundDialog(SoundDirectory)
            If filepath = "" Then Return
        End If

        SelectedAudioEditorChannel = 0

        Text = "Audio Editor"
        ' The flag is cleared before the checks, so every early return below leaves the editor
        ' marked as empty.
        ASE_SoundIsLoaded = False
        ' A missing file returns without any message.
        If File.Exists(filepath) = False Then Return

        If ADJS_SoundIsLoaded(0) Then ADJS_CloseSound(0)

        If ADJS_LoadSound(0, filepath) = 0 Then
            Preset_TempBuffer.LoadedSoundFile(0) = filepath
            ADJS_SoundIsLoaded(0) = True
        Else
            Preset_TempBuffer.LoadedSoundFile(0) = ""
            ADJS_SoundIsLoaded(0) = False
            ASE_LoadedSoundPath = ""
            Return
        End If

        If ADJS_AudioEngine = "ASIO" Then ChangeOutputDevice(0, PreviewSoundDeviceASIO, False)

        If OpenSoundInEditor(filepath) = False Then Return
        ASE_SoundIsLoaded = True
        ASE_SoundMustBeSaved = False
        If UILanguage = "english" Then
            Text = "Audio Editor: " & filepath
        Else
            Text = "Audio Editor: " & filepath
        End If

        ASE_EditorTaskEnglish = "Sound loaded!"
        ASE_EditorTaskDeutsch = "Sound geladen!"
        lblPlaybackPosition.Text = "00:00:00:000"

        ' Clearing the remembered positions makes playback and range handling begin at 0 for the
        ' new sound.
        ASE_LatestPlaybackPosition = 0
        ASE_LatestRangeStart = 0
        ASE_LatestRangeEnd = 0

        Return

    End Sub

    ''' <summary>
    ''' While the channel plays, each tick records the position, moves the playhead, updates the
    ''' label and autoscrolls. Once the channel is no longer playing, for example at the end of the
    ''' sound, the timer turns itself off and returns the label and the Stop button to their stopped
    ''' state.
    ''' </summary>
    Private Sub tmrWaveformCursor_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrWaveformCursor.Tick
        If ADJS_ChannelIsPlaying(SelectedAudioEditorChannel) Then

            Dim nPosition As Integer

            ' Get PlaybackPosition 
            ASE_LatestPlaybackPosition = ADJS_GetPlaybackPositionMSec(SelectedAudioEditorChannel)

            ' The position above is stored even while cursor updates are suspended, so a later
            ' Play resumes from the right point.
            If ASE_PlaybackCursorUpdate = False Then Return

            ' Move playback cursor 
            ASE.DisplayWaveformAnalyzer.GraphicItemHorzPositionSet(UID_PlaybackCursor, ADJS_GetPlaybackPositionMSec(SelectedAudioEditorChannel), 0)

            ' Update playback position string
            lblPlaybackPosition.Text = ADJS_GetPlaybackPositionString(SelectedAudioEditorChannel, True, True)


            ' Check autoscroll
            If chkAutoscroll.Checked = True And ASE_AutoscrollDisabled = False Then

                ' Get DisplayWidth and DisplayRange
                Dim nWidth As Integer
                Dim nUnits As Integer
                ASE.DisplayWaveformAnalyzer.GetDisplayWidth(nWidth, nUnits)
                Dim nDisplayStart As Integer
                Dim nDisplayEnd As Integer
                ' When the playhead leaves the visible window, the window jumps one full width so
                ' that it starts at the playhead. Example: with a width of 10000 and a visible
                ' range of 0–10000, a position of 10050 gives a new range of 10050–20050.
                ASE.DisplayWaveformAnalyzer.GetDisplayRange(nDisplayStart, nDisplayEnd)

                ' Get PlaybackPosition
                nPosition = ADJS_GetPlaybackPositionMSec(SelectedAudioEditorChannel)

                ' Check playback cursor position
                If nPosition < nDisplayStart Or nPosition > nDisplayEnd Then

                    ' Request new display range from analyzer
                    ASE.DisplayWaveformAnalyzer.SetDisplayRange(nPosition, nPosition + nWidth)

                End If

            End If


        Else

            ' Reached when playback has ended or was stopped elsewhere; disabling the timer here
            ' keeps it from polling an idle channel.
            lblPlaybackPosition.Text = "00:00:00:000"
            tmrWaveformCursor.Enabled = False
            rbtnStop.Checked = True

        End If

        Return

    End Sub

    ''' <summary>
    ''' The first checked menu item wins, tested from 256 samples down to 4. If none is checked,
    ''' nResolution keeps its old value. Only the settings struct is written; nothing here hands it
    ''' to the analyzer.
    ''' </summary>
    Private Sub SetWaveformAnalysisResolution()

        If mnu256Samples.Checked Then
            ASE_WaveAnalyzerGeneralSettings.nResolution = AudioSoundEditor.enumAnalyzerResolutions.e256Samples
        ElseIf mnu128Samples.Checked Then
            ASE_WaveAnalyzerGeneralSettings.nResolution = AudioSoundEditor.enumAnalyzerResolutions.e128Samples
        ElseIf mnu64Samples.Checked Then
            ASE_WaveAnalyzerGeneralSettings.nResolution = AudioSoundEditor.enumAnalyzerResolutions.e64Samples
        ElseIf mnu32Samples.Checked Then
            ASE_WaveAnalyzerGeneralSettings.nResolution = AudioSoundEditor.enumAnalyzerResolutions.e32Samples
        ElseIf mnu16Samples.Checked Then
            ASE_WaveAnalyzerGeneralSettings.nResolution = AudioSoundEditor.enumAnalyzerResolutions.e16Samples
        ElseIf mnu8Samples.Checked Then
            ASE_WaveAnalyzerGeneralSettings.nResolution = AudioSoundEditor.enumAnalyzerResolutions.e8Samples
        ElseIf mnu4Samples.Checked Then
            ASE_WaveAnalyzerGeneralSettings.nResolution = AudioSoundEditor.enumAnalyzerResolutions.e4Samples
        End If

        Return

    End Sub
    ''' <summary>
    ''' Overwrites ASE_LoadedSoundPath with the edited sound, in the container type it was loaded
    ''' from. WAV bit depth, channel count and sample rate come from the editor's file-info strings.
    ''' Any other file type opens AudioEditorExport instead. A non-empty selection exports only that
    ''' part; otherwise the whole sound is exported.
    ''' </summary>
    Private Sub Save_Sound_Based_On_Format()

        Dim strBitDepth As String = ASE.GetFileInfo(AudioSoundEditor.enumEditorSoundInfo.SoundBitDepth)
        Dim strChannelMode As String = ASE.GetFileInfo(AudioSoundEditor.enumEditorSoundInfo.SoundChannelMode)
        Dim strSampleRate As String = ASE.GetFileInfo(AudioSoundEditor.enumEditorSoundInfo.SoundSampleRate)
        Dim nSamplerate As Integer
        Dim nChannels As Short
        Dim bselection As Boolean = False
        Dim nStartSample As Integer = 0
        Dim nEndSample As Integer = 0

        ' Only "32" and "24" are kept; any other depth string, such as "8", is encoded as 16-bit.
        ' The WAV mode is set even when the format chosen below is MP3 or Ogg.
        Select Case strBitDepth.Substring(0)
            Case "32"
                ASE.EncodeFormats.WAV.EncodeMode = AudioSoundEditor.enumWavEncodeModes.e32Bit
            Case "24"
                ASE.EncodeFormats.WAV.EncodeMode = AudioSoundEditor.enumWavEncodeModes.e24Bit
            Case Else
                ASE.EncodeFormats.WAV.EncodeMode = AudioSoundEditor.enumWavEncodeModes.e16Bit
        End Select

        ' Only "1" is treated as mono; every other channel-mode string gives 2 channels.
        Select Case strChannelMode.Substring(0)
            Case "1"
                nChannels = 1
            Case Else
                nChannels = 2
        End Select

        ' Only 48000 and 96000 are kept; any other rate, such as 22050, is exported at 44100.
        Select Case strSampleRate.Substring(0)
            Case "48000"
                nSamplerate = 48000
            Case "96000"
                nSamplerate = 96000
            Case Else
                nSamplerate = 44100
        End Select

        ' Determine sound type
        Select Case (ASE.GetFileType)
            Case AudioSoundEditor.enumFileTypes.eWaveform
                ASE.EncodeFormats.FormatToUse = AudioSoundEditor.enumEncodingFormats.eWav
            Case AudioSoundEditor.enumFileTypes.eMP3
                ASE.EncodeFormats.FormatToUse = AudioSoundEditor.enumEncodingFormats.eMP3
            Case AudioSoundEditor.enumFileTypes.eOggVorbis
                ASE.EncodeFormats.FormatToUse = AudioSoundEditor.enumEncodingFormats.eOggVorbis
            Case Else
                AudioEditorExport.ShowDialog()
                Return
        End Select

        ' Get selection
        Call ASE.DisplayWaveformAnalyzer.GetSelection(bselection, nStartSample, nEndSample)
        ' A zero-length selection, where start equals end, counts as no selection.
        If nStartSample = nEndSample Then bselection = False

        ' Without a selection, the export runs from 0 to -1, the same open-ended pair the stop
        ' handler gives SetSelection when it clears a selection.
        If bselection = False Then
            nStartSample = 0
            nEndSample = -1
        End If

        Dim result As System.Windows.Forms.DialogResult
        ' Confirmation is asked only when the file exists. Cancel is the default button, so
        ' pressing Enter keeps the old file.
        If My.Computer.FileSystem.FileExists(ASE_LoadedSoundPath) Then
            If UILanguage = "english" Then
                result = MessageBox.Show("Would you like to overwrite the existing file:" & Chr(13) & Chr(10) & ASE_LoadedSoundPath, "Audio Editor", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Else
                result = MessageBox.Show("Möchten Sie die folgende Datei überschreiben:" & Chr(13) & Chr(10) & ASE_LoadedSoundPath, "Audio Editor", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            End If
            If result = Windows.Forms.DialogResult.Cancel Then Return
        End If

        Dim exret As Integer

        If UILanguage = "english" Then
            AudioEditorProgress.lblMessage.Text = "Exporting sound: " & ASE_LoadedSoundPath
        Else
            AudioEditorProgress.lblMessage.Text = "Exportiere Sound: " & ASE_LoadedSoundPath
        End If

        ' The export-done handler reloads the file named in the save dialog: here the sound's own.
        SaveFileDialog.FileName = ASE_LoadedSoundPath

        ' An exception or a nonzero return stops the save; the progress dialog is shown after
        ' ExportToFile returns, and the unsaved flag is cleared once that dialog closes.
        Try
            ' A nonzero return is turned into an IOException that carries the code, so both kinds
            ' of failure reach the user through the same message box.
            exret = ASE.ExportToFile(nSamplerate, nChannels, 0, nStartSample, nEndSample, ASE_LoadedSoundPath)
            If exret <> 0 Then Throw New IOException(exret.ToString)
        Catch ex As Exception
            If UILanguage = "english" Then
                MessageBox.Show("Export to file was not possible and returned Error " & ex.Message, "Audio Editor Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("Export in Datei war nicht möglich und ergab den Fehler :" & ex.Message, "Audio Editor Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return
        End Try

        AudioEditorProgress.ShowDialog()
        ASE_SoundMustBeSaved = False

    End Sub
    ''' <summary>
    ''' Shows the "no sound" error in the current UI language.
    ''' </summary>
    Private Sub NoSoundLoadedMessage()
        If UILanguage = "english" Then
            MessageBox.Show("No sound loaded!", "Audio Editor", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Else
            MessageBox.Show("Kein Sound geladen!", "Audio Editor", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If

        Return

    End Sub
    ''' <summary>
    ''' Returns True when the caller may go on, either because nothing is unsaved or because the
    ''' user chose OK. Cancel is the default button, so pressing Enter keeps the edits.
    ''' </summary>
    Private Function SoundMustBeSavedWarning() As Boolean
        If ASE_SoundMustBeSaved = True Then

            Dim result As System.Windows.Forms.DialogResult

            If UILanguage = "english" Then
                result = MessageBox.Show("The edited sound was not saved!" & Chr(13) & Chr(10) & "Click OK to continue without saving.", "Audio Editor", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
            Else
                result = MessageBox.Show("Der bearbeitete Sound wurde noch nicht gespeichert!" & Chr(13) & Chr(10) & "Klicken Sie OK um ohne Speichern fortzufahren.", "Audio Editor", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
            End If

            If result = Windows.Forms.DialogResult.Cancel Then Return False

        End If

        Return True

    End Function
    ''' <summary>
    ''' Halves the visible width when zooming in, or doubles it when zooming out, and centres the
    ''' new window on PositionInMsec, clamping it at the start or end of the sound. Zooming in stops
    ''' once the width is below 10. Example in a 60000-long sound with width 4000, zooming in: the
    ''' width becomes 2000 and the half-width 1000. Position 1500 gives 500–2500, position 600 gives
    ''' 0–2000, and position 59500 gives 58000 to -1.
    ''' </summary>
    Private Sub CenterWaveformAroundPosition(ByVal PositionInMsec As Integer, ByVal zoom As Boolean)
        If ASE_SoundIsLoaded = False Then Return

        Dim NewDisplayWidth As Integer
        Dim NewDisplayWidthMsec As Integer
        Dim nUnits As Integer
        Dim nRelativePosition As Integer

        ASE.DisplayWaveformAnalyzer.GetDisplayWidth(NewDisplayWidthMsec, nUnits)

        If zoom = True Then

            ' Zoom in

            If NewDisplayWidthMsec < 10 Then Return
            ' "/" yields a Double, which is rounded to the nearest even Integer on assignment; a
            ' width of 15 becomes 8, and 13 becomes 6.
            NewDisplayWidth = NewDisplayWidthMsec / 2

        Else

            ' Zoom Out

            NewDisplayWidth = NewDisplayWidthMsec * 2

        End If

        nRelativePosition = NewDisplayWidth / 2

        ' Comparing with half the duration decides which edge the window may hit: the start for
        ' early positions and the end for late ones.
        If PositionInMsec < ASE.GetSoundDuration / 2 Then

            If (PositionInMsec - nRelativePosition) > 0 Then

                ASE.DisplayWaveformAnalyzer.SetDisplayRange(PositionInMsec - nRelativePosition, PositionInMsec + nRelativePosition)

            Else

                ' Set far left

                ASE.DisplayWaveformAnalyzer.SetDisplayRange(0, NewDisplayWidth)

            End If

        Else

            ' Near the end, the window is pinned to finish at the sound's end, with -1 as the open
            ' end.
            If (PositionInMsec + nRelativePosition) < ASE.GetSoundDuration Then

                ASE.DisplayWaveformAnalyzer.SetDisplayRange(PositionInMsec - nRelativePosition, PositionInMsec + nRelativePosition)

            Else
                ' Set far right
                ASE.DisplayWaveformAnalyzer.SetDisplayRange(ASE.GetSoundDuration - NewDisplayWidth, -1)

            End If

        End If

        Return

    End Sub
    ''' <summary>
    ''' Stores the new start through Audio.SetRangeStart, updates the label, and replaces the marker
    ''' line. The line is removed and added again rather than moved, and UID_RangeStart must take
    ''' the new ID, or later removals would target a stale item.
    ''' </summary>
    Private Sub ChangeRangeStart(ByVal position As Integer)
        Audio.SetRangeStart(SelectedAudioEditorChannel, position)
        ' Display new range start label and set WaveformAnalyser verticalline
        lblRangeStart.Text = ADJS_ConvertMSToTimeString(position, True, True)
        ' Move range start line
        ASE.DisplayWaveformAnalyzer.GraphicItemRemove(UID_RangeStart)
        UID_RangeStart = AddVerticalLine("RangeStart", position, cRangeStartColor)
        ASE.DisplayWaveformAnalyzer.GraphicItemBuddyTextSet(UID_RangeStart, "Range Start", RangeStart_BuddyText, BuddyFont)

    End Sub
    ''' <summary>
    ''' Mirrors ChangeRangeStart for the range end, with the same remove-then-add step and the same
    ''' need to keep UID_RangeEnd current.
    ''' </summary>
    Private Sub ChangeRangeEnd(ByVal position As Integer)

        Audio.SetRangeEnd(SelectedAudioEditorChannel, position)
        ' Display new range end label and set WaveformAnalyser verticalline
        lblRangeEnd.Text = ADJS_ConvertMSToTimeString(position, True, True)
        ' Move range end line
        ASE.DisplayWaveformAnalyzer.GraphicItemRemove(UID_RangeEnd)
        UID_RangeEnd = AddVerticalLine("RangeEnd", position, cRangeEndColor)
        ASE.DisplayWaveformAnalyzer.GraphicItemBuddyTextSet(UID_RangeEnd, "Range End", RangeEnd_BuddyText, BuddyFont)

    End Sub
    ''' <summary>
    ''' Reads the visible range into the shared fields and sets ASE_DisplayRangeRequired when the
    ''' view does not cover the whole sound. This method never sets the flag back to False.
    ''' </summary>
    Private Sub CheckDisplayRange()
        ASE.DisplayWaveformAnalyzer.GetDisplayRange(ASE_DisplayRangeStart, ASE_DisplayRangeEnd)

        If ASE_DisplayRangeStart > 0 Or ASE_DisplayRangeEnd < ASE.GetSoundDuration Then ASE_DisplayRangeRequired = True

        Return

    End Sub
    ''' <summary>
    ''' A cue-in point of 0 or less draws no line, and UID_CueInPoint then keeps its previous value.
    ''' </summary>
    Public Sub SetCueInMarker()
        If Preset_TempBuffer.CueInPoint(SelectedAudioEditorChannel) > 0 Then
            UID_CueInPoint = AddVerticalLine("CueInPoint", Preset_TempBuffer.CueInPoint(SelectedAudioEditorChannel), cCueInPointColor)
            ASE.DisplayWaveformAnalyzer.GraphicItemBuddyTextSet(UID_CueInPoint, "Cue In", CueIn_BuddyText, BuddyFont)
        End If

        Return

    End Sub
    ''' <summary>
    ''' Removes whatever item UID_CueInPoint currently holds, so it relies on SetCueInMarker having
    ''' stored a current ID.
    ''' </summary>
    Public Sub RemoveCueInMarker()
        ASE.DisplayWaveformAnalyzer.GraphicItemRemove(UID_CueInPoint)

        Return

    End Sub
    ''' <summary>
    ''' Selecting btnDummy takes keyboard focus away from whichever control held it.
    ''' </summary>
    Public Sub RemoveFocus()
        btnDummy.Select()

        Return

    End Sub
    ''' <summary>
    ''' Every call overwrites the shared ASE_WaveAnalyzerVerticalLine struct with a solid,
    ''' flat-capped line, transparency factor 0 and the given colour, then adds the line. The
    ''' returned ID is the only handle for moving or removing that line later.
    ''' </summary>
    Public Function AddVerticalLine(ByVal friendly_name As String, ByVal position As Integer, ByVal color As System.Drawing.Color) As Short
        Dim nUID As Short

        ASE_WaveAnalyzerVerticalLine.color = color
        ASE_WaveAnalyzerVerticalLine.nDashCap = AudioSoundEditor.enumLineDashCaps.eFLAT
        ASE_WaveAnalyzerVerticalLine.nDashStyle = AudioSoundEditor.enumWaveformLineDashStyles.eSolid
        ASE_WaveAnalyzerVerticalLine.nHighCap = AudioSoundEditor.enumLineCaps.eFLAT
        ASE_WaveAnalyzerVerticalLine.nLowCap = AudioSoundEditor.enumLineCaps.eFLAT
        ASE_WaveAnalyzerVerticalLine.nTranspFactor = 0
        nUID = ASE.DisplayWaveformAnalyzer.GraphicItemVerticalLineAdd(friendly_name, "", position, ASE_WaveAnalyzerVerticalLine)
        Return nUID

    End Function
    ''' <summary>
    ''' Replaces any existing line for this cue number, labels the new one "Cue n" on a new line,
    ''' records it as the selected cue and reports it in the status bar. An array entry equal to
    ''' Nothing counts as no marker.
    ''' </summary>
    Public Sub AddCueListMarker(ByVal position As Integer, ByVal cuenumber As Short)
        If UID_CueListMarker(cuenumber) <> Nothing Then ASE.DisplayWaveformAnalyzer.GraphicItemRemove(UID_CueListMarker(cuenumber))
        UID_CueListMarker(cuenumber) = AddVerticalLine("CueListMarker", position, cCueListMarkerColor)
        ASE.DisplayWaveformAnalyzer.GraphicItemBuddyTextSet(UID_CueListMarker(cuenumber), vbCrLf & "Cue " & cuenumber.ToString, CueIn_BuddyText, BuddyFont)
        ASE_SelectedCueListIndex = cuenumber
        If UILanguage = "english" Then
            stbStatus.Text = "Cue marker " & cuenumber & " set at " & ADJS_ConvertMSToTimeString(position, False, True)
        Else
            stbStatus.Text = "Cue Marke " & cuenumber & " gesetzt bei " & ADJS_ConvertMSToTimeString(position, False, True)
        End If

    End Sub
    ''' <summary>
    ''' Moves the cue line only when an ID is stored for that cue, passing the same position for
    ''' both coordinates.
    ''' </summary>
    Public Sub MoveCueListMarker(ByVal position As Integer, ByVal cuenumber As Short)
        If UID_CueListMarker(cuenumber) <> Nothing Then ASE.DisplayWaveformAnalyzer.GraphicItemHorzPositionSet(UID_CueListMarker(cuenumber), position, position)
    End Sub
    ''' <summary>
    ''' Removes the cue line and clears the status text only when an ID is stored; the array entry
    ''' itself is left unchanged.
    ''' </summary>
    Public Sub RemoveCueListMarker(ByVal cuenumber As Short)
        If UID_CueListMarker(cuenumber) <> Nothing Then
            ASE.DisplayWaveformAnalyzer.GraphicItemRemove(UID_CueListMarker(cuenumber))
            stbStatus.Text = ""
        End If
    End Sub
#Region "Toolbuttons"
    ''' <summary>
    ''' Starts playback only when the channel is idle. The start position is the range start when a
    ''' range is enabled, otherwise the selection start when it is above 0, otherwise the last
    ''' remembered position. PlaySound_Chain runs before the position is set, and the timer then
    ''' polls every 30 ms.
    ''' </summary>
    Private Sub rbtnPlay_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rbtnPlay.MouseDown
        ' Start playback and update cursor
        Dim nIsSelection As Boolean = False
        Dim nSelectionStart As Integer = 0
        Dim nSelectionEnd As Integer = 0

        If ASE_SoundIsLoaded = False Then Return


        ' Get selection information
        Call ASE.DisplayWaveformAnalyzer.GetSelection(nIsSelection, nSelectionStart, nSelectionEnd)

        If ADJS_ChannelIsPlaying(SelectedAudioEditorChannel) = False Then

            PlaySound_Chain(SelectedAudioEditorChannel)
            If Preset_TempBuffer.RangeEnabled(SelectedAudioEditorChannel) = False Then
                If nSelectionStart > 0 Then
                    ADJS_SetPlaybackPosition(SelectedAudioEditorChannel, nSelectionStart, 0)
                Else
                    ADJS_SetPlaybackPosition(SelectedAudioEditorChannel, ASE_LatestPlaybackPosition, 0)
                End If
            Else
                ADJS_SetPlaybackPosition(SelectedAudioEditorChannel, Preset_TempBuffer.RangeStart(SelectedAudioEditorChannel), 0)
            End If

            tmrWaveformCursor.Interval = 30
            tmrWaveformCursor.Enabled = True

        End If
    End Sub
    ''' <summary>
    ''' Stopping the timer here leaves ASE_LatestPlaybackPosition at its last ticked value, which
    ''' the next Play resumes from.
    ''' </summary>
    Private Sub rbtnPause_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rbtnPause.MouseDown

        If ASE_SoundIsLoaded = False Then Return

        PauseSound_Chain(SelectedAudioEditorChannel)
        tmrWaveformCursor.Enabled = False
        Return
    End Sub
    ''' <summary>
    ''' While playing, Stop halts the sound and, if a selection starts above 0, parks the cursor and
    ''' the remembered position there. When already stopped, a further press rewinds to 0 and, if no
    ''' selection exists, moves the cursor to 0 and clears the selection. So pressing Stop twice
    ''' returns to the beginning.
    ''' </summary>
    Private Sub rbtnStop_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rbtnStop.MouseDown
        ' Stop playback and move cursor
        Dim nIsSelection As Boolean = False
        Dim nSelectionStart As Integer = 0
        Dim nSelectionEnd As Integer = 0

        If ASE_SoundIsLoaded = False Then Return

        ' Get selection information
        Call ASE.DisplayWaveformAnalyzer.GetSelection(nIsSelection, nSelectionStart, nSelectionEnd)

        If ADJS_ChannelIsPlaying(SelectedAudioEditorChannel) = True Then
            StopSound_Chain(SelectedAudioEditorChannel, ClickFix)
            tmrWaveformCursor.Enabled = False
            If nSelectionStart > 0 Then
                ASE.DisplayWaveformAnalyzer.GraphicItemHorzPositionSet(UID_PlaybackCursor, nSelectionStart, 0)
                ASE_LatestPlaybackPosition = nSelectionStart
            End If
        Else

            ADJS_SetPlaybackPosition(SelectedAudioEditorChannel, 0, 0)
            ASE_LatestPlaybackPosition = 0

            If nSelectionStart = nSelectionEnd Then
                ASE.DisplayWaveformAnalyzer.GraphicItemHorzPositionSet(UID_PlaybackCursor, 0, 0)
                ASE.DisplayWaveformAnalyzer.SetSelection(False, 0, -1)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Spooling runs while the button is held down and ends on the matching MouseUp through
    ''' SpoolStop.
    ''' </summary>
    Private Sub btnRewind_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnRewind.MouseDown
        If ASE_SoundIsLoaded = False Then Return
        SpoolRewind(SelectedAudioEditorChannel)
    End Sub
    Private Sub btnForward_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnForward.MouseDown
        If ASE_SoundIsLoaded = False Then Return
        SpoolForward(SelectedAudioEditorChannel)
    End Sub
    Private Sub btnRewind_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnRewind.MouseUp
        If ASE_SoundIsLoaded = False Then Return
        SpoolStop()
    End Sub
    Private Sub btnForward_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnForward.MouseUp
        If ASE_SoundIsLoaded = False Then Return
        SpoolStop()
    End Sub
    ''' <summary>
    ''' Resets the range start to 0; unlike the transport buttons, this handler does not check
    ''' ASE_SoundIsLoaded.
    ''' </summary>
    Private Sub btnResetRangeStart_Click(sender As Object, e As EventArgs) Handles btnResetRangeStart.Click
        ChangeRangeStart(0)
    End Sub
    ''' <summary>
    ''' Resets the range end to the full sound duration, so the range covers the whole sound
    ''' together with a start of 0.
    ''' </summary>
    Private Sub btnResetRangeEnd_Click(sender As Object, e As EventArgs) Handles btnResetRangeEnd.Click
        ChangeRangeEnd(ASE.GetSoundDuration)
    End Sub
    ''' <summary>
    ''' Works as a toggle: it stops a playing channel, or starts playback at the channel's range
    ''' start and syncs the radio buttons to match.
    ''' </summary>
    Private Sub btnPlayfromRangeStart_MouseDown(sender As Object, e As MouseEventArgs) Handles btnPlayfromRangeStart.MouseDown
        If ASE_SoundIsLoaded = False Then Return

        If ADJS_ChannelIsPlaying(SelectedAudioEditorChannel) Then
            StopSound_Chain(SelectedAudioEditorChannel, ClickFix)
            rbtnStop.Checked = True
            tmrWaveformCursor.Enabled = False
        Else
            PlaySound_Chain(SelectedAudioEditorChannel)
            rbtnPlay.Checked = True
            ADJS_SetPlaybackPosition(SelectedAudioEditorChannel, Preset_TempBuffer.RangeStart(SelectedAudioEditorChannel), 0)
            ' The playhead is moved at once, so it does not wait at its old spot until the first
            ' timer tick.
            ASE.DisplayWaveformAnalyzer.GraphicItemHorzPositionSet(UID_PlaybackCursor, Preset_TempBuffer.RangeStart(SelectedAudioEditorChannel), 0)
            tmrWaveformCursor.Enabled = True
        End If

    End Sub
#End Region

End Class
