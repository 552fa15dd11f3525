Partial Class Preferences
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Preferences))
        Dim GridCellInfo79 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
        Dim GridCellInfo80 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
        Dim GridCellInfo81 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
        Dim GridCellInfo82 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
        Dim GridCellInfo83 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
        Dim GridCellInfo84 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
        Dim GridCellInfo85 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
        Dim GridCellInfo86 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
        Dim GridCellInfo87 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
        Dim GridCellInfo88 As Syncfusion.Windows.Forms.Grid.GridCellInfo = New Syncfusion.Windows.Forms.Grid.GridCellInfo
        GridCellInfo79.Col = -1
        GridCellInfo79.Row = -1
        GridCellInfo79.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo79.StyleInfo.Font.Size = 9.0!
        GridCellInfo79.StyleInfo.Text = ""
        GridCellInfo80.Col = 1
        GridCellInfo80.Row = -1
        GridCellInfo80.StyleInfo.CellType = "CheckBox"
        GridCellInfo80.StyleInfo.CellValueType = GetType(Boolean)
        GridCellInfo80.StyleInfo.CheckBoxOptions.CheckedValue = "True"
        GridCellInfo80.StyleInfo.CheckBoxOptions.UncheckedValue = "False"
        GridCellInfo80.StyleInfo.Font.Bold = False
        GridCellInfo80.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo80.StyleInfo.Font.Size = 9.0!
        GridCellInfo80.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo80.StyleInfo.Text = "False"
        GridCellInfo80.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo81.Col = 2
        GridCellInfo81.Row = -1
        GridCellInfo81.StyleInfo.CellType = "Static"
        GridCellInfo81.StyleInfo.DropDownStyle = Syncfusion.Windows.Forms.Grid.GridDropDownStyle.Exclusive
        GridCellInfo81.StyleInfo.Font.Bold = False
        GridCellInfo81.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo81.StyleInfo.Font.Size = 9.0!
        GridCellInfo81.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Left
        GridCellInfo81.StyleInfo.MaskEdit.Mask = "99:99:999"
        GridCellInfo81.StyleInfo.Text = ""
        GridCellInfo81.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo82.Col = 3
        GridCellInfo82.Row = -1
        GridCellInfo82.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridCellInfo83.Col = 0
        GridCellInfo83.Row = 0
        GridCellInfo83.StyleInfo.Font.Bold = False
        GridCellInfo83.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridCellInfo83.StyleInfo.Text = "#"
        GridCellInfo84.Col = 1
        GridCellInfo84.Row = 0
        GridCellInfo84.StyleInfo.Font.Bold = False
        GridCellInfo84.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo84.StyleInfo.Text = "Show"
        GridCellInfo85.Col = 2
        GridCellInfo85.Row = 0
        GridCellInfo85.StyleInfo.Font.Bold = False
        GridCellInfo85.StyleInfo.Font.Facename = "Segoe UI"
        GridCellInfo85.StyleInfo.Font.Size = 9.0!
        GridCellInfo85.StyleInfo.Text = "Original Name"
        GridCellInfo86.Col = 3
        GridCellInfo86.Row = 0
        GridCellInfo86.StyleInfo.Text = "Display Name"
        GridCellInfo87.Col = 2
        GridCellInfo87.Row = 1
        GridCellInfo87.StyleInfo.Text = ""
        GridCellInfo88.Col = 3
        GridCellInfo88.Row = 1
        GridCellInfo88.StyleInfo.Text = ""
        Me.SfOutputDeviceNamesGrid.GridCells.AddRange(New Syncfusion.Windows.Forms.Grid.GridCellInfo() {GridCellInfo79, GridCellInfo80, GridCellInfo81, GridCellInfo82, GridCellInfo83, GridCellInfo84, GridCellInfo85, GridCellInfo86, GridCellInfo87, GridCellInfo88})
        Me.SfOutputDeviceNamesGrid.HorizontalThumbTrack = True
        Me.SfOutputDeviceNamesGrid.HScrollBehavior = CType(9, Syncfusion.Windows.Forms.Grid.GridScrollbarMode)
        Me.SfOutputDeviceNamesGrid.HScrollPixel = True
        Me.SfOutputDeviceNamesGrid.MouseWheelScrollLines = 1
        Me.SfOutputDeviceNamesGrid.Name = "SfOutputDeviceNamesGrid"
        Me.SfOutputDeviceNamesGrid.NumberedColHeaders = False
        Me.SfOutputDeviceNamesGrid.NumberedRowHeaders = False
        Me.SfOutputDeviceNamesGrid.Properties.Buttons3D = False
        Me.SfOutputDeviceNamesGrid.Properties.FixedLinesColor = System.Drawing.Color.Black
        Me.SfOutputDeviceNamesGrid.Properties.GridLineColor = System.Drawing.Color.DarkGray
        Me.SfOutputDeviceNamesGrid.Properties.ResizingCellsLinesColor = System.Drawing.Color.DarkGray
        Me.SfOutputDeviceNamesGrid.Properties.RowHeaders = False
        Me.SfOutputDeviceNamesGrid.ResizeColsBehavior = CType(2, Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior)
        Me.SfOutputDeviceNamesGrid.ResizeRowsBehavior = Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior.None
        Me.SfOutputDeviceNamesGrid.RowHeightEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridRowHeight() {New Syncfusion.Windows.Forms.Grid.GridRowHeight(0, 22)})
        Me.SfOutputDeviceNamesGrid.SelectCellsMouseButtonsMask = System.Windows.Forms.MouseButtons.Left
        Me.SfOutputDeviceNamesGrid.SerializeCellsBehavior = CType(0, Syncfusion.Windows.Forms.Grid.GridSerializeCellsBehavior)
        Me.SfOutputDeviceNamesGrid.ShowCurrentCellBorderBehavior = CType(1, Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder)
        Me.SfOutputDeviceNamesGrid.ShowRowHeaders = False
        Me.SfOutputDeviceNamesGrid.SmartSizeBox = False
        Me.SfOutputDeviceNamesGrid.ThemeName = "SystemTheme"
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).HorizontalScrollBarStyle.ArrowButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).HorizontalScrollBarStyle.ArrowButtonBorderColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).HorizontalScrollBarStyle.ArrowButtonDisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).HorizontalScrollBarStyle.ArrowButtonDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).HorizontalScrollBarStyle.ArrowButtonHoverBackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).HorizontalScrollBarStyle.ArrowButtonHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).HorizontalScrollBarStyle.ArrowButtonPressedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).HorizontalScrollBarStyle.ArrowButtonPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).HorizontalScrollBarStyle.ScrollBarBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).HorizontalScrollBarStyle.ThumbBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).HorizontalScrollBarStyle.ThumbColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).HorizontalScrollBarStyle.ThumbDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).HorizontalScrollBarStyle.ThumbDisabledColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).HorizontalScrollBarStyle.ThumbHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).HorizontalScrollBarStyle.ThumbHoverColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).HorizontalScrollBarStyle.ThumbPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).HorizontalScrollBarStyle.ThumbPressedColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ArrowButtonBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ArrowButtonBorderColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ArrowButtonDisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ArrowButtonDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ArrowButtonHoverBackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ArrowButtonHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ArrowButtonPressedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ArrowButtonPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ScrollBarBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ThumbBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ThumbColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ThumbDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ThumbDisabledColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ThumbHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ThumbHoverColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ThumbPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        CType(Me.SfOutputDeviceNamesGrid.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ThumbPressedColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfOutputDeviceNamesGrid.UseRightToLeftCompatibleTextBox = True
        Me.SfOutputDeviceNamesGrid.VerticalThumbTrack = True
        Me.SfOutputDeviceNamesGrid.VScrollBehavior = CType(9, Syncfusion.Windows.Forms.Grid.GridScrollbarMode)
        Me.SfOutputDeviceNamesGrid.VScrollPixel = True
        resources.ApplyResources(Me.btnDeviceNamesSave, "btnDeviceNamesSave")
        Me.btnDeviceNamesSave.Name = "btnDeviceNamesSave"
        Me.PreferencesToolTip.SetToolTip(Me.btnDeviceNamesSave, resources.GetString("btnDeviceNamesSave.ToolTip"))
        Me.btnDeviceNamesSave.UseVisualStyleBackColor = True
        '
        'tabAudioEngine
        '
        Me.tabAudioEngine.BackColor = System.Drawing.SystemColors.Control
        Me.tabAudioEngine.Controls.Add(Me.chkAutoCueDetection)
        Me.tabAudioEngine.Controls.Add(Me.chkSwapRearAndCenterSpeakers)
        Me.tabAudioEngine.Controls.Add(Me.btnSetDefaultVolume)
        Me.tabAudioEngine.Controls.Add(Me.updDefaultVolume)
        Me.tabAudioEngine.Controls.Add(Me.lblDefaultVolume)
        Me.tabAudioEngine.Controls.Add(Me.updCuePointdB)
        Me.tabAudioEngine.Controls.Add(Me.lblCuePointDetection)
        Me.tabAudioEngine.Controls.Add(Me.grpChannelPlayback)
        Me.tabAudioEngine.Controls.Add(Me.grpBufferSize)
        Me.tabAudioEngine.Controls.Add(Me.grpSampleRate)
        Me.tabAudioEngine.Controls.Add(Me.grpAudioDriver)
        resources.ApplyResources(Me.tabAudioEngine, "tabAudioEngine")
        Me.tabAudioEngine.Name = "tabAudioEngine"
        '
        'chkAutoCueDetection
        '
        resources.ApplyResources(Me.chkAutoCueDetection, "chkAutoCueDetection")
        Me.chkAutoCueDetection.Name = "chkAutoCueDetection"
        Me.PreferencesToolTip.SetToolTip(Me.chkAutoCueDetection, resources.GetString("chkAutoCueDetection.ToolTip"))
        Me.chkAutoCueDetection.UseVisualStyleBackColor = True
        '
        'chkSwapRearAndCenterSpeakers
        '
        resources.ApplyResources(Me.chkSwapRearAndCenterSpeakers, "chkSwapRearAndCenterSpeakers")
        Me.chkSwapRearAndCenterSpeakers.Name = "chkSwapRearAndCenterSpeakers"
        Me.PreferencesToolTip.SetToolTip(Me.chkSwapRearAndCenterSpeakers, resources.GetString("chkSwapRearAndCenterSpeakers.ToolTip"))
        Me.chkSwapRearAndCenterSpeakers.UseVisualStyleBackColor = True
        '
        'btnSetDefaultVolume
        '
        resources.ApplyResources(Me.btnSetDefaultVolume, "btnSetDefaultVolume")
        Me.btnSetDefaultVolume.Name = "btnSetDefaultVolume"
        Me.PreferencesToolTip.SetToolTip(Me.btnSetDefaultVolume, resources.GetString("btnSetDefaultVolume.ToolTip"))
        Me.btnSetDefaultVolume.UseVisualStyleBackColor = True
        '
        'updDefaultVolume
        '
        Me.updDefaultVolume.BackColor = System.Drawing.Color.GhostWhite
        resources.ApplyResources(Me.updDefaultVolume, "updDefaultVolume")
        Me.updDefaultVolume.ForeColor = System.Drawing.Color.Black
        Me.updDefaultVolume.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.updDefaultVolume.Minimum = New Decimal(New Integer() {99, 0, 0, -2147483648})
        Me.updDefaultVolume.Name = "updDefaultVolume"
        Me.PreferencesToolTip.SetToolTip(Me.updDefaultVolume, resources.GetString("updDefaultVolume.ToolTip"))
        '
        'lblDefaultVolume
        '
        resources.ApplyResources(Me.lblDefaultVolume, "lblDefaultVolume")
        Me.lblDefaultVolume.Name = "lblDefaultVolume"
        Me.PreferencesToolTip.SetToolTip(Me.lblDefaultVolume, resources.GetString("lblDefaultVolume.ToolTip"))
        '
        'updCuePointdB
        '
        Me.updCuePointdB.BackColor = System.Drawing.Color.GhostWhite
        resources.ApplyResources(Me.updCuePointdB, "updCuePointdB")
        Me.updCuePointdB.ForeColor = System.Drawing.Color.Black
        Me.updCuePointdB.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.updCuePointdB.Minimum = New Decimal(New Integer() {99, 0, 0, -2147483648})
        Me.updCuePointdB.Name = "updCuePointdB"
        Me.PreferencesToolTip.SetToolTip(Me.updCuePointdB, resources.GetString("updCuePointdB.ToolTip"))
        Me.updCuePointdB.Value = New Decimal(New Integer() {24, 0, 0, -2147483648})
        '
        'lblCuePointDetection
        '
        resources.ApplyResources(Me.lblCuePointDetection, "lblCuePointDetection")
        Me.lblCuePointDetection.Name = "lblCuePointDetection"
        Me.PreferencesToolTip.SetToolTip(Me.lblCuePointDetection, resources.GetString("lblCuePointDetection.ToolTip"))
        '
        'grpChannelPlayback
        '
        Me.grpChannelPlayback.Controls.Add(Me.cmbFadeInTime)
        Me.grpChannelPlayback.Controls.Add(Me.lblFadeInTime)
        resources.ApplyResources(Me.grpChannelPlayback, "grpChannelPlayback")
        Me.grpChannelPlayback.Name = "grpChannelPlayback"
        Me.grpChannelPlayback.TabStop = False
        '
        'cmbFadeInTime
        '
        Me.cmbFadeInTime.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbFadeInTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFadeInTime.ForeColor = System.Drawing.Color.Black
        Me.cmbFadeInTime.FormattingEnabled = True
        Me.cmbFadeInTime.Items.AddRange(New Object() {resources.GetString("cmbFadeInTime.Items"), resources.GetString("cmbFadeInTime.Items1"), resources.GetString("cmbFadeInTime.Items2"), resources.GetString("cmbFadeInTime.Items3"), resources.GetString("cmbFadeInTime.Items4"), resources.GetString("cmbFadeInTime.Items5"), resources.GetString("cmbFadeInTime.Items6"), resources.GetString("cmbFadeInTime.Items7"), resources.GetString("cmbFadeInTime.Items8"), resources.GetString("cmbFadeInTime.Items9"), resources.GetString("cmbFadeInTime.Items10")})
        resources.ApplyResources(Me.cmbFadeInTime, "cmbFadeInTime")
        Me.cmbFadeInTime.Name = "cmbFadeInTime"
        Me.PreferencesToolTip.SetToolTip(Me.cmbFadeInTime, resources.GetString("cmbFadeInTime.ToolTip"))
        '
        'lblFadeInTime
        '
        resources.ApplyResources(Me.lblFadeInTime, "lblFadeInTime")
        Me.lblFadeInTime.Name = "lblFadeInTime"
        Me.PreferencesToolTip.SetToolTip(Me.lblFadeInTime, resources.GetString("lblFadeInTime.ToolTip"))
        '
        'grpBufferSize
        '
        Me.grpBufferSize.Controls.Add(Me.btnASIOPanel)
        Me.grpBufferSize.Controls.Add(Me.cmbDSWASAPIBufferSize)
        Me.grpBufferSize.Controls.Add(Me.txtASIOPanel)
        Me.grpBufferSize.Controls.Add(Me.txtDSBufferSize)
        resources.ApplyResources(Me.grpBufferSize, "grpBufferSize")
        Me.grpBufferSize.Name = "grpBufferSize"
        Me.grpBufferSize.TabStop = False
        '
        'btnASIOPanel
        '
        resources.ApplyResources(Me.btnASIOPanel, "btnASIOPanel")
        Me.btnASIOPanel.Name = "btnASIOPanel"
        Me.PreferencesToolTip.SetToolTip(Me.btnASIOPanel, resources.GetString("btnASIOPanel.ToolTip"))
        Me.btnASIOPanel.UseVisualStyleBackColor = True
        '
        'cmbDSWASAPIBufferSize
        '
        Me.cmbDSWASAPIBufferSize.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbDSWASAPIBufferSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDSWASAPIBufferSize.ForeColor = System.Drawing.Color.Black
        Me.cmbDSWASAPIBufferSize.FormattingEnabled = True
        Me.cmbDSWASAPIBufferSize.Items.AddRange(New Object() {resources.GetString("cmbDSWASAPIBufferSize.Items"), resources.GetString("cmbDSWASAPIBufferSize.Items1"), resources.GetString("cmbDSWASAPIBufferSize.Items2"), resources.GetString("cmbDSWASAPIBufferSize.Items3"), resources.GetString("cmbDSWASAPIBufferSize.Items4"), resources.GetString("cmbDSWASAPIBufferSize.Items5"), resources.GetString("cmbDSWASAPIBufferSize.Items6"), resources.GetString("cmbDSWASAPIBufferSize.Items7"), resources.GetString("cmbDSWASAPIBufferSize.Items8"), resources.GetString("cmbDSWASAPIBufferSize.Items9"), resources.GetString("cmbDSWASAPIBufferSize.Items10"), resources.GetString("cmbDSWASAPIBufferSize.Items11"), resources.GetString("cmbDSWASAPIBufferSize.Items12"), resources.GetString("cmbDSWASAPIBufferSize.Items13"), resources.GetString("cmbDSWASAPIBufferSize.Items14"), resources.GetString("cmbDSWASAPIBufferSize.Items15"), resources.GetString("cmbDSWASAPIBufferSize.Items16")})
        resources.ApplyResources(Me.cmbDSWASAPIBufferSize, "cmbDSWASAPIBufferSize")
        Me.cmbDSWASAPIBufferSize.Name = "cmbDSWASAPIBufferSize"
        Me.PreferencesToolTip.SetToolTip(Me.cmbDSWASAPIBufferSize, resources.GetString("cmbDSWASAPIBufferSize.ToolTip"))
        '
        'txtASIOPanel
        '
        resources.ApplyResources(Me.txtASIOPanel, "txtASIOPanel")
        Me.txtASIOPanel.Name = "txtASIOPanel"
        Me.PreferencesToolTip.SetToolTip(Me.txtASIOPanel, resources.GetString("txtASIOPanel.ToolTip"))
        '
        'txtDSBufferSize
        '
        resources.ApplyResources(Me.txtDSBufferSize, "txtDSBufferSize")
        Me.txtDSBufferSize.Name = "txtDSBufferSize"
        Me.PreferencesToolTip.SetToolTip(Me.txtDSBufferSize, resources.GetString("txtDSBufferSize.ToolTip"))
        '
        'grpSampleRate
        '
        Me.grpSampleRate.Controls.Add(Me.rbtnSampleRate96)
        Me.grpSampleRate.Controls.Add(Me.rbtnSampleRate88)
        Me.grpSampleRate.Controls.Add(Me.rbtnSampleRate48)
        Me.grpSampleRate.Controls.Add(Me.rbtnSampleRate44)
        resources.ApplyResources(Me.grpSampleRate, "grpSampleRate")
        Me.grpSampleRate.Name = "grpSampleRate"
        Me.grpSampleRate.TabStop = False
        '
        'rbtnSampleRate96
        '
        resources.ApplyResources(Me.rbtnSampleRate96, "rbtnSampleRate96")
        Me.rbtnSampleRate96.Name = "rbtnSampleRate96"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnSampleRate96, resources.GetString("rbtnSampleRate96.ToolTip"))
        Me.rbtnSampleRate96.UseVisualStyleBackColor = True
        '
        'rbtnSampleRate88
        '
        resources.ApplyResources(Me.rbtnSampleRate88, "rbtnSampleRate88")
        Me.rbtnSampleRate88.Name = "rbtnSampleRate88"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnSampleRate88, resources.GetString("rbtnSampleRate88.ToolTip"))
        Me.rbtnSampleRate88.UseVisualStyleBackColor = True
        '
        'rbtnSampleRate48
        '
        resources.ApplyResources(Me.rbtnSampleRate48, "rbtnSampleRate48")
        Me.rbtnSampleRate48.Checked = True
        Me.rbtnSampleRate48.Name = "rbtnSampleRate48"
        Me.rbtnSampleRate48.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.rbtnSampleRate48, resources.GetString("rbtnSampleRate48.ToolTip"))
        Me.rbtnSampleRate48.UseVisualStyleBackColor = True
        '
        'rbtnSampleRate44
        '
        resources.ApplyResources(Me.rbtnSampleRate44, "rbtnSampleRate44")
        Me.rbtnSampleRate44.Name = "rbtnSampleRate44"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnSampleRate44, resources.GetString("rbtnSampleRate44.ToolTip"))
        Me.rbtnSampleRate44.UseVisualStyleBackColor = True
        '
        'grpAudioDriver
        '
        Me.grpAudioDriver.BackColor = System.Drawing.Color.Transparent
        Me.grpAudioDriver.Controls.Add(Me.rbtnWASAPIDriver)
        Me.grpAudioDriver.Controls.Add(Me.rbtnDirectSoundDriver)
        Me.grpAudioDriver.Controls.Add(Me.rbtnASIODriver)
        resources.ApplyResources(Me.grpAudioDriver, "grpAudioDriver")
        Me.grpAudioDriver.Name = "grpAudioDriver"
        Me.grpAudioDriver.TabStop = False
        '
        'rbtnWASAPIDriver
        '
        resources.ApplyResources(Me.rbtnWASAPIDriver, "rbtnWASAPIDriver")
        Me.rbtnWASAPIDriver.Name = "rbtnWASAPIDriver"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnWASAPIDriver, resources.GetString("rbtnWASAPIDriver.ToolTip"))
        Me.rbtnWASAPIDriver.UseVisualStyleBackColor = True
        '
        'rbtnDirectSoundDriver
        '
        resources.ApplyResources(Me.rbtnDirectSoundDriver, "rbtnDirectSoundDriver")
        Me.rbtnDirectSoundDriver.Checked = True
        Me.rbtnDirectSoundDriver.Name = "rbtnDirectSoundDriver"
        Me.rbtnDirectSoundDriver.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.rbtnDirectSoundDriver, resources.GetString("rbtnDirectSoundDriver.ToolTip"))
        Me.rbtnDirectSoundDriver.UseVisualStyleBackColor = True
        '
        'rbtnASIODriver
        '
        resources.ApplyResources(Me.rbtnASIODriver, "rbtnASIODriver")
        Me.rbtnASIODriver.Name = "rbtnASIODriver"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnASIODriver, resources.GetString("rbtnASIODriver.ToolTip"))
        Me.rbtnASIODriver.UseVisualStyleBackColor = True
        '
        'tabPreferences
        '
        Me.tabPreferences.Controls.Add(Me.tabGlobal)
        Me.tabPreferences.Controls.Add(Me.tabAudioEngine)
        Me.tabPreferences.Controls.Add(Me.tabOutputDevice)
        Me.tabPreferences.Controls.Add(Me.tabAdvanced)
        Me.tabPreferences.Controls.Add(Me.tabTRRemotes)
        Me.tabPreferences.Controls.Add(Me.tabTD1Display)
        Me.tabPreferences.Controls.Add(Me.tabXKeysRemotes)
        Me.tabPreferences.Controls.Add(Me.tabJLCRemotes)
        Me.tabPreferences.Controls.Add(Me.tabTouchscreen)
        Me.tabPreferences.Controls.Add(Me.tabGPIO)
        Me.tabPreferences.Controls.Add(Me.tabMidiSetup)
        Me.tabPreferences.Controls.Add(Me.tabLogging)
        Me.tabPreferences.Controls.Add(Me.tabFolders)
        Me.tabPreferences.Controls.Add(Me.tabLicense)
        Me.tabPreferences.HotTrack = True
        resources.ApplyResources(Me.tabPreferences, "tabPreferences")
        Me.tabPreferences.Multiline = True
        Me.tabPreferences.Name = "tabPreferences"
        Me.tabPreferences.SelectedIndex = 0
        Me.tabPreferences.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        '
        'tabAdvanced
        '
        Me.tabAdvanced.BackColor = System.Drawing.SystemColors.Control
        Me.tabAdvanced.Controls.Add(Me.grpOptionsAudio)
        Me.tabAdvanced.Controls.Add(Me.grpOptionsGrid)
        Me.tabAdvanced.Controls.Add(Me.chkIncludeGPIOsInChannelOperations)
        Me.tabAdvanced.Controls.Add(Me.chkResetChannelWhenAllSoundsRemoved)
        resources.ApplyResources(Me.tabAdvanced, "tabAdvanced")
        Me.tabAdvanced.Name = "tabAdvanced"
        '
        'grpOptionsAudio
        '
        Me.grpOptionsAudio.Controls.Add(Me.lblEndSignalRange)
        Me.grpOptionsAudio.Controls.Add(Me.updEndSignalRange)
        Me.grpOptionsAudio.Controls.Add(Me.chkJumpOnSoundEndOnly)
        Me.grpOptionsAudio.Controls.Add(Me.chkIndividualStopForPlayGroups)
        Me.grpOptionsAudio.Controls.Add(Me.chkRangePlaybackOnTheFly)
        Me.grpOptionsAudio.Controls.Add(Me.chkPreventClicks)
        Me.grpOptionsAudio.Controls.Add(Me.chkLoadSoundsDelayed)
        Me.grpOptionsAudio.Controls.Add(Me.cmbSoundLoadDelay)
        Me.grpOptionsAudio.Controls.Add(Me.lblmsec)
        resources.ApplyResources(Me.grpOptionsAudio, "grpOptionsAudio")
        Me.grpOptionsAudio.Name = "grpOptionsAudio"
        Me.grpOptionsAudio.TabStop = False
        '
        'lblEndSignalRange
        '
        resources.ApplyResources(Me.lblEndSignalRange, "lblEndSignalRange")
        Me.lblEndSignalRange.Name = "lblEndSignalRange"
        Me.PreferencesToolTip.SetToolTip(Me.lblEndSignalRange, resources.GetString("lblEndSignalRange.ToolTip"))
        '
        'updEndSignalRange
        '
        Me.updEndSignalRange.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.updEndSignalRange, "updEndSignalRange")
        Me.updEndSignalRange.ForeColor = System.Drawing.Color.Black
        Me.updEndSignalRange.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.updEndSignalRange.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.updEndSignalRange.Name = "updEndSignalRange"
        Me.PreferencesToolTip.SetToolTip(Me.updEndSignalRange, resources.GetString("updEndSignalRange.ToolTip"))
        Me.updEndSignalRange.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'chkJumpOnSoundEndOnly
        '
        resources.ApplyResources(Me.chkJumpOnSoundEndOnly, "chkJumpOnSoundEndOnly")
        Me.chkJumpOnSoundEndOnly.Name = "chkJumpOnSoundEndOnly"
        Me.PreferencesToolTip.SetToolTip(Me.chkJumpOnSoundEndOnly, resources.GetString("chkJumpOnSoundEndOnly.ToolTip"))
        Me.chkJumpOnSoundEndOnly.UseVisualStyleBackColor = True
        '
        'chkIndividualStopForPlayGroups
        '
        resources.ApplyResources(Me.chkIndividualStopForPlayGroups, "chkIndividualStopForPlayGroups")
        Me.chkIndividualStopForPlayGroups.Name = "chkIndividualStopForPlayGroups"
        Me.PreferencesToolTip.SetToolTip(Me.chkIndividualStopForPlayGroups, resources.GetString("chkIndividualStopForPlayGroups.ToolTip"))
        Me.chkIndividualStopForPlayGroups.UseVisualStyleBackColor = True
        '
        'chkRangePlaybackOnTheFly
        '
        resources.ApplyResources(Me.chkRangePlaybackOnTheFly, "chkRangePlaybackOnTheFly")
        Me.chkRangePlaybackOnTheFly.Name = "chkRangePlaybackOnTheFly"
        Me.PreferencesToolTip.SetToolTip(Me.chkRangePlaybackOnTheFly, resources.GetString("chkRangePlaybackOnTheFly.ToolTip"))
        Me.chkRangePlaybackOnTheFly.UseVisualStyleBackColor = True
        '
        'chkPreventClicks
        '
        resources.ApplyResources(Me.chkPreventClicks, "chkPreventClicks")
        Me.chkPreventClicks.Checked = True
        Me.chkPreventClicks.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPreventClicks.Name = "chkPreventClicks"
        Me.PreferencesToolTip.SetToolTip(Me.chkPreventClicks, resources.GetString("chkPreventClicks.ToolTip"))
        Me.chkPreventClicks.UseVisualStyleBackColor = True
        '
        'chkLoadSoundsDelayed
        '
        resources.ApplyResources(Me.chkLoadSoundsDelayed, "chkLoadSoundsDelayed")
        Me.chkLoadSoundsDelayed.Checked = True
        Me.chkLoadSoundsDelayed.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLoadSoundsDelayed.Name = "chkLoadSoundsDelayed"
        Me.PreferencesToolTip.SetToolTip(Me.chkLoadSoundsDelayed, resources.GetString("chkLoadSoundsDelayed.ToolTip"))
        Me.chkLoadSoundsDelayed.UseVisualStyleBackColor = True
        '
        'cmbSoundLoadDelay
        '
        Me.cmbSoundLoadDelay.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbSoundLoadDelay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSoundLoadDelay.FormattingEnabled = True
        Me.cmbSoundLoadDelay.Items.AddRange(New Object() {resources.GetString("cmbSoundLoadDelay.Items"), resources.GetString("cmbSoundLoadDelay.Items1"), resources.GetString("cmbSoundLoadDelay.Items2"), resources.GetString("cmbSoundLoadDelay.Items3"), resources.GetString("cmbSoundLoadDelay.Items4"), resources.GetString("cmbSoundLoadDelay.Items5"), resources.GetString("cmbSoundLoadDelay.Items6"), resources.GetString("cmbSoundLoadDelay.Items7"), resources.GetString("cmbSoundLoadDelay.Items8")})
        resources.ApplyResources(Me.cmbSoundLoadDelay, "cmbSoundLoadDelay")
        Me.cmbSoundLoadDelay.Name = "cmbSoundLoadDelay"
        '
        'lblmsec
        '
        resources.ApplyResources(Me.lblmsec, "lblmsec")
        Me.lblmsec.Name = "lblmsec"
        Me.PreferencesToolTip.SetToolTip(Me.lblmsec, resources.GetString("lblmsec.ToolTip"))
        '
        'grpOptionsGrid
        '
        Me.grpOptionsGrid.Controls.Add(Me.chkShowStatusOnRowheader)
        Me.grpOptionsGrid.Controls.Add(Me.chkAddPlusCharacterToChannelnumber)
        Me.grpOptionsGrid.Controls.Add(Me.chkPixelScrolling)
        Me.grpOptionsGrid.Controls.Add(Me.chkLoadLastGridLayout)
        Me.grpOptionsGrid.Controls.Add(Me.chkNoGridUpdates)
        Me.grpOptionsGrid.Controls.Add(Me.chkActivateSoundlist)
        Me.grpOptionsGrid.Controls.Add(Me.chkSelectChannel)
        Me.grpOptionsGrid.Controls.Add(Me.chkCloseDropdowns)
        resources.ApplyResources(Me.grpOptionsGrid, "grpOptionsGrid")
        Me.grpOptionsGrid.Name = "grpOptionsGrid"
        Me.grpOptionsGrid.TabStop = False
        '
        'chkShowStatusOnRowheader
        '
        resources.ApplyResources(Me.chkShowStatusOnRowheader, "chkShowStatusOnRowheader")
        Me.chkShowStatusOnRowheader.Name = "chkShowStatusOnRowheader"
        Me.PreferencesToolTip.SetToolTip(Me.chkShowStatusOnRowheader, resources.GetString("chkShowStatusOnRowheader.ToolTip"))
        Me.chkShowStatusOnRowheader.UseVisualStyleBackColor = True
        '
        'chkAddPlusCharacterToChannelnumber
        '
        resources.ApplyResources(Me.chkAddPlusCharacterToChannelnumber, "chkAddPlusCharacterToChannelnumber")
        Me.chkAddPlusCharacterToChannelnumber.Name = "chkAddPlusCharacterToChannelnumber"
        Me.PreferencesToolTip.SetToolTip(Me.chkAddPlusCharacterToChannelnumber, resources.GetString("chkAddPlusCharacterToChannelnumber.ToolTip"))
        Me.chkAddPlusCharacterToChannelnumber.UseVisualStyleBackColor = True
        '
        'chkPixelScrolling
        '
        resources.ApplyResources(Me.chkPixelScrolling, "chkPixelScrolling")
        Me.chkPixelScrolling.Checked = True
        Me.chkPixelScrolling.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPixelScrolling.Name = "chkPixelScrolling"
        Me.PreferencesToolTip.SetToolTip(Me.chkPixelScrolling, resources.GetString("chkPixelScrolling.ToolTip"))
        Me.chkPixelScrolling.UseVisualStyleBackColor = True
        '
        'chkLoadLastGridLayout
        '
        resources.ApplyResources(Me.chkLoadLastGridLayout, "chkLoadLastGridLayout")
        Me.chkLoadLastGridLayout.Checked = True
        Me.chkLoadLastGridLayout.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLoadLastGridLayout.Name = "chkLoadLastGridLayout"
        Me.PreferencesToolTip.SetToolTip(Me.chkLoadLastGridLayout, resources.GetString("chkLoadLastGridLayout.ToolTip"))
        Me.chkLoadLastGridLayout.UseVisualStyleBackColor = True
        '
        'chkNoGridUpdates
        '
        resources.ApplyResources(Me.chkNoGridUpdates, "chkNoGridUpdates")
        Me.chkNoGridUpdates.Checked = True
        Me.chkNoGridUpdates.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNoGridUpdates.Name = "chkNoGridUpdates"
        Me.PreferencesToolTip.SetToolTip(Me.chkNoGridUpdates, resources.GetString("chkNoGridUpdates.ToolTip"))
        Me.chkNoGridUpdates.UseVisualStyleBackColor = True
        '
        'chkActivateSoundlist
        '
        resources.ApplyResources(Me.chkActivateSoundlist, "chkActivateSoundlist")
        Me.chkActivateSoundlist.Checked = True
        Me.chkActivateSoundlist.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkActivateSoundlist.Name = "chkActivateSoundlist"
        Me.PreferencesToolTip.SetToolTip(Me.chkActivateSoundlist, resources.GetString("chkActivateSoundlist.ToolTip"))
        Me.chkActivateSoundlist.UseVisualStyleBackColor = True
        '
        'chkSelectChannel
        '
        resources.ApplyResources(Me.chkSelectChannel, "chkSelectChannel")
        Me.chkSelectChannel.Name = "chkSelectChannel"
        Me.PreferencesToolTip.SetToolTip(Me.chkSelectChannel, resources.GetString("chkSelectChannel.ToolTip"))
        Me.chkSelectChannel.UseVisualStyleBackColor = True
        '
        'chkCloseDropdowns
        '
        resources.ApplyResources(Me.chkCloseDropdowns, "chkCloseDropdowns")
        Me.chkCloseDropdowns.Checked = True
        Me.chkCloseDropdowns.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCloseDropdowns.Name = "chkCloseDropdowns"
        Me.PreferencesToolTip.SetToolTip(Me.chkCloseDropdowns, resources.GetString("chkCloseDropdowns.ToolTip"))
        Me.chkCloseDropdowns.UseVisualStyleBackColor = True
        '
        'chkIncludeGPIOsInChannelOperations
        '
        resources.ApplyResources(Me.chkIncludeGPIOsInChannelOperations, "chkIncludeGPIOsInChannelOperations")
        Me.chkIncludeGPIOsInChannelOperations.Name = "chkIncludeGPIOsInChannelOperations"
        Me.PreferencesToolTip.SetToolTip(Me.chkIncludeGPIOsInChannelOperations, resources.GetString("chkIncludeGPIOsInChannelOperations.ToolTip"))
        Me.chkIncludeGPIOsInChannelOperations.UseVisualStyleBackColor = True
        '
        'chkResetChannelWhenAllSoundsRemoved
        '
        resources.ApplyResources(Me.chkResetChannelWhenAllSoundsRemoved, "chkResetChannelWhenAllSoundsRemoved")
        Me.chkResetChannelWhenAllSoundsRemoved.Name = "chkResetChannelWhenAllSoundsRemoved"
        Me.PreferencesToolTip.SetToolTip(Me.chkResetChannelWhenAllSoundsRemoved, resources.GetString("chkResetChannelWhenAllSoundsRemoved.ToolTip"))
        Me.chkResetChannelWhenAllSoundsRemoved.UseVisualStyleBackColor = True
        '
        'tabTRRemotes
        '
        Me.tabTRRemotes.BackColor = System.Drawing.SystemColors.Control
        Me.tabTRRemotes.Controls.Add(Me.lblTRComInterval)
        Me.tabTRRemotes.Controls.Add(Me.cmbTRCOMInterval)
        Me.tabTRRemotes.Controls.Add(Me.grpTR3Remote)
        Me.tabTRRemotes.Controls.Add(Me.grpTR2Remote)
        Me.tabTRRemotes.Controls.Add(Me.grpTR1Remote)
        Me.tabTRRemotes.Controls.Add(Me.lblTRController)
        Me.tabTRRemotes.Controls.Add(Me.cmbTRController)
        Me.tabTRRemotes.Controls.Add(Me.chkTREnabled)
        Me.tabTRRemotes.Controls.Add(Me.lblTRComPort)
        Me.tabTRRemotes.Controls.Add(Me.cmbTRComPort)
        resources.ApplyResources(Me.tabTRRemotes, "tabTRRemotes")
        Me.tabTRRemotes.Name = "tabTRRemotes"
        '
        'lblTRComInterval
        '
        resources.ApplyResources(Me.lblTRComInterval, "lblTRComInterval")
        Me.lblTRComInterval.Name = "lblTRComInterval"
        Me.PreferencesToolTip.SetToolTip(Me.lblTRComInterval, resources.GetString("lblTRComInterval.ToolTip"))
        '
        'cmbTRCOMInterval
        '
        Me.cmbTRCOMInterval.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbTRCOMInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTRCOMInterval.ForeColor = System.Drawing.Color.Black
        Me.cmbTRCOMInterval.FormattingEnabled = True
        Me.cmbTRCOMInterval.Items.AddRange(New Object() {resources.GetString("cmbTRCOMInterval.Items"), resources.GetString("cmbTRCOMInterval.Items1"), resources.GetString("cmbTRCOMInterval.Items2"), resources.GetString("cmbTRCOMInterval.Items3"), resources.GetString("cmbTRCOMInterval.Items4"), resources.GetString("cmbTRCOMInterval.Items5"), resources.GetString("cmbTRCOMInterval.Items6"), resources.GetString("cmbTRCOMInterval.Items7"), resources.GetString("cmbTRCOMInterval.Items8"), resources.GetString("cmbTRCOMInterval.Items9")})
        resources.ApplyResources(Me.cmbTRCOMInterval, "cmbTRCOMInterval")
        Me.cmbTRCOMInterval.Name = "cmbTRCOMInterval"
        Me.PreferencesToolTip.SetToolTip(Me.cmbTRCOMInterval, resources.GetString("cmbTRCOMInterval.ToolTip"))
        '
        'grpTR3Remote
        '
        Me.grpTR3Remote.Controls.Add(Me.chkTR3UseInfoFieldText)
        Me.grpTR3Remote.Controls.Add(Me.chkTR3FlashChannelLeds)
        Me.grpTR3Remote.Controls.Add(Me.chkTR3ShowCountdown)
        Me.grpTR3Remote.Controls.Add(Me.btnTR3TFTCalibration)
        Me.grpTR3Remote.Controls.Add(Me.btnTR3FirmwareUpdate)
        Me.grpTR3Remote.Controls.Add(Me.chkTR3TouchscreenBuzzer)
        Me.grpTR3Remote.Controls.Add(Me.chkTR3TouchscreenBeep)
        Me.grpTR3Remote.Controls.Add(Me.lblTR3DisplayBrightness)
        Me.grpTR3Remote.Controls.Add(Me.updTR3DisplayBrightness)
        Me.grpTR3Remote.Controls.Add(Me.chkTR3PlayButtonSelectsChannel)
        Me.grpTR3Remote.Controls.Add(Me.lblTR3BacklightIntensity)
        Me.grpTR3Remote.Controls.Add(Me.updTR3BacklightIntensity)
        Me.grpTR3Remote.Controls.Add(Me.rbtnGTT70A8Channels)
        Me.grpTR3Remote.Controls.Add(Me.rbtnGTT70A32Channels)
        resources.ApplyResources(Me.grpTR3Remote, "grpTR3Remote")
        Me.grpTR3Remote.Name = "grpTR3Remote"
        Me.grpTR3Remote.TabStop = False
        '
        'chkTR3UseInfoFieldText
        '
        resources.ApplyResources(Me.chkTR3UseInfoFieldText, "chkTR3UseInfoFieldText")
        Me.chkTR3UseInfoFieldText.Name = "chkTR3UseInfoFieldText"
        Me.PreferencesToolTip.SetToolTip(Me.chkTR3UseInfoFieldText, resources.GetString("chkTR3UseInfoFieldText.ToolTip"))
        Me.chkTR3UseInfoFieldText.UseVisualStyleBackColor = True
        '
        'chkTR3FlashChannelLeds
        '
        resources.ApplyResources(Me.chkTR3FlashChannelLeds, "chkTR3FlashChannelLeds")
        Me.chkTR3FlashChannelLeds.Name = "chkTR3FlashChannelLeds"
        Me.PreferencesToolTip.SetToolTip(Me.chkTR3FlashChannelLeds, resources.GetString("chkTR3FlashChannelLeds.ToolTip"))
        Me.chkTR3FlashChannelLeds.UseVisualStyleBackColor = True
        '
        'chkTR3ShowCountdown
        '
        resources.ApplyResources(Me.chkTR3ShowCountdown, "chkTR3ShowCountdown")
        Me.chkTR3ShowCountdown.Name = "chkTR3ShowCountdown"
        Me.PreferencesToolTip.SetToolTip(Me.chkTR3ShowCountdown, resources.GetString("chkTR3ShowCountdown.ToolTip"))
        Me.chkTR3ShowCountdown.UseVisualStyleBackColor = True
        '
        'btnTR3TFTCalibration
        '
        Me.btnTR3TFTCalibration.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnTR3TFTCalibration, "btnTR3TFTCalibration")
        Me.btnTR3TFTCalibration.Name = "btnTR3TFTCalibration"
        Me.btnTR3TFTCalibration.TabStop = False
        Me.PreferencesToolTip.SetToolTip(Me.btnTR3TFTCalibration, resources.GetString("btnTR3TFTCalibration.ToolTip"))
        Me.btnTR3TFTCalibration.UseVisualStyleBackColor = True
        '
        'btnTR3FirmwareUpdate
        '
        Me.btnTR3FirmwareUpdate.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnTR3FirmwareUpdate, "btnTR3FirmwareUpdate")
        Me.btnTR3FirmwareUpdate.Name = "btnTR3FirmwareUpdate"
        Me.btnTR3FirmwareUpdate.TabStop = False
        Me.PreferencesToolTip.SetToolTip(Me.btnTR3FirmwareUpdate, resources.GetString("btnTR3FirmwareUpdate.ToolTip"))
        Me.btnTR3FirmwareUpdate.UseVisualStyleBackColor = True
        '
        'chkTR3TouchscreenBuzzer
        '
        resources.ApplyResources(Me.chkTR3TouchscreenBuzzer, "chkTR3TouchscreenBuzzer")
        Me.chkTR3TouchscreenBuzzer.Name = "chkTR3TouchscreenBuzzer"
        Me.PreferencesToolTip.SetToolTip(Me.chkTR3TouchscreenBuzzer, resources.GetString("chkTR3TouchscreenBuzzer.ToolTip"))
        Me.chkTR3TouchscreenBuzzer.UseVisualStyleBackColor = True
        '
        'chkTR3TouchscreenBeep
        '
        resources.ApplyResources(Me.chkTR3TouchscreenBeep, "chkTR3TouchscreenBeep")
        Me.chkTR3TouchscreenBeep.Name = "chkTR3TouchscreenBeep"
        Me.PreferencesToolTip.SetToolTip(Me.chkTR3TouchscreenBeep, resources.GetString("chkTR3TouchscreenBeep.ToolTip"))
        Me.chkTR3TouchscreenBeep.UseVisualStyleBackColor = True
        '
        'lblTR3DisplayBrightness
        '
        resources.ApplyResources(Me.lblTR3DisplayBrightness, "lblTR3DisplayBrightness")
        Me.lblTR3DisplayBrightness.Name = "lblTR3DisplayBrightness"
        Me.PreferencesToolTip.SetToolTip(Me.lblTR3DisplayBrightness, resources.GetString("lblTR3DisplayBrightness.ToolTip"))
        '
        'updTR3DisplayBrightness
        '
        Me.updTR3DisplayBrightness.BackColor = System.Drawing.Color.GhostWhite
        resources.ApplyResources(Me.updTR3DisplayBrightness, "updTR3DisplayBrightness")
        Me.updTR3DisplayBrightness.ForeColor = System.Drawing.Color.Black
        Me.updTR3DisplayBrightness.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.updTR3DisplayBrightness.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updTR3DisplayBrightness.Name = "updTR3DisplayBrightness"
        Me.PreferencesToolTip.SetToolTip(Me.updTR3DisplayBrightness, resources.GetString("updTR3DisplayBrightness.ToolTip"))
        Me.updTR3DisplayBrightness.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'chkTR3PlayButtonSelectsChannel
        '
        resources.ApplyResources(Me.chkTR3PlayButtonSelectsChannel, "chkTR3PlayButtonSelectsChannel")
        Me.chkTR3PlayButtonSelectsChannel.Name = "chkTR3PlayButtonSelectsChannel"
        Me.PreferencesToolTip.SetToolTip(Me.chkTR3PlayButtonSelectsChannel, resources.GetString("chkTR3PlayButtonSelectsChannel.ToolTip"))
        Me.chkTR3PlayButtonSelectsChannel.UseVisualStyleBackColor = True
        '
        'lblTR3BacklightIntensity
        '
        resources.ApplyResources(Me.lblTR3BacklightIntensity, "lblTR3BacklightIntensity")
        Me.lblTR3BacklightIntensity.Name = "lblTR3BacklightIntensity"
        Me.PreferencesToolTip.SetToolTip(Me.lblTR3BacklightIntensity, resources.GetString("lblTR3BacklightIntensity.ToolTip"))
        '
        'updTR3BacklightIntensity
        '
        Me.updTR3BacklightIntensity.BackColor = System.Drawing.Color.GhostWhite
        resources.ApplyResources(Me.updTR3BacklightIntensity, "updTR3BacklightIntensity")
        Me.updTR3BacklightIntensity.ForeColor = System.Drawing.Color.Black
        Me.updTR3BacklightIntensity.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.updTR3BacklightIntensity.Name = "updTR3BacklightIntensity"
        Me.PreferencesToolTip.SetToolTip(Me.updTR3BacklightIntensity, resources.GetString("updTR3BacklightIntensity.ToolTip"))
        Me.updTR3BacklightIntensity.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'rbtnGTT70A8Channels
        '
        resources.ApplyResources(Me.rbtnGTT70A8Channels, "rbtnGTT70A8Channels")
        Me.rbtnGTT70A8Channels.Name = "rbtnGTT70A8Channels"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnGTT70A8Channels, resources.GetString("rbtnGTT70A8Channels.ToolTip"))
        Me.rbtnGTT70A8Channels.UseVisualStyleBackColor = True
        '
        'rbtnGTT70A32Channels
        '
        resources.ApplyResources(Me.rbtnGTT70A32Channels, "rbtnGTT70A32Channels")
        Me.rbtnGTT70A32Channels.Checked = True
        Me.rbtnGTT70A32Channels.Name = "rbtnGTT70A32Channels"
        Me.rbtnGTT70A32Channels.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.rbtnGTT70A32Channels, resources.GetString("rbtnGTT70A32Channels.ToolTip"))
        Me.rbtnGTT70A32Channels.UseVisualStyleBackColor = True
        '
        'grpTR2Remote
        '
        Me.grpTR2Remote.Controls.Add(Me.rbtnEA408ChannelDisplayWithPresetList)
        Me.grpTR2Remote.Controls.Add(Me.rbtnEA408ChannelDisplay)
        Me.grpTR2Remote.Controls.Add(Me.chkEA408QuickSoundSelect)
        resources.ApplyResources(Me.grpTR2Remote, "grpTR2Remote")
        Me.grpTR2Remote.Name = "grpTR2Remote"
        Me.grpTR2Remote.TabStop = False
        '
        'rbtnEA408ChannelDisplayWithPresetList
        '
        Me.rbtnEA408ChannelDisplayWithPresetList.Checked = True
        resources.ApplyResources(Me.rbtnEA408ChannelDisplayWithPresetList, "rbtnEA408ChannelDisplayWithPresetList")
        Me.rbtnEA408ChannelDisplayWithPresetList.Name = "rbtnEA408ChannelDisplayWithPresetList"
        Me.rbtnEA408ChannelDisplayWithPresetList.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.rbtnEA408ChannelDisplayWithPresetList, resources.GetString("rbtnEA408ChannelDisplayWithPresetList.ToolTip"))
        Me.rbtnEA408ChannelDisplayWithPresetList.UseVisualStyleBackColor = True
        '
        'rbtnEA408ChannelDisplay
        '
        resources.ApplyResources(Me.rbtnEA408ChannelDisplay, "rbtnEA408ChannelDisplay")
        Me.rbtnEA408ChannelDisplay.Name = "rbtnEA408ChannelDisplay"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnEA408ChannelDisplay, resources.GetString("rbtnEA408ChannelDisplay.ToolTip"))
        Me.rbtnEA408ChannelDisplay.UseVisualStyleBackColor = True
        '
        'chkEA408QuickSoundSelect
        '
        resources.ApplyResources(Me.chkEA408QuickSoundSelect, "chkEA408QuickSoundSelect")
        Me.chkEA408QuickSoundSelect.Name = "chkEA408QuickSoundSelect"
        Me.PreferencesToolTip.SetToolTip(Me.chkEA408QuickSoundSelect, resources.GetString("chkEA408QuickSoundSelect.ToolTip"))
        Me.chkEA408QuickSoundSelect.UseVisualStyleBackColor = True
        '
        'grpTR1Remote
        '
        Me.grpTR1Remote.Controls.Add(Me.lblEA9710DisplayContrast)
        Me.grpTR1Remote.Controls.Add(Me.updEA9710DisplayContrast)
        Me.grpTR1Remote.Controls.Add(Me.chkEA9710HotkeyMode)
        Me.grpTR1Remote.Controls.Add(Me.rbtnEA9710DisplayLayout4)
        Me.grpTR1Remote.Controls.Add(Me.rbtnEA9710DisplayLayout3)
        Me.grpTR1Remote.Controls.Add(Me.rbtnEA9710DisplayLayout2)
        Me.grpTR1Remote.Controls.Add(Me.rbtnEA9710DisplayLayout1)
        resources.ApplyResources(Me.grpTR1Remote, "grpTR1Remote")
        Me.grpTR1Remote.Name = "grpTR1Remote"
        Me.grpTR1Remote.TabStop = False
        Me.PreferencesToolTip.SetToolTip(Me.grpTR1Remote, resources.GetString("grpTR1Remote.ToolTip"))
        '
        'lblEA9710DisplayContrast
        '
        resources.ApplyResources(Me.lblEA9710DisplayContrast, "lblEA9710DisplayContrast")
        Me.lblEA9710DisplayContrast.Name = "lblEA9710DisplayContrast"
        Me.PreferencesToolTip.SetToolTip(Me.lblEA9710DisplayContrast, resources.GetString("lblEA9710DisplayContrast.ToolTip"))
        '
        'updEA9710DisplayContrast
        '
        Me.updEA9710DisplayContrast.BackColor = System.Drawing.Color.GhostWhite
        resources.ApplyResources(Me.updEA9710DisplayContrast, "updEA9710DisplayContrast")
        Me.updEA9710DisplayContrast.ForeColor = System.Drawing.Color.Black
        Me.updEA9710DisplayContrast.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.updEA9710DisplayContrast.Name = "updEA9710DisplayContrast"
        Me.PreferencesToolTip.SetToolTip(Me.updEA9710DisplayContrast, resources.GetString("updEA9710DisplayContrast.ToolTip"))
        Me.updEA9710DisplayContrast.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'chkEA9710HotkeyMode
        '
        resources.ApplyResources(Me.chkEA9710HotkeyMode, "chkEA9710HotkeyMode")
        Me.chkEA9710HotkeyMode.Name = "chkEA9710HotkeyMode"
        Me.PreferencesToolTip.SetToolTip(Me.chkEA9710HotkeyMode, resources.GetString("chkEA9710HotkeyMode.ToolTip"))
        Me.chkEA9710HotkeyMode.UseVisualStyleBackColor = True
        '
        'rbtnEA9710DisplayLayout4
        '
        resources.ApplyResources(Me.rbtnEA9710DisplayLayout4, "rbtnEA9710DisplayLayout4")
        Me.rbtnEA9710DisplayLayout4.Name = "rbtnEA9710DisplayLayout4"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnEA9710DisplayLayout4, resources.GetString("rbtnEA9710DisplayLayout4.ToolTip"))
        Me.rbtnEA9710DisplayLayout4.UseVisualStyleBackColor = True
        '
        'rbtnEA9710DisplayLayout3
        '
        resources.ApplyResources(Me.rbtnEA9710DisplayLayout3, "rbtnEA9710DisplayLayout3")
        Me.rbtnEA9710DisplayLayout3.Name = "rbtnEA9710DisplayLayout3"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnEA9710DisplayLayout3, resources.GetString("rbtnEA9710DisplayLayout3.ToolTip"))
        Me.rbtnEA9710DisplayLayout3.UseVisualStyleBackColor = True
        '
        'rbtnEA9710DisplayLayout2
        '
        resources.ApplyResources(Me.rbtnEA9710DisplayLayout2, "rbtnEA9710DisplayLayout2")
        Me.rbtnEA9710DisplayLayout2.Name = "rbtnEA9710DisplayLayout2"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnEA9710DisplayLayout2, resources.GetString("rbtnEA9710DisplayLayout2.ToolTip"))
        Me.rbtnEA9710DisplayLayout2.UseVisualStyleBackColor = True
        '
        'rbtnEA9710DisplayLayout1
        '
        resources.ApplyResources(Me.rbtnEA9710DisplayLayout1, "rbtnEA9710DisplayLayout1")
        Me.rbtnEA9710DisplayLayout1.Checked = True
        Me.rbtnEA9710DisplayLayout1.Name = "rbtnEA9710DisplayLayout1"
        Me.rbtnEA9710DisplayLayout1.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.rbtnEA9710DisplayLayout1, resources.GetString("rbtnEA9710DisplayLayout1.ToolTip"))
        Me.rbtnEA9710DisplayLayout1.UseVisualStyleBackColor = True
        '
        'lblTRController
        '
        resources.ApplyResources(Me.lblTRController, "lblTRController")
        Me.lblTRController.Name = "lblTRController"
        Me.PreferencesToolTip.SetToolTip(Me.lblTRController, resources.GetString("lblTRController.ToolTip"))
        '
        'cmbTRController
        '
        Me.cmbTRController.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbTRController.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTRController.ForeColor = System.Drawing.Color.Black
        Me.cmbTRController.FormattingEnabled = True
        Me.cmbTRController.Items.AddRange(New Object() {resources.GetString("cmbTRController.Items"), resources.GetString("cmbTRController.Items1"), resources.GetString("cmbTRController.Items2")})
        resources.ApplyResources(Me.cmbTRController, "cmbTRController")
        Me.cmbTRController.Name = "cmbTRController"
        Me.PreferencesToolTip.SetToolTip(Me.cmbTRController, resources.GetString("cmbTRController.ToolTip"))
        '
        'chkTREnabled
        '
        resources.ApplyResources(Me.chkTREnabled, "chkTREnabled")
        Me.chkTREnabled.Name = "chkTREnabled"
        Me.PreferencesToolTip.SetToolTip(Me.chkTREnabled, resources.GetString("chkTREnabled.ToolTip"))
        Me.chkTREnabled.UseVisualStyleBackColor = True
        '
        'lblTRComPort
        '
        resources.ApplyResources(Me.lblTRComPort, "lblTRComPort")
        Me.lblTRComPort.Name = "lblTRComPort"
        Me.PreferencesToolTip.SetToolTip(Me.lblTRComPort, resources.GetString("lblTRComPort.ToolTip"))
        '
        'cmbTRComPort
        '
        Me.cmbTRComPort.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbTRComPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTRComPort.ForeColor = System.Drawing.Color.Black
        Me.cmbTRComPort.FormattingEnabled = True
        resources.ApplyResources(Me.cmbTRComPort, "cmbTRComPort")
        Me.cmbTRComPort.Name = "cmbTRComPort"
        Me.PreferencesToolTip.SetToolTip(Me.cmbTRComPort, resources.GetString("cmbTRComPort.ToolTip"))
    End Sub
End Class
