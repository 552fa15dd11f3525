' Connects the main form's event sources to their handlers in one place. The sources are the ADJS
' audio engine, unhandled UI-thread exceptions, two serial ports, the form's timers, the on-screen
' mouse knobs, and the main and context menus. Add_Handlers only subscribes; the work is done in
' handler methods that mostly live in separate modules and receive each event's sender and
' arguments. Many main-menu items and their context-menu twins point at one shared method, so both
' entry points behave the same. Run it once, before the events it wires can fire: AddHandler
' stacks delegates, so a second call would make every handler run twice per event.
#Region " Imports "

Imports AudioDjStudio.AudioDjStudio
Imports Syncfusion.Windows.Forms.Tools

#End Region ' Imports/References -----------------------------------------------

Partial Public Class MainForm
  Inherits System.Windows.Forms.Form

#Region " Event Handlers "

  ''' <summary>
  ''' Subscribes with AddHandler and never detaches anything, so each subscription lasts as long as
  ''' the source object. Sources that raise events before this runs reach no handler listed here.
  ''' Each event gets exactly one handler in this method, so the order of the calls does not change
  ''' behaviour.
  ''' </summary>
  Public Sub Add_Handlers()
    ' Audio DJ Studio ..........................................................

    AddHandler ADJS.SoundDone, AddressOf ADJS_SoundDone
    ' The end of a sound has three separate handlers: SoundDone, SoundStopped and SoundPaused.
    ' Shared follow-up work, such as resetting display state, has to be reachable from each of
    ' them.
    AddHandler ADJS.SoundStopped, AddressOf ADJS_SoundStopped
    AddHandler ADJS.SoundPaused, AddressOf ADJS_SoundPaused
    ' Like every ADJS event here, the handler is referenced without a module qualifier, unlike the
    ' timer, port, knob and menu handlers further down.
    AddHandler ADJS.SoundLoaded, AddressOf ADJS_SoundLoaded

    ' Volume slides report completion through their own event, so code that waits for a fade to
    ' end belongs in this handler rather than at the place that starts the slide.
    AddHandler ADJS.VolumeSlideCompleted, AddressOf ADJS_VolumeSlideCompleted
    AddHandler ADJS.VUMeterValueChange, AddressOf ADJS_VUMeterValueChange

    ' Raised by the audio engine when it has no output device to play through; without this
    ' subscription the condition would go unreported in the form.
    AddHandler ADJS.WarnNoOutputDevice, AddressOf ADJS_WarnNoOutputDevice

    ' CD track reading reports through three events: start, percentage and stop. These three
    ' handlers together follow one read, so changing one usually means checking the other two.
    AddHandler ADJS.CdReadTrackStart, AddressOf ADJS_CdReadTrackStart
    AddHandler ADJS.CdReadTrackPercentage, AddressOf ADJS_CdReadTrackPercentage
    AddHandler ADJS.CdReadTrackStop, AddressOf ADJS_CdReadTrackStop

    ' Export to WAV uses the same start, percentage and stop pattern as CD reading, with its own
    ' three handlers.
    AddHandler ADJS.ExportToWavStart, AddressOf ADJS_ExportToWavStart
    AddHandler ADJS.ExportToWavPerc, AddressOf ADJS_ExportToWavPerc
    AddHandler ADJS.ExportToWavStop, AddressOf ADJS_ExportToWavStop

    ' CDDB lookups arrive in two stages. The server list comes first and album information comes
    ' later, each in a separate event and handler.
    AddHandler ADJS.CddbServersListAvailable, AddressOf ADJS_CddbServersListAvailable
    AddHandler ADJS.CddbAlbumInfoAvailable, AddressOf ADJS_CddbAlbumInfoAvailable

    ' Cue point notifications from the engine are handled in the form, which is where playback
    ' position and cue logic meet.
    AddHandler ADJS.CuePointReached, AddressOf ADJS_CuePointReached

    ' Fires when a VST effect parameter changes value inside the engine. The VST buttons further
    ' down are wired to the VST module, but this event stays with the ADJS handlers.
    AddHandler ADJS.VstParamChangedValue, AddressOf ADJS_VstParamChangedValue

    ' System ...................................................................

    AddHandler Application.ThreadException, AddressOf GeneralErrorHandler

    ' RS-232 Remote #1 ........................................................

    AddHandler COMPort1.DataReceived, AddressOf RS232Remotes.COMPort1_DataReceived
    ' Both events of the first port go to RS232Remotes.
    AddHandler COMPort1.ErrorReceived, AddressOf RS232Remotes.COMPort1_ErrorReceived

    ' RS-232 Remote #2 ........................................................

    AddHandler COMPort2.DataReceived, AddressOf JLCRemotes.COMPort2_DataReceived
    ' The second port's events go to JLCRemotes, a different module from the first port's, even
    ' though the two ports expose the same events.
    AddHandler COMPort2.ErrorReceived, AddressOf JLCRemotes.COMPort2_ErrorReceived

    ' Timers ..................................................................

    ' PositionTimer
    AddHandler PositionTimer.Tick, AddressOf Main.PositionTimerTick

    ' SoundStopTimer
    AddHandler SoundStopTimer.Tick, AddressOf Main.SoundStopTimerTick

    ' ColorTimer
    AddHandler ColorTimer.Tick, AddressOf Main.ColorTimerTick

    ' SpoolTimer
    AddHandler SpoolTimer.Tick, AddressOf Main.SpoolTimerTick

    ' XKeysReaderTimer
    AddHandler XKeysReader.Tick, AddressOf Main.XKeysReaderTick

    ' GPITimers
    AddHandler GPITimer.Tick, AddressOf GPIO.GPITimerTick

    ' GPOTimers
    AddHandler GPOTimer.Tick, AddressOf GPIO.GPOTimerTick

    ' SoundList
    AddHandler SoundListTimer.Tick, AddressOf Main.SoundListTimerTick

    ' Touchscreen Soundlists
    AddHandler T3_SoundListTimer.Tick, AddressOf Main.T3_SoundListTimerTick

    ' SfGrid_HostedSoundlistTimer
    AddHandler SfGrid_HostedSoundlistTimer.Tick, AddressOf Main.SfGrid_HostedSoundListTimerTick

    ' MIDI Timers
    AddHandler MIDITimer.Tick, AddressOf Midi.MIDITimerTick
    ' Both MIDI timers are handled in the Midi module; the GPI and GPO timers go to GPIO; every
    ' other timer goes to Main.
    AddHandler MIDIStopTimer.Tick, AddressOf Midi.MIDIStopTimerTick

    ' XKeysTimer
    AddHandler XKeysTimer.Tick, AddressOf Main.XKeysTimerTick

    ' Com1Timer
    AddHandler Com1Timer.Tick, AddressOf Main.Com1TimerTick

    ' Com2Timer
    AddHandler Com2Timer.Tick, AddressOf Main.Com2TimerTick

    ' KeyRepeatTimer
    AddHandler KeyRepeatTimer.Tick, AddressOf Main.KeyRepeatTimerTick

    ' MousePosTimer
    AddHandler MousePosTimer.Tick, AddressOf Main.MousePosTimer_Tick

    ' Mouse Knobs .............................................................

    ' MainForm (to capture MouseWheel anywhere over the form)
    AddHandler Me.MouseWheel, AddressOf MouseKnob.MainForm_MouseWheel

    ' pboxFaderTrack
    AddHandler pboxFaderTrack.MouseEnter, AddressOf MouseKnob.pboxFaderKnob_MouseEnter
    ' The fader track reuses the fader knob's enter and leave handlers, so hovering the track
    ' counts as hovering the knob. The track gets no MouseDown, MouseUp or double-click handler,
    ' so only the knob itself can be dragged or reset by clicking.
    AddHandler pboxFaderTrack.MouseLeave, AddressOf MouseKnob.pboxFaderKnob_MouseLeave
    ' The track, every knob and the form all share one wheel handler, MainForm_MouseWheel.
    AddHandler pboxFaderTrack.MouseWheel, AddressOf MouseKnob.MainForm_MouseWheel

    ' pboxFaderKnob
    AddHandler pboxFaderKnob.MouseEnter, AddressOf MouseKnob.pboxFaderKnob_MouseEnter
    ' Each knob has its own enter and leave handlers, while press, release, wheel and double-click
    ' are shared by all six knobs. The shared handlers therefore have to tell the knobs apart from
    ' the sender argument or from state left by the knob-specific enter handler.
    AddHandler pboxFaderKnob.MouseLeave, AddressOf MouseKnob.pboxFaderKnob_MouseLeave
    ' The press and release handlers are a pair. A drag started in MouseButtonPressedOverKnob ends
    ' in MouseButtonReleasedOverKnob, so the two must agree on whatever drag state they keep.
    AddHandler pboxFaderKnob.MouseDown, AddressOf MouseKnob.MouseButtonPressedOverKnob
    AddHandler pboxFaderKnob.MouseUp, AddressOf MouseKnob.MouseButtonReleasedOverKnob
    AddHandler pboxFaderKnob.MouseWheel, AddressOf MouseKnob.MainForm_MouseWheel
    ' Double-click gets its own shared handler, separate from the press and release pair.
    AddHandler pboxFaderKnob.MouseDoubleClick, AddressOf MouseKnob.MouseButtonDoubleClickedOverKnob

    ' pboxPan
    AddHandler pboxPan.MouseEnter, AddressOf MouseKnob.pboxPan_MouseEnter
    ' Pan follows the fader knob's pattern: its own enter and leave handlers, plus the shared
    ' press, release, wheel and double-click handlers.
    AddHandler pboxPan.MouseLeave, AddressOf MouseKnob.pboxPan_MouseLeave
    AddHandler pboxPan.MouseDown, AddressOf MouseKnob.MouseButtonPressedOverKnob
    AddHandler pboxPan.MouseUp, AddressOf MouseKnob.MouseButtonReleasedOverKnob
    AddHandler pboxPan.MouseWheel, AddressOf MouseKnob.MainForm_MouseWheel
    AddHandler pboxPan.MouseDoubleClick, AddressOf MouseKnob.MouseButtonDoubleClickedOverKnob

    ' pboxVarispeed
    AddHandler pboxVarispeed.MouseEnter, AddressOf MouseKnob.pboxVarispeed_MouseEnter
    ' The varispeed knob is wired exactly like pan, apart from its own enter and leave pair.
    AddHandler pboxVarispeed.MouseLeave, AddressOf MouseKnob.pboxVarispeed_MouseLeave
    AddHandler pboxVarispeed.MouseDown, AddressOf MouseKnob.MouseButtonPressedOverKnob
    AddHandler pboxVarispeed.MouseUp, AddressOf MouseKnob.MouseButtonReleasedOverKnob
    AddHandler pboxVarispeed.MouseWheel, AddressOf MouseKnob.MainForm_MouseWheel
    AddHandler pboxVarispeed.MouseDoubleClick, AddressOf MouseKnob.MouseButtonDoubleClickedOverKnob

    ' pboxEQHighGain
    AddHandler pboxEQHighGain.MouseEnter, AddressOf MouseKnob.pboxEQHighGain_MouseEnter
    ' The four EQ gain knobs, high, high-mid, low-mid and low, all repeat the same six-event
    ' pattern, each with its own enter and leave handlers.
    AddHandler pboxEQHighGain.MouseLeave, AddressOf MouseKnob.pboxEQHighGain_MouseLeave
    AddHandler pboxEQHighGain.MouseDown, AddressOf MouseKnob.MouseButtonPressedOverKnob
    AddHandler pboxEQHighGain.MouseUp, AddressOf MouseKnob.MouseButtonReleasedOverKnob
    AddHandler pboxEQHighGain.MouseWheel, AddressOf MouseKnob.MainForm_MouseWheel
    AddHandler pboxEQHighGain.MouseDoubleClick, AddressOf MouseKnob.MouseButtonDoubleClickedOverKnob

    ' pboxEQHiMidGain
    AddHandler pboxEQHiMidGain.MouseEnter, AddressOf MouseKnob.pboxEQHiMidGain_MouseEnter
    AddHandler pboxEQHiMidGain.MouseLeave, AddressOf MouseKnob.pboxEQHiMidGain_MouseLeave
    AddHandler pboxEQHiMidGain.MouseDown, AddressOf MouseKnob.MouseButtonPressedOverKnob
    AddHandler pboxEQHiMidGain.MouseUp, AddressOf MouseKnob.MouseButtonReleasedOverKnob
    AddHandler pboxEQHiMidGain.MouseWheel, AddressOf MouseKnob.MainForm_MouseWheel
    AddHandler pboxEQHiMidGain.MouseDoubleClick, AddressOf MouseKnob.MouseButtonDoubleClickedOverKnob

    ' pboxEQLoMidGain
    AddHandler pboxEQLoMidGain.MouseEnter, AddressOf MouseKnob.pboxEQLoMidGain_MouseEnter
    AddHandler pboxEQLoMidGain.MouseLeave, AddressOf MouseKnob.pboxEQLoMidGain_MouseLeave
    AddHandler pboxEQLoMidGain.MouseDown, AddressOf MouseKnob.MouseButtonPressedOverKnob
    AddHandler pboxEQLoMidGain.MouseUp, AddressOf MouseKnob.MouseButtonReleasedOverKnob
    AddHandler pboxEQLoMidGain.MouseWheel, AddressOf MouseKnob.MainForm_MouseWheel
    AddHandler pboxEQLoMidGain.MouseDoubleClick, AddressOf MouseKnob.MouseButtonDoubleClickedOverKnob

    ' pboxEQLowGain
    AddHandler pboxEQLowGain.MouseEnter, AddressOf MouseKnob.pboxEQLowGain_MouseEnter
    AddHandler pboxEQLowGain.MouseLeave, AddressOf MouseKnob.pboxEQLowGain_MouseLeave
    AddHandler pboxEQLowGain.MouseDown, AddressOf MouseKnob.MouseButtonPressedOverKnob
    AddHandler pboxEQLowGain.MouseUp, AddressOf MouseKnob.MouseButtonReleasedOverKnob
    AddHandler pboxEQLowGain.MouseWheel, AddressOf MouseKnob.MainForm_MouseWheel
    AddHandler pboxEQLowGain.MouseDoubleClick, AddressOf MouseKnob.MouseButtonDoubleClickedOverKnob

    ' Main Menu ...............................................................

    ' Playlists
    AddHandler mnuNewPlaylist.Click, AddressOf MainMenus.Menu_NewPlaylist
    ' The playlist items only point at MainMenus handlers; opening, saving and closing happen
    ' there, not in the form.
    AddHandler mnuOpenPlaylist.Click, AddressOf MainMenus.Menu_OpenPlaylist
    AddHandler mnuSavePlaylist.Click, AddressOf MainMenus.Menu_SavePlaylist
    AddHandler mnuSavePlaylistAs.Click, AddressOf MainMenus.Menu_SavePlaylistAs
    AddHandler mnuClosePlaylist.Click, AddressOf MainMenus.Menu_ClosePlaylist
    AddHandler mnuPreferences.Click, AddressOf MainMenus.Menu_Preferences
    AddHandler mnuQuit.Click, AddressOf MainMenus.Menu_Quit

    ' Recent Playlists
    AddHandler mnuRecentPlaylist1.Click, AddressOf MainMenus.Menu_RecentPlaylist1
    ' Each of the five recent-playlist slots has its own handler, so adding a sixth slot needs a
    ' new menu item, a new method and a new line here.
    AddHandler mnuRecentPlaylist2.Click, AddressOf MainMenus.Menu_RecentPlaylist2
    AddHandler mnuRecentPlaylist3.Click, AddressOf MainMenus.Menu_RecentPlaylist3
    AddHandler mnuRecentPlaylist4.Click, AddressOf MainMenus.Menu_RecentPlaylist4
    AddHandler mnuRecentPlaylist5.Click, AddressOf MainMenus.Menu_RecentPlaylist5

    ' Presetlist
    AddHandler mnuNextPreset.Click, AddressOf MainMenus.Menu_NextPreset
    ' The preset handlers are also used by the preset list's context menu further down, so a
    ' change to one of these methods affects both menus.
    AddHandler mnuPreviousPreset.Click, AddressOf MainMenus.Menu_PreviousPreset
    AddHandler mnuAddPreset.Click, AddressOf MainMenus.Menu_AddPreset
    AddHandler mnuRenamePreset.Click, AddressOf MainMenus.Menu_RenamePreset
    AddHandler mnuKeepPresetChanges.Click, AddressOf MainMenus.Menu_KeepPresetChanges
    AddHandler mnuRecallPreset.Click, AddressOf MainMenus.Menu_RecallPreset
    AddHandler mnuRemovePreset.Click, AddressOf MainMenus.Menu_RemovePreset
    AddHandler mnuRemoveAllPresets.Click, AddressOf MainMenus.Menu_RemoveAllPresets
    AddHandler mnuCutPreset.Click, AddressOf MainMenus.Menu_CutPreset
    AddHandler mnuPastePreset.Click, AddressOf MainMenus.Menu_PastePreset
    AddHandler mnuCopyPreset.Click, AddressOf MainMenus.Menu_CopyPreset
    AddHandler mnuResetPreset.Click, AddressOf MainMenus.Menu_ResetPreset
    AddHandler mnuPresetlistChangeFont.Click, AddressOf MainMenus.Menu_PresetlistChangeFont

    ' Channel Grid
    AddHandler mnuOpenSound.Click, AddressOf MainMenus.Menu_OpenSound
    ' The preview item is wired to Menu_SoundPreviewSearch, and the context menu's preview item
    ' uses the same method.
    AddHandler mnuSoundPreview.Click, AddressOf MainMenus.Menu_SoundPreviewSearch

    ' The channel editing handlers are shared one-for-one with the channel grid's context menu
    ' items.
    AddHandler mnuCutChannel.Click, AddressOf MainMenus.Menu_CutChannel
    AddHandler mnuCopyChannel.Click, AddressOf MainMenus.Menu_CopyChannel
    AddHandler mnuPasteChannel.Click, AddressOf MainMenus.Menu_PasteChannel
    AddHandler mnuInsertChannel.Click, AddressOf MainMenus.Menu_InsertChannel
    AddHandler mnuResetChannel.Click, AddressOf MainMenus.Menu_ResetChannel
    AddHandler mnuMoveChannelsUp.Click, AddressOf MainMenus.Menu_MoveChannelsUp
    AddHandler mnuMoveChannelsDown.Click, AddressOf MainMenus.Menu_MoveChannelsDown
    AddHandler mnuSwapWithPreviousChannel.Click, AddressOf MainMenus.Menu_SwapWithPreviousChannel
    AddHandler mnuSwapWithNextChannel.Click, AddressOf MainMenus.Menu_SwapWithNextChannel

    ' GPIOs
    AddHandler mnuCutGPIOs.Click, AddressOf MainMenus.Menu_CutGPIOs
    ' The GPIO cut, copy, paste, reset and move handlers are likewise shared with the GPIO context
    ' menu.
    AddHandler mnuCopyGPIOs.Click, AddressOf MainMenus.Menu_CopyGPIOs
    AddHandler mnuPasteGPIOs.Click, AddressOf MainMenus.Menu_PasteGPIOs
    AddHandler mnuResetGPIOs.Click, AddressOf MainMenus.Menu_ResetGPIOs
    AddHandler mnuMoveGPIOsUp.Click, AddressOf MainMenus.Menu_MoveGPIOsUp
    AddHandler mnuMoveGPIOsDown.Click, AddressOf MainMenus.Menu_MoveGPIOsDown

    ' Info
    AddHandler mnuCutInfo.Click, AddressOf MainMenus.Menu_CutInfo
    ' The Info cut, copy, paste and clear items are shared with the context menu too.
    AddHandler mnuCopyInfo.Click, AddressOf MainMenus.Menu_CopyInfo
    AddHandler mnuPasteInfo.Click, AddressOf MainMenus.Menu_PasteInfo
    AddHandler mnuClearInfo.Click, AddressOf MainMenus.Menu_ClearInfo

    ' CueList
    AddHandler mnuCueList.Click, AddressOf MainMenus.Menu_CueList

    ' MidiMatrix
    AddHandler mnuMidiMatrix.Click, AddressOf MainMenus.Menu_MidiMatrix

    ' RangeEditor
    AddHandler mnuRangeEditor.Click, AddressOf MainMenus.Menu_RangeEditor

    ' SoundList
    AddHandler mnuSoundListAddSounds.Click, AddressOf MainMenus.Menu_SoundListAddSounds
    ' The soundlist items map one-for-one onto the soundlist context menu, except for full-path
    ' display and random playback, which use different methods there.
    AddHandler mnuSoundListRemoveSounds.Click, AddressOf MainMenus.Menu_SoundListRemoveSounds
    AddHandler mnuSoundListRemoveAllSounds.Click, AddressOf MainMenus.Menu_SoundListRemoveAllSounds
    AddHandler mnuSoundlistRemoveSoundFromAllChannels.Click, AddressOf MainMenus.Menu_SoundListRemoveSoundFromAllChannels
    AddHandler mnuSoundlistRemoveSoundFromAllPresets.Click, AddressOf MainMenus.Menu_SoundListRemoveSoundFromAllPresets
    AddHandler mnuSoundListCutSound.Click, AddressOf MainMenus.Menu_SoundListCutSound
    AddHandler mnuSoundListCopySound.Click, AddressOf MainMenus.Menu_SoundListCopySound
    AddHandler mnuSoundListPasteSound.Click, AddressOf MainMenus.Menu_SoundListPasteSound
    AddHandler mnuSoundListReplaceSound.Click, AddressOf MainMenus.Menu_SoundListReplaceSound
    AddHandler mnuSoundListSearchSound.Click, AddressOf MainMenus.Menu_SoundListFindSound
    ' The main menu's full-path toggle runs Menu_SoundListDisplayFullPath, while the context
    ' menu's item runs Context_Menu_Soundlist_DisplayFullPath, a separate method.
    AddHandler mnuSoundListDisplayFullPath.Click, AddressOf MainMenus.Menu_SoundListDisplayFullPath
    AddHandler mnuSoundlistShowInExplorer.Click, AddressOf MainMenus.Menu_Soundlist_Show_in_Explorer
    AddHandler mnuSoundlistFocusSounds.Click, AddressOf MainMenus.Menu_SoundListFocusSounds
    AddHandler mnuSoundListChangeFont.Click, AddressOf MainMenus.Menu_SoundListChangeFont
    AddHandler mnuShowSoundInfo.Click, AddressOf MainMenus.Menu_ShowSoundInfo
    AddHandler mnuSoundListMoveUp.Click, AddressOf MainMenus.Menu_SoundListMoveUp
    AddHandler mnuSoundListMoveDown.Click, AddressOf MainMenus.Menu_SoundListMoveDown
    ' Random playback also splits: the main menu runs Menu_SoundlistRandomPlayback and the context
    ' menu runs Context_Menu_Soundlist_RandomPlayback.
    AddHandler mnuSoundlistRandomPlayback.Click, AddressOf MainMenus.Menu_SoundlistRandomPlayback

    ' Audio Editor
    AddHandler mnuOpenSoundInInternalWaveEditor.Click, AddressOf MainMenus.Menu_OpenSoundInInternalAudioEditor
    ' Opening a sound in the external editor runs Menu_Editor_External, the same method as the
    ' Options item mnuAudioEditorExternal, so both menu entries execute the same code.
    AddHandler mnuOpenSoundInExternalAudioEditor.Click, AddressOf MainMenus.Menu_Editor_External

    ' Soundlist Captions
    AddHandler mnuSoundlistInsertCaption.Click, AddressOf MainMenus.Menu_SoundlistInsertCaption
    ' Soundlist caption insert and rename are shared with the context menu.
    AddHandler mnuSoundlistRenameCaption.Click, AddressOf MainMenus.Menu_SoundlistRenameCaption

    ' Logging
    AddHandler mnuSaveLogfile.Click, AddressOf MainMenus.Menu_SaveLogfile
    ' Each logging action has its own handler. mnuPrintLogReport is wired to Menu_PrintLog.
    AddHandler mnuOpenLogfile.Click, AddressOf MainMenus.Menu_OpenLogfile
    AddHandler mnuLogInsertRow.Click, AddressOf MainMenus.Menu_LogInsertRow
    AddHandler mnuLogDeleteRow.Click, AddressOf MainMenus.Menu_LogDeleteRow
    AddHandler mnuLogClear.Click, AddressOf MainMenus.Menu_LogClear
    AddHandler mnuPrintLogReport.Click, AddressOf MainMenus.Menu_PrintLog
    AddHandler mnuEnableLogging.Click, AddressOf MainMenus.Menu_EnableLogging

    ' Tracksheet
    AddHandler mnuRowHeightPlus.Click, AddressOf MainMenus.Menu_RowHeightPlus
    ' The row-height plus and minus items have separate handlers rather than one method with a
    ' step argument.
    AddHandler mnuRowHeightMinus.Click, AddressOf MainMenus.Menu_RowHeightMinus

    ' Grid layout save and open are wired to the ChannelGridView methods, whose names differ from
    ' the menu item names.
    AddHandler mnuSaveGridLayout.Click, AddressOf MainMenus.Menu_SaveChannelGridView
    AddHandler mnuOpenGridLayout.Click, AddressOf MainMenus.Menu_OpenChannelGridView
    AddHandler mnuSaveTracksheet.Click, AddressOf MainMenus.Menu_SaveTracksheet
    AddHandler mnuPrintTracksheet.Click, AddressOf MainMenus.Menu_PrintTracksheet

    ' The five fixed-column items each have their own handler, and the context menu's five
    ' fixed-column items reuse the same five methods.
    AddHandler mnuFixedColumns1.Click, AddressOf MainMenus.Menu_FreezeColumns1
    AddHandler mnuFixedColumns2.Click, AddressOf MainMenus.Menu_FreezeColumns2
    AddHandler mnuFixedColumns3.Click, AddressOf MainMenus.Menu_FreezeColumns3
    AddHandler mnuFixedColumns4.Click, AddressOf MainMenus.Menu_FreezeColumns4
    AddHandler mnuFixedColumns5.Click, AddressOf MainMenus.Menu_FreezeColumns5

    ' Each font and colour setting for the grid has its own handler. Only Menu_GridFont is also
    ' reachable from the context menu, through ctxGridFont.
    AddHandler mnuGridFont.Click, AddressOf MainMenus.Menu_GridFont
    AddHandler mnuColumnHeaderFont.Click, AddressOf MainMenus.Menu_ColumnHeaderFont
    AddHandler mnuRowHeaderFont.Click, AddressOf MainMenus.Menu_RowHeaderFont
    AddHandler mnuGridFontColor.Click, AddressOf MainMenus.Menu_GridFontColor
    AddHandler mnuRowColor.Click, AddressOf MainMenus.Menu_RowColor
    AddHandler mnuAlternatingRowColor.Click, AddressOf MainMenus.Menu_AlternatingRowColor
    AddHandler mnuGridBorderColor.Click, AddressOf MainMenus.Menu_GridBorderColor
    AddHandler mnuColumnHeaderFontColor.Click, AddressOf MainMenus.Menu_ColumnHeaderFontColor
    AddHandler mnuColumnHeaderBackColor.Click, AddressOf MainMenus.Menu_ColumnHeaderBackColor
    AddHandler mnuRowHeaderFontColor.Click, AddressOf MainMenus.Menu_RowHeaderFontColor
    AddHandler mnuRowHeaderBackColor.Click, AddressOf MainMenus.Menu_RowHeaderBackColor
    AddHandler mnuRowHighlightColor.Click, AddressOf MainMenus.Menu_RowHighlightColor
    AddHandler mnuChannelSelectionColor.Click, AddressOf MainMenus.Menu_ChannelSelectionColor
    AddHandler mnuGridBackgroundColor.Click, AddressOf MainMenus.Menu_GridBackgroundColor

    ' The global style reset is available from the main menu only; the context menu offers
    ' per-column and all-column resets instead.
    AddHandler mnuGlobalStyleReset.Click, AddressOf MainMenus.Menu_GlobalStyleReset

    ' The main-menu column setup item runs the handler named for the grid's context menu,
    ' SfGridContextMenu_ColumnSetup, which ctxColumnSetup also uses.
    AddHandler mnuColumnsSetup.Click, AddressOf MainMenus.SfGridContextMenu_ColumnSetup

    ' Options
    AddHandler mnuAudioEditorInternal.Click, AddressOf MainMenus.Menu_Editor_Internal
    ' The internal and external editor options each have a handler; the external one is shared
    ' with the open-in-external-editor items.
    AddHandler mnuAudioEditorExternal.Click, AddressOf MainMenus.Menu_Editor_External
    AddHandler mnuCDRipping.Click, AddressOf MainMenus.Menu_CDRipping
    AddHandler mnuBackup.Click, AddressOf MainMenus.Menu_Backup
    AddHandler mnuRestore.Click, AddressOf MainMenus.Menu_Restore

    ' Help 
    AddHandler mnuManual.Click, AddressOf MainMenus.Menu_Manual
    ' The help items just forward to MainMenus handlers.
    AddHandler mnuReleaseNotes.Click, AddressOf MainMenus.Menu_ReleaseNotes
    AddHandler mnuAboutTeatro.Click, AddressOf MainMenus.Menu_AboutTeatro

    ' Touchscreen
    AddHandler mnuPresetChannelControl.Click, AddressOf MainMenus.Menu_PresetChannelControl
    ' The touchscreen window items are separate from the resolution items below.
    AddHandler mnuTouchscreen.Click, AddressOf MainMenus.Menu_Touchscreen

    ' Touchscreen Resolutions
    AddHandler mnu800x640.Click, AddressOf MainMenus.Menu_800x600
    ' The resolution items pair with handlers by name, except mnu800x640, which is wired to
    ' Menu_800x600.
    AddHandler mnu1024x768.Click, AddressOf MainMenus.Menu_1024x768
    AddHandler mnu1280x800.Click, AddressOf MainMenus.Menu_1280x800
    AddHandler mnu1280x1024.Click, AddressOf MainMenus.Menu_1280x1024
    AddHandler mnu1680x1050.Click, AddressOf MainMenus.Menu_1680x1050
    AddHandler mnu1920x1200.Click, AddressOf MainMenus.Menu_1920x1200

    ' VST
    AddHandler mnuSystemMessages.Click, AddressOf MainMenus.Menu_System_Messages
    ' The system messages and VST info items sit under the VST heading of the menu.
    AddHandler mnuVSTInfo.Click, AddressOf MainMenus.Menu_VST_Info

    ' VST ......................................................................

    AddHandler mnuPresetChannelButton.Click, AddressOf MainMenus.Menu_PresetChannelButton

    ' VST effect slot 1 has four controls, edit, load, remove and enable, each with its own
    ' handler in the VST module. Slot 2 repeats the set.
    AddHandler btnVSTEffect1Edit.Click, AddressOf VST.VSTEffect1Edit
    AddHandler btnVSTEffect1Load.Click, AddressOf VST.VSTEffect1Load
    AddHandler btnVSTEffect1Remove.Click, AddressOf VST.VSTEffect1Remove
    ' The enable control is hooked on Click, so it reacts to user clicks, and setting its state
    ' from code does not run VSTEffect1Enable.
    AddHandler chkVSTEffect1Enable.Click, AddressOf VST.VSTEffect1Enable

    ' Slot 2 mirrors slot 1 with its own four methods rather than sharing code by slot number.
    AddHandler btnVSTEffect2Edit.Click, AddressOf VST.VSTEffect2Edit
    AddHandler btnVSTEffect2Load.Click, AddressOf VST.VSTEffect2Load
    AddHandler btnVSTEffect2Remove.Click, AddressOf VST.VSTEffect2Remove
    ' As with slot 1, only a Click runs the slot 2 enable handler.
    AddHandler chkVSTEffect2Enable.Click, AddressOf VST.VSTEffect2Enable

    ' Context Menus ...........................................................

    ' Channels List
    AddHandler ctxOpenSound.Click, AddressOf MainMenus.Menu_OpenSound
    ' The channel-list context items reuse the main-menu methods, so every method here has to work
    ' no matter which menu raised it.
    AddHandler ctxSoundPreview.Click, AddressOf MainMenus.Menu_SoundPreviewSearch

    AddHandler ctxCutChannel.Click, AddressOf MainMenus.Menu_CutChannel
    AddHandler ctxCopyChannel.Click, AddressOf MainMenus.Menu_CopyChannel
    AddHandler ctxPasteChannel.Click, AddressOf MainMenus.Menu_PasteChannel
    AddHandler ctxInsertChannel.Click, AddressOf MainMenus.Menu_InsertChannel
    AddHandler ctxResetChannel.Click, AddressOf MainMenus.Menu_ResetChannel
    AddHandler ctxMoveChannelsUp.Click, AddressOf MainMenus.Menu_MoveChannelsUp
    AddHandler ctxMoveChannelsDown.Click, AddressOf MainMenus.Menu_MoveChannelsDown
    AddHandler ctxSwapWithPreviousChannel.Click, AddressOf MainMenus.Menu_SwapWithPreviousChannel
    AddHandler ctxSwapWithNextChannel.Click, AddressOf MainMenus.Menu_SwapWithNextChannel

    ' ctxGridFont runs the same Menu_GridFont as the main menu's grid font item.
    AddHandler ctxGridFont.Click, AddressOf MainMenus.Menu_GridFont

    ' CueList
    AddHandler ctxCueList.Click, AddressOf MainMenus.Menu_CueList

    ' MidiMatrix
    AddHandler ctxMidiMatrix.Click, AddressOf MainMenus.Menu_MidiMatrix

    ' RangeEditor
    AddHandler ctxRangeEditor.Click, AddressOf MainMenus.Menu_RangeEditor

    ' Context menu: Setup Grid
    AddHandler ctxColumnSetup.Click, AddressOf MainMenus.SfGridContextMenu_ColumnSetup

    ' Fixed Columns
    AddHandler ctxFixedColumns1.Click, AddressOf MainMenus.Menu_FreezeColumns1
    ' The context fixed-column items reuse Menu_FreezeColumns1 to Menu_FreezeColumns5.
    AddHandler ctxFixedColumns2.Click, AddressOf MainMenus.Menu_FreezeColumns2
    AddHandler ctxFixedColumns3.Click, AddressOf MainMenus.Menu_FreezeColumns3
    AddHandler ctxFixedColumns4.Click, AddressOf MainMenus.Menu_FreezeColumns4
    AddHandler ctxFixedColumns5.Click, AddressOf MainMenus.Menu_FreezeColumns5

    ' GPIOs
    AddHandler ctxCutGPIOs.Click, AddressOf MainMenus.Menu_CutGPIOs
    ' The context GPIO items reuse the main-menu GPIO methods.
    AddHandler ctxCopyGPIOs.Click, AddressOf MainMenus.Menu_CopyGPIOs
    AddHandler ctxPasteGPIOs.Click, AddressOf MainMenus.Menu_PasteGPIOs
    AddHandler ctxResetGPIOs.Click, AddressOf MainMenus.Menu_ResetGPIOs
    AddHandler ctxMoveGPIOsUp.Click, AddressOf MainMenus.Menu_MoveGPIOsUp
    AddHandler ctxMoveGPIOsDown.Click, AddressOf MainMenus.Menu_MoveGPIOsDown

    ' Info
    AddHandler ctxCutInfo.Click, AddressOf MainMenus.Menu_CutInfo
    ' The context Info items reuse the main-menu Info methods.
    AddHandler ctxCopyInfo.Click, AddressOf MainMenus.Menu_CopyInfo
    AddHandler ctxPasteInfo.Click, AddressOf MainMenus.Menu_PasteInfo
    AddHandler ctxClearInfo.Click, AddressOf MainMenus.Menu_ClearInfo

    ' Font, Style, Color
    AddHandler ctxChangeColumnFont.Click, AddressOf MainMenus.Menu_ColumnFont
    ' Column font, hide column and per-column style reset exist only in the context menu, because
    ' they act on a single column of the grid.
    AddHandler ctxHideColumn.Click, AddressOf MainMenus.Menu_HideColumn
    AddHandler ctxResetColumnStyle.Click, AddressOf MainMenus.Menu_ResetColumnStyle

    ' Reset All Column Styles
    AddHandler ctxResetAllColumnStyles.Click, AddressOf MainMenus.Menu_ResetAllColumnStyles

    ' Soundlist
    AddHandler ctxSoundListAddSounds.Click, AddressOf MainMenus.Menu_SoundListAddSounds
    AddHandler ctxSoundListRemoveSounds.Click, AddressOf MainMenus.Menu_SoundListRemoveSounds
    AddHandler ctxSoundListRemoveAllSounds.Click, AddressOf MainMenus.Menu_SoundListRemoveAllSounds
    AddHandler ctxSoundlistRemoveSoundFromAllChannels.Click, AddressOf MainMenus.Menu_SoundListRemoveSoundFromAllChannels
    AddHandler ctxSoundlistRemoveSoundFromAllPresets.Click, AddressOf MainMenus.Menu_SoundListRemoveSoundFromAllPresets
    AddHandler ctxSoundListCutSound.Click, AddressOf MainMenus.Menu_SoundListCutSound
    AddHandler ctxSoundListCopySound.Click, AddressOf MainMenus.Menu_SoundListCopySound
    AddHandler ctxSoundListPasteSound.Click, AddressOf MainMenus.Menu_SoundListPasteSound
    AddHandler ctxSoundListReplaceSound.Click, AddressOf MainMenus.Menu_SoundListReplaceSound
    AddHandler ctxSoundListSearchSound.Click, AddressOf MainMenus.Menu_SoundListFindSound
    ' This is the context-only variant of the full-path toggle, distinct from the main-menu
    ' method.
    AddHandler ctxSoundListDisplayFullPath.Click, AddressOf MainMenus.Context_Menu_Soundlist_DisplayFullPath
    AddHandler ctxSoundlistShowInExplorer.Click, AddressOf MainMenus.Menu_Soundlist_Show_in_Explorer
    AddHandler ctxSoundlistFocusSounds.Click, AddressOf MainMenus.Menu_SoundListFocusSounds
    AddHandler ctxSoundListChangeFont.Click, AddressOf MainMenus.Menu_SoundListChangeFont
    AddHandler ctxShowSoundInfo.Click, AddressOf MainMenus.Menu_ShowSoundInfo
    AddHandler ctxSoundListMoveUp.Click, AddressOf MainMenus.Menu_SoundListMoveUp
    AddHandler ctxSoundListMoveDown.Click, AddressOf MainMenus.Menu_SoundListMoveDown
    ' This is the context-only variant of random playback, distinct from
    ' Menu_SoundlistRandomPlayback.
    AddHandler ctxSoundlistRandomPlayback.Click, AddressOf MainMenus.Context_Menu_Soundlist_RandomPlayback

    ' Audio Editor
    AddHandler ctxOpenSoundInInternalWaveEditor.Click, AddressOf MainMenus.Menu_OpenSoundInInternalAudioEditor
    ' The context menu's external-editor item also runs Menu_Editor_External.
    AddHandler ctxOpenSoundInExternalAudioEditor.Click, AddressOf MainMenus.Menu_Editor_External

    ' Soundlist Captions
    AddHandler ctxSoundlistInsertCaption.Click, AddressOf MainMenus.Menu_SoundlistInsertCaption
    ' Caption rename in the context menu shares the main-menu method.
    AddHandler ctxSoundlistRenameCaption.Click, AddressOf MainMenus.Menu_SoundlistRenameCaption

    ' PresetList
    AddHandler ctxPresetListRenamePreset.Click, AddressOf MainMenus.Menu_RenamePreset
    ' The preset-list context items map onto the same preset methods as the Presetlist main menu;
    ' there is no context item for next or previous preset.
    AddHandler ctxPresetListKeepChanges.Click, AddressOf MainMenus.Menu_KeepPresetChanges
    AddHandler ctxPresetListAddPreset.Click, AddressOf MainMenus.Menu_AddPreset
    AddHandler ctxPresetListRecallPreset.Click, AddressOf MainMenus.Menu_RecallPreset
    AddHandler ctxPresetListRemovePreset.Click, AddressOf MainMenus.Menu_RemovePreset
    AddHandler ctxPresetListRemoveAllPresets.Click, AddressOf MainMenus.Menu_RemoveAllPresets
    AddHandler ctxPresetListCutPreset.Click, AddressOf MainMenus.Menu_CutPreset
    AddHandler ctxPresetListPastePreset.Click, AddressOf MainMenus.Menu_PastePreset
    AddHandler ctxPresetListCopyPreset.Click, AddressOf MainMenus.Menu_CopyPreset
    AddHandler ctxPresetListResetPreset.Click, AddressOf MainMenus.Menu_ResetPreset
    ' The preset-list font change is shared with mnuPresetlistChangeFont.
    AddHandler ctxPresetListChangeFont.Click, AddressOf MainMenus.Menu_PresetlistChangeFont

    ' EQ Controls
    AddHandler ContextMenuEQHighFrequency1.Click, AddressOf MainMenus.Menu_EQHighFrequency1
    ' Each EQ band has three frequency choices and three bandwidth choices, each wired to its own
    ' method: four bands times six choices gives 24 handlers.
    AddHandler ContextMenuEQHighFrequency2.Click, AddressOf MainMenus.Menu_EQHighFrequency2
    AddHandler ContextMenuEQHighFrequency3.Click, AddressOf MainMenus.Menu_EQHighFrequency3

    ' The high band's three bandwidth choices follow its frequency choices, one method per choice.
    AddHandler ContextMenuEQHighBandwidth1.Click, AddressOf MainMenus.Menu_EQHighBandwidth1
    AddHandler ContextMenuEQHighBandwidth2.Click, AddressOf MainMenus.Menu_EQHighBandwidth2
    AddHandler ContextMenuEQHighBandwidth3.Click, AddressOf MainMenus.Menu_EQHighBandwidth3

    ' The high-mid band repeats the same three-plus-three layout.
    AddHandler ContextMenuEQHiMidFrequency1.Click, AddressOf MainMenus.Menu_EQHiMidFrequency1
    AddHandler ContextMenuEQHiMidFrequency2.Click, AddressOf MainMenus.Menu_EQHiMidFrequency2
    AddHandler ContextMenuEQHiMidFrequency3.Click, AddressOf MainMenus.Menu_EQHiMidFrequency3

    AddHandler ContextMenuEQHiMidBandwidth1.Click, AddressOf MainMenus.Menu_EQHiMidBandwidth1
    AddHandler ContextMenuEQHiMidBandwidth2.Click, AddressOf MainMenus.Menu_EQHiMidBandwidth2
    AddHandler ContextMenuEQHiMidBandwidth3.Click, AddressOf MainMenus.Menu_EQHiMidBandwidth3

    ' The low-mid band repeats the layout.
    AddHandler ContextMenuEQLoMidFrequency1.Click, AddressOf MainMenus.Menu_EQLoMidFrequency1
    AddHandler ContextMenuEQLoMidFrequency2.Click, AddressOf MainMenus.Menu_EQLoMidFrequency2
    AddHandler ContextMenuEQLoMidFrequency3.Click, AddressOf MainMenus.Menu_EQLoMidFrequency3

    AddHandler ContextMenuEQLoMidBandwidth1.Click, AddressOf MainMenus.Menu_EQLoMidBandwidth1
    AddHandler ContextMenuEQLoMidBandwidth2.Click, AddressOf MainMenus.Menu_EQLoMidBandwidth2
    AddHandler ContextMenuEQLoMidBandwidth3.Click, AddressOf MainMenus.Menu_EQLoMidBandwidth3

    ' The low band completes the set.
    AddHandler ContextMenuEQLowFrequency1.Click, AddressOf MainMenus.Menu_EQLowFrequency1
    AddHandler ContextMenuEQLowFrequency2.Click, AddressOf MainMenus.Menu_EQLowFrequency2
    AddHandler ContextMenuEQLowFrequency3.Click, AddressOf MainMenus.Menu_EQLowFrequency3

    AddHandler ContextMenuEQLowBandwidth1.Click, AddressOf MainMenus.Menu_EQLowBandwidth1
    AddHandler ContextMenuEQLowBandwidth2.Click, AddressOf MainMenus.Menu_EQLowBandwidth2
    ' This is the last subscription; nothing after it runs in Add_Handlers.
    AddHandler ContextMenuEQLowBandwidth3.Click, AddressOf MainMenus.Menu_EQLowBandwidth3
  End Sub

#End Region ' Event Handlers ---------------------------------------------------

End Class
