Imports Teatro

''' <summary>Channel clipboards, playlists, presets, sound lists, loading and preview.</summary>
Public Class FileJobsTests

    ''' <summary>Drops files on the sound list as the Explorer does.</summary>
    Private Shared Sub DropOnSoundList(ParamArray files As String())
        ' Builds a FileDrop data object from the paths, with Copy as both the allowed and the
        ' chosen effect, the same shape as a drop from Windows Explorer.
        Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        ' Raise calls the list's protected OnDragDrop, which fires its DragDrop event as a real
        ' drop would.
        Raise(Form.lstSounds, "OnDragDrop", drop)
    End Sub

    Private Shared Function TempFile(name As String) As String
        ' Prefixes the name with "teatro-" in the user's temp folder. TempFile("roundtrip.tea")
        ' gives teatro-roundtrip.tea, and the playlist label later shows that name without its
        ' extension.
        Return IO.Path.Combine(IO.Path.GetTempPath(), "teatro-" & name)
    End Function

    ''' <summary>Runs the test on the program thread with the warnings off, then closes the playlist, which leaves one empty preset.</summary>
    Private Shared Sub OnProgram(test As Action)
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              ' The three preferences and the language are saved first so they can
                              ' be restored. The three checkboxes are then cleared so that
                              ' opening, closing and switching presets run without confirmation
                              ' dialogs.
                              Dim warnPreset = Prefs.chkWarnIfPresetChanges.Checked
                              Dim warnPlaylist = Prefs.chkWarnIfPlaylistChanges.Checked
                              Dim keep = Prefs.chkKeepPresetChanges.Checked
                              Dim language = Main.UILanguage
                              Prefs.chkWarnIfPresetChanges.Checked = False
                              Prefs.chkWarnIfPlaylistChanges.Checked = False
                              Prefs.chkKeepPresetChanges.Checked = False
                              ' Recorded before the test so that Shown returns only the messages
                              ' this test caused.
                              ShownBefore = ProgramThread.Dialogs.Count
                              ' The sound list is undocked to a fixed height of 200 for the test
                              ' and docked to Fill again in Finally.
                              Form.lstSounds.Dock = DockStyle.None
                              Form.lstSounds.Height = 200
                              Try
                                  test()
                              Finally
                                  Main.UILanguage = language
                                  ' Some tests turn these two on. Clearing them again before
                                  ' Menu_ClosePlaylist keeps the close from asking about changed
                                  ' presets.
                                  Prefs.chkWarnIfPresetChanges.Checked = False
                                  Prefs.chkKeepPresetChanges.Checked = False
                                  ' Closing the playlist brings the program back to one empty
                                  ' preset with the channels unloaded, so every test starts from
                                  ' the same state. The saved preferences are restored only after
                                  ' the close.
                                  MainMenus.Menu_ClosePlaylist(Nothing, Nothing)
                                  Prefs.chkWarnIfPresetChanges.Checked = warnPreset
                                  Prefs.chkWarnIfPlaylistChanges.Checked = warnPlaylist
                                  Prefs.chkKeepPresetChanges.Checked = keep
                                  Form.lstSounds.Dock = DockStyle.Fill
                              End Try
                          End Sub)
    End Sub

    ''' <summary>
    ''' Dialog count at the start of the current test. Each OnProgram call overwrites it.
    ''' </summary>
    Private Shared ShownBefore As Integer

    ''' <summary>The message boxes the program showed during this test.</summary>
    Private Shared Function Shown() As List(Of String)
        ' The messages after the recorded count, in the order they were shown.
        Return ProgramThread.Dialogs.Skip(ShownBefore).ToList()
    End Function

    Private Shared Sub NoErrorsShown()
        ' Only messages starting with "Error" count. "File Error: ..." or "Paste Info: ..." do not
        ' fail a test, while "Error!" and "Error: ..." do.
        Assert.DoesNotContain(Shown(), Function(d) d.StartsWith("Error"))
    End Sub

    '  Channel clipboard

    <Fact>
    Public Sub CutChannelMovesTheRestUpAndInsertPutsItBackWhileCopyPasteDuplicates()
        OnProgram(Sub()
                      ' Channel 3 gets a volume as well as its info, so the insert can be seen
                      ' bringing back all of its settings and not only the text.
                      Buffer.Info(3) = "three" : Buffer.Volume(3) = -9
                      Buffer.Info(4) = "four"
                      Main.SelectChannel(3)
                      ' Cut removes channel 3 and moves the later channels up, so "four" lands in
                      ' channel 3 in both the buffer and the grid.
                      MainMenus.Menu_CutChannel(Nothing, Nothing)
                      Assert.Equal("four", Buffer.Info(3))
                      Assert.Equal("four", Form.SfGrid(3, SfGridWrite.SfG_Info).Text)
                      ' Insert puts the cut channel back at 3 and pushes "four" down to channel 4
                      ' again.
                      MainMenus.Menu_InsertChannel(Nothing, Nothing)
                      Assert.Equal("three", Buffer.Info(3))
                      Assert.Equal(-9.0F, Buffer.Volume(3))
                      Assert.Equal("four", Buffer.Info(4))
                      ' Copy and paste put a duplicate on channel 10 while channel 3 keeps its own
                      ' copy, and the selection stays on 10.
                      MainMenus.Menu_CopyChannel(Nothing, Nothing)
                      Main.SelectChannel(10)
                      MainMenus.Menu_PasteChannel(Nothing, Nothing)
                      Assert.Equal("three", Buffer.Info(10))
                      Assert.Equal("three", Buffer.Info(3))
                      Assert.Equal(10, Main.SelectedChannel)
                      NoErrorsShown()
                  End Sub)
    End Sub

    <Fact>
    Public Sub SwapMoveAndResetRearrangeOnlyTheChannelsTheyName()
        OnProgram(Sub()
                      Buffer.Info(5) = "five" : Buffer.Info(6) = "six" : Buffer.Info(7) = "seven"
                      Main.SelectChannel(6)
                      ' From channel 6, swap with next exchanges 6 and 7 and leaves the selection
                      ' on 6, so the following swap with previous exchanges 5 and 6.
                      MainMenus.Menu_SwapWithNextChannel(Nothing, Nothing)
                      Assert.Equal({"five", "seven", "six"}, {Buffer.Info(5), Buffer.Info(6), Buffer.Info(7)})
                      MainMenus.Menu_SwapWithPreviousChannel(Nothing, Nothing)
                      Assert.Equal({"seven", "five", "six"}, {Buffer.Info(5), Buffer.Info(6), Buffer.Info(7)})
                      ' Move down inserts an empty channel at the selected 6 and shifts "five" and
                      ' "six" one place down.
                      MainMenus.Menu_MoveChannelsDown(Nothing, Nothing)
                      Assert.Equal({"seven", "", "five", "six"}, {Buffer.Info(5), Buffer.Info(6), Buffer.Info(7), Buffer.Info(8)})
                      Main.SelectChannel(7)
                      ' Move up from 7 shifts the channels back over the empty 6, and the
                      ' selection follows to 6.
                      MainMenus.Menu_MoveChannelsUp(Nothing, Nothing)
                      Assert.Equal({"seven", "five", "six"}, {Buffer.Info(5), Buffer.Info(6), Buffer.Info(7)})
                      Assert.Equal(6, Main.SelectedChannel)
                      ' Reset clears only the selected channel 6 and leaves 5 and 7 as they are.
                      MainMenus.Menu_ResetChannel(Nothing, Nothing)
                      Assert.Equal({"seven", "", "six"}, {Buffer.Info(5), Buffer.Info(6), Buffer.Info(7)})
                      NoErrorsShown()
                  End Sub)
    End Sub

    <Fact>
    Public Sub ChannelOperationsWithoutClipboardOrNeighbourAreRefused()
        OnProgram(Sub()
                      ' The clipboard is marked empty, so both paste and insert must refuse.
                      Presets.Preset_CopyBuffer_Valid = False
                      Buffer.Info(2) = "stays"
                      Main.SelectChannel(2)
                      MainMenus.Menu_PasteChannel(Nothing, Nothing)
                      MainMenus.Menu_InsertChannel(Nothing, Nothing)
                      ' Channel 1 has no previous channel and 64 has no next, so both swaps must
                      ' refuse. The four messages are expected in this order, and channel 2 must
                      ' be unchanged.
                      Main.SelectChannel(1)
                      MainMenus.Menu_SwapWithPreviousChannel(Nothing, Nothing)
                      Main.SelectChannel(64)
                      MainMenus.Menu_SwapWithNextChannel(Nothing, Nothing)
                      Assert.Equal({"Error: The channel clipboard does not contain data!",
                                    "Error: The channel clipboard does not contain data!",
                                    "Error: This function cannot be executed for channel 1!",
                                    "Error: This function cannot be executed for channel 64!"}, Shown())
                      Assert.Equal("stays", Buffer.Info(2))
                  End Sub)
    End Sub

    <Fact>
    Public Sub InfoAndGpioClipboardsMoveTheirEntryToAnotherChannel()
        OnProgram(Sub()
                      Dim wasPreset = Prefs.rbtnPIOPreset.Checked
                      ' The PIO preset option is saved and restored in Finally.
                      Prefs.rbtnPIOPreset.Checked = True
                      Try
                          ' With an empty info buffer, the paste only reports "Paste Info: The
                          ' Clipboard is empty!", which NoErrorsShown at the end accepts.
                          SfGridSetup.SfGrid_InfoBuffer = ""
                          Main.SelectChannel(4)
                          MainMenus.Menu_PasteInfo(Nothing, Nothing)
                          Assert.Equal({"Paste Info: The Clipboard is empty!"}, Shown())
                          Buffer.Info(4) = "Cue 12"
                          ' Cut empties channel 4's info in both the buffer and the grid, and the
                          ' paste on channel 9 writes it there.
                          MainMenus.Menu_CutInfo(Nothing, Nothing)
                          Assert.Equal("", Buffer.Info(4))
                          Assert.Equal("", Form.SfGrid(4, SfGridWrite.SfG_Info).Text)
                          Main.SelectChannel(9)
                          MainMenus.Menu_PasteInfo(Nothing, Nothing)
                          Assert.Equal("Cue 12", Buffer.Info(9))
                          Assert.Equal("Cue 12", Form.SfGrid(9, SfGridWrite.SfG_Info).Text)

                          ' Entry 3 of device 1 names channel 4 and entry 5 of device 2 names
                          ' channel 8, so only the first one belongs to the channel being cut.
                          Buffer.PIOFunctionDevice1Line(3) = "Start/Stop Channel 4"
                          Buffer.PIOFunctionDevice2Line(5) = "Start/Stop Channel 8"
                          Main.SelectChannel(4)
                          ' Cutting channel 4's GPIOs sets its entry to "-".
                          MainMenus.Menu_CutGPIOs(Nothing, Nothing)
                          Assert.Equal("-", Buffer.PIOFunctionDevice1Line(3))
                          Main.SelectChannel(9)
                          ' Pasting on channel 9 rewrites the entry to name channel 9, while
                          ' device 2's entry for channel 8 is left untouched.
                          MainMenus.Menu_PasteGPIOs(Nothing, Nothing)
                          Assert.Equal("Start/Stop Channel 9", Buffer.PIOFunctionDevice1Line(3))
                          Assert.Equal("Start/Stop Channel 8", Buffer.PIOFunctionDevice2Line(5))
                          NoErrorsShown()
                      Finally
                          Prefs.rbtnPIOPreset.Checked = wasPreset
                      End Try
                  End Sub)
    End Sub

    '  Playlists

    ''' <summary>Every per-channel field that the 5.0 format stores, with a value unlike its default.</summary>
    Private Shared ReadOnly ChannelFields As New Dictionary(Of String, Object) From {
        {"Info", "Cue 1" & vbCrLf & "Go"}, {"SoundDeviceName", "Out 3-4"}, {"SurroundSpeaker", 2}, {"CueInPoint", 120},
        {"Volume", -6.5F}, {"Pan", 25}, {"Varispeed", 3}, {"RangeStart", 100}, {"RangeEnd", 900}, {"RangeEnabled", True},
        {"FadeIn", "2"}, {"FadeInCurve", "Slow"}, {"FadeOut", "3"}, {"FadeOutCurve", "Fast"}, {"FadesEnabled", True},
        {"Restart", True}, {"Looped", True}, {"Pause", True}, {"Hold", True}, {"Jump", True}, {"PlayGroup", "2"}, {"StopGroup", "3"},
        {"MidiInNote", CByte(60)}, {"MidiInChannel", CByte(2)}, {"MidiOutNote", CByte(61)}, {"MidiOutChannel", CByte(3)}, {"MidiEnabled", True},
        {"MTCStartTime", 1000}, {"MTCStopTime", 5000}, {"MTCEnabled", True}, {"GPIOEnabled", True}, {"MidiInMatrix", "1,2"}, {"MidiOutMatrix", "3"},
        {"EQHighFrequency", 8000.5F}, {"EQHighBandwidth", 1.5F}, {"EQHighGain", 2.0F}, {"EQHiMidFrequency", 2500.0F}, {"EQHiMidBandwidth", 0.7F},
        {"EQHiMidGain", -1.0F}, {"EQLoMidFrequency", 400.0F}, {"EQLoMidBandwidth", 0.9F}, {"EQLoMidGain", 1.0F}, {"EQLowFrequency", 80.0F},
        {"EQLowBandwidth", 1.1F}, {"EQLowGain", -3.0F}, {"VST1CurrentProgram", CShort(4)}, {"VST2CurrentProgram", CShort(5)}}

    ''' <summary>
    ''' Reads an indexed ClassPreset property by name through reflection. The channel is passed as a
    ''' Short because a reflection index must match the property parameter's type.
    ''' </summary>
    Private Shared Function Field(p As ClassPreset, name As String, channel As Short) As Object
        Return GetType(ClassPreset).GetProperty(name).GetValue(p, New Object() {channel})
    End Function

    <Fact>
    Public Sub SavedPlaylistOpensWithEveryChannelFieldCueListGpioAndSoundList()
        OnProgram(Sub()
                      Dim sound = Wav("teatro-playlist", 500)
                      Dim path = TempFile("roundtrip.tea")
                      ' Every field is set on channel 7 of Buffer through reflection, with the
                      ' channel boxed as a Short. A field added to ChannelFields is therefore
                      ' covered by both the save and the load.
                      For Each f In ChannelFields
                          GetType(ClassPreset).GetProperty(f.Key).SetValue(Buffer, f.Value, New Object() {CShort(7)})
                      Next
                      Buffer.LoadedSoundFile(7) = sound
                      Buffer.ChannelFileList_FilePath(7, 0) = sound
                      Buffer.ChannelFileList_FilePath(7, 1) = "C:\Sounds\second.wav"
                      Buffer.ChannelCueList_Time(7, 2) = 1500
                      ' "MIDI Out" is expected to come back as "MIDI Note" after the reload.
                      Buffer.ChannelCueList_Function(7, 2) = "MIDI Out"
                      Buffer.ChannelCueList_AutoCue(7, 2) = "x"
                      Buffer.PIOFunctionDevice2Line(6) = "Start/Stop Channel 7"
                      Buffer.PIOActive2 = True
                      Presets.Preset(Presets.SelectedPreset).Name = "Act 1"
                      File_ReadWrite.SavePlaylist(path)
                      ' The first line of a saved playlist names format 5.0.
                      Assert.Equal("{Teatro Playlist Fileformat 5.0}", File.ReadLines(path).First())

                      ' Presets and sounds are removed before opening, so every value checked
                      ' below must come from the file.
                      Presets.RemovePresetsAndSounds()
                      File_ReadWrite.Open_Playlist(path, True)
                      Dim p = Presets.Preset(1)
                      Assert.Equal("Act 1", p.Name)
                      For Each f In ChannelFields
                          ' Comparing "name=value" strings makes a failure message name the field.
                          ' CStr lets floats, bytes, shorts and the two-line Info all compare the
                          ' same way.
                          Assert.Equal(f.Key & "=" & CStr(f.Value), f.Key & "=" & CStr(Field(p, f.Key, 7)))
                      Next
                      Assert.Equal(sound, p.LoadedSoundFile(7))
                      Assert.Equal({sound, "C:\Sounds\second.wav"}, {p.ChannelFileList_FilePath(7, 0), p.ChannelFileList_FilePath(7, 1)})
                      Assert.Equal(2, p.ChannelFileListCount(7))
                      Assert.Equal({1500, "MIDI Note", "x"}, New Object() {p.ChannelCueList_Time(7, 2), p.ChannelCueList_Function(7, 2), p.ChannelCueList_AutoCue(7, 2)})
                      Assert.Equal("Start/Stop Channel 7", p.PIOFunctionDevice2Line(6))
                      Assert.True(p.PIOActive2)
                      ' The opened preset is also copied into Buffer, including the CRLF inside
                      ' Info.
                      Assert.Equal("Cue 1" & vbCrLf & "Go", Buffer.Info(7))
                      Assert.True(FENNEVIA.ADJS_SoundIsLoaded(7))
                      ' The label shows the file name without its extension, and the file becomes
                      ' entry 1 of the recent list.
                      Assert.Equal("teatro-roundtrip", Form.lblPlaylist.Text)
                      Assert.Equal("1 " & path, Form.mnuRecentPlaylist1.Text)
                      Assert.Equal(path, Main.LoadedPlaylistFile)
                      ' A 5.0 file does not set the format check that older formats set.
                      Assert.False(Presets.FileFormatMustBeChecked)
                      ' Closing leaves one preset named "Preset 1" and clears the info, the label,
                      ' the loaded path and the sound.
                      MainMenus.Menu_ClosePlaylist(Nothing, Nothing)
                      Assert.Equal({"Preset 1"}, Form.lstPresets.Items.Cast(Of String)())
                      Assert.Equal({"", "", ""}, {Buffer.Info(7), Form.lblPlaylist.Text, Main.LoadedPlaylistFile})
                      Assert.False(FENNEVIA.ADJS_SoundIsLoaded(7))
                      NoErrorsShown()
                  End Sub)
    End Sub

    ''' <summary>One 4.2 sound block: index, info, file, list index, device, cue, volume, pan, varispeed, range, fades, flags, groups, MIDI and two unused lines.</summary>
    Private Shared Function Block42(info As String) As String()
        ' The block has 31 lines: the "{Sound}" marker and 30 values. Element 5 is cue-in 250,
        ' element 6 is volume -4 and element 7 is pan 10; the 4.2 test reads these back, and the
        ' damaged test replaces element 7.
        Return {"{Sound}", info, "-", "0", "Out 1-2", "250", "-4", "10", "2", "0", "0", "True", "1", "Linear", "2", "Slow", "True",
                "True", "False", "False", "False", "False", "False", "1", "-", "60", "1", "62", "2", "", ""}
    End Function

    <Fact>
    Public Sub OlderPlaylistFormatsAreReadAndTeatro4StartsAFormatCheck()
        OnProgram(Sub()
                      ' A 4.2 file begins with the header, a line holding 1, the preset marker and
                      ' the preset name, followed by one block for each of the 64 channels.
                      Dim lines As New List(Of String) From {"{Teatro Playlist Fileformat 4.2}", "1", "{Preset 1}", "Scene A"}
                      For c = 1 To 64
                          lines.AddRange(Block42(If(c = 2, "old info", "")))
                      Next
                      ' Sound lists follow the blocks, one header per channel. Here channel 1's
                      ' list is empty, channel 2's holds one path, and a "~" closes the section.
                      lines.AddRange({"{ChannelFileList1}", "{ChannelFileList2}", "C:\Sounds\old.wav", "~"})
                      Dim path42 = TempFile("format42.tea")
                      File.WriteAllLines(path42, lines)
                      File_ReadWrite.Open_Playlist(path42, True)
                      Dim p = Presets.Preset(1)
                      Assert.Equal("Scene A", p.Name)
                      ' These values come from channel 2's block: volume -4, pan 10 and cue-in
                      ' 250.
                      Assert.Equal({"old info", "C:\Sounds\old.wav"}, {p.Info(2), p.ChannelFileList_FilePath(2, 0)})
                      Assert.Equal({-4.0F, 10, 250, True, True}, New Object() {p.Volume(2), p.Pan(2), p.CueInPoint(2), p.RangeEnabled(2), p.Restart(2)})
                      Assert.Equal({"1", "-", CByte(62)}, New Object() {p.PlayGroup(2), p.StopGroup(2), p.MidiOutNote(2)})
                      Assert.Equal("old info", Buffer.Info(2))
                      ' Opening a Teatro 4 format sets FileFormatMustBeChecked, which makes a
                      ' later save over such a file warn, as the overwrite test shows.
                      Assert.True(Presets.FileFormatMustBeChecked)

                      ' The Teatro 3 layout is "Fileformat 17", then the show name, then 32
                      ' channels of 110 lines each: 27 settings, 77 zeros and 6 closing values.
                      lines = New List(Of String) From {"Fileformat 17", "Old Show"}
                      For c = 1 To 32
                          lines.AddRange({If(c = 1, "t3 info", ""), "4", "-", "1", "0", "0", "0", "0", "0", "60", "1", "0", "61", "2", "1", "dev", "", "0", "", "", "", "0", "0", "80", "100", "0", "0"})
                          lines.AddRange(Enumerable.Repeat("0", 77))
                          ' Of these closing values, 1500 and 2000 are expected back as fade times
                          ' "1.5" and "2", so milliseconds are read as seconds.
                          lines.AddRange({"1500", "-1", "2", "2000", "0", "3"})
                      Next
                      ' The "Channel 00" sound-list section is expected to become channel 1's list
                      ' entry and its loaded file.
                      lines.AddRange({"", "", "~", "Channel 00", "C:\Sounds\t3.wav", "~"})
                      Dim path36 = TempFile("format36.tea")
                      File.WriteAllLines(path36, lines)
                      File_ReadWrite.Open_Playlist(path36, True)
                      p = Presets.Preset(1)
                      Assert.Equal("Old Show", p.Name)
                      Assert.Equal({"t3 info", "4", "-", True, False}, New Object() {p.Info(1), p.PlayGroup(1), p.StopGroup(1), p.Restart(1), p.Looped(1)})
                      Assert.Equal({CByte(255), CByte(61)}, {p.MidiInNote(1), p.MidiOutNote(1)})
                      Assert.Equal({-20.0F, 50}, New Object() {p.Volume(1), p.Pan(1)})
                      Assert.Equal({"1.5", "Linear", "2", "Slow", True}, New Object() {p.FadeIn(1), p.FadeInCurve(1), p.FadeOut(1), p.FadeOutCurve(1), p.FadesEnabled(1)})
                      Assert.Equal({"C:\Sounds\t3.wav", "C:\Sounds\t3.wav"}, {p.ChannelFileList_FilePath(1, 0), p.LoadedSoundFile(1)})
                      ' The newest opened file is entry 1, and the 4.2 file moves down to entry 2.
                      Assert.Equal("1 " & path36, Form.mnuRecentPlaylist1.Text)
                      Assert.Equal("2 " & path42, Form.mnuRecentPlaylist2.Text)

                      Main.SelectChannel(2)
                      ' Cue 3's time and cue 20's third parameter mark an early and the last cue
                      ' row, so the shortened cue lists can be checked at both ends.
                      Buffer.Info(2) = "four-eight" : Buffer.ChannelCueList_Time(2, 3) = 700 : Buffer.ChannelCueList_Parameter3(2, 20) = "last"
                      Dim path48 = TempFile("format48.tea")
                      ' Deleted first so SavePlaylist never meets a 4.8 file left by an earlier
                      ' run, which it would treat as overwriting a Teatro 4 playlist when the
                      ' format check is set.
                      File.Delete(path48)
                      File_ReadWrite.SavePlaylist(path48)
                      Dim saved = File.ReadAllLines(path48)
                      Dim older As New List(Of String)
                      For i = 0 To saved.Length - 1
                          ' Each cue list section follows a line ending in " Cue List}". Its 140
                          ' lines are taken in groups of seven, and keeping those with k Mod 7 not
                          ' equal to 6 drops the seventh line of each group, leaving 120 lines in
                          ' the 4.8 layout.
                          If i > 0 AndAlso saved(i - 1).EndsWith(" Cue List}") Then
                              older.AddRange(saved.Skip(i).Take(140).Where(Function(l, k) k Mod 7 <> 6))
                              ' Adding 139, plus the loop's own step, skips the 140 lines just
                              ' handled.
                              i += 139
                          Else
                              older.Add(saved(i))
                          End If
                      Next
                      ' Only the header changes to 4.8. The rest is the saved file with the
                      ' shortened cue lists.
                      older(0) = "{Teatro Playlist Fileformat 4.8}"
                      File.WriteAllLines(path48, older)
                      File_ReadWrite.Open_Playlist(path48, True)
                      p = Presets.Preset(1)
                      Assert.Equal({"four-eight", "700", "last"}, {p.Info(2), CStr(p.ChannelCueList_Time(2, 3)), p.ChannelCueList_Parameter3(2, 20)})
                      Assert.Equal("Old Show", p.Name)
                      ' Opening a 4.8 file also sets the format check.
                      Assert.True(Presets.FileFormatMustBeChecked)
                      NoErrorsShown()
                  End Sub)
    End Sub

    <Fact>
    Public Sub UnsupportedPlaylistsAreRefusedAndKeepThePresetsLoaded()
        OnProgram(Sub()
                      Presets.Preset(1).Name = "Kept"
                      Dim old = TempFile("format40.tea")
                      ' There are three refused kinds: a 4.0 header, Teatro 3 "Fileformat 16", and
                      ' text with no known header. A missing file adds no message, so exactly
                      ' three messages are expected.
                      File.WriteAllLines(old, {"{Teatro Playlist Fileformat 4.0}", "1"})
                      Dim t3 = TempFile("format16.tea")
                      File.WriteAllLines(t3, {"Fileformat 16"})
                      Dim other = TempFile("unknown.tea")
                      File.WriteAllLines(other, {"hello"})
                      File_ReadWrite.Open_Playlist(old, False)
                      File_ReadWrite.Open_Playlist(t3, False)
                      File_ReadWrite.Open_Playlist(other, False)
                      File_ReadWrite.Open_Playlist(TempFile("missing.tea"), False)
                      Assert.Equal({"Error: Loading of old Teatro 4 playlists is not supported!",
                                    "Information: Teatro 4 can only import playlists saved with Teatro v3.6.x!",
                                    "Error: Unknown File format!"}, Shown())
                      ' Refused files leave the loaded preset and the recent list unchanged.
                      Assert.Equal("Kept", Presets.Preset(1).Name)
                      Assert.NotEqual("1 " & old, Form.mnuRecentPlaylist1.Text)
                  End Sub)
    End Sub

    <Fact>
    Public Sub DamagedPlaylistIsReportedAndDoesNotBecomeTheLoadedPlaylist()
        OnProgram(Sub()
                      Dim lines As New List(Of String) From {"{Teatro Playlist Fileformat 4.2}", "1", "{Preset 1}", "Scene B"}
                      Dim damaged = Block42("")
                      ' Channel 5's pan becomes "left", which cannot be read as a number. The load
                      ' must fail with a single "Error!" message, and the file must not become the
                      ' loaded playlist or a recent entry.
                      damaged(7) = "left"
                      For c = 1 To 64
                          lines.AddRange(If(c = 5, damaged, Block42("")))
                      Next
                      Dim path = TempFile("damaged42.tea")
                      File.WriteAllLines(path, lines)
                      File_ReadWrite.Open_Playlist(path, True)
                      Assert.Single(Shown(), Function(d) d.StartsWith("Error!"))
                      Assert.NotEqual(path, Main.LoadedPlaylistFile)
                      Assert.NotEqual("1 " & path, Form.mnuRecentPlaylist1.Text)
                  End Sub)
    End Sub

    <Fact>
    Public Sub SavingOverATeatro4PlaylistWarnsAndCancelKeepsTheOldFile()
        OnProgram(Sub()
                      Dim path = TempFile("keep4x.tea")
                      File.WriteAllLines(path, {"{Teatro Playlist Fileformat 4.8}"})
                      ' With the format check set, saving over a file whose header is 4.8 warns.
                      ' The old header remaining afterwards shows that the save was not done.
                      Presets.FileFormatMustBeChecked = True
                      File_ReadWrite.SavePlaylist(path)
                      Assert.Single(Shown(), Function(d) d.StartsWith("Warning: You are going to overwrite a Teatro 4.x Playlist!"))
                      Assert.Equal("{Teatro Playlist Fileformat 4.8}", File.ReadLines(path).First())
                      ' Without the check, the same path is written in format 5.0 with no warning.
                      Presets.FileFormatMustBeChecked = False
                      File_ReadWrite.SavePlaylist(path)
                      Assert.Equal("{Teatro Playlist Fileformat 5.0}", File.ReadLines(path).First())
                  End Sub)
    End Sub

    <Fact>
    Public Sub FailedSaveIsReportedAndThePlaylistStaysUnsaved()
        OnProgram(Sub()
                      ' The path lies inside a folder under the temp folder that the save cannot
                      ' write to. One "Error!" message, the playlist still marked unsaved, and no
                      ' file are expected.
                      Dim path = IO.Path.Combine(TempFile("missing-folder"), "show.tea")
                      Presets.PlaylistMustBeSaved = True
                      File_ReadWrite.SavePlaylist(path)
                      Assert.Single(Shown(), Function(d) d.StartsWith("Error!"))
                      Assert.True(Presets.PlaylistMustBeSaved)
                      Assert.False(File.Exists(path))
                  End Sub)
    End Sub

    <Fact>
    Public Sub RecentPlaylistsMoveToTheTopAndAMissingOneIsOfferedForRemoval()
        OnProgram(Sub()
                      Dim items = {Form.mnuRecentPlaylist1, Form.mnuRecentPlaylist2, Form.mnuRecentPlaylist3, Form.mnuRecentPlaylist4, Form.mnuRecentPlaylist5}
                      Dim kept = items.Select(Function(m) m.Text).ToArray()
                      Dim texts = Function() items.Select(Function(m) m.Text).ToArray()
                      Try
                          ' Five paths fill the five entries, newest first, so a is pushed down to
                          ' entry 5.
                          For Each name In {"a", "b", "c", "d", "e"}
                              MainMenus.Add_RecentPlaylist("C:\Shows\" & name & ".tea")
                          Next
                          ' Adding c again moves it to the top instead of listing it twice, giving
                          ' c, e, d, b, a.
                          MainMenus.Add_RecentPlaylist("C:\Shows\c.tea")
                          Assert.Equal({"1 C:\Shows\c.tea", "2 C:\Shows\e.tea", "3 C:\Shows\d.tea", "4 C:\Shows\b.tea", "5 C:\Shows\a.tea"}, texts())
                          ' Entry 3 is d, which does not exist. The message offers removal, and
                          ' afterwards b and a have moved up, leaving entry 5 as "5 ".
                          MainMenus.Menu_RecentPlaylist3(Nothing, Nothing)
                          Assert.Single(Shown(), Function(d) d.StartsWith("File Error: The file C:\Shows\d.tea does not exist!"))
                          Assert.Equal({"1 C:\Shows\c.tea", "2 C:\Shows\e.tea", "3 C:\Shows\b.tea", "4 C:\Shows\a.tea", "5 "}, texts())
                      Finally
                          ' The menu texts are put back so the user's own recent list survives the
                          ' test.
                          For i = 0 To 4
                              items(i).Text = kept(i)
                          Next
                      End Try
                  End Sub)
    End Sub

    '  Presets

    <Fact>
    Public Sub RecallPresetRestoresWhatWasKept()
        OnProgram(Sub()
                      ' Keep stores channel 5's info and volume in the preset. Recall after
                      ' changing both brings back "kept" and -12 and clears the changed flag.
                      Buffer.Info(5) = "kept" : Buffer.Volume(5) = -12
                      MainMenus.Menu_KeepPresetChanges(Nothing, Nothing)
                      Buffer.Info(5) = "changed" : Buffer.Volume(5) = 0
                      MainMenus.Menu_RecallPreset(Nothing, Nothing)
                      Assert.Equal("kept", Buffer.Info(5))
                      Assert.Equal(-12.0F, Buffer.Volume(5))
                      Assert.Equal("kept", Form.SfGrid(5, SfGridWrite.SfG_Info).Text)
                      Assert.False(Presets.PresetHasChanged(Presets.SelectedPreset))
                      NoErrorsShown()
                  End Sub)
    End Sub

    <Fact>
    Public Sub AddedPresetsAreSteppedThroughAndRemovingOneShiftsTheRestUp()
        OnProgram(Sub()
                      ' With keep preset changes on, switching presets stores the edits, so each
                      ' preset holds its own channel 1 info.
                      Prefs.chkKeepPresetChanges.Checked = True
                      Buffer.Info(1) = "A"
                      ' A new preset starts with empty channel 1 info.
                      MainMenus.Menu_AddPreset(Nothing, Nothing)
                      Assert.Equal("", Buffer.Info(1))
                      Buffer.Info(1) = "B"
                      MainMenus.Menu_AddPreset(Nothing, Nothing)
                      Buffer.Info(1) = "C"
                      Assert.Equal({"Preset 1", "Preset 2", "Preset 3"}, Form.lstPresets.Items.Cast(Of String)())
                      Assert.Equal(3, Presets.SelectedPreset)
                      ' Two steps back from preset 3 reach preset 1 with A, and next then reaches
                      ' preset 2 with B.
                      MainMenus.Menu_PreviousPreset(Nothing, Nothing)
                      MainMenus.Menu_PreviousPreset(Nothing, Nothing)
                      Assert.Equal("A", Buffer.Info(1))
                      MainMenus.Menu_NextPreset(Nothing, Nothing)
                      Assert.Equal({2, "B"}, New Object() {Presets.SelectedPreset, Buffer.Info(1)})
                      ' Removing preset 2 keeps the other names, "Preset 1" and "Preset 3", while
                      ' C moves into slot 2 and slot 3's name becomes "-". The selection stays at
                      ' 2, which now shows C.
                      MainMenus.Menu_RemovePreset(Nothing, Nothing)
                      Assert.Equal({"Preset 1", "Preset 3"}, Form.lstPresets.Items.Cast(Of String)())
                      Assert.Equal({"C", "-"}, {Presets.Preset(2).Info(1), Presets.Preset(3).Name})
                      Assert.Equal({2, "C"}, New Object() {Presets.SelectedPreset, Buffer.Info(1)})
                      NoErrorsShown()
                  End Sub)
    End Sub

    <Fact>
    Public Sub ChangedPresetIsOfferedForSavingAndCancelStaysOnIt()
        OnProgram(Sub()
                      MainMenus.Menu_AddPreset(Nothing, Nothing)
                      MainMenus.Menu_PreviousPreset(Nothing, Nothing)
                      Prefs.chkWarnIfPresetChanges.Checked = True
                      Presets.PlaylistMustBeSaved = False
                      ' Without changes the check passes, shows nothing, and leaves the playlist
                      ' marked as saved.
                      Assert.True(Presets.CheckPresetChanges())
                      Assert.Empty(Shown())
                      Assert.False(Presets.PlaylistMustBeSaved)
                      ' Changing pan 12 makes the next preset switch ask first. After the dialog
                      ' the program is still on preset 1, with 40 in the buffer but not stored
                      ' into preset 1, and the playlist is now marked unsaved.
                      Buffer.Pan(12) = 40
                      MainMenus.Menu_NextPreset(Nothing, Nothing)
                      Assert.Single(Shown(), Function(d) d.StartsWith("Attention!: Some settings in this Preset were changed!"))
                      Assert.Equal({1, 0}, {Presets.SelectedPreset, Form.lstPresets.SelectedIndex})
                      Assert.Equal({40, 0}, {Buffer.Pan(12), Presets.Preset(1).Pan(12)})
                      Assert.True(Presets.PlaylistMustBeSaved)
                  End Sub)
    End Sub

    <Fact>
    Public Sub CancelInTheChangeDialogKeepsTheCutPresetAndItsChanges()
        OnProgram(Sub()
                      MainMenus.Menu_AddPreset(Nothing, Nothing)
                      Prefs.chkWarnIfPresetChanges.Checked = True
                      Buffer.Pan(12) = 40
                      ' Cutting the changed preset asks first. Afterwards both presets remain, the
                      ' selection stays on 2, and the pan change is kept.
                      MainMenus.Menu_CutPreset(Nothing, Nothing)
                      Assert.Single(Shown(), Function(d) d.StartsWith("Attention!: Some settings in this Preset were changed!"))
                      Assert.Equal({"Preset 1", "Preset 2"}, Form.lstPresets.Items.Cast(Of String)())
                      Assert.Equal({2, 40}, {Presets.SelectedPreset, Buffer.Pan(12)})
                  End Sub)
    End Sub

    '  Sound list

    <Fact>
    Public Sub SoundListAddsNextLoadsAfterTheDelayAndRemoveLoadsTheNeighbour()
        OnProgram(Sub()
                      ' Two sounds dropped on channel 3 appear by name without extension, and the
                      ' first one is loaded.
                      Dim a = Wav("teatro-list-a", 400), b = Wav("teatro-list-b", 600)
                      Main.SelectChannel(3)
                      DropOnSoundList(a, b)
                      Assert.Equal({"teatro-list-a", "teatro-list-b"}, Form.lstSounds.Items.Cast(Of String)())
                      Assert.Equal(a, Buffer.LoadedSoundFile(3))
                      ' Jumping to next does not load at once. b is loaded only after
                      ' LoadDelayTime plus 400 ms, with the sound list timer then off and the grid
                      ' showing its name.
                      Audio.JumpToNext_Chain(3)
                      Assert.Equal(a, Buffer.LoadedSoundFile(3))
                      ProgramThread.Pump(Audio.LoadDelayTime + 400)
                      Assert.Equal({b, "1"}, {Buffer.LoadedSoundFile(3), CStr(Buffer.PathlistIndex(3))})
                      Assert.False(Form.SoundListTimer.Enabled)
                      Assert.Equal("teatro-list-b", Form.SfGrid(3, SfGridWrite.SfG_Sound).Text)
                      ' Removing takes b out of the list, loads its neighbour a, and leaves one
                      ' entry.
                      MainMenus.Menu_SoundListRemoveSounds(Nothing, Nothing)
                      Assert.Equal({"teatro-list-a"}, Form.lstSounds.Items.Cast(Of String)())
                      Assert.Equal(a, Buffer.LoadedSoundFile(3))
                      Assert.Equal(1, Buffer.ChannelFileListCount(3))
                      NoErrorsShown()
                  End Sub)
    End Sub

    <Fact>
    Public Sub RemovingTheLastSoundEmptiesTheChannelButKeepsItsSettings()
        OnProgram(Sub()
                      Dim wasReset = Prefs.chkResetChannelWhenAllSoundsRemoved.Checked
                      ' With the reset preference off, removing the only sound unloads it and
                      ' shows "-" as the loaded file, while the channel keeps its info.
                      Prefs.chkResetChannelWhenAllSoundsRemoved.Checked = False
                      Try
                          Main.SelectChannel(4)
                          Buffer.Info(4) = "stays"
                          DropOnSoundList(Wav("teatro-only", 300))
                          MainMenus.Menu_SoundListRemoveSounds(Nothing, Nothing)
                          Assert.Empty(Form.lstSounds.Items)
                          Assert.Equal({"-", "", "stays"}, {Buffer.LoadedSoundFile(4), Buffer.ChannelFileList_FilePath(4, 0), Buffer.Info(4)})
                          Assert.False(FENNEVIA.ADJS_SoundIsLoaded(4))
                      Finally
                          Prefs.chkResetChannelWhenAllSoundsRemoved.Checked = wasReset
                      End Try
                  End Sub)
    End Sub

    <Fact>
    Public Sub CopiedSoundsArePastedAtTheSelectionAndMovedWithTheirPaths()
        OnProgram(Sub()
                      Dim a = Wav("teatro-paste-a", 300), b = Wav("teatro-paste-b", 300), c = Wav("teatro-paste-c", 300)
                      Main.SelectChannel(5)
                      DropOnSoundList(a, b)
                      ' Only b, at index 1, is selected for copying.
                      Form.lstSounds.ClearSelected()
                      Form.lstSounds.SelectedIndex = 1
                      MainMenus.Menu_SoundListCopySound(Nothing, Nothing)
                      Main.SelectChannel(6)
                      DropOnSoundList(c)
                      ' Pasting at index 0 of channel 6 puts b before c and loads b.
                      Form.lstSounds.SelectedIndex = 0
                      MainMenus.Menu_SoundListPasteSound(Nothing, Nothing)
                      Assert.Equal({b, c}, {Buffer.ChannelFileList_FilePath(6, 0), Buffer.ChannelFileList_FilePath(6, 1)})
                      Assert.Equal(b, Buffer.LoadedSoundFile(6))
                      ' Moving b down reorders the list and the paths together, and the path-list
                      ' index follows b to 1.
                      MainMenus.Menu_SoundListMoveDown(Nothing, Nothing)
                      Assert.Equal({"teatro-paste-c", "teatro-paste-b"}, Form.lstSounds.Items.Cast(Of String)())
                      Assert.Equal({c, b}, {Buffer.ChannelFileList_FilePath(6, 0), Buffer.ChannelFileList_FilePath(6, 1)})
                      Assert.Equal(1, Buffer.PathlistIndex(6))
                      NoErrorsShown()
                  End Sub)
    End Sub

    '  Loading a sound

    <Fact>
    Public Sub OpenedSoundShowsItsNameAndLengthAndAMissingFileIsReported()
        OnProgram(Sub()
                      Main.SelectChannel(9)
                      ' A 2500 ms sound shows its name and length. The length cell holds the
                      ' player's length string, which contains "02" for two seconds.
                      File_ReadWrite.OpenSoundSilent(9, Wav("Overture", 2500))
                      Assert.True(FENNEVIA.ADJS_SoundIsLoaded(9))
                      Assert.Equal("Overture", Form.SfGrid(9, SfGridWrite.SfG_Sound).Text)
                      Assert.Equal(2500, FENNEVIA.ADJS_GetSoundLengthMSec(9))
                      Assert.Equal(FENNEVIA.ADJS_GetSoundLengthString(9), Form.SfGrid(9, SfGridWrite.SfG_Length).Text)
                      Assert.Contains("02", Form.SfGrid(9, SfGridWrite.SfG_Length).Text)
                      ' A missing file leaves the channel unloaded with "File Error!" in its
                      ' status cell, and the list then has two entries.
                      File_ReadWrite.OpenSoundSilent(9, TempFile("no-such-sound.wav"))
                      Assert.False(FENNEVIA.ADJS_SoundIsLoaded(9))
                      Assert.Equal("File Error!", Form.SfGrid(9, SfGridWrite.SfG_Status).Text)
                      Assert.Equal(2, Form.lstSounds.Items.Count)
                  End Sub)
    End Sub

    '  Preview and favourites

    <Fact>
    Public Sub PreviewCellPlaysTheChannelsSoundOnThePreviewPlayerAndStopsIt()
        OnProgram(Sub()
                      Dim preview = Forms.PreviewControl
                      ' The preview player is channel 0.
                      Audio.Initialize_PreviewChannel()
                      Main.SelectChannel(11)
                      File_ReadWrite.OpenSoundSilent(11, Wav("Teatro Preview", 3000))
                      Try
                          ' Pressing the preview cell plays channel 11's sound on channel 0
                          ' without starting channel 11, and shows the preview form titled for
                          ' channel 11.
                          SfGridRead.SfGrid_PushButtons_Evaluate(11, SfGridWrite.SfG_Previewbutton, True)
                          Assert.True(FENNEVIA.ADJS_ChannelIsPlaying(0))
                          Assert.Equal(Buffer.LoadedSoundFile(11), Buffer.LoadedSoundFile(0))
                          Assert.True(preview.Visible)
                          Assert.Equal("Teatro Preview", preview.lblPreviewSoundname.Text)
                          Assert.Equal("Preview Channel 11", preview.Text)
                          Assert.False(FENNEVIA.ADJS_ChannelIsPlaying(11))
                          ' A second press stops channel 0, hides the form and unloads the preview
                          ' sound.
                          SfGridRead.SfGrid_PushButtons_Evaluate(11, SfGridWrite.SfG_Previewbutton, True)
                          Assert.False(FENNEVIA.ADJS_ChannelIsPlaying(0))
                          Assert.False(preview.Visible)
                          Assert.False(FENNEVIA.ADJS_SoundIsLoaded(0))
                          ' With the German interface the title is "Vorhören Kanal 11". The fourth
                          ' press stops this preview, and OnProgram restores the language.
                          Main.UILanguage = "deutsch"
                          SfGridRead.SfGrid_PushButtons_Evaluate(11, SfGridWrite.SfG_Previewbutton, True)
                          Assert.Equal("Vorhören Kanal 11", preview.Text)
                          SfGridRead.SfGrid_PushButtons_Evaluate(11, SfGridWrite.SfG_Previewbutton, True)
                      Finally
                          If preview.Visible Then preview.Close()
                      End Try
                  End Sub)
    End Sub

    <Fact>
    Public Sub SoundPreviewInsertAndReplaceWithNoFileSelectedLeaveTheSoundList()
        OnProgram(Sub()
                      Dim sound = Wav("teatro-kept", 300)
                      Dim search = Forms.SoundPreviewSearch
                      Try
                          Main.SelectChannel(13)
                          DropOnSoundList(sound)
                          search.Show()
                          ' Both tab pages are tried with no file selected. Insert and replace
                          ' must leave channel 13's single entry unchanged.
                          For Each page In {0, 1}
                              search.TabControl1.SelectedIndex = page
                              search.mnuInsertSound.PerformClick()
                              search.mnuReplaceSound.PerformClick()
                          Next
                          Assert.Equal({sound}, {Buffer.ChannelFileList_FilePath(13, 0)})
                          Assert.Equal(1, Buffer.ChannelFileListCount(13))
                      Finally
                          If search.Visible Then search.Close()
                      End Try
                  End Sub)
    End Sub

    <Fact>
    Public Sub SoundPreviewBrowsesToTheSoundFolderPlaysAFileAndKeepsTheFolderAsFavourite()
        OnProgram(Sub()
                      ' The favourites file is rewritten by this test, so the favourites are
                      ' restored and saved again in Finally.
                      Dim path = Main.UsersMyDocumentsFolder & "\Preview Favourites.txt"
                      Dim before = Main.PreviewFavourites
                      Dim sound = Wav("Storm", 300)
                      Dim folder = IO.Path.GetDirectoryName(sound)
                      Dim search = Forms.SoundPreviewSearch
                      Try
                          ' The favourites start with a single empty entry. The saved file later
                          ' lists only the added folder, so the empty entry is not written.
                          Main.PreviewFavourites = {""}
                          Main.SelectChannel(12)
                          ' With the sound opened on channel 12, the search form lists the sound's
                          ' folder. There Storm.wav is selected and left-clicked, which plays it
                          ' on the preview channel 0.
                          File_ReadWrite.OpenSoundSilent(12, sound)
                          search.Show()
                          search.lvwPreviewFiles.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "Storm.wav").Selected = True
                          Raise(search.lvwPreviewFiles, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                          Assert.Equal(sound, Buffer.LoadedSoundFile(0))
                          ' Add keeps the current folder as a favourite, and the saved file then
                          ' holds the header line and that folder.
                          search.btnAdd.PerformClick()
                          search.Close()
                          search.SaveFavouritesToDisk()
                          Assert.Equal({"{Teatro Sound Preview Favourites Fileformat 1.0}", folder}, File.ReadAllLines(path))
                          ' Replacing the favourites with "other" and loading from disk brings
                          ' back the saved folder.
                          Main.PreviewFavourites = {"other"}
                          search.LoadFavouritesFromDisk()
                          ' SoundDirectory is cleared, and the form is fetched again because the
                          ' one above was closed. The new form still lists the favourite folder
                          ' and Storm.wav.
                          Main.SoundDirectory = ""
                          search = Forms.SoundPreviewSearch
                          search.Show()
                          Assert.Equal({folder}, search.lstFavourites.Items.Cast(Of String)())
                          Assert.Contains("Storm.wav", search.lvwPreviewFiles.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                      Finally
                          If search.Visible Then search.Close()
                          Main.PreviewFavourites = before
                          search.SaveFavouritesToDisk()
                      End Try
                  End Sub)
    End Sub

End Class
