Partial Class Preferences
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Preferences))
        Dim GridBaseStyle25 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle26 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle27 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        Dim GridBaseStyle28 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle()
        CType(Me.SfPIOGrid3.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ArrowButtonDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        CType(Me.SfPIOGrid3.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ArrowButtonHoverBackColor = System.Drawing.Color.FromArgb(CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(114, Byte), Integer))
        CType(Me.SfPIOGrid3.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ArrowButtonHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer), CType(CType(94, Byte), Integer))
        CType(Me.SfPIOGrid3.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ArrowButtonPressedBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        CType(Me.SfPIOGrid3.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ArrowButtonPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        CType(Me.SfPIOGrid3.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ScrollBarBackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        CType(Me.SfPIOGrid3.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ThumbBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        CType(Me.SfPIOGrid3.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ThumbColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        CType(Me.SfPIOGrid3.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ThumbDisabledBorderColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        CType(Me.SfPIOGrid3.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ThumbDisabledColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        CType(Me.SfPIOGrid3.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ThumbHoverBorderColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        CType(Me.SfPIOGrid3.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ThumbHoverColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        CType(Me.SfPIOGrid3.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ThumbPressedBorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        CType(Me.SfPIOGrid3.ThemeStyle, Syncfusion.Windows.Forms.ScrollerVisualStyle).VerticalScrollBarStyle.ThumbPressedColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.SfPIOGrid3.UseRightToLeftCompatibleTextBox = True
        Me.SfPIOGrid3.VerticalThumbTrack = True
        Me.SfPIOGrid3.VScrollBehavior = Syncfusion.Windows.Forms.Grid.GridScrollbarMode.Automatic
        resources.ApplyResources(Me.lblPIODeviceSerial3, "lblPIODeviceSerial3")
        Me.lblPIODeviceSerial3.Name = "lblPIODeviceSerial3"
        Me.txtPIODeviceSerial3.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.txtPIODeviceSerial3, "txtPIODeviceSerial3")
        Me.txtPIODeviceSerial3.Name = "txtPIODeviceSerial3"
        resources.ApplyResources(Me.chkPIODeviceActive3, "chkPIODeviceActive3")
        Me.chkPIODeviceActive3.Name = "chkPIODeviceActive3"
        Me.chkPIODeviceActive3.UseVisualStyleBackColor = True
        Me.grpPIOConfig.Controls.Add(Me.chkPIOExtendedMode)
        Me.grpPIOConfig.Controls.Add(Me.rbtnPIOPreset)
        Me.grpPIOConfig.Controls.Add(Me.rbtnPIOPlaylist)
        Me.grpPIOConfig.Controls.Add(Me.rbtnPIOGlobal)
        resources.ApplyResources(Me.grpPIOConfig, "grpPIOConfig")
        Me.grpPIOConfig.Name = "grpPIOConfig"
        Me.grpPIOConfig.TabStop = False
        resources.ApplyResources(Me.chkPIOExtendedMode, "chkPIOExtendedMode")
        Me.chkPIOExtendedMode.Name = "chkPIOExtendedMode"
        Me.PreferencesToolTip.SetToolTip(Me.chkPIOExtendedMode, resources.GetString("chkPIOExtendedMode.ToolTip"))
        Me.chkPIOExtendedMode.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbtnPIOPreset, "rbtnPIOPreset")
        Me.rbtnPIOPreset.Name = "rbtnPIOPreset"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnPIOPreset, resources.GetString("rbtnPIOPreset.ToolTip"))
        Me.rbtnPIOPreset.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbtnPIOPlaylist, "rbtnPIOPlaylist")
        Me.rbtnPIOPlaylist.Name = "rbtnPIOPlaylist"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnPIOPlaylist, resources.GetString("rbtnPIOPlaylist.ToolTip"))
        Me.rbtnPIOPlaylist.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbtnPIOGlobal, "rbtnPIOGlobal")
        Me.rbtnPIOGlobal.Checked = True
        Me.rbtnPIOGlobal.Name = "rbtnPIOGlobal"
        Me.rbtnPIOGlobal.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.rbtnPIOGlobal, resources.GetString("rbtnPIOGlobal.ToolTip"))
        Me.rbtnPIOGlobal.UseVisualStyleBackColor = True
        Me.tabXKeysRemotes.BackColor = System.Drawing.SystemColors.Control
        Me.tabXKeysRemotes.Controls.Add(Me.grpXKeysUSBDevice1)
        resources.ApplyResources(Me.tabXKeysRemotes, "tabXKeysRemotes")
        Me.tabXKeysRemotes.Name = "tabXKeysRemotes"
        Me.grpXKeysUSBDevice1.Controls.Add(Me.chkXKeysBacklightFunctionKeys)
        Me.grpXKeysUSBDevice1.Controls.Add(Me.grpXKeysBacklightIntensity)
        Me.grpXKeysUSBDevice1.Controls.Add(Me.grpXKeysFlashLEDColor)
        Me.grpXKeysUSBDevice1.Controls.Add(Me.btnSaveBacklightStateToXKEEPROM)
        Me.grpXKeysUSBDevice1.Controls.Add(Me.chkXKeysFlashButtonsWhenInPlay)
        Me.grpXKeysUSBDevice1.Controls.Add(Me.grpXKeysBacklightLEDColor)
        Me.grpXKeysUSBDevice1.Controls.Add(Me.lblXKeysLayout)
        Me.grpXKeysUSBDevice1.Controls.Add(Me.cmbXKeysLayout)
        Me.grpXKeysUSBDevice1.Controls.Add(Me.chkXKeysBacklight)
        Me.grpXKeysUSBDevice1.Controls.Add(Me.chkXKeysPlayButtonSelectsChannel)
        Me.grpXKeysUSBDevice1.Controls.Add(Me.txtXKeysDeviceInfo1)
        Me.grpXKeysUSBDevice1.Controls.Add(Me.chkEnableXKeysDevice1)
        Me.grpXKeysUSBDevice1.Controls.Add(Me.lblXKeysDeviceInfo1)
        resources.ApplyResources(Me.grpXKeysUSBDevice1, "grpXKeysUSBDevice1")
        Me.grpXKeysUSBDevice1.Name = "grpXKeysUSBDevice1"
        Me.grpXKeysUSBDevice1.TabStop = False
        resources.ApplyResources(Me.chkXKeysBacklightFunctionKeys, "chkXKeysBacklightFunctionKeys")
        Me.chkXKeysBacklightFunctionKeys.Name = "chkXKeysBacklightFunctionKeys"
        Me.PreferencesToolTip.SetToolTip(Me.chkXKeysBacklightFunctionKeys, resources.GetString("chkXKeysBacklightFunctionKeys.ToolTip"))
        Me.chkXKeysBacklightFunctionKeys.UseVisualStyleBackColor = True
        Me.grpXKeysBacklightIntensity.Controls.Add(Me.lblXKeysIntensityColor2)
        Me.grpXKeysBacklightIntensity.Controls.Add(Me.sldXKeysIntensity2)
        Me.grpXKeysBacklightIntensity.Controls.Add(Me.lblXKeysIntensityColor1)
        Me.grpXKeysBacklightIntensity.Controls.Add(Me.sldXKeysIntensity1)
        resources.ApplyResources(Me.grpXKeysBacklightIntensity, "grpXKeysBacklightIntensity")
        Me.grpXKeysBacklightIntensity.Name = "grpXKeysBacklightIntensity"
        Me.grpXKeysBacklightIntensity.TabStop = False
        resources.ApplyResources(Me.lblXKeysIntensityColor2, "lblXKeysIntensityColor2")
        Me.lblXKeysIntensityColor2.Name = "lblXKeysIntensityColor2"
        Me.PreferencesToolTip.SetToolTip(Me.lblXKeysIntensityColor2, resources.GetString("lblXKeysIntensityColor2.ToolTip"))
        resources.ApplyResources(Me.sldXKeysIntensity2, "sldXKeysIntensity2")
        Me.sldXKeysIntensity2.LargeChange = 1
        Me.sldXKeysIntensity2.Maximum = 8
        Me.sldXKeysIntensity2.Name = "sldXKeysIntensity2"
        Me.sldXKeysIntensity2.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.PreferencesToolTip.SetToolTip(Me.sldXKeysIntensity2, resources.GetString("sldXKeysIntensity2.ToolTip"))
        resources.ApplyResources(Me.lblXKeysIntensityColor1, "lblXKeysIntensityColor1")
        Me.lblXKeysIntensityColor1.Name = "lblXKeysIntensityColor1"
        Me.PreferencesToolTip.SetToolTip(Me.lblXKeysIntensityColor1, resources.GetString("lblXKeysIntensityColor1.ToolTip"))
        resources.ApplyResources(Me.sldXKeysIntensity1, "sldXKeysIntensity1")
        Me.sldXKeysIntensity1.LargeChange = 1
        Me.sldXKeysIntensity1.Maximum = 8
        Me.sldXKeysIntensity1.Name = "sldXKeysIntensity1"
        Me.sldXKeysIntensity1.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.PreferencesToolTip.SetToolTip(Me.sldXKeysIntensity1, resources.GetString("sldXKeysIntensity1.ToolTip"))
        Me.grpXKeysFlashLEDColor.Controls.Add(Me.rbtnXKeysFlashColor1)
        Me.grpXKeysFlashLEDColor.Controls.Add(Me.rbtnXKeysFlashColor2)
        resources.ApplyResources(Me.grpXKeysFlashLEDColor, "grpXKeysFlashLEDColor")
        Me.grpXKeysFlashLEDColor.Name = "grpXKeysFlashLEDColor"
        Me.grpXKeysFlashLEDColor.TabStop = False
        resources.ApplyResources(Me.rbtnXKeysFlashColor1, "rbtnXKeysFlashColor1")
        Me.rbtnXKeysFlashColor1.Checked = True
        Me.rbtnXKeysFlashColor1.Name = "rbtnXKeysFlashColor1"
        Me.rbtnXKeysFlashColor1.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.rbtnXKeysFlashColor1, resources.GetString("rbtnXKeysFlashColor1.ToolTip"))
        Me.rbtnXKeysFlashColor1.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbtnXKeysFlashColor2, "rbtnXKeysFlashColor2")
        Me.rbtnXKeysFlashColor2.Name = "rbtnXKeysFlashColor2"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnXKeysFlashColor2, resources.GetString("rbtnXKeysFlashColor2.ToolTip"))
        Me.rbtnXKeysFlashColor2.UseVisualStyleBackColor = True
        Me.btnSaveBacklightStateToXKEEPROM.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnSaveBacklightStateToXKEEPROM, "btnSaveBacklightStateToXKEEPROM")
        Me.btnSaveBacklightStateToXKEEPROM.Name = "btnSaveBacklightStateToXKEEPROM"
        Me.btnSaveBacklightStateToXKEEPROM.TabStop = False
        Me.btnSaveBacklightStateToXKEEPROM.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkXKeysFlashButtonsWhenInPlay, "chkXKeysFlashButtonsWhenInPlay")
        Me.chkXKeysFlashButtonsWhenInPlay.Name = "chkXKeysFlashButtonsWhenInPlay"
        Me.PreferencesToolTip.SetToolTip(Me.chkXKeysFlashButtonsWhenInPlay, resources.GetString("chkXKeysFlashButtonsWhenInPlay.ToolTip"))
        Me.chkXKeysFlashButtonsWhenInPlay.UseVisualStyleBackColor = True
        Me.grpXKeysBacklightLEDColor.Controls.Add(Me.rbtnXKeysBacklightColor1)
        Me.grpXKeysBacklightLEDColor.Controls.Add(Me.rbtnXKeysBacklightColor2)
        resources.ApplyResources(Me.grpXKeysBacklightLEDColor, "grpXKeysBacklightLEDColor")
        Me.grpXKeysBacklightLEDColor.Name = "grpXKeysBacklightLEDColor"
        Me.grpXKeysBacklightLEDColor.TabStop = False
        resources.ApplyResources(Me.rbtnXKeysBacklightColor1, "rbtnXKeysBacklightColor1")
        Me.rbtnXKeysBacklightColor1.Checked = True
        Me.rbtnXKeysBacklightColor1.Name = "rbtnXKeysBacklightColor1"
        Me.rbtnXKeysBacklightColor1.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.rbtnXKeysBacklightColor1, resources.GetString("rbtnXKeysBacklightColor1.ToolTip"))
        Me.rbtnXKeysBacklightColor1.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbtnXKeysBacklightColor2, "rbtnXKeysBacklightColor2")
        Me.rbtnXKeysBacklightColor2.Name = "rbtnXKeysBacklightColor2"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnXKeysBacklightColor2, resources.GetString("rbtnXKeysBacklightColor2.ToolTip"))
        Me.rbtnXKeysBacklightColor2.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.lblXKeysLayout, "lblXKeysLayout")
        Me.lblXKeysLayout.Name = "lblXKeysLayout"
        Me.PreferencesToolTip.SetToolTip(Me.lblXKeysLayout, resources.GetString("lblXKeysLayout.ToolTip"))
        Me.cmbXKeysLayout.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbXKeysLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cmbXKeysLayout, "cmbXKeysLayout")
        Me.cmbXKeysLayout.ForeColor = System.Drawing.Color.Black
        Me.cmbXKeysLayout.FormattingEnabled = True
        Me.cmbXKeysLayout.Items.AddRange(New Object() {resources.GetString("cmbXKeysLayout.Items"), resources.GetString("cmbXKeysLayout.Items1")})
        Me.cmbXKeysLayout.Name = "cmbXKeysLayout"
        Me.PreferencesToolTip.SetToolTip(Me.cmbXKeysLayout, resources.GetString("cmbXKeysLayout.ToolTip"))
        resources.ApplyResources(Me.chkXKeysBacklight, "chkXKeysBacklight")
        Me.chkXKeysBacklight.Name = "chkXKeysBacklight"
        Me.PreferencesToolTip.SetToolTip(Me.chkXKeysBacklight, resources.GetString("chkXKeysBacklight.ToolTip"))
        Me.chkXKeysBacklight.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkXKeysPlayButtonSelectsChannel, "chkXKeysPlayButtonSelectsChannel")
        Me.chkXKeysPlayButtonSelectsChannel.Name = "chkXKeysPlayButtonSelectsChannel"
        Me.PreferencesToolTip.SetToolTip(Me.chkXKeysPlayButtonSelectsChannel, resources.GetString("chkXKeysPlayButtonSelectsChannel.ToolTip"))
        Me.chkXKeysPlayButtonSelectsChannel.UseVisualStyleBackColor = True
        Me.txtXKeysDeviceInfo1.BackColor = System.Drawing.Color.GhostWhite
        Me.txtXKeysDeviceInfo1.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.txtXKeysDeviceInfo1, "txtXKeysDeviceInfo1")
        Me.txtXKeysDeviceInfo1.Name = "txtXKeysDeviceInfo1"
        Me.txtXKeysDeviceInfo1.ReadOnly = True
        Me.PreferencesToolTip.SetToolTip(Me.txtXKeysDeviceInfo1, resources.GetString("txtXKeysDeviceInfo1.ToolTip"))
        resources.ApplyResources(Me.chkEnableXKeysDevice1, "chkEnableXKeysDevice1")
        Me.chkEnableXKeysDevice1.Name = "chkEnableXKeysDevice1"
        Me.PreferencesToolTip.SetToolTip(Me.chkEnableXKeysDevice1, resources.GetString("chkEnableXKeysDevice1.ToolTip"))
        Me.chkEnableXKeysDevice1.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.lblXKeysDeviceInfo1, "lblXKeysDeviceInfo1")
        Me.lblXKeysDeviceInfo1.Name = "lblXKeysDeviceInfo1"
        Me.PreferencesToolTip.SetToolTip(Me.lblXKeysDeviceInfo1, resources.GetString("lblXKeysDeviceInfo1.ToolTip"))
        Me.tabLicense.BackColor = System.Drawing.SystemColors.Control
        Me.tabLicense.Controls.Add(Me.btnLoadLicenseKey)
        Me.tabLicense.Controls.Add(Me.txtLicenseStatus)
        Me.tabLicense.Controls.Add(Me.txtLicenseKey)
        Me.tabLicense.Controls.Add(Me.txtLicenseSystemID)
        Me.tabLicense.Controls.Add(Me.txtLicenseCity)
        Me.tabLicense.Controls.Add(Me.txtLicensePostalCode)
        Me.tabLicense.Controls.Add(Me.txtLicenseAdress)
        Me.tabLicense.Controls.Add(Me.txtLicenseCompany)
        Me.tabLicense.Controls.Add(Me.txtLicenseUserName)
        Me.tabLicense.Controls.Add(Me.lblLicenseStatus)
        Me.tabLicense.Controls.Add(Me.lblLicenseKey)
        Me.tabLicense.Controls.Add(Me.lblLicenseCity)
        Me.tabLicense.Controls.Add(Me.lblLicenseSystemID)
        Me.tabLicense.Controls.Add(Me.lblLicensePostalcode)
        Me.tabLicense.Controls.Add(Me.lblLicenseAdress)
        Me.tabLicense.Controls.Add(Me.lblLicenseCompany)
        Me.tabLicense.Controls.Add(Me.lblLicenseUserName)
        resources.ApplyResources(Me.tabLicense, "tabLicense")
        Me.tabLicense.Name = "tabLicense"
        resources.ApplyResources(Me.btnLoadLicenseKey, "btnLoadLicenseKey")
        Me.btnLoadLicenseKey.Name = "btnLoadLicenseKey"
        Me.PreferencesToolTip.SetToolTip(Me.btnLoadLicenseKey, resources.GetString("btnLoadLicenseKey.ToolTip"))
        Me.btnLoadLicenseKey.UseVisualStyleBackColor = True
        Me.txtLicenseStatus.BackColor = System.Drawing.Color.GhostWhite
        Me.txtLicenseStatus.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.txtLicenseStatus, "txtLicenseStatus")
        Me.txtLicenseStatus.Name = "txtLicenseStatus"
        Me.txtLicenseStatus.ReadOnly = True
        Me.PreferencesToolTip.SetToolTip(Me.txtLicenseStatus, resources.GetString("txtLicenseStatus.ToolTip"))
        Me.txtLicenseKey.BackColor = System.Drawing.Color.GhostWhite
        Me.txtLicenseKey.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.txtLicenseKey, "txtLicenseKey")
        Me.txtLicenseKey.Name = "txtLicenseKey"
        Me.txtLicenseKey.ReadOnly = True
        Me.PreferencesToolTip.SetToolTip(Me.txtLicenseKey, resources.GetString("txtLicenseKey.ToolTip"))
        Me.txtLicenseSystemID.BackColor = System.Drawing.Color.GhostWhite
        Me.txtLicenseSystemID.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.txtLicenseSystemID, "txtLicenseSystemID")
        Me.txtLicenseSystemID.Name = "txtLicenseSystemID"
        Me.txtLicenseSystemID.ReadOnly = True
        Me.PreferencesToolTip.SetToolTip(Me.txtLicenseSystemID, resources.GetString("txtLicenseSystemID.ToolTip"))
        Me.txtLicenseCity.BackColor = System.Drawing.Color.GhostWhite
        Me.txtLicenseCity.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.txtLicenseCity, "txtLicenseCity")
        Me.txtLicenseCity.Name = "txtLicenseCity"
        Me.txtLicenseCity.ReadOnly = True
        Me.PreferencesToolTip.SetToolTip(Me.txtLicenseCity, resources.GetString("txtLicenseCity.ToolTip"))
        Me.txtLicensePostalCode.BackColor = System.Drawing.Color.GhostWhite
        Me.txtLicensePostalCode.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.txtLicensePostalCode, "txtLicensePostalCode")
        Me.txtLicensePostalCode.Name = "txtLicensePostalCode"
        Me.txtLicensePostalCode.ReadOnly = True
        Me.PreferencesToolTip.SetToolTip(Me.txtLicensePostalCode, resources.GetString("txtLicensePostalCode.ToolTip"))
        Me.txtLicenseAdress.BackColor = System.Drawing.Color.GhostWhite
        Me.txtLicenseAdress.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.txtLicenseAdress, "txtLicenseAdress")
        Me.txtLicenseAdress.Name = "txtLicenseAdress"
        Me.txtLicenseAdress.ReadOnly = True
        Me.PreferencesToolTip.SetToolTip(Me.txtLicenseAdress, resources.GetString("txtLicenseAdress.ToolTip"))
        Me.txtLicenseCompany.BackColor = System.Drawing.Color.GhostWhite
        Me.txtLicenseCompany.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.txtLicenseCompany, "txtLicenseCompany")
        Me.txtLicenseCompany.Name = "txtLicenseCompany"
        Me.txtLicenseCompany.ReadOnly = True
        Me.PreferencesToolTip.SetToolTip(Me.txtLicenseCompany, resources.GetString("txtLicenseCompany.ToolTip"))
        Me.txtLicenseUserName.BackColor = System.Drawing.Color.GhostWhite
        Me.txtLicenseUserName.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.txtLicenseUserName, "txtLicenseUserName")
        Me.txtLicenseUserName.Name = "txtLicenseUserName"
        Me.txtLicenseUserName.ReadOnly = True
        Me.PreferencesToolTip.SetToolTip(Me.txtLicenseUserName, resources.GetString("txtLicenseUserName.ToolTip"))
        resources.ApplyResources(Me.lblLicenseStatus, "lblLicenseStatus")
        Me.lblLicenseStatus.Name = "lblLicenseStatus"
        resources.ApplyResources(Me.lblLicenseKey, "lblLicenseKey")
        Me.lblLicenseKey.Name = "lblLicenseKey"
        resources.ApplyResources(Me.lblLicenseCity, "lblLicenseCity")
        Me.lblLicenseCity.Name = "lblLicenseCity"
        resources.ApplyResources(Me.lblLicenseSystemID, "lblLicenseSystemID")
        Me.lblLicenseSystemID.Name = "lblLicenseSystemID"
        resources.ApplyResources(Me.lblLicensePostalcode, "lblLicensePostalcode")
        Me.lblLicensePostalcode.Name = "lblLicensePostalcode"
        resources.ApplyResources(Me.lblLicenseAdress, "lblLicenseAdress")
        Me.lblLicenseAdress.Name = "lblLicenseAdress"
        resources.ApplyResources(Me.lblLicenseCompany, "lblLicenseCompany")
        Me.lblLicenseCompany.Name = "lblLicenseCompany"
        resources.ApplyResources(Me.lblLicenseUserName, "lblLicenseUserName")
        Me.lblLicenseUserName.Name = "lblLicenseUserName"
        Me.tabFolders.BackColor = System.Drawing.SystemColors.Control
        Me.tabFolders.Controls.Add(Me.btnSelectExternalExternalApp)
        Me.tabFolders.Controls.Add(Me.txtFoldersExternalExcelAppPath)
        Me.tabFolders.Controls.Add(Me.lblFoldersExternalExcelApp)
        Me.tabFolders.Controls.Add(Me.btnSelectChannelLayoutDirectory)
        Me.tabFolders.Controls.Add(Me.btnSelectExternalWaveEditor)
        Me.tabFolders.Controls.Add(Me.txtFoldersChannelLayoutDirectory)
        Me.tabFolders.Controls.Add(Me.txtFoldersExternalWaveEditorPath)
        Me.tabFolders.Controls.Add(Me.txtFoldersSoundDirectory)
        Me.tabFolders.Controls.Add(Me.txtFoldersPlaylistDirectory)
        Me.tabFolders.Controls.Add(Me.txtFoldersVSTEffectsDirectory)
        Me.tabFolders.Controls.Add(Me.lblFoldersChannelLayout)
        Me.tabFolders.Controls.Add(Me.txtFoldersLogFileDirectory)
        Me.tabFolders.Controls.Add(Me.lblFoldersExternalWaveEditor)
        Me.tabFolders.Controls.Add(Me.lblFoldersSounds)
        Me.tabFolders.Controls.Add(Me.btnSelectLogFileDirectory)
        Me.tabFolders.Controls.Add(Me.btnSelectVSTDirectory)
        Me.tabFolders.Controls.Add(Me.btnSelectPlaylistDirectory)
        Me.tabFolders.Controls.Add(Me.btnSelectSoundDirectory)
        Me.tabFolders.Controls.Add(Me.lblFoldersVSTEffects)
        Me.tabFolders.Controls.Add(Me.lblFoldersLogFiles)
        Me.tabFolders.Controls.Add(Me.lblFoldersPlaylists)
        resources.ApplyResources(Me.tabFolders, "tabFolders")
        Me.tabFolders.Name = "tabFolders"
        resources.ApplyResources(Me.btnSelectExternalExternalApp, "btnSelectExternalExternalApp")
        Me.btnSelectExternalExternalApp.Name = "btnSelectExternalExternalApp"
        Me.PreferencesToolTip.SetToolTip(Me.btnSelectExternalExternalApp, resources.GetString("btnSelectExternalExternalApp.ToolTip"))
        Me.btnSelectExternalExternalApp.UseVisualStyleBackColor = True
        Me.txtFoldersExternalExcelAppPath.BackColor = System.Drawing.Color.GhostWhite
        Me.txtFoldersExternalExcelAppPath.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.txtFoldersExternalExcelAppPath, "txtFoldersExternalExcelAppPath")
        Me.txtFoldersExternalExcelAppPath.Name = "txtFoldersExternalExcelAppPath"
        Me.PreferencesToolTip.SetToolTip(Me.txtFoldersExternalExcelAppPath, resources.GetString("txtFoldersExternalExcelAppPath.ToolTip"))
        resources.ApplyResources(Me.lblFoldersExternalExcelApp, "lblFoldersExternalExcelApp")
        Me.lblFoldersExternalExcelApp.Name = "lblFoldersExternalExcelApp"
        resources.ApplyResources(Me.btnSelectChannelLayoutDirectory, "btnSelectChannelLayoutDirectory")
        Me.btnSelectChannelLayoutDirectory.Name = "btnSelectChannelLayoutDirectory"
        Me.PreferencesToolTip.SetToolTip(Me.btnSelectChannelLayoutDirectory, resources.GetString("btnSelectChannelLayoutDirectory.ToolTip"))
        Me.btnSelectChannelLayoutDirectory.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.btnSelectExternalWaveEditor, "btnSelectExternalWaveEditor")
        Me.btnSelectExternalWaveEditor.Name = "btnSelectExternalWaveEditor"
        Me.PreferencesToolTip.SetToolTip(Me.btnSelectExternalWaveEditor, resources.GetString("btnSelectExternalWaveEditor.ToolTip"))
        Me.btnSelectExternalWaveEditor.UseVisualStyleBackColor = True
        Me.txtFoldersChannelLayoutDirectory.BackColor = System.Drawing.Color.GhostWhite
        Me.txtFoldersChannelLayoutDirectory.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.txtFoldersChannelLayoutDirectory, "txtFoldersChannelLayoutDirectory")
        Me.txtFoldersChannelLayoutDirectory.Name = "txtFoldersChannelLayoutDirectory"
        Me.PreferencesToolTip.SetToolTip(Me.txtFoldersChannelLayoutDirectory, resources.GetString("txtFoldersChannelLayoutDirectory.ToolTip"))
        Me.txtFoldersExternalWaveEditorPath.BackColor = System.Drawing.Color.GhostWhite
        Me.txtFoldersExternalWaveEditorPath.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.txtFoldersExternalWaveEditorPath, "txtFoldersExternalWaveEditorPath")
        Me.txtFoldersExternalWaveEditorPath.Name = "txtFoldersExternalWaveEditorPath"
        Me.PreferencesToolTip.SetToolTip(Me.txtFoldersExternalWaveEditorPath, resources.GetString("txtFoldersExternalWaveEditorPath.ToolTip"))
        Me.txtFoldersSoundDirectory.BackColor = System.Drawing.Color.GhostWhite
        Me.txtFoldersSoundDirectory.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.txtFoldersSoundDirectory, "txtFoldersSoundDirectory")
        Me.txtFoldersSoundDirectory.Name = "txtFoldersSoundDirectory"
        Me.PreferencesToolTip.SetToolTip(Me.txtFoldersSoundDirectory, resources.GetString("txtFoldersSoundDirectory.ToolTip"))
        Me.txtFoldersPlaylistDirectory.BackColor = System.Drawing.Color.GhostWhite
        Me.txtFoldersPlaylistDirectory.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.txtFoldersPlaylistDirectory, "txtFoldersPlaylistDirectory")
        Me.txtFoldersPlaylistDirectory.Name = "txtFoldersPlaylistDirectory"
        Me.PreferencesToolTip.SetToolTip(Me.txtFoldersPlaylistDirectory, resources.GetString("txtFoldersPlaylistDirectory.ToolTip"))
        Me.txtFoldersVSTEffectsDirectory.BackColor = System.Drawing.Color.GhostWhite
        Me.txtFoldersVSTEffectsDirectory.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.txtFoldersVSTEffectsDirectory, "txtFoldersVSTEffectsDirectory")
        Me.txtFoldersVSTEffectsDirectory.Name = "txtFoldersVSTEffectsDirectory"
        Me.PreferencesToolTip.SetToolTip(Me.txtFoldersVSTEffectsDirectory, resources.GetString("txtFoldersVSTEffectsDirectory.ToolTip"))
        resources.ApplyResources(Me.lblFoldersChannelLayout, "lblFoldersChannelLayout")
        Me.lblFoldersChannelLayout.Name = "lblFoldersChannelLayout"
        Me.txtFoldersLogFileDirectory.BackColor = System.Drawing.Color.GhostWhite
        Me.txtFoldersLogFileDirectory.Cursor = System.Windows.Forms.Cursors.IBeam
        resources.ApplyResources(Me.txtFoldersLogFileDirectory, "txtFoldersLogFileDirectory")
        Me.txtFoldersLogFileDirectory.Name = "txtFoldersLogFileDirectory"
        Me.PreferencesToolTip.SetToolTip(Me.txtFoldersLogFileDirectory, resources.GetString("txtFoldersLogFileDirectory.ToolTip"))
        resources.ApplyResources(Me.lblFoldersExternalWaveEditor, "lblFoldersExternalWaveEditor")
        Me.lblFoldersExternalWaveEditor.Name = "lblFoldersExternalWaveEditor"
        resources.ApplyResources(Me.lblFoldersSounds, "lblFoldersSounds")
        Me.lblFoldersSounds.Name = "lblFoldersSounds"
        resources.ApplyResources(Me.btnSelectLogFileDirectory, "btnSelectLogFileDirectory")
        Me.btnSelectLogFileDirectory.Name = "btnSelectLogFileDirectory"
        Me.PreferencesToolTip.SetToolTip(Me.btnSelectLogFileDirectory, resources.GetString("btnSelectLogFileDirectory.ToolTip"))
        Me.btnSelectLogFileDirectory.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.btnSelectVSTDirectory, "btnSelectVSTDirectory")
        Me.btnSelectVSTDirectory.Name = "btnSelectVSTDirectory"
        Me.PreferencesToolTip.SetToolTip(Me.btnSelectVSTDirectory, resources.GetString("btnSelectVSTDirectory.ToolTip"))
        Me.btnSelectVSTDirectory.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.btnSelectPlaylistDirectory, "btnSelectPlaylistDirectory")
        Me.btnSelectPlaylistDirectory.Name = "btnSelectPlaylistDirectory"
        Me.PreferencesToolTip.SetToolTip(Me.btnSelectPlaylistDirectory, resources.GetString("btnSelectPlaylistDirectory.ToolTip"))
        Me.btnSelectPlaylistDirectory.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.btnSelectSoundDirectory, "btnSelectSoundDirectory")
        Me.btnSelectSoundDirectory.Name = "btnSelectSoundDirectory"
        Me.PreferencesToolTip.SetToolTip(Me.btnSelectSoundDirectory, resources.GetString("btnSelectSoundDirectory.ToolTip"))
        Me.btnSelectSoundDirectory.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.lblFoldersVSTEffects, "lblFoldersVSTEffects")
        Me.lblFoldersVSTEffects.Name = "lblFoldersVSTEffects"
        resources.ApplyResources(Me.lblFoldersLogFiles, "lblFoldersLogFiles")
        Me.lblFoldersLogFiles.Name = "lblFoldersLogFiles"
        resources.ApplyResources(Me.lblFoldersPlaylists, "lblFoldersPlaylists")
        Me.lblFoldersPlaylists.Name = "lblFoldersPlaylists"
        Me.tabGlobal.BackColor = System.Drawing.SystemColors.Control
        Me.tabGlobal.Controls.Add(Me.grpFileButton)
        Me.tabGlobal.Controls.Add(Me.grpAddSounds)
        Me.tabGlobal.Controls.Add(Me.chkOpenExcelAppAfterTracksheetExport)
        Me.tabGlobal.Controls.Add(Me.chkWarnIfPlaylistChanges)
        Me.tabGlobal.Controls.Add(Me.chkShowTooltips)
        Me.tabGlobal.Controls.Add(Me.chkWarnIfPresetChanges)
        Me.tabGlobal.Controls.Add(Me.chkLoadLastPlaylist)
        Me.tabGlobal.Controls.Add(Me.chkKeepPresetChanges)
        Me.tabGlobal.Controls.Add(Me.grpInterfaceLanguage)
        resources.ApplyResources(Me.tabGlobal, "tabGlobal")
        Me.tabGlobal.Name = "tabGlobal"
        Me.grpFileButton.Controls.Add(Me.rbtnAddsMultipleSoundsToSoundlist)
        Me.grpFileButton.Controls.Add(Me.rbtnLoadsOneSoundOnly)
        resources.ApplyResources(Me.grpFileButton, "grpFileButton")
        Me.grpFileButton.Name = "grpFileButton"
        Me.grpFileButton.TabStop = False
        resources.ApplyResources(Me.rbtnAddsMultipleSoundsToSoundlist, "rbtnAddsMultipleSoundsToSoundlist")
        Me.rbtnAddsMultipleSoundsToSoundlist.Name = "rbtnAddsMultipleSoundsToSoundlist"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnAddsMultipleSoundsToSoundlist, resources.GetString("rbtnAddsMultipleSoundsToSoundlist.ToolTip"))
        Me.rbtnAddsMultipleSoundsToSoundlist.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbtnLoadsOneSoundOnly, "rbtnLoadsOneSoundOnly")
        Me.rbtnLoadsOneSoundOnly.Checked = True
        Me.rbtnLoadsOneSoundOnly.Name = "rbtnLoadsOneSoundOnly"
        Me.rbtnLoadsOneSoundOnly.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.rbtnLoadsOneSoundOnly, resources.GetString("rbtnLoadsOneSoundOnly.ToolTip"))
        Me.rbtnLoadsOneSoundOnly.UseVisualStyleBackColor = True
        Me.grpAddSounds.Controls.Add(Me.rbtnAddSoundsToAllChannelsInAllPresets)
        Me.grpAddSounds.Controls.Add(Me.rbtnAddSoundsToAllChannels)
        Me.grpAddSounds.Controls.Add(Me.rbtnAddSoundsToChannelOnly)
        resources.ApplyResources(Me.grpAddSounds, "grpAddSounds")
        Me.grpAddSounds.Name = "grpAddSounds"
        Me.grpAddSounds.TabStop = False
        resources.ApplyResources(Me.rbtnAddSoundsToAllChannelsInAllPresets, "rbtnAddSoundsToAllChannelsInAllPresets")
        Me.rbtnAddSoundsToAllChannelsInAllPresets.Name = "rbtnAddSoundsToAllChannelsInAllPresets"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnAddSoundsToAllChannelsInAllPresets, resources.GetString("rbtnAddSoundsToAllChannelsInAllPresets.ToolTip"))
        Me.rbtnAddSoundsToAllChannelsInAllPresets.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbtnAddSoundsToAllChannels, "rbtnAddSoundsToAllChannels")
        Me.rbtnAddSoundsToAllChannels.Name = "rbtnAddSoundsToAllChannels"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnAddSoundsToAllChannels, resources.GetString("rbtnAddSoundsToAllChannels.ToolTip"))
        Me.rbtnAddSoundsToAllChannels.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbtnAddSoundsToChannelOnly, "rbtnAddSoundsToChannelOnly")
        Me.rbtnAddSoundsToChannelOnly.Checked = True
        Me.rbtnAddSoundsToChannelOnly.Name = "rbtnAddSoundsToChannelOnly"
        Me.rbtnAddSoundsToChannelOnly.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.rbtnAddSoundsToChannelOnly, resources.GetString("rbtnAddSoundsToChannelOnly.ToolTip"))
        Me.rbtnAddSoundsToChannelOnly.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkOpenExcelAppAfterTracksheetExport, "chkOpenExcelAppAfterTracksheetExport")
        Me.chkOpenExcelAppAfterTracksheetExport.Name = "chkOpenExcelAppAfterTracksheetExport"
        Me.PreferencesToolTip.SetToolTip(Me.chkOpenExcelAppAfterTracksheetExport, resources.GetString("chkOpenExcelAppAfterTracksheetExport.ToolTip"))
        Me.chkOpenExcelAppAfterTracksheetExport.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkWarnIfPlaylistChanges, "chkWarnIfPlaylistChanges")
        Me.chkWarnIfPlaylistChanges.Name = "chkWarnIfPlaylistChanges"
        Me.PreferencesToolTip.SetToolTip(Me.chkWarnIfPlaylistChanges, resources.GetString("chkWarnIfPlaylistChanges.ToolTip"))
        Me.chkWarnIfPlaylistChanges.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkShowTooltips, "chkShowTooltips")
        Me.chkShowTooltips.Name = "chkShowTooltips"
        Me.PreferencesToolTip.SetToolTip(Me.chkShowTooltips, resources.GetString("chkShowTooltips.ToolTip"))
        Me.chkShowTooltips.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkWarnIfPresetChanges, "chkWarnIfPresetChanges")
        Me.chkWarnIfPresetChanges.Name = "chkWarnIfPresetChanges"
        Me.PreferencesToolTip.SetToolTip(Me.chkWarnIfPresetChanges, resources.GetString("chkWarnIfPresetChanges.ToolTip"))
        Me.chkWarnIfPresetChanges.UseVisualStyleBackColor = False
        resources.ApplyResources(Me.chkLoadLastPlaylist, "chkLoadLastPlaylist")
        Me.chkLoadLastPlaylist.Name = "chkLoadLastPlaylist"
        Me.PreferencesToolTip.SetToolTip(Me.chkLoadLastPlaylist, resources.GetString("chkLoadLastPlaylist.ToolTip"))
        Me.chkLoadLastPlaylist.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkKeepPresetChanges, "chkKeepPresetChanges")
        Me.chkKeepPresetChanges.Checked = True
        Me.chkKeepPresetChanges.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkKeepPresetChanges.Name = "chkKeepPresetChanges"
        Me.PreferencesToolTip.SetToolTip(Me.chkKeepPresetChanges, resources.GetString("chkKeepPresetChanges.ToolTip"))
        Me.chkKeepPresetChanges.UseVisualStyleBackColor = True
        Me.grpInterfaceLanguage.Controls.Add(Me.rbtnDeutsch)
        Me.grpInterfaceLanguage.Controls.Add(Me.rbtnEnglish)
        resources.ApplyResources(Me.grpInterfaceLanguage, "grpInterfaceLanguage")
        Me.grpInterfaceLanguage.Name = "grpInterfaceLanguage"
        Me.grpInterfaceLanguage.TabStop = False
        resources.ApplyResources(Me.rbtnDeutsch, "rbtnDeutsch")
        Me.rbtnDeutsch.Name = "rbtnDeutsch"
        Me.PreferencesToolTip.SetToolTip(Me.rbtnDeutsch, resources.GetString("rbtnDeutsch.ToolTip"))
        Me.rbtnDeutsch.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rbtnEnglish, "rbtnEnglish")
        Me.rbtnEnglish.Checked = True
        Me.rbtnEnglish.Name = "rbtnEnglish"
        Me.rbtnEnglish.TabStop = True
        Me.PreferencesToolTip.SetToolTip(Me.rbtnEnglish, resources.GetString("rbtnEnglish.ToolTip"))
        Me.rbtnEnglish.UseVisualStyleBackColor = True
        Me.tabLogging.BackColor = System.Drawing.SystemColors.Control
        Me.tabLogging.Controls.Add(Me.chkOpenExcelAppAfterLogExport)
        Me.tabLogging.Controls.Add(Me.chkBackupLogFileIfNotEmpty)
        Me.tabLogging.Controls.Add(Me.chkShowWarningIfLogNotEmpty)
        Me.tabLogging.Controls.Add(Me.chkChannelResumeCreatesLog)
        Me.tabLogging.Controls.Add(Me.chkChannelRestartCreatesLog)
        resources.ApplyResources(Me.tabLogging, "tabLogging")
        Me.tabLogging.Name = "tabLogging"
        resources.ApplyResources(Me.chkOpenExcelAppAfterLogExport, "chkOpenExcelAppAfterLogExport")
        Me.chkOpenExcelAppAfterLogExport.Name = "chkOpenExcelAppAfterLogExport"
        Me.PreferencesToolTip.SetToolTip(Me.chkOpenExcelAppAfterLogExport, resources.GetString("chkOpenExcelAppAfterLogExport.ToolTip"))
        Me.chkOpenExcelAppAfterLogExport.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkBackupLogFileIfNotEmpty, "chkBackupLogFileIfNotEmpty")
        Me.chkBackupLogFileIfNotEmpty.Name = "chkBackupLogFileIfNotEmpty"
        Me.PreferencesToolTip.SetToolTip(Me.chkBackupLogFileIfNotEmpty, resources.GetString("chkBackupLogFileIfNotEmpty.ToolTip"))
        Me.chkBackupLogFileIfNotEmpty.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkShowWarningIfLogNotEmpty, "chkShowWarningIfLogNotEmpty")
        Me.chkShowWarningIfLogNotEmpty.Name = "chkShowWarningIfLogNotEmpty"
        Me.PreferencesToolTip.SetToolTip(Me.chkShowWarningIfLogNotEmpty, resources.GetString("chkShowWarningIfLogNotEmpty.ToolTip"))
        Me.chkShowWarningIfLogNotEmpty.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkChannelResumeCreatesLog, "chkChannelResumeCreatesLog")
        Me.chkChannelResumeCreatesLog.Name = "chkChannelResumeCreatesLog"
        Me.PreferencesToolTip.SetToolTip(Me.chkChannelResumeCreatesLog, resources.GetString("chkChannelResumeCreatesLog.ToolTip"))
        Me.chkChannelResumeCreatesLog.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkChannelRestartCreatesLog, "chkChannelRestartCreatesLog")
        Me.chkChannelRestartCreatesLog.Name = "chkChannelRestartCreatesLog"
        Me.PreferencesToolTip.SetToolTip(Me.chkChannelRestartCreatesLog, resources.GetString("chkChannelRestartCreatesLog.ToolTip"))
        Me.chkChannelRestartCreatesLog.UseVisualStyleBackColor = True
        Me.tabOutputDevice.BackColor = System.Drawing.SystemColors.Control
        Me.tabOutputDevice.Controls.Add(Me.grpPreviewChannel)
        Me.tabOutputDevice.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me.tabOutputDevice, "tabOutputDevice")
        Me.tabOutputDevice.Name = "tabOutputDevice"
        Me.grpPreviewChannel.Controls.Add(Me.cmbPreviewOutputSurroundChannel)
        Me.grpPreviewChannel.Controls.Add(Me.lblPreviewVolume)
        Me.grpPreviewChannel.Controls.Add(Me.sldPreviewLevel)
        Me.grpPreviewChannel.Controls.Add(Me.cmbPreviewOutputDevice)
        Me.grpPreviewChannel.Controls.Add(Me.lblPreview)
        Me.grpPreviewChannel.Controls.Add(Me.lblPreviewOutputDevice)
        Me.grpPreviewChannel.Controls.Add(Me.lblPreviewOutputChannel)
        resources.ApplyResources(Me.grpPreviewChannel, "grpPreviewChannel")
        Me.grpPreviewChannel.Name = "grpPreviewChannel"
        Me.grpPreviewChannel.TabStop = False
        Me.cmbPreviewOutputSurroundChannel.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbPreviewOutputSurroundChannel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPreviewOutputSurroundChannel.ForeColor = System.Drawing.Color.Black
        Me.cmbPreviewOutputSurroundChannel.FormattingEnabled = True
        Me.cmbPreviewOutputSurroundChannel.Items.AddRange(New Object() {resources.GetString("cmbPreviewOutputSurroundChannel.Items"), resources.GetString("cmbPreviewOutputSurroundChannel.Items1"), resources.GetString("cmbPreviewOutputSurroundChannel.Items2"), resources.GetString("cmbPreviewOutputSurroundChannel.Items3")})
        resources.ApplyResources(Me.cmbPreviewOutputSurroundChannel, "cmbPreviewOutputSurroundChannel")
        Me.cmbPreviewOutputSurroundChannel.Name = "cmbPreviewOutputSurroundChannel"
        Me.PreferencesToolTip.SetToolTip(Me.cmbPreviewOutputSurroundChannel, resources.GetString("cmbPreviewOutputSurroundChannel.ToolTip"))
        Me.lblPreviewVolume.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblPreviewVolume.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblPreviewVolume, "lblPreviewVolume")
        Me.lblPreviewVolume.Name = "lblPreviewVolume"
        Me.PreferencesToolTip.SetToolTip(Me.lblPreviewVolume, resources.GetString("lblPreviewVolume.ToolTip"))
        resources.ApplyResources(Me.sldPreviewLevel, "sldPreviewLevel")
        Me.sldPreviewLevel.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.sldPreviewLevel.LargeChange = 1
        Me.sldPreviewLevel.Maximum = 100
        Me.sldPreviewLevel.Name = "sldPreviewLevel"
        Me.sldPreviewLevel.TickFrequency = 10
        Me.sldPreviewLevel.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.PreferencesToolTip.SetToolTip(Me.sldPreviewLevel, resources.GetString("sldPreviewLevel.ToolTip"))
        Me.cmbPreviewOutputDevice.BackColor = System.Drawing.Color.GhostWhite
        Me.cmbPreviewOutputDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPreviewOutputDevice.ForeColor = System.Drawing.Color.Black
        Me.cmbPreviewOutputDevice.FormattingEnabled = True
        resources.ApplyResources(Me.cmbPreviewOutputDevice, "cmbPreviewOutputDevice")
        Me.cmbPreviewOutputDevice.Name = "cmbPreviewOutputDevice"
        Me.PreferencesToolTip.SetToolTip(Me.cmbPreviewOutputDevice, resources.GetString("cmbPreviewOutputDevice.ToolTip"))
        resources.ApplyResources(Me.lblPreview, "lblPreview")
        Me.lblPreview.Name = "lblPreview"
        resources.ApplyResources(Me.lblPreviewOutputDevice, "lblPreviewOutputDevice")
        Me.lblPreviewOutputDevice.Name = "lblPreviewOutputDevice"
        Me.PreferencesToolTip.SetToolTip(Me.lblPreviewOutputDevice, resources.GetString("lblPreviewOutputDevice.ToolTip"))
        resources.ApplyResources(Me.lblPreviewOutputChannel, "lblPreviewOutputChannel")
        Me.lblPreviewOutputChannel.Name = "lblPreviewOutputChannel"
        Me.PreferencesToolTip.SetToolTip(Me.lblPreviewOutputChannel, resources.GetString("lblPreviewOutputChannel.ToolTip"))
        Me.GroupBox1.Controls.Add(Me.btnDeviceNamesReset)
        Me.GroupBox1.Controls.Add(Me.SfOutputDeviceNamesGrid)
        Me.GroupBox1.Controls.Add(Me.btnDeviceNamesSave)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        resources.ApplyResources(Me.btnDeviceNamesReset, "btnDeviceNamesReset")
        Me.btnDeviceNamesReset.Name = "btnDeviceNamesReset"
        Me.PreferencesToolTip.SetToolTip(Me.btnDeviceNamesReset, resources.GetString("btnDeviceNamesReset.ToolTip"))
        Me.btnDeviceNamesReset.UseVisualStyleBackColor = True
        Me.SfOutputDeviceNamesGrid.AllowSelection = Syncfusion.Windows.Forms.Grid.GridSelectionFlags.None
        Me.SfOutputDeviceNamesGrid.BackColor = System.Drawing.Color.GhostWhite
        GridBaseStyle25.Name = "Column Header"
        GridBaseStyle25.StyleInfo.BaseStyle = "Header"
        GridBaseStyle25.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Flat, System.Drawing.Color.DarkGray)
        GridBaseStyle25.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Flat, System.Drawing.Color.DarkGray)
        GridBaseStyle25.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridBaseStyle25.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle25.StyleInfo.Themed = False
        GridBaseStyle26.Name = "Header"
        GridBaseStyle26.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Flat, System.Drawing.Color.DarkGray)
        GridBaseStyle26.StyleInfo.Borders.Left = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid)
        GridBaseStyle26.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Flat, System.Drawing.Color.DarkGray)
        GridBaseStyle26.StyleInfo.Borders.Top = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Solid)
        GridBaseStyle26.StyleInfo.CellType = "Header"
        GridBaseStyle26.StyleInfo.Font.Bold = False
        GridBaseStyle26.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle26.StyleInfo.Themed = False
        GridBaseStyle26.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        GridBaseStyle27.Name = "Standard"
        GridBaseStyle27.StyleInfo.Font.Facename = "Segoe UI"
        GridBaseStyle27.StyleInfo.Font.Size = 9.0!
        GridBaseStyle27.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.SystemColors.Window)
        GridBaseStyle27.StyleInfo.Themed = False
        GridBaseStyle28.Name = "Row Header"
        GridBaseStyle28.StyleInfo.BaseStyle = "Header"
        GridBaseStyle28.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Flat, System.Drawing.Color.DarkGray)
        GridBaseStyle28.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(Syncfusion.Windows.Forms.Grid.GridBorderStyle.Flat, System.Drawing.Color.DarkGray)
        GridBaseStyle28.StyleInfo.CellAppearance = Syncfusion.Windows.Forms.Grid.GridCellAppearance.Flat
        GridBaseStyle28.StyleInfo.Font.Bold = False
        GridBaseStyle28.StyleInfo.Font.Facename = "Segoe UI"
        GridBaseStyle28.StyleInfo.Font.Size = 9.0!
        GridBaseStyle28.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Center
        GridBaseStyle28.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.Color.FromArgb(CType(CType(212, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(228, Byte), Integer)))
        GridBaseStyle28.StyleInfo.ShowButtons = Syncfusion.Windows.Forms.Grid.GridShowButtons.ShowCurrentRow
        GridBaseStyle28.StyleInfo.Themed = False
        GridBaseStyle28.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        Me.SfOutputDeviceNamesGrid.BaseStylesMap.AddRange(New Syncfusion.Windows.Forms.Grid.GridBaseStyle() {GridBaseStyle25, GridBaseStyle26, GridBaseStyle27, GridBaseStyle28})
        Me.SfOutputDeviceNamesGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SfOutputDeviceNamesGrid.ColCount = 3
        Me.SfOutputDeviceNamesGrid.ColWidthEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridColWidth() {New Syncfusion.Windows.Forms.Grid.GridColWidth(0, 25), New Syncfusion.Windows.Forms.Grid.GridColWidth(1, 50), New Syncfusion.Windows.Forms.Grid.GridColWidth(2, 285), New Syncfusion.Windows.Forms.Grid.GridColWidth(3, 285)})
        Me.SfOutputDeviceNamesGrid.ControllerOptions = CType((Syncfusion.Windows.Forms.Grid.GridControllerOptions.ClickCells Or Syncfusion.Windows.Forms.Grid.GridControllerOptions.SelectCells), Syncfusion.Windows.Forms.Grid.GridControllerOptions)
        Me.SfOutputDeviceNamesGrid.DefaultGridBorderStyle = Syncfusion.Windows.Forms.Grid.GridBorderStyle.Flat
        Me.SfOutputDeviceNamesGrid.DefaultRowHeight = 22
        Me.SfOutputDeviceNamesGrid.EnterKeyBehavior = Syncfusion.Windows.Forms.Grid.GridDirectionType.None
        resources.ApplyResources(Me.SfOutputDeviceNamesGrid, "SfOutputDeviceNamesGrid")
        Me.SfOutputDeviceNamesGrid.ForeColor = System.Drawing.SystemColors.ControlText
    End Sub

End Class
