' Saves user settings to string values under the application's key in HKEY_CURRENT_USER\Software
' and restores them from there. The values are read from, and written back into, controls on
' MainForm, Preferences and other forms, and into shared variables held elsewhere.
' WriteSettingsToRegistry and ReadSettingsFromRegistry each run a fixed sequence of per-section
' subs, one per subkey. The text a writer stores is decoded by the matching reader, so both sides
' of a value name and its codes must change together. Every GetValue call passes a default that
' stands in when the value is missing. Most subs run under On Error Resume Next, so a failing
' conversion or rejected control assignment skips only that statement and leaves its target
' unchanged.
Imports System.Math
Imports System.IO

''' <summary>
''' Maps user settings between the registry under HKEY_CURRENT_USER\Software\BribeRix\Teatro 5 and
''' the controls and module variables of MainForm, Preferences and other forms. Values are written
''' as strings and converted back with CBool, CInt, CSng or CDec. Flags are stored as "True"/"False"
''' unless noted.
''' </summary>
Module Registry




#Region "Write Settings"

  ''' <summary>
  ''' Runs the writer sections in a fixed order and has no error handler of its own.
  ''' WriteSettings_TRRemotes and WriteSettings_JLCRemotes have none either, so an error raised in
  ''' one of them ends this sub at that call. The sections after it are then not written. Every
  ''' other section swallows its own errors statement by statement. The audio editor settings are
  ''' not part of this sequence; they go through WriteSettings_AudioEditor.
  ''' </summary>
  Public Sub WriteSettingsToRegistry()

    WriteSettings_Diverse()
    WriteSettings_RecentFilelist()
    WriteSettings_Global()
    WriteSettings_Grid()
    WriteSettings_Touchscreen()
    WriteSettings_AudioEngine()
    WriteSettings_Logging()
    WriteSettings_XKeys()
    WriteSettings_Midi()
    WriteSettings_DM500()
    WriteSettings_GPIO()
    WriteSettings_TRRemotes()
    WriteSettings_JLCRemotes()
    WriteSettings_SoundPreview()

  End Sub

  ''' <summary>
  ''' Saves main window geometry and state, the two list fonts, the sound-info panel and both
  ''' selected tabs under the Interface subkey. ReadSettings_Diverse decodes the same value names.
  ''' </summary>
  Private Sub WriteSettings_Diverse()

    ' A failing SetValue or property access is skipped and the next line runs, so one bad control
    ' does not stop the rest of this section.
    On Error Resume Next
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Interface")

    ' Geometry and state are written only when both Top and Left are greater than -32000. With Top
    ' at -32000, for example, all five values are skipped and the geometry and state stored
    ' earlier stay in the registry.
    If (MainForm.Top > (-32000) And MainForm.Left > (-32000)) Then
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "MainWindowTop", CStr(MainForm.Top))
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "MainWindowLeft", CStr(MainForm.Left))
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "MainWindowWidth", CStr(MainForm.Width))
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "MainWindowHeight", CStr(MainForm.Height))
      ' CStr of the FormWindowState enum stores its numeric value: "2" for Maximized, "0" for
      ' Normal. ReadSettings_Diverse compares against "2".
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "MainWindowState", CStr(MainForm.WindowState))
    End If

    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "PresetListFontName", MainForm.lstPresets.Font.Name)
    ' The size is turned into text with the current culture and read back with CSng, which also
    ' uses the current culture, so the round trip relies on the same culture on both sides.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "PresetListFontSize", MainForm.lstPresets.Font.Size.ToString)
    ' The style flags are stored as their combined integer, so Bold plus Italic gives "3". The
    ' reader casts that number back to FontStyle.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "PresetListFontStyle", CInt(MainForm.lstPresets.Font.Style).ToString)
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "SoundListFontName", MainForm.lstSounds.Font.Name)
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "SoundListFontSize", MainForm.lstSounds.Font.Size.ToString)
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "SoundListFontStyle", CInt(MainForm.lstSounds.Font.Style).ToString)
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "MenuShowSoundInfo", CStr(MainForm.mnuShowSoundInfo.Checked))
    ' On reading, the splitter distance goes into SoundInfoSplitterPosition rather than straight
    ' into the splitter.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "SoundInfoSplitter", CStr(MainForm.splSoundlist.SplitterDistance))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "SelectedTabLeft", CStr(MainForm.tabLeft.SelectedIndex))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "SelectedTabRight", CStr(MainForm.tabRight.SelectedIndex))

  End Sub

  ''' <summary>
  ''' ReadSettings_RecentFilelist gives each menu text a two-character prefix, "1 " to "5 ". Mid
  ''' from position 3 strips it, so "1 Show.tpl" is stored as "Show.tpl" and an unused slot "1 " as
  ''' an empty string.
  ''' </summary>
  Private Sub WriteSettings_RecentFilelist()

    On Error Resume Next
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Options")
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "RecentPlaylist1", Mid(MainForm.mnuRecentPlaylist1.Text, 3))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "RecentPlaylist2", Mid(MainForm.mnuRecentPlaylist2.Text, 3))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "RecentPlaylist3", Mid(MainForm.mnuRecentPlaylist3.Text, 3))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "RecentPlaylist4", Mid(MainForm.mnuRecentPlaylist4.Text, 3))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "RecentPlaylist5", Mid(MainForm.mnuRecentPlaylist5.Text, 3))

  End Sub

  ''' <summary>
  ''' Saves general options from the Preferences dialog, plus a few form and module flags, to the
  ''' Options subkey. ReadSettings_Global reads most of them back.
  ''' </summary>
  Private Sub WriteSettings_Global()

    On Error Resume Next
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Options")
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "EndSignalRange", CStr(Preferences.updEndSignalRange.Value))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "LoadLastPlaylist", CStr(Preferences.chkLoadLastPlaylist.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "KeepPresetChanges", CStr(Preferences.chkKeepPresetChanges.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "WarnIfPresetChanges", CStr(Preferences.chkWarnIfPresetChanges.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "WarnIfPlaylistChanges", CStr(Preferences.chkWarnIfPlaylistChanges.Checked))

    ' Any state other than the German radio being checked stores "English".
    If (Preferences.rbtnDeutsch.Checked = True) Then
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "Language", "Deutsch")
    Else
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "Language", "English")
    End If
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "ShowToolTips", CStr(Preferences.chkShowTooltips.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "DislayFullSoundlistPath", CStr(MainForm.mnuSoundListDisplayFullPath.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "LayoutFile", LoadedLayoutFile)
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "OpenExcelAppAfterTracksheetExport", CStr(Preferences.chkOpenExcelAppAfterTracksheetExport.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "IndividualStopForPlayGroups", CStr(Preferences.chkIndividualStopForPlayGroups.Checked))

    ' Each of the three radios writes its own text to AddSoundsTo. If none is checked, none of
    ' these lines runs and the text stored earlier remains. ReadSettings_Global matches these
    ' exact strings.
    If (Preferences.rbtnAddSoundsToChannelOnly.Checked = True) Then
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "AddSoundsTo", "Channel Only")
    End If

    If (Preferences.rbtnAddSoundsToAllChannels.Checked = True) Then
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "AddSoundsTo", "All Channels")
    End If

    If (Preferences.rbtnAddSoundsToAllChannelsInAllPresets.Checked = True) Then
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "AddSoundsTo", "All Presets")
    End If

    ' These two flags are stored alongside the AddSoundsTo text; the reader here selects the radio
    ' from the text alone.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "AddSoundsToAllChannels", CStr(Preferences.rbtnAddSoundsToAllChannels.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "AddSoundsToAllChannelsInAllPresets", CStr(Preferences.rbtnAddSoundsToAllChannelsInAllPresets.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "LoadLastChannelLayout", CStr(Preferences.chkLoadLastGridLayout.Checked))

    ' As with AddSoundsTo, only the checked radio writes. ReadSettings_Global compares against the
    ' exact phrases "Loads One Sound" and "Adds Multiple Sounds".
    If (Preferences.rbtnLoadsOneSoundOnly.Checked = True) Then
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "File Button", "Loads One Sound")
    End If

    If (Preferences.rbtnAddsMultipleSoundsToSoundlist.Checked = True) Then
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "File Button", "Adds Multiple Sounds")
    End If
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "ResetChannelWhenAllSoundsRemoved", CStr(Preferences.chkResetChannelWhenAllSoundsRemoved.Checked))

    ' The value name differs from the control name. ReadSettings_Global reads
    ' OverwriteGPIOsWhenPastingChannels back into chkIncludeGPIOsInChannelOperations.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "OverwriteGPIOsWhenPastingChannels", CStr(Preferences.chkIncludeGPIOsInChannelOperations.Checked))

    ' Taken from a field on T3_Interface; the reader loads it into T3_show_countdown.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "T3InterfaceShowCountdown", CStr(T3_Interface.T3_show_countdown))

  End Sub

  ''' <summary>
  ''' Saves grid behaviour under the Grid subkey. The four AdvancedSetting values come from
  ''' SfGridSetup rather than from Preferences check boxes.
  ''' </summary>
  Private Sub WriteSettings_Grid()

    On Error Resume Next
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Grid")
    ' The height of row index 1 of SfGrid is stored as the default row height.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Grid", "GridDefaultRowHeight", CStr(MainForm.SfGrid.RowHeights.Item(1)))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Grid", "GridPixelScrolling", CStr(Preferences.chkPixelScrolling.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Grid", "NoGridUpdatesOnRecall", CStr(SfGridSetup.AdvancedSetting_NoGridUpdatesOnRecall))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Grid", "CloseDropdowns", CStr(SfGridSetup.AdvancedSetting_CloseDropdowns))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Grid", "ActivateSoundlists", CStr(SfGridSetup.AdvancedSetting_ActivateSoundlists))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Grid", "SelectChannel", CStr(SfGridSetup.AdvancedSetting_SelectChannel))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Grid", "AddPlusToChannelnumber", CStr(Preferences.chkAddPlusCharacterToChannelnumber.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Grid", "ChannelStatusOnGridHeader", CStr(Preferences.chkShowStatusOnRowheader.Checked))

  End Sub

  ''' <summary>
  ''' Encodes the touchscreen radio choices as the strings "-1", "0" and "1" in the Options subkey.
  ''' ReadSettings_Touchscreen maps these codes back to sizes.
  ''' </summary>
  Private Sub WriteSettings_Touchscreen()
    On Error Resume Next

    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Options")

    ' "-1" means numbers and names. Any other radio state writes "0", which the reader treats as
    ' names only.
    If (Preferences.rbtnTouchscreenNumbersAndNames.Checked = True) Then
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "TouchscreenNumbersAndNames", "-1")
    Else
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "TouchscreenNumbersAndNames", "0")
    End If

    ' Resolution codes are "-1" for the 800 radio, "0" for 1024 and "1" for the user size. With
    ' none of the three checked, nothing is written and the old code stays.
    If (Preferences.rbtnTouchscreenResolution800.Checked = True) Then
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "TouchScreenResolution", "-1")
    Else
      If (Preferences.rbtnTouchscreenResolution1024.Checked = True) Then
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "TouchScreenResolution", "0")
      Else
        If (Preferences.rbtnTouchscreenResolutionUser.Checked = True) Then
          My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "TouchScreenResolution", "1")
          ' Width and height are saved as the raw text box text; the reader converts them with
          ' CInt.
          My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "TouchScreenResolutionUserWidth", Preferences.txtTouchscreenWidth.Text)
          My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "TouchScreenResolutionUserHeight", Preferences.txtTouchscreenHeight.Text)
        End If
      End If
    End If

    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "ShowTouchScreenOnStartup", CStr(Preferences.chkShowTouchScreenOnStartup.Checked))
    ' Stores the position combo index. Index 2 is the one for which ReadSettings_Touchscreen also
    ' applies the pixel text.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "TouchScreenPosition", CStr(Preferences.cmbTouchScreenPosition.SelectedIndex))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "TouchScreenPositionPixel", Preferences.txtTouchScreenPixel.Text)

  End Sub

  ''' <summary>
  ''' Saves the driver choice, buffer sizes, preview output and playback options under the Audio
  ''' Engine subkey.
  ''' </summary>
  Private Sub WriteSettings_AudioEngine()

    On Error Resume Next
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Audio Engine")

    ' Choosing ASIO also stores ASIOInitSuccessful as "True". ReadSettings_AudioEngine falls back
    ' to "WDM" when this flag reads False while ASIO is stored.
    If (Preferences.rbtnASIODriver.Checked) Then
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "AudioEngine", "ASIO")
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "ASIOInitSuccessful", CStr(True))
    End If

    ' The DirectSound radio is stored as "WDM", the name that the reader and ADJS_AudioEngine use
    ' for it.
    If (Preferences.rbtnDirectSoundDriver.Checked) Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "AudioEngine", "WDM")
    If (Preferences.rbtnWASAPIDriver.Checked) Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "AudioEngine", "WASAPI")
    ' Both buffer sizes are written whichever engine is active, so the inactive engine's size is
    ' saved from its variable as loaded or last changed.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "SampleRate", CStr(ADJS_SampleRate))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "WDMBufferSize", CStr(ROSWDM_BufferSize))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "WASAPIBufferSize", CStr(ROSWASAPI_BufferSize))

    ' These tests use ADJS_AudioEngine, the engine set when settings were read, not the radio
    ' buttons above. Only that engine's preview device is written, which matches the reader
    ' loading only the active engine's device.
    If (ADJS_AudioEngine = "ASIO") Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "PreviewOutputDeviceASIO", PreviewSoundDeviceASIO)
    If (ADJS_AudioEngine = "WDM") Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "PreviewOutputDeviceWDM", PreviewSoundDeviceWDM)
    If (ADJS_AudioEngine = "WASAPI") Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "PreviewOutputDeviceWASAPI", PreviewSoundDeviceWASAPI)

    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "PreviewOutputSurroundChannel", CStr(Preferences.cmbPreviewOutputSurroundChannel.SelectedIndex))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "PreviewVolume", CStr(Preferences.sldPreviewLevel.Value))
    ' With no item selected, SelectedIndex is -1, the item lookup raises, and the stored value
    ' stays as it was.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "RampUptime", CStr(Preferences.cmbFadeInTime.Items.Item(Preferences.cmbFadeInTime.SelectedIndex)))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "DefaulChannelVolume", CStr(Preferences.updDefaultVolume.Value))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "LoopAndRangeOnTheFly", CStr(Preferences.chkRangePlaybackOnTheFly.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "SwapRearAndCenterChannels", CStr(Preferences.chkSwapRearAndCenterSpeakers.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "AutoCueDetection", CStr(Preferences.chkAutoCueDetection.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "CueInPointdB", CStr(Preferences.updCuePointdB.Value))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "JumpOnSoundEndOnly", CStr(Preferences.chkJumpOnSoundEndOnly.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "PreventClicks", CStr(Preferences.chkPreventClicks.Checked))
    ' Both values come from the module variables UseLoadDelay and LoadDelayTime rather than from
    ' controls. The reader sets the variables first and then syncs the controls from them.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "LoadSoundsDelayed", CStr(UseLoadDelay))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "LoadDelayTime", CStr(LoadDelayTime))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "MixerRMSScale", CStr(RMS_Scale))

  End Sub

  ''' <summary>
  ''' Saves logging switches to the Options subkey. The first comes from a MainForm menu item, the
  ''' rest from Preferences check boxes.
  ''' </summary>
  Private Sub WriteSettings_Logging()

    On Error Resume Next
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Options")
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "LoggingActive", CStr(MainForm.mnuEnableLogging.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "RestartCreatesLogEntry", CStr(Preferences.chkChannelRestartCreatesLog.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "ResumeCreatesLogEntry", CStr(Preferences.chkChannelResumeCreatesLog.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "WarnIfLogNotEmpty", CStr(Preferences.chkShowWarningIfLogNotEmpty.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "BackupLogWhenNotEmpty", CStr(Preferences.chkBackupLogFileIfNotEmpty.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "OpenExcelAppAfterLogExport", CStr(Preferences.chkOpenExcelAppAfterLogExport.Checked))


  End Sub

  ''' <summary>
  ''' Saves key panel options under the XKeys subkey. The two colour choices become the texts
  ''' "Green/Blue" or "Red".
  ''' </summary>
  Private Sub WriteSettings_XKeys()

    On Error Resume Next
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\XKeys")
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "EnableXKeys", CStr(Preferences.chkEnableXKeysDevice1.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "PlayKeySelectsChannel", CStr(Preferences.chkXKeysPlayButtonSelectsChannel.Checked))

    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "KeyLayout", CStr(Preferences.cmbXKeysLayout.SelectedIndex))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "Backlight", CStr(Preferences.chkXKeysBacklight.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "BacklightFunctionKeys", CStr(Preferences.chkXKeysBacklightFunctionKeys.Checked))

    ' Radio 1 stores "Green/Blue" and every other state stores "Red". The reader's Select Case
    ' checks only these two exact strings.
    If (Preferences.rbtnXKeysBacklightColor1.Checked = True) Then
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "BacklightColor", "Green/Blue")
    Else
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "BacklightColor", "Red")
    End If

    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "FlashButtonsWhenInPlay", CStr(Preferences.chkXKeysFlashButtonsWhenInPlay.Checked))

    If (Preferences.rbtnXKeysFlashColor1.Checked = True) Then
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "FlashColor", "Green/Blue")
    Else
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "FlashColor", "Red")
    End If

    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "ColorIntensity1", CStr(Preferences.sldXKeysIntensity1.Value))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "ColorIntensity2", CStr(Preferences.sldXKeysIntensity2.Value))

  End Sub

  ''' <summary>
  ''' Saves MIDI in/out, program change, timecode and all-stop options under the Midi subkey.
  ''' </summary>
  Private Sub WriteSettings_Midi()

    On Error Resume Next
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Midi")
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MidiInActive", CStr(Preferences.chkMidiInEnabled.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MidiOutActive", CStr(Preferences.chkMidiOutEnabled.Checked))

    ' A device name is stored only when a device is selected; with no selection the name stored
    ' earlier stays.
    If (Preferences.cmbMidiInDevice.SelectedIndex >= 0) Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MidiInDevice", CStr(Preferences.cmbMidiInDevice.Items.Item(Preferences.cmbMidiInDevice.SelectedIndex)))
    If (Preferences.cmbMidiOutDevice.SelectedIndex >= 0) Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MidiOutDevice", CStr(Preferences.cmbMidiOutDevice.Items.Item(Preferences.cmbMidiOutDevice.SelectedIndex)))

    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MidiProgramChannel", CStr(Preferences.updMidiPRGChannel.Value))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "ReceiveMidiProgramChange", CStr(Preferences.chkReceivePRGChange.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "SendMidiProgramChange", CStr(Preferences.chkSendPRGChange.Checked))
    ' This lookup and the ones at AutoSelNoteOffset and MIDIAllStop have no selection guard. With
    ' SelectedIndex -1 the item lookup raises, and only that one value is left as it was.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MTCFrameRate", CStr(Preferences.cmbMTCFrameRate.Items.Item(Preferences.cmbMTCFrameRate.SelectedIndex)))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MTCReaderActive", CStr(Preferences.chkMTCReaderActive.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MTCStopSounds", CStr(Preferences.chkMTCStopSounds.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MTCAdjustLoopTC", CStr(Preferences.chkMTCLoopPlayback.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MTCLatencyCompensation", CStr(Preferences.chkMTCLatencyCompensation.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MTCDetectGaps", CStr(Preferences.chkMTCDetectGaps.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "AutoSelNoteOffset", CStr(Preferences.cmbMidiAutoSelOffset.Items.Item(Preferences.cmbMidiAutoSelOffset.SelectedIndex)))

    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MIDIAllStopNote", CStr(Preferences.cmbMIDIAllStopNote.Items.Item(Preferences.cmbMIDIAllStopNote.SelectedIndex)))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MIDIAllStopChannel", CStr(Preferences.cmbMIDIAllStopChannel.Items.Item(Preferences.cmbMIDIAllStopChannel.SelectedIndex)))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Midi", "MIDIAllStopActivate", CStr(Preferences.chkMIDIAllStopActive.Checked))

  End Sub

  ''' <summary>
  ''' Saves display settings under the DM500 subkey. The port is stored as the item text at the
  ''' selected index.
  ''' </summary>
  Private Sub WriteSettings_DM500()

    On Error Resume Next
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\DM500")

    ' The guard checks only that the list has items. A list with items but no selection raises on
    ' Items(-1), and that value is skipped.
    If (Preferences.cmbDM500ComPort.Items.Count > 0) Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500ComPort", Preferences.cmbDM500ComPort.Items(Preferences.cmbDM500ComPort.SelectedIndex))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500Active", CStr(Preferences.chkDM500Enabled.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500Progressbar", CStr(Preferences.chkDM500Progressbar.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500Countdown", CStr(Preferences.chkDM500Countdown.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500SafetyMode", CStr(Preferences.chkDM500SafetyMode.Checked))

    ' The time format is stored as "MS" or "HMS". The reader turns "MS" into DM500HMS 0 and any
    ' other text into 3.
    If (Preferences.optDM500TimeFormat_0.Checked = True) Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500TimeFormat", "MS")
    If (Preferences.optDM500TimeFormat_1.Checked = True) Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500TimeFormat", "HMS")

    ' Select Case True runs the first branch whose radio is checked, writing size codes "0" to
    ' "5"; with none checked, nothing is written.
    Select Case True

      Case Preferences.optDM500Size_0.Checked
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500Size", "0")

      Case Preferences.optDM500Size_1.Checked
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500Size", "1")

      Case Preferences.optDM500Size_2.Checked
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500Size", "2")

      Case Preferences.optDM500Size_3.Checked
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500Size", "3")

      Case Preferences.optDM500Size_4.Checked
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500Size", "4")

      Case Preferences.optDM500Size_5.Checked
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500Size", "5")

    End Select

    ' Stores the brightness combo's index, not its text. The reader restores it with a default
    ' index of 3.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500Brightness", CStr(Preferences.cmbDM500Brightness.SelectedIndex))

  End Sub

  ''' <summary>
  ''' Saves PIO settings under the GPIO subkey: extended mode, where the configuration lives, three
  ''' serial strings, the system type and the polling interval.
  ''' </summary>
  Private Sub WriteSettings_GPIO()
    On Error Resume Next
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\GPIO")
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\GPIO", "EnhancedMode", CStr(Preferences.chkPIOExtendedMode.Checked))

    ' The nesting writes at most one of "Global", "Playlist" or "Preset", checked in that order.
    ' With none checked, the old value remains.
    If (Preferences.rbtnPIOGlobal.Checked = True) Then
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\GPIO", "GPIO Configuration", "Global")
    Else
      If (Preferences.rbtnPIOPlaylist.Checked = True) Then
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\GPIO", "GPIO Configuration", "Playlist")
      Else
        If (Preferences.rbtnPIOPreset.Checked = True) Then
          My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\GPIO", "GPIO Configuration", "Preset")
        End If
      End If
    End If

    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\GPIO", "GPIOSerial1", Preferences.txtPIODeviceSerial1.Text)
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\GPIO", "GPIOSerial2", Preferences.txtPIODeviceSerial2.Text)
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\GPIO", "GPIOSerial3", Preferences.txtPIODeviceSerial3.Text)

    ' Index 1 maps to "meM-PIO". Any other index, -1 included, maps to "USB-PIO".
    ' ReadSettings_GPIO inverts this mapping.
    If (Preferences.cmbPIOSystem.SelectedIndex = 1) Then
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\GPIO", "PIOSystem", "meM-PIO")
    Else
      My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\GPIO", "PIOSystem", "USB-PIO")
    End If

    ' Stores the polling combo's item text, which ReadSettings_GPIO compares as text against
    ' PIOPollingInMS.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\GPIO", "PIOPolling", CStr(Preferences.cmbPIOPolling.Items.Item(Preferences.cmbPIOPolling.SelectedIndex)))
  End Sub

  ''' <summary>
  ''' Writes serial remote settings under TR-Remotes without any error handler. cmbTRController and
  ''' cmbTRCOMInterval must each have a selection, because Items(-1) raises out of this sub.
  ''' WriteSettingsToRegistry then stops before the JLC and preview sections.
  ''' </summary>
  Private Sub WriteSettings_TRRemotes()

    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\TR-Remotes")
    ' The port is written only when the list has items and one is selected.
    If (Preferences.cmbTRComPort.Items.Count > 0 AndAlso Preferences.cmbTRComPort.SelectedIndex >= 0) Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TRComPort", Preferences.cmbTRComPort.Items(Preferences.cmbTRComPort.SelectedIndex))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TRController", Preferences.cmbTRController.Items(Preferences.cmbTRController.SelectedIndex))
    ' Stores the selected interval item as it is. ReadSettings_TRRemotes turns it back into an
    ' index with value / 10 - 1.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TRCOMInterval", Preferences.cmbTRCOMInterval.Items(Preferences.cmbTRCOMInterval.SelectedIndex))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TRRemoteActive", CStr(Preferences.chkTREnabled.Checked))

    ' Writes TR1Layout codes "1" to "4" from the four layout radios. The first checked radio wins;
    ' with none checked, nothing is written.
    Select Case True

      Case Preferences.rbtnEA9710DisplayLayout1.Checked
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR1Layout", "1")

      Case Preferences.rbtnEA9710DisplayLayout2.Checked
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR1Layout", "2")

      Case Preferences.rbtnEA9710DisplayLayout3.Checked
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR1Layout", "3")

      Case Preferences.rbtnEA9710DisplayLayout4.Checked
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR1Layout", "4")

    End Select

    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR1HotkeyMode", CStr(Preferences.chkEA9710HotkeyMode.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR1DisplayContrast", CStr(Preferences.updEA9710DisplayContrast.Value))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR2QuickSoundSelect", CStr(Preferences.chkEA408QuickSoundSelect.Checked))
    ' Only this one radio's checked state is stored, and the reader sets that same radio from it.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR2ChannelDisplay", CStr(Preferences.rbtnEA408ChannelDisplay.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3PlayButtonSelectsChannel", CStr(Preferences.chkTR3PlayButtonSelectsChannel.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3TouchscreenBeep", CStr(Preferences.chkTR3TouchscreenBeep.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3TouchscreenBuzzer", CStr(Preferences.chkTR3TouchscreenBuzzer.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3ShowCountdown", CStr(Preferences.chkTR3ShowCountdown.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3DisplayBrightness", CStr(Preferences.updTR3DisplayBrightness.Value))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3BacklightIntensity", CStr(Preferences.updTR3BacklightIntensity.Value))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3FlashChannelLeds", CStr(Preferences.chkTR3FlashChannelLeds.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3UseInfoFieldText", CStr(Preferences.chkTR3UseInfoFieldText.Checked))
    ' Taken from GTT70ADisplay.GTT70ActiveScreen. ReadSettings_TRRemotes maps only 1 and 2 back to
    ' radios.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3ActiveScreen", CStr(GTT70ADisplay.GTT70ActiveScreen))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR4Active", CStr(Preferences.chkTR4Mode.Checked))

  End Sub

  ''' <summary>
  ''' Has the same structure and precondition as WriteSettings_TRRemotes. There is no error handler,
  ''' and cmbJLCController needs a selection, or Items(-1) raises into WriteSettingsToRegistry,
  ''' which then skips WriteSettings_SoundPreview.
  ''' </summary>
  Private Sub WriteSettings_JLCRemotes()

    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\JLC-Remotes")
    If (Preferences.cmbJLCComPort.Items.Count > 0 AndAlso Preferences.cmbJLCComPort.SelectedIndex >= 0) Then My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCComPort", Preferences.cmbJLCComPort.Items(Preferences.cmbJLCComPort.SelectedIndex))

    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCController", Preferences.cmbJLCController.Items(Preferences.cmbJLCController.SelectedIndex))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCRemoteActive", CStr(Preferences.chkJLCEnabled.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCDisplayChannelNumbers", CStr(Preferences.chkJLCDisplayChannelnumbers.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCUseInfoText", CStr(Preferences.chkJLCUseInfoText.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCAbbreviateNames", CStr(Preferences.chkJLCAbbreviateNames.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCArtistnameOnly", CStr(Preferences.chkJLCArtistnameOnly.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCSongtitleOnly", CStr(Preferences.chkJLCSongtitleOnly.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCBlinkWhilePlay", CStr(Preferences.chkJLCBlinkWhilePlay.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCShowCountdown", CStr(Preferences.chkJLCShowCountdown.Checked))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCInvertLCD", CStr(Preferences.chkJLCInvertLCD.Checked))

  End Sub

  ''' <summary>
  ''' Saves the preview dialog geometry, splitter and favourites index from module variables rather
  ''' than from a form, under the Sound Preview subkey.
  ''' </summary>
  Private Sub WriteSettings_SoundPreview()

    On Error Resume Next
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Sound Preview")
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Sound Preview", "PreviewFavouritesIndex", CStr(PreviewFavouritesIndex))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Sound Preview", "PreviewDialogTop", CStr(PreviewDialogTop))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Sound Preview", "PreviewDialogLeft", CStr(PreviewDialogLeft))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Sound Preview", "PreviewDialogHeight", CStr(PreviewDialogHeight))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Sound Preview", "PreviewDialogWidth", CStr(PreviewDialogWidth))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Sound Preview", "PreviewDialogSplitter", CStr(PreviewDialogSplitter))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Sound Preview", "PreviewControlTop", CStr(PreviewControlTop))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Sound Preview", "PreviewControlLeft", CStr(PreviewControlLeft))

  End Sub

#End Region

#Region "Read Settings"

  ''' <summary>
  ''' Loads every section in a fixed order, and the order matters where a later reader uses state
  ''' set by an earlier one. ReadSettings_SoundDevice picks its subkey from ADJS_AudioEngine, which
  ''' ReadSettings_AudioEngine sets just before it.
  ''' </summary>
  Public Sub ReadSettingsFromRegistry()

    ' The message is posted before the error handler is set, so a failure in this call propagates
    ' to the caller.
    SystemMessages.AddSystemMessage("Reading Settings from Registry...", "System")

    On Error Resume Next

    ' GetValue returns Nothing, not the supplied default, when the key itself does not exist.
    ' Creating every subkey first makes each reader's defaults apply on a first run. CreateSubKey
    ' opens an existing key and leaves its values untouched.
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Interface")
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Audio Engine")
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Options")
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Grid")
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Folders")
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\XKeys")
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\ASIO Sound Device Assignment")
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\WDM Sound Device Assignment")
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\WASAPI Sound Device Assignment")
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\DM500")
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\GPIO")
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\TR-Remotes")
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\JLC-Remotes")
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Sound Preview")
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Audio Editor")

    ' Each reader has its own On Error Resume Next, so errors inside a reader are handled there.
    ' This handler covers only the calls themselves and the lines before them.
    ReadSettings_Diverse()
    ReadSettings_Folders()
    ReadSettings_RecentFilelist()
    ReadSettings_Global()
    ReadSettings_Grid()
    ReadSettings_Touchscreen()
    ReadSettings_AudioEngine()
    ReadSettings_SoundDevice()
    ReadSettings_Logging()
    ReadSettings_XKeys()
    ReadSettings_DM500()
    ReadSettings_GPIO()
    ReadSettings_TRRemotes()
    ReadSettings_JLCRemotes()
    ReadSettings_SoundPreview()

  End Sub

  ''' <summary>
  ''' Restores main window placement, the two list fonts, the sound-info panel, the tab selection
  ''' and the always-on-top state of four other forms.
  ''' </summary>
  Private Sub ReadSettings_Diverse()
    On Error Resume Next

    ' An empty or missing state, as on a first run, maximises the window and skips the stored
    ' geometry.
    If (CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "MainWindowState", "")) = "") Then
      MainForm.WindowState = FormWindowState.Maximized

    Else
      ' "2" is the numeric FormWindowState.Maximized written by WriteSettings_Diverse. Any other
      ' state, such as "0", restores Top, Left, Width and Height, each falling back to the primary
      ' screen's working area.
      If (CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "MainWindowState", "0")) = "2") Then
        MainForm.WindowState = FormWindowState.Maximized

      Else
        MainForm.Top = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "MainWindowTop", System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Top))
        MainForm.Left = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "MainWindowLeft", System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Left))
        MainForm.Width = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "MainWindowWidth", System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width))
        MainForm.Height = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "MainWindowHeight", System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height))

      End If
    End If

    ' The stored "True" or "False" sets the menu check mark, the context-menu check mark and the
    ' DisplayFullPath flag together, keeping all three in step.
    If (CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "DislayFullSoundlistPath", False))) Then
      MainForm.mnuSoundListDisplayFullPath.Checked = True
      MainForm.ctxSoundListDisplayFullPath.Checked = True
      DisplayFullPath = True

    Else
      MainForm.mnuSoundListDisplayFullPath.Checked = False
      MainForm.ctxSoundListDisplayFullPath.Checked = False
      DisplayFullPath = False

    End If

    Dim FontName As String
    Dim FontSize As Single
    Dim FontStyle As FontStyle
    Dim FontObject As Font

    ' The main form's font name and size are the defaults, and Regular is the default style. A
    ' missing value therefore gives the list a font matching the main form's.
    FontName = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "PresetListFontName", MainForm.Font.Name))
    FontSize = CSng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "PresetListFontSize", MainForm.Font.Size))
    ' The integer read here is converted to FontStyle, so a stored "1" gives Bold.
    FontStyle = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "PresetListFontStyle", FontStyle.Regular))
    FontObject = New Font(FontName, FontSize, FontStyle)
    MainForm.lstPresets.Font = FontObject

    FontName = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "SoundListFontName", MainForm.Font.Name))
    FontSize = CSng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "SoundListFontSize", MainForm.Font.Size))
    FontStyle = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "SoundListFontStyle", FontStyle.Regular))
    FontObject = New Font(FontName, FontSize, FontStyle)
    MainForm.lstSounds.Font = FontObject

    ' Defaults to True, which shows the panel. Panel2Collapsed is set to the inverse, so a checked
    ' menu means an expanded panel.
    MainForm.mnuShowSoundInfo.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "MenuShowSoundInfo", True))
    MainForm.ctxShowSoundInfo.Checked = MainForm.mnuShowSoundInfo.Checked
    MainForm.splSoundlist.Panel2Collapsed = Not (MainForm.mnuShowSoundInfo.Checked)

    ' The splitter is read only when a value exists. Without one, SoundInfoSplitterPosition keeps
    ' whatever it held before this call.
    If (CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "SoundInfoSplitter", "")) <> "") Then SoundInfoSplitterPosition = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "SoundInfoSplitter", 0))

    ' An index the tab control does not have raises and is skipped, leaving the tab that was
    ' already selected.
    MainForm.tabLeft.SelectedIndex = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "SelectedTabLeft", 0))
    MainForm.tabRight.SelectedIndex = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "SelectedTabRight", 0))
    ' Switches the menu shortcut keys to match the restored right-hand tab.
    MainForm.Change_Menu_Shortcut_Keys(MainForm.tabRight.SelectedIndex)

    ' The row-height slider and its label are hidden when a tab other than the first is selected
    ' on the left. At index 0 their visibility is left as it is.
    If (MainForm.tabLeft.SelectedIndex > 0) Then
      MainForm.SfTrackBar_GridRowHeight.Visible = False
      MainForm.lblRowHeight.Visible = False
    End If

    ' Each form's TopMost follows its restored check box, and all four default to False.
    CueList.chkAlwaysOnTop.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "CuelistAlwaysOnTop", False))
    CueList.TopMost = CueList.chkAlwaysOnTop.Checked
    MIDIMatrix.chkAlwaysOnTop.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "MidiMatrixAlwaysOnTop", False))
    MIDIMatrix.TopMost = MIDIMatrix.chkAlwaysOnTop.Checked
    Preferences.chkAlwaysOnTop.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "PreferencesAlwaysOnTop", False))
    Preferences.TopMost = Preferences.chkAlwaysOnTop.Checked
    SystemMessages.chkAlwaysOnTop.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Interface", "SystemMessagesAlwaysOnTop", False))
    SystemMessages.TopMost = SystemMessages.chkAlwaysOnTop.Checked

  End Sub

  ''' <summary>
  ''' Resolves working folders and helper program paths, applies the fallbacks and copies the
  ''' results into the Preferences text boxes.
  ''' </summary>
  Private Sub ReadSettings_Folders()

    On Error Resume Next
    Dim ProgramFilesFolder As String = Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles)
    Dim MusicFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic)
    Dim VSTPath As String = ""

    ' Defaults are the user's Music folder for sounds, the UsersMy* folders for playlists, logs
    ' and layouts, and empty strings for the plugin folder and both external program paths.
    SoundDirectory = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Folders", "SoundDirectory", MusicFolder))
    PlaylistDirectory = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Folders", "PlaylistDirectory", UsersMyPlaylistsFolder))
    VSTEffectsDirectory = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Folders", "VSTDirectory", ""))
    LogFileDirectory = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Folders", "LogFileDirectory", UsersMyLogfilesFolder))
    ChannelLayoutDirectory = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Folders", "ChannelLayoutDirectory", UsersMyChannelLayoutsFolder))
    ExternalWaveEditorPath = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Folders", "ExternalWaveEditorPath", ""))
    ExternalExcelAppPath = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Folders", "ExternalExcelApplicationPath", ""))

    'Dirty Fix for old defaults - should vanish
    If (LogFileDirectory = ApplicationPath) Then LogFileDirectory = UsersMyLogfilesFolder
    If (ChannelLayoutDirectory = ApplicationPath) Then ChannelLayoutDirectory = UsersMyChannelLayoutsFolder
    If (PlaylistDirectory = ApplicationPath) Then PlaylistDirectory = UsersMyPlaylistsFolder
    If (SoundDirectory = ApplicationPath) Then SoundDirectory = MusicFolder
    If (ExternalWaveEditorPath = ApplicationPath) Then ExternalWaveEditorPath = ""
    If (ExternalExcelAppPath = ApplicationPath) Then ExternalExcelAppPath = ""
    If (VSTEffectsDirectory = ApplicationPath) Then VSTEffectsDirectory = ""

    'If old entries are still in registry, use new defaults
    If (LogFileDirectory = "") Then LogFileDirectory = UsersMyLogfilesFolder
    ' Runs after the ApplicationPath checks above. A value stored as ApplicationPath is therefore
    ' first cleared or replaced there, and any value still empty is given its default here.
    If (ChannelLayoutDirectory = "") Then ChannelLayoutDirectory = UsersMyChannelLayoutsFolder
    If (PlaylistDirectory = "") Then PlaylistDirectory = UsersMyPlaylistsFolder
    If (SoundDirectory = "") Then SoundDirectory = MusicFolder
    ' Because of that order, a plugin folder stored as ApplicationPath becomes empty above and
    ' reaches this branch. The machine-wide VSTPluginsPath under HKEY_LOCAL_MACHINE is used only
    ' when it is not empty; otherwise the folder stays empty.
    If (VSTEffectsDirectory = "") Then 'Read VST pluginfolder from Windows Registry
      VSTPath = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\VST", "VSTPluginsPath", ""))
      If Not (VSTPath = "") Then VSTEffectsDirectory = VSTPath
    End If

    ' The text boxes receive the resolved values, not the raw registry strings.
    Preferences.txtFoldersSoundDirectory.Text = SoundDirectory
    Preferences.txtFoldersPlaylistDirectory.Text = PlaylistDirectory
    Preferences.txtFoldersVSTEffectsDirectory.Text = VSTEffectsDirectory
    Preferences.txtFoldersLogFileDirectory.Text = LogFileDirectory
    Preferences.txtFoldersChannelLayoutDirectory.Text = ChannelLayoutDirectory
    Preferences.txtFoldersExternalWaveEditorPath.Text = ExternalWaveEditorPath
    Preferences.txtFoldersExternalExcelAppPath.Text = ExternalExcelAppPath

  End Sub

  ''' <summary>
  ''' Rebuilds the recent-playlist menu texts with the prefixes "1 " to "5 ". A missing value leaves
  ''' just the prefix, such as "3 ", which WriteSettings_RecentFilelist saves back as an empty
  ''' string.
  ''' </summary>
  Private Sub ReadSettings_RecentFilelist()

    On Error Resume Next
    MainForm.mnuRecentPlaylist1.Text = "1 " & CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "RecentPlaylist1", ""))
    MainForm.mnuRecentPlaylist2.Text = "2 " & CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "RecentPlaylist2", ""))
    MainForm.mnuRecentPlaylist3.Text = "3 " & CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "RecentPlaylist3", ""))
    MainForm.mnuRecentPlaylist4.Text = "4 " & CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "RecentPlaylist4", ""))
    MainForm.mnuRecentPlaylist5.Text = "5 " & CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "RecentPlaylist5", ""))

  End Sub

  ''' <summary>
  ''' Restores general options into Preferences controls and into the LoadedLayoutFile and
  ''' T3_show_countdown variables.
  ''' </summary>
  Private Sub ReadSettings_Global()
    On Error Resume Next
    ' A value outside the control's Minimum to Maximum range makes the Value setter raise, and the
    ' control keeps its current value.
    Preferences.updEndSignalRange.Value = CDec(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "EndSignalRange", "10"))
    Preferences.chkLoadLastPlaylist.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "LoadLastPlaylist", False))
    Preferences.chkKeepPresetChanges.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "KeepPresetChanges", True))
    Preferences.chkWarnIfPresetChanges.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "WarnIfPresetChanges", False))
    Preferences.chkWarnIfPlaylistChanges.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "WarnIfPlaylistChanges", True))

    ' Sets the check box and calls Switch_Tooltips with the same value, so the tooltips take
    ' effect as soon as the setting is loaded.
    If (CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "ShowToolTips", True)) = True) Then
      Preferences.chkShowTooltips.Checked = True
      Preferences.Switch_Tooltips(True)
    Else
      Preferences.chkShowTooltips.Checked = False
      Preferences.Switch_Tooltips(False)
    End If

    ' Left empty when no layout file was stored.
    LoadedLayoutFile = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "LayoutFile", ""))
    Preferences.chkOpenExcelAppAfterTracksheetExport.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "OpenExcelAppAfterTracksheetExport", False))
    Preferences.chkIndividualStopForPlayGroups.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "IndividualStopForPlayGroups", False))

    ' Only the three exact phrases written by WriteSettings_Global select a radio. Any other text
    ' leaves the radios as they were.
    Dim AddSoundsTo As String = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "AddSoundsTo", "Channel Only"))
    If (AddSoundsTo = "Channel Only") Then Preferences.rbtnAddSoundsToChannelOnly.Checked = True
    If (AddSoundsTo = "All Channels") Then Preferences.rbtnAddSoundsToAllChannels.Checked = True
    If (AddSoundsTo = "All Presets") Then Preferences.rbtnAddSoundsToAllChannelsInAllPresets.Checked = True

    Preferences.chkLoadLastGridLayout.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "LoadLastChannelLayout", False))

    Dim FileButtonAction As String = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "File Button", "Loads One Sound"))
    If (FileButtonAction = "Loads One Sound") Then Preferences.rbtnLoadsOneSoundOnly.Checked = True
    If (FileButtonAction = "Adds Multiple Sounds") Then Preferences.rbtnAddsMultipleSoundsToSoundlist.Checked = True

    Preferences.chkResetChannelWhenAllSoundsRemoved.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "ResetChannelWhenAllSoundsRemoved", False))

    ' Read from T3InterfaceShowCountdown under Options, the value that WriteSettings_Global takes
    ' from T3_Interface.
    T3_show_countdown = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "T3InterfaceShowCountdown", False))

    Preferences.chkIncludeGPIOsInChannelOperations.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "OverwriteGPIOsWhenPastingChannels", False))

  End Sub

  ''' <summary>
  ''' Restores grid flags. Scrolling is applied at once through SfGridWrite.Switch_Scrolling, and
  ''' each AdvancedSetting variable is mirrored into its check box.
  ''' </summary>
  Private Sub ReadSettings_Grid()

    On Error Resume Next
    ' Pixel scrolling defaults to on.
    If (CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Grid", "GridPixelScrolling", True))) Then
      Preferences.chkPixelScrolling.Checked = True
      SfGridWrite.Switch_Scrolling(True)
    Else
      Preferences.chkPixelScrolling.Checked = False
      SfGridWrite.Switch_Scrolling(False)
    End If

    ' NoGridUpdatesOnRecall, CloseDropdowns and ActivateSoundlists default to True and
    ' SelectChannel to False. In each pair the variable is set first and the check box copies it.
    AdvancedSetting_NoGridUpdatesOnRecall = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Grid", "NoGridUpdatesOnRecall", True))
    Preferences.chkNoGridUpdates.Checked = AdvancedSetting_NoGridUpdatesOnRecall

    AdvancedSetting_CloseDropdowns = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Grid", "CloseDropdowns", True))
    Preferences.chkCloseDropdowns.Checked = AdvancedSetting_CloseDropdowns

    AdvancedSetting_ActivateSoundlists = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Grid", "ActivateSoundlists", True))
    Preferences.chkActivateSoundlist.Checked = AdvancedSetting_ActivateSoundlists

    AdvancedSetting_SelectChannel = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Grid", "SelectChannel", False))
    Preferences.chkSelectChannel.Checked = AdvancedSetting_SelectChannel

    Preferences.chkAddPlusCharacterToChannelnumber.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Grid", "AddPlusToChannelnumber", False))
    Preferences.chkShowStatusOnRowheader.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Grid", "ChannelStatusOnGridHeader", False))

  End Sub

  ''' <summary>
  ''' Decodes the codes from WriteSettings_Touchscreen and sizes the Touchscreen form to match.
  ''' </summary>
  Private Sub ReadSettings_Touchscreen()
    On Error Resume Next

    ' The default "-1" means numbers and names; any other stored text selects names only.
    If (CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "TouchscreenNumbersAndNames", "-1")) = "-1") Then
      Preferences.rbtnTouchscreenNumbersAndNames.Checked = True
    Else
      Preferences.rbtnTouchscreenNamesOnly.Checked = True
    End If

    ' A stored "0", for example, checks the 1024 radio and sizes the form 1024 by 768. An unknown
    ' code checks nothing and leaves the form size unchanged.
    Select Case (CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "TouchScreenResolution", "-1")))

      Case "-1"
        Preferences.rbtnTouchscreenResolution800.Checked = True

        Touchscreen.Width = 800
        Touchscreen.Height = 600

      Case "0"
        Preferences.rbtnTouchscreenResolution1024.Checked = True

        Touchscreen.Width = 1024
        Touchscreen.Height = 768

      ' User sizes default to 1920 by 1080. Text that CInt cannot convert raises, and that
      ' dimension stays as it was.
      Case "1"
        Preferences.rbtnTouchscreenResolutionUser.Checked = True

        Touchscreen.Width = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "TouchScreenResolutionUserWidth", "1920"))
        Touchscreen.Height = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "TouchScreenResolutionUserHeight", "1080"))

    End Select

    ' A stored index beyond the item count raises, so SelectedIndex can still be -1 here. The next
    ' line then falls back to the first entry.
    Preferences.cmbTouchScreenPosition.SelectedIndex = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "TouchScreenPosition", "0"))
    If (Preferences.cmbTouchScreenPosition.SelectedIndex = -1) Then Preferences.cmbTouchScreenPosition.SelectedIndex = 0

    ' Only position index 2 uses the stored pixel offset, which becomes the form's Left.
    If (Preferences.cmbTouchScreenPosition.SelectedIndex = 2) Then

      Preferences.txtTouchScreenPixel.Text = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "TouchScreenPositionPixel", "0"))
      If (Preferences.txtTouchScreenPixel.Text = "") Then Preferences.txtTouchScreenPixel.Text = "0" 'Anfangswert muss gesetzt werden

      ' Val reads the leading number and ignores what follows, so "120px" gives 120 and "abc"
      ' gives 0.
      Dim Pixel As Integer = CInt(Val(Preferences.txtTouchScreenPixel.Text))

      Touchscreen.Left = Pixel

    End If
    Preferences.chkShowTouchScreenOnStartup.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "ShowTouchScreenOnStartup", False))

  End Sub

  ''' <summary>
  ''' Chooses the audio engine and restores sample rate, buffer sizes, preview devices and playback
  ''' options into module variables and Preferences controls.
  ''' </summary>
  Private Sub ReadSettings_AudioEngine()
    On Error Resume Next

    Dim RES_AudioEngine As String = ""
    Dim Counter As Integer

    ' Holding Shift at this point shows SelectAudioDriver and skips reading the engine from the
    ' registry. Everything below then works with whatever ADJS_AudioEngine holds afterwards.
    If My.Computer.Keyboard.ShiftKeyDown Then
      SelectAudioDriver.ShowDialog()
    Else
      ' The ASIOInitSuccessful flag is checked only when "ASIO" is stored, or when no value
      ' exists, since the default here is "ASIO".
      If (CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "AudioEngine", "ASIO")) = "ASIO") Then 'If ASIO is expected
        ' A False flag rewrites the stored engine as "WDM" before the three checks below, so they
        ' select WDM. The user is told in English or German according to UILanguage.
        If CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "ASIOInitSuccessful", True)) = False Then 'Check if last startup was successful. If not, switch to WDM driver
          My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "AudioEngine", "WDM") 'Switch to DirectSound output
          ' While the splash screen is visible, the message box is raised through its Invoke, so
          ' it runs on the thread that owns the splash window.
          If (SplashScreen.Visible = True) Then
            If (UILanguage = "english") Then
              SplashScreen.Invoke(Sub() MessageBox.Show("Switching to ASIO driver was not successful!" & ControlChars.NewLine & "Teatro will switch to the DirectSound driver!", "ASIO Driver Error", MessageBoxButtons.OK, MessageBoxIcon.Information))
            Else
              SplashScreen.Invoke(Sub() MessageBox.Show("Wechsel zum ASIO Treiber war nicht erfolgreich!" & ControlChars.NewLine & "Teatro schaltet wieder auf DirectSound Treiber!", "ASIO Treiber Fehler", MessageBoxButtons.OK, MessageBoxIcon.Information))
            End If
          Else
            If (UILanguage = "english") Then
              MessageBox.Show("Switching to ASIO driver was not successful!" & ControlChars.NewLine & "Teatro will switch to the DirectSound driver!", "ASIO Driver Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
              MessageBox.Show("Wechsel zum ASIO Treiber war nicht erfolgreich!" & ControlChars.NewLine & "Teatro schaltet wieder auf DirectSound Treiber!", "ASIO Treiber Fehler", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
          End If
        End If
      End If 'End Of ASIO Section
      ' Each check reads the value with a different default. With a stored value only the matching
      ' line fires; "WASAPI", for example, sets WASAPI only. With no value, each default matches
      ' its own line, so ASIO, WASAPI and WDM are set in turn and WDM, set last, wins.
      If (CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "AudioEngine", "ASIO")) = "ASIO") Then ADJS_AudioEngine = "ASIO" : Preferences.rbtnASIODriver.Checked = True
      If (CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "AudioEngine", "WASAPI")) = "WASAPI") Then ADJS_AudioEngine = "WASAPI" : Preferences.rbtnWASAPIDriver.Checked = True
      If (CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "AudioEngine", "WDM")) = "WDM") Then ADJS_AudioEngine = "WDM" : Preferences.rbtnDirectSoundDriver.Checked = True
    End If

    ' Defaults to 48000. Only 44100, 48000, 88200 and 96000 check a radio; any other number is
    ' kept in ADJS_SampleRate but leaves the radios unchanged.
    ADJS_SampleRate = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "SampleRate", "48000"))
    Select Case ADJS_SampleRate
      Case 44100
        Preferences.rbtnSampleRate44.Checked = True
      Case 48000
        Preferences.rbtnSampleRate48.Checked = True
      Case 88200
        Preferences.rbtnSampleRate88.Checked = True
      Case 96000
        Preferences.rbtnSampleRate96.Checked = True
    End Select

    ' CShort accepts only -32768 to 32767. A larger stored number raises, and ROSWDM_BufferSize
    ' keeps its previous value.
    ROSWDM_BufferSize = CShort(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "WDMBufferSize", "500"))
    If (ADJS_AudioEngine = "WDM") Then
      ' Sizes below 50 are replaced by 500 before Set_WDMBufferUpdateTime receives them, so a
      ' stored 20 becomes 500.
      If (ROSWDM_BufferSize < 50) Then ROSWDM_BufferSize = 500
      Set_WDMBufferUpdateTime(ROSWDM_BufferSize)

      ' cmbDSWASAPIBufferSize serves both WDM and WASAPI. The active engine's size selects the
      ' item whose text equals it, and no match leaves the selection as it was.
      For Counter = 0 To (Preferences.cmbDSWASAPIBufferSize.Items.Count - 1)
        If (Preferences.cmbDSWASAPIBufferSize.Items.Item(Counter).ToString = CStr(ROSWDM_BufferSize)) Then
          Preferences.cmbDSWASAPIBufferSize.SelectedIndex = Counter
        End If
      Next Counter
      PreviewSoundDeviceWDM = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "PreviewOutputDeviceWDM", ""))
    End If

    ' WASAPI follows the same pattern with 100 as both the default and the replacement, so a
    ' stored 30 becomes 100.
    ROSWASAPI_BufferSize = CShort(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "WASAPIBufferSize", "100"))
    If (ADJS_AudioEngine = "WASAPI") Then
      If (ROSWASAPI_BufferSize < 50) Then ROSWASAPI_BufferSize = 100
      For Counter = 0 To (Preferences.cmbDSWASAPIBufferSize.Items.Count - 1)
        If (Preferences.cmbDSWASAPIBufferSize.Items.Item(Counter).ToString = CStr(ROSWASAPI_BufferSize)) Then
          Preferences.cmbDSWASAPIBufferSize.SelectedIndex = Counter
        End If
      Next Counter
      PreviewSoundDeviceWASAPI = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "PreviewOutputDeviceWASAPI", ""))
    End If

    ' Only the active engine's preview device is loaded, matching WriteSettings_AudioEngine, which
    ' writes only that one.
    If (ADJS_AudioEngine = "ASIO") Then
      PreviewSoundDeviceASIO = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "PreviewOutputDeviceASIO", ""))
    End If

    Preferences.cmbPreviewOutputSurroundChannel.SelectedIndex = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "PreviewOutputSurroundChannel", 0))
    ' The ramp-up time is kept as text, to match against the fade-in combo items, and as an
    ' integer in ADJS_RampUpTime, with a default of 0.
    RES_AudioEngine = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "RampUptime", "0"))
    ADJS_RampUpTime = CInt(RES_AudioEngine)
    For Counter = 0 To (Preferences.cmbFadeInTime.Items.Count - 1)
      If (CStr(Preferences.cmbFadeInTime.Items.Item(Counter)) = RES_AudioEngine) Then
        Preferences.cmbFadeInTime.SelectedIndex = Counter
      End If
    Next Counter

    ' The same value is read twice: as Decimal for the NumericUpDown and as Single for
    ' DefaultChannelVolume. A value out of the control's range therefore fails only for the
    ' control and still reaches the variable.
    Preferences.updDefaultVolume.Value = CDec(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "DefaulChannelVolume", 0))
    DefaultChannelVolume = CSng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "DefaulChannelVolume", 0))
    Preferences.chkRangePlaybackOnTheFly.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "LoopAndRangeOnTheFly", True))
    Preferences.chkSwapRearAndCenterSpeakers.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "SwapRearAndCenterChannels", True))
    Preferences.chkAutoCueDetection.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "AutoCueDetection", False))
    Preferences.updCuePointdB.Value = CDec(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "CueInPointdB", "-24"))
    Preferences.chkJumpOnSoundEndOnly.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "JumpOnSoundEndOnly", False))

    ' ClickFix mirrors the check box, which defaults to on. When it is on, SoundStopTimer starts
    ' here with a 50 ms interval; when it is off, this code leaves the timer untouched.
    Preferences.chkPreventClicks.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "PreventClicks", True))
    ClickFix = Preferences.chkPreventClicks.Checked
    If ClickFix = True Then
      MainForm.SoundStopTimer.Interval = 50
      MainForm.SoundStopTimer.Enabled = True
      MainForm.SoundStopTimer.Start()
    End If

    ' Defaults to on with a 250 ms delay. The combo selects the item whose text equals the delay
    ' and keeps its selection when there is no match.
    UseLoadDelay = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "LoadSoundsDelayed", True))
    Preferences.chkLoadSoundsDelayed.Checked = UseLoadDelay
    LoadDelayTime = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "LoadDelayTime", "250"))
    For Counter = 0 To (Preferences.cmbSoundLoadDelay.Items.Count - 1)
      If (Preferences.cmbSoundLoadDelay.Items.Item(Counter).ToString = CStr(LoadDelayTime)) Then
        Preferences.cmbSoundLoadDelay.SelectedIndex = Counter
      End If
    Next Counter

    ' Sets the flag, the button caption ("RMS" or "Peak") and a redraw of the mixer scale
    ' together, so the scale always matches the caption.
    If CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Engine", "MixerRMSScale", True)) Then
      RMS_Scale = True
      MainForm.btnRMSScale.Text = "RMS"
      MainForm.Draw_Mixer_dB_Scale()
    Else
      RMS_Scale = False
      MainForm.btnRMSScale.Text = "Peak"
      MainForm.Draw_Mixer_dB_Scale()
    End If

  End Sub

  ''' <summary>
  ''' Public, unlike most readers. For the active engine only, it resets device slots 0 to 99 and
  ''' fills them from per-device registry values.
  ''' </summary>
  Public Sub ReadSettings_SoundDevice()
    On Error Resume Next
    Dim KeyPath As String = ""
    Dim Counter As Integer
    Dim WDMSoundDeviceArray() As String
    Dim ASIOSoundDeviceArray() As String
    Dim WASAPISoundDeviceArray() As String

    ' The ASIO, WDM and WASAPI blocks test the same variable, so at most one runs. An unrecognised
    ' engine leaves all arrays as they were.
    If (ADJS_AudioEngine = "ASIO") Then
      KeyPath = "HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\ASIO Sound Device Assignment"

      ' A missing hash reads as -1.
      ZENNENO_SoundDevices_Hash = CInt(My.Computer.Registry.GetValue(KeyPath, "ASIOSoundDevicesHash", -1))

      ' Every slot starts visible with an empty name, so a slot with no registry entry ends up in
      ' that state. The arrays must have at least 100 elements for every slot to be set.
      For Counter = 0 To 99
        ZENNENO_SoundDeviceDisplayState(Counter) = True
        ZENNENO_SoundDeviceDisplayName(Counter) = ""

        ' Each device is a multi-string value named "ASIO Device n". The one-element array {"-"}
        ' is the default that marks a missing entry.
        ASIOSoundDeviceArray = CType(My.Computer.Registry.GetValue(KeyPath, "ASIO Device " & CStr(Counter), New String() {"-"}), String())
        ' ASIO entries hold two strings, state then display name. For example, {"False","Out 1/2"}
        ' hides slot n and names it "Out 1/2".
        If (ASIOSoundDeviceArray(0) <> "-") Then
          ZENNENO_SoundDeviceDisplayState(Counter) = CBool(ASIOSoundDeviceArray(0))
          ZENNENO_SoundDeviceDisplayName(Counter) = ASIOSoundDeviceArray(1)
        End If
      Next Counter

    End If

    If (ADJS_AudioEngine = "WDM") Then
      KeyPath = "HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\WDM Sound Device Assignment"

      ROSWDM_SoundDevices_Hash = CInt(My.Computer.Registry.GetValue(KeyPath, "WDMSoundDevicesHash", -1))

      For Counter = 0 To 99
        ROSWDM_SoundDeviceDisplayState(Counter) = True
        ROSWDM_SoundDeviceDisplayName(Counter) = ""
        ROSWDM_SoundDeviceOriginalName(Counter) = ""

        ' WDM entries hold three strings: state, original device name and display name.
        WDMSoundDeviceArray = CType(My.Computer.Registry.GetValue(KeyPath, "WDM Device " & CStr(Counter), New String() {"-"}), String())
        ' For example, {"True","Speakers","Stage L/R"} leaves the slot visible, with original name
        ' "Speakers" and display name "Stage L/R".
        If (WDMSoundDeviceArray(0) <> "-") Then
          ROSWDM_SoundDeviceDisplayState(Counter) = CBool(WDMSoundDeviceArray(0))
          ROSWDM_SoundDeviceOriginalName(Counter) = WDMSoundDeviceArray(1)
          ROSWDM_SoundDeviceDisplayName(Counter) = WDMSoundDeviceArray(2)
        End If
      Next Counter
    End If

    ' Uses the same three-string layout as WDM, under the WASAPI key and value names.
    If (ADJS_AudioEngine = "WASAPI") Then
      KeyPath = "HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\WASAPI Sound Device Assignment"

      ROSWASAPI_SoundDevices_Hash = CInt(My.Computer.Registry.GetValue(KeyPath, "WASAPISoundDevicesHash", -1))

      For Counter = 0 To 99
        ROSWASAPI_SoundDeviceDisplayState(Counter) = True
        ROSWASAPI_SoundDeviceDisplayName(Counter) = ""
        ROSWASAPI_SoundDeviceOriginalName(Counter) = ""

        WASAPISoundDeviceArray = CType(My.Computer.Registry.GetValue(KeyPath, "WASAPI Device " & CStr(Counter), New String() {"-"}), String())
        If (WASAPISoundDeviceArray(0) <> "-") Then
          ROSWASAPI_SoundDeviceDisplayState(Counter) = CBool(WASAPISoundDeviceArray(0))
          ROSWASAPI_SoundDeviceOriginalName(Counter) = WASAPISoundDeviceArray(1)
          ROSWASAPI_SoundDeviceDisplayName(Counter) = WASAPISoundDeviceArray(2)
        End If
      Next Counter

    End If

  End Sub

  ''' <summary>
  ''' Public. Restores the logging flags into MainForm and Preferences, then calls SetLoggingTabText
  ''' once they are all set.
  ''' </summary>
  Public Sub ReadSettings_Logging()
    On Error Resume Next

    MainForm.mnuEnableLogging.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "LoggingActive", False))
    Preferences.chkChannelRestartCreatesLog.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "RestartCreatesLogEntry", False))
    Preferences.chkChannelResumeCreatesLog.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "ResumeCreatesLogEntry", False))
    Preferences.chkShowWarningIfLogNotEmpty.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "WarnIfLogNotEmpty", True))
    Preferences.chkBackupLogFileIfNotEmpty.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "BackupLogWhenNotEmpty", False))
    Preferences.chkOpenExcelAppAfterLogExport.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Options", "OpenExcelAppAfterLogExport", False))

    SetLoggingTabText()
  End Sub

  ''' <summary>
  ''' Restores key panel settings, decoding both colour choices from the "Green/Blue" and "Red"
  ''' strings.
  ''' </summary>
  Private Sub ReadSettings_XKeys()
    On Error Resume Next
    Preferences.chkEnableXKeysDevice1.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "EnableXKeys", False))
    Preferences.chkXKeysPlayButtonSelectsChannel.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "PlayKeySelectsChannel", True))

    ' An index the layout combo does not have raises and is skipped.
    Preferences.cmbXKeysLayout.SelectedIndex = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "KeyLayout", 0))
    Preferences.chkXKeysBacklight.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "Backlight", False))
    Preferences.chkXKeysBacklightFunctionKeys.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "BacklightFunctionKeys", False))

    ' Only the two exact texts select a radio; anything else leaves both radios as they were.
    Dim BacklightColor As String = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "BacklightColor", "Green/Blue"))
    Select Case BacklightColor
      Case "Green/Blue"
        Preferences.rbtnXKeysBacklightColor1.Checked = True
      Case "Red"
        Preferences.rbtnXKeysBacklightColor2.Checked = True
    End Select

    Preferences.chkXKeysFlashButtonsWhenInPlay.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "FlashButtonsWhenInPlay", False))

    Dim FlashColor As String = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "FlashColor", "Green/Blue"))
    Select Case FlashColor
      Case "Green/Blue"
        Preferences.rbtnXKeysFlashColor1.Checked = True
      Case "Red"
        Preferences.rbtnXKeysFlashColor2.Checked = True
    End Select

    ' Intensity defaults to 8. A value outside the slider's range raises and is skipped.
    Preferences.sldXKeysIntensity1.Value = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "ColorIntensity1", 8))
    Preferences.sldXKeysIntensity2.Value = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\XKeys", "ColorIntensity2", 8))

  End Sub

  ''' <summary>
  ''' Restores display settings and sets DM500HMS and the displayed range DM500DisplayedLower to
  ''' DM500DisplayedUpper from the stored codes.
  ''' </summary>
  Private Sub ReadSettings_DM500()

    On Error Resume Next
    Dim sDisplaySize As String

    Dim ComPort As String
    Dim Counter As Integer

    ' With an empty port list, the stored port is not read. Otherwise the item equal to the stored
    ' text is selected, defaulting to "COM1"; no match keeps the current selection.
    If (Preferences.cmbDM500ComPort.Items.Count > 0) Then 'Look for exact match with list of available ports
      ComPort = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500ComPort", "COM1"))
      For Counter = 0 To Preferences.cmbDM500ComPort.Items.Count - 1
        If (CStr(Preferences.cmbDM500ComPort.Items.Item(Counter)) = ComPort) Then
          Preferences.cmbDM500ComPort.SelectedIndex = Counter
        End If
      Next Counter
    End If
    Preferences.chkDM500Enabled.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500Active", False))
    Preferences.chkDM500Progressbar.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500Progressbar", False))
    Preferences.chkDM500Countdown.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500Countdown", False))
    Preferences.chkDM500SafetyMode.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500SafetyMode", False))

    ' "MS" gives DM500HMS = 0. "HMS", a missing value and any other text give 3.
    Select Case CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500TimeFormat", "HMS"))

      Case "MS"
        Preferences.optDM500TimeFormat_0.Checked = True
        DM500HMS = 0

      Case Else
        Preferences.optDM500TimeFormat_1.Checked = True
        DM500HMS = 3

    End Select

    ' Size codes set the upper bound: "0" and "1" give 4, "2" and "3" give 8, "4" gives 16 and "5"
    ' gives 32, with a lower bound of 1 in each case. An unknown code changes neither the radios
    ' nor the bounds.
    sDisplaySize = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500Size", "0"))

    Select Case sDisplaySize

      Case "0"
        Preferences.optDM500Size_0.Checked = True
        DM500DisplayedLower = 1
        DM500DisplayedUpper = 4

      Case "1"
        Preferences.optDM500Size_1.Checked = True
        DM500DisplayedLower = 1
        DM500DisplayedUpper = 4

      Case "2"
        Preferences.optDM500Size_2.Checked = True
        DM500DisplayedLower = 1
        DM500DisplayedUpper = 8

      Case "3"
        Preferences.optDM500Size_3.Checked = True
        DM500DisplayedLower = 1
        DM500DisplayedUpper = 8

      Case "4"
        Preferences.optDM500Size_4.Checked = True
        DM500DisplayedLower = 1
        DM500DisplayedUpper = 16

      Case "5"
        Preferences.optDM500Size_5.Checked = True
        DM500DisplayedLower = 1
        DM500DisplayedUpper = 32


    End Select

    ' Restored as a combo index, defaulting to 3.
    Preferences.cmbDM500Brightness.SelectedIndex = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\DM500", "DM500Brightness", "3"))

  End Sub

  ''' <summary>
  ''' Restores PIO settings, removes the extra device tabs when extended mode is off, and loads the
  ''' PIO assignments when the Global configuration is stored.
  ''' </summary>
  Private Sub ReadSettings_GPIO()
    On Error Resume Next
    Dim PIOtext As String = ""
    Dim GPIOString As String = ""
    ' The polling interval defaults to 250 ms, and its text selects the matching combo item.
    GPIO.PIOPollingInMS = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\GPIO", "PIOPolling", 250))
    For Counter As Integer = 0 To (Preferences.cmbPIOPolling.Items.Count - 1)
      If (CStr(Preferences.cmbPIOPolling.Items.Item(Counter)) = GPIO.PIOPollingInMS.ToString) Then
        Preferences.cmbPIOPolling.SelectedIndex = Counter
      End If
    Next Counter

    ' CBool of the default string "False" gives False, so extended mode is off unless stored
    ' otherwise.
    Preferences.chkPIOExtendedMode.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\GPIO", "EnhancedMode", "False"))
    ' References to the second and third device tab pages are stored in GPIO before the lines
    ' below may remove them, so the page objects stay reachable after leaving the tab control.
    GPIO.PIOTabPageDevice2 = Preferences.PIODevice2
    GPIO.PIOTabPageDevice3 = Preferences.PIODevice3
    ' With extended mode off, only the first device tab remains and the first serial field and its
    ' label are hidden.
    If (Preferences.chkPIOExtendedMode.Checked = False) Then
      Preferences.tabPIODevices.TabPages.Remove(GPIO.PIOTabPageDevice2) 'Limit to one PIO if disabled
      Preferences.tabPIODevices.TabPages.Remove(GPIO.PIOTabPageDevice3)
      Preferences.lblPIODeviceSerial1.Visible = False
      Preferences.txtPIODeviceSerial1.Visible = False
    End If

    ' A missing value reads as "Global". Unknown texts leave the three radios unchanged.
    GPIOString = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\GPIO", "GPIO Configuration", "Global"))

    Select Case GPIOString
      Case "Global"
        Preferences.rbtnPIOGlobal.Checked = True
      Case "Playlist"
        Preferences.rbtnPIOPlaylist.Checked = True
      Case "Preset"
        Preferences.rbtnPIOPreset.Checked = True
    End Select

    Preferences.txtPIODeviceSerial1.Text = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\GPIO", "GPIOSerial1", ""))
    Preferences.txtPIODeviceSerial2.Text = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\GPIO", "GPIOSerial2", ""))
    Preferences.txtPIODeviceSerial3.Text = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\GPIO", "GPIOSerial3", ""))
    PIOtext = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\GPIO", "PIOSystem", "USB-PIO"))
    ' The inverse of the write side: "meM-PIO" gives index 1 and everything else index 0.
    If (PIOtext = "meM-PIO") Then Preferences.cmbPIOSystem.SelectedIndex = 1 Else Preferences.cmbPIOSystem.SelectedIndex = 0

    ' SetPIOsFromRegistry runs only for the Global configuration, after the serials and system
    ' type are in place.
    If (GPIOString = "Global") Then
      SetPIOsFromRegistry()
    End If
  End Sub

  ''' <summary>
  ''' Restores remote settings into Preferences and into the EA9710ScreenLayout, EA9710HotkeyMode,
  ''' EA9710DisplayContrast and GTT70ActiveScreen values.
  ''' </summary>
  Private Sub ReadSettings_TRRemotes()

    On Error Resume Next
    Dim ComPort As String
    Dim Counter As Integer
    Dim ControllerText As String = ""
    Dim TRCOMIntervalString As String = ""

    ' Matches the port the same way as ReadSettings_DM500: the exact item text is selected, and no
    ' match keeps the current selection.
    If (Preferences.cmbTRComPort.Items.Count > 0) Then 'Look for exact match with list of available ports
      ComPort = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TRComPort", "COM1"))
      For Counter = 0 To Preferences.cmbTRComPort.Items.Count - 1
        If (CStr(Preferences.cmbTRComPort.Items.Item(Counter)) = ComPort) Then
          Preferences.cmbTRComPort.SelectedIndex = Counter
        End If
      Next Counter
    End If

    ' The texts "TR-1 Remote", "TR-2 Remote" and "TR-3 Remote" map to indices 0, 1 and 2. Any
    ' other text leaves the combo's selection.
    ControllerText = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TRController", "TR-1 Remote"))

    Select Case ControllerText
      Case "TR-1 Remote"
        Preferences.cmbTRController.SelectedIndex = 0
      Case "TR-2 Remote"
        Preferences.cmbTRController.SelectedIndex = 1
      Case "TR-3 Remote"
        Preferences.cmbTRController.SelectedIndex = 2
    End Select

    TRCOMIntervalString = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TRCOMInterval", "10"))

    ' "/" yields a Double, which is rounded on conversion to Integer. "10" gives index 0 and "30"
    ' gives 2, while "25" gives 2.5 - 1 = 1.5, which rounds to 2. The round trip holds when item i
    ' holds (i + 1) * 10.
    Preferences.cmbTRCOMInterval.SelectedIndex = ((CInt(TRCOMIntervalString) / 10) - 1)

    Preferences.chkTREnabled.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TRRemoteActive", False))

    ' Codes "1" to "4" check the matching radio and set EA9710ScreenLayout; other text changes
    ' neither.
    Select Case CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR1Layout", "1"))

      Case "1"
        Preferences.rbtnEA9710DisplayLayout1.Checked = True
        EA9710ScreenLayout = 1

      Case "2"
        Preferences.rbtnEA9710DisplayLayout2.Checked = True
        EA9710ScreenLayout = 2

      Case "3"
        Preferences.rbtnEA9710DisplayLayout3.Checked = True
        EA9710ScreenLayout = 3

      Case "4"
        Preferences.rbtnEA9710DisplayLayout4.Checked = True
        EA9710ScreenLayout = 4

    End Select

    ' The module variable is set first and the check box copies it; the contrast below follows the
    ' same pattern.
    EA9710HotkeyMode = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR1HotkeyMode", False))
    Preferences.chkEA9710HotkeyMode.Checked = EA9710HotkeyMode

    EA9710DisplayContrast = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR1DisplayContrast", 5))
    Preferences.updEA9710DisplayContrast.Value = EA9710DisplayContrast

    Preferences.chkEA408QuickSoundSelect.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR2QuickSoundSelect", False))
    Preferences.rbtnEA408ChannelDisplay.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR2ChannelDisplay", False))

    Preferences.chkTR3TouchscreenBeep.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3TouchscreenBeep", False))
    Preferences.chkTR3TouchscreenBuzzer.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3TouchscreenBuzzer", False))
    Preferences.chkTR3ShowCountdown.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3ShowCountdown", False))
    Preferences.chkTR3PlayButtonSelectsChannel.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3PlayButtonSelectsChannel", True))
    Preferences.updTR3DisplayBrightness.Value = CDec(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3DisplayBrightness", 5))
    Preferences.updTR3BacklightIntensity.Value = CDec(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3BacklightIntensity", 4))
    Preferences.chkTR3FlashChannelLeds.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3FlashChannelLeds", False))
    Preferences.chkTR3UseInfoFieldText.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3UseInfoFieldText", False))
    ' 1 checks the 32-channel radio and 2 the 8-channel radio. Any other value is kept in
    ' GTT70ActiveScreen but leaves both radios unchanged.
    GTT70ADisplay.GTT70ActiveScreen = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR3ActiveScreen", 1))

    Select Case GTT70ADisplay.GTT70ActiveScreen
      Case 1
        Preferences.rbtnGTT70A32Channels.Checked = True
      Case 2
        Preferences.rbtnGTT70A8Channels.Checked = True
    End Select

    Preferences.chkTR4Mode.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\TR-Remotes", "TR4Active", False))

  End Sub

  ''' <summary>
  ''' Restores the JLC remote settings. The port is matched the same way as for the other serial
  ''' remotes.
  ''' </summary>
  Private Sub ReadSettings_JLCRemotes()

    On Error Resume Next
    Dim ComPort As String
    Dim Counter As Integer
    Dim ControllerText As String = ""

    If (Preferences.cmbJLCComPort.Items.Count > 0) Then 'Look for exact match with list of available ports
      ComPort = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCComPort", "COM1"))
      For Counter = 0 To Preferences.cmbJLCComPort.Items.Count - 1
        If (CStr(Preferences.cmbJLCComPort.Items.Item(Counter)) = ComPort) Then
          Preferences.cmbJLCComPort.SelectedIndex = Counter
        End If
      Next Counter
    End If

    ' Only one controller text is recognised, and it selects index 0. Any other text leaves the
    ' combo's selection.
    ControllerText = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCController", "RackShot"))

    Select Case ControllerText
      Case "RackShot"
        Preferences.cmbJLCController.SelectedIndex = 0
    End Select

    Preferences.chkJLCEnabled.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCRemoteActive", False))
    Preferences.chkJLCDisplayChannelnumbers.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCDisplayChannelNumbers", True))
    Preferences.chkJLCUseInfoText.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCUseInfoText", False))
    Preferences.chkJLCAbbreviateNames.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCAbbreviateNames", False))
    Preferences.chkJLCArtistnameOnly.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCArtistnameOnly", False))
    Preferences.chkJLCSongtitleOnly.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCSongtitleOnly", False))
    Preferences.chkJLCBlinkWhilePlay.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCBlinkWhilePlay", True))
    Preferences.chkJLCShowCountdown.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCShowCountdown", True))
    Preferences.chkJLCInvertLCD.Checked = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\JLC-Remotes", "JLCInvertLCD", False))

  End Sub

  ''' <summary>
  ''' Loads the preview dialog geometry, splitter and favourites index into module variables, each
  ''' defaulting to 0.
  ''' </summary>
  Private Sub ReadSettings_SoundPreview()
    On Error Resume Next
    PreviewFavouritesIndex = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Sound Preview", "PreviewFavouritesIndex", "0"))
    PreviewDialogTop = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Sound Preview", "PreviewDialogTop", "0"))
    PreviewDialogLeft = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Sound Preview", "PreviewDialogLeft", "0"))
    PreviewDialogHeight = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Sound Preview", "PreviewDialogHeight", "0"))
    PreviewDialogWidth = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Sound Preview", "PreviewDialogWidth", "0"))
    PreviewDialogSplitter = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Sound Preview", "PreviewDialogSplitter", "0"))
    PreviewControlTop = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Sound Preview", "PreviewControlTop", "0"))
    PreviewControlLeft = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Sound Preview", "PreviewControlLeft", "0"))
  End Sub

#End Region


#Region "Write and Read Audio Editor Settings"

  ''' <summary>
  ''' Public and called apart from WriteSettingsToRegistry. Saves the audio editor window placement,
  ''' its state and one menu option under the Audio Editor subkey.
  ''' </summary>
  Public Sub WriteSettings_AudioEditor()
    On Error Resume Next
    My.Computer.Registry.CurrentUser.CreateSubKey("Software\BribeRix\Teatro 5\Audio Editor")
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Editor", "AudioEditorWindowTop", CStr(AudioEditor.Top))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Editor", "AudioEditorWindowLeft", CStr(AudioEditor.Left))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Editor", "AudioEditorWindowWidth", CStr(AudioEditor.Width))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Editor", "AudioEditorWindowHeight", CStr(AudioEditor.Height))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Editor", "AudioEditorWindowState", CStr(AudioEditor.WindowState))
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Editor", "LoadSoundFromSelectedChannel", CStr(AudioEditor.ASE_Menu_LoadSoundFromSelectedChannel))
  End Sub

  ''' <summary>
  ''' The public counterpart of WriteSettings_AudioEditor.
  ''' </summary>
  Public Sub ReadSettings_AudioEditor()
    On Error Resume Next
    ' "2" (Maximized) maximises the window without applying geometry. Otherwise each dimension
    ' defaults to the form's current value, so a missing value leaves it unchanged.
    If (CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Editor", "AudioEditorWindowState", "0")) = "2") Then
      AudioEditor.WindowState = FormWindowState.Maximized
    Else
      AudioEditor.Top = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Editor", "AudioEditorWindowTop", AudioEditor.Top))
      AudioEditor.Left = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Editor", "AudioEditorWindowLeft", AudioEditor.Left))
      AudioEditor.Width = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Editor", "AudioEditorWindowWidth", AudioEditor.Width))
      AudioEditor.Height = CInt(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Editor", "AudioEditorWindowHeight", AudioEditor.Height))
    End If
    ' The flag is set first and the menu check mark copies it.
    AudioEditor.ASE_Menu_LoadSoundFromSelectedChannel = CBool(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BribeRix\Teatro 5\Audio Editor", "LoadSoundFromSelectedChannel", False))
    AudioEditor.mnuLoadSoundFromSelectedChannel.Checked = AudioEditor.ASE_Menu_LoadSoundFromSelectedChannel
  End Sub

#End Region

#Region "Write and Read other Registry entries"

  ''' <summary>
  ''' Passing False to DeleteSubKey means a missing key raises nothing. After deletion, GetValue on
  ''' this key returns Nothing instead of the given defaults until the key exists again, as
  ''' ReadSettingsFromRegistry creates it at its start.
  ''' </summary>
  Public Sub RemoveWDMSettings()
    My.Computer.Registry.CurrentUser.DeleteSubKey("Software\BribeRix\Teatro 5\WDM Sound Device Assignment", False)
  End Sub

  ''' <summary>
  ''' Deletes the ASIO device assignment key, with the same missing-key and Nothing-on-read
  ''' behaviour as RemoveWDMSettings.
  ''' </summary>
  Public Sub RemoveASIOSettings()
    My.Computer.Registry.CurrentUser.DeleteSubKey("Software\BribeRix\Teatro 5\ASIO Sound Device Assignment", False)
  End Sub

  ''' <summary>
  ''' Deletes the WASAPI device assignment key, with the same missing-key and Nothing-on-read
  ''' behaviour as RemoveWDMSettings.
  ''' </summary>
  Public Sub RemoveWASAPISettings()
    My.Computer.Registry.CurrentUser.DeleteSubKey("Software\BribeRix\Teatro 5\WASAPI Sound Device Assignment", False)
  End Sub

#End Region

End Module
