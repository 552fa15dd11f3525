' Hosts the audio editor window: it sets up a waveform display from the ASE library when the form
' loads, adapts the visible controls to the editor mode when the form is shown, and releases the
' sound and the display when the form closes. Between those points, mouse-wheel and keyboard
' handlers move the range markers, scroll, and start or stop playback. These handlers share the
' public ASE_* fields, which other code can also set before the form opens. The Load handler must
' run before Shown, because the display it creates is what the later handlers and
' OpenSoundInEditor act on. Shown then unlocks resizing, and FormClosing frees the display last.
Imports System.IO.File
Imports AudioSoundEditor

Partial Public Class AudioEditor
  Inherits System.Windows.Forms.Form

#Region " Global Variables / Objects Form local "

  ''' <summary>
  ''' Shown acts only on exactly "Audio" or "Range". Any other value leaves the menus and groups as
  ''' the designer built them.
  ''' </summary>
  Public ASE_EditorMode As String = ""                'Determines which features of the Audio editor are enabled/displayed (Audio, Range)
  Public ASE_LoadedSoundName As String = ""           'Stores the name of the opened sound
  Public ASE_LoadedSoundPath As String = ""           'Stores the filepath of the opened sound
  Public ASE_CurrentTask As String = ""               'The task currently handled by the ASE
  Public ASE_SupressErrorMessage As Boolean = False   'When set to false, error messages will be suppressed
  Public ASE_InsertSelectorResult As String = ""      'The result returned back by the insert sound selector form
  Public ASE_AmplifySelectorDBResult As Single = 0    'The result returned back by the amplify selector form (Decibel)
  ''' <summary>
  ''' Starts as the enum value 255 and keeps it until the amplify selector writes a result.
  ''' </summary>
  Public ASE_AmplifySelectorChannelResult As enumChannelMasks = CType(255, enumChannelMasks) 'The result returned back by the amplify selector form (derived channel)
  ''' <summary>
  ''' FormClosing asks for confirmation only while this is True. Shown resets it to False in Audio
  ''' mode.
  ''' </summary>
  Public ASE_SoundMustBeSaved As Boolean = False      'This variable is used when the sound has been changed (undo queue reset) and the user exits the editor without having saved the sound.
  Public ASE_EditorTaskEnglish As String = ""         'Stores the current running task in english
  Public ASE_EditorTaskDeutsch As String = ""         'Stores the current running task in german
  Public ASE_Menu_LoadSoundFromSelectedChannel As Boolean = False 'This variable is used when the user activates the load sound from the selected channel menu item and then get's warned that his sound will be lost.
  ''' <summary>
  ''' Shown loads from the channel when either this field or ASE_Menu_LoadSoundFromSelectedChannel
  ''' is True.
  ''' </summary>
  Public ASE_LoadSoundFromSelectedChannel As Boolean = False 'When true, the sound is loaded automatically from the selected channel
  ''' <summary>
  ''' While this is False, the mouse wheel, PageUp, PageDown and Space handlers do nothing.
  ''' </summary>
  Public ASE_SoundIsLoaded As Boolean = False ' set to true when a sound has been loaded into the editor
  Public ASE_AutoscrollDisabled As Boolean = False ' used to disable the auto scroll timer
  Public ASE_WaveRedrawRequired As Boolean = False    'When true, the wave form must be completely redrawn. This is used to handle the resolutions and redraws more efficiently.
  Public ASE_LoadingTempSoundfileRequired As Boolean = False 'This flag will be true when the editor loads an empty sound directly into the editor.

  Public ASE_DisplayRangeStart As Long = 0                  ' Used to store the waveform positions before a redraw operation comes up. 
  Public ASE_DisplayRangeEnd As Long = 0
  Public ASE_DisplayRangeStartRestore As Long = 0
  Public ASE_DisplayRangeEndRestore As Long = 0

  Public ASE_PlaybackCursorUpdate As Boolean = True

  Public ASE_SelectedCueListIndex As Integer = 0 ' Stores the selected command in the cuelist to allow adjustments from within the audio editor ctx menu

  ''' <summary>
  ''' MouseWheel compares it with "RangeStart" and "RangeEnd". Any other value, including an empty
  ''' string, means the wheel changes nothing.
  ''' </summary>
  Public ASE_MouseFocus As String = "" ' Stores the graphic item the mouse pointer is on before a mousedownmove or mouseleave event has ocurred.

  ''' <summary>
  ''' Stays False until Shown has finished, so Resize does not move the waveform display while the
  ''' form is still being built.
  ''' </summary>
  Public ASE_Resizing_Allowed As Boolean = False ' Stores if it's allowed to resize the audio editor

  ''' <summary>
  ''' The Load handler sets the playback position back to 0 on every opening of the form.
  ''' </summary>
  Public ASE_LatestPlaybackPosition As Long = 0
  Public ASE_LatestRangeStart As Long = 0
  Public ASE_LatestRangeEnd As Long = 0

#Region " Waveform Analyzer Structures "
  Public ASE_WaveAnalyzerGeneralSettings As New WANALYZER_GENERAL_SETTINGS
  Public ASE_WaveAnalyzerRulerSettings As New WANALYZER_RULERS_SETTINGS
  Public ASE_WaveAnalyzerScrollbarSettings As New WANALYZER_SCROLLBARS_SETTINGS
  Public ASE_WaveAnalyzerWaveformSettings As New WANALYZER_WAVEFORM_SETTINGS
  Public ASE_WaveAnalyzerVerticalLine As New WANALYZER_VERTICAL_LINE
#End Region

  ' GRAPHIC ITEM COLORS (Waveform graphic items)
  Private cRangeStartColor As Color = Color.Red
  Private cRangeEndColor As Color = Color.Blue
  Private cPlaybackCursorColor As Color = Color.Yellow
  Private cCueInPointColor As Color = Color.Silver
  Private cCueListMarkerColor As Color = Color.Lime

#Region " Waveform Analyzer Variable Declarations Range Start "

  ''' <summary>
  ''' Each marker has its own buddy text structure, created with the field and filled once in the
  ''' Load handler.
  ''' </summary>
  Private RangeStart_BuddyText As New WANALYZER_BUDDY_TEXT

#End Region

#Region " Waveform Analyzer Variable Declarations Range End "

  Private RangeEnd_BuddyText As New WANALYZER_BUDDY_TEXT

#End Region

#Region " Waveform Analyzer Variable Declarations Playback Cursor "

  Private PlaybackCursor_BuddyText As New WANALYZER_BUDDY_TEXT
#End Region

#Region " Waveform Analyzer Variable Declarations Cue In Point "

  Private CueIn_BuddyText As New WANALYZER_BUDDY_TEXT

#End Region

#Region " Waveform Analyzer Variable Declarations Cue List Marker "

  ''' <summary>
  ''' VB declares upper bounds, so this array holds 21 elements with indexes 0 to 20.
  ''' </summary>
  Public UID_CueListMarker(20) As Short 'max 20 command per cuelist
  ''' <summary>
  ''' The elements start as Nothing. The Load handler creates only elements 1 to 20, so element 0
  ''' stays Nothing.
  ''' </summary>
  Public CueListMarker_BuddyText(20) As WANALYZER_BUDDY_TEXT

#End Region

#End Region

#Region " Audio Editor Form Events "

  ''' <summary>
  ''' InitializeComponent builds the designer controls and must run before any handler touches them.
  ''' </summary>
  Public Sub New()
    InitializeComponent()
  End Sub

  ''' <summary>
  ''' Order matters here: the analyzer is created on the picture box, then each settings group is
  ''' configured, the buddy texts and font are prepared, and the undo mode is set before any sound
  ''' is loaded.
  ''' </summary>
  Private Sub AudioEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ASE_Resizing_Allowed = False

    ' Reads the stored editor settings first. WriteSettings_AudioEditor in FormClosing is its
    ' counterpart.
    Registry.ReadSettings_AudioEditor()

    ' The progress bar is hidden until some task shows it.
    stbProgressbar.Visible = False

    'Init audio processor    
    ASE.InitEditor()
    ' Every later Settings call, Scroll and Move needs the analyzer created here. It is placed at
    ' 0,0 and sized to the whole picture box, and Resize keeps that size.
    ASE.DisplayWaveformAnalyzer.Create(pboxWaveform.Handle, 0, 0, pboxWaveform.Width, pboxWaveform.Height)

    '------------------------------------------------------
    ' General Waveform Display Settings (SettingsGeneralGet)
    '------------------------------------------------------

    'Get general settings
    ASE.DisplayWaveformAnalyzer.SettingsGeneralGet(ASE_WaveAnalyzerGeneralSettings)
    'Modify a few general settings 
    ASE_WaveAnalyzerGeneralSettings.fVerticalZoomFactor = 1.0!
    ' Each settings group is read, changed in a few fields and written back, so every field not
    ' touched here keeps the analyzer's own value.
    ASE_WaveAnalyzerGeneralSettings.bPlaybackLineVisible = False
    ASE_WaveAnalyzerGeneralSettings.bAutoRefresh = True
    ASE_WaveAnalyzerGeneralSettings.bAppearance3d = False
    ' Called after the general settings are read and before they are applied, so it runs while the
    ' structure is still unapplied.
    SetWaveformAnalysisResolution()
    'Apply general settings
    ASE.DisplayWaveformAnalyzer.SettingsGeneralSet(ASE_WaveAnalyzerGeneralSettings)


    '------------------------------------------------------
    ' Ruler Settings (SettingsRulersGet)
    '------------------------------------------------------

    'get ruler settings and font name
    ASE.DisplayWaveformAnalyzer.SettingsRulersGet(ASE_WaveAnalyzerRulerSettings, ASE_WaveAnalyzerFontName)

    'Modify a few general settings (we will display only the top ruler so we can avoid
    ' using too much display area).
    ASE_WaveAnalyzerRulerSettings.bVisibleBottom = False
    ' ASE_WaveAnalyzerFontName goes through both the ruler get and set calls. It is kept until
    ' FormClosing disposes it.
    ASE_WaveAnalyzerRulerSettings.colorBackground = Color.SlateGray
    ASE_WaveAnalyzerRulerSettings.nAmplitudeScale = CType(1, enumVolumeScales)

    'apply ruler settings and font name
    ASE.DisplayWaveformAnalyzer.SettingsRulersSet(ASE_WaveAnalyzerRulerSettings, ASE_WaveAnalyzerFontName)

    '------------------------------------------------------
    ' Scrollbar Settings (SettingsScrollbarsGet)
    '------------------------------------------------------

    'Get scrollbar settings
    ASE.DisplayWaveformAnalyzer.SettingsScrollbarsGet(ASE_WaveAnalyzerScrollbarSettings)
    'Modify a few scrollbar settings
    ASE_WaveAnalyzerScrollbarSettings.bEnabledDuringPlayback = True
    ASE_WaveAnalyzerScrollbarSettings.colorThumb = Color.SteelBlue
    ASE_WaveAnalyzerScrollbarSettings.nType = CType(1, enumWaveScrollbarType)
    ASE_WaveAnalyzerScrollbarSettings.nHeightInPixels = 35
    ASE_WaveAnalyzerScrollbarSettings.colorVisibleRange = Color.White
    ASE_WaveAnalyzerScrollbarSettings.nVisibleRangeTranspGlassFactor = 150
    ASE_WaveAnalyzerScrollbarSettings.bVisibleTop = False
    ASE_WaveAnalyzerScrollbarSettings.nVisibleRangeType = CType(3, enumScrollbarWaveVisibleRangeType)
    ASE_WaveAnalyzerScrollbarSettings.nTransparentGlassType = CType(2, enumTranspGlassType)
    'Apply scrollbar settings
    ASE.DisplayWaveformAnalyzer.SettingsScrollbarsSet(ASE_WaveAnalyzerScrollbarSettings)

    '------------------------------------------------------
    ' Waveform Settings (SettingsWaveGet)
    '------------------------------------------------------

    'Get waveform settings
    ASE.DisplayWaveformAnalyzer.SettingsWaveGet(ASE_WaveAnalyzerWaveformSettings)
    'Modify a few waveform settings
    ASE_WaveAnalyzerWaveformSettings.bUseHalfColorsForPeaks = False

    ASE_WaveAnalyzerWaveformSettings.colorWaveBackground = Color.Black

    ASE_WaveAnalyzerWaveformSettings.colorWaveLineCenter = Color.SteelBlue
    ASE_WaveAnalyzerWaveformSettings.colorWaveLinePeak = Color.SteelBlue

    ASE_WaveAnalyzerWaveformSettings.nSelectionMode = CType(2, enumWaveformSelectionMode)
    ASE_WaveAnalyzerWaveformSettings.colorWaveSelBackground = Color.DimGray
    ASE_WaveAnalyzerWaveformSettings.colorWaveLineSelCenter = Color.LightSteelBlue
    ASE_WaveAnalyzerWaveformSettings.colorWaveLineSelPeak = Color.LightSteelBlue

    'Apply waveform settings
    ASE.DisplayWaveformAnalyzer.SettingsWaveSet(ASE_WaveAnalyzerWaveformSettings)

    '------------------------------------------------------
    ' RangeStart Indicator - BUDDY TEXT SETTINGS
    '------------------------------------------------------
    RangeStart_BuddyText.bKeepVisible = False
    ' The four single markers differ only in their alignment value. Each shows white text with no
    ' outline and no transparency.
    RangeStart_BuddyText.colorText = Color.White
    RangeStart_BuddyText.colorTextOutline = Color.White ' (not visible because nOutlineWidth is set as 0)
    RangeStart_BuddyText.nAlignment = CType(2, enumBuddyAlignment)
    RangeStart_BuddyText.nOutlineWidth = 0
    RangeStart_BuddyText.nTranspFactor = 0

    '------------------------------------------------------
    ' RangeEnd Indicator - BUDDY TEXT SETTINGS
    '------------------------------------------------------
    RangeEnd_BuddyText.bKeepVisible = False
    RangeEnd_BuddyText.colorText = Color.White
    RangeEnd_BuddyText.colorTextOutline = Color.White ' (not visible because nOutlineWidth is set as 0)
    RangeEnd_BuddyText.nAlignment = CType(0, enumBuddyAlignment)
    RangeEnd_BuddyText.nOutlineWidth = 0
    RangeEnd_BuddyText.nTranspFactor = 0

    '------------------------------------------------------
    ' Playback Cursor Indicator - BUDDY TEXT SETTINGS
    '------------------------------------------------------
    PlaybackCursor_BuddyText.bKeepVisible = False
    PlaybackCursor_BuddyText.colorText = Color.White
    PlaybackCursor_BuddyText.colorTextOutline = Color.White ' (not visible because nOutlineWidth is set as 0)
    PlaybackCursor_BuddyText.nAlignment = CType(2, enumBuddyAlignment)
    PlaybackCursor_BuddyText.nOutlineWidth = 0
    PlaybackCursor_BuddyText.nTranspFactor = 0

    '------------------------------------------------------
    ' CueIn Point - BUDDY TEXT SETTINGS
    '------------------------------------------------------
    CueIn_BuddyText.bKeepVisible = False
    CueIn_BuddyText.colorText = Color.White
    CueIn_BuddyText.colorTextOutline = Color.White ' (not visible because nOutlineWidth is set as 0)
    CueIn_BuddyText.nAlignment = CType(8, enumBuddyAlignment)
    CueIn_BuddyText.nOutlineWidth = 0
    CueIn_BuddyText.nTranspFactor = 0

    '------------------------------------------------------
    ' CueList Marker Points - BUDDY TEXT SETTINGS
    '------------------------------------------------------
    For IndexCount As Integer = 1 To 20 ' max 20 commands
      ' Creates a new structure for each of slots 1 to 20 before setting its fields. Writing a
      ' field into an element that is still Nothing would fail.
      CueListMarker_BuddyText(IndexCount) = New WANALYZER_BUDDY_TEXT
      CueListMarker_BuddyText(IndexCount).bKeepVisible = False
      CueListMarker_BuddyText(IndexCount).colorText = Color.White
      CueListMarker_BuddyText(IndexCount).colorTextOutline = Color.White ' (not visible because nOutlineWidth is set as 0)
      CueListMarker_BuddyText(IndexCount).nAlignment = CType(3, enumBuddyAlignment)
      CueListMarker_BuddyText(IndexCount).nOutlineWidth = 0
      CueListMarker_BuddyText(IndexCount).nTranspFactor = 0
    Next IndexCount

    ' BuddyFont is created on every load of the form, as 8-point Segoe UI with every style flag
    ' off.
    BuddyFont = CreateFont("Segoe UI", 8.0!, False, False, False, False)

    '------------------------------------------------------
    'make sure single undo/redo are allowed
    ASE.SetStoreMode(CType(1, enumStoreModes))
    ASE.UndoEnable(True)

    ' Setus the normal cursor
    rbtnStop.Checked = True

    ' A newly opened editor starts with the playback position at 0.
    ASE_LatestPlaybackPosition = 0 ' Reset

    stbStatus.Text = ""
    ' When the value is missing, the False default is used. The CheckedChanged handler stores the
    ' value as the string "True" or "False", and CType converts that string back to a Boolean.
    chkAlwaysOnTop.Checked = CType(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\Interface", "AudioEditorAlwaysOnTop", False), Boolean)
    ' Changing Checked above also raises chkAlwaysOnTop_CheckedChanged, which sets TopMost and
    ' writes the value back. This line also covers the case where Checked was already equal and no
    ' event fired.
    Me.TopMost = chkAlwaysOnTop.Checked

  End Sub

  Private Sub AudioEditor_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

    ' Takes focus away from the controls before the layout is adjusted, so that key presses reach
    ' the form's KeyDown handler.
    RemoveFocus()

    ' Audio mode hides the range groups and options and shows the sound info list. Range mode
    ' hides the File, Edit, Process and Preferences menus and the sound info.
    Select Case ASE_EditorMode
      Case "Audio"
        grpRangeStart.Visible = False
        grpRangeEnd.Visible = False
        ' Centers the play buttons under the waveform. For example, with a box Left of 10 and
        ' Width of 800 and a group Width of 200, the result is 10 + 400 - 100 = 310.
        grpPlayButtons.Left = (pboxWaveform.Left + pboxWaveform.Width / 2) - grpPlayButtons.Width / 2
        chkRange.Visible = False
        chkLoop.Visible = False
        ' Audio mode starts from an empty editor, with no unsaved changes and an empty info list.
        ASE_LoadingTempSoundfileRequired = True
        ASE_SoundMustBeSaved = False
        lvwSoundInfo.Visible = True
        grpSoundInfo.Visible = True
        lvwSoundInfo.Items.Clear()
      Case "Range"
        mnuFile.Visible = False
        mnuEdit.Visible = False
        mnuProcess.Visible = False
        PreferencesToolStripMenuItem.Visible = False
        lvwSoundInfo.Visible = False
        grpSoundInfo.Visible = False
    End Select

    ' Either flag is enough. The sound info list is read only after the load, so it describes the
    ' new sound.
    If ASE_LoadSoundFromSelectedChannel = True Or ASE_Menu_LoadSoundFromSelectedChannel = True Then
      LoadSoundFromSelectedChannel()
      FENNEVIA.ADJS_ReadSoundInfo(lvwSoundInfo, SelectedChannel)
    End If

    ' Resize events are handled only from this point on.
    ASE_Resizing_Allowed = True

  End Sub

  Private Sub AudioEditor_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel

    Dim IsAdjusted As Boolean = False
    Dim NewLeftPosition As Integer = 0
    Dim NewRightPosition As Integer = 0

    ' Selection Range Feature

    If ASE_SoundIsLoaded = True Then

      ' Determine by how many steps to adjust the sound data
      Dim Adjuster As Integer = 1
      ' Step size by modifier keys: none gives 1, Ctrl gives 10, Shift gives 100, and Ctrl+Shift
      ' gives 1000.
      If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.ShiftKeyDown = False Then
        Adjuster = 10
      ElseIf My.Computer.Keyboard.CtrlKeyDown = False And My.Computer.Keyboard.ShiftKeyDown = True Then
        Adjuster = 100
      ElseIf My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.ShiftKeyDown = True Then
        Adjuster = 1000
      End If

      ' Check which element to adjust
      Select Case ASE_MouseFocus
        Case "RangeStart"
          ' get start pos
          NewLeftPosition = Presets.Preset_TempBuffer.RangeStart(SelectedAudioEditorChannel)
          ' Moving the start up is allowed only while it stays at least 1000 below the range end.
          ' With an end of 5000 and Ctrl held, the start can rise only while it is 3990 or less,
          ' so it tops out at 4000. Moving it down needs a value of at least Adjuster, so it never
          ' goes below 0.
          If e.Delta > 0 And NewLeftPosition <= Presets.Preset_TempBuffer.RangeEnd(SelectedAudioEditorChannel) - 1000 - Adjuster Then
            ' Up
            NewLeftPosition = NewLeftPosition + Adjuster
          ElseIf e.Delta < 0 And NewLeftPosition >= Adjuster Then
            ' Down
            NewLeftPosition = NewLeftPosition - Adjuster
          Else
            ' Reached when Delta is 0 or a limit would be crossed. The range is left unchanged.
            Exit Sub
          End If
          ' change the range start
          ChangeRangeStart(NewLeftPosition)
        Case "RangeEnd"
          NewRightPosition = Presets.Preset_TempBuffer.RangeEnd(SelectedAudioEditorChannel)
          ' Moving the end up is allowed only while it stays within ASE.GetSoundDuration. Moving
          ' it down keeps it at least 1000 above the range start. For example, with a start of
          ' 2000 and Shift held, the end can drop only from 3100 or more, so its lowest value is
          ' 3000.
          If e.Delta > 0 And NewRightPosition <= ASE.GetSoundDuration - Adjuster Then
            ' Up
            NewRightPosition = NewRightPosition + Adjuster
          ElseIf e.Delta < 0 And NewRightPosition >= Presets.Preset_TempBuffer.RangeStart(SelectedAudioEditorChannel) + 1000 + Adjuster Then
            ' Down
            NewRightPosition = NewRightPosition - Adjuster
          Else
            Exit Sub
          End If
          ' change the range end
          ChangeRangeEnd(NewRightPosition)
      End Select

    End If

  End Sub

  Private Sub AudioEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Dim x As Integer
    Dim y As Integer

    Select Case e.KeyCode
      Case Keys.PageUp
        If ASE_SoundIsLoaded = True Then
          ' The second value returned by GetDisplayWidth is the scroll step, so PageUp and
          ' PageDown move back or forward by that amount.
          ASE.DisplayWaveformAnalyzer.GetDisplayWidth(x, y)
          ASE.DisplayWaveformAnalyzer.Scroll(-y)
        End If
      Case Keys.PageDown
        If ASE_SoundIsLoaded = True Then
          ASE.DisplayWaveformAnalyzer.GetDisplayWidth(x, y)
          ASE.DisplayWaveformAnalyzer.Scroll(+y)
        End If
      Case Keys.Space
        If ASE_SoundIsLoaded = False Then Exit Sub
        ' Space toggles playback based on whether the editor channel is playing now.
        If ADJS_ChannelIsPlaying(SelectedAudioEditorChannel) = False Then
          ' Calls the button handlers directly with Nothing arguments. Checking the radio button
          ' and giving it focus then makes the UI match the new state.
          rbtnPlay_MouseDown(Nothing, Nothing)
          rbtnPlay.Checked = True
          rbtnPlay.Focus()
        Else
          rbtnStop_MouseDown(Nothing, Nothing)
          rbtnStop.Checked = True
          rbtnStop.Focus()
        End If
      Case Keys.U
        Select Case e.Modifiers
          Case Keys.Control
            ' Ctrl+U opens the cue list handler. U without Ctrl, and every other key, is ignored.
            Menu_CueList(sender, e)
          Case Else

        End Select
    End Select
  End Sub

  Private Sub AudioEditor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    ' Display Waveform Analyser Feature
    If ASE_Resizing_Allowed = True Then
      ' Any failure to move the display is swallowed, so a resize never raises an error.
      Try
        ASE.DisplayWaveformAnalyzer.Move(0, 0, pboxWaveform.Width, pboxWaveform.Height)
      Catch ex As Exception
      End Try
    End If
  End Sub

  Private Sub AudioEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    ' Asks only when a change is pending. Cancel is the default button, so pressing Enter keeps
    ' the editor open.
    If ASE_SoundMustBeSaved = True Then
      Dim CloseEditor As System.Windows.Forms.DialogResult

      If UILanguage = "english" Then
        CloseEditor = MessageBox.Show("The edited sound was not saved!" & Chr(13) &
                                      Chr(10) & "Click OK to exit without saving." _
                                      , "Audio Editor", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
      Else
        CloseEditor = MessageBox.Show("Der bearbeitete Sound wurde noch nicht gespeichert!" & Chr(13) &
                                      Chr(10) & "Klicken Sie OK um den Editor ohne speichern zu schliessen." _
                                      , "Audio Editor", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
      End If

      If CloseEditor = DialogResult.OK Then
        e.Cancel = False
      Else
        ' Cancelling returns before any teardown, so the sound, the display and the font stay
        ' intact.
        e.Cancel = True
        Exit Sub
      End If

    End If

    ' Teardown order: save the settings, close the sounds, remove all graphic items, dispose the
    ' font, then free and destroy the display.
    Registry.WriteSettings_AudioEditor()
    FENNEVIA.ADJS_CloseSound(0)
    ASE.CloseSound()
    ' Type value 0 is passed to remove the graphic items in one call before the display memory is
    ' freed.
    ASE.DisplayWaveformAnalyzer.GraphicItemsTypeRemove(CType(0, enumGraphicItemType))

    ASE_WaveAnalyzerFontName.Dispose()
    ASE.DisplayWaveformAnalyzer.FreeMemory()
    ASE.DisplayWaveformAnalyzer.Destroy()

  End Sub

#End Region

#Region " Methods"

#Region " Local Method: OpenSoundInEditor "
  Private Function OpenSoundInEditor(ByVal filepath As String) As Boolean

    ' Closes the previous sound and frees the display memory before loading, so a failed load
    ' leaves the editor with no sound.
    ASE.CloseSound()
    ASE.DisplayWaveformAnalyzer.FreeMemory()
    ' The loading mode is set before LoadSound is called.
    ASE.SetLoadingMode(CType(0, enumLoadingModes))

    'Load new sound
    If CBool(ASE.LoadSound(filepath)) = False Then

      ' A LoadSound result that converts to False counts as success. The name and path are stored
      ' only on that branch.
      ASE_LoadedSoundName = ExtractFilename(filepath, False)
      ASE_LoadedSoundPath = filepath

      ' Remove the graphic items of the previous sound
      ASE.DisplayWaveformAnalyzer.GraphicItemRemove(UID_RangeStart)
      ' Removes the markers left from the previous sound by their stored IDs.
      ASE.DisplayWaveformAnalyzer.GraphicItemRemove(UID_RangeEnd)
      ASE.DisplayWaveformAnalyzer.GraphicItemRemove(UID_CueInPoint)
      ASE.DisplayWaveformAnalyzer.GraphicItemRemove(UID_PlaybackCursor)

      ' If the editor channel is already playing, the waveform cursor timer is started so the
      ' cursor follows playback.
      If ADJS_ChannelIsPlaying(SelectedAudioEditorChannel) = True Then
        tmrWaveformCursor.Enabled = True
      End If

      Return True

    Else

      ' On failure the stored name and path keep their earlier values, even though that sound was
      ' already closed above.
      Return False

    End If

  End Function

#End Region

  Public Sub Set_AudioEditor_Tooltips(ByVal state As Boolean)
    If state = True Then
      ' Only "deutsch" selects German here. Any other value gets English, whereas FormClosing and
      ' LoadSoundDialog test for "english" instead.
      If Main.UILanguage = "deutsch" Then
        mnuFromSelectedChannel.ToolTipText = "Lädt den gewählten Sound vom aktuellen Kanal."
        mnuUpdateSelectedChannel.ToolTipText = "Aktualisert den Kanal mit den Sound Änderungen im Audio Editor."
        mnuOpenSound.ToolTipText = "Lädt einen Sound in den Editor."
        mnuSaveSound.ToolTipText = "Speichert den Sound aus dem Editor."
        mnuSaveSoundAs.ToolTipText = "Speichert den Sound unter einem neuen Namen."
        mnuCloseSound.ToolTipText = "Schliesst und entfernt den Sound aus dem Editor."
        mnuClose.ToolTipText = "Schliesst den Editor."
        mnuUndoRedo.ToolTipText = "Änderungen an dem Sound zurücknehmen oder wiederholen."
        mnuCut.ToolTipText = "Schneidet den markierten Bereich des Sounds aus."
        mnuCopy.ToolTipText = "Kopiert den markierten Bereich des Sounds."
        mnuPaste.ToolTipText = "Fügt einen zuvor kopierten Bereich in den Sound ein."
        mnuInsertSilence.ToolTipText = "Fügt einen Leerbereich in den Sound ein."
        mnuDeleteSelection.ToolTipText = "Entfernt den selektierten Bereichs aus dem Sound."
        mnuReduceToSelection.ToolTipText = "Löscht alles ausserhalb des selektierten Bereiches."
        mnuAmplify.ToolTipText = "Veränderungen an der Lautstärke des Sounds vornehmen."
        mnuNormalize.ToolTipText = "Die Lautstärke des Sounds auf die maximale Lautstärke setzen."
        mnuRemoveDCOffset.ToolTipText = "Einen DC Offset vom Sound entfernen."
        mnuZoomToFullWaveform.ToolTipText = "Zeigt die Wellenform des gesamten Sounds an."
        mnuZoomToSelection.ToolTipText = "Zeigt nur den selektierten Bereich des Sounds an."
        mnuZoomIn.ToolTipText = "In die Wellenform einzoomen."
        mnuZoomOut.ToolTipText = "Aus der Wellenform auszoomen."
        mnuResetVerticalZoom.ToolTipText = "Den vertikalen Zoom wiederherstellen."
        mnuSelectAll.ToolTipText = "Die gesamte Wellenform auswählen."
        mnuHideSelection.ToolTipText = "Entfernt die Bereichsmarkierung."
        mnuRestoreSelection.ToolTipText = "Stellt die Bereichsmarkierung wieder her."
        mnuWaveformDisplay.ToolTipText = "Einstellungen für die Wellenform Darstellung."
        mnuResolution.ToolTipText = "Stellt die Wellenform Anzeigeauflösung ein."
        mnuRedraw.ToolTipText = "Zeichnet die komplette Wellenform neu."
        mnuLoadSoundFromSelectedChannel.ToolTipText = "Wenn aktiviert, wird immer der Sound aus dem aktuellen Kanal geladen," & Chr(13) & Chr(10) & "wenn der Audio Editor geöffnet wird."
      Else
        mnuFromSelectedChannel.ToolTipText = "Loads the selected sound from the current channel."
        mnuUpdateSelectedChannel.ToolTipText = "Updates the channel with the changes made in the audio editor."
        mnuOpenSound.ToolTipText = "Loads a sound into the editor."
        mnuSaveSound.ToolTipText = "Saves the sound from the editor."
        mnuSaveSoundAs.ToolTipText = "Saves the sound using a different filename"
        mnuCloseSound.ToolTipText = "Closes and removes the sound from the editor."
        mnuClose.ToolTipText = "Closes the editor."
        mnuUndoRedo.ToolTipText = "Undo or redo any changes made to to the sound."
        mnuCut.ToolTipText = "Cuts the selected range from the sound."
        mnuCopy.ToolTipText = "Copies the selected range from the sound."
        mnuPaste.ToolTipText = "Pastes a previously copied range into the sound."
        mnuInsertSilence.ToolTipText = "Pastes a silent range into the sound."
        mnuDeleteSelection.ToolTipText = "Deletes the selected range from the sound."
        mnuReduceToSelection.ToolTipText = "Deletes everything outside the selected range from the sound."
        mnuAmplify.ToolTipText = "Make permanent changes to the volume of the sound."
        mnuNormalize.ToolTipText = "Set the sound to the highest possible volume."
        mnuRemoveDCOffset.ToolTipText = "Remove a DC offset from the Sound."
        mnuZoomToFullWaveform.ToolTipText = "Shows the waveform of the whole sound."
        mnuZoomToSelection.ToolTipText = "Shows only the selected range of the sound."
        mnuZoomIn.ToolTipText = "Zoom waveform in."
        mnuZoomOut.ToolTipText = "Zoom waveform out."
        mnuResetVerticalZoom.ToolTipText = "Reset the vertical zoom."
        mnuSelectAll.ToolTipText = "Selects the whole waveform."
        mnuHideSelection.ToolTipText = "Hides the range selection."
        mnuRestoreSelection.ToolTipText = "Restores the range selection."
        mnuWaveformDisplay.ToolTipText = "Settings for the waveform display."
        mnuResolution.ToolTipText = "Selects the waveform display resolution."
        mnuRedraw.ToolTipText = "Redraws the complete waveform."
        mnuLoadSoundFromSelectedChannel.ToolTipText = "When activated, the actual sound from the channel" & Chr(13) & Chr(10) & "will be loaded when opening the audio editor."
      End If
    Else
      ' Passing False clears every tooltip text, which turns the menu tooltips off.
      mnuFromSelectedChannel.ToolTipText = ""
      mnuUpdateSelectedChannel.ToolTipText = ""
      mnuOpenSound.ToolTipText = ""
      mnuSaveSound.ToolTipText = ""
      mnuSaveSoundAs.ToolTipText = ""
      mnuCloseSound.ToolTipText = ""
      mnuClose.ToolTipText = ""
      mnuUndoRedo.ToolTipText = ""
      mnuCut.ToolTipText = ""
      mnuCopy.ToolTipText = ""
      mnuPaste.ToolTipText = ""
      mnuInsertSilence.ToolTipText = ""
      mnuDeleteSelection.ToolTipText = ""
      mnuReduceToSelection.ToolTipText = ""
      mnuAmplify.ToolTipText = ""
      mnuNormalize.ToolTipText = ""
      mnuRemoveDCOffset.ToolTipText = ""
      mnuZoomToFullWaveform.ToolTipText = ""
      mnuZoomToSelection.ToolTipText = ""
      mnuZoomIn.ToolTipText = ""
      mnuZoomOut.ToolTipText = ""
      mnuResetVerticalZoom.ToolTipText = ""
      mnuSelectAll.ToolTipText = ""
      mnuHideSelection.ToolTipText = ""
      mnuRestoreSelection.ToolTipText = ""
      mnuWaveformDisplay.ToolTipText = ""
      mnuResolution.ToolTipText = ""
      mnuRedraw.ToolTipText = ""
      mnuLoadSoundFromSelectedChannel.ToolTipText = ""
    End If

  End Sub

#End Region

#Region " Opening an Audio File via Dialog"
  Private Sub lvwSoundInfo_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvwSoundInfo.MouseClick

    ' Shows the sound file in the explorer
    On Error GoTo L0

    ' On Error sends any failure, such as no focused item or a missing sub item, to L0, so the
    ' click is ignored. Only the first row acts, and its second column is read as the file path.
    If lvwSoundInfo.FocusedItem.Index = 0 Then
      Dim FilePath As String = lvwSoundInfo.Items(lvwSoundInfo.FocusedItem.Index).SubItems(1).Text
      ' Explorer's /select switch opens the folder with the file highlighted. Shell does not wait
      ' for Explorer to finish.
      Shell("explorer.exe /select,""" & FilePath & """", AppWinStyle.NormalFocus, False)
    End If

L0:

  End Sub
  Private Sub chkAlwaysOnTop_CheckedChanged(sender As Object, e As EventArgs) Handles chkAlwaysOnTop.CheckedChanged
    Me.TopMost = chkAlwaysOnTop.Checked
    ' Stores the value as the string "True" or "False", which the Load handler converts back with
    ' CType.
    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\TELLAVO Software\Teatro 5\Interface", "AudioEditorAlwaysOnTop", CStr(chkAlwaysOnTop.Checked))
  End Sub
  Public Function LoadSoundDialog(ByVal directory As String) As String

    Main.OpenFileDialog.InitialDirectory = directory
    ' Clearing FileName keeps a previously picked file from being preselected.
    Main.OpenFileDialog.FileName = ""
    ' The title of the dialog must be in the selected language.
    If UILanguage = "english" Then
      Main.OpenFileDialog.Title = "Open Sound..."
      Main.OpenFileDialog.Filter = "Supported Files " & ADJS_AudioFileFormats
    Else
      Main.OpenFileDialog.Title = "Sound öffnen..."
      Main.OpenFileDialog.Filter = "Unterstützte Dateien " & ADJS_AudioFileFormats
    End If
    ' Only one file can be chosen, so FileName holds a single path.
    Main.OpenFileDialog.Multiselect = False

    ' Visual styling is switched off while the common dialog is open and switched back on after it
    ' closes.
    VisualStyler_CommonDialogs(False)
    Dim result As DialogResult = Main.OpenFileDialog.ShowDialog
    VisualStyler_CommonDialogs(True)

    If result = DialogResult.OK Then
      ' On OK, the shared SoundDirectory becomes the chosen file's folder, and the full path is
      ' returned.
      SoundDirectory = ExtractPathname(Main.OpenFileDialog.FileName)
      Return Main.OpenFileDialog.FileName
    Else
      ' Returns an empty string when the dialog is cancelled, so callers must check for it before
      ' loading.
      Return ""
    End If

  End Function
#End Region

End Class
