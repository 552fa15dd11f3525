Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.splSoundlist = New System.Windows.Forms.SplitContainer()
        Me.lstSounds = New System.Windows.Forms.ListBox()
        Me.ContextMenuSoundlist = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxSoundListAddSounds = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSoundListRemoveSounds = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSoundlistRemoveSoundFromAllChannels = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSoundlistRemoveSoundFromAllPresets = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSoundListRemoveAllSounds = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxSoundListCutSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSoundListCopySound = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSoundListPasteSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator46 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxSoundListMoveUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSoundListMoveDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxSoundListReplaceSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSoundListSearchSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator51 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxOpenSoundInInternalWaveEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxOpenSoundInExternalAudioEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxSoundlistInsertCaption = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSoundlistRenameCaption = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator49 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxSoundlistRandomPlayback = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxSoundListDisplayFullPath = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSoundlistShowInExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSoundlistFocusSounds = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxShowSoundInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxSoundListChangeFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.lvwSoundInfo = New System.Windows.Forms.ListView()
        Me.colTag = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colInfo = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewPlaylist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenPlaylist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSavePlaylist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSavePlaylistAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClosePlaylist = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRecentPlaylists = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecentPlaylist1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecentPlaylist2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecentPlaylist3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecentPlaylist4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecentPlaylist5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPreferences = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuQuit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNextPreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPreviousPreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuKeepPresetChanges = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecallPreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResetPreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAddPreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemovePreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveAllPresets = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCutPreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyPreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPastePreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRenamePreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPresetlistChangeFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAudioChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSoundPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCutChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPasteChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResetChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSwapWithPreviousChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSwapWithNextChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveChannelsUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveChannelsDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCutGPIOs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyGPIOs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPasteGPIOs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResetGPIOs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveGPIOsUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMoveGPIOsDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator54 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCutInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPasteInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCueList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMidiMatrix = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRangeEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSoundList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSoundListAddSounds = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSoundListRemoveSounds = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSoundlistRemoveSoundFromAllChannels = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSoundlistRemoveSoundFromAllPresets = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSoundListRemoveAllSounds = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSoundListCutSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSoundListCopySound = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSoundListPasteSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator47 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSoundListMoveUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSoundListMoveDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSoundListReplaceSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSoundListSearchSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator57 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOpenSoundInInternalWaveEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenSoundInExternalAudioEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator48 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSoundlistInsertCaption = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSoundlistRenameCaption = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSoundlistRandomPlayback = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChannelSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSoundListDisplayFullPath = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSoundlistShowInExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSoundlistFocusSounds = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowSoundInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSoundListChangeFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAudioGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenGridLayout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveGridLayout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveTracksheet = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintTracksheet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGlobalFontSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGridFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGridFontColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRowColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlternatingRowColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGridBorderColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuColumnHeaderFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuColumnHeaderFontColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuColumnHeaderBackColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRowHeaderFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRowHeaderFontColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRowHeaderBackColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRowHighlightColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChannelSelectionColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGridBackgroundColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGlobalStyleReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuColumnsSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFixedColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFixedColumns1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFixedColumns2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFixedColumns3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFixedColumns4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFixedColumns5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRowHeightPlus = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRowHeightMinus = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLogging = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenLogfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveLogfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEnableLogging = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLogInsertRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLogDeleteRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLogClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrintLogReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresetChannelControl = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTouchscreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSizeTemplates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu800x640 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu1024x768 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu1280x800 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu1280x1024 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu1680x1050 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu1920x1200 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSystemMessages = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVSTInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAudioEditorInternal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAudioEditorExternal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCDRipping = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuArchiving = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBackup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRestore = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuReleaseNotes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator52 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAboutTeatro = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresetChannelButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabRight = New System.Windows.Forms.TabControl()
        Me.TabGlobal = New System.Windows.Forms.TabPage()
        Me.grpLogo = New System.Windows.Forms.GroupBox()
        Me.lblBribeRix = New System.Windows.Forms.Label()
        Me.lblAudioPlaybackSystem = New System.Windows.Forms.Label()
        Me.lblTeatro = New System.Windows.Forms.Label()
        Me.grpPlaylist = New System.Windows.Forms.GroupBox()
        Me.lblPlaylist = New System.Windows.Forms.Label()
        Me.grpPresets = New System.Windows.Forms.GroupBox()
        Me.lstPresets = New System.Windows.Forms.ListBox()
        Me.ContextMenuPresetlist = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxPresetListKeepChanges = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxPresetListRecallPreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxPresetListResetPreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxPresetListAddPreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxPresetListRemovePreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxPresetListRemoveAllPresets = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxPresetListCutPreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxPresetListCopyPreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxPresetListPastePreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxPresetListRenamePreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxPresetListChangeFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabSoundlist = New System.Windows.Forms.TabPage()
        Me.grpSoundlist = New System.Windows.Forms.GroupBox()
        Me.hscSoundlistChannelNumber = New System.Windows.Forms.HScrollBar()
        Me.TabAudioMixer = New System.Windows.Forms.TabPage()
        Me.grpOptions = New System.Windows.Forms.GroupBox()
        Me.lblOutputChannels = New System.Windows.Forms.Label()
        Me.lstOutputChannel = New System.Windows.Forms.ListBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.pboxPan = New System.Windows.Forms.PictureBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.pboxVarispeed = New System.Windows.Forms.PictureBox()
        Me.grpVolumeFader = New System.Windows.Forms.GroupBox()
        Me.btnRMSScale = New System.Windows.Forms.Button()
        Me.pnlVUPanel = New System.Windows.Forms.Panel()
        Me.lblVURight = New System.Windows.Forms.Label()
        Me.lblVULeft = New System.Windows.Forms.Label()
        Me.lblLDBR = New System.Windows.Forms.Label()
        Me.lblScale = New System.Windows.Forms.Label()
        Me.pboxFaderKnob = New System.Windows.Forms.PictureBox()
        Me.lblOptionsLevel = New System.Windows.Forms.Label()
        Me.pboxFaderTrack = New System.Windows.Forms.PictureBox()
        Me.chkVSTEffect2Enable = New System.Windows.Forms.CheckBox()
        Me.chkVSTEffect1Enable = New System.Windows.Forms.CheckBox()
        Me.lblVSTEffect2Name = New System.Windows.Forms.Label()
        Me.lblVSTEffect1Name = New System.Windows.Forms.Label()
        Me.lblVSTEffect2 = New System.Windows.Forms.Label()
        Me.lblVSTEffect1 = New System.Windows.Forms.Label()
        Me.hscOptionsChannelNumber = New System.Windows.Forms.HScrollBar()
        Me.grpOptionsEQ = New System.Windows.Forms.GroupBox()
        Me.lblEQLowMid = New System.Windows.Forms.Label()
        Me.chkEQEnable = New System.Windows.Forms.CheckBox()
        Me.lblEQHigh = New System.Windows.Forms.Label()
        Me.lblEQHighMid = New System.Windows.Forms.Label()
        Me.lblEQLow = New System.Windows.Forms.Label()
        Me.pboxEQLoMidGain = New System.Windows.Forms.PictureBox()
        Me.ContextMenuEQLoMid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuEQLoMidFrequency = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQLoMidFrequency1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQLoMidFrequency2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQLoMidFrequency3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuEQLoMidBandwidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQLoMidBandwidth1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQLoMidBandwidth2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQLoMidBandwidth3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.pboxEQLowGain = New System.Windows.Forms.PictureBox()
        Me.ContextMenuEQLow = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuEQLowFrequency = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQLowFrequency1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQLowFrequency2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQLowFrequency3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuEQLowBandwidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQLowBandwidth1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQLowBandwidth2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQLowBandwidth3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.pboxEQHiMidGain = New System.Windows.Forms.PictureBox()
        Me.ContextMenuEQHiMid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuEQHiMidFrequency = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQHiMidFrequency1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQHiMidFrequency2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQHiMidFrequency3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuEQHiMidBandwidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQHiMidBandwidth1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQHiMidBandwidth2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQHiMidBandwidth3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.pboxEQHighGain = New System.Windows.Forms.PictureBox()
        Me.ContextMenuEQHigh = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuEQHighFrequency = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQHighFrequency1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQHighFrequency2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQHighFrequency3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuEQHighBandwidth = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQHighBandwidth1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQHighBandwidth2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuEQHighBandwidth3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnVSTEffect2Remove = New System.Windows.Forms.Button()
        Me.btnVSTEffect1Remove = New System.Windows.Forms.Button()
        Me.btnVSTEffect2Edit = New System.Windows.Forms.Button()
        Me.btnVSTEffect1Edit = New System.Windows.Forms.Button()
        Me.btnVSTEffect2Load = New System.Windows.Forms.Button()
        Me.btnVSTEffect1Load = New System.Windows.Forms.Button()
        Me.ContextMenuChannelGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxOpenSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSoundPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator55 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxChannelOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxCutChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxCopyChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxInsertChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxPasteChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxResetChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSwapWithPreviousChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxSwapWithNextChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMoveChannelsUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMoveChannelsDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator53 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxGPIOOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxCutGPIOs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxCopyGPIOs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxPasteGPIOs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxResetGPIOs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMoveGPIOsUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMoveGPIOsDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxInfoOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxCutInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxCopyInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxPasteInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxClearInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator56 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxGridOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxGridFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxColumnSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFixedColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFixedColumns1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFixedColumns2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFixedColumns3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFixedColumns4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxFixedColumns5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator63 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxCueList = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMidiMatrix = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxRangeEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.PositionTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ColorTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MainToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.stbTime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stbStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stbRandomPlay = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stbMTC = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ContextMenuColumnStyle = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctxChangeColumnFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxChangeColumnFontColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxChangeColumnBackColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxChangeColumnBorderColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxHideColumn = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxResetColumnStyle = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.ctxResetAllColumnStyles = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabT3Interface = New System.Windows.Forms.TabPage()
        Me.pnl_T3_Channel_Template = New System.Windows.Forms.Panel()
        Me.chk_T3_Range_Template = New System.Windows.Forms.CheckBox()
        Me.trb_T3_PositionSlider_Template = New System.Windows.Forms.TrackBar()
        Me.lbl_T3_LevelIndicator_Template = New System.Windows.Forms.Label()
        Me.lbl_T3_Channelnumber_Template = New System.Windows.Forms.Label()
        Me.grp_T3_Groups_Template = New System.Windows.Forms.GroupBox()
        Me.upd_T3_StopGroup_Template = New System.Windows.Forms.DomainUpDown()
        Me.upd_T3_PlayGroup_Template = New System.Windows.Forms.DomainUpDown()
        Me.lbl_T3_StopLabel_Template = New System.Windows.Forms.Label()
        Me.lbl_T3_PlayLabel_Template = New System.Windows.Forms.Label()
        Me.chk_T3_Cue_Template = New System.Windows.Forms.CheckBox()
        Me.chk_T3_Autostart_Template = New System.Windows.Forms.CheckBox()
        Me.btn_T3_LoadSound_Template = New System.Windows.Forms.Button()
        Me.lst_T3_Soundlist_Template = New System.Windows.Forms.ListBox()
        Me.txt_T3_Info_Template = New System.Windows.Forms.TextBox()
        Me.lbl_T3_PositionLabel_Template = New System.Windows.Forms.Label()
        Me.lbl_T3_LengthLabel_Template = New System.Windows.Forms.Label()
        Me.chk_T3_Restart_Template = New System.Windows.Forms.CheckBox()
        Me.lbl_T3_Length_Template = New System.Windows.Forms.Label()
        Me.lbl_T3_Position_Template = New System.Windows.Forms.Label()
        Me.chk_T3_Pause_Template = New System.Windows.Forms.CheckBox()
        Me.chk_T3_Jump_Template = New System.Windows.Forms.CheckBox()
        Me.chk_T3_Loop_Template = New System.Windows.Forms.CheckBox()
        Me.lbl_T3_LevelIndicatorLabel_Template = New System.Windows.Forms.Label()
        Me.chk_T3_Hold_Template = New System.Windows.Forms.CheckBox()
        Me.btn_T3_Play_Template = New System.Windows.Forms.Button()
        Me.rbtn_Channels_57to64 = New System.Windows.Forms.RadioButton()
        Me.rbtn_Channels_49to56 = New System.Windows.Forms.RadioButton()
        Me.rbtn_Channels_41to48 = New System.Windows.Forms.RadioButton()
        Me.rbtn_Channels_33to40 = New System.Windows.Forms.RadioButton()
        Me.rbtn_Channels_25to32 = New System.Windows.Forms.RadioButton()
        Me.rbtn_Channels_17to24 = New System.Windows.Forms.RadioButton()
        Me.rbtn_Channels_9to16 = New System.Windows.Forms.RadioButton()
        Me.rbtn_Channels_1to8 = New System.Windows.Forms.RadioButton()
        Me.ThisIsNeededForTheScrollBarsToAppear = New System.Windows.Forms.PictureBox()
        Me.TabGrid = New System.Windows.Forms.TabPage()
        Me.SfGrid = New Syncfusion.Windows.Forms.Grid.GridControl()
        Me.tabLeft = New System.Windows.Forms.TabControl()
        Me.TabLogging = New System.Windows.Forms.TabPage()
        Me.SfGridLogging = New Syncfusion.Windows.Forms.Grid.GridControl()
        Me.SfTrackBar_GridRowHeight = New Syncfusion.Windows.Forms.Tools.TrackBarEx(24, 200)
        Me.lblRowHeight = New System.Windows.Forms.Label()
        Me.SpoolTimer = New System.Windows.Forms.Timer(Me.components)
        Me.XKeysReader = New System.Windows.Forms.Timer(Me.components)
        Me.COMPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.GPITimer = New System.Windows.Forms.Timer(Me.components)
        Me.MIDITimer = New System.Windows.Forms.Timer(Me.components)
        Me.XKeysTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Com1Timer = New System.Windows.Forms.Timer(Me.components)
        Me.KeyRepeatTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MousePosTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MIDIStopTimer = New System.Windows.Forms.Timer(Me.components)
        Me.COMPort2 = New System.IO.Ports.SerialPort(Me.components)
        Me.Com2Timer = New System.Windows.Forms.Timer(Me.components)
        Me.GPOTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SoundListTimer = New System.Windows.Forms.Timer(Me.components)
        Me.T3_SoundListTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SoundStopTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SfGridContextMenu_Headline = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator58 = New System.Windows.Forms.ToolStripSeparator()
        Me.SfGridContextMenu_OpenSound = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_SoundPreviewSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator59 = New System.Windows.Forms.ToolStripSeparator()
        Me.SfGridContextMenu_ChannelOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_CutChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_CopyChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_InsertChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_PasteChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_ResetChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_MoveUpChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_MoveDownChannel = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_GPIOOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_CutGPIO = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_CopyGPIO = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_PasteGPIO = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_ResetGPIO = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_MoveUpGPIO = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_MoveDownGPIO = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_InfoOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_CutInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_CopyInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_PasteInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_ClearInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_GridOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_ChangeFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_ColumnSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_VerticalSlider = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_PixelScrolling = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_StatusHint = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_FC_Menu = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_FrozenColumns = New Syncfusion.Windows.Forms.Tools.ToolStripComboBoxEx()
        Me.ToolStripSeparator60 = New System.Windows.Forms.ToolStripSeparator()
        Me.SfGridContextMenu_CueList = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_MIDIMatrix = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridContextMenu_RangeEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridColumnContextMenu_Headline = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator61 = New System.Windows.Forms.ToolStripSeparator()
        Me.SfGridColumnContextMenu_Font = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridColumnContextMenu_FontColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridColumnContextMenu_BackColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator62 = New System.Windows.Forms.ToolStripSeparator()
        Me.SfGridColumnContextMenu_HideColumn = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridColumnContextMenu_ResetColumnStyle = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGridColumnContextMenu_ResetAllColumnStyles = New System.Windows.Forms.ToolStripMenuItem()
        Me.SfGrid_HostedSoundlistTimer = New System.Windows.Forms.Timer(Me.components)
        Me.VisualStyler1 = New SkinSoft.VisualStyler.VisualStyler(Me.components)
        CType(Me.splSoundlist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splSoundlist.Panel1.SuspendLayout()
        Me.splSoundlist.Panel2.SuspendLayout()
        Me.splSoundlist.SuspendLayout()
        Me.ContextMenuSoundlist.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.tabRight.SuspendLayout()
        Me.TabGlobal.SuspendLayout()
        Me.grpLogo.SuspendLayout()
        Me.grpPlaylist.SuspendLayout()
        Me.grpPresets.SuspendLayout()
        Me.ContextMenuPresetlist.SuspendLayout()
        Me.TabSoundlist.SuspendLayout()
        Me.grpSoundlist.SuspendLayout()
        Me.TabAudioMixer.SuspendLayout()
        Me.grpOptions.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.pboxPan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pboxVarispeed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpVolumeFader.SuspendLayout()
        Me.pnlVUPanel.SuspendLayout()
        CType(Me.pboxFaderKnob, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxFaderTrack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOptionsEQ.SuspendLayout()
        CType(Me.pboxEQLoMidGain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuEQLoMid.SuspendLayout()
        CType(Me.pboxEQLowGain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuEQLow.SuspendLayout()
        CType(Me.pboxEQHiMidGain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuEQHiMid.SuspendLayout()
        CType(Me.pboxEQHighGain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuEQHigh.SuspendLayout()
        Me.ContextMenuChannelGrid.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuColumnStyle.SuspendLayout()
        Me.TabT3Interface.SuspendLayout()
        Me.pnl_T3_Channel_Template.SuspendLayout()
        CType(Me.trb_T3_PositionSlider_Template, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_T3_Groups_Template.SuspendLayout()
        CType(Me.ThisIsNeededForTheScrollBarsToAppear, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabGrid.SuspendLayout()
        CType(Me.SfGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabLeft.SuspendLayout()
        Me.TabLogging.SuspendLayout()
        CType(Me.SfGridLogging, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VisualStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'splSoundlist
        '
        resources.ApplyResources(Me.splSoundlist, "splSoundlist")
        Me.splSoundlist.Name = "splSoundlist"
        '
        'splSoundlist.Panel1
        '
        Me.splSoundlist.Panel1.Controls.Add(Me.lstSounds)
        '
        'splSoundlist.Panel2
        '
        Me.splSoundlist.Panel2.Controls.Add(Me.lvwSoundInfo)
        '
        'lstSounds
        '
        Me.lstSounds.AllowDrop = True
        Me.lstSounds.BackColor = System.Drawing.Color.GhostWhite
        Me.lstSounds.ContextMenuStrip = Me.ContextMenuSoundlist
        Me.lstSounds.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.lstSounds, "lstSounds")
        Me.lstSounds.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstSounds.Name = "lstSounds"
        Me.lstSounds.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.MainToolTip.SetToolTip(Me.lstSounds, resources.GetString("lstSounds.ToolTip"))
        '
        'ContextMenuSoundlist
        '
        Me.ContextMenuSoundlist.BackColor = System.Drawing.Color.GhostWhite
        Me.ContextMenuSoundlist.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxSoundListAddSounds, Me.ctxSoundListRemoveSounds, Me.ctxSoundlistRemoveSoundFromAllChannels, Me.ctxSoundlistRemoveSoundFromAllPresets, Me.ctxSoundListRemoveAllSounds, Me.ToolStripSeparator1, Me.ctxSoundListCutSound, Me.ctxSoundListCopySound, Me.ctxSoundListPasteSound, Me.ToolStripSeparator46, Me.ctxSoundListMoveUp, Me.ctxSoundListMoveDown, Me.ToolStripSeparator2, Me.ctxSoundListReplaceSound, Me.ctxSoundListSearchSound, Me.ToolStripSeparator51, Me.ctxOpenSoundInInternalWaveEditor, Me.ctxOpenSoundInExternalAudioEditor, Me.ToolStripSeparator18, Me.ctxSoundlistInsertCaption, Me.ctxSoundlistRenameCaption, Me.ToolStripSeparator49, Me.ctxSoundlistRandomPlayback, Me.ToolStripSeparator3, Me.ctxSoundListDisplayFullPath, Me.ctxSoundlistShowInExplorer, Me.ctxSoundlistFocusSounds, Me.ToolStripSeparator38, Me.ctxShowSoundInfo, Me.ToolStripSeparator29, Me.ctxSoundListChangeFont})
        Me.ContextMenuSoundlist.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ContextMenuSoundlist.Name = "ContextMenuSoundlist"
        Me.ContextMenuSoundlist.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        resources.ApplyResources(Me.ContextMenuSoundlist, "ContextMenuSoundlist")
        '
        'ctxSoundListAddSounds
        '
        Me.ctxSoundListAddSounds.Name = "ctxSoundListAddSounds"
        resources.ApplyResources(Me.ctxSoundListAddSounds, "ctxSoundListAddSounds")
        '
        'ctxSoundListRemoveSounds
        '
        Me.ctxSoundListRemoveSounds.Name = "ctxSoundListRemoveSounds"
        resources.ApplyResources(Me.ctxSoundListRemoveSounds, "ctxSoundListRemoveSounds")
        '
        'ctxSoundlistRemoveSoundFromAllChannels
        '
        Me.ctxSoundlistRemoveSoundFromAllChannels.Name = "ctxSoundlistRemoveSoundFromAllChannels"
        resources.ApplyResources(Me.ctxSoundlistRemoveSoundFromAllChannels, "ctxSoundlistRemoveSoundFromAllChannels")
        '
        'ctxSoundlistRemoveSoundFromAllPresets
        '
        Me.ctxSoundlistRemoveSoundFromAllPresets.Name = "ctxSoundlistRemoveSoundFromAllPresets"
        resources.ApplyResources(Me.ctxSoundlistRemoveSoundFromAllPresets, "ctxSoundlistRemoveSoundFromAllPresets")
        '
        'ctxSoundListRemoveAllSounds
        '
        Me.ctxSoundListRemoveAllSounds.Name = "ctxSoundListRemoveAllSounds"
        resources.ApplyResources(Me.ctxSoundListRemoveAllSounds, "ctxSoundListRemoveAllSounds")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ctxSoundListCutSound
        '
        Me.ctxSoundListCutSound.Name = "ctxSoundListCutSound"
        resources.ApplyResources(Me.ctxSoundListCutSound, "ctxSoundListCutSound")
        '
        'ctxSoundListCopySound
        '
        Me.ctxSoundListCopySound.Name = "ctxSoundListCopySound"
        resources.ApplyResources(Me.ctxSoundListCopySound, "ctxSoundListCopySound")
        '
        'ctxSoundListPasteSound
        '
        Me.ctxSoundListPasteSound.Name = "ctxSoundListPasteSound"
        resources.ApplyResources(Me.ctxSoundListPasteSound, "ctxSoundListPasteSound")
        '
        'ToolStripSeparator46
        '
        Me.ToolStripSeparator46.Name = "ToolStripSeparator46"
        resources.ApplyResources(Me.ToolStripSeparator46, "ToolStripSeparator46")
        '
        'ctxSoundListMoveUp
        '
        Me.ctxSoundListMoveUp.Name = "ctxSoundListMoveUp"
        resources.ApplyResources(Me.ctxSoundListMoveUp, "ctxSoundListMoveUp")
        '
        'ctxSoundListMoveDown
        '
        Me.ctxSoundListMoveDown.Name = "ctxSoundListMoveDown"
        resources.ApplyResources(Me.ctxSoundListMoveDown, "ctxSoundListMoveDown")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'ctxSoundListReplaceSound
        '
        Me.ctxSoundListReplaceSound.Name = "ctxSoundListReplaceSound"
        resources.ApplyResources(Me.ctxSoundListReplaceSound, "ctxSoundListReplaceSound")
        '
        'ctxSoundListSearchSound
        '
        Me.ctxSoundListSearchSound.Name = "ctxSoundListSearchSound"
        resources.ApplyResources(Me.ctxSoundListSearchSound, "ctxSoundListSearchSound")
        '
        'ToolStripSeparator51
        '
        Me.ToolStripSeparator51.Name = "ToolStripSeparator51"
        resources.ApplyResources(Me.ToolStripSeparator51, "ToolStripSeparator51")
        '
        'ctxOpenSoundInInternalWaveEditor
        '
        Me.ctxOpenSoundInInternalWaveEditor.Name = "ctxOpenSoundInInternalWaveEditor"
        resources.ApplyResources(Me.ctxOpenSoundInInternalWaveEditor, "ctxOpenSoundInInternalWaveEditor")
        '
        'ctxOpenSoundInExternalAudioEditor
        '
        Me.ctxOpenSoundInExternalAudioEditor.Name = "ctxOpenSoundInExternalAudioEditor"
        resources.ApplyResources(Me.ctxOpenSoundInExternalAudioEditor, "ctxOpenSoundInExternalAudioEditor")
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        resources.ApplyResources(Me.ToolStripSeparator18, "ToolStripSeparator18")
        '
        'ctxSoundlistInsertCaption
        '
        Me.ctxSoundlistInsertCaption.Name = "ctxSoundlistInsertCaption"
        resources.ApplyResources(Me.ctxSoundlistInsertCaption, "ctxSoundlistInsertCaption")
        '
        'ctxSoundlistRenameCaption
        '
        Me.ctxSoundlistRenameCaption.Name = "ctxSoundlistRenameCaption"
        resources.ApplyResources(Me.ctxSoundlistRenameCaption, "ctxSoundlistRenameCaption")
        '
        'ToolStripSeparator49
        '
        Me.ToolStripSeparator49.Name = "ToolStripSeparator49"
        resources.ApplyResources(Me.ToolStripSeparator49, "ToolStripSeparator49")
        '
        'ctxSoundlistRandomPlayback
        '
        Me.ctxSoundlistRandomPlayback.CheckOnClick = True
        Me.ctxSoundlistRandomPlayback.Name = "ctxSoundlistRandomPlayback"
        resources.ApplyResources(Me.ctxSoundlistRandomPlayback, "ctxSoundlistRandomPlayback")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'ctxSoundListDisplayFullPath
        '
        Me.ctxSoundListDisplayFullPath.CheckOnClick = True
        Me.ctxSoundListDisplayFullPath.Name = "ctxSoundListDisplayFullPath"
        resources.ApplyResources(Me.ctxSoundListDisplayFullPath, "ctxSoundListDisplayFullPath")
        '
        'ctxSoundlistShowInExplorer
        '
        Me.ctxSoundlistShowInExplorer.Name = "ctxSoundlistShowInExplorer"
        resources.ApplyResources(Me.ctxSoundlistShowInExplorer, "ctxSoundlistShowInExplorer")
        '
        'ctxSoundlistFocusSounds
        '
        Me.ctxSoundlistFocusSounds.Name = "ctxSoundlistFocusSounds"
        resources.ApplyResources(Me.ctxSoundlistFocusSounds, "ctxSoundlistFocusSounds")
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        resources.ApplyResources(Me.ToolStripSeparator38, "ToolStripSeparator38")
        '
        'ctxShowSoundInfo
        '
        Me.ctxShowSoundInfo.Checked = True
        Me.ctxShowSoundInfo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ctxShowSoundInfo.Name = "ctxShowSoundInfo"
        resources.ApplyResources(Me.ctxShowSoundInfo, "ctxShowSoundInfo")
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        resources.ApplyResources(Me.ToolStripSeparator29, "ToolStripSeparator29")
        '
        'ctxSoundListChangeFont
        '
        Me.ctxSoundListChangeFont.Name = "ctxSoundListChangeFont"
        resources.ApplyResources(Me.ctxSoundListChangeFont, "ctxSoundListChangeFont")
        '
        'lvwSoundInfo
        '
        Me.lvwSoundInfo.BackColor = System.Drawing.Color.GhostWhite
        Me.lvwSoundInfo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTag, Me.colInfo})
        resources.ApplyResources(Me.lvwSoundInfo, "lvwSoundInfo")
        Me.lvwSoundInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lvwSoundInfo.FullRowSelect = True
        Me.lvwSoundInfo.GridLines = True
        Me.lvwSoundInfo.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwSoundInfo.HideSelection = False
        Me.lvwSoundInfo.MultiSelect = False
        Me.lvwSoundInfo.Name = "lvwSoundInfo"
        Me.lvwSoundInfo.ShowGroups = False
        Me.lvwSoundInfo.ShowItemToolTips = True
        Me.MainToolTip.SetToolTip(Me.lvwSoundInfo, resources.GetString("lvwSoundInfo.ToolTip"))
        Me.lvwSoundInfo.UseCompatibleStateImageBehavior = False
        Me.lvwSoundInfo.View = System.Windows.Forms.View.Details
        '
        'colTag
        '
        resources.ApplyResources(Me.colTag, "colTag")
        '
        'colInfo
        '
        resources.ApplyResources(Me.colInfo, "colInfo")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(216, Byte), Integer))
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuPreset, Me.mnuAudioChannel, Me.mnuSoundList, Me.mnuAudioGrid, Me.mnuLogging, Me.mnuView, Me.mnuTools, Me.mnuHelp, Me.mnuPresetChannelButton})
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        '
        'mnuFile
        '
        Me.mnuFile.BackColor = System.Drawing.SystemColors.Control
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewPlaylist, Me.mnuOpenPlaylist, Me.mnuSavePlaylist, Me.mnuSavePlaylistAs, Me.mnuClosePlaylist, Me.ToolStripSeparator37, Me.mnuRecentPlaylists, Me.ToolStripSeparator12, Me.mnuPreferences, Me.ToolStripSeparator13, Me.mnuQuit})
        Me.mnuFile.Name = "mnuFile"
        resources.ApplyResources(Me.mnuFile, "mnuFile")
        '
        'mnuNewPlaylist
        '
        resources.ApplyResources(Me.mnuNewPlaylist, "mnuNewPlaylist")
        Me.mnuNewPlaylist.Name = "mnuNewPlaylist"
        '
        'mnuOpenPlaylist
        '
        Me.mnuOpenPlaylist.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.mnuOpenPlaylist, "mnuOpenPlaylist")
        Me.mnuOpenPlaylist.Name = "mnuOpenPlaylist"
        '
        'mnuSavePlaylist
        '
        resources.ApplyResources(Me.mnuSavePlaylist, "mnuSavePlaylist")
        Me.mnuSavePlaylist.Name = "mnuSavePlaylist"
        '
        'mnuSavePlaylistAs
        '
        Me.mnuSavePlaylistAs.Name = "mnuSavePlaylistAs"
        resources.ApplyResources(Me.mnuSavePlaylistAs, "mnuSavePlaylistAs")
        '
        'mnuClosePlaylist
        '
        Me.mnuClosePlaylist.Name = "mnuClosePlaylist"
        resources.ApplyResources(Me.mnuClosePlaylist, "mnuClosePlaylist")
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        resources.ApplyResources(Me.ToolStripSeparator37, "ToolStripSeparator37")
        '
        'mnuRecentPlaylists
        '
        Me.mnuRecentPlaylists.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRecentPlaylist1, Me.mnuRecentPlaylist2, Me.mnuRecentPlaylist3, Me.mnuRecentPlaylist4, Me.mnuRecentPlaylist5})
        Me.mnuRecentPlaylists.Name = "mnuRecentPlaylists"
        resources.ApplyResources(Me.mnuRecentPlaylists, "mnuRecentPlaylists")
        '
        'mnuRecentPlaylist1
        '
        Me.mnuRecentPlaylist1.Name = "mnuRecentPlaylist1"
        resources.ApplyResources(Me.mnuRecentPlaylist1, "mnuRecentPlaylist1")
        '
        'mnuRecentPlaylist2
        '
        Me.mnuRecentPlaylist2.Name = "mnuRecentPlaylist2"
        resources.ApplyResources(Me.mnuRecentPlaylist2, "mnuRecentPlaylist2")
        '
        'mnuRecentPlaylist3
        '
        Me.mnuRecentPlaylist3.BackColor = System.Drawing.SystemColors.Control
        Me.mnuRecentPlaylist3.Name = "mnuRecentPlaylist3"
        resources.ApplyResources(Me.mnuRecentPlaylist3, "mnuRecentPlaylist3")
        '
        'mnuRecentPlaylist4
        '
        Me.mnuRecentPlaylist4.Name = "mnuRecentPlaylist4"
        resources.ApplyResources(Me.mnuRecentPlaylist4, "mnuRecentPlaylist4")
        '
        'mnuRecentPlaylist5
        '
        Me.mnuRecentPlaylist5.Name = "mnuRecentPlaylist5"
        resources.ApplyResources(Me.mnuRecentPlaylist5, "mnuRecentPlaylist5")
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        resources.ApplyResources(Me.ToolStripSeparator12, "ToolStripSeparator12")
        '
        'mnuPreferences
        '
        Me.mnuPreferences.Name = "mnuPreferences"
        resources.ApplyResources(Me.mnuPreferences, "mnuPreferences")
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        resources.ApplyResources(Me.ToolStripSeparator13, "ToolStripSeparator13")
        '
        'mnuQuit
        '
        Me.mnuQuit.Name = "mnuQuit"
        resources.ApplyResources(Me.mnuQuit, "mnuQuit")
        '
        'mnuPreset
        '
        Me.mnuPreset.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNextPreset, Me.mnuPreviousPreset, Me.ToolStripSeparator8, Me.mnuKeepPresetChanges, Me.mnuRecallPreset, Me.mnuResetPreset, Me.ToolStripSeparator20, Me.mnuAddPreset, Me.mnuRemovePreset, Me.mnuRemoveAllPresets, Me.ToolStripSeparator4, Me.mnuCutPreset, Me.mnuCopyPreset, Me.mnuPastePreset, Me.mnuRenamePreset, Me.ToolStripSeparator14, Me.mnuPresetlistChangeFont})
        Me.mnuPreset.Name = "mnuPreset"
        resources.ApplyResources(Me.mnuPreset, "mnuPreset")
        '
        'mnuNextPreset
        '
        Me.mnuNextPreset.Name = "mnuNextPreset"
        resources.ApplyResources(Me.mnuNextPreset, "mnuNextPreset")
        '
        'mnuPreviousPreset
        '
        Me.mnuPreviousPreset.Name = "mnuPreviousPreset"
        resources.ApplyResources(Me.mnuPreviousPreset, "mnuPreviousPreset")
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'mnuKeepPresetChanges
        '
        Me.mnuKeepPresetChanges.Name = "mnuKeepPresetChanges"
        resources.ApplyResources(Me.mnuKeepPresetChanges, "mnuKeepPresetChanges")
        '
        'mnuRecallPreset
        '
        Me.mnuRecallPreset.Name = "mnuRecallPreset"
        resources.ApplyResources(Me.mnuRecallPreset, "mnuRecallPreset")
        '
        'mnuResetPreset
        '
        Me.mnuResetPreset.Name = "mnuResetPreset"
        resources.ApplyResources(Me.mnuResetPreset, "mnuResetPreset")
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        resources.ApplyResources(Me.ToolStripSeparator20, "ToolStripSeparator20")
        '
        'mnuAddPreset
        '
        Me.mnuAddPreset.Name = "mnuAddPreset"
        resources.ApplyResources(Me.mnuAddPreset, "mnuAddPreset")
        '
        'mnuRemovePreset
        '
        Me.mnuRemovePreset.Name = "mnuRemovePreset"
        resources.ApplyResources(Me.mnuRemovePreset, "mnuRemovePreset")
        '
        'mnuRemoveAllPresets
        '
        Me.mnuRemoveAllPresets.Name = "mnuRemoveAllPresets"
        resources.ApplyResources(Me.mnuRemoveAllPresets, "mnuRemoveAllPresets")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'mnuCutPreset
        '
        resources.ApplyResources(Me.mnuCutPreset, "mnuCutPreset")
        Me.mnuCutPreset.Name = "mnuCutPreset"
        '
        'mnuCopyPreset
        '
        resources.ApplyResources(Me.mnuCopyPreset, "mnuCopyPreset")
        Me.mnuCopyPreset.Name = "mnuCopyPreset"
        '
        'mnuPastePreset
        '
        resources.ApplyResources(Me.mnuPastePreset, "mnuPastePreset")
        Me.mnuPastePreset.Name = "mnuPastePreset"
        '
        'mnuRenamePreset
        '
        Me.mnuRenamePreset.Name = "mnuRenamePreset"
        resources.ApplyResources(Me.mnuRenamePreset, "mnuRenamePreset")
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        resources.ApplyResources(Me.ToolStripSeparator14, "ToolStripSeparator14")
        '
        'mnuPresetlistChangeFont
        '
        Me.mnuPresetlistChangeFont.Name = "mnuPresetlistChangeFont"
        resources.ApplyResources(Me.mnuPresetlistChangeFont, "mnuPresetlistChangeFont")
        '
        'mnuAudioChannel
        '
        Me.mnuAudioChannel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenSound, Me.mnuSoundPreview, Me.ToolStripSeparator24, Me.mnuCutChannel, Me.mnuCopyChannel, Me.mnuInsertChannel, Me.mnuPasteChannel, Me.mnuResetChannel, Me.mnuSwapWithPreviousChannel, Me.mnuSwapWithNextChannel, Me.mnuMoveChannelsUp, Me.mnuMoveChannelsDown, Me.ToolStripSeparator30, Me.mnuCutGPIOs, Me.mnuCopyGPIOs, Me.mnuPasteGPIOs, Me.mnuResetGPIOs, Me.mnuMoveGPIOsUp, Me.mnuMoveGPIOsDown, Me.ToolStripSeparator54, Me.mnuCutInfo, Me.mnuCopyInfo, Me.mnuPasteInfo, Me.mnuClearInfo, Me.ToolStripSeparator28, Me.mnuCueList, Me.mnuMidiMatrix, Me.mnuRangeEditor})
        Me.mnuAudioChannel.Name = "mnuAudioChannel"
        resources.ApplyResources(Me.mnuAudioChannel, "mnuAudioChannel")
        '
        'mnuOpenSound
        '
        Me.mnuOpenSound.Name = "mnuOpenSound"
        resources.ApplyResources(Me.mnuOpenSound, "mnuOpenSound")
        '
        'mnuSoundPreview
        '
        Me.mnuSoundPreview.Name = "mnuSoundPreview"
        resources.ApplyResources(Me.mnuSoundPreview, "mnuSoundPreview")
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        resources.ApplyResources(Me.ToolStripSeparator24, "ToolStripSeparator24")
        '
        'mnuCutChannel
        '
        Me.mnuCutChannel.Name = "mnuCutChannel"
        resources.ApplyResources(Me.mnuCutChannel, "mnuCutChannel")
        '
        'mnuCopyChannel
        '
        Me.mnuCopyChannel.Name = "mnuCopyChannel"
        resources.ApplyResources(Me.mnuCopyChannel, "mnuCopyChannel")
        '
        'mnuInsertChannel
        '
        Me.mnuInsertChannel.Name = "mnuInsertChannel"
        resources.ApplyResources(Me.mnuInsertChannel, "mnuInsertChannel")
        '
        'mnuPasteChannel
        '
        Me.mnuPasteChannel.Name = "mnuPasteChannel"
        resources.ApplyResources(Me.mnuPasteChannel, "mnuPasteChannel")
        '
        'mnuResetChannel
        '
        Me.mnuResetChannel.Name = "mnuResetChannel"
        resources.ApplyResources(Me.mnuResetChannel, "mnuResetChannel")
        '
        'mnuSwapWithPreviousChannel
        '
        Me.mnuSwapWithPreviousChannel.Name = "mnuSwapWithPreviousChannel"
        resources.ApplyResources(Me.mnuSwapWithPreviousChannel, "mnuSwapWithPreviousChannel")
        '
        'mnuSwapWithNextChannel
        '
        Me.mnuSwapWithNextChannel.Name = "mnuSwapWithNextChannel"
        resources.ApplyResources(Me.mnuSwapWithNextChannel, "mnuSwapWithNextChannel")
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub
End Class
