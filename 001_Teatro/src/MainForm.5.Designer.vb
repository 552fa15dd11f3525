Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuQuit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPreset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddPreset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemovePreset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCDRipping As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArchiving As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabRight As System.Windows.Forms.TabControl
    Friend WithEvents mnuPreferences As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabAudioMixer As System.Windows.Forms.TabPage
    Friend WithEvents mnuAudioChannel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveAllPresets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRenamePreset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPresetlistChangeFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecentPlaylists As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecentPlaylist2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecentPlaylist3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecentPlaylist4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRecentPlaylist5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents grpOptionsEQ As System.Windows.Forms.GroupBox
    Friend WithEvents PositionTimer As System.Windows.Forms.Timer
    Friend WithEvents ColorTimer As System.Windows.Forms.Timer
    Friend WithEvents lblOptionsLevel As System.Windows.Forms.Label
    Friend WithEvents TabGlobal As System.Windows.Forms.TabPage
    Friend WithEvents mnuAudioGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents hscOptionsChannelNumber As System.Windows.Forms.HScrollBar
    Friend WithEvents chkEQEnable As System.Windows.Forms.CheckBox
    Friend WithEvents mnuNewPlaylist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenPlaylist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSavePlaylist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLogging As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnableLogging As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintLogReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCutPreset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyPreset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPastePreset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblVSTEffect2 As System.Windows.Forms.Label
    Friend WithEvents lblVSTEffect1 As System.Windows.Forms.Label
    Friend WithEvents lblVSTEffect2Name As System.Windows.Forms.Label
    Friend WithEvents lblVSTEffect1Name As System.Windows.Forms.Label
    Friend WithEvents chkVSTEffect1Enable As System.Windows.Forms.CheckBox
    Friend WithEvents chkVSTEffect2Enable As System.Windows.Forms.CheckBox
    Friend WithEvents MainToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents SpoolTimer As System.Windows.Forms.Timer

    'Context menu soundlist
    Friend WithEvents ContextMenuSoundlist As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxSoundListAddSounds As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxSoundListRemoveSounds As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxSoundListRemoveAllSounds As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxSoundListCutSound As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxSoundListCopySound As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxSoundListPasteSound As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxSoundListChangeFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    'Context menu preset list
    Friend WithEvents ContextMenuPresetlist As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxPresetListAddPreset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxPresetListRemovePreset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxPresetListRemoveAllPresets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxPresetListCutPreset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxPresetListCopyPreset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxPresetListPastePreset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxPresetListChangeFont As System.Windows.Forms.ToolStripMenuItem
End Class
