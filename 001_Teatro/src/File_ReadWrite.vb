' Adds audio files to a channel's soundlist, saves the whole playlist as a line-based text file,
' and opens a playlist chosen in a dialog. When a sound is opened, each file becomes an item in
' lstSounds, and its path is stored in Preset_TempBuffer at the same index. It may then be copied
' into other soundlists and loaded. A save runs from Save_Playlist_Dialog through SavePlaylist to
' SavePlaylist_Format_5_0. The writer sets the module flag PlaylistSaveSucceeded, and both callers
' read that flag afterwards to decide what to update. Open_Playlist_Dialog only picks a file and
' passes it on to Open_Playlist.
Imports System.IO

Partial Module File_ReadWrite

    ''' <summary>
    ''' Result of the most recent save attempt. SavePlaylist resets it to False, only
    ''' SavePlaylist_Format_5_0 sets it to True after its last write, and SavePlaylist and
    ''' Save_Playlist_Dialog check it once the writer returns.
    ''' </summary>
    Private PlaylistSaveSucceeded As Boolean

#Region " Open SoundWithDialog, OpenSoundSilent "

    ''' <summary>
    ''' Lets the user pick one sound file, or several when multi_select is True, and appends each
    ''' one to the channel's soundlist. If load_sound is True, the last file appended is then loaded
    ''' into the channel. If the dialog is cancelled, nothing is added and SoundDirectory is left as
    ''' it was.
    ''' </summary>
    Sub OpenSoundWithDialog(ByVal channel As Short, ByVal directory As String, ByVal multi_select As Boolean, ByVal load_sound As Boolean)

        ' The file name is cleared so the dialog opens empty each time, and the title and filter
        ' text follow UILanguage: "english" gives English text, and any other value gives German.
        OpenFileDialog.InitialDirectory = directory
        OpenFileDialog.FileName = ""

        Dim FileName As String = ""

        If UILanguage = "english" Then
            If multi_select = False Then
                OpenFileDialog.Title = "Open Sound..."
            Else
                OpenFileDialog.Title = "Add Sound(s) to Soundlist..."
            End If
            OpenFileDialog.Filter = "Supported Files " & ADJS_AudioFileFormats
        Else
            If multi_select = False Then
                OpenFileDialog.Title = "Sound öffnen..."
            Else
                OpenFileDialog.Title = "Sound(s) zur Soundliste hinzufügen..."
            End If
            OpenFileDialog.Filter = "Unterstützte Dateien " & ADJS_AudioFileFormats
        End If

        OpenFileDialog.Multiselect = multi_select

        ' Visual styling is turned off just before the modal dialog and turned back on straight
        ' after it, whatever the user chose, so the second call must stay ahead of the result
        ' check.
        VisualStyler_CommonDialogs(False)

        Dim result As DialogResult = OpenFileDialog.ShowDialog()

        VisualStyler_CommonDialogs(True)

        If result = DialogResult.OK Then

            Dim f As String
            ' FileNames also holds the single path in single-select mode, so one loop covers both
            ' modes. After the loop, FileName still holds the last path, and the load and
            ' SoundDirectory steps below use it.
            For Each f In OpenFileDialog.FileNames

                FileName = f

                If DisplayFullPath = True Then
                    MainForm.lstSounds.Items.Add(FileName)
                Else
                    MainForm.lstSounds.Items.Add(ExtractFilename(FileName, False))
                End If

                ' The new entry's index is Count - 1 of lstSounds, which keeps listbox positions
                ' and ChannelFileList slots in step. For example, with 3 items already listed and
                ' two files picked, the paths go to slots 3 and 4.
                Preset_TempBuffer.ChannelFileList_FilePath(channel, MainForm.lstSounds.Items.Count - 1) = FileName
                Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, MainForm.lstSounds.Items.Count - 1) = True

                ' Only one of these preference options is acted on. If none of the three is
                ' checked, the file goes only into lstSounds and Preset_TempBuffer, and no hosted
                ' or T3 soundlist gets the entry.
                If Preferences.rbtnAddSoundsToAllChannels.Checked = True Then
                    SoundList.AddSoundToAllSoundlists(Preset_TempBuffer, channel, FileName)
                    Add_Entry_To_All_Hosted_Soundlists(ExtractFilename(FileName, False))
                    T3_Soundlist_Add_Entry_To_All_Soundlists(ExtractFilename(FileName, False))


                ElseIf Preferences.rbtnAddSoundsToAllChannelsInAllPresets.Checked = True Then
                    SoundList.AddSoundToAllSoundlists(Preset_TempBuffer, channel, FileName)
                    Add_Entry_To_All_Hosted_Soundlists(ExtractFilename(FileName, False))
                    T3_Soundlist_Add_Entry_To_All_Soundlists(ExtractFilename(FileName, False))

                    ' This option first does everything the "all channels" option does, and then
                    ' also adds the file to the soundlists of every preset.
                    SoundList.AddSoundToAllSoundlistsInAllPresets(FileName)

                ElseIf Preferences.rbtnAddSoundsToChannelOnly.Checked = True Then
                    Add_Entry_To_Hosted_Soundlist(channel, ExtractFilename(FileName, False))
                    T3_Soundlist_Add_Entry(channel, ExtractFilename(FileName, False))

                End If

            Next f

            ' After a multi-select, only the last file picked is loaded. In the example above,
            ' PathlistIndex becomes 4 and the path in slot 4 is loaded.
            If load_sound = True Then

                Preset_TempBuffer.PathlistIndex(channel) = MainForm.lstSounds.Items.Count - 1

                LoadSound(channel, Preset_TempBuffer.ChannelFileList_FilePath(channel, MainForm.lstSounds.Items.Count - 1), False)

                ' Selection and soundlist syncing happen only if LoadSound left the channel
                ' loaded. If the load fails, the new entries stay in the lists but nothing is
                ' selected.
                If ADJS_SoundIsLoaded(channel) = True Then
                    MainForm.lstSounds.ClearSelected()
                    If MainForm.lstSounds.Items.Count > 0 Then
                        MainForm.lstSounds.SetSelected(MainForm.lstSounds.Items.Count - 1, True)
                        ' The hosted soundlist and the T3 soundlist are both pointed at the last
                        ' row of the channel's grid, matching the lstSounds item that was just
                        ' selected.
                        Select_Hosted_Soundlist_Entry(channel, SfGrid_SoundlistArray(channel).Items.Count - 1)
                        T3_SelectSoundlistEntry(channel, SfGrid_SoundlistArray(channel).Items.Count - 1)
                    End If

                    CueList.UpdateChannelAutoCues(channel)

                    ADJS_ReadSoundInfo(MainForm.lvwSoundInfo, channel)

                End If

            End If

            ' The folder of the last file picked becomes the start folder for later sound dialogs.
            SoundDirectory = ExtractPathname(FileName)

        End If

    End Sub

    ''' <summary>
    ''' Appends filepath to the channel's soundlist and loads it, with no dialog. Unlike
    ''' OpenSoundWithDialog, it ignores the add-to-all preferences and always adds the entry to this
    ''' channel's hosted and T3 lists. It also runs these steps whether or not the load succeeds.
    ''' </summary>
    Sub OpenSoundSilent(ByVal channel As Short, ByVal filepath As String)

        If DisplayFullPath = True Then
            MainForm.lstSounds.Items.Add(filepath)
        Else
            MainForm.lstSounds.Items.Add(ExtractFilename(filepath, False))
        End If

        ' Any existing selection is cleared first, so only the new last item ends up selected.
        MainForm.lstSounds.SelectedIndex = -1
        MainForm.lstSounds.SetSelected(MainForm.lstSounds.Items.Count - 1, True)

        ' The new path is stored at the same index as the listbox item just added, and
        ' PathlistIndex is set to that index before LoadSound runs.
        Preset_TempBuffer.ChannelFileList_FilePath(channel, MainForm.lstSounds.Items.Count - 1) = filepath
        Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, MainForm.lstSounds.Items.Count - 1) = True

        Preset_TempBuffer.PathlistIndex(channel) = MainForm.lstSounds.Items.Count - 1

        LoadSound(channel, filepath, False)

        ' The hosted and T3 entries are added only after LoadSound, and each is selected at the
        ' grid's last row right after it is added.
        Add_Entry_To_Hosted_Soundlist(channel, ExtractFilename(filepath, False))
        Select_Hosted_Soundlist_Entry(channel, SfGrid_SoundlistArray(channel).Items.Count - 1)
        T3_Soundlist_Add_Entry(channel, ExtractFilename(filepath, False))
        T3_SelectSoundlistEntry(channel, SfGrid_SoundlistArray(channel).Items.Count - 1)

        CueList.UpdateChannelAutoCues(channel)
        ADJS_ReadSoundInfo(MainForm.lvwSoundInfo, channel)

        SoundDirectory = ExtractPathname(filepath)

        If ADJS_SoundIsLoaded(channel) = True Then

        End If

    End Sub

#End Region

#Region " Save Playlist and Save PlaylistAS "

    ''' <summary>
    ''' Asks for a target file and saves the playlist to it. The label, the recent-playlist list and
    ''' the loaded playlist path and file are updated only when the save succeeds. Cancelling the
    ''' dialog or a failed save leaves all of them unchanged.
    ''' </summary>
    Sub Save_Playlist_Dialog()

        Dim FileName As String = ""

        SaveFileDialog.InitialDirectory = PlaylistDirectory
        SaveFileDialog.FileName = ""

        ' OverwritePrompt asks before an existing file is replaced. AddExtension with DefaultExt
        ' "tea" appends ".tea" when the user types a name without an extension.
        SaveFileDialog.CheckPathExists = True
        SaveFileDialog.ValidateNames = True
        SaveFileDialog.OverwritePrompt = True
        SaveFileDialog.AddExtension = True
        SaveFileDialog.DefaultExt = "tea"

        If UILanguage = "english" Then
            SaveFileDialog.Title = "Save Playlist..."
            SaveFileDialog.Filter = "Playlist Files (*.tea)|*.tea|All files (*.*)|*.*"
        Else
            SaveFileDialog.Title = "Playlist speichern..."
            SaveFileDialog.Filter = "Playlist Dateien (*.tea)|*.tea|Alle Dateien (*.*)|*.*"
        End If

        SaveFileDialog.FilterIndex = 1

        VisualStyler_CommonDialogs(False)

        Dim result As DialogResult = SaveFileDialog.ShowDialog()

        VisualStyler_CommonDialogs(True)

        If result <> DialogResult.OK Then Exit Sub

        FileName = SaveFileDialog.FileName

        SavePlaylist(FileName)
        ' SavePlaylist reports failure only through the module flag, so the flag has to be checked
        ' before any state is updated with the new file name.
        If PlaylistSaveSucceeded = False Then Exit Sub

        MainForm.lblPlaylist.Text = ExtractFilename(FileName, False)
        Add_RecentPlaylist(FileName)
        LoadedPlaylistPath = ExtractPathname(FileName)
        LoadedPlaylistFile = FileName

    End Sub

    ''' <summary>
    ''' Saves all presets and the playlist-wide GPIO settings to FileName. An existing file is
    ''' replaced only after the overwrite checks below. The status bar shows the outcome, and
    ''' PlaylistMustBeSaved is cleared only on success.
    ''' </summary>
    Sub SavePlaylist(ByVal FileName As String)


        ' Only "english" and "deutsch" set the wait text. Any other UILanguage value leaves the
        ' label unchanged.
        If UILanguage = "english" Then Message.lblMessage.Text = "Saving Playlist - please wait ..."
        If UILanguage = "deutsch" Then Message.lblMessage.Text = "Speichere Playlist - bitte warten ..."

        Dim result As DialogResult = DialogResult.Cancel

        Dim fileformatinfo As String = ""

        ' The flag is cleared before anything else, so a save that is cancelled or never reaches
        ' the writer counts as failed.
        PlaylistSaveSucceeded = False

        ' Keep_Preset runs before the overwrite prompts, so it has already been called even when
        ' the user cancels below.
        Keep_Preset(SelectedPreset, True)

        ' The format check runs only when FileFormatMustBeChecked is set and the target file
        ' already exists. A new file goes straight to writing.
        If (FileFormatMustBeChecked = True) And (File.Exists(FileName) = True) Then

            fileformatinfo = ReadFileformat(FileName)
            Select Case fileformatinfo

                ' An existing file whose first line matches any of these format tags triggers a
                ' warning before it is replaced. Files with any other tag are overwritten without
                ' asking.
                Case "{Teatro Playlist Fileformat 4.2}", "{Teatro Playlist Fileformat 4.3}", "{Teatro Playlist Fileformat 4.4}", "{Teatro Playlist Fileformat 4.5}", "{Teatro Playlist Fileformat 4.6}", "{Teatro Playlist Fileformat 4.7}", "{Teatro Playlist Fileformat 4.8}"
                    If UILanguage = "english" Then
                        ' Button2 (Cancel) is the default button, so pressing Enter aborts the
                        ' save instead of overwriting.
                        result = MessageBox.Show("You are going to overwrite a Teatro 4.x Playlist!" & vbNewLine & "If you continue, the Playlist can no longer" & vbNewLine & "be openend in Teatro 4.x!", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                    Else
                        result = MessageBox.Show("Sie sind dabei eine Teatro 4.x Playlist zu überschreiben!" & vbNewLine & "Wenn Sie fortfahren, kann diese Playlist nicht mehr" & vbNewLine & "in Teatro 4.x geöffnet werden!", "Warnung", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                    End If

                    ' On cancel, the method returns before Message is shown and before the file is
                    ' deleted, so the existing file stays as it was.
                    If result = DialogResult.Cancel Then
                        Message.Close()
                        Exit Sub
                    End If

                Case "Fileformat 17"
                    If UILanguage = "english" Then
                        result = MessageBox.Show("You are going to overwrite a Teatro 3 Playlist!" & vbNewLine & "If you continue, the Playlist can no longer" & vbNewLine & "be openend in Teatro 3!", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                    Else
                        result = MessageBox.Show("Sie sind dabei eine Teatro 3 Playlist zu überschreiben!" & vbNewLine & "Wenn Sie fortfahren, kann diese Playlist nicht mehr" & vbNewLine & "in Teatro 3 geöffnet werden!", "Warnung", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                    End If

                    If result = DialogResult.Cancel Then
                        Message.Close()
                        Exit Sub
                    End If

            End Select

        End If

        ' The wait message is shown and repainted at once, because the write below runs on this
        ' thread.
        Message.Show()
        Message.Refresh()

        ' The writer opens the file with FileMode.CreateNew, which fails if the file exists, so
        ' the old file must be deleted first. If DeleteFile returns False, nothing is written, the
        ' flag stays False and the failure text is shown.
        If DeleteFile(FileName, False) = True Then SavePlaylist_Format_5_0(FileName)

        ' On success there is a short Wait before Message closes. On failure it closes at once.
        If PlaylistSaveSucceeded = True Then

            Wait(500)
            Message.Close()
            If UILanguage = "english" Then
                MainForm.stbStatus.Text = "Playlist saved: " & FileName
            Else
                MainForm.stbStatus.Text = "Playlist gespeichert: " & FileName
            End If
            PlaylistMustBeSaved = False

        Else
            Message.Close()
            If UILanguage = "english" Then
                MainForm.stbStatus.Text = "Playlist could not be saved: " & FileName
            Else
                MainForm.stbStatus.Text = "Playlist konnte nicht gespeichert werden: " & FileName
            End If

        End If

    End Sub

    Sub SavePlaylist_Format_4_0(ByVal filename As String)

    End Sub

    Sub SavePlaylist_Format_4_1(ByVal filename As String)

    End Sub

    Sub SavePlaylist_Format_4_2(ByVal filename As String)

    End Sub

    Sub SavePlaylist_Format_4_3(ByVal filename As String)

    End Sub

    Sub SavePlaylist_Format_4_4(ByVal filename As String)

    End Sub

    Sub SavePlaylist_Format_4_5(ByVal filename As String)

    End Sub

    Sub SavePlaylist_Format_4_6(ByVal filename As String)

    End Sub

    Sub SavePlaylist_Format_4_7(ByVal filename As String)

    End Sub

    Sub SavePlaylist_Format_4_8(ByVal filename As String)

    End Sub

    ''' <summary>
    ''' Writes format 5.0 as one value per line. The file starts with a header tag and the preset
    ''' count. Each preset then has its name, 64 channel blocks, the preset GPIO block and the
    ''' channel file lists, and ends with "~". The playlist GPIO block and a final "~" close the
    ''' file. Most field counts are fixed, so a reader has to take the lines in exactly this order.
    ''' </summary>
    Sub SavePlaylist_Format_5_0(ByVal filename As String)

        ' Any runtime error jumps to GeneralError. There the writer and stream are closed and the
        ' error is reported, and PlaylistSaveSucceeded keeps the False value set by SavePlaylist.
        On Error GoTo GeneralError

        Dim sw As StreamWriter
        Dim fs As FileStream
        Dim text As String = ""

        ' CreateNew requires that no file exists at this path, which SavePlaylist arranges by
        ' deleting it first.
        fs = New FileStream(filename, FileMode.CreateNew, FileAccess.Write)
        sw = New StreamWriter(fs)

        ' The preset count comes from the number of items in the lstPresets listbox. Presets are
        ' written as Preset(1) through Preset(presetcount), so Preset is indexed from 1.
        Dim presetcount As Integer = MainForm.lstPresets.Items.Count
        Dim presetpointer As Integer
        Dim channelpointer As Short
        Dim cuepointer As Integer

        sw.WriteLine("{Teatro Playlist Fileformat 5.0}")
        sw.WriteLine(CStr(presetcount))

        For presetpointer = 1 To presetcount
            sw.WriteLine("{Preset " & presetpointer & "}")
            With Preset(presetpointer)
                sw.WriteLine(.Name)

                ' Every preset always writes all 64 channels, whether or not a channel has a
                ' sound.
                For channelpointer = 1 To 64

                    sw.WriteLine("{Channel " & channelpointer & "}")
                    ' Each CRLF pair in the channel info becomes "|", so multi-line info takes
                    ' exactly one line in the file.
                    text = .Info(channelpointer).Replace(String.Concat(vbCr, vbLf), "|")
                    sw.WriteLine(text)
                    sw.WriteLine(.LoadedSoundFile(channelpointer))
                    sw.WriteLine(.PathlistIndex(channelpointer))
                    sw.WriteLine(.SoundDeviceName(channelpointer))

                    sw.WriteLine(.SurroundSpeaker(channelpointer))

                    sw.WriteLine(.CueInPoint(channelpointer))

                    sw.WriteLine(.Volume(channelpointer))
                    sw.WriteLine(.Pan(channelpointer))
                    sw.WriteLine(.Varispeed(channelpointer))

                    sw.WriteLine(.RangeStart(channelpointer))
                    sw.WriteLine(.RangeEnd(channelpointer))
                    sw.WriteLine(.RangeEnabled(channelpointer))

                    sw.WriteLine(.FadeIn(channelpointer))
                    sw.WriteLine(.FadeInCurve(channelpointer))
                    sw.WriteLine(.FadeOut(channelpointer))
                    sw.WriteLine(.FadeOutCurve(channelpointer))
                    sw.WriteLine(.FadesEnabled(channelpointer))

                    sw.WriteLine(.Restart(channelpointer))
                    sw.WriteLine(.Looped(channelpointer))
                    sw.WriteLine(.Pause(channelpointer))
                    sw.WriteLine(.Hold(channelpointer))
                    sw.WriteLine(.Jump(channelpointer))
                    sw.WriteLine(.Auto(channelpointer))

                    sw.WriteLine(.PlayGroup(channelpointer))
                    sw.WriteLine(.StopGroup(channelpointer))

                    ' MIDI note and channel values are written through CInt, so each appears in
                    ' the file as a plain integer.
                    sw.WriteLine(CInt(.MidiInNote(channelpointer)))
                    sw.WriteLine(CInt(.MidiInChannel(channelpointer)))
                    sw.WriteLine(CInt(.MidiOutNote(channelpointer)))
                    sw.WriteLine(CInt(.MidiOutChannel(channelpointer)))
                    sw.WriteLine(.MidiEnabled(channelpointer))

                    sw.WriteLine(.MTCStartTime(channelpointer))
                    sw.WriteLine(.MTCStopTime(channelpointer))
                    sw.WriteLine(.MTCEnabled(channelpointer))

                    sw.WriteLine(.GPIOEnabled(channelpointer))

                    sw.WriteLine("{Channel " & channelpointer & " MIDI Matrix}")
                    sw.WriteLine(.MidiInMatrix(channelpointer))
                    sw.WriteLine(.MidiOutMatrix(channelpointer))

                    sw.WriteLine("{Channel " & channelpointer & " EQ Settings}")
                    sw.WriteLine(.EQEnabled(channelpointer))
                    sw.WriteLine(.EQHighFrequency(channelpointer))
                    sw.WriteLine(.EQHighBandwidth(channelpointer))
                    sw.WriteLine(.EQHighGain(channelpointer))
                    sw.WriteLine(.EQHiMidFrequency(channelpointer))
                    sw.WriteLine(.EQHiMidBandwidth(channelpointer))
                    sw.WriteLine(.EQHiMidGain(channelpointer))
                    sw.WriteLine(.EQLoMidFrequency(channelpointer))
                    sw.WriteLine(.EQLoMidBandwidth(channelpointer))
                    sw.WriteLine(.EQLoMidGain(channelpointer))
                    sw.WriteLine(.EQLowFrequency(channelpointer))
                    sw.WriteLine(.EQLowBandwidth(channelpointer))
                    sw.WriteLine(.EQLowGain(channelpointer))

                    sw.WriteLine("{Channel " & channelpointer & " VST1 Settings}")
                    sw.WriteLine(.VST1Enabled(channelpointer))
                    sw.WriteLine(.VST1PathInfo(channelpointer))
                    sw.WriteLine(CInt(.VST1CurrentProgram(channelpointer)))
                    ' The parameter count comes first, so a reader knows how many parameter lines
                    ' follow. A count of 0 writes no parameter lines at all, and the VST2 section
                    ' is laid out the same way.
                    sw.WriteLine(CInt(.VST1ParameterCount(channelpointer)))

                    If .VST1ParameterCount(channelpointer) > 0 Then
                        For ParamPointer As Integer = 0 To .VST1ParameterCount(channelpointer) - 1
                            sw.WriteLine(.VST1ParameterList(channelpointer, ParamPointer))
                        Next
                    End If

                    sw.WriteLine("{Channel " & channelpointer & " VST2 Settings}")
                    sw.WriteLine(.VST2Enabled(channelpointer))
                    sw.WriteLine(.VST2PathInfo(channelpointer))
                    sw.WriteLine(CInt(.VST2CurrentProgram(channelpointer)))
                    sw.WriteLine(CInt(.VST2ParameterCount(channelpointer)))

                    If .VST2ParameterCount(channelpointer) > 0 Then
                        For paramPointer As Integer = 0 To .VST2ParameterCount(channelpointer) - 1
                            sw.WriteLine(.VST2ParameterList(channelpointer, paramPointer))
                        Next
                    End If

                    ' The cue list always has 20 cues of 7 lines each, or 140 lines per channel,
                    ' whether or not the cues are active.
                    sw.WriteLine("{Channel " & channelpointer & " Cue List}")
                    For cuepointer = 1 To 20
                        sw.WriteLine(.ChannelCueList_Active(channelpointer, cuepointer))
                        sw.WriteLine(.ChannelCueList_Time(channelpointer, cuepointer))
                        sw.WriteLine(.ChannelCueList_Function(channelpointer, cuepointer))
                        sw.WriteLine(.ChannelCueList_Parameter1(channelpointer, cuepointer))
                        sw.WriteLine(.ChannelCueList_Parameter2(channelpointer, cuepointer))
                        sw.WriteLine(.ChannelCueList_Parameter3(channelpointer, cuepointer))
                        sw.WriteLine(.ChannelCueList_AutoCue(channelpointer, cuepointer))
                    Next

                Next

                ' The GPIO block is 3 active flags and 9 port directions, then 24 lines with 12
                ' values each: function, invert, interval and duration for each of the 3 devices.
                ' That makes 300 value lines after the tag.
                sw.WriteLine("{Preset GPIO's}")
                sw.WriteLine(.PIOActive1)
                sw.WriteLine(.PIOActive2)
                sw.WriteLine(.PIOActive3)
                sw.WriteLine(.PIODirectionDevice1Port1)
                sw.WriteLine(.PIODirectionDevice1Port2)
                sw.WriteLine(.PIODirectionDevice1Port3)
                sw.WriteLine(.PIODirectionDevice2Port1)
                sw.WriteLine(.PIODirectionDevice2Port2)
                sw.WriteLine(.PIODirectionDevice2Port3)
                sw.WriteLine(.PIODirectionDevice3Port1)
                sw.WriteLine(.PIODirectionDevice3Port2)
                sw.WriteLine(.PIODirectionDevice3Port3)
                For iCounter As Short = 1 To 24
                    sw.WriteLine(.PIOFunctionDevice1Line(iCounter))
                    sw.WriteLine(.PIOFunctionDevice2Line(iCounter))
                    sw.WriteLine(.PIOFunctionDevice3Line(iCounter))
                    sw.WriteLine(.PIOInvertDevice1Line(iCounter))
                    sw.WriteLine(.PIOInvertDevice2Line(iCounter))
                    sw.WriteLine(.PIOInvertDevice3Line(iCounter))
                    sw.WriteLine(.PIOIntervalDevice1Line(iCounter))
                    sw.WriteLine(.PIOIntervalDevice2Line(iCounter))
                    sw.WriteLine(.PIOIntervalDevice3Line(iCounter))
                    sw.WriteLine(.PIODurationDevice1Line(iCounter))
                    sw.WriteLine(.PIODurationDevice2Line(iCounter))
                    sw.WriteLine(.PIODurationDevice3Line(iCounter))
                Next

                ' The file list sections come after all 64 channel blocks. They write no count, so
                ' each section runs until the next "{ChannelFileList" tag or the preset's closing
                ' "~".
                For channelpointer = 1 To 64
                    sw.WriteLine("{ChannelFileList " & channelpointer & "}")

                    If Preset(presetpointer).ChannelFileListCount(channelpointer) > 0 Then
                        For ListCounter As Integer = 0 To Preset(presetpointer).ChannelFileListCount(channelpointer) - 1
                            ' Empty paths are skipped, so the file can hold fewer lines than
                            ' ChannelFileListCount. Slot positions are not kept, and only the
                            ' order of the remaining paths is.
                            If Preset(presetpointer).ChannelFileList_FilePath(channelpointer, ListCounter) <> "" Then
                                sw.WriteLine(Preset(presetpointer).ChannelFileList_FilePath(channelpointer, ListCounter))
                            End If
                        Next
                    End If
                Next

                sw.WriteLine("~")

            End With

        Next

        ' The playlist-wide GPIO block uses the same layout as each preset's block but reads the
        ' module-level values instead of Preset fields.
        sw.WriteLine("{Playlist GPIO's}")
        sw.WriteLine(PIOActive1)
        sw.WriteLine(PIOActive2)
        sw.WriteLine(PIOActive3)
        sw.WriteLine(PIODirectionDevice1Port1)
        sw.WriteLine(PIODirectionDevice1Port2)
        sw.WriteLine(PIODirectionDevice1Port3)
        sw.WriteLine(PIODirectionDevice2Port1)
        sw.WriteLine(PIODirectionDevice2Port2)
        sw.WriteLine(PIODirectionDevice2Port3)
        sw.WriteLine(PIODirectionDevice3Port1)
        sw.WriteLine(PIODirectionDevice3Port2)
        sw.WriteLine(PIODirectionDevice3Port3)
        For iCounter As Short = 1 To 24
            sw.WriteLine(PIOFunctionDevice1Line(iCounter))
            sw.WriteLine(PIOFunctionDevice2Line(iCounter))
            sw.WriteLine(PIOFunctionDevice3Line(iCounter))
            sw.WriteLine(PIOInvertDevice1Line(iCounter))
            sw.WriteLine(PIOInvertDevice2Line(iCounter))
            sw.WriteLine(PIOInvertDevice3Line(iCounter))
            sw.WriteLine(PIOIntervalDevice1Line(iCounter))
            sw.WriteLine(PIOIntervalDevice2Line(iCounter))
            sw.WriteLine(PIOIntervalDevice3Line(iCounter))
            sw.WriteLine(PIODurationDevice1Line(iCounter))
            sw.WriteLine(PIODurationDevice2Line(iCounter))
            sw.WriteLine(PIODurationDevice3Line(iCounter))
        Next

        ' The closing "~" is written before the streams are closed, and the success flag is set
        ' only after the close.
        sw.WriteLine("~")

        sw.Close()
        fs.Close()
        fs.Dispose()

        PlaylistSaveSucceeded = True
        Exit Sub

' The error path closes only the objects that were created. If the FileStream constructor itself
' failed, both are still Nothing.
GeneralError:

        If sw IsNot Nothing Then sw.Close()
        If fs IsNot Nothing Then
            fs.Close()
            fs.Dispose()
        End If
        ' The error is reported under this name, and then the method ends with the flag still
        ' False, so the callers treat the save as failed.
        Teatro.ReportError("SavePlaylistFormat_5_0")

    End Sub

#End Region

#Region " Open Playlist, Open PlaylistAS, read PlaylistInfo "


    ''' <summary>
    ''' Shows the playlist open dialog, starting in PlaylistDirectory, and does nothing if the user
    ''' cancels. The chosen path is passed to Open_Playlist with False as its second argument.
    ''' </summary>
    Sub Open_Playlist_Dialog()

        OpenFileDialog.InitialDirectory = PlaylistDirectory
        OpenFileDialog.FileName = ""

        OpenFileDialog.CheckPathExists = True
        OpenFileDialog.AddExtension = True
        OpenFileDialog.DefaultExt = "tea"

        If UILanguage = "english" Then
            OpenFileDialog.Title = "Open Playlist..."
            OpenFileDialog.Filter = "Playlist Files (*.tea)|*.tea|All files (*.*)|*.*"
        Else
            OpenFileDialog.Title = "Playlist öffnen..."
            OpenFileDialog.Filter = "Playlist Dateien (*.tea)|*.tea|Alle Dateien (*.*)|*.*"
        End If

        OpenFileDialog.FilterIndex = 1

        VisualStyler_CommonDialogs(False)

        Dim result As DialogResult = OpenFileDialog.ShowDialog()

        VisualStyler_CommonDialogs(True)

        If result <> DialogResult.OK Then Exit Sub

        Dim FileName As String

        FileName = OpenFileDialog.FileName

        Open_Playlist(FileName, False)

    End Sub

#End Region

End Module
