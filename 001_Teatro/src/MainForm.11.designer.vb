Partial Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Vom Windows Form-Designer generierter Code "

    Friend WithEvents SfGridContextMenu_VerticalSlider As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SfGridContextMenu_PixelScrolling As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SfGridContextMenu_StatusHint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SfGridContextMenu_FC_Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SfGridContextMenu_FrozenColumns As Syncfusion.Windows.Forms.Tools.ToolStripComboBoxEx
    Friend WithEvents ToolStripSeparator60 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SfGridContextMenu_CueList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SfGridContextMenu_MIDIMatrix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SfGridContextMenu_RangeEditor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SfGridColumnContextMenu_Headline As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator61 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SfGridColumnContextMenu_Font As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SfGridColumnContextMenu_FontColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SfGridColumnContextMenu_BackColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator62 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SfGridColumnContextMenu_HideColumn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SfGridColumnContextMenu_ResetColumnStyle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SfGridColumnContextMenu_ResetAllColumnStyles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SfTrackBar_GridRowHeight As Syncfusion.Windows.Forms.Tools.TrackBarEx
    Friend WithEvents SfGrid_HostedSoundlistTimer As System.Windows.Forms.Timer
    Friend WithEvents lblRowHeight As System.Windows.Forms.Label
    Friend WithEvents ctxChannelOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxCutChannel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxCopyChannel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxInsertChannel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxPasteChannel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxResetChannel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxMoveChannelsUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxMoveChannelsDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxGPIOOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxCutGPIOs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxCopyGPIOs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxPasteGPIOs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxResetGPIOs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxMoveGPIOsUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxMoveGPIOsDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxInfoOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxCutInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxCopyInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxPasteInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxClearInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxGridOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxGridFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxColumnSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxFixedColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SfGrid As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents mnuColumnsSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxFixedColumns1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxFixedColumns2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxFixedColumns3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxFixedColumns4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxFixedColumns5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblOutputChannels As System.Windows.Forms.Label
    Friend WithEvents VisualStyler1 As SkinSoft.VisualStyler.VisualStyler
    Friend WithEvents SfGridLogging As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents lblLDBR As System.Windows.Forms.Label
    Friend WithEvents lblScale As System.Windows.Forms.Label
    Friend WithEvents btnRMSScale As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator50 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSoundlistInsertCaption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSoundlistRenameCaption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxSoundlistInsertCaption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxSoundlistRenameCaption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSoundlistFocusSounds As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxSoundlistFocusSounds As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator63 As System.Windows.Forms.ToolStripSeparator

#End Region

End Class
