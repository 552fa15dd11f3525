' Keeps a playlist of up to 100 presets, each a ClassPreset holding the settings of 64 channels
' plus preset-wide GPIO data, and moves those settings between the stored presets, the live audio
' engine and a shared working copy, Preset_TempBuffer. Recall_Preset stops and unloads channels,
' then loads a source preset into the engine, the displays and the working copy. PresetHasChanged
' compares a stored preset with that working copy, and Keep_Preset writes the working copy back.
' Position i in lstPresets corresponds to Preset(i + 1), with SelectedPreset holding that 1-based
' number, so every list edit shifts the array to match. Channel edits build a rearranged layout in
' Preset_CopyBuffer and recall it, and whole-preset cut, copy and paste go through
' Preset_Clipboard; Initialize_Preset_TempBuffer must run before any recall or comparison because
' both dereference the working copy.
Imports System.IO

Module Presets
    ''' <summary>
    ''' The bounds 0 to 100 give 101 slots. The list-to-array mapping (list index plus one)
    ''' addresses slots 1 to 100, which is why Add_Preset stops at 100 entries; Initialize_Presets
    ''' still creates an object for slot 0 as well.
    ''' </summary>
    Public Preset(100) As ClassPreset
    ''' <summary>
    ''' 1-based number of the preset active in lstPresets, kept equal to SelectedIndex + 1 by the
    ''' selection routines; Keep_Preset and CheckPresetChanges act on this slot.
    ''' </summary>
    Public SelectedPreset As Integer = 1
    ''' <summary>
    ''' Working copy of the 64 live channels. Recall_Preset fills it, Keep_Preset copies it into a
    ''' stored preset, PresetHasChanged compares against it, and the channel edit routines read it
    ''' as the current layout. It stays Nothing until Initialize_Preset_TempBuffer runs.
    ''' </summary>
    Public Preset_TempBuffer As ClassPreset
    ''' <summary>
    ''' Scratch preset for channel editing. Channel slot 0 holds a single cut or copied channel,
    ''' while slots 1 to 64 receive a rearranged layout that Recall_Preset then loads into the
    ''' engine.
    ''' </summary>
    Public Preset_CopyBuffer As New ClassPreset
    ''' <summary>
    ''' Holds one whole preset for Cut_Preset, Copy_Preset and Paste_Preset; each cut or copy
    ''' replaces it with a new ClassPreset, so a paste takes the most recent capture.
    ''' </summary>
    Public Preset_Clipboard As ClassPreset
    ''' <summary>
    ''' Set True once Cut_Channel or Copy_Channel has placed a channel into slot 0 of
    ''' Preset_CopyBuffer.
    ''' </summary>
    Public Preset_CopyBuffer_Valid As Boolean = False
    ''' <summary>
    ''' Gate for Paste_Preset: False until the first Cut_Preset or Copy_Preset, after which nothing
    ''' in this module sets it back.
    ''' </summary>
    Public Preset_Clipboard_Valid As Boolean = False
    Public VST_Copybuffer As New ClassPreset
    ''' <summary>
    ''' Set True by PresetHasChanged whenever it finds a difference; CheckPlaylistSavedStatus reads
    ''' it to decide whether to prompt. Nothing in this module resets it to False.
    ''' </summary>
    Public PlaylistMustBeSaved As Boolean = False
    ''' <summary>
    ''' Cleared by both full reset routines together with LoadedPlaylistFile.
    ''' </summary>
    Public FileFormatMustBeChecked As Boolean = False
    ''' <summary>
    ''' Initialization
    ''' </summary>


    Public Sub Initialize_Presets()

        ' Replaces every preset slot, 0 to 100, with a new ClassPreset, so all stored names and
        ' channel data are discarded. The list box is not touched here, which is why both reset
        ' routines clear lstPresets themselves before calling this.
        SystemMessages.AddSystemMessage("Initializing Presets...", "System")

        For counter As Integer = 0 To 100
            Preset(counter) = New ClassPreset
        Next

    End Sub

    Public Sub Initialize_Preset_TempBuffer()

        SystemMessages.AddSystemMessage("Initializing Preset Temporary Buffer...", "System")

        ' Replacing the object drops the live-state data and file lists held for the previous
        ' preset; the reset routines call this right after Initialize_Presets so stored presets
        ' and working copy start empty together.
        Preset_TempBuffer = New ClassPreset

        ' Clears the 24-line GPIO function copy buffers of all three devices; 24 matches the
        ' number of lines per device used by every PIO field in this module.
        For counter As Short = 1 To 24
            GPIOFunctionCopyBufferDevice1(counter) = ""
            GPIOFunctionCopyBufferDevice2(counter) = ""
            GPIOFunctionCopyBufferDevice3(counter) = ""
        Next

    End Sub


    ''' <summary>
    ''' Removes all Presets and Sounds
    ''' </summary>

    Public Sub RemovePresetsAndSounds()

        ' Panic Stop

        PanicStop(1, 64)

        ' Teardown order: playback on channels 1 to 64 is stopped, then VST effects are unloaded,
        ' then each channel's equalizer is removed before its sound is closed, so nothing is still
        ' attached to a sound when it is released. Unlike RemoveAllPresets, this also empties the
        ' sound playlist and leaves lstPresets without any entry, and SelectedPreset is not
        ' changed.
        UnloadAllVSTEffects()

        ' Unload Sounds

        For counter As Short = 1 To 64
            ' The ADJS flags are checked first so only equalizers and sounds that are actually
            ' loaded get released.
            If ADJS_EQLoadedInChannel(counter) = True Then SetEqualizer(counter, False)
            If ADJS_SoundIsLoaded(counter) = True Then ADJS_CloseSound(counter)
        Next

        ' Remove Presets

        MainForm.lstPresets.Items.Clear()

        ' Initialize Preset Buffer and Temptbuffer

        Initialize_Presets()
        ' Stored presets and working copy are both reset after lstPresets is cleared, so the list
        ' and the array are empty at the same time.
        Initialize_Preset_TempBuffer()

        ' Initialize the playlist by removing every sound

        MainForm.lstSounds.Items.Clear()

        ' Reset Grid

        Reset_ChannelGrid(True)
        ' Clearing the label removes the playlist name shown in the main window, matching the
        ' reset of LoadedPlaylistFile that follows.
        MainForm.lblPlaylist.Text = ""

        ' Reset Playlistfilename

        LoadedPlaylistFile = ""
        ' With LoadedPlaylistFile empty, a later save requested through CheckPlaylistSavedStatus
        ' goes through the save dialog instead of writing to a previous file.
        FileFormatMustBeChecked = False

    End Sub

    ''' <summary>
    ''' Removes All Presets But Do Not Remove Sounds or In/Out Assignments
    ''' </summary>

    Public Sub RemoveAllPresets()

        ' Panic Stop

        PanicStop(1, 64)

        ' Remove VST Effects

        UnloadAllVSTEffects()

        ' Unload Sounds

        For counter As Short = 1 To 64
            ' Same per-channel release as in RemovePresetsAndSounds: equalizer first, then the
            ' sound, for each of the 64 channels.
            If ADJS_EQLoadedInChannel(counter) = True Then SetEqualizer(counter, False)
            If ADJS_SoundIsLoaded(counter) = True Then ADJS_CloseSound(counter)
        Next

        ' Remove Presets

        MainForm.lstPresets.Items.Clear()

        ' Initialize Preset Buffer and Temptbuffer

        Initialize_Presets()
        ' Unlike RemovePresetsAndSounds, the sound playlist is kept and a single new preset is
        ' added after the grid reset. Because lstPresets is empty at that point, Add_Preset names
        ' the entry "Preset 1", selects index 0 and sets SelectedPreset to 1.
        Initialize_Preset_TempBuffer()

        ' Reset Grid

        Reset_ChannelGrid(True)

        ' Add Preset

        Add_Preset()

        ' Reset Playlistfilename

        MainForm.lblPlaylist.Text = ""
        ' The file name and its label are cleared after Add_Preset, so the playlist counts as
        ' untitled afterwards.
        LoadedPlaylistFile = ""
        FileFormatMustBeChecked = False

    End Sub

    ''' <summary>
    ''' Reset All Channels In A Preset
    ''' </summary>

    Public Sub Reset_Preset_AllChannels(ByVal presetnumber As Integer)

        ' Panic Stop

        PanicStop(1, 64)

        ' Remove VST Effects

        UnloadAllVSTEffects()

        ' Unload Sounds

        For counter As Short = 1 To 64
            ' Releases each loaded equalizer and sound, then points the preset's stored output
            ' device for the channel to entry 0 of the active engine's device display list: the
            ' ASIO list for "ASIO", the WDM list for "WDM". For any other engine name the stored
            ' device name is left as it was.
            If ADJS_EQLoadedInChannel(counter) = True Then SetEqualizer(counter, False)
            If ADJS_SoundIsLoaded(counter) = True Then ADJS_CloseSound(counter)
            If ADJS_AudioEngine = "ASIO" Then
                Preset(presetnumber).SoundDeviceName(counter) = ZENNENO_SoundDeviceDisplayName(0)
            ElseIf ADJS_AudioEngine = "WDM" Then
                Preset(presetnumber).SoundDeviceName(counter) = ROSWDM_SoundDeviceDisplayName(0)
            End If

            ' The loaded flag is forced False for all 64 channels, including those that had no
            ' sound, so the engine flags agree with the reset preset.
            ADJS_SoundIsLoaded(counter) = False
        Next

        ' Reset the Preset

        Preset(presetnumber).Reset_SingleChannel(1, 64)

    End Sub

    ''' <summary>
    ''' Cut Preset
    ''' </summary>

    Public Sub Cut_Preset(ByVal index As Integer)

        ' Stop

        PanicStop(1, 64)

        ' Optional: Save changes

        If Preferences.chkKeepPresetChanges.Checked = True Then Keep_Preset(SelectedPreset, True)

        ' Copy preset to clipboard

        Preset_Clipboard = New ClassPreset

        ' With the keep-changes preference on, live edits are first saved into the selected
        ' preset, so the clipboard receives them. The copy is taken from Preset(SelectedPreset),
        ' while index only tells Remove_Preset which list entry to delete. include_gpio is True,
        ' so the preset-wide PIO settings are copied as well; they are rewritten with the same
        ' values on each of the 64 passes.
        For counter As Short = 1 To 64
            Copy_From_Source_To_Target_Channel(Preset(SelectedPreset), counter, Preset_Clipboard, counter, True)
        Next

        ' The channel copy routine does not carry the preset name, so it is copied here; the
        ' status message and Paste_Preset both use it.
        Preset_Clipboard.Name = Preset(SelectedPreset).Name
        Preset_Clipboard_Valid = True

        ' Delete preset from playlist

        Remove_Preset(index)

        ' Update Status

        If UILanguage = "english" Then
            ' The status text is English only when UILanguage is exactly "english"; every other
            ' value, not only "deutsch", gets the German text.
            MainForm.stbStatus.Text = "Preset '" & Preset_Clipboard.Name & "' was copied to clipboard!"
        Else
            MainForm.stbStatus.Text = "Preset '" & Preset_Clipboard.Name & "' wurde in den Zwischenspeicher kopiert!"
        End If

    End Sub

    ''' <summary>
    ''' Copy Preset
    ''' </summary>

    Public Sub Copy_Preset(ByVal index As Integer)

        ' Optional: Save changes

        If Preferences.chkKeepPresetChanges.Checked = True Then Keep_Preset(SelectedPreset, True)

        ' Copy preset to clipboard

        Preset_Clipboard = New ClassPreset

        ' Same capture as in Cut_Preset, but without stopping playback and without removing the
        ' entry, so the preset stays in the playlist.
        For counter As Short = 1 To 64
            Copy_From_Source_To_Target_Channel(Preset(SelectedPreset), counter, Preset_Clipboard, counter, True)
        Next

        Preset_Clipboard.Name = Preset(SelectedPreset).Name
        ' From now on Paste_Preset accepts the clipboard, until another cut or copy replaces its
        ' contents.
        Preset_Clipboard_Valid = True

        ' Update Status

        If UILanguage = "english" Then
            MainForm.stbStatus.Text = "Preset '" & Preset_Clipboard.Name & "' was copied to clipboard!"
        Else
            MainForm.stbStatus.Text = "Preset '" & Preset_Clipboard.Name & "' wurde in den Zwischenspeicher kopiert!"
        End If

    End Sub

    ''' <summary>
    ''' Paste Preset
    ''' </summary>

    Public Sub Paste_Preset(ByVal index As Integer)

        ' Check if there is something to paste

        If Preset_Clipboard_Valid = False Then
            ' With nothing captured yet, the paste only shows an error box in the interface
            ' language and leaves list and presets unchanged.
            If UILanguage = "english" Then
                MessageBox.Show("The clipboard does not contain Preset data!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Der Preset Zwischenspeicher enthält keine Daten!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else

            ' Stop

            PanicStop(1, 64)

            ' Add a new preset at the current position, the old presets will be moved down

            MainForm.lstPresets.Items.Insert(index, Preset_Clipboard.Name)

            ' Copy presets list down

            If index + 1 < MainForm.lstPresets.Items.Count Then
                ' After the insert the list holds one entry more than the array has filled slots,
                ' so presets from slot index + 1 onward move one slot down. Counting downward
                ' reads each slot before it is overwritten. Example: three presets, paste at index
                ' 1: the count becomes 4, the loop runs 4 then 3, giving Preset(4) = Preset(3) and
                ' Preset(3) = Preset(2), which frees slot 2 for list position 1. Pasting at the
                ' end (index equal to the old count) skips the loop.
                For counter As Integer = MainForm.lstPresets.Items.Count To index + 2 Step -1
                    Copy_FromToPreset(counter, counter - 1)
                Next
            End If

            ' Put Contents From Clipboard To Current Preset Position

            For counter As Short = 1 To 64
                ' Writes all 64 channels and the PIO settings from the clipboard into
                ' Preset(SelectedPreset), using SelectedPreset as it stands before the selection
                ' change that follows.
                Copy_From_Source_To_Target_Channel(Preset_Clipboard, counter, Preset(SelectedPreset), counter, True)
            Next

            ' Retrieve New Settings

            MainForm.lstPresets.SelectedIndex = index
            ' Selecting the new entry and then deriving SelectedPreset from it keeps the 1-based
            ' mapping: a paste at index 1 gives SelectedPreset 2.
            SelectedPreset = MainForm.lstPresets.SelectedIndex + 1

            ' Do not show "Preset Changed" message

            Preset(SelectedPreset).Name = Preset_Clipboard.Name

            ' Update External Controls

            If Preferences.chkDM500Enabled.Checked = True And Preferences.optDM500Size_3.Checked = True Then
                ' The DM500 display is redrawn only when it is enabled and its size-3 option is
                ' selected; other sizes are not redrawn here.
                DM500.DM500_Draw_PresetList()
            End If

            If Preferences.chkTREnabled.Checked = True Then
                ' ComMode picks which of the three TR display drivers redraws the preset names; a
                ' ComMode matching none of these values redraws nothing.
                Select Case ComMode
                    Case "TR-1"
                        EA9710DrawPresetList()
                    Case "TR-2"
                        EA408DrawPresetList()
                    Case "TR-3"
                        GTT70ADisplay.Draw_Preset_Names()
                End Select
            End If

            ' Update Status

            If UILanguage = "english" Then
                ' Uses the same "english" versus everything-else language rule as the other status
                ' messages.
                MainForm.stbStatus.Text = "Preset '" & Preset_Clipboard.Name & "' was inserted from clipboard!"
            Else
                MainForm.stbStatus.Text = "Preset '" & Preset_Clipboard.Name & "' wurde aus dem Zwischenspeicher eingefügt!"
            End If

        End If

    End Sub


    ''' <summary>
    ''' Recalls Preset Data From Sourcepreset into Targetpreset
    ''' </summary>

    Public Sub Recall_Preset(ByRef SourcePreset As ClassPreset, ByVal startchannel As Short, ByVal endchannel As Short, ByVal silent As Boolean, ByVal no_grid_updates As Boolean, ByVal include_gpio As Boolean)

        ' Wait Cursor

        SetGlobalMouseCursor(Cursors.WaitCursor)

        ' Stop

        PanicStop(startchannel, endchannel)

        ' Do not update Grids if set in the advanced settings

        If AdvancedSetting_NoGridUpdatesOnRecall = True Then
            ' The advanced setting overrides whatever the caller passed. Because no_grid_updates
            ' is ByVal, only this call's copy changes, and the same value then governs both the
            ' BeginUpdate and the EndUpdate of the grid.
            no_grid_updates = True
        End If

        ' Show Loading Message

        If silent = False Then

            ' The loading text is set only for "english" or "deutsch"; with any other UILanguage
            ' the window shows whatever text it held last.
            If UILanguage = "english" Then
                Message.lblMessage.Text = "Loading Preset - please wait ..."
            End If
            If UILanguage = "deutsch" Then
                Message.lblMessage.Text = "Lade Preset - bitte warten ..."
            End If

            ' Refresh paints the message window immediately, before the long-running unload and
            ' load work begins.
            Message.Show()
            Message.Refresh()

        End If

        ' TR Display Preparations

        If Preferences.chkTREnabled.Checked = True Then
            Select Case ComMode

                Case "TR-1"

                    ' For TR-1, burst mode is on for the whole recall and switched off at the end,
                    ' after EA9710SetSoundOptions has sent the settings; the other TR modes need
                    ' no preparation here.
                    EA9710OptionBurstMode = True

            End Select
        End If

        ' Lets pending paint events run so the message window and the wait cursor appear before
        ' the channels are unloaded.
        Application.DoEvents()

        ' Freeze Grid

        If no_grid_updates = True Then
            ' Freezing the grid suppresses redraws while up to 64 channels are rewritten; the
            ' matching EndUpdate and Refresh come after the VST effects are loaded.
            MainForm.SfGrid.BeginUpdate()
        End If

        ' Transfer all relevent data from Source Preset to tempbuffer to make sure everything happens at the same time
        ' as all active sounds have been stopped.

        ' First Channel File Lists

        Preset_TempBuffer.Reset_ChannelFileList(startchannel, endchannel)

        ' File lists are copied, and checked for online status, before any sound is unloaded, so
        ' the working copy's lists are ready before the engine changes. Only the paths are
        ' assigned here, into lists that were reset just above for the same channel range.
        For counter As Short = startchannel To endchannel
            ' A channel with no entries is skipped; positions run from 0 to count - 1, so a count
            ' of 3 copies positions 0, 1 and 2.
            If SourcePreset.ChannelFileListCount(counter) > 0 Then
                For counter2 As Integer = 0 To SourcePreset.ChannelFileListCount(counter) - 1
                    Preset_TempBuffer.ChannelFileList_FilePath(counter, counter2) = SourcePreset.ChannelFileList_FilePath(counter, counter2)
                Next
            End If
        Next

        ' Check and store if File is Online

        For counter As Short = startchannel To endchannel
            If Preset_TempBuffer.ChannelFileListCount(counter) > 0 Then
                For counter2 As Integer = 0 To Preset_TempBuffer.ChannelFileListCount(counter) - 1
                    ' A path containing ">" is never looked up on disk and is marked FileIsOnline
                    ' False. The IsCaption flag further down is set True for the same marker.
                    If Preset_TempBuffer.ChannelFileList_FilePath(counter, counter2).Contains(">") Then
                        Preset_TempBuffer.ChannelFileList_FileIsOnline(counter, counter2) = False
                    Else
                        ' File.Exists returns False rather than throwing for a missing,
                        ' inaccessible or malformed path, so every entry ends with a definite
                        ' online flag.
                        If File.Exists(Preset_TempBuffer.ChannelFileList_FilePath(counter, counter2)) = True Then
                            Preset_TempBuffer.ChannelFileList_FileIsOnline(counter, counter2) = True
                        Else
                            Preset_TempBuffer.ChannelFileList_FileIsOnline(counter, counter2) = False
                        End If
                    End If
                Next
            End If
        Next

        ' Unload all Sounds

        For counter As Short = startchannel To endchannel
            ' Each channel in the range is emptied in this order: equalizer off, VST effects
            ' removed, sound closed, so the engine slot is free before the new sound is loaded
            ' into it. Channels outside startchannel to endchannel are neither stopped nor
            ' unloaded.
            If ADJS_EQLoadedInChannel(counter) = True Then SetEqualizer(counter, False)
            UnloadAllVSTEffectsFromChannel(counter)
            If ADJS_SoundIsLoaded(counter) = True Then ADJS_CloseSound(counter)
        Next

        ' Load Sounds from new Preset

        For counter As Short = startchannel To endchannel

            ' Update Screen

            If no_grid_updates = False Then Application.DoEvents()

            ' Reset speaker configuration

            If ADJS_AudioEngine = "WDM" Or ADJS_AudioEngine = "WASAPI" Then
                ' With WDM or WASAPI and a device reporting more than two surround speakers, the
                ' channel is switched to the source preset's device before the sound is loaded;
                ' every channel is switched again after loading.
                If ADJS_Get_Surround_Speakers_Count(counter) > 2 Then
                    ChangeOutputDevice(counter, SourcePreset.SoundDeviceName(counter), True)
                End If
            End If

            ' Load Sound

            If SourcePreset.LoadedSoundFile(counter) <> "-" Then

                If File.Exists(SourcePreset.LoadedSoundFile(counter)) = True Then

                    If ADJS_LoadSound(counter, SourcePreset.LoadedSoundFile(counter)) = 0 Then
                        ADJS_SoundIsLoaded(counter) = True
                        Preset_TempBuffer.LoadedSoundFile(counter) = SourcePreset.LoadedSoundFile(counter)
                        ' WAV info is read only after a successful load; the failed-load branch
                        ' resets it, while the missing-file branch leaves it untouched.
                        Read_WAV_File_Info(SourcePreset.LoadedSoundFile(counter), counter)
                    Else
                        ADJS_SoundIsLoaded(counter) = False
                        Preset_TempBuffer.LoadedSoundFile(counter) = SourcePreset.LoadedSoundFile(counter)
                        Reset_WAV_File_Info(counter)
                    End If
                Else
                    ADJS_SoundIsLoaded(counter) = False
                    Preset_TempBuffer.LoadedSoundFile(counter) = SourcePreset.LoadedSoundFile(counter)
                End If
            Else
                ADJS_SoundIsLoaded(counter) = False
                Preset_TempBuffer.LoadedSoundFile(counter) = "-"
            End If

            ' Set Sound Device

            ChangeOutputDevice(counter, SourcePreset.SoundDeviceName(counter), True)
            ' The output is set from the working copy's device name rather than from the source;
            ' this method does not assign that field itself.
            Set_Output(counter, Preset_TempBuffer.SoundDeviceName(counter))

            ' Set Surround Speaker

            Preset_TempBuffer.SurroundSpeaker(counter) = SourcePreset.SurroundSpeaker(counter)
            ' The speaker choice goes into the working copy first and is then applied, so
            ' Keep_Preset and PresetHasChanged see it.
            Set_SurroundSpeaker(counter, Preset_TempBuffer.SurroundSpeaker(counter))

            ' Check & Transfer Sound Device Surround Speaker Settings

            If ADJS_SoundIsLoaded(counter) = True Then
                If ADJS_AudioEngine = "WDM" Or ADJS_AudioEngine = "WASAPI" Then
                    If ADJS_Get_Surround_Speakers_Count(counter) > 2 Then
                        ' For a loaded sound on a multi-speaker WDM or WASAPI device, the surround
                        ' configuration is applied and then the stored speaker is selected; stereo
                        ' devices and unloaded channels skip this step.
                        ADJS_Set_Surround_Configuration(counter)
                        ADJS_Set_Surround_Speaker(counter, Preset_TempBuffer.SurroundSpeaker(counter))
                    End If
                End If
            End If

            ' Update Pathlist, File List, Info and selects Next File In File List

            Preset_TempBuffer.PathlistIndex(counter) = SourcePreset.PathlistIndex(counter)

            ' Both sound lists are filled after PathlistIndex is set, so the selection further
            ' down refers to an entry of the freshly filled lists.
            Fill_Hosted_Soundlist(counter)
            T3_FillSoundlist(counter)

            ' The channel counts as a caption when the file-list entry at the current
            ' PathlistIndex contains ">", the same marker that the online check treats as not
            ' being a file.
            If Preset_TempBuffer.ChannelFileList_FilePath(counter, Preset_TempBuffer.PathlistIndex(counter)).Contains(">") Then
                Preset_TempBuffer.IsCaption(counter) = True
            Else
                Preset_TempBuffer.IsCaption(counter) = False
            End If

            ' A list entry is selected only for a channel with a sound path, loaded or not, or for
            ' a caption; an empty channel shows no selection.
            If Preset_TempBuffer.LoadedSoundFile(counter) <> "-" Or Preset_TempBuffer.IsCaption(counter) = True Then
                Select_Hosted_Soundlist_Entry(counter, Preset_TempBuffer.PathlistIndex(counter))
                T3_SelectSoundlistEntry(counter, Preset_TempBuffer.PathlistIndex(counter))
            End If

            ' Info is copied into the working copy and shown in both displays. From here on each
            ' setting is applied in up to three calls: the engine or state setter (SetX or
            ' Audio.SetX), the Set_X display update and, for some settings, a T3_ mirror. These
            ' settings are not written to Preset_TempBuffer by this method, so what Keep_Preset
            ' later saves for them depends on those calls.
            Preset_TempBuffer.Info(counter) = SourcePreset.Info(counter)
            Set_Info(counter, Preset_TempBuffer.Info(counter))
            T3_Set_Info(counter, Preset_TempBuffer.Info(counter))

            ' Rangestart

            SetRangeStart(counter, SourcePreset.RangeStart(counter))

            ' Rangeend

            If SourcePreset.RangeEnd(counter) > 0 Then
                ' A RangeEnd of 0 or less means the whole sound: with RangeEnd 0 and a sound of
                ' 180000 ms, the range end becomes 180000.
                SetRangeEnd(counter, SourcePreset.RangeEnd(counter))
            Else
                SetRangeEnd(counter, ADJS_GetSoundLengthMSec(counter))
            End If

            ' RangeEnabled

            SetRange(counter, SourcePreset.RangeEnabled(counter))
            Set_Range(counter, SourcePreset.RangeEnabled(counter))

            ' Volume

            Audio.SetVolume(counter, SourcePreset.Volume(counter))
            Set_Volume(counter, SourcePreset.Volume(counter))

            ' Pan

            SetPan(counter, SourcePreset.Pan(counter))
            Set_Pan(counter, SourcePreset.Pan(counter))

            ' Varispeed

            Audio.SetVarispeed(counter, SourcePreset.Varispeed(counter))
            Set_VariSpeed(counter, SourcePreset.Varispeed(counter))

            ' FadeIn

            Audio.SetFadeIn(counter, SourcePreset.FadeIn(counter))
            Set_FadeIn(counter, SourcePreset.FadeIn(counter))

            ' FadeOut

            Audio.SetFadeOut(counter, SourcePreset.FadeOut(counter))
            Set_FadeOut(counter, SourcePreset.FadeOut(counter))

            ' FadeInCurve

            Audio.SetFadeInCurve(counter, SourcePreset.FadeInCurve(counter))
            Set_FadeInCurve(counter, SourcePreset.FadeInCurve(counter))

            ' FadeOutCurve

            Audio.SetFadeOutCurve(counter, SourcePreset.FadeOutCurve(counter))
            Set_FadeOutCurve(counter, SourcePreset.FadeOutCurve(counter))

            ' FadesEnabled

            SetFades(counter, SourcePreset.FadesEnabled(counter))
            Set_Fades(counter, SourcePreset.FadesEnabled(counter))

            ' Restart

            SetRestart(counter, SourcePreset.Restart(counter))
            Set_Restart(counter, SourcePreset.Restart(counter))
            T3_Set_Restart(counter, SourcePreset.Restart(counter))

            ' Loop

            SetLoop(counter, SourcePreset.Looped(counter))
            Set_Loop(counter, SourcePreset.Looped(counter))
            T3_Set_Loop(counter, SourcePreset.Looped(counter))

            ' Pause

            SetPause(counter, SourcePreset.Pause(counter))
            Set_Pause(counter, SourcePreset.Pause(counter))
            T3_Set_Pause(counter, SourcePreset.Pause(counter))

            ' Hold

            SetHold(counter, SourcePreset.Hold(counter))
            Set_Hold(counter, SourcePreset.Hold(counter))
            T3_Set_Hold(counter, SourcePreset.Hold(counter))

            ' Jump

            SetJump(counter, SourcePreset.Jump(counter))
            Set_Jump(counter, SourcePreset.Jump(counter))
            T3_Set_Jump(counter, SourcePreset.Jump(counter))


            ' Auto

            SetAuto(counter, SourcePreset.Auto(counter))
            Set_Auto(counter, SourcePreset.Auto(counter))
            T3_Set_Autostart(counter, SourcePreset.Auto(counter))

            ' Play Group

            SetPlayGroup(counter, SourcePreset.PlayGroup(counter), False)
            Set_PlayGroup(counter, SourcePreset.PlayGroup(counter))
            T3_Set_PlayGroup(counter, SourcePreset.PlayGroup(counter))

            ' Stop Group

            SetStopGroup(counter, SourcePreset.StopGroup(counter), False)
            Set_StopGroup(counter, SourcePreset.StopGroup(counter))
            T3_Set_StopGroup(counter, SourcePreset.StopGroup(counter))

            ' CueInPoint

            SetCueIn(counter, SourcePreset.CueInPoint(counter))
            Set_CueIn(counter, SourcePreset.CueInPoint(counter))
            T3_Set_Cue(counter, SourcePreset.CueInPoint(counter))

            ' Automatically search for cuepoint

            If Preferences.chkAutoCueDetection.Checked = True Then
                ' With automatic cue detection on, the cue-in point just applied from the preset
                ' is replaced by a detected one, but only for a loaded sound; Keep_Preset matches
                ' this by storing 0 as the cue-in point while the option is on.
                If ADJS_SoundIsLoaded(counter) = True Then
                    ADJS_FindCueInPoint(counter, True)
                End If
            End If

            ' Midi

            ' Midi in Note

            SetMidiInNote(counter, SourcePreset.MidiInNote(counter))
            Set_MidiInNote(counter, SourcePreset.MidiInNote(counter))

            ' Midi  in chan

            SetMidiInChannel(counter, SourcePreset.MidiInChannel(counter))
            Set_MidiInChannel(counter, SourcePreset.MidiInChannel(counter))

            ' Midi  out note

            SetMidiOutNote(counter, SourcePreset.MidiOutNote(counter))
            Set_MidiOutNote(counter, SourcePreset.MidiOutNote(counter))

            ' Midi out chan

            SetMidiOutChannel(counter, SourcePreset.MidiOutChannel(counter))
            Set_MidiOutChannel(counter, SourcePreset.MidiOutChannel(counter))

            ' Midi

            SetMidi(counter, SourcePreset.MidiEnabled(counter))
            ' After the MIDI enable flag, the in and out matrices are only copied into the working
            ' copy, with no setter or display call.
            Set_Midi(counter, SourcePreset.MidiEnabled(counter))

            ' Midi in matrix

            Preset_TempBuffer.MidiInMatrix(counter) = SourcePreset.MidiInMatrix(counter)

            ' Midi out matrix

            Preset_TempBuffer.MidiOutMatrix(counter) = SourcePreset.MidiOutMatrix(counter)

            ' MTC

            ' MTC Start time

            SetMTCStartTime(counter, SourcePreset.MTCStartTime(counter))
            Set_MTCStartTime(counter, SourcePreset.MTCStartTime(counter))


            ' MTC Stop time

            SetMTCStopTime(counter, SourcePreset.MTCStopTime(counter))
            Set_MTCStopTime(counter, SourcePreset.MTCStopTime(counter))

            ' MTC

            SetMTC(counter, SourcePreset.MTCEnabled(counter))
            Set_MTC(counter, SourcePreset.MTCEnabled(counter))

            ' GPIO

            SetGPIO(counter, SourcePreset.GPIOEnabled(counter))
            ' After the GPIO flag, the twelve EQ band values are copied into the working copy
            ' before SetEqualizer is called, and only an enabled EQ is acted on. A disabled EQ
            ' stays off because the unload pass removed every loaded equalizer in the range.
            ' EQEnabled itself is not copied into the working copy in this method.
            Set_GPIO(counter, SourcePreset.GPIOEnabled(counter))

            'EQ

            ' EQHiFreq

            Preset_TempBuffer.EQHighFrequency(counter) = SourcePreset.EQHighFrequency(counter)

            ' EQHiFreqBand

            Preset_TempBuffer.EQHighBandwidth(counter) = SourcePreset.EQHighBandwidth(counter)

            ' EQHiGain

            Preset_TempBuffer.EQHighGain(counter) = SourcePreset.EQHighGain(counter)

            ' EQHiMidFreq

            Preset_TempBuffer.EQHiMidFrequency(counter) = SourcePreset.EQHiMidFrequency(counter)

            ' EQHiMidBand

            Preset_TempBuffer.EQHiMidBandwidth(counter) = SourcePreset.EQHiMidBandwidth(counter)

            ' EQHiMidGain

            Preset_TempBuffer.EQHiMidGain(counter) = SourcePreset.EQHiMidGain(counter)

            ' EQLoMidFreq

            Preset_TempBuffer.EQLoMidFrequency(counter) = SourcePreset.EQLoMidFrequency(counter)

            ' EQLoMidBand

            Preset_TempBuffer.EQLoMidBandwidth(counter) = SourcePreset.EQLoMidBandwidth(counter)

            ' EQLoMidGain

            Preset_TempBuffer.EQLoMidGain(counter) = SourcePreset.EQLoMidGain(counter)

            ' EQLoFreq

            Preset_TempBuffer.EQLowFrequency(counter) = SourcePreset.EQLowFrequency(counter)

            ' EQLoFreqBand

            Preset_TempBuffer.EQLowBandwidth(counter) = SourcePreset.EQLowBandwidth(counter)

            ' EQLoGain

            Preset_TempBuffer.EQLowGain(counter) = SourcePreset.EQLowGain(counter)

            ' EQ

            If SourcePreset.EQEnabled(counter) = True Then SetEqualizer(counter, True)

            ' Remove old Cuepoints

            ADJS_RemoveOldCuePoints(counter)

            ' Rescan for new cue points

            For counter2 As Integer = 1 To 20

                ' Cue entries still marked "Auto Cue" are converted: the function becomes
                ' "Control", Parameter3 moves into AutoCue and Parameter3 is emptied. For example
                ' Function "Auto Cue" with Parameter3 "abc" becomes Function "Control", AutoCue
                ' "abc", Parameter3 "". The conversion is written into SourcePreset itself, so
                ' when the source is a stored preset, preset and working copy hold the same
                ' converted values and PresetHasChanged sees no difference.
                If SourcePreset.ChannelCueList_Function(counter, counter2) = "Auto Cue" Then
                    SourcePreset.ChannelCueList_Function(counter, counter2) = "Control"
                    SourcePreset.ChannelCueList_AutoCue(counter, counter2) = SourcePreset.ChannelCueList_Parameter3(counter, counter2)
                    SourcePreset.ChannelCueList_Parameter3(counter, counter2) = ""
                End If

                ' All 20 cue slots are copied whether active or not, so inactive cues survive a
                ' later Keep_Preset.
                Preset_TempBuffer.ChannelCueList_Active(counter, counter2) = SourcePreset.ChannelCueList_Active(counter, counter2)
                Preset_TempBuffer.ChannelCueList_Time(counter, counter2) = SourcePreset.ChannelCueList_Time(counter, counter2)
                Preset_TempBuffer.ChannelCueList_Function(counter, counter2) = SourcePreset.ChannelCueList_Function(counter, counter2)
                Preset_TempBuffer.ChannelCueList_Parameter1(counter, counter2) = SourcePreset.ChannelCueList_Parameter1(counter, counter2)
                Preset_TempBuffer.ChannelCueList_Parameter2(counter, counter2) = SourcePreset.ChannelCueList_Parameter2(counter, counter2)
                Preset_TempBuffer.ChannelCueList_Parameter3(counter, counter2) = SourcePreset.ChannelCueList_Parameter3(counter, counter2)
                Preset_TempBuffer.ChannelCueList_AutoCue(counter, counter2) = SourcePreset.ChannelCueList_AutoCue(counter, counter2)

                ' Add cuepoint to channel

                If Preset_TempBuffer.ChannelCueList_Active(counter, counter2) = True Then
                    ' Only active cues are registered with the channel, by slot number and time;
                    ' the channel's old points were removed just before this loop.
                    CueList.Add_CuePointToChannel(counter, counter2, Preset_TempBuffer.ChannelCueList_Time(counter, counter2))
                End If

            Next

            ' Update Screen

            UpdateAllSoundNameDisplays(counter)
            ' Name, time and length displays are refreshed after every setting of the channel has
            ' been applied.
            ResetAllTimeDisplays(counter)
            UpdateAllLengthDisplays(counter)

            ' Grid Special: Add a + charachter to the channel number of the new preset if the file has a cuelist assigned

            AddPlusCharacterToChannelnumber(False, counter)

        Next

        ' Load VST Effects

        For counter As Short = startchannel To endchannel
            ' VST effects load in a separate pass once every channel in the range has its sound
            ' and settings, taking their data from SourcePreset rather than from the working copy.
            LoadAllVSTEffectsIntoChannel(SourcePreset, counter)
        Next

        ' GPIO Buffer

        If include_gpio = True Then

            ' Copy GPIO to Preset GPIO Temp Buffer

            CopyPIOsToPresetTempBuffer(SourcePreset)

            ' Set GPIO from preset GPIO temp buffer

            If Preferences.rbtnPIOPreset.Checked = True Then
                ' CopyPIOsToPresetTempBuffer runs whenever GPIO is included, but outputs are set
                ' from it only when the preset option is chosen; with the playlist option the
                ' playlist's GPIO buffer is used instead, and with neither option checked no
                ' output is set. The channel edit routines pass include_gpio False, so they leave
                ' GPIO untouched.
                SetPIOsFromPresetTempBuffer()
            End If

            ' Set GPIO from GPIO playlist buffer and update GPIO window

            If Preferences.rbtnPIOPlaylist.Checked = True Then
                SetPIOsFromPlaylistBuffer()
            End If

            ' Update Channel Grid GPIO

            SfPIOGrid_UpdateChannelGrid()

        End If

        ' Unfreeze Grid

        If no_grid_updates = True Then
            ' EndUpdate is paired with the BeginUpdate above under the same flag, and Refresh then
            ' repaints the grid once with all changes.
            MainForm.SfGrid.EndUpdate()
            MainForm.SfGrid.Refresh()
        End If

        ' TR Display

        If Preferences.chkTREnabled.Checked = True Then
            Select Case ComMode

                Case "TR-1"
                    ' The TR-1 display receives the sound options once, after all channels are
                    ' set, and then burst mode ends.
                    EA9710SetSoundOptions()
                    EA9710OptionBurstMode = False

            End Select
        End If

        ' Close Loading Window

        If silent = False Then Message.Close()

        ' Wait Cursor

        SetGlobalMouseCursor(Cursors.Default)

    End Sub

    ''' <summary>
    ''' Keep Preset
    ''' </summary>

    Public Sub Keep_Preset(ByVal presetnumber As Integer, ByVal silent As Boolean)

        ' Show Loading Message

        If silent = False Then
            ' Saves the working copy into Preset(presetnumber), but only when PresetHasChanged
            ' finds a difference, which also marks the playlist as needing to be saved. The preset
            ' name, the FileIsOnline flags and channel slot 0 are not written. With silent True no
            ' message window appears; the routines that save before switching presets pass True.
            If UILanguage = "english" Then
                Message.lblMessage.Text = "Saving Preset - please wait ..."
            End If
            If UILanguage = "deutsch" Then
                Message.lblMessage.Text = "Speichere Preset - bitte warten ..."
            End If
            ' Show and Refresh paint the message before the comparison and the copy begin.
            Message.Show()
            Message.Refresh()
        End If

        ' Only save preset if something has changed

        If PresetHasChanged(presetnumber) = True Then

            ' Save Cuepoints, GPIO and Preset Information

            For counter As Short = 1 To 64

                ' Each of the 64 channels is copied field by field, in the same order as in
                ' Copy_FromToPreset and Copy_From_Source_To_Target_Channel; a field added to
                ' ClassPreset has to be added to all of these copies and to PresetHasChanged.
                Preset(presetnumber).LoadedSoundFile(counter) = Preset_TempBuffer.LoadedSoundFile(counter)
                Preset(presetnumber).SoundDeviceName(counter) = Preset_TempBuffer.SoundDeviceName(counter)
                Preset(presetnumber).SurroundSpeaker(counter) = Preset_TempBuffer.SurroundSpeaker(counter)
                Preset(presetnumber).PathlistIndex(counter) = Preset_TempBuffer.PathlistIndex(counter)
                Preset(presetnumber).IsCaption(counter) = Preset_TempBuffer.IsCaption(counter)
                Preset(presetnumber).Info(counter) = Preset_TempBuffer.Info(counter)
                Preset(presetnumber).RangeStart(counter) = Preset_TempBuffer.RangeStart(counter)
                Preset(presetnumber).RangeEnd(counter) = Preset_TempBuffer.RangeEnd(counter)
                Preset(presetnumber).RangeEnabled(counter) = Preset_TempBuffer.RangeEnabled(counter)
                Preset(presetnumber).Volume(counter) = Preset_TempBuffer.Volume(counter)
                Preset(presetnumber).Pan(counter) = Preset_TempBuffer.Pan(counter)
                Preset(presetnumber).Varispeed(counter) = Preset_TempBuffer.Varispeed(counter)
                Preset(presetnumber).FadeIn(counter) = Preset_TempBuffer.FadeIn(counter)
                Preset(presetnumber).FadeInCurve(counter) = Preset_TempBuffer.FadeInCurve(counter)
                Preset(presetnumber).FadeOut(counter) = Preset_TempBuffer.FadeOut(counter)
                Preset(presetnumber).FadeOutCurve(counter) = Preset_TempBuffer.FadeOutCurve(counter)
                Preset(presetnumber).FadesEnabled(counter) = Preset_TempBuffer.FadesEnabled(counter)
                Preset(presetnumber).Restart(counter) = Preset_TempBuffer.Restart(counter)
                Preset(presetnumber).Looped(counter) = Preset_TempBuffer.Looped(counter)
                Preset(presetnumber).Pause(counter) = Preset_TempBuffer.Pause(counter)
                Preset(presetnumber).Hold(counter) = Preset_TempBuffer.Hold(counter)
                Preset(presetnumber).Jump(counter) = Preset_TempBuffer.Jump(counter)
                Preset(presetnumber).Auto(counter) = Preset_TempBuffer.Auto(counter)
                Preset(presetnumber).PlayGroup(counter) = Preset_TempBuffer.PlayGroup(counter)
                Preset(presetnumber).StopGroup(counter) = Preset_TempBuffer.StopGroup(counter)

                ' With automatic cue detection on, the cue-in point is stored as 0 instead of the
                ' live value, and Recall_Preset detects it again for each loaded sound.
                If Preferences.chkAutoCueDetection.Checked = True Then
                    Preset(presetnumber).CueInPoint(counter) = 0
                Else
                    Preset(presetnumber).CueInPoint(counter) = Preset_TempBuffer.CueInPoint(counter)
                End If
                Preset(presetnumber).MidiInNote(counter) = Preset_TempBuffer.MidiInNote(counter)
                Preset(presetnumber).MidiInChannel(counter) = Preset_TempBuffer.MidiInChannel(counter)
                Preset(presetnumber).MidiOutNote(counter) = Preset_TempBuffer.MidiOutNote(counter)
                Preset(presetnumber).MidiOutChannel(counter) = Preset_TempBuffer.MidiOutChannel(counter)
                Preset(presetnumber).MidiInMatrix(counter) = Preset_TempBuffer.MidiInMatrix(counter)
                Preset(presetnumber).MidiOutMatrix(counter) = Preset_TempBuffer.MidiOutMatrix(counter)
                Preset(presetnumber).MidiEnabled(counter) = Preset_TempBuffer.MidiEnabled(counter)
                Preset(presetnumber).MTCStartTime(counter) = Preset_TempBuffer.MTCStartTime(counter)
                Preset(presetnumber).MTCStopTime(counter) = Preset_TempBuffer.MTCStopTime(counter)
                Preset(presetnumber).MTCEnabled(counter) = Preset_TempBuffer.MTCEnabled(counter)
                Preset(presetnumber).GPIOEnabled(counter) = Preset_TempBuffer.GPIOEnabled(counter)

                Preset(presetnumber).EQHighFrequency(counter) = Preset_TempBuffer.EQHighFrequency(counter)
                Preset(presetnumber).EQHighBandwidth(counter) = Preset_TempBuffer.EQHighBandwidth(counter)
                Preset(presetnumber).EQHighGain(counter) = Preset_TempBuffer.EQHighGain(counter)
                Preset(presetnumber).EQHiMidFrequency(counter) = Preset_TempBuffer.EQHiMidFrequency(counter)
                Preset(presetnumber).EQHiMidBandwidth(counter) = Preset_TempBuffer.EQHiMidBandwidth(counter)
                Preset(presetnumber).EQHiMidGain(counter) = Preset_TempBuffer.EQHiMidGain(counter)
                Preset(presetnumber).EQLoMidFrequency(counter) = Preset_TempBuffer.EQLoMidFrequency(counter)
                Preset(presetnumber).EQLoMidBandwidth(counter) = Preset_TempBuffer.EQLoMidBandwidth(counter)
                Preset(presetnumber).EQLoMidGain(counter) = Preset_TempBuffer.EQLoMidGain(counter)
                Preset(presetnumber).EQLowFrequency(counter) = Preset_TempBuffer.EQLowFrequency(counter)
                Preset(presetnumber).EQLowBandwidth(counter) = Preset_TempBuffer.EQLowBandwidth(counter)
                Preset(presetnumber).EQLowGain(counter) = Preset_TempBuffer.EQLowGain(counter)
                Preset(presetnumber).EQEnabled(counter) = Preset_TempBuffer.EQEnabled(counter)

                'VST 1

                Preset(presetnumber).VST1Enabled(counter) = Preset_TempBuffer.VST1Enabled(counter)
                Preset(presetnumber).VST1PathInfo(counter) = Preset_TempBuffer.VST1PathInfo(counter)
                Preset(presetnumber).VST1ParameterCount(counter) = Preset_TempBuffer.VST1ParameterCount(counter)
                Preset(presetnumber).VST1CurrentProgram(counter) = Preset_TempBuffer.VST1CurrentProgram(counter)

                'VST 2

                Preset(presetnumber).VST2Enabled(counter) = Preset_TempBuffer.VST2Enabled(counter)
                Preset(presetnumber).VST2PathInfo(counter) = Preset_TempBuffer.VST2PathInfo(counter)
                Preset(presetnumber).VST2ParameterCount(counter) = Preset_TempBuffer.VST2ParameterCount(counter)
                Preset(presetnumber).VST2CurrentProgram(counter) = Preset_TempBuffer.VST2CurrentProgram(counter)

                'VST 1 Parameters

                If Preset_TempBuffer.VST1ParameterCount(counter) > 0 Then

                    ' The stored parameter list is resized only when its current size differs from
                    ' the working copy's count, then positions 0 to count - 1 are copied; a count
                    ' of 12 copies positions 0 to 11. When the count is 0, only the count field is
                    ' copied and the old parameter list is left as it was.
                    If Preset(presetnumber).VSTParameterListCount(counter, 1) <> Preset_TempBuffer.VST1ParameterCount(counter) Then
                        Preset(presetnumber).Redim_VSTParameterList(counter, Preset_TempBuffer.VST1ParameterCount(counter), 1)
                    End If

                    For counter2 As Short = 0 To Preset_TempBuffer.VST1ParameterCount(counter) - 1
                        Preset(presetnumber).VST1ParameterList(counter, counter2) = Preset_TempBuffer.VST1ParameterList(counter, counter2)
                    Next

                End If

                'VST 2 Parameters

                If Preset_TempBuffer.VST2ParameterCount(counter) > 0 Then

                    ' Same rule for the second VST slot, whose list is addressed with 2 in
                    ' VSTParameterListCount and Redim_VSTParameterList.
                    If Preset(presetnumber).VSTParameterListCount(counter, 2) <> Preset_TempBuffer.VST2ParameterCount(counter) Then
                        Preset(presetnumber).Redim_VSTParameterList(counter, Preset_TempBuffer.VST2ParameterCount(counter), 2)
                    End If

                    For counter2 As Short = 0 To Preset_TempBuffer.VST2ParameterCount(counter) - 1
                        Preset(presetnumber).VST2ParameterList(counter, counter2) = Preset_TempBuffer.VST2ParameterList(counter, counter2)
                    Next

                End If

                ' Save Cuepoints

                For counter2 As Integer = 1 To 20
                    ' All 20 cue slots of each channel are saved, active or not.
                    Preset(presetnumber).ChannelCueList_Active(counter, counter2) = Preset_TempBuffer.ChannelCueList_Active(counter, counter2)
                    Preset(presetnumber).ChannelCueList_Time(counter, counter2) = Preset_TempBuffer.ChannelCueList_Time(counter, counter2)
                    Preset(presetnumber).ChannelCueList_Function(counter, counter2) = Preset_TempBuffer.ChannelCueList_Function(counter, counter2)
                    Preset(presetnumber).ChannelCueList_Parameter1(counter, counter2) = Preset_TempBuffer.ChannelCueList_Parameter1(counter, counter2)
                    Preset(presetnumber).ChannelCueList_Parameter2(counter, counter2) = Preset_TempBuffer.ChannelCueList_Parameter2(counter, counter2)
                    Preset(presetnumber).ChannelCueList_Parameter3(counter, counter2) = Preset_TempBuffer.ChannelCueList_Parameter3(counter, counter2)
                    Preset(presetnumber).ChannelCueList_AutoCue(counter, counter2) = Preset_TempBuffer.ChannelCueList_AutoCue(counter, counter2)
                Next

            Next

            ' GPIO COPYBUFFER

            Preset(presetnumber).PIODirectionDevice1Port1 = Preset_TempBuffer.PIODirectionDevice1Port1
            ' The GPIO settings belong to the whole preset, so they are copied once after the
            ' channel loop: nine port directions, then function, invert, interval and duration for
            ' each of 24 lines on three devices, then the three active flags.
            Preset(presetnumber).PIODirectionDevice1Port2 = Preset_TempBuffer.PIODirectionDevice1Port2
            Preset(presetnumber).PIODirectionDevice1Port3 = Preset_TempBuffer.PIODirectionDevice1Port3
            Preset(presetnumber).PIODirectionDevice2Port1 = Preset_TempBuffer.PIODirectionDevice2Port1
            Preset(presetnumber).PIODirectionDevice2Port2 = Preset_TempBuffer.PIODirectionDevice2Port2
            Preset(presetnumber).PIODirectionDevice2Port3 = Preset_TempBuffer.PIODirectionDevice2Port3
            Preset(presetnumber).PIODirectionDevice3Port1 = Preset_TempBuffer.PIODirectionDevice3Port1
            Preset(presetnumber).PIODirectionDevice3Port2 = Preset_TempBuffer.PIODirectionDevice3Port2
            Preset(presetnumber).PIODirectionDevice3Port3 = Preset_TempBuffer.PIODirectionDevice3Port3

            For counter As Short = 1 To 24
                Preset(presetnumber).PIOFunctionDevice1Line(counter) = Preset_TempBuffer.PIOFunctionDevice1Line(counter)
                Preset(presetnumber).PIOFunctionDevice2Line(counter) = Preset_TempBuffer.PIOFunctionDevice2Line(counter)
                Preset(presetnumber).PIOFunctionDevice3Line(counter) = Preset_TempBuffer.PIOFunctionDevice3Line(counter)
                Preset(presetnumber).PIOInvertDevice1Line(counter) = Preset_TempBuffer.PIOInvertDevice1Line(counter)
                Preset(presetnumber).PIOInvertDevice2Line(counter) = Preset_TempBuffer.PIOInvertDevice2Line(counter)
                Preset(presetnumber).PIOInvertDevice3Line(counter) = Preset_TempBuffer.PIOInvertDevice3Line(counter)
                Preset(presetnumber).PIOIntervalDevice1Line(counter) = Preset_TempBuffer.PIOIntervalDevice1Line(counter)
                Preset(presetnumber).PIOIntervalDevice2Line(counter) = Preset_TempBuffer.PIOIntervalDevice2Line(counter)
                Preset(presetnumber).PIOIntervalDevice3Line(counter) = Preset_TempBuffer.PIOIntervalDevice3Line(counter)
                Preset(presetnumber).PIODurationDevice1Line(counter) = Preset_TempBuffer.PIODurationDevice1Line(counter)
                Preset(presetnumber).PIODurationDevice2Line(counter) = Preset_TempBuffer.PIODurationDevice2Line(counter)
                Preset(presetnumber).PIODurationDevice3Line(counter) = Preset_TempBuffer.PIODurationDevice3Line(counter)
            Next

            Preset(presetnumber).PIOActive1 = Preset_TempBuffer.PIOActive1
            Preset(presetnumber).PIOActive2 = Preset_TempBuffer.PIOActive2
            Preset(presetnumber).PIOActive3 = Preset_TempBuffer.PIOActive3

            ' Save file lists

            Preset(presetnumber).Reset_ChannelFileList(1, 64)

            ' The stored file lists are reset and rebuilt from the working copy; entries whose
            ' path is an empty string are not written.
            For counter As Short = 1 To 64
                If Preset_TempBuffer.ChannelFileListCount(counter) > 0 Then
                    For counter2 As Integer = 0 To Preset_TempBuffer.ChannelFileListCount(counter) - 1
                        If Preset_TempBuffer.ChannelFileList_FilePath(counter, counter2) <> "" Then
                            Preset(presetnumber).ChannelFileList_FilePath(counter, counter2) = Preset_TempBuffer.ChannelFileList_FilePath(counter, counter2)
                        End If
                    Next
                End If
            Next

        End If

        ' Close Loading Window

        If silent = False Then
            ' Wait(500) is called before closing, so the message stays up for that pause even when
            ' nothing needed saving.
            Wait(500)
            Message.Close()
        End If

    End Sub

    ''' <summary>
    ''' Recall Preset Names
    ''' </summary>

    Public Sub Recall_Preset_Names()

        ' Adds the name of each slot from 1 to 100 whose name is not "-", in slot order;
        ' Remove_Preset marks a vacated slot with "-". List position i matches Preset(i + 1) only
        ' while the named slots run contiguously from slot 1.
        For counter As Integer = 1 To 100
            If Preset(counter).Name <> "-" Then MainForm.lstPresets.Items.Add(Preset(counter).Name)
        Next

    End Sub

    ''' <summary>
    ''' Rename Preset
    ''' </summary>

    Public Sub Rename_Preset()

        Dim temp_name As String
        Dim temp_message As String

        ' An empty list has nothing to rename.
        If MainForm.lstPresets.Items.Count = 0 Then Exit Sub

        If UILanguage = "english" Then
            temp_message = "New Name for this Preset..."
        Else
            temp_message = "Neuer Name für dieses Preset..."
        End If

        ' The input box starts with the current name; InputBox returns an empty string when
        ' cancelled, which the next check treats like a blank entry.
        temp_name = InputBox(temp_message, "Teatro", MainForm.lstPresets.Items.Item(MainForm.lstPresets.SelectedIndex).ToString)
        ' A blank or whitespace-only entry cancels the rename, while a name with surrounding
        ' spaces is stored untrimmed.
        If Trim(temp_name) = "" Then Exit Sub

        ' List position plus one gives the slot, so renaming list entry 2 writes Preset(3).Name;
        ' array and list are updated together.
        Preset(MainForm.lstPresets.SelectedIndex + 1).Name = temp_name
        MainForm.lstPresets.Items.Item(MainForm.lstPresets.SelectedIndex) = temp_name

        ' External displays that show preset names are redrawn with the new name.
        If Preferences.chkDM500Enabled.Checked = True And Preferences.optDM500Size_3.Checked = True Then
            DM500.DM500_Draw_PresetList()
        End If

        If Preferences.chkTREnabled.Checked = True Then
            Select Case ComMode
                Case "TR-1"
                    EA9710DrawPresetList()
                Case "TR-2"
                    EA408DrawPresetList()
                Case "TR-3"
                    GTT70ADisplay.Draw_Preset_Names()
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Select Preset From List
    ''' </summary>

    Public Sub SelectPresetFromList()

        ' Re-selecting the preset that is already active does nothing. If restoring the list
        ' selection further down re-enters this routine, this check also ends that call, since the
        ' indexes then match.
        If SelectedPreset = MainForm.lstPresets.SelectedIndex + 1 Then Exit Sub

        ' Before switching, live changes are either saved silently (keep-changes preference) or
        ' left to CheckPresetChanges. A False result means the user chose Cancel, so the list
        ' selection is restored to the current preset and the switch is abandoned.
        If Preferences.chkKeepPresetChanges.Checked = True Then
            Keep_Preset(SelectedPreset, True)
        Else
            If CheckPresetChanges() = False Then
                MainForm.lstPresets.SelectedIndex = SelectedPreset - 1
                Exit Sub
            End If
        End If

        SelectedPreset = MainForm.lstPresets.SelectedIndex + 1
        ' The 1-based preset number is sent as a MIDI program change before the new preset is
        ' loaded.
        MIDI_PROGRAM_CHANGE_OUT(SelectedPreset)

        If Preferences.chkDM500Enabled.Checked = True And Preferences.optDM500Size_3.Checked = True Then
            DM500.DM500_Draw_PresetList()
        End If

        ' External Controls TR Display

        If Preferences.chkTREnabled.Checked = True Then
            Select Case ComMode
                Case "TR-1"
                    EA9710DrawPresetList()
                Case "TR-2"
                    EA408DrawPresetList()
                Case "TR-3"
                    GTT70ADisplay.Draw_Preset_Names()
            End Select
        End If

        ' Loads all 64 channels with the loading message, grid updates and GPIO, then selects
        ' channel 1.
        Recall_Preset(Preset(SelectedPreset), 1, 64, False, False, True)
        SelectChannel(1)
    End Sub

    ''' <summary>
    ''' Check Preset Changes
    ''' </summary>

    Public Function CheckPresetChanges() As Boolean

        ' Returns False only when the user cancels; Yes saves the preset silently, No keeps the
        ' changes unsaved, and both return True. With the warning preference off, changes pass
        ' without a prompt, though PresetHasChanged has still set PlaylistMustBeSaved.
        If PresetHasChanged(SelectedPreset) = True Then
            If Preferences.chkWarnIfPresetChanges.Checked = True Then
                ' With the preset-check log enabled, the system message list is made visible and
                ' the window's always-on-top setting is switched off before the prompt appears.
                If SystemMessages.mnuPresetCheck.Checked = True Then
                    SystemMessages.lstSystemMessages.Visible = True
                    SystemMessages.TopMost = False
                    SystemMessages.chkAlwaysOnTop.Checked = False
                End If
                Dim temp As DialogResult
                If UILanguage = "english" Then
                    temp = MessageBox.Show("Some settings in this Preset were changed!" + ControlChars.CrLf + "Would you like to save these changes?", "Attention!", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                Else
                    temp = MessageBox.Show("In diesem Preset wurden Einstellungen geändert!" + ControlChars.CrLf + "Möchten Sie die Änderungen übernehmen?", "Achtung!", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                End If
                ' Cancel stops the caller's switch: SelectPresetFromList, Next_Preset and
                ' Previous_Preset all exit on a False result.
                If temp = Windows.Forms.DialogResult.Cancel Then
                    Return False
                ElseIf temp = Windows.Forms.DialogResult.Yes Then
                    ' Keep_Preset runs PresetHasChanged a second time before copying, so the
                    ' comparison is repeated on a Yes answer.
                    Keep_Preset(SelectedPreset, True)
                End If
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Check Playlist Saved Status
    ''' </summary>


    Public Function CheckPlaylistSavedStatus() As Boolean

        ' Returns True at once when the warning preference is off, whatever the saved state.
        If Preferences.chkWarnIfPlaylistChanges.Checked = False Then Return True

        If PlaylistMustBeSaved = False Then
            Return True
        Else

            Dim temp As DialogResult
            If UILanguage = "english" Then
                temp = MessageBox.Show("The Playlist was changed but not saved!" + ControlChars.CrLf + "Would you like to save this Playlist?", "Attention!", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            Else
                temp = MessageBox.Show("Die Playlist wurde geändert aber noch nicht gespeichert!" + ControlChars.CrLf + "Möchten Sie diese Playlist speichern?", "Achtung!", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            End If

            ' Cancel returns False so the caller can abandon its action; No returns True without
            ' saving.
            If temp = Windows.Forms.DialogResult.Cancel Then
                Return False
            ElseIf temp = Windows.Forms.DialogResult.No Then
                Return True
            Else
                ' Yes saves to the loaded playlist file when there is one, otherwise asks for a
                ' name through the save dialog; True is returned after either. PlaylistMustBeSaved
                ' is not reset here.
                If LoadedPlaylistFile <> "" Then
                    SavePlaylist(LoadedPlaylistFile)
                Else
                    Save_Playlist_Dialog()
                End If
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Preset Changes
    ''' </summary>

    Public Function PresetHasChanged(ByVal presetnumber As Integer) As Boolean

        ' Compares the stored preset against Preset_TempBuffer, the live state, and stops at the
        ' first difference. The order is: per-channel settings and VST for all 64 channels, then
        ' the 20 cue slots of each channel, then the preset-wide GPIO, then the file lists. Name,
        ' IsCaption and FileIsOnline are not compared.
        PresetCheckOutput("Checking Preset " & CStr(presetnumber))

        ' Each of the 64 channels is checked field by field; the first unequal field is logged and
        ' jumps to the PresetHasChanged label, so later fields are not examined and the log names
        ' only that first difference.
        For counter As Short = 1 To 64

            If Preset(presetnumber).LoadedSoundFile(counter) <> Preset_TempBuffer.LoadedSoundFile(counter) Then
                PresetCheckOutput("Loaded Sound File changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).SoundDeviceName(counter) <> Preset_TempBuffer.SoundDeviceName(counter) Then
                PresetCheckOutput("Sound Device Name changed in channel " & CStr(counter))
                ' For device names both values are logged, which shows exactly how the stored and
                ' the live name differ.
                PresetCheckOutput("Preset: " & Preset(presetnumber).SoundDeviceName(counter))
                PresetCheckOutput("Preset TempBuffer: " & Preset_TempBuffer.SoundDeviceName(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).SurroundSpeaker(counter) <> Preset_TempBuffer.SurroundSpeaker(counter) Then
                PresetCheckOutput("Surround output changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).PathlistIndex(counter) <> Preset_TempBuffer.PathlistIndex(counter) Then
                PresetCheckOutput("Path List Index changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).Info(counter) <> Preset_TempBuffer.Info(counter) Then
                PresetCheckOutput("Info changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).RangeStart(counter) <> Preset_TempBuffer.RangeStart(counter) Then
                PresetCheckOutput("Range Start changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).RangeEnd(counter) <> Preset_TempBuffer.RangeEnd(counter) Then
                PresetCheckOutput("Range End changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).RangeEnabled(counter) <> Preset_TempBuffer.RangeEnabled(counter) Then
                PresetCheckOutput("Range Enabled changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).Volume(counter) <> Preset_TempBuffer.Volume(counter) Then
                PresetCheckOutput("Volume changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).Pan(counter) <> Preset_TempBuffer.Pan(counter) Then
                PresetCheckOutput("Pan changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).Varispeed(counter) <> Preset_TempBuffer.Varispeed(counter) Then
                PresetCheckOutput("Varispeed changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).FadeIn(counter) <> Preset_TempBuffer.FadeIn(counter) Then
                PresetCheckOutput("Fade In changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).FadeInCurve(counter) <> Preset_TempBuffer.FadeInCurve(counter) Then
                PresetCheckOutput("Fade In Curve changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).FadeOut(counter) <> Preset_TempBuffer.FadeOut(counter) Then
                PresetCheckOutput("Fade Out changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).FadeOutCurve(counter) <> Preset_TempBuffer.FadeOutCurve(counter) Then
                PresetCheckOutput("Fade Out Curve changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).FadesEnabled(counter) <> Preset_TempBuffer.FadesEnabled(counter) Then
                PresetCheckOutput("Fades Enabled changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).Restart(counter) <> Preset_TempBuffer.Restart(counter) Then
                PresetCheckOutput("Restart changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).Looped(counter) <> Preset_TempBuffer.Looped(counter) Then
                PresetCheckOutput("Looped changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).Pause(counter) <> Preset_TempBuffer.Pause(counter) Then
                PresetCheckOutput("Pause changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).Hold(counter) <> Preset_TempBuffer.Hold(counter) Then
                PresetCheckOutput("Hold changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).Jump(counter) <> Preset_TempBuffer.Jump(counter) Then
                PresetCheckOutput("Jump changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).Auto(counter) <> Preset_TempBuffer.Auto(counter) Then
                PresetCheckOutput("Auto changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).PlayGroup(counter) <> Preset_TempBuffer.PlayGroup(counter) Then
                PresetCheckOutput("Play Group changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).StopGroup(counter) <> Preset_TempBuffer.StopGroup(counter) Then
                PresetCheckOutput("Stop Group changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).CueInPoint(counter) <> Preset_TempBuffer.CueInPoint(counter) Then
                PresetCheckOutput("Cue In Point changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).MidiInNote(counter) <> Preset_TempBuffer.MidiInNote(counter) Then
                PresetCheckOutput("Midi In Note changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).MidiInChannel(counter) <> Preset_TempBuffer.MidiInChannel(counter) Then
                PresetCheckOutput("Midi In Channel changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).MidiOutNote(counter) <> Preset_TempBuffer.MidiOutNote(counter) Then
                PresetCheckOutput("Midi Out Note changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).MidiOutChannel(counter) <> Preset_TempBuffer.MidiOutChannel(counter) Then
                PresetCheckOutput("Midi Out Channel changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).MidiInMatrix(counter) <> Preset_TempBuffer.MidiInMatrix(counter) Then
                PresetCheckOutput("Midi In Matrix changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).MidiOutMatrix(counter) <> Preset_TempBuffer.MidiOutMatrix(counter) Then
                PresetCheckOutput("Midi Out Matrix changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).MidiEnabled(counter) <> Preset_TempBuffer.MidiEnabled(counter) Then
                PresetCheckOutput("Midi on/off changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).MTCStartTime(counter) <> Preset_TempBuffer.MTCStartTime(counter) Then
                PresetCheckOutput("MTC Starttime changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).MTCStopTime(counter) <> Preset_TempBuffer.MTCStopTime(counter) Then
                PresetCheckOutput("MTC Stoptime changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).MTCEnabled(counter) <> Preset_TempBuffer.MTCEnabled(counter) Then
                PresetCheckOutput("MTC on/off changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).GPIOEnabled(counter) <> Preset_TempBuffer.GPIOEnabled(counter) Then
                PresetCheckOutput("GPIO on/off changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).EQHighFrequency(counter) <> Preset_TempBuffer.EQHighFrequency(counter) Then
                PresetCheckOutput("EQ High Frequency changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).EQHighBandwidth(counter) <> Preset_TempBuffer.EQHighBandwidth(counter) Then
                PresetCheckOutput("EQ High Bandwidth changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).EQHighGain(counter) <> Preset_TempBuffer.EQHighGain(counter) Then
                PresetCheckOutput("EQ High Gain changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).EQHiMidFrequency(counter) <> Preset_TempBuffer.EQHiMidFrequency(counter) Then
                PresetCheckOutput("EQ High Mid Frequency changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).EQHiMidBandwidth(counter) <> Preset_TempBuffer.EQHiMidBandwidth(counter) Then
                PresetCheckOutput("EQ High Mid Bandwidth changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).EQHiMidGain(counter) <> Preset_TempBuffer.EQHiMidGain(counter) Then
                PresetCheckOutput("EQ High Mid Gain changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).EQLoMidFrequency(counter) <> Preset_TempBuffer.EQLoMidFrequency(counter) Then
                PresetCheckOutput("EQ Low Mid Frequency changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).EQLoMidBandwidth(counter) <> Preset_TempBuffer.EQLoMidBandwidth(counter) Then
                PresetCheckOutput("EQ Low Mid Bandwidth changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).EQLoMidGain(counter) <> Preset_TempBuffer.EQLoMidGain(counter) Then
                PresetCheckOutput("EQ Low Mid Gain changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).EQLowFrequency(counter) <> Preset_TempBuffer.EQLowFrequency(counter) Then
                PresetCheckOutput("EQ Low Frequency changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).EQLowBandwidth(counter) <> Preset_TempBuffer.EQLowBandwidth(counter) Then
                PresetCheckOutput("EQ Low Bandwidth changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).EQLowGain(counter) <> Preset_TempBuffer.EQLowGain(counter) Then
                PresetCheckOutput("EQ Low Gain changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).EQEnabled(counter) <> Preset_TempBuffer.EQEnabled(counter) Then
                PresetCheckOutput("EQ Enabled changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If

            ' VST PRESET CHANGE DETECTION

            ' General VST Settings

            If Preset(presetnumber).VST1Enabled(counter) <> Preset_TempBuffer.VST1Enabled(counter) Then
                PresetCheckOutput("VST 1 Enabled changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If

            If Preset(presetnumber).VST1PathInfo(counter) <> Preset_TempBuffer.VST1PathInfo(counter) Then
                PresetCheckOutput("VST 1 Path Info changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If

            If Preset(presetnumber).VST1CurrentProgram(counter) <> Preset_TempBuffer.VST1CurrentProgram(counter) Then
                PresetCheckOutput("VST 1 Current Program changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If

            ' Parameter counts are compared before the values, so the value loop that follows only
            ' runs when both lists have the same length.
            If Preset(presetnumber).VST1ParameterCount(counter) <> Preset_TempBuffer.VST1ParameterCount(counter) Then
                PresetCheckOutput("VST 1 Parameter Count changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If

            ' VST 1 Parameters

            For counter2 As Short = 0 To Preset_TempBuffer.VST1ParameterCount(counter) - 1
                ' The loop is bounded by the working copy's count, which has just been found equal
                ' to the stored count; a count of 0 skips it.
                If Preset(presetnumber).VST1ParameterList(counter, counter2) <> Preset_TempBuffer.VST1ParameterList(counter, counter2) Then
                    PresetCheckOutput("VST 1 Parameter Values changed in channel " & CStr(counter))
                    GoTo PresetHasChanged
                End If
            Next

            ' General VST Settings

            If Preset(presetnumber).VST2Enabled(counter) <> Preset_TempBuffer.VST2Enabled(counter) Then
                PresetCheckOutput("VST 2 Enabled changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If

            If Preset(presetnumber).VST2PathInfo(counter) <> Preset_TempBuffer.VST2PathInfo(counter) Then
                PresetCheckOutput("VST 2 Path Info changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If

            If Preset(presetnumber).VST2CurrentProgram(counter) <> Preset_TempBuffer.VST2CurrentProgram(counter) Then
                PresetCheckOutput("VST 2 Current Program changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If

            If Preset(presetnumber).VST2ParameterCount(counter) <> Preset_TempBuffer.VST2ParameterCount(counter) Then
                PresetCheckOutput("VST 2 Parameter Count changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If

            ' VST 2 Parameters

            For counter2 As Short = 0 To Preset_TempBuffer.VST2ParameterCount(counter) - 1
                If Preset(presetnumber).VST2ParameterList(counter, counter2) <> Preset_TempBuffer.VST2ParameterList(counter, counter2) Then
                    PresetCheckOutput("VST 2 Parameter Values changed in channel " & CStr(counter))
                    GoTo PresetHasChanged
                End If
            Next

        Next

        ' cuelists

        For counter As Short = 1 To 64
            ' Cue slots 1 to 20 are compared per channel, in the same field order in which
            ' Recall_Preset and Keep_Preset copy them.
            For counter2 As Integer = 1 To 20

                If Preset(presetnumber).ChannelCueList_Active(counter, counter2) <> Preset_TempBuffer.ChannelCueList_Active(counter, counter2) Then
                    PresetCheckOutput("Cuelist Active changed in channel " & CStr(counter))
                    GoTo PresetHasChanged
                End If

                If Preset(presetnumber).ChannelCueList_Time(counter, counter2) <> Preset_TempBuffer.ChannelCueList_Time(counter, counter2) Then
                    PresetCheckOutput("Cuelist Time changed in channel " & CStr(counter))
                    GoTo PresetHasChanged
                End If


                If Preset(presetnumber).ChannelCueList_Function(counter, counter2) <> Preset_TempBuffer.ChannelCueList_Function(counter, counter2) Then
                    PresetCheckOutput("Cuelist Function changed in channel " & CStr(counter))
                    GoTo PresetHasChanged
                End If

                If Preset(presetnumber).ChannelCueList_Parameter1(counter, counter2) <> Preset_TempBuffer.ChannelCueList_Parameter1(counter, counter2) Then
                    PresetCheckOutput("Cuelist Parameter 1 changed in channel " & CStr(counter))
                    GoTo PresetHasChanged
                End If

                If Preset(presetnumber).ChannelCueList_Parameter2(counter, counter2) <> Preset_TempBuffer.ChannelCueList_Parameter2(counter, counter2) Then
                    PresetCheckOutput("Cuelist Parameter 2 changed in channel " & CStr(counter))
                    GoTo PresetHasChanged
                End If

                If Preset(presetnumber).ChannelCueList_Parameter3(counter, counter2) <> Preset_TempBuffer.ChannelCueList_Parameter3(counter, counter2) Then
                    PresetCheckOutput("Cuelist Parameter 3 changed in channel " & CStr(counter))
                    GoTo PresetHasChanged
                End If

                If Preset(presetnumber).ChannelCueList_AutoCue(counter, counter2) <> Preset_TempBuffer.ChannelCueList_AutoCue(counter, counter2) Then
                    PresetCheckOutput("Cuelist Auto Cue changed in channel " & CStr(counter))
                    GoTo PresetHasChanged
                End If

            Next
        Next

        ' GPIO

        If Preset(presetnumber).PIODirectionDevice1Port1 <> Preset_TempBuffer.PIODirectionDevice1Port1 Then
            ' The GPIO block belongs to the whole preset, so it is compared once after all
            ' channels rather than inside the channel loop.
            PresetCheckOutput("PIO Direction Device 1 Port 1 changed!")
            GoTo PresetHasChanged
        End If
        If Preset(presetnumber).PIODirectionDevice1Port2 <> Preset_TempBuffer.PIODirectionDevice1Port2 Then
            PresetCheckOutput("PIO Direction Device 1 Port 2 changed!")
            GoTo PresetHasChanged
        End If
        If Preset(presetnumber).PIODirectionDevice1Port3 <> Preset_TempBuffer.PIODirectionDevice1Port3 Then
            PresetCheckOutput("PIO Direction Device 1 Port 3 changed!")
            GoTo PresetHasChanged
        End If
        If Preset(presetnumber).PIODirectionDevice2Port1 <> Preset_TempBuffer.PIODirectionDevice2Port1 Then
            PresetCheckOutput("PIO Direction Device 2 Port 1 changed!")
            GoTo PresetHasChanged
        End If
        If Preset(presetnumber).PIODirectionDevice2Port2 <> Preset_TempBuffer.PIODirectionDevice2Port2 Then
            PresetCheckOutput("PIO Direction Device 2 Port 2 changed!")
            GoTo PresetHasChanged
        End If
        If Preset(presetnumber).PIODirectionDevice2Port3 <> Preset_TempBuffer.PIODirectionDevice2Port3 Then
            PresetCheckOutput("PIO Direction Device 2 Port 3 changed!")
            GoTo PresetHasChanged
        End If
        If Preset(presetnumber).PIODirectionDevice3Port1 <> Preset_TempBuffer.PIODirectionDevice3Port1 Then
            PresetCheckOutput("PIO Direction Device 3 Port 1 changed!")
            GoTo PresetHasChanged
        End If
        If Preset(presetnumber).PIODirectionDevice3Port2 <> Preset_TempBuffer.PIODirectionDevice3Port2 Then
            PresetCheckOutput("PIO Direction Device 3 Port 2 changed!")
            GoTo PresetHasChanged
        End If
        If Preset(presetnumber).PIODirectionDevice3Port3 <> Preset_TempBuffer.PIODirectionDevice3Port3 Then
            PresetCheckOutput("PIO Direction Device 3 Port 3 changed!")
            GoTo PresetHasChanged
        End If

        ' For each of 24 lines, function, invert, interval and duration of all three devices are
        ' compared.
        For counter As Short = 1 To 24
            If Preset(presetnumber).PIOFunctionDevice1Line(counter) <> Preset_TempBuffer.PIOFunctionDevice1Line(counter) Then
                PresetCheckOutput("PIO Settings Function Device 1 Line " & CStr(counter) & " changed!")
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).PIOFunctionDevice2Line(counter) <> Preset_TempBuffer.PIOFunctionDevice2Line(counter) Then
                PresetCheckOutput("PIO Settings Function Device 2 Line " & CStr(counter) & " changed!")
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).PIOFunctionDevice3Line(counter) <> Preset_TempBuffer.PIOFunctionDevice3Line(counter) Then
                PresetCheckOutput("PIO Settings Function Device 3 Line " & CStr(counter) & " changed!")
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).PIOInvertDevice1Line(counter) <> Preset_TempBuffer.PIOInvertDevice1Line(counter) Then
                PresetCheckOutput("PIO Settings Invert Device 1 Line " & CStr(counter) & " changed!")
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).PIOInvertDevice2Line(counter) <> Preset_TempBuffer.PIOInvertDevice2Line(counter) Then
                PresetCheckOutput("PIO Settings Invert Device 2 Line " & CStr(counter) & " changed!")
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).PIOInvertDevice3Line(counter) <> Preset_TempBuffer.PIOInvertDevice3Line(counter) Then
                PresetCheckOutput("PIO Settings Invert Device 3 Line " & CStr(counter) & " changed!")
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).PIOIntervalDevice1Line(counter) <> Preset_TempBuffer.PIOIntervalDevice1Line(counter) Then
                PresetCheckOutput("PIO Settings Interval Device 1 Line " & CStr(counter) & " changed!")
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).PIOIntervalDevice2Line(counter) <> Preset_TempBuffer.PIOIntervalDevice2Line(counter) Then
                PresetCheckOutput("PIO Settings Interval Device 2 Line " & CStr(counter) & " changed!")
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).PIOIntervalDevice3Line(counter) <> Preset_TempBuffer.PIOIntervalDevice3Line(counter) Then
                PresetCheckOutput("PIO Settings Interval Device 3 Line " & CStr(counter) & " changed!")
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).PIODurationDevice1Line(counter) <> Preset_TempBuffer.PIODurationDevice1Line(counter) Then
                PresetCheckOutput("PIO Settings Duration Device 1 Line " & CStr(counter) & " changed!")
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).PIODurationDevice2Line(counter) <> Preset_TempBuffer.PIODurationDevice2Line(counter) Then
                PresetCheckOutput("PIO Settings Duration Device 2 Line " & CStr(counter) & " changed!")
                GoTo PresetHasChanged
            End If
            If Preset(presetnumber).PIODurationDevice3Line(counter) <> Preset_TempBuffer.PIODurationDevice3Line(counter) Then
                PresetCheckOutput("PIO Settings Duration Device 3 Line " & CStr(counter) & " changed!")
                GoTo PresetHasChanged
            End If
        Next

        If Preset(presetnumber).PIOActive1 <> Preset_TempBuffer.PIOActive1 Then
            PresetCheckOutput("PIO Active 1 changed!")
            GoTo PresetHasChanged
        End If

        If Preset(presetnumber).PIOActive2 <> Preset_TempBuffer.PIOActive2 Then
            PresetCheckOutput("PIO Active 2 changed!")
            GoTo PresetHasChanged
        End If

        If Preset(presetnumber).PIOActive3 <> Preset_TempBuffer.PIOActive3 Then
            PresetCheckOutput("PIO Active 3 changed!")
            GoTo PresetHasChanged
        End If

        ' Check file lists

        For counter As Short = 1 To 64

            ' Counts are compared first; equal counts let the path loop run over the stored count
            ' without reading past the working copy's entries.
            If Preset(presetnumber).ChannelFileListCount(counter) <> Preset_TempBuffer.ChannelFileListCount(counter) Then
                PresetCheckOutput("FileListCount changed in channel " & CStr(counter))
                GoTo PresetHasChanged
            End If

            If Preset(presetnumber).ChannelFileListCount(counter) > 0 Then
                For counter2 As Integer = 0 To Preset(presetnumber).ChannelFileListCount(counter) - 1
                    If Preset(presetnumber).ChannelFileList_FilePath(counter, counter2) <> Preset_TempBuffer.ChannelFileList_FilePath(counter, counter2) Then
                        PresetCheckOutput("FileListPath changed in channel " & CStr(counter))
                        GoTo PresetHasChanged
                    End If
                Next
            End If

        Next

        ' Reaching this point means every compared field matched; PlaylistMustBeSaved is left as
        ' it was, so an earlier change still keeps the playlist marked.
        PresetCheckOutput("No changes found!")
        Return False

' The label has the same name as the function and is only a jump target. Every detected difference
' lands here, and this is the only place in the module that sets PlaylistMustBeSaved, including
' calls made from Keep_Preset just before saving.
PresetHasChanged:

        PlaylistMustBeSaved = True
        Return True

    End Function

    ''' <summary>
    ''' Preset Change Output for debugging
    ''' </summary>

    Private Sub PresetCheckOutput(ByVal check_item As String)
        ' Comparison details are logged only while the preset-check menu item is checked, under
        ' the "Preset Check" category.
        If SystemMessages.mnuPresetCheck.Checked = True Then
            SystemMessages.AddSystemMessage("Comparing Preset Parameters: " & check_item, "Preset Check")
        End If
    End Sub

    ''' <summary>
    ''' Copy Preset (used ONLY to Add and Remove Presets!)
    ''' </summary>

    Public Sub Copy_FromToPreset(ByVal targetpreset As Integer, ByVal sourcepreset As Integer)

        ' Copies one stored preset slot onto another, including the name, every channel field, the
        ' GPIO settings and the file lists; the argument order is target first, then source.
        ' Paste_Preset and Remove_Preset use it to shift slots.
        Preset(targetpreset).Name = Preset(sourcepreset).Name

        For counter As Short = 1 To 64

            ' Only channels 1 to 64 are copied; slot 0 is left as it was.
            Preset(targetpreset).LoadedSoundFile(counter) = Preset(sourcepreset).LoadedSoundFile(counter)
            Preset(targetpreset).SoundDeviceName(counter) = Preset(sourcepreset).SoundDeviceName(counter)
            Preset(targetpreset).SurroundSpeaker(counter) = Preset(sourcepreset).SurroundSpeaker(counter)
            Preset(targetpreset).PathlistIndex(counter) = Preset(sourcepreset).PathlistIndex(counter)
            Preset(targetpreset).IsCaption(counter) = Preset(sourcepreset).IsCaption(counter)
            Preset(targetpreset).Info(counter) = Preset(sourcepreset).Info(counter)
            Preset(targetpreset).RangeStart(counter) = Preset(sourcepreset).RangeStart(counter)
            Preset(targetpreset).RangeEnd(counter) = Preset(sourcepreset).RangeEnd(counter)
            Preset(targetpreset).RangeEnabled(counter) = Preset(sourcepreset).RangeEnabled(counter)
            Preset(targetpreset).Volume(counter) = Preset(sourcepreset).Volume(counter)
            Preset(targetpreset).Pan(counter) = Preset(sourcepreset).Pan(counter)
            Preset(targetpreset).Varispeed(counter) = Preset(sourcepreset).Varispeed(counter)
            Preset(targetpreset).FadeIn(counter) = Preset(sourcepreset).FadeIn(counter)
            Preset(targetpreset).FadeInCurve(counter) = Preset(sourcepreset).FadeInCurve(counter)
            Preset(targetpreset).FadeOut(counter) = Preset(sourcepreset).FadeOut(counter)
            Preset(targetpreset).FadeOutCurve(counter) = Preset(sourcepreset).FadeOutCurve(counter)
            Preset(targetpreset).FadesEnabled(counter) = Preset(sourcepreset).FadesEnabled(counter)
            Preset(targetpreset).Restart(counter) = Preset(sourcepreset).Restart(counter)
            Preset(targetpreset).Looped(counter) = Preset(sourcepreset).Looped(counter)
            Preset(targetpreset).Pause(counter) = Preset(sourcepreset).Pause(counter)
            Preset(targetpreset).Hold(counter) = Preset(sourcepreset).Hold(counter)
            Preset(targetpreset).Jump(counter) = Preset(sourcepreset).Jump(counter)
            Preset(targetpreset).Auto(counter) = Preset(sourcepreset).Auto(counter)
            Preset(targetpreset).PlayGroup(counter) = Preset(sourcepreset).PlayGroup(counter)
            Preset(targetpreset).StopGroup(counter) = Preset(sourcepreset).StopGroup(counter)
            Preset(targetpreset).CueInPoint(counter) = Preset(sourcepreset).CueInPoint(counter)
            Preset(targetpreset).MidiInNote(counter) = Preset(sourcepreset).MidiInNote(counter)
            Preset(targetpreset).MidiInChannel(counter) = Preset(sourcepreset).MidiInChannel(counter)
            Preset(targetpreset).MidiOutNote(counter) = Preset(sourcepreset).MidiOutNote(counter)
            Preset(targetpreset).MidiOutChannel(counter) = Preset(sourcepreset).MidiOutChannel(counter)
            Preset(targetpreset).MidiInMatrix(counter) = Preset(sourcepreset).MidiInMatrix(counter)
            Preset(targetpreset).MidiOutMatrix(counter) = Preset(sourcepreset).MidiOutMatrix(counter)
            Preset(targetpreset).MidiEnabled(counter) = Preset(sourcepreset).MidiEnabled(counter)
            Preset(targetpreset).MTCStartTime(counter) = Preset(sourcepreset).MTCStartTime(counter)
            Preset(targetpreset).MTCStopTime(counter) = Preset(sourcepreset).MTCStopTime(counter)
            Preset(targetpreset).MTCEnabled(counter) = Preset(sourcepreset).MTCEnabled(counter)
            Preset(targetpreset).GPIOEnabled(counter) = Preset(sourcepreset).GPIOEnabled(counter)

            Preset(targetpreset).EQHighFrequency(counter) = Preset(sourcepreset).EQHighFrequency(counter)
            Preset(targetpreset).EQHighBandwidth(counter) = Preset(sourcepreset).EQHighBandwidth(counter)
            Preset(targetpreset).EQHighGain(counter) = Preset(sourcepreset).EQHighGain(counter)
            Preset(targetpreset).EQHiMidFrequency(counter) = Preset(sourcepreset).EQHiMidFrequency(counter)
            Preset(targetpreset).EQHiMidBandwidth(counter) = Preset(sourcepreset).EQHiMidBandwidth(counter)
            Preset(targetpreset).EQHiMidGain(counter) = Preset(sourcepreset).EQHiMidGain(counter)
            Preset(targetpreset).EQLoMidFrequency(counter) = Preset(sourcepreset).EQLoMidFrequency(counter)
            Preset(targetpreset).EQLoMidBandwidth(counter) = Preset(sourcepreset).EQLoMidBandwidth(counter)
            Preset(targetpreset).EQLoMidGain(counter) = Preset(sourcepreset).EQLoMidGain(counter)
            Preset(targetpreset).EQLowFrequency(counter) = Preset(sourcepreset).EQLowFrequency(counter)
            Preset(targetpreset).EQLowBandwidth(counter) = Preset(sourcepreset).EQLowBandwidth(counter)
            Preset(targetpreset).EQLowGain(counter) = Preset(sourcepreset).EQLowGain(counter)
            Preset(targetpreset).EQEnabled(counter) = Preset(sourcepreset).EQEnabled(counter)

            Preset(targetpreset).VST1Enabled(counter) = Preset(sourcepreset).VST1Enabled(counter)
            Preset(targetpreset).VST1PathInfo(counter) = Preset(sourcepreset).VST1PathInfo(counter)
            Preset(targetpreset).VST1ParameterCount(counter) = Preset(sourcepreset).VST1ParameterCount(counter)
            Preset(targetpreset).VST1CurrentProgram(counter) = Preset(sourcepreset).VST1CurrentProgram(counter)
            Preset(targetpreset).VST2Enabled(counter) = Preset(sourcepreset).VST2Enabled(counter)
            Preset(targetpreset).VST2PathInfo(counter) = Preset(sourcepreset).VST2PathInfo(counter)
            Preset(targetpreset).VST2ParameterCount(counter) = Preset(sourcepreset).VST2ParameterCount(counter)
            Preset(targetpreset).VST2CurrentProgram(counter) = Preset(sourcepreset).VST2CurrentProgram(counter)

            ' Unlike the other copy routines, the parameter list is always resized here when the
            ' source has parameters, whatever its current size; with a source count of 0 the
            ' target keeps its old list while its count becomes 0.
            If Preset(sourcepreset).VST1ParameterCount(counter) > 0 Then
                Preset(targetpreset).Redim_VSTParameterList(counter, Preset(sourcepreset).VST1ParameterCount(counter), 1)
                For counter2 As Short = 0 To Preset(sourcepreset).VST1ParameterCount(counter) - 1
                    Preset(targetpreset).VST1ParameterList(counter, counter2) = Preset(sourcepreset).VST1ParameterList(counter, counter2)
                Next
            End If

            If Preset(sourcepreset).VST2ParameterCount(counter) > 0 Then
                Preset(targetpreset).Redim_VSTParameterList(counter, Preset(sourcepreset).VST2ParameterCount(counter), 2)
                For counter2 As Short = 0 To Preset(sourcepreset).VST2ParameterCount(counter) - 1
                    Preset(targetpreset).VST2ParameterList(counter, counter2) = Preset(sourcepreset).VST2ParameterList(counter, counter2)
                Next
            End If

            ' Save Cuepoints

            For counter2 As Integer = 1 To 20
                Preset(targetpreset).ChannelCueList_Active(counter, counter2) = Preset(sourcepreset).ChannelCueList_Active(counter, counter2)
                Preset(targetpreset).ChannelCueList_Time(counter, counter2) = Preset(sourcepreset).ChannelCueList_Time(counter, counter2)
                Preset(targetpreset).ChannelCueList_Function(counter, counter2) = Preset(sourcepreset).ChannelCueList_Function(counter, counter2)
                Preset(targetpreset).ChannelCueList_Parameter1(counter, counter2) = Preset(sourcepreset).ChannelCueList_Parameter1(counter, counter2)
                Preset(targetpreset).ChannelCueList_Parameter2(counter, counter2) = Preset(sourcepreset).ChannelCueList_Parameter2(counter, counter2)
                Preset(targetpreset).ChannelCueList_Parameter3(counter, counter2) = Preset(sourcepreset).ChannelCueList_Parameter3(counter, counter2)
                Preset(targetpreset).ChannelCueList_AutoCue(counter, counter2) = Preset(sourcepreset).ChannelCueList_AutoCue(counter, counter2)
            Next

        Next

        ' GPIO

        Preset(targetpreset).PIODirectionDevice1Port1 = Preset(sourcepreset).PIODirectionDevice1Port1
        Preset(targetpreset).PIODirectionDevice1Port2 = Preset(sourcepreset).PIODirectionDevice1Port2
        Preset(targetpreset).PIODirectionDevice1Port3 = Preset(sourcepreset).PIODirectionDevice1Port3
        Preset(targetpreset).PIODirectionDevice2Port1 = Preset(sourcepreset).PIODirectionDevice2Port1
        Preset(targetpreset).PIODirectionDevice2Port2 = Preset(sourcepreset).PIODirectionDevice2Port2
        Preset(targetpreset).PIODirectionDevice2Port3 = Preset(sourcepreset).PIODirectionDevice2Port3
        Preset(targetpreset).PIODirectionDevice3Port1 = Preset(sourcepreset).PIODirectionDevice3Port1
        Preset(targetpreset).PIODirectionDevice3Port2 = Preset(sourcepreset).PIODirectionDevice3Port2
        Preset(targetpreset).PIODirectionDevice3Port3 = Preset(sourcepreset).PIODirectionDevice3Port3

        For counter As Short = 1 To 24
            Preset(targetpreset).PIOFunctionDevice1Line(counter) = Preset(sourcepreset).PIOFunctionDevice1Line(counter)
            Preset(targetpreset).PIOFunctionDevice2Line(counter) = Preset(sourcepreset).PIOFunctionDevice2Line(counter)
            Preset(targetpreset).PIOFunctionDevice3Line(counter) = Preset(sourcepreset).PIOFunctionDevice3Line(counter)
            Preset(targetpreset).PIOInvertDevice1Line(counter) = Preset(sourcepreset).PIOInvertDevice1Line(counter)
            Preset(targetpreset).PIOInvertDevice2Line(counter) = Preset(sourcepreset).PIOInvertDevice2Line(counter)
            Preset(targetpreset).PIOInvertDevice3Line(counter) = Preset(sourcepreset).PIOInvertDevice3Line(counter)
            Preset(targetpreset).PIOIntervalDevice1Line(counter) = Preset(sourcepreset).PIOIntervalDevice1Line(counter)
            Preset(targetpreset).PIOIntervalDevice2Line(counter) = Preset(sourcepreset).PIOIntervalDevice2Line(counter)
            Preset(targetpreset).PIOIntervalDevice3Line(counter) = Preset(sourcepreset).PIOIntervalDevice3Line(counter)
            Preset(targetpreset).PIODurationDevice1Line(counter) = Preset(sourcepreset).PIODurationDevice1Line(counter)
            Preset(targetpreset).PIODurationDevice2Line(counter) = Preset(sourcepreset).PIODurationDevice2Line(counter)
            Preset(targetpreset).PIODurationDevice3Line(counter) = Preset(sourcepreset).PIODurationDevice3Line(counter)
        Next

        Preset(targetpreset).PIOActive1 = Preset(sourcepreset).PIOActive1
        Preset(targetpreset).PIOActive2 = Preset(sourcepreset).PIOActive2
        Preset(targetpreset).PIOActive3 = Preset(sourcepreset).PIOActive3

        ' The target's file lists for all 64 channels are reset before the source's paths are
        ' written, and channels without entries in the source are left reset.
        Preset(targetpreset).Reset_ChannelFileList(1, 64)

        For counter As Short = 1 To 64
            If Preset(sourcepreset).ChannelFileListCount(counter) > 0 Then
                For counter2 As Integer = 0 To Preset(sourcepreset).ChannelFileListCount(counter) - 1
                    Preset(targetpreset).ChannelFileList_FilePath(counter, counter2) = Preset(sourcepreset).ChannelFileList_FilePath(counter, counter2)
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Add Preset
    ''' </summary>
    Public Sub Add_Preset()

        ' Adds a new entry at the end of the list, names the matching slot and selects it. The
        ' slot's channel data is whatever it already held, and this routine itself calls no
        ' recall.
        SystemMessages.AddSystemMessage("Adding Preset...", "System")

        ' The preset array ends at slot 100.
        If MainForm.lstPresets.Items.Count >= 100 Then Exit Sub

        'Save Preset

        If Preferences.chkKeepPresetChanges.Checked = True Then
            ' With the keep-changes preference on, the current preset is saved before the
            ' selection moves away from it.
            Keep_Preset(SelectedPreset, True)
        End If

        'Add a preset

        MainForm.lstPresets.Items.Add("Preset " & CStr(MainForm.lstPresets.Items.Count + 1))
        ' The entry is added before the name is assigned, so Items.Count already includes it: with
        ' three presets the new entry is "Preset 4" at index 3, slot 4 is named "Preset 4" and
        ' SelectedPreset becomes 4.
        MainForm.lstPresets.SelectedIndex = MainForm.lstPresets.Items.Count - 1
        Preset(MainForm.lstPresets.SelectedIndex + 1).Name = "Preset " & MainForm.lstPresets.Items.Count
        SelectedPreset = MainForm.lstPresets.SelectedIndex + 1

        ' Update External Controls

        If Preferences.chkDM500Enabled.Checked = True And Preferences.optDM500Size_3.Checked = True Then
            DM500.DM500_Draw_PresetList()
        End If

        ' External Controls TR Display

        If Preferences.chkTREnabled.Checked = True Then
            Select Case ComMode
                Case "TR-1"
                    EA9710DrawPresetList()
                Case "TR-2"
                    EA408DrawPresetList()
                Case "TR-3"
                    GTT70ADisplay.Draw_Preset_Names()
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Select Next Preset
    ''' </summary>

    Public Sub Next_Preset()

        ' Moves only when a later entry exists; on the last preset nothing happens.
        If MainForm.lstPresets.SelectedIndex + 1 < MainForm.lstPresets.Items.Count Then

            ' Save preset

            If Preferences.chkKeepPresetChanges.Checked = True Then
                Keep_Preset(SelectedPreset, True)
            Else
                ' A cancelled prompt leaves the current preset selected and loaded.
                If CheckPresetChanges() = False Then
                    Exit Sub
                End If
            End If

            ' Select Next Preset

            MainForm.lstPresets.SelectedIndex = MainForm.lstPresets.SelectedIndex + 1
            SelectedPreset = MainForm.lstPresets.SelectedIndex + 1
            ' The new 1-based preset number goes out as a MIDI program change before the displays
            ' are redrawn and the preset is recalled.
            MIDI_PROGRAM_CHANGE_OUT(SelectedPreset)

            If Preferences.chkDM500Enabled.Checked = True And Preferences.optDM500Size_3.Checked = True Then
                DM500.DM500_Draw_PresetList()
            End If

            ' External Controls TR Display

            If Preferences.chkTREnabled.Checked = True Then
                Select Case ComMode
                    Case "TR-1"
                        EA9710DrawPresetList()
                    Case "TR-2"
                        EA408DrawPresetList()
                    Case "TR-3"
                        GTT70ADisplay.Draw_Preset_Names()
                End Select
            End If

            ' Full recall of channels 1 to 64 with message, grid updates and GPIO, then channel 1
            ' is selected, as in SelectPresetFromList.
            Recall_Preset(Preset(SelectedPreset), 1, 64, False, False, True)
            SelectChannel(1)

        End If

    End Sub

    ''' <summary>
    ''' Select Previous Preset
    ''' </summary>

    Public Sub Previous_Preset()

        ' Moves only when an earlier entry exists; on the first preset nothing happens. The
        ' save-or-prompt step, MIDI output, display redraw and recall follow Next_Preset.
        If MainForm.lstPresets.SelectedIndex - 1 >= 0 Then

            ' Save preset

            If Preferences.chkKeepPresetChanges.Checked = True Then
                Keep_Preset(SelectedPreset, True)
            Else
                If CheckPresetChanges() = False Then
                    Exit Sub
                End If
            End If

            ' Select Previous Preset

            MainForm.lstPresets.SelectedIndex = MainForm.lstPresets.SelectedIndex - 1
            SelectedPreset = MainForm.lstPresets.SelectedIndex + 1
            MIDI_PROGRAM_CHANGE_OUT(SelectedPreset)

            If Preferences.chkDM500Enabled.Checked = True And Preferences.optDM500Size_3.Checked = True Then
                DM500.DM500_Draw_PresetList()
            End If

            ' External Controls TR Display

            If Preferences.chkTREnabled.Checked = True Then
                Select Case ComMode
                    Case "TR-1"
                        EA9710DrawPresetList()
                    Case "TR-2"
                        EA408DrawPresetList()
                    Case "TR-3"
                        GTT70ADisplay.Draw_Preset_Names()
                End Select
            End If

            Recall_Preset(Preset(SelectedPreset), 1, 64, False, False, True)
            SelectChannel(1)

        End If

    End Sub

    ''' <summary>
    ''' Remove Preset
    ''' </summary>

    Public Sub Remove_Preset(ByVal index As Integer)

        ' Panic Stop

        PanicStop(1, 64)

        'Unload all VST Effects

        UnloadAllVSTEffects()

        ' Copy presets list down

        If index + 1 < MainForm.lstPresets.Items.Count Then
            ' Slots after the removed one move one place up. Counting upward reads each slot
            ' before it is overwritten. Example: four presets, removing index 1 (slot 2): the loop
            ' runs 2 then 3, giving Preset(2) = Preset(3) and Preset(3) = Preset(4). Removing the
            ' last entry skips the loop.
            For counter As Integer = index + 1 To MainForm.lstPresets.Items.Count - 1
                Copy_FromToPreset(counter, counter + 1)
            Next
        End If

        ' Runs before RemoveAt, so Items.Count is still the old count and the last formerly used
        ' slot is marked "-", which Recall_Preset_Names skips. In the example above slot 4 is
        ' marked.
        Preset(MainForm.lstPresets.Items.Count).Name = "-"

        ' Remove preset from list

        MainForm.lstPresets.Items.RemoveAt(index)
        ' After removal the same index stays selected when it still exists, otherwise the new last
        ' entry: with three entries left, index 1 stays at 1, and removing old index 3 selects 2.
        ' An emptied list gets SelectedIndex -1, meaning no selection. SelectedPreset is not
        ' updated in this routine.
        If index < MainForm.lstPresets.Items.Count - 1 Then
            MainForm.lstPresets.SelectedIndex = index
        Else
            MainForm.lstPresets.SelectedIndex = MainForm.lstPresets.Items.Count - 1
        End If

        ' Update External Controls

        If Preferences.chkDM500Enabled.Checked = True And Preferences.optDM500Size_3.Checked = True Then
            DM500.DM500_Draw_PresetList()
        End If

        ' External Controls TR Display

        If Preferences.chkTREnabled.Checked = True Then
            Select Case ComMode
                Case "TR-1"
                    EA9710DrawPresetList()
                Case "TR-2"
                    EA408DrawPresetList()
                Case "TR-3"
                    GTT70ADisplay.Draw_Preset_Names()
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Change Presetlist Font
    ''' </summary>

    Public Sub PresetlistChangeFont()


        ' Set the font dialog options

        FontDialog.AllowScriptChange = False
        ' The dialog is limited to font family, style and size; effects, colors and script changes
        ' are not offered.
        FontDialog.FontMustExist = True
        FontDialog.ScriptsOnly = False
        FontDialog.ShowEffects = False
        FontDialog.ShowColor = False

        ' Show the font Dialog and change the font based on the user's choice

        FontDialog.Font = MainForm.lstPresets.Font
        ' The color is preloaded although ShowColor is off, so the user cannot change it and
        ' ForeColor is assigned back its own value.
        FontDialog.Color = MainForm.lstPresets.ForeColor
        ' Any result other than Cancel applies the chosen font.
        If FontDialog.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then
            MainForm.lstPresets.Font = FontDialog.Font
            MainForm.lstPresets.ForeColor = FontDialog.Color
        End If

    End Sub

    ''' <summary>
    ''' Copy Source to Target Channel
    ''' </summary>

    Public Sub Copy_From_Source_To_Target_Channel(ByRef Source As ClassPreset, ByVal sourcechannel As Short, ByRef Target As ClassPreset, ByVal targetchannel As Short, ByVal include_gpio As Boolean)

        ' Copies one channel's settings from sourcechannel of Source to targetchannel of Target;
        ' presets and channel numbers may differ, and channel 0 serves as a holding slot. The name
        ' is not copied, and the preset-wide GPIO data only when include_gpio is True. Source and
        ' Target may be the same object only with different channels, because the target's file
        ' list is reset before the source's entries are read.
        Target.LoadedSoundFile(targetchannel) = Source.LoadedSoundFile(sourcechannel)
        Target.SoundDeviceName(targetchannel) = Source.SoundDeviceName(sourcechannel)
        Target.SurroundSpeaker(targetchannel) = Source.SurroundSpeaker(sourcechannel)
        Target.PathlistIndex(targetchannel) = Source.PathlistIndex(sourcechannel)
        Target.IsCaption(targetchannel) = Source.IsCaption(sourcechannel)
        Target.Info(targetchannel) = Source.Info(sourcechannel)
        Target.RangeStart(targetchannel) = Source.RangeStart(sourcechannel)
        Target.RangeEnd(targetchannel) = Source.RangeEnd(sourcechannel)
        Target.RangeEnabled(targetchannel) = Source.RangeEnabled(sourcechannel)
        Target.Volume(targetchannel) = Source.Volume(sourcechannel)
        Target.Pan(targetchannel) = Source.Pan(sourcechannel)
        Target.Varispeed(targetchannel) = Source.Varispeed(sourcechannel)
        Target.FadeIn(targetchannel) = Source.FadeIn(sourcechannel)
        Target.FadeInCurve(targetchannel) = Source.FadeInCurve(sourcechannel)
        Target.FadeOut(targetchannel) = Source.FadeOut(sourcechannel)
        Target.FadeOutCurve(targetchannel) = Source.FadeOutCurve(sourcechannel)
        Target.FadesEnabled(targetchannel) = Source.FadesEnabled(sourcechannel)
        Target.Restart(targetchannel) = Source.Restart(sourcechannel)
        Target.Looped(targetchannel) = Source.Looped(sourcechannel)
        Target.Pause(targetchannel) = Source.Pause(sourcechannel)
        Target.Hold(targetchannel) = Source.Hold(sourcechannel)
        Target.Jump(targetchannel) = Source.Jump(sourcechannel)
        Target.Auto(targetchannel) = Source.Auto(sourcechannel)
        Target.PlayGroup(targetchannel) = Source.PlayGroup(sourcechannel)
        Target.StopGroup(targetchannel) = Source.StopGroup(sourcechannel)
        Target.CueInPoint(targetchannel) = Source.CueInPoint(sourcechannel)
        Target.MidiInNote(targetchannel) = Source.MidiInNote(sourcechannel)
        Target.MidiInChannel(targetchannel) = Source.MidiInChannel(sourcechannel)
        Target.MidiOutNote(targetchannel) = Source.MidiOutNote(sourcechannel)
        Target.MidiOutChannel(targetchannel) = Source.MidiOutChannel(sourcechannel)
        Target.MidiInMatrix(targetchannel) = Source.MidiInMatrix(sourcechannel)
        Target.MidiOutMatrix(targetchannel) = Source.MidiOutMatrix(sourcechannel)
        Target.MidiEnabled(targetchannel) = Source.MidiEnabled(sourcechannel)
        Target.MTCStartTime(targetchannel) = Source.MTCStartTime(sourcechannel)
        Target.MTCStopTime(targetchannel) = Source.MTCStopTime(sourcechannel)
        Target.MTCEnabled(targetchannel) = Source.MTCEnabled(sourcechannel)
        Target.GPIOEnabled(targetchannel) = Source.GPIOEnabled(sourcechannel)

        Target.EQHighFrequency(targetchannel) = Source.EQHighFrequency(sourcechannel)
        Target.EQHighBandwidth(targetchannel) = Source.EQHighBandwidth(sourcechannel)
        Target.EQHighGain(targetchannel) = Source.EQHighGain(sourcechannel)
        Target.EQHiMidFrequency(targetchannel) = Source.EQHiMidFrequency(sourcechannel)
        Target.EQHiMidBandwidth(targetchannel) = Source.EQHiMidBandwidth(sourcechannel)
        Target.EQHiMidGain(targetchannel) = Source.EQHiMidGain(sourcechannel)
        Target.EQLoMidFrequency(targetchannel) = Source.EQLoMidFrequency(sourcechannel)
        Target.EQLoMidBandwidth(targetchannel) = Source.EQLoMidBandwidth(sourcechannel)
        Target.EQLoMidGain(targetchannel) = Source.EQLoMidGain(sourcechannel)
        Target.EQLowFrequency(targetchannel) = Source.EQLowFrequency(sourcechannel)
        Target.EQLowBandwidth(targetchannel) = Source.EQLowBandwidth(sourcechannel)
        Target.EQLowGain(targetchannel) = Source.EQLowGain(sourcechannel)
        Target.EQEnabled(targetchannel) = Source.EQEnabled(sourcechannel)

        ' VST 1

        Target.VST1Enabled(targetchannel) = Source.VST1Enabled(sourcechannel)
        Target.VST1PathInfo(targetchannel) = Source.VST1PathInfo(sourcechannel)
        Target.VST1ParameterCount(targetchannel) = Source.VST1ParameterCount(sourcechannel)
        Target.VST1CurrentProgram(targetchannel) = Source.VST1CurrentProgram(sourcechannel)

        ' VST 2

        Target.VST2Enabled(targetchannel) = Source.VST2Enabled(sourcechannel)
        Target.VST2PathInfo(targetchannel) = Source.VST2PathInfo(sourcechannel)
        Target.VST2ParameterCount(targetchannel) = Source.VST2ParameterCount(sourcechannel)
        Target.VST2CurrentProgram(targetchannel) = Source.VST2CurrentProgram(sourcechannel)

        ' VST 1 Parameters

        If Source.VST1ParameterCount(sourcechannel) > 0 Then

            ' The target list is resized only when its size differs from the source count; a
            ' source count of 0 leaves the target's list as it was while its count field becomes
            ' 0.
            If Target.VSTParameterListCount(targetchannel, 1) <> Source.VST1ParameterCount(sourcechannel) Then
                Target.Redim_VSTParameterList(targetchannel, Source.VST1ParameterCount(sourcechannel), 1)
            End If

            For counter2 As Short = 0 To Source.VST1ParameterCount(sourcechannel) - 1
                Target.VST1ParameterList(targetchannel, counter2) = Source.VST1ParameterList(sourcechannel, counter2)
            Next

        End If

        ' VST 2 Parameters

        If Source.VST2ParameterCount(sourcechannel) > 0 Then

            If Target.VSTParameterListCount(targetchannel, 2) <> Source.VST2ParameterCount(sourcechannel) Then
                Target.Redim_VSTParameterList(targetchannel, Source.VST2ParameterCount(sourcechannel), 2)
            End If

            For counter2 As Short = 0 To Source.VST2ParameterCount(sourcechannel) - 1
                Target.VST2ParameterList(targetchannel, counter2) = Source.VST2ParameterList(sourcechannel, counter2)
            Next

        End If

        ' Save Cuepoints

        For counter2 As Integer = 1 To 20
            ' All 20 cue slots are copied, active or not.
            Target.ChannelCueList_Active(targetchannel, counter2) = Source.ChannelCueList_Active(sourcechannel, counter2)
            Target.ChannelCueList_Time(targetchannel, counter2) = Source.ChannelCueList_Time(sourcechannel, counter2)
            Target.ChannelCueList_Function(targetchannel, counter2) = Source.ChannelCueList_Function(sourcechannel, counter2)
            Target.ChannelCueList_Parameter1(targetchannel, counter2) = Source.ChannelCueList_Parameter1(sourcechannel, counter2)
            Target.ChannelCueList_Parameter2(targetchannel, counter2) = Source.ChannelCueList_Parameter2(sourcechannel, counter2)
            Target.ChannelCueList_Parameter3(targetchannel, counter2) = Source.ChannelCueList_Parameter3(sourcechannel, counter2)
            Target.ChannelCueList_AutoCue(targetchannel, counter2) = Source.ChannelCueList_AutoCue(sourcechannel, counter2)
        Next

        ' GPIO: If needed store output settings

        If include_gpio = True Then

            ' These PIO settings belong to the whole preset, so the channel numbers play no part
            ' here. Cut_Channel and Copy_Channel pass True when filling slot 0; the other channel
            ' edit steps pass False.
            Target.PIODirectionDevice1Port1 = Source.PIODirectionDevice1Port1
            Target.PIODirectionDevice1Port2 = Source.PIODirectionDevice1Port2
            Target.PIODirectionDevice1Port3 = Source.PIODirectionDevice1Port3
            Target.PIODirectionDevice2Port1 = Source.PIODirectionDevice2Port1
            Target.PIODirectionDevice2Port2 = Source.PIODirectionDevice2Port2
            Target.PIODirectionDevice2Port3 = Source.PIODirectionDevice2Port3
            Target.PIODirectionDevice3Port1 = Source.PIODirectionDevice3Port1
            Target.PIODirectionDevice3Port2 = Source.PIODirectionDevice3Port2
            Target.PIODirectionDevice3Port3 = Source.PIODirectionDevice3Port3

            For counter As Short = 1 To 24
                Target.PIOFunctionDevice1Line(counter) = Source.PIOFunctionDevice1Line(counter)
                Target.PIOFunctionDevice2Line(counter) = Source.PIOFunctionDevice2Line(counter)
                Target.PIOFunctionDevice3Line(counter) = Source.PIOFunctionDevice3Line(counter)
                Target.PIOInvertDevice1Line(counter) = Source.PIOInvertDevice1Line(counter)
                Target.PIOInvertDevice2Line(counter) = Source.PIOInvertDevice2Line(counter)
                Target.PIOInvertDevice3Line(counter) = Source.PIOInvertDevice3Line(counter)
                Target.PIOIntervalDevice1Line(counter) = Source.PIOIntervalDevice1Line(counter)
                Target.PIOIntervalDevice2Line(counter) = Source.PIOIntervalDevice2Line(counter)
                Target.PIOIntervalDevice3Line(counter) = Source.PIOIntervalDevice3Line(counter)
                Target.PIODurationDevice1Line(counter) = Source.PIODurationDevice1Line(counter)
                Target.PIODurationDevice2Line(counter) = Source.PIODurationDevice2Line(counter)
                Target.PIODurationDevice3Line(counter) = Source.PIODurationDevice3Line(counter)
            Next

            Target.PIOActive1 = Source.PIOActive1
            Target.PIOActive2 = Source.PIOActive2
            Target.PIOActive3 = Source.PIOActive3

        End If

        ' Save file lists

        Target.Reset_ChannelFileList(targetchannel, targetchannel)

        ' After the target channel's list is reset, the source's entries are copied by position, 0
        ' to count - 1.
        If Source.ChannelFileListCount(sourcechannel) > 0 Then
            For counter2 As Integer = 0 To Source.ChannelFileListCount(sourcechannel) - 1
                Target.ChannelFileList_FilePath(targetchannel, counter2) = Source.ChannelFileList_FilePath(sourcechannel, counter2)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Cut Channel
    ''' </summary>

    Public Sub Cut_Channel(ByVal channel As Short)

        ' Start Message

        If UILanguage = "english" Then Message.lblMessage.Text = "Cutting channel - please wait ..."
        ' The wait message is shown before the channel is removed and is closed only after the
        ' full recall of all 64 channels.
        If UILanguage = "deutsch" Then Message.lblMessage.Text = "Kanal wird ausgeschnitten - bitte warten ..."
        Message.Show()
        Message.Refresh()

        ' Copy preset temp buffer to copy buffer

        Copy_From_Source_To_Target_Channel(Preset_TempBuffer, channel, Preset_CopyBuffer, 0, True)

        ' The removed channel now sits in slot 0 of Preset_CopyBuffer together with the preset's
        ' PIO settings, ready for Paste_Channel or Insert_Channel.
        Preset_CopyBuffer_Valid = True

        ' Copy all channels before to copy buffer

        For counter As Short = 1 To channel
            ' Channels 1 to channel are copied unchanged, then the second loop overwrites slot
            ' channel onward with the following channel's data. Example with channel 5: slots 1 to
            ' 4 keep channels 1 to 4, slot 5 gets old 6, slot 63 gets old 64, and slot 64 is reset
            ' afterwards. GPIO is excluded in both loops.
            Copy_From_Source_To_Target_Channel(Preset_TempBuffer, counter, Preset_CopyBuffer, counter, False)
        Next

        ' Copy all channels after down

        For counter As Short = channel To 63
            ' Reads channel + 1 from the live copy, so the last pass reads channel 64 into slot
            ' 63.
            Copy_From_Source_To_Target_Channel(Preset_TempBuffer, counter + 1, Preset_CopyBuffer, counter, False)
        Next

        ' Unload Sound - do this here so that the MTC Display for unloaded channels will not stay on!

        If ADJS_EQLoadedInChannel(channel) = True Then SetEqualizer(channel, False)

        ' Reset last channel

        Preset_CopyBuffer.Reset_SingleChannel(64, 64)

        ' Reload all sounds from Copy Buffer

        Recall_Preset(Preset_CopyBuffer, 1, 64, True, True, False)

        ' Select Channel

        SelectChannel(channel)

        ' End Message

        Message.Close()

    End Sub

    ''' <summary>
    ''' Copy Channel
    ''' </summary>

    Public Sub Copy_Channel(ByVal channel As Short)

        ' Copies the channel, with the preset's PIO settings, into slot 0 of Preset_CopyBuffer;
        ' nothing is reloaded and the channel stays in place.
        Copy_From_Source_To_Target_Channel(Preset_TempBuffer, channel, Preset_CopyBuffer, 0, True)

        Preset_CopyBuffer_Valid = True

    End Sub

    ''' <summary>
    ''' Paste Channel
    ''' </summary>

    Public Sub Paste_Channel(ByVal channel As Short)

        ' Refreshes slots 1 to 64 of the copy buffer from the live channels, leaving slot 0
        ' untouched, so only the pasted channel can differ from the current layout.
        For counter As Short = 1 To 64
            Copy_From_Source_To_Target_Channel(Preset_TempBuffer, counter, Preset_CopyBuffer, counter, False)
        Next

        ' Slot 0, the last cut or copied channel, overwrites the target channel; the copy buffer
        ' is both source and target here, which works because the two channel numbers differ.
        Copy_From_Source_To_Target_Channel(Preset_CopyBuffer, 0, Preset_CopyBuffer, channel, False)

        ' Only the target channel is recalled, silently, with grid updates and without GPIO; the
        ' other channels are neither stopped nor reloaded.
        Recall_Preset(Preset_CopyBuffer, channel, channel, True, False, False)
        SelectChannel(channel)


    End Sub

    ''' <summary>
    ''' Swap with Previous Channel
    ''' </summary>

    Public Sub Swap_With_Previous_Channel(ByVal channel As Short)

        ' Writes the two channels crossed into the copy buffer and recalls only that pair: with
        ' channel 5, slot 4 gets live channel 5 and slot 5 gets live channel 4. Valid for channel
        ' 2 to 64; the selection stays on the given channel number, which now holds the other
        ' channel's data.
        Copy_From_Source_To_Target_Channel(Preset_TempBuffer, channel, Preset_CopyBuffer, channel - 1, False)
        Copy_From_Source_To_Target_Channel(Preset_TempBuffer, channel - 1, Preset_CopyBuffer, channel, False)

        Recall_Preset(Preset_CopyBuffer, channel - 1, channel, True, False, False)
        SelectChannel(channel)

    End Sub

    ''' <summary>
    ''' Swap with Next Channel
    ''' </summary>

    Public Sub Swap_With_Next_Channel(ByVal channel As Short)

        ' The mirror case for channel 1 to 63: with channel 5, slot 6 gets live channel 5 and slot
        ' 5 gets live channel 6, and channels 5 and 6 are recalled.
        Copy_From_Source_To_Target_Channel(Preset_TempBuffer, channel, Preset_CopyBuffer, channel + 1, False)
        Copy_From_Source_To_Target_Channel(Preset_TempBuffer, channel + 1, Preset_CopyBuffer, channel, False)

        Recall_Preset(Preset_CopyBuffer, channel, channel + 1, True, False, False)
        SelectChannel(channel)

    End Sub

    ''' <summary>
    ''' Insert Channel
    ''' </summary>

    Public Sub Insert_Channel(ByVal channel As Short)

        ' Start Message

        If UILanguage = "english" Then Message.lblMessage.Text = "Inserting channel - please wait ..."
        If UILanguage = "deutsch" Then Message.lblMessage.Text = "Kanal wird eingefügt - bitte warten ..."
        ' Show and Refresh paint the wait message before the copy and the full recall of 64
        ' channels begin.
        Message.Show()
        Message.Refresh()

        ' copy all channels before to copy buffer

        For counter As Short = 1 To channel
            ' Builds the new layout in the copy buffer: slots 1 to channel from the live channels,
            ' then each live channel from 63 down to channel moves one slot up, so old channel 64
            ' is dropped. Example with channel 5: slot 6 gets old 5, slot 64 gets old 63, and slot
            ' 5 then receives the channel held in slot 0. Since only the live copy is read and
            ' only the copy buffer is written, the loop direction does not affect the result.
            Copy_From_Source_To_Target_Channel(Preset_TempBuffer, counter, Preset_CopyBuffer, counter, False)
        Next

        ' copy all channels after up

        For counter As Short = 63 To channel Step -1
            Copy_From_Source_To_Target_Channel(Preset_TempBuffer, counter, Preset_CopyBuffer, counter + 1, False)
        Next

        ' inserting new channel

        Copy_From_Source_To_Target_Channel(Preset_CopyBuffer, 0, Preset_CopyBuffer, channel, False)

        ' Reload all sounds from Copy Buffer

        Recall_Preset(Preset_CopyBuffer, 1, 64, True, True, False)

        ' Select Channel

        SelectChannel(channel)

        ' End Message

        Message.Close()

    End Sub

    ''' <summary>
    ''' Move Channel Up
    ''' </summary>

    Public Sub Move_Channels_Up(ByVal channel As Short)

        ' The channel above the given one is removed: the number is lowered by one, but not below
        ' 1, and the layout is built as in Cut_Channel without filling slot 0. Example with
        ' channel 5: slots 1 to 3 stay, slot 4 gets old 5, slot 63 gets old 64, slot 64 is reset,
        ' and channel 4 is selected. With channel 1, channel 1 itself is removed.
        If channel > 1 Then channel -= 1

        ' copy all channels before to copy buffer

        For counter As Short = 1 To channel
            Copy_From_Source_To_Target_Channel(Preset_TempBuffer, counter, Preset_CopyBuffer, counter, False)
        Next

        ' copy all channels after up

        For counter As Short = channel To 63
            Copy_From_Source_To_Target_Channel(Preset_TempBuffer, counter + 1, Preset_CopyBuffer, counter, False)
        Next

        ' Reset last channel

        Preset_CopyBuffer.Reset_SingleChannel(64, 64)

        ' Reload all sounds from Copy Buffer

        Recall_Preset(Preset_CopyBuffer, 1, 64, True, True, False)

        ' Select Channel

        SelectChannel(channel)

    End Sub

    ''' <summary>
    ''' Move Channel Down
    ''' </summary>

    Public Sub Move_Channels_Down(ByVal channel As Short)

        ' copy all channels before to copy buffer

        For counter As Short = 1 To channel
            ' Opens an empty channel at the given position: live channels from channel to 63 move
            ' one slot further, old channel 64 is dropped and slot channel is reset. Example with
            ' channel 5: slot 6 gets old 5, slot 64 gets old 63, and slot 5 becomes empty.
            Copy_From_Source_To_Target_Channel(Preset_TempBuffer, counter, Preset_CopyBuffer, counter, False)
        Next

        ' copy all channels after down

        For counter As Short = 63 To channel Step -1
            Copy_From_Source_To_Target_Channel(Preset_TempBuffer, counter, Preset_CopyBuffer, counter + 1, False)
        Next

        ' Reset selected channel

        Preset_CopyBuffer.Reset_SingleChannel(channel, channel)

        ' Reload all sounds from Copy Buffer

        Recall_Preset(Preset_CopyBuffer, 1, 64, True, True, False)

        ' Select Channel

        SelectChannel(channel)

    End Sub

    ''' <summary>
    ''' Buffer VST Settings Only
    ''' </summary>

    Public Sub Buffer_VST_Settings_Only(ByRef Source As ClassPreset, ByVal sourcechannel As Short, ByRef Target As ClassPreset, ByVal targetchannel As Short)

        ' General VST Settings

        ' VST 1

        Target.VST1Enabled(targetchannel) = Source.VST1Enabled(sourcechannel)
        ' Copies only the two VST effect slots of a channel, their settings and parameter lists,
        ' leaving every other field of the target unchanged.
        Target.VST1PathInfo(targetchannel) = Source.VST1PathInfo(sourcechannel)
        Target.VST1ParameterCount(targetchannel) = Source.VST1ParameterCount(sourcechannel)
        Target.VST1CurrentProgram(targetchannel) = Source.VST1CurrentProgram(sourcechannel)

        ' VST 2

        Target.VST2Enabled(targetchannel) = Source.VST2Enabled(sourcechannel)
        Target.VST2PathInfo(targetchannel) = Source.VST2PathInfo(sourcechannel)
        Target.VST2ParameterCount(targetchannel) = Source.VST2ParameterCount(sourcechannel)
        Target.VST2CurrentProgram(targetchannel) = Source.VST2CurrentProgram(sourcechannel)

        ' VST 1 Parameters

        If Source.VST1ParameterCount(sourcechannel) > 0 Then

            ' The parameter list is resized only when its size differs, then positions 0 to count
            ' - 1 are copied; with a source count of 0 the target's old list stays while its count
            ' field is set to 0.
            If Target.VSTParameterListCount(targetchannel, 1) <> Source.VST1ParameterCount(sourcechannel) Then
                Target.Redim_VSTParameterList(targetchannel, Source.VST1ParameterCount(sourcechannel), 1)
            End If

            For counter2 As Short = 0 To Source.VST1ParameterCount(sourcechannel) - 1
                Target.VST1ParameterList(targetchannel, counter2) = Source.VST1ParameterList(sourcechannel, counter2)
            Next

        End If

        ' VST 2 Parameters

        If Source.VST2ParameterCount(sourcechannel) > 0 Then

            If Target.VSTParameterListCount(targetchannel, 2) <> Source.VST2ParameterCount(sourcechannel) Then
                Target.Redim_VSTParameterList(targetchannel, Source.VST2ParameterCount(sourcechannel), 2)
            End If

            For counter2 As Short = 0 To Source.VST2ParameterCount(sourcechannel) - 1
                Target.VST2ParameterList(targetchannel, counter2) = Source.VST2ParameterList(sourcechannel, counter2)
            Next

        End If

    End Sub

End Module
