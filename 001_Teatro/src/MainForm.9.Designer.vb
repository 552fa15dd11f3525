Partial Class MainForm

    Inherits System.Windows.Forms.Form


    Friend WithEvents ToolStripSeparator41 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuGlobalStyleReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGridBorderColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxChangeColumnBorderColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRowHighlightColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRowHeaderFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRowHeaderBackColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator42 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuChannelSelectionColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxResetAllColumnStyles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGridFontColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuColumnHeaderFontColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRowHeaderFontColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxChangeColumnFontColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator44 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxHideColumn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator45 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents stbMTC As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MIDIStopTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator46 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxSoundListMoveUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxSoundListMoveDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator47 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSoundListMoveUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSoundListMoveDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lstOutputChannel As System.Windows.Forms.ListBox
    Friend WithEvents mnuSoundListSearchSound As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxSoundListSearchSound As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabT3Interface As System.Windows.Forms.TabPage
    Friend WithEvents TabGrid As System.Windows.Forms.TabPage
    Friend WithEvents tabLeft As System.Windows.Forms.TabControl
    Friend WithEvents mnuGridBackgroundColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator48 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSoundlistRandomPlayback As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents stbRandomPlay As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator49 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxSoundlistRandomPlayback As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxSoundlistRemoveSoundFromAllChannels As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSoundlistRemoveSoundFromAllChannels As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSoundlistRemoveSoundFromAllPresets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxSoundlistRemoveSoundFromAllPresets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents COMPort2 As System.IO.Ports.SerialPort
    Friend WithEvents Com2Timer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator51 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxOpenSoundInInternalWaveEditor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxOpenSoundInExternalAudioEditor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GPOTimer As System.Windows.Forms.Timer
    Friend WithEvents mnuReleaseNotes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator52 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAboutTeatro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabLogging As System.Windows.Forms.TabPage
    Friend WithEvents rbtn_Channels_57to64 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Channels_49to56 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Channels_41to48 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Channels_33to40 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Channels_25to32 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Channels_17to24 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Channels_9to16 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtn_Channels_1to8 As System.Windows.Forms.RadioButton
    Friend WithEvents pnl_T3_Channel_Template As System.Windows.Forms.Panel
    Friend WithEvents trb_T3_PositionSlider_Template As System.Windows.Forms.TrackBar
    Friend WithEvents lbl_T3_LevelIndicator_Template As System.Windows.Forms.Label
    Friend WithEvents lbl_T3_Channelnumber_Template As System.Windows.Forms.Label
    Friend WithEvents grp_T3_Groups_Template As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_T3_StopLabel_Template As System.Windows.Forms.Label
    Friend WithEvents lbl_T3_PlayLabel_Template As System.Windows.Forms.Label
    Friend WithEvents chk_T3_Cue_Template As System.Windows.Forms.CheckBox
    Friend WithEvents chk_T3_Autostart_Template As System.Windows.Forms.CheckBox


End Class
