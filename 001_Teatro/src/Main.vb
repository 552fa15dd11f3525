Imports C1.Win.C1Sizer
Imports Syncfusion.Grid.Base
Imports Syncfusion.Grid.Windows
Imports Syncfusion.WinForms.Core.Misc
Imports Syncfusion.Windows.Forms.Grid
Imports System.Windows.Forms
Imports System.IO

''' <summary>
''' Shared state, the startup sequence, timer tick handlers, and the routines that mirror a
''' channel's status to the grid, T3 view, touchscreen and remote devices. Channel 0 is the preview
''' channel, and the per-channel display routines return at once for it.
''' </summary>
Module Main

    Public DisplayFullPath As Boolean
    ''' <summary>
    ''' Started in Initialize_All; GetCurrentStopwatchTime returns its elapsed milliseconds.
    ''' </summary>
    Public StopwatchTimer As Stopwatch

    ''' <summary>
    ''' These dialogs are single shared instances, so settings such as Filter and InitialDirectory
    ''' carry over from one use to the next unless the caller resets them.
    ''' </summary>
    Public OpenFileDialog As New OpenFileDialog
    Public SaveFileDialog As New SaveFileDialog
    Public FontDialog As New FontDialog
    Public FolderDialog As New FolderBrowserDialog
    Public ColorDialog As New ColorDialog

    'Application related directory inidication
    Public ApplicationPath As String = New FileInfo(Application.ExecutablePath).DirectoryName
    Public DesktopPath As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)

    'User related directory pointers
    Public SoundDirectory As String = ""
    Public PlaylistDirectory As String = ""
    Public VSTEffectsDirectory As String = ""
    Public LogFileDirectory As String = ""
    Public ChannelLayoutDirectory As String = ""
    Public ExternalWaveEditorPath As String = ""
    Public ExternalExcelAppPath As String = ""

    'Special folders
    Public UsersCommonDocumentsBribeRixTeatro5Folder As String = ""
    Public UsersMyDocumentsFolder As String = ""
    Public UsersMyPlaylistsFolder As String = ""
    Public UsersMyLogfilesFolder As String = ""
    Public UsersMyChannelLayoutsFolder As String = ""
    Public UsersMyErrorLogsFolder As String = ""

    ''' <summary>
    ''' SelectChannel only assigns values from 1 to 64 here; the value is 1 until a channel is
    ''' selected.
    ''' </summary>
    Public SelectedChannel As Short = 1
    Public SelectedAudioEditorChannel As Short = 1
    Public LoadedPlaylistPath As String = ""
    Public LoadedPlaylistFile As String = ""
    Public LoadedPlaylistName As String = ""
    Public LoadedLayoutFile As String = ""
    Public ErrorMessage As String = ""

    'Setup related buffer
    Public InitialSplashScreenDone As Boolean = False
    Public EnableDebugOutput As Boolean = False

    'Preview favourites related global pointer
    Public PreviewFavouritesIndex As Integer = 0
    Public PreviewFavourites() As String

    'Preview dialog related global buffer
    Public PreviewDialogTop As Integer = 0
    Public PreviewDialogLeft As Integer = 0
    Public PreviewDialogHeight As Integer = 0
    Public PreviewDialogWidth As Integer = 0
    Public PreviewDialogSplitter As Integer = 0
    Public PreviewControlTop As Integer = 0
    Public PreviewControlLeft As Integer = 0

    'Info dialog related global buffer
    Public SoundInfoSplitterPosition As Integer = 0

    'Color status related buffer for the positional flashing of buttons
    Public ButtonColorState As Boolean = True

    'Processing buffers
    Public MouseInvalid As Boolean = False
    ''' <summary>
    ''' Only "english" and "deutsch" are compared. Several routines treat any value other than
    ''' "english" as German, while SelectChannel leaves its labels unchanged for other values.
    ''' </summary>
    Public UILanguage As String = "english"
    Public ChannelModifier As Short = 0
    Public KeyPressed As Boolean = False
    ''' <summary>
    ''' Set just before End when no sound card is found.
    ''' </summary>
    Public ForceProgramEnd As Boolean = False

    'CD ripping and file conversion related buffer
    Public CDRippingDone As Boolean = False
    Public CDRippingCancel As Boolean = False
    Public WavWritingDone As Boolean = False
    Public ArchivingCancel As Boolean = False

    'Tooltip object for the soundlist
    Public SoundlistToolTip As New ToolTip()

    'Global operation objects initialization
    Public Sub Initialize_All()

        '---------------------------------------------------------------------------
        'Seek for command line parameters
        '---------------------------------------------------------------------------
        For Each cmd As String In My.Application.CommandLineArgs
            ' Only an argument equal to "-debug" does anything; all others are ignored.
            Select Case cmd
                Case "-debug" '<------------------------------------- SWITCH ON DEBUGGING OUTPUT AND FORMS
                    '-----------------------------------------------------------------
                    EnableDebugOutput = True
                    '-----------------------------------------------------------------

                    'Make the System Messages window visible
                    SystemMessages.Show()

                    'Move the system message console window to top left by default
                    SystemMessages.Top = 10
                    SystemMessages.Left = 10

                    'Set the window always visible (on top)
                    SystemMessages.TopMost = True
                    SystemMessages.chkAlwaysOnTop.Checked = True

                    'Include all message sources, but deselect showing unprocessed events
                    SystemMessages.mnuAudioEngine.Checked = True
                    SystemMessages.mnuAudioEngineErrors.Checked = True
                    SystemMessages.mnuSystem.Checked = True
                    SystemMessages.mnuEnabled.Checked = True
                    SystemMessages.mnuRemote.Checked = True

                    'Update the message window to show formatting changes
                    SystemMessages.Refresh()
            End Select
        Next


        'Hide the system messages from the menu if debugging output is disabled
        If EnableDebugOutput = False Then

            'Disable the message source checkmarks
            SystemMessages.mnuAudioEngine.Checked = False
            SystemMessages.mnuAudioEngineErrors.Checked = False
            SystemMessages.mnuSystem.Checked = False
            SystemMessages.mnuEnabled.Checked = False
            ' Without -debug, every message source is unchecked, including the MIDI monitor and
            ' unprocessed events. The -debug branch leaves those two as they were.
            SystemMessages.mnuMIDIMonitor.Checked = False
            SystemMessages.mnuShowUnprocessedEvents.Checked = False
            SystemMessages.mnuRemote.Checked = False

            'Update the message window to show formatting changes
            SystemMessages.Refresh()

        End If


        '---------------------------------------------------------------------------
        'Check for an available sound card and exit if missing
        '---------------------------------------------------------------------------
        If SoundCardInstalled() = False Then
            ' End stops the program at once, so none of the initialization below runs.
            Audio.NoOutputDeviceWarning()
            ForceProgramEnd = True
            End
        End If


        '---------------------------------------------------------------------------
        'Add stopwatch for time measure backups
        '---------------------------------------------------------------------------
        StopwatchTimer = Stopwatch.StartNew


        '---------------------------------------------------------------------------
        'Creation of different program related operational folders
        '---------------------------------------------------------------------------
        File_ReadWrite.Create_CommonDocumentsFolder()   'All users general
        ' Base folders for all users and for the current user come first, then their default
        ' subfolders, then the default files copied into them.
        File_ReadWrite.Create_MyDocumentsFolder()       'Current users general

        File_ReadWrite.Create_CommonDocumentsDefaultFolders() 'All users directories
        File_ReadWrite.Create_MyDocumentsDefaultFolders()     'Current users related directories

        File_ReadWrite.Copy_DefaultFiles()              'Default system files to the current users directories


        '---------------------------------------------------------------------------
        'You cannot specify the port names in the designer, but you can 
        'in the code by using values in .NET SerialPort.GetPortNames method.
        '---------------------------------------------------------------------------
        'Generate serial port array for the hardware devices
        DM500.GetSerialPortNames()


        '---------------------------------------------------------------------------
        'Create the PIO objects before the linking of the physical signals
        '---------------------------------------------------------------------------
        GPIO.Initialize_PIOGrid()


        '---------------------------------------------------------------------------
        'Reading user settings from the windows registry
        '---------------------------------------------------------------------------
        Registry.ReadSettingsFromRegistry()


        '---------------------------------------------------------------------------
        'Preset related initialization
        '---------------------------------------------------------------------------
        Presets.Initialize_Preset_TempBuffer()


        '---------------------------------------------------------------------------
        'Creation of the audio playback objects and audio processing environment
        '---------------------------------------------------------------------------
        Audio.Initialize_AudioSystem()
        ' The preview channel is set up after the main audio system. Elsewhere in this module,
        ' channel 0 is the preview channel.
        Audio.Initialize_PreviewChannel()


        '---------------------------------------------------------------------------
        'Creation of all the objects required for the main windows soundlist
        '---------------------------------------------------------------------------
        SfGridSetup.Setup_Grid()


        '---------------------------------------------------------------------------
        'Creation of the critical data handling objects for the T3 user interface
        '---------------------------------------------------------------------------
        T3_Interface.T3_Create_Interface()


        '---------------------------------------------------------------------------
        'Audio visualization objects for the VU meter display
        '---------------------------------------------------------------------------
        Audio.CreateVUSurfaces(1)


        '---------------------------------------------------------------------------
        'Presets initialization for the default playback related settings
        '---------------------------------------------------------------------------
        Presets.Initialize_Presets()


        '---------------------------------------------------------------------------
        'Touchscreen related initialization is called after load of the presets
        '---------------------------------------------------------------------------
        Touchscreen.Initialize_Touchscreen()


        '---------------------------------------------------------------------------
        'MouseKnob initialization
        '---------------------------------------------------------------------------

        MouseKnob.InitializeKnobGraphics()


        '---------------------------------------------------------------------------
        'PIO functional linking to the audio playback system
        '---------------------------------------------------------------------------
        GPIO.Initialize_PIOFunctions()


        '---------------------------------------------------------------------------
        'Reset the temporary default playlist buffers
        '---------------------------------------------------------------------------
        GPIO.ResetGPIOPlaylistBuffer(1)
        GPIO.ResetGPIOPlaylistBuffer(2)
        GPIO.ResetGPIOPlaylistBuffer(3)


        '---------------------------------------------------------------------------
        'Lock the sound engine options based on the active audio engine
        '---------------------------------------------------------------------------
        Preferences.LockSoundEngineOptions(FENNEVIA.ADJS_AudioEngine)


        '---------------------------------------------------------------------------
        'Preparation of the logging grid environment
        '---------------------------------------------------------------------------
        Logging.Set_Up_Logging_Grid()


        '-----------------------------------------------------------------
        'Midi initialization
        '-----------------------------------------------------------------
        Midi.Initialize_Midi()


        '---------------------------------------------------------------------------
        'Throw the default empty preset object into the system
        '---------------------------------------------------------------------------
        Presets.Add_Preset()


        '---------------------------------------------------------------------------
        'Set the initial sound device name based on the temp preset state which also
        'includes the first preset values. The 2 devices need to be the same to have
        'no double device entry in the channel sound dropdown list.
        '---------------------------------------------------------------------------
        For i As Short = 1 To 64
            ' Add_Preset just above created Preset(1). Copying all 64 channel device names from
            ' the temp buffer makes both hold the same device, so this must stay after Add_Preset.
            Presets.Preset(1).SoundDeviceName(i) = Presets.Preset_TempBuffer.SoundDeviceName(i)
        Next


        '---------------------------------------------------------------------------
        'Enable the XKeys if present and required
        '---------------------------------------------------------------------------
        XKeys.EnableXKeys()

        '---------------------------------------------------------------------------
        'Restore the preview favourites list
        '---------------------------------------------------------------------------
        SoundPreviewSearch.LoadFavouritesFromDisk()


        '---------------------------------------------------------------------------
        'Define the supported audio file formats
        '---------------------------------------------------------------------------
        FENNEVIA.ADJS_DefineAudioFileFormats()


        '------------------------------------------------------------------------------------------------------
        'Initialize the formatting for the channel grid if the last playlist is not loaded
        '------------------------------------------------------------------------------------------------------
        If Preferences.chkLoadLastPlaylist.Checked = False Then GPIO.SfPIOGrid_UpdateChannelGrid()


        '---------------------------------------------------------------------------
        'Define the time and color refresh rate time
        '---------------------------------------------------------------------------
        MainForm.PositionTimer.Interval = 1000
        ' Time displays refresh once per second. The colour timer runs twice as fast, and
        ' ButtonColorState toggles on each of its ticks, so a flashing indicator changes every 500
        ' ms.
        MainForm.PositionTimer.Enabled = True
        MainForm.ColorTimer.Interval = 500
        MainForm.ColorTimer.Enabled = True


        '---------------------------------------------------------------------------
        'Setup the soundlist tooltip object
        '---------------------------------------------------------------------------
        SoundlistToolTip.AutoPopDelay = 5000
        ' Tooltips appear after 500 ms, move between items after 500 ms, and close after 5 s.
        SoundlistToolTip.InitialDelay = 500
        SoundlistToolTip.ReshowDelay = 500

        'Apply all the custom fonts into the soundlists
        SoundList.Define_Special_Soundlist_Fonts()


        '---------------------------------------------------------------------------
        'Setting the initial presetlist modification status
        '---------------------------------------------------------------------------
        Presets.PlaylistMustBeSaved = False


        '------------------------------------------------------------------------------------------------------
        'Select channel #1 as default value on program start
        '------------------------------------------------------------------------------------------------------
        SelectChannel(1)


        '------------------------------------------------------------------------------------------------------
        'Hide the non needed menu items after initializing all Teatro Software components
        '------------------------------------------------------------------------------------------------------
        MainForm.mnuSizeTemplates.Visible = False
        MainForm.mnuSystemMessages.Visible = False
        MainForm.mnuVSTInfo.Visible = False


        '------------------------------------------------------------------------------------------------------
        'Hide the save button for the xkeys as the eeprom function has never been deployed
        '------------------------------------------------------------------------------------------------------
        Preferences.btnSaveBacklightStateToXKEEPROM.Visible = False
    End Sub
    ''' <summary>
    ''' Moves every view and remote to the given channel. Values outside 1 to 64 are ignored with no
    ''' change. SelectedChannel is set first because later steps, such as the TR-3 active channel
    ''' and the range editor, read the global instead of the parameter.
    ''' </summary>
    Public Sub SelectChannel(ByVal channel As Short)

        'Buffer and process the channel value
        If channel < 1 Or channel > 64 Then Exit Sub
        SelectedChannel = channel

        'Mark the channel row in the grid
        SfGridWrite.SfGrid_Mark_Channel(channel)

        'Change the label in the audio properties groupbox
        If UILanguage = "english" Then
            ' For a UILanguage other than "english" or "deutsch", these four labels keep their
            ' previous text.
            MainForm.grpOptions.Text = "Channel " & channel
            MainForm.grpSoundlist.Text = "Channel " & channel
            CueList.lblChannel.Text = "Channel " & channel
            MIDIMatrix.lblChannel.Text = "Channel " & channel
        ElseIf UILanguage = "deutsch" Then
            MainForm.grpOptions.Text = "Kanal " & channel
            MainForm.grpSoundlist.Text = "Kanal " & channel
            CueList.lblChannel.Text = "Kanal " & channel
            MIDIMatrix.lblChannel.Text = "Kanal " & channel
        End If

        'Update the UI spinners with the new value
        MainForm.hscOptionsChannelNumber.Value = channel
        MainForm.hscSoundlistChannelNumber.Value = channel
        CueList.hscCueListChannelNumber.Value = channel
        MIDIMatrix.hscMidiMatrixChannelNumber.Value = channel

        'Update the output device name and show the output channels if external output is selected
        Audio.ShowMainOutputDevice(channel)

        'Set the volume and pan knob values
        MouseKnob.SetVolumeKnob(channel)
        MouseKnob.SetPanKnob(channel)
        MouseKnob.SetVarispeedKnob(channel)

        'Set the EQ gain knob values
        MouseKnob.SetEQHighGainKnob(channel)
        MouseKnob.SetEQHiMidGainKnob(channel)
        MouseKnob.SetEQLoMidGainKnob(channel)
        MouseKnob.SetEQLowGainKnob(channel)

        'Update the EQ context menus with the values of the selected channel
        MainMenus.Set_ContextMenu_EQ_High_Values(channel)
        MainMenus.Set_ContextMenu_EQ_HiMid_Values(channel)
        MainMenus.Set_ContextMenu_EQ_LoMid_Values(channel)
        MainMenus.Set_ContextMenu_EQ_Low_Values(channel)

        'Check the state of the EQ and update the UI
        If Preset_TempBuffer.EQEnabled(channel) = True Then
            MainForm.chkEQEnable.Checked = True
        Else
            MainForm.chkEQEnable.Checked = False
        End If

        Audio.SetEQHighLabel(channel)      'EQ High frequency button
        Audio.SetEQHiMidLabel(channel)     'EQ HiMid frequency button
        Audio.SetEQLoMidLabel(channel)     'EQ LoMid frequency button
        Audio.SetEQLowLabel(channel)       'EQ Low frequency button


        'VST1 related graphic interfaces
        If Preset_TempBuffer.VST1Enabled(channel) = True Then
            MainForm.chkVSTEffect1Enable.Checked = True
        Else
            MainForm.chkVSTEffect1Enable.Checked = False
        End If

        ' GetVSTInfo is called only when a path is stored; "---" marks an empty slot.
        If Preset_TempBuffer.VST1PathInfo(channel) <> "" Then
            MainForm.lblVSTEffect1Name.Text = VST.GetVSTInfo(channel, VST.VST_ID_FX1(channel), 0)
        Else
            MainForm.lblVSTEffect1Name.Text = "---"
        End If

        'VST2 related graphic interfaces
        If Preset_TempBuffer.VST2Enabled(channel) = True Then
            MainForm.chkVSTEffect2Enable.Checked = True
        Else
            MainForm.chkVSTEffect2Enable.Checked = False
        End If

        If Preset_TempBuffer.VST2PathInfo(channel) <> "" Then
            MainForm.lblVSTEffect2Name.Text = VST.GetVSTInfo(channel, VST.VST_ID_FX2(channel), 0)
        Else
            MainForm.lblVSTEffect2Name.Text = "---"
        End If

        'Refill the soundlist with the path information from the specified channel
        SoundList.FillSoundlist(channel)

        'Set the soundlist focus for the selected channel
        SoundList.SetVisibleEntry()

        'Update the info panel
        FENNEVIA.ADJS_ReadSoundInfo(MainForm.lvwSoundInfo, channel)

        'Update the current T3 graphics cache with channel information
        T3_Interface.T3_Set_SelectedChannel(channel)

        'Extract the cue list settings from the new selected channel and populate the dialog
        CueList.PopulateCueListGridWithAllSettings(channel)

        'Adapt the Midi Matrix to the new channel in focus
        If MIDIMatrix.Visible = True Then

            'Update the Midi In Matrix dialog with the map of the new channel
            MIDIMatrix.PopulateMidiInMatrix(channel)

            'Update the Midi Out Matrix dialog with the map of the new channel
            MIDIMatrix.PopulateMidiOutMatrix(channel)

        End If

        'Enable remote model specific dispatch and display stuff
        If XKeys.XKeysDeviceEnabled = True Then

            'Get the current remote type
            Select Case XKeys.XKeysModel
                ' Only model 1089 pushes per-channel playback options on a channel change; other
                ' models do nothing here.
                Case 1089

                    XKeys.XKeys_XK80_SetAllPlaybackOptions(channel)

                Case Else

            End Select

        End If


        'Update the TR-3 displays if there is any activity in the computer/TR-3 channel
        If ComModeVar = 3 And MainForm.COMPort1.IsOpen = True Then

            'Update the TR-3 graphic dispatcher status array to the new selected channel
            GTT70ADisplay.GTT70ActiveChannel = SelectedChannel

            'Initiate the Draw_EditScreen Content Procedure for all changes that are related to a channel change
            If GTT70ADisplay.GTT70ActiveScreen = 3 Then

                'Refresh the edit screen content with the respective parameters if selected
                Select Case GTT70ADisplay.GTT70ActiveEditPage

                    ' Edit page 1 is not redrawn in preview mode, so the preview display stays on
                    ' screen. Page 2 always follows the new channel.
                    Case 1

                        'Only change the display if not in preview playback mode
                        If GTT70ADisplay.GTT70PreviewMode = False Then

                            GTT70ADisplay.Update_Editscreen_1_Parameters()

                        End If

                    Case 2
                        GTT70ADisplay.Update_Editscreen_2_Parameters()

                End Select

            End If

        End If


        'Working copy transfer related processing into the range editor based on the selected channel
        If AudioEditor.Visible = True And AudioEditor.ASE_EditorMode = "Range" Then

            'Erase the cue list markers if the cue list is visible
            If CueList.Visible = True Then

                ' There are up to 20 cue list markers; an ID of 0 means that slot has no marker on
                ' the waveform.
                For i As Short = 1 To 20

                    If AudioEditor.UID_CueListMarker(i) <> 0 Then

                        AudioEditor.ASE.DisplayWaveformAnalyzer.GraphicItemRemove(AudioEditor.UID_CueListMarker(i))

                    End If

                Next

            End If

            'If a sound is loaded then copy it into the analyzer, else set it up as empty sound
            If FENNEVIA.ADJS_SoundIsLoaded(SelectedChannel) = True Then

                'Load the sound into the editor
                AudioEditor.LoadSoundFromSelectedChannel()

                'Update the header
                If UILanguage = "english" Then
                    ' This branch does not assign SelectedAudioEditorChannel, so the title uses
                    ' whatever value it holds after LoadSoundFromSelectedChannel.
                    AudioEditor.Text = "Range Editor - Channel " & SelectedAudioEditorChannel.ToString & ": " & Presets.Preset_TempBuffer.LoadedSoundFile(SelectedAudioEditorChannel)
                Else
                    AudioEditor.Text = "Bereich Editor - Kanal " & SelectedAudioEditorChannel.ToString & ": " & Presets.Preset_TempBuffer.LoadedSoundFile(SelectedAudioEditorChannel)
                End If

            Else

                'Remove the start and end markers
                AudioEditor.ASE.DisplayWaveformAnalyzer.GraphicItemRemove(AudioEditor.UID_RangeStart)
                ' With no sound on the new channel, the range markers, cursor and waveform data
                ' are removed, so the editor does not keep showing the previous channel's sound.
                AudioEditor.ASE.DisplayWaveformAnalyzer.GraphicItemRemove(AudioEditor.UID_RangeEnd)

                'Reset the playback cursor position to the beginning of the sound
                AudioEditor.ASE.DisplayWaveformAnalyzer.GraphicItemHorzPositionSet(AudioEditor.UID_PlaybackCursor, 0, 0)

                'Close the registered sound in the waveview and erase all cached data
                AudioEditor.ASE.DisplayWaveformAnalyzer.FreeMemory()
                AudioEditor.ASE.CloseSound()

                'Clear the start and end range time labels
                AudioEditor.lblRangeStart.Text = "00:00:00:000"
                ' The labels use the hours:minutes:seconds:milliseconds layout of
                ' ConvertMillisecondsToTimeString with hours.
                AudioEditor.lblRangeEnd.Text = "00:00:00:000"
                AudioEditor.lblPlaybackPosition.Text = "00:00:00:000"

                'Set the EditorChannel to the ASE window header
                SelectedAudioEditorChannel = SelectedChannel

                'Update the header
                If UILanguage = "english" Then
                    AudioEditor.Text = "Range Editor - Channel " & SelectedAudioEditorChannel.ToString & ": No sound loaded!"
                Else
                    AudioEditor.Text = "Bereich Editor - Kanal " & SelectedAudioEditorChannel.ToString & ": Kein Sound geladen!"
                End If

            End If

            'Set the focus back to the cuelist in order to have the keyboard shortcuts available
            If CueList.Visible = True Then CueList.Activate()

        End If

    End Sub

    'Defined timer tick actions for the primary position indication
    Public Sub PositionTimerTick(ByVal sender As Object, ByVal e As EventArgs)

        ' Runs once per second with the interval set in Initialize_All. Channels 1 to
        ' ADJS_AudioChannels are refreshed only while playing, so a stopped channel keeps whatever
        ' its reset routines last drew. Channel 0 is the preview and is handled by
        ' UpdatePreviewTimeDisplays.
        Dim channel As Short

        'Update the current position and time indication based on the value extracted from the respective audio engines
        For channel = 1 To ADJS_AudioChannels

            'Focus on the critical indicators
            If FENNEVIA.ADJS_ChannelIsPlaying(channel) Then

                'Update time displays only if the channel is playing
                UpdateAllTimeDisplays(channel)
                UpdateAllProgressBars(channel)
                UpdateAllCountdownDisplays(channel)

                'Fill the logging dialog if it's selected
                If MainForm.mnuEnableLogging.Checked = True Then
                    ' Fill_Log is called once per tick for each playing channel while logging is
                    ' checked.
                    Logging.Fill_Log(channel) '<-----------------------------------------------------------------------Log the channel
                End If

            End If

        Next


        'Update the time displays for the preview channel
        UpdatePreviewTimeDisplays()


        'Show the current time in the status footer
        MainForm.stbTime.Text = TimeString

        'Check for random play and update the label in the status bar
        If MainForm.mnuSoundlistRandomPlayback.Checked = True Then
            ' The label swaps colour on each one-second tick, which gives a two-second blink
            ' cycle. When random playback is turned off, it keeps whichever colour it had last.
            If MainForm.stbRandomPlay.ForeColor = Color.Black Then
                MainForm.stbRandomPlay.ForeColor = Color.Red
            Else
                MainForm.stbRandomPlay.ForeColor = Color.Black
            End If
        End If

        'Check if the TR-3 is enabled and present in the system
        If Preferences.chkTREnabled.Checked = True Then
            ' The TR-3 echo request is sent only when removal detection is on and the remote has
            ' been seen. Com1TimerTick marks the remote offline if no answer arrives within 3000.
            If ComModeVar = 3 And TR3Detected = True And GTT70ADisplay.TR3RemovalDetection = True Then
                GTT70ADisplay.GetEchoString("TR3")
            End If
        End If

        'Remote presence check for the system timer repetitive IO based on CTS interface detection
        If Preferences.chkDM500Enabled.Checked = True Then

            ' While CTS stays asserted, the online message is added on every tick, once per
            ' second. While CTS is low, the offline alert runs on every tick.
            If MainForm.COMPort1.IsOpen Then

                'If the device is not recognised the system forwards a message to inform the user and set the DM-500 device offline
                If Not MainForm.COMPort1.CtsHolding Then

                    'Create a message to indicate the device has been detected offline
                    SystemMessages.AddSystemMessage("TD-1/TR-4: Device detected as offline", "Remote")

                    DM500.DM500_Device_Offline_Alert()

                    Exit Sub

                Else

                    'Create a message to indicate the device has been detected online
                    SystemMessages.AddSystemMessage("TD-1/TR-4: Device detected as online", "Remote")

                End If

            End If

        End If

    End Sub
    ''' <summary>
    ''' Channels 0 to 64 are processed, so the preview channel can be stopped with a delay too.
    ''' Channel 0 only gets the StopSound call; the volume reset and the end chain run only for
    ''' channels 1 to 64. Each tick takes 50 off the wait, so a wait of 2000 runs out on the 40th
    ''' tick, and a wait of 0 or less stops on the first. The mark is cleared before StopSound, so
    ''' later ticks skip the channel even though its wait time stays at or below zero.
    ''' </summary>
    Public Sub SoundStopTimerTick(ByVal sender As Object, ByVal e As EventArgs)

        Dim channel As Short

        'Process all channels
        For channel = 0 To 64

            'Process the information for the registered channel
            If FENNEVIA.ADJS_ChannelMarkedForStop(channel) Then

                'Decrease the stop fadeout time based on the specified update time
                FENNEVIA.ADJS_ChannelStopWaitTime(channel) -= 50

                'Wait for the channel to reach the stop time and process the stop information
                If FENNEVIA.ADJS_ChannelStopWaitTime(channel) <= 0 Then

                    'Finally reset the channel mark for further processing
                    FENNEVIA.ADJS_ChannelMarkedForStop(channel) = False

                    'Execute the final stop command
                    MainForm.ADJS.StopSound(channel)

                    'Set the volume back to the former level after sound stopped
                    If channel > 0 Then

                        'Reset volume to original channel setting
                        ADJS_Set_Volume(channel, ADJS_ChannelVolume(channel))

                        ' The volume is set back to the stored ADJS_ChannelVolume before
                        ' EndOfSound_Chain runs, so the chain sees the channel at its own level.
                        EndOfSound_Chain(channel, False)

                    End If

                End If

            End If

        Next

    End Sub
    ''' <summary>
    ''' ButtonColorState flips once after all channels are done, so every flashing channel shows the
    ''' same phase within a tick. With the 500 ms interval set at startup, an indicator alternates
    ''' every 500 ms, one full flash per second. A paused channel at position 0 is left alone, so
    ''' only a pause after playback has started will flash.
    ''' </summary>
    Public Sub ColorTimerTick(ByVal sender As Object, ByVal e As EventArgs)

        Dim channel As Short

        'Change the led color indicator state in random frequency
        For channel = 1 To ADJS_AudioChannels

            'Only change the indicators for playing events
            If FENNEVIA.ADJS_ChannelIsPlaying(channel) Then

                'Flash the colors based on the flash toggle mode
                If Main.ButtonColorState = True Then
                    Main.SetIndicatorBasedOnPosition(channel)
                Else
                    Main.SetIndicatorNeutral(channel, True)
                End If

            Else

                'Flash the colors of all paused channels
                If ADJS_ChannelIsPaused(channel) And ADJS_GetPlaybackPositionMSec(channel) > 0 Then

                    'Flash the button if no audio is playing on this channel
                    If Main.ButtonColorState = True Then
                        Main.SetIndicatorPause(channel)
                    Else
                        Main.SetIndicatorNeutral(channel, True)
                    End If

                End If

            End If

            'Flash the X-Keys Stick LEDs
            Select Case XKeysModel

                ' Only models 625 and 693 take this path. When the flash option is on, the Stick
                ' LED group is refreshed for every channel on every tick, whether it is playing or
                ' not.
                Case 625, 693

                    If Preferences.chkXKeysFlashButtonsWhenInPlay.Checked = True Then XKeys.XKeys_Stick_MakeLedGroup(channel)

            End Select

        Next

        'Toggle the color state so that each update cycle shows a new flash color
        ButtonColorState = Not (ButtonColorState)

    End Sub
    Public Sub SpoolTimerTick(ByVal sender As Object, ByVal e As EventArgs)

        'Process the spool information for all channels
        Audio.SpoolSound_Chain()

    End Sub
    ''' <summary>
    ''' Only reply 0 dispatches key data. Reply 304 and any value not listed are ignored for this
    ''' tick. Reply 307 shuts the device down.
    ''' </summary>
    Public Sub XKeysReaderTick(ByVal sender As Object, ByVal e As EventArgs)

        'Exit this routine if there is no xkeys device enabled
        If XKeysDeviceEnabled = False Then Exit Sub

        'Read the data from the device
        Dim ReadDataReply As Integer = XKeysDevices(XKeysDeviceID).ReadData(XKeysDataIn)

        'Verify the read data for malfunctions
        If ReadDataReply = 0 Then

            'Analyze the data stream based on the model type
            Select Case XKeysModel

                ' Models are matched by number to the routine sets named below. 657 and 679 share
                ' the Pro routines, 625 and 693 the Stick routines, and 1027 and 1029 the XK24
                ' routines. 1030 reads play keys only. An unlisted model reads data but dispatches
                ' nothing.
                Case 774

                    XKeys.XKeys_128_DetectPlayKeys()
                    XKeys.XKeys_128_DetectFunctionKeys()

                Case 777

                    XKeys.XKeys_84_DetectPlayKeys()
                    XKeys.XKeys_84_DetectFunctionKeys()

                Case 657

                    XKeys.XKeys_Pro_DetectPlayKeys()
                    XKeys.XKeys_Pro_DetectFunctionKeys()

                Case 679

                    XKeys.XKeys_Pro_DetectPlayKeys()
                    XKeys.XKeys_Pro_DetectFunctionKeys()

                Case 625

                    XKeys.XKeys_Stick_DetectKeys()

                Case 693

                    XKeys.XKeys_Stick_DetectKeys()

                Case 1027

                    XKeys.XKeys_XK24_DetectPlayKeys()
                    XKeys.XKeys_XK24_DetectFunctionKeys()

                Case 1029

                    XKeys.XKeys_XK24_DetectPlayKeys()
                    XKeys.XKeys_XK24_DetectFunctionKeys()

                Case 1030

                    XKeys.XKeys_Matrix_DetectPlayKeys()

                Case 1089

                    XKeys.XKeys_XK80_DetectPlayKeys()
                    XKeys.XKeys_XK80_DetectFunctionKeys()

            End Select

        ElseIf ReadDataReply = 304 Then

            Exit Sub

        ElseIf ReadDataReply = 307 Then

            'Disable the reader timer
            MainForm.XKeysReader.Enabled = False

            'Disable the X-Keys device
            Preferences.chkEnableXKeysDevice1.Checked = False
            XKeysDeviceEnabled = False

            'Reset the X-Keys device interface
            XKeysDevices(XKeysDeviceID).CloseInterface()
            Preferences.txtXKeysDeviceInfo1.Text = "---"

            'Print the warning message
            If UILanguage = "english" Then
                ' The reader timer and the enabled flags were cleared above, before this box.
                ' Timer ticks keep firing while MessageBox.Show waits in its modal loop, and the
                ' cleared flags stop them from reading the closed interface.
                MessageBox.Show("The X-Keys device has been disconnected!", "X-Keys USB Device Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Das X-Keys Gerät wurde entfernt!", "X-Keys USB Gerät Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End If

    End Sub
    ''' <summary>
    ''' XKeysRepeatKey 0 means no key is held. The first tick after a press only clears
    ''' XKeysRepeatDelay, so the first repeat comes one tick later than the ones after it. From then
    ''' on the key fires once per tick.
    ''' </summary>
    Public Sub XKeysTimerTick(ByVal sender As Object, ByVal e As EventArgs)

        Select Case XKeysRepeatKey

            Case 0

                Exit Sub

            Case Else

                If XKeysRepeatDelay = True Then

                    'Reset the repeat delay
                    XKeysRepeatDelay = False

                    Exit Sub

                Else

                    'Drop into the right procedure based on the current pressed key
                    Select Case XKeysRepeatKey

                        ' Keys 46 and 48 run the same dispatch with False and True. On screen 22
                        ' they act only when the option cursor is on row 5 or 7. On screens not
                        ' listed they do nothing.
                        Case 46

                            Select Case DM500.DM500ActiveScreen

                                Case 3, 4, 5, 6

                                    DM500.DM500_Dispatch_PlusMinusKeys(False)

                                Case 22

                                    Select Case DM500.DM500Cursor_Opt2_Row

                                        Case 5, 7

                                            DM500.DM500_Dispatch_PlusMinusKeys(False)

                                    End Select

                                Case 11, 13

                                    DM500.DM500_Change_CharacterUnderCursor(False)

                            End Select

                        Case 48

                            Select Case DM500.DM500ActiveScreen

                                Case 3, 4, 5, 6

                                    DM500.DM500_Dispatch_PlusMinusKeys(True)

                                Case 22

                                    Select Case DM500.DM500Cursor_Opt2_Row

                                        Case 5, 7

                                            DM500.DM500_Dispatch_PlusMinusKeys(True)

                                    End Select

                                Case 11, 13

                                    DM500.DM500_Change_CharacterUnderCursor(True)

                            End Select

                        Case 51

                            XKeys128Functions.XKeys_128_Volume_Minus()

                        Case 52

                            XKeys128Functions.XKeys_128_Volume_Plus()

                        Case 54

                            Select Case DM500.DM500ActiveScreen

                                Case 11, 13

                                    ' The draw target is Column - 1, so requiring Column above 2
                                    ' keeps the drawn column at 2 or more. StringPos steps back in
                                    ' line with it.
                                    If DM500.DM500CustomCursor_Column > 2 Then

                                        DM500.DM500CustomCursor_StringPos -= 1

                                        DM500.DM500_Draw_CustomCursor(DM500.DM500_Convert_Characters(Mid(DM500.DM500CustomCursor_String, DM500.DM500CustomCursor_StringPos, 1)), 3, DM500.DM500CustomCursor_Column - 1)

                                    End If

                            End Select

                        Case 56

                            Select Case DM500.DM500ActiveScreen

                                Case 11, 13

                                    ' The draw target is Column + 1, so requiring Column below 41
                                    ' keeps the drawn column at 41 or less. Mid returns an empty
                                    ' string once StringPos passes the end of the string.
                                    If DM500.DM500CustomCursor_Column < 41 Then

                                        DM500.DM500CustomCursor_StringPos += 1

                                        DM500.DM500_Draw_CustomCursor(DM500.DM500_Convert_Characters(Mid(DM500.DM500CustomCursor_String, DM500.DM500CustomCursor_StringPos, 1)), 3, DM500.DM500CustomCursor_Column + 1)

                                    End If

                            End Select

                        Case 57

                            XKeys128Functions.XKeys_128_Spool_Backward(1000)

                        Case 58

                            XKeys128Functions.XKeys_128_Spool_Forward(1000)

                    End Select

                End If

        End Select

    End Sub
    ''' <summary>
    ''' The tick goes on when ComModeVar is 3 or COMPort1 is open, and returns only when both are
    ''' false. So TR-3 mode reaches the code below even with a closed port, where the port-lost
    ''' check can mark the remote offline.
    ''' </summary>
    Public Sub Com1TimerTick(ByVal sender As Object, ByVal e As EventArgs)

        'Exit this routine if there is no COM device enabled
        If Not (ComModeVar = 3) And Not (MainForm.COMPort1.IsOpen) Then
            Exit Sub
        End If
        If DataReceivedByTimer And MainForm.COMPort1.IsOpen Then RS232Remotes.COMPort1_DataReceived(MainForm.COMPort1, Nothing)


        'Process the received bytes in a dispatcher
        If ComByteReceived = True Then

            'Reset the byte received flag
            ComByteReceived = False

            'Dispatch the received bytes to the responding function
            Select Case ComModeVar

                ' In mode 3 the received flag is only reset here. TR3_ComDispatcher below runs on
                ' every tick whether or not a byte arrived.
                Case 1
                    TR1_ComDispatcher()

                Case 2
                    TR2_ComDispatcher(ComValue1, ComValue2)

            End Select

        End If


        ' TR3DetectedTimeout is compared with the millisecond tick count. With a stored value of
        ' 120000, the remote is set offline on the first tick after 123000. Both offline checks
        ' can fire in the same tick and log two messages.
        If ComModeVar = 3 Then

            'Check the presence of the TR-3 remote
            If GTT70ADisplay.TR3RemovalDetection And RS232Remotes.TR3Detected Then

                'Set the remote offline if it did not answer in time
                If My.Computer.Clock.TickCount > RS232Remotes.TR3DetectedTimeout + 3000 Then
                    RS232Remotes.TR3Detected = False
                    SystemMessages.AddSystemMessage("TR-3 Remote: Offline detected!", "Remote")
                End If

                'Set the remote offline if the port has been lost
                If Not MainForm.COMPort1.IsOpen Then
                    RS232Remotes.TR3Detected = False
                    SystemMessages.AddSystemMessage("TR-3 Remote: COM-Port lost!", "Remote")
                End If

            End If

            'Dispatch the TR-3 communication
            RS232Remotes.TR3_ComDispatcher()

        Else

            ' A TR-1 console restart happens only when CTS comes back after more than 5000 of
            ' accumulated absence. A shorter dropout just resets the counter. With a 100 ms
            ' interval, that means at least 51 low ticks in a row. The key reject time is only
            ' counted down, and clamped at 0, on ticks where CTS is present.
            If ComMode = "TR-1" Then 'Color TR-1 system

                'Handshaken CTS check for SD-9700 and EA-9710 Devices
                Try

                    ' CtsHolding throws when the port is closed, and the empty Catch then skips
                    ' the whole handshake block for that tick. While CTS is low, the missing time
                    ' grows by the timer interval each tick. It stops growing once it reaches
                    ' 10000, so it never passes 10000 by more than one interval.
                    If MainForm.COMPort1.CtsHolding = False Then

                        'Console offline detection
                        If EA9710CTSMissingTime < 10000 Then

                            'Add to the time waiting for the console to come back on line
                            EA9710CTSMissingTime += MainForm.Com1Timer.Interval

                        End If

                        ' Returning here also skips the send queue below, so no command goes out
                        ' while CTS is low.
                        Exit Sub

                    Else


                        'Only allow the restart if the Console is freshly powered and was disconnected for at least 5 seconds
                        If EA9710CTSMissingTime > 5000 Then

                            'If the device has been offline for more than 5 seconds, activate the flag
                            EA9710Found = True

                            'Small delay to prevent crashing the console because of too early data flow
                            Sleep(1000)

                            'Clear the communication buffer for the console and reset the screen
                            RS232Remotes.ResetComQueue()
                            ' The queue is cleared before the console restart, so no command
                            ' queued for the previous session reaches the freshly powered console.
                            EA9710Display.EA9710RestartConsole()

                        End If


                        'Reset the console CTS missing time
                        EA9710CTSMissingTime = 0


                        'Reduce the key press rejection time in case there's any left
                        EA9710KeyRejectTime -= MainForm.Com1Timer.Interval

                        'Stop the key press wait timer value decrease at zero
                        If EA9710KeyRejectTime < 0 Then EA9710KeyRejectTime = 0

                    End If

                Catch ex As Exception

                End Try

            End If

            'Dispatch all bytes sent to the EA-9710 and move the first command slot down the queue to provide room for the next item
            If Not ComQueue(ComQueueReadPointer) = "" Then

                ' The queue is a ring of 500 string slots, and an empty string marks a free slot.
                ' After each write, that slot's ComDelay becomes the wait before the next write,
                ' and the timer interval is taken off it each tick. For example, a delay of 200
                ' with an interval of 50 holds the next command for four ticks and sends it on the
                ' fifth. The countdown sits inside the non-empty test, so the wait only runs down
                ' while the next slot holds a command.
                Try

                    'Wait for the time to expire
                    If ComWaitTime > 0 Then

                        'Subtract the timer interval
                        ComWaitTime -= MainForm.Com1Timer.Interval

                        Exit Sub

                    Else

                        ' Without CTS, the command stays in its slot and the pointer does not
                        ' move. It is retried on the next tick with no further wait, because the
                        ' wait is already 0.
                        If Not MainForm.COMPort1.CtsHolding Then Exit Sub

                        'Send the command string to the EA-9710
                        MainForm.COMPort1.Write(ComQueue(ComQueueReadPointer))

                        'Load the new wait time from the current delay value
                        ComWaitTime = ComDelay(ComQueueReadPointer)

                        'Clear the current value
                        ComQueue(ComQueueReadPointer) = ""
                        ' Both the text and the delay are cleared. When the read pointer wraps
                        ' back to this slot, it then reads as empty instead of resending the old
                        ' command.
                        ComDelay(ComQueueReadPointer) = 0

                        'Increment the read pointer
                        ComQueueReadPointer += 1

                        'Wrap the read pointer at the end of the queue
                        If ComQueueReadPointer = 500 Then ComQueueReadPointer = 0

                    End If

                Catch ex As Exception

                End Try

            End If

        End If

    End Sub
    ''' <summary>
    ''' Only JLC_Remote_Model 1 has a dispatcher; for other models the received flag is cleared and
    ''' nothing is dispatched.
    ''' </summary>
    Public Sub Com2TimerTick(ByVal sender As Object, ByVal e As EventArgs)

        If MainForm.COMPort2.IsOpen Then
            If DataReceivedByTimer Then JLCRemotes.COMPort2_DataReceived(MainForm.COMPort2, Nothing)

            'Process the received bytes in a dispatcher
            If COMPort2_BytesReceived = True Then

                'Reset the byte received flag
                COMPort2_BytesReceived = False

                'Select the received bytes based on the respective remote model
                Select Case JLC_Remote_Model

                    Case 1 'Rackshot

                        ' Each key message received since the last tick is dispatched, in order.
                        Do
                            SyncLock JLC_KeyMessages
                                If JLC_KeyMessages.Count = 0 Then Exit Do
                                Dim message As Byte() = JLC_KeyMessages.Dequeue()
                                JLC_ReceiveBuffer(1) = message(0)
                                JLC_ReceiveBuffer(2) = message(1)
                            End SyncLock
                            Rackshot_KeyDispatcher()
                        Loop

                End Select


            End If


        End If

    End Sub
    ''' <summary>
    ''' Runs on every tick of the key repeat timer; only TR-1 mode reacts.
    ''' </summary>
    Public Sub KeyRepeatTimerTick(ByVal sender As Object, ByVal e As EventArgs)

        'Detect an EA-9710 Key press at pressing time
        If ComMode = "TR-1" Then EA9710_KeyMessages(EA9710RepeatKey)

    End Sub
    ''' <summary>
    ''' The previous position is updated after Global_MouseMove, so that routine sees the movement
    ''' between this tick and the last one.
    ''' </summary>
    Public Sub MousePosTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)

        'Get the mouse cursor actual Y position
        MouseYPosition = Cursor.Position.Y

        'Process the mouse move code and generate a knob value or independent separated axis data
        Global_MouseMove()

        'Copy the value to the previous Y position variable
        MouseYPreviousPosition = MouseYPosition

    End Sub
    ''' <summary>
    ''' Loading waits until LoadDelayTime has passed since SoundList_KeyPressTime. For example, a
    ''' press at tick 10000 with a delay of 300 loads on the first tick after 10300. The timer is
    ''' stopped first, so the load runs once per wait.
    ''' </summary>
    Public Sub SoundListTimerTick(ByVal sender As Object, ByVal e As EventArgs)

        'Execute the new audio file load at timer timeout
        If My.Computer.Clock.TickCount > SoundList.SoundList_KeyPressTime + LoadDelayTime Then

            'Stop the timeout time
            MainForm.SoundListTimer.Stop()
            MainForm.SoundListTimer.Enabled = False


            'Load a respective sound based on the index value of the selected channel
            If Not (MainForm.lstSounds.Items.Count <= 0) Then

                'Load the new sound in the current channel
                LoadSoundBasedOnIndex(SelectedChannel, MainForm.lstSounds.SelectedIndex, False, True, True)

                'Load the new cues into the playcuelist based on the timeout timer state
                CueList.UpdateChannelAutoCues(SelectedChannel)

            End If

        End If

    End Sub
    ''' <summary>
    ''' Same delayed load as SoundListTimerTick, for the hosted soundlist in the grid; only the
    ''' source list and the three flags passed differ.
    ''' </summary>
    Public Sub SfGrid_HostedSoundListTimerTick(ByVal sender As Object, ByVal e As EventArgs)

        'Execute the new audio file load at timer timeout
        If My.Computer.Clock.TickCount > SfGrid_HostedSoundList_KeyPressTime + LoadDelayTime Then

            'Stop the timeout time
            MainForm.SfGrid_HostedSoundlistTimer.Stop()
            MainForm.SfGrid_HostedSoundlistTimer.Enabled = False


            'Load a respective sound based on the index value of the selected channel
            If Not (SfGrid_SelectedHostedListbox.Items.Count <= 0) Then

                'Load the new sound into the current channel
                LoadSoundBasedOnIndex(SelectedChannel, SfGrid_SelectedHostedListbox.SelectedIndex, True, False, True)

                'Load the new cues into the playcuelist based on the timeout timer state
                CueList.UpdateChannelAutoCues(SelectedChannel)

            End If

        End If

    End Sub
    ''' <summary>
    ''' Same delayed load as SoundListTimerTick, for the T3 list; only the source list and the three
    ''' flags passed differ.
    ''' </summary>
    Public Sub T3_SoundListTimerTick(ByVal sender As Object, ByVal e As EventArgs)

        'Execute the new audio file load at timer timeout
        If My.Computer.Clock.TickCount > T3_Interface.T3_SoundList_KeyPressTime + Audio.LoadDelayTime Then

            'Stop the timeout time
            MainForm.T3_SoundListTimer.Stop()
            MainForm.T3_SoundListTimer.Enabled = False


            'Load a respective sound based on the index value of the selected channel
            If Not (T3_Interface.T3_SelectedListbox.Items.Count <= 0) Then

                'Load the new sound in the current channel
                LoadSoundBasedOnIndex(SelectedChannel, T3_Interface.T3_SelectedListbox.SelectedIndex, True, True, False)

                'Load the new cues into the playcuelist based on the timeout timer state
                CueList.UpdateChannelAutoCues(SelectedChannel)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Channel 0, the preview, never drives PIO, MIDI or remote lamps. MidiOutNote 200 selects
    ''' matrix mode: MidiOutMatrix must be at least 128 characters long, and a "1" at index i sends
    ''' note i. Values 0 to 127 send that single note. Any other value sends nothing.
    ''' </summary>
    Public Sub SendSignalsON(ByVal channel As Short)

        'Exit if channel not specified
        If channel = 0 Then Exit Sub

        'Set the PIO output to high level
        GPIO.SetPIOLine(channel, True)

        'Send midi signal if enabled
        If Preset_TempBuffer.MidiEnabled(channel) = True Then

            Select Case Preset_TempBuffer.MidiOutNote(channel)

                Case 200

                    'Process note on for each note set in the matrix
                    For i As Byte = 0 To 127

                        'Check the list for activated entries
                        If Preset_TempBuffer.MidiOutMatrix(channel).Substring(i, 1) = "1" Then

                            MIDI_SEND_NOTE_ON(i, Preset_TempBuffer.MidiOutChannel(channel))

                        End If

                    Next

                Case 0 To 127

                    MIDI_SEND_NOTE_ON(Preset_TempBuffer.MidiOutNote(channel), Preset_TempBuffer.MidiOutChannel(channel))

            End Select

        End If

        'Set the status indicator for the active channel
        If Preferences.chkTREnabled.Checked = True Then
            ' TR-3 is not updated here; its channel colour is drawn by SetIndicatorPlay.
            ' SendSignalsOFF does redraw the TR-3 number in white.
            Select Case ComMode
                Case "TR-1"
                    EA9710Display.EA9710InvertSoundNumber(channel, True)
                    EA9710Display.EA9710InvertHotkeyNumber(channel, True)
                Case "TR-2"
                    EA408Display.EA408DrawSoundName(ExtractFilename(Presets.Preset_TempBuffer.LoadedSoundFile(channel), False), channel, True)
            End Select
        End If


        'Update the interface built into the X-Keys devices
        Select Case XKeysModel
            ' The X-Keys backlight value is 2 when a channel starts and 0 when it stops.
            Case 1027, 1029
                If Preferences.chkXKeysFlashButtonsWhenInPlay.Checked = True Then XKeys.XKeys_XK24_SetSingleBacklight(channel, 2)
            Case 1089
                If Preferences.chkXKeysFlashButtonsWhenInPlay.Checked = True Then XKeys.XKeys_XK80_SetSingleBacklightPlayChannel(channel, 2)
        End Select

    End Sub
    Public Sub SendSignalsOFF(ByVal channel As Short)

        'Exit if channel not specified
        If channel = 0 Then Exit Sub

        'Set the PIO output to low level
        GPIO.SetPIOLine(channel, False)

        'Send midi signal if enabled
        If Preset_TempBuffer.MidiEnabled(channel) = True Then

            Select Case Preset_TempBuffer.MidiOutNote(channel)

                Case 200

                    'Process note off for each note set in the matrix
                    For i As Byte = 0 To 127

                        'Check the list for activated entries
                        If Preset_TempBuffer.MidiOutMatrix(channel).Substring(i, 1) = "1" Then

                            MIDI_SEND_NOTE_OFF(i, Preset_TempBuffer.MidiOutChannel(channel))

                        End If

                    Next

                Case 0 To 127

                    MIDI_SEND_NOTE_OFF(Preset_TempBuffer.MidiOutNote(channel), Preset_TempBuffer.MidiOutChannel(channel))

            End Select

        End If

        'Set the status indicator for the active channel
        If Preferences.chkTREnabled.Checked = True Then
            Select Case ComMode
                Case "TR-1"
                    EA9710Display.EA9710InvertSoundNumber(channel, False)
                    EA9710Display.EA9710InvertHotkeyNumber(channel, False)
                Case "TR-2"
                    EA408Display.EA408DrawSoundName(ExtractFilename(Presets.Preset_TempBuffer.LoadedSoundFile(channel), False), channel, False)
                Case "TR-3"
                    GTT70ADisplay.Draw_Channel_Number(channel, 255, 255, 255)
            End Select
        End If


        'Update the interface built into the X-Keys devices
        Select Case XKeysModel
            Case 1027, 1029
                If Preferences.chkXKeysFlashButtonsWhenInPlay.Checked = True Then XKeys.XKeys_XK24_SetSingleBacklight(channel, 0)
            Case 1089
                If Preferences.chkXKeysFlashButtonsWhenInPlay.Checked = True Then XKeys.XKeys_XK80_SetSingleBacklightPlayChannel(channel, 0)
        End Select

    End Sub
    ''' <summary>
    ''' Sends note-off before note-on for each note, so a receiver still holding the note from the
    ''' previous start gets a fresh note-on. Only PIO and MIDI are touched; remote displays and
    ''' X-Keys lamps keep their playing state.
    ''' </summary>
    Public Sub SendSignalsON_Restart(ByVal channel As Short)

        'Exit if channel not specified
        If channel = 0 Then Exit Sub

        'Set the PIO output to high level
        GPIO.SetPIOLine(channel, True)

        'Send midi signal if enabled
        If Preset_TempBuffer.MidiEnabled(channel) = True Then

            Select Case Preset_TempBuffer.MidiOutNote(channel)

                Case 200

                    'Process note off and on for each note set in the matrix
                    For i As Byte = 0 To 127

                        'Check the list for activated entries
                        If Preset_TempBuffer.MidiOutMatrix(channel).Substring(i, 1) = "1" Then

                            MIDI_SEND_NOTE_OFF(i, Preset_TempBuffer.MidiOutChannel(channel))
                            MIDI_SEND_NOTE_ON(i, Preset_TempBuffer.MidiOutChannel(channel))

                        End If

                    Next

                Case 0 To 127

                    MIDI_SEND_NOTE_OFF(Preset_TempBuffer.MidiOutNote(channel), Preset_TempBuffer.MidiOutChannel(channel))
                    MIDI_SEND_NOTE_ON(Preset_TempBuffer.MidiOutNote(channel), Preset_TempBuffer.MidiOutChannel(channel))

            End Select

        End If

    End Sub
    ''' <summary>
    ''' Picks the play or end colour on every flash phase, so a channel past its signal point
    ''' flashes the end colour while still playing.
    ''' </summary>
    Public Sub SetIndicatorBasedOnPosition(ByVal channel As Short)

        If channel = 0 Then Exit Sub
        If SoundReachedSignalState(channel) = False Then
            SetIndicatorPlay(channel)
        Else
            SetIndicatorEnd(channel)
        End If

    End Sub
    Public Sub SetIndicatorPlay(ByVal channel As Short)

        If channel = 0 Then Exit Sub
        SfGridWrite.Set_Status(channel, "Play")
        T3_Interface.T3_Playbutton_Colors(channel, "green")
        If Preferences.chkJLCEnabled.Checked = True Then JLCRemotes.SetIndicator_Play(channel)
        Touchscreen.SetPlayButtonColors(channel, Color.MediumAquamarine)

        'Change the color of the tr-3 if the playback starts
        If Preferences.chkTREnabled.Checked = True Then
            Select Case ComMode
                Case "TR-3"
                    ' TR-3 channel number colours are red, green, blue: play 0,255,145; pause
                    ' 255,175,100; end 255,0,0; neutral and signal-off 255,255,255.
                    GTT70ADisplay.Draw_Channel_Number(channel, 0, 255, 145)
                Case Else
            End Select
        End If

    End Sub
    Public Sub SetIndicatorPause(ByVal channel As Short)

        If channel = 0 Then Exit Sub
        SfGridWrite.Set_Status(channel, "Pause")
        T3_Interface.T3_Playbutton_Colors(channel, "orange")
        If Preferences.chkJLCEnabled.Checked = True Then JLCRemotes.SetIndicator_Pause(channel)
        Touchscreen.SetPlayButtonColors(channel, Color.Orange)

        'Change the color of the tr-3 if the playback pauses
        If Preferences.chkTREnabled.Checked = True Then
            Select Case ComMode
                Case "TR-3"
                    GTT70ADisplay.Draw_Channel_Number(channel, 255, 175, 100)
                Case Else
            End Select
        End If

    End Sub
    Public Sub SetIndicatorEnd(ByVal channel As Short)

        If channel = 0 Then Exit Sub
        SfGridWrite.Set_Status(channel, "End")
        T3_Interface.T3_Playbutton_Colors(channel, "red")
        If Preferences.chkJLCEnabled.Checked = True Then JLCRemotes.SetIndicator_End(channel)
        Touchscreen.SetPlayButtonColors(channel, Color.Red)

        'Change the color of the tr-3 if the playback reaches the end
        If Preferences.chkTREnabled.Checked = True Then
            Select Case ComMode
                Case "TR-3"
                    GTT70ADisplay.Draw_Channel_Number(channel, 255, 0, 0)
                Case Else
            End Select
        End If

    End Sub
    ''' <summary>
    ''' With include_sfgrid False, the grid status cell is left as it is while every other surface
    ''' is reset. The flash timer passes True.
    ''' </summary>
    Public Sub SetIndicatorNeutral(ByVal channel As Short, ByVal include_sfgrid As Boolean)

        If channel = 0 Then Exit Sub

        'Reset the status line to idle
        If include_sfgrid = True Then SfGridWrite.Set_Status(channel, "Neutral")

        T3_Interface.T3_Playbutton_Colors(channel, "neutral")
        If Preferences.chkJLCEnabled.Checked = True Then JLCRemotes.SetIndicator_Neutral(channel)
        Touchscreen.SetPlayButtonColors(channel, Touchscreen.BackColor)

        'Reset the color of the tr-3
        If Preferences.chkTREnabled.Checked = True Then
            Select Case ComMode
                Case "TR-3"
                    GTT70ADisplay.Draw_Channel_Number(channel, 255, 255, 255)
                Case Else
            End Select
        End If

    End Sub
    ''' <summary>
    ''' The display depends on two things: whether the name is empty, and whether the file at
    ''' PathlistIndex is online. A loaded file other than "-" that is offline gets the not-found
    ''' text, so it lands in the last branch and the grid shows Error.
    ''' </summary>
    Public Sub UpdateAllSoundNameDisplays(ByVal channel As Short)

        Dim SoundFileName As String
        Dim InfoText As String = ""

        'Exit this procedure if the selected channel value equals zero
        If channel = 0 Then Exit Sub


        'Extract only the file name from the full file path string without an extension
        If Not (Preset_TempBuffer.LoadedSoundFile(channel) = "-") And Not (Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, Preset_TempBuffer.PathlistIndex(channel))) Then

            'Create a message to represent the missing sound file condition
            If UILanguage = "english" Then
                SoundFileName = "***File not found***"
            Else
                SoundFileName = "***Datei nicht gefunden***"
            End If

        Else

            SoundFileName = ExtractFilename(Preset_TempBuffer.LoadedSoundFile(channel), False)
            ' InfoText is filled only in this branch, so a not-found file never shows info text on
            ' the TR-3. Line breaks become spaces here.
            InfoText = Presets.Preset_TempBuffer.Info(channel).Replace(vbCrLf, " ")

        End If


        'Correct the name if the sound names is empty but the file exist. This is usualy related to a load delay time and user stress
        If SoundFileName = "" And Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, Preset_TempBuffer.PathlistIndex(channel)) Then

            ' The hosted soundlist and the T3 take the name from the file list path. The grid's
            ' own name cell stays empty with status "-" until a later call brings a name.
            SfGridWrite.Set_Soundname_In_Hosted_Soundlist(channel, ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, Preset_TempBuffer.PathlistIndex(channel)), False), Preset_TempBuffer.PathlistIndex(channel))
            T3_Interface.T3_Set_Soundname(channel, ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, Preset_TempBuffer.PathlistIndex(channel)), False), Preset_TempBuffer.PathlistIndex(channel))
            SfGridWrite.Set_Soundname(channel, "")

            'Set the status
            SfGridWrite.Set_Status(channel, "-")

            'Correct the name if the sound names is empty and the file does not exist. Set the name to the unreachable state
        ElseIf SoundFileName = "" And Not (Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, Preset_TempBuffer.PathlistIndex(channel))) Then

            ' A path containing ">" is shown whole, without the " (?)" suffix. It also becomes the
            ' name sent to every remote below.
            If Preset_TempBuffer.ChannelFileList_FilePath(channel, Preset_TempBuffer.PathlistIndex(channel)).Contains(">") Then

                SfGridWrite.Set_Soundname_In_Hosted_Soundlist(channel, Preset_TempBuffer.ChannelFileList_FilePath(channel, Preset_TempBuffer.PathlistIndex(channel)), Preset_TempBuffer.PathlistIndex(channel))
                T3_Interface.T3_Set_Soundname(channel, Preset_TempBuffer.ChannelFileList_FilePath(channel, Preset_TempBuffer.PathlistIndex(channel)), Preset_TempBuffer.PathlistIndex(channel))
                SoundFileName = Preset_TempBuffer.ChannelFileList_FilePath(channel, Preset_TempBuffer.PathlistIndex(channel))

            Else

                SfGridWrite.Set_Soundname_In_Hosted_Soundlist(channel, ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, Preset_TempBuffer.PathlistIndex(channel)), False) & " (?)", Preset_TempBuffer.PathlistIndex(channel))
                T3_Interface.T3_Set_Soundname(channel, ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, Preset_TempBuffer.PathlistIndex(channel)), False) & " (?)", Preset_TempBuffer.PathlistIndex(channel))

            End If

            SfGridWrite.Set_Soundname(channel, "")
            SfGridWrite.Set_Status(channel, "-")

            'Normal condition if the sound name has a value and the file is ready to be played
        ElseIf Not (SoundFileName = "") And Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, Preset_TempBuffer.PathlistIndex(channel)) Then

            SfGridWrite.Set_Soundname_In_Hosted_Soundlist(channel, SoundFileName, Preset_TempBuffer.PathlistIndex(channel))
            T3_Interface.T3_Set_Soundname(channel, SoundFileName, Preset_TempBuffer.PathlistIndex(channel))
            SfGridWrite.Set_Soundname(channel, SoundFileName)

            'Set the status
            SfGridWrite.Set_Status(channel, "Ready")

            'Error condition if the sound name has a value and the file is unreachable
        ElseIf Not (SoundFileName = "") And Not (Preset_TempBuffer.ChannelFileList_FileIsOnline(channel, Preset_TempBuffer.PathlistIndex(channel))) Then

            SfGridWrite.Set_Soundname(channel, ExtractFilename(Preset_TempBuffer.ChannelFileList_FilePath(channel, Preset_TempBuffer.PathlistIndex(channel)), False) & " (?)")

            'Set the status
            SfGridWrite.Set_Status(channel, "Error")

        End If

        'Touchscreen display
        Touchscreen.SetPlayButtonSoundname(channel, SoundFileName)

        'Update the DM-500 display
        If Preferences.chkDM500Enabled.Checked = True Then
            ' Both the English and the German not-found texts contain "***", so the DM-500 gets
            ' "*Error*" for either one. This also changes SoundFileName for the TR and JLC updates
            ' that follow.
            If SoundFileName.Contains("***") Then SoundFileName = "*Error*"
            DM500.DM500_Draw_SoundName(SoundFileName, channel, 0)
        End If

        'Color TR-1 System
        If Preferences.chkTREnabled.Checked = True Then

            'Select the active com mode
            Select Case ComMode

                Case "TR-1"

                    'Update the interface based on the active screen
                    Select Case EA9710ActiveScreen

                        'Update the short sound name on screen 1
                        Case 1

                            'Draw the sound name
                            EA9710Display.EA9710DrawSoundName(SoundFileName, channel)

                        Case 7

                            Select Case channel

                                ' On EA-9710 screen 7, only channels 1 to 32 have hotkey slots.
                                ' Channels 17 to 32 show their function when empty; channels 1 to
                                ' 16 show an empty name.
                                Case 1 To 16

                                    'Draw the sound name
                                    EA9710Display.EA9710DrawHotkeyName(SoundFileName, channel)

                                Case 17 To 32

                                    'Draw the sound name or the function name if the channel is deactivated
                                    If SoundFileName = "" Then
                                        EA9710Display.EA9710DrawHotkeyFunction(channel)
                                    Else
                                        EA9710Display.EA9710DrawHotkeyName(SoundFileName, channel)
                                    End If

                            End Select


                    End Select

                Case "TR-2"

                    EA408Display.EA408DrawSoundName(SoundFileName, channel, False)

                Case "TR-3"

                    'Display all the file names if they exist and don't display the path error messages on the TR-3
                    If SoundFileName = "File Error!" Or SoundFileName = "Dateifehler!" Then

                        GTT70ADisplay.Draw_Channel_Name(channel, SoundFileName)

                        'Use the info text instead if this option is enabled in the preferences
                    ElseIf Preferences.chkTR3UseInfoFieldText.Checked = True And InfoText <> "" Then

                        GTT70ADisplay.Draw_Channel_Name(channel, InfoText)

                    Else

                        GTT70ADisplay.Draw_Channel_Name(channel, SoundFileName)

                    End If

                Case Else

            End Select

        End If

        'JLC Display
        If Preferences.chkJLCEnabled.Checked = True Then

            'Update the JLC remote control device with the sound name
            If Preferences.chkJLCUseInfoText.Checked = True Then
                ' The JLC gets Info unchanged, including any line breaks, while the TR-3 uses
                ' InfoText with line breaks turned into spaces.
                JLCRemotes.SendSoundname(channel, Preset_TempBuffer.Info(channel))
            Else
                JLCRemotes.SendSoundname(channel, SoundFileName)
            End If

        End If

    End Sub
    ''' <summary>
    ''' The T3 and the DM-500 show either the position or the countdown. This routine writes them
    ''' only when countdown is off, and UpdateAllCountdownDisplays only when it is on, so each cell
    ''' is written once per tick. The TR-3 is handled here in both modes.
    ''' </summary>
    Public Sub UpdateAllTimeDisplays(ByVal channel As Short)


        If channel = 0 Then Exit Sub

        'Update the playback time
        Dim TimeDisplayString As String = ADJS_GetPlaybackPositionString(channel, True, False)

        'Update the playback time in the grid
        SfGridWrite.Set_Time(channel, TimeDisplayString)

        'Update the playback channel cell
        If T3_show_countdown = False Then T3_Interface.T3_Set_Position(channel, TimeDisplayString)

        'Update the time display if enabled on the device
        Touchscreen.UpdateTimeAndCountdown(channel, TimeDisplayString, ADJS_GetPlaybackCountdownString(channel, True, False))

        'Update the DM-500 display channel position time
        If Preferences.chkDM500Enabled.Checked = True Then
            If Preferences.chkDM500Countdown.Checked = False Then

                If ADJS_ChannelIsPlaying(channel) Then DM500.DM500_Draw_SoundTime(TimeDisplayString, channel)

            End If
        End If

        If Preferences.chkTREnabled.Checked = True Then

            'Update the EA-9710 display channel position time
            Select Case ComMode

                Case "TR-1"

                    'Update based on screen
                    If EA9710ActiveScreen = 1 Then
                        EA9710Display.EA9710DrawSoundTime(TimeDisplayString, channel)
                    End If

                Case "TR-2"

                    EA408Display.EA408DrawSoundTime(TimeDisplayString, channel)

                Case "TR-3"

                    If Preferences.chkTR3ShowCountdown.Checked = True Then
                        GTT70ADisplay.Draw_Channel_Time(channel, ADJS_GetPlaybackCountdownString(channel, True, False))
                    Else
                        GTT70ADisplay.Draw_Channel_Time(channel, TimeDisplayString)
                    End If

            End Select

        End If

    End Sub
    ''' <summary>
    ''' The DM-500 gets the length even when countdown is on; the next position or countdown update
    ''' overwrites it.
    ''' </summary>
    Public Sub UpdateAllLengthDisplays(ByVal channel As Short)

        If channel = 0 Then Exit Sub

        'Define the time variable
        Dim LengthInfo As String = ADJS_GetSoundLengthString(channel)

        'Update the time display if enabled on the device
        Touchscreen.UpdateTimeAndCountdown(channel, ADJS_GetPlaybackPositionString(channel, True, False), ADJS_GetPlaybackCountdownString(channel, True, False))

        'Update the soundlength in the MMC2
        SfGridWrite.Set_Length(channel, LengthInfo)

        'Update the soundlength in the T3 interface
        T3_Interface.T3_Set_Length(channel, LengthInfo)

        'Update the DM-500 display
        If Preferences.chkDM500Enabled.Checked = True Then DM500.DM500_Draw_SoundTime(ADJS_GetSoundLengthString(channel), channel)

    End Sub
    Public Sub UpdateAllCountdownDisplays(ByVal channel As Short)

        If channel = 0 Then Exit Sub

        'Update the playback countdown
        Dim CountdownInfo As String = ADJS_GetPlaybackCountdownString(channel, True, False)

        'Update the remaining soundtime
        SfGridWrite.Set_Countdown(channel, CountdownInfo)

        'Update the playback channel cell
        If T3_Interface.T3_show_countdown Then T3_Interface.T3_Set_Position(channel, CountdownInfo)

        'Update the DM-500 display channel position time
        If Preferences.chkDM500Enabled.Checked = True Then

            If Preferences.chkDM500Countdown.Checked = True Then

                'Update the time display
                DM500.DM500_Draw_SoundTime(CountdownInfo, channel)

            End If

        End If

        'JLC Display
        If Preferences.chkJLCEnabled.Checked = True Then

            'Send the countdown to the JLC remote control
            If Preferences.chkJLCShowCountdown.Checked = True Then
                Dim BlueShot_Time As String = ADJS_GetPlaybackCountdownString(channel, False, False)
                JLCRemotes.SendCountdown(channel, BlueShot_Time)
            End If

        End If


    End Sub
    Public Sub UpdateAllProgressBars(ByVal channel As Short)

        If channel = 0 Then Exit Sub

        'Update the MMC2 progress bar
        SfGridWrite.Set_Progressbar(channel, ADJS_GetPlaybackPositionAsPercent(channel))

        'Update the playback channel cell
        T3_Interface.T3_Set_PositionSlider(channel, ADJS_GetPlaybackPositionAsPercent(channel))

        'Update the DM-500 display progress bar
        If Preferences.chkDM500Enabled.Checked = True Then
            If Preferences.chkDM500Progressbar.Checked = True Then
                DM500.DM500_Draw_ProgressBar(channel)
            End If
        End If

        'Update the EA-9710 display progress bar
        If Preferences.chkTREnabled.Checked = True Then

            Select Case ComMode

                Case "TR-1"
                    Select Case EA9710ActiveScreen
                        Case 1
                            'Update the display progress bar
                            EA9710Display.EA9710DrawProgressBar(channel)
                        Case 7
                            'Draw the progressbar
                            EA9710Display.EA9710DrawHotkeyProgressBar(channel, 2, 0)
                    End Select
                Case "TR-3"

                    ' CShort rounds halves to even, so a percentage of 49.5 or 50.5 both draw as
                    ' 50.
                    GTT70ADisplay.Draw_Progressbar(channel, CShort(ADJS_GetPlaybackPositionAsPercent(channel)))

            End Select
        End If

    End Sub
    ''' <summary>
    ''' Channel 0 is the preview channel. The DM-500 text is written at the fixed position 29, 1,
    ''' and only on its screen 10. The TR-3 gets an empty time string, and only in preview mode.
    ''' </summary>
    Public Sub UpdatePreviewTimeDisplays()

        'Update the DM-500 display channel position time
        If Preferences.chkDM500Enabled.Checked = True Then
            If DM500ActiveScreen = 10 Then
                If ADJS_ChannelIsPlaying(0) = True Then DM500.DM500_Send_Text(ADJS_GetPlaybackPositionString(0, True, False), 29, 1, False, False)
            End If
        End If

        'Color TR-3 system update time only if preview is enabled
        If Preferences.chkTREnabled.Checked = True Then

            If ComMode = "TR-3" And GTT70ADisplay.GTT70PreviewMode = True Then

                If ADJS_ChannelIsPlaying(0) Then

                    'Update time only if the sound is playing
                    GTT70ADisplay.Draw_Channel_Time(0, "")
                    GTT70ADisplay.Draw_Progressbar(0, CShort(ADJS_GetPlaybackPositionAsPercent(0)))

                End If

            End If

        End If

    End Sub
    Public Sub ResetAllSoundNameDisplays(ByVal channel As Short)

        If channel = 0 Then Exit Sub

        'Reset the sound name in the grid
        SfGridWrite.Set_Soundname(channel, "")

        'Reset the status line to idle
        SfGridWrite.Set_Status(channel, "-")

        'Touchscreen display
        Touchscreen.SetPlayButtonSoundname(channel, "")

        'Update the DM-500 display
        If Preferences.chkDM500Enabled.Checked = True Then DM500.DM500_Draw_SoundName("", channel, 0)

        'Color TR-1 System
        If Preferences.chkTREnabled.Checked = True Then

            'Select the active com mode
            Select Case ComMode

                Case "TR-1"

                    'Update the interface based on the active screen
                    Select Case EA9710ActiveScreen

                        'Update the short sound name on screen 1
                        Case 1

                            'Draw the sound name
                            EA9710Display.EA9710DrawSoundName("", channel)

                        Case 7

                            Select Case channel

                                Case 1 To 16

                                    'Draw the sound name
                                    EA9710Display.EA9710DrawHotkeyName("", channel)

                                ' When the channel is cleared, channels 17 to 32 fall back to
                                ' their function label, as UpdateAllSoundNameDisplays does for an
                                ' empty name.
                                Case 17 To 32

                                    'Draw the function name as the channel is empty
                                    EA9710Display.EA9710DrawHotkeyFunction(channel)

                            End Select

                    End Select

                Case "TR-2"

                    EA408Display.EA408DrawSoundName("", channel, False)

                Case "TR-3"

                    GTT70ADisplay.Draw_Channel_Name(channel, "")

                Case Else

            End Select

        End If

    End Sub
    Public Sub ResetAllTimeDisplays(ByVal channel As Short)

        If channel = 0 Then Exit Sub

        'Reset the playback time in the grid
        SfGridWrite.Set_Time(channel, "00:00:00")

        'Update the playback channel cell
        T3_Interface.T3_Set_Position(channel, "00:00:00")

        'Update the time display if enabled on the device
        Touchscreen.UpdateTimeAndCountdown(channel, "00:00:00", ADJS_GetPlaybackCountdownString(channel, True, False))

        'Update the DM-500 display channel position time
        If Preferences.chkDM500Enabled.Checked = True Then
            If Preferences.chkDM500Countdown.Checked = False Then
                DM500.DM500_Draw_SoundTime("00:00:00", channel)
            End If
        End If


        'Color TR-1 System
        If Preferences.chkTREnabled.Checked = True Then

            'Update the EA-9710 display channel position time
            Select Case ComMode
                Case "TR-1"

                    ' With a sound loaded, the TR-1 and TR-2 show its short length and the TR-3
                    ' its full length instead of zero, so an idle channel shows how long it will
                    ' run. The grid, T3 and touchscreen still show 00:00:00.
                    If ADJS_SoundIsLoaded(channel) = True Then 'Show the sound length if a sound is loaded

                        If EA9710ActiveScreen = 1 Then
                            EA9710Display.EA9710DrawSoundTime(ADJS_GetSoundLengthStringShort(channel), channel)
                        End If

                    Else

                        'Display different time string if the sound is preset but not loaded yet
                        If Preset_TempBuffer(channel) = True Then
                            If EA9710ActiveScreen = 1 Then EA9710Display.EA9710DrawSoundTime("--:--", channel)
                        Else
                            If EA9710ActiveScreen = 1 Then EA9710Display.EA9710DrawSoundTime("00:00", channel)
                        End If

                    End If

                Case "TR-2"

                    If ADJS_SoundIsLoaded(channel) = True Then
                        EA408Display.EA408DrawSoundTime(ADJS_GetSoundLengthStringShort(channel), channel)
                    Else
                        EA408Display.EA408DrawSoundTime("00:00", channel)
                    End If

                Case "TR-3"

                    If ADJS_SoundIsLoaded(channel) = True Then
                        GTT70ADisplay.Draw_Channel_Time(channel, ADJS_GetSoundLengthString(channel))
                    Else
                        GTT70ADisplay.Draw_Channel_Time(channel, "00:00:00")
                    End If

                Case Else

            End Select

        End If


    End Sub
    Public Sub ResetAllLengthDisplays(ByVal channel As Short)

        If channel = 0 Then Exit Sub

        'Update the soundlength in the MMC2
        SfGridWrite.Set_Length(channel, "00:00:00")

        'Update the time display if enabled on the device
        Touchscreen.UpdateTimeAndCountdown(channel, ADJS_GetPlaybackPositionString(channel, True, False), "00:00:00")

        'Update the DM-500 display sound length
        If Preferences.chkDM500Enabled.Checked = True Then DM500.DM500_Draw_SoundTime("00:00:00", channel)

    End Sub
    ''' <summary>
    ''' After a reset, the DM-500 countdown shows the whole sound length. When countdown display is
    ''' on, the JLC gets the sound name, not a time.
    ''' </summary>
    Public Sub ResetAllCountdownDisplays(ByVal channel As Short)

        If channel = 0 Then Exit Sub

        'Update the playback countdown
        SfGridWrite.Set_Countdown(channel, "00:00:00")

        'Update the DM-500 display channel position time
        If Preferences.chkDM500Enabled.Checked = True Then
            If Preferences.chkDM500Countdown.Checked = True Then
                DM500.DM500_Draw_SoundTime(ADJS_GetSoundLengthString(channel), channel)
            End If
        End If

        'JLC Display
        If Preferences.chkJLCEnabled.Checked = True Then

            'Send the countdown to the JLC remote control

            If Preferences.chkJLCShowCountdown.Checked = True Then

                'Send the sound name
                If Preferences.chkJLCUseInfoText.Checked = True Then
                    JLCRemotes.SendSoundname(channel, Preset_TempBuffer.Info(channel))
                Else
                    Dim sn As String = ExtractFilename(Preset_TempBuffer.LoadedSoundFile(channel), False)
                    JLCRemotes.SendSoundname(channel, sn)

                End If

            End If

        End If

    End Sub
    Public Sub ResetAllProgressBars(ByVal channel As Short)

        If channel = 0 Then Exit Sub

        'Update the MMC2 progress bar
        SfGridWrite.Set_Progressbar(channel, 0)

        'Update the playback channel cell
        T3_Interface.T3_Set_PositionSlider(channel, 0)

        'Update the DM-500 display
        If Preferences.chkDM500Enabled.Checked = True Then
            If Preferences.chkDM500Progressbar.Checked = True Then
                DM500.DM500_Clear_ProgressBar(channel)
            End If
        End If

        'Update the EA-9710 display
        If Preferences.chkTREnabled.Checked = True Then

            Select Case ComMode

                Case "TR-1"

                    Select Case EA9710ActiveScreen
                        Case 1
                            'Reset the progress bar
                            EA9710Display.EA9710ResetProgressBar(channel)
                        Case 7
                            'Draw the progressbar
                            EA9710Display.EA9710DrawHotkeyProgressBar(channel, 1, 0)
                    End Select

                Case "TR-3"

                    GTT70ADisplay.Draw_Progressbar(channel, 0)

            End Select

        End If

    End Sub

    ''' <summary>
    ''' CInt rounds halves to even, so 59.5 s gives 00:01:00 and 58.5 s gives 00:00:58. Days are
    ''' dropped, so hours wrap at 24: 90000 s gives 01:00:00.
    ''' </summary>
    Public Function ConvertSecondsToTimeString(ByVal seconds As Double) As String

        Dim TimeSpanData As New TimeSpan(0, 0, CInt(seconds))

        Return Format(TimeSpanData.Hours, "00") & ":" & _
               Format(TimeSpanData.Minutes, "00") & ":" & _
               Format(TimeSpanData.Seconds, "00")

    End Function
    ''' <summary>
    ''' For example, 3723456 ms gives 01:02:03:456 with hours, and 02:03:456 without, which loses
    ''' the hour entirely. Days are always dropped, so hours wrap at 24.
    ''' </summary>
    Public Function ConvertMillisecondsToTimeString(ByVal milliseconds As Integer, ByVal IncludeHours As Boolean) As String

        'Extract the time span data from the millisecond value
        Dim TimeSpanData As New TimeSpan(0, 0, 0, 0, milliseconds)

        'Create the time string with the hours and without the hours based on the option
        If IncludeHours = True Then

            Return Format(TimeSpanData.Hours, "00") & ":" & _
                      Format(TimeSpanData.Minutes, "00") & ":" & _
                      Format(TimeSpanData.Seconds, "00") & ":" & _
                      Format(TimeSpanData.Milliseconds, "000")

        Else

            Return Format(TimeSpanData.Minutes, "00") & ":" & _
                      Format(TimeSpanData.Seconds, "00") & ":" & _
                      Format(TimeSpanData.Milliseconds, "000")

        End If

    End Function
    ''' <summary>
    ''' Expects the mm:ss:fff form that ConvertMillisecondsToTimeString gives without hours, read at
    ''' the fixed offsets 0, 3 and 6. For example, "02:03:456" gives 120000 + 3000 + 456 = 123456. A
    ''' string shorter than 9 characters throws from Substring. The hours form would have its hours
    ''' read as minutes. Val reads only leading digits, so a non-numeric field counts as 0.
    ''' </summary>
    Public Function ConvertTimeStringToMilliseconds(ByVal timestring As String) As Integer

        'Select only the minutes and seconds substring from the time value string
        Dim Minutes_Milliseconds As Integer = CInt(Val(timestring.Substring(0, 2)) * 60000)
        Dim Seconds_Milliseconds As Integer = CInt(Val(timestring.Substring(3, 2)) * 1000)

        'Select only the millisecond part from the time string
        Dim Milliseconds As Integer = CInt(Val(timestring.Substring(6, 3)))

        'Return value
        Return Minutes_Milliseconds + Seconds_Milliseconds + Milliseconds

    End Function

    ''' <summary>
    ''' Returns the input unchanged when the engine is not ASIO, WDM or WASAPI, or when no entry
    ''' matches; the first match wins. For WDM and WASAPI the loop bound is the count of
    ''' SoundDeviceName, while OriginalName and DisplayName are the lists indexed. All three lists
    ''' must therefore be the same length. For ASIO, ChannelPairName and SoundDeviceDisplayName must
    ''' line up index by index.
    ''' </summary>
    Public Function ConvertDeviceNameToDisplayName(ByVal outputname As String) As String

        Dim DeviceFinder As Integer

        'Convert the ASIO channel format into a more human readable format
        If ADJS_AudioEngine = "ASIO" Then

            'Dropthrough value
            DeviceFinder = 0

            'Crossreference the channel pair names with the original sound device name in order
            'to get the equivalent displayname with the stereo channel qualifier
            Do While DeviceFinder <= ZENNENO.ZENNENO_ChannelPairName.Count - 1

                'Crosscheck the current soundcard name with the built reference
                If outputname = ZENNENO.ZENNENO_ChannelPairName(DeviceFinder) Then

                    'Create the new device printout name incorporated into the ASIO audio format
                    outputname = ZENNENO.ZENNENO_SoundDeviceDisplayName(DeviceFinder)
                    Exit Do

                End If

                DeviceFinder += 1

            Loop

        ElseIf ADJS_AudioEngine = "WDM" Then

            'Dropthrough value
            DeviceFinder = 0

            'Crossreference the channel pair names with the original sound device name in order
            'to get the equivalent displayname with the stereo channel qualifier
            Do While DeviceFinder <= ROSWDM.ROSWDM_SoundDeviceName.Count - 1

                'Crosscheck the current soundcard name with the built reference
                If outputname = ROSWDM.ROSWDM_SoundDeviceOriginalName(DeviceFinder) Then

                    'Create the new device printout name
                    outputname = ROSWDM.ROSWDM_SoundDeviceDisplayName(DeviceFinder)
                    Exit Do

                End If

                DeviceFinder += 1

            Loop

        ElseIf ADJS_AudioEngine = "WASAPI" Then

            'Dropthrough value
            DeviceFinder = 0

            'Crossreference the channel pair names with the original sound device name in order
            'to get the equivalent displayname with the stereo channel qualifier
            Do While DeviceFinder <= ROSWASAPI.ROSWASAPI_SoundDeviceName.Count - 1

                'Crosscheck the current soundcard name with the built reference
                If outputname = ROSWASAPI.ROSWASAPI_SoundDeviceOriginalName(DeviceFinder) Then

                    'Create the new device printout name
                    outputname = ROSWASAPI.ROSWASAPI_SoundDeviceDisplayName(DeviceFinder)
                    Exit Do

                End If

                DeviceFinder += 1

            Loop

        End If

        'Payback of the copied return text string back to the calling routine
        Return outputname

    End Function

    Public Function CheckForNetworkConnectivity() As Boolean

        If My.Computer.Network.IsAvailable = True Then

            Return True

        Else

            Return False

        End If

    End Function
    ''' <summary>
    ''' CInt rounds halves to even before the test, so 2.5 and 3.5 both count as even. -3 gives a
    ''' remainder of -1 and counts as odd.
    ''' </summary>
    Public Function IsNumberOdd(ByVal number As Object) As Boolean

        If CInt(number) Mod 2 <> 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Only positions 0 to 7 are handled; any other position returns 0, not the source byte. For
    ''' example, &amp;H05 with position 1 gives &amp;H07.
    ''' </summary>
    Public Function SetBitInByte(ByVal sourcebyte As Byte, ByVal bitposition As Byte) As Byte

        Dim bytetemp As Byte = 0

        Select Case bitposition

            Case 0
                bytetemp = CByte(sourcebyte Or &H1)

            Case 1
                bytetemp = CByte(sourcebyte Or &H2)

            Case 2
                bytetemp = CByte(sourcebyte Or &H4)

            Case 3
                bytetemp = CByte(sourcebyte Or &H8)

            Case 4
                bytetemp = CByte(sourcebyte Or &H10)

            Case 5
                bytetemp = CByte(sourcebyte Or &H20)

            Case 6
                bytetemp = CByte(sourcebyte Or &H40)

            Case 7
                bytetemp = CByte(sourcebyte Or &H80)

        End Select

        Return bytetemp

    End Function
    ''' <summary>
    ''' Every occurrence is removed. String.Replace throws for an empty part_to_be_removed.
    ''' </summary>
    Public Function RemoveTextFromString(ByVal full_string As String, ByVal part_to_be_removed As String) As String

        'Buffer the full string into the massaging variable
        Dim full_string_buffer As String = full_string

        'Replace the part to be removed with empty one
        full_string_buffer = full_string_buffer.Replace(part_to_be_removed, "")

        'Release the value back to the calling procedure
        Return full_string_buffer

    End Function

    ''' <summary>
    ''' Each call creates a new Font; the caller owns it and disposes of it.
    ''' </summary>
    Public Function CreateFont(ByVal fontName As String, ByVal fontSize As Single,
                                    ByVal isBold As Boolean, ByVal isItalic As Boolean,
                                    ByVal isStrikeout As Boolean, ByVal isUnderline As Boolean) As System.Drawing.Font

        ' Turn on style bits
        Dim style As FontStyle = FontStyle.Regular

        If isBold Then
            style = style Or FontStyle.Bold
        End If

        If isItalic Then
            style = style Or FontStyle.Italic
        End If
        If isStrikeout Then
            style = style Or FontStyle.Strikeout
        End If
        If isUnderline Then
            style = style Or FontStyle.Underline
        End If

        ' Create the resulting font.
        Dim result_font As New Font(fontName, fontSize, style)

        ' Return the result.
        Return result_font

    End Function
    ''' <summary>
    ''' The sum of character codes ignores order, so "AB" and "BA" both give 65 + 66 = 131. An empty
    ''' string gives 0, and Nothing also gives 0 through the Catch.
    ''' </summary>
    Public Function StringValue(ByVal inputstring As String) As Integer

        'Make a numeric value out of the name to be used as hash
        Dim StringCounter As Integer = 0

        Try

            For i As Integer = 0 To inputstring.Length - 1

                StringCounter += Asc(inputstring.Substring(i))

            Next

            Return StringCounter

        Catch ex As Exception

            Return 0

        End Try

    End Function

    ''' <summary>
    ''' Cursor.Current alone reverts on the next mouse message, so the same cursor is also set on
    ''' each main window control listed. Controls not listed keep their own cursor.
    ''' </summary>
    Public Sub SetGlobalMouseCursor(ByVal mousecursor As Cursor)

        'Set the cursor
        Cursor.Current = mousecursor

        'Main window related changes
        MainForm.Cursor = mousecursor
        MainForm.tabRight.Cursor = mousecursor
        MainForm.tabLeft.Cursor = mousecursor
        MainForm.TabGrid.Cursor = mousecursor
        MainForm.TabAudioMixer.Cursor = mousecursor
        MainForm.TabGlobal.Cursor = mousecursor
        MainForm.TabLogging.Cursor = mousecursor
        MainForm.TabSoundlist.Cursor = mousecursor
        MainForm.TabT3Interface.Cursor = mousecursor
        MainForm.SfGrid.Cursor = mousecursor
        MainForm.SfGridLogging.Cursor = mousecursor
        MainForm.lstPresets.Cursor = mousecursor
        MainForm.lstSounds.Cursor = mousecursor
        MainForm.lvwSoundInfo.Cursor = mousecursor
        MainForm.lstOutputChannel.Cursor = mousecursor

    End Sub
    Public Sub VisualStyler_CommonDialogs(ByVal state As Boolean)

        If state = False Then
            MainForm.VisualStyler1.SkinCommonDialogs = False
        Else
            MainForm.VisualStyler1.SkinCommonDialogs = True
        End If

        MainForm.VisualStyler1.Refresh()

    End Sub

    ''' <summary>
    ''' Each entry is the time, the build version, then the message followed by a blank line.
    ''' AppendText creates the file if it does not exist. A failure, such as a missing folder, is
    ''' shown in a message box instead of being written.
    ''' </summary>
    Public Sub CreateLogMessage(ByVal Message As String)

        Dim LogFile As String = UsersMyErrorLogsFolder & "\Teatro Eventlog.txt"

        Try

            Dim LogFileWriter As StreamWriter = File.AppendText(LogFile)

            LogFileWriter.WriteLine(DateTime.Now)
            LogFileWriter.WriteLine("Teatro 5 Build Version " & Application.ProductVersion)
            LogFileWriter.WriteLine(Message & vbCrLf)
            LogFileWriter.Close()

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub
    ''' <summary>
    ''' Centres on the main window, not the screen. A main window at left 100 and width 800 with a
    ''' form 400 wide gives a left of 300. The result can fall off screen when the main window is
    ''' near an edge.
    ''' </summary>
    Public Sub CenterForm(ByRef formular As Form)

        formular.Left = CInt(MainForm.Left + MainForm.Width / 2 - formular.Width / 2)
        formular.Top = CInt(MainForm.Top + MainForm.Height / 2 - formular.Height / 2)

    End Sub
    ''' <summary>
    ''' Value False stores the current ShowPicturesOnArrival handler and sets MSTakeNoAction. True
    ''' writes the stored handler back and clears it. A second False in a row keeps the first stored
    ''' handler. True without an earlier False writes back the value it has just read.
    ''' </summary>
    Public Sub SetAutoplayPictures(ByVal Value As Boolean)

        'Exit this procedure if the Autoplay value does not exist in the Windows Registry
        If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\AutoplayHandlers\UserChosenExecuteHandlers\ShowPicturesOnArrival", "", "") = "" Then
            Exit Sub
        End If

        Try

            ' The Static keeps the saved handler between calls for as long as the program runs. A
            ' Nothing handler compares equal to "", so an empty stored value is read again from
            ' the key.
            Static strHandlerName As String = ""

            'Define the AutoPlay Registry Key in the current user hive since the 'HKEY_CLASSES_ROOT\CLSID\" is read only
            Dim strSubKey As String = "Software\Microsoft\Windows\CurrentVersion\Explorer\AutoplayHandlers\UserChosenExecuteHandlers\ShowPicturesOnArrival"

            Using key As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(strSubKey, True)

                If strHandlerName = Nothing Then
                    strHandlerName = CStr(key.GetValue(""))
                End If

                Select Case Value

                    Case False
                        key.SetValue("", "MSTakeNoAction")

                    Case True
                        key.SetValue("", strHandlerName)
                        strHandlerName = Nothing

                End Select

            End Using

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Reads the Visual Basic Err object, so it reports something only after an On Error handler
    ''' has caught an error and before Err is cleared. Str gives a positive number a leading space,
    ''' which Trim removes.
    ''' </summary>
    Public Sub ReportError(ByVal modulname As String)

        'Check the Visual Basic error state for numeric value if there is an error then exit this procedure
        If Err.Number = 0 Then Exit Sub

        'Report the error to the user
        Dim Message As String

        If UILanguage = "english" Then
            Message = "Error " & Trim(Str(Err.Number)) & " = " & Chr(34) & Err.Description & Chr(34) & Chr(13) & "reported in module '" & modulname & "'" & Chr(13)
        Else
            Message = "Fehler " & Trim(Str(Err.Number)) & " = " & Chr(34) & Err.Description & Chr(34) & Chr(13) & "aufgetreten in Modul '" & modulname & "'" & Chr(13)
        End If

        MessageBox.Show(Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

    ''' <summary>
    ''' Works for any type; for reference types only the references are swapped.
    ''' </summary>
    Public Sub Swap(Of T)(ByRef d1 As T, ByRef d2 As T)
        Dim temp As T = d2
        d2 = d1
        d1 = temp
    End Sub

    ''' <summary>
    ''' Blocks the calling thread completely; no messages are processed during the delay.
    ''' </summary>
    Public Sub Sleep(ByVal msec As Integer)
        System.Threading.Thread.Sleep(msec)
    End Sub
    ''' <summary>
    ''' Unlike Sleep, this keeps pumping messages, so timer ticks and user input can run inside the
    ''' wait and re-enter the calling code. It keeps the CPU busy until the time has passed and
    ''' follows any change to the system clock.
    ''' </summary>
    Public Sub Wait(ByVal msec As Integer)

        Dim ddtime As DateTime = DateTime.Now.AddMilliseconds(CDbl(msec))

        Do While DateTime.Now < ddtime

            Windows.Forms.Application.DoEvents()

        Loop

    End Sub

    'Debug output functions
    Public Sub MSec(Optional ByVal msg As String = "")
        ' Neither part is zero-padded: 5 s and 7 ms prints "5.7", and 5 s and 70 ms prints "5.70".
        Diagnostics.Debug.Print(DateTime.Now.Second & "." & DateTime.Now.Millisecond & " " & msg)
    End Sub
    Public Sub Timer()
        Diagnostics.Debug.Print(My.Computer.Clock.TickCount.ToString)
    End Sub
    Public Sub MSG()
        Diagnostics.Debug.Print("Message triggered at: " & TimeString)
    End Sub
    ''' <summary>
    ''' StopwatchTimer is created in Initialize_All; a call before that throws, because the field is
    ''' still Nothing.
    ''' </summary>
    Public Function GetCurrentStopwatchTime() As Long
        Return StopwatchTimer.ElapsedMilliseconds
    End Function
    Public Sub DP(ByVal text As Object)
        Diagnostics.Debug.Print(text)
    End Sub

End Module
