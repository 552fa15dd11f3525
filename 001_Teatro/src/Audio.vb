''' <summary>
''' Drives the audio engine control on MainForm for a set of numbered playback channels plus channel
''' 0, which the preview routines use. Initialize_AudioSystem picks the ASIO, WDM or WASAPI driver
''' and falls back to WDM when needed, then builds the output device lists and resets the
''' per-channel state arrays. Playback runs through the *_Chain procedures: LoadSound fills a
''' channel, PlaySound_Chain toggles play, pause, restart or stop, and StopSound_Chain hands over to
''' EndOfSound_Chain, which can advance to the next or a random soundlist entry. Per-channel
''' settings live in Preset_TempBuffer, and the Set* procedures copy each change to the engine, the
''' touchscreen and the attached DM500 and TR displays. The flags DontJumpOnStop and
''' RandomPlayEnabled are shared between the play, stop and end-of-sound paths, so the order in
''' which they are set matters.
''' </summary>
Module Audio

    ''' <summary>
    ''' Win32 winmm call that returns the number of waveform output devices; SoundCardInstalled
    ''' treats any nonzero count as a usable card.
    ''' </summary>
    Public Declare Auto Function waveOutGetNumDevs Lib "winmm.dll" () As Integer

    ''' <summary>
    ''' Graphic bar handles for the left and right VU meter of each channel, indexed by channel
    ''' number. CreateVUSurfaces fills 1 to 64, and the end-of-sound and panic paths set them back
    ''' to 0.
    ''' </summary>
    Public hWnd_VuMeterLeft(64) As IntPtr
    Public hWnd_VuMeterRight(64) As IntPtr

    Public RMS_Scale As Boolean = True

    Public PreviewSoundDeviceASIO As String = ""
    Public PreviewSoundDeviceWDM As String = ""
    Public PreviewSoundDeviceWASAPI As String = ""
    ''' <summary>
    ''' Preview channel level in dB, applied to channel 0 by PlaySound_Chain and Preview_Play. Kept
    ''' between -100, shown as "inf.", and 0 by Inc_Dec_PreviewVolume.
    ''' </summary>
    Public PreviewVolume As Single = 0

    ''' <summary>
    ''' Output latency of the active driver in milliseconds: copied from the ASIO or WASAPI latency
    ''' query, and forced to 0 for WDM.
    ''' </summary>
    Public AudioDeviceLatencyMSec As Integer = 0

    Public DefaultChannelVolume As Single = 0

    ''' <summary>
    ''' When True, EndOfSound_Chain skips the automatic jump to the next soundlist entry.
    ''' PlaySound_Chain clears it, while LoadSoundBasedOnIndex and the stop paths set it so that a
    ''' manual stop or reload does not advance the list.
    ''' </summary>
    Public DontJumpOnStop As Boolean = False

    Public LoadDelayTime As Integer = 250
    ''' <summary>
    ''' Selects between loading a newly selected soundlist entry right away and deferring the load
    ''' to SoundListTimer in JumpToNext_Chain and JumpToPrevious_Chain.
    ''' </summary>
    Public UseLoadDelay As Boolean = True

    ''' <summary>
    ''' Passed as the clear_buffer argument on every user-initiated stop. When False,
    ''' StopSound_Chain runs EndOfSound_Chain after stopping.
    ''' </summary>
    Public ClickFix As Boolean = False

    ''' <summary>
    ''' Armed by PlayButtonPressed when random soundlist playback is on and cleared by every
    ''' StopSound_Chain, so only a sound that ends by itself lets EndOfSound_Chain pick a random
    ''' next entry.
    ''' </summary>
    Public RandomPlayEnabled As Boolean = False
    ''' <summary>
    ''' Indexed by play group number. Initialize_AudioSystem clears 1 to 32.
    ''' </summary>
    Public PlayGroupIsInPlay(32) As Boolean
    ''' <summary>
    ''' Reset to a single element holding the current pathlist index each time random playback is
    ''' armed on a play press.
    ''' </summary>
    Public UsedRandomNumbers() As Integer

    ''' <summary>
    ''' Logs the check, then reports whether the Win32 wave-out API sees at least one output device.
    ''' </summary>
    Public Function SoundCardInstalled() As Boolean
        Dim ret As Boolean
        SystemMessages.AddSystemMessage("Checking if audio card is installed...", "System")
        ret = False
        If waveOutGetNumDevs() <> 0 Then ret = True
        Return ret
    End Function

    ''' <summary>
    ''' Language choice is binary: any UILanguage other than "english" gets the German text.
    ''' </summary>
    Public Sub NoOutputDeviceWarning()
        If UILanguage = "english" Then
            MessageBox.Show("No Audio Device detected on this PC!" & ControlChars.CrLf & "Teatro can not run!", "Audio Engine Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Kein Audiogerät auf diesem PC gefunden!" & ControlChars.CrLf & "Teatro kann nicht gestartet werden!", "Audio Engine Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Initialisiert die Audio Engine
    ''' </summary>
    Public Sub Initialize_AudioSystem()
        ' Holds the "ready" text of whichever engine finished setup, shown in the status bar only
        ' if InitSoundSystem later succeeds. The procedure configures the engine, chooses a driver
        ' by ADJS_AudioEngine, opens the sound system and then resets all per-channel state, and
        ' it may restart at Init_OtherEngine after a WASAPI fallback.
        Dim audiostatusmessage As String = ""

        'Audio Settings
        Dim chan As Short


        'Initialize Audio Parameters
        MainForm.ADJS.CheckOutputDevicesLatency = False
        ' Turns off the automatic equalizer and every built-in fader stage so that fades are
        ' driven only by the per-channel fade settings applied elsewhere.
        MainForm.ADJS.EnableAutoEqualiz = False
        MainForm.ADJS.EnableMixingFeatures = True
        MainForm.ADJS.EnableSpeakers = True
        MainForm.ADJS.Fader.FadeInDelayFromMixStart = 0
        MainForm.ADJS.Fader.FadeInEnabled = False
        MainForm.ADJS.Fader.FadeInLength = 0
        MainForm.ADJS.Fader.FadeInSeekPos = 0
        MainForm.ADJS.Fader.FadeOutDelayFromMixStart = 0
        MainForm.ADJS.Fader.FadeOutEnabled = False
        MainForm.ADJS.Fader.FadeOutLength = 0
        MainForm.ADJS.Fader.FadeOutMode = 0
        MainForm.ADJS.Fader.FadeStartFromEnd = 0

        'Try Initializing Audio
        If ADJS_AudioEngine = "ASIO" Then
            ' ASIO path. After InitDriversType the device count decides between the fallback to
            ' WDM and the full ASIO setup chain.
            SystemMessages.AddSystemMessage("Initializing ASIO Audio System...", "System")
            MainForm.stbStatus.Text = "Initialising ASIO Audio..."
            MainForm.ADJS.InitDriversType(1) 'ASIO
            ' With no ASIO device the engine is reset and the mode becomes "WDM". There is no GoTo
            ' here because the WDM block directly below then runs in the same pass.
            If GetNumberOfSoundDevices() = 0 Then
                If UILanguage = "english" Then
                    MessageBox.Show("No ASIO Device detected on this machine!" & ControlChars.CrLf & "Teatro will switch to DirectSound mode...", "Sound Device Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Kein ASIO Gerät gefunden!" & ControlChars.CrLf & "Teatro schaltet auf den DirectSound Modus...", "Sound Device Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                MainForm.ADJS.ResetEngine()
                ADJS_AudioEngine = "WDM"
                ' The fallback is written back to the user's registry settings, so the next start
                ' goes straight to WDM instead of failing again.
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "AudioEngine", "WDM")
                Preferences.rbtnDirectSoundDriver.Checked = True
                ' The Preferences radio button and the sound device settings are reread so the UI
                ' matches the new engine before the WDM lists are built.
                ReadSettings_SoundDevice()
            Else
                ' The order matters: device names and channels must exist before the channel pair
                ' names are built, and those names feed the preferences grid, the main output list
                ' and the routing in the channel loop below.
                InitASIODevices()
                GetSoundDeviceNames()
                GetAsioDeviceChannels()
                GetAsioDeviceChannelNames()
                CreateASIOChannelPairNames()
                GetAsioDeviceToChannelRelations()
                FillPreferencesGridWithASIOChannelPairNames()
                FillMainOutputListASIO()
                ASIODeviceGetLatency()
                ' ASIO latency is read here, before InitSoundSystem. The WASAPI latency is read
                ' only after its devices are started further down.
                AudioDeviceLatencyMSec = ZENNENO_DeviceLatencyInMSec
                audiostatusmessage = "ASIO Audio Engine ready..."
            End If
        End If
' Re-entry point used after a WASAPI failure, both before and after InitSoundSystem, so that WDM
' initialisation and the sound system start run again from here.
Init_OtherEngine:
        If ADJS_AudioEngine = "WDM" Then
            SystemMessages.AddSystemMessage("Initializing WDM Audio System...", "System")
            MainForm.stbStatus.Text = "Initialising WDM Audio..."
            MainForm.ADJS.InitDriversType(0) 'WDM
            GetWDMDeviceNames()
            FillPreferencesGridWithWDMChannelNames()
            FillMainOutputListWDM()
            audiostatusmessage = "DirectSound Audio Engine ready..."
        End If
        If ADJS_AudioEngine = "WASAPI" Then
            SystemMessages.AddSystemMessage("Initializing WASAPI Audio System...", "System")
            MainForm.stbStatus.Text = "Initialising WASAPI Audio..."
            ' InitDriversType returns an error code here. Only the library-missing result triggers
            ' the fallback, and any other code continues with WASAPI setup.
            Dim init As AudioDjStudio.enumErrorCodes = MainForm.ADJS.InitDriversType(4) 'WASAPI

            If init = -155 Then 'WASAPI library not found
                If UILanguage = "english" Then
                    MessageBox.Show("WASAPI drivers are not available on this system!" & ControlChars.CrLf & "Teatro will switch to DirectSound mode...", "Sound Device Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("WASAPI Treiber stehen auf diesem System nicht zur Verfügung!" & ControlChars.CrLf & "Teatro schaltet auf den DirectSound Modus...", "Sound Device Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                MainForm.ADJS.ResetEngine()
                ADJS_AudioEngine = "WDM"
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "AudioEngine", "WDM")
                Preferences.rbtnDirectSoundDriver.Checked = True
                ReadSettings_SoundDevice()
                ' Jumps back to re-run the WDM block with the new "WDM" mode. The WASAPI block
                ' below it is then skipped because the mode string no longer matches.
                GoTo Init_OtherEngine
            End If

            GetWASAPIDeviceNames()
            FillPreferencesGridWithWASAPIChannelNames()
            FillMainOutputListWASAPI()
            audiostatusmessage = "WASAPI Audio Engine ready..."
        End If

        ' Requests ADJS_AudioChannels + 1 streams so that channel 0 (preview) sits beside channels
        ' 1 to ADJS_AudioChannels. Success requires the engine to return exactly that count; with
        ' 32 channels it must report 33, and any other value is treated as a failed start.
        If MainForm.ADJS.InitSoundSystem(ADJS_AudioChannels + 1, 0, 0, 0, 0) = ADJS_AudioChannels + 1 Then
            ADJS_AudioEnabled = True
            MainForm.ADJS.SetAutomaticBPM(False)
            ' Sample rate, smoothing ramp and seek smoothing are applied only after the sound
            ' system exists, since they target its channels.
            ADJS_Set_Samplerate(0, ADJS_AudioChannels)
            ADJS_SetSmoothingTimeLength(ADJS_RampUpTime)
            ADJS_SetSmoothingTimeOnSeekOps(0)

            ' A single hidden volume curve designer window is created and its id kept in
            ' ADJS_VolumeDesignerUniqueID for later volume automation.
            ADJS_VolumeDesignerUniqueID = MainForm.ADJS.VolumeAutomation.CurveDesigner.Create(MainForm.Handle, 0, 0, 0, 0)
            MainForm.ADJS.VolumeAutomation.CurveDesigner.Show(ADJS_VolumeDesignerUniqueID, False)

            ' Under ASIO every playback channel starts on the first channel pair. Under WDM
            ' hardware mixing is enabled per channel, and WASAPI needs neither.
            For chan = 1 To ADJS_AudioChannels
                If ADJS_AudioEngine = "ASIO" Then
                    ChangeOutputDevice(chan, ZENNENO_ChannelPairName(0), True)
                ElseIf ADJS_AudioEngine = "WDM" Then
                    WDMEnableHardwareMixing(chan)
                End If
            Next

            If ADJS_AudioEngine = "WDM" Then
                ' WDM uses the configured ROSWDM_BufferSize and reports zero latency.
                MainForm.ADJS.BufferLength = ROSWDM_BufferSize
                AudioDeviceLatencyMSec = 0
            End If

            If ADJS_AudioEngine = "WASAPI" Then
                ' WASAPI devices can only be started after InitSoundSystem. A failure here resets
                ' the whole engine and retries as WDM through Init_OtherEngine.
                If StartWASAPIDevices(ROSWASAPI_SoundDeviceCount, ROSWASAPI_BufferSize) Then
                    WASAPIDeviceGetLatency()
                    AudioDeviceLatencyMSec = ROSWASAPI_DeviceLatencyInMSec
                Else 'error while starting wasapi devices - switch to wdm
                    If UILanguage = "english" Then
                        MessageBox.Show("The WASAPI device could not be started!" & ControlChars.CrLf & "Will try DirectSound now...", "Device failure", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Das WASAPI Gerät konnte nicht gestartet werden!" & ControlChars.CrLf & "Versuche auf DirectSound umzuschalten...", "Gerätefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                    MainForm.ADJS.ResetEngine()
                    ADJS_AudioEngine = "WDM"
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "AudioEngine", "WDM")
                    Preferences.rbtnDirectSoundDriver.Checked = True
                    ReadSettings_SoundDevice()
                    GoTo Init_OtherEngine
                End If
            End If

            ' Clears the load, fade, VST and EQ state for indexes 0 to 64 (preview plus 64
            ' channels), so nothing from a previous engine run survives a re-initialisation.
            For chan = 0 To 64
                ADJS_SoundIsLoaded(chan) = False
                ADJS_ChannelIsFadingIn(chan) = False
                ADJS_ChannelIsFadingOut(chan) = False
                ADJS_StopChannelAfterFade(chan) = False
                VST_ID_FX1(chan) = 0
                VST_ID_FX2(chan) = 0
                ADJS_EQLoadedInChannel(chan) = False

                ' The rear/center speaker swap is applied per channel only when the preference box
                ' is ticked at startup.
                If Preferences.chkSwapRearAndCenterSpeakers.Checked Then
                    ADJS_Swap_Rear_And_Center_Speakers(chan)
                End If
            Next

            'Set VST Editors to nothing
            For chan = 0 To 128
                ' Editor slots 0 to 128 are released regardless of how many channels are
                ' configured.
                VST_Editor(chan) = Nothing
                VST_EditorTop(chan) = 0
                VST_EditorTop(chan) = 0
            Next

            ' All 32 play groups start as not in play. Index 0 is not touched because group "-"
            ' never reaches this array.
            For chan = 1 To 32
                PlayGroupIsInPlay(chan) = False
            Next

            MainForm.stbStatus.Text = audiostatusmessage

        Else 'Audio Init failed!
            ' On failure, ADJS_AudioEnabled stays False and the engine's last error code is shown
            ' in the status bar.
            ADJS_AudioEnabled = False
            MainForm.stbStatus.Text = "Error while initialising the audio engine: " & CStr(MainForm.ADJS.LastError)
        End If

    End Sub

    ''' <summary>
    ''' legt anhand der Puffergröße die Updatezeit der Pegelmesser fest
    ''' </summary>
    ''' <param name="buffersize"></param>
    Public Sub Set_WDMBufferUpdateTime(ByVal buffersize As Integer)
        ' Maps the WDM buffer size to a meter refresh interval: 75 gives 25, 150 gives 50. Sizes
        ' outside the two listed ranges, such as 120 or 500, all give 100.
        Select Case buffersize
            Case 50 To 100
                MainForm.ADJS.BufferUpdateTime = 25
            Case 150 To 200
                MainForm.ADJS.BufferUpdateTime = 50
            Case Else
                MainForm.ADJS.BufferUpdateTime = 100
        End Select
    End Sub

    ''' <summary>
    ''' Warns the user, deletes the stored ASIO, WDM and WASAPI device settings so the defaults are
    ''' used on the next start, then ends the program.
    ''' </summary>
    Public Sub ResetAudioDeviceUserConfiguration()
        If SplashScreen.Visible Then
            If UILanguage = "english" Then
                ' While the splash screen is showing, the message box is raised through
                ' SplashScreen.Invoke so it runs on the thread that owns the splash form.
                SplashScreen.Invoke(Sub()
                                        MessageBox.Show("There is a problem with your audio device configuration!" & ControlChars.CrLf & "Please restart Teatro to use the default configuration.", "Audio Device Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End Sub)
            Else
                SplashScreen.Invoke(Sub()
                                        MessageBox.Show("Es gibt ein Problem mit der Audiogeräte Konfiguration!" & ControlChars.CrLf & "Bitte starten Sie Teatro neu, um die Standard Konfiguration zu verwenden.", "Audiogerät Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End Sub)
            End If
        Else
            If UILanguage = "english" Then
                MessageBox.Show("There is a problem with your audio device configuration!" & ControlChars.CrLf & "Please restart Teatro to use the default configuration.", "Audio Device Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Es gibt ein Problem mit der Audiogeräte Konfiguration!" & ControlChars.CrLf & "Bitte starten Sie Teatro neu, um die Standard Konfiguration zu verwenden.", "Audiogerät Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
        ' All three engines' settings are removed, not just the active one, so that no stale
        ' configuration remains for any driver.
        RemoveASIOSettings()
        RemoveWDMSettings()
        RemoveWASAPISettings()
        ' ForceProgramEnd is set before ExitThread so that later code can tell this exit apart
        ' from a normal close. ExitThread ends the message loop of the calling thread.
        ForceProgramEnd = True
        Application.ExitThread()
    End Sub

    ''' <summary>
    ''' Überprüft ob der Song das Ende erreicht hat bzw. im Startpunkt steht
    ''' </summary>
    ''' <param name="channel"></param>
    ''' <returns></returns>
    Public Function SoundReachedSignalState(ByVal channel As Short) As Boolean
        ' The end-signal window comes from the Preferences spin box in seconds and is compared in
        ' milliseconds.
        Dim EndSignalTimeSec As Integer = Convert.ToInt32(Preferences.updEndSignalRange.Value)
        ' Example: with a 10 s window and a 120000 ms sound, the state is reached once the
        ' position passes 110000 ms, so 115000 returns True and 60000 returns False.
        If ADJS_GetSoundLengthMSec(channel) > EndSignalTimeSec * 1000 Then
            If ADJS_GetPlaybackPositionMSec(channel) > ADJS_GetSoundLengthMSec(channel) - EndSignalTimeSec * 1000 Then
                Return True
            Else
                Return False
            End If
        Else
            ' Sounds no longer than the window count as being in the signal state for their whole
            ' length.
            Return True
        End If
    End Function

    Public Sub SetMousePositionPlayback(ByVal channel As Short, ByVal mousex As Integer, ByVal column As Integer)

    End Sub

    ''' <summary>
    ''' Setzt den VU Meter Stil
    ''' </summary>
    ''' <param name="style"></param>
    Public Sub CreateVUSurfaces(ByVal style As Short)
        ' Only style 1 builds meters; style 2 and any other value leave the VU panel empty.
        SystemMessages.AddSystemMessage("Creating VU Surfaces...", "System")
        If style = 1 Then
            Dim chan As Short
            ' Each channel gets two bar controls stacked at the same label positions. The hidden
            ' labels then serve as host windows for the engine's own VU meter display.
            For chan = 1 To 64
                hWnd_VuMeterLeft(chan) = CreateVuMeter(chan, MainForm.lblVULeft, 0) 'vertical
                hWnd_VuMeterRight(chan) = CreateVuMeter(chan, MainForm.lblVURight, 0) 'vertical
                MainForm.ADJS.GraphicBarsManager.Show(hWnd_VuMeterLeft(chan), True)
                MainForm.ADJS.GraphicBarsManager.Show(hWnd_VuMeterRight(chan), True)
                ' Hiding the labels here, not once before the loop, has the same effect because it
                ' only repeats the same assignment.
                MainForm.lblVULeft.Visible = False
                MainForm.lblVURight.Visible = False
                ' DisplayVUMeter.Create is called twice per channel, once on each label handle,
                ' giving a left and a right target.
                MainForm.ADJS.DisplayVUMeter.Create(chan, MainForm.lblVULeft.Handle)
                MainForm.ADJS.DisplayVUMeter.Create(chan, MainForm.lblVURight.Handle)
            Next
        ElseIf style = 2 Then
        End If
    End Sub

    ''' <summary>
    ''' Creates one graphic bar on pnlVUPanel at the bounds of the given label, with a 0 to 100
    ''' range, and returns its handle for later SetValue and Show calls.
    ''' </summary>
    Public Function CreateVuMeter(ByVal channel As Short, ByVal ctrlPosition As Label, ByVal nOrientation As AudioDjStudio.enumGraphicBarOrientations) As IntPtr
        Dim hWnd As IntPtr
        ' The bar copies the label's Left, Top, Width and Height, so moving a label in the
        ' designer moves its meter.
        hWnd = MainForm.ADJS.GraphicBarsManager.Create(MainForm.pnlVUPanel.Handle, ctrlPosition.Left, ctrlPosition.Top, ctrlPosition.Width, ctrlPosition.Height)
        MainForm.ADJS.GraphicBarsManager.SetRange(hWnd, 0, 100)
        Dim GraphicalSettings As AudioDjStudio.GRAPHIC_BAR_SETTINGS
        GraphicalSettings = New AudioDjStudio.GRAPHIC_BAR_SETTINGS
        ' The current settings are fetched first and only the listed fields are changed, so every
        ' other field keeps the engine's default.
        MainForm.ADJS.GraphicBarsManager.GetGraphicalSettings(hWnd, GraphicalSettings)
        GraphicalSettings.bAutomaticDrop = True
        GraphicalSettings.nOrientation = 0 'vertical
        GraphicalSettings.bSmoothing = True
        GraphicalSettings.bAppearance3d = True
        GraphicalSettings.nShape = 0
        GraphicalSettings.colorStart = Color.MediumTurquoise
        GraphicalSettings.colorEnd = Color.OrangeRed
        GraphicalSettings.colorBackground = Color.FromArgb(64, 64, 64)
        MainForm.ADJS.GraphicBarsManager.SetGraphicalSettings(hWnd, GraphicalSettings)
        Return hWnd
    End Function

    ''' <summary>
    ''' Loads a file into a channel and rebuilds everything that depends on it: VST effects, output
    ''' routing, range, cue points, level bars, status and WAV info. A path containing "&gt;" is not
    ''' loaded as audio but marks the channel as empty. With based_on_index True it may also
    ''' auto-play and refresh the sound info list.
    ''' </summary>
    Public Sub LoadSound(ByVal channel As Short, ByVal filepath As String, Optional ByVal based_on_index As Boolean = False)
        'Stop and Clear the Channel
        If ADJS_SoundIsLoaded(channel) Then ADJS_CloseSound(channel)

        'Load the file
        If filepath.Contains(">") Then
            ' For a ">" entry the channel is marked as not loaded with "-" as its file name, and
            ' Preset_TempBuffer's default indexed flag is set True. SetPlayGroup and SetStopGroup
            ' check that flag to skip drawing a file name.
            ADJS_SoundIsLoaded(channel) = False
            Preset_TempBuffer.LoadedSoundFile(channel) = "-"
            Preset_TempBuffer(channel) = True
        Else
            ' The VST settings are copied to VST_Copybuffer before the effects are unloaded, so
            ' they can be re-applied to the new sound. Without the copy the unload would lose the
            ' parameters.
            Preset_TempBuffer(channel) = False
            Buffer_VST_Settings_Only(Preset_TempBuffer, channel, VST_Copybuffer, channel)
            UnloadAllVSTEffectsFromChannel(channel)
            ' ADJS_LoadSound returning 0 counts as success. The effects are reloaded only in that
            ' case, so a failed load leaves the channel without VST effects.
            If ADJS_LoadSound(channel, filepath) = 0 Then
                LoadAllVSTEffectsIntoChannel(VST_Copybuffer, channel)
                ADJS_SoundIsLoaded(channel) = True
            Else
                ADJS_SoundIsLoaded(channel) = False
            End If
            ' The path is recorded even when loading failed, so the displays and
            ' ReloadSoundAndContinuePlayback still see the requested file.
            Preset_TempBuffer.LoadedSoundFile(channel) = filepath
            ' Routing is reapplied after every load: ASIO re-selects the stored device, while the
            ' other engines only set surround routing when the channel reports more than two
            ' speakers.
            If ADJS_AudioEngine = "ASIO" Then
                ChangeOutputDevice(channel, Preset_TempBuffer.SoundDeviceName(channel), True)
            Else
                If ADJS_Get_Surround_Speakers_Count(channel) > 2 Then
                    ADJS_Set_Surround_Configuration(channel)
                    ADJS_Set_Surround_Speaker(channel, Preset_TempBuffer.SurroundSpeaker(channel))
                End If
            End If
        End If

        'Update Displays
        UpdateAllSoundNameDisplays(channel)
        ResetAllTimeDisplays(channel)
        UpdateAllLengthDisplays(channel)

        'Reset CuePoint
        SetRangeStart(channel, 0)
        ' The playback range is reset to the whole sound, from 0 to its length in ms, and all
        ' cue-in points go back to 0. For an unloaded channel the end value is whatever length the
        ' engine reports for it.
        SetRangeEnd(channel, ADJS_GetSoundLengthMSec(channel))
        SetCueIn(channel, 0)
        Set_CueIn(channel, 0)
        T3_Set_Cue(channel, 0)

        ' Automatic cue detection runs only for a sound that actually loaded and can then move the
        ' cue-in point set just above.
        If Preferences.chkAutoCueDetection.Checked Then
            If ADJS_SoundIsLoaded(channel) Then
                ADJS_FindCueInPoint(channel, True)
            End If
        End If

        ' Meters and the indicator are reset before the status is set, so a freshly loaded channel
        ' never shows levels from the previous sound.
        Reset_Level_Bars(channel)
        SetIndicatorNeutral(channel, False)

        ' The status becomes "Ready" for a loaded file, "-" for a ">" entry (which also clears the
        ' sound info list) and "Error" for a failed load.
        If ADJS_SoundIsLoaded(channel) Then
            Read_WAV_File_Info(filepath, channel)
            Set_Status(channel, "Ready")
        Else
            If filepath.Contains(">") Then
                Set_Status(channel, "-")
                MainForm.lvwSoundInfo.Items.Clear()
            Else
                Reset_WAV_File_Info(channel)
                Set_Status(channel, "Error")
            End If
        End If

        ' Only index-based loads may auto-play. EndOfSound_Chain passes False here and handles
        ' Auto itself after the load.
        If based_on_index Then
            If Preset_TempBuffer.Auto(channel) Then
                PlaySound_Chain(channel)
            End If
            ADJS_ReadSoundInfo(MainForm.lvwSoundInfo, channel)
        End If
    End Sub

    ''' <summary>
    ''' läd einen Sound anhand eines Indexes aus der Pfadliste
    ''' </summary>
    ''' <param name="channel"></param>
    ''' <param name="index"></param>
    Public Sub LoadSoundBasedOnIndex(ByVal channel As Short, ByVal index As Integer, ByVal upd_soundlist As Boolean, ByVal upd_hosted_list As Boolean, ByVal upd_t3_list As Boolean)
        ' DontJumpOnStop is raised before stopping, so the EndOfSound_Chain reached from
        ' StopSound_Chain does not jump to another entry while this one is being selected.
        DontJumpOnStop = True
        StopSound_Chain(channel, False)
        ' An empty path at the index ends the procedure after the channel has already been
        ' stopped, leaving the previous sound loaded but stopped.
        If Preset_TempBuffer.ChannelFileList_FilePath(channel, index) = "" Then Exit Sub
        If upd_soundlist Then
            If channel = SelectedChannel Then
                Select_Soundlist_Entry(index)
            End If
        End If
        If upd_t3_list Then
            T3_SelectSoundlistEntry(channel, index)
        End If
        If upd_hosted_list Then
            Select_Hosted_Soundlist_Entry(channel, index)
        End If
        ' PathlistIndex is stored before LoadSound, so later jumps and random picks start from
        ' this entry.
        Preset_TempBuffer.PathlistIndex(channel) = index
        LoadSound(channel, Preset_TempBuffer.ChannelFileList_FilePath(channel, index), True)
    End Sub

    ''' <summary>
    ''' Resolves outputname, which may be a display name or an internal device name, to the engine's
    ''' device name, applies it to the channel and stores it in Preset_TempBuffer.SoundDeviceName. A
    ''' name that matches nothing falls back to the first device.
    ''' </summary>
    Public Sub ChangeOutputDevice(ByVal channel As Short, ByVal outputname As String, ByVal stopped As Boolean)
        Dim success As Boolean = False
        Dim i As Integer

        If ADJS_AudioEngine = "ASIO" Then
            ' Display names map to channel pair names by shared index, so the
            ' ZENNENO_SoundDeviceDisplayName and ZENNENO_ChannelPairName arrays must stay
            ' parallel.
            For i = 0 To ZENNENO_ChannelPairName.Count - 1
                If outputname = ZENNENO_SoundDeviceDisplayName(i) Then
                    outputname = ZENNENO_ChannelPairName(i)
                    success = True
                    Exit For
                ElseIf outputname = ZENNENO_ChannelPairName(i) Then
                    success = True
                    Exit For
                End If
            Next
            ' Unknown ASIO names fall back to the first channel pair, the same default
            ' Initialize_AudioSystem uses.
            If Not success Then outputname = ZENNENO_ChannelPairName(0)
            ChangeASIOOutputDevice(channel, outputname, stopped)

            ' The stored name is always the resolved internal name, which ShowMainOutputDevice
            ' converts back to a display name for the list.
            Preset_TempBuffer.SoundDeviceName(channel) = outputname
        End If

        If ADJS_AudioEngine = "WDM" Then
            ' WDM matches a display name to its original device name by index, or accepts a name
            ' already equal to an ROSWDM_SoundDeviceName entry.
            For i = 0 To ROSWDM_SoundDeviceName.Count - 1
                If outputname = ROSWDM_SoundDeviceDisplayName(i) Then
                    outputname = ROSWDM_SoundDeviceOriginalName(i)
                    success = True
                    Exit For
                ElseIf outputname = ROSWDM_SoundDeviceName(i) Then
                    success = True
                    Exit For
                End If
            Next
            ' The WDM fallback takes the first entry of the main output list, which
            ' FillMainOutputListWDM filled with display names of visible devices.
            If Not success Then outputname = MainForm.lstOutputChannel.Items(0).ToString
            ChangeWDMOutputDevice(channel, outputname, stopped)

            Preset_TempBuffer.SoundDeviceName(channel) = outputname
        End If

        If ADJS_AudioEngine = "WASAPI" Then
            For i = 0 To ROSWASAPI_SoundDeviceName.Count - 1
                If outputname = ROSWASAPI_SoundDeviceDisplayName(i) Then
                    outputname = ROSWASAPI_SoundDeviceOriginalName(i)
                    success = True
                    Exit For
                ElseIf outputname = ROSWASAPI_SoundDeviceName(i) Then
                    success = True
                    Exit For
                End If
            Next
            ' WASAPI uses the same fallback to the first entry of the main output list as WDM.
            If Not success Then outputname = MainForm.lstOutputChannel.Items(0).ToString

            ChangeWASAPIOutputDevice(channel, outputname, stopped)

            Preset_TempBuffer.SoundDeviceName(channel) = outputname
        End If
    End Sub

    ''' <summary>
    ''' Moves the channel to the neighbouring visible output device. Devices whose display state is
    ''' False are skipped. If no visible device exists in that direction, the procedure exits before
    ''' the output display is refreshed.
    ''' </summary>
    Public Sub Inc_Dec_OutputDevice(ByVal channel As Short, ByVal state As Boolean)
        'Increment up or down (state=UP(False)/Down(True))
        Dim found As Integer
        Dim last As Integer

        If ADJS_AudioEngine = "ASIO" Then
            ' found is the channel's current position in the full ASIO device array, hidden
            ' entries included.
            found = GetASIOOutputDeviceIndex(Preset_TempBuffer.SoundDeviceName(channel))
            last = ZENNENO_ChannelPairName.Count - 1

            ' Example for state True: found 2 and last 5 with entry 3 hidden and entry 4 visible
            ' makes the loop advance found to 3, then the call selects entry 4. If entries 3 to 5
            ' were all hidden, the loop would reach last and exit.
            If state = True And found < last Then
                While Not ZENNENO_SoundDeviceDisplayState(found + 1)
                    found = found + 1
                    If found = last Then Exit Sub
                End While
                ' ChangeOutputDevice is called with stopped False, unlike the load and init paths,
                ' because the channel may be playing.
                ChangeOutputDevice(channel, ZENNENO_ChannelPairName(found + 1), False)
            End If

            If state = False And found > 0 Then
                While Not ZENNENO_SoundDeviceDisplayState(found - 1)
                    found = found - 1
                    If found = 0 Then Exit Sub
                End While
                ChangeOutputDevice(channel, ZENNENO_ChannelPairName(found - 1), False)
            End If
        End If

        If ADJS_AudioEngine = "WDM" Then
            found = GetWDMOutputDeviceIndex(Preset_TempBuffer.SoundDeviceName(channel))
            last = ROSWDM_SoundDeviceName.Count - 1

            If state = True And found < last Then
                While Not ROSWDM_SoundDeviceDisplayState(found + 1)
                    found = found + 1
                    If found = last Then Exit Sub
                End While
                ChangeOutputDevice(channel, ROSWDM_SoundDeviceName(found + 1), False)
            End If

            If state = False And found > 0 Then
                While Not ROSWDM_SoundDeviceDisplayState(found - 1)
                    found = found - 1
                    If found = 0 Then Exit Sub
                End While
                ChangeOutputDevice(channel, ROSWDM_SoundDeviceName(found - 1), False)
            End If
        End If

        If ADJS_AudioEngine = "WASAPI" Then
            found = GetWASAPIOutputDeviceIndex(Preset_TempBuffer.SoundDeviceName(channel))
            last = ROSWASAPI_SoundDeviceName.Count - 1

            If state = True And found < last Then
                While Not ROSWASAPI_SoundDeviceDisplayState(found + 1)
                    found = found + 1
                    If found = last Then Exit Sub
                End While
                ChangeOutputDevice(channel, ROSWASAPI_SoundDeviceName(found + 1), False)
            End If

            If state = False And found > 0 Then
                While Not ROSWASAPI_SoundDeviceDisplayState(found - 1)
                    found = found - 1
                    If found = 0 Then Exit Sub
                End While
                ChangeOutputDevice(channel, ROSWASAPI_SoundDeviceName(found - 1), False)
            End If
        End If

        ' The output label and the main list selection are refreshed after any engine branch,
        ' using the name ChangeOutputDevice stored.
        Set_Output(channel, Preset_TempBuffer.SoundDeviceName(channel))
        ShowMainOutputDevice(channel)
    End Sub

    ''' <summary>
    ''' Lese Infos aus .WAV Datei 
    ''' </summary>
    ''' <param name="filepath"></param>
    ''' <param name="channel"></param>
    Public Sub Read_WAV_File_Info(ByVal filepath As String, ByVal channel As Short)
        ' Parses a canonical RIFF/WAVE header and fills WaveInfo for the channel with format,
        ' channel count, sample rate, bit depth and the derived bitrate, sample count and duration
        ' text. Non-WAV files end at Header_Error with a log entry, and read errors are caught and
        ' logged. Either way WaveInfo keeps the zeros set by Reset_WAV_File_Info.
        Dim Reader As System.IO.BinaryReader
        Dim fStream As System.IO.Stream
        Dim chunkchars As String
        Dim FileLength As Long
        Dim ChunkSize As Long
        Dim FileFormat As String
        Dim SubChunk1ID As String
        Dim SubChunk1Size As Long
        Dim ByteRate As Long
        Dim ByteAlign As Long
        Dim SubChunk2ID As String
        Dim ChunkData As Long
        Dim i As Long

        ' The values are cleared first, so any early exit leaves zeros instead of the previous
        ' file's data.
        Reset_WAV_File_Info(channel)
        Try
            'Open File
            fStream = System.IO.File.Open(filepath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            Reader = New System.IO.BinaryReader(fStream)

            'ChunkID 4 Byte
            chunkchars = System.Text.Encoding.UTF8.GetString(BitConverter.GetBytes(Reader.ReadUInt32))
            ' Each four-byte tag is read as a UInt32 and turned back into bytes, which on a
            ' little-endian machine gives the file's byte order, so the string can be compared
            ' with the ASCII tag.
            If chunkchars <> "RIFF" Then GoTo Header_Error

            'File Size 4 Byte
            FileLength = Reader.ReadUInt32
            ' ChunkSize adds back the 8 bytes of the RIFF ID and size field but is not used
            ' further.
            ChunkSize = FileLength + 8

            'File Format - Must Be Wave
            FileFormat = System.Text.Encoding.UTF8.GetString(BitConverter.GetBytes(Reader.ReadUInt32))
            If FileFormat <> "WAVE" Then GoTo Header_Error

            'Sub Chunk 1 ID - Must Be 'fmt '
            SubChunk1ID = System.Text.Encoding.UTF8.GetString(BitConverter.GetBytes(Reader.ReadUInt32))
            If SubChunk1ID <> "fmt " Then GoTo Header_Error
            'Sub Chunk 1 Size - Advances Stream 4 Bytes
            '        4     Subchunk1Size    4-Byte     16 for PCM.  This is the size of the
            '                                           rest of the Subchunk which follows this number.
            SubChunk1Size = Reader.ReadUInt32

            '        6     AudioFormat      2-Byte     PCM = 1.  Other values indicate compression
            WaveInfo(channel).AudioFormat = Reader.ReadUInt16

            '        8     NumChannels      2-Byte     Mono = 1, Stereo = 2, etc.
            WaveInfo(channel).NumberOfChannels = Reader.ReadUInt16

            '        12     SampleRate       4-Byte     8000, 22050, 44100, etc.
            WaveInfo(channel).SampleRate = Reader.ReadUInt32

            '28     ByteRate         4-Byte     SampleRate * NumChannels * BitsPerSample/8
            ByteRate = Reader.ReadUInt32

            '30     BlockAlign       2-Byte     NumChannels * BitsPerSample/8
            ByteAlign = Reader.ReadUInt16

            '32     BitsPerSample    2-Byte     PCM=8bit, PCM=16 bit, etc.
            WaveInfo(channel).BitsPerSample = Reader.ReadUInt16

            ' Skips any format bytes beyond the 16 already read: a 16-byte fmt chunk loops from 0
            ' to -1 and skips nothing, while an 18-byte one skips 2 bytes, so the reader then sits
            ' at the next chunk header.
            For i = 0 To SubChunk1Size - 17
                Reader.ReadByte()
            Next

            ' The next chunk header is taken as the data chunk: its ID is read but not checked,
            ' and its size is used as the length of the audio data.
            SubChunk2ID = System.Text.Encoding.UTF8.GetString(BitConverter.GetBytes(Reader.ReadUInt32))
            ChunkData = Reader.ReadUInt32

            'DATA STARTS HERE!

            WaveInfo(channel).Bitrate = ByteRate * 8 / 1000
            ' Example for 44.1 kHz stereo 16-bit: ByteRate 176400 gives 1411.2, stored as 1411
            ' kbit/s. BytesPerSample is 2, and a 1764000-byte data chunk gives 1764000 / 2 / 2 =
            ' 441000 samples per channel.
            WaveInfo(channel).BytesPerSample = WaveInfo(channel).BitsPerSample / 8
            WaveInfo(channel).NumberOfSamples = ChunkData / WaveInfo(channel).BytesPerSample / WaveInfo(channel).NumberOfChannels
            ' The duration is whole seconds of samples over sample rate: 441000 / 44100 = 10,
            ' which TimeSpan formats as "00:00:10". The quotient is converted to an integer
            ' seconds argument, so fractions of a second are rounded away.
            WaveInfo(channel).TrackLength = New TimeSpan(0, 0, WaveInfo(channel).NumberOfSamples / WaveInfo(channel).SampleRate).ToString

            Reader.Close()
            fStream.Close()
            fStream.Dispose()

            SystemMessages.AddSystemMessage("Channel: " & channel.ToString & " WAV Info read for: " & filepath, "Audio Engine")

        Catch ex As Exception
            If Reader IsNot Nothing Then Reader.Close()
            If fStream IsNot Nothing Then fStream.Close()
            SystemMessages.AddSystemMessage("Channel: " & channel.ToString & " Error while reading WAV Info for: " & filepath, "Audio Engine")
        End Try
        ' Exit Sub keeps the success and catch paths from falling into the Header_Error block
        ' below.
        Exit Sub

' Reached by GoTo when a RIFF, WAVE or fmt tag does not match. The reader and stream are closed
' here because the success path's close calls were skipped.
Header_Error:
        SystemMessages.AddSystemMessage("Channel: " & channel.ToString & " No WAV Info for: " & filepath, "Audio Engine")
        Reader.Close()
        fStream.Close()
        fStream.Dispose()
    End Sub

    ''' <summary>
    ''' Zeroes every WaveInfo field for the channel and empties TrackLength, giving the state that a
    ''' failed or non-WAV read leaves behind.
    ''' </summary>
    Public Sub Reset_WAV_File_Info(channel As Short)
        WaveInfo(channel).BytesPerSample = 0
        WaveInfo(channel).NumberOfSamples = 0
        WaveInfo(channel).AudioFormat = 0
        WaveInfo(channel).NumberOfChannels = 0
        WaveInfo(channel).SampleRate = 0
        WaveInfo(channel).BitsPerSample = 0
        WaveInfo(channel).Bitrate = 0
        WaveInfo(channel).TrackLength = ""
    End Sub

    ''' <summary>
    ''' Only devices with display state True are listed, so list positions do not match array
    ''' indexes once any device is hidden. Lookups against the list therefore go by display name.
    ''' </summary>
    Public Sub FillMainOutputListASIO()
        Dim chan As Integer, total As Integer
        MainForm.lstOutputChannel.Items.Clear()
        total = ZENNENO_ChannelPairName.Count - 1
        For chan = 0 To total
            If ZENNENO_SoundDeviceDisplayState(chan) = True Then MainForm.lstOutputChannel.Items.Add(ZENNENO_SoundDeviceDisplayName(chan))
        Next
    End Sub

    Public Sub FillMainOutputListWDM()
        Dim chan As Integer, total As Integer
        MainForm.lstOutputChannel.Items.Clear()
        total = ROSWDM_SoundDeviceName.Count - 1
        For chan = 0 To total
            If ROSWDM_SoundDeviceDisplayState(chan) = True Then MainForm.lstOutputChannel.Items.Add(ROSWDM_SoundDeviceDisplayName(chan))
        Next
    End Sub

    Public Sub FillMainOutputListWASAPI()
        Dim chan As Integer, total As Integer
        MainForm.lstOutputChannel.Items.Clear()
        total = ROSWASAPI_SoundDeviceName.Count - 1
        For chan = 0 To total
            If ROSWASAPI_SoundDeviceDisplayState(chan) = True Then MainForm.lstOutputChannel.Items.Add(ROSWASAPI_SoundDeviceDisplayName(chan))
        Next
    End Sub

    ''' <summary>
    ''' Selects the main output list entry for the channel's stored device. On Error jumps to the
    ''' end, so a name that cannot be converted or found leaves the selection unchanged.
    ''' </summary>
    Public Sub ShowMainOutputDevice(ByVal channel As Short)
        On Error GoTo Err
        Dim devicename As String = "", chan As Integer

        ' The stored name is an internal device name, and the list holds display names, hence the
        ' conversion before comparing.
        devicename = ConvertDeviceNameToDisplayName(Preset_TempBuffer.SoundDeviceName(channel))

        For chan = 0 To MainForm.lstOutputChannel.Items.Count - 1
            If MainForm.lstOutputChannel.Items(chan).ToString = devicename Then
                MainForm.lstOutputChannel.SelectedIndex = chan
                Exit For
            End If
        Next
Err:
    End Sub

    ''' <summary>
    ''' Handles a play press: records the group state, starts the channel, then starts or stops its
    ''' group partners, and finally arms random playback when that menu option is on.
    ''' </summary>
    Public Sub PlayButtonPressed(ByVal channel As Short)
        If Preferences.chkIndividualStopForPlayGroups.Checked Then
            If Not Preset_TempBuffer.PlayGroup(channel) = "-" Then
                ' With individual group stop on, PlayGroupIsInPlay is taken before this channel
                ' starts. PlayGroupMembers_Start then sees whether the group was already running
                ' and, if so, leaves the other members alone.
                PlayGroupIsInPlay(CShort(Preset_TempBuffer.PlayGroup(channel))) = PlayGroupIsPlaying(channel, True)
            End If
        End If
        PlaySound_Chain(channel)
        PlayGroupMembers_Start(channel)
        ' Random playback is armed on every press with a fresh used-numbers list that starts with
        ' the current entry.
        If MainForm.mnuSoundlistRandomPlayback.Checked Then
            RandomPlayEnabled = True
            ReDim UsedRandomNumbers(0)
            UsedRandomNumbers(0) = Preset_TempBuffer.PathlistIndex(channel)
        End If
    End Sub

    ''' <summary>
    ''' Release only matters for Hold channels: with Pause also set the channel and its group pause,
    ''' otherwise they stop. Hold therefore acts as momentary play while the button is held.
    ''' </summary>
    Public Sub PlayButtonReleased(ByVal channel As Short)
        If Preset_TempBuffer.Hold(channel) And Not Preset_TempBuffer.Pause(channel) Then StopSound_Chain(channel, ClickFix) : PlayGroupMembers_StopHeldOnly(channel)
        If Preset_TempBuffer.Hold(channel) And Preset_TempBuffer.Pause(channel) Then PauseSound_Chain(channel) : PlayGroupMembers_Pause(channel)
    End Sub

    Public Sub StopButtonPressed(ByVal channel As Short)
        ' With "jump on sound end only" ticked, a manual stop sets DontJumpOnStop so
        ' EndOfSound_Chain does not advance the list.
        If Preferences.chkJumpOnSoundEndOnly.Checked Then DontJumpOnStop = True Else DontJumpOnStop = False
        StopSound_Chain(channel, ClickFix)
        PlayGroupMembers_Stop(channel)
    End Sub

    ''' <summary>
    ''' Acts as a toggle whose outcome depends on the current state and the channel's Pause, Restart
    ''' and fade settings. The branch order matters: a playing channel with Pause set pauses before
    ''' the Restart checks are reached.
    ''' </summary>
    Public Sub PlaySound_Chain(ByVal channel As Short)
        DontJumpOnStop = False
        If channel = 0 Then
            ADJS_Set_Volume(channel, PreviewVolume)
        Else
            ADJS_Set_Volume(channel, Preset_TempBuffer.Volume(channel))
        End If

        ' The volume is applied before this check, so even an unloaded channel gets its level set.
        If Not ADJS_SoundIsLoaded(channel) Then Exit Sub
        ' Example: a playing channel with Pause set pauses, and a paused one resumes. Playing
        ' without Restart means stop, and playing with Restart means jump back. A stopped channel
        ' with fades on and a fade-in other than "-" starts silent and fades in, and otherwise it
        ' simply plays.
        If Preset_TempBuffer.Pause(channel) And ADJS_ChannelIsPlaying(channel) Then
            PauseSound_Chain(channel)
        ElseIf ADJS_ChannelIsPaused(channel) Then
            ResumeSound_Chain(channel)
        ElseIf Not Preset_TempBuffer.Restart(channel) And ADJS_ChannelIsPlaying(channel) Then
            If Preferences.chkJumpOnSoundEndOnly.Checked Then DontJumpOnStop = True Else DontJumpOnStop = False
            StopSound_Chain(channel, ClickFix)
        ElseIf Preset_TempBuffer.Restart(channel) And ADJS_ChannelIsPlaying(channel) Then
            RestartSound_Chain(channel)
        ElseIf Preset_TempBuffer.FadesEnabled(channel) And Preset_TempBuffer.FadeIn(channel) <> "-" Then
            ' Volume goes to -100 before play starts so the first audio is silent and
            ' ADJS_Set_FadeIn ramps up from there. Clearing ADJS_StopChannelAfterFade keeps an
            ' older fade-out request from stopping the new playback.
            ADJS_Set_Volume(channel, -100)
            PlaySound_Modes(channel)
            ADJS_Set_FadeIn(channel)
            ADJS_StopChannelAfterFade(channel) = False
            Create_Log_Entry(channel)
            SendSignalsON(channel)
        Else
            PlaySound_Modes(channel)
            Create_Log_Entry(channel)
            SendSignalsON(channel)
        End If
    End Sub

    ''' <summary>
    ''' Chooses one of four engine play calls from Looped and RangeEnabled. The cue-in point is used
    ''' only when no range is set, because range playback starts at RangeStart.
    ''' </summary>
    Public Sub PlaySound_Modes(ByVal channel As Short)
        If Not Preset_TempBuffer.Looped(channel) And Not Preset_TempBuffer.RangeEnabled(channel) Then
            ' A cue-in of 0 needs no seek. Larger values are converted to UInteger milliseconds
            ' before positioning.
            If Preset_TempBuffer.CueInPoint(channel) > 0 Then ADJS_SetPlaybackPosition(channel, CUInt(Preset_TempBuffer.CueInPoint(channel)), 0)
            ADJS_PlaySound(channel)
        ElseIf Preset_TempBuffer.Looped(channel) And Not Preset_TempBuffer.RangeEnabled(channel) Then
            If Preset_TempBuffer.CueInPoint(channel) > 0 Then ADJS_SetPlaybackPosition(channel, CUInt(Preset_TempBuffer.CueInPoint(channel)), 0)
            ADJS_PlaySound_Looped(channel)
        ElseIf Not Preset_TempBuffer.Looped(channel) And Preset_TempBuffer.RangeEnabled(channel) Then
            ADJS_PlaySound_Range(channel, Preset_TempBuffer.RangeStart(channel), Preset_TempBuffer.RangeEnd(channel))
        ElseIf Preset_TempBuffer.Looped(channel) And Preset_TempBuffer.RangeEnabled(channel) Then
            ADJS_PlaySound_Range_Looped(channel, Preset_TempBuffer.RangeStart(channel), Preset_TempBuffer.RangeEnd(channel))
        End If
    End Sub

    ''' <summary>
    ''' Stops a channel, starting a fade-out instead when one is configured. A fade already running
    ''' is cut short or turned into a stop-after-fade. With clear_buffer False, or with Jump set, it
    ''' ends in EndOfSound_Chain for the follow-up logic.
    ''' </summary>
    Public Sub StopSound_Chain(ByVal channel As Short, ByVal clear_buffer As Boolean)
        If Not ADJS_SoundIsLoaded(channel) Then Exit Sub
        ' A paused channel skips all fade handling. With clear_buffer set, its status, T3 and
        ' touchscreen buttons, DM500 bar and TR-3 display are reset here, because EndOfSound_Chain
        ' will not run for it.
        If ADJS_ChannelIsPaused(channel) Then
            If clear_buffer Then
                Set_Status(channel, "Ready")
                T3_Playbutton_Colors(channel, "neutral")

                Touchscreen.SetPlayButtonColors(channel, Touchscreen.BackColor)
                If Preferences.chkDM500Enabled.Checked Then DM500_Clear_ProgressBar(channel)
                If Preferences.chkTREnabled.Checked Then
                    Select Case ComMode
                        Case "TR-1"
                            'nothing to do here

                        Case "TR-2"
                            'nothing to do here

                        Case "TR-3"
                            Draw_Channel_Number(channel, 255, 255, 255)
                            Draw_Progressbar(channel, 0)
                    End Select
                End If
            End If
        Else
            ' During a fade-out, a second stop shortens that fade and flags the channel to stop
            ' once it ends. During a fade-in, the fade is cancelled, and without a fade-out the
            ' channel is only flagged to stop after the fade, then the procedure returns.
            If ADJS_ChannelIsSliding(channel) Then
                If ADJS_ChannelIsFadingOut(channel) Then
                    ADJS_Reset_Fades_Delayed(channel)
                    ADJS_StopChannelAfterFade(channel) = True
                    Exit Sub
                ElseIf ADJS_ChannelIsFadingIn(channel) Then
                    ADJS_Reset_Fades_Immediately(channel)
                    ADJS_ChannelIsFadingIn(channel) = False
                    ' A "-" fade-out means there is none to start, so the procedure returns here
                    ' with only the stop-after-fade flag set.
                    If Preset_TempBuffer.FadeOut(channel) = "-" Then
                        ADJS_StopChannelAfterFade(channel) = True
                        Exit Sub
                    End If
                End If
            End If
            ' With fades enabled and a fade-out time set, the stop becomes a fade-out. The channel
            ' is flagged to stop after it, and the procedure returns without stopping here.
            If Preset_TempBuffer.FadesEnabled(channel) Then
                If Preset_TempBuffer.FadeOut(channel) <> "-" Then
                    ADJS_Set_FadeOut(channel)
                    ADJS_StopChannelAfterFade(channel) = True
                    Exit Sub
                End If
            End If
        End If
        ' Jump forces clear_buffer to False, so even a click-fix stop reaches EndOfSound_Chain and
        ' can advance to the next entry.
        If Preset_TempBuffer.Jump(channel) Then clear_buffer = False
        ADJS_StopSound(channel, clear_buffer)
        ' RandomPlayEnabled is cleared before EndOfSound_Chain runs, so a stop never triggers a
        ' random follow-up. Only a sound that ends on its own does.
        RandomPlayEnabled = False
        If Not clear_buffer Then EndOfSound_Chain(channel, False)
    End Sub

    ''' <summary>
    ''' Pauses a loaded channel and turns its outgoing signals and level bars off.
    ''' </summary>
    Public Sub PauseSound_Chain(ByVal channel As Short)
        If Not ADJS_SoundIsLoaded(channel) Then Exit Sub
        ' Pausing is refused while a fade is sliding, so a fade is never left half applied.
        If ADJS_ChannelIsSliding(channel) Then Exit Sub
        ADJS_PauseSound(channel)
        SendSignalsOFF(channel)
        Reset_Level_Bars(channel)
    End Sub

    ''' <summary>
    ''' Resumes a loaded channel. A log entry is written only when the preference asks for one, and
    ''' the outgoing signals are switched on again.
    ''' </summary>
    Public Sub ResumeSound_Chain(ByVal channel As Short)
        If Not ADJS_SoundIsLoaded(channel) Then Exit Sub
        ADJS_ResumeSound(channel)
        If Preferences.chkChannelResumeCreatesLog.Checked Then
            Create_Log_Entry(channel)
        End If
        SendSignalsON(channel)
    End Sub

    ''' <summary>
    ''' Jumps a playing channel back to its range start or cue-in point. When a fade-in is
    ''' configured, it restarts from silence and re-applies the fade.
    ''' </summary>
    Public Sub RestartSound_Chain(ByVal channel As Short)
        If Not ADJS_ChannelIsPlaying(channel) Then Exit Sub
        If Preset_TempBuffer.FadesEnabled(channel) And Preset_TempBuffer.FadeIn(channel) <> "-" Then
            ADJS_Reset_Fades_Immediately(channel)
            ADJS_Set_Volume(channel, -100)
        End If
        ' With a range set, the restart target is RangeStart, otherwise the cue-in point, matching
        ' where PlaySound_Modes would start.
        If Preset_TempBuffer.RangeEnabled(channel) Then
            ADJS_SetPlaybackPosition(channel, Preset_TempBuffer.RangeStart(channel), 0)
        Else
            ADJS_SetPlaybackPosition(channel, Preset_TempBuffer.CueInPoint(channel), 0)
        End If
        If Preset_TempBuffer.FadesEnabled(channel) And Preset_TempBuffer.FadeIn(channel) <> "-" Then
            ADJS_Set_FadeIn(channel)
            ADJS_StopChannelAfterFade(channel) = False
        End If
        If Preferences.chkChannelRestartCreatesLog.Checked Then
            Create_Log_Entry(channel)
        End If
        SendSignalsON_Restart(channel)
    End Sub

    ''' <summary>
    ''' Selects the next soundlist entry for SelectedChannel and loads it, either at once or through
    ''' the load-delay timer. The channel argument is not used for the choice.
    ''' </summary>
    Public Sub JumpToNext_Chain(ByVal channel As Short)
        Dim CurrentIndex As Integer = MainForm.lstSounds.SelectedIndex
        If MainForm.lstSounds.Items.Count = 0 Then Exit Sub
        If CurrentIndex < MainForm.lstSounds.Items.Count - 1 Then
            MainForm.lstSounds.ClearSelected()
            MainForm.lstSounds.SelectedIndex = CurrentIndex + 1
            ' With the load delay on, the timer is started only if it is not already running, so
            ' quick repeated presses do not restart it. Each press still stores a new
            ' SoundList_KeyPressTime tick count.
            If UseLoadDelay Then
                If Not MainForm.SoundListTimer.Enabled Then
                    MainForm.SoundListTimer.Interval = 50
                    MainForm.SoundListTimer.Enabled = True
                    MainForm.SoundListTimer.Start()
                End If
                ' Without the delay the entry loads immediately, updating the hosted and T3 lists
                ' but not the main soundlist, whose selection was already changed above.
                SoundList_KeyPressTime = My.Computer.Clock.TickCount
            Else
                LoadSoundBasedOnIndex(SelectedChannel, MainForm.lstSounds.SelectedIndex, False, True, True)
                CueList.UpdateChannelAutoCues(SelectedChannel)
            End If
        End If
    End Sub

    Public Sub JumpToPrevious_Chain(ByVal channel As Short)
        Dim CurrentIndex As Integer = MainForm.lstSounds.SelectedIndex
        If MainForm.lstSounds.Items.Count = 0 Then Exit Sub
        If CurrentIndex > 0 Then
            MainForm.lstSounds.ClearSelected()
            MainForm.lstSounds.SelectedIndex = CurrentIndex - 1
            If UseLoadDelay Then
                If Not MainForm.SoundListTimer.Enabled Then
                    MainForm.SoundListTimer.Interval = 50
                    MainForm.SoundListTimer.Enabled = True
                    MainForm.SoundListTimer.Start()
                End If
                SoundList_KeyPressTime = My.Computer.Clock.TickCount
            Else
                LoadSoundBasedOnIndex(SelectedChannel, MainForm.lstSounds.SelectedIndex, False, True, True)
                CueList.UpdateChannelAutoCues(SelectedChannel)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the channel's signals, displays and meters after playback ends. Unless signals_only
    ''' is set, it then chooses a follow-up: a random entry when random playback is armed, or the
    ''' next playable entry when Jump is set and DontJumpOnStop is False.
    ''' </summary>
    Public Sub EndOfSound_Chain(ByVal channel As Short, ByVal signals_only As Boolean)
        SendSignalsOFF(channel)
        CueList.SwitchAutoOffEvents(channel)
        ResetAllTimeDisplays(channel)
        ResetAllProgressBars(channel)
        ResetAllCountdownDisplays(channel)
        Reset_Level_Bars(channel)
        MainForm.ADJS.GraphicBarsManager.SetValue(hWnd_VuMeterLeft(SelectedChannel), 0)
        MainForm.ADJS.GraphicBarsManager.SetValue(hWnd_VuMeterRight(SelectedChannel), 0)
        SetIndicatorNeutral(channel, False)
        Set_Status(channel, "Ready")

        ADJS_StopChannelAfterFade(channel) = False

        ' Callers that only need the displays cleared pass signals_only True and get no random or
        ' jump follow-up.
        If signals_only = True Then Exit Sub

        ' Random follow-up needs the menu option, the RandomPlayEnabled flag and a list of at
        ' least two entries.
        If MainForm.mnuSoundlistRandomPlayback.Checked And RandomPlayEnabled Then
            If Preset_TempBuffer.ChannelFileListCount(channel) > 1 Then
                Dim ind As Integer
pickrandom:
                ' A result of -1 from RandomSoundlistEntry ends the follow-up. Picks whose path
                ' contains ">" are retried through the pickrandom label until a real file comes
                ' up.
                ind = RandomSoundlistEntry(Preset_TempBuffer.ChannelFileListCount(channel), 0)
                If ind = -1 Then Exit Sub
                ' Entries containing ">" are not audio, so they are never chosen for random
                ' playback.
                If Preset_TempBuffer.ChannelFileList_FilePath(channel, ind).Contains(">") Then GoTo pickrandom
                Preset_TempBuffer.PathlistIndex(channel) = ind
                Select_Hosted_Soundlist_Entry(channel, Preset_TempBuffer.PathlistIndex(channel))
                LoadSound(channel, Preset_TempBuffer.ChannelFileList_FilePath(channel, Preset_TempBuffer.PathlistIndex(channel)), False)
                PlaySound_Chain(channel)
                If channel = SelectedChannel Then
                    MainForm.lstSounds.SelectedIndex = -1
                    MainForm.lstSounds.SelectedIndex = Preset_TempBuffer.PathlistIndex(channel)
                    SetVisibleEntry()
                End If
            End If
        End If

        ' Sequential jump runs only when random playback is off, the channel has Jump set and no
        ' stop path has raised DontJumpOnStop.
        If Not MainForm.mnuSoundlistRandomPlayback.Checked And Preset_TempBuffer.Jump(channel) And Not DontJumpOnStop Then
            Dim ind As Integer
            ' Searches forward for the next path without ">" and wraps to index 0 after the last
            ' entry. Example with 5 entries: from index 2, if entry 3 contains ">" the search
            ' moves on and picks 4. From index 4, ind is set to -1 so entry 0 is checked next.
            For ind = Preset_TempBuffer.PathlistIndex(channel) To Preset_TempBuffer.ChannelFileListCount(channel) - 1
                If ind = Preset_TempBuffer.ChannelFileListCount(channel) - 1 Then
                    ind = -1
                End If
                If Not Preset_TempBuffer.ChannelFileList_FilePath(channel, ind + 1).Contains(">") Then
                    Preset_TempBuffer.PathlistIndex(channel) = ind + 1
                    Exit For
                End If
            Next
            Select_Hosted_Soundlist_Entry(channel, Preset_TempBuffer.PathlistIndex(channel))
            T3_SelectSoundlistEntry(channel, Preset_TempBuffer.PathlistIndex(channel))
            LoadSound(channel, Preset_TempBuffer.ChannelFileList_FilePath(channel, Preset_TempBuffer.PathlistIndex(channel)), False)
            CueList.UpdateChannelAutoCues(channel)
            If Preset_TempBuffer.Auto(channel) Then PlaySound_Chain(channel)
            ADJS_ReadSoundInfo(MainForm.lvwSoundInfo, channel)
            If channel = SelectedChannel Then
                MainForm.lstSounds.ClearSelected()
                MainForm.lstSounds.SelectedIndex = Preset_TempBuffer.PathlistIndex(channel)
                SetVisibleEntry()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stops every loaded channel from startchannel to endchannel that is playing or paused and
    ''' resets its signals, cues and displays. No fades, and no jump or random follow-up, are
    ''' involved.
    ''' </summary>
    Public Sub PanicStop(ByVal startchannel As Short, ByVal endchannel As Short)
        Dim chan As Short
        For chan = startchannel To endchannel
            If ADJS_SoundIsLoaded(chan) Then
                ' Stopped channels are skipped, so their displays keep their current state.
                If ADJS_ChannelIsPlaying(chan) Or ADJS_ChannelIsPaused(chan) Then
                    ADJS_StopSound(chan, False)
                    SendSignalsOFF(chan)
                    CueList.SwitchAutoOffEvents(chan)
                    ResetAllTimeDisplays(chan)
                    ResetAllProgressBars(chan)
                    ResetAllCountdownDisplays(chan)
                    Reset_Level_Bars(chan)
                    MainForm.ADJS.GraphicBarsManager.SetValue(hWnd_VuMeterLeft(SelectedChannel), 0)
                    MainForm.ADJS.GraphicBarsManager.SetValue(hWnd_VuMeterRight(SelectedChannel), 0)
                    SetIndicatorNeutral(chan, False)
                    Set_Status(chan, "Ready")
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Switches looping on or off for a channel that is already playing. A stopped channel only
    ''' keeps the Looped flag for its next start.
    ''' </summary>
    Public Sub ChangeLoopOnTheFly(ByVal channel As Short, ByVal state As Boolean)
        If ADJS_ChannelIsPlaying(channel) Then
            If state Then
                If Preset_TempBuffer.RangeEnabled(channel) Then
                    ADJS_Enable_Loop(channel, Preset_TempBuffer.RangeStart(channel), Preset_TempBuffer.RangeEnd(channel))
                Else
                    ' Without a range, looping is enabled with 0 and -1 in place of the range
                    ' bounds.
                    ADJS_Enable_Loop(channel, 0, -1)
                End If
            Else
                ADJS_Disable_Loop(channel)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies a range change to a playing channel by restarting playback through the matching
    ''' range or non-range play call, keeping the loop setting.
    ''' </summary>
    Public Sub ChangeRangeOnTheFly(ByVal channel As Short, ByVal state As Boolean)
        If ADJS_ChannelIsPlaying(channel) Then
            If state Then
                If Preset_TempBuffer.Looped(channel) Then
                    ADJS_PlaySound_Range_Looped(channel, Preset_TempBuffer.RangeStart(channel), Preset_TempBuffer.RangeEnd(channel))
                Else
                    ADJS_PlaySound_Range(channel, Preset_TempBuffer.RangeStart(channel), Preset_TempBuffer.RangeEnd(channel))
                End If
            Else
                ' Turning the range off while looped re-enables the loop with 0 and -1 instead of
                ' the range bounds. Without looping, plain playback is started.
                If Preset_TempBuffer.Looped(channel) Then
                    ADJS_Enable_Loop(channel, 0, -1)
                Else
                    ADJS_PlaySound(channel)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' reloads a sound and continues playback at current position
    ''' </summary>
    ''' <param name="channel"></param>
    Public Sub ReloadSoundAndContinuePlayback(ByVal channel As Short)
        ' Reloads the channel's recorded file. If it was playing, playback resumes at the position
        ' it had before the reload.
        If ADJS_ChannelIsPlaying(channel) Then
            Dim playbackpos As UInt32 'In Milliseconds
            ' The position must be captured before ADJS_LoadSound, which replaces the sound the
            ' position belongs to.
            playbackpos = ADJS_GetPlaybackPositionMSec(channel)
            ADJS_LoadSound(channel, Preset_TempBuffer.LoadedSoundFile(channel))
            ' PlaySound_Modes may seek to the cue-in point, so the saved position is set
            ' afterwards to take precedence.
            PlaySound_Modes(channel)
            ADJS_SetPlaybackPosition(channel, playbackpos, 0)
        Else
            ADJS_LoadSound(channel, Preset_TempBuffer.LoadedSoundFile(channel))
        End If
    End Sub

    ''' <summary>
    ''' Routes the preview channel to the device chosen for the active engine, then sets channel 0's
    ''' level from the stored linear preview level. A missing value defaults to 100.
    ''' </summary>
    Public Sub Initialize_PreviewChannel()
        Dim v As Single

        SystemMessages.AddSystemMessage("Initializing Preview Channel...", "System")

        If ADJS_AudioEngine = "ASIO" Then
            SetPreviewDeviceASIO()
        ElseIf ADJS_AudioEngine = "WDM" Then
            SetPreviewDeviceWDM()
        ElseIf ADJS_AudioEngine = "WASAPI" Then
            SetPreviewDeviceWASAPI()
        End If

        'set preview channel level
        Preferences.sldPreviewLevel.Value = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "PreviewVolume", 100))
        ' The stored slider value is linear and is converted to dB for the engine. PreviewVolume
        ' keeps the dB value that PlaySound_Chain and Preview_Play apply to channel 0.
        v = ConvertLinearToDB(Preferences.sldPreviewLevel.Value)
        ADJS_Set_Volume(0, v)
        PreviewVolume = v
        ' -100 dB is shown as "inf.", the same convention Inc_Dec_PreviewVolume uses.
        If v = -100 Then
            Preferences.lblPreviewVolume.Text = "inf."
        Else
            Preferences.lblPreviewVolume.Text = CStr(v) & "dB"
        End If

    End Sub

    ''' <summary>
    ''' Loads a file into preview channel 0 and plays it on the preview device at PreviewVolume.
    ''' Empty or missing paths return at once, and any runtime error jumps to the end without a
    ''' message.
    ''' </summary>
    Public Sub Preview_Play(ByVal filepath As String)
        On Error GoTo Err
        If filepath = "" Then Exit Sub
        If Not IO.File.Exists(filepath) Then Exit Sub
        ' On success the preview channel is marked loaded before the device change, which then
        ' uses the device picked in the preferences combo box.
        If ADJS_LoadSound(0, filepath) = 0 Then
            Preset_TempBuffer.LoadedSoundFile(0) = filepath
            ADJS_SoundIsLoaded(0) = True
            ' Surround routing is set only for WDM and WASAPI, and only when the device reports
            ' more than two speakers. The preview speaker comes from the surround channel combo
            ' box.
            ChangeOutputDevice(0, CStr(Preferences.cmbPreviewOutputDevice.Items(Preferences.cmbPreviewOutputDevice.SelectedIndex)), True)
            If ADJS_SoundIsLoaded(0) Then
                If ADJS_AudioEngine = "WDM" Or ADJS_AudioEngine = "WASAPI" Then
                    If ADJS_Get_Surround_Speakers_Count(0) > 2 Then
                        ADJS_Set_Surround_Configuration(0)
                        ADJS_Set_Surround_Speaker(0, Preferences.cmbPreviewOutputSurroundChannel.SelectedIndex)
                    End If
                End If
            End If
        Else
            Preset_TempBuffer.LoadedSoundFile(0) = ""
            ADJS_SoundIsLoaded(0) = False
        End If
        ADJS_Set_Volume(0, PreviewVolume)
        ADJS_PlaySound(0)

Err:
    End Sub

    ''' <summary>
    ''' Stops preview channel 0, using ClickFix as its clear_buffer argument like the main stop
    ''' paths.
    ''' </summary>
    Public Sub Preview_Stop()
        ADJS_StopSound(0, ClickFix)
    End Sub

    Public Sub Preview_Pause()
        ADJS_PauseSound(0)
    End Sub

    Public Sub Preview_Resume()
        ADJS_ResumeSound(0)
    End Sub

    ''' <summary>
    ''' Runs the group effects of starting masterchannel. Other channels in the same real play group
    ''' are sent through PlaySound_Chain, and playing channels that share a real stop group but not
    ''' a real play group are stopped. Play and stop groups are strings where "-" means none.
    ''' </summary>
    Public Sub PlayGroupMembers_Start(ByVal masterchannel As Short)
        Dim chan As Short
        ' With individual group stop on, a group already in play is left untouched. This keeps
        ' PlaySound_Chain from toggling members that are already playing.
        If Preferences.chkIndividualStopForPlayGroups.Checked Then
            If Not Preset_TempBuffer.PlayGroup(masterchannel) = "-" Then
                If PlayGroupIsInPlay(CShort(Preset_TempBuffer.PlayGroup(masterchannel))) Then Exit Sub
            End If
        End If
        ' Example: master in play group "3" and stop group "1". Channel 2 with play group "3" is
        ' started. Channel 4 with play group "-" and stop group "1" is stopped if playing, and so
        ' is channel 5 with play group "2" and stop group "1".
        For chan = 1 To ADJS_AudioChannels
            If chan <> masterchannel Then
                ' Equal play groups that are both "-" do not count as a group, so those channels
                ' fall through to the stop group check instead.
                If Preset_TempBuffer.PlayGroup(chan) = Preset_TempBuffer.PlayGroup(masterchannel) Then 'Same Playgroup
                    If Preset_TempBuffer.PlayGroup(chan) <> "-" Then
                        PlaySound_Chain(chan)
                    Else
                        If Preset_TempBuffer.StopGroup(chan) = Preset_TempBuffer.StopGroup(masterchannel) Then
                            If Preset_TempBuffer.StopGroup(chan) <> "-" Then
                                If ADJS_ChannelIsPlaying(chan) Then StopSound_Chain(chan, ClickFix)
                            End If
                        End If
                    End If
                ElseIf Preset_TempBuffer.PlayGroup(chan) <> Preset_TempBuffer.PlayGroup(masterchannel) Then 'not same playgroup 
                    If Preset_TempBuffer.StopGroup(chan) = Preset_TempBuffer.StopGroup(masterchannel) Then
                        If Preset_TempBuffer.StopGroup(chan) <> "-" Then
                            If ADJS_ChannelIsPlaying(chan) Then StopSound_Chain(chan, ClickFix)
                        End If
                    End If
                End If
            End If
        Next
        ' After the members have been processed, the in-play state of the master's group is
        ' recorded for the next press.
        If Preferences.chkIndividualStopForPlayGroups.Checked Then
            If Not Preset_TempBuffer.PlayGroup(masterchannel) = "-" Then
                PlayGroupIsInPlay(CShort(Preset_TempBuffer.PlayGroup(masterchannel))) = PlayGroupIsPlaying(masterchannel, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stops every other channel in the master's real play group. With individual group stop on it
    ''' does nothing, so each member has to be stopped on its own.
    ''' </summary>
    Public Sub PlayGroupMembers_Stop(ByVal masterchannel As Short)
        Dim chan As Short
        If Preferences.chkIndividualStopForPlayGroups.Checked Then Exit Sub
        For chan = 1 To ADJS_AudioChannels
            If chan <> masterchannel Then
                If Preset_TempBuffer.PlayGroup(chan) = Preset_TempBuffer.PlayGroup(masterchannel) Then
                    If Preset_TempBuffer.PlayGroup(chan) <> "-" Then
                        StopSound_Chain(chan, ClickFix)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Stops only those play group partners that have Hold set. Used on button release, so partners
    ''' without Hold keep playing.
    ''' </summary>
    Public Sub PlayGroupMembers_StopHeldOnly(ByVal masterchannel As Short)
        Dim chan As Short
        For chan = 1 To ADJS_AudioChannels
            If chan <> masterchannel Then
                If Preset_TempBuffer.PlayGroup(chan) = Preset_TempBuffer.PlayGroup(masterchannel) Then
                    If Preset_TempBuffer.PlayGroup(chan) <> "-" Then
                        If Preset_TempBuffer.Hold(chan) Then StopSound_Chain(chan, ClickFix)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Pauses every other channel in the master's real play group. PauseSound_Chain itself skips
    ''' channels that are not loaded or are fading.
    ''' </summary>
    Public Sub PlayGroupMembers_Pause(ByVal masterchannel As Short)

        Dim chan As Short
        For chan = 1 To ADJS_AudioChannels
            If chan <> masterchannel Then
                If Preset_TempBuffer.PlayGroup(chan) = Preset_TempBuffer.PlayGroup(masterchannel) Then
                    If Preset_TempBuffer.PlayGroup(chan) <> "-" Then
                        PauseSound_Chain(chan)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Starts every channel whose play group number equals playgroup. The group strings are
    ''' converted with CShort, and "-" entries are excluded first because they cannot be converted.
    ''' </summary>
    Public Sub StartWholePlayGroup(ByVal playgroup As Short)
        Dim chan As Short
        For chan = 1 To ADJS_AudioChannels
            If Preset_TempBuffer.PlayGroup(chan) <> "-" Then
                ' A channel in the group that is already playing is toggled by PlaySound_Chain
                ' according to its own Pause and Restart settings, not simply left running.
                If CShort(Preset_TempBuffer.PlayGroup(chan)) = playgroup Then
                    PlaySound_Chain(chan)
                End If
            End If
        Next
    End Sub

    Public Sub StopWholePlaygroup(ByVal playgroup As Short)
        Dim chan As Short
        For chan = 1 To ADJS_AudioChannels
            If Preset_TempBuffer.PlayGroup(chan) <> "-" Then
                If CShort(Preset_TempBuffer.PlayGroup(chan)) = playgroup Then
                    StopSound_Chain(chan, ClickFix)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True if any channel in the source channel's play group is playing.
    ''' include_sourcechannel decides whether the source channel itself counts, and a "-" group
    ''' always returns False.
    ''' </summary>
    Public Function PlayGroupIsPlaying(ByVal sourcechannel As Short, ByVal include_sourcechannel As Boolean) As Boolean
        Dim ret As Boolean = False
        Dim chan As Short
        ' The check for "-" has to come first, because otherwise all ungrouped channels would
        ' compare equal and count as one group.
        If Preset_TempBuffer.PlayGroup(sourcechannel) = "-" Then Return False
        For chan = 1 To ADJS_AudioChannels
            If include_sourcechannel Then
                If Preset_TempBuffer.PlayGroup(chan) = Preset_TempBuffer.PlayGroup(sourcechannel) Then
                    If ADJS_ChannelIsPlaying(chan) Then ret = True
                End If
            Else
                If chan <> sourcechannel Then
                    If Preset_TempBuffer.PlayGroup(chan) = Preset_TempBuffer.PlayGroup(sourcechannel) Then
                        If ADJS_ChannelIsPlaying(chan) Then ret = True
                    End If
                End If
            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Returns True as soon as any channel whose numeric play group equals playgroup is playing,
    ''' and False after checking all channels.
    ''' </summary>
    Public Function PlayGroupHasPlayingMembers(ByVal playgroup As Short) As Boolean
        Dim chan As Short
        For chan = 1 To ADJS_AudioChannels
            If Preset_TempBuffer.PlayGroup(chan) <> "-" Then
                If CShort(Preset_TempBuffer.PlayGroup(chan)) = playgroup Then
                    If ADJS_ChannelIsPlaying(chan) Then
                        Return True
                    End If
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Stops every other playing channel that shares the master's real stop group, whatever their
    ''' play groups are.
    ''' </summary>
    Public Sub StopGroupMembers_Stop(ByVal masterchannel As Short)
        Dim chan As Short
        For chan = 1 To ADJS_AudioChannels
            If chan <> masterchannel Then
                If Preset_TempBuffer.StopGroup(chan) = Preset_TempBuffer.StopGroup(masterchannel) Then
                    If Preset_TempBuffer.StopGroup(chan) <> "-" Then
                        If ADJS_ChannelIsPlaying(chan) Then
                            StopSound_Chain(chan, ClickFix)
                        End If
                    End If
                End If
            End If
        Next
    End Sub

    Public Sub StopGroupMembers_Pause(ByVal masterchannel As Short)

    End Sub

    ''' <summary>
    ''' Sets the Restart flag and keeps the options consistent: Restart clears Hold, Pause and Jump,
    ''' and each of those setters clears Restart in turn. The UI, touchscreen and external displays
    ''' are updated for every flag that changed.
    ''' </summary>
    Public Sub SetRestart(ByVal channel As Short, ByVal state As Boolean)
        Preset_TempBuffer.Restart(channel) = state
        ' Each cleared flag is pushed to the main UI, the T3 panel and the touchscreen, so all of
        ' them show the same combination.
        If Preset_TempBuffer.Restart(channel) And Preset_TempBuffer.Hold(channel) Then
            Preset_TempBuffer.Hold(channel) = False
            Set_Hold(channel, False)
            T3_Set_Hold(channel, False)
            Touchscreen.SetHoldColors(channel, Color.White)
        End If
        If Preset_TempBuffer.Restart(channel) And Preset_TempBuffer.Pause(channel) Then
            Preset_TempBuffer.Pause(channel) = False
            Set_Pause(channel, False)
            T3_Set_Pause(channel, False)
            Touchscreen.SetPauseColors(channel, Color.White)
        End If
        If Preset_TempBuffer.Restart(channel) And Preset_TempBuffer.Jump(channel) Then
            Preset_TempBuffer.Jump(channel) = False
            Set_Jump(channel, False)
            T3_Set_Jump(channel, False)
            Touchscreen.SetJumpColors(channel, Color.White)
        End If
        ' DarkTurquoise marks an active option on the touchscreen, and White an inactive one.
        If Preset_TempBuffer.Restart(channel) Then
            Touchscreen.SetRestartColors(channel, Color.DarkTurquoise)
        Else
            Touchscreen.SetRestartColors(channel, Color.White)
        End If
        ' The DM500 display is redrawn only on screen 1 (in size option 1) or screen 21. Restart
        ' and the options it may have cleared are all redrawn.
        If Preferences.chkDM500Enabled.Checked Then
            Select Case DM500ActiveScreen
                Case 1
                    If Preferences.optDM500Size_1.Checked Then
                        DM500_Draw_ChannelOptionsLine(channel, 1)
                        DM500_Draw_ChannelOptionsLine(channel, 3)
                        DM500_Draw_ChannelOptionsLine(channel, 4)
                        DM500_Draw_ChannelOptionsLine(channel, 5)
                    End If
                Case 21
                    DM500_Draw_ChannelOption(channel, 1)
                    DM500_Draw_ChannelOption(channel, 3)
                    DM500_Draw_ChannelOption(channel, 4)
                    DM500_Draw_ChannelOption(channel, 5)
            End Select
        End If
        ' TR devices: TR-1 refreshes each affected option unless burst mode is on, TR-2 only on
        ' its screen 2, and TR-3 only on screen 3, edit page 2.
        If Preferences.chkTREnabled.Checked Then
            Select Case ComMode
                Case "TR-1"
                    ' In EA9710 burst mode the single-option updates are skipped.
                    If Not EA9710OptionBurstMode Then
                        EA9710SetSingleSoundOption(channel, "Restart")
                        EA9710SetSingleSoundOption(channel, "Pause")
                        EA9710SetSingleSoundOption(channel, "Hold")
                        EA9710SetSingleSoundOption(channel, "Jump")
                    End If

                Case "TR-2"
                    If EA408ActiveScreen = 2 Then EA408SingleSoundOptionChange(1, channel)

                Case "TR-3"
                    If GTT70ActiveScreen = 3 And GTT70ActiveEditPage = 2 Then
                        Set_Single_Editscreen_2_Parameter(channel, "Restart")
                        Set_Single_Editscreen_2_Parameter(channel, "Pause")
                        Set_Single_Editscreen_2_Parameter(channel, "Hold")
                        Set_Single_Editscreen_2_Parameter(channel, "Jump")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Stores the loop flag and applies it to a playing channel at once. It then refreshes the
    ''' touchscreen, the audio editor checkbox when the editor shows the selected channel, and the
    ''' DM500 and TR displays for Loop and Jump.
    ''' </summary>
    Public Sub SetLoop(ByVal channel As Short, ByVal state As Boolean)
        Preset_TempBuffer.Looped(channel) = state
        ' ChangeLoopOnTheFly does nothing for a stopped channel, which then only uses the flag on
        ' its next start.
        ChangeLoopOnTheFly(channel, state)
        If Preset_TempBuffer.Looped(channel) Then
            Touchscreen.SetLoopColors(channel, Color.DarkTurquoise)
        Else
            Touchscreen.SetLoopColors(channel, Color.White)
        End If
        ' The audio editor checkbox follows only when the editor is visible and its channel is the
        ' selected one.
        If AudioEditor.Visible And SelectedChannel = SelectedAudioEditorChannel Then AudioEditor.chkLoop.Checked = state
        If Preferences.chkDM500Enabled.Checked Then
            Select Case DM500ActiveScreen
                Case 1
                    If Preferences.optDM500Size_1.Checked Then
                        DM500_Draw_ChannelOptionsLine(channel, 2)
                        DM500_Draw_ChannelOptionsLine(channel, 5)
                    End If
                Case 21
                    DM500_Draw_ChannelOption(channel, 2)
                    DM500_Draw_ChannelOption(channel, 5)
            End Select
        End If
        If Preferences.chkTREnabled.Checked Then
            Select Case ComMode
                Case "TR-1"
                    If Not EA9710OptionBurstMode Then
                        EA9710SetSingleSoundOption(channel, "Loop")
                        EA9710SetSingleSoundOption(channel, "Jump")
                    End If

                Case "TR-2"
                    If EA408ActiveScreen = 2 Then EA408SingleSoundOptionChange(2, channel)

                Case "TR-3"
                    If GTT70ActiveScreen = 3 And GTT70ActiveEditPage = 2 Then
                        Set_Single_Editscreen_2_Parameter(channel, "Loop")
                        Set_Single_Editscreen_2_Parameter(channel, "Jump")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Stores the Pause flag. Setting it clears Restart, since the two are exclusive, and the same
    ''' touchscreen, DM500 and TR refreshes are done for both options.
    ''' </summary>
    Public Sub SetPause(ByVal channel As Short, ByVal state As Boolean)
        Preset_TempBuffer.Pause(channel) = state
        ' Clearing Restart here mirrors SetRestart, which clears Pause, so only one of the two can
        ' be active.
        If Preset_TempBuffer.Pause(channel) And Preset_TempBuffer.Restart(channel) Then
            Preset_TempBuffer.Restart(channel) = False
            Set_Restart(channel, False)
            T3_Set_Restart(channel, False)
            Touchscreen.SetRestartColors(channel, Color.White)
        End If
        If Preset_TempBuffer.Pause(channel) Then
            Touchscreen.SetPauseColors(channel, Color.DarkTurquoise)
        Else
            Touchscreen.SetPauseColors(channel, Color.White)
        End If
        If Preferences.chkDM500Enabled.Checked Then
            Select Case DM500ActiveScreen
                Case 1
                    If Preferences.optDM500Size_1.Checked Then
                        DM500_Draw_ChannelOptionsLine(channel, 3)
                        DM500_Draw_ChannelOptionsLine(channel, 1)
                    End If
                Case 21
                    DM500_Draw_ChannelOption(channel, 3)
                    DM500_Draw_ChannelOption(channel, 1)
            End Select
        End If
        If Preferences.chkTREnabled.Checked Then
            Select Case ComMode
                Case "TR-1"
                    If Not EA9710OptionBurstMode Then
                        EA9710SetSingleSoundOption(channel, "Pause")
                        EA9710SetSingleSoundOption(channel, "Restart")
                    End If
                Case "TR-2"
                    If EA408ActiveScreen = 2 Then EA408SingleSoundOptionChange(3, channel)
                Case "TR-3"
                    If GTT70ActiveScreen = 3 And GTT70ActiveEditPage = 2 Then
                        Set_Single_Editscreen_2_Parameter(channel, "Pause")
                        Set_Single_Editscreen_2_Parameter(channel, "Restart")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Stores the Hold flag, clears Restart when Hold is set, and refreshes Hold and Restart on
    ''' every display, the same pattern as SetPause.
    ''' </summary>
    Public Sub SetHold(ByVal channel As Short, ByVal state As Boolean)
        Preset_TempBuffer.Hold(channel) = state
        If Preset_TempBuffer.Hold(channel) And Preset_TempBuffer.Restart(channel) Then
            Preset_TempBuffer.Restart(channel) = False
            Set_Restart(channel, False)
            T3_Set_Restart(channel, False)
            Touchscreen.SetRestartColors(channel, Color.White)
        End If
        If Preset_TempBuffer.Hold(channel) Then
            Touchscreen.SetHoldColors(channel, Color.DarkTurquoise)
        Else
            Touchscreen.SetHoldColors(channel, Color.White)
        End If
        If Preferences.chkDM500Enabled.Checked Then
            Select Case DM500ActiveScreen
                Case 1
                    If Preferences.optDM500Size_1.Checked Then
                        DM500_Draw_ChannelOptionsLine(channel, 4)
                        DM500_Draw_ChannelOptionsLine(channel, 1)
                    End If
                Case 21
                    DM500_Draw_ChannelOption(channel, 4)
                    DM500_Draw_ChannelOption(channel, 1)
            End Select
        End If
        If Preferences.chkTREnabled.Checked Then
            Select Case ComMode
                Case "TR-1"
                    If Not EA9710OptionBurstMode Then
                        EA9710SetSingleSoundOption(channel, "Hold")
                        EA9710SetSingleSoundOption(channel, "Restart")
                    End If
                Case "TR-2"
                    If EA408ActiveScreen = 2 Then EA408SingleSoundOptionChange(4, channel)
                Case "TR-3"
                    If GTT70ActiveScreen = 3 And GTT70ActiveEditPage = 2 Then
                        Set_Single_Editscreen_2_Parameter(channel, "Hold")
                        Set_Single_Editscreen_2_Parameter(channel, "Restart")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Stores the Jump flag, clears Restart when Jump is set, and refreshes Jump, Restart and Loop
    ''' on the DM500 and TR displays.
    ''' </summary>
    Public Sub SetJump(ByVal channel As Short, ByVal state As Boolean)
        Preset_TempBuffer.Jump(channel) = state
        If Preset_TempBuffer.Jump(channel) And Preset_TempBuffer.Restart(channel) Then
            Preset_TempBuffer.Restart(channel) = False
            Set_Restart(channel, False)
            T3_Set_Restart(channel, False)
            Touchscreen.SetRestartColors(channel, Color.White)
        End If
        If Preset_TempBuffer.Jump(channel) Then
            Touchscreen.SetJumpColors(channel, Color.DarkTurquoise)
        Else
            Touchscreen.SetJumpColors(channel, Color.White)
        End If
        If Preferences.chkDM500Enabled.Checked Then
            Select Case DM500ActiveScreen
                Case 1
                    If Preferences.optDM500Size_1.Checked Then
                        DM500_Draw_ChannelOptionsLine(channel, 5)
                        DM500_Draw_ChannelOptionsLine(channel, 1)
                        DM500_Draw_ChannelOptionsLine(channel, 2)
                    End If
                Case 21
                    DM500_Draw_ChannelOption(channel, 5)
                    DM500_Draw_ChannelOption(channel, 1)
                    DM500_Draw_ChannelOption(channel, 2)
            End Select
        End If
        If Preferences.chkTREnabled.Checked Then
            Select Case ComMode
                Case "TR-1"
                    If Not EA9710OptionBurstMode Then
                        EA9710SetSingleSoundOption(channel, "Jump")
                        EA9710SetSingleSoundOption(channel, "Restart")
                        EA9710SetSingleSoundOption(channel, "Loop")
                    End If
                Case "TR-2"
                    If EA408ActiveScreen = 2 Then EA408SingleSoundOptionChange(5, channel)
                Case "TR-3"
                    If GTT70ActiveScreen = 3 And GTT70ActiveEditPage = 2 Then
                        Set_Single_Editscreen_2_Parameter(channel, "Jump")
                        Set_Single_Editscreen_2_Parameter(channel, "Restart")
                        Set_Single_Editscreen_2_Parameter(channel, "Loop")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Stores the Auto flag, which decides whether a newly loaded entry plays by itself, and
    ''' refreshes the matching option on the DM500 and TR displays.
    ''' </summary>
    Public Sub SetAuto(ByVal channel As Short, ByVal state As Boolean)
        Preset_TempBuffer.Auto(channel) = state
        If Preferences.chkDM500Enabled.Checked Then
            Select Case DM500ActiveScreen
                Case 1
                    If Preferences.optDM500Size_1.Checked Then DM500_Draw_ChannelOptionsLine(channel, 7)
                Case 21
                    DM500_Draw_ChannelOption(channel, 7)
            End Select
        End If
        If Preferences.chkTREnabled.Checked Then
            Select Case ComMode
                Case "TR-1"
                    If Not EA9710OptionBurstMode Then EA9710SetSingleSoundOption(channel, "Auto")
                Case "TR-2"
                    If EA408ActiveScreen = 2 Then EA408SingleSoundOptionChange(6, channel)
                Case "TR-3"
                    If GTT70ActiveScreen = 3 And GTT70ActiveEditPage = 2 Then Set_Single_Editscreen_2_Parameter(channel, "Auto")
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Stores the range start in milliseconds and shows it as a time string in the UI.
    ''' </summary>
    Public Sub SetRangeStart(ByVal channel As Short, ByVal MSec As Integer)
        Preset_TempBuffer.RangeStart(channel) = MSec
        Set_RangeStart(channel, ADJS_ConvertMSToTimeString(MSec, True, False))
    End Sub

    Public Sub SetRangeEnd(ByVal channel As Short, ByVal MSec As Integer)
        Preset_TempBuffer.RangeEnd(channel) = MSec
        Set_RangeEnd(channel, ADJS_ConvertMSToTimeString(MSec, True, False))
    End Sub

    ''' <summary>
    ''' Stores the range flag. The running playback changes only when on-the-fly range playback is
    ''' enabled in the preferences; otherwise the flag takes effect on the next start.
    ''' </summary>
    Public Sub SetRange(ByVal channel As Short, ByVal state As Boolean)
        Preset_TempBuffer.RangeEnabled(channel) = state
        ' ChangeRangeOnTheFly restarts playback through a play call, so it is applied only when
        ' the preference allows interrupting a running sound.
        If Preferences.chkRangePlaybackOnTheFly.Checked Then
            ChangeRangeOnTheFly(channel, state)
        End If
        If AudioEditor.Visible And SelectedChannel = SelectedAudioEditorChannel Then AudioEditor.chkRange.Checked = state
        If Preferences.chkTREnabled.Checked Then
            Select Case ComMode
                Case "TR-1"
                Case "TR-2"
                Case "TR-3"
                    If GTT70ActiveScreen = 3 And GTT70ActiveEditPage = 2 Then
                        Set_Single_Editscreen_2_Parameter(channel, "Range")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Stores the fade-in time string as given; "-" means no fade-in, which PlaySound_Chain and
    ''' RestartSound_Chain check for.
    ''' </summary>
    Public Sub SetFadeIn(ByVal channel As Short, ByVal time As String)
        Preset_TempBuffer.FadeIn(channel) = time
        If Preferences.chkTREnabled.Checked Then
            Select Case ComMode
                Case "TR-1"
                    'nothing to do here
                Case "TR-2"
                    'nothing to do here
                Case "TR-3"
                    If GTT70ActiveScreen = 3 And GTT70ActiveEditPage = 2 Then
                        Set_Single_Editscreen_2_Parameter(channel, "Fade-In Time")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Steps the fade-in time through the fixed ring "-", 0.05, 0.1, 0.25, 0.5, 0.75, 1, 2 … 30 and
    ''' back to "-", up for state True and down for False, then writes it to the buffer and the UI.
    ''' </summary>
    Public Sub Inc_Dec_FadeIn(ByVal channel As Short, ByVal state As Boolean)
        Dim inc_dec As String = Preset_TempBuffer.FadeIn(channel)
        ' Val parses the leading number and is stored as an Integer, so it is only meaningful for
        ' the whole-second values that reach the Case Else branches.
        Dim inc_dec_val As Integer = Val(Preset_TempBuffer.FadeIn(channel))
        If state Then
            Select Case inc_dec
                Case "-"
                    inc_dec = "0.05"
                Case "0.05"
                    inc_dec = "0.1"
                Case "0.1"
                    inc_dec = "0.25"
                Case "0.25"
                    inc_dec = "0.5"
                Case "0.5"
                    inc_dec = "0.75"
                Case "0.75"
                    inc_dec = "1"
                ' Whole seconds count up by one: "30" becomes 31, which wraps to "-".
                Case Else
                    inc_dec_val += 1
                    If inc_dec_val = 31 Then
                        inc_dec = "-"
                    Else
                        inc_dec = inc_dec_val.ToString
                    End If
            End Select

        ElseIf Not state Then
            Select Case inc_dec
                Case "-"
                    ' Stepping down from "-" wraps to the maximum of 30 seconds.
                    inc_dec = "30"
                Case "0.05"
                    inc_dec = "-"
                Case "0.1"
                    inc_dec = "0.05"
                Case "0.25"
                    inc_dec = "0.1"
                Case "0.5"
                    inc_dec = "0.25"
                Case "0.75"
                    inc_dec = "0.5"
                ' Whole seconds count down by one: "1" becomes 0, which continues into the
                ' fractional steps at "0.75".
                Case Else
                    inc_dec_val -= 1
                    If inc_dec_val = 0 Then
                        inc_dec = "0.75"
                    Else
                        inc_dec = inc_dec_val.ToString
                    End If
            End Select
        End If

        ' The buffer is updated before the UI control, so display handlers reading
        ' Preset_TempBuffer see the new value.
        SetFadeIn(channel, inc_dec)
        Set_FadeIn(channel, inc_dec)
    End Sub

    Public Sub SetFadeOut(ByVal channel As Short, ByVal time As String)
        Preset_TempBuffer.FadeOut(channel) = time
        If Preferences.chkTREnabled.Checked Then
            Select Case ComMode
                Case "TR-1"
                    'nothing to do here
                Case "TR-2"
                    'nothing to do here
                Case "TR-3"
                    If GTT70ActiveScreen = 3 And GTT70ActiveEditPage = 2 Then
                        Set_Single_Editscreen_2_Parameter(channel, "Fade-Out Time")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Same ring of fade-out times as Inc_Dec_FadeIn: "-", 0.05 … 0.75, then 1 to 30 seconds,
    ''' wrapping both ways.
    ''' </summary>
    Public Sub Inc_Dec_FadeOut(ByVal channel As Short, ByVal state As Boolean)
        Dim inc_dec As String = Preset_TempBuffer.FadeOut(channel)
        Dim inc_dec_val As Integer = Val(Preset_TempBuffer.FadeOut(channel))
        If state Then
            Select Case inc_dec
                Case "-"
                    inc_dec = "0.05"
                Case "0.05"
                    inc_dec = "0.1"
                Case "0.1"
                    inc_dec = "0.25"
                Case "0.25"
                    inc_dec = "0.5"
                Case "0.5"
                    inc_dec = "0.75"
                Case "0.75"
                    inc_dec = "1"
                Case Else
                    inc_dec_val += 1
                    If inc_dec_val = 31 Then
                        inc_dec = "-"
                    Else
                        inc_dec = inc_dec_val.ToString
                    End If
            End Select

        ElseIf Not state Then
            Select Case inc_dec
                Case "-"
                    inc_dec = "30"
                Case "0.05"
                    inc_dec = "-"
                Case "0.1"
                    inc_dec = "0.05"
                Case "0.25"
                    inc_dec = "0.1"
                Case "0.5"
                    inc_dec = "0.25"
                Case "0.75"
                    inc_dec = "0.5"
                Case Else
                    inc_dec_val -= 1
                    If inc_dec_val = 0 Then
                        inc_dec = "0.75"
                    Else
                        inc_dec = inc_dec_val.ToString
                    End If
            End Select
        End If

        SetFadeOut(channel, inc_dec)
        Set_FadeOut(channel, inc_dec)
    End Sub

    Public Sub SetFadeInCurve(ByVal channel As Short, ByVal curve As String)
        Preset_TempBuffer.FadeInCurve(channel) = curve
        If Preferences.chkTREnabled.Checked Then
            Select Case ComMode
                Case "TR-1"
                    'nothing to do here
                Case "TR-2"
                    'nothing to do here
                Case "TR-3"
                    If GTT70ActiveScreen = 3 And GTT70ActiveEditPage = 2 Then
                        Set_Single_Editscreen_2_Parameter(channel, "Fade-In Curve")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Cycles the fade-in curve Slow, Linear, Fast, Smooth forward for state True and backward for
    ''' False. A stored value outside these four leaves inc_dec empty, and that empty string is what
    ''' gets stored.
    ''' </summary>
    Public Sub Inc_Dec_FadeInCurve(ByVal channel As Short, ByVal state As Boolean)
        Dim inc_dec As String = ""
        If state Then
            Select Case Preset_TempBuffer.FadeInCurve(channel)
                Case "Slow"
                    inc_dec = "Linear"
                Case "Linear"
                    inc_dec = "Fast"
                Case "Fast"
                    inc_dec = "Smooth"
                Case "Smooth"
                    inc_dec = "Slow"
            End Select
        ElseIf Not state Then
            Select Case Preset_TempBuffer.FadeInCurve(channel)
                Case "Slow"
                    inc_dec = "Smooth"
                Case "Linear"
                    inc_dec = "Slow"
                Case "Fast"
                    inc_dec = "Linear"
                Case "Smooth"
                    inc_dec = "Fast"
            End Select
        End If

        ' The buffer is written first, then the UI control, in the same order as the other Inc_Dec
        ' setters.
        SetFadeInCurve(channel, inc_dec)
        Set_FadeInCurve(channel, inc_dec)
    End Sub

    Public Sub SetFadeOutCurve(ByVal channel As Short, ByVal curve As String)
        Preset_TempBuffer.FadeOutCurve(channel) = curve
        If Preferences.chkTREnabled.Checked Then
            Select Case ComMode
                Case "TR-1"
                    'nothing to do here
                Case "TR-2"
                    'nothing to do here
                Case "TR-3"
                    If GTT70ActiveScreen = 3 And GTT70ActiveEditPage = 2 Then
                        Set_Single_Editscreen_2_Parameter(channel, "Fade-Out Curve")
                    End If
            End Select
        End If
    End Sub

    Public Sub Inc_Dec_FadeOutCurve(ByVal channel As Short, ByVal state As Boolean)
        Dim inc_dec As String = ""
        If state Then
            Select Case Preset_TempBuffer.FadeOutCurve(channel)
                Case "Slow"
                    inc_dec = "Linear"
                Case "Linear"
                    inc_dec = "Fast"
                Case "Fast"
                    inc_dec = "Smooth"
                Case "Smooth"
                    inc_dec = "Slow"
            End Select
        ElseIf Not state Then
            Select Case Preset_TempBuffer.FadeOutCurve(channel)
                Case "Slow"
                    inc_dec = "Smooth"
                Case "Linear"
                    inc_dec = "Slow"
                Case "Fast"
                    inc_dec = "Linear"
                Case "Smooth"
                    inc_dec = "Fast"
            End Select
        End If

        SetFadeOutCurve(channel, inc_dec)
        Set_FadeOutCurve(channel, inc_dec)
    End Sub

    ''' <summary>
    ''' Stores the fades switch. PlaySound_Chain, RestartSound_Chain and StopSound_Chain only use
    ''' the fade times when it is on.
    ''' </summary>
    Public Sub SetFades(ByVal channel As Short, ByVal state As Boolean)
        Preset_TempBuffer.FadesEnabled(channel) = state
        If Preferences.chkTREnabled.Checked Then
            Select Case ComMode
                Case "TR-1"
                    'nothing to do here
                Case "TR-2"
                    'nothing to do here
                Case "TR-3"
                    If GTT70ActiveScreen = 3 And GTT70ActiveEditPage = 2 Then
                        Set_Single_Editscreen_2_Parameter(channel, "Fades")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Stores the play group string and, when To_Display is True, redraws the external displays. On
    ''' DM500 screen 1 and the TR devices the sound name line is redrawn, skipped for channels
    ''' flagged by LoadSound as holding a "&gt;" entry.
    ''' </summary>
    Public Sub SetPlayGroup(ByVal channel As Short, ByVal value As String, ByVal To_Display As Boolean)
        Preset_TempBuffer.PlayGroup(channel) = value
        If Preferences.chkDM500Enabled.Checked And To_Display Then
            Select Case DM500ActiveScreen
                Case 1
                    ' The default indexed flag of Preset_TempBuffer is set for ">" entries, which
                    ' have no file name to draw.
                    If Not Preset_TempBuffer(channel) Then
                        DM500_Draw_SoundName(ExtractFilename(Preset_TempBuffer.LoadedSoundFile(channel), False), channel, DM500InvertedCharacters(channel))
                    End If
                Case 21
                    DM500_Draw_ChannelOption(channel, 8)
            End Select
        End If
        If Preferences.chkTREnabled.Checked And To_Display Then
            Select Case ComMode
                Case "TR-1"
                    If Not Preset_TempBuffer(channel) Then
                        EA9710DrawSoundName(ExtractFilename(Preset_TempBuffer.LoadedSoundFile(channel), False), channel)
                    End If
                Case "TR-2"
                    If EA408ActiveScreen = 2 Then
                        EA408SingleSoundOptionChange(7, channel)
                    Else
                        If Not Preset_TempBuffer(channel) Then
                            EA408DrawSoundName(ExtractFilename(Preset_TempBuffer.LoadedSoundFile(channel), False), channel, False)
                        End If
                    End If

                Case "TR-3"
                    If Not Preset_TempBuffer(channel) Then
                        Draw_Channel_Name(channel, ExtractFilename(Preset_TempBuffer.LoadedSoundFile(channel), False))
                    End If
                    If GTT70ActiveScreen = 3 And GTT70ActiveEditPage = 2 Then
                        Set_Single_Editscreen_2_Parameter(channel, "Play Group")
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Cycles the play group through "-" (counted as 0) and 1 to 32, wrapping both ways. Example:
    ''' up from 32 gives "-", down from "-" gives "32".
    ''' </summary>
    Public Sub Inc_Dec_PlayGroup(ByVal channel As Short, ByVal state As Boolean, ByVal To_Display As Boolean)
        Dim inc_dec_val As Integer
        ' "-" maps to 0 so the arithmetic can treat no group as the step just below group 1.
        If Preset_TempBuffer.PlayGroup(channel) = "-" Then
            inc_dec_val = 0
        Else
            inc_dec_val = Val(Preset_TempBuffer.PlayGroup(channel))
        End If
        ' The bounds keep the value inside 0 to 32, which matches the PlayGroupIsInPlay array.
        If state Then
            If inc_dec_val < 32 Then
                inc_dec_val += 1
            ElseIf inc_dec_val = 32 Then
                inc_dec_val = 0
            End If
        ElseIf Not state Then
            If inc_dec_val > 0 Then
                inc_dec_val -= 1
            ElseIf inc_dec_val = 0 Then
                inc_dec_val = 32
            End If
        End If

        ' Values 1 to 32 are stored as their number string and 0 is stored as "-", in the buffer,
        ' the UI and the T3 panel.
        Select Case inc_dec_val
            Case 1 To 32
                SetPlayGroup(channel, inc_dec_val.ToString, To_Display)
                Set_PlayGroup(channel, inc_dec_val.ToString)
                T3_Set_PlayGroup(channel, inc_dec_val.ToString)
            Case 0
                SetPlayGroup(channel, "-", To_Display)
                Set_PlayGroup(channel, "-")
                T3_Set_PlayGroup(channel, "-")
        End Select
    End Sub

    ''' <summary>
    ''' Stores the stop group string and updates the external displays the same way SetPlayGroup
    ''' does, drawing option 9 on DM500 screen 21.
    ''' </summary>
    Public Sub SetStopGroup(ByVal channel As Short, ByVal value As String, ByVal To_Display As Boolean)
        Preset_TempBuffer.StopGroup(channel) = value
        If Preferences.chkDM500Enabled.Checked And To_Display Then
            Select Case DM500ActiveScreen
                Case 1
                    If Not Preset_TempBuffer(channel) Then
                        DM500_Draw_SoundName(ExtractFilename(Preset_TempBuffer.LoadedSoundFile(channel), False), channel, DM500InvertedCharacters(channel))
                    End If
                Case 21
                    DM500_Draw_ChannelOption(channel, 9)
            End Select
        End If
        If Preferences.chkTREnabled.Checked And To_Display Then
            Select Case ComMode
                Case "TR-1"
                    If Not Preset_TempBuffer(channel) Then
                        EA9710DrawSoundName(ExtractFilename(Preset_TempBuffer.LoadedSoundFile(channel), False), channel)
                    End If
                Case "TR-2"
                    If EA408ActiveScreen = 2 Then
                        EA408SingleSoundOptionChange(8, channel)
                    Else
                        If Not Preset_TempBuffer(channel) Then
                            EA408DrawSoundName(ExtractFilename(Preset_TempBuffer.LoadedSoundFile(channel), False), channel, False)
                        End If
                    End If
                Case "TR-3"
                    If Not Preset_TempBuffer(channel) Then
                        Draw_Channel_Name(channel, ExtractFilename(Preset_TempBuffer.LoadedSoundFile(channel), False))
                    End If
                    If GTT70ActiveScreen = 3 And GTT70ActiveEditPage = 2 Then
                        Set_Single_Editscreen_2_Parameter(channel, "Stop Group")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Cycles the stop group through "-" and 1 to 32 exactly like Inc_Dec_PlayGroup.
    ''' </summary>
    Public Sub Inc_Dec_StopGroup(ByVal channel As Short, ByVal state As Boolean, ByVal To_Display As Boolean)
        Dim inc_dec_val As Integer
        If Preset_TempBuffer.StopGroup(channel) = "-" Then
            inc_dec_val = 0
        Else
            inc_dec_val = Val(Preset_TempBuffer.StopGroup(channel))
        End If
        If state Then
            If inc_dec_val < 32 Then
                inc_dec_val += 1
            ElseIf inc_dec_val = 32 Then
                inc_dec_val = 0
            End If
        ElseIf Not state Then
            If inc_dec_val > 0 Then
                inc_dec_val -= 1
            ElseIf inc_dec_val = 0 Then
                inc_dec_val = 32
            End If
        End If

        Select Case inc_dec_val
            Case 1 To 32
                SetStopGroup(channel, inc_dec_val.ToString, To_Display)
                Set_StopGroup(channel, inc_dec_val.ToString)
                T3_Set_StopGroup(channel, inc_dec_val.ToString)
            Case 0
                SetStopGroup(channel, "-", To_Display)
                Set_StopGroup(channel, "-")
                T3_Set_StopGroup(channel, "-")
        End Select

    End Sub

    ''' <summary>
    ''' Splits a single volume value over two engine controls: -100 to 0 dB sets the channel volume
    ''' with the preamp at 0, while 1 to 10 leaves the volume at 0 dB and sets the preamp level
    ''' instead.
    ''' </summary>
    Public Sub SetVolume(ByVal channel As Short, ByVal volume As Single)
        ' Each branch also resets the other control, so switching from preamp boost back to
        ' attenuation does not leave the earlier boost active.
        Select Case volume
            Case -100 To 0
                ADJS_SetPreampLevel(channel, 0)
                ADJS_Set_Volume(channel, volume)
            Case 1 To 10
                ADJS_Set_Volume(channel, 0)
                ADJS_SetPreampLevel(channel, volume)
        End Select

        Preset_TempBuffer.Volume(channel) = volume
        If Preferences.chkDM500Enabled.Checked And channel = SelectedChannel Then
            If DM500ActiveScreen = 22 And channel = DM500ActiveChannel Then
                DM500_Draw_ChannelOption2(channel, 2)
            End If
        End If
        If Preferences.chkTREnabled.Checked Then
            Select Case ComMode
                Case "TR-1"
                    'nothing to do here
                Case "TR-2"
                    'nothing to do here
                Case "TR-3"
                    If GTT70ActiveScreen = 3 And GTT70ActiveEditPage = 2 Then
                        Set_Single_Editscreen_2_Parameter(channel, "Volume")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Steps the channel volume by steps within -100 to 10, rounds it to one decimal and pushes it
    ''' to the engine, the UI slider and the volume knob.
    ''' </summary>
    Public Sub Inc_Dec_Volume(ByVal channel As Short, ByVal state As Boolean, ByVal steps As Single)
        Dim inc_dec As Single

        ' Fractional steps keep the stored fraction. Whole steps first convert the volume with
        ' CInt, so -3.4 becomes -3 before adding 1 gives -2.
        If steps < 1 Then
            inc_dec = Preset_TempBuffer.Volume(channel)
        Else
            inc_dec = CInt(Preset_TempBuffer.Volume(channel))
        End If

        ' The limit is checked before stepping, so the result can pass it by less than one step.
        ' Example: 9.5 with steps 0.5 gives 10, and a further press leaves it there.
        If state Then
            If inc_dec < 10 Then inc_dec += steps
        ElseIf Not state Then
            If inc_dec > -100 Then inc_dec -= steps
        End If
        ' Rounding to one decimal removes binary drift from repeated 0.1 steps before the value is
        ' stored and shown.
        inc_dec = Math.Round(inc_dec, 1)
        SetVolume(channel, inc_dec)
        Set_Volume(channel, inc_dec)
        SetVolumeKnob(channel)
    End Sub

    ''' <summary>
    ''' Steps the preview level in whole dB between -100 and 0 and keeps channel 0, PreviewVolume
    ''' and the preferences slider in step.
    ''' </summary>
    Public Sub Inc_Dec_PreviewVolume(ByVal state As Boolean)
        Dim inc_dec As Single
        ' CInt drops any fraction from the stored value, so each press lands on a whole dB value.
        inc_dec = CInt(PreviewVolume)
        If state Then
            If inc_dec < 0 Then inc_dec += 1
        ElseIf Not state Then
            If inc_dec > -100 Then inc_dec -= 1
        End If

        ADJS_Set_Volume(0, inc_dec)
        PreviewVolume = inc_dec
        ' The slider holds the linear value, so the dB level is converted back, the reverse of
        ' Initialize_PreviewChannel.
        Preferences.sldPreviewLevel.Value = CInt(ConvertDBToLinear(inc_dec))
        If inc_dec <= -100 Then
            Preferences.lblPreviewVolume.Text = "inf."
        Else
            Preferences.lblPreviewVolume.Text = CStr(inc_dec) & "dB"
        End If
    End Sub

    ''' <summary>
    ''' Applies the pan to the engine and stores it. The DM500 is redrawn only when this channel is
    ''' selected and shown on screen 22.
    ''' </summary>
    Public Sub SetPan(ByVal channel As Short, ByVal pan As Integer)
        ADJS_Set_Pan(channel, pan)
        Preset_TempBuffer.Pan(channel) = pan
        If Preferences.chkDM500Enabled.Checked And channel = SelectedChannel Then
            If DM500ActiveScreen = 22 And channel = DM500ActiveChannel Then
                DM500_Draw_ChannelOption2(channel, 3)
            End If
        End If
        If Preferences.chkTREnabled.Checked Then
            Select Case ComMode
                Case "TR-1"
                    'nothing to do here
                Case "TR-2"
                    'nothing to do here
                Case "TR-3"
                    If GTT70ActiveScreen = 3 And GTT70ActiveEditPage = 2 Then
                        Set_Single_Editscreen_2_Parameter(channel, "Panning")
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Steps the pan by steps within -50 to 50 and refuses any step that would pass the limit.
    ''' Example: 48 with steps 5 stays 48 instead of moving to 50.
    ''' </summary>
    Public Sub Inc_Dec_Pan(ByVal channel As Short, ByVal state As Boolean, ByVal steps As Integer)
        Dim inc_dec As Integer
        inc_dec = Preset_TempBuffer.Pan(channel)
        If state Then
            If inc_dec <= 50 - steps Then inc_dec += steps
        ElseIf Not state Then
            If inc_dec >= -50 + steps Then inc_dec -= steps
        End If
        SetPan(channel, inc_dec)
        Set_Pan(channel, inc_dec)
        SetPanKnob(channel)
    End Sub

    Public Sub SetVarispeed(ByVal channel As Short, ByVal value As Integer)
        ADJS_Set_VariSpeed(channel, value)
        Preset_TempBuffer.Varispeed(channel) = value

        If Preferences.chkTREnabled.Checked Then
            Select Case ComMode
                Case "TR-1"
                    'nothing to do here
                Case "TR-2"
                    'nothing to do here
                Case "TR-3"
                    If GTT70ActiveScreen = 3 And GTT70ActiveEditPage = 2 Then
                        Set_Single_Editscreen_2_Parameter(channel, "Varispeed")
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Steps varispeed by 1 within -20 to 20, then updates the engine, the buffer, the UI and the
    ''' varispeed knob.
    ''' </summary>
    Public Sub Inc_Dec_Varispeed(ByVal channel As Short, ByVal state As Boolean)
        Dim inc_dec As Integer
        inc_dec = Preset_TempBuffer.Varispeed(channel)
        If state Then
            If inc_dec < 20 Then inc_dec += 1
        ElseIf Not state Then
            If inc_dec > -20 Then inc_dec -= 1
        End If

        SetVarispeed(channel, inc_dec)

        Set_VariSpeed(channel, inc_dec)
        SetVarispeedKnob(channel)
    End Sub

    ''' <summary>
    ''' Stores the cue-in point in milliseconds; PlaySound_Modes and RestartSound_Chain seek there.
    ''' </summary>
    Public Sub SetCueIn(ByVal channel As Short, ByVal position As Integer)
        Preset_TempBuffer.CueInPoint(channel) = position
    End Sub

    Public Sub SetMidiInNote(ByVal channel As Short, ByVal note As Byte)
        Preset_TempBuffer.MidiInNote(channel) = note
    End Sub

    Public Sub SetMidiInChannel(ByVal channel As Short, ByVal midichannel As Byte)
        Preset_TempBuffer.MidiInChannel(channel) = midichannel
    End Sub

    Public Sub SetMidiOutNote(ByVal channel As Short, ByVal note As Byte)
        Preset_TempBuffer.MidiOutNote(channel) = note
    End Sub

    Public Sub SetMidiOutChannel(ByVal channel As Short, ByVal midichannel As Byte)
        Preset_TempBuffer.MidiOutChannel(channel) = midichannel
    End Sub

    Public Sub SetMidi(ByVal channel As Short, ByVal state As Boolean)
        Preset_TempBuffer.MidiEnabled(channel) = state
    End Sub

    Public Sub SetMTCStartTime(ByVal channel As Short, ByVal frames As Integer)
        Preset_TempBuffer.MTCStartTime(channel) = frames
    End Sub

    Public Sub SetMTCStopTime(ByVal channel As Short, ByVal frames As Integer)
        Preset_TempBuffer.MTCStopTime(channel) = frames
    End Sub

    Public Sub SetMTC(ByVal channel As Short, ByVal state As Boolean)
        Preset_TempBuffer.MTCEnabled(channel) = state
    End Sub

    Public Sub SetGPIO(ByVal channel As Short, ByVal state As Boolean)
        Preset_TempBuffer.GPIOEnabled(channel) = state
    End Sub

    ''' <summary>
    ''' Stores the speaker index and routes the channel to it at once.
    ''' </summary>
    Public Sub SetSurroundSpeaker(ByVal channel As Short, ByVal speakerindex As Integer)
        Preset_TempBuffer.SurroundSpeaker(channel) = speakerindex
        ADJS_Set_Surround_Speaker(channel, speakerindex)
    End Sub

    ''' <summary>
    ''' Adds or removes all four EQ bands together and keeps Preset_TempBuffer.EQEnabled and
    ''' ADJS_EQLoadedInChannel equal.
    ''' </summary>
    Public Sub SetEqualizer(ByVal channel As Short, ByVal state As Boolean)
        If state Then
            ADJS_EQAddHighBand(channel)
            ADJS_EQAddHiMidBand(channel)
            ADJS_EQAddLoMidBand(channel)
            ADJS_EQAddLowBand(channel)
            Preset_TempBuffer.EQEnabled(channel) = True
            ADJS_EQLoadedInChannel(channel) = True
        Else
            ADJS_EQRemoveHighBand(channel)
            ADJS_EQRemoveHiMidBand(channel)
            ADJS_EQRemoveLoMidBand(channel)
            ADJS_EQRemoveLowBand(channel)
            Preset_TempBuffer.EQEnabled(channel) = False
            ADJS_EQLoadedInChannel(channel) = False
        End If
    End Sub

    ''' <summary>
    ''' Changes the high band by removing it, storing the new frequency and bandwidth, then adding
    ''' it back, so the band is rebuilt after the new values are in the buffer.
    ''' </summary>
    Public Sub SetEQHigh(ByVal channel As Short, ByVal frequency As Single, ByVal bandwidth As Single)
        ADJS_EQRemoveHighBand(channel)
        Preset_TempBuffer.EQHighFrequency(channel) = frequency
        Preset_TempBuffer.EQHighBandwidth(channel) = bandwidth
        ' The band's gain is not set here; SetEQHighGain handles it separately.
        ADJS_EQAddHighBand(channel)
        SetEQHighLabel(channel)
    End Sub

    ''' <summary>
    ''' Gain changes go straight to the existing band, with no remove and re-add.
    ''' </summary>
    Public Sub SetEQHighGain(ByVal channel As Short, ByVal gain As Single)
        ADJS_EQSetHighGain(channel, gain)
        Preset_TempBuffer.EQHighGain(channel) = gain
    End Sub

    Public Sub SetEQHiMid(ByVal channel As Short, ByVal frequency As Single, ByVal bandwidth As Single)
        ADJS_EQRemoveHiMidBand(channel)
        Preset_TempBuffer.EQHiMidFrequency(channel) = frequency
        Preset_TempBuffer.EQHiMidBandwidth(channel) = bandwidth
        ADJS_EQAddHiMidBand(channel)
        SetEQHiMidLabel(channel)
    End Sub

    Public Sub SetEQHiMidGain(ByVal channel As Short, ByVal gain As Single)
        ADJS_EQSetHiMidGain(channel, gain)
        Preset_TempBuffer.EQHiMidGain(channel) = gain
    End Sub

    Public Sub SetEQLoMid(ByVal channel As Short, ByVal frequency As Single, ByVal bandwidth As Single)
        ADJS_EQRemoveLoMidBand(channel)
        Preset_TempBuffer.EQLoMidFrequency(channel) = frequency
        Preset_TempBuffer.EQLoMidBandwidth(channel) = bandwidth
        ADJS_EQAddLoMidBand(channel)
        SetEQLoMidLabel(channel)
    End Sub

    Public Sub SetEQLoMidGain(ByVal channel As Short, ByVal gain As Single)
        ADJS_EQSetLoMidGain(channel, gain)
        Preset_TempBuffer.EQLoMidGain(channel) = gain
    End Sub

    Public Sub SetEQLow(ByVal channel As Short, ByVal frequency As Single, ByVal bandwidth As Single)
        ADJS_EQRemoveLowBand(channel)
        Preset_TempBuffer.EQLowFrequency(channel) = frequency
        Preset_TempBuffer.EQLowBandwidth(channel) = bandwidth
        ADJS_EQAddLowBand(channel)
        SetEQLowLabel(channel)
    End Sub

    Public Sub SetEQLowGain(ByVal channel As Short, ByVal gain As Single)
        ADJS_EQSetLowGain(channel, gain)
        Preset_TempBuffer.EQLowGain(channel) = gain
    End Sub

    ''' <summary>
    ''' Only 8000, 10000 and 12000 Hz have a label text; any other frequency leaves the main form
    ''' label unchanged. The label is shared, so it shows whichever channel was set last.
    ''' </summary>
    Public Sub SetEQHighLabel(ByVal channel As Short)
        Select Case Preset_TempBuffer.EQHighFrequency(channel)
            Case 8000
                MainForm.lblEQHigh.Text = "High 8K"
            Case 10000
                MainForm.lblEQHigh.Text = "High 10K"
            Case 12000
                MainForm.lblEQHigh.Text = "High 12K"
        End Select
    End Sub

    Public Sub SetEQHiMidLabel(ByVal channel As Short)
        Select Case Preset_TempBuffer.EQHiMidFrequency(channel)
            Case 3000
                MainForm.lblEQHighMid.Text = "Hi-Mid 3K"
            Case 4000
                MainForm.lblEQHighMid.Text = "Hi-Mid 4K"
            Case 5000
                MainForm.lblEQHighMid.Text = "Hi-Mid 5K"
        End Select
    End Sub

    Public Sub SetEQLoMidLabel(ByVal channel As Short)
        Select Case Preset_TempBuffer.EQLoMidFrequency(channel)
            Case 500
                MainForm.lblEQLowMid.Text = "Lo-Mid 500Hz"
            Case 1000
                MainForm.lblEQLowMid.Text = "Lo-Mid 1K"
            Case 2000
                MainForm.lblEQLowMid.Text = "Lo-Mid 2K"
        End Select
    End Sub

    Public Sub SetEQLowLabel(ByVal channel As Short)
        Select Case Preset_TempBuffer.EQLowFrequency(channel)
            Case 60
                MainForm.lblEQLow.Text = "Low 60Hz"
            Case 100
                MainForm.lblEQLow.Text = "Low 100Hz"
            Case 150
                MainForm.lblEQLow.Text = "Low 150Hz"
        End Select
    End Sub

    ''' <summary>
    ''' Clears the stored path, parameter count and program for slot 1 first, so a failed or empty
    ''' load leaves the slot empty.
    ''' </summary>
    Public Sub SetVSTEffect1Load(ByVal channel As Short, ByVal path As String)
        Preset_TempBuffer.VST1PathInfo(channel) = ""
        Preset_TempBuffer.VST1ParameterCount(channel) = 0
        Preset_TempBuffer.VST1CurrentProgram(channel) = 0
        If path <> "" Then
            If LoadVSTEffect1(channel, path) Then
                Preset_TempBuffer.VST1PathInfo(channel) = path
                ' After a successful load the parameter count is read from the effect and the
                ' parameter list resized to it. Only then is the current program read.
                Preset_TempBuffer.VST1ParameterCount(channel) = GetVSTParameterCount(channel, VST_ID_FX1(channel))
                Preset_TempBuffer.Redim_VSTParameterList(channel, Preset_TempBuffer.VST1ParameterCount(channel), 1)
                Preset_TempBuffer.VST1CurrentProgram(channel) = GetCurrentVSTProgram(channel, VST_ID_FX1(channel))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables or disables effect 1 only if an effect is loaded (VST_ID_FX1 above 0). The stored
    ''' enabled flag follows the call's success.
    ''' </summary>
    Public Sub SetVSTEffect1Enable(ByVal channel As Short, ByVal state As Boolean)
        If VST_ID_FX1(channel) > 0 Then
            If state Then
                ' If enabling fails, the flag is set False so the buffer never claims an effect is
                ' active when it is not.
                If EnableVSTEffect(channel, VST_ID_FX1(channel), True, 2) Then
                    Preset_TempBuffer.VST1Enabled(channel) = True
                Else
                    Preset_TempBuffer.VST1Enabled(channel) = False
                End If
            Else
                EnableVSTEffect(channel, VST_ID_FX1(channel), False, 2)
                Preset_TempBuffer.VST1Enabled(channel) = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies every effect 1 parameter from SourcePreset to the loaded effect and to
    ''' Preset_TempBuffer. The temp buffer's current program is used as the target program.
    ''' </summary>
    Public Sub SetVSTEffect1Parameters(ByVal channel As Short, ByRef SourcePreset As ClassPreset)
        Dim param As Short
        If VST_ID_FX1(channel) > 0 Then
            If SourcePreset.VST1ParameterCount(channel) > 0 Then
                For param = 0 To SourcePreset.VST1ParameterCount(channel) - 1
                    ' The loop bound comes from SourcePreset's count, so it assumes the temp
                    ' buffer's parameter list was resized for the same effect.
                    SetVSTParameterValue(channel, VST_ID_FX1(channel), Preset_TempBuffer.VST1CurrentProgram(channel), param, SourcePreset.VST1ParameterList(channel, param))
                    Preset_TempBuffer.VST1ParameterList(channel, param) = SourcePreset.VST1ParameterList(channel, param)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same load sequence as SetVSTEffect2Load's counterpart for slot 1, but for slot 2 and
    ''' VST_ID_FX2.
    ''' </summary>
    Public Sub SetVSTEffect2Load(ByVal channel As Short, ByVal path As String)
        Preset_TempBuffer.VST2PathInfo(channel) = ""
        Preset_TempBuffer.VST2ParameterCount(channel) = 0
        Preset_TempBuffer.VST2CurrentProgram(channel) = 0
        If path <> "" Then
            If LoadVSTEffect2(channel, path) Then
                Preset_TempBuffer.VST2PathInfo(channel) = path
                Preset_TempBuffer.VST2ParameterCount(channel) = GetVSTParameterCount(channel, VST_ID_FX2(channel))
                Preset_TempBuffer.Redim_VSTParameterList(channel, Preset_TempBuffer.VST2ParameterCount(channel), 2)
                Preset_TempBuffer.VST2CurrentProgram(channel) = GetCurrentVSTProgram(channel, VST_ID_FX2(channel))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 2 counterpart of SetVSTEffect1Enable, passing 1 instead of 2 as the last
    ''' EnableVSTEffect argument.
    ''' </summary>
    Public Sub SetVSTEffect2Enable(ByVal channel As Short, ByVal state As Boolean)
        If VST_ID_FX2(channel) > 0 Then
            If state Then
                If EnableVSTEffect(channel, VST_ID_FX2(channel), True, 1) Then
                    Preset_TempBuffer.VST2Enabled(channel) = True
                Else
                    Preset_TempBuffer.VST2Enabled(channel) = False
                End If
            Else
                EnableVSTEffect(channel, VST_ID_FX2(channel), False, 1)
                Preset_TempBuffer.VST2Enabled(channel) = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 2 counterpart of SetVSTEffect1Parameters, reading VST2ParameterList and the slot 2
    ''' program.
    ''' </summary>
    Public Sub SetVSTEffect2Parameters(ByVal channel As Short, ByRef SourcePreset As ClassPreset)
        Dim param As Short
        If VST_ID_FX2(channel) > 0 Then
            If SourcePreset.VST2ParameterCount(channel) > 0 Then
                For param = 0 To SourcePreset.VST2ParameterCount(channel) - 1
                    SetVSTParameterValue(channel, VST_ID_FX2(channel), Preset_TempBuffer.VST2CurrentProgram(channel), param, SourcePreset.VST2ParameterList(channel, param))
                    Preset_TempBuffer.VST2ParameterList(channel, param) = SourcePreset.VST2ParameterList(channel, param)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Spool state shared with SpoolTimer: the step in milliseconds, the time when stepping speeds
    ''' up, the direction ("FWD", "REW" or empty) and the channel being spooled.
    ''' </summary>
    Public SpoolDistance As Short
    Public SpoolTimeSpeedUp As DateTime
    Public SpoolDirection As String
    Public SpoolChannel As Short
    ''' <summary>
    ''' Starts fast-forward with a 1000 ms step, takes one step at once, and lets SpoolTimer repeat
    ''' the steps every 100 ms.
    ''' </summary>
    Public Sub SpoolForward(ByVal channel As Short)
        SpoolDistance = 1000
        ' After 3 seconds of holding, SpoolSound_Chain raises the step to 5000 ms.
        SpoolTimeSpeedUp = DateTime.Now.AddMilliseconds(3000)
        SpoolDirection = "FWD"
        SpoolChannel = channel
        SpoolSound_Chain()

        MainForm.SpoolTimer.Interval = 100 'ms
        MainForm.SpoolTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Starts rewind in the same way as SpoolForward, but only for a loaded channel.
    ''' </summary>
    Public Sub SpoolRewind(ByVal channel As Short)
        If Not ADJS_SoundIsLoaded(channel) Then Exit Sub
        SpoolDistance = 1000
        SpoolTimeSpeedUp = DateTime.Now.AddMilliseconds(3000)
        SpoolDirection = "REW"
        SpoolChannel = channel
        SpoolSound_Chain()

        MainForm.SpoolTimer.Interval = 100 'ms
        MainForm.SpoolTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Ends spooling by clearing the direction and stopping the timer.
    ''' </summary>
    Public Sub SpoolStop()
        SpoolDirection = ""
        MainForm.SpoolTimer.Interval = 100 'ms
        MainForm.SpoolTimer.Enabled = False
    End Sub

    ''' <summary>
    ''' Performs one spool step for SpoolChannel and does nothing unless it is playing. Reaching
    ''' either end sets the position to 0 and stops spooling.
    ''' </summary>
    Public Sub SpoolSound_Chain()
        If Not ADJS_ChannelIsPlaying(SpoolChannel) Then Exit Sub
        ' The step size stays at 1000 ms until SpoolTimeSpeedUp has passed and stays at 5000 ms
        ' from then on.
        If DateTime.Now >= SpoolTimeSpeedUp Then SpoolDistance = 5000

        Select Case SpoolDirection
            Case "FWD"
                ' Example: position 60000 with a step of 1000 in a 120000 ms sound moves to 61000.
                ' At 118500 with a step of 5000 the target 123500 passes the end, so playback goes
                ' back to 0 and spooling stops.
                If ADJS_GetPlaybackPositionMSec(SpoolChannel) + SpoolDistance < ADJS_GetSoundLengthMSec(SpoolChannel) Then
                    ADJS_SetPlaybackPosition(SpoolChannel, ADJS_GetPlaybackPositionMSec(SpoolChannel) + SpoolDistance, 0)
                    UpdateAllTimeDisplays(SpoolChannel)
                    UpdateAllProgressBars(SpoolChannel)
                    UpdateAllCountdownDisplays(SpoolChannel)
                Else
                    ' Running past the end does not stop the sound; it restarts from 0.
                    ADJS_SetPlaybackPosition(SpoolChannel, 0, 0)
                    SpoolDirection = ""
                    MainForm.SpoolTimer.Interval = 100 'ms
                    MainForm.SpoolTimer.Enabled = False
                    UpdateAllTimeDisplays(SpoolChannel)

                End If
            Case "REW"
                ' Example: position 6000 with a step of 5000 moves to 1000. At 800, which is not
                ' greater than 1000, the position becomes 0 and spooling stops.
                If ADJS_GetPlaybackPositionMSec(SpoolChannel) > SpoolDistance Then
                    ADJS_SetPlaybackPosition(SpoolChannel, ADJS_GetPlaybackPositionMSec(SpoolChannel) - SpoolDistance, 0)
                    UpdateAllTimeDisplays(SpoolChannel)
                    UpdateAllProgressBars(SpoolChannel)
                    UpdateAllCountdownDisplays(SpoolChannel)
                Else
                    ADJS_SetPlaybackPosition(SpoolChannel, 0, 0)
                    SpoolDirection = ""
                    MainForm.SpoolTimer.Interval = 100 'ms
                    MainForm.SpoolTimer.Enabled = False
                    UpdateAllTimeDisplays(SpoolChannel)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Header data for a channel's WAV file, filled by Read_WAV_File_Info and zeroed by
    ''' Reset_WAV_File_Info. Bitrate is in kbit/s and TrackLength is a TimeSpan text such as
    ''' "00:00:10".
    ''' </summary>
    Public Structure sWaveInfo
        Public BytesPerSample As Long
        Public NumberOfSamples As Long
        Public AudioFormat As Long
        Public NumberOfChannels As Long
        Public SampleRate As Long
        Public BitsPerSample As Long
        Public Bitrate As Long
        Public TrackLength As String
    End Structure

    ''' <summary>
    ''' One entry per channel index, 0 to 64.
    ''' </summary>
    Public WaveInfo(64) As sWaveInfo

End Module
