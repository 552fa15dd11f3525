Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim GridBaseStyle1 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle2 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle3 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle4 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridCellInfo1 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo2 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo3 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridCellInfo4 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo()
        Dim GridBaseStyle5 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle6 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle7 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle8 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        '
        'ctxMoveChannelsUp
        '
        Me.ctxMoveChannelsUp.Name = "ctxMoveChannelsUp"
        resources.ApplyResources(Me.ctxMoveChannelsUp, "ctxMoveChannelsUp")
        '
        'ctxMoveChannelsDown
        '
        Me.ctxMoveChannelsDown.Name = "ctxMoveChannelsDown"
        resources.ApplyResources(Me.ctxMoveChannelsDown, "ctxMoveChannelsDown")
        '
        'ToolStripSeparator53
        '
        Me.ToolStripSeparator53.Name = "ToolStripSeparator53"
        resources.ApplyResources(Me.ToolStripSeparator53, "ToolStripSeparator53")
        '
        'ctxGPIOOptions
        '
        Me.ctxGPIOOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxCutGPIOs, Me.ctxCopyGPIOs, Me.ctxPasteGPIOs, Me.ctxResetGPIOs, Me.ctxMoveGPIOsUp, Me.ctxMoveGPIOsDown})
        Me.ctxGPIOOptions.Name = "ctxGPIOOptions"
        resources.ApplyResources(Me.ctxGPIOOptions, "ctxGPIOOptions")
        '
        'ctxCutGPIOs
        '
        Me.ctxCutGPIOs.Name = "ctxCutGPIOs"
        resources.ApplyResources(Me.ctxCutGPIOs, "ctxCutGPIOs")
        '
        'ctxCopyGPIOs
        '
        Me.ctxCopyGPIOs.Name = "ctxCopyGPIOs"
        resources.ApplyResources(Me.ctxCopyGPIOs, "ctxCopyGPIOs")
        '
        'ctxPasteGPIOs
        '
        Me.ctxPasteGPIOs.Name = "ctxPasteGPIOs"
        resources.ApplyResources(Me.ctxPasteGPIOs, "ctxPasteGPIOs")
        '
        'ctxResetGPIOs
        '
        Me.ctxResetGPIOs.Name = "ctxResetGPIOs"
        resources.ApplyResources(Me.ctxResetGPIOs, "ctxResetGPIOs")
        '
        'ctxMoveGPIOsUp
        '
        Me.ctxMoveGPIOsUp.Name = "ctxMoveGPIOsUp"
        resources.ApplyResources(Me.ctxMoveGPIOsUp, "ctxMoveGPIOsUp")
        '
        'ctxMoveGPIOsDown
        '
        Me.ctxMoveGPIOsDown.Name = "ctxMoveGPIOsDown"
        resources.ApplyResources(Me.ctxMoveGPIOsDown, "ctxMoveGPIOsDown")
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        resources.ApplyResources(Me.ToolStripSeparator25, "ToolStripSeparator25")
        '
        'ctxInfoOptions
        '
        Me.ctxInfoOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxCutInfo, Me.ctxCopyInfo, Me.ctxPasteInfo, Me.ctxClearInfo})
        Me.ctxInfoOptions.Name = "ctxInfoOptions"
        resources.ApplyResources(Me.ctxInfoOptions, "ctxInfoOptions")
        '
        'ctxCutInfo
        '
        Me.ctxCutInfo.Name = "ctxCutInfo"
        resources.ApplyResources(Me.ctxCutInfo, "ctxCutInfo")
        '
        'ctxCopyInfo
        '
        Me.ctxCopyInfo.Name = "ctxCopyInfo"
        resources.ApplyResources(Me.ctxCopyInfo, "ctxCopyInfo")
        '
        'ctxPasteInfo
        '
        Me.ctxPasteInfo.Name = "ctxPasteInfo"
        resources.ApplyResources(Me.ctxPasteInfo, "ctxPasteInfo")
        '
        'ctxClearInfo
        '
        Me.ctxClearInfo.Name = "ctxClearInfo"
        resources.ApplyResources(Me.ctxClearInfo, "ctxClearInfo")
        '
        'ToolStripSeparator56
        '
        Me.ToolStripSeparator56.Name = "ToolStripSeparator56"
        resources.ApplyResources(Me.ToolStripSeparator56, "ToolStripSeparator56")
        '
        'ctxGridOptions
        '
        Me.ctxGridOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxGridFont, Me.ctxColumnSetup, Me.ctxFixedColumns})
        Me.ctxGridOptions.Name = "ctxGridOptions"
        resources.ApplyResources(Me.ctxGridOptions, "ctxGridOptions")
        '
        'ctxGridFont
        '
        Me.ctxGridFont.Name = "ctxGridFont"
        resources.ApplyResources(Me.ctxGridFont, "ctxGridFont")
        '
        'ctxColumnSetup
        '
        Me.ctxColumnSetup.Name = "ctxColumnSetup"
        resources.ApplyResources(Me.ctxColumnSetup, "ctxColumnSetup")
        '
        'ctxFixedColumns
        '
        Me.ctxFixedColumns.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxFixedColumns1, Me.ctxFixedColumns2, Me.ctxFixedColumns3, Me.ctxFixedColumns4, Me.ctxFixedColumns5})
        Me.ctxFixedColumns.Name = "ctxFixedColumns"
        resources.ApplyResources(Me.ctxFixedColumns, "ctxFixedColumns")
        '
        'ctxFixedColumns1
        '
        Me.ctxFixedColumns1.Name = "ctxFixedColumns1"
        resources.ApplyResources(Me.ctxFixedColumns1, "ctxFixedColumns1")
        '
        'ctxFixedColumns2
        '
        Me.ctxFixedColumns2.Name = "ctxFixedColumns2"
        resources.ApplyResources(Me.ctxFixedColumns2, "ctxFixedColumns2")
        '
        'ctxFixedColumns3
        '
        Me.ctxFixedColumns3.Name = "ctxFixedColumns3"
        resources.ApplyResources(Me.ctxFixedColumns3, "ctxFixedColumns3")
        '
        'ctxFixedColumns4
        '
        Me.ctxFixedColumns4.Name = "ctxFixedColumns4"
        resources.ApplyResources(Me.ctxFixedColumns4, "ctxFixedColumns4")
        '
        'ctxFixedColumns5
        '
        Me.ctxFixedColumns5.Name = "ctxFixedColumns5"
        resources.ApplyResources(Me.ctxFixedColumns5, "ctxFixedColumns5")
        '
        'ToolStripSeparator63
        '
        Me.ToolStripSeparator63.Name = "ToolStripSeparator63"
        resources.ApplyResources(Me.ToolStripSeparator63, "ToolStripSeparator63")
        '
        'ctxCueList
        '
        Me.ctxCueList.Name = "ctxCueList"
        resources.ApplyResources(Me.ctxCueList, "ctxCueList")
        '
        'ctxMidiMatrix
        '
        Me.ctxMidiMatrix.Name = "ctxMidiMatrix"
        resources.ApplyResources(Me.ctxMidiMatrix, "ctxMidiMatrix")
        '
        'ctxRangeEditor
        '
        Me.ctxRangeEditor.Name = "ctxRangeEditor"
        resources.ApplyResources(Me.ctxRangeEditor, "ctxRangeEditor")
        '
        'PositionTimer
        '
        Me.PositionTimer.Interval = 1000
        '
        'ColorTimer
        '
        Me.ColorTimer.Interval = 500
        '
        'MainToolTip
        '
        Me.MainToolTip.AutoPopDelay = 3000
        Me.MainToolTip.InitialDelay = 500
        Me.MainToolTip.ReshowDelay = 100
        Me.MainToolTip.ShowAlways = True
        Me.MainToolTip.UseAnimation = False
        Me.MainToolTip.UseFading = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(193, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.StatusStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stbTime, Me.stbStatus, Me.stbRandomPlay, Me.stbMTC})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Tag = "XC"
        '
        'stbTime
        '
        resources.ApplyResources(Me.stbTime, "stbTime")
        Me.stbTime.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.stbTime.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.stbTime.ForeColor = System.Drawing.Color.Black
        Me.stbTime.Name = "stbTime"
        '
        'stbStatus
        '
        resources.ApplyResources(Me.stbStatus, "stbStatus")
        Me.stbStatus.BackColor = System.Drawing.SystemColors.Control
        Me.stbStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.stbStatus.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.stbStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.stbStatus.Name = "stbStatus"
        Me.stbStatus.Spring = True
        '
        'stbRandomPlay
        '
        resources.ApplyResources(Me.stbRandomPlay, "stbRandomPlay")
        Me.stbRandomPlay.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.stbRandomPlay.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.stbRandomPlay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.stbRandomPlay.ForeColor = System.Drawing.Color.Red
        Me.stbRandomPlay.Name = "stbRandomPlay"
        '
        'stbMTC
        '
        resources.ApplyResources(Me.stbMTC, "stbMTC")
        Me.stbMTC.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.stbMTC.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.stbMTC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.stbMTC.Name = "stbMTC"
        '
        'ContextMenuColumnStyle
        '
        Me.ContextMenuColumnStyle.BackColor = System.Drawing.Color.GhostWhite
        Me.ContextMenuColumnStyle.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctxChangeColumnFont, Me.ctxChangeColumnFontColor, Me.ctxChangeColumnBackColor, Me.ctxChangeColumnBorderColor, Me.ToolStripSeparator40, Me.ctxHideColumn, Me.ToolStripSeparator45, Me.ctxResetColumnStyle, Me.ToolStripSeparator43, Me.ctxResetAllColumnStyles})
        Me.ContextMenuColumnStyle.Name = "ContextMenuColumnStyle"
        resources.ApplyResources(Me.ContextMenuColumnStyle, "ContextMenuColumnStyle")
        '
        'ctxChangeColumnFont
        '
        Me.ctxChangeColumnFont.Name = "ctxChangeColumnFont"
        resources.ApplyResources(Me.ctxChangeColumnFont, "ctxChangeColumnFont")
        '
        'ctxChangeColumnFontColor
        '
        resources.ApplyResources(Me.ctxChangeColumnFontColor, "ctxChangeColumnFontColor")
        Me.ctxChangeColumnFontColor.Name = "ctxChangeColumnFontColor"
        '
        'ctxChangeColumnBackColor
        '
        resources.ApplyResources(Me.ctxChangeColumnBackColor, "ctxChangeColumnBackColor")
        Me.ctxChangeColumnBackColor.Name = "ctxChangeColumnBackColor"
        '
        'ctxChangeColumnBorderColor
        '
        resources.ApplyResources(Me.ctxChangeColumnBorderColor, "ctxChangeColumnBorderColor")
        Me.ctxChangeColumnBorderColor.Name = "ctxChangeColumnBorderColor"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        resources.ApplyResources(Me.ToolStripSeparator40, "ToolStripSeparator40")
        '
        'ctxHideColumn
        '
        Me.ctxHideColumn.Name = "ctxHideColumn"
        resources.ApplyResources(Me.ctxHideColumn, "ctxHideColumn")
        '
        'ToolStripSeparator45
        '
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        resources.ApplyResources(Me.ToolStripSeparator45, "ToolStripSeparator45")
        '
        'ctxResetColumnStyle
        '
        Me.ctxResetColumnStyle.Name = "ctxResetColumnStyle"
        resources.ApplyResources(Me.ctxResetColumnStyle, "ctxResetColumnStyle")
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        resources.ApplyResources(Me.ToolStripSeparator43, "ToolStripSeparator43")
        '
        'ctxResetAllColumnStyles
        '
        Me.ctxResetAllColumnStyles.Name = "ctxResetAllColumnStyles"
        resources.ApplyResources(Me.ctxResetAllColumnStyles, "ctxResetAllColumnStyles")
        '
        'TabT3Interface
        '
        resources.ApplyResources(Me.TabT3Interface, "TabT3Interface")
        Me.TabT3Interface.BackColor = System.Drawing.SystemColors.Control
        Me.TabT3Interface.Controls.Add(Me.pnl_T3_Channel_Template)
        Me.TabT3Interface.Controls.Add(Me.rbtn_Channels_57to64)
        Me.TabT3Interface.Controls.Add(Me.rbtn_Channels_49to56)
        Me.TabT3Interface.Controls.Add(Me.rbtn_Channels_41to48)
        Me.TabT3Interface.Controls.Add(Me.rbtn_Channels_33to40)
        Me.TabT3Interface.Controls.Add(Me.rbtn_Channels_25to32)
        Me.TabT3Interface.Controls.Add(Me.rbtn_Channels_17to24)
        Me.TabT3Interface.Controls.Add(Me.rbtn_Channels_9to16)
        Me.TabT3Interface.Controls.Add(Me.rbtn_Channels_1to8)
        Me.TabT3Interface.Controls.Add(Me.ThisIsNeededForTheScrollBarsToAppear)
        Me.TabT3Interface.Name = "TabT3Interface"
        '
        'pnl_T3_Channel_Template
        '
        resources.ApplyResources(Me.pnl_T3_Channel_Template, "pnl_T3_Channel_Template")
        Me.pnl_T3_Channel_Template.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.pnl_T3_Channel_Template.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_T3_Channel_Template.Controls.Add(Me.chk_T3_Range_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.trb_T3_PositionSlider_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.lbl_T3_LevelIndicator_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.lbl_T3_Channelnumber_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.grp_T3_Groups_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.chk_T3_Cue_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.chk_T3_Autostart_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.btn_T3_LoadSound_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.lst_T3_Soundlist_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.txt_T3_Info_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.lbl_T3_PositionLabel_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.lbl_T3_LengthLabel_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.chk_T3_Restart_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.lbl_T3_Length_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.lbl_T3_Position_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.chk_T3_Pause_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.chk_T3_Jump_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.chk_T3_Loop_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.lbl_T3_LevelIndicatorLabel_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.chk_T3_Hold_Template)
        Me.pnl_T3_Channel_Template.Controls.Add(Me.btn_T3_Play_Template)
        Me.pnl_T3_Channel_Template.ForeColor = System.Drawing.Color.Black
        Me.pnl_T3_Channel_Template.Name = "pnl_T3_Channel_Template"
        '
        'chk_T3_Range_Template
        '
        resources.ApplyResources(Me.chk_T3_Range_Template, "chk_T3_Range_Template")
        Me.chk_T3_Range_Template.BackColor = System.Drawing.Color.Transparent
        Me.chk_T3_Range_Template.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chk_T3_Range_Template.Name = "chk_T3_Range_Template"
        Me.chk_T3_Range_Template.UseVisualStyleBackColor = False
        '
        'trb_T3_PositionSlider_Template
        '
        resources.ApplyResources(Me.trb_T3_PositionSlider_Template, "trb_T3_PositionSlider_Template")
        Me.trb_T3_PositionSlider_Template.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.trb_T3_PositionSlider_Template.LargeChange = 10
        Me.trb_T3_PositionSlider_Template.Maximum = 100
        Me.trb_T3_PositionSlider_Template.Name = "trb_T3_PositionSlider_Template"
        Me.trb_T3_PositionSlider_Template.TickFrequency = 5
        '
        'lbl_T3_LevelIndicator_Template
        '
        Me.lbl_T3_LevelIndicator_Template.BackColor = System.Drawing.Color.GhostWhite
        resources.ApplyResources(Me.lbl_T3_LevelIndicator_Template, "lbl_T3_LevelIndicator_Template")
        Me.lbl_T3_LevelIndicator_Template.Name = "lbl_T3_LevelIndicator_Template"
        '
        'lbl_T3_Channelnumber_Template
        '
        Me.lbl_T3_Channelnumber_Template.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lbl_T3_Channelnumber_Template, "lbl_T3_Channelnumber_Template")
        Me.lbl_T3_Channelnumber_Template.Name = "lbl_T3_Channelnumber_Template"
        '
        'grp_T3_Groups_Template
        '
        Me.grp_T3_Groups_Template.BackColor = System.Drawing.Color.Transparent
        Me.grp_T3_Groups_Template.Controls.Add(Me.upd_T3_StopGroup_Template)
        Me.grp_T3_Groups_Template.Controls.Add(Me.upd_T3_PlayGroup_Template)
        Me.grp_T3_Groups_Template.Controls.Add(Me.lbl_T3_StopLabel_Template)
        Me.grp_T3_Groups_Template.Controls.Add(Me.lbl_T3_PlayLabel_Template)
        Me.grp_T3_Groups_Template.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.grp_T3_Groups_Template, "grp_T3_Groups_Template")
        Me.grp_T3_Groups_Template.Name = "grp_T3_Groups_Template"
        Me.grp_T3_Groups_Template.TabStop = False
        '
        'upd_T3_StopGroup_Template
        '
        Me.upd_T3_StopGroup_Template.BackColor = System.Drawing.Color.GhostWhite
        Me.upd_T3_StopGroup_Template.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.upd_T3_StopGroup_Template.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.upd_T3_StopGroup_Template, "upd_T3_StopGroup_Template")
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items1"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items2"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items3"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items4"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items5"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items6"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items7"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items8"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items9"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items10"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items11"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items12"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items13"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items14"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items15"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items16"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items17"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items18"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items19"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items20"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items21"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items22"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items23"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items24"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items25"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items26"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items27"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items28"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items29"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items30"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items31"))
        Me.upd_T3_StopGroup_Template.Items.Add(resources.GetString("upd_T3_StopGroup_Template.Items32"))
        Me.upd_T3_StopGroup_Template.Name = "upd_T3_StopGroup_Template"
        Me.upd_T3_StopGroup_Template.ReadOnly = True
        '
        'upd_T3_PlayGroup_Template
        '
        Me.upd_T3_PlayGroup_Template.BackColor = System.Drawing.Color.GhostWhite
        Me.upd_T3_PlayGroup_Template.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.upd_T3_PlayGroup_Template.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.upd_T3_PlayGroup_Template, "upd_T3_PlayGroup_Template")
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items1"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items2"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items3"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items4"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items5"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items6"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items7"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items8"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items9"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items10"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items11"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items12"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items13"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items14"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items15"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items16"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items17"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items18"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items19"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items20"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items21"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items22"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items23"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items24"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items25"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items26"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items27"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items28"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items29"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items30"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items31"))
        Me.upd_T3_PlayGroup_Template.Items.Add(resources.GetString("upd_T3_PlayGroup_Template.Items32"))
        Me.upd_T3_PlayGroup_Template.Name = "upd_T3_PlayGroup_Template"
        Me.upd_T3_PlayGroup_Template.ReadOnly = True
        '
        'lbl_T3_StopLabel_Template
        '
        resources.ApplyResources(Me.lbl_T3_StopLabel_Template, "lbl_T3_StopLabel_Template")
        Me.lbl_T3_StopLabel_Template.Name = "lbl_T3_StopLabel_Template"
        '
        'lbl_T3_PlayLabel_Template
        '
        resources.ApplyResources(Me.lbl_T3_PlayLabel_Template, "lbl_T3_PlayLabel_Template")
        Me.lbl_T3_PlayLabel_Template.Name = "lbl_T3_PlayLabel_Template"
        '
        'chk_T3_Cue_Template
        '
        resources.ApplyResources(Me.chk_T3_Cue_Template, "chk_T3_Cue_Template")
        Me.chk_T3_Cue_Template.BackColor = System.Drawing.Color.Transparent
        Me.chk_T3_Cue_Template.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chk_T3_Cue_Template.Name = "chk_T3_Cue_Template"
        Me.chk_T3_Cue_Template.UseVisualStyleBackColor = False
        '
        'chk_T3_Autostart_Template
        '
        resources.ApplyResources(Me.chk_T3_Autostart_Template, "chk_T3_Autostart_Template")
        Me.chk_T3_Autostart_Template.BackColor = System.Drawing.Color.Transparent
        Me.chk_T3_Autostart_Template.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chk_T3_Autostart_Template.Name = "chk_T3_Autostart_Template"
        Me.chk_T3_Autostart_Template.UseVisualStyleBackColor = False
        '
        'btn_T3_LoadSound_Template
        '
        Me.btn_T3_LoadSound_Template.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.btn_T3_LoadSound_Template.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.btn_T3_LoadSound_Template.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(140, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.btn_T3_LoadSound_Template.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.btn_T3_LoadSound_Template.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        resources.ApplyResources(Me.btn_T3_LoadSound_Template, "btn_T3_LoadSound_Template")
        Me.btn_T3_LoadSound_Template.ForeColor = System.Drawing.Color.White
        Me.btn_T3_LoadSound_Template.Name = "btn_T3_LoadSound_Template"
        Me.btn_T3_LoadSound_Template.UseVisualStyleBackColor = True
        '
        'lst_T3_Soundlist_Template
        '
        Me.lst_T3_Soundlist_Template.BackColor = System.Drawing.Color.GhostWhite
        Me.lst_T3_Soundlist_Template.ContextMenuStrip = Me.ContextMenuSoundlist
        Me.lst_T3_Soundlist_Template.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lst_T3_Soundlist_Template.FormattingEnabled = True
        resources.ApplyResources(Me.lst_T3_Soundlist_Template, "lst_T3_Soundlist_Template")
        Me.lst_T3_Soundlist_Template.Name = "lst_T3_Soundlist_Template"
        '
        'txt_T3_Info_Template
        '
        Me.txt_T3_Info_Template.BackColor = System.Drawing.Color.GhostWhite
        Me.txt_T3_Info_Template.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_T3_Info_Template.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.txt_T3_Info_Template, "txt_T3_Info_Template")
        Me.txt_T3_Info_Template.Name = "txt_T3_Info_Template"
        '
        'lbl_T3_PositionLabel_Template
        '
        Me.lbl_T3_PositionLabel_Template.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lbl_T3_PositionLabel_Template, "lbl_T3_PositionLabel_Template")
        Me.lbl_T3_PositionLabel_Template.Name = "lbl_T3_PositionLabel_Template"
        '
        'lbl_T3_LengthLabel_Template
        '
        resources.ApplyResources(Me.lbl_T3_LengthLabel_Template, "lbl_T3_LengthLabel_Template")
        Me.lbl_T3_LengthLabel_Template.Name = "lbl_T3_LengthLabel_Template"
        '
        'chk_T3_Restart_Template
        '
        resources.ApplyResources(Me.chk_T3_Restart_Template, "chk_T3_Restart_Template")
        Me.chk_T3_Restart_Template.BackColor = System.Drawing.Color.Transparent
        Me.chk_T3_Restart_Template.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chk_T3_Restart_Template.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.chk_T3_Restart_Template.Name = "chk_T3_Restart_Template"
        Me.chk_T3_Restart_Template.UseVisualStyleBackColor = False
        '
        'lbl_T3_Length_Template
        '
        Me.lbl_T3_Length_Template.BackColor = System.Drawing.Color.GhostWhite
        Me.lbl_T3_Length_Template.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lbl_T3_Length_Template, "lbl_T3_Length_Template")
        Me.lbl_T3_Length_Template.ForeColor = System.Drawing.Color.Black
        Me.lbl_T3_Length_Template.Name = "lbl_T3_Length_Template"
        '
        'lbl_T3_Position_Template
        '
        Me.lbl_T3_Position_Template.BackColor = System.Drawing.Color.GhostWhite
        Me.lbl_T3_Position_Template.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_T3_Position_Template.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.lbl_T3_Position_Template, "lbl_T3_Position_Template")
        Me.lbl_T3_Position_Template.ForeColor = System.Drawing.Color.Black
        Me.lbl_T3_Position_Template.Name = "lbl_T3_Position_Template"
        '
        'chk_T3_Pause_Template
        '
        resources.ApplyResources(Me.chk_T3_Pause_Template, "chk_T3_Pause_Template")
        Me.chk_T3_Pause_Template.BackColor = System.Drawing.Color.Transparent
        Me.chk_T3_Pause_Template.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chk_T3_Pause_Template.Name = "chk_T3_Pause_Template"
        Me.chk_T3_Pause_Template.UseVisualStyleBackColor = False
        '
        'chk_T3_Jump_Template
        '
        resources.ApplyResources(Me.chk_T3_Jump_Template, "chk_T3_Jump_Template")
        Me.chk_T3_Jump_Template.BackColor = System.Drawing.Color.Transparent
        Me.chk_T3_Jump_Template.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chk_T3_Jump_Template.Name = "chk_T3_Jump_Template"
        Me.chk_T3_Jump_Template.UseVisualStyleBackColor = False
        '
        'chk_T3_Loop_Template
        '
        resources.ApplyResources(Me.chk_T3_Loop_Template, "chk_T3_Loop_Template")
        Me.chk_T3_Loop_Template.BackColor = System.Drawing.Color.Transparent
        Me.chk_T3_Loop_Template.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chk_T3_Loop_Template.Name = "chk_T3_Loop_Template"
        Me.chk_T3_Loop_Template.UseVisualStyleBackColor = False
        '
        'lbl_T3_LevelIndicatorLabel_Template
        '
        Me.lbl_T3_LevelIndicatorLabel_Template.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lbl_T3_LevelIndicatorLabel_Template, "lbl_T3_LevelIndicatorLabel_Template")
        Me.lbl_T3_LevelIndicatorLabel_Template.ForeColor = System.Drawing.Color.DimGray
        Me.lbl_T3_LevelIndicatorLabel_Template.Name = "lbl_T3_LevelIndicatorLabel_Template"
        '
        'chk_T3_Hold_Template
        '
        resources.ApplyResources(Me.chk_T3_Hold_Template, "chk_T3_Hold_Template")
        Me.chk_T3_Hold_Template.BackColor = System.Drawing.Color.Transparent
        Me.chk_T3_Hold_Template.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.chk_T3_Hold_Template.Name = "chk_T3_Hold_Template"
        Me.chk_T3_Hold_Template.UseVisualStyleBackColor = False
        '
        'btn_T3_Play_Template
        '
        Me.btn_T3_Play_Template.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.btn_T3_Play_Template.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(140, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.btn_T3_Play_Template.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.btn_T3_Play_Template.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        resources.ApplyResources(Me.btn_T3_Play_Template, "btn_T3_Play_Template")
        Me.btn_T3_Play_Template.ForeColor = System.Drawing.Color.White
        Me.btn_T3_Play_Template.Name = "btn_T3_Play_Template"
        Me.btn_T3_Play_Template.UseVisualStyleBackColor = False
        '
        'rbtn_Channels_57to64
        '
        resources.ApplyResources(Me.rbtn_Channels_57to64, "rbtn_Channels_57to64")
        Me.rbtn_Channels_57to64.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtn_Channels_57to64.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.rbtn_Channels_57to64.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.rbtn_Channels_57to64.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.rbtn_Channels_57to64.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtn_Channels_57to64.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.rbtn_Channels_57to64.ForeColor = System.Drawing.Color.White
        Me.rbtn_Channels_57to64.Name = "rbtn_Channels_57to64"
        Me.rbtn_Channels_57to64.UseVisualStyleBackColor = False
        '
        'rbtn_Channels_49to56
        '
        resources.ApplyResources(Me.rbtn_Channels_49to56, "rbtn_Channels_49to56")
        Me.rbtn_Channels_49to56.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtn_Channels_49to56.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.rbtn_Channels_49to56.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.rbtn_Channels_49to56.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.rbtn_Channels_49to56.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtn_Channels_49to56.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.rbtn_Channels_49to56.ForeColor = System.Drawing.Color.White
        Me.rbtn_Channels_49to56.Name = "rbtn_Channels_49to56"
        Me.rbtn_Channels_49to56.UseVisualStyleBackColor = False
        '
        'rbtn_Channels_41to48
        '
        resources.ApplyResources(Me.rbtn_Channels_41to48, "rbtn_Channels_41to48")
        Me.rbtn_Channels_41to48.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtn_Channels_41to48.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.rbtn_Channels_41to48.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.rbtn_Channels_41to48.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.rbtn_Channels_41to48.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtn_Channels_41to48.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.rbtn_Channels_41to48.ForeColor = System.Drawing.Color.White
        Me.rbtn_Channels_41to48.Name = "rbtn_Channels_41to48"
        Me.rbtn_Channels_41to48.UseVisualStyleBackColor = False
        '
        'rbtn_Channels_33to40
        '
        resources.ApplyResources(Me.rbtn_Channels_33to40, "rbtn_Channels_33to40")
        Me.rbtn_Channels_33to40.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtn_Channels_33to40.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.rbtn_Channels_33to40.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.rbtn_Channels_33to40.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.rbtn_Channels_33to40.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtn_Channels_33to40.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.rbtn_Channels_33to40.ForeColor = System.Drawing.Color.White
        Me.rbtn_Channels_33to40.Name = "rbtn_Channels_33to40"
        Me.rbtn_Channels_33to40.UseVisualStyleBackColor = False
        '
        'rbtn_Channels_25to32
        '
        resources.ApplyResources(Me.rbtn_Channels_25to32, "rbtn_Channels_25to32")
        Me.rbtn_Channels_25to32.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtn_Channels_25to32.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.rbtn_Channels_25to32.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.rbtn_Channels_25to32.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.rbtn_Channels_25to32.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtn_Channels_25to32.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.rbtn_Channels_25to32.ForeColor = System.Drawing.Color.White
        Me.rbtn_Channels_25to32.Name = "rbtn_Channels_25to32"
        Me.rbtn_Channels_25to32.UseVisualStyleBackColor = False
        '
        'rbtn_Channels_17to24
        '
        resources.ApplyResources(Me.rbtn_Channels_17to24, "rbtn_Channels_17to24")
        Me.rbtn_Channels_17to24.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtn_Channels_17to24.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.rbtn_Channels_17to24.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.rbtn_Channels_17to24.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.rbtn_Channels_17to24.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtn_Channels_17to24.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.rbtn_Channels_17to24.ForeColor = System.Drawing.Color.White
        Me.rbtn_Channels_17to24.Name = "rbtn_Channels_17to24"
        Me.rbtn_Channels_17to24.UseVisualStyleBackColor = False
        '
        'rbtn_Channels_9to16
        '
        resources.ApplyResources(Me.rbtn_Channels_9to16, "rbtn_Channels_9to16")
        Me.rbtn_Channels_9to16.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtn_Channels_9to16.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.rbtn_Channels_9to16.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.rbtn_Channels_9to16.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.rbtn_Channels_9to16.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtn_Channels_9to16.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.rbtn_Channels_9to16.ForeColor = System.Drawing.Color.White
        Me.rbtn_Channels_9to16.Name = "rbtn_Channels_9to16"
        Me.rbtn_Channels_9to16.UseVisualStyleBackColor = False
        '
        'rbtn_Channels_1to8
        '
        resources.ApplyResources(Me.rbtn_Channels_1to8, "rbtn_Channels_1to8")
        Me.rbtn_Channels_1to8.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtn_Channels_1to8.Checked = True
        Me.rbtn_Channels_1to8.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.rbtn_Channels_1to8.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.rbtn_Channels_1to8.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.rbtn_Channels_1to8.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.rbtn_Channels_1to8.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.rbtn_Channels_1to8.ForeColor = System.Drawing.Color.White
        Me.rbtn_Channels_1to8.Name = "rbtn_Channels_1to8"
        Me.rbtn_Channels_1to8.TabStop = True
        Me.rbtn_Channels_1to8.UseVisualStyleBackColor = False
        '
        'ThisIsNeededForTheScrollBarsToAppear
        '
        Me.ThisIsNeededForTheScrollBarsToAppear.BackColor = System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer))
        resources.ApplyResources(Me.ThisIsNeededForTheScrollBarsToAppear, "ThisIsNeededForTheScrollBarsToAppear")
        Me.ThisIsNeededForTheScrollBarsToAppear.Name = "ThisIsNeededForTheScrollBarsToAppear"
        Me.ThisIsNeededForTheScrollBarsToAppear.TabStop = False
        '
        'TabGrid
        '
        Me.TabGrid.BackColor = System.Drawing.SystemColors.Control
        Me.TabGrid.Controls.Add(Me.SfGrid)
        resources.ApplyResources(Me.TabGrid, "TabGrid")
        Me.TabGrid.Name = "TabGrid"
        '
        'SfGrid
        '
        Me.SfGrid.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(222, Byte), Integer))
        GridBaseStyle1.Name = "Header"
        GridBaseStyle1.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.None)
        GridBaseStyle1.StyleInfo.Borders.Left = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.None)
        GridBaseStyle1.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.None)
        GridBaseStyle1.StyleInfo.Borders.Top = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.None)
        GridBaseStyle1.StyleInfo.CellType = "Header"
        GridBaseStyle1.StyleInfo.Font.Bold = True
        GridBaseStyle1.StyleInfo.Font.Facename = "Segoe UI"
        GridBaseStyle1.StyleInfo.Font.Italic = False
        GridBaseStyle1.StyleInfo.Font.Size = 9.0!
        GridBaseStyle1.StyleInfo.Font.Strikeout = False
        GridBaseStyle1.StyleInfo.Font.Underline = False
        GridBaseStyle1.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridBaseStyle1.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(184, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(216, Byte), Integer)))
        GridBaseStyle1.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridBaseStyle2.Name = "Standard"
        GridBaseStyle2.StyleInfo.Font.Facename = "Tahoma"
        GridBaseStyle2.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.SystemColors.Window)
        GridBaseStyle3.Name = "Column Header"
        GridBaseStyle3.StyleInfo.BaseStyle = "Header"
        GridBaseStyle3.StyleInfo.Font.Bold = True
        GridBaseStyle3.StyleInfo.Font.Facename = "Segoe UI"
        GridBaseStyle3.StyleInfo.Font.Italic = False
        GridBaseStyle3.StyleInfo.Font.Size = 9.0!
        GridBaseStyle3.StyleInfo.Font.Strikeout = False
        GridBaseStyle3.StyleInfo.Font.Underline = False
        GridBaseStyle3.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridBaseStyle3.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridBaseStyle4.Name = "Row Header"
        GridBaseStyle4.StyleInfo.BaseStyle = "Header"
        GridBaseStyle4.StyleInfo.Font.Bold = True
        GridBaseStyle4.StyleInfo.Font.Facename = "Segoe UI"
        GridBaseStyle4.StyleInfo.Font.Italic = False
        GridBaseStyle4.StyleInfo.Font.Size = 9.0!
        GridBaseStyle4.StyleInfo.Font.Strikeout = False
        GridBaseStyle4.StyleInfo.Font.Underline = False
        GridBaseStyle4.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridBaseStyle4.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Left
        GridBaseStyle4.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Horizontal, System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(184, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(216, Byte), Integer)))
        Me.SfGrid.BaseStylesMap.AddRange(New Syncfusion.Windows.Forms.Grid.GridBaseStyle() {GridBaseStyle1, GridBaseStyle2, GridBaseStyle3, GridBaseStyle4})
        Me.SfGrid.ColWidthEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridColWidth() {New Syncfusion.Windows.Forms.Grid.GridColWidth(0, 35)})
        Me.SfGrid.DefaultRowHeight = 20
        resources.ApplyResources(Me.SfGrid, "SfGrid")
        Me.SfGrid.ForeColor = System.Drawing.SystemColors.ControlText
        GridCellInfo1.Col = -1
        GridCellInfo1.Row = -1
        GridCellInfo1.StyleInfo.Font.Bold = False
        GridCellInfo1.StyleInfo.Font.Facename = "Tahoma"
        GridCellInfo1.StyleInfo.Font.Italic = False
        GridCellInfo1.StyleInfo.Font.Size = 8.25!
        GridCellInfo1.StyleInfo.Font.Strikeout = False
        GridCellInfo1.StyleInfo.Font.Underline = False
        GridCellInfo1.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo2.Col = -1
        GridCellInfo2.Row = -1
        GridCellInfo2.StyleInfo.Font.Bold = False
        GridCellInfo2.StyleInfo.Font.Facename = "Tahoma"
        GridCellInfo2.StyleInfo.Font.Italic = False
        GridCellInfo2.StyleInfo.Font.Size = 8.25!
        GridCellInfo2.StyleInfo.Font.Strikeout = False
        GridCellInfo2.StyleInfo.Font.Underline = False
        GridCellInfo2.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo3.Col = -1
        GridCellInfo3.Row = -1
        GridCellInfo3.StyleInfo.Font.Bold = False
        GridCellInfo3.StyleInfo.Font.Facename = "Tahoma"
        GridCellInfo3.StyleInfo.Font.Italic = False
        GridCellInfo3.StyleInfo.Font.Size = 8.25!
        GridCellInfo3.StyleInfo.Font.Strikeout = False
        GridCellInfo3.StyleInfo.Font.Underline = False
        GridCellInfo3.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        GridCellInfo4.Col = -1
        GridCellInfo4.Row = -1
        GridCellInfo4.StyleInfo.Font.Bold = False
        GridCellInfo4.StyleInfo.Font.Facename = "Tahoma"
        GridCellInfo4.StyleInfo.Font.Italic = False
        GridCellInfo4.StyleInfo.Font.Size = 8.25!
        GridCellInfo4.StyleInfo.Font.Strikeout = False
        GridCellInfo4.StyleInfo.Font.Underline = False
        GridCellInfo4.StyleInfo.Font.Unit = System.Drawing.GraphicsUnit.Point
        Me.SfGrid.GridCells.AddRange(New Syncfusion.Windows.Forms.Grid.GridCellInfo() {GridCellInfo1, GridCellInfo2, GridCellInfo3, GridCellInfo4})
        Me.SfGrid.GridOfficeScrollBars = Syncfusion.Windows.Forms.OfficeScrollBars.Office2007
        Me.SfGrid.GridVisualStyles = Syncfusion.Windows.Forms.GridVisualStyles.Office2007Silver
        Me.SfGrid.Name = "SfGrid"
        Me.SfGrid.Office2007ScrollBars = True
        Me.SfGrid.Office2007ScrollBarsColorScheme = Syncfusion.Windows.Forms.Office2007ColorScheme.Silver
        Me.SfGrid.Office2010ScrollBarsColorScheme = Syncfusion.Windows.Forms.Office2010ColorScheme.Silver
        Me.SfGrid.Properties.GridLineColor = System.Drawing.Color.FromArgb(CType(CType(109, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(109, Byte), Integer))
        Me.SfGrid.RowHeightEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridRowHeight() {New Syncfusion.Windows.Forms.Grid.GridRowHeight(0, 25)})
        Me.SfGrid.SerializeCellsBehavior = Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior.SerializeAsRangeStylesIntoCode
        Me.SfGrid.SmartSizeBox = False
        Me.SfGrid.ThemeName = "Office2007Silver"
        Me.SfGrid.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfGrid.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonBorderColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGrid.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonDisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGrid.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfGrid.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonHoverBackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.SfGrid.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.SfGrid.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonPressedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGrid.ThemeStyle.HorizontalScrollBarStyle.ArrowButtonPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfGrid.ThemeStyle.HorizontalScrollBarStyle.ScrollBarBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGrid.ThemeStyle.HorizontalScrollBarStyle.ThumbBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfGrid.ThemeStyle.HorizontalScrollBarStyle.ThumbColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfGrid.ThemeStyle.HorizontalScrollBarStyle.ThumbDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfGrid.ThemeStyle.HorizontalScrollBarStyle.ThumbDisabledColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGrid.ThemeStyle.HorizontalScrollBarStyle.ThumbHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfGrid.ThemeStyle.HorizontalScrollBarStyle.ThumbHoverColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfGrid.ThemeStyle.HorizontalScrollBarStyle.ThumbPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfGrid.ThemeStyle.HorizontalScrollBarStyle.ThumbPressedColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfGrid.ThemeStyle.VerticalScrollBarStyle.ArrowButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfGrid.ThemeStyle.VerticalScrollBarStyle.ArrowButtonBorderColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGrid.ThemeStyle.VerticalScrollBarStyle.ArrowButtonDisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGrid.ThemeStyle.VerticalScrollBarStyle.ArrowButtonDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfGrid.ThemeStyle.VerticalScrollBarStyle.ArrowButtonHoverBackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer))
        Me.SfGrid.ThemeStyle.VerticalScrollBarStyle.ArrowButtonHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.SfGrid.ThemeStyle.VerticalScrollBarStyle.ArrowButtonPressedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGrid.ThemeStyle.VerticalScrollBarStyle.ArrowButtonPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfGrid.ThemeStyle.VerticalScrollBarStyle.ScrollBarBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGrid.ThemeStyle.VerticalScrollBarStyle.ThumbBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfGrid.ThemeStyle.VerticalScrollBarStyle.ThumbColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SfGrid.ThemeStyle.VerticalScrollBarStyle.ThumbDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.SfGrid.ThemeStyle.VerticalScrollBarStyle.ThumbDisabledColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.SfGrid.ThemeStyle.VerticalScrollBarStyle.ThumbHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.SfGrid.ThemeStyle.VerticalScrollBarStyle.ThumbHoverColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfGrid.ThemeStyle.VerticalScrollBarStyle.ThumbPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.SfGrid.ThemeStyle.VerticalScrollBarStyle.ThumbPressedColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfGrid.UseRightToLeftCompatibleTextBox = True
        '
        'tabLeft
        '
        resources.ApplyResources(Me.tabLeft, "tabLeft")
        Me.tabLeft.Controls.Add(Me.TabGrid)
        Me.tabLeft.Controls.Add(Me.TabT3Interface)
        Me.tabLeft.Controls.Add(Me.TabLogging)
        Me.tabLeft.HotTrack = True
        Me.tabLeft.Name = "tabLeft"
        Me.tabLeft.SelectedIndex = 0
        Me.tabLeft.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        '
        'TabLogging
        '
        Me.TabLogging.Controls.Add(Me.SfGridLogging)
        resources.ApplyResources(Me.TabLogging, "TabLogging")
        Me.TabLogging.Name = "TabLogging"
        Me.TabLogging.UseVisualStyleBackColor = True
        '
        'SfGridLogging
        '
        Me.SfGridLogging.AllowSelection = Syncfusion.Windows.Forms.Grid.GridSelectionFlags.None
        Me.SfGridLogging.ApplyVisualStyles = False
        Me.SfGridLogging.BackColor = System.Drawing.Color.GhostWhite
        GridBaseStyle5.Name = "Header"
        GridBaseStyle5.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle5.StyleInfo.Borders.Left = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.None)
        GridBaseStyle5.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle5.StyleInfo.Borders.Top = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.None)
        GridBaseStyle5.StyleInfo.CellType = "Header"
        GridBaseStyle5.StyleInfo.Font.Bold = False
        GridBaseStyle5.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle5.StyleInfo.Text = ""
        GridBaseStyle5.StyleInfo.Themed = False
        GridBaseStyle5.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridBaseStyle6.Name = "Standard"
        GridBaseStyle6.StyleInfo.Font.Facename = "Segoe UI"
        GridBaseStyle6.StyleInfo.Font.Size = 9.0!
        GridBaseStyle6.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.SystemColors.Window)
        GridBaseStyle6.StyleInfo.Themed = False
        GridBaseStyle7.Name = "Column Header"
        GridBaseStyle7.StyleInfo.BaseStyle = "Header"
        GridBaseStyle7.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle7.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle7.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridBaseStyle7.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle7.StyleInfo.Themed = False
        GridBaseStyle8.Name = "Row Header"
        GridBaseStyle8.StyleInfo.BaseStyle = "Header"
        GridBaseStyle8.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle8.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGray)
        GridBaseStyle8.StyleInfo.CellAppearance = Syncfusion.Windows.Forms.Grid.GridCellAppearance.Flat
        GridBaseStyle8.StyleInfo.Font.Bold = False
        GridBaseStyle8.StyleInfo.Font.Facename = "Segoe UI"
        GridBaseStyle8.StyleInfo.Font.Size = 9.0!
        GridBaseStyle8.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridBaseStyle8.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle8.StyleInfo.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.ShowCurrentRow
        GridBaseStyle8.StyleInfo.Themed = False
        GridBaseStyle8.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        Me.SfGridLogging.BaseStylesMap.AddRange(New Syncfusion.Windows.Forms.Grid.GridBaseStyle() {GridBaseStyle5, GridBaseStyle6, GridBaseStyle7, GridBaseStyle8})
        Me.SfGridLogging.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SfGridLogging.CanApplyTheme = False
        Me.SfGridLogging.ColCount = 6
    End Sub

End Class
