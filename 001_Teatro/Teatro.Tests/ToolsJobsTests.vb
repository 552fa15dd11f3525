Imports System.Reflection
Imports Teatro

''' <summary>Tools, grid layout, tracksheet and play log.</summary>
Public Class ToolsJobsTests

    ''' <summary>
    ''' Each test run gets its own temp folder, because the Guid in "N" form is 32 hex digits with
    ''' no hyphens, so files written by different runs never meet; every test in the class writes
    ''' into it.
    ''' </summary>
    Private Shared ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "teatro-tools-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' Runs once, before the first use of Folder, so every test can write straight into it;
    ''' CreateDirectory also succeeds when the folder already exists.
    ''' </summary>
    Shared Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    ''' <summary>
    ''' Returns the size field of the "data" chunk. ASCII decoding turns each byte into exactly one
    ''' character, so the string index of "data" is also its byte offset, and the 32-bit
    ''' little-endian size follows 4 bytes later. For a file from WriteWav the tag sits at byte 36,
    ''' so the size is read at byte 40: 1000 ms at 44100 Hz gives 44100 samples, or 88200 bytes.
    ''' </summary>
    Private Shared Function WavDataBytes(file As String) As Integer
        Dim bytes = System.IO.File.ReadAllBytes(file)
        Return BitConverter.ToInt32(bytes, System.Text.Encoding.ASCII.GetString(bytes).IndexOf("data") + 4)
    End Function

    ''' <summary>Answers the next showing of a file, folder or colour dialog with OK (for a file dialog, with the given path; for a colour dialog, with the named colour).</summary>
    Private Shared Sub AnswerDialog(dialog As CommonDialog, Optional answer As String = Nothing)
        ' The dialogs' window, text box and buttons are private instance fields, so they can only
        ' be reached through reflection.
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' A Windows Forms timer ticks on the program thread. A dialog's modal loop keeps pumping
        ' messages, so the ticks still arrive while the dialog is open. The caller must set the
        ' timer up before the call that shows the dialog, because that call does not return until
        ' the dialog is answered.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' The dialog's private "form" field holds the window it shows. It
                               ' is read again on every tick because it is empty, or hidden, until
                               ' the dialog is actually on screen.
                               Dim form = CType(GetType(CommonDialog).GetField("form", flags).GetValue(dialog), Form)
                               ' Until the window is visible the tick does nothing and polling
                               ' goes on every 50 ms. If the dialog never shows, the timer keeps
                               ' running and would answer the next showing of this same dialog
                               ' object.
                               If form Is Nothing OrElse Not form.Visible Then Return
                               ' Disposing the timer on the first visible tick means each call
                               ' answers exactly one showing of the dialog.
                               t.Dispose()
                               ' FileDialog covers both the open and the save dialog. Any dialog
                               ' that is neither a file dialog nor a colour dialog is handled as a
                               ' FolderBrowserDialog.
                               If TypeOf dialog Is FileDialog Then
                                   ' This types the path into the file name box and presses Open
                                   ' or Save, as a user would, so the dialog returns OK with that
                                   ' path as its file name.
                                   CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog), ComboBox).Text = answer
                                   CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dialog), Button).PerformClick()
                               ElseIf TypeOf dialog Is ColorDialog Then
                                   ' The named colour is set on the dialog before OK is pressed.
                                   ' For example, "Crimson" makes the dialog return Color.Crimson.
                                   CType(dialog, ColorDialog).Color = Color.FromName(answer)
                                   CType(GetType(ColorDialog).GetField("okButton", flags).GetValue(dialog), Button).PerformClick()
                               Else
                                   ' The folder dialog is confirmed with whatever folder it
                                   ' already shows. The tests that use it set the working folder
                                   ' or the sound folder first.
                                   CType(GetType(FolderBrowserDialog).GetField("okButton", flags).GetValue(dialog), Button).PerformClick()
                               End If
                           End Sub
        ' The first tick can only fire once the program thread pumps messages, which in practice
        ' happens inside the dialog's modal loop.
        t.Start()
    End Sub

    ''' <summary>Puts a sound into channel 1's sound list and loads it, as Channel > Open Sound does.</summary>
    Private Shared Sub LoadIntoChannel1(file As String)
        ' The channel is selected first because menu handlers that take no channel, such as the
        ' internal and external editor commands, act on the selected channel.
        Teatro.Main.SelectChannel(1)
        Teatro.File_ReadWrite.OpenSoundSilent(1, file)
    End Sub

    ''' <summary>Opens the audio editor on channel 1's sound as the sound list's "open in editor" does.</summary>
    Private Shared Function OpenEditor() As AudioEditor
        ' A menu handler is called directly, with a Nothing sender and Nothing arguments. The
        ' editor then loads the sound behind a progress window, so the caller has to wait until
        ' both a duration is known and the progress window is gone.
        Teatro.MainMenus.Menu_OpenSoundInInternalAudioEditor(Nothing, Nothing)
        Dim editor = Forms.AudioEditor
        ' The wait is capped at 10 s; if the sound is not loaded by then, the test fails here
        ' instead of working on an empty editor.
        Assert.True(PumpUntil(Function() editor.ASE.GetSoundDuration() > 0 AndAlso Not Forms.AudioEditorProgress.Visible, 10000))
        Return editor
    End Function

    ''' <summary>
    ''' Clearing the unsaved flag first lets Close go through. With unsaved edits, Close shows a
    ''' "not saved" message and leaves the editor open, as the guarded-edits test checks.
    ''' </summary>
    Private Shared Sub CloseEditor(editor As AudioEditor)
        editor.ASE_SoundMustBeSaved = False
        editor.Close()
    End Sub

    ' ---- Audio editor ---------------------------------------------------------------------

    <Fact>
    Public Sub AudioEditorDeletesARangeUndoesItAndSavesTheEdit()
        ' Each test starts the program thread and then runs its whole body on it, so forms, timers
        ' and dialogs behave as they do in the program.
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              ' 1000 ms at 44100 Hz, 16-bit mono, gives 44100 samples and 88200
                              ' data bytes.
                              Dim wav = WriteWav(Folder & "\edit.wav", 1000, rate:=44100)
                              LoadIntoChannel1(wav)
                              Dim editor = OpenEditor()
                              Try
                                  Assert.Equal(wav, editor.ASE_LoadedSoundPath)
                                  Assert.Equal(1000, editor.ASE.GetSoundDuration())
                                  ' The selection runs from 200 to 700 ms, so deleting it leaves
                                  ' 1000 − 500 = 500 ms.
                                  editor.ASE.DisplayWaveformAnalyzer.SetSelection(True, 200, 700)
                                  editor.mnuDeleteSelection.PerformClick()
                                  ' The deletion finishes in the background, so the duration is
                                  ' polled rather than read at once.
                                  Assert.True(PumpUntil(Function() editor.ASE.GetSoundDuration() = 500, 10000))
                                  ' Undo puts the 500 deleted milliseconds back, giving 1000 ms
                                  ' again.
                                  editor.mnuUndoRedo.PerformClick()
                                  Assert.True(PumpUntil(Function() editor.ASE.GetSoundDuration() = 1000, 10000))
                                  ' The same range is deleted a second time so that there is an
                                  ' unsaved edit left to save.
                                  editor.ASE.DisplayWaveformAnalyzer.SetSelection(True, 200, 700)
                                  editor.mnuDeleteSelection.PerformClick()
                                  ' The unsaved flag turns on once the edit is done, and only then
                                  ' is Save meaningful.
                                  Assert.True(PumpUntil(Function() editor.ASE_SoundMustBeSaved, 10000))
                                  ' The file is removed first because saving over an existing file
                                  ' asks whether to overwrite it, as the next test shows. With the
                                  ' file gone, Save writes straight away.
                                  System.IO.File.Delete(wav)
                                  editor.mnuSaveSound.PerformClick()
                                  ' The flag is already false right after the click, so the save
                                  ' has finished by the time the click returns.
                                  Assert.False(editor.ASE_SoundMustBeSaved)
                                  ' The saved sound is 500 ms at 44100 Hz: 22050 samples of 2
                                  ' bytes each, so 44100 data bytes.
                                  Assert.Equal(22050 * 2, WavDataBytes(wav))
                              Finally
                                  CloseEditor(editor)
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub AudioEditorRefusesEditsWithoutARangeAndKeepsUnsavedWork()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim wav = WriteWav(Folder & "\guarded.wav", 1000, rate:=44100)
                              LoadIntoChannel1(wav)
                              Dim editor = OpenEditor()
                              Try
                                  ' A selection whose start and end are both 300 ms has no length,
                                  ' so it counts as no range at all.
                                  editor.ASE.DisplayWaveformAnalyzer.SetSelection(True, 300, 300)
                                  editor.mnuDeleteSelection.PerformClick()
                                  ' LastDialog returns the message box caption followed by its
                                  ' text, so one string checks both.
                                  Assert.Equal("Audio Editor - Delete selection: A range must be selected for this function!", LastDialog())
                                  ' No edit has been made yet, so Undo has nothing to give back
                                  ' and says so.
                                  editor.mnuUndoRedo.PerformClick()
                                  Assert.Equal("Audio Editor - Undo/Redo: No 'Undo/Redo' data available!", LastDialog())
                                  ' Inserting silence at a 0 to 500 ms selection adds 500 ms, so
                                  ' the sound goes from 1000 to 1500 ms.
                                  editor.ASE.DisplayWaveformAnalyzer.SetSelection(True, 0, 500)
                                  editor.mnuInsertSilence.PerformClick()
                                  Assert.True(PumpUntil(Function() editor.ASE_SoundMustBeSaved AndAlso editor.ASE.GetSoundDuration() = 1500, 10000))
                                  ' The file is read before saving so the test can show that
                                  ' saving left it byte for byte unchanged.
                                  Dim before = System.IO.File.ReadAllBytes(wav)
                                  editor.mnuSaveSound.PerformClick()
                                  ' Saving over the existing file asks first. Because the file
                                  ' stays unchanged, that question did not lead to a save.
                                  Assert.StartsWith("Audio Editor: Would you like to overwrite the existing file:", LastDialog())
                                  Assert.Equal(before, System.IO.File.ReadAllBytes(wav))
                                  ' The sound is still unsaved, so Close shows a warning and the
                                  ' editor stays visible.
                                  editor.Close()
                                  Assert.StartsWith("Audio Editor: The edited sound was not saved!", LastDialog())
                                  Assert.True(editor.Visible)
                              Finally
                                  ' CloseEditor clears the unsaved flag, so this Close really
                                  ' closes the form even after the refused close above.
                                  CloseEditor(editor)
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub AudioEditorClosesItsProgressWindowWhenALoadOrAnEditFails()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              ' A progress window left open keeps its modal loop running: after 3 s it is closed here and counted.
                              Dim leftOpen = 0
                              ' If a progress window stays open, the call that opened it does not
                              ' return. This timer's tick then runs inside that window's modal
                              ' loop and closes it.
                              Dim watch As New Timer With {.Interval = 3000}
                              AddHandler watch.Tick, Sub()
                                                         ' In a single-line If, the statements after the
                                                         ' colon are all part of the Then branch, so the
                                                         ' window is counted only when it is visible, and
                                                         ' also closed only then.
                                                         If Forms.AudioEditorProgress.Visible Then leftOpen += 1 : Forms.AudioEditorProgress.Close()
                                                     End Sub
                              ' A block size of 3 fits no 16-bit sample, so the samples can't be read.
                              Dim damaged = WriteWav(Folder & "\damaged.wav", 1000, rate:=44100)
                              ' Byte 32 is the low byte of the block align field: 12 bytes of RIFF
                              ' header, 8 bytes of fmt chunk header, then 2 + 2 + 4 + 4 bytes of
                              ' format, channels, rate and byte rate. Writing 3 turns the value 2
                              ' into 3.
                              Using f = System.IO.File.Open(damaged, FileMode.Open) : f.Position = 32 : f.WriteByte(3) : End Using
                              LoadIntoChannel1(damaged)
                              ' The watch runs only around the call that may leave a progress
                              ' window open, so no other window is counted.
                              watch.Start()
                              ' The menu handler is called directly instead of through OpenEditor,
                              ' because OpenEditor asserts that the sound loaded, and this load is
                              ' meant to fail.
                              Teatro.MainMenus.Menu_OpenSoundInInternalAudioEditor(Nothing, Nothing)
                              Pump(1000)
                              watch.Stop()
                              ' Whatever editor form the failed load left behind is closed without
                              ' a prompt before the second case starts.
                              CloseEditor(Forms.AudioEditor)
                              ' A sound that is not damaged is loaded, so that this time the
                              ' failure comes from the edit and not from the load.
                              LoadIntoChannel1(WriteWav(Folder & "\held.wav", 1000, rate:=44100))
                              Dim editor = OpenEditor()
                              Try
                                  ' Another program holds the editor's work file, so the edit can't be written.
                                  Using hold As New FileStream(editor.ASE.GetTempFilePathname(), FileMode.Open, FileAccess.Read, FileShare.None)
                                      ' The same 500 ms range as in the delete test is selected,
                                      ' so the deletion has real work to do and must write to the
                                      ' locked work file.
                                      editor.ASE.DisplayWaveformAnalyzer.SetSelection(True, 200, 700)
                                      watch.Start()
                                      editor.mnuDeleteSelection.PerformClick()
                                      Pump(1000)
                                      watch.Stop()
                                  End Using
                                  ' Zero means that neither the failed load nor the failed edit
                                  ' left the progress window open long enough for the 3 s watch to
                                  ' close it.
                                  Assert.Equal(0, leftOpen)
                              Finally
                                  ' The watch is disposed even if an assertion fails, so it cannot
                                  ' fire during a later test.
                                  watch.Dispose()
                                  CloseEditor(editor)
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub RangeEditorKeepsTheRangeStartBeforeTheEndWhenAMarkerIsDraggedPastTheOther()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              LoadIntoChannel1(WriteWav(Folder & "\range.wav", 1000, rate:=44100))
                              ' The range editor opens the same AudioEditor form as the internal
                              ' editor, so the same load wait follows.
                              Teatro.MainMenus.Menu_RangeEditor(Nothing, Nothing)
                              Dim editor = Forms.AudioEditor
                              Try
                                  Assert.True(PumpUntil(Function() editor.ASE.GetSoundDuration() > 0 AndAlso Not Forms.AudioEditorProgress.Visible, 10000))
                                  ' The waveform reports a marker being dragged, as on a mouse drag.
                                  Dim moving = CType(GetType(AudioSoundEditor.AudioSoundEditor).GetField("WaveAnalyzerLineMoving", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(editor.ASE), EventHandler(Of AudioSoundEditor.WaveAnalyzerLineMovingEventArgs))
                                  ' Before anything is dragged, channel 1's range covers the whole
                                  ' 1000 ms sound.
                                  Assert.Equal({0, 1000}, {Buffer.RangeStart(1), Buffer.RangeEnd(1)})
                                  ' Calling the private event delegate runs the handlers
                                  ' subscribed to it, just as a mouse drag on the waveform would.
                                  ' Dragging the start to 1500 ms, past the 1000 ms end, leaves
                                  ' the start at 900 ms, which is 100 ms before the end.
                                  moving(editor.ASE, New AudioSoundEditor.WaveAnalyzerLineMovingEventArgs With {.nUniqueID = editor.UID_RangeStart, .nPosInMs = 1500})
                                  Assert.Equal(900, Buffer.RangeStart(1))
                                  ' Dragging the end to 300 ms, before the 900 ms start, leaves
                                  ' the end at 1000 ms. That is both its old value and 100 ms
                                  ' after the start.
                                  moving(editor.ASE, New AudioSoundEditor.WaveAnalyzerLineMovingEventArgs With {.nUniqueID = editor.UID_RangeEnd, .nPosInMs = 300})
                                  Assert.Equal(1000, Buffer.RangeEnd(1))
                              Finally
                                  ' The range editor is closed through CloseEditor as well, so no
                                  ' unsaved-edit prompt can keep it open.
                                  CloseEditor(editor)
                              End Try
                          End Sub)
    End Sub

    ' ---- External wave editor -------------------------------------------------------------

    <Fact>
    Public Sub ExternalEditorIsStartedWithTheChannelsSound()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              ' A short 100 ms sound is enough, since only its path is checked.
                              Dim wav = WriteWav(Folder & "\external.wav", 100, rate:=44100)
                              Dim received = Path.Combine(Folder, "received.txt")
                              Dim script = Path.Combine(Folder, "editor.sh")
                              ' The script writes its first argument, with no newline added, to
                              ' received.txt. Pointing the program's external editor at it lets
                              ' the test read back exactly which file was passed.
                              System.IO.File.WriteAllText(script, "#!/bin/sh" & vbLf & "printf %s ""$1"" > """ & received & """" & vbLf)
                              ' The script is made executable, and the test waits for chmod to
                              ' finish before the program may try to start it.
                              Process.Start("chmod", "+x """ & script & """").WaitForExit()
                              LoadIntoChannel1(wav)
                              ' The configured editor path is saved and put back in Finally, so
                              ' later tests see the program's own setting.
                              Dim kept = Teatro.Main.ExternalWaveEditorPath
                              Try
                                  Teatro.Main.ExternalWaveEditorPath = script
                                  Teatro.MainMenus.Menu_Editor_External(Nothing, Nothing)
                                  ' The editor runs as a separate process, so the test polls for
                                  ' up to 5 s. If the file never appears, the next line fails when
                                  ' it tries to read it.
                                  PumpUntil(Function() System.IO.File.Exists(received), 5000)
                                  Assert.Equal(wav, System.IO.File.ReadAllText(received).Trim())
                                  ' An empty channel ("-") starts no editor.
                                  System.IO.File.Delete(received)
                                  ' Channel 63 holds no sound, which the program shows as "-".
                                  Teatro.Main.SelectChannel(63)
                                  Assert.Equal("-", Buffer.LoadedSoundFile(63))
                                  Teatro.MainMenus.Menu_Editor_External(Nothing, Nothing)
                                  ' The file is still missing after 2 s, so no editor was started
                                  ' for the empty channel.
                                  Assert.False(PumpUntil(Function() System.IO.File.Exists(received), 2000))
                              Finally
                                  Teatro.Main.ExternalWaveEditorPath = kept
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub ExternalEditorReportsAMissingOrInvalidPath()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim kept = Teatro.Main.ExternalWaveEditorPath
                              Try
                                  ' An empty editor path and a path that does not exist produce
                                  ' two different messages.
                                  Teatro.Main.ExternalWaveEditorPath = ""
                                  Teatro.MainMenus.Menu_Editor_External(Nothing, Nothing)
                                  Assert.Equal("Wave Editor Error: No Wave Editor selected in Options/Folders dialog!", LastDialog())
                                  Teatro.Main.ExternalWaveEditorPath = Folder & "\no-editor"
                                  Teatro.MainMenus.Menu_Editor_External(Nothing, Nothing)
                                  Assert.Equal("Wave Editor Error: The path information for the external Wave Editor is invalid!", LastDialog())
                              Finally
                                  Teatro.Main.ExternalWaveEditorPath = kept
                              End Try
                          End Sub)
    End Sub

    ' ---- CD ripping -----------------------------------------------------------------------

    <Fact>
    Public Sub CdRippingWithoutADriveListsNoDriveAndNoTracks()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              ' The machine running this test has no CD drive.
                              Teatro.MainMenus.Menu_CDRipping(Nothing, Nothing)
                              Dim ripping = Forms.CDRipping
                              Try
                                  ' Pumping for 1.2 s gives the ripping form time to look for
                                  ' drives and tracks before it is checked.
                                  ProgramThread.Pump(1200)
                                  ' No drives are listed, the track grid stays empty and the
                                  ' status line still shows its loading text.
                                  Assert.Empty(ripping.cmbCDDrives.Items)
                                  Assert.Equal(0, ripping.SfGridCDTracks.RowCount)
                                  Assert.Equal("Loading CD tracks ...", ripping.stbStatus.Text)
                              Finally
                                  ripping.Close()
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub CdRippingNamesATrackFromTheAlbumFileAndExtractsItsSamples()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              ' The ripping form is given this folder through TEATRO_CD_FOLDER.
                              ' Its 01.wav becomes track 1, and album.txt holds three lines.
                              Dim disc = Directory.CreateDirectory(Path.Combine(Folder, "disc")).FullName
                              Dim track = WriteWav(Path.Combine(disc, "01.wav"), 1000, rate:=44100)
                              System.IO.File.WriteAllLines(Path.Combine(disc, "album.txt"), {"Album", "Artist", "Overture"})
                              Dim keptDirectory = Teatro.Main.SoundDirectory
                              Environment.SetEnvironmentVariable("TEATRO_CD_FOLDER", disc)
                              Teatro.MainMenus.Menu_CDRipping(Nothing, Nothing)
                              Dim ripping = Forms.CDRipping
                              Try
                                  ' With the track number off and the artist name on, track 1 is
                                  ' named from the first and third lines of album.txt: "Album -
                                  ' Overture".
                                  ripping.mnuAddTracknumberToFilename.Checked = False
                                  ripping.mnuAddArtistNameToFilename.Checked = True
                                  ' The CD info lookup fills in the name cell of track 1, at row
                                  ' 1, column 1. It is polled because the lookup does not finish
                                  ' at once.
                                  ripping.mnuRetrieveCDInfoFromCDDB.PerformClick()
                                  Assert.True(PumpUntil(Function() ripping.SfGridCDTracks(1, 1).Text = "Album - Overture"))
                                  ' The sound folder and the folder dialog's answer both point at
                                  ' Folder, which is where the ripped file is looked for below.
                                  Teatro.Main.SoundDirectory = Folder
                                  AnswerDialog(Teatro.Main.FolderDialog)
                                  ' The ripped file is read right after the click, so extraction
                                  ' has finished by the time the click returns.
                                  ripping.mnuExtractSelectedTrack.PerformClick()
                                  Dim source = System.IO.File.ReadAllBytes(track), ripped = System.IO.File.ReadAllBytes(Folder & "\Album - Overture.wav")
                                  ' Only the samples are compared. They are the last data bytes of
                                  ' each file, while the two headers may differ: for 1000 ms at
                                  ' 44100 Hz that is the last 88200 bytes.
                                  Dim data = WavDataBytes(track)
                                  Assert.Equal(data, WavDataBytes(Folder & "\Album - Overture.wav"))
                                  Assert.Equal(source.Skip(source.Length - data), ripped.Skip(ripped.Length - data))
                              Finally
                                  ripping.Close()
                                  Environment.SetEnvironmentVariable("TEATRO_CD_FOLDER", Nothing)
                                  Teatro.Main.SoundDirectory = keptDirectory
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub CdRippingAllTracksUnderOneNameWithoutExtensionNumbersEachTrack()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim disc = Directory.CreateDirectory(Path.Combine(Folder, "disc2")).FullName
                              WriteWav(Path.Combine(disc, "01.wav"), 200, rate:=44100)
                              WriteWav(Path.Combine(disc, "02.wav"), 200, rate:=44100)
                              Dim keptDirectory = Teatro.Main.SoundDirectory
                              Environment.SetEnvironmentVariable("TEATRO_CD_FOLDER", disc)
                              Teatro.MainMenus.Menu_CDRipping(Nothing, Nothing)
                              Dim ripping = Forms.CDRipping
                              Try
                                  ' Both WAV files in the folder are listed as tracks.
                                  Assert.True(PumpUntil(Function() ripping.SfGridCDTracks.RowCount = 2))
                                  ' The user picks "All files (*.*)", so the chosen name keeps no extension.
                                  Teatro.Main.SaveFileDialog.FilterIndex = 3
                                  ' The answer "show" has no extension. Each track is saved as the
                                  ' name, a space, a two-digit track number and ".wav".
                                  AnswerDialog(Teatro.Main.SaveFileDialog, Path.Combine(Folder, "show"))
                                  ripping.mnuAllTracks.PerformClick()
                                  Assert.True(System.IO.File.Exists(Path.Combine(Folder, "show 01.wav")))
                                  Assert.True(System.IO.File.Exists(Path.Combine(Folder, "show 02.wav")))
                              Finally
                                  ' The save dialog is shared by the whole program, so its filter
                                  ' is set back to the first entry.
                                  Teatro.Main.SaveFileDialog.FilterIndex = 1
                                  ripping.Close()
                                  Environment.SetEnvironmentVariable("TEATRO_CD_FOLDER", Nothing)
                                  Teatro.Main.SoundDirectory = keptDirectory
                              End Try
                          End Sub)
    End Sub

    ' ---- Backup, test and restore of an archive --------------------------------------------

    <Fact>
    Public Sub ArchiveBacksUpAPlaylistAndRestoresItWithConformedPaths()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              ' This sound is written to the temp folder teatro-tests/Show A,
                              ' whose name contains a space.
                              Dim wav = TestProgram.Wav("Archived", 200)
                              Dim playlist = Path.Combine(Folder, "Show.tea")
                              Dim zip = Path.Combine(Folder, "Show.zip")
                              Dim restore = Directory.CreateDirectory(Path.Combine(Folder, "Restore")).FullName
                              Dim copies = Directory.CreateDirectory(Path.Combine(Folder, "Copies")).FullName
                              ' The folder dialogs below are answered after the working folder is
                              ' set to Copies or Restore, so the original working folder is saved
                              ' and put back in Finally.
                              Dim keptDirectory = My.Computer.FileSystem.CurrentDirectory
                              LoadIntoChannel1(wav)
                              ' The playlist is saved as Show.tea first, so the backup window has
                              ' a named playlist listing channel 1's sound.
                              AnswerDialog(Teatro.Main.SaveFileDialog, playlist)
                              Teatro.File_ReadWrite.Save_Playlist_Dialog()
                              Teatro.MainMenus.Menu_Backup(Nothing, Nothing)
                              Dim archive = Forms.Archive
                              ' The backup lists the full path of the sound and the full path of
                              ' the playlist.
                              Assert.Contains(wav, archive.lstFilelist.Items.Cast(Of String)())
                              Assert.Equal(playlist, archive.lblPlaylistName.Text)
                              AnswerDialog(Teatro.Main.SaveFileDialog, zip)
                              archive.mnuBackupToZipFile.PerformClick()
                              ' The sound and the playlist are copied flat into Copies, each under
                              ' its own file name.
                              My.Computer.FileSystem.CurrentDirectory = copies
                              AnswerDialog(Teatro.Main.FolderDialog)
                              archive.mnuBackupToFolder.PerformClick()
                              Assert.True({"Archived.wav", "Show.tea"}.All(Function(f) System.IO.File.Exists(Path.Combine(copies, f))))
                              archive.Close()
                              ' Forms.Archive is read again after Close, because My.Forms hands
                              ' out a new default instance once the old one has been disposed.
                              Teatro.MainMenus.Menu_Restore(Nothing, Nothing)
                              archive = Forms.Archive
                              Try
                                  AnswerDialog(Teatro.Main.OpenFileDialog, zip)
                                  archive.mnuOpenZIPArchive.PerformClick()
                                  ' The opened archive lists its entries by bare file name, and
                                  ' shows the playlist name without a folder.
                                  Assert.Contains("Archived.wav", archive.lstFilelist.Items.Cast(Of String)())
                                  Assert.Equal("Show.tea", archive.lblPlaylistName.Text)
                                  AnswerDialog(Teatro.Main.OpenFileDialog, zip)
                                  archive.mnuTestZIPArchive.PerformClick()
                                  Assert.Equal("Archive Test: No Errors found in ZIP Archive!", LastDialog())
                                  ' With conformed paths on, the restored playlist must name the
                                  ' restored sound in Restore instead of its original path.
                                  archive.mnuConformPathsInPlaylist.Checked = True
                                  My.Computer.FileSystem.CurrentDirectory = restore
                                  AnswerDialog(Teatro.Main.FolderDialog)
                                  archive.mnuStartRestore.PerformClick()
                                  Dim restored = Path.Combine(restore, "Archived.wav")
                                  Assert.Equal(System.IO.File.ReadAllBytes(wav), System.IO.File.ReadAllBytes(restored))
                                  Dim lines = System.IO.File.ReadAllLines(Path.Combine(restore, "Show.tea"))
                                  Assert.DoesNotContain(wav, lines)
                                  ' Backslashes in the playlist lines are turned into slashes, so
                                  ' a line naming the restored file matches the Path.Combine path
                                  ' however its separators were written.
                                  Assert.Contains(lines, Function(l) l.Replace("\", "/") = restored)
                              Finally
                                  archive.Close()
                                  ' The working folder is put back even if a restore step fails.
                                  My.Computer.FileSystem.CurrentDirectory = keptDirectory
                              End Try
                          End Sub)
    End Sub

    ' ---- Grid layout and columns ----------------------------------------------------------

    <Fact>
    Public Sub GridLayoutKeepsHiddenColumnsWidthsAndFrozenColumns()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim grid = Form.SfGrid
                              Dim columns = Forms.ColumnsSetup
                              ' These are column indexes in the channel grid, and the width and
                              ' hidden state are set per column.
                              Dim volume = Teatro.SfGridWrite.SfG_Volume, pan = Teatro.SfGridWrite.SfG_Pan
                              ' The Pan width, the frozen-column count and the loaded layout file
                              ' are saved so that Finally can put the grid back.
                              Dim keptWidth = grid.Cols.Size(pan), keptFixed = Teatro.SfGridSetup.SfGrid_FixedColumns, keptFile = Teatro.Main.LoadedLayoutFile
                              Dim file = Folder & "\layout.tvw"
                              Try
                                  ' Three settings are changed before saving: Volume is hidden,
                                  ' Pan is 77 wide and 2 columns are frozen. After saving, all
                                  ' three are changed again, so the open must bring each of them
                                  ' back.
                                  columns.Show_Hide_Columns(volume, False)
                                  grid.Cols.Size(pan) = 77
                                  Teatro.SfGridWrite.Set_Fixed_Colums(2)
                                  Teatro.File_ReadWrite.Save_ChannelGrid_Layout(file)
                                  ' The first line of the file is its format header, at version
                                  ' 5.0.
                                  Assert.Equal("{Teatro Channel Grid Layout Fileformat 5.0}", System.IO.File.ReadLines(file).First())
                                  columns.Show_Hide_Columns(volume, True)
                                  grid.Cols.Size(pan) = 50
                                  Teatro.SfGridWrite.Set_Fixed_Colums(0)
                                  Teatro.File_ReadWrite.Open_ChannelGrid_Layout(file)
                                  Assert.True(grid.Cols.Hidden(volume))
                                  ' Opening the layout also unticks the Volume box in the columns
                                  ' setup form, not only the grid column.
                                  Assert.False(columns.chk_Volume.Checked)
                                  Assert.Equal(77, grid.Cols.Size(pan))
                                  Assert.Equal(2, Teatro.SfGridSetup.SfGrid_FixedColumns)
                                  ' Opening a layout records the file as the loaded layout.
                                  Assert.Equal(file, Teatro.Main.LoadedLayoutFile)
                              Finally
                                  columns.Show_Hide_Columns(volume, True)
                                  ' After Volume is shown again, the setup form's checkboxes are
                                  ' brought back in line with the columns.
                                  columns.Set_Checkboxes_Based_On_Column_Status()
                                  grid.Cols.Size(pan) = keptWidth
                                  Teatro.SfGridWrite.Set_Fixed_Colums(keptFixed)
                                  Teatro.Main.LoadedLayoutFile = keptFile
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub GridLayoutSavedWithABoldItalicGridFontOpensWithIt()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim style = Teatro.SfGridSetup.SfGridGlobalGridStyle, kept = Teatro.Main.LoadedLayoutFile
                              Dim file = Folder & "\fonts.tvw"
                              Try
                                  style.Font.Facename = "DejaVu Serif"
                                  style.Font.Size = 12
                                  style.Font.FontStyle = FontStyle.Bold Or FontStyle.Italic
                                  ' The bold italic DejaVu Serif font at size 12 is applied to the
                                  ' whole grid before saving.
                                  Teatro.SfGridSetup.Change_Global_Grid_Font(style)
                                  Teatro.File_ReadWrite.Save_ChannelGrid_Layout(file)
                                  ' Column styles are reset between saving and opening, so the
                                  ' font seen afterwards can only have come from the file.
                                  Teatro.SfGridSetup.Reset_All_Column_Styles()
                                  Teatro.File_ReadWrite.Open_ChannelGrid_Layout(file)
                                  ' MTC Stop is the last section of the file.
                                  Dim font = Form.SfGrid(1, Teatro.SfGridWrite.SfG_MTCStop).Font
                                  ' FontStyle is a flags enum, so Bold Or Italic prints as "Bold,
                                  ' Italic".
                                  Assert.Equal({"DejaVu Serif", "12", "Bold, Italic"}, {font.Facename, CStr(font.Size), font.FontStyle.ToString()})
                              Finally
                                  Teatro.SfGridSetup.Reset_All_Column_Styles()
                                  Teatro.Main.LoadedLayoutFile = kept
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub AlternatingRowColourChosenInTheColourDialogColoursTheEvenRows()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim info = Teatro.SfGridWrite.SfG_Info
                              Try
                                  ' The colour dialog is set up to return Crimson before the menu
                                  ' item opens it.
                                  AnswerDialog(Teatro.Main.ColorDialog, "Crimson")
                                  Form.mnuAlternatingRowColor.PerformClick()
                                  ' Row 1 keeps GhostWhite while row 2 turns Crimson, and so does
                                  ' sound list entry 2.
                                  Assert.Equal({Color.GhostWhite, Color.Crimson, Color.Crimson}, {Form.SfGrid(1, info).BackColor, Form.SfGrid(2, info).BackColor, Teatro.SfGridSetup.SfGrid_SoundlistArray(2).BackColor})
                              Finally
                                  ' The alternating colour is set back to GhostWhite through the
                                  ' named global colour, so later tests see the usual rows.
                                  Teatro.SfGridSetup.Set_Global_Color("Alternating Row", Color.GhostWhite)
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub GridLayoutRefusesOldAndUnknownFormats()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim kept = Teatro.Main.LoadedLayoutFile
                              Dim old = Folder & "\old.tvw", unknown = Folder & "\unknown.tvw"
                              ' The old file has a 4.5 header whose name is written without a
                              ' space in "ChannelGrid". The other file has a header the program
                              ' does not know.
                              System.IO.File.WriteAllText(old, "{Teatro ChannelGrid Layout Fileformat 4.5}" & vbCrLf)
                              System.IO.File.WriteAllText(unknown, "{Something else}" & vbCrLf)
                              Teatro.File_ReadWrite.Open_ChannelGrid_Layout(old)
                              Assert.StartsWith("Error: Layout files can only be loaded", LastDialog())
                              Teatro.File_ReadWrite.Open_ChannelGrid_Layout(unknown)
                              Assert.Equal("Error: Unknown File format!", LastDialog())
                              ' Neither refused file is recorded as the loaded layout.
                              Assert.Equal(kept, Teatro.Main.LoadedLayoutFile)
                          End Sub)
    End Sub

    ' ---- Tracksheet -----------------------------------------------------------------------

    <Fact>
    Public Sub TracksheetIsSavedAsASheetOfInfoSoundAndLength()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim wav = WriteWav(Folder & "\tracksheet.wav", 200, rate:=44100)
                              Dim sheetFile = Folder & "\tracksheet.xls"
                              LoadIntoChannel1(wav)
                              Dim grid = Form.SfGrid
                              ' Saving the tracksheet must leave the Play column shown or hidden
                              ' just as it found it.
                              Dim playShown = Not grid.Cols.Hidden(Teatro.SfGridWrite.SfG_Playbutton)
                              AnswerDialog(Teatro.Main.SaveFileDialog, sheetFile)
                              Teatro.File_ReadWrite.SfGrid_Save_Tracksheet_To_Excel_Format()
                              Using stream = System.IO.File.OpenRead(sheetFile)
                                  ' NPOI's HSSF classes read the saved .xls workbook, and the
                                  ' sheet is its first one.
                                  Dim sheet = New NPOI.HSSF.UserModel.HSSFWorkbook(stream).GetSheetAt(0)
                                  ' The first cell of the header row is skipped; the next three
                                  ' are Info, Sound and Length.
                                  Assert.Equal({"Info", "Sound", "Length"}, sheet.GetRow(0).Cells.Skip(1).Select(Function(c) c.StringCellValue))
                                  ' The sound cell in row 1 holds the file name without its folder
                                  ' or ".wav".
                                  Assert.Equal("tracksheet", sheet.GetRow(1).GetCell(2).StringCellValue)
                              End Using
                              Assert.Equal(playShown, Not grid.Cols.Hidden(Teatro.SfGridWrite.SfG_Playbutton))
                          End Sub)
    End Sub

    ' ---- Play log -------------------------------------------------------------------------

    <Fact>
    Public Sub PlayLogRecordsAPlaySavesAndLoadsItBack()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              ' The file name "Band - Song" is split at " - ", giving "Band" in
                              ' log column 1 and "Song" in column 2.
                              Dim wav = WriteWav(Folder & "\Band - Song.wav", 3000, rate:=44100)
                              Dim logFile = Folder & "\log.xls"
                              Dim log = Form.SfGridLogging
                              Dim wasOn = Form.mnuEnableLogging.Checked
                              LoadIntoChannel1(wav)
                              Try
                                  Teatro.Logging.LoggingOn()
                                  ' Clearing after turning logging on means the played sound fills
                                  ' row 1.
                                  Teatro.Logging.Clear_Log()
                                  Teatro.Audio.PlaySound_Chain(1)
                                  Teatro.Logging.Fill_Log(1)
                                  Assert.Equal("Band", log(1, 1).Text)
                                  Assert.Equal("Song", log(1, 2).Text)
                                  Assert.Equal("00:00:01", log(1, 5).Text)
                                  ' Playback is stopped before the log is saved.
                                  Teatro.Audio.PanicStop(1, 64)
                                  ' The dialogs shown so far are counted, so the failed save below
                                  ' must add exactly one more.
                                  Dim shown = ProgramThread.Dialogs.Count
                                  AnswerDialog(Teatro.Main.SaveFileDialog, logFile)
                                  Teatro.Logging.Save_Logging_File()
                                  ' Saving leaves a single row in the log.
                                  Assert.Equal(1, log.RowCount)
                                  ' The folder "gone" does not exist, so this save fails. Its
                                  ' message names Logging:Save_Logging_File.
                                  AnswerDialog(Teatro.Main.SaveFileDialog, Folder & "\gone\log.xls")
                                  Teatro.Logging.Save_Logging_File()
                                  Assert.Equal(shown + 1, ProgramThread.Dialogs.Count)
                                  Assert.Contains("Logging:Save_Logging_File", LastDialog())
                                  Teatro.Logging.Clear_Log()
                                  ' After Clear_Log, row 1 is empty, so the values that come back
                                  ' can only come from the loaded file.
                                  Assert.Equal("", log(1, 2).Text)
                                  AnswerDialog(Teatro.Main.OpenFileDialog, logFile)
                                  Teatro.Logging.Load_Logging_File()
                                  Assert.Equal("Song", log(1, 2).Text)
                                  Assert.Equal("00:00:01", log(1, 5).Text)
                              Finally
                                  ' Playback is stopped, the log cleared and logging turned off
                                  ' again if it was off before, so later tests find the log as it
                                  ' was.
                                  Teatro.Audio.PanicStop(1, 64)
                                  Teatro.Logging.Clear_Log()
                                  If Not wasOn Then Teatro.Logging.LoggingOff()
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub PlayLogGivesEachPlayARowAndBacksUpANonEmptyLog()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim first = WriteWav(Folder & "\First.wav", 3000, rate:=44100), second = WriteWav(Folder & "\Second.wav", 3000, rate:=44100)
                              Dim log = Form.SfGridLogging
                              Dim wasOn = Form.mnuEnableLogging.Checked
                              ' The two log preferences and the log folder are saved and restored
                              ' in Finally.
                              Dim keptWarning = Prefs.chkShowWarningIfLogNotEmpty.Checked, keptBackup = Prefs.chkBackupLogFileIfNotEmpty.Checked, keptDirectory = Teatro.Main.LogFileDirectory
                              Dim backups = Folder & "\backups"
                              Directory.CreateDirectory(backups)
                              Try
                                  ' The warning is off, so no question stops the check, and
                                  ' backups go into the empty backups folder.
                                  Prefs.chkShowWarningIfLogNotEmpty.Checked = False
                                  Prefs.chkBackupLogFileIfNotEmpty.Checked = True
                                  Teatro.Main.LogFileDirectory = backups
                                  Teatro.Logging.LoggingOn()
                                  Teatro.Logging.Clear_Log()
                                  ' The log is empty, so checking it writes no backup.
                                  Teatro.Logging.Check_If_Log_Is_Empty()
                                  Assert.Empty(Directory.GetFiles(backups))
                                  ' Each play gets its own row in order, and playing channel 1
                                  ' again after stopping adds a third row.
                                  LoadIntoChannel1(first)
                                  Teatro.Audio.PlaySound_Chain(1)
                                  Teatro.Main.SelectChannel(2)
                                  Teatro.File_ReadWrite.OpenSoundSilent(2, second)
                                  Teatro.Audio.PlaySound_Chain(2)
                                  Teatro.Audio.PanicStop(1, 64)
                                  Teatro.Audio.PlaySound_Chain(1)
                                  Assert.Equal({"First", "Second", "First"}, {log(1, 2).Text, log(2, 2).Text, log(3, 2).Text})
                                  ' Now the log is not empty, so the check writes exactly one file
                                  ' named like "Log Backup (*).xls".
                                  Teatro.Logging.Check_If_Log_Is_Empty()
                                  Assert.Single(Directory.GetFiles(backups, "Log Backup (*).xls"))
                                  ' The titles of rows 1 to 4 are read again on each call, so each
                                  ' call shows the log as it stands then.
                                  Dim titles = Function() Enumerable.Range(1, 4).Select(Function(r) log(r, 2).Text).ToArray()
                                  ' With row 3 selected, Insert_Row puts a blank row there and
                                  ' moves the second "First" down to row 4.
                                  Teatro.Logging.Select_Log_Row_Header(3, 0)
                                  Teatro.Logging.Insert_Row()
                                  Teatro.Logging.Fill_Log(1)
                                  Assert.Equal({"First", "Second", "", "First"}, titles())
                                  ' Removing the selected blank row moves the second "First" back
                                  ' up to row 3.
                                  Teatro.Logging.Remove_Row()
                                  Teatro.Logging.Fill_Log(1)
                                  Assert.Equal({"First", "Second", "First", ""}, titles())
                                  ' A blank row is inserted again before saving. Afterwards the
                                  ' titles show no blank row before the last "First".
                                  Teatro.Logging.Insert_Row()
                                  AnswerDialog(Teatro.Main.SaveFileDialog, Folder & "\rows.xls")
                                  Teatro.Logging.Save_Logging_File()
                                  Teatro.Logging.Fill_Log(1)
                                  Assert.Equal({"First", "Second", "First", ""}, titles())
                              Finally
                                  Teatro.Audio.PanicStop(1, 64)
                                  Teatro.Logging.Clear_Log()
                                  ' Channel 1 is selected again, because this test moved the
                                  ' selection to channel 2.
                                  Teatro.Main.SelectChannel(1)
                                  Prefs.chkShowWarningIfLogNotEmpty.Checked = keptWarning
                                  Prefs.chkBackupLogFileIfNotEmpty.Checked = keptBackup
                                  Teatro.Main.LogFileDirectory = keptDirectory
                                  If Not wasOn Then Teatro.Logging.LoggingOff()
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub ArchiveReportsMissingFilesAndUnreadableArchives()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim wav = WriteWav(Folder & "\kept.wav", 100, rate:=44100), missing = Folder & "\missing.wav"
                              ' This file is a WAV named .zip, so opening it as an archive fails.
                              Dim notZip = WriteWav(Folder & "\notzip.zip", 10, rate:=44100)
                              Teatro.MainMenus.Menu_Restore(Nothing, Nothing)
                              Dim archive = Forms.Archive
                              Try
                                  ' Restore is pressed before any archive has been chosen.
                                  archive.mnuStartRestore.PerformClick()
                                  Assert.Equal("Error: No ZIP archive selected for restore!", LastDialog())
                                  archive.ListArchive(notZip)
                                  Assert.Equal("File Error: Error while opening ZIP Archive!", LastDialog())
                                  archive.lstFilelist.Items.Clear()
                                  ' The missing file comes first, so with ignoring off, creating
                                  ' the archive stops on that file and names it.
                                  archive.lstFilelist.Items.AddRange({missing, wav})
                                  archive.mnuIgnoreMissingFiles.Checked = False
                                  archive.CreateZipFile(Folder & "\stopped.zip")
                                  Assert.Equal("File Error: The file " & missing & " does not exist!", LastDialog())
                                  archive.mnuIgnoreMissingFiles.Checked = True
                                  ' With ignoring on, the missing file is skipped and skipped.zip
                                  ' holds only kept.wav, as listing it shows below.
                                  archive.CreateZipFile(Folder & "\skipped.zip")
                                  ' A folder named kept.wav sits where the copy would go, so both
                                  ' copying and restoring that file fail.
                                  Directory.CreateDirectory(Folder & "\blocked\kept.wav")
                                  archive.BackupToFolder(Folder & "\blocked\")
                                  Assert.Equal("File Error: Error while copying the file " & wav & " to the folder!", LastDialog())
                                  ' The in-progress flag is off again after the failed copy, and
                                  ' after the failed restore too.
                                  Assert.False(archive.ArchiveRestoreInProgress)
                                  archive.ListArchive(Folder & "\skipped.zip")
                                  Assert.Equal({"kept.wav"}, archive.lstFilelist.Items.Cast(Of String)())
                                  archive.RestoreToFolder(Folder & "\blocked\")
                                  Assert.Equal("File Error: Error while restoring the file kept.wav from ZIP Archive!", LastDialog())
                                  Assert.False(archive.ArchiveRestoreInProgress)
                              Finally
                                  ' The archive window is closed even if an assertion fails.
                                  archive.Close()
                              End Try
                          End Sub)
    End Sub

End Class
