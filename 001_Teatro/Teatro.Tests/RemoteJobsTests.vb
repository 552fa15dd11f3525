Imports Teatro

''' <summary>The remotes on the serial ports (TR-1/2/3, TD-1, J.L.Cooper) and the TR-4 keyboard, with no serial port present.</summary>
Public Class RemoteJobsTests

    ''' <summary>
    ''' Only the non-empty slots of ComQueue are returned, in slot order rather than write order, so
    ''' "" marks a free slot. After ResetComQueue this list is empty, as asserted below.
    ''' </summary>
    Private Shared Function Queued() As List(Of String)
        Return RS232Remotes.ComQueue.Where(Function(s) s <> "").ToList()
    End Function

    ''' <summary>
    ''' Checks ComQueue as a fixed ring of 500 slots. A command that finds its slot still filled is
    ''' not written over it, and ResetComQueue blanks every slot and rewinds the write pointer.
    ''' </summary>
    <Fact>
    Public Sub ComQueueKeepsItsOrderWrapsAtFiveHundredAndResets()
        ' Every test calls Start first. It shows the main form only on its first call, so later
        ' calls reuse the started program and its module state.
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              RS232Remotes.ResetComQueue()
                              RS232Remotes.FillComQueue("A", 50)
                              ' An empty command is not queued: the write pointer stays at 1, as
                              ' checked two lines down.
                              RS232Remotes.FillComQueue("")
                              Assert.Equal("A", RS232Remotes.ComQueue(0))
                              Assert.Equal(50, RS232Remotes.ComDelay(0))
                              Assert.Equal(1, RS232Remotes.ComQueueWritePointer)
                              ' Worked trace: with the pointer at 1, C1 to C499 fill slots 1 to
                              ' 499 and the pointer wraps to 0. C500 then meets "A" still in slot
                              ' 0 and does not replace it, so slot 0 keeps "A" and the pointer
                              ' stays 0.
                              For i = 1 To 500
                                  RS232Remotes.FillComQueue("C" & i)
                              Next
                              Assert.Equal("C499", RS232Remotes.ComQueue(499))
                              Assert.Equal("A", RS232Remotes.ComQueue(0))
                              Assert.Equal(0, RS232Remotes.ComQueueWritePointer)
                              ' Blanking slot 0 by hand frees it, so the next fill lands there.
                              ' That shows the filled-slot rule is the only thing that held C500
                              ' back.
                              RS232Remotes.ComQueue(0) = ""
                              RS232Remotes.FillComQueue("B")
                              Assert.Equal("B", RS232Remotes.ComQueue(0))
                              RS232Remotes.ResetComQueue()
                              Assert.Empty(Queued())
                              Assert.Equal(0, RS232Remotes.ComQueueWritePointer)
                          End Sub)
    End Sub

    ''' <summary>
    ''' Without an open port, a tick leaves the queued "X" in place and the read pointer at 0. With
    ''' ComModeVar 3, the same tick dispatches whatever sits in TR3ReceiveBuffer.
    ''' </summary>
    <Fact>
    Public Sub Com1TimerTickSendsNothingWithoutPortAndDispatchesTR3Replies()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              RS232Remotes.ResetComQueue()
                              RS232Remotes.FillComQueue("X")
                              ' The handler is called directly with a Nothing sender, so it must
                              ' not depend on its sender or on the timer running.
                              Teatro.Main.Com1TimerTick(Nothing, EventArgs.Empty)
                              Assert.Equal({"X"}, Queued())
                              Assert.Equal(0, RS232Remotes.ComQueueReadPointer)
                              Try
                                  RS232Remotes.ComModeVar = 3
                                  RS232Remotes.TR3ReceiveBuffer.AddRange(New Byte() {7, 252, 255, 0, 0})
                                  Teatro.Main.Com1TimerTick(Nothing, EventArgs.Empty)
                                  Assert.True(RS232Remotes.TR3Detected)
                                  ' The tick both set TR3Detected and drained the buffer; bytes
                                  ' left here would be read again by the next dispatch.
                                  Assert.Empty(RS232Remotes.TR3ReceiveBuffer)
                                  ' Backdating the stamp by 5000 ticks makes the next tick treat
                                  ' the remote as gone and clear TR3Detected. So
                                  ' TR3DetectedTimeout is compared against
                                  ' My.Computer.Clock.TickCount.
                                  RS232Remotes.TR3DetectedTimeout = My.Computer.Clock.TickCount - 5000
                                  Teatro.Main.Com1TimerTick(Nothing, EventArgs.Empty)
                                  Assert.False(RS232Remotes.TR3Detected)
                              Finally
                                  ' Runs even when an assert fails, because all tests share the
                                  ' one program thread and its module state.
                                  RS232Remotes.Close_TR_Remote()
                              End Try
                          End Sub)
    End Sub

    ''' <summary>
    ''' The first dispatch sets the firmware to "2.5" but leaves three of the nine bytes in the
    ''' buffer. The five bytes added next are dispatched together with them, which switches the
    ''' GTT70 to screen 2 and checks the 8-channel option without any message box.
    ''' </summary>
    <Fact>
    Public Sub TR3RepliesSetTheFirmwareAndTouchesRunTheMainscreenButtons()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              ' The active screen is saved so the Finally block can put it back
                              ' for later tests.
                              Dim screen = GTT70ADisplay.GTT70ActiveScreen
                              Try
                                  RS232Remotes.ComModeVar = 3
                                  GTT70ADisplay.GTT70ActiveScreen = 1
                                  ' Dialogs is cleared so the Assert.Empty below sees only message
                                  ' boxes raised by these two dispatches.
                                  ProgramThread.Dialogs.Clear()
                                  RS232Remotes.TR3ReceiveBuffer.AddRange(New Byte() {252, 0, 0, 2, 2, 5, 252, &H87, 0})
                                  RS232Remotes.TR3_ComDispatcher()
                                  Assert.Equal("2.5", GTT70ADisplay.Current_TR3_Firmware)
                                  ' Three bytes remain after the first call, so a dispatch does
                                  ' not have to empty the buffer.
                                  Assert.Equal(3, RS232Remotes.TR3ReceiveBuffer.Count)
                                  RS232Remotes.TR3ReceiveBuffer.AddRange(New Byte() {4, 1, 44, 1, 194})
                                  RS232Remotes.TR3_ComDispatcher()
                                  Assert.Equal(2, GTT70ADisplay.GTT70ActiveScreen)
                                  Assert.True(Prefs.rbtnGTT70A8Channels.Checked)
                                  Assert.Empty(ProgramThread.Dialogs)
                              Finally
                                  GTT70ADisplay.GTT70ActiveScreen = screen
                                  ' The touch checked the 8-channel option, so 32 channels is
                                  ' checked again here.
                                  Prefs.rbtnGTT70A32Channels.Checked = True
                                  RS232Remotes.Close_TR_Remote()
                              End Try
                          End Sub)
    End Sub

    ''' <summary>
    ''' Channels 40 and 41 get three-second sounds and channel 40 is made active. The first three
    ''' Channelscreen_1_Functions calls leave preview player 0 paused. The next four leave player 0
    ''' playing channel 41's file, so the step away while paused moves to the next channel's sound.
    ''' </summary>
    <Fact>
    Public Sub TR3PreviewLeftWhilePausedPlaysTheNextChannelsSound()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim second = Wav("tr3 preview b", 3000)
                              Try
                                  ' The preview channel is set up before any sound is loaded or
                                  ' any screen function drives player 0.
                                  Teatro.Audio.Initialize_PreviewChannel()
                                  Teatro.Audio.LoadSound(40, Wav("tr3 preview a", 3000))
                                  Teatro.Audio.LoadSound(41, second)
                                  GTT70ADisplay.GTT70ActiveChannel = 40
                                  GTT70ADisplay.Channelscreen_1_Functions(4)
                                  GTT70ADisplay.Channelscreen_1_Functions(10)
                                  GTT70ADisplay.Channelscreen_1_Functions(11)
                                  ' Index 0 here is the preview player, not channel 40.
                                  Assert.True(Teatro.FENNEVIA.ADJS_ChannelIsPaused(0))
                                  GTT70ADisplay.Channelscreen_1_Functions(4)
                                  GTT70ADisplay.Channelscreen_1_Functions(2)
                                  GTT70ADisplay.Channelscreen_1_Functions(4)
                                  GTT70ADisplay.Channelscreen_1_Functions(10)
                                  Assert.True(Teatro.FENNEVIA.ADJS_ChannelIsPlaying(0))
                                  ' Comparing the loaded file name proves player 0 switched
                                  ' sounds, not just resumed the first one.
                                  Assert.Equal(second, Buffer.LoadedSoundFile(0))
                              Finally
                                  ' Stops the preview, leaves preview mode and reselects channel
                                  ' 1, so the next test starts from the selection the program
                                  ' starts with.
                                  Teatro.FENNEVIA.ADJS_StopSound(0)
                                  GTT70ADisplay.GTT70PreviewMode = False
                                  Teatro.Main.SelectChannel(1)
                                  RS232Remotes.ResetComQueue()
                              End Try
                          End Sub)
    End Sub

    ''' <summary>
    ''' Key value 21 through the TR-1 dispatcher switches the EA9710 display from screen 1 to 3. The
    ''' pair (109, 1) through the TR-2 dispatcher does the same for the EA408 display.
    ''' </summary>
    <Fact>
    Public Sub TR1AndTR2KeysRunTheirConsoleActions()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              EA9710Display.EA9710ActiveScreen = 1
                              RS232Remotes.ComValue1 = 21
                              RS232Remotes.TR1_ComDispatcher()
                              Assert.Equal(3, EA9710Display.EA9710ActiveScreen)
                              EA408Display.EA408ActiveScreen = 1
                              RS232Remotes.TR2_ComDispatcher(109, 1)
                              Assert.Equal(3, EA408Display.EA408ActiveScreen)
                              ' Switching screens can queue display output, so the queue and both
                              ' screens are reset for the tests that follow.
                              RS232Remotes.ResetComQueue()
                              EA9710Display.EA9710ActiveScreen = 1
                              EA408Display.EA408ActiveScreen = 1
                          End Sub)
    End Sub

    ''' <summary>
    ''' With channel 1 set to auto and channel 2 to restart, the options screen queues ESC "I" right
    ''' before ESC "O4,2". That is the same inverse command the TD-1 draw uses, so the restart mark
    ''' under an auto channel is highlighted.
    ''' </summary>
    <Fact>
    Public Sub TR2OptionsScreenHighlightsARestartBelowAChannelWithAuto()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              ' The four flags are saved in order so the Finally block can restore
                              ' each one by index.
                              Dim kept = {FENNEVIA.ADJS_SoundIsLoaded(1), FENNEVIA.ADJS_SoundIsLoaded(2), Buffer.Auto(1), Buffer.Restart(2)}
                              Try
                                  FENNEVIA.ADJS_SoundIsLoaded(1) = True
                                  FENNEVIA.ADJS_SoundIsLoaded(2) = True
                                  Buffer.Auto(1) = True
                                  Buffer.Restart(2) = True
                                  EA408Display.EA408SoundOptionsScreen()
                                  Dim q = Queued()
                                  ' If ESC "O4,2" were never queued, IndexOf would give -1 and
                                  ' q(-2) would throw, so the test still fails rather than
                                  ' passing.
                                  Assert.Equal(RS232Remotes.ESC & "I", q(q.IndexOf(RS232Remotes.ESC & "O4,2") - 1))
                              Finally
                                  FENNEVIA.ADJS_SoundIsLoaded(1) = kept(0)
                                  FENNEVIA.ADJS_SoundIsLoaded(2) = kept(1)
                                  Buffer.Auto(1) = kept(2)
                                  Buffer.Restart(2) = kept(3)
                                  EA408Display.EA408ActiveScreen = 1
                                  RS232Remotes.ResetComQueue()
                              End Try
                          End Sub)
    End Sub

    ''' <summary>
    ''' With every port list emptied, controller index 2 still gives ComModeVar 3, stays enabled and
    ''' shows no box. Index 0 gives ComModeVar 0, unchecks TR, stops Com1Timer and reports an error.
    ''' DM500 activation then unchecks TD-1 and reports a second error.
    ''' </summary>
    <Fact>
    Public Sub TRAndTD1WithoutTheirPortAreReportedAndSwitchedOff()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim p = Prefs
                              Dim controller = p.cmbTRController.SelectedIndex
                              ProgramThread.Dialogs.Clear()
                              Try
                                  ' Emptying the port combo boxes is how "no serial port present"
                                  ' is set up; nothing else here touches real ports.
                                  p.cmbTRComPort.Items.Clear()
                                  p.cmbDM500ComPort.Items.Clear()
                                  p.cmbTRController.SelectedIndex = 2
                                  p.chkTREnabled.Checked = True
                                  RS232Remotes.Activate_TR_Remote()
                                  Assert.Equal(3, RS232Remotes.ComModeVar)
                                  Assert.True(p.chkTREnabled.Checked)
                                  Assert.Empty(ProgramThread.Dialogs)
                                  ' Closed before the second activation so index 0 starts from a
                                  ' closed remote rather than from the TR-3 mode.
                                  RS232Remotes.Close_TR_Remote()

                                  p.cmbTRController.SelectedIndex = 0
                                  RS232Remotes.Activate_TR_Remote()
                                  Assert.Equal(0, RS232Remotes.ComModeVar)
                                  Assert.False(p.chkTREnabled.Checked)
                                  Assert.False(Form.Com1Timer.Enabled)

                                  p.chkDM500Enabled.Checked = True
                                  DM500.DM500_Activation(True)
                                  Assert.False(p.chkDM500Enabled.Checked)

                                  Assert.Equal(2, ProgramThread.Dialogs.Count)
                                  ' Each Dialogs entry begins with the box's caption, so
                                  ' StartsWith checks the caption and the text's first words.
                                  Assert.StartsWith("TR-1 Remote: COM Port Error!", ProgramThread.Dialogs(0))
                                  Assert.StartsWith("TD-1 Display: COM Port Error!", ProgramThread.Dialogs(1))
                              Finally
                                  p.cmbTRController.SelectedIndex = controller
                                  RS232Remotes.Close_TR_Remote()
                                  ' Runs again after the port combo boxes were emptied, so later
                                  ' tests do not inherit the empty lists.
                                  DM500.GetSerialPortNames()
                              End Try
                          End Sub)
    End Sub

    ''' <summary>
    ''' With the J.L.Cooper port list empty, activation unchecks the option and leaves COMPort2
    ''' closed. It shows exactly one box, whose text names the combo box cmbJLCComPort.
    ''' </summary>
    <Fact>
    Public Sub JLCooperRemoteWithoutItsPortIsReportedAndSwitchedOff()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim p = Prefs
                              ProgramThread.Dialogs.Clear()
                              Try
                                  p.cmbJLCComPort.Items.Clear()
                                  p.chkJLCEnabled.Checked = True
                                  JLCRemotes.JLC_Activation(True)
                                  Assert.False(p.chkJLCEnabled.Checked)
                                  Assert.False(Form.COMPort2.IsOpen)
                                  Assert.Contains("cmbJLCComPort", Assert.Single(ProgramThread.Dialogs))
                              Finally
                                  DM500.GetSerialPortNames()
                              End Try
                          End Sub)
    End Sub

    ''' <summary>
    ''' In artist-only mode, a sound file whose name starts with a hyphen must still load fully.
    ''' RangeEnd(3) equal to the 1000 passed to Wav shows the load reached its end.
    ''' </summary>
    <Fact>
    Public Sub JLCooperArtistOnlyNameOfASoundWithALeadingHyphenDoesNotStopItsLoad()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim p = Prefs
                              Dim mode = JLCRemotes.JLC_SystemMode
                              Try
                                  p.chkJLCEnabled.Checked = True
                                  p.chkJLCArtistnameOnly.Checked = True
                                  JLCRemotes.JLC_SystemMode = 1
                                  JLCRemotes.JLC_ChannelOffset = 0
                                  Dim sound = Wav("-Intro", 1000)
                                  ' Entry 0 of channel 3's file list and its online flag are
                                  ' filled in as a loaded list would be, before LoadSound runs.
                                  Buffer.ChannelFileList_FilePath(3, 0) = sound
                                  Buffer.ChannelFileList_FileIsOnline(3, 0) = True
                                  Audio.LoadSound(3, sound)
                                  Assert.Equal(1000, Buffer.RangeEnd(3))
                              Finally
                                  JLCRemotes.JLC_SystemMode = mode
                                  p.chkJLCArtistnameOnly.Checked = False
                                  p.chkJLCEnabled.Checked = False
                                  ' The sound is closed only if it loaded, then the flag and
                                  ' channel 3's buffers are reset for later tests.
                                  If FENNEVIA.ADJS_SoundIsLoaded(3) Then FENNEVIA.ADJS_CloseSound(3)
                                  FENNEVIA.ADJS_SoundIsLoaded(3) = False
                                  Buffer.Reset_SingleChannel(3, 3)
                              End Try
                          End Sub)
    End Sub

    <Fact>
    Public Sub TD1DrawsTheSoundNameWithItsProgressInverted()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim p = Prefs
                              Try
                                  p.chkDM500Enabled.Checked = True
                                  p.optDM500Size_2.Checked = True
                                  DM500.DM500Pageoffset = 0
                                  DM500.DM500_Set_Display_Style()
                                  ' The queue is cleared after the style setup, so Queued()(0) is
                                  ' the draw's own first command.
                                  RS232Remotes.ResetComQueue()
                                  DM500.DM500ActiveChannel = 1
                                  DM500.DM500_Draw_SoundName("Bell", 2, 5)
                                  Dim esc = RS232Remotes.ESC
                                  Assert.Equal(esc & "O1,2" & esc & "I02:Be" & esc & "N", Queued()(0))
                                  Assert.StartsWith(esc & "O6,2ll ", Queued()(1))
                                  RS232Remotes.ResetComQueue()
                                  ' Channel 65 queues nothing, and neither does a draw while TD-1
                                  ' is disabled. The single Assert.Empty covers both calls because
                                  ' the queue was cleared just before them.
                                  DM500.DM500_Draw_SoundName("Bell", 65, 0)
                                  p.chkDM500Enabled.Checked = False
                                  DM500.DM500_Draw_SoundName("Bell", 2, 0)
                                  Assert.Empty(Queued())
                              Finally
                                  p.chkDM500Enabled.Checked = False
                                  ' The empty name is drawn while TD-1 is off, so it queues
                                  ' nothing.
                                  DM500.DM500_Draw_SoundName("", 2, 0)
                              End Try
                          End Sub)
    End Sub

    ''' <summary>
    ''' Through the XKeys 128 handler, key 41 opens TD-1 screen 11 and keys 48 then 55 rename the
    ''' selected preset to "Qreset 1", returning to screen 1. Key 33 opens screen 6 and key 62
    ''' cancels back to screen 1.
    ''' </summary>
    <Fact>
    Public Sub TD1KeysRenameThePresetAndCancelReturnsToTheSoundList()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              Dim p = Prefs
                              Dim list = Form.lstPresets
                              Dim index = list.SelectedIndex
                              ' The selected name is kept so the Finally block can undo the rename
                              ' in both places.
                              Dim name = list.Items(index).ToString()
                              Try
                                  p.chkDM500Enabled.Checked = True
                                  DM500.DM500ActiveScreen = 1
                                  XKeys.XKeys_128_FunctionKeysPressed(41)
                                  Assert.Equal(11, DM500.DM500ActiveScreen)
                                  XKeys.XKeys_128_FunctionKeysPressed(48)
                                  XKeys.XKeys_128_FunctionKeysPressed(55)
                                  Assert.Equal("Qreset 1", list.Items(index).ToString())
                                  ' Presets.Preset counts from 1 while the list box counts from 0,
                                  ' hence index + 1 for the same preset.
                                  Assert.Equal("Qreset 1", Presets.Preset(index + 1).Name)
                                  Assert.Equal(1, DM500.DM500ActiveScreen)
                                  XKeys.XKeys_128_FunctionKeysPressed(33)
                                  Assert.Equal(6, DM500.DM500ActiveScreen)
                                  XKeys.XKeys_128_FunctionKeysPressed(62)
                                  Assert.Equal(1, DM500.DM500ActiveScreen)
                              Finally
                                  Presets.Preset(index + 1).Name = name
                                  list.Items(index) = name
                                  p.chkDM500Enabled.Checked = False
                                  RS232Remotes.ResetComQueue()
                              End Try
                          End Sub)
    End Sub

    ''' <summary>
    ''' The test runner starts no exe in the tests' domain, so Assembly.GetEntryAssembly() is null,
    ''' while GALLARIA's IniFile names its settings folder after the entry assembly as in every
    ''' program. Running an empty exe's Main once makes it the entry assembly, as a program start does.
    ''' </summary>
    Private Shared Sub SetEntryAssembly()
        ' Once an entry assembly exists it stays for the domain, so the exe is built and run at
        ' most once per test run.
        If Reflection.Assembly.GetEntryAssembly() IsNot Nothing Then Return
        ' The folder name is fixed, so each run writes the same exe path again.
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "teatro-entry")).FullName
        ' Save access is what lets builder.Save write the module to disk so ExecuteAssembly can
        ' load it from a file.
        Dim builder = AppDomain.CurrentDomain.DefineDynamicAssembly(New Reflection.AssemblyName("TeatroEntry"), Reflection.Emit.AssemblyBuilderAccess.Save, folder)
        Dim entry = builder.DefineDynamicModule("TeatroEntry", "TeatroEntry.exe").DefineType("Entry")
        Dim main = entry.DefineMethod("Main", Reflection.MethodAttributes.Public Or Reflection.MethodAttributes.Static, GetType(Integer), Type.EmptyTypes)
        Dim il = main.GetILGenerator()
        ' Main only pushes 0 and returns it, so running it has no effect besides becoming the
        ' entry assembly.
        il.Emit(Reflection.Emit.OpCodes.Ldc_I4_0)
        il.Emit(Reflection.Emit.OpCodes.Ret)
        ' CreateType and SetEntryPoint both come before Save; saving without an entry point would
        ' not produce a runnable exe.
        entry.CreateType()
        builder.SetEntryPoint(main)
        builder.Save("TeatroEntry.exe")
        ' ExecuteAssembly runs Main in this domain and returns its 0 at once.
        AppDomain.CurrentDomain.ExecuteAssembly(Path.Combine(folder, "TeatroEntry.exe"))
    End Sub

    ''' <summary>
    ''' A device named TR-4 is added to GALLARIA's USB_HID list before activation, so the keyboard
    ''' is found online with no box. A queued report selects channel 5, and unplugging it produces
    ''' the loss message and unchecks TR-4 mode.
    ''' </summary>
    <Fact>
    Public Sub TR4KeyboardKeysRunTheirActionsAndItsLossIsReported()
        ProgramThread.Start()
        ProgramThread.Run(Sub()
                              ' Must run before anything here reads GALLARIA settings.
                              SetEntryAssembly()
                              Dim p = Prefs
                              ProgramThread.Dialogs.Clear()
                              Try
                                  GALLARIA.USB_HID.AddDevice("TR-4", &H53A, &HB0A, 65530)
                                  p.chkTR4Mode.Checked = True
                                  PrehKey.Activate_Preh_Keyboard()
                                  Assert.True(PrehKey.TR4_Online)
                                  Assert.Empty(ProgramThread.Dialogs)
                                  GALLARIA.USB_HID.QueueReport("TR-4", New Byte() {&H82, 5, &H92})
                                  ' Pumping lets the program's timers and posted messages on this
                                  ' thread handle the report; without it SelectedChannel would not
                                  ' change yet.
                                  ProgramThread.Pump(200)
                                  Assert.Equal(5S, Teatro.Main.SelectedChannel)
                                  GALLARIA.USB_HID.Unplug("TR-4")
                                  ' The loss is noticed by the program's own polling, hence the
                                  ' longer pump before the message box is checked.
                                  ProgramThread.Pump(500)
                                  Assert.StartsWith("Remote Control Error: No TR-4 Remote Controller detected!", Assert.Single(ProgramThread.Dialogs))
                                  Assert.False(p.chkTR4Mode.Checked)
                              Finally
                                  ' Deactivates the keyboard, unchecks TR-4 mode and reselects
                                  ' channel 1, since the report changed the shared selection.
                                  PrehKey.Deactivate_Preh_Keyboard()
                                  p.chkTR4Mode.Checked = False
                                  Teatro.Main.SelectChannel(1)
                              End Try
                          End Sub)
    End Sub

End Class
