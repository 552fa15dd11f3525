Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.mnuMoveChannelsUp.Name = "mnuMoveChannelsUp"
        resources.ApplyResources(Me.mnuMoveChannelsUp, "mnuMoveChannelsUp")
        Me.mnuMoveChannelsDown.Name = "mnuMoveChannelsDown"
        resources.ApplyResources(Me.mnuMoveChannelsDown, "mnuMoveChannelsDown")
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        resources.ApplyResources(Me.ToolStripSeparator30, "ToolStripSeparator30")
        Me.mnuCutGPIOs.Name = "mnuCutGPIOs"
        resources.ApplyResources(Me.mnuCutGPIOs, "mnuCutGPIOs")
        Me.mnuCopyGPIOs.Name = "mnuCopyGPIOs"
        resources.ApplyResources(Me.mnuCopyGPIOs, "mnuCopyGPIOs")
        Me.mnuPasteGPIOs.Name = "mnuPasteGPIOs"
        resources.ApplyResources(Me.mnuPasteGPIOs, "mnuPasteGPIOs")
        Me.mnuResetGPIOs.Name = "mnuResetGPIOs"
        resources.ApplyResources(Me.mnuResetGPIOs, "mnuResetGPIOs")
        Me.mnuMoveGPIOsUp.Name = "mnuMoveGPIOsUp"
        resources.ApplyResources(Me.mnuMoveGPIOsUp, "mnuMoveGPIOsUp")
        Me.mnuMoveGPIOsDown.Name = "mnuMoveGPIOsDown"
        resources.ApplyResources(Me.mnuMoveGPIOsDown, "mnuMoveGPIOsDown")
        Me.ToolStripSeparator54.Name = "ToolStripSeparator54"
        resources.ApplyResources(Me.ToolStripSeparator54, "ToolStripSeparator54")
        Me.mnuCutInfo.Name = "mnuCutInfo"
        resources.ApplyResources(Me.mnuCutInfo, "mnuCutInfo")
        Me.mnuCopyInfo.Name = "mnuCopyInfo"
        resources.ApplyResources(Me.mnuCopyInfo, "mnuCopyInfo")
        Me.mnuPasteInfo.Name = "mnuPasteInfo"
        resources.ApplyResources(Me.mnuPasteInfo, "mnuPasteInfo")
        Me.mnuClearInfo.Name = "mnuClearInfo"
        resources.ApplyResources(Me.mnuClearInfo, "mnuClearInfo")
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        resources.ApplyResources(Me.ToolStripSeparator28, "ToolStripSeparator28")
        Me.mnuCueList.Name = "mnuCueList"
        resources.ApplyResources(Me.mnuCueList, "mnuCueList")
        Me.mnuMidiMatrix.Name = "mnuMidiMatrix"
        resources.ApplyResources(Me.mnuMidiMatrix, "mnuMidiMatrix")
        Me.mnuRangeEditor.Name = "mnuRangeEditor"
        resources.ApplyResources(Me.mnuRangeEditor, "mnuRangeEditor")
        '
        'mnuSoundList
        '
        Me.mnuSoundList.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSoundListAddSounds, Me.mnuSoundListRemoveSounds, Me.mnuSoundlistRemoveSoundFromAllChannels, Me.mnuSoundlistRemoveSoundFromAllPresets, Me.mnuSoundListRemoveAllSounds, Me.ToolStripSeparator22, Me.mnuSoundListCutSound, Me.mnuSoundListCopySound, Me.mnuSoundListPasteSound, Me.ToolStripSeparator47, Me.mnuSoundListMoveUp, Me.mnuSoundListMoveDown, Me.ToolStripSeparator11, Me.mnuSoundListReplaceSound, Me.mnuSoundListSearchSound, Me.ToolStripSeparator57, Me.mnuOpenSoundInInternalWaveEditor, Me.mnuOpenSoundInExternalAudioEditor, Me.ToolStripSeparator48, Me.mnuSoundlistInsertCaption, Me.mnuSoundlistRenameCaption, Me.ToolStripSeparator50, Me.mnuSoundlistRandomPlayback, Me.mnuChannelSeparator2, Me.mnuSoundListDisplayFullPath, Me.mnuSoundlistShowInExplorer, Me.mnuSoundlistFocusSounds, Me.ToolStripSeparator9, Me.mnuShowSoundInfo, Me.ToolStripSeparator27, Me.mnuSoundListChangeFont})
        Me.mnuSoundList.Name = "mnuSoundList"
        resources.ApplyResources(Me.mnuSoundList, "mnuSoundList")
        '
        'mnuSoundListAddSounds
        '
        resources.ApplyResources(Me.mnuSoundListAddSounds, "mnuSoundListAddSounds")
        Me.mnuSoundListAddSounds.Name = "mnuSoundListAddSounds"
        '
        'mnuSoundListRemoveSounds
        '
        Me.mnuSoundListRemoveSounds.Name = "mnuSoundListRemoveSounds"
        resources.ApplyResources(Me.mnuSoundListRemoveSounds, "mnuSoundListRemoveSounds")
        '
        'mnuSoundlistRemoveSoundFromAllChannels
        '
        Me.mnuSoundlistRemoveSoundFromAllChannels.Name = "mnuSoundlistRemoveSoundFromAllChannels"
        resources.ApplyResources(Me.mnuSoundlistRemoveSoundFromAllChannels, "mnuSoundlistRemoveSoundFromAllChannels")
        '
        'mnuSoundlistRemoveSoundFromAllPresets
        '
        Me.mnuSoundlistRemoveSoundFromAllPresets.Name = "mnuSoundlistRemoveSoundFromAllPresets"
        resources.ApplyResources(Me.mnuSoundlistRemoveSoundFromAllPresets, "mnuSoundlistRemoveSoundFromAllPresets")
        '
        'mnuSoundListRemoveAllSounds
        '
        Me.mnuSoundListRemoveAllSounds.Name = "mnuSoundListRemoveAllSounds"
        resources.ApplyResources(Me.mnuSoundListRemoveAllSounds, "mnuSoundListRemoveAllSounds")
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        resources.ApplyResources(Me.ToolStripSeparator22, "ToolStripSeparator22")
        '
        'mnuSoundListCutSound
        '
        Me.mnuSoundListCutSound.Name = "mnuSoundListCutSound"
        resources.ApplyResources(Me.mnuSoundListCutSound, "mnuSoundListCutSound")
        '
        'mnuSoundListCopySound
        '
        Me.mnuSoundListCopySound.Name = "mnuSoundListCopySound"
        resources.ApplyResources(Me.mnuSoundListCopySound, "mnuSoundListCopySound")
        '
        'mnuSoundListPasteSound
        '
        Me.mnuSoundListPasteSound.Name = "mnuSoundListPasteSound"
        resources.ApplyResources(Me.mnuSoundListPasteSound, "mnuSoundListPasteSound")
        '
        'ToolStripSeparator47
        '
        Me.ToolStripSeparator47.Name = "ToolStripSeparator47"
        resources.ApplyResources(Me.ToolStripSeparator47, "ToolStripSeparator47")
        '
        'mnuSoundListMoveUp
        '
        Me.mnuSoundListMoveUp.Name = "mnuSoundListMoveUp"
        resources.ApplyResources(Me.mnuSoundListMoveUp, "mnuSoundListMoveUp")
        '
        'mnuSoundListMoveDown
        '
        Me.mnuSoundListMoveDown.Name = "mnuSoundListMoveDown"
        resources.ApplyResources(Me.mnuSoundListMoveDown, "mnuSoundListMoveDown")
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
        '
        'mnuSoundListReplaceSound
        '
        Me.mnuSoundListReplaceSound.Name = "mnuSoundListReplaceSound"
        resources.ApplyResources(Me.mnuSoundListReplaceSound, "mnuSoundListReplaceSound")
        '
        'mnuSoundListSearchSound
        '
        Me.mnuSoundListSearchSound.Name = "mnuSoundListSearchSound"
        resources.ApplyResources(Me.mnuSoundListSearchSound, "mnuSoundListSearchSound")
        '
        'ToolStripSeparator57
        '
        Me.ToolStripSeparator57.Name = "ToolStripSeparator57"
        resources.ApplyResources(Me.ToolStripSeparator57, "ToolStripSeparator57")
        '
        'mnuOpenSoundInInternalWaveEditor
        '
        Me.mnuOpenSoundInInternalWaveEditor.Name = "mnuOpenSoundInInternalWaveEditor"
        resources.ApplyResources(Me.mnuOpenSoundInInternalWaveEditor, "mnuOpenSoundInInternalWaveEditor")
        '
        'mnuOpenSoundInExternalAudioEditor
        '
        Me.mnuOpenSoundInExternalAudioEditor.Name = "mnuOpenSoundInExternalAudioEditor"
        resources.ApplyResources(Me.mnuOpenSoundInExternalAudioEditor, "mnuOpenSoundInExternalAudioEditor")
        '
        'ToolStripSeparator48
        '
        Me.ToolStripSeparator48.Name = "ToolStripSeparator48"
        resources.ApplyResources(Me.ToolStripSeparator48, "ToolStripSeparator48")
        '
        'mnuSoundlistInsertCaption
        '
        Me.mnuSoundlistInsertCaption.Name = "mnuSoundlistInsertCaption"
        resources.ApplyResources(Me.mnuSoundlistInsertCaption, "mnuSoundlistInsertCaption")
        '
        'mnuSoundlistRenameCaption
        '
        Me.mnuSoundlistRenameCaption.Name = "mnuSoundlistRenameCaption"
        resources.ApplyResources(Me.mnuSoundlistRenameCaption, "mnuSoundlistRenameCaption")
        '
        'ToolStripSeparator50
        '
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        resources.ApplyResources(Me.ToolStripSeparator50, "ToolStripSeparator50")
        '
        'mnuSoundlistRandomPlayback
        '
        Me.mnuSoundlistRandomPlayback.CheckOnClick = True
        Me.mnuSoundlistRandomPlayback.Name = "mnuSoundlistRandomPlayback"
        resources.ApplyResources(Me.mnuSoundlistRandomPlayback, "mnuSoundlistRandomPlayback")
        '
        'mnuChannelSeparator2
        '
        Me.mnuChannelSeparator2.Name = "mnuChannelSeparator2"
        resources.ApplyResources(Me.mnuChannelSeparator2, "mnuChannelSeparator2")
        '
        'mnuSoundListDisplayFullPath
        '
        Me.mnuSoundListDisplayFullPath.CheckOnClick = True
        Me.mnuSoundListDisplayFullPath.Name = "mnuSoundListDisplayFullPath"
        resources.ApplyResources(Me.mnuSoundListDisplayFullPath, "mnuSoundListDisplayFullPath")
        '
        'mnuSoundlistShowInExplorer
        '
        Me.mnuSoundlistShowInExplorer.Name = "mnuSoundlistShowInExplorer"
        resources.ApplyResources(Me.mnuSoundlistShowInExplorer, "mnuSoundlistShowInExplorer")
        '
        'mnuSoundlistFocusSounds
        '
        Me.mnuSoundlistFocusSounds.Name = "mnuSoundlistFocusSounds"
        resources.ApplyResources(Me.mnuSoundlistFocusSounds, "mnuSoundlistFocusSounds")
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'mnuShowSoundInfo
        '
        Me.mnuShowSoundInfo.Checked = True
        Me.mnuShowSoundInfo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuShowSoundInfo.Name = "mnuShowSoundInfo"
        resources.ApplyResources(Me.mnuShowSoundInfo, "mnuShowSoundInfo")
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        resources.ApplyResources(Me.ToolStripSeparator27, "ToolStripSeparator27")
        '
        'mnuSoundListChangeFont
        '
        Me.mnuSoundListChangeFont.Name = "mnuSoundListChangeFont"
        resources.ApplyResources(Me.mnuSoundListChangeFont, "mnuSoundListChangeFont")
        '
        'mnuAudioGrid
        '
        Me.mnuAudioGrid.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenGridLayout, Me.mnuSaveGridLayout, Me.mnuSaveTracksheet, Me.mnuPrintTracksheet, Me.ToolStripSeparator7, Me.mnuGlobalFontSettings, Me.ToolStripSeparator39, Me.mnuColumnsSetup, Me.mnuFixedColumns, Me.ToolStripSeparator10, Me.mnuRowHeightPlus, Me.mnuRowHeightMinus})
        Me.mnuAudioGrid.Name = "mnuAudioGrid"
        resources.ApplyResources(Me.mnuAudioGrid, "mnuAudioGrid")
        '
        'mnuOpenGridLayout
        '
        Me.mnuOpenGridLayout.Name = "mnuOpenGridLayout"
        resources.ApplyResources(Me.mnuOpenGridLayout, "mnuOpenGridLayout")
        '
        'mnuSaveGridLayout
        '
        Me.mnuSaveGridLayout.Name = "mnuSaveGridLayout"
        resources.ApplyResources(Me.mnuSaveGridLayout, "mnuSaveGridLayout")
        '
        'mnuSaveTracksheet
        '
        Me.mnuSaveTracksheet.Name = "mnuSaveTracksheet"
        resources.ApplyResources(Me.mnuSaveTracksheet, "mnuSaveTracksheet")
        '
        'mnuPrintTracksheet
        '
        Me.mnuPrintTracksheet.Name = "mnuPrintTracksheet"
        resources.ApplyResources(Me.mnuPrintTracksheet, "mnuPrintTracksheet")
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'mnuGlobalFontSettings
        '
        Me.mnuGlobalFontSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGridFont, Me.mnuGridFontColor, Me.mnuRowColor, Me.mnuAlternatingRowColor, Me.mnuGridBorderColor, Me.ToolStripSeparator36, Me.mnuColumnHeaderFont, Me.mnuColumnHeaderFontColor, Me.mnuColumnHeaderBackColor, Me.ToolStripSeparator41, Me.mnuRowHeaderFont, Me.mnuRowHeaderFontColor, Me.mnuRowHeaderBackColor, Me.ToolStripSeparator42, Me.mnuRowHighlightColor, Me.mnuChannelSelectionColor, Me.mnuGridBackgroundColor, Me.ToolStripSeparator44, Me.mnuGlobalStyleReset})
        Me.mnuGlobalFontSettings.Name = "mnuGlobalFontSettings"
        resources.ApplyResources(Me.mnuGlobalFontSettings, "mnuGlobalFontSettings")
        '
        'mnuGridFont
        '
        Me.mnuGridFont.Name = "mnuGridFont"
        resources.ApplyResources(Me.mnuGridFont, "mnuGridFont")
        '
        'mnuGridFontColor
        '
        resources.ApplyResources(Me.mnuGridFontColor, "mnuGridFontColor")
        Me.mnuGridFontColor.Name = "mnuGridFontColor"
        '
        'mnuRowColor
        '
        resources.ApplyResources(Me.mnuRowColor, "mnuRowColor")
        Me.mnuRowColor.ForeColor = System.Drawing.Color.Black
        Me.mnuRowColor.Name = "mnuRowColor"
        '
        'mnuAlternatingRowColor
        '
        resources.ApplyResources(Me.mnuAlternatingRowColor, "mnuAlternatingRowColor")
        Me.mnuAlternatingRowColor.Name = "mnuAlternatingRowColor"
        '
        'mnuGridBorderColor
        '
        resources.ApplyResources(Me.mnuGridBorderColor, "mnuGridBorderColor")
        Me.mnuGridBorderColor.Name = "mnuGridBorderColor"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        resources.ApplyResources(Me.ToolStripSeparator36, "ToolStripSeparator36")
        '
        'mnuColumnHeaderFont
        '
        Me.mnuColumnHeaderFont.Name = "mnuColumnHeaderFont"
        resources.ApplyResources(Me.mnuColumnHeaderFont, "mnuColumnHeaderFont")
        '
        'mnuColumnHeaderFontColor
        '
        resources.ApplyResources(Me.mnuColumnHeaderFontColor, "mnuColumnHeaderFontColor")
        Me.mnuColumnHeaderFontColor.Name = "mnuColumnHeaderFontColor"
        '
        'mnuColumnHeaderBackColor
        '
        resources.ApplyResources(Me.mnuColumnHeaderBackColor, "mnuColumnHeaderBackColor")
        Me.mnuColumnHeaderBackColor.Name = "mnuColumnHeaderBackColor"
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        resources.ApplyResources(Me.ToolStripSeparator41, "ToolStripSeparator41")
        '
        'mnuRowHeaderFont
        '
        Me.mnuRowHeaderFont.BackColor = System.Drawing.SystemColors.Control
        Me.mnuRowHeaderFont.Name = "mnuRowHeaderFont"
        resources.ApplyResources(Me.mnuRowHeaderFont, "mnuRowHeaderFont")
        '
        'mnuRowHeaderFontColor
        '
        Me.mnuRowHeaderFontColor.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.mnuRowHeaderFontColor, "mnuRowHeaderFontColor")
        Me.mnuRowHeaderFontColor.Name = "mnuRowHeaderFontColor"
        '
        'mnuRowHeaderBackColor
        '
        resources.ApplyResources(Me.mnuRowHeaderBackColor, "mnuRowHeaderBackColor")
        Me.mnuRowHeaderBackColor.Name = "mnuRowHeaderBackColor"
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        resources.ApplyResources(Me.ToolStripSeparator42, "ToolStripSeparator42")
        '
        'mnuRowHighlightColor
        '
        resources.ApplyResources(Me.mnuRowHighlightColor, "mnuRowHighlightColor")
        Me.mnuRowHighlightColor.Name = "mnuRowHighlightColor"
        '
        'mnuChannelSelectionColor
        '
        resources.ApplyResources(Me.mnuChannelSelectionColor, "mnuChannelSelectionColor")
        Me.mnuChannelSelectionColor.Name = "mnuChannelSelectionColor"
        '
        'mnuGridBackgroundColor
        '
        resources.ApplyResources(Me.mnuGridBackgroundColor, "mnuGridBackgroundColor")
        Me.mnuGridBackgroundColor.Name = "mnuGridBackgroundColor"
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        resources.ApplyResources(Me.ToolStripSeparator44, "ToolStripSeparator44")
        '
        'mnuGlobalStyleReset
        '
        Me.mnuGlobalStyleReset.Name = "mnuGlobalStyleReset"
        resources.ApplyResources(Me.mnuGlobalStyleReset, "mnuGlobalStyleReset")
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        resources.ApplyResources(Me.ToolStripSeparator39, "ToolStripSeparator39")
        '
        'mnuColumnsSetup
        '
        Me.mnuColumnsSetup.Name = "mnuColumnsSetup"
        resources.ApplyResources(Me.mnuColumnsSetup, "mnuColumnsSetup")
        '
        'mnuFixedColumns
        '
        Me.mnuFixedColumns.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFixedColumns1, Me.mnuFixedColumns2, Me.mnuFixedColumns3, Me.mnuFixedColumns4, Me.mnuFixedColumns5})
        Me.mnuFixedColumns.Name = "mnuFixedColumns"
        resources.ApplyResources(Me.mnuFixedColumns, "mnuFixedColumns")
        '
        'mnuFixedColumns1
        '
        resources.ApplyResources(Me.mnuFixedColumns1, "mnuFixedColumns1")
        Me.mnuFixedColumns1.Name = "mnuFixedColumns1"
        '
        'mnuFixedColumns2
        '
        Me.mnuFixedColumns2.Name = "mnuFixedColumns2"
        resources.ApplyResources(Me.mnuFixedColumns2, "mnuFixedColumns2")
        '
        'mnuFixedColumns3
        '
        Me.mnuFixedColumns3.Name = "mnuFixedColumns3"
        resources.ApplyResources(Me.mnuFixedColumns3, "mnuFixedColumns3")
        '
        'mnuFixedColumns4
        '
        Me.mnuFixedColumns4.Name = "mnuFixedColumns4"
        resources.ApplyResources(Me.mnuFixedColumns4, "mnuFixedColumns4")
        '
        'mnuFixedColumns5
        '
        Me.mnuFixedColumns5.Name = "mnuFixedColumns5"
        resources.ApplyResources(Me.mnuFixedColumns5, "mnuFixedColumns5")
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'mnuRowHeightPlus
        '
        Me.mnuRowHeightPlus.Name = "mnuRowHeightPlus"
        resources.ApplyResources(Me.mnuRowHeightPlus, "mnuRowHeightPlus")
        '
        'mnuRowHeightMinus
        '
        Me.mnuRowHeightMinus.Name = "mnuRowHeightMinus"
        resources.ApplyResources(Me.mnuRowHeightMinus, "mnuRowHeightMinus")
        '
        'mnuLogging
        '
        Me.mnuLogging.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenLogfile, Me.mnuSaveLogfile, Me.ToolStripSeparator17, Me.mnuEnableLogging, Me.ToolStripSeparator21, Me.mnuLogInsertRow, Me.mnuLogDeleteRow, Me.mnuLogClear, Me.ToolStripSeparator26, Me.mnuPrintLogReport})
        Me.mnuLogging.Name = "mnuLogging"
        resources.ApplyResources(Me.mnuLogging, "mnuLogging")
        '
        'mnuOpenLogfile
        '
        Me.mnuOpenLogfile.Name = "mnuOpenLogfile"
        resources.ApplyResources(Me.mnuOpenLogfile, "mnuOpenLogfile")
        '
        'mnuSaveLogfile
        '
        Me.mnuSaveLogfile.Name = "mnuSaveLogfile"
        resources.ApplyResources(Me.mnuSaveLogfile, "mnuSaveLogfile")
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        resources.ApplyResources(Me.ToolStripSeparator17, "ToolStripSeparator17")
        '
        'mnuEnableLogging
        '
        Me.mnuEnableLogging.CheckOnClick = True
        Me.mnuEnableLogging.Name = "mnuEnableLogging"
        resources.ApplyResources(Me.mnuEnableLogging, "mnuEnableLogging")
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        resources.ApplyResources(Me.ToolStripSeparator21, "ToolStripSeparator21")
        '
        'mnuLogInsertRow
        '
        Me.mnuLogInsertRow.Name = "mnuLogInsertRow"
        resources.ApplyResources(Me.mnuLogInsertRow, "mnuLogInsertRow")
        '
        'mnuLogDeleteRow
        '
        Me.mnuLogDeleteRow.Name = "mnuLogDeleteRow"
        resources.ApplyResources(Me.mnuLogDeleteRow, "mnuLogDeleteRow")
        '
        'mnuLogClear
        '
        Me.mnuLogClear.Name = "mnuLogClear"
        resources.ApplyResources(Me.mnuLogClear, "mnuLogClear")
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        resources.ApplyResources(Me.ToolStripSeparator26, "ToolStripSeparator26")
        '
        'mnuPrintLogReport
        '
        Me.mnuPrintLogReport.Name = "mnuPrintLogReport"
        resources.ApplyResources(Me.mnuPrintLogReport, "mnuPrintLogReport")
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPresetChannelControl, Me.ToolStripSeparator16, Me.mnuTouchscreen, Me.mnuSizeTemplates, Me.mnuSystemMessages, Me.mnuVSTInfo})
        Me.mnuView.Name = "mnuView"
        resources.ApplyResources(Me.mnuView, "mnuView")
        '
        'mnuPresetChannelControl
        '
        Me.mnuPresetChannelControl.Checked = True
        Me.mnuPresetChannelControl.CheckOnClick = True
        Me.mnuPresetChannelControl.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuPresetChannelControl.Name = "mnuPresetChannelControl"
        resources.ApplyResources(Me.mnuPresetChannelControl, "mnuPresetChannelControl")
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        resources.ApplyResources(Me.ToolStripSeparator16, "ToolStripSeparator16")
        '
        'mnuTouchscreen
        '
        Me.mnuTouchscreen.Name = "mnuTouchscreen"
        resources.ApplyResources(Me.mnuTouchscreen, "mnuTouchscreen")
        '
        'mnuSizeTemplates
        '
        Me.mnuSizeTemplates.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu800x640, Me.mnu1024x768, Me.mnu1280x800, Me.mnu1280x1024, Me.mnu1680x1050, Me.mnu1920x1200})
        Me.mnuSizeTemplates.Name = "mnuSizeTemplates"
        resources.ApplyResources(Me.mnuSizeTemplates, "mnuSizeTemplates")
        '
        'mnu800x640
        '
        Me.mnu800x640.Name = "mnu800x640"
        resources.ApplyResources(Me.mnu800x640, "mnu800x640")
        '
        'mnu1024x768
        '
        Me.mnu1024x768.Name = "mnu1024x768"
        resources.ApplyResources(Me.mnu1024x768, "mnu1024x768")
        '
        'mnu1280x800
        '
        Me.mnu1280x800.Name = "mnu1280x800"
        resources.ApplyResources(Me.mnu1280x800, "mnu1280x800")
        '
        'mnu1280x1024
        '
        Me.mnu1280x1024.Name = "mnu1280x1024"
        resources.ApplyResources(Me.mnu1280x1024, "mnu1280x1024")
        '
        'mnu1680x1050
        '
        Me.mnu1680x1050.Name = "mnu1680x1050"
        resources.ApplyResources(Me.mnu1680x1050, "mnu1680x1050")
        '
        'mnu1920x1200
        '
        Me.mnu1920x1200.Name = "mnu1920x1200"
        resources.ApplyResources(Me.mnu1920x1200, "mnu1920x1200")
        '
        'mnuSystemMessages
        '
        Me.mnuSystemMessages.Name = "mnuSystemMessages"
        resources.ApplyResources(Me.mnuSystemMessages, "mnuSystemMessages")
        '
        'mnuVSTInfo
        '
        Me.mnuVSTInfo.Name = "mnuVSTInfo"
        resources.ApplyResources(Me.mnuVSTInfo, "mnuVSTInfo")
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAudioEditorInternal, Me.mnuAudioEditorExternal, Me.ToolStripSeparator31, Me.mnuCDRipping, Me.ToolStripSeparator19, Me.mnuArchiving})
        Me.mnuTools.Name = "mnuTools"
        resources.ApplyResources(Me.mnuTools, "mnuTools")
        '
        'mnuAudioEditorInternal
        '
        Me.mnuAudioEditorInternal.Name = "mnuAudioEditorInternal"
        resources.ApplyResources(Me.mnuAudioEditorInternal, "mnuAudioEditorInternal")
        '
        'mnuAudioEditorExternal
        '
        Me.mnuAudioEditorExternal.Name = "mnuAudioEditorExternal"
        resources.ApplyResources(Me.mnuAudioEditorExternal, "mnuAudioEditorExternal")
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        resources.ApplyResources(Me.ToolStripSeparator31, "ToolStripSeparator31")
        '
        'mnuCDRipping
        '
        Me.mnuCDRipping.Name = "mnuCDRipping"
        resources.ApplyResources(Me.mnuCDRipping, "mnuCDRipping")
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        resources.ApplyResources(Me.ToolStripSeparator19, "ToolStripSeparator19")
        '
        'mnuArchiving
        '
        Me.mnuArchiving.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBackup, Me.mnuRestore})
        Me.mnuArchiving.Name = "mnuArchiving"
        resources.ApplyResources(Me.mnuArchiving, "mnuArchiving")
        '
        'mnuBackup
        '
        Me.mnuBackup.Name = "mnuBackup"
        resources.ApplyResources(Me.mnuBackup, "mnuBackup")
        '
        'mnuRestore
        '
        Me.mnuRestore.Name = "mnuRestore"
        resources.ApplyResources(Me.mnuRestore, "mnuRestore")
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuManual, Me.ToolStripSeparator15, Me.mnuReleaseNotes, Me.ToolStripSeparator52, Me.mnuAboutTeatro})
        Me.mnuHelp.Name = "mnuHelp"
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        '
        'mnuManual
        '
        Me.mnuManual.Name = "mnuManual"
        resources.ApplyResources(Me.mnuManual, "mnuManual")
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        resources.ApplyResources(Me.ToolStripSeparator15, "ToolStripSeparator15")
        '
        'mnuReleaseNotes
        '
        Me.mnuReleaseNotes.Name = "mnuReleaseNotes"
        resources.ApplyResources(Me.mnuReleaseNotes, "mnuReleaseNotes")
        '
        'ToolStripSeparator52
        '
        Me.ToolStripSeparator52.Name = "ToolStripSeparator52"
        resources.ApplyResources(Me.ToolStripSeparator52, "ToolStripSeparator52")
        '
        'mnuAboutTeatro
        '
        Me.mnuAboutTeatro.Name = "mnuAboutTeatro"
        resources.ApplyResources(Me.mnuAboutTeatro, "mnuAboutTeatro")
        '
        'mnuPresetChannelButton
        '
        Me.mnuPresetChannelButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.mnuPresetChannelButton.Name = "mnuPresetChannelButton"
        resources.ApplyResources(Me.mnuPresetChannelButton, "mnuPresetChannelButton")
        '
        'tabRight
        '
        resources.ApplyResources(Me.tabRight, "tabRight")
        Me.tabRight.Controls.Add(Me.TabGlobal)
        Me.tabRight.Controls.Add(Me.TabSoundlist)
        Me.tabRight.Controls.Add(Me.TabAudioMixer)
        Me.tabRight.HotTrack = True
        Me.tabRight.Name = "tabRight"
        Me.tabRight.SelectedIndex = 0
        Me.tabRight.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabRight.TabStop = False
        Me.MainToolTip.SetToolTip(Me.tabRight, resources.GetString("tabRight.ToolTip"))
        '
        'TabGlobal
        '
        Me.TabGlobal.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.TabGlobal.Controls.Add(Me.grpLogo)
        Me.TabGlobal.Controls.Add(Me.grpPlaylist)
        Me.TabGlobal.Controls.Add(Me.grpPresets)
        resources.ApplyResources(Me.TabGlobal, "TabGlobal")
        Me.TabGlobal.Name = "TabGlobal"
        '
        'grpLogo
        '
        Me.grpLogo.Controls.Add(Me.lblBribeRix)
        Me.grpLogo.Controls.Add(Me.lblAudioPlaybackSystem)
        Me.grpLogo.Controls.Add(Me.lblTeatro)
        Me.grpLogo.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.grpLogo, "grpLogo")
        Me.grpLogo.Name = "grpLogo"
        Me.grpLogo.TabStop = False
        '
        'lblBribeRix
        '
        resources.ApplyResources(Me.lblBribeRix, "lblBribeRix")
        Me.lblBribeRix.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.lblBribeRix.ForeColor = System.Drawing.Color.SlateGray
        Me.lblBribeRix.Name = "lblBribeRix"
        '
        'lblAudioPlaybackSystem
        '
        resources.ApplyResources(Me.lblAudioPlaybackSystem, "lblAudioPlaybackSystem")
        Me.lblAudioPlaybackSystem.ForeColor = System.Drawing.Color.SlateGray
        Me.lblAudioPlaybackSystem.Name = "lblAudioPlaybackSystem"
        Me.lblAudioPlaybackSystem.UseMnemonic = False
        '
        'lblTeatro
        '
        resources.ApplyResources(Me.lblTeatro, "lblTeatro")
        Me.lblTeatro.ForeColor = System.Drawing.Color.SlateGray
        Me.lblTeatro.Name = "lblTeatro"
        '
        'grpPlaylist
        '
        Me.grpPlaylist.Controls.Add(Me.lblPlaylist)
        resources.ApplyResources(Me.grpPlaylist, "grpPlaylist")
        Me.grpPlaylist.Name = "grpPlaylist"
        Me.grpPlaylist.TabStop = False
        '
        'lblPlaylist
        '
        Me.lblPlaylist.BackColor = System.Drawing.Color.GhostWhite
        Me.lblPlaylist.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblPlaylist, "lblPlaylist")
        Me.lblPlaylist.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPlaylist.Name = "lblPlaylist"
        Me.MainToolTip.SetToolTip(Me.lblPlaylist, resources.GetString("lblPlaylist.ToolTip"))
        '
        'grpPresets
        '
        resources.ApplyResources(Me.grpPresets, "grpPresets")
        Me.grpPresets.Controls.Add(Me.lstPresets)
        Me.grpPresets.Name = "grpPresets"
        Me.grpPresets.TabStop = False
        '
        'lstPresets
        '
        Me.lstPresets.BackColor = System.Drawing.Color.GhostWhite
        Me.lstPresets.ContextMenuStrip = Me.ContextMenuPresetlist
        Me.lstPresets.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lstPresets, "lstPresets")
        Me.lstPresets.Name = "lstPresets"
        Me.MainToolTip.SetToolTip(Me.lstPresets, resources.GetString("lstPresets.ToolTip"))
        '
        'ContextMenuPresetlist
        '
        Me.ContextMenuPresetlist.BackColor = System.Drawing.Color.GhostWhite
        Me.ContextMenuPresetlist.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxPresetListKeepChanges, Me.ctxPresetListRecallPreset, Me.ctxPresetListResetPreset, Me.ToolStripSeparator23, Me.ctxPresetListAddPreset, Me.ctxPresetListRemovePreset, Me.ctxPresetListRemoveAllPresets, Me.ToolStripSeparator5, Me.ctxPresetListCutPreset, Me.ctxPresetListCopyPreset, Me.ctxPresetListPastePreset, Me.ctxPresetListRenamePreset, Me.ToolStripSeparator6, Me.ctxPresetListChangeFont})
        Me.ContextMenuPresetlist.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ContextMenuPresetlist.Name = "ContextMenuPresetlist"
        Me.ContextMenuPresetlist.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        resources.ApplyResources(Me.ContextMenuPresetlist, "ContextMenuPresetlist")
        '
        'ctxPresetListKeepChanges
        '
        Me.ctxPresetListKeepChanges.Name = "ctxPresetListKeepChanges"
        resources.ApplyResources(Me.ctxPresetListKeepChanges, "ctxPresetListKeepChanges")
        '
        'ctxPresetListRecallPreset
        '
        Me.ctxPresetListRecallPreset.Name = "ctxPresetListRecallPreset"
        resources.ApplyResources(Me.ctxPresetListRecallPreset, "ctxPresetListRecallPreset")
        '
        'ctxPresetListResetPreset
        '
        Me.ctxPresetListResetPreset.Name = "ctxPresetListResetPreset"
        resources.ApplyResources(Me.ctxPresetListResetPreset, "ctxPresetListResetPreset")
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        resources.ApplyResources(Me.ToolStripSeparator23, "ToolStripSeparator23")
        '
        'ctxPresetListAddPreset
        '
        Me.ctxPresetListAddPreset.Name = "ctxPresetListAddPreset"
        resources.ApplyResources(Me.ctxPresetListAddPreset, "ctxPresetListAddPreset")
        '
        'ctxPresetListRemovePreset
        '
        Me.ctxPresetListRemovePreset.Name = "ctxPresetListRemovePreset"
        resources.ApplyResources(Me.ctxPresetListRemovePreset, "ctxPresetListRemovePreset")
        '
        'ctxPresetListRemoveAllPresets
        '
        Me.ctxPresetListRemoveAllPresets.Name = "ctxPresetListRemoveAllPresets"
        resources.ApplyResources(Me.ctxPresetListRemoveAllPresets, "ctxPresetListRemoveAllPresets")
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'ctxPresetListCutPreset
        '
        Me.ctxPresetListCutPreset.Name = "ctxPresetListCutPreset"
        resources.ApplyResources(Me.ctxPresetListCutPreset, "ctxPresetListCutPreset")
        '
        'ctxPresetListCopyPreset
        '
        Me.ctxPresetListCopyPreset.Name = "ctxPresetListCopyPreset"
        resources.ApplyResources(Me.ctxPresetListCopyPreset, "ctxPresetListCopyPreset")
        '
        'ctxPresetListPastePreset
        '
        Me.ctxPresetListPastePreset.Name = "ctxPresetListPastePreset"
        resources.ApplyResources(Me.ctxPresetListPastePreset, "ctxPresetListPastePreset")
        '
        'ctxPresetListRenamePreset
        '
        Me.ctxPresetListRenamePreset.Name = "ctxPresetListRenamePreset"
        resources.ApplyResources(Me.ctxPresetListRenamePreset, "ctxPresetListRenamePreset")
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'ctxPresetListChangeFont
        '
        Me.ctxPresetListChangeFont.Name = "ctxPresetListChangeFont"
        resources.ApplyResources(Me.ctxPresetListChangeFont, "ctxPresetListChangeFont")
        '
        'TabSoundlist
        '
        Me.TabSoundlist.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.TabSoundlist.Controls.Add(Me.grpSoundlist)
        resources.ApplyResources(Me.TabSoundlist, "TabSoundlist")
        Me.TabSoundlist.Name = "TabSoundlist"
        '
        'grpSoundlist
        '
        resources.ApplyResources(Me.grpSoundlist, "grpSoundlist")
        Me.grpSoundlist.Controls.Add(Me.splSoundlist)
        Me.grpSoundlist.Controls.Add(Me.hscSoundlistChannelNumber)
        Me.grpSoundlist.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpSoundlist.Name = "grpSoundlist"
        Me.grpSoundlist.TabStop = False
        '
        'hscSoundlistChannelNumber
        '
        resources.ApplyResources(Me.hscSoundlistChannelNumber, "hscSoundlistChannelNumber")
        Me.hscSoundlistChannelNumber.LargeChange = 1
        Me.hscSoundlistChannelNumber.Maximum = 64
        Me.hscSoundlistChannelNumber.Minimum = 1
        Me.hscSoundlistChannelNumber.Name = "hscSoundlistChannelNumber"
        Me.MainToolTip.SetToolTip(Me.hscSoundlistChannelNumber, resources.GetString("hscSoundlistChannelNumber.ToolTip"))
        Me.hscSoundlistChannelNumber.Value = 1
        '
        'TabAudioMixer
        '
        Me.TabAudioMixer.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.TabAudioMixer.Controls.Add(Me.grpOptions)
        resources.ApplyResources(Me.TabAudioMixer, "TabAudioMixer")
        Me.TabAudioMixer.Name = "TabAudioMixer"
        '
        'grpOptions
        '
        resources.ApplyResources(Me.grpOptions, "grpOptions")
        Me.grpOptions.Controls.Add(Me.lblOutputChannels)
        Me.grpOptions.Controls.Add(Me.lstOutputChannel)
        Me.grpOptions.Controls.Add(Me.GroupBox3)
        Me.grpOptions.Controls.Add(Me.GroupBox2)
        Me.grpOptions.Controls.Add(Me.grpVolumeFader)
        Me.grpOptions.Controls.Add(Me.chkVSTEffect2Enable)
        Me.grpOptions.Controls.Add(Me.chkVSTEffect1Enable)
        Me.grpOptions.Controls.Add(Me.lblVSTEffect2Name)
        Me.grpOptions.Controls.Add(Me.lblVSTEffect1Name)
        Me.grpOptions.Controls.Add(Me.lblVSTEffect2)
        Me.grpOptions.Controls.Add(Me.lblVSTEffect1)
        Me.grpOptions.Controls.Add(Me.hscOptionsChannelNumber)
        Me.grpOptions.Controls.Add(Me.grpOptionsEQ)
        Me.grpOptions.Controls.Add(Me.btnVSTEffect2Remove)
        Me.grpOptions.Controls.Add(Me.btnVSTEffect1Remove)
        Me.grpOptions.Controls.Add(Me.btnVSTEffect2Edit)
        Me.grpOptions.Controls.Add(Me.btnVSTEffect1Edit)
        Me.grpOptions.Controls.Add(Me.btnVSTEffect2Load)
        Me.grpOptions.Controls.Add(Me.btnVSTEffect1Load)
        Me.grpOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.TabStop = False
        '
        'lblOutputChannels
        '
        resources.ApplyResources(Me.lblOutputChannels, "lblOutputChannels")
        Me.lblOutputChannels.Name = "lblOutputChannels"
        '
        'lstOutputChannel
        '
        resources.ApplyResources(Me.lstOutputChannel, "lstOutputChannel")
        Me.lstOutputChannel.BackColor = System.Drawing.Color.GhostWhite
        Me.lstOutputChannel.FormattingEnabled = True
        Me.lstOutputChannel.Name = "lstOutputChannel"
        Me.MainToolTip.SetToolTip(Me.lstOutputChannel, resources.GetString("lstOutputChannel.ToolTip"))
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.pboxPan)
        Me.GroupBox3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'pboxPan
        '
        resources.ApplyResources(Me.pboxPan, "pboxPan")
        Me.pboxPan.Name = "pboxPan"
        Me.pboxPan.TabStop = False
        Me.MainToolTip.SetToolTip(Me.pboxPan, resources.GetString("pboxPan.ToolTip"))
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.pboxVarispeed)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'pboxVarispeed
        '
        resources.ApplyResources(Me.pboxVarispeed, "pboxVarispeed")
        Me.pboxVarispeed.Name = "pboxVarispeed"
        Me.pboxVarispeed.TabStop = False
        Me.MainToolTip.SetToolTip(Me.pboxVarispeed, resources.GetString("pboxVarispeed.ToolTip"))
        '
        'grpVolumeFader
        '
        Me.grpVolumeFader.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        resources.ApplyResources(Me.grpVolumeFader, "grpVolumeFader")
        Me.grpVolumeFader.Controls.Add(Me.btnRMSScale)
        Me.grpVolumeFader.Controls.Add(Me.pnlVUPanel)
        Me.grpVolumeFader.Controls.Add(Me.pboxFaderKnob)
        Me.grpVolumeFader.Controls.Add(Me.lblOptionsLevel)
        Me.grpVolumeFader.Controls.Add(Me.pboxFaderTrack)
        Me.grpVolumeFader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpVolumeFader.Name = "grpVolumeFader"
        Me.grpVolumeFader.TabStop = False
        '
        'btnRMSScale
        '
        resources.ApplyResources(Me.btnRMSScale, "btnRMSScale")
        Me.btnRMSScale.Name = "btnRMSScale"
        Me.MainToolTip.SetToolTip(Me.btnRMSScale, resources.GetString("btnRMSScale.ToolTip"))
        Me.btnRMSScale.UseVisualStyleBackColor = True
        '
        'pnlVUPanel
        '
        Me.pnlVUPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        resources.ApplyResources(Me.pnlVUPanel, "pnlVUPanel")
        Me.pnlVUPanel.Controls.Add(Me.lblVURight)
        Me.pnlVUPanel.Controls.Add(Me.lblVULeft)
        Me.pnlVUPanel.Controls.Add(Me.lblLDBR)
        Me.pnlVUPanel.Controls.Add(Me.lblScale)
        Me.pnlVUPanel.Name = "pnlVUPanel"
        Me.MainToolTip.SetToolTip(Me.pnlVUPanel, resources.GetString("pnlVUPanel.ToolTip"))
        '
        'lblVURight
        '
        resources.ApplyResources(Me.lblVURight, "lblVURight")
        Me.lblVURight.BackColor = System.Drawing.Color.Black
        Me.lblVURight.Name = "lblVURight"
        Me.MainToolTip.SetToolTip(Me.lblVURight, resources.GetString("lblVURight.ToolTip"))
        '
        'lblVULeft
        '
        resources.ApplyResources(Me.lblVULeft, "lblVULeft")
        Me.lblVULeft.BackColor = System.Drawing.Color.Black
        Me.lblVULeft.ForeColor = System.Drawing.Color.Black
        Me.lblVULeft.Name = "lblVULeft"
        Me.MainToolTip.SetToolTip(Me.lblVULeft, resources.GetString("lblVULeft.ToolTip"))
        '
        'lblLDBR
        '
        resources.ApplyResources(Me.lblLDBR, "lblLDBR")
        Me.lblLDBR.Name = "lblLDBR"
        Me.MainToolTip.SetToolTip(Me.lblLDBR, resources.GetString("lblLDBR.ToolTip"))
        '
        'lblScale
        '
        resources.ApplyResources(Me.lblScale, "lblScale")
        Me.lblScale.Name = "lblScale"
        Me.MainToolTip.SetToolTip(Me.lblScale, resources.GetString("lblScale.ToolTip"))
        '
        'pboxFaderKnob
        '
        resources.ApplyResources(Me.pboxFaderKnob, "pboxFaderKnob")
        Me.pboxFaderKnob.Name = "pboxFaderKnob"
        Me.pboxFaderKnob.TabStop = False
        Me.MainToolTip.SetToolTip(Me.pboxFaderKnob, resources.GetString("pboxFaderKnob.ToolTip"))
        '
        'lblOptionsLevel
        '
        Me.lblOptionsLevel.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblOptionsLevel, "lblOptionsLevel")
        Me.lblOptionsLevel.Name = "lblOptionsLevel"
        '
        'pboxFaderTrack
        '
        resources.ApplyResources(Me.pboxFaderTrack, "pboxFaderTrack")
        Me.pboxFaderTrack.Name = "pboxFaderTrack"
        Me.pboxFaderTrack.TabStop = False
        '
        'chkVSTEffect2Enable
        '
        resources.ApplyResources(Me.chkVSTEffect2Enable, "chkVSTEffect2Enable")
        Me.chkVSTEffect2Enable.Name = "chkVSTEffect2Enable"
        Me.MainToolTip.SetToolTip(Me.chkVSTEffect2Enable, resources.GetString("chkVSTEffect2Enable.ToolTip"))
        Me.chkVSTEffect2Enable.UseVisualStyleBackColor = True
        '
        'chkVSTEffect1Enable
        '
        resources.ApplyResources(Me.chkVSTEffect1Enable, "chkVSTEffect1Enable")
        Me.chkVSTEffect1Enable.Name = "chkVSTEffect1Enable"
        Me.MainToolTip.SetToolTip(Me.chkVSTEffect1Enable, resources.GetString("chkVSTEffect1Enable.ToolTip"))
        Me.chkVSTEffect1Enable.UseVisualStyleBackColor = True
        '
        'lblVSTEffect2Name
        '
        Me.lblVSTEffect2Name.AutoEllipsis = True
        Me.lblVSTEffect2Name.BackColor = System.Drawing.Color.GhostWhite
        Me.lblVSTEffect2Name.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblVSTEffect2Name, "lblVSTEffect2Name")
        Me.lblVSTEffect2Name.Name = "lblVSTEffect2Name"
        Me.MainToolTip.SetToolTip(Me.lblVSTEffect2Name, resources.GetString("lblVSTEffect2Name.ToolTip"))
        '
        'lblVSTEffect1Name
        '
        Me.lblVSTEffect1Name.AutoEllipsis = True
        Me.lblVSTEffect1Name.BackColor = System.Drawing.Color.GhostWhite
        Me.lblVSTEffect1Name.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblVSTEffect1Name, "lblVSTEffect1Name")
        Me.lblVSTEffect1Name.Name = "lblVSTEffect1Name"
        Me.MainToolTip.SetToolTip(Me.lblVSTEffect1Name, resources.GetString("lblVSTEffect1Name.ToolTip"))
        '
        'lblVSTEffect2
        '
        resources.ApplyResources(Me.lblVSTEffect2, "lblVSTEffect2")
        Me.lblVSTEffect2.Name = "lblVSTEffect2"
        '
        'lblVSTEffect1
        '
        resources.ApplyResources(Me.lblVSTEffect1, "lblVSTEffect1")
        Me.lblVSTEffect1.Name = "lblVSTEffect1"
        '
        'hscOptionsChannelNumber
        '
        resources.ApplyResources(Me.hscOptionsChannelNumber, "hscOptionsChannelNumber")
        Me.hscOptionsChannelNumber.LargeChange = 1
        Me.hscOptionsChannelNumber.Maximum = 64
        Me.hscOptionsChannelNumber.Minimum = 1
        Me.hscOptionsChannelNumber.Name = "hscOptionsChannelNumber"
        Me.MainToolTip.SetToolTip(Me.hscOptionsChannelNumber, resources.GetString("hscOptionsChannelNumber.ToolTip"))
        Me.hscOptionsChannelNumber.Value = 1
        '
        'grpOptionsEQ
        '
        resources.ApplyResources(Me.grpOptionsEQ, "grpOptionsEQ")
        Me.grpOptionsEQ.Controls.Add(Me.lblEQLowMid)
        Me.grpOptionsEQ.Controls.Add(Me.chkEQEnable)
        Me.grpOptionsEQ.Controls.Add(Me.lblEQHigh)
        Me.grpOptionsEQ.Controls.Add(Me.lblEQHighMid)
        Me.grpOptionsEQ.Controls.Add(Me.lblEQLow)
        Me.grpOptionsEQ.Controls.Add(Me.pboxEQLoMidGain)
        Me.grpOptionsEQ.Controls.Add(Me.pboxEQLowGain)
        Me.grpOptionsEQ.Controls.Add(Me.pboxEQHiMidGain)
        Me.grpOptionsEQ.Controls.Add(Me.pboxEQHighGain)
        Me.grpOptionsEQ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpOptionsEQ.Name = "grpOptionsEQ"
        Me.grpOptionsEQ.TabStop = False
        '
        'lblEQLowMid
        '
        resources.ApplyResources(Me.lblEQLowMid, "lblEQLowMid")
        Me.lblEQLowMid.Name = "lblEQLowMid"
        '
        'chkEQEnable
        '
        resources.ApplyResources(Me.chkEQEnable, "chkEQEnable")
        Me.chkEQEnable.BackColor = System.Drawing.SystemColors.Control
        Me.chkEQEnable.Name = "chkEQEnable"
        Me.MainToolTip.SetToolTip(Me.chkEQEnable, resources.GetString("chkEQEnable.ToolTip"))
        Me.chkEQEnable.UseVisualStyleBackColor = False
        '
        'lblEQHigh
        '
        resources.ApplyResources(Me.lblEQHigh, "lblEQHigh")
        Me.lblEQHigh.Name = "lblEQHigh"
        '
        'lblEQHighMid
        '
        resources.ApplyResources(Me.lblEQHighMid, "lblEQHighMid")
        Me.lblEQHighMid.Name = "lblEQHighMid"
        '
        'lblEQLow
        '
        resources.ApplyResources(Me.lblEQLow, "lblEQLow")
        Me.lblEQLow.Name = "lblEQLow"
        '
        'pboxEQLoMidGain
        '
        Me.pboxEQLoMidGain.ContextMenuStrip = Me.ContextMenuEQLoMid
        resources.ApplyResources(Me.pboxEQLoMidGain, "pboxEQLoMidGain")
        Me.pboxEQLoMidGain.Name = "pboxEQLoMidGain"
        Me.pboxEQLoMidGain.TabStop = False
        Me.MainToolTip.SetToolTip(Me.pboxEQLoMidGain, resources.GetString("pboxEQLoMidGain.ToolTip"))
        '
        'ContextMenuEQLoMid
        '
        Me.ContextMenuEQLoMid.BackColor = System.Drawing.Color.GhostWhite
        Me.ContextMenuEQLoMid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuEQLoMidFrequency, Me.ToolStripSeparator34, Me.ContextMenuEQLoMidBandwidth})
        Me.ContextMenuEQLoMid.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ContextMenuEQLoMid.Name = "ContextMenuEQ"
        Me.ContextMenuEQLoMid.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        resources.ApplyResources(Me.ContextMenuEQLoMid, "ContextMenuEQLoMid")
        '
        'ContextMenuEQLoMidFrequency
        '
        Me.ContextMenuEQLoMidFrequency.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuEQLoMidFrequency1, Me.ContextMenuEQLoMidFrequency2, Me.ContextMenuEQLoMidFrequency3})
        Me.ContextMenuEQLoMidFrequency.Name = "ContextMenuEQLoMidFrequency"
        resources.ApplyResources(Me.ContextMenuEQLoMidFrequency, "ContextMenuEQLoMidFrequency")
        '
        'ContextMenuEQLoMidFrequency1
        '
        Me.ContextMenuEQLoMidFrequency1.Name = "ContextMenuEQLoMidFrequency1"
        resources.ApplyResources(Me.ContextMenuEQLoMidFrequency1, "ContextMenuEQLoMidFrequency1")
        '
        'ContextMenuEQLoMidFrequency2
        '
        Me.ContextMenuEQLoMidFrequency2.Checked = True
        Me.ContextMenuEQLoMidFrequency2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ContextMenuEQLoMidFrequency2.Name = "ContextMenuEQLoMidFrequency2"
        resources.ApplyResources(Me.ContextMenuEQLoMidFrequency2, "ContextMenuEQLoMidFrequency2")
        '
        'ContextMenuEQLoMidFrequency3
        '
        Me.ContextMenuEQLoMidFrequency3.Name = "ContextMenuEQLoMidFrequency3"
        resources.ApplyResources(Me.ContextMenuEQLoMidFrequency3, "ContextMenuEQLoMidFrequency3")
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        resources.ApplyResources(Me.ToolStripSeparator34, "ToolStripSeparator34")
        '
        'ContextMenuEQLoMidBandwidth
        '
        Me.ContextMenuEQLoMidBandwidth.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuEQLoMidBandwidth1, Me.ContextMenuEQLoMidBandwidth2, Me.ContextMenuEQLoMidBandwidth3})
        Me.ContextMenuEQLoMidBandwidth.Name = "ContextMenuEQLoMidBandwidth"
        resources.ApplyResources(Me.ContextMenuEQLoMidBandwidth, "ContextMenuEQLoMidBandwidth")
        '
        'ContextMenuEQLoMidBandwidth1
        '
        Me.ContextMenuEQLoMidBandwidth1.Name = "ContextMenuEQLoMidBandwidth1"
        resources.ApplyResources(Me.ContextMenuEQLoMidBandwidth1, "ContextMenuEQLoMidBandwidth1")
        '
        'ContextMenuEQLoMidBandwidth2
        '
        Me.ContextMenuEQLoMidBandwidth2.Checked = True
        Me.ContextMenuEQLoMidBandwidth2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ContextMenuEQLoMidBandwidth2.Name = "ContextMenuEQLoMidBandwidth2"
        resources.ApplyResources(Me.ContextMenuEQLoMidBandwidth2, "ContextMenuEQLoMidBandwidth2")
        '
        'ContextMenuEQLoMidBandwidth3
        '
        Me.ContextMenuEQLoMidBandwidth3.Name = "ContextMenuEQLoMidBandwidth3"
        resources.ApplyResources(Me.ContextMenuEQLoMidBandwidth3, "ContextMenuEQLoMidBandwidth3")
        '
        'pboxEQLowGain
        '
        Me.pboxEQLowGain.ContextMenuStrip = Me.ContextMenuEQLow
        resources.ApplyResources(Me.pboxEQLowGain, "pboxEQLowGain")
        Me.pboxEQLowGain.Name = "pboxEQLowGain"
        Me.pboxEQLowGain.TabStop = False
        Me.MainToolTip.SetToolTip(Me.pboxEQLowGain, resources.GetString("pboxEQLowGain.ToolTip"))
        '
        'ContextMenuEQLow
        '
        Me.ContextMenuEQLow.BackColor = System.Drawing.Color.GhostWhite
        Me.ContextMenuEQLow.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuEQLowFrequency, Me.ToolStripSeparator35, Me.ContextMenuEQLowBandwidth})
        Me.ContextMenuEQLow.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ContextMenuEQLow.Name = "ContextMenuEQ"
        Me.ContextMenuEQLow.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        resources.ApplyResources(Me.ContextMenuEQLow, "ContextMenuEQLow")
        '
        'ContextMenuEQLowFrequency
        '
        Me.ContextMenuEQLowFrequency.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuEQLowFrequency1, Me.ContextMenuEQLowFrequency2, Me.ContextMenuEQLowFrequency3})
        Me.ContextMenuEQLowFrequency.Name = "ContextMenuEQLowFrequency"
        resources.ApplyResources(Me.ContextMenuEQLowFrequency, "ContextMenuEQLowFrequency")
        '
        'ContextMenuEQLowFrequency1
        '
        Me.ContextMenuEQLowFrequency1.Name = "ContextMenuEQLowFrequency1"
        resources.ApplyResources(Me.ContextMenuEQLowFrequency1, "ContextMenuEQLowFrequency1")
        '
        'ContextMenuEQLowFrequency2
        '
        Me.ContextMenuEQLowFrequency2.Checked = True
        Me.ContextMenuEQLowFrequency2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ContextMenuEQLowFrequency2.Name = "ContextMenuEQLowFrequency2"
        resources.ApplyResources(Me.ContextMenuEQLowFrequency2, "ContextMenuEQLowFrequency2")
        '
        'ContextMenuEQLowFrequency3
        '
        Me.ContextMenuEQLowFrequency3.Name = "ContextMenuEQLowFrequency3"
        resources.ApplyResources(Me.ContextMenuEQLowFrequency3, "ContextMenuEQLowFrequency3")
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        resources.ApplyResources(Me.ToolStripSeparator35, "ToolStripSeparator35")
        '
        'ContextMenuEQLowBandwidth
        '
        Me.ContextMenuEQLowBandwidth.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuEQLowBandwidth1, Me.ContextMenuEQLowBandwidth2, Me.ContextMenuEQLowBandwidth3})
        Me.ContextMenuEQLowBandwidth.Name = "ContextMenuEQLowBandwidth"
        resources.ApplyResources(Me.ContextMenuEQLowBandwidth, "ContextMenuEQLowBandwidth")
        '
        'ContextMenuEQLowBandwidth1
        '
        Me.ContextMenuEQLowBandwidth1.Name = "ContextMenuEQLowBandwidth1"
        resources.ApplyResources(Me.ContextMenuEQLowBandwidth1, "ContextMenuEQLowBandwidth1")
        '
        'ContextMenuEQLowBandwidth2
        '
        Me.ContextMenuEQLowBandwidth2.Checked = True
        Me.ContextMenuEQLowBandwidth2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ContextMenuEQLowBandwidth2.Name = "ContextMenuEQLowBandwidth2"
        resources.ApplyResources(Me.ContextMenuEQLowBandwidth2, "ContextMenuEQLowBandwidth2")
        '
        'ContextMenuEQLowBandwidth3
        '
        Me.ContextMenuEQLowBandwidth3.Name = "ContextMenuEQLowBandwidth3"
        resources.ApplyResources(Me.ContextMenuEQLowBandwidth3, "ContextMenuEQLowBandwidth3")
        '
        'pboxEQHiMidGain
        '
        Me.pboxEQHiMidGain.ContextMenuStrip = Me.ContextMenuEQHiMid
        resources.ApplyResources(Me.pboxEQHiMidGain, "pboxEQHiMidGain")
        Me.pboxEQHiMidGain.Name = "pboxEQHiMidGain"
        Me.pboxEQHiMidGain.TabStop = False
        Me.MainToolTip.SetToolTip(Me.pboxEQHiMidGain, resources.GetString("pboxEQHiMidGain.ToolTip"))
        '
        'ContextMenuEQHiMid
        '
        Me.ContextMenuEQHiMid.BackColor = System.Drawing.Color.GhostWhite
        Me.ContextMenuEQHiMid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuEQHiMidFrequency, Me.ToolStripSeparator33, Me.ContextMenuEQHiMidBandwidth})
        Me.ContextMenuEQHiMid.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ContextMenuEQHiMid.Name = "ContextMenuEQ"
        Me.ContextMenuEQHiMid.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        resources.ApplyResources(Me.ContextMenuEQHiMid, "ContextMenuEQHiMid")
        '
        'ContextMenuEQHiMidFrequency
        '
        Me.ContextMenuEQHiMidFrequency.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuEQHiMidFrequency1, Me.ContextMenuEQHiMidFrequency2, Me.ContextMenuEQHiMidFrequency3})
        Me.ContextMenuEQHiMidFrequency.Name = "ContextMenuEQHiMidFrequency"
        resources.ApplyResources(Me.ContextMenuEQHiMidFrequency, "ContextMenuEQHiMidFrequency")
        '
        'ContextMenuEQHiMidFrequency1
        '
        Me.ContextMenuEQHiMidFrequency1.Name = "ContextMenuEQHiMidFrequency1"
        resources.ApplyResources(Me.ContextMenuEQHiMidFrequency1, "ContextMenuEQHiMidFrequency1")
        '
        'ContextMenuEQHiMidFrequency2
        '
        Me.ContextMenuEQHiMidFrequency2.Checked = True
        Me.ContextMenuEQHiMidFrequency2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ContextMenuEQHiMidFrequency2.Name = "ContextMenuEQHiMidFrequency2"
        resources.ApplyResources(Me.ContextMenuEQHiMidFrequency2, "ContextMenuEQHiMidFrequency2")
        '
        'ContextMenuEQHiMidFrequency3
        '
        Me.ContextMenuEQHiMidFrequency3.Name = "ContextMenuEQHiMidFrequency3"
        resources.ApplyResources(Me.ContextMenuEQHiMidFrequency3, "ContextMenuEQHiMidFrequency3")
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        resources.ApplyResources(Me.ToolStripSeparator33, "ToolStripSeparator33")
        '
        'ContextMenuEQHiMidBandwidth
        '
        Me.ContextMenuEQHiMidBandwidth.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuEQHiMidBandwidth1, Me.ContextMenuEQHiMidBandwidth2, Me.ContextMenuEQHiMidBandwidth3})
        Me.ContextMenuEQHiMidBandwidth.Name = "ContextMenuEQHiMidBandwidth"
        resources.ApplyResources(Me.ContextMenuEQHiMidBandwidth, "ContextMenuEQHiMidBandwidth")
        '
        'ContextMenuEQHiMidBandwidth1
        '
        Me.ContextMenuEQHiMidBandwidth1.Name = "ContextMenuEQHiMidBandwidth1"
        resources.ApplyResources(Me.ContextMenuEQHiMidBandwidth1, "ContextMenuEQHiMidBandwidth1")
        '
        'ContextMenuEQHiMidBandwidth2
        '
        Me.ContextMenuEQHiMidBandwidth2.Checked = True
        Me.ContextMenuEQHiMidBandwidth2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ContextMenuEQHiMidBandwidth2.Name = "ContextMenuEQHiMidBandwidth2"
        resources.ApplyResources(Me.ContextMenuEQHiMidBandwidth2, "ContextMenuEQHiMidBandwidth2")
        '
        'ContextMenuEQHiMidBandwidth3
        '
        Me.ContextMenuEQHiMidBandwidth3.Name = "ContextMenuEQHiMidBandwidth3"
        resources.ApplyResources(Me.ContextMenuEQHiMidBandwidth3, "ContextMenuEQHiMidBandwidth3")
        '
        'pboxEQHighGain
        '
        Me.pboxEQHighGain.ContextMenuStrip = Me.ContextMenuEQHigh
        resources.ApplyResources(Me.pboxEQHighGain, "pboxEQHighGain")
        Me.pboxEQHighGain.Name = "pboxEQHighGain"
        Me.pboxEQHighGain.TabStop = False
        Me.MainToolTip.SetToolTip(Me.pboxEQHighGain, resources.GetString("pboxEQHighGain.ToolTip"))
        '
        'ContextMenuEQHigh
        '
        Me.ContextMenuEQHigh.BackColor = System.Drawing.Color.GhostWhite
        Me.ContextMenuEQHigh.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuEQHighFrequency, Me.ToolStripSeparator32, Me.ContextMenuEQHighBandwidth})
        Me.ContextMenuEQHigh.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ContextMenuEQHigh.Name = "ContextMenuEQ"
        Me.ContextMenuEQHigh.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        resources.ApplyResources(Me.ContextMenuEQHigh, "ContextMenuEQHigh")
        '
        'ContextMenuEQHighFrequency
        '
        Me.ContextMenuEQHighFrequency.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuEQHighFrequency1, Me.ContextMenuEQHighFrequency2, Me.ContextMenuEQHighFrequency3})
        Me.ContextMenuEQHighFrequency.Name = "ContextMenuEQHighFrequency"
        resources.ApplyResources(Me.ContextMenuEQHighFrequency, "ContextMenuEQHighFrequency")
        '
        'ContextMenuEQHighFrequency1
        '
        Me.ContextMenuEQHighFrequency1.Name = "ContextMenuEQHighFrequency1"
        resources.ApplyResources(Me.ContextMenuEQHighFrequency1, "ContextMenuEQHighFrequency1")
        '
        'ContextMenuEQHighFrequency2
        '
        Me.ContextMenuEQHighFrequency2.Checked = True
        Me.ContextMenuEQHighFrequency2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ContextMenuEQHighFrequency2.Name = "ContextMenuEQHighFrequency2"
        resources.ApplyResources(Me.ContextMenuEQHighFrequency2, "ContextMenuEQHighFrequency2")
        '
        'ContextMenuEQHighFrequency3
        '
        Me.ContextMenuEQHighFrequency3.Name = "ContextMenuEQHighFrequency3"
        resources.ApplyResources(Me.ContextMenuEQHighFrequency3, "ContextMenuEQHighFrequency3")
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        resources.ApplyResources(Me.ToolStripSeparator32, "ToolStripSeparator32")
        '
        'ContextMenuEQHighBandwidth
        '
        Me.ContextMenuEQHighBandwidth.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuEQHighBandwidth1, Me.ContextMenuEQHighBandwidth2, Me.ContextMenuEQHighBandwidth3})
        Me.ContextMenuEQHighBandwidth.Name = "ContextMenuEQHighBandwidth"
        resources.ApplyResources(Me.ContextMenuEQHighBandwidth, "ContextMenuEQHighBandwidth")
        '
        'ContextMenuEQHighBandwidth1
        '
        Me.ContextMenuEQHighBandwidth1.Name = "ContextMenuEQHighBandwidth1"
        resources.ApplyResources(Me.ContextMenuEQHighBandwidth1, "ContextMenuEQHighBandwidth1")
        '
        'ContextMenuEQHighBandwidth2
        '
        Me.ContextMenuEQHighBandwidth2.Checked = True
        Me.ContextMenuEQHighBandwidth2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ContextMenuEQHighBandwidth2.Name = "ContextMenuEQHighBandwidth2"
        resources.ApplyResources(Me.ContextMenuEQHighBandwidth2, "ContextMenuEQHighBandwidth2")
        '
        'ContextMenuEQHighBandwidth3
        '
        Me.ContextMenuEQHighBandwidth3.Name = "ContextMenuEQHighBandwidth3"
        resources.ApplyResources(Me.ContextMenuEQHighBandwidth3, "ContextMenuEQHighBandwidth3")
        '
        'btnVSTEffect2Remove
        '
        resources.ApplyResources(Me.btnVSTEffect2Remove, "btnVSTEffect2Remove")
        Me.btnVSTEffect2Remove.Name = "btnVSTEffect2Remove"
        Me.MainToolTip.SetToolTip(Me.btnVSTEffect2Remove, resources.GetString("btnVSTEffect2Remove.ToolTip"))
        Me.btnVSTEffect2Remove.UseVisualStyleBackColor = True
        '
        'btnVSTEffect1Remove
        '
        resources.ApplyResources(Me.btnVSTEffect1Remove, "btnVSTEffect1Remove")
        Me.btnVSTEffect1Remove.Name = "btnVSTEffect1Remove"
        Me.MainToolTip.SetToolTip(Me.btnVSTEffect1Remove, resources.GetString("btnVSTEffect1Remove.ToolTip"))
        Me.btnVSTEffect1Remove.UseVisualStyleBackColor = True
        '
        'btnVSTEffect2Edit
        '
        resources.ApplyResources(Me.btnVSTEffect2Edit, "btnVSTEffect2Edit")
        Me.btnVSTEffect2Edit.Name = "btnVSTEffect2Edit"
        Me.MainToolTip.SetToolTip(Me.btnVSTEffect2Edit, resources.GetString("btnVSTEffect2Edit.ToolTip"))
        Me.btnVSTEffect2Edit.UseVisualStyleBackColor = True
        '
        'btnVSTEffect1Edit
        '
        resources.ApplyResources(Me.btnVSTEffect1Edit, "btnVSTEffect1Edit")
        Me.btnVSTEffect1Edit.Name = "btnVSTEffect1Edit"
        Me.MainToolTip.SetToolTip(Me.btnVSTEffect1Edit, resources.GetString("btnVSTEffect1Edit.ToolTip"))
        Me.btnVSTEffect1Edit.UseVisualStyleBackColor = True
        '
        'btnVSTEffect2Load
        '
        resources.ApplyResources(Me.btnVSTEffect2Load, "btnVSTEffect2Load")
        Me.btnVSTEffect2Load.Name = "btnVSTEffect2Load"
        Me.MainToolTip.SetToolTip(Me.btnVSTEffect2Load, resources.GetString("btnVSTEffect2Load.ToolTip"))
        Me.btnVSTEffect2Load.UseVisualStyleBackColor = True
        '
        'btnVSTEffect1Load
        '
        resources.ApplyResources(Me.btnVSTEffect1Load, "btnVSTEffect1Load")
        Me.btnVSTEffect1Load.Name = "btnVSTEffect1Load"
        Me.MainToolTip.SetToolTip(Me.btnVSTEffect1Load, resources.GetString("btnVSTEffect1Load.ToolTip"))
        Me.btnVSTEffect1Load.UseVisualStyleBackColor = True
        '
        'ContextMenuChannelGrid
        '
        Me.ContextMenuChannelGrid.BackColor = System.Drawing.Color.GhostWhite
        resources.ApplyResources(Me.ContextMenuChannelGrid, "ContextMenuChannelGrid")
        Me.ContextMenuChannelGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxOpenSound, Me.ctxSoundPreview, Me.ToolStripSeparator55, Me.ctxChannelOptions, Me.ToolStripSeparator53, Me.ctxGPIOOptions, Me.ToolStripSeparator25, Me.ctxInfoOptions, Me.ToolStripSeparator56, Me.ctxGridOptions, Me.ToolStripSeparator63, Me.ctxCueList, Me.ctxMidiMatrix, Me.ctxRangeEditor})
        Me.ContextMenuChannelGrid.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ContextMenuChannelGrid.Name = "ContextMenuChannelGrid"
        Me.ContextMenuChannelGrid.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        '
        'ctxOpenSound
        '
        Me.ctxOpenSound.Name = "ctxOpenSound"
        resources.ApplyResources(Me.ctxOpenSound, "ctxOpenSound")
        '
        'ctxSoundPreview
        '
        Me.ctxSoundPreview.Name = "ctxSoundPreview"
        resources.ApplyResources(Me.ctxSoundPreview, "ctxSoundPreview")
        '
        'ToolStripSeparator55
        '
        Me.ToolStripSeparator55.Name = "ToolStripSeparator55"
        resources.ApplyResources(Me.ToolStripSeparator55, "ToolStripSeparator55")
        '
        'ctxChannelOptions
        '
        Me.ctxChannelOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxCutChannel, Me.ctxCopyChannel, Me.ctxInsertChannel, Me.ctxPasteChannel, Me.ctxResetChannel, Me.ctxSwapWithPreviousChannel, Me.ctxSwapWithNextChannel, Me.ctxMoveChannelsUp, Me.ctxMoveChannelsDown})
        Me.ctxChannelOptions.Name = "ctxChannelOptions"
        resources.ApplyResources(Me.ctxChannelOptions, "ctxChannelOptions")
        '
        'ctxCutChannel
        '
        Me.ctxCutChannel.Name = "ctxCutChannel"
        resources.ApplyResources(Me.ctxCutChannel, "ctxCutChannel")
        '
        'ctxCopyChannel
        '
        Me.ctxCopyChannel.Name = "ctxCopyChannel"
        resources.ApplyResources(Me.ctxCopyChannel, "ctxCopyChannel")
        '
        'ctxInsertChannel
        '
        Me.ctxInsertChannel.Name = "ctxInsertChannel"
        resources.ApplyResources(Me.ctxInsertChannel, "ctxInsertChannel")
        '
        'ctxPasteChannel
        '
        Me.ctxPasteChannel.Name = "ctxPasteChannel"
        resources.ApplyResources(Me.ctxPasteChannel, "ctxPasteChannel")
        '
        'ctxResetChannel
        '
        Me.ctxResetChannel.Name = "ctxResetChannel"
        resources.ApplyResources(Me.ctxResetChannel, "ctxResetChannel")
        '
        'ctxSwapWithPreviousChannel
        '
        Me.ctxSwapWithPreviousChannel.Name = "ctxSwapWithPreviousChannel"
        resources.ApplyResources(Me.ctxSwapWithPreviousChannel, "ctxSwapWithPreviousChannel")
        '
        'ctxSwapWithNextChannel
        '
        Me.ctxSwapWithNextChannel.Name = "ctxSwapWithNextChannel"
        resources.ApplyResources(Me.ctxSwapWithNextChannel, "ctxSwapWithNextChannel")
    End Sub


End Class
