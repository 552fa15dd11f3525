Imports System.Reflection
Imports Teatro

''' <summary>Preferences, audio driver, MIDI, GPIO, X-keys, touchscreen, T3 strips, VST, system messages, MTC entry, help, crash log and shut-down.</summary>
Public Class SystemJobsTests

    ''' <summary>
    ''' Registry.GetValue and Registry.SetValue take the full path including the hive name, which is
    ''' why both constants start with it.
    ''' </summary>
    Private Const OptionsKey As String = "HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options"
    Private Const EngineKey As String = "HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine"

    ''' <summary>
    ''' Raises mouse-down and then mouse-up with the left button at (1, 1), in that order, for
    ''' buttons that act on mouse events.
    ''' </summary>
    Private Shared Sub Press(button As Control)
        Raise(button, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
        Raise(button, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))
    End Sub

    ''' <summary>
    ''' Puts back a value captured with Registry.GetValue(..., Nothing) before a test. Nothing there
    ''' means the value did not exist, so it is deleted rather than written as an empty value.
    ''' </summary>
    Private Shared Sub Restore(key As String, name As String, value As Object)
        If value Is Nothing Then
            ' OpenSubKey on CurrentUser needs a path relative to that hive, so the prefix is cut
            ' off. The key is opened writable so the value can be deleted; a missing key gives
            ' Nothing and the null-conditional call skips it.
            Using k = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(key.Substring("HKEY_CURRENT_USER\".Length), True)
                ' Passing False makes DeleteValue ignore a value that is already gone.
                k?.DeleteValue(name, False)
            End Using
        Else
            Microsoft.Win32.Registry.SetValue(key, name, value)
        End If
    End Sub

    <Fact>
    Public Sub ChoiceMadeInPreferencesIsWrittenAtExitAndReadBackAtTheNextStart()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim p = Prefs
                              ' Remembers whichever of the three options is checked. If none is,
                              ' kept is Nothing and the cleanup leaves the buttons alone.
                              Dim kept = {p.rbtnAddSoundsToChannelOnly, p.rbtnAddSoundsToAllChannels, p.rbtnAddSoundsToAllChannelsInAllPresets}.FirstOrDefault(Function(b) b.Checked)
                              Try
                                  p.rbtnAddSoundsToAllChannels.Checked = True
                                  Teatro.Registry.WriteSettingsToRegistry()
                                  ' Switching to another option after the write means only the
                                  ' read can bring "All Channels" back.
                                  p.rbtnAddSoundsToChannelOnly.Checked = True
                                  Teatro.Registry.ReadSettingsFromRegistry()
                                  Assert.True(p.rbtnAddSoundsToAllChannels.Checked)
                                  ' Checks the stored text itself, not just the radio button; ""
                                  ' is the default when the value is missing.
                                  Assert.Equal("All Channels", Microsoft.Win32.Registry.GetValue(OptionsKey, "AddSoundsTo", ""))
                              Finally
                                  If kept IsNot Nothing Then kept.Checked = True
                                  Teatro.Registry.WriteSettingsToRegistry()
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub AsioChosenWithoutAnAsioDeviceFallsBackToDirectSound()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              ' Read with a Nothing default, so Restore can delete the value again
                              ' if it was absent before.
                              Dim stored = Microsoft.Win32.Registry.GetValue(EngineKey, "AudioEngine", Nothing)
                              Try
                                  Dim chooser = Forms.SelectAudioDriver
                                  chooser.rbtnASIO.Checked = True
                                  ' Pressing OK with the ASIO option set is expected to switch the
                                  ' engine to ASIO and tick the matching preference.
                                  Raise(chooser.btnOK, "OnClick", EventArgs.Empty)
                                  Assert.Equal("ASIO", Teatro.FENNEVIA.ADJS_AudioEngine)
                                  Assert.True(Prefs.rbtnASIODriver.Checked)

                                  ' With no ASIO device present, the audio start reports it and
                                  ' falls back to WDM. It writes WDM to the registry, ticks the
                                  ' DirectSound driver option and keeps audio enabled, as the
                                  ' assertions below check.
                                  Teatro.Audio.Initialize_AudioSystem()
                                  Assert.Contains("No ASIO Device detected", LastDialog())
                                  Assert.Equal("WDM", Teatro.FENNEVIA.ADJS_AudioEngine)
                                  Assert.Equal("WDM", Microsoft.Win32.Registry.GetValue(EngineKey, "AudioEngine", ""))
                                  Assert.True(Prefs.rbtnDirectSoundDriver.Checked)
                                  Assert.True(Teatro.FENNEVIA.ADJS_AudioEnabled)
                              Finally
                                  Restore(EngineKey, "AudioEngine", stored)
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub FailedAsioStartIsSwitchedToDirectSoundAtTheNextStart()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim stored = Microsoft.Win32.Registry.GetValue(EngineKey, "AudioEngine", Nothing)
                              Dim success = Microsoft.Win32.Registry.GetValue(EngineKey, "ASIOInitSuccessful", Nothing)
                              Try
                                  ' A stored ASIO engine together with ASIOInitSuccessful =
                                  ' "False" is what the settings read treats as a failed ASIO
                                  ' start.
                                  Microsoft.Win32.Registry.SetValue(EngineKey, "AudioEngine", "ASIO")
                                  Microsoft.Win32.Registry.SetValue(EngineKey, "ASIOInitSuccessful", "False")
                                  Teatro.Registry.ReadSettingsFromRegistry()
                                  Assert.Contains("ASIO driver was not successful", LastDialog())
                                  Assert.Equal("WDM", Teatro.FENNEVIA.ADJS_AudioEngine)
                                  Assert.True(Prefs.rbtnDirectSoundDriver.Checked)
                              Finally
                                  Restore(EngineKey, "AudioEngine", stored)
                                  Restore(EngineKey, "ASIOInitSuccessful", success)
                                  ' Reading again after restoring both values brings the in-memory
                                  ' engine setting back in line with the registry.
                                  Teatro.Registry.ReadSettingsFromRegistry()
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub MidiNoteOnFromThePipePlaysItsMatrixChannelAndTheChannelSendsItsOutNote()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim p = Prefs
                              ' Scratch files live in a fixed folder under the temp path; both are
                              ' deleted first so stale data from an earlier run cannot satisfy the
                              ' assertions.
                              Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "teatro-tests")).FullName
                              Dim pipe = Path.Combine(folder, "midi-in"), sent = Path.Combine(folder, "midi-out.txt")
                              File.Delete(pipe) : File.Delete(sent)
                              ' mkfifo creates a named pipe. The program is pointed at it and at a
                              ' text file through the two environment variables set below.
                              Diagnostics.Process.Start("mkfifo", pipe).WaitForExit()
                              Environment.SetEnvironmentVariable("TEATRO_MIDI_IN", pipe)
                              Environment.SetEnvironmentVariable("TEATRO_MIDI_OUT", sent)
                              Try
                                  Teatro.Audio.LoadSound(2, Wav("midi", 3000))
                                  Buffer.MidiEnabled(2) = True
                                  Buffer.MidiInChannel(2) = 1
                                  ' 200 lies outside the MIDI note range 0–127, so the incoming
                                  ' note 60 cannot match this field and reaches channel 2 only
                                  ' through the matrix.
                                  Buffer.MidiInNote(2) = 200
                                  ' 60 zeros, then "1", then 67 zeros make 128 characters, one per
                                  ' MIDI note. The only set position is note 60, the note sent
                                  ' through the pipe below.
                                  Buffer.MidiInMatrix(2) = New String("0"c, 60) & "1" & New String("0"c, 67)
                                  Buffer.MidiOutNote(2) = 64
                                  Buffer.MidiOutChannel(2) = 1
                                  p.cmbMidiInDevice.SelectedIndex = 1
                                  p.cmbMidiOutDevice.SelectedIndex = 1
                                  ' The check boxes are toggled by raising their click, after the
                                  ' devices are chosen, so opening uses device index 1 on both
                                  ' sides.
                                  Raise(p.chkMidiInEnabled, "OnClick", EventArgs.Empty)
                                  Raise(p.chkMidiOutEnabled, "OnClick", EventArgs.Empty)
                                  ' Opening a named pipe for writing waits until a reader has it
                                  ' open, so this write must come after MIDI in is enabled. The
                                  ' three bytes are a note-on for MIDI channel 1 (status 0x90),
                                  ' note 60, velocity 127.
                                  File.WriteAllBytes(pipe, {&H90, 60, 127})
                                  Assert.True(PumpUntil(Function() Teatro.FENNEVIA.ADJS_ChannelIsPlaying(2)))
                                  ' The expected line is the channel's out note as hex: 0x90
                                  ' note-on on channel 1, 0x40 = 64 from MidiOutNote, and 0x7F =
                                  ' 127.
                                  Assert.Equal({"90 40 7F"}, File.ReadAllLines(sent))
                              Finally
                                  ' Raising a click toggles the box, so it is only raised while
                                  ' still checked; the devices end up closed either way.
                                  If p.chkMidiInEnabled.Checked Then Raise(p.chkMidiInEnabled, "OnClick", EventArgs.Empty)
                                  If p.chkMidiOutEnabled.Checked Then Raise(p.chkMidiOutEnabled, "OnClick", EventArgs.Empty)
                                  Environment.SetEnvironmentVariable("TEATRO_MIDI_IN", Nothing)
                                  Environment.SetEnvironmentVariable("TEATRO_MIDI_OUT", Nothing)
                                  ' Stopping, closing, clearing the loaded flag and resetting the
                                  ' channel buffer returns channel 2 to an empty slot for other
                                  ' tests.
                                  Form.ADJS.StopSound(2) : Teatro.FENNEVIA.ADJS_CloseSound(2)
                                  Teatro.FENNEVIA.ADJS_SoundIsLoaded(2) = False
                                  Buffer.Reset_SingleChannel(2, 2)
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub MidiNoteOffReleasesItsHeldChannelPastAChannelOfAnotherNote()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Try
                                  For Each channel As Short In {2, 3}
                                      Teatro.Audio.LoadSound(channel, Wav("midi-hold", 3000))
                                      ' Both channels are held and listen on MIDI channel 1, so
                                      ' only their notes, 60 and 62, tell them apart.
                                      Teatro.Audio.SetHold(channel, True)
                                      Buffer.MidiEnabled(channel) = True
                                      Buffer.MidiInChannel(channel) = 1
                                  Next
                                  Buffer.MidiInNote(2) = 60
                                  Buffer.MidiInNote(3) = 62
                                  ' The note-on for 62 starts channel 3 at once. The note-off must
                                  ' then find channel 3 even though channel 2, with note 60, comes
                                  ' first.
                                  Teatro.Midi.MIDI_NOTE_ON(62, 127, 0)
                                  Assert.True(Teatro.FENNEVIA.ADJS_ChannelIsPlaying(3))
                                  Teatro.Midi.MIDI_NOTE_OFF(62, 0, 0)
                                  ' Release is waited for by pumping, since the assertion does not
                                  ' expect the channel to stop within the call itself.
                                  Assert.True(PumpUntil(Function() Not Teatro.FENNEVIA.ADJS_ChannelIsPlaying(3)))
                              Finally
                                  For Each channel As Short In {2, 3}
                                      Teatro.Audio.SetHold(channel, False)
                                      Form.ADJS.StopSound(channel) : Teatro.FENNEVIA.ADJS_CloseSound(channel)
                                      Teatro.FENNEVIA.ADJS_SoundIsLoaded(channel) = False
                                      ' The stop mark is cleared as well, so a held release left
                                      ' pending does not carry over into the next test.
                                      Teatro.FENNEVIA.ADJS_ChannelMarkedForStop(channel) = False
                                  Next
                                  Buffer.Reset_SingleChannel(2, 3)
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub MidiInWithNoDeviceShowsTheOpenErrorAndStaysOff()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim p = Prefs
                              ' Index 0 is expected to have no device behind it, so opening fails
                              ' with the error text shown and the box is unchecked again.
                              p.cmbMidiInDevice.SelectedIndex = 0
                              Raise(p.chkMidiInEnabled, "OnClick", EventArgs.Empty)
                              Assert.Equal("Midi-In Error: Midi-In Device could not be opened!" & vbNewLine & "Error: No MIDI device with this ID", LastDialog())
                              Assert.False(p.chkMidiInEnabled.Checked)
                          End Sub)
    End Sub

    <Fact>
    Public Sub MidiMatrixShowsAndClearsTheNotesOfTheSelectedChannel()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim kept = Buffer.MidiInMatrix(2)
                              Dim matrix = Forms.MIDIMatrix
                              Try
                                  ' 69 zeros, "1", then 58 zeros give 128 notes with only note 69
                                  ' set. 69 = 5 × 12 + 9, which lands on cell (6, 10) when each
                                  ' grid row holds 12 notes counted from 1.
                                  Buffer.MidiInMatrix(2) = New String("0"c, 69) & "1" & New String("0"c, 58)
                                  matrix.Show()
                                  ' Selecting the channel after the form is shown is what fills
                                  ' the grid from that channel's matrix string.
                                  Teatro.Main.SelectChannel(2)
                                  Assert.True(CBool(matrix.SfGridMidiInMatrix(6, 10).CellValue))
                                  Raise(matrix.btnClearAllMidiInMatrix, "OnClick", EventArgs.Empty)
                                  ' Clearing writes 128 zeros back into the channel's matrix
                                  ' string and unticks the grid cell as well.
                                  Assert.Equal(New String("0"c, 128), Buffer.MidiInMatrix(2))
                                  Assert.False(CBool(matrix.SfGridMidiInMatrix(6, 10).CellValue))
                              Finally
                                  Buffer.MidiInMatrix(2) = kept
                                  matrix.Hide()
                                  Teatro.Main.SelectChannel(1)
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub GpiLineOfAnOpenedBoardStartsItsChannelAndTheChannelLightsItsGpo()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim p = Prefs
                              ' Adds a board for the open below to find; the returned object
                              ' exposes Inputs and Outputs so the test can drive and read the
                              ' lines.
                              Dim board = AxLIBADX.AxLIBADX.AddBoard("usb-pio:0")
                              Dim grid = p.SfPIOGrid1
                              ' The current direction texts of rows 1 and 9 are saved so the
                              ' cleanup can put them back.
                              Dim directions = {grid(1, Teatro.GPIO.SfPIOGrid_DirectionColumn).Text, grid(9, Teatro.GPIO.SfPIOGrid_DirectionColumn).Text}
                              Try
                                  p.cmbPIOSystem.SelectedIndex = 0
                                  p.chkPIOExtendedMode.Checked = False
                                  Teatro.GPIO.OpenPIO(1)
                                  Assert.True(Teatro.GPIO.PIOIsOpen1)
                                  ' Row 1 becomes an input and row 9 an output, both tied to
                                  ' channel 3; the channel also needs GPIO enabled and a sound
                                  ' loaded to react.
                                  grid(1, Teatro.GPIO.SfPIOGrid_DirectionColumn).Text = "IN"
                                  grid(1, Teatro.GPIO.SfPIOGrid_FunctionColumn).Text = "Start/Stop Channel 3"
                                  grid(9, Teatro.GPIO.SfPIOGrid_DirectionColumn).Text = "OUT"
                                  grid(9, Teatro.GPIO.SfPIOGrid_FunctionColumn).Text = "Start/Stop Channel 3"
                                  Buffer.GPIOEnabled(3) = True
                                  Teatro.Audio.LoadSound(3, Wav("teatro-system-jobs", 4000, 4000))

                                  board.Inputs(1) = 1
                                  ' The timer handler is called directly, so one poll of the
                                  ' inputs happens without waiting for the timer.
                                  Teatro.GPIO.GPITimerTick(Nothing, EventArgs.Empty)
                                  Assert.True(Teatro.GPIO.GetSingleGPILine(1, 1))
                                  Assert.True(Teatro.FENNEVIA.ADJS_ChannelIsPlaying(3))
                                  ' The output for row 9 is read at index 2 and is expected to
                                  ' light at once, in the same poll that starts the channel.
                                  Assert.Equal(1, board.Outputs(2))
                                  ProgramThread.Pump(200)
                                  ' After 200 ms of pumped messages the output is still lit, so it
                                  ' follows the playing channel rather than dropping after a short
                                  ' pulse.
                                  Assert.Equal(1, board.Outputs(2))
                              Finally
                                  ' The input is dropped and polled once more before stopping, so
                                  ' the board's line state goes back to low.
                                  board.Inputs(1) = 0
                                  Teatro.GPIO.GPITimerTick(Nothing, EventArgs.Empty)
                                  Teatro.Audio.PanicStop(1, 64)
                                  Buffer.GPIOEnabled(3) = False
                                  grid(1, Teatro.GPIO.SfPIOGrid_DirectionColumn).Text = directions(0)
                                  grid(9, Teatro.GPIO.SfPIOGrid_DirectionColumn).Text = directions(1)
                                  grid(1, Teatro.GPIO.SfPIOGrid_FunctionColumn).Text = ""
                                  grid(9, Teatro.GPIO.SfPIOGrid_FunctionColumn).Text = ""
                                  Teatro.GPIO.ClosePIO(1)
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub BoardThatCannotBeOpenedIsReported()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim p = Prefs
                              Dim serial = p.txtPIODeviceSerial1.Text
                              Try
                                  p.chkPIOExtendedMode.Checked = True
                                  ' In extended mode a serial number is required; an empty one is
                                  ' refused before any board is looked up.
                                  p.txtPIODeviceSerial1.Text = ""
                                  Teatro.GPIO.OpenPIO(1)
                                  Assert.StartsWith("GPIO Setup Error: No serial number applied for GPIO device 1", LastDialog())
                                  p.txtPIODeviceSerial1.Text = "MISSING"
                                  Teatro.GPIO.OpenPIO(1)
                                  ' The message shows that extended mode looks the board up by the
                                  ' serial number appended to "usb-pio:@".
                                  Assert.Contains("No board found for 'usb-pio:@MISSING'", LastDialog())
                                  Assert.False(Teatro.GPIO.PIOIsOpen1)
                              Finally
                                  p.chkPIOExtendedMode.Checked = False
                                  p.txtPIODeviceSerial1.Text = serial
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub SecondBoardThatCannotBeOpenedLeavesTheOpenBoardPolled()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim p = Prefs
                              AxLIBADX.AxLIBADX.AddBoard("usb-pio:0")
                              Dim serial = p.txtPIODeviceSerial2.Text
                              Try
                                  p.cmbPIOSystem.SelectedIndex = 0
                                  p.chkPIOExtendedMode.Checked = False
                                  ' Board 1 opens in the normal mode. The failing open of board 2
                                  ' must leave both polling timers running for it.
                                  Teatro.GPIO.OpenPIO(1)
                                  Assert.True(Teatro.GPIO.PIOIsOpen1)
                                  p.txtPIODeviceSerial2.Text = ""
                                  Teatro.GPIO.OpenPIO(2)
                                  Assert.StartsWith("GPIO Setup Error: No serial number applied for GPIO device 2", LastDialog())
                                  Assert.True(Form.GPITimer.Enabled)
                                  Assert.True(Form.GPOTimer.Enabled)
                              Finally
                                  Teatro.GPIO.ClosePIO(1)
                                  p.txtPIODeviceSerial2.Text = serial
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub GpoLineOfASecondBoardStaysOnUntilItsDurationHasPassed()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim p = Prefs
                              ' The board name ends in the serial number that is typed into the
                              ' second device's field below.
                              Dim board = AxLIBADX.AxLIBADX.AddBoard("usb-pio:@GPO2")
                              Dim serial = p.txtPIODeviceSerial2.Text
                              Dim duration = Teatro.GPIO.GPODurationDevice2(1)
                              Dim interval = Teatro.GPIO.GPOIntervalDevice2(1)
                              Try
                                  p.cmbPIOSystem.SelectedIndex = 0
                                  p.txtPIODeviceSerial2.Text = "GPO2"
                                  Teatro.GPIO.OpenPIO(2)
                                  p.SfPIOGrid2(1, Teatro.GPIO.SfPIOGrid_DirectionColumn).Text = "OUT"
                                  ' With duration and interval both 0, setting the line makes the
                                  ' next output poll switch output 1 on.
                                  Teatro.GPIO.GPODurationDevice2(1) = 0
                                  Teatro.GPIO.GPOIntervalDevice2(1) = 0
                                  Teatro.GPIO.CueListSetPIOLine(2, 1, True)
                                  Teatro.GPIO.GPOTimerTick(Nothing, EventArgs.Empty)
                                  Assert.Equal(1, board.Outputs(1))
                                  ' Once the duration is 1 and 20 ms have passed, the next poll is
                                  ' expected to switch the line off again.
                                  Teatro.GPIO.GPODurationDevice2(1) = 1
                                  Threading.Thread.Sleep(20)
                                  Teatro.GPIO.GPOTimerTick(Nothing, EventArgs.Empty)
                                  Assert.Equal(0, board.Outputs(1))
                              Finally
                                  Teatro.GPIO.CueListSetPIOLine(2, 1, False)
                                  ' The saved duration and interval are written back after the
                                  ' line is cleared, so other tests see the device-2 timing they
                                  ' had.
                                  Teatro.GPIO.GPODurationDevice2(1) = duration
                                  Teatro.GPIO.GPOIntervalDevice2(1) = interval
                                  Teatro.GPIO.ClosePIO(2)
                                  p.txtPIODeviceSerial2.Text = serial
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub XKeysSwitchedOnWithoutAPadIsReportedAndSwitchedOff()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim p = Prefs
                              ' With no pad connected, EnableXKeys unticks device 1 and leaves
                              ' XKeysDeviceEnabled False.
                              PIEHid32Net.PIEDevice.Connected.Clear()
                              p.chkEnableXKeysDevice1.Checked = True
                              Teatro.XKeys.EnableXKeys()
                              Assert.False(p.chkEnableXKeysDevice1.Checked)
                              Assert.False(Teatro.XKeys.XKeysDeviceEnabled)
                              p.chkEnableXKeysDevice1.Checked = True
                              ' ActivateXKeys with the box ticked reports the missing pad and
                              ' unticks the box again.
                              Teatro.XKeys.ActivateXKeys()
                              Assert.StartsWith("X-Keys USB Device Error: No X-Keys USB Device found!", LastDialog())
                              Assert.False(p.chkEnableXKeysDevice1.Checked)
                          End Sub)
    End Sub

    <Fact>
    Public Sub KeyPressedOnAnXk24PadPlaysItsChannel()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim p = Prefs
                              ' The pad is only kept in Connected for this test; the cleanup
                              ' clears the list and enumerates again.
                              Dim pad As New PIEHid32Net.PIEDevice(&H403, 33, 36)
                              Try
                                  PIEHid32Net.PIEDevice.Connected.Add(pad)
                                  p.chkEnableXKeysDevice1.Checked = True
                                  Teatro.XKeys.EnableXKeys()
                                  Assert.True(Teatro.XKeys.XKeysDeviceEnabled)
                                  Assert.Equal("X-Keys XK-24 Device (24 Keys)", p.txtXKeysDeviceInfo1.Text)
                                  Teatro.Audio.LoadSound(1, Wav("teatro-system-jobs", 4000, 4000))

                                  ' The report holds 33 bytes (indices 0–32), and only index 3 is
                                  ' non-zero. Reading it through the reader tick is expected to
                                  ' play channel 1.
                                  Dim report(32) As Byte
                                  report(3) = 1
                                  pad.Reports.Enqueue(report)
                                  Teatro.Main.XKeysReaderTick(Nothing, EventArgs.Empty)
                                  Assert.True(Teatro.FENNEVIA.ADJS_ChannelIsPlaying(1))
                              Finally
                                  ' An all-zero report of the same length is read before stopping,
                                  ' so the key state ends released.
                                  pad.Reports.Enqueue(New Byte(32) {})
                                  Teatro.Main.XKeysReaderTick(Nothing, EventArgs.Empty)
                                  Teatro.Audio.PanicStop(1, 64)
                                  p.chkEnableXKeysDevice1.Checked = False
                                  Teatro.XKeys.ActivateXKeys()
                                  PIEHid32Net.PIEDevice.Connected.Clear()
                                  Teatro.XKeys.Enumerate_XKeys_Devices()
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub TouchscreenPlayButtonPlaysAndSelectsItsChannel()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Try
                                  ' The menu handler is called directly and must make the
                                  ' touchscreen form visible before its buttons can be pressed.
                                  Teatro.MainMenus.Menu_Touchscreen(Nothing, EventArgs.Empty)
                                  Assert.True(Forms.Touchscreen.Visible)
                                  Teatro.Audio.LoadSound(4, Wav("teatro-system-jobs", 4000, 4000))
                                  Press(Forms.Touchscreen.btnPlay4)
                                  Assert.True(Teatro.FENNEVIA.ADJS_ChannelIsPlaying(4))
                                  ' Besides playing, the press also makes channel 4 the selected
                                  ' channel.
                                  Assert.Equal(4, Teatro.Main.SelectedChannel)
                              Finally
                                  Teatro.Audio.PanicStop(1, 64)
                                  Forms.Touchscreen.Hide()
                                  Teatro.Main.SelectChannel(1)
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub UserTouchscreenResolutionWithAnEmptyWidthKeepsTheSize()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim kept = {Prefs.rbtnTouchscreenResolution800, Prefs.rbtnTouchscreenResolution1024, Prefs.rbtnTouchscreenResolutionUser}.FirstOrDefault(Function(b) b.Checked)
                              Dim size = Forms.Touchscreen.Size
                              Try
                                  ' With an empty width, choosing the user resolution is expected
                                  ' to leave the form's size unchanged.
                                  Prefs.txtTouchscreenWidth.Text = ""
                                  Raise(Prefs.rbtnTouchscreenResolutionUser, "OnClick", EventArgs.Empty)
                                  Assert.Equal(size, Forms.Touchscreen.Size)
                              Finally
                                  If kept IsNot Nothing Then kept.Checked = True
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub T3PlayButtonOnTheSecondPagePlaysTheChannelOfThatPage()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim main = Form
                              Try
                                  Raise(main.rbtn_Channels_9to16, "OnClick", EventArgs.Empty)
                                  Teatro.Audio.LoadSound(10, Wav("teatro-system-jobs", 4000, 4000))
                                  ' The T3 play buttons are a private shared field of
                                  ' T3_Interface, reached by reflection.
                                  Dim buttons = CType(GetType(Teatro.T3_Interface).GetField("btn_T3_Play", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Button())
                                  ' With the page for channels 9 to 16 shown, button index 2 is
                                  ' expected to play channel 8 + 2 = 10.
                                  Press(buttons(2))
                                  Assert.True(Teatro.FENNEVIA.ADJS_ChannelIsPlaying(10))
                                  Assert.Equal(10, Teatro.Main.SelectedChannel)
                              Finally
                                  Teatro.Audio.PanicStop(1, 64)
                                  Raise(main.rbtn_Channels_1to8, "OnClick", EventArgs.Empty)
                                  Teatro.Main.SelectChannel(1)
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub T3SoundListClickOnTheSecondPageLoadsTheEntryIntoTheChannelOfThatPage()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim main = Form
                              Dim delay = Teatro.Audio.UseLoadDelay
                              Dim shown = main.tabLeft.SelectedTab
                              Dim b = Wav("teatro-t3-b", 300)
                              Try
                                  ' The load delay is switched off for the test and restored
                                  ' afterwards, so the assertions right after the click see the
                                  ' load.
                                  Teatro.Audio.UseLoadDelay = False
                                  main.tabLeft.SelectedTab = main.TabT3Interface
                                  Raise(main.rbtn_Channels_9to16, "OnClick", EventArgs.Empty)
                                  Teatro.Soundlist.Insert_Sound(10, Wav("teatro-t3-a", 300), 0, True, True)
                                  Teatro.Soundlist.Insert_Sound(10, b, 1, False, True)
                                  ' Filling channel 10's list after both inserts gives the T3 list
                                  ' at page index 2 two entries, in insert order.
                                  Teatro.T3_Interface.T3_FillSoundlist(10)
                                  Dim list = Teatro.T3_Interface.lst_T3_Soundlist(2)
                                  ' Index 1 is the second entry. The mouse-down point is moved 2
                                  ' pixels inside its rectangle so the click falls on that item.
                                  Dim second = list.GetItemRectangle(1)
                                  Raise(list, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, second.X + 2, second.Y + 2, 0))
                                  Assert.Equal(b, Buffer.LoadedSoundFile(10))
                                  ' The click loads the clicked entry into channel 10 and records
                                  ' its list position, 1.
                                  Assert.Equal(1, Buffer.PathlistIndex(10))
                              Finally
                                  Teatro.Audio.UseLoadDelay = delay
                                  main.tabLeft.SelectedTab = shown
                                  Teatro.FENNEVIA.ADJS_CloseSound(10)
                                  Teatro.FENNEVIA.ADJS_SoundIsLoaded(10) = False
                                  Buffer.Reset_SingleChannel(10, 10)
                                  Raise(main.rbtn_Channels_1to8, "OnClick", EventArgs.Empty)
                                  Teatro.Main.SelectChannel(1)
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub VstPlugInThatIsMissingOrWillNotLoadIsReported()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim main = Form
                              ' A path that does not exist and a file that is not a plug-in, here
                              ' a WAV, both return False and set the same status text.
                              Assert.False(Teatro.VST.LoadVSTEffect1(1, "/nonexistent/effect.dll"))
                              Assert.Equal("Loading of VST Plug-In failed!", main.stbStatus.Text)
                              ' The status text is cleared between the two attempts, so the second
                              ' assertion proves the second failure set it again.
                              main.stbStatus.Text = ""
                              Assert.False(Teatro.VST.LoadVSTEffect1(1, Wav("teatro-system-jobs", 4000, 4000)))
                              Assert.Equal("Loading of VST Plug-In failed!", main.stbStatus.Text)
                              main.chkVSTEffect1Enable.Checked = True
                              Teatro.VST.VSTEffect1Enable(Nothing, EventArgs.Empty)
                              ' Enabling the effect with no plug-in loaded is expected to untick
                              ' its box again.
                              Assert.False(main.chkVSTEffect1Enable.Checked)
                          End Sub)
    End Sub

    <Fact>
    Public Sub SystemMessageIsListedWhenMessagesAreEnabled()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim messages = Forms.SystemMessages
                              Dim kept = messages.mnuEnabled.Checked
                              Try
                                  messages.mnuEnabled.Checked = True
                                  messages.mnuSystem.Checked = True
                                  messages.AddSystemMessage("test message", "System")
                                  ' Only the end of the newest entry is checked, since each entry
                                  ' carries its own text before ": ".
                                  Assert.EndsWith(": test message", CStr(messages.lstSystemMessages.Items(messages.lstSystemMessages.Items.Count - 1)))
                              Finally
                                  messages.mnuEnabled.Checked = kept
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub SystemMessagesFollowTheirCategoryFilterAndNameUnknownCategories()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim messages = Forms.SystemMessages
                              Dim kept = messages.mnuEnabled.Checked
                              Try
                                  messages.mnuEnabled.Checked = True
                                  messages.mnuRemote.Checked = False
                                  Dim count = messages.lstSystemMessages.Items.Count
                                  messages.AddSystemMessage("filtered", "Remote")
                                  ' With its category unticked, a Remote message adds nothing to
                                  ' the list.
                                  Assert.Equal(count, messages.lstSystemMessages.Items.Count)
                                  messages.AddSystemMessage("text", "Lighting")
                                  ' An unknown category is not dropped: it adds one entry naming
                                  ' the category instead.
                                  Assert.EndsWith(": Category identifier 'Lighting' unknown!", CStr(messages.lstSystemMessages.Items(count)))
                                  messages.mnuEnabled.Checked = False
                                  messages.AddSystemMessage("text", "Lighting")
                                  ' Once messages are disabled, even an unknown category adds
                                  ' nothing, so the count stays at count + 1.
                                  Assert.Equal(count + 1, messages.lstSystemMessages.Items.Count)
                              Finally
                                  messages.mnuRemote.Checked = True
                                  messages.mnuEnabled.Checked = kept
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub MtcStartTypedInIsWrittenIntoTheChannel()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Try
                                  Teatro.Main.SelectChannel(2)
                                  ' The grid's text-box hook for the "MTC Start" column opens the
                                  ' timecode input for the selected channel.
                                  Teatro.SfGridRead.SfGrid_Static_Textboxes_Delegate("MTC Start")
                                  Forms.TimecodeInput.medTCInput.Text = "00:01:02:03"
                                  Forms.TimecodeInput.Confirm_Input()
                                  ' "00:01:02:03" is 62 seconds and 3 frames. At 25 frames per
                                  ' second that is 62 × 25 + 3 = 1553 frames, as stored in the
                                  ' buffer.
                                  Assert.Equal(62 * 25 + 3, Buffer.MTCStartTime(2))
                                  Assert.Equal("00:01:02:03", Form.SfGrid(2, Teatro.SfGridWrite.SfG_MTCStart).Text)
                              Finally
                                  ' Buffer and grid are both reset, since the input wrote the
                                  ' value into each.
                                  Teatro.Audio.SetMTCStartTime(2, 0)
                                  Teatro.SfGridWrite.Set_MTCStartTime(2, 0)
                                  Teatro.Main.SelectChannel(1)
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub MtcStopTypedInIsCopiedToTheSelectedChannelRange()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Try
                                  Teatro.Main.SelectChannel(2)
                                  ' With rows 2 to 3 marked as an active range, a confirmed entry
                                  ' goes to every channel in it, not only the selected one.
                                  Teatro.SfGridSetup.SfGrid_RangeIsActive = True
                                  Teatro.SfGridSetup.SfGrid_EditSelectionStart = 2
                                  Teatro.SfGridSetup.SfGrid_EditSelectionEnd = 3
                                  Teatro.SfGridRead.SfGrid_Static_Textboxes_Delegate("MTC Stop")
                                  Forms.TimecodeInput.medTCInput.Text = "00:00:10:00"
                                  Forms.TimecodeInput.Confirm_Input()
                                  ' "00:00:10:00" is 10 × 25 = 250 frames, copied to channel 3.
                                  ' Its start time stays 0, so only the stop field is copied.
                                  Assert.Equal(250, Buffer.MTCStopTime(3))
                                  Assert.Equal(0, Buffer.MTCStartTime(3))
                              Finally
                                  Teatro.SfGridSetup.SfGrid_RangeIsActive = False
                                  For Each channel As Short In {2, 3}
                                      Teatro.Audio.SetMTCStopTime(channel, 0)
                                      Teatro.SfGridWrite.Set_MTCStopTime(channel, 0)
                                  Next
                                  Teatro.Main.SelectChannel(1)
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsTheSplashScreenWithTheEngineVersionsAndASecondCallClosesIt()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              ' Marking the start-up splash as done makes the menu treat the
                              ' splash as an About box that toggles.
                              Teatro.Main.InitialSplashScreenDone = True
                              Teatro.MainMenus.Menu_AboutTeatro(Nothing, EventArgs.Empty)
                              Assert.True(Forms.SplashScreen.Visible)
                              ' The label text must start with "Engine: ".
                              Assert.StartsWith("Engine: ", Forms.SplashScreen.lblEngines.Text)
                              Teatro.MainMenus.Menu_AboutTeatro(Nothing, EventArgs.Empty)
                              Assert.False(Forms.SplashScreen.Visible)
                          End Sub)
    End Sub

    <Fact>
    Public Sub MissingManualIsReported()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim count = ProgramThread.Dialogs.Count
                              Teatro.MainMenus.Menu_Manual(Nothing, EventArgs.Empty)
                              ' Exactly one new dialog is expected, beginning with "Error: ".
                              Assert.Equal(count + 1, ProgramThread.Dialogs.Count)
                              Assert.StartsWith("Error: ", LastDialog())
                          End Sub)
    End Sub

    <Fact>
    Public Sub UnhandledErrorIsWrittenToTheErrorLogAndShown()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim log = Teatro.Main.UsersMyErrorLogsFolder & "\Teatro Eventlog.txt"
                              ' Cancelling FormClosing on every open form keeps the error handling
                              ' from closing the program during the test; the handler is removed
                              ' again afterwards.
                              Dim keep As FormClosingEventHandler = Sub(s, e) e.Cancel = True
                              Dim open = Application.OpenForms.Cast(Of Form)().ToList()
                              Dim main = Form
                              Try
                                  For Each f In open
                                      AddHandler f.FormClosing, keep
                                  Next
                                  Dim failure As Exception
                                  Try
                                      ' Throwing and catching gives the exception a stack trace
                                      ' before it is passed to the thread-exception path.
                                      Throw New InvalidOperationException("test crash")
                                  Catch ex As Exception
                                      failure = ex
                                  End Try
                                  ' Application.OnThreadException raises the same ThreadException
                                  ' event as an unhandled error on the UI thread.
                                  Application.OnThreadException(failure)
                                  Assert.Contains("test crash", File.ReadAllText(log))
                                  Assert.StartsWith("Error: Unexpected Application Error:", LastDialog())
                                  Assert.False(main.IsDisposed)
                              Finally
                                  For Each f In open
                                      RemoveHandler f.FormClosing, keep
                                  Next
                                  ' ErrorMessage is cleared because a non-empty value changes how
                                  ' closing behaves, as the last test shows.
                                  Teatro.Main.ErrorMessage = ""
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub ClosingStopsAllChannelsAndAsksBeforeQuitting()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim p = Prefs
                              Dim warnings = {p.chkWarnIfPresetChanges.Checked, p.chkWarnIfPlaylistChanges.Checked}
                              Dim count = ProgramThread.Dialogs.Count
                              Try
                                  ' Both warnings are turned off so closing asks only the quit
                                  ' question, not about unsaved presets or playlists.
                                  p.chkWarnIfPresetChanges.Checked = False
                                  p.chkWarnIfPlaylistChanges.Checked = False
                                  Teatro.Audio.LoadSound(5, Wav("teatro-system-jobs", 4000, 4000))
                                  Teatro.Audio.PlayButtonPressed(5)
                                  Dim e As New FormClosingEventArgs(CloseReason.UserClosing, False)
                                  ' The closing handler is private, so it is called by reflection
                                  ' with a UserClosing event that starts uncancelled.
                                  GetType(Teatro.MainForm).GetMethod("MainForm_FormClosing", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, {Form, e})
                                  ' ProgramThread closed the quit box (after the log warning where other tests left log entries), which answers Cancel.
                                  Assert.Contains("Teatro: Would you like to quit Teatro?", ProgramThread.Dialogs.Skip(count))
                                  Assert.True(e.Cancel)
                                  ' The channel has stopped even though quitting was cancelled, so
                                  ' closing stops playback before it asks.
                                  Assert.False(Teatro.FENNEVIA.ADJS_ChannelIsPlaying(5))
                              Finally
                                  p.chkWarnIfPresetChanges.Checked = warnings(0)
                                  p.chkWarnIfPlaylistChanges.Checked = warnings(1)
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub ClosingAfterACrashAsksNothing()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim count = ProgramThread.Dialogs.Count
                              Try
                                  ' A non-empty ErrorMessage makes closing skip the quit question.
                                  Teatro.Main.ErrorMessage = "crash"
                                  ' The event starts cancelled, so the False asserted below shows
                                  ' the handler cleared Cancel itself.
                                  Dim e As New FormClosingEventArgs(CloseReason.UserClosing, True)
                                  GetType(Teatro.MainForm).GetMethod("MainForm_FormClosing", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, {Form, e})
                                  Assert.False(e.Cancel)
                                  Assert.Equal(count, ProgramThread.Dialogs.Count)
                              Finally
                                  Teatro.Main.ErrorMessage = ""
                              End Try
                          End Sub)
    End Sub

End Class
