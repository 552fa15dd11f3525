Partial Class AudioEditor
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReduceToSelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdateSelectedChannel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHideSelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuWaveformDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRedraw As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResolution As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu256Samples As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu128Samples As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu64Samples As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu32Samples As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu16Samples As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu8Samples As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu4Samples As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRestoreSelection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProcess As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNormalize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveDCOffset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAmplify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDummy As Button
    Friend WithEvents EditorToolTip As ToolTip
    Friend WithEvents rbtnStop As RadioButton
    Friend WithEvents rbtnPause As RadioButton
    Friend WithEvents rbtnPlay As RadioButton
    Friend WithEvents lvwSoundInfo As ListView
    Friend WithEvents colTag As System.Windows.Forms.ColumnHeader
    Friend WithEvents colInfo As System.Windows.Forms.ColumnHeader
    Friend WithEvents grpSoundInfo As GroupBox
    Friend WithEvents PreferencesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuLoadSoundFromSelectedChannel As ToolStripMenuItem
    Friend WithEvents ASE As AudioSoundEditor.AudioSoundEditor
End Class
